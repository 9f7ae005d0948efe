' Loads the names from the Misura and Pagamento tables into two combo boxes, limits three text
' boxes to digits and commas, and adds each new row of DataGridView1 into running totals. The two
' loaders share objConnection: each opens it only if it is closed and closes it before returning.
' Button5 notes the row count, calls inserisciriga, and calls aggiornatotali only if the grid
' gained a row, because aggiornatotali always reads the last row of DataGridView1. Every procedure
' with error handling sends a runtime error to the gestioneerror label, which jumps to MUOVIti to
' show a message and append a line to Error.log in the startup folder.
Imports System.IO

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the rows of Misura first, then reads exactly that many names from a second query into
    ''' ComboBox2.
    ''' </summary>
    Private Sub riempiMisura()
        ' When no error occurs, execution still reaches MUOVIti, but Err.Number is zero, so the
        ' reporting block is skipped and the Sub exits normally.
        On Error GoTo gestioneerror

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim numeromisura As Integer
        Dim strsql As String
        Dim objCmdcerca As MySql.Data.MySqlClient.MySqlCommand
        Dim objReadercerca As MySql.Data.MySqlClient.MySqlDataReader

        ' The list is cleared first so that calling this again does not duplicate the entries.
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strsql = "SELECT count(*) FROM Misura "
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' count(*) returns one row with one column, which is read into an Integer; when it is
        ' zero, the second query is never run.
        numeromisura = objReader.Item(0)
        objReader.Close()

        If numeromisura > 0 Then

            strsql = "SELECT Nome FROM Misura "
            objCmdcerca = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
            objReadercerca = objCmdcerca.ExecuteReader
            ' The loop runs from 0 to numeromisura - 1, so it reads numeromisura rows and adds the
            ' first column of each.
            For i = 0 To numeromisura - 1
                objReadercerca.Read()
                ComboBox2.Items.Add(objReadercerca.Item(0))
            Next
            objReadercerca.Close()
        End If

        ' The connection is left closed on the normal path, ready for the next procedure that
        ' opens it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

MUOVIti:
        If Err.Number Then
            ' The Nothing check is needed because the error may be raised before the second reader
            ' is assigned.
            If objReadercerca IsNot Nothing AndAlso Not objReadercerca.IsClosed Then objReadercerca.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fs As String = Application.StartupPath & "\Error.log"
            ' The date is built from its parts without zero padding, so day 5 of month 3 is
            ' written as 5/3/ followed by the year, and minute 7 appears as :7.
            File.AppendAllText(fs, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        'Al termine di questa procedura vado alla procedura di comunicazione del verificarsi di un errore imprevisto.
        Exit Sub

gestioneerror:
        GoTo MUOVIti
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 from Pagamento in the same two steps as riempiMisura: a count, then a read
    ''' of that many names.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo gestioneerror

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim numeropagamento As Integer
        Dim strsql As String
        Dim objCmdcerca As MySql.Data.MySqlClient.MySqlCommand
        Dim objReadercerca As MySql.Data.MySqlClient.MySqlDataReader

        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strsql = "SELECT count(*) FROM Pagamento "
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        numeropagamento = objReader.Item(0)
        objReader.Close()

        If numeropagamento > 0 Then

            strsql = "SELECT Nome FROM Pagamento "
            objCmdcerca = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
            objReadercerca = objCmdcerca.ExecuteReader
            For i = 0 To numeropagamento - 1
                objReadercerca.Read()
                ComboBox4.Items.Add(objReadercerca.Item(0))
            Next
            objReadercerca.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

MUOVIti:
        ' This error branch only shows the message and writes the log line; it does not close the
        ' reader or the connection itself.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fs As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fs, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        'Al termine di questa procedura vado alla procedura di comunicazione del verificarsi di un errore imprevisto.
        Exit Sub

gestioneerror:
        GoTo MUOVIti
    End Sub

    ''' <summary>
    ''' A key is kept only if it is a digit, backspace (code 8) or a comma (code 44); setting
    ''' Handled drops every other key.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        'accetto solo numeri e ","
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True 'non li riconosce e non li scrive nel controllo
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""

        'con la procedura che segue controllo se la cifra inserita è corretta
        Dim TestoSplittato() As String = Split(TextBox10.Text, ",")
        ' UBound of the split equals the number of commas, so "12,5" gives 1 and is kept, while
        ' "1,2,3" gives 2 and is cleared with a warning.
        Dim Dimensione As Integer = UBound(TestoSplittato)
        If Dimensione > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        'accetto solo numeri e ","
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True 'non li riconosce e non li scrive nel controllo
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty field is reset to "0,00", with a comma as the decimal separator, matching the
        ' characters the KeyPress filter allows.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"

        'con la procedura che segue controllo se la cifra inserita è corretta
        Dim TestoSplittato() As String = Split(TextBox12.Text, ",")
        Dim Dimensione As Integer = UBound(TestoSplittato)
        If Dimensione > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the "0,00" default so the user can type a new value; Leave puts it back if
    ''' the field is left empty.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        'accetto solo numeri e ","
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True 'non li riconosce e non li scrive nel controllo
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"

        'con la procedura che segue controllo se la cifra inserita è corretta
        Dim TestoSplittato() As String = Split(TextBox14.Text, ",")
        Dim Dimensione As Integer = UBound(TestoSplittato)
        If Dimensione > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""

    End Sub

    ''' <summary>
    ''' Button6 is enabled only when Button3 is enabled and a payment has been chosen in ComboBox4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row count before the insert shows whether inserisciriga added a row, so the totals
        ' are not updated twice for the same last row.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the last row of DataGridView1 to the DataGridView2 row for the rate chosen in
    ''' ComboBox3, and to the single row of overall totals in DataGridView3.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo gestioneerror
        Dim c As Integer
        Dim c1 As Integer = 0
        ' Esente, 4, 10 and 20 map to rows 0, 1, 2 and 3; any other text leaves c1 at 0, so the
        ' amount is added to the Esente row.
        Select Case ComboBox3.Text
            Case "Esente"
                c1 = 0
                c = 0
            Case "4"
                c1 = 1
                c = 4
            Case "10"
                c1 = 2
                c = 10
            Case "20"
                c1 = 3
                c = 20
        End Select
        ' Columns 5, 7 and 8 of the new row go into columns 0, 2 and 3 of the rate row. With rate
        ' "10" and cells 7 and 8 holding 10 and 110, row 2 columns 2 and 3 grow by 10 and 110.
        DataGridView2.Rows(c1).Cells(0).Value = (DataGridView2.Rows(c1).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(c1).Cells(2).Value = DataGridView2.Rows(c1).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(c1).Cells(3).Value = (DataGridView2.Rows(c1).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 receives columns 7 and 8 whatever the rate, so its row 0 holds the running
        ' sums of all rows added.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
MUOVIti:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fs As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(fs, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        'Al termine di questa procedura vado alla procedura di comunicazione del verificarsi di un errore imprevisto.
        Exit Sub

gestioneerror:
        GoTo MUOVIti
    End Sub


End Class
