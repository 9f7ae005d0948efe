' Prints a transport document (DDT) one page per PrintPage call, drawing over a full-page
' background image. The page header comes from the first row of the DatiDDT table (company data,
' with or without a logo), the recipient and document fields come from the form's text boxes and
' combo boxes, and item lines come from DataGridView1, 20 per page. The form-level fields STARTC,
' ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the paging position from one
' call to the next. The handler sets HasMorePages to True to be called again, and on the last page
' it prints the per-rate taxable and VAT footer and totals, then resets those fields for the next
' print job. Errors after the header query are shown to the user, appended to Error.log, and end
' the job.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the On Error GoTo below, a failure in opening the connection, creating the fonts
        ' or drawing the background is skipped and execution goes on with the next statement.
        On Error Resume Next
        Dim CMD_DDT As New MySqlCommand
        Dim Rs_DDT As MySqlDataReader
        Dim i As Integer
        Dim vIva As Integer
        Dim vSegno As String
        Dim datoStringa As String
        Dim SQL As String
        Dim Font8 As Font
        Dim Font10 As Font
        Dim Font9B As Font
        Dim Font12 As Font
        Dim Font16B As Font
        Dim Font7B As Font
        Dim Data As Date
        Dim vPathImage As String

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        CMD_DDT.Connection = objConnection

        vIva = 0
        Font8 = New Font("Arial", 8)
        Font10 = New Font("Arial", 10)
        Font9B = New Font("Arial", 11, FontStyle.Bold)
        Font12 = New Font("Arial", 10)
        Font16B = New Font("Arial", 16, FontStyle.Bold)
        Font7B = New Font("Arial", 7, FontStyle.Bold)
        ' The background goes down first so every later DrawString lands on top of it; it is
        ' stretched to 800x1200 page units.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here any error jumps to L0 and skips the rest of the page. HasMorePages stays
        ' False, so the print job ends after this page; L0 resets the paging state for the next
        ' print.
        On Error GoTo L0
        SQL = "Select * FROM DatiDDT"
        CMD_DDT = New MySqlCommand(SQL, objConnection)
        ' If DatiDDT has no rows, Read returns False and reading column 10 raises an error, so the
        ' page is abandoned at L0; the same happens if column 10 is NULL, because it is assigned
        ' to a String.
        Rs_DDT = CMD_DDT.ExecuteReader
        Rs_DDT.Read()
        vPathImage = Rs_DDT(10)
        ' The header has two layouts: with a readable logo file, the company lines go in a small
        ' 7-point bold font under the 200x100 logo, 10 units apart; otherwise the same five lines
        ' go in the 11-point bold font at the top, 25 units apart.
        If File.Exists(vPathImage) Then   ' se esiste l'immagine
            Dim logo As Image = Image.FromFile(vPathImage)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing the image releases the lock that Image.FromFile holds on the file.
            logo.Dispose()

            datoStringa = Rs_DDT(1).ToString  'ragione sociale
            e.Graphics.DrawString(datoStringa, Font7B, Brushes.Black, 40, 111)
            datoStringa = Rs_DDT(2).ToString & "   N° " & Rs_DDT(3).ToString  'Tipo e Numero Documento
            e.Graphics.DrawString(datoStringa, Font7B, Brushes.Black, 40, 121)
            datoStringa = "CAP " & Rs_DDT(4).ToString & " - " & Rs_DDT(5).ToString & " - " & Rs_DDT(6).ToString
            e.Graphics.DrawString(datoStringa, Font7B, Brushes.Black, 40, 131)
            datoStringa = "Piva " & Rs_DDT(7).ToString & " - CF " & Rs_DDT(8).ToString
            e.Graphics.DrawString(datoStringa, Font7B, Brushes.Black, 40, 141)
            datoStringa = "Reg. Sanità N° " & Rs_DDT(9).ToString
            e.Graphics.DrawString(datoStringa, Font7B, Brushes.Black, 40, 151)
        Else    ' senza immagine
            datoStringa = Rs_DDT(1).ToString  'ragione sociale
            e.Graphics.DrawString(datoStringa, Font9B, Brushes.Black, 40, 20)
            datoStringa = Rs_DDT(2).ToString & "   N° " & Rs_DDT(3).ToString  'Tipo e Numero Documento
            e.Graphics.DrawString(datoStringa, Font9B, Brushes.Black, 40, 45)
            datoStringa = "CAP " & Rs_DDT(4).ToString & " - " & Rs_DDT(5).ToString & " - " & Rs_DDT(6).ToString
            e.Graphics.DrawString(datoStringa, Font9B, Brushes.Black, 40, 70)
            datoStringa = "Piva " & Rs_DDT(7).ToString & " - CF " & Rs_DDT(8).ToString
            e.Graphics.DrawString(datoStringa, Font9B, Brushes.Black, 40, 95)
            datoStringa = "Reg. Sanità N° " & Rs_DDT(9).ToString
            e.Graphics.DrawString(datoStringa, Font9B, Brushes.Black, 40, 120)
        End If
        Rs_DDT.Close()
        datoStringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 450, 40) 'Cognome Nome Ragione Sociale destinatario cliente/fornitore
        datoStringa = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 450, 60)
        datoStringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 450, 80)

        datoStringa = TextBox8.Text
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 505, 175) 'NumeroDDTinterno
        datoStringa = TextBox9.Text
        e.Graphics.DrawString(datoStringa, Font8, Brushes.Black, 640, 175) 'NumeroDDTFornitore

        ' CDate parses day/month/year text through the current culture, so a day, month or year it
        ' cannot parse raises an error and jumps to L0.
        Data = CDate(CStr(GIORNO) & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        'Titolo Documento
        datoStringa = "DDT"
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 40, 175)
        datoStringa = ComboBox7.Text
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 210, 175)
        datoStringa = Data
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 280, 175) 'Data del DDT

        ' Page label such as "2/3", from the paging fields kept between calls.
        datoStringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 375, 175)

        datoStringa = "Motivo del DDT : " & TextBox23.Text
        e.Graphics.DrawString(datoStringa, Font12, Brushes.Black, 280, 235)
        datoStringa = "Vettore : " & TextBox26.Text
        e.Graphics.DrawString(datoStringa, Font8, Brushes.Black, 40, 205)
        datoStringa = "Porto : " & TextBox25.Text
        e.Graphics.DrawString(datoStringa, Font8, Brushes.Black, 280, 205)
        datoStringa = "Destinazione : " & TextBox24.Text
        e.Graphics.DrawString(datoStringa, Font8, Brushes.Black, 505, 205)

        ' Built by hand as day/month/year without leading zeros, whatever the culture's date
        ' format.
        datoStringa = "Inizio Trasporto : " & DateTimePicker1.Value.Date.Day.ToString & "/" & DateTimePicker1.Value.Date.Month.ToString & "/" & DateTimePicker1.Value.Date.Year.ToString
        e.Graphics.DrawString(datoStringa, Font8, Brushes.Black, 40, 240)

        datoStringa = "Timbro e Firma"
        e.Graphics.DrawString(datoStringa, Font8, Brushes.Black, 390, 860)

        ' Picks the row window for this page: STARTC takes the previous end, and ENDC moves on by
        ' 20, or to NumeroRighe on the last page. With 45 rows and NumPagine 3, page 1 draws rows
        ' 0-19, page 2 rows 20-39, and page 3 rows 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If


        ' The y value 280 + i*25 - (NumPagParziale-1)*500 puts the first row of each page back at
        ' 280. For example, row 25 on page 2 lands at 280+625-500 = 405.
        For i = STARTC To ENDC - 1
            ' RIGHEfatte counts rows already drawn, so once it reaches NumeroRighe no further row
            ' is drawn, even if ENDC goes past it.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The description is moved 5 units left for each character of cell 1, a rough
                ' right alignment that ends near x=460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, Font12, Brushes.Black, 460 - CInt(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - (NumPagParziale - 1) * 20 * 25) 'Descrizine Ordine
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, Font12, Brushes.Black, 40, 280 + (i * 25) - (NumPagParziale - 1) * 20 * 25) 'Codice Ordine
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, Font12, Brushes.Black, 148, 280 + (i * 25) - (NumPagParziale - 1) * 20 * 25) 'Codice Articolo
                ' A value with exactly one comma is drawn as it is and moved 20 units right; any
                ' other value gets ",00" appended and no shift. Traced at x=580: "12,5" gives
                ' 580-20+20 = 580, and "12" gives 580-10 = 570 for "12,00". The test assumes the
                ' current culture writes decimals with a comma.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & vSegno, Font12, Brushes.Black, 580 - CInt(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + vIva, 280 + (i * 25) - (NumPagParziale - 1) * 20 * 25)
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & vSegno, Font12, Brushes.Black, 700 - CInt(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + vIva, 280 + (i * 25) - (NumPagParziale - 1) * 20 * 25)
                RIGHEfatte = i + 1
            End If
        Next i
        If NumPagParziale >= NumPagine Then
            ' Totale
            Dim Per4_Iva, Per10_Iva, Per20_Iva, Per4_Imp, Per10_Imp, Per20_Imp, Per10_Esint, Per20_Esint As Double
            Dim TotIVA20 As Double
            Dim IvaParziale4, IvaParziale10, IvaParziale20 As Double
            Dim TotImponibile, IvaTotale, ImpTotale As Double
            Dim StringaNumeroDecimale, StringPuntoDecimale As String
            Dim StringaNumeroDecimaleImp20 As String
            Dim StringaNumeroDecimaleIva4, StringaNumeroDecimaleIva10, StringaNumeroDecimaleIva20 As String
            Per4_Imp = 0 : Per10_Imp = 0 : Per20_Imp = 0 : Per10_Esint = 0 : IvaParziale4 = 0 : IvaParziale10 = 0 : IvaParziale20 = 0 : TotIVA20 = 0
            ImpTotale = 0 : Per4_Iva = 0 : Per10_Iva = 0 : Per20_Iva = 0 : Per20_Esint = 0
            StringPuntoDecimale = "" : StringaNumeroDecimale = ""
            ' Sums every row of the grid, not just this page's rows, into one bucket per value of
            ' cell 6. "0" and "Esente" share the Per4 bucket, "4" goes to Per10, "10" to Per20,
            ' and "20" to Per10_Esint/Per20_Esint. In each bucket cell 5 is summed into the _Imp
            ' (or Per10_Esint) total and cell 7 into the _Iva (or Per20_Esint) total. A cell 6
            ' value not listed adds to no bucket.
            For i = 0 To DataGridView1.RowCount - 1 ' Righe totali
                ' Cerca Iva Diversa nello stesso Ddt
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case "0"
                        Per4_Imp = Per4_Imp + DataGridView1.Rows(i).Cells(5).Value
                        Per4_Iva = Per4_Iva + DataGridView1.Rows(i).Cells(7).Value
                    Case "Esente"
                        Per4_Imp = Per4_Imp + DataGridView1.Rows(i).Cells(5).Value
                        Per4_Iva = Per4_Iva + DataGridView1.Rows(i).Cells(7).Value
                    Case "4"
                        Per10_Imp = Per10_Imp + DataGridView1.Rows(i).Cells(5).Value
                        Per10_Iva = Per10_Iva + DataGridView1.Rows(i).Cells(7).Value
                    Case "10"
                        Per20_Imp = Per20_Imp + DataGridView1.Rows(i).Cells(5).Value
                        Per20_Iva = Per20_Iva + DataGridView1.Rows(i).Cells(7).Value
                    Case "20"
                        Per10_Esint = Per10_Esint + DataGridView1.Rows(i).Cells(5).Value
                        Per20_Esint = Per20_Esint + DataGridView1.Rows(i).Cells(7).Value
                End Select
                ImpTotale = ImpTotale + DataGridView1.Rows(i).Cells(7).Value
                ' The footer lines are drawn once, when the loop reaches index ENDC-1, which on
                ' the last page is NumeroRighe-1, so they use the sums over all rows up to that
                ' one.
                If i = ENDC - 1 Then
                    'Stampa I Piedini IMPONIBILE
                    StringPuntoDecimale = Per4_Imp.ToString.Substring(0, Per4_Imp.ToString.IndexOf(",") + 2)
                    If UBound(Split(Per4_Imp, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString("Esente " & ComboBox6.Text, Font12, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Per4_Imp & vSegno, Font12, Brushes.Black, 210 - CInt(StringPuntoDecimale.ToString.Length) * 5 + vIva, 873)
                    'Stampa I Piedini IVA
                    vIva = 0
                    ' The exempt line always shows zero VAT: the text converts to 0 and the
                    ' appended ",00" prints it as "0,00".
                    IvaParziale4 = "0,00"
                    e.Graphics.DrawString(IvaParziale4 & ",00", Font12, Brushes.Black, 300 - CInt(IvaParziale4.ToString.Length) * 5 + vIva, 873)
                    'Stampa I Piedini IMPONIBILE Percentuale 10 (4%)
                    StringPuntoDecimale = Per10_Imp.ToString.Substring(0, Per10_Imp.ToString.IndexOf(",") + 2)
                    If UBound(Split(Per10_Imp, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString("4%", Font12, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Per10_Imp & vSegno, Font12, Brushes.Black, 210 - CInt(StringPuntoDecimale.ToString.Length) * 5 + vIva, 895)
                    'Calcola l'Iva dalla percentuale su quello Imponibile
                    IvaParziale10 = ((Per10_Imp - Per10_Iva) / 100) * 4
                    IvaParziale10 = Math.Round(IvaParziale10, 2, MidpointRounding.AwayFromZero)
                    StringaNumeroDecimaleIva10 = IvaParziale10.ToString.Substring(0, IvaParziale10.ToString.IndexOf(",") + 2)
                    ' Visualizza il valore dell'ivaParziale
                    If UBound(Split(IvaParziale10, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString(IvaParziale10 & vSegno, Font12, Brushes.Black, 300 - CInt(StringaNumeroDecimaleIva10.ToString.Length) * 5 + vIva, 895)
                    'Stampa I Piedini IMPONIBILE Percentuale 10 (10%)
                    StringPuntoDecimale = Per20_Imp.ToString.Substring(0, Per20_Imp.ToString.IndexOf(",") + 2)
                    If UBound(Split(Per20_Imp, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString("10%", Font12, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Per20_Imp & vSegno, Font12, Brushes.Black, 210 - CInt(StringPuntoDecimale.ToString.Length) * 5 + vIva, 917)
                    'Calcola l'Iva dalla percentuale su quello Imponibile
                    IvaParziale20 = ((Per20_Imp - Per20_Iva) / 100) * 10
                    IvaParziale20 = Math.Round(IvaParziale20, 2, MidpointRounding.AwayFromZero)
                    StringaNumeroDecimaleIva20 = IvaParziale20.ToString.Substring(0, IvaParziale20.ToString.IndexOf(",") + 2)
                    ' Visualizza il valore dell'ivaParziale
                    If UBound(Split(IvaParziale20, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString(IvaParziale20 & vSegno, Font12, Brushes.Black, 300 - CInt(StringaNumeroDecimaleIva20.ToString.Length) * 5 + vIva, 917)
                    'Stampa I Piedini IMPONIBILE Percentuale 10 (20%)
                    StringaNumeroDecimaleImp20 = Per10_Esint.ToString.Substring(0, Per10_Esint.ToString.IndexOf(",") + 2)
                    If UBound(Split(StringaNumeroDecimaleImp20, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString("20%", Font12, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Per10_Esint & vSegno, Font12, Brushes.Black, 210 - CInt(StringaNumeroDecimaleImp20.ToString.Length) * 5 + vIva, 939)
                    'Calcola l'Iva dalla percentuale su quello Imponibile
                    TotIVA20 = ((Per10_Esint - Per20_Esint) / 100) * 20
                    TotIVA20 = Math.Round(TotIVA20, 2, MidpointRounding.AwayFromZero)
                    StringaNumeroDecimaleIva4 = TotIVA20.ToString.Substring(0, TotIVA20.ToString.IndexOf(",") + 2)
                    ' Visualizza il valore dell'ivaParziale
                    If UBound(Split(TotIVA20, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
                    e.Graphics.DrawString(TotIVA20 & vSegno, Font12, Brushes.Black, 300 - CInt(StringaNumeroDecimaleIva4.ToString.Length) * 5 + vIva, 939)
                End If
            Next

            Dim TOTtutto As Object
            ' Totals row at y=807: the cell 7 sums are drawn at x≈250 and the cell 5 sums at x≈90.
            TotImponibile = Per4_Iva + Per10_Iva + Per20_Iva + Per20_Esint
            StringPuntoDecimale = TotImponibile.ToString.Substring(0, TotImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImponibile, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(TotImponibile & vSegno, Font12, Brushes.Black, 250 - CInt(StringPuntoDecimale.ToString.Length) * 5 + vIva, 807)

            TOTtutto = Per4_Imp + Per10_Imp + Per20_Imp + Per10_Esint
            StringPuntoDecimale = TOTtutto.ToString.Substring(0, TOTtutto.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTtutto, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(TOTtutto & vSegno, Font12, Brushes.Black, 90 - CInt(StringPuntoDecimale.ToString.Length) * 5 + vIva, 807)

            ' Multiplying each expense box by 1 forces a numeric conversion, so an empty or
            ' non-numeric box raises an error and the job ends at L0. The result is the cell 5 sum
            ' minus the cell 7 sum plus the three expenses.
            ImpTotale = TOTtutto - TotImponibile + CDbl(TextBox15.Text * 1) + CDbl(TextBox16.Text * 1) + CDbl(TextBox17.Text * 1)
            StringaNumeroDecimale = ImpTotale.ToString.Substring(0, StringaNumeroDecimale.ToString.IndexOf(",") + 2)
            If UBound(Split(ImpTotale, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(ImpTotale & vSegno, Font12, Brushes.Black, 700 - CInt(ImpTotale.ToString.Length) * 5 + vIva, 807)  'Stampa Totale
            ' Stampa Imposta Iva Totale
            IvaTotale = IvaParziale4 + IvaParziale10 + IvaParziale20 + TotIVA20
            StringaNumeroDecimale = IvaTotale.ToString.Substring(0, IvaTotale.ToString.IndexOf(",") + 2)
            If UBound(Split(IvaTotale, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(IvaTotale & vSegno, Font12, Brushes.Black, 595 - CInt(StringaNumeroDecimale.ToString.Length) * 5 + vIva, 840)
            ' Stampa Imposta Totale
            Dim PER As Object
            PER = ImpTotale + IvaTotale
            ' The figure printed as the grand total is the value in column 1, row 0 of
            ' DataGridView3.
            PER = DataGridView3(1, 0).Value
            If UBound(Split(PER, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(PER & vSegno, Font12, Brushes.Black, 700 - CInt(PER.ToString.Length) * 5 + vIva, 840) ' Totale Generale
            ' Stampa Spese
            If UBound(Split(TextBox15.Text, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(TextBox15.Text & vSegno, Font12, Brushes.Black, 100, 840) 'spese trasp. 
            If UBound(Split(TextBox16.Text, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(TextBox16.Text & vSegno, Font12, Brushes.Black, 250, 840) 'spese imballo. 
            If UBound(Split(TextBox17.Text, ",")) = 1 Then vIva = 20 : vSegno = "" Else vIva = 0 : vSegno = ",00"
            e.Graphics.DrawString(TextBox17.Text & vSegno, Font12, Brushes.Black, 430, 840) 'altre spese. 
            ' After the last page, the paging fields are reset from the grid's current row count
            ' so the next print starts at page 1 with row 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Page count rounds rows/20 up, with 0.01 subtracted so exact multiples don't add a
            ' page. Examples: 20 rows gives Int(1.99) = 1, 21 rows gives Int(2.04) = 2, and 0 rows
            ' gives Int(0.99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' Another page is requested; the framework calls this handler again, and the ENDC left
            ' by this call becomes the next page's STARTC.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        ' On the error path the paging fields go back to their start values and HasMorePages stays
        ' False, but NumeroRighe and NumPagine are not recomputed here.
        If Err.Number <> 0 Then ''con la resume della prima istruzione se c' un errore lo vede da qui 
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFileName As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(sFileName,
                Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0
        End If

        ' On the normal path the reader was closed right after the header; this covers a jump to
        ' L0 while it was still open.
        If Rs_DDT IsNot Nothing AndAlso Not Rs_DDT.IsClosed Then Rs_DDT.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Each font is disposed on both the normal and the error path, because both reach these
        ' lines.
        If Font8 IsNot Nothing Then Font8.Dispose()
        If Font10 IsNot Nothing Then Font10.Dispose()
        If Font9B IsNot Nothing Then Font9B.Dispose()
        If Font12 IsNot Nothing Then Font12.Dispose()
        If Font16B IsNot Nothing Then Font16B.Dispose()
        If Font7B IsNot Nothing Then Font7B.Dispose()

    End Sub

End Class
