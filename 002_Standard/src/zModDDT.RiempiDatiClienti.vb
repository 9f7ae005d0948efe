' Fills the delivery-note form's customer fields and prepares its printing. For the entry chosen
' in ComboBox8, the matching ID in CLIENTE is used to load a Fornitori row into the text boxes.
' The DDT ID for the number and year shown is found, and its ClienteDDT Intestazione value picks a
' radio button. Which fields came back filled then decides whether that choice is shown. Button7
' derives NumeroRighe and NumPagine from the grid rows before opening the print preview, so the
' print routine can read them.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form is constructed, so later edits to the
    ''' Principale text boxes do not reach this connection.
    ''' </summary>
    Private objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Indexed by ComboBox8.SelectedIndex, so it must hold one ID per combo entry in the same
    ''' order; an index of -1 or one past the end raises an error that goes to the handler.
    ''' </summary>
    Private CLIENTE() As Integer
    Private NumeroRighe As Integer
    Private NumPagine As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC As Integer
    Private ENDC As Integer
    Private RIGHEfatte As Integer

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

#Region "Funzione riempi dati clienti"
    Private Sub riempidaticlienti()
        On Error GoTo errorHandler

        ' The connection is opened only if closed, and it is closed again on both the normal exit
        ' and the error path.
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If

        ' dati clienti
        Dim sSQL As String = "SELECT * FROM Fornitori WHERE ID=@ID"
        Dim dbCommand As New MySqlCommand(sSQL, objConnectionbis)
        dbCommand.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        Dim objDBReader As MySqlDataReader = dbCommand.ExecuteReader
        ' The result of Read is not checked; with no matching row, the first Item access raises an
        ' error and jumps to errorHandler.
        objDBReader.Read()

        ' Columns are read by position, so this mapping depends on the column order of the
        ' Fornitori table.
        TextBox20.Text = objDBReader.Item(1).ToString
        TextBox19.Text = objDBReader.Item(2).ToString
        TextBox21.Text = objDBReader.Item(3).ToString

        TextBox3.Text = objDBReader.Item(7).ToString
        TextBox4.Text = objDBReader.Item(8).ToString
        TextBox5.Text = objDBReader.Item(9).ToString
        TextBox7.Text = objDBReader.Item(10).ToString
        TextBox18.Text = objDBReader.Item(11).ToString
        TextBox8.Text = objDBReader.Item(17).ToString
        TextBox9.Text = objDBReader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objDBReader.Item(31).ToString


        objDBReader.Close()

        sSQL = "SELECT ID FROM DDT WHERE (Numero=@Numero AND Anno=@Anno)"
        dbCommand = New MySqlCommand(sSQL, objConnectionbis)
        dbCommand.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        dbCommand.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objDBReader = dbCommand.ExecuteReader
        objDBReader.Read()
        ' Only the first DDT row matching number and year is used, and its ID is then used as the
        ' Fattura key below.
        Dim fattura As Integer = objDBReader.Item(0)
        objDBReader.Close()

        sSQL = "SELECT Intestazione FROM ClienteDDT WHERE Fattura=@Fattura"


        Dim CMD As New MySqlCommand(sSQL, objConnectionbis)
        CMD.Parameters.AddWithValue("@Fattura", fattura)
        Dim reader As MySqlDataReader = CMD.ExecuteReader
        reader.Read()

        ' Only the exact value "R" selects RadioButton1; any other value, including empty, selects
        ' RadioButton2.
        If reader.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader.Close()

        ' With all three fields filled, the stored choice is kept and shown. If only TextBox20 is
        ' filled, the choice is hidden and forced to RadioButton1. If TextBox20 is empty, it is
        ' hidden and forced to RadioButton2.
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

        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If

        Exit Sub

' Shows the error number, appends a dated line to Error.log beside the executable, and closes
' whichever reader and connection are still open.
errorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        If objDBReader IsNot Nothing AndAlso Not objDBReader.IsClosed Then objDBReader.Close()
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        Exit Sub
    End Sub
#End Region

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count

            ' Rounds up to whole pages of 20 rows: 20 rows gives Int(1.99)=1, 21 gives
            ' Int(2.04)=2, and 40 gives Int(2.99)=2.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If


        ' A fresh dialog is made on each click and disposed once the preview closes.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            ' The printer from Principale.TextBox8 is used only when one is entered; otherwise the
            ' document keeps its default printer.
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()

        Exit Sub
    End Sub
End Class
