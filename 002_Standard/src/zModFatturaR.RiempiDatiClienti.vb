' Fills the supplier picker from the Fornitori table, copies the chosen supplier's record and the
' stored heading choice of the current invoice into the form, and sets up print previews of the
' invoice rows. riempicomboclienti must run before riempidaticlienti, because the CLIENTE array it
' fills maps each ComboBox8 index to a supplier ID. riempidaticlienti finds the invoice from the
' number in ComboBox7 and the year in ComboBox1. Button7_Click counts pages from the grid rows
' into shared fields, then opens a preview of one of two print documents. Both data routines
' report failures with a message box and a line in Error.log.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both connections are built once, when the form is created, from the settings typed in
    ''' Principale, so later edits there do not reach this form. riempicomboclienti uses this one
    ''' and riempidaticlienti uses the second.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Supplier IDs in the same order as the ComboBox8 items, so CLIENTE(k) is the ID of item k.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Paging state set in Button7_Click before a preview: NumeroRighe is the total line count,
    ''' NumPagine the page count and RigheAssegnatePerPagina the lines allowed per page.
    ''' </summary>
    Dim NumeroRighe, STARTC, ENDC, NumPagine, RIGHEfatte, RigaI, RigheAssegnatePerPagina As Integer
    Dim NumPagParziale As Integer = 1

    ''' <summary>
    ''' PrintDocument2 is previewed for the fixed 20-rows-per-page layout, and PrintDocument1 for
    ''' the layout where long descriptions wrap.
    ''' </summary>
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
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

    Private Sub riempicomboclienti()
        ' A normal run falls through to the Errore label with Err.Number at 0, so the handler
        ' block acts only after a failure.
        On Error GoTo Errore
        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query As String
        ' The row count is read first to size CLIENTE and to bound the reading loop.
        query = "SELECT count(*) FROM Fornitori"
        Dim objComm As New MySqlCommand(query, objConnection)
        Dim reader0 As MySqlDataReader = objComm.ExecuteReader
        Dim c As Integer
        reader0.Read()
        c = reader0(0)
        reader0.Close()
        Dim i As Integer
        If c > 0 Then
            query = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objComm1 As New MySqlCommand(query, objConnection)
            Dim reader As MySqlDataReader = objComm1.ExecuteReader
            ' ReDim CLIENTE(c) creates c + 1 slots, one more than the c IDs stored.
            ReDim CLIENTE(c)
            For i = 0 To c - 1 Step 1
                reader.Read()
                ' When both RagioneSociale and Cognome are set, the label is "RagioneSociale
                ' (Cognome Nome)". When only Cognome is set, it is "Cognome Nome". Otherwise it is
                ' the RagioneSociale text alone, which may be empty.
                If reader(1).ToString <> "" And reader(2).ToString <> "" Then
                    ComboBox8.Items.Add(reader(1).ToString & " (" & reader(2).ToString & " " & reader(3).ToString & ")")
                ElseIf reader(1).ToString = "" And reader(2).ToString <> "" Then
                    ComboBox8.Items.Add(reader(2).ToString & " " & reader(3).ToString)
                Else
                    ComboBox8.Items.Add(reader(1).ToString)
                End If
                ' The ID goes in at the same index as the combo item just added, which keeps the
                ' two lists aligned.
                CLIENTE(i) = reader(0)
            Next
            reader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line holds day/month/year, hour:minute, the error number, Err.Erl and the
            ' description, and is appended to Error.log beside the executable.
            Dim filepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filepath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub riempidaticlienti()
        On Error GoTo Errore
        If objConnectionbis.State = ConnectionState.Closed Then objConnectionbis.Open()
        Dim query, query12, query2 As String
        query = "SELECT * FROM Fornitori WHERE ID=@ID"
        Dim objComm As New MySqlCommand(query, objConnectionbis)
        ' SelectedIndex must point at a filled item, because the ID is looked up through CLIENTE
        ' and not from the displayed text.
        objComm.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        Dim reader1 As MySqlDataReader = objComm.ExecuteReader
        reader1.Read()
        ' Fields are copied by column position in the SELECT * result, so the column order of
        ' Fornitori decides what lands in each box.
        TextBox20.Text = reader1(1).ToString
        TextBox19.Text = reader1(2).ToString
        TextBox21.Text = reader1(3).ToString
        TextBox3.Text = reader1(7).ToString
        TextBox4.Text = reader1(8).ToString
        TextBox5.Text = reader1(9).ToString
        TextBox7.Text = reader1(10).ToString
        TextBox18.Text = reader1(11).ToString
        TextBox8.Text = reader1(17).ToString
        TextBox9.Text = reader1(4).ToString
        ' TextBox6 shows the supplier ID itself.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = reader1(31).ToString
        reader1.Close()
        Dim IDx As Integer
        ' The invoice is looked up by number and year, and only rows whose Numerazione is empty
        ' can match.
        query12 = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        Dim objComm3 As New MySqlCommand(query12, objConnectionbis)
        objComm3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objComm3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader0 As MySqlDataReader = objComm3.ExecuteReader
        reader0.Read()
        IDx = reader0(0)
        reader0.Close()
        query2 = "SELECT Intestazione FROM ClienteFatturaR WHERE Fattura=@Fattura"
        Dim objComm1 As New MySqlCommand(query2, objConnectionbis)
        objComm1.Parameters.AddWithValue("@Fattura", IDx)
        Dim reader As MySqlDataReader = objComm1.ExecuteReader
        reader.Read()
        ' A stored Intestazione of "R" checks RadioButton1, and any other value checks
        ' RadioButton2.
        If reader(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        reader.Close()
        ' The choice is offered only when TextBox20, TextBox19 and TextBox21 all have text. If
        ' TextBox20 is filled but one of the other two is empty, RadioButton1 is forced. If
        ' TextBox20 is empty, RadioButton2 is forced. In both of those cases the stored choice is
        ' replaced.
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
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
Errore:
        If Err.Number Then
            ' On failure the invoice reader and the connection are closed here before the error is
            ' reported.
            If reader0 IsNot Nothing AndAlso Not reader0.IsClosed Then reader0.Close()
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filepath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        ' Nothing happens while ComboBox1 still shows the "Selezionare" prompt.
        If ComboBox1.Text <> "Selezionare" Then
            ' A MaxLength of 36 on TextBox11 selects the fixed 20-row layout, and any other value
            ' selects the wrapped-description layout.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Subtracting 0.01 before Int stops exact multiples from gaining a page: 20
                    ' rows give Int(1.99) = 1, and 21 rows give Int(2.04) = 2.
                    NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
                End If

                ' A new dialog is made on each click and bound to PrintDocument2.
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2

                If Principale.TextBox8.Text <> "" Then
                    ' When TextBox8 in Principale is empty, the printer settings are left
                    ' unchanged.
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = (Principale.TextBox8.Text)
                End If

                PrintPreviewDialog1.ShowDialog()
            Else
                ' These shared counters are cleared so each preview starts from zero.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0

                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    ' An empty description also counts as 1 line, since (0 - 1) \ 35 is 0 with
                    ' VB's truncating integer division.
                    For i = 0 To DataGridView1.Rows.Count - 1 Step 1
                        ' Each description takes one line per started 35 characters: a
                        ' 40-character text counts (40 - 1) \ 35 + 1 = 2 lines, and exactly 35
                        ' characters counts 1.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' Equal totals mean every description fit on one line, so 20 lines per page
                    ' are allowed; any wrapping drops the limit to 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' For example, descriptions of 40, 10 and 80 characters count 2 + 1 + 3 = 6
                    ' lines. At 14 lines per page this gives Int(1 + 0.4286 - 0.01) = 1 page.
                    NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
                End If

                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1

                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = (Principale.TextBox8.Text)
                End If

                PrintPreviewDialog1.ShowDialog()
            End If
        End If
    End Sub

End Class
