' Loads the Fornitori table into ComboBox11 and fills the form's detail boxes from the chosen row.
' It also reads the Intestazione flag of the current order, and the print button prepares a paged
' print preview. riempicomboclienti must run before riempidaticlienti, because it builds the
' CLIENTE array that maps each list position to a row ID. Both database routines share one
' connection field, opening it when closed and closing it on exit, and both append failures to
' Error.log beside the executable. The print button stores row and page counts in form fields
' before showing the preview.
Imports System.Drawing.Printing
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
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
    ''' The connection string is assembled once, when the form is constructed, from text boxes on
    ''' Principale, so later edits to those boxes do not reach this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Position k holds the ID of the row shown at ComboBox11 index k, and position 0 holds 0 for
    ''' the prompt item.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim NumeroRighe As Integer
    Dim NumPagine As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    Dim FIVA1 As Integer
    Dim FIVA2 As Integer
    Dim FIVA3 As Integer
    Dim FIVA4 As Integer
    Private Sub riempicomboclienti()
        ' On success, execution falls through into the Errori label with Err.Number equal to 0, so
        ' the handler block is skipped; any runtime error jumps there instead.
        On Error GoTo Errori
        ComboBox11.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query As String
        'Prendo tutti i dati del fornitore selezionato in precedenza
        query = "SELECT count(*) FROM Fornitori"
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        ' The row count is read first: it sizes CLIENTE and decides between adding the prompt item
        ' and showing "Nessun Fornitore".
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim i As Integer
        i = objReader(0)
        objReader.Close()
        If i > 0 Then
            ComboBox11.Items.Add("Selezionare Fornitore")
            ' ReDim CLIENTE(i) gives i+1 slots, 0 through i: one for the prompt plus one per row,
            ' so 3 rows give indices 0 to 3.
            ReDim CLIENTE(i)
            CLIENTE(0) = 0
            query = "SELECT ID,RagioneSociale FROM Fornitori ORDER BY RagioneSociale"
            Dim objCommand1 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
            Dim objReader1 As MySql.Data.MySqlClient.MySqlDataReader
            objReader1 = objCommand1.ExecuteReader()
            Dim j As Integer
            ' Reads exactly i rows, the count from the first query, and stores each ID at j+1 so
            ' the array index matches the combo index after the prompt.
            For j = 0 To i - 1
                objReader1.Read()
                ComboBox11.Items.Add(objReader1.Item(1).ToString)
                CLIENTE(j + 1) = objReader1.Item(0)
            Next
            objReader1.Close()
            ' Index 0 is the prompt item, so the list opens without a row chosen.
            ComboBox11.SelectedIndex = 0
        Else
            ComboBox11.Text = "Nessun Fornitore"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Errori:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    Private Sub riempidaticlienti()
        On Error GoTo Errori
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query As String
        ' CLIENTE turns the selected list position into a row ID; with the prompt selected, the ID
        ' used is 0.
        query = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox11.SelectedIndex) & ""
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' Columns are read by ordinal position, so these mappings depend on the column order of
        ' Fornitori.
        TextBox20.Text = objReader.Item(1).ToString
        TextBox19.Text = objReader.Item(2).ToString
        TextBox21.Text = objReader.Item(3).ToString
        TextBox5.Text = objReader.Item(7).ToString
        TextBox4.Text = objReader.Item(8).ToString
        TextBox3.Text = objReader.Item(9).ToString
        TextBox7.Text = objReader.Item(10).ToString
        TextBox18.Text = objReader.Item(11).ToString
        TextBox8.Text = objReader.Item(17).ToString
        TextBox9.Text = objReader.Item(4).ToString
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader.Item(31).ToString
        objReader.Close()
        'Guardo Intestazione
        query = "SELECT ID FROM Ordinazioni WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objCommand1 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
        objCommand1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim objReader1 As MySql.Data.MySqlClient.MySqlDataReader
        objReader1 = objCommand1.ExecuteReader()
        Dim Fattura As Integer
        objReader1.Read()
        Fattura = objReader1.Item(0)
        objReader1.Close()
        query = "SELECT Intestazione FROM ClienteOrdinazione WHERE Fattura=" & Fattura & ""
        Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(query, objConnection)
        Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        ' The value "R" checks RadioButton1; any other value, including an empty one, checks
        ' RadioButton2.
        If objReader2.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objReader2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Errori:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' An empty grid still gets one page, so the preview has a page to show.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Computes the ceiling of rows/20. For 20 rows, Int(1.99) gives 1; for 21 rows,
            ' Int(2.04) gives 2; for 40 rows, Int(2.99) gives 2. The 0.01 offset stops exact
            ' multiples of 20 from adding a page, and since rows/20 moves in steps of 0.05, the
            ' offset never crosses a page boundary.
            NumPagine = CInt(Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
        End If
        ' A fresh dialog is created on each click and bound to the same PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' A blank printer name leaves the document on its default printer.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
