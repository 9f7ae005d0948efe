' Prints a business letter page whose heading is read from the DatiFatture table. It previews a
' two-page instruction sheet. It prepares the form when it is first shown. It runs the lens-detail
' search that fills DataGridView1 from the Anagrafica table. Every database routine here shares
' the single Jet connection in objConnection, opening it only when it is closed and closing it
' again when it ends normally. Settings such as the search type and text, the printer name and the
' SMS flag are read from controls on Principale at the moment each routine runs. The search counts
' the matching rows first, then reads exactly that many and keeps the rows FiltroDettagli accepts.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Media

Partial Public Class AnagraficaClienti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the instruction page PrintDocument2_PrintPage draws next, 1 or 2. Button8_Click resets
    ''' it to 1 before each preview.
    ''' </summary>
    Dim paginaIstruzioni As Integer 'Contatore per le pagine di print
    ''' <summary>
    ''' Set to 1 only at the end of the setup in AnagraficaClienti_Shown.
    ''' </summary>
    Dim Apertura As Integer
    ''' <summary>
    ''' Built when the form object is created, so the database path is taken from
    ''' Principale.TextBox5 at that moment and later edits to that box do not reach this connection.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False") 'Connessione al Database

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton

#Region "Stampa su Std Printer"

    ''' <summary>
    ''' Draws a single page with a full-page background, the heading from the first DatiFatture row,
    ''' two blank "Sig." lines and a place-and-date line. Under On Error Resume Next, a statement
    ''' that fails is skipped and drawing carries on with the next one.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next
        Dim Citta, Sql As String
        Dim ObjCommand As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim fonte As New Font("Arial", 10)
        Dim Font1, Font2 As Font
        Dim LogoPath As String
        Dim ObjCommand1 As New OleDb.OleDbCommand
        Dim sqlDati As String
        Citta = ""

        ' An already open connection is reused rather than opened twice.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ObjCommand1.Connection = objConnection

        e.Graphics.DrawImage(ArcImg.PictureBox4.Image, 0, 0, 800, 1000)

        Dim Testo As String
        Dim TestoPass As String = ""

        Font1 = New Font("Arial", 9, FontStyle.Bold)
        Font2 = New Font("Arial", 9, FontStyle.Bold)

        sqlDati = "Select * FROM DatiFatture"
        ObjCommand = New OleDb.OleDbCommand(sqlDati, objConnection)
        Reader = ObjCommand.ExecuteReader
        ' Only the first row is read. Fields are taken by ordinal position, so the column order of
        ' DatiFatture matters: 10 is the logo path, 1 to 8 fill the heading, 9 is optional and 5
        ' is reused for the place line.
        Reader.Read()

        LogoPath = Reader.Item(10)
        ' When the logo file exists, the heading moves to x=270 to leave room for the 200x100 logo
        ' at x=60. Otherwise the heading starts at x=60.
        If IO.File.Exists(LogoPath) Then
            Dim Logo As Image = Image.FromFile(LogoPath)
            e.Graphics.DrawImage(Logo, 60, 20, 200, 100)
            ' Disposing straight after drawing releases the lock Image.FromFile keeps on the file.
            Logo.Dispose()

            TestoPass = Reader.Item(1).ToString

            e.Graphics.DrawString(TestoPass, Font1, Brushes.Black, 270, 20)

            TestoPass = Reader.Item(2).ToString & "   N° " & Reader.Item(3).ToString
            e.Graphics.DrawString(TestoPass, Font1, Brushes.Black, 270, 40)

            TestoPass = "CAP " & Reader.Item(4).ToString & " - " & Reader.Item(5).ToString & " - " & Reader.Item(6).ToString
            e.Graphics.DrawString(TestoPass, Font1, Brushes.Black, 270, 60)

            TestoPass = "Piva " & Reader.Item(7).ToString & " - CF " & Reader.Item(8).ToString
            e.Graphics.DrawString(TestoPass, Font1, Brushes.Black, 270, 80)

            ' The fifth heading line at y=100 is added only when column 9 holds text. Otherwise
            ' the heading ends at y=80, the lines being 20 units apart.
            If Reader.Item(9).ToString <> "" Then
                TestoPass = "Reg. Sanità N° " & Reader.Item(9).ToString
                e.Graphics.DrawString(TestoPass, Font1, Brushes.Black, 270, 100)
            End If
        Else
            TestoPass = Reader.Item(1).ToString
            e.Graphics.DrawString(TestoPass, Font2, Brushes.Black, 60, 20)

            TestoPass = Reader.Item(2).ToString & "   N° " & Reader.Item(3).ToString
            e.Graphics.DrawString(TestoPass, Font2, Brushes.Black, 60, 40)

            TestoPass = "CAP " & Reader.Item(4).ToString & " - " & Reader.Item(5).ToString & " - " & Reader.Item(6).ToString
            e.Graphics.DrawString(TestoPass, Font2, Brushes.Black, 60, 60)

            TestoPass = "Piva " & Reader.Item(7).ToString & " - CF " & Reader.Item(8).ToString
            e.Graphics.DrawString(TestoPass, Font2, Brushes.Black, 60, 80)

            If Reader.Item(9).ToString <> "" Then
                TestoPass = "Reg. Sanità N° " & Reader.Item(9).ToString
                e.Graphics.DrawString(TestoPass, Font2, Brushes.Black, 60, 100)
            End If
        End If

        ' Read before Reader.Close, because the reader's fields are no longer available once it is
        ' closed.
        Citta = Reader.Item(5).ToString
        Reader.Close()

        e.Graphics.DrawString("Sig. __________________________", fonte, Brushes.Black, 540, 120)

        e.Graphics.DrawString("Sig. __________________________", fonte, Brushes.Black, 60, 210)

        ' An empty place value prints a blank "città" field to be filled in by hand instead.
        If Citta = "" Then
            e.Graphics.DrawString("città _____________" & "   lì ____/____/________", fonte, Brushes.Black, 60, 550)
        Else
            e.Graphics.DrawString(Citta & "   lì ____/____/________", fonte, Brushes.Black, 60, 550)
        End If

        ' Closes the shared connection and frees the three fonts created above.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        fonte.Dispose()
        Font1.Dispose()
        Font2.Dispose()


    End Sub

