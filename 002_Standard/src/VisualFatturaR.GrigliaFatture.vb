' Fills an invoice grid for this form from the FattureR table, restricted to rows whose
' Numerazione is empty. filtroanno loads the distinct years into ComboBox10, newest first.
' Choosing a year fires ComboBox10_SelectedIndexChanged, which rebuilds DataGridView4 through
' riempiGRIGLIAfatture. Clicking a grid row copies its key cells into the edit controls and calls
' caricadatifattura. The methods share objConnection: each opens it when it is closed and closes
' it before returning.
Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms.Form
Imports System
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to these controls' events.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 is enabled only when DataGridView1 has at least one row and ComboBox4 has text.
        If (DataGridView1.RowCount > 0) And (ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    Private Sub filtroanno()
        ComboBox10.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand8anno As OleDb.OleDbCommand
        Dim objReader8anno As OleDb.OleDbDataReader
        Dim numerototeanno As Integer
        ' Counts distinct years with a subquery so the next query's loop knows how many rows to
        ' read.
        Dim sqlprimoanno As String = "SELECT count(*) FROM (SELECT distinct(Anno) FROM FattureR WHERE Numerazione='')"
        objCommand8anno = New OleDb.OleDbCommand(sqlprimoanno, objConnection)
        objReader8anno = objCommand8anno.ExecuteReader
        objReader8anno.Read()
        numerototeanno = objReader8anno(0)
        objReader8anno.Close()
        If Not numerototeanno = 0 Then
            ' With the years sorted descending, index 0 is the most recent year.
            Dim sqlprimoanno1 As String = "SELECT distinct(Anno) FROM FattureR WHERE Numerazione='' ORDER BY ANNO DESC"
            Dim objCommand8anno1 As New OleDb.OleDbCommand(sqlprimoanno1, objConnection)
            Dim objReader8anno1 As OleDb.OleDbDataReader = objCommand8anno1.ExecuteReader()

            For i As Integer = 0 To numerototeanno - 1
                objReader8anno1.Read()
                ComboBox10.Items.Add(objReader8anno1(0).ToString)
            Next
            ' The year reader is closed before SelectedIndex is set below. Setting the index fires
            ' ComboBox10_SelectedIndexChanged, which runs its own queries on the same open
            ' connection and closes it when done.
            objReader8anno1.Close()
            ' After Items.Clear the index is -1, so moving to 0 always raises the change event and
            ' the grid fills once with the newest year.
            ComboBox10.SelectedIndex = 0
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo L0
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand8 As OleDb.OleDbCommand
        Dim objReader8 As OleDb.OleDbDataReader
        Dim objReader8a As OleDb.OleDbDataReader = Nothing
        Dim objReaderecliente As OleDb.OleDbDataReader = Nothing
        Dim numerotot As Integer
        Dim filtroanno As String = " WHERE ANNO=? AND Numerazione =''"
        Dim annoFiltrato As Boolean = True
        ' When no year is selected, SelectedItem is Nothing, and VB compares Nothing as equal to
        ' "". The year condition is then dropped and every unnumbered invoice is listed.
        If ComboBox10.SelectedItem = "" Then
            filtroanno = " WHERE Numerazione =''"
            annoFiltrato = False
        End If
        ' OleDb parameters are matched by position to each ?, not by name. The year must be the
        ' only parameter, and it must be added to both commands only when the WHERE clause
        ' contains ANNO=?.
        Dim sqlprimos As String = "SELECT Count(*) FROM FattureR" & filtroanno
        objCommand8 = New OleDb.OleDbCommand(sqlprimos, objConnection)
        If annoFiltrato Then
            objCommand8.Parameters.AddWithValue("@Anno", ComboBox10.SelectedItem)
        End If
        objReader8 = objCommand8.ExecuteReader
        objReader8.Read()
        numerotot = objReader8(0)
        objReader8.Close()
        If Not numerotot = 0 Then
            ' Rows.Add with an Integer adds that many empty rows. The loop then fills them by
            ' index.
            DataGridView4.Rows.Add(numerotot)
            Dim sqlaprimos As String = "SELECT * FROM FattureR " & filtroanno & "ORDER BY Anno DESC,Numero DESC"
            Dim objCommand8a As New OleDb.OleDbCommand(sqlaprimos, objConnection)
            If annoFiltrato Then
                objCommand8a.Parameters.AddWithValue("@Anno", ComboBox10.SelectedItem)
            End If
            objReader8a = objCommand8a.ExecuteReader()
            For i As Integer = 0 To numerotot - 1
                objReader8a.Read()
                ' Grid columns 0 to 4 take reader columns 4, 3, 2, 12 and 1 in that order.
                ' DataGridView4_MouseClick reads cells 0, 1, 3 and 4 back by those positions.
                DataGridView4.Rows(i).Cells(0).Value = objReader8a(4).ToString
                DataGridView4.Rows(i).Cells(1).Value = objReader8a(3).ToString
                DataGridView4.Rows(i).Cells(2).Value = objReader8a(2).ToString
                DataGridView4.Rows(i).Cells(3).Value = objReader8a(12).ToString
                DataGridView4.Rows(i).Cells(4).Value = objReader8a(1).ToString
                ' PER RICONOSCIMENTO PROFORMA O FATTURE NORMALI
                Dim sqlecliente As String = "SELECT * FROM ClienteFatturaR WHERE Fattura = ?"
                Dim objCommandecliente = New OleDb.OleDbCommand(sqlecliente, objConnection)
                ' Column 0 of the invoice row is the key used to look up its ClienteFatturaR
                ' record.
                objCommandecliente.Parameters.AddWithValue("@Fattura", objReader8a(0))
                objReaderecliente = objCommandecliente.ExecuteReader
                If objReaderecliente.Read() Then
                    ' The display name is column 1 when column 12 is "R" or columns 2 and 3 are
                    ' both empty. Otherwise it is columns 2 and 3 joined by a space, e.g. "Anna"
                    ' and "Verdi" give "Anna Verdi". Invoices with no client record leave cell 5
                    ' blank.
                    If (objReaderecliente(12).ToString = "R") Or (objReaderecliente(2).ToString = "" And objReaderecliente(3).ToString = "") Then
                        DataGridView4.Rows(i).Cells(5).Value = objReaderecliente(1).ToString
                    Else
                        DataGridView4.Rows(i).Cells(5).Value = objReaderecliente(2).ToString & " " & objReaderecliente(3).ToString
                    End If
                End If
                objReaderecliente.Close()
            Next
            objReader8a.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
        ' This check also closes the connection on the path where the count was zero.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' L0 is reached after both normal completion and an error. Err.Number is nonzero only on the error
' path, which closes any open readers and the connection, shows a message and appends a line to
' Error.log.
L0:     If Err.Number <> 0 Then
            If objReaderecliente IsNot Nothing AndAlso Not objReaderecliente.IsClosed Then objReaderecliente.Close()
            If objReader8a IsNot Nothing AndAlso Not objReader8a.IsClosed Then objReader8a.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                  "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else

        End If
    End Sub
    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo L0
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ' All values come from the current row, and the left-button check skips other clicks.
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            TextBox24.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            ' When the text changes, assigning ComboBox7.Text raises ComboBox7_TextChanged. That
            ' handler calls caricadatifattura before the explicit call below runs.
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(4).Value
            caricadatifattura()

        End If
L0:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                  "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        ' caricadatifattura runs only for non-empty text, so clearing the combo does not trigger a
        ' load.
        If Not ComboBox7.Text = "" Then
            caricadatifattura()
        End If

    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        ' Clearing here is repeated inside riempiGRIGLIAfatture, so the grid is empty even if the
        ' refill fails early.
        DataGridView4.Rows.Clear()
        riempiGRIGLIAfatture()
    End Sub
End Class
