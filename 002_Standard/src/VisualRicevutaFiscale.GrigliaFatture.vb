' Loads receipt data from the shared OleDb connection into the form: a list of years, a grid of
' receipts with their customer names, and the customer text boxes for one receipt. filtroanno
' fills ComboBox10 with the distinct years, newest first. Choosing a year clears and refills
' DataGridView4 through riempiGRIGLIAfatture. A left click on a grid row copies its values into
' the combo boxes and calls caricadatifattura. Each database routine opens objConnection only if
' it is closed and closes it again before returning. The routines with an error handler show a
' message box and append a timestamped line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.ServiceModel
Imports System.Web
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the receipt ID by number (ComboBox7) and year (ComboBox1), then copies columns 4 to 10
    ''' of its ClienteRicevutaFiscale row into the customer text boxes. If no receipt or customer
    ''' row matches, Read returns False and reading Item raises an error, which the handler catches.
    ''' There it also sets riempifatturaRiuscita to False.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo errore
        Dim myCmd6 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myCmd6.Connection = objConnection
        Dim stringaSQL5 As String = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim retrieveDefault5 As New OleDbCommand(stringaSQL5, objConnection)
        ' OleDb binds "?" placeholders by position, so the number must be added before the year to
        ' match the order in the query.
        retrieveDefault5.Parameters.AddWithValue("?", Me.ComboBox7.Text)
        retrieveDefault5.Parameters.AddWithValue("?", Me.ComboBox1.Text)
        Dim cercaid1 As OleDbDataReader = retrieveDefault5.ExecuteReader
        cercaid1.Read()
        Dim nfatture1 As Integer = cercaid1.Item(0)
        cercaid1.Close()
        stringaSQL5 = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura=" & nfatture1 & ""
        myCmd6 = New OleDbCommand(stringaSQL5, objConnection)
        Dim mioreader6 As OleDbDataReader = myCmd6.ExecuteReader
        mioreader6.Read()
        TextBox3.Text = mioreader6.Item(4).ToString
        TextBox4.Text = mioreader6.Item(5).ToString
        TextBox5.Text = mioreader6.Item(6).ToString
        TextBox7.Text = mioreader6.Item(7).ToString
        TextBox18.Text = mioreader6.Item(10).ToString
        TextBox8.Text = mioreader6.Item(8).ToString
        TextBox9.Text = mioreader6.Item(9).ToString
        mioreader6.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' The success path also falls through to this label, with Err.Number still 0, so the handler does
' nothing then.
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            riempifatturaRiuscita = False
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 has at least one row and ComboBox4 has text.
    ''' Otherwise it is disabled.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If ((DataGridView1.RowCount > 0) And (ComboBox4.Text <> "")) Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Counts the distinct years first, then reads exactly that many rows into ComboBox10. When the
    ''' table is empty, nothing is added and no year is selected.
    ''' </summary>
    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strsql = "SELECT count(*) FROM (SELECT distinct(Anno) FROM RicevuteFiscali)"
        Dim cerca As New OleDbCommand(strsql, objConnection)
        Dim cercaid1 As OleDbDataReader = cerca.ExecuteReader
        cercaid1.Read()
        Dim quanti As Integer = cercaid1.Item(0)
        cercaid1.Close()
        If quanti <> 0 Then
            strsql = "SELECT distinct(Anno) FROM RicevuteFiscali ORDER BY ANNO DESC"
            Dim cercaanno As New OleDbCommand(strsql, objConnection)
            Dim riempi As OleDbDataReader = cercaanno.ExecuteReader
            For i As Integer = 0 To quanti - 1
                riempi.Read()
                ComboBox10.Items.Add(riempi.Item(0).ToString())
            Next
            riempi.Close()
            ' Index 0 is the newest year because of the DESC order. Changing the selection raises
            ' ComboBox10_SelectedIndexChanged, which loads the grid for that year.
            ComboBox10.SelectedIndex = 0
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Fills DataGridView4 with one row per receipt, either for the selected year or for every year
    ''' when none is selected. It counts the rows first, adds that many blank grid rows, and then
    ''' writes into them by index while reading the receipts.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo errore
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim wherestr As String
        wherestr = " WHERE ANNO=? "
        ' When nothing is selected, SelectedItem is Nothing, which VB compares equal to "". The
        ' filter is then dropped and every year is listed.
        If ComboBox10.SelectedItem = "" Then wherestr = ""
        Dim strsql = "SELECT Count(*) FROM RicevuteFiscali" & wherestr
        Dim cerca As New OleDbCommand(strsql, objConnection)
        ' The parameter is added only when the WHERE clause is present. Adding it without a
        ' placeholder would not match the query.
        If wherestr <> "" Then cerca.Parameters.AddWithValue("?", Me.ComboBox10.SelectedItem)
        Dim cercaid1 As OleDbDataReader = cerca.ExecuteReader
        cercaid1.Read()
        Dim quanti As Integer = cercaid1.Item(0)
        cercaid1.Close()
        If quanti <> 0 Then
            DataGridView4.Rows.Add(quanti)
            ' The trailing space in " WHERE ANNO=? " keeps "ORDER BY" apart from the placeholder.
            ' For example, with 2023 selected the query reads "...RicevuteFiscali  WHERE ANNO=?
            ' ORDER BY Anno DESC,Numero DESC".
            strsql = "SELECT * FROM RicevuteFiscali " & wherestr & "ORDER BY Anno DESC,Numero DESC"
            Dim cercaname As New OleDbCommand(strsql, objConnection)
            If wherestr <> "" Then cercaname.Parameters.AddWithValue("?", Me.ComboBox10.SelectedItem)
            Dim riempi As OleDbDataReader = cercaname.ExecuteReader
            For i As Integer = 0 To quanti - 1
                riempi.Read()
                ' Grid columns 0 to 3 take receipt fields 4, 3, 2 and 1, in that reversed order.
                ' The click handler relies on this layout when it reads cells 0, 1 and 3 back.
                DataGridView4.Rows(i).Cells(0).Value = riempi.Item(4).ToString
                DataGridView4.Rows(i).Cells(1).Value = riempi.Item(3).ToString
                DataGridView4.Rows(i).Cells(2).Value = riempi.Item(2).ToString
                DataGridView4.Rows(i).Cells(3).Value = riempi.Item(1).ToString
                strsql = "SELECT * FROM ClienteRicevutaFiscale WHERE Fattura = ?"
                Dim cercananame As New OleDbCommand(strsql, objConnection)
                ' Field 0 of the receipt row is passed as the key that links it to its
                ' ClienteRicevutaFiscale row.
                cercananame.Parameters.AddWithValue("?", riempi.Item(0))
                Dim riempLINEEA As OleDbDataReader = cercananame.ExecuteReader
                If riempLINEEA.Read() Then
                ' A customer flagged "R" in field 12, or one with fields 2 and 3 both empty, is
                ' shown by field 1. Otherwise fields 2 and 3 are joined with a space, so "A" and
                ' "B" show as "A B". A receipt without a customer row keeps the cell empty.
                If riempLINEEA.Item(12).ToString = "R" Or (riempLINEEA.Item(2).ToString = "" And riempLINEEA.Item(3).ToString = "") Then
                    DataGridView4.Rows(i).Cells(4).Value = riempLINEEA.Item(1).ToString
                Else
                    DataGridView4.Rows(i).Cells(4).Value = riempLINEEA.Item(2).ToString & " " & riempLINEEA.Item(3).ToString
                End If
                End If
                riempLINEEA.Close()
            Next
            riempi.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Only a left click on a grid that has rows loads a receipt. The selection is read from
    ''' CurrentRow rather than from the mouse position.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo errore
        If (e.Button = MouseButtons.Left) And (Me.DataGridView4.Rows.Count > 0) Then
            ' Cell 0 goes into ComboBox1, which riempicampicliente uses as the year.
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ' ComboBox7 is set last, so the other combo boxes already hold their values when its
            ' TextChanged event calls caricadatifattura. The explicit call that follows loads the
            ' receipt again, even when the text did not change.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            caricadatifattura()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Any edit to the receipt number, typed or set in code, reloads the receipt data.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox7.TextChanged
        caricadatifattura()
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' riempiGRIGLIAfatture also clears the grid as its first step.
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub

End Class