#End Region

    Private Sub AnagraficaClienti_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The search radio button and TextBox1 are set before riempilista is called, so the first
        ' list is built with the search settings carried over from Principale.
        TipoRicerca()
        ' Text made only of spaces counts as empty and becomes the show-all placeholder.
        If Principale.TextBoxREanagrafica.Text.Replace(" ", "") = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        Else
            TextBox1.Text = Principale.TextBoxREanagrafica.Text
        End If
        riempicombo1e2()
        riempilista()
        EvidenziaLinea()
        ControlloModuloSMS()
        Apertura = 1
        ' All four year selectors start at the current year.
        NumericUpDown2.Value = Date.Today.Year
        NumericUpDown1.Value = Date.Today.Year
        NumericUpDown3.Value = Date.Today.Year
        NumericUpDown4.Value = Date.Today.Year
        Me.SetAutoScrollMargin(0, 0)
        Me.AutoScrollPosition = New Point(0, 0)
        ' Timer1 is started with a 1 ms interval only when Principale.Novità returns False for
        ' "RegaliAnagrafica", so its Tick handler runs almost immediately after the form appears.
        If Not Principale.Novità("RegaliAnagrafica") Then
            Timer1.Interval = 1
            Timer1.Start()
        End If

        ' Because this runs after ControlloModuloSMS, on this path Button9 ends up enabled
        ' whatever Principale.TextBoxSMS holds.
        Button9.Enabled = True
    End Sub


    ''' <summary>
    ''' Fills the side choice in ComboBox1 and the column choice in ComboBox2. Button10_Click passes
    ''' both as text to riempilistaDettagliLenti.
    ''' </summary>
    Private Sub riempicombo1e2()
        ComboBox1.Items.Add("DX")
        ComboBox1.Items.Add("SX")

        ComboBox2.Items.Add("Tipo Lente")
        ComboBox2.Items.Add("Fornitore")
        ComboBox2.Items.Add("Tipo Indice")
        ComboBox2.Items.Add("Trattamento")
        ComboBox2.Items.Add("Colorazione")

        ' Each box gets an initial selection by using the caret position of its text as the item
        ' index.
        ComboBox1.SelectedIndex = ComboBox1.SelectionStart
        ComboBox2.SelectedIndex = ComboBox2.SelectionStart
    End Sub

    Private Sub ControlloModuloSMS()
        ' The value "0" disables Button9, and any other value enables it.
        If Principale.TextBoxSMS.Text = "0" Then
            Button9.Enabled = False
        Else
            Button9.Enabled = True
        End If
    End Sub

    Private Sub TipoRicerca()
        ' A value other than 1, 2, 3, 4 or 10 leaves the radio buttons as they were.
        Select Case Principale.RicCliTip.Text
            Case "1"
                RadioButton1.Checked = True
            Case "2"
                RadioButton2.Checked = True
            Case "3"
                RadioButton3.Checked = True
            Case "4"
                RadioButton4.Checked = True
            Case "10"
                RadioButton10.Checked = True
        End Select
    End Sub

