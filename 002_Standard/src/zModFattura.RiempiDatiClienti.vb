' Loads customers from the MySQL table Anagrafica into an invoice form, fills the form with the
' chosen customer's data, and opens a print preview of the invoice. riempicomboclienti puts one
' ComboBox8 item per customer and stores each customer's ID in CLIENTE at the same index.
' riempidaticlienti uses ComboBox8.SelectedIndex to find that ID, so it needs riempicomboclienti
' to have run first. Each of the two methods opens and closes its own connection, and both send
' errors to a message box and to Error.log. Button7_Click works out the page count and picks one
' of two print documents before showing the preview.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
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
    ''' Both connection strings are built from Principale's text boxes when the form is constructed,
    ''' so later edits to those boxes do not reach these connections.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Item i of ComboBox8 has its customer ID in CLIENTE(i). ReDim CLIENTE(X) gives X+1 slots, and
    ''' only the first X are filled.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer
    ''' <summary>
    ''' Hold the four VAT rates last passed to riempiiva, in the same order as the ComboBox3 items.
    ''' </summary>
    Dim FIVA1 As Integer, FIVA2 As Integer, FIVA3 As Integer, FIVA4 As Integer

    ''' <summary>
    ''' The parameters are untyped, so each value is converted when it is assigned to an Integer
    ''' field, and a value that cannot be converted raises an error.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

    Private Sub riempicomboclienti()
        On Error GoTo errorHandler
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Query As String
        Dim cmd As MySqlCommand
        Dim dataReader As MySqlDataReader
        Dim X As Integer
        Dim i As Integer
        ' The count comes first because it sizes CLIENTE and sets how many rows the loop reads.
        Query = "SELECT count(*) FROM Anagrafica"
        cmd = New MySqlCommand(Query, objConnection)
        dataReader = cmd.ExecuteReader()
        dataReader.Read()
        X = dataReader.Item(0)
        dataReader.Close()
        ' With no customers, ComboBox8 stays empty and CLIENTE keeps whatever array it held
        ' before.
        If X > 0 Then
            Query = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            cmd = New MySqlCommand(Query, objConnection)
            dataReader = cmd.ExecuteReader()
            ReDim CLIENTE(X)
            ' Exactly X rows are read. If fewer rows come back than were counted, Read returns
            ' False, the Item call fails and control goes to errorHandler.
            For i = 0 To X - 1
                dataReader.Read()
                ' Label rule: with both company name and surname the label is "Company (Surname
                ' Name)", with only a surname it is "Surname Name", and otherwise it is the
                ' company name alone, which may be empty.
                If dataReader.Item(1).ToString <> "" And dataReader.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(dataReader.Item(1).ToString & " (" & dataReader.Item(2).ToString & " " & dataReader.Item(3).ToString & ")")
                Else
                    If dataReader.Item(1).ToString = "" And dataReader.Item(2).ToString <> "" Then
                        ComboBox8.Items.Add(dataReader.Item(2).ToString & " " & dataReader.Item(3).ToString)
                    Else
                        ComboBox8.Items.Add(dataReader.Item(1).ToString)
                    End If
                End If
                ' The ID is stored at the same index as the item just added, which keeps the combo
                ' and the array aligned.
                CLIENTE(i) = dataReader.Item(0)
            Next
            dataReader.Close()
        End If
        ' On success, execution falls through into errorHandler, where Err.Number is 0, so the
        ' method exits.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errorHandler:
        ' An error jumps here before the connection is closed, so the reader and connection are
        ' closed here.
        If Err.Number <> Nothing Then
            If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox(("Unexpected error" & Err.Number.ToString) + " in Form " & Name.ToString + vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line per error, with the date as day/month/year, the time as
            ' hour:minute, the error number and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                           DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & _
                           Err.Number & " Line:" & Erl() & " in Form " & Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)

        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Needs ComboBox8.SelectedIndex to be a valid index into CLIENTE. An index of -1 raises an
    ''' error, which goes to errorHandler.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errorHandler
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim Query As String
        Dim CMD As MySqlCommand
        Dim dataReader As MySqlDataReader
        'RECUPERO DATI CLIENTE
        Query = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        CMD = New MySqlCommand(Query, objConnectionbis)
        dataReader = CMD.ExecuteReader()
        dataReader.Read()
        TextBox20.Text = dataReader.Item(1).ToString
        TextBox19.Text = dataReader.Item(2).ToString
        TextBox21.Text = dataReader.Item(3).ToString
        TextBox3.Text = dataReader.Item(7).ToString
        TextBox4.Text = dataReader.Item(8).ToString
        TextBox5.Text = dataReader.Item(9).ToString
        TextBox7.Text = dataReader.Item(10).ToString
        TextBox18.Text = dataReader.Item(11).ToString
        TextBox8.Text = dataReader.Item(17).ToString
        TextBox9.Text = dataReader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = dataReader.Item(31).ToString
        dataReader.Close()

        'RECUPERO DATI FATTURAZIONE
        Query = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione=@Numerazione)"
        CMD = New MySqlCommand(Query, objConnectionbis)
        CMD.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        CMD.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        CMD.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        dataReader = CMD.ExecuteReader()
        dataReader.Read()
        Dim IDFatt As Integer = dataReader.Item(0)
        dataReader.Close()

        Query = "SELECT Intestazione FROM ClienteFattura WHERE Fattura=" & IDFatt & ""
        CMD = New MySqlCommand(Query, objConnectionbis)
        dataReader = CMD.ExecuteReader()
        dataReader.Read()
        ' A stored Intestazione of "R" selects RadioButton1, and any other value selects
        ' RadioButton2.
        If dataReader.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If

        dataReader.Close()
        ' The choice is shown only when all three name fields are filled. With only the first
        ' field filled, RadioButton1 is forced; with the first field empty, RadioButton2 is
        ' forced. Either forced choice replaces the value just read from ClienteFattura.
        If TextBox20.Text <> "" And (TextBox19.Text <> "" And TextBox21.Text <> "") Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        ' As in riempicomboclienti, the success path reaches errorHandler with no error and exits
        ' there.
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
errorHandler:
        If Err.Number <> Nothing Then
            If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox(("Unexpected error" & Err.Number.ToString) + " in Form " & Name.ToString + vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                           DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & _
                           Err.Number & " Line:" & Erl() & " in Form " & Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbNewLine)

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while ComboBox1 still shows "Selezionare". TextBox11.MaxLength = 36 selects
    ''' PrintDocument2 with a fixed 20 rows per page; otherwise PrintDocument1 is used and pages are
    ''' counted from wrapped lines.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If ComboBox1.Text <> "Selezionare" Then
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Int(1 + n/20 - 0.01) rounds up to whole pages. For example, 20 rows give
                    ' 1.99, which is 1 page, and 21 rows give 2.04, which is 2 pages.
                    NumPagine = CInt(Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
                End If
                ' Each click disposes the old dialog and builds a new one around the chosen
                ' document.
                If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' A printer name in Principale.TextBox8 replaces the default printer, and an empty
                ' box keeps the default.
                If My.Forms.Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            Else
                ' These paging fields are reset to zero only before a PrintDocument1 preview. The
                ' PrintDocument2 branch leaves them as they were.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    Dim o As Integer
                    ' An empty cell still counts as 1 line, because (0 - 1) \ 35 is 0 under
                    ' integer division, which rounds toward zero.
                    For o = 0 To DataGridView1.Rows.Count - 1
                        ' Each row takes (length - 1) \ 35 + 1 printed lines of its column 3 text.
                        ' For example, 34 characters give 1 line, 35 give 1 and 70 give 2.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(o).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' When every row fits on one line, the line total equals the row count and 20
                    ' lines fit per page; otherwise 14 do. For example, 30 rows where one has 70
                    ' characters give 31 lines, and Int(1 + 31/14 - 0.01) gives 3 pages.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    NumPagine = CInt(Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01)))
                End If
                If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                If My.Forms.Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            End If
        End If
    End Sub
End Class
