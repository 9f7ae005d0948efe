' Fills the quote form's customer fields from the database and opens a print preview of the quote.
' riempidaticlienti looks up the customer whose ID sits in CLIENTE at ComboBox8's selected index.
' It then finds the quote ID for the number in ComboBox7 and the year in ComboBox1, and reads that
' quote's Intestazione flag to set the radio buttons. Button7_Click works out the row and page
' counts for PrintDocument1 and shows a fresh preview dialog. Both methods share the single
' connection objConnectionbis, which riempidaticlienti opens and closes itself.
Imports MySql.Data.MySqlClient
Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the current
    ''' text of Principale's address, database, user and password boxes.
    ''' </summary>
    Dim objConnectionbis As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Parallel to ComboBox8's items: the entry at the combo's selected index is used as the
    ''' Anagrafica ID.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    ''' <summary>
    ''' Starts at 1.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer

    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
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

    Private Sub riempidaticlienti()
        On Error GoTo Error_Handler
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim StringaSql As String
        StringaSql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(Me.ComboBox8.SelectedIndex) & ""
        Dim cmd As New MySqlCommand(StringaSql, objConnectionbis)
        Dim rd As MySqlDataReader = cmd.ExecuteReader
        ' The Read result is not checked, so if no row matches, the Item calls below raise an
        ' error and control jumps to Error_Handler.
        rd.Read()
        Me.TextBox20.Text = rd.Item(1).ToString
        Me.TextBox19.Text = rd.Item(2).ToString
        Me.TextBox21.Text = rd.Item(3).ToString
        Me.TextBox3.Text = rd.Item(7).ToString
        Me.TextBox4.Text = rd.Item(8).ToString
        Me.TextBox5.Text = rd.Item(9).ToString
        Me.TextBox7.Text = rd.Item(10).ToString
        Me.TextBox18.Text = rd.Item(11).ToString
        Me.TextBox8.Text = rd.Item(17).ToString
        Me.TextBox9.Text = rd.Item(4).ToString
        Me.TextBox6.Text = CLIENTE(Me.ComboBox8.SelectedIndex)
        Me.TextBox22.Text = rd.Item(31).ToString
        rd.Close()
        StringaSql = "SELECT ID FROM Preventivi WHERE (Numero=@Numero AND Anno=@Anno)"

        Dim cmdNum As New MySqlCommand(StringaSql, objConnectionbis)
        cmdNum.Parameters.AddWithValue("@Numero", Me.ComboBox7.Text)
        cmdNum.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        Dim rdNum As MySqlDataReader = cmdNum.ExecuteReader
        rdNum.Read()
        ' This Preventivi ID is matched against the Fattura column of ClientePreventivo.
        Dim ii As Integer = rdNum.Item(0)
        rdNum.Close()

        StringaSql = "SELECT Intestazione FROM ClientePreventivo WHERE Fattura=" & ii & ""
        Dim cmdint As New MySqlCommand(StringaSql, objConnectionbis)
        Dim rdint As MySqlDataReader = cmdint.ExecuteReader
        rdint.Read()
        ' "R" selects RadioButton1; any other value, including empty, selects RadioButton2.
        If rdint.Item(0).ToString = "R" Then
            Me.RadioButton1.Checked = True
        Else
            Me.RadioButton2.Checked = True
        End If
        rdint.Close()
        ' If TextBox20, TextBox19 and TextBox21 are all filled, the choice controls are shown and
        ' keep the stored flag. If only TextBox20 is filled, they are hidden and RadioButton1 is
        ' forced. If TextBox20 is empty, they are hidden and RadioButton2 is forced, overriding
        ' the value read above.
        If Me.TextBox20.Text <> "" And Me.TextBox19.Text <> "" And Me.TextBox21.Text <> "" Then
            Me.PictureBox3.Visible = True
            Me.Label29.Visible = True
            Me.RadioButton1.Visible = True
            Me.RadioButton2.Visible = True
        ElseIf Me.TextBox20.Text <> "" And (Me.TextBox19.Text = "" Or Me.TextBox21.Text = "") Then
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

        ' On success, execution falls through into Error_Handler, where Err.Number is 0, so
        ' nothing more happens.
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
Error_Handler:
        ' On any error, open resources are released, the user is alerted and a line is appended to
        ' Error.log beside the executable. The line holds the day/month/year, hour:minute, error
        ' number, Erl line and description.
        If Err.Number <> 0 Then
            If rdNum IsNot Nothing AndAlso Not rdNum.IsClosed Then rdNum.Close()
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Me.DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = Me.DataGridView1.Rows.Count
            ' Pages of 20 rows: 20 rows gives Int(1 + 1 - 0.01) = 1 page, and 21 rows gives
            ' Int(2.04) = 2. The 0.01 keeps exact multiples from adding a page.
            NumPagine = Int(1 + (((Me.DataGridView1.Rows.Count)) / 20 - 0.01))
        End If

        ' A new dialog is built on each click after the previous one is disposed.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = Me.PrintDocument1
        ' When Principale.TextBox8 is empty, the document keeps its default printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
