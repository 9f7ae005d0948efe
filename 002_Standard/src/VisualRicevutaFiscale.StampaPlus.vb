' Prints a fiscal receipt one page at a time from the form's current contents. It draws a
' background image, a company header from the first DatiFatture row, a customer block from the
' text boxes, and the item lines from DataGridView1, spreading those lines over pages. On the last
' page it also prints the VAT breakdown and totals. Page-to-page state lives in form-level
' counters (STARTC, ENDC, RigaI, RIGHEfatte, NumPagParziale, NumPagine, NumeroRighe) that persist
' between PrintPage calls; the last page recomputes them for the next print run. Amounts are
' formatted as comma-decimal text and roughly right-aligned by subtracting 5 units per character
' from a column's x position.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Resume Next covers only the opening steps: opening the connection, creating the fonts
        ' and drawing the background. A failure there is passed over silently and drawing
        ' continues.
        On Error Resume Next
        Dim command As New OleDbCommand
        ' Opened only when closed, and closed again at the end of each page, also when an error
        ' stops it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        command.Connection = objConnection
        Dim NonSbarro As Integer = 0
        Dim testo As String
        Dim MyFont8 As New Font("Arial", 8)
        Dim MyFont As New Font("Arial", 10)
        Dim MyFontBold As New Font("Arial", 11, FontStyle.Bold)
        Dim MyFontCustomer As New Font("Arial", 10)
        Dim MyFontCompanyName As New Font("Arial", 16, FontStyle.Bold)
        Dim MyFontDatiIntestazione As New Font("Arial", 7, FontStyle.Bold)
        'Cancello l'area per la stampa
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on any error jumps to ImageDati. This skips the remaining drawing and the
        ' page-state updates, and HasMorePages stays False, so printing
        ' ends on that page. Errors before this line are passed over by Resume Next.
        On Error GoTo ImageDati

        Dim Sql As String = "Select * FROM DatiFatture"
        Dim ComUso As OleDbCommand = New OleDbCommand(Sql, objConnection)
        ' objReader is declared after the GoTo handler is active, so the handler must allow for it
        ' still being Nothing.
        Dim objReader As OleDbDataReader = ComUso.ExecuteReader
        Dim riga As String

        ' Read is called once and its result is not checked, so only the first DatiFatture row is
        ' used. With an empty table, the field reads below throw and printing stops at ImageDati.
        objReader.Read()
        ' Column 10 is taken as a path to a logo image file; columns 1 to 9 feed the header lines
        ' below.
        Dim DatiImage As String = objReader(10)
        ' The header layout depends on the logo. With a logo, the five header lines go in 7-point
        ' bold under the 200x100 image, 10 units apart from y 111. Without one, they go in
        ' 11-point bold from y 20, 25 units apart.
        If System.IO.File.Exists(DatiImage) Then
            Dim ImmagineLogo As Image = Image.FromFile(DatiImage)
            e.Graphics.DrawImage(ImmagineLogo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the file handle that Image.FromFile keeps
            ' open on the logo file.
            ImmagineLogo.Dispose()
            'stampo i dati aziendali
            riga = objReader(1).ToString
            e.Graphics.DrawString(riga, MyFontDatiIntestazione, Brushes.Black, 40, 111)
            riga = objReader(2).ToString & "   N° " & objReader(3).ToString
            e.Graphics.DrawString(riga, MyFontDatiIntestazione, Brushes.Black, 40, 121)
            riga = "CAP " & objReader(4).ToString & " - " & objReader(5).ToString & " - " & objReader(6).ToString
            e.Graphics.DrawString(riga, MyFontDatiIntestazione, Brushes.Black, 40, 131)
            riga = "Piva " & objReader(7).ToString & " - CF " & objReader(8).ToString
            e.Graphics.DrawString(riga, MyFontDatiIntestazione, Brushes.Black, 40, 141)
            riga = objReader(9).ToString
            e.Graphics.DrawString(riga, MyFontDatiIntestazione, Brushes.Black, 40, 151)

        Else
            riga = objReader(1).ToString
            e.Graphics.DrawString(riga, MyFontBold, Brushes.Black, 40, 20)

            riga = objReader(2).ToString & "   N° " & objReader(3).ToString
            e.Graphics.DrawString(riga, MyFontBold, Brushes.Black, 40, 45)

            riga = "CAP " & objReader(4).ToString & " - " & objReader(5).ToString & " - " & objReader(6).ToString
            e.Graphics.DrawString(riga, MyFontBold, Brushes.Black, 40, 70)

            riga = "Piva " & objReader(7).ToString & " - CF " & objReader(8).ToString
            e.Graphics.DrawString(riga, MyFontBold, Brushes.Black, 40, 95)

            riga = objReader(9).ToString
            e.Graphics.DrawString(riga, MyFontBold, Brushes.Black, 40, 120)
        End If
        ' The reader is closed before the item loop, so the connection is free again.
        objReader.Close()

        ' The customer block is stacked at x 450, 20 units apart, from y 40.
        riga = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 450, 40)

        riga = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 450, 60)

        riga = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 450, 80)

        riga = TextBox8.Text
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 505, 175)

        riga = TextBox9.Text

        e.Graphics.DrawString(riga, MyFont8, Brushes.Black, 640, 175)

        ' The date text is built as day/month/year from GIORNO and the two combo boxes, then
        ' converted to Date using the current culture. Text that does not form a valid date throws
        ' and ends the page at ImageDati.
        Dim DataTr As Date = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        riga = "Ricevuta Fiscale"
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 40, 175)

        riga = ComboBox7.Text
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 210, 175)

        riga = DataTr
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 280, 175)

        ' The page counter prints as, for example, "2/3" on the second of three pages.
        riga = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 375, 175)

        riga = ComboBox4.Text
        e.Graphics.DrawString(riga, MyFont, Brushes.Black, 40, 240)

        ' The "N° sc" line is printed only when TextBox23 has text.
        If TextBox23.Text <> "" Then
            riga = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(riga, MyFont, Brushes.Black, 40, 205)

        End If

        ' The exemption line near the foot of the page is printed only while ComboBox6 is shown.
        If ComboBox6.Visible = True Then
            riga = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(riga, MyFont, Brushes.Black, 40, 963)
        End If
        'definisco quante deve stamparne per singola pagina.
        If (NumPagParziale = (NumPagine)) Then
            'aumenta Quantità righe da stampare sino a che non finisci 

            STARTC = ENDC
            ' On the last page, the slot range runs up to the total line count. For example, with
            ' 20 lines per page and NumeroRighe 45, there are 3 pages, and page 3 covers slots 40
            ' to 44.
            ENDC = NumeroRighe

        Else
            ' Other pages take the next RigheAssegnatePerPagina slots, continuing from where the
            ' previous page's ENDC stopped. With 20 lines per page, page 1 covers 0–19 and page 2
            ' covers 20–39.
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' r counts line slots across the whole receipt, not grid rows. The loop's end is fixed on
        ' entry, so the extra r increments made for wrapped descriptions use up slots from this
        ' page's range.
        For r = STARTC To ENDC - 1
            ' This is true while RIGHEfatte < NumeroRighe, so no more items are drawn once every
            ' counted line has been printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' The y position rebases each page to start at 280. For example, with 20 lines per
                ' page, slot r = 20 on page 2 gives 280 + 500 - 500 = 280.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, MyFont, Brushes.Black, 40, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                ' Descriptions under 35 characters fit on one line. Length 35 or more goes to the
                ' wrapping branch, where exactly 35 still gives a single chunk.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, MyFont, Brushes.Black, 148, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                    ' UBound(Split(...)) = 1 means the text has exactly one comma. Such a value is
                    ' printed as it stands, shifted 20 units. A value with no comma gets ",00"
                    ' appended.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        NonSbarro = 20
                        testo = ""
                    Else
                        NonSbarro = 0
                        testo = ",00"
                    End If
                    ' The x position is 580 minus 5 per character of the raw value, plus the
                    ' shift. For example, "12,50" lands at 580 - 25 + 20 = 575; "12" lands at 580
                    ' - 10 = 570 and prints as "12,00".
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & testo, MyFont, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + NonSbarro, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        NonSbarro = 20
                        testo = ""
                    Else
                        NonSbarro = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & testo, MyFont, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + NonSbarro, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    ' RR is the number of description lines this grid row takes. It is the same
                    ' count later used to compute NumeroRighe.
                    Dim RR, z As Integer
                    ' Number of 35-character chunks. For example, a 50-character description gives
                    ' (50 - 1) \ 35 + 1 = 2: 35 characters, then 15; 35 characters give 1.
                    RR = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    z = 0
                    For t = 0 To RR - 1
                        ' A chunk is full (35 characters) while text remains beyond it; otherwise
                        ' it takes the remainder. For 70 characters, chunk 0 is 35 characters, and
                        ' chunk 1 is 70 - 35 = 35 characters.
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (t + 1) * 35 Then
                            z = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * t, z), MyFont, Brushes.Black, 148, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                            ' r advances after every chunk but the last. The amounts and the cells
                            ' 0/1 text are therefore drawn on the line of the final chunk.
                            r = r + 1
                        Else
                            z = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - t * 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * t, z), MyFont, Brushes.Black, 148, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))

                        End If
                    Next
                    ' RIGHEfatte grows by the number of lines used, which keeps it comparable with
                    ' NumeroRighe.
                    RIGHEfatte = RIGHEfatte + RR
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        NonSbarro = 20
                        testo = ""
                    Else
                        NonSbarro = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & testo, MyFont, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + NonSbarro, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        NonSbarro = 20
                        testo = ""
                    Else
                        NonSbarro = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & testo, MyFont, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + NonSbarro, 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
                End If
                ' The cell 0 and cell 1 text is aligned on the length of cell 1 only. It lands on
                ' row r, which for wrapped rows is the last description line.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, MyFont, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (r * 25) - ((NumPagParziale - 1) * (RigheAssegnatePerPagina * 25)))
            End If
            ' RigaI moves one grid row per loop iteration, and it carries over to the next page's
            ' call.
            RigaI = RigaI + 1
        Next

        ' Only the last page prints the totals block and resets the pagination state; every other
        ' page requests another page.
        If (NumPagParziale = (NumPagine)) Then
            Dim iva1 As Double = 0
            Dim FV10 As Double = 0
            Dim FV4 As Double = 0
            Dim FV20 As Double = 0
            Dim FV22IVA As Double = 0
            Dim FV10IVA As Double = 0
            Dim FV4IVA As Double = 0
            Dim FV20IVA As Double = 0
            Dim ivasomme As Double = 0
            Dim ImponIva As Double = 0
            Dim iva2 As Double = 0
            Dim iva3 As Double = 0
            Dim iva4 As Double = 0
            Dim STRUM As String = ""
            Dim Spliting As String = ""

            ' All grid rows are summed here, not just those printed on this page.
            For r = 0 To DataGridView1.RowCount - 1
                ' Cell 6 is compared as text with FIVA1 to FIVA4. Cell 5 adds to that rate's
                ' amount total and cell 7 to its second total. A row matching none of the four is
                ' left out of both.
                Select Case DataGridView1.Rows(r).Cells(6).Value.ToString
                    Case FIVA1 : iva1 = iva1 + DataGridView1.Rows(r).Cells(5).Value
                        ImponIva = ImponIva + DataGridView1.Rows(r).Cells(7).Value
                    Case FIVA2 : FV10 = FV10 + DataGridView1.Rows(r).Cells(5).Value
                        iva2 = iva2 + DataGridView1.Rows(r).Cells(7).Value
                    Case FIVA3 : FV4 = FV4 + DataGridView1.Rows(r).Cells(5).Value
                        iva3 = iva3 + DataGridView1.Rows(r).Cells(7).Value
                    Case FIVA4 : FV20 = FV20 + DataGridView1.Rows(r).Cells(5).Value
                        iva4 = iva4 + DataGridView1.Rows(r).Cells(7).Value
                End Select
                ' This running sum over every row is replaced later by the sum of the four matched
                ' cell-7 totals.
                ivasomme = ivasomme + DataGridView1.Rows(r).Cells(7).Value
                ' The rate breakdown is drawn once, on the last row, when all the sums are
                ' complete. An empty grid draws none of it.
                If r = DataGridView1.RowCount - 1 Then
                    Dim STRUM1 As String
                    ' STRUM1 keeps the text up to one digit past the comma, and its length sets
                    ' the x offset. For example, 1234,56 gives "1234,5" (6 characters), so x = 210
                    ' - 30 + NonSbarro.
                    STRUM1 = iva1.ToString.Substring(0, iva1.ToString.IndexOf(",") + 2)
                    ' Amounts are padded to two decimals. One decimal digit gets "0" appended and
                    ' a shift of 10 (12,5 prints "12,50"). No comma gets ",00". Two or more
                    ' decimal digits are printed unchanged.
                    If UBound(Split(iva1, ",")) = 1 Then
                        If iva1.ToString.LastIndexOf(",") = iva1.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUM1.LastIndexOf(",") = STRUM1.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If
                    e.Graphics.DrawString(FIVA1 & "%" & " " & ComboBox6.Text, MyFont, Brushes.Black, 54, 873) 'Elenco iva'
                    e.Graphics.DrawString(iva1 & testo, MyFont, Brushes.Black, 210 - (Int(STRUM1.ToString.Length) * 5) + NonSbarro, 873)
                    NonSbarro = 0
                    ' The string "0,00" converts to 0, so the tax column on the first rate's line
                    ' always prints "0,00".
                    FV22IVA = "0,00"
                    e.Graphics.DrawString(FV22IVA & ",00", MyFont, Brushes.Black, 300 - (Int(FV22IVA.ToString.Length) * 5) + NonSbarro, 873)

                    Dim STRUMIMP As String = FV10.ToString.Substring(0, FV10.ToString.IndexOf(",") + 2)

                    If UBound(Split(FV10, ",")) = 1 Then
                        If FV10.ToString.LastIndexOf(",") = FV10.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUMIMP.LastIndexOf(",") = STRUMIMP.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If

                    e.Graphics.DrawString(FIVA2 & "%", MyFont, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(FV10 & testo, MyFont, Brushes.Black, 210 - (Int(STRUMIMP.ToString.Length) * 5) + NonSbarro, 895)
                    ' The tax is (amount - second total) / 100 * rate, rounded to cents with
                    ' halves away from zero. For example, 110 and 10 at rate 10 give 100 / 100 *
                    ' 10 = 10, and a raw 0,125 becomes 0,13.
                    FV10IVA = (FV10 - iva2) / 100 * FIVA2
                    FV10IVA = Math.Round(FV10IVA, 2, MidpointRounding.AwayFromZero)
                    Dim STRUMIVA As String = FV10IVA.ToString.Substring(0, FV10IVA.ToString.IndexOf(",") + 2)
                    If UBound(Split(FV10IVA, ",")) = 1 Then
                        If FV10IVA.ToString.LastIndexOf(",") = FV10IVA.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUMIVA.LastIndexOf(",") = STRUMIVA.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If
                    e.Graphics.DrawString(FV10IVA & testo, MyFont, Brushes.Black, 300 - (Int(STRUMIVA.ToString.Length) * 5) + NonSbarro, 895)
                    STRUMIMP = FV4.ToString.Substring(0, FV4.ToString.IndexOf(",") + 2)

                    If UBound(Split(FV4, ",")) = 1 Then
                        If FV4.ToString.LastIndexOf(",") = FV4.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUMIMP.LastIndexOf(",") = STRUMIMP.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If

                    e.Graphics.DrawString(FIVA3 & "%", MyFont, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(FV4 & testo, MyFont, Brushes.Black, 210 - (Int(STRUMIMP.ToString.Length) * 5) + NonSbarro, 917)
                    ' The third rate uses the same formula with FV4, iva3 and FIVA3, printed 22
                    ' units lower.
                    FV4IVA = (FV4 - iva3) / 100 * FIVA3
                    FV4IVA = Math.Round(FV4IVA, 2, MidpointRounding.AwayFromZero)

                    STRUMIVA = FV4IVA.ToString.Substring(0, FV4IVA.ToString.IndexOf(",") + 2)
                    If UBound(Split(FV4IVA, ",")) = 1 Then
                        If FV4IVA.ToString.LastIndexOf(",") = FV4IVA.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUMIVA.LastIndexOf(",") = STRUMIVA.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If
                    e.Graphics.DrawString(FV4IVA & testo, MyFont, Brushes.Black, 300 - (Int(STRUMIVA.ToString.Length) * 5) + NonSbarro, 917)
                    STRUMIMP = FV20.ToString.Substring(0, FV20.ToString.IndexOf(",") + 2)

                    If UBound(Split(STRUMIMP, ",")) = 1 Then
                        If FV20.ToString.LastIndexOf(",") = FV20.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUMIMP.LastIndexOf(",") = STRUMIMP.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If

                    e.Graphics.DrawString(FIVA4 & "%", MyFont, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(FV20 & testo, MyFont, Brushes.Black, 210 - (Int(STRUMIMP.ToString.Length) * 5) + NonSbarro, 939)
                    ' The fourth rate repeats the formula with FV20, iva4 and FIVA4, on the y 939
                    ' line.
                    FV20IVA = (FV20 - iva4) / 100 * FIVA4
                    FV20IVA = Math.Round(FV20IVA, 2, MidpointRounding.AwayFromZero)

                    STRUMIVA = FV20IVA.ToString.Substring(0, FV20IVA.ToString.IndexOf(",") + 2)
                    If UBound(Split(FV20IVA, ",")) = 1 Then
                        If FV20IVA.ToString.LastIndexOf(",") = FV20IVA.ToString.Length - 2 Then
                            NonSbarro = 10
                            testo = "0"
                        ElseIf STRUMIVA.LastIndexOf(",") = STRUMIVA.Length - 1 Then
                            NonSbarro = 20
                            testo = "00"
                        Else
                            testo = ""
                        End If
                    Else
                        NonSbarro = 0
                        testo = ",00"

                    End If
                    e.Graphics.DrawString(FV20IVA & testo, MyFont, Brushes.Black, 300 - (Int(STRUMIVA.ToString.Length) * 5) + NonSbarro, 939)
                End If
            Next
            ' This recomputes ivasomme from the four matched rates only, dropping rows whose rate
            ' matched none of them.
            ivasomme = ImponIva + iva2 + iva3 + iva4
            Dim STRUM99 As String
            STRUM99 = ivasomme.ToString.Substring(0, ivasomme.ToString.IndexOf(",") + 2)
            If UBound(Split(ivasomme, ",")) = 1 Then
                If ivasomme.ToString.LastIndexOf(",") = ivasomme.ToString.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf STRUM99.LastIndexOf(",") = STRUM99.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If
            e.Graphics.DrawString(ivasomme & testo, MyFont, Brushes.Black, 250 - (Int(STRUM99.ToString.Length) * 5) + NonSbarro, 807)

            ' somma1 is the total of the four per-rate amounts; its text uses the current
            ' culture's decimal separator, which the comma checks below rely on.
            Dim somma1 As Object = iva1 + FV10 + FV4 + FV20

            STRUM = somma1.ToString.Substring(0, somma1.ToString.IndexOf(",") + 2)

            If UBound(Split(somma1, ",")) = 1 Then
                If somma1.ToString.LastIndexOf(",") = somma1.ToString.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf STRUM.LastIndexOf(",") = STRUM.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If
            e.Graphics.DrawString(somma1 & testo, MyFont, Brushes.Black, 90 - (Int(STRUM.ToString.Length) * 5) + NonSbarro, 807)

            ' The "* 1" forces the three text boxes to numbers. An empty box counts as 0; a
            ' non-numeric box throws, and the totals stop at ImageDati.
            Dim Sommatot As Double = somma1 - ivasomme + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' For example, somma1 220, ivasomme 20 and TextBox15 "5" with the other boxes empty
            ' give Sommatot 205, which prints as "205,00".
            Spliting = Sommatot.ToString.Substring(0, Sommatot.ToString.IndexOf(",") + 2)

            If UBound(Split(Sommatot, ",")) = 1 Then
                If Sommatot.ToString.LastIndexOf(",") = Sommatot.ToString.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf Spliting.LastIndexOf(",") = Spliting.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If

            e.Graphics.DrawString(Sommatot & testo, MyFont, Brushes.Black, 700 - (Int(Sommatot.ToString.Length) * 5) + NonSbarro, 807)

            ' The VAT total is the three computed taxes plus the zero from the first rate.
            Dim SommaIVA As Double = FV22IVA + FV10IVA + FV4IVA + FV20IVA
            Dim STRUM4 As String = SommaIVA.ToString.Substring(0, SommaIVA.ToString.IndexOf(",") + 2)

            If UBound(Split(SommaIVA, ",")) = 1 Then
                If SommaIVA.ToString.LastIndexOf(",") = SommaIVA.ToString.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf STRUM4.LastIndexOf(",") = STRUM4.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If
            e.Graphics.DrawString(SommaIVA & testo, MyFont, Brushes.Black, 595 - (Int(STRUM4.ToString.Length) * 5) + NonSbarro, 840)

            Dim TotFattura As Object = Sommatot + SommaIVA
            ' The computed sum is overwritten. The printed grand total is the value in column 1,
            ' row 0 of DataGridView3.
            TotFattura = DataGridView3.Item(1, 0).Value
            ' This uses the simpler one-comma check: one comma prints as is, shifted 20; otherwise
            ' ",00" is appended.
            If UBound(Split(TotFattura, ",")) = 1 Then
                NonSbarro = 20
                testo = ""
            Else
                NonSbarro = 0
                testo = ",00"
            End If

            e.Graphics.DrawString(TotFattura & testo, MyFont, Brushes.Black, 700 - (Int(TotFattura.ToString.Length) * 5) + NonSbarro, 840)
            'ora stampo gli altri conti

            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' The three text boxes are printed as typed, padded the same way as the computed
                ' amounts. An empty box has no comma, so it prints as ",00".
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If

            e.Graphics.DrawString(TextBox15.Text & testo, MyFont, Brushes.Black, 100, 840)
            '
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If
            e.Graphics.DrawString(TextBox16.Text & testo, MyFont, Brushes.Black, 250, 840)
            '
            If UBound(Split(TextBox17.Text, ",")) = 1 Then

                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    NonSbarro = 10
                    testo = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    NonSbarro = 20
                    testo = "00"
                Else
                    testo = ""
                End If
            Else
                NonSbarro = 0
                testo = ",00"

            End If
            e.Graphics.DrawString(TextBox17.Text & testo, MyFont, Brushes.Black, 430, 840)
            '
            e.HasMorePages = False
            ' The counters are put back so the next print run starts at slot 0 on page 1.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            ' NumeroRighe is recounted from the grid as it stands now, using the same per-row line
            ' count as the wrapping code.
            For w = 0 To DataGridView1.Rows.Count - 1
                ' Each grid row counts (length - 1) \ 35 + 1 lines; for example, a 50-character
                ' description counts 2 and a 35-character one 1.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(w).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' Subtracting 0,01 makes an exact multiple not add a page. For example, 40 lines at 20
            ' per page gives Int(2,99) = 2, and 41 lines gives Int(3,04) = 3. An empty grid gives
            ' Int(0,99) = 0.
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' HasMorePages = True makes the PrintDocument raise PrintPage again. STARTC, ENDC,
            ' RigaI and RIGHEfatte carry over into that call unchanged.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' After a clean page, control closes the connection and then falls through into ImageDati,
        ' where Err.Number is 0 and only the font cleanup runs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ImageDati:
        If Err.Number <> 0 Then
            ' The reader is closed only if it was created and is still open; an error before
            ' ExecuteReader leaves it Nothing.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The message shows only the error number and form name. The details go to the log
            ' file below.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' Error.log sits in the application's startup folder and grows by one line per error.
            Dim ErrorLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' The fonts are disposed on both the normal and the error path, because the handler falls
        ' through to here.
        MyFont8.Dispose()
        MyFont.Dispose()
        MyFontBold.Dispose()
        MyFontCustomer.Dispose()
        MyFontCompanyName.Dispose()
        MyFontDatiIntestazione.Dispose()

    End Sub

End Class
