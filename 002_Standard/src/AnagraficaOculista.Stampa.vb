' Searches the register records in the Anagrafica table into DataGridView1, prints a privacy form,
' and prints two pages of instructions. riempilista3 filters on the column chosen by the radio
' buttons and keeps only records whose column 5 date has the same day and month as
' DateTimePicker1. The privacy print checks DatiFatture, shows a preview of PrintDocument1, and
' draws a header from the first DatiFatture row plus the names in the current grid row.
' PrintDocument2 moves through its two page images using the paginaIstruzioni counter. Each
' database routine here opens the shared objConnection when it is closed and closes it again
' before it returns.
Imports System.IO
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class AnagraficaOculista
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Page counter for PrintDocument2: 1 draws the first instruction image and 2 draws the second.
    ''' After the second page PrintDocument2_PrintPage resets it to 1, so the next run starts again
    ''' at the first image, for example when printing from the preview.
    ''' </summary>
    Dim paginaIstruzioni As Integer
    ''' <summary>
    ''' Set to 1 once AnagraficaOculista_Shown has finished filling the form and the grid.
    ''' </summary>
    Dim Apertura As Integer

    ''' <summary>
    ''' riempilista3 compares only its day and month with the date in column 5 of each record; the
    ''' year plays no part.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBoxRicAE_Occhio As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRicEO_Occhio As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRicPrescrizione As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRicVO As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRicAE As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Appends matching Anagrafica records to DataGridView1 and does not clear the grid, so any
    ''' rows already present stay and are counted in the label message.
    ''' </summary>
    Private Sub riempilista3()
        Dim comando1 As OleDbCommand
        Dim reader1 As OleDbDataReader
        Dim totale As Integer
        Dim ric1 As String = ""
        Dim ff As String = ""


        '----variabili nuove:
        Dim controllo1 As String
        Dim pezzo1txt As String
        Dim pezzo1colonna As String
        Dim ricNote As String

        Dim i As Integer
        Dim dd As Date
        Dim this_month As Date

        Dim datac As Date
        datac = DateTimePicker1.Value
        this_month = datac.Date
        'reimposto i numeri:
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        '---------variabili nuove per evitare troppi cicli sulla selezione delle immagini---
        pezzo1colonna = ""
        ricNote = ""

        ' "*Mostra Tutti*" is the text Shown puts in TextBox1 when the search is blank. Turning it
        ' into an empty filter makes the pattern '%%', which matches every non-null value of the
        ' column.
        If TextBox1.Text = "*Mostra Tutti*" Then
            pezzo1txt = ""
        Else
            pezzo1txt = TextBox1.Text
        End If


        ' The checked radio button picks the column used both by the LIKE filter and by the ORDER
        ' BY.
        If RadioButton1.Checked Then pezzo1colonna = "RagioneSociale"
        If RadioButton2.Checked Then pezzo1colonna = "Cognome"
        If RadioButton3.Checked Then pezzo1colonna = "Nome"
        If RadioButton4.Checked Then pezzo1colonna = "CodiceFiscale"
        ' Notes search: the text goes into an OR across Nota1 to Nota4, and the column filter
        ' becomes Cognome LIKE '%%'. For example, text abc adds AND (Nota1 LIKE '%abc%' OR ... OR
        ' Nota4 LIKE '%abc%').
        If RadioButton10.Checked Then
            pezzo1colonna = "Cognome"
            pezzo1txt = pezzo1txt.Replace("'", "''")
            ricNote = " AND (Nota1 LIKE '%" & pezzo1txt & "%' "
            ricNote &= " OR Nota2 LIKE '%" & pezzo1txt & "%' "
            ricNote &= " OR Nota3 LIKE '%" & pezzo1txt & "%' "
            ricNote &= " OR Nota4 LIKE '%" & pezzo1txt & "%') "
            ' Cleared after ricNote is built, so the quote doubling below acts on an empty string
            ' and the note text is escaped only once.
            pezzo1txt = ""
        End If
        ' Doubling single quotes keeps the value inside its SQL string literal; a'b becomes a''b.
        pezzo1txt = pezzo1txt.Replace("'", "''")

        '-------------APPLICO CONTROLLO:---------
        controllo1 = "SELECT Count(*)" _
                  & " FROM Anagrafica" _
                  & " WHERE " & ff & pezzo1colonna & " LIKE '%" & pezzo1txt & "%'" & ric1 & ricNote & " "

        Try
        ' The count runs first because the loop below reads exactly totale rows from the second
        ' query, instead of looping until Read returns False.
        comando1 = New OleDbCommand(controllo1, objConnection)
        reader1 = comando1.ExecuteReader()
        reader1.Read()
        totale = reader1.Item(0)
        reader1.Close()
        If totale > 0 Then


            '-------------APPLICO QUERY:-----------
            Dim controllo4 As String
            Dim comando4 As OleDbCommand
            Dim reader4 As OleDbDataReader

            controllo4 = "SELECT * FROM Anagrafica" _
                      & " WHERE " & ff & pezzo1colonna & " LIKE '%" & pezzo1txt & "%'" & ric1 & ricNote & " ORDER BY " & pezzo1colonna & ""

            comando4 = New OleDbCommand(controllo4, objConnection)
            reader4 = comando4.ExecuteReader()
            Try
            ' Every one of the totale rows is read, but only those passing the day-and-month test
            ' reach the grid. With the picker on day 12 of month 3, a record with day 12 and month
            ' 3 of any year is kept, while day 12 of month 4 is skipped.
            For i = 0 To totale - 1
                reader4.Read()
                ' A DBNull in column 5 makes this conversion throw. The Finally blocks still close
                ' the readers and the connection before the error leaves the method.
                dd = reader4.Item(5)

                If this_month.Month = dd.Month And this_month.Day = dd.Day Then


                    ' Cells are filled by reader position, not by column name: items 0 to 4, then
                    ' 21, 24, 17, 12, 13 and 18. Reordering the Anagrafica columns changes what
                    ' each grid column shows.
                    DataGridView1.Rows.Add(1)
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0).Value = reader4.Item(0)
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(1).Value = reader4.Item(1).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(2).Value = reader4.Item(2).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(3).Value = reader4.Item(3).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(4).Value = reader4.Item(4).ToString 'C.Fisc
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(5).Value = reader4.Item(21).ToString 'email
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(6).Value = reader4.Item(24).ToString
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(7).Value = reader4.Item(17).ToString 'Ultima visita
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(8).Value = reader4.Item(12).ToString 'Immagini
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(9).Value = reader4.Item(13).ToString 'Preventivi
                    DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(10).Value = reader4.Item(18).ToString

                End If

            Next
            Finally
            reader4.Close()
            End Try
        End If

        ' The label uses the singular or plural form depending on RowCount. With no rows, Button2
        ' and Button3 are disabled.
        If DataGridView1.RowCount > 1 Then
            Label3.Text = DataGridView1.RowCount & " elementi trovati"
        ElseIf DataGridView1.RowCount = 1 Then
            Label3.Text = DataGridView1.RowCount & " elemento trovato"
        Else
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
        End If

        Finally
        ' reader1 is normally already closed after the count; this close matters when an exception
        ' occurs before that point.
        If reader1 IsNot Nothing Then reader1.Close()
        '----CHIUDO CONNESSIONE-----
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
        '-------------------------------

    End Sub


    ''' <summary>
    ''' Plays the click sound through Principale.Audio, then opens the privacy preview.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Principale.Audio("Click")
        stampapraivacy()
    End Sub

    ''' <summary>
    ''' Counts the header rows in DatiFatture and warns when there are none, then shows
    ''' PrintDocument1 in a new preview dialog; PrintDocument1_PrintPage draws the page.
    ''' </summary>
    Private Sub stampapraivacy()

        '------------------------------------------------------------
        On Error Resume Next
        Dim comando3 As OleDbCommand
        '------------------------------------------------------------

        Dim cmd As New OleDbCommand

        'apro connessione-----
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection


        '------------------------------------------------------------
        Dim controllo As String = "SELECT count(*) FROM DatiFatture"
        Dim totaleimg As Integer
        Dim reader As OleDbDataReader
        comando3 = New OleDbCommand(controllo, objConnection)
        reader = comando3.ExecuteReader()
        reader.Read()
        totaleimg = reader.Item(0)
        reader.Close()

        ' With zero rows the print still goes ahead; the message only warns that the header will
        ' be missing.
        If totaleimg = 0 Then
            MsgBox("Non sono ancora stati inseriti" & vbCr & "i propri dati di intestazione!" & vbCr & _
                   vbCr & "La stampa non riporterà l'intestazione.", MsgBoxStyle.Exclamation)
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' A new dialog is created on each call. PrinterName is replaced only when
        ' Principale.TextBox8 holds text; otherwise the document keeps the printer it already has.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()


    End Sub


    ''' <summary>
    ''' Draws the single privacy page: the background image, the header from the first DatiFatture
    ''' row, then the name lines and the place-and-date line, either blank or filled in.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '----DICHIARAZIONI INIZIALI:----
        On Error Resume Next
        Dim font As New Font("Arial", 10)
        Dim riga As String
        Dim cmd As New OleDbCommand

        Dim comando3 As OleDbCommand
        Dim reader As OleDbDataReader

        Dim localita As String = ""

        Dim ff As Font = New Font("Arial", 9, FontStyle.Bold)
        Dim fbig As Font = New Font("Arial", 9, FontStyle.Bold)

        'apro connessione-----
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection
        ' The background is drawn first, so the text lands on top of it. In the default page unit
        ' of hundredths of an inch, 800 by 1000 covers 8 by 10 inches.
        e.Graphics.DrawImage(ArcImg.PictureBox4.Image, 0, 0, 800, 1000)

        Dim controllo As String

        controllo = "Select * FROM DatiFatture"
        comando3 = New OleDbCommand(controllo, objConnection)
        reader = comando3.ExecuteReader()
        ' Only the first DatiFatture row is used, and its column 10 holds the logo file path.
        reader.Read()

        'Nome logo 
        Dim path As String
        path = reader.Item(10)
        ' When the logo exists, the header text moves to x 270, beside the 200 by 100 logo placed
        ' at 60,20. Without a logo, the same lines start at x 60. Either way the lines are 20
        ' units apart, from y 20 to y 100.
        If System.IO.File.Exists(path) Then
            ' Create an Image object.

            Dim logo As Image = Image.FromFile(path)
            e.Graphics.DrawImage(logo, 60, 20, 200, 100)
            ' Disposing right after drawing releases the file lock that Image.FromFile holds.
            If logo IsNot Nothing Then logo.Dispose()

            riga = reader.Item(1).ToString
            e.Graphics.DrawString(riga, ff, Brushes.Black, 270, 20)
            riga = reader.Item(2).ToString & "   N° " & reader.Item(3).ToString
            e.Graphics.DrawString(riga, ff, Brushes.Black, 270, 40)
            riga = "CAP " & reader.Item(4).ToString & " - " & reader.Item(5).ToString & " - " & reader.Item(6).ToString
            e.Graphics.DrawString(riga, ff, Brushes.Black, 270, 60)
            riga = "Piva " & reader.Item(7).ToString & " - CF " & reader.Item(8).ToString
            e.Graphics.DrawString(riga, ff, Brushes.Black, 270, 80)
            ' The registration line is printed only when column 9 is not empty.
            If reader.Item(9).ToString <> "" Then
                riga = "Reg. Sanità N° " & reader.Item(9).ToString
                e.Graphics.DrawString(riga, ff, Brushes.Black, 270, 100)
            End If
        Else
            'Scrittura in caso di logo non trovato:

            riga = reader.Item(1).ToString
            e.Graphics.DrawString(riga, fbig, Brushes.Black, 60, 20)
            riga = reader.Item(2).ToString & "   N° " & reader.Item(3).ToString
            e.Graphics.DrawString(riga, fbig, Brushes.Black, 60, 40)
            riga = "CAP " & reader.Item(4).ToString & " - " & reader.Item(5).ToString & " - " & reader.Item(6).ToString
            e.Graphics.DrawString(riga, fbig, Brushes.Black, 60, 60)
            riga = "Piva " & reader.Item(7).ToString & " - CF " & reader.Item(8).ToString
            e.Graphics.DrawString(riga, fbig, Brushes.Black, 60, 80)
            If reader.Item(9).ToString <> "" Then
                riga = "Reg. Sanità N° " & reader.Item(9).ToString
                e.Graphics.DrawString(riga, fbig, Brushes.Black, 60, 100)
            End If
        End If

        ' Column 5, which is also the middle part of the CAP line, is reused as the place name on
        ' the date line.
        localita = reader.Item(5).ToString
        reader.Close()

        '-------PRINT PRIVACY:
        If CheckBoxPrivacyB.Checked Or DataGridView1.RowCount = 0 Then
            'stampa privacy vuota
            e.Graphics.DrawString("Sig. __________________________", font, Brushes.Black, 540, 120)
            e.Graphics.DrawString("Sig. __________________________", font, Brushes.Black, 60, 210)

            If localita = "" Then
                e.Graphics.DrawString("città _____________   lì ____/____/________", font, Brushes.Black, 60, 550)
            Else
                e.Graphics.DrawString(localita & "   " & "lì ____/____/________", font, Brushes.Black, 60, 550)
            End If
        Else
            'stampa privacy riempita
            e.Graphics.DrawString("Sig. " & DataGridView1(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1(3, DataGridView1.CurrentRow.Index).Value, font, Brushes.Black, 540, 120)
            e.Graphics.DrawString("Sig. " & DataGridView1(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1(3, DataGridView1.CurrentRow.Index).Value, font, Brushes.Black, 60, 210)

            If localita = "" Then
                ' Today's date is joined from Day, Month and Year with no zero padding, so day 5
                ' prints as 5, not 05.
                e.Graphics.DrawString("città _____________   lì " & System.DateTime.Today.Day & "/" & System.DateTime.Today.Month & "/" & System.DateTime.Today.Year, font, Brushes.Black, 60, 550)
            Else
                e.Graphics.DrawString(localita & "   " & "lì " & System.DateTime.Today.Day & "/" & System.DateTime.Today.Month & "/" & System.DateTime.Today.Year, font, Brushes.Black, 60, 550)
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The three fonts are released here; the logo was already disposed after it was drawn.
        font.Dispose()
        ff.Dispose()
        fbig.Dispose()
    End Sub

    ''' <summary>
    ''' TipoRicerca runs first, so the radio buttons pick the search column before the grid is
    ''' filled. TextBox1 takes Principale.TextBoxREanagrafica, and a blank or spaces-only value
    ''' becomes "*Mostra Tutti*".
    ''' </summary>
    Private Sub AnagraficaOculista_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        TipoRicerca()

        If Principale.TextBoxREanagrafica.Text.Replace(" ", "") = "" Then
            TextBox1.Text = "*Mostra Tutti*"
        Else
            TextBox1.Text = Principale.TextBoxREanagrafica.Text
        End If


        ' RiempiComboRicercaPlus clears ComboBoxRicEO and ComboBoxRicAE, so after both calls those
        ' lists hold only the items it adds.
        riempicombo1e2()
        RiempiComboRicercaPlus()
        riempilista()
        EvidenziaLinea()
        Apertura = 1

        ' Both year selectors start at the current year.
        NumericUpDown2.Value = System.DateTime.Today.Year
        NumericUpDown1.Value = System.DateTime.Today.Year
        ' Resets the scroll offset so the form opens at its top-left corner.
        Me.SetAutoScrollMargin(0, 0)
        Me.AutoScrollPosition = New System.Drawing.Point(0, 0)
    End Sub

    ''' <summary>
    ''' Rebuilds all six search combo lists. Clearing first means repeated calls never duplicate
    ''' items.
    ''' </summary>
    Private Sub RiempiComboRicercaPlus()
        ComboBoxRicEO.Items.Clear()
        ComboBoxRicAE.Items.Clear()
        ComboBoxRicVO.Items.Clear()
        ComboBoxRicPrescrizione.Items.Clear()
        ComboBoxRicEO_Occhio.Items.Clear()
        ComboBoxRicAE_Occhio.Items.Clear()

        ComboBoxRicEO.Items.Add("Annesi")
        ComboBoxRicEO.Items.Add("Congiuntiva")
        ComboBoxRicEO.Items.Add("Cornea")
        ComboBoxRicEO.Items.Add("Camera_Anteriore")
        ComboBoxRicEO.Items.Add("Iride")
        ComboBoxRicEO.Items.Add("Pupilla")
        ComboBoxRicEO.Items.Add("Cristallino")
        ComboBoxRicEO.Items.Add("Fundus")
        ComboBoxRicEO.Items.Add("Note")

        ComboBoxRicAE.Items.Add("Pachimetria")
        ComboBoxRicAE.Items.Add("Gonioscopia")
        ComboBoxRicAE.Items.Add("Test_Hess_Lancaster")
        ComboBoxRicAE.Items.Add("Oct")
        ComboBoxRicAE.Items.Add("Campo_Visivo")
        ComboBoxRicAE.Items.Add("Topografia")

        ComboBoxRicVO.Items.Add("Cover_Test")
        ComboBoxRicVO.Items.Add("Motilità_Oculo_Estrinseca")
        ComboBoxRicVO.Items.Add("Punto_Prossimo_Convergenza")
        ComboBoxRicVO.Items.Add("Lang_II")
        ComboBoxRicVO.Items.Add("Test_Ishihara")
        ComboBoxRicVO.Items.Add("Note")

        ComboBoxRicPrescrizione.Items.Add("Conclusioni")
        ComboBoxRicPrescrizione.Items.Add("Prescrizioni")

        ComboBoxRicEO_Occhio.Items.Add("OO")
        ComboBoxRicEO_Occhio.Items.Add("OD")
        ComboBoxRicEO_Occhio.Items.Add("OS")
        ComboBoxRicAE_Occhio.Items.Add("OO")
        ComboBoxRicAE_Occhio.Items.Add("OD")
        ComboBoxRicAE_Occhio.Items.Add("OS")


        ComboBoxRicEO.SelectedIndex = ComboBoxRicEO.SelectionStart
        ComboBoxRicAE.SelectedIndex = ComboBoxRicAE.SelectionStart
        ComboBoxRicVO.SelectedIndex = ComboBoxRicVO.SelectionStart
        ComboBoxRicPrescrizione.SelectedIndex = ComboBoxRicPrescrizione.SelectionStart
        ComboBoxRicEO_Occhio.SelectedIndex = ComboBoxRicEO_Occhio.SelectionStart
        ComboBoxRicAE_Occhio.SelectedIndex = ComboBoxRicAE_Occhio.SelectionStart
    End Sub
    Private Sub riempicombo1e2()

        ComboBoxRicEO.Items.Add("DX")
        ComboBoxRicEO.Items.Add("SX")

        ComboBoxRicAE.Items.Add("Tipo Lente")
        ComboBoxRicAE.Items.Add("Fornitore")
        ComboBoxRicAE.Items.Add("Tipo Indice")
        ComboBoxRicAE.Items.Add("Trattamento")
        ComboBoxRicAE.Items.Add("Colorazione")

        ComboBoxRicEO.SelectedIndex = ComboBoxRicEO.SelectionStart
        ComboBoxRicAE.SelectedIndex = ComboBoxRicAE.SelectionStart

    End Sub
    ''' <summary>
    ''' Maps the code in Principale.RicCliTip ("1", "2", "3", "4" or "10") to its radio button; any
    ''' other value leaves the buttons as they are. Setting Checked in code raises no MouseClick, so
    ''' PrincCHK2 does not run here.
    ''' </summary>
    Private Sub TipoRicerca()
        Dim ricerca As String
        ricerca = Principale.RicCliTip.Text
        If ricerca = "1" Then
            RadioButton1.Checked = True
        ElseIf ricerca = "2" Then
            RadioButton2.Checked = True
        ElseIf ricerca = "3" Then
            RadioButton3.Checked = True
        ElseIf ricerca = "4" Then
            RadioButton4.Checked = True
        ElseIf ricerca = "10" Then
            RadioButton10.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Inverts Principale.CheckBox2 on each call, so two calls restore its original state.
    ''' </summary>
    Private Sub PrincCHK2()

        If Principale.CheckBox2.Checked = True Then
            Principale.CheckBox2.Checked = False
        Else
            Principale.CheckBox2.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' MouseClick fires only for mouse clicks, and it fires even on a button that is already
    ''' checked. Selecting a button by keyboard or in code leaves Principale.CheckBox2 untouched.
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

    ''' <summary>
    ''' Shows PrintDocument2 in a new preview dialog, using the same printer-name rule as
    ''' stampapraivacy.
    ''' </summary>
    Private Sub StampaIstruzioniMontatura()


        Dim cmd As New OleDbCommand

        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()


    End Sub

    ''' <summary>
    ''' Two-page cycle driven by paginaIstruzioni: 1 draws PictureBox13, 2 draws PictureBox12, and
    ''' any other value draws nothing on that page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        On Error Resume Next

        Select Case paginaIstruzioni
            Case 1
                e.Graphics.DrawImage(ArcImg.PictureBox13.Image, 0, 0, 800, 1000)
            Case 2
                e.Graphics.DrawImage(ArcImg.PictureBox12.Image, 0, 0, 800, 1000)
            Case Else

        End Select
        ' After the page drawn with value 2, the counter goes back to 1 and printing ends. Any
        ' other value asks for one more page at value 2, so a run that starts at 1 yields exactly
        ' two pages.
        If paginaIstruzioni = 2 Then
            paginaIstruzioni = 1
            e.HasMorePages = False
            Exit Sub
        End If
        e.HasMorePages = True
        paginaIstruzioni = 2
    End Sub

    ''' <summary>
    ''' clearlista runs before riempilistaNote, and EvidenziaLinea runs after both, the same
    ''' fill-then-highlight order used in Shown.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Principale.Audio("Click")
        clearlista()
        riempilistaNote()
        EvidenziaLinea()
    End Sub

End Class
