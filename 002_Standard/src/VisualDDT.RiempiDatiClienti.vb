' Fills the supplier combo box and the supplier detail fields from the Fornitori table through one
' shared OleDb connection, and opens a print preview of PrintDocument1 sized to the grid's rows.
' riempicomboclienti must run before riempidaticlienti, because it fills CLIENTE so that each
' combo index maps to a supplier ID, which riempidaticlienti then looks up. riempidaticlienti also
' finds the DDT record matching the number in ComboBox7 and the year in ComboBox1, and sets the
' radio buttons from its Intestazione value. Each database method opens the connection if it is
' closed and closes it at the end. On a runtime error each jumps to L0, shows a message and
' appends a line to Error.log in the startup folder.
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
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
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' The Jet provider opens the database file whose path is in Principale.TextBox5 when this form
    ''' instance is created, so a later change of that text does not affect this connection.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Supplier IDs in the same order as ComboBox8's items, so CLIENTE(i) is the ID of item i;
    ''' riempicomboclienti sizes and fills it.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Button7_Click sets these before the preview: the row count of DataGridView1, and the pages
    ''' needed at 20 rows per page.
    ''' </summary>
    Dim NumeroRighe, NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Private Sub riempicomboclienti()
        On Error GoTo L0
        Dim sql As String
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The count sizes CLIENTE and bounds the loop; with zero suppliers the combo stays empty
        ' and CLIENTE is left as it was.
        sql = "SELECT count(*) FROM Fornitori"
        Dim objCmd As New OleDb.OleDbCommand(sql, objConnection)
        Dim objRead = objCmd.ExecuteReader
        objRead.Read()
        Dim primo As Integer
        primo = objRead.Item(0)
        objRead.Close()
        If primo > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCmd1 As New OleDb.OleDbCommand(sql, objConnection)
            Dim objRead1 = objCmd1.ExecuteReader

            ReDim CLIENTE(primo - 1)
            ' The loop reads exactly primo rows, so item x of the combo always corresponds to
            ' CLIENTE(x).
            For x = 0 To primo - 1
                objRead1.Read()

                ' The company name is shown with surname and first name in brackets when both
                ' exist, and surname and name alone when the company is empty; otherwise the
                ' company name is shown alone, even if it is empty.
                If Not objRead1.Item(1).ToString = "" And Not objRead1.Item(2).ToString = "" Then
                    ComboBox8.Items.Add(objRead1.Item(1).ToString & " (" & objRead1.Item(2).ToString & " " & objRead1.Item(3).ToString & ")")
                ElseIf objRead1.Item(1).ToString = "" And Not objRead1.Item(2).ToString = "" Then
                    ComboBox8.Items.Add(objRead1.Item(2).ToString & " " & objRead1.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(objRead1.Item(1).ToString)
                End If

                CLIENTE(x) = (objRead1.Item(0))
            Next
            objRead1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        ' Reached both after a normal run, when Err.Number is 0 and nothing happens, and after any
        ' error in the method body.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Err.Erl() & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    Private Sub riempidaticlienti()
        On Error GoTo L0

        Dim sql As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The index from ComboBox8.SelectedIndex picks the supplier ID out of CLIENTE.
        sql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim objCmd As New OleDb.OleDbCommand(sql, objConnection)
        Dim objRead = objCmd.ExecuteReader
        objRead.Read()
        ' Fields are read by column position, so they depend on the column order of Fornitori; for
        ' example, position 17 fills TextBox8 and position 31 fills TextBox22.
        TextBox20.Text = objRead.Item(1).ToString
        TextBox19.Text = objRead.Item(2).ToString
        TextBox21.Text = objRead.Item(3).ToString
        TextBox3.Text = objRead.Item(7).ToString
        TextBox4.Text = objRead.Item(8).ToString
        TextBox5.Text = objRead.Item(9).ToString
        TextBox7.Text = objRead.Item(10).ToString
        TextBox18.Text = objRead.Item(11).ToString
        TextBox8.Text = objRead.Item(17).ToString
        TextBox9.Text = objRead.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objRead.Item(31).ToString
        objRead.Close()

        'carica intestazione DDT

        sql = "SELECT ID FROM DDT WHERE (Numero=? AND Anno=?)"
        Dim objCmd1 As New OleDb.OleDbCommand(sql, objConnection)
        ' OleDb binds ? placeholders by position, so the number must be added before the year.
        objCmd1.Parameters.AddWithValue("?", CDbl(ComboBox7.Text))
        objCmd1.Parameters.AddWithValue("?", CDbl(ComboBox1.Text))
        Dim objRead1 = objCmd1.ExecuteReader
        objRead1.Read()
        ' If no DDT matches, Read returns False and reading the item raises an error that jumps to
        ' L0.
        Dim idFatt As Integer = objRead1.Item(0)
        objRead1.Close()


        sql = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & idFatt & ""
        Dim objCmd2 As New OleDb.OleDbCommand(sql, objConnection)
        Dim objRead2 = objCmd2.ExecuteReader

        Dim x As String

        objRead2.Read()
        x = objRead2.Item(0).ToString
        ' An Intestazione of R selects RadioButton1; any other value, including an empty one,
        ' selects RadioButton2.
        If x = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objRead2.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Err.Erl() & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Nothing is previewed until a year has been chosen in ComboBox1.
        If ComboBox1.Text = "Selezionare" Then
            Exit Sub
        End If
        If DataGridView1.Rows.Count = 0 Then
            ' The formula below would give 0 pages for an empty grid, so one page is set here.
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 makes an exact multiple of 20 stay on its page count: 20 rows give
            ' Int(1.99) = 1, 21 rows give Int(2.04) = 2, and 40 rows give Int(2.99) = 2.
            NumPagine = CInt(Int((1 + (DataGridView1.Rows.Count / 20 - 0.01))))
        End If

        ' A fresh dialog is built for each preview, and the previous one is disposed first.
        If PrintPreviewDialog1 IsNot Nothing Then
            PrintPreviewDialog1.Dispose()
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty printer name in Principale.TextBox8 leaves the document's current printer in
        ' place.
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        ' ShowDialog is modal and returns only when the user closes the preview.
        PrintPreviewDialog1.ShowDialog()

    End Sub


End Class
