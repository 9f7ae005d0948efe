' Lists the suppliers from the Fornitori table in ComboBox1, loads the chosen supplier's record
' into the form's text boxes, and opens a print preview. riempicomboclienti fills CLIENTE in step
' with the ComboBox1 items, so it must run before riempidaticlienti, which uses
' ComboBox1.SelectedIndex to look up the ID. Both methods share objConnection: each opens it if it
' is closed and closes it on exit or on error. Button7 sets NumPagine and NumeroRighe before the
' preview is shown.
Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is read from the Principale text boxes once, when this form instance
    ''' is created, so later edits there do not reach this form.
    ''' </summary>
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Holds one supplier ID per ComboBox1 item, at the same index.
    ''' </summary>
    Private CLIENTE() As Integer
    Private NumeroRighe As Integer
    Private NumPagine As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC As Integer
    Private ENDC As Integer
    Private RIGHEfatte As Integer

    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs a count query first so CLIENTE can be sized, then reads that many ordered rows. On any
    ''' error it closes the connection, shows a message and appends a line to Error.log beside the
    ''' executable.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Err_Handler

        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQLstring As String
        Dim Post As MySqlCommand
        Dim PostReader As MySqlDataReader

        Dim NumFor As Integer
        SQLstring = "SELECT count(*) FROM Fornitori"
        Post = New MySqlCommand(SQLstring, objConnection)
        PostReader = Post.ExecuteReader
        PostReader.Read()
        NumFor = PostReader(0)
        PostReader.Close()

        ' When the table is empty the combo stays cleared and CLIENTE is left as it was.
        If NumFor > 0 Then

            SQLstring = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim Post1 As MySqlCommand = New MySqlCommand(SQLstring, objConnection)
            Dim PostReader1 As MySqlDataReader = Post1.ExecuteReader
            Dim counter As Integer
            ReDim CLIENTE(NumFor - 1)
            For counter = 0 To NumFor - 1
                PostReader1.Read()
                ' A null RagioneSociale also gives an empty string, so such rows are shown as
                ' "Cognome Nome" only. Otherwise the label is "RagioneSociale (Cognome Nome)".
                If PostReader1(1).ToString <> "" Then
                    ComboBox1.Items.Add(PostReader1(1) & " (" & PostReader1(2) & " " & PostReader1(3) & ")")
                Else
                    ComboBox1.Items.Add(PostReader1(2) & " " & PostReader1(3))
                End If
                CLIENTE(counter) = PostReader1(0)
            Next
            PostReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
Err_Handler:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim lsPath As String
        Dim lsMessaggio As String

        lsPath = Application.StartupPath & "\Error.log"

        ' Day, month, hour and minute are written unpadded, followed by the error number and its
        ' description.
        lsMessaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf

        System.IO.File.AppendAllText(lsPath, lsMessaggio)

    End Sub

    ''' <summary>
    ''' Column positions such as 7, 17 and 31 follow the table's own column order, because the query
    ''' uses SELECT *. If nothing is selected, SelectedIndex is -1, the CLIENTE lookup fails, and
    ''' the error handler runs instead.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo Err_Handler

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim SQLstring As String
        Dim Post As MySqlCommand
        Dim PostReader As MySqlDataReader

        SQLstring = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        Post = New MySqlCommand(SQLstring, objConnection)
        PostReader = Post.ExecuteReader
        PostReader.Read()

        TextBox20.Text = PostReader(1).ToString
        TextBox19.Text = PostReader(2).ToString
        TextBox21.Text = PostReader(3).ToString
        TextBox3.Text = PostReader(7).ToString
        TextBox4.Text = PostReader(8).ToString
        TextBox5.Text = PostReader(9).ToString
        TextBox7.Text = PostReader(10).ToString
        TextBox18.Text = PostReader(11).ToString
        TextBox8.Text = PostReader(17).ToString
        TextBox9.Text = PostReader(4).ToString
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = PostReader(31).ToString


        PostReader.Close()


        ' If columns 1, 2 and 3 are all filled, the choice controls are shown. If only column 1 is
        ' filled, they are hidden and RadioButton1 is checked. If column 1 is empty, they are
        ' hidden and RadioButton2 is checked.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If



        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
Err_Handler:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        Dim lsPath As String
        Dim lsMessaggio As String

        lsPath = Application.StartupPath & "\Error.log"

        lsMessaggio = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf

        System.IO.File.AppendAllText(lsPath, lsMessaggio)

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        numerofattura()

        ' An empty grid still gives one page, so the preview is never zero pages.
        If DataGridView1.Rows.Count = 0 Then

            NumPagine = 1
            NumeroRighe = 0

        Else

            NumeroRighe = DataGridView1.Rows.Count
            ' Each page holds 20 rows, and the 0.01 keeps exact multiples from adding a page. With
            ' 45 rows, 45/20 is 2.25, minus 0.01 is 2.24, plus 1 is 3.24, and Int gives 3 pages.
            ' With 40 rows, 1 + 1.99 gives 2 pages.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

        End If

        ' A new preview dialog is built on every click and bound to PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' A printer name stored in Principale overrides the default printer; when it is blank, the
        ' default printer stays.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()

    End Sub

End Class
