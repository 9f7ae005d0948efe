' Fills the customer fields of the form from a Fornitori record and a saved DDT, and opens a print
' preview. riempidaticlienti reads the Fornitori row whose ID is CLIENTE at ComboBox8's selected
' index. It then finds the DDT ID from the number in ComboBox7 and the year in ComboBox1, and
' reads that DDT's Intestazione from ClienteDDT to choose a radio button. The shared connection is
' opened and closed inside that method. Button7_Click puts the row and page counts of
' DataGridView1 into form fields before previewing PrintDocument1.
Imports MySql.Data.MySqlClient

Partial Public Class zDelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from Principale's
    ''' address, database, user and password boxes. Later edits there only reach a new instance of
    ''' this form.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim NumeroRighe, NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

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
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox

    Private Sub riempidaticlienti()

        ' Any error jumps to Fine. The success path also falls through into Fine, where Err.Number
        ' is 0, so only the cleanup runs.
        On Error GoTo Fine

        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim objCmdSelect As MySqlCommand
        Dim objCmdSelect2 As MySqlCommand
        Dim objCmdSelect3 As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim myReader2 As MySqlDataReader
        Dim myReader3 As MySqlDataReader
        Dim NumFattura As Integer

        ' If no row matches, Read returns False and the first Item call raises an error, so
        ' control goes to Fine with the earlier boxes unchanged.
        Dim strSelect3 As String = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        objCmdSelect = New MySqlCommand(strSelect3, objConnectionbis)
        myReader = objCmdSelect.ExecuteReader()
        myReader.Read()
        ' Columns are read by position, up to index 31, so these indexes must follow the column
        ' order of Fornitori.
        TextBox20.Text = myReader.Item(1).ToString()
        TextBox19.Text = myReader.Item(2).ToString()
        TextBox21.Text = myReader.Item(3).ToString()
        TextBox3.Text = myReader.Item(7).ToString()
        TextBox4.Text = myReader.Item(8).ToString()
        TextBox5.Text = myReader.Item(9).ToString()
        TextBox7.Text = myReader.Item(10).ToString()
        TextBox18.Text = myReader.Item(11).ToString()
        TextBox8.Text = myReader.Item(17).ToString()
        TextBox9.Text = myReader.Item(4).ToString()
        ' TextBox6 gets the ID used in the query itself, not a column value.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = myReader.Item(31).ToString()
        myReader.Close()
        ' The DDT is matched on number and year together, and only the first returned row's ID is
        ' used.
        strSelect3 = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        objCmdSelect2 = New MySqlCommand(strSelect3, objConnectionbis)
        objCmdSelect2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdSelect2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myReader2 = objCmdSelect2.ExecuteReader()
        myReader2.Read()
        NumFattura = CType(myReader2.Item(0), Integer)
        myReader2.Close()

        strSelect3 = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=" & NumFattura & ""
        objCmdSelect3 = New MySqlCommand(strSelect3, objConnectionbis)
        myReader3 = objCmdSelect3.ExecuteReader()
        myReader3.Read()
        ' Intestazione "R" selects RadioButton1. Any other value, including empty, selects
        ' RadioButton2. The block below can still override this choice.
        If myReader3.Item(0).ToString() = "R" Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If
        myReader3.Close()

        ' When TextBox20, TextBox19 and TextBox21 are all filled, the choice is shown and the
        ' stored selection stays. If TextBox20 is filled but another is empty, the controls are
        ' hidden and RadioButton1 is forced. If TextBox20 is empty, they are hidden and
        ' RadioButton2 is forced.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            Me.PictureBox3.Visible = True
            Me.Label29.Visible = True
            Me.RadioButton1.Visible = True
            Me.RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            Me.PictureBox3.Visible = False
            Me.Label29.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton1.Checked = True
        Else
            Me.PictureBox3.Visible = False
            Me.Label29.Visible = False
            Me.RadioButton1.Visible = False
            Me.RadioButton2.Visible = False
            Me.RadioButton2.Checked = True
        End If

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If

Fine:
        ' A jump here can leave any reader open, so each reader is checked and closed before the
        ' connection.
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If myReader2 IsNot Nothing AndAlso Not myReader2.IsClosed Then myReader2.Close()
        If myReader3 IsNot Nothing AndAlso Not myReader3.IsClosed Then myReader3.Close()
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
        If Err.Number <> 0 Then
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            ' Date and time parts are joined without zero padding, for example 5/3/2024 Ora:9:7.
            ' Each error adds one line to Error.log in the startup folder.
            System.IO.File.AppendAllText(FILE_NAME, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl().ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' An empty grid still counts as one page with zero rows.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' With 20 rows, 1 + 1 - 0.01 gives 1.99, which Int cuts to 1. With 40 rows it gives
            ' 2.99, which is 2 pages. Subtracting 0.01 keeps an exact multiple of 20 from adding
            ' an empty page.
            NumPagine = CInt(Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))    'serve per calcolare il numero delle pagine da stampare. Se ha 21 righe ho 2 pagine.
        End If
        ' A new dialog is created on each click, and any earlier one is disposed first.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' When Principale's printer box is empty, PrintDocument1 keeps the printer it already has.
        If My.Forms.Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = My.Forms.Principale.TextBox8.Text
        End If
        ' ShowDialog blocks until the preview closes, and then the dialog is disposed.
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()


    End Sub
End Class
