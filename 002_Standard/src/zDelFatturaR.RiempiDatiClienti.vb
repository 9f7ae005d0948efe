' Loads one supplier's details into the form's text boxes and the header choice stored for a
' received invoice, and sets up print preview for that invoice. riempidaticlienti opens the shared
' objConnectionbis connection, runs three queries in order (supplier by ID, invoice ID by number
' and year, then that invoice's header flag), and closes the connection again. Button7_Click
' counts rows and pages into form fields before the preview renders its print document, choosing
' one of two documents and page sizes from TextBox11's MaxLength.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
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

    ''' <summary>
    ''' The connection string is built from Principale's text boxes when this form is created, so
    ''' later edits there are not seen by this instance.
    ''' </summary>
    Dim objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Supplier IDs, one per ComboBox8 entry, looked up by the combo's selected index.
    ''' </summary>
    Dim CLIENTE() As Integer

    ''' <summary>
    ''' Page and row counters filled by Button7_Click before the preview renders.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim NumPagine As Integer
    ''' <summary>
    ''' Starts at page 1.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    Dim RIGHEfatte As Integer
    Dim RigaI As Integer
    Dim RigheAssegnatePerPagina As Integer

    Private Sub riempidaticlienti()
        ' Any failure jumps to Errore, which closes the connection and shows and logs the error.
        On Error GoTo Errore
        ' Opens only when closed, so an already open connection is reused.
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If

        Dim StringaSql As String
        StringaSql = "SELECT * FROM Fornitori WHERE ID=@ID"

        Dim objCommand As New MySqlCommand(StringaSql, objConnectionbis)
        ' CLIENTE is indexed in step with ComboBox8's items, so it must hold one ID per entry.
        objCommand.Parameters.AddWithValue("@ID", CLIENTE(ComboBox8.SelectedIndex))
        Dim objReader As MySqlDataReader = objCommand.ExecuteReader

        ' Columns are read by ordinal position, so they follow the column order of Fornitori as
        ' returned by SELECT *.
        objReader.Read()
        TextBox20.Text = objReader(1).ToString
        TextBox19.Text = objReader(2).ToString
        TextBox21.Text = objReader(3).ToString
        TextBox3.Text = objReader(7).ToString
        TextBox4.Text = objReader(8).ToString
        TextBox5.Text = objReader(9).ToString
        TextBox7.Text = objReader(10).ToString
        TextBox18.Text = objReader(11).ToString
        TextBox8.Text = objReader(17).ToString
        TextBox9.Text = objReader(4).ToString
        ' Shows the supplier ID itself rather than a column from the reader.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = objReader(31).ToString
        ' The reader must be closed before the next command runs on the same connection, as
        ' MySqlConnection allows one open reader at a time.
        objReader.Close()

        Dim Fattura As Integer
        StringaSql = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim cIDB As New MySqlCommand(StringaSql, objConnectionbis)
        cIDB.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cIDB.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim IDidtabB As MySqlDataReader = cIDB.ExecuteReader

        ' With no matching invoice, reading the value fails and control goes to Errore.
        IDidtabB.Read()
        Fattura = IDidtabB(0)
        IDidtabB.Close()

        StringaSql = "SELECT Intestazione FROM ClienteFatturaR WHERE Fattura=@Fattura"
        Dim oCmd As New MySqlCommand(StringaSql, objConnectionbis)
        oCmd.Parameters.AddWithValue("@Fattura", Fattura)
        Dim oRd As MySqlDataReader = oCmd.ExecuteReader

        oRd.Read()
        ' "R" selects RadioButton1; any other value, empty included, selects RadioButton2.
        If oRd(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        oRd.Close()

        ' This block can override the choice just read: if TextBox20 is filled but TextBox19 or
        ' TextBox21 is empty, RadioButton1 is forced, and if TextBox20 is empty, RadioButton2 is
        ' forced, with the choice hidden in both cases.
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

        ' On success execution falls through into Errore, where Err.Number is zero and nothing
        ' more happens.
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
Errore:
        ' Any nonzero error number counts as True.
        If Err.Number Then
            If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strPath As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application folder, with the date as
            ' day/month/year.
            System.IO.File.AppendAllText(strPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' "Selezionare" is the unselected year, so nothing happens until a year is chosen.
        If ComboBox1.Text <> "Selezionare" Then
            ' MaxLength 36 selects PrintDocument2 with a fixed 20 rows per page; otherwise
            ' PrintDocument1 with wrapped descriptions.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Rounds up for whole row counts, e.g. 20 rows give Int(1.99) = 1 page and 21
                    ' rows give Int(2.04) = 2 pages.
                    NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
                End If

                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' An empty printer name leaves the document's default printer in place.
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text 'IMPOSTO LA STAMPANTE PREDEFINITA
                End If
                PrintPreviewDialog1.ShowDialog()
            Else
                ' Counters are reset so each preview starts from the first row and page.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    For A As Integer = 0 To DataGridView1.Rows.Count - 1
                        ' Each row takes (length - 1) \ 35 + 1 printed lines from its column 3 text.
                        ' For example, 34 characters take 1 line, 35 take 1 and 70 take 2.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(A).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' The total equals the row count only when every description fits on one line;
                    ' then 20 lines per page are allowed, otherwise 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' For example, 15 wrapped lines at 14 per page give Int(1 + 1.07 - 0.01) = 2
                    ' pages.
                    NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
                End If

                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text 'IMPOSTO LA STAMPANTE PREDEFINITA
                End If
                PrintPreviewDialog1.ShowDialog()
            End If
        End If
    End Sub

End Class
