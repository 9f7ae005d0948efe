' Draws one page of the printed invoice each time PrintDocument1 raises PrintPage. Each page gets
' a background image, the supplier block from the first DatiFatture record, the customer and
' document fields from the form's text boxes, and a slice of the rows of DataGridView1. Paging
' lives in form-level state shared between calls (STARTC, ENDC, RigaI, RIGHEfatte, NumPagParziale,
' NumPagine, NumeroRighe), so each call resumes where the previous page stopped, and NumPagine and
' NumeroRighe must already hold their values before the first page. Only the last page adds the
' per-rate figures and totals and then resets that state for the next print. Errors after the
' supplier read go to one exit that closes the reader and connection, reports and logs the error,
' and disposes the fonts.
#Region "Imports"

Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D

#End Region

Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

#Region " Generazione Fattura da stampare "

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Resume Next covers only opening the connection and creating the fonts. From the next On
        ' Error on, any error jumps to NessunaRecordSet, skipping the rest of the page; the
        ' reader and the connection are closed there.
        On Error Resume Next
        'Dichiarazioni e creazione "ambiente da lavoro"
        Dim CMDPrint As New OleDb.OleDbCommand
        ' The shared connection is opened here and closed at the end of every page, so each
        ' PrintPage call opens and closes it again.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CMDPrint.Connection = objConnection
        'Variabili di Stile
        Dim TipoChar As String
        ' Horizontal nudge in pixels added to the x of each right-aligned amount, chosen together
        ' with TipoChar by the decimal checks below.
        Dim spostamento As Integer = 0
        ' Width of one printed description line in characters; longer descriptions wrap onto
        ' further lines of 35.
        Dim IntDescPro As Integer = 35
        ' All six fonts are disposed at the end of the sub, after the NessunaRecordSet label, so
        ' they are released on both the normal and the error path.
        Dim ArialNormale8 As New Font("Arial", 8)
        Dim ArialNormale10 As New Font("Arial", 10)
        Dim ArialGrassetto11 As New Font("Arial", 11, FontStyle.Bold)
        Dim ArialNormale10a As New Font("Arial", 10)
        Dim ArialNormale16 As New Font("Arial", 16, FontStyle.Bold)
        Dim ArialNormale7 As New Font("Arial", 7, FontStyle.Bold)
        'Inserimento Sfondo
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        'Stampa Dati del Fornitore
        '``````````````````````````````````````````````````````````````````````````````
        On Error GoTo NessunaRecordSet
        ' Columns are read by ordinal from Select *, so the column order of DatiFatture fixes what
        ' each index means. Index 10 is the logo path and 15 the REA number, next to the ones
        ' labelled below.
        Dim strSQL As String = "Select * FROM DatiFatture "      ' strSQL è la variabile contenente la stringa SQL
        Dim CMD As New OleDbCommand(strSQL, objConnection)    ' CMD è il comando per lavorare con le tabelle
        Dim rs As OleDbDataReader = CMD.ExecuteReader                   ' rs è il wrapping di lettura
        ' The result of Read is not checked. With no row, the first rs(...) access raises and
        ' control jumps to NessunaRecordSet, so nothing after the background is drawn.
        rs.Read()
        Dim LOGO As String = rs(10)
        ' A logo file that exists switches to the compact layout: logo at 40,10 scaled to 200x100
        ' and supplier lines in 7pt bold stacked every 10 pixels from y 111. Otherwise the
        ' supplier lines are drawn in 11pt bold every 25 pixels from y 20.
        If File.Exists(LOGO) Then
            Dim ImgLogo As Image = Image.FromFile(LOGO)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file open until the image is disposed, so it is released
            ' right after drawing.
            ImgLogo.Dispose()
            Dim Testo As String = rs(1).ToString 'Cliente
            e.Graphics.DrawString(Testo, ArialNormale7, System.Drawing.Brushes.Black, 40, 111)
            Testo = rs(2).ToString & "   N° " & rs(3).ToString 'Sede
            e.Graphics.DrawString(Testo, ArialNormale7, System.Drawing.Brushes.Black, 40, 121)
            Testo = "CAP " & rs(4).ToString & " - " & rs(5).ToString & " - " & rs(6).ToString ' Cap/Città/Prov
            e.Graphics.DrawString(Testo, ArialNormale7, System.Drawing.Brushes.Black, 40, 131)
            ' Both tax codes print when both are non-blank. A blank CF prints only the Piva, even
            ' if that is blank too. A blank Piva with a CF prints only the CF.
            If rs(7).ToString.TrimEnd(" "c) <> "" And rs(8).ToString.TrimEnd(" "c) <> "" Then           ' Pi.Iva/C.F.
                Testo = "Piva " & rs(7).ToString & " - CF " & rs(8).ToString
            ElseIf rs(8).ToString.TrimEnd(" "c) = "" Then
                Testo = "Piva " & rs(7).ToString
            Else
                Testo = "CF " & rs(8).ToString
            End If
            e.Graphics.DrawString(Testo, ArialNormale7, System.Drawing.Brushes.Black, 40, 141)
            ' The health register line is drawn only when that column has text.
            If rs(9).ToString <> "" Then '  Registro Sanitario
                Testo = "Reg. Sanità N° " & rs(9).ToString
                e.Graphics.DrawString(Testo, ArialNormale7, System.Drawing.Brushes.Black, 40, 151)
            End If
        Else
            Dim Testo As String = rs(1).ToString 'Cliente
            e.Graphics.DrawString(Testo, ArialGrassetto11, System.Drawing.Brushes.Black, 40, 20)
            Testo = rs(2).ToString & "   N° " & rs(3).ToString 'Sede
            e.Graphics.DrawString(Testo, ArialGrassetto11, System.Drawing.Brushes.Black, 40, 45)
            Testo = "CAP " & rs(4).ToString & " - " & rs(5).ToString & " - " & rs(6).ToString ' Cap/Città/Prov
            e.Graphics.DrawString(Testo, ArialGrassetto11, System.Drawing.Brushes.Black, 40, 70)
            ' Same three-way choice of tax codes as in the logo layout, here in the larger font.
            If rs(7).ToString.TrimEnd(" "c) <> "" And rs(8).ToString.TrimEnd(" "c) <> "" Then           ' Pi.Iva/C.F.
                Testo = "Piva " & rs(7).ToString & " - CF " & rs(8).ToString
            ElseIf rs(8).ToString.TrimEnd(" "c) = "" Then
                Testo = "Piva " & rs(7).ToString
            Else
                Testo = "CF " & rs(8).ToString
            End If
            e.Graphics.DrawString(Testo, ArialGrassetto11, System.Drawing.Brushes.Black, 40, 95)
            If rs(9).ToString <> "" Then '  Registro Sanitario
                Testo = "Reg. Sanità N° " & rs(9).ToString
                e.Graphics.DrawString(Testo, ArialGrassetto11, System.Drawing.Brushes.Black, 40, 120)
            End If
        End If
        ' The REA line is drawn at the same place, 40,200, in both layouts.
        If rs(15).ToString.TrimEnd(" "c) <> "" Then '  REA
            Dim Testo = "REA N° " & rs(15).ToString
            e.Graphics.DrawString(Testo, ArialNormale10a, System.Drawing.Brushes.Black, 40, 200)
        End If
        ' The reader is closed before the rest of the page, which uses only form controls and the
        ' grid.
        rs.Close()
        '``````````````````````````````````````````````````````````````````````````````
        'Stampa Fatturare a
        Dim Vuscita As String = TextBox54.Text
        e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 450, 40)
        ' The street is prefixed with "Via " after any leading capital V characters are trimmed
        ' from the typed text.
        Vuscita = "Via " & TextBox63.Text.TrimStart("V"c) & " N° " & TextBox62.Text
        e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 450, 60)
        Vuscita = TextBox61.Text & " - " & TextBox60.Text & " (" & TextBox59.Text & ")"
        e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 450, 80)
        'Stampa Riferimento Fattura
        If TextBox56.TextLength < 13 Then
            Vuscita = TextBox56.Text
            e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 505, 175)
        Else
            Vuscita = TextBox56.Text
            e.Graphics.DrawString(Vuscita, ArialNormale8, System.Drawing.Brushes.Black, 640, 175)
        End If
        'Stampa No e Data Fattura
        Dim DataDoc As Date = TextBox74.Text.Substring(8, 2) & "/" & TextBox74.Text.Substring(5, 2) & "/" & TextBox74.Text.Substring(0, 4)
        ' DataDoc is rebuilt from TextBox74 read as year at 0-3, month at 5-6, day at 8-9. For
        ' example "2014-03-07" becomes "07/03/2014" and is then converted to a Date.
        Vuscita = "Fattura"
        e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 40, 175)
        ' For years before 2013 the number prints alone, or as number/ComboBox6, at x 210. From
        ' 2013 the year is appended and the text is shifted left 5 pixels per character. For
        ' example "15/2014" has 7 characters and starts at 210 - 35 = 175.
        If Int(TextBox74.Text.Substring(0, 4)) < 2013 Then
            If ComboBox6.Text <> " " And ComboBox6.Text <> "" Then
                Vuscita = TextBox75.Text & "/" & ComboBox6.Text
            Else
                Vuscita = TextBox75.Text
            End If
            e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 210, 175)
        Else
            ' A single space in ComboBox6 counts as empty, like an empty string.
            If ComboBox6.Text <> " " And ComboBox6.Text <> "" Then
                Vuscita = TextBox75.Text & "/" & TextBox74.Text.Substring(0, 4) & "/" & ComboBox6.Text
            Else
                Vuscita = TextBox75.Text & "/" & TextBox74.Text.Substring(0, 4)
            End If
            e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 210 - (Vuscita.Length * 5), 175)
        End If
        ' The Date is turned back into text by the implicit conversion, so its format follows the
        ' current culture.
        Vuscita = DataDoc
        e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 280, 175)
        ' Page label as current/total, for example "2/3".
        Vuscita = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 375, 175)
        ' An empty TextBox196 prints "Rimessa Diretta"; any text there prints "Accredito
        ' Bancario".
        If TextBox196.Text = "" Then '  RIMESSA DIRETTA
            Vuscita = "Rimessa Diretta"
            e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 40, 240)
        Else '  ACCREDITO BANCARIO
            Vuscita = "Accredito Bancario"
            e.Graphics.DrawString(Vuscita, ArialNormale10a, System.Drawing.Brushes.Black, 40, 240)
        End If
        ' STARTC and ENDC bound the printed-line indexes for this page. Middle pages advance ENDC
        ' by RigheAssegnatePerPagina. The last page runs to NumeroRighe, the total of wrapped
        ' lines.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        ' PAG counts printed lines, not grid rows. The row y is 280 + 25 per line minus the lines
        ' of earlier pages. For example, with RigheAssegnatePerPagina 20, PAG 20 on page 2 gives
        ' 280 + 500 - 500 = 280, the first slot.
        For PAG = STARTC To ENDC - 1
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                'Articolo
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, ArialNormale10a, System.Drawing.Brushes.Black, 40, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                'Descrizione
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < IntDescPro + 1 Then
                    ' Descriptions of up to 35 characters fit on one line and are drawn at x 148.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, ArialNormale10a, System.Drawing.Brushes.Black, 148, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    'Prezzo Unitario
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        ' Exactly one comma means the unit price already has decimals and is drawn
                        ' as it is, 20 pixels further right. With no comma ",00" is appended, so
                        ' "12" prints as "12,00".
                        spostamento = 20
                        TipoChar = ""
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    ' A unit price that reads exactly "0,00" is left blank.
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + spostamento, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    'Prezzo Totale
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        ' Same decimal check for the row total, which is right-aligned around x
                        ' 700 instead of 580.
                        spostamento = 20
                        TipoChar = ""
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + spostamento, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    ' RIGHEfatte counts the printed lines, here one per single-line row.
                    RIGHEfatte += 1
                Else ' Descrizione articolo maggiore della Riga / Serie di If che controlla la lunghezza della Descrizione
                    ' Line count is (length - 1) \ 35 + 1, each line holding IntDescPro (35)
                    ' characters. An 80-character description gives Int(2.29) + 1 = 3 lines:
                    ' characters 0-34, 35-69 and 70-79.
                    Dim MultilineDesc As Integer = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ IntDescPro + 1
                    Dim SubStrLen As Integer = 0
                    ' Each pass prints the A-th 35-character slice. Every slice that still has
                    ' text after it moves PAG down one line, so the prices land on the last
                    ' slice's line. A 70-character text gives 2 full slices: 0-34, then 35-69 as
                    ' the remainder.
                    For A As Integer = 0 To MultilineDesc - 1 'Mulilinee della Descrizione
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (A + 1) * IntDescPro Then
                            SubStrLen = IntDescPro
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(IntDescPro * A, SubStrLen), ArialNormale10a, System.Drawing.Brushes.Black, 148, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            ' Advancing the For variable here also makes the loop skip those line
                            ' slots, so a wrapped row uses up several of this page's lines.
                            PAG = PAG + 1
                        Else
                            SubStrLen = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (A * IntDescPro)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(IntDescPro * A, SubStrLen), ArialNormale10a, System.Drawing.Brushes.Black, 148, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' Adds all the wrapped lines, so RIGHEfatte stays comparable with NumeroRighe,
                    ' which counts lines the same way.
                    RIGHEfatte += MultilineDesc
                    'Prezzo Unitario
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        spostamento = 20
                        TipoChar = ""
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    ' The prices of a wrapped row follow the same blank and decimal rules as a
                    ' single-line row, drawn on its last line.
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + spostamento, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    'Prezzo Totale 
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        spostamento = 20
                        TipoChar = ""
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + spostamento, 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                End If '  Descrizione articolo maggiore della Riga / Fine serie di If che controlla la lunghezza della Descrizione
                '  SCONTO
                If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                    ' When column 1 is not "0", columns 0 and 1 are drawn together on the row's
                    ' last line, right-aligned around x 460.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, ArialNormale10a, System.Drawing.Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (PAG * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If
            End If
            ' RigaI moves to the next grid row on every pass, separately from PAG, which can
            ' advance more than once per row.
            RigaI += 1
        Next
        ' Only the page reaching NumPagine draws the rate summary and totals; earlier pages ask
        ' for another page.
        If NumPagParziale >= NumPagine Then
            Dim Impo1 As Double 'Imponibile aliquota IVA 1
            Dim Impo2 As Double 'Imponibile aliquota IVA 2
            Dim Impo3 As Double 'Imponibile aliquota IVA 3
            Dim Impo4 As Double 'Imponibile aliquota IVA 4
            Dim Iva1 As Double 'Iva Calcolata aliquota IVA 1
            Dim Iva2 As Double 'Iva Calcolata aliquota IVA 2
            Dim Iva3 As Double 'Iva Calcolata aliquota IVA 3
            Dim Iva4 As Double 'Iva Calcolata aliquota IVA 4
            Dim StrIva1 As String 'IVA 1 da stampare
            Dim StrIva2 As String 'IVA 2 da stampare
            Dim StrIva3 As String 'IVA 3 da stampare
            Dim StrIva4 As String 'IVA 4 da stampare
            Dim TotImponibile As Double
            Dim TotImponibileDefinitivo As Object
            Dim TotImponibileSempliceStr As String
            Dim TotImpoDefSemplificato As String = ""
            Dim TotImposta As Double
            Dim TOTALEIMPOSTE As String = ""
            Dim TotImpoStrVal As String
            Dim ImportoSconto As Double
            Dim IMPSC1 As Double
            Dim IMPSC2 As Double
            Dim IMPSC3 As Double
            Dim IMPSC4 As Double
            Dim TotImpo As Double
            ' Rows are grouped by the text of column 6 into four buckets, FIVA1 to FIVA4. Column 5
            ' is summed into Impo and column 7 into IMPSC. Select Case takes the first match, so a
            ' rate equal to two FIVA values goes to the lower-numbered bucket.
            For DB = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(DB).Cells(6).Value.ToString
                    Case FIVA1
                        Impo1 = Impo1 + (DataGridView1.Rows(DB).Cells(5).Value)
                        IMPSC1 = IMPSC1 + DataGridView1.Rows(DB).Cells(7).Value
                    Case FIVA2
                        Impo2 = Impo2 + (DataGridView1.Rows(DB).Cells(5).Value)
                        IMPSC2 = IMPSC2 + DataGridView1.Rows(DB).Cells(7).Value
                    Case FIVA3
                        Impo3 = Impo3 + (DataGridView1.Rows(DB).Cells(5).Value)
                        IMPSC3 = IMPSC3 + DataGridView1.Rows(DB).Cells(7).Value
                    Case FIVA4
                        Impo4 = Impo4 + (DataGridView1.Rows(DB).Cells(5).Value)
                        IMPSC4 = IMPSC4 + DataGridView1.Rows(DB).Cells(7).Value
                End Select
                ' ImportoSconto adds column 7 of every row, including rows whose column 6 matches
                ' none of the four rates.
                ImportoSconto = ImportoSconto + DataGridView1.Rows(DB).Cells(7).Value
                ' The summary is drawn once, on the last grid row, after all four buckets are
                ' complete. An empty grid draws no rate lines.
                If DB = DataGridView1.RowCount - 1 Then
                    ' The Double is converted to text, and a comma is taken as its decimal
                    ' separator. 12.5 gives "12,5": one comma, last but one, so TipoChar "0" and
                    ' it prints "12,50". 12 has no comma, so ",00" is appended and it prints
                    ' "12,00".
                    StrIva1 = Impo1.ToString.Substring(0, Impo1.ToString.IndexOf(",") + 2)
                    If UBound(Split(Impo1, ",")) = 1 Then
                        If Impo1.ToString.LastIndexOf(",") = Impo1.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva1.LastIndexOf(",") = StrIva1.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    ' Rate label and taxable amount of the first bucket on the row at y 873; the
                    ' next buckets follow at 895, 917 and 939.
                    e.Graphics.DrawString(FIVA1 & "%", ArialNormale10a, System.Drawing.Brushes.Black, 97, 873)
                    e.Graphics.DrawString(Impo1 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 210 - (Int(StrIva1.ToString.Length) * 5) + spostamento, 873)
                    'Calcolo Imposta
                    spostamento = 0
                    ' The tax is the taxable amount less the column-7 sum, times the rate over
                    ' 100. For example (100 - 10) / 100 * 22 = 19.8, which prints as "19,80". This
                    ' bucket reads its rate from the text of Principale.IVA1.
                    Iva1 = ((Impo1 - IMPSC1) / 100) * Principale.IVA1.Text
                    ' Rounding to 2 decimals away from zero turns an exact midpoint such as 0.125
                    ' into 0.13 rather than 0.12.
                    Iva1 = Math.Round(Iva1, 2, MidpointRounding.AwayFromZero)
                    StrIva1 = Iva1.ToString.Substring(0, Iva1.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva1, ",")) = 1 Then
                        If Iva1.ToString.LastIndexOf(",") = Iva1.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva1.LastIndexOf(",") = StrIva1.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(Iva1 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 300 - (Int(Iva1.ToString.Length) * 5) + spostamento, 873)
                    ' Second bucket: same formatting and tax rule, with the rate FIVA2.
                    StrIva2 = Impo2.ToString.Substring(0, Impo2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Impo2, ",")) = 1 Then
                        If Impo2.ToString.LastIndexOf(",") = Impo2.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva2.LastIndexOf(",") = StrIva2.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", ArialNormale10a, System.Drawing.Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Impo2 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 210 - (Int(StrIva2.ToString.Length) * 5) + spostamento, 895)
                    'Calcolo imposta
                    Iva2 = ((Impo2 - IMPSC2) / 100) * FIVA2
                    Iva2 = Math.Round(Iva2, 2, MidpointRounding.AwayFromZero)
                    StrIva2 = Iva2.ToString.Substring(0, Iva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva2, ",")) = 1 Then
                        If Iva2.ToString.LastIndexOf(",") = Iva2.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva2.LastIndexOf(",") = StrIva2.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(Iva2 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 300 - (Int(StrIva2.ToString.Length) * 5) + spostamento, 895)
                    ' Third bucket, rate FIVA3; its label is drawn at x 90 instead of 97.
                    StrIva3 = Impo3.ToString.Substring(0, Impo3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Impo3, ",")) = 1 Then
                        If Impo3.ToString.LastIndexOf(",") = Impo3.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva3.LastIndexOf(",") = StrIva3.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", ArialNormale10a, System.Drawing.Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Impo3 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 210 - (Int(StrIva3.ToString.Length) * 5) + spostamento, 917)
                    'Calcolo Imposta
                    Iva3 = ((Impo3 - IMPSC3) / 100) * FIVA3
                    Iva3 = Math.Round(Iva3, 2, MidpointRounding.AwayFromZero)
                    StrIva3 = Iva3.ToString.Substring(0, Iva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva3, ",")) = 1 Then
                        If Iva3.ToString.LastIndexOf(",") = Iva3.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva3.LastIndexOf(",") = StrIva3.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(Iva3 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 300 - (Int(StrIva3.ToString.Length) * 5) + spostamento, 917)
                    ' Fourth bucket, rate FIVA4, on the row at y 939.
                    StrIva4 = Impo4.ToString.Substring(0, Impo4.ToString.IndexOf(",") + 2)
                    If UBound(Split(StrIva4, ",")) = 1 Then
                        If Impo4.ToString.LastIndexOf(",") = Impo4.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva4.LastIndexOf(",") = StrIva4.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", ArialNormale10a, System.Drawing.Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Impo4 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 210 - (Int(StrIva4.ToString.Length) * 5) + spostamento, 939)
                    'Calcolo Imposta
                    Iva4 = ((Impo4 - IMPSC4) / 100) * FIVA4
                    Iva4 = Math.Round(Iva4, 2, MidpointRounding.AwayFromZero)
                    StrIva4 = Iva4.ToString.Substring(0, Iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva4, ",")) = 1 Then
                        If Iva4.ToString.LastIndexOf(",") = Iva4.ToString.Length - 2 Then
                            spostamento = 10
                            TipoChar = "0"
                        ElseIf StrIva4.LastIndexOf(",") = StrIva4.Length - 1 Then
                            spostamento = 20
                            TipoChar = "00"
                        Else
                            TipoChar = ""
                        End If
                    Else
                        spostamento = 0
                        TipoChar = ",00"
                    End If
                    e.Graphics.DrawString(Iva4 & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 300 - (Int(StrIva4.ToString.Length) * 5) + spostamento, 939)
                End If
            Next
            ' Sum of the column-7 amounts of the four buckets, drawn around x 250 on the row at y
            ' 807.
            TotImponibile = IMPSC1 + IMPSC2 + IMPSC3 + IMPSC4
            TotImponibileSempliceStr = TotImponibile.ToString.Substring(0, TotImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImponibile, ",")) = 1 Then
                If TotImponibile.ToString.LastIndexOf(",") = TotImponibile.ToString.Length - 2 Then
                    spostamento = 10
                    TipoChar = "0"
                ElseIf TotImponibileSempliceStr.LastIndexOf(",") = TotImponibileSempliceStr.Length - 1 Then
                    spostamento = 20
                    TipoChar = "00"
                Else
                    TipoChar = ""
                End If
            Else
                spostamento = 0
                TipoChar = ",00"
            End If
            e.Graphics.DrawString(TotImponibile & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 250 - (Int(TotImponibileSempliceStr.ToString.Length) * 5) + spostamento, 807)
            ' Sum of the column-5 amounts of the four buckets, kept as Object holding a Double and
            ' drawn around x 90 on the same row.
            TotImponibileDefinitivo = Impo1 + Impo2 + Impo3 + Impo4
            TotImpoDefSemplificato = TotImponibileDefinitivo.ToString.Substring(0, TotImponibileDefinitivo.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImponibileDefinitivo, ",")) = 1 Then
                If TotImponibileDefinitivo.ToString.LastIndexOf(",") = TotImponibileDefinitivo.ToString.Length - 2 Then
                    spostamento = 10
                    TipoChar = "0"
                ElseIf TotImpoDefSemplificato.LastIndexOf(",") = TotImpoDefSemplificato.Length - 1 Then
                    spostamento = 20
                    TipoChar = "00"
                Else
                    TipoChar = ""
                End If
            Else
                spostamento = 0
                TipoChar = ",00"
            End If
            e.Graphics.DrawString(TotImponibileDefinitivo & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 90 - (Int(TotImpoDefSemplificato.ToString.Length) * 5) + spostamento, 807)
            ' Difference of the two sums above, drawn around x 700 on the row at y 807.
            TotImposta = TotImponibileDefinitivo - TotImponibile
            TOTALEIMPOSTE = TotImposta.ToString.Substring(0, TotImposta.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImposta, ",")) = 1 Then
                If TotImposta.ToString.LastIndexOf(",") = TotImposta.ToString.Length - 2 Then
                    spostamento = 10
                    TipoChar = "0"
                ElseIf TOTALEIMPOSTE.LastIndexOf(",") = TOTALEIMPOSTE.Length - 1 Then
                    spostamento = 20
                    TipoChar = "00"
                Else
                    TipoChar = ""
                End If
            Else
                spostamento = 0
                TipoChar = ",00"
            End If
            e.Graphics.DrawString(TotImposta & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 700 - (Int(TotImposta.ToString.Length) * 5) + spostamento, 807)
            ' Sum of the four rounded taxes, drawn around x 595 on the row at y 840.
            TotImpo = Iva1 + Iva2 + Iva3 + Iva4
            TotImpoStrVal = TotImpo.ToString.Substring(0, TotImpo.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImpo, ",")) = 1 Then
                If TotImpo.ToString.LastIndexOf(",") = TotImpo.ToString.Length - 2 Then
                    spostamento = 10
                    TipoChar = "0"
                ElseIf TotImpoStrVal.LastIndexOf(",") = TotImpoStrVal.Length - 1 Then
                    spostamento = 20
                    TipoChar = "00"
                Else
                    TipoChar = ""
                End If
            Else
                spostamento = 0
                TipoChar = ",00"
            End If
            e.Graphics.DrawString(TotImpo & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 595 - (Int(TotImpoStrVal.ToString.Length) * 5) + spostamento, 840)
            Dim TOTALEFATTURACONSCONTO As Object
            TOTALEFATTURACONSCONTO = TotImposta + TotImpo
            ' The grand total printed at x 700, y 840 is read from the first row, second column of
            ' DataGridView3.
            TOTALEFATTURACONSCONTO = DataGridView3.Item(1, 0).Value
            If UBound(Split(TOTALEFATTURACONSCONTO, ",")) = 1 Then
                spostamento = 20
                TipoChar = ""
            Else
                spostamento = 0
                TipoChar = ",00"
            End If
            e.Graphics.DrawString(TOTALEFATTURACONSCONTO & TipoChar, ArialNormale10a, System.Drawing.Brushes.Black, 700 - (Int(TOTALEFATTURACONSCONTO.ToString.Length) * 5) + spostamento, 840)
            ' False ends the print job after this page.
            e.HasMorePages = False
            ' Paging state returns to its starting values, so the next print begins again from the
            ' first grid row and page 1.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For TR = 0 To DataGridView1.Rows.Count - 1
                ' This divisor of 35 must equal IntDescPro used for wrapping. Otherwise
                ' NumeroRighe and the page count disagree with the lines actually printed.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(TR).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' Page count is the line total over lines per page, rounded up by the +1 and -0.01.
            ' With 20 lines per page, 40 lines gives Int(2.99) = 2 and 41 lines gives Int(3.04) =
            ' 3.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' True makes the print engine call this handler again for the next page, which
            ' continues from the STARTC, ENDC and RigaI left by this one.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' Normal path: the connection is closed, then execution falls through the label below.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
' Reached both by falling through and by the On Error jump, so the cleanup below runs on either
' path.
NessunaRecordSet:
        ' Closes the reader when an error struck while it was still open during the supplier
        ' block.
        If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        'Errore Non Gestito - Ultima istruzione in ogni Sub/Function
        If Err.Number <> 0 Then
            ' The error is shown to the user and then appended as one line to Error.log in the
            ' application's startup folder, with the date, time, error number and description.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRITTURA SU FILE
            File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        ' Disposing the fonts here frees them whether the page finished or an error jumped to
        ' NessunaRecordSet.
        ArialNormale8.Dispose()
        ArialNormale10.Dispose()
        ArialGrassetto11.Dispose()
        ArialNormale10a.Dispose()
        ArialNormale16.Dispose()
        ArialNormale7.Dispose()
    End Sub

#End Region

End Class
