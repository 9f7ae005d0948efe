' Fills the form's supplier fields from the Fornitori row chosen in ComboBox8, then finds the
' order by number and year and reads its stored heading type to pick one of two radio buttons. The
' supplier's surname, name and company then decide whether that choice stays visible or is forced.
' One shared connection is opened on demand and closed at the end, and any runtime error jumps to
' a handler that reports it, logs it and closes whatever is still open. Button7 works out the page
' count at 20 rows per page before opening a print preview.
Imports System.IO.File
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports System.Data.SqlClient

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, so later edits to
    ''' the Principale text boxes do not reach this connection.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' NumeroRighe and NumPagine are set by Button7_Click just before the preview opens.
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
    Friend WithEvents Label29 As System.Windows.Forms.Label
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

    Private Sub riempidaticlienti()

        ' Every runtime error below jumps to Exception1, skipping the remaining steps.
        On Error GoTo Exception1
        ' With no supplier selected the method returns before the connection is opened.
        If ComboBox8.SelectedIndex = -1 Then Exit Sub
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If


        Dim sql As String
        Dim mySQLcommand, mySQLcommand2, mySQLcommand4 As MySqlCommand
        Dim mySQLreader, mySQLreader2, mySQLreader3 As MySqlDataReader
        Dim StoFatturando As Integer

        ' CLIENTE must hold supplier IDs in the same order as the ComboBox8 items.
        sql = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        mySQLcommand = New MySqlCommand(sql, objConnectionbis)
        mySQLreader = mySQLcommand.ExecuteReader
        ' The Read result is not checked, so if no row matches, the Item calls fail and control
        ' goes to Exception1.
        Call mySQLreader.Read()
        ' Columns are read by position, so the Fornitori table's column order must match these
        ' indices.
        TextBox20.Text = mySQLreader.Item(1).ToString 'cognome
        TextBox19.Text = mySQLreader.Item(2).ToString 'nome
        TextBox21.Text = mySQLreader.Item(3).ToString 'ditta

        TextBox3.Text = mySQLreader.Item(7).ToString 'indirizzo
        TextBox4.Text = mySQLreader.Item(8).ToString 'cap
        TextBox5.Text = mySQLreader.Item(9).ToString 'città
        TextBox7.Text = mySQLreader.Item(10).ToString 'provincia
        TextBox18.Text = mySQLreader.Item(11).ToString 'nazione

        TextBox8.Text = mySQLreader.Item(17).ToString 'aliquota
        TextBox9.Text = mySQLreader.Item(4).ToString 'partita iva
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = mySQLreader.Item(31).ToString ' codice fiscale
        ' Each reader is closed before the next command runs on the same connection, because that
        ' connection can have only one open reader at a time.
        mySQLreader.Close()


        sql = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        mySQLcommand4 = New MySqlCommand(sql, objConnectionbis)
        mySQLcommand4.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mySQLcommand4.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        mySQLreader3 = mySQLcommand4.ExecuteReader
        Call mySQLreader3.Read()
        StoFatturando = CInt(mySQLreader3.Item(0))
        mySQLreader3.Close()


        sql = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & StoFatturando & ""
        mySQLcommand2 = New MySqlCommand(sql, objConnectionbis)
        mySQLreader2 = mySQLcommand2.ExecuteReader
        Call mySQLreader2.Read()
        ' A value of "R" selects RadioButton1, and any other value, including an empty one,
        ' selects RadioButton2.
        If mySQLreader2.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        mySQLreader2.Close()


        ' With surname, name and company all filled, the heading choice is shown. With a surname
        ' but a missing name or company, it is hidden and forced to RadioButton1. Otherwise, which
        ' covers an empty surname, it is hidden and forced to RadioButton2.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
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

        ' On success, execution falls through into Exception1, where Err.Number is 0, so only the
        ' cleanup below runs.
        If objConnectionbis.State = ConnectionState.Open Then

            'chiusura del database
            objConnectionbis.Close()

        End If

Exception1:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Str$(Err.Number) + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each line appends to Error.log in the startup folder, with the date written as
            ' day/month/year and the time as hour:minute.
            AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)


        End If

        ' Cleanup runs after both success and failure, and a reader is still Nothing if the error
        ' came before it was created.
        If mySQLreader IsNot Nothing AndAlso Not mySQLreader.IsClosed Then mySQLreader.Close()
        If mySQLreader2 IsNot Nothing AndAlso Not mySQLreader2.IsClosed Then mySQLreader2.Close()
        If mySQLreader3 IsNot Nothing AndAlso Not mySQLreader3.IsClosed Then mySQLreader3.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' An empty grid still gives one page so the preview has something to show.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 keeps exact multiples from adding a page: 40 rows gives Int(1 +
            ' 1.99) = 2, while 41 rows gives Int(1 + 2.04) = 3.
            NumPagine = [Int](1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1
        ' The printer named in Principale.TextBox8 is used when that box is not empty, otherwise
        ' the document's default printer setting stays.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()

    End Sub

End Class
