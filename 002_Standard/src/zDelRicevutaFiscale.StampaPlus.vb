' Draws one page of a receipt each time PrintDocument1 raises PrintPage, carrying paging state
' between calls in form-level fields such as STARTC, ENDC, RigaI, RIGHEfatte, NumPagParziale and
' NumPagine. Every page gets a background image, the sender header from the first DatiFatture row,
' the customer block from the form's boxes and a window of body line slots from DataGridView1. The
' last page adds totals grouped by the rates FIVA1 to FIVA4, ends the job, resets the counters and
' recomputes the page count. Money is formatted by inspecting the comma in each number's text.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler keeps no local paging state; it relies on NumPagine, NumeroRighe and
    ''' RigheAssegnatePerPagina being set before the first page, and on the same fields surviving
    ''' from one page to the next.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the switch below, errors are skipped silently, so a failed open or font creation
        ' does not stop the page here.
        On Error Resume Next
        Dim DataAttuale As Date
        Dim italic16 As Font
        Dim VirgolaOK As Integer
        Dim VirgolaPV As String
        Dim senderComm As New MySqlCommand
        Dim FontGrandeGrassetto As Font
        Dim FontGrande As Font
        Dim FontMedio As Font
        Dim FontSottileGrassetto As Font
        Dim FontSottile As Font
        Dim strQuery As String
        Dim LogoCln As String
        Dim myWriteData As MySqlCommand
        Dim rdr As MySqlDataReader
        Dim RIGHEcorpo As Integer
        Dim CarDaMostrare As Integer


        '************************************
        '*** APERTURA CONNESSIONE DATABASE
        '************************************
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        senderComm.Connection = objConnection

        VirgolaOK = 0

        ' Every font created here is disposed at the end of the sub, which both the normal path
        ' and the error path reach.
        FontSottile = New Font("Arial", 8)
        FontMedio = New Font("Arial", 10)
        FontGrandeGrassetto = New Font("Arial", 11, FontStyle.Bold)
        FontSottileGrassetto = New Font("Arial", 10)
        italic16 = New Font("Arial", 16, FontStyle.Bold)
        FontGrande = New Font("Arial", 7, FontStyle.Bold)

        ' The background is drawn first, across an 800 by 1200 area, so every later string lands
        ' on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        'Inizio Query

        On Error GoTo L0

        ' From here on, any error jumps to L0, where it is shown and logged, and where the reader
        ' and the connection are closed. The rest of the page is skipped, with HasMorePages.
        strQuery = "Select * FROM DatiFatture"
        myWriteData = New MySqlCommand(strQuery, objConnection)

        rdr = myWriteData.ExecuteReader
        rdr.Read()
        ' Only the first DatiFatture row is read: column 10 holds the logo path and columns 1 to 9
        ' the sender lines below.
        LogoCln = rdr(10)

        ' With a logo file present, the sender lines go under the 200 by 100 logo in the small
        ' bold font, 10 units apart from y 111; without one they start at y 20 in the larger bold
        ' font, 25 units apart.
        If File.Exists(LogoCln) Then
            Dim LogoImg As Image = Image.FromFile(LogoCln)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' Disposing the image right after drawing releases the file, which Image.FromFile
            ' keeps open while the image lives.
            LogoImg.Dispose()
            'Ditta Mittente
            strQuery = rdr(1).ToString
            e.Graphics.DrawString(strQuery, FontGrande, Brushes.Black, 40, 111)
            'Indirizzo Mittente
            strQuery = rdr(2).ToString & "   N° " & rdr(3).ToString
            e.Graphics.DrawString(strQuery, FontGrande, Brushes.Black, 40, 121)
            'CAP Citta Provincia
            strQuery = "CAP " & rdr(4).ToString & " - " & rdr(5).ToString & " - " & rdr(6).ToString
            e.Graphics.DrawString(strQuery, FontGrande, Brushes.Black, 40, 131)
            'Piva e CF
            strQuery = "Piva " & rdr(7).ToString & " - CF " & rdr(8).ToString
            e.Graphics.DrawString(strQuery, FontGrande, Brushes.Black, 40, 141)
            'telefono
            strQuery = rdr(9).ToString
            e.Graphics.DrawString(strQuery, FontGrande, Brushes.Black, 40, 151)
        Else
            'Ditta Mittente
            strQuery = rdr(1).ToString
            e.Graphics.DrawString(strQuery, FontGrandeGrassetto, Brushes.Black, 40, 20)
            'Indirizzo Mittente
            strQuery = rdr(2).ToString & "   N° " & rdr(3).ToString
            e.Graphics.DrawString(strQuery, FontGrandeGrassetto, Brushes.Black, 40, 45)
            'CAP Citta Provincia
            strQuery = "CAP " & rdr(4).ToString & " - " & rdr(5).ToString & " - " & rdr(6).ToString
            e.Graphics.DrawString(strQuery, FontGrandeGrassetto, Brushes.Black, 40, 70)
            'Piva e CF
            strQuery = "Piva " & rdr(7).ToString & " - CF " & rdr(8).ToString
            e.Graphics.DrawString(strQuery, FontGrandeGrassetto, Brushes.Black, 40, 95)
            'telefono
            strQuery = rdr(9).ToString
            e.Graphics.DrawString(strQuery, FontGrandeGrassetto, Brushes.Black, 40, 120)
        End If

        ' The reader is closed before anything else uses the connection, since a connection allows
        ' only one open reader at a time.
        rdr.Close()
        '**************************************
        'Dati Cliente
        '**************************************
        'Nome
        strQuery = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The customer block sits at x 450 from y 40 down, built from the form's text boxes as
        ' they are at print time.
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 450, 40)
        'Indirizzo
        strQuery = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 450, 60)
        'Località
        strQuery = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 450, 80)
        'Cod Fisc
        strQuery = TextBox8.Text
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 505, 175)
        'P.Iva
        strQuery = TextBox9.Text
        e.Graphics.DrawString(strQuery, FontSottile, Brushes.Black, 640, 175)

        ' The document date is built as day/month/year text from GIORNO, ComboBox9 and ComboBox1
        ' and parsed by CDate under the current culture; an impossible date raises an error and
        ' jumps to L0.
        DataAttuale = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        strQuery = "Ricevuta Fiscale"
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 40, 175)

        'Tipo Pagamento
        strQuery = ComboBox7.Text
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 210, 175)

        'Data Documento
        strQuery = DataAttuale
        ' Assigning the Date to a String gives the date in the current culture's short form.
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 280, 175)

        'Data n° Pag
        strQuery = NumPagParziale & "/" & NumPagine
        ' The page counter prints as current/total, for example 2/3 on the second of three pages.
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 375, 175)

        strQuery = ComboBox4.Text 'CAMPO SCONTO
        e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 40, 240)

        'NUm sc
        If Not TextBox23.Text = "" Then
            strQuery = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 40, 205)
        End If


        ' The exemption line at y 963 appears only while ComboBox6 is visible, joining its text
        ' with TextBox13.
        If ComboBox6.Visible Then
            strQuery = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(strQuery, FontMedio, Brushes.Black, 40, 963)
        End If


        '**************************************************************************
        '*** Stampa del Corpo della fattura
        '**************************************************************************
        If NumPagParziale >= NumPagine Then
            ' STARTC and ENDC bound the body line slots drawn on this page: each page starts where
            ' the last one ended, a middle page adds RigheAssegnatePerPagina, and the last stops
            ' at NumeroRighe. With 20 slots per page and 45 lines, the pages cover 0–20, 20–40 and
            ' 40–45.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' t counts printed line slots, not grid rows, while RigaI walks the grid one row per pass.
        ' Each line is drawn at y = 280 + t × 25 minus the height of earlier pages; with 20 slots
        ' per page, slot 22 on page 2 lands at 280 + 550 − 500 = 330, the third line of that page.
        For t = STARTC To ENDC - 1
            ' This amounts to RIGHEfatte < NumeroRighe: once every counted line is printed, later
            ' passes draw nothing but still advance RigaI.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then


                'Stampo Codice
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, FontMedio, Brushes.Black, 40, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                'Stampo Descrizione
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, FontMedio, Brushes.Black, 148, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)


                    'Stampo Prezzo s.iva
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        VirgolaOK = 20
                        VirgolaPV = ""
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    ' The price is roughly right-aligned by moving it 5 units left per character
                    ' from x 580. A value with one comma prints as stored and shifts 20 right; any
                    ' other gets ",00" appended. For example, "12,5" starts at 580 − 20 + 20 =
                    ' 580, and "12" prints as "12,00" at 570.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & VirgolaPV, FontMedio, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + VirgolaOK, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    'Stampo Importo Netto s.iva  

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        VirgolaOK = 20
                        VirgolaPV = ""
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    ' The net amount follows the same rule, anchored at x 700.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & VirgolaPV, FontMedio, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + VirgolaOK, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                    RIGHEfatte = RIGHEfatte + 1

                Else

                    ' This is the number of lines the description takes. For example, a
                    ' 50-character text gives Int(50 / 35) + 1 = 2 lines: characters 0-34, then
                    ' 35-49.
                    RIGHEcorpo = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1

                    ' Descriptions of 35 characters or more are split into 35-character slices,
                    ' one per line slot.
                    CarDaMostrare = 0

                    For a = 0 To RIGHEcorpo - 1

                        ' Every slice but the last advances t, so the later slices and then the
                        ' price columns land on the description's last line. Changing the For
                        ' variable inside the body also makes the outer loop skip the slots just
                        ' used. A 70-character text gives two slices: 70 > 35 draws 0–34 and moves
                        ' on, then 70 > 70 fails and draws the remaining 35.
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (a + 1) * 35 Then
                            CarDaMostrare = 35

                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * a, CarDaMostrare), FontMedio, Brushes.Black, 148, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                            t = t + 1

                        Else
                            CarDaMostrare = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - a * 35

                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * a, CarDaMostrare), FontMedio, Brushes.Black, 148, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                        End If
                    Next
                    ' A wrapped row adds all its lines to RIGHEfatte, the same count that
                    ' NumeroRighe adds up for it below, so the guard above compares like with
                    ' like.
                    RIGHEfatte = RIGHEfatte + RIGHEcorpo
                    'Stampo Prezzo s.iva
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        VirgolaOK = 20
                        VirgolaPV = ""
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & VirgolaPV, FontMedio, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + VirgolaOK, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    'Stampo Importo Netto s.iva  

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        VirgolaOK = 20
                        VirgolaPV = ""
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & VirgolaPV, FontMedio, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + VirgolaOK, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                End If

                ' Columns 0 and 1 print together on the row's last line, shifted left 5 units per
                ' character of column 1 from x 460.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, FontMedio, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + t * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

            End If


            ' RigaI moves to the next grid row on every pass, including passes the guard skips,
            ' and carries over to the next page.
            RigaI = RigaI + 1

        Next

        'PIE PAGINA
        'AZZERO DATI IVA
        If NumPagParziale >= NumPagine Then


            ' The totals are built only on the last page, from every grid row at once rather than
            ' from the rows of this page.
            Dim TOTALEIVA1, TOTALEIVA2, TOTALEIVA3, TOTALEIVA4 As Double
            Dim TOTRIGHEIVA1, TOTRIGHEIVA2, TOTRIGHEIVA3, TOTRIGHEIVA4 As Double
            Dim IVA1, IVA2, IVA3, IVA4 As Double
            Dim TEMP1, TEMP2, TEMP3, TEMP4, TEMPFINALE As String
            Dim TOTSTAMPA As Double

            TOTALEIVA1 = 0
            TOTALEIVA2 = 0
            TOTALEIVA3 = 0
            TOTALEIVA4 = 0
            IVA1 = 0
            IVA2 = 0
            IVA3 = 0
            IVA4 = 0
            TOTRIGHEIVA1 = 0
            TOTSTAMPA = 0
            TOTRIGHEIVA2 = 0
            TOTRIGHEIVA3 = 0
            TOTRIGHEIVA4 = 0
            TEMP2 = ""
            TEMPFINALE = ""


            ' With an empty grid the loop body never runs, so none of the per-rate lines below are
            ' drawn.
            For i = 0 To DataGridView1.RowCount - 1

                ' Column 6 holds the row's rate as text and is matched against FIVA1 to FIVA4 in
                ' that order; the first match wins, and a row with none of the four rates joins no
                ' bucket. Column 5 adds to the rate's net total and column 7 to its separate
                ' total, which for FIVA1 is kept in TOTSTAMPA.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case Is = FIVA1
                        TOTALEIVA1 = TOTALEIVA1 + DataGridView1.Rows(i).Cells(5).Value 'RIPORTO CAMPO NETTO 
                        TOTSTAMPA = TOTSTAMPA + DataGridView1.Rows(i).Cells(7).Value 'IMPONIBILE A NON IVATO
                    Case Is = FIVA2
                        TOTALEIVA2 = TOTALEIVA2 + DataGridView1.Rows(i).Cells(5).Value
                        TOTRIGHEIVA2 = TOTRIGHEIVA2 + DataGridView1.Rows(i).Cells(7).Value 'IMPONIBILE A NON IVATO
                    Case Is = FIVA3
                        TOTALEIVA3 = TOTALEIVA3 + DataGridView1.Rows(i).Cells(5).Value
                        TOTRIGHEIVA3 = TOTRIGHEIVA3 + DataGridView1.Rows(i).Cells(7).Value 'IMPONIBILE A NON IVATO
                    Case Is = FIVA4
                        TOTALEIVA4 = TOTALEIVA4 + DataGridView1.Rows(i).Cells(5).Value
                        TOTRIGHEIVA4 = TOTRIGHEIVA4 + DataGridView1.Rows(i).Cells(7).Value 'IMPONIBILE A NON IVATO
                End Select

                ' This running total of column 7 over all rows is replaced after the loop by the
                ' sum of the four buckets.
                TOTRIGHEIVA1 = TOTRIGHEIVA1 + DataGridView1.Rows(i).Cells(7).Value

                ' The rate lines are drawn only on the final pass, once all sums are complete.
                If i = DataGridView1.RowCount - 1 Then

                    'STAMPO DATI IVA SOTTO
                    TEMP2 = TOTALEIVA1.ToString.Substring(0, TOTALEIVA1.ToString.IndexOf(",") + 2)

                    ' The padding rule reads the number's own text with a comma as the decimal
                    ' mark. TEMP2 keeps everything up to the first digit after the comma, or just
                    ' the first character when there is no comma, and its length sets the x shift.
                    ' One digit after the comma gets "0" appended and shifts 10 right, e.g. 12,5 →
                    ' 12,50; no comma gets ",00", e.g. 12 → 12,00; two digits print as they are.
                    If UBound(Split(TOTALEIVA1, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If TOTALEIVA1.ToString.LastIndexOf(",") = TOTALEIVA1.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP2.LastIndexOf(",") = TEMP2.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""

                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, FontMedio, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TOTALEIVA1 & VirgolaPV, FontMedio, Brushes.Black, 210 - Int(TEMP2.ToString.Length) * 5 + VirgolaOK, 873)

                    VirgolaOK = 0
                    ' The first rate always shows zero tax, with ComboBox6's text beside its
                    ' percentage, and adds nothing to the tax total below.
                    IVA1 = CDbl("0,00")
                    e.Graphics.DrawString(IVA1 & ",00", FontMedio, Brushes.Black, 300 - Int(IVA1.ToString.Length) * 5 + VirgolaOK, 873)
                    'FINE RIG VALORIZZAZIONE PARZIALE

                    TEMP1 = TOTALEIVA2.ToString.Substring(0, TOTALEIVA2.ToString.IndexOf(",") + 2)

                    If UBound(Split(TOTALEIVA2, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If TOTALEIVA2.ToString.LastIndexOf(",") = TOTALEIVA2.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP1.LastIndexOf(",") = TEMP1.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""

                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", FontMedio, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TOTALEIVA2 & VirgolaPV, FontMedio, Brushes.Black, 210 - Int(TEMP1.ToString.Length) * 5 + VirgolaOK, 895)
                    'VALORIZZAZIONE PARZIALE
                    IVA2 = (TOTALEIVA2 - TOTRIGHEIVA2) / 100 * FIVA2
                    ' Tax for a rate is its net total minus its column 7 total, times the rate
                    ' over 100, rounded to cents with halves away from zero. For example, a net
                    ' total of 150 with 50 in column 7 at rate 22 gives 100 / 100 × 22 = 22.
                    IVA2 = Math.Round(IVA2, 2, MidpointRounding.AwayFromZero)
                    TEMP4 = IVA2.ToString.Substring(0, IVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA2, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If IVA2.ToString.LastIndexOf(",") = IVA2.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP4.LastIndexOf(",") = TEMP4.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""
                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(IVA2 & VirgolaPV, FontMedio, Brushes.Black, 300 - Int(TEMP4.ToString.Length) * 5 + VirgolaOK, 895)
                    'FINE RIG VALORIZZAZIONE PARZIALE


                    TEMP1 = TOTALEIVA3.ToString.Substring(0, TOTALEIVA3.ToString.IndexOf(",") + 2)
                    ' The third and fourth rates repeat the second rate's steps on the y 917 and y
                    ' 939 lines.
                    If UBound(Split(TOTALEIVA3, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If TOTALEIVA3.ToString.LastIndexOf(",") = TOTALEIVA3.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP1.LastIndexOf(",") = TEMP1.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""

                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", FontMedio, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TOTALEIVA3 & VirgolaPV, FontMedio, Brushes.Black, 210 - Int(TEMP1.ToString.Length) * 5 + VirgolaOK, 917)
                    'VALORIZZAZIONE PARZIALE
                    IVA3 = (TOTALEIVA3 - TOTRIGHEIVA3) / 100 * FIVA3
                    IVA3 = Math.Round(IVA3, 2, MidpointRounding.AwayFromZero)
                    TEMP1 = IVA3.ToString.Substring(0, IVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA3, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If IVA3.ToString.LastIndexOf(",") = IVA3.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP1.LastIndexOf(",") = TEMP1.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""
                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(IVA3 & VirgolaPV, FontMedio, Brushes.Black, 300 - Int(TEMP1.ToString.Length) * 5 + VirgolaOK, 917)
                    'FINE RIG VALORIZZAZIONE PARZIALE


                    TEMP3 = TOTALEIVA4.ToString.Substring(0, TOTALEIVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(TEMP3, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If TOTALEIVA4.ToString.LastIndexOf(",") = TOTALEIVA4.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP3.LastIndexOf(",") = TEMP3.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""

                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", FontMedio, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TOTALEIVA4 & VirgolaPV, FontMedio, Brushes.Black, 210 - Int(TEMP3.ToString.Length) * 5 + VirgolaOK, 939)
                    'VALORIZZAZIONE PARZIALE
                    IVA4 = (TOTALEIVA4 - TOTRIGHEIVA4) / 100 * FIVA4
                    IVA4 = Math.Round(IVA4, 2, MidpointRounding.AwayFromZero)
                    TEMP4 = IVA4.ToString.Substring(0, IVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA4, ",", -1, CompareMethod.Binary), 1) = 1 Then
                        If IVA4.ToString.LastIndexOf(",") = IVA4.ToString.Length - 2 Then
                            VirgolaOK = 10
                            VirgolaPV = "0"
                        ElseIf TEMP4.LastIndexOf(",") = TEMP4.Length - 1 Then
                            VirgolaOK = 20
                            VirgolaPV = "00"
                        Else
                            VirgolaPV = ""
                        End If
                    Else
                        VirgolaOK = 0
                        VirgolaPV = ",00"
                    End If

                    e.Graphics.DrawString(IVA4 & VirgolaPV, FontMedio, Brushes.Black, 300 - Int(TEMP4.ToString.Length) * 5 + VirgolaOK, 939)
                    'FINE RIG VALORIZZAZIONE PARZIALE


                End If

            Next i

            ' The column 7 total printed at x 250, y 807 covers only rows that matched one of the
            ' four rates.
            TOTRIGHEIVA1 = TOTSTAMPA + TOTRIGHEIVA2 + TOTRIGHEIVA3 + TOTRIGHEIVA4
            TEMP1 = TOTRIGHEIVA1.ToString.Substring(0, TOTRIGHEIVA1.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTRIGHEIVA1, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TOTRIGHEIVA1.ToString.LastIndexOf(",") = TOTRIGHEIVA1.ToString.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TEMP1.LastIndexOf(",") = TEMP1.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TOTRIGHEIVA1 & VirgolaPV, FontMedio, Brushes.Black, 250 - Int(TEMP1.ToString.Length) * 5 + VirgolaOK, 807)

            Dim TOTAIVA
            ' TOTAIVA is declared without a type, so it holds the Double sum as an Object; the
            ' padding rule then reads its text the same way.
            TOTAIVA = TOTALEIVA1 + TOTALEIVA2 + TOTALEIVA3 + TOTALEIVA4
            TEMP2 = TOTAIVA.ToString.Substring(0, TOTAIVA.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTAIVA, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TOTAIVA.ToString.LastIndexOf(",") = TOTAIVA.ToString.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TEMP2.LastIndexOf(",") = TEMP2.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TOTAIVA & VirgolaPV, FontMedio, Brushes.Black, 90 - Int(TEMP2.ToString.Length) * 5 + VirgolaOK, 807)
            'calcolo Totale documento
            Dim TOTALEFINALE As Double
            ' Multiplying by 1 turns the text into a number in the current culture. An empty box
            ' counts as 0; a non-numeric box raises an error and jumps to L0. For example, net
            ' 200, Cells(7) total 50 and charges 2, 0 and 5 give 157.
            TOTALEFINALE = TOTAIVA - TOTRIGHEIVA1 + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1) 'spese varie, bolli e spedizioni
            ' The document total is anchored at x 700 on its full text length, while the other
            ' totals use the shortened text.
            TEMPFINALE = TOTALEFINALE.ToString.Substring(0, TOTALEFINALE.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTALEFINALE, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TOTALEFINALE.ToString.LastIndexOf(",") = TOTALEFINALE.ToString.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TEMPFINALE.LastIndexOf(",") = TEMPFINALE.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TOTALEFINALE & VirgolaPV, FontMedio, Brushes.Black, 700 - Int(TOTALEFINALE.ToString.Length) * 5 + VirgolaOK, 807)

            Dim TOTIVA As Double
            ' The tax total adds the four tax amounts, the first of which is zero, and prints at y
            ' 840 from x 595.
            TOTIVA = IVA1 + IVA2 + IVA3 + IVA4
            TEMP3 = TOTIVA.ToString.Substring(0, TOTIVA.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTIVA, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TOTIVA.ToString.LastIndexOf(",") = TOTIVA.ToString.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TEMP3.LastIndexOf(",") = TEMP3.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TOTIVA & VirgolaPV, FontMedio, Brushes.Black, 595 - Int(TEMP3.ToString.Length) * 5 + VirgolaOK, 840)
            'STAMPA TOTALEFINALE
            Dim TOTFINITO
            TOTFINITO = TOTALEFINALE + TOTIVA
            ' The grand total printed at y 840 is taken from DataGridView3's first row, second
            ' column; the sum on the previous line is replaced before it is used.
            TOTFINITO = DataGridView3.Item(1, 0).Value

            If UBound(Split(TOTFINITO, ",", -1, CompareMethod.Binary), 1) = 1 Then
                VirgolaOK = 20
                VirgolaPV = ""
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TOTFINITO & VirgolaPV, FontMedio, Brushes.Black, 700 - Int(TOTFINITO.ToString.Length) * 5 + VirgolaOK, 840)

            ' The three charges print as typed, padded by the same comma rule, at fixed x 100, 250
            ' and 430 with no alignment shift.
            If UBound(Split(TextBox15.Text, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & VirgolaPV, FontMedio, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & VirgolaPV, FontMedio, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",", -1, CompareMethod.Binary), 1) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    VirgolaOK = 10
                    VirgolaPV = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    VirgolaOK = 20
                    VirgolaPV = "00"
                Else
                    VirgolaPV = ""

                End If
            Else
                VirgolaOK = 0
                VirgolaPV = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & VirgolaPV, FontMedio, Brushes.Black, 430, 840)
            'COntrollo per la stampa dell'ultima pagina
            e.HasMorePages = False
            'azzero per prossimi giri
            'CALCOLO NUMERO PAGINE
            STARTC = 0
            ' Resetting the paging counters after the last page lets the next print start again
            ' from page 1 at the first slot.
            ENDC = 0
            NumPagParziale = 1

            'PUNTO ALTEZZA PRIMA RIGA PER QUADRATURA RIGHE FATTURA
            NumeroRighe = 0

            For t = 0 To DataGridView1.Rows.Count - 1 'PER OGNI RIGA DA STAMPARE
                ' Counts the line slots each row needs, one per started 35 characters; an empty
                ' description still counts as 1, since (0 − 1) \ 35 truncates to 0.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(t).Cells(3).Value.ToString.Length - 1) \ 35 + 1)

            Next
            ' Subtracting 0.01 before Int keeps an exact multiple from adding a page: 40 lines at
            ' 20 per page give Int(2.99) = 2, while 45 give Int(3.24) = 3.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))


            RIGHEfatte = 0

        Else

            ' Another page is requested, so PrintPage runs again with STARTC and ENDC continuing
            ' from this page.
            e.HasMorePages = True

            NumPagParziale = NumPagParziale + 1

        End If


        '*******************************************
        '*** CHIUSURA CONNESSIONE
        '*******************************************
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The normal path closes the connection just above and falls through here with Err.Number 0,
' skipping the cleanup.
L0:
        ' After an error the reader and connection are closed and the paging counters are reset,
        ' so a later print starts from page 1 instead of resuming mid-document.
        If Err.Number <> 0 Then
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        FontSottile.Dispose() : FontMedio.Dispose() : FontGrandeGrassetto.Dispose() : FontSottileGrassetto.Dispose() : italic16.Dispose() : FontGrande.Dispose()

    End Sub

End Class
