' Fills the quote form's customer text boxes from the Anagrafica row picked in ComboBox8, then
' chooses between two radio buttons from the ClientePreventivo record tied to the quote number and
' year. It also opens a print preview for PrintDocument1 after working out the row and page counts
' from DataGridView1. Both methods share the form-level connection objConnection, which
' riempidaticlienti opens if needed and closes before returning.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NumeroRighe and NumPagine are set by Button7_Click before the preview is shown;
    ''' NumPagParziale starts at page 1.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    Private Sub riempidaticlienti()
        ' Any runtime error jumps to Canc1; the success path also reaches Canc1, where an
        ' Err.Number of zero skips straight to Canc3.
        On Error GoTo Canc1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        ' The customer ID is the CLIENTE entry at ComboBox8's selected position, so CLIENTE must
        ' follow the combo's item order.
        strsql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCommand = New MySqlCommand(strsql, objConnection)
        objReader = objCommand.ExecuteReader
        ' Read's result is not checked; with no matching row, reading a column raises an error
        ' that goes to the error path.
        objReader.Read()
        ' Columns are read by position, so a change to Anagrafica's column order changes which
        ' text box gets which value.
        TextBox20.Text = objReader(1).ToString
        TextBox19.Text = objReader(2).ToString
        TextBox21.Text = objReader(3).ToString
        TextBox5.Text = objReader(7).ToString
        TextBox4.Text = objReader(8).ToString
        TextBox3.Text = objReader(9).ToString
        TextBox7.Text = objReader(10).ToString
        TextBox18.Text = objReader(11).ToString
        TextBox8.Text = objReader(17).ToString
        TextBox9.Text = objReader(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader(31).ToString
        objReader.Close()
        Dim strsql3 As String
        Dim objReader3 As MySqlDataReader
        Dim Commessa As Integer
        ' The quote's ID is found from the number in ComboBox7 and the year in ComboBox1.
        strsql = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"
        objCommand = New MySqlCommand(strsql, objConnection)
        objCommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader3 = objCommand.ExecuteReader
        objReader3.Read()
        ' This ID is then matched against the Fattura column of ClientePreventivo.
        Commessa = objReader3(0)
        objReader3.Close()
        strsql3 = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & Commessa & ""
        Dim objCommand4 As MySqlCommand
        Dim objReader4 As MySqlDataReader
        objCommand4 = New MySqlCommand(strsql3, objConnection)
        objReader4 = objCommand4.ExecuteReader
        objReader4.Read()
        ' Only the value "R" checks RadioButton1; any other value, including empty, checks
        ' RadioButton2.
        If objReader4(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objReader4.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Canc1:
        If Err.Number <> 0 Then GoTo Canc2 Else GoTo Canc3
Canc2:
        ' The error path closes the connection here, because the close on the success path was
        ' skipped.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' The True argument appends to Error.log in the startup folder instead of overwriting it.
        Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
        objWriter.Write(System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & _
                        System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & _
                        "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        objWriter.Close()
Canc3:
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' An empty grid still gives one page, so the preview has something to show.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Twenty rows per page: 20 rows gives Int(1.99) = 1 page, 21 rows gives Int(2.04) = 2,
            ' and 40 rows gives Int(2.99) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If
        ' A new dialog is made on each click and disposed after it closes.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty TextBox8 on Principale leaves the document's default printer in place.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

End Class
