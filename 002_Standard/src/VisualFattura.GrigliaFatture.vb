' Builds a grid of invoices from the Fatture table, filtered by the numbering series in ComboBox11
' and optionally by a year from ComboBox10, and loads one invoice's customer fields into text
' boxes. The database routines share objConnection: each opens it if it is closed and closes it
' when done. Choosing a year rebuilds DataGridView4, and a left click on a grid row copies that
' row into ComboBox1, ComboBox9 and ComboBox7 before calling caricadatifattura. While the grid is
' built, an invoice with no ClienteFattura row gets a placeholder row inserted. Three routines
' catch errors, show a message box and append a line to Error.log in the application folder.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives cell 1 of the grid row clicked in DataGridView4_MouseClick.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Finds the invoice ID by number (ComboBox7), year (ComboBox1) and series (ComboBox11). It
    ''' then copies columns 4 to 10 of that invoice's first ClienteFattura row into seven text
    ''' boxes. Empty or non-numeric combo text makes CInt raise an error, which jumps to Err_.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo Err_
        Dim objCmdSc As OleDbCommand
        Dim objCmdSc1 As OleDbCommand
        Dim objDtr As OleDbDataReader
        Dim objDtr1 As OleDbDataReader
        Dim strsql As String
        Dim objCmd As New OleDb.OleDbCommand

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection
        Dim id As Integer
        strsql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        objCmdSc1 = New OleDbCommand(strsql, objConnection)
        objCmdSc1.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCmdSc1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCmdSc1.Parameters.AddWithValue("?", ComboBox11.Text)
        objDtr1 = objCmdSc1.ExecuteReader
        ' The result of Read is not checked, so if no invoice matches, Item(0) raises an error and
        ' control goes to Err_.
        objDtr1.Read()
        id = objDtr1.Item(0)
        objDtr1.Close()

        strsql = "SELECT * FROM ClienteFattura WHERE Fattura=" & id & ""
        objCmdSc = New OleDbCommand(strsql, objConnection)
        objDtr = objCmdSc.ExecuteReader
        objDtr.Read()

        ' Columns are read by position, so a change to the column order of ClienteFattura changes
        ' which text box gets which value. Column 10 goes to TextBox18, and columns 8 and 9 go to
        ' TextBox8 and TextBox9.
        TextBox3.Text = objDtr.Item(4).ToString
        TextBox4.Text = objDtr.Item(5).ToString
        TextBox5.Text = objDtr.Item(6).ToString
        TextBox7.Text = objDtr.Item(7).ToString
        TextBox18.Text = objDtr.Item(10).ToString
        TextBox8.Text = objDtr.Item(8).ToString
        TextBox9.Text = objDtr.Item(9).ToString
        objDtr.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