#Region "Checkbox su true Ricerca cliente"
    ''' <summary>
    ''' Flips Principale.CheckBox2 on every call, so two clicks bring it back to its original state.
    ''' </summary>
    Private Sub PrincCHK2()
        If Principale.CheckBox2.Checked = True Then
            Principale.CheckBox2.Checked = False
        Else
            Principale.CheckBox2.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Hooked to MouseClick rather than CheckedChanged. Clicking an already checked radio button
    ''' still flips the box, while selecting one with the keyboard does not.
    ''' </summary>
    Private Sub RadioButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton1.MouseClick
        PrincCHK2()
    End Sub
    Private Sub RadioButton2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton2.MouseClick
        PrincCHK2()
    End Sub
    Private Sub RadioButton3_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton3.MouseClick
        PrincCHK2()
    End Sub
    Private Sub RadioButton4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton4.MouseClick
        PrincCHK2()
    End Sub

    Private Sub RadioButton10_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RadioButton10.MouseClick
        PrincCHK2()
    End Sub

#End Region

#Region "Print"
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Principale.Audio("Click")
        ' Resetting here makes each preview start at page 1 even if an earlier run stopped
        ' partway.
        paginaIstruzioni = 1
        StampaIstruzioniMontatura()
    End Sub
    'Print preview
    Private Sub StampaIstruzioniMontatura()
        ' A new preview dialog is created on each call and bound to PrintDocument2. The printer is
        ' changed only when Principale.TextBox8 holds a name; otherwise the document keeps its
        ' current printer.
        Dim Command As New OleDb.OleDbCommand
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2

        'controllo che esista una stampante
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Trace: the first call sees 1, draws PictureBox13, sets HasMorePages True and moves the
    ''' counter to 2. The second call draws PictureBox12, resets the counter to 1 and ends the
    ''' document.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        On Error Resume Next
        Dim STR As String
        'Stampa
        Select Case paginaIstruzioni
            Case 1
                e.Graphics.DrawImage(ArcImg.PictureBox13.Image, 0, 0, 800, 1000)
            Case 2
                e.Graphics.DrawImage(ArcImg.PictureBox12.Image, 0, 0, 800, 1000)
        End Select
        If paginaIstruzioni = 2 Then
            ' Going back to 1 lets the preview dialog's print button render both pages again from
            ' the start.
            paginaIstruzioni = 1
            e.HasMorePages = False
            Return
        End If
        e.HasMorePages = True
        paginaIstruzioni = 2
    End Sub
#End Region

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        SMS_Freedom()
    End Sub

    Private Sub SMS_Freedom()
        ' The web page is opened with the system's default handler only when ConnectionOn reports
        ' a connection; otherwise the user gets a warning.
        If ConnectionOn() = True Then
            Process.Start("https://secure.apisms.it/index.php")
        Else
            MsgBox("Questa funzione è disponibile solamente se si dispone di un collegamento ad internet!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Sends the IDs in column 0 of the grid to the external Sms_Pub.exe and then logs the action
    ''' in the Operazioni table.
    ''' </summary>
    Private Sub OLD_SMS()
        Principale.Audio("Click")
        Principale.TabSMS()
        If DataGridView1.RowCount > 0 Then
            'Apertura modulo SMS
            If Principale.ControllaFileSMS = True Then
                Dim Comando3 As OleDb.OleDbCommand
                Dim Adapter1 As OleDb.OleDbDataAdapter
                Dim Sql, CodiceAnagrafica As String
                Dim Cella As Object
                Dim Destinatario As String = ""

                ' Each ID is followed by "|", so IDs 5 and 9 become "5|9|".
                For i = 0 To DataGridView1.RowCount - 1
                    Destinatario = Destinatario & DataGridView1.Item(0, i).Value & "|"
                Next
                Dim Procedura As String = Application.StartupPath & "/Sms_Pub.exe Singolo=" & Destinatario
                ' Shell starts the program from the application folder and returns its process ID,
                ' which is kept in Cella.
                Cella = Shell(Procedura, AppWinStyle.NormalFocus)

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                CodiceAnagrafica = Principale.TextBox6.Text
                ' Single quotes are doubled so the code can sit inside the quoted SQL literal.
                CodiceAnagrafica = CodiceAnagrafica.Replace("'", "''")

                'Inserimento Operazione
                Dim Testo As String = "Aperto Modulo per invio SMS"
                ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
                Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & Testo & "','" & CodiceAnagrafica & "');"

                Comando3 = New OleDb.OleDbCommand(Sql, objConnection)
                Adapter1 = Comando3.ExecuteScalar
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            Else
                ' When ControllaFileSMS returns False, the SMS flag is set to "0" and Button9 is
                ' disabled through ControlloModuloSMS.
                Principale.TextBoxSMS.Text = "0"
                ControlloModuloSMS()
            End If
        Else
            MsgBox("L'elenco è vuoto!!!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Principale.Audio("Click")
        ' The grid is emptied before either search refills it.
        clearlista()
        ' RadioButton23 decides which search runs. Unchecked means the note search; checked means
        ' the lens-detail search with the chosen side and column.
        If RadioButton23.Checked = False Then
            riempilistaNote()
        Else
            riempilistaDettagliLenti(ComboBox1.Text, ComboBox2.Text)

        End If
        EvidenziaLinea()
    End Sub

    ''' <summary>
    ''' Lato and Colonna are untyped and are passed unchanged to FiltroDettagli for each row.
    ''' </summary>
    Private Sub riempilistaDettagliLenti(ByVal Lato, ByVal Colonna)
        ' Any runtime error jumps to L0, which closes what is open, shows a message and writes the
        ' log.
        On Error GoTo L0
        Dim Sql As String = ""
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ObjCommand As OleDb.OleDbCommand
        Dim Riga As Integer
        Dim Reader As OleDb.OleDbDataReader
        Dim NumeroRecord As Integer
        Dim CampoRicerca As String = ""
        Dim Testo1, Testo2 As String
        Dim Condizione As String = ""
        Dim TestoNote As String = ""
        Dim Ordinamento As String = "Visite"

        ' The placeholder "*Mostra Tutti*" means no filter. An empty text then produces LIKE '%',
        ' which matches every non-null value of the field.
        If TextBox1.Text = "*Mostra Tutti*" Then
            Testo1 = ""
        Else
            Testo1 = TextBox1.Text
        End If
        If TextBox2.Text = "*Mostra Tutti*" Then
            Testo2 = ""
        Else
            Testo2 = TextBox2.Text
        End If

        If RadioButton1.Checked = True Then
            CampoRicerca = "RagioneSociale"
        End If
        If RadioButton2.Checked = True Then
            CampoRicerca = "Cognome"
        End If
        If RadioButton3.Checked = True Then
            CampoRicerca = "Nome"
        End If
        If RadioButton4.Checked = True Then
            CampoRicerca = "CodiceFiscale"
        End If
        ' For an ID search with TextBox1 "12" in starts-with mode, the WHERE clause reads "ID=12
        ' AND ID LIKE '12%'". Text that is not numeric is replaced by 0 in the box, but Testo1
        ' keeps the text read earlier.
        If RadioButton20.Checked = True Then
            If TextBox1.Text = "*Mostra Tutti*" Then
                CampoRicerca = "ID"
                Testo1 = ""
            Else
                If Not IsNumeric(TextBox1.Text) Then
                    TextBox1.Text = 0
                End If
                CampoRicerca = "ID=" & TextBox1.Text & " AND ID "
            End If

        End If
        ' For a note search the typed text is looked for in the four notes, as riempilistaNote does.
        If RadioButton10.Checked = True Then
            CampoRicerca = "Cognome"
            Condizione = " AND (Nota1 LIKE ? OR Nota2 LIKE ? OR Nota3 LIKE ? OR Nota4 LIKE ?)"
            TestoNote = "%" & Testo1 & "%"
            Testo1 = ""
        End If

        ' Quotes are doubled because Testo1 is joined into the SQL text; the note text goes
        ' through parameters instead.
        Testo1 = Testo1.Replace("'", "''")
        ' RadioButton17 selects starts-with, 18 contains and 19 ends-with. If none of them is
        ' checked, Sql stays empty, the command fails and control goes to L0.
        If RadioButton17.Checked = True Then
            Sql = "SELECT " & "Count(*)" & " FROM Anagrafica WHERE " & CampoRicerca & " LIKE '" & Testo1 & "%'" & Condizione
        End If
        If RadioButton18.Checked = True Then
            Sql = "SELECT " & "Count(*)" & " FROM Anagrafica WHERE " & CampoRicerca & " LIKE '%" & Testo1 & "%'" & Condizione
        End If
        If RadioButton19.Checked = True Then
            Sql = "SELECT " & "Count(*)" & " FROM Anagrafica WHERE " & CampoRicerca & " LIKE '%" & Testo1 & "'" & Condizione
        End If

        ObjCommand = New OleDb.OleDbCommand(Sql, objConnection)
        ' OleDb parameters are positional, so the same value is added four times, one for each "?"
        ' in Condizione.
        If RadioButton10.Checked = True Then
            For n = 1 To 4
                ObjCommand.Parameters.AddWithValue("?", TestoNote)
            Next
        End If
        Reader = ObjCommand.ExecuteReader
        Reader.Read()
        ' The count fixes how many rows the loop below reads.
        NumeroRecord = Reader.Item(0)
        Reader.Close()

        If NumeroRecord > 0 Then
            Riga = 0

            If RadioButton17.Checked = True Then
                ' Uses the same WHERE clause as the count. The command is rebuilt, so the four
                ' note parameters have to be added again.
                Sql = "SELECT * FROM Anagrafica WHERE " & CampoRicerca & " LIKE '" & Testo1 & "%' " & Condizione & " ORDER BY Cognome,Nome"
            End If
            If RadioButton18.Checked = True Then
                Sql = "SELECT * FROM Anagrafica WHERE " & CampoRicerca & " LIKE '%" & Testo1 & "%' " & Condizione & " ORDER BY Cognome,Nome"
            End If
            If RadioButton19.Checked = True Then
                Sql = "SELECT * FROM Anagrafica WHERE " & CampoRicerca & " LIKE '%" & Testo1 & "' " & Condizione & " ORDER BY Cognome,Nome"
            End If

            ObjCommand = New OleDb.OleDbCommand(Sql, objConnection)
            If RadioButton10.Checked = True Then
                For n = 1 To 4
                    ObjCommand.Parameters.AddWithValue("?", TestoNote)
                Next
            End If
            Reader = ObjCommand.ExecuteReader

            For i = 0 To NumeroRecord - 1
                Reader.Read()

                ' FiltroDettagli gets TextBox2.Text as typed, placeholder included, plus the
                ' record's ID in field 0.
                If FiltroDettagli(Lato, Colonna, TextBox2.Text, Reader.Item(0)) Then
                    ' Rows(Riga) is the row just added only when the grid held no rows before the
                    ' search.
                    DataGridView1.Rows.Add(1)

                    ' Fields are taken by ordinal position in the SELECT * result, so the grid
                    ' columns depend on the column order of Anagrafica.
                    DataGridView1.Rows(Riga).Cells(0).Value = Reader.Item(0)
                    DataGridView1.Rows(Riga).Cells(1).Value = Reader.Item(1).ToString
                    DataGridView1.Rows(Riga).Cells(2).Value = Reader.Item(2).ToString
                    DataGridView1.Rows(Riga).Cells(3).Value = Reader.Item(3).ToString
                    DataGridView1.Rows(Riga).Cells(4).Value = Reader.Item(4).ToString
                    DataGridView1.Rows(Riga).Cells(5).Value = Reader.Item(21).ToString
                    DataGridView1.Rows(Riga).Cells(6).Value = Reader.Item(24).ToString
                    DataGridView1.Rows(Riga).Cells(7).Value = Reader.Item(17).ToString
                    DataGridView1.Rows(Riga).Cells(8).Value = Reader.Item(12).ToString
                    DataGridView1.Rows(Riga).Cells(9).Value = Reader.Item(32).ToString
                    DataGridView1.Rows(Riga).Cells(10).Value = Reader.Item(13).ToString
                    DataGridView1.Rows(Riga).Cells(11).Value = Reader.Item(14).ToString
                    DataGridView1.Rows(Riga).Cells(12).Value = Reader.Item(15).ToString
                    DataGridView1.Rows(Riga).Cells(13).Value = Reader.Item(18).ToString
                    Riga += 1
                End If
            Next
            Reader.Close()
        End If

        ' NumeroRecord is the count taken before filtering, so keeping 3 of 10 rows shows
        ' "Elementi trovati3 su 10".
        If NumeroRecord > 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & NumeroRecord
        ElseIf NumeroRecord = 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & NumeroRecord
        Else
            Label3.Text = "Nessun elemento trovato"
            ' Buttons 2, 3 and 5 are disabled when nothing is found; this routine never enables
            ' them again.
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The normal path also falls through to this label; the block below acts only when Err.Number is
' not zero.
L0:
        If Err.Number <> 0 Then
            ' Reader is still Nothing if the error happened before the first ExecuteReader.
            If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then
                Reader.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            'Log
            Dim pathAndFilename = System.Windows.Forms.Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the application folder with the day, month, year,
            ' hour, minute, error number and description.
            IO.File.AppendAllText(pathAndFilename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

        End If

    End Sub

End Class
