' Draws one page of an invoice print job onto the PrintDocument2 page. It paints a background
' image, reads the company header from MySQL, and takes customer and invoice details from the
' form's controls. It then prints up to 20 item rows from DataGridView1 and, on the last page
' only, the VAT breakdown and totals. The paging state lives in form fields (STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte): each call reads and advances it, and the
' last page or the error handler resets it for the next print. Each call opens objConnection if
' needed and closes it before returning.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data
Imports System.Object
Imports System.IO
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised once per page. Setting e.HasMorePages to True makes the print job call this handler
    ''' again for the next page. Every value drawn later is laid out in fixed page coordinates;
    ''' "right-aligned" numbers are placed by subtracting about 5 units per character from a base x.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        ' Errors are ignored until the On Error GoTo n below. This covers opening the connection,
        ' creating the fonts and drawing the background image.
        On Error Resume Next

        Dim xOp As New MySqlCommand


        ' Both readers below run on objConnection, so it must be open before them. It is closed
        ' again at the end of this call on every path.
        If objConnection.State = ConnectionState.Closed Then
            Call objConnection.Open()
        End If
        xOp.Connection = objConnection

        ' Extra x shift added when a number is printed without padding. It is reset by each
        ' padding check before use.
        Dim spaz As Integer = 0


        Dim fontstampante As New Font("Arial", 8)
        Dim fontstampante2 As New Font("Arial", 10)
        Dim fontstampante3 As New Font("Arial", 11, FontStyle.Bold)
        Dim fontstampante4 As New Font("Arial", 10)
        Dim fontstampante5 As New Font("Arial", 16, FontStyle.Bold)
        Dim fontstampante6 As New Font("Arial", 7, FontStyle.Bold)

        ' Drawn first at 800x1200 so that all text and lines land on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        Dim LogoAz, ss As String
        Dim punto1, punto2, punto3, punto4 As Point
        Dim Tot1 As Double
        Dim Tot2 As Double
        Dim Resto As Double
        Dim IVA1 As Double
        Dim IVA2 As Double
        Dim IVA3 As Double
        Dim IVA4 As Double
        Dim TT As Double
        Dim TAIVA1, T1, T3, T4 As Double
        ' From here on, any runtime error jumps to n. There the readers and connection are closed,
        ' the error is logged and paging is reset.
        On Error GoTo n
        Dim strSql, ST As String
        Dim xComm, ComRit As MySqlCommand
        Dim xRd, RDS As MySqlDataReader
        Dim Iva As Double

        'CODICE PER RECUPERARE LOGO E INTESTAZIONE
        ST = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        ' Finds the invoice ID from the number, year and numerazione chosen in the combo boxes. If
        ' no row matches, reading RDS(0) raises an error that is handled at n.
        ComRit = New MySqlCommand(ST, objConnection)
        ComRit.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        ComRit.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        ComRit.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        RDS = ComRit.ExecuteReader
        RDS.Read()
        Dim FattNumero As Integer
        FattNumero = RDS(0)
        ' Closed before the next query because both readers share objConnection, and it can run
        ' only one open reader at a time.
        RDS.Close()


        ' FattNumero is an Integer, so only a number is concatenated into this SQL. Only the first
        ' row returned is used.
        strSql = "Select * FROM IntestazioneFattura Where Fattura=" & FattNumero
        xComm = New MySqlCommand(strSql, objConnection)
        xRd = xComm.ExecuteReader


        xRd.Read()

        'AGGIUNGO IL LOGO DINAMICAMENTE 
        LogoAz = CStr(xRd(10))
        ' Column 10 holds a logo file path. With a readable logo, the header is drawn small (7pt
        ' bold) under the image, starting at y 111 in 10-unit steps. Without one, it is drawn in
        ' 11pt bold from y 20 in 25-unit steps.
        If File.Exists(LogoAz) = True Then
            Dim imgLogo As Image = Image.FromFile(LogoAz)
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file locked until the image is disposed, so it is released
            ' right after drawing.
            imgLogo.Dispose()


            ss = xRd(1).ToString
            e.Graphics.DrawString(ss, fontstampante6, Brushes.Black, 40, 111)


            ss = xRd(2).ToString & "   N° " & xRd(3).ToString
            e.Graphics.DrawString(ss, fontstampante6, Brushes.Black, 40, 121)



            ss = "CAP " & xRd(4).ToString & " - " & xRd(5).ToString & " - " & xRd(6).ToString
            e.Graphics.DrawString(ss, fontstampante6, Brushes.Black, 40, 131)


            ' Both columns non-blank prints "Piva x - CF y". A blank column 8 prints only Piva,
            ' even if Piva is blank too. Otherwise only CF is printed.
            If xRd(7).ToString.ToString.TrimEnd(" ") <> "" And xRd(8).ToString.ToString.TrimEnd(" ") <> "" Then
                ss = "Piva " & xRd(7).ToString & " - CF " & xRd(8).ToString
            ElseIf xRd(8).ToString.ToString.TrimEnd(" ") = "" Then
                ss = "Piva " & xRd(7).ToString
            Else
                ss = "CF " & xRd(8).ToString
            End If
            e.Graphics.DrawString(ss, fontstampante6, Brushes.Black, 40, 141)

            ' The registration line is printed only when column 9 has text.
            If xRd(9).ToString <> "" Then
                ss = "Reg. Sanità N° " & xRd(9).ToString
                e.Graphics.DrawString(ss, fontstampante6, Brushes.Black, 40, 151)

            End If
        Else
            ss = xRd(1).ToString
            e.Graphics.DrawString(ss, fontstampante3, Brushes.Black, 40, 20)


            ss = xRd(2).ToString & "   N° " & xRd(3).ToString
            e.Graphics.DrawString(ss, fontstampante3, Brushes.Black, 40, 45)



            ss = "CAP " & xRd(4).ToString & " - " & xRd(5).ToString & " - " & xRd(6).ToString
            e.Graphics.DrawString(ss, fontstampante3, Brushes.Black, 40, 70)


            If xRd(7).ToString.ToString.TrimEnd(" ") <> "" And xRd(8).ToString.ToString.TrimEnd(" ") <> "" Then
                ss = "Piva " & xRd(7).ToString & " - CF " & xRd(8).ToString
            ElseIf xRd(8).ToString.ToString.TrimEnd(" ") = "" Then
                ss = "Piva " & xRd(7).ToString
            Else
                ss = "CF " & xRd(8).ToString
            End If
            e.Graphics.DrawString(ss, fontstampante3, Brushes.Black, 40, 95)


            If xRd(9).ToString <> "" Then
                ss = "Reg. Sanità N° " & xRd(9).ToString
                e.Graphics.DrawString(ss, fontstampante3, Brushes.Black, 40, 120)

            End If
        End If

        xRd.Close()

        ' Customer block on the right at x 450. It is built only from form text boxes, not from
        ' the database.
        ss = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 450, 40)

        ' CheckBox2 adds the "Via " prefix to the street line.
        If CheckBox2.Checked = True Then
            ss = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            ss = TextBox4.Text & " N° " & TextBox5.Text
        End If

        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 450, 60)
        ss = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 450, 80)

        ' These two values share the y 175 line with the invoice number, date and page counter.
        ss = TextBox8.Text
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 505, 175)
        ss = TextBox9.Text
        e.Graphics.DrawString(ss, fontstampante, Brushes.Black, 640, 175)


        ' The day/month/year string is converted to a Date with the current culture. An invalid
        ' combination raises an error that goes to n. CStr below prints it back in the culture's
        ' short date format.
        Dim dataEm As Date = (GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        ss = "Fattura"
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 40, 175)
        ' Years before 2013 print number/numerazione at a fixed x 210. Later years insert the year
        ' and shift left by 5 per character. For example, "15/2014/A" (9 chars) is drawn at x 165.
        If Int(ComboBox1.Text) < 2013 Then
            ' A numerazione of a single space means none, so only the number (and year) is
            ' printed.
            If ComboBox11.Text <> " " Then
                ss = ComboBox7.Text & "/" & ComboBox11.Text
            Else
                ss = ComboBox7.Text
            End If
            e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 210, 175)
        Else
            If ComboBox11.Text <> " " Then
                ss = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox11.Text
            Else
                ss = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 210 - ss.Length * 5, 175)

        End If

        ss = CStr(dataEm)
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 280, 175)

        ' Printed as "current/total", e.g. "2/3".
        ss = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 375, 175)

        ss = ComboBox4.Text
        e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            ss = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 40, 205)
        End If

        If CheckBox4.Checked = True Then
            ss = "Iva per Cassa"
            e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 40 + 225, 205)
        End If

        ' The exemption line appears only when ComboBox6 is shown. ComboBox6.Text is also appended
        ' to the first rate label in the VAT summary.
        If ComboBox6.Visible = True Then

            ss = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 40, 963)
        End If

        ' Prints the marking note and the PictureBox7 image at 200,1000 (50x30). The four lines
        ' draw a frame exactly on the image's edges.
        If CheckBox5.Checked = True Then
            ss = "Prodotto con marcatura"
            e.Graphics.DrawString(ss, fontstampante2, Brushes.Black, 40, 1010)

            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)


            punto1 = New Point(200, 1000)
            punto2 = New Point(250, 1000)
            punto3 = New Point(250, 1030)
            punto4 = New Point(200, 1030)

            e.Graphics.DrawLine(Pens.Black, punto1, punto2)
            e.Graphics.DrawLine(Pens.Black, punto2, punto3)
            e.Graphics.DrawLine(Pens.Black, punto3, punto4)
            e.Graphics.DrawLine(Pens.Black, punto4, punto1)

        End If

        ' Picks the grid rows for this page. Every page but the last takes the next 20; the last
        ' runs up to NumeroRighe. With 45 rows, page 1 takes rows 0-19, page 2 takes 20-39 and
        ' page 3 takes 40-44. This relies on STARTC/ENDC holding the previous page's range, which
        ' is 0/0 before page 1.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = STARTC + 20
        End If
        ' Row y = 280 + i*25 - (page-1)*500, so each page restarts at y 280. On page 2, row 20
        ' gives 280 + 500 - 500 = 280.
        For i As Integer = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already printed. Once it reaches NumeroRighe, no further
            ' rows are drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Column 0 and column 1 are printed together, right-aligned on column 1's length.
                ' A column 1 value of "0" suppresses the pair.
                If DataGridView1.Rows(i).Cells(1).Value <> "0" Then
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, fontstampante2, Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + (i) * 25 - (NumPagParziale - 1) * 20 * 25)     'descrizione
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, fontstampante2, Brushes.Black, 40, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)     'Codice
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, fontstampante2, Brushes.Black, 148, 280 + (i) * 25 - (NumPagParziale - 1) * 20 * 25)   ' u.M.
                ' Padding for values with a comma decimal separator. One comma means the text
                ' already has decimals, so it is drawn as is, shifted 20 right. No comma appends
                ' ",00". Quantity "3" prints "3,00" at x 575; "2,5" prints "2,5" at x 585.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    spaz = 20
                    ss = ""
                Else
                    spaz = 0
                    ss = ",00"
                End If
                ' A quantity of exactly "0,00" is left blank. The price below follows the same
                ' rule.
                If DataGridView1.Rows(i).Cells(4).Value <> "0,00" Then

                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & ss, fontstampante2, Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + spaz, 280 + (i) * 25 - (NumPagParziale - 1) * 20 * 25) '  Quantità
                End If

                ' Same comma padding as the quantity, right-aligned on x 700 for the price column.
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    spaz = 20
                    ss = ""
                Else
                    spaz = 0
                    ss = ",00"
                End If
                If DataGridView1.Rows(i).Cells(5).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & ss, fontstampante2, Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + spaz, 280 + (i) * 25 - (NumPagParziale - 1) * 20 * 25) 'prezzo
                End If

                ' Records progress so the guard above stops after the last grid row.
                RIGHEfatte = i + 1
            End If
        Next


        ' The totals block is drawn only on the last page. All accumulators are zeroed here
        ' because this call builds them from scratch over the whole grid.
        If NumPagParziale >= NumPagine Then

            IVA1 = 0
            IVA2 = 0
            IVA3 = 0
            IVA4 = 0
            TAIVA1 = 0
            T1 = 0
            T3 = 0
            T4 = 0
            TT = 0
            Tot1 = 0
            Tot2 = 0
            Resto = 0
            Iva = 0

            Dim IMPONIBILE As String = ""
            ' Groups every row by column 6 against the four rates FIVA1-FIVA4. For each rate it
            ' sums column 5 into IVA1-IVA4 and column 7 into Tot1, Tot2, Resto and Iva. A row
            ' matching none of the rates adds only to TT.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        IVA1 = CDbl(IVA1 + DataGridView1.Rows(i).Cells(5).Value)
                        Tot1 = Tot1 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA2
                        IVA2 = CDbl(IVA2 + DataGridView1.Rows(i).Cells(5).Value)
                        Tot2 = Tot2 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA3
                        IVA3 = CDbl(IVA3 + DataGridView1.Rows(i).Cells(5).Value)
                        Resto = Resto + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA4
                        IVA4 = CDbl(IVA4 + DataGridView1.Rows(i).Cells(5).Value)
                        Iva = Iva + DataGridView1.Rows(i).Cells(7).Value
                End Select
                TT = TT + DataGridView1.Rows(i).Cells(7).Value
                ' The summary is printed once, on the row with index ENDC-1. On the last page,
                ' ENDC equals NumeroRighe, so when that equals the row count, all sums are
                ' complete by then.
                If i = ENDC - 1 Then
                    ' Keeps the text up to one digit after the comma to decide the padding. "12,5"
                    ' stays "12,5" and gets "0" appended with spaz 10, printing "12,50". A value
                    ' with no comma fails the Split test and gets ",00", so "12" prints "12,00".
                    ' The same pattern repeats for every amount below and assumes the culture
                    ' writes a comma as decimal separator.
                    IMPONIBILE = IVA1.ToString().Substring(0, IVA1.ToString().IndexOf(",") + 2)
                    If UBound(Split(IVA1, ",")) = 1 Then
                        If IMPONIBILE.LastIndexOf(",") = IMPONIBILE.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf IMPONIBILE.LastIndexOf(",") = IMPONIBILE.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, fontstampante2, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(IVA1 & ss, fontstampante2, Brushes.Black, 210 - (Int(IMPONIBILE.ToString.Length) * 5) + spaz, 873)
                    spaz = 0

                    ' Tax for the first rate is (sum of column 5 - sum of column 7) / 100 * rate.
                    ' This rate is read from Principale.IVA1.Text, while the other three use
                    ' FIVA2-FIVA4. With 100 and 0 at rate 10, the tax is 10.
                    TAIVA1 = (IVA1 - Tot1) / 100 * Principale.IVA1.Text
                    ' AwayFromZero rounds 0,125 to 0,13, where the default banker's rounding would
                    ' give 0,12.
                    TAIVA1 = Math.Round(TAIVA1, 2, MidpointRounding.AwayFromZero)
                    Dim TIVA1 As String = TAIVA1.ToString().Substring(0, TAIVA1.ToString().IndexOf(",") + 2)
                    If UBound(Split(TAIVA1, ",")) = 1 Then
                        If TIVA1.LastIndexOf(",") = TIVA1.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf TIVA1.LastIndexOf(",") = TIVA1.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(TAIVA1 & ss, fontstampante2, Brushes.Black, 300 - (Int(TAIVA1.ToString.Length) * 5) + spaz, 873)
                    ' Second rate row at y 895: taxable sum at x 210, tax at x 300. The third and
                    ' fourth rates follow at y 917 and 939.
                    Dim T2 As String = (IVA2).ToString().Substring(0, IVA2.ToString().IndexOf(",") + 2)
                    If UBound(Split(IVA2, ",")) = 1 Then
                        If T2.LastIndexOf(",") = T2.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf T2.LastIndexOf(",") = T2.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", fontstampante2, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(IVA2 & ss, fontstampante2, Brushes.Black, 210 - (Int(T2.ToString.Length) * 5) + spaz, 895)

                    ' Same formula as the first rate, using FIVA2 both as the label and as the
                    ' percentage.
                    T1 = (IVA2 - Tot2) / 100 * FIVA2
                    T1 = Math.Round(T1, 2, MidpointRounding.AwayFromZero)
                    Dim TIVA2 As String = T1.ToString().Substring(0, T1.ToString().IndexOf(",") + 2)
                    If UBound(Split(T1, ",")) = 1 Then
                        If TIVA2.LastIndexOf(",") = TIVA2.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf TIVA2.LastIndexOf(",") = TIVA2.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If

                    e.Graphics.DrawString(T1 & ss, fontstampante2, Brushes.Black, 300 - (Int(TIVA2.ToString.Length) * 5) + spaz, 895)

                    Dim T0 As String = IVA3.ToString().Substring(0, IVA3.ToString().IndexOf(",") + 2)
                    If UBound(Split(IVA3, ",")) = 1 Then
                        If T0.LastIndexOf(",") = T0.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf T0.LastIndexOf(",") = T0.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", fontstampante2, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(IVA3 & ss, fontstampante2, Brushes.Black, 210 - (Int(T0.ToString.Length) * 5) + spaz, 917)

                    ' Third rate, using Resto as the column 7 sum for this group.
                    T3 = (IVA3 - Resto) / 100 * FIVA3
                    T3 = Math.Round(T3, 2, MidpointRounding.AwayFromZero)
                    Dim TIVA3 As String = T3.ToString().Substring(0, T3.ToString().IndexOf(",") + 2)
                    If UBound(Split(T3, ",")) = 1 Then
                        If TIVA3.LastIndexOf(",") = TIVA3.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf TIVA3.LastIndexOf(",") = TIVA3.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(T3 & ss, fontstampante2, Brushes.Black, 300 - (Int(TIVA3.ToString.Length) * 5) + spaz, 917)

                    ' The Split test here runs on the shortened text T8, unlike the other amounts,
                    ' which test the full value.
                    Dim T8 As String = IVA4.ToString().Substring(0, IVA4.ToString().IndexOf(",") + 2)
                    If UBound(Split(T8, ",")) = 1 Then
                        If T8.LastIndexOf(",") = T8.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf T8.LastIndexOf(",") = T8.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", fontstampante2, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(IVA4 & ss, fontstampante2, Brushes.Black, 210 - (Int(T8.ToString.Length) * 5) + spaz, 939)

                    ' Fourth rate, using Iva as the column 7 sum for this group.
                    T4 = (IVA4 - Iva) / 100 * FIVA4
                    T4 = Math.Round(T4, 2, MidpointRounding.AwayFromZero)
                    Dim TIVA4 As String = T4.ToString().Substring(0, T4.ToString().IndexOf(",") + 2)

                    If UBound(Split(T4, ",")) = 1 Then
                        If TIVA4.LastIndexOf(",") = TIVA4.Length - 2 Then
                            spaz = 10
                            ss = "0"
                        ElseIf TIVA4.LastIndexOf(",") = TIVA4.Length - 1 Then
                            spaz = 20
                            ss = "00"
                        Else
                            ss = ""
                        End If
                    Else
                        spaz = 0
                        ss = ",00"
                    End If
                    e.Graphics.DrawString(T4 & ss, fontstampante2, Brushes.Black, 300 - (Int(TIVA4.ToString.Length) * 5) + spaz, 939)
                End If
            Next

            ' TT is rebuilt from only the four rate groups, replacing the running total from the
            ' loop.
            TT = Tot1 + Tot2 + Resto + Iva
            Dim T9 As String = TT.ToString().Substring(0, TT.ToString().IndexOf(",") + 2)
            If UBound(Split(TT, ",")) = 1 Then
                If T9.LastIndexOf(",") = T9.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf T9.LastIndexOf(",") = T9.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If

            e.Graphics.DrawString(TT & ss, fontstampante2, Brushes.Black, 250 - (Int(T9.ToString.Length) * 5) + spaz, 807)

            ' Held as Object so the same Split/ToString padding code can be applied. It sums the
            ' four column-5 group totals and is printed at x 90 on the y 807 line.
            Dim IMPONIBILE_TOTALE As Object = IVA1 + IVA2 + IVA3 + IVA4
            T9 = IMPONIBILE_TOTALE.ToString().Substring(0, IMPONIBILE_TOTALE.ToString().IndexOf(",") + 2)

            If UBound(Split(IMPONIBILE_TOTALE, ",")) = 1 Then
                If T9.LastIndexOf(",") = T9.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf T9.LastIndexOf(",") = T9.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If

            e.Graphics.DrawString(IMPONIBILE_TOTALE & ss, fontstampante2, Brushes.Black, 90 - (Int(T9.ToString.Length) * 5) + spaz, 807)

            Dim SUBTOTALE As Double
            ' The three boxes must hold numbers. An empty box counts as 0; other text makes CDbl raise an
            ' error, which goes to n and ends this page.
            SUBTOTALE = (CDbl(IMPONIBILE_TOTALE) - TT) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)

            ' SUBTOTALE is padded like the other amounts and right-aligned on x 700, y 807.
            Dim T12 As String = SUBTOTALE.ToString().Substring(0, SUBTOTALE.ToString().IndexOf(",") + 2)

            If UBound(Split(SUBTOTALE, ",")) = 1 Then
                If T12.LastIndexOf(",") = T12.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf T12.LastIndexOf(",") = T12.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If

            e.Graphics.DrawString(SUBTOTALE & ss, fontstampante2, Brushes.Black, 700 - (Int(SUBTOTALE.ToString.Length) * 5) + spaz, 807)

            ' Total tax is the sum of the four rounded per-rate taxes. It is printed right-aligned
            ' near x 595 on the y 840 line.
            Dim TOTALEI As Double = TAIVA1 + T1 + T3 + T4
            Dim T10 As String = TOTALEI.ToString().Substring(0, TOTALEI.ToString().IndexOf(",") + 2)

            If UBound(Split(TOTALEI, ",")) = 1 Then
                If T10.LastIndexOf(",") = T10.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf T10.LastIndexOf(",") = T10.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If

            e.Graphics.DrawString(TOTALEI & ss, fontstampante2, Brushes.Black, 595 - (Int(T10.ToString.Length) * 5) + spaz, 840)

            Dim TOTALEFATTURA As Object

            TOTALEFATTURA = SUBTOTALE + TOTALEI

            ' The printed invoice total is taken from the cell at column 1, row 0 of
            ' DataGridView3.
            TOTALEFATTURA = DataGridView3(1, 0).Value

            ' Same one-comma test as the grid rows: existing decimals shift 20 right, otherwise
            ' ",00" is appended.
            If UBound(Split(TOTALEFATTURA, ",")) = 1 Then
                spaz = 20
                ss = ""
            Else
                spaz = 0
                ss = ",00"
            End If
            e.Graphics.DrawString(TOTALEFATTURA & ss, fontstampante2, Brushes.Black, 700 - (Int(TOTALEFATTURA.ToString.Length) * 5) + spaz, 840)
            ' The three text box amounts are printed at fixed x 100, 250 and 430 on y 840. They
            ' are padded like the computed amounts, but spaz does not shift them.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & ss, fontstampante2, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & ss, fontstampante2, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    spaz = 10
                    ss = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    spaz = 20
                    ss = "00"
                Else
                    ss = ""
                End If
            Else
                spaz = 0
                ss = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & ss, fontstampante2, Brushes.Black, 430, 840)

            ' Ends the job and leaves the paging fields ready for the next print. NumPagine =
            ' Int(1 + rows/20 - 0.01), so 20 rows give 1 page, 21 give 2 and 45 give 3.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
        Else
            ' Another page follows. Only the page counter advances here; STARTC/ENDC move on at
            ' the start of the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If


        ' Closed here on the normal path; the handler at n also closes it.
        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()
        End If
        ' The fonts are disposed on both exit paths, since each call creates its own set.
        fontstampante.Dispose()
        fontstampante2.Dispose()
        fontstampante3.Dispose()
        fontstampante4.Dispose()
        fontstampante5.Dispose()
        fontstampante6.Dispose()
        Exit Sub

' Reached for errors raised after On Error GoTo n. Each reader is closed only if it was created
' and is still open, and the connection is always closed. HasMorePages keeps its default False
' here, so printing stops.
n:
        If RDS IsNot Nothing AndAlso Not RDS.IsClosed Then RDS.Close()
        If xRd IsNot Nothing AndAlso Not xRd.IsClosed Then xRd.Close()
        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()
        End If
        ' The error is reported in a message box and appended to Error.log in the application's
        ' startup folder, with the date, time, number, Erl and description. The paging counters
        ' are reset so the next print restarts from the first row.
        If Err.Number <> 0 Then
            Call MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
        End If
        fontstampante.Dispose()
        fontstampante2.Dispose()
        fontstampante3.Dispose()
        fontstampante4.Dispose()
        fontstampante5.Dispose()
        fontstampante6.Dispose()

    End Sub

End Class