Err_:
        ' The log line has an unpadded day/month/year, the hour:minute, the error number, Err.Erl
        ' and the description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFilePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(sFilePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        ' Closes any reader the error left open before the connection is released.
        If objDtr1 IsNot Nothing AndAlso Not objDtr1.IsClosed Then objDtr1.Close()
        If objDtr IsNot Nothing AndAlso Not objDtr.IsClosed Then objDtr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 has rows and ComboBox4 has text. Because And is
    ''' not short-circuiting, both conditions are always evaluated.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Fills ComboBox10 with the distinct years of the current series, newest first. There is no
    ''' error handler, so exceptions go back to the caller. If the count is zero, the list stays
    ''' empty and nothing is selected.
    ''' </summary>
    Private Sub filtroanno()
        ComboBox10.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCmdSc As OleDbCommand
        Dim objDtr As OleDbDataReader
        Dim numrecord As Integer
        Dim strsql
        ' The count comes first because the loop below reads exactly that many rows instead of
        ' looping until Read returns False.
        strsql = "SELECT count(*) FROM (SELECT distinct(Anno) FROM Fatture WHERE Numerazione =?)"
        objCmdSc = New OleDbCommand(strsql, objConnection)
        objCmdSc.Parameters.AddWithValue("?", ComboBox11.Text)
        objDtr = objCmdSc.ExecuteReader
        objDtr.Read()
        numrecord = objDtr.Item(0)
        objDtr.Close()

        If numrecord <> 0 Then


            strsql = "SELECT distinct(Anno) FROM Fatture WHERE Numerazione =? ORDER BY ANNO DESC"
            Dim objCmdSc1 As OleDbCommand = New OleDbCommand(strsql, objConnection)
            objCmdSc1.Parameters.AddWithValue("?", ComboBox11.Text)

            Dim objDtr1 As OleDbDataReader = objCmdSc1.ExecuteReader

            Dim counterY As Integer


            For counterY = 0 To numrecord - 1
                objDtr1.Read()
                ComboBox10.Items.Add(objDtr1.Item(0).ToString)
            Next

            objDtr1.Close()
            ' Clearing the items set the index to -1, so selecting index 0 is a real change. It
            ' raises ComboBox10_SelectedIndexChanged, which rebuilds the invoice grid.
            ComboBox10.SelectedIndex = 0

        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub


    ''' <summary>
    ''' Counts the matching invoices, adds that many empty rows at once, then reads the same filter
    ''' ordered by Anno and Numero descending. Cells 0 to 3 get columns 4, 3, 2 and 1, and cell 5
    ''' gets the customer name.
    ''' </summary>
    Public Sub riempiGRIGLIAfatture()
        On Error GoTo Err_
        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCmdSc As OleDbCommand
        Dim objDtr As OleDbDataReader

        ' OleDb binds ? parameters by position, so the year is added before the series to match
        ' this WHERE text. When the year is dropped, only the series parameter is added.
        Dim filtroY As String = " WHERE ANNO=? AND Numerazione =? "
        ' When nothing is selected, SelectedItem is Nothing, which VB compares as equal to "". In
        ' that case the year filter is dropped.
        If ComboBox10.SelectedItem = "" Then
            filtroY = " WHERE Numerazione =? "
        End If

        Dim strsql
        Dim numrecord As Integer

        strsql = "SELECT Count(*) FROM Fatture" & filtroY
        objCmdSc = New OleDbCommand(strsql, objConnection)
        If ComboBox10.SelectedItem <> "" Then objCmdSc.Parameters.AddWithValue("?", CInt(ComboBox10.SelectedItem))
        objCmdSc.Parameters.AddWithValue("?", ComboBox11.Text)
        objDtr = objCmdSc.ExecuteReader
        objDtr.Read()
        numrecord = objDtr.Item(0)
        objDtr.Close()


        If numrecord <> 0 Then

            ' Rows.Add with a count creates that many blank rows, which the loop then fills by
            ' index.
            DataGridView4.Rows.Add(numrecord)

            strsql = "SELECT * FROM Fatture " & filtroY & "ORDER BY Anno DESC,Numero DESC"


            Dim objCmdSc1 As OleDbCommand = New OleDbCommand(strsql, objConnection)
            If ComboBox10.SelectedItem <> "" Then objCmdSc1.Parameters.AddWithValue("?", CInt(ComboBox10.SelectedItem))
            objCmdSc1.Parameters.AddWithValue("?", ComboBox11.Text)

            Dim objDtr1 As OleDbDataReader = objCmdSc1.ExecuteReader

            Dim counterY As Integer

            Dim num As Integer

            For counterY = 0 To numrecord - 1
                objDtr1.Read()

                DataGridView4.Rows(counterY).Cells(0).Value = objDtr1.Item(4).ToString
                DataGridView4.Rows(counterY).Cells(1).Value = objDtr1.Item(3).ToString
                DataGridView4.Rows(counterY).Cells(2).Value = objDtr1.Item(2).ToString
                DataGridView4.Rows(counterY).Cells(3).Value = objDtr1.Item(1).ToString

                ' For each invoice, the customer rows are counted first, so the code can choose
                ' between reading the name and inserting a placeholder.
                strsql = "SELECT count(*) FROM ClienteFattura WHERE Fattura = " & objDtr1.Item(0) & ""
                Dim objCmdSc2 As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim objDtr2 As OleDbDataReader = objCmdSc2.ExecuteReader
                objDtr2.Read()
                num = objDtr2.Item(0)
                objDtr2.Close()


                If num > 0 Then
                    strsql = "SELECT * FROM ClienteFattura WHERE Fattura = " & objDtr1.Item(0) & ""
                    Dim objCmdSc4 As OleDbCommand = New OleDbCommand(strsql, objConnection)
                    Dim objDtr3 As OleDbDataReader = objCmdSc4.ExecuteReader
                    objDtr3.Read()
                    ' Columns 1, 2 and 3 are joined with spaces. For a placeholder row, the two
                    ' empty columns give "Nessun Dato" followed by two spaces.
                    DataGridView4.Rows(counterY).Cells(5).Value = objDtr3.Item(1).ToString & " " & objDtr3.Item(2).ToString & " " & objDtr3.Item(3).ToString


                    objDtr3.Close()
                Else
                    DataGridView4.Rows(counterY).Cells(5).Value = "Nessun Dato"
                    ' Writes a row with RagSociale 'Nessun Dato', empty strings for the other text
                    ' fields and Intestazione 'R'. Later rebuilds and riempicampicliente then find
                    ' a row for this invoice.
                    strsql = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & objDtr1.Item(0) & ",'Nessun Dato','','','','','','','','','','','R')"
                    Dim objcmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                    Dim sda As OleDbDataAdapter = objcmd.ExecuteScalar


                End If

            Next
            objDtr1.Close()

            ' The connection is closed here inside the branch, so the check after End If finds it
            ' already closed. That later check only acts when the count was zero.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFilePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(sFilePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        ' Closing the connection also closes any reader still open on it.
        If objDtr IsNot Nothing AndAlso Not objDtr.IsClosed Then objDtr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Acts only on a left click and only when the grid has rows. Cells 0, 1 and 3 of the current
    ''' row are copied, and cell 2 is not.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo Err_
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then



            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value

            ' ComboBox7 is set last, so ComboBox1 and ComboBox9 already hold the row's values when
            ' its TextChanged handler runs caricadatifattura.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value

            ' The explicit call reloads the invoice even when ComboBox7 already held the same
            ' number and TextChanged did not fire. When the text did change, caricadatifattura
            ' runs twice.
            caricadatifattura()


        End If

        Exit Sub
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFilePath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(sFilePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub



    ''' <summary>
    ''' Any non-empty text, whether typed or set by code, reloads the invoice data.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' riempiGRIGLIAfatture also clears the grid itself, so the rebuild here starts from an empty
    ''' grid.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub
End Class
