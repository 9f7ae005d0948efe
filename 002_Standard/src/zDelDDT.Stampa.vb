' Prints one page of a transport document (DDT) each time PrintDocument1 raises PrintPage. It
' draws a background image, a company header from the first row of the DatiDDT table, recipient
' and document fields from the form's controls, and up to 20 item rows from DataGridView1. Paging
' state is kept in the shared fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and
' RIGHEfatte, which must hold start values before the first page; the handler resets them itself
' after the last page or after an error. On the last page it totals the whole grid by VAT rate and
' draws the summary footer. Errors jump to a handler that closes the reader and connection, resets
' the paging state, shows a message and appends a line to Error.log.
Partial Public Class zDelDDT
    Inherits Form

    ''' <summary>
    ''' Runs once per printed page. Setting e.HasMorePages to True makes the framework call it
    ''' again, so anything that must survive between pages lives in class fields, not in locals.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Up to the On Error GoTo below, errors are skipped silently. A failed Open or a missing
        ' background image therefore does not stop the page.
        On Error Resume Next
        Dim data1 As Date
        Dim tot As Integer

        Dim stringatelefonofax As String
        Dim conta As New MySql.Data.MySqlClient.MySqlCommand

        ' The connection is closed at the end of every page, so each page reopens it here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        conta.Connection = objConnection

        tot = 0
        Dim fontstandard As New Font("Arial", 8)
        Dim fontconsumabili As New Font("Arial", 10)

        Dim fontarticoli As New Font("Arial", 11, FontStyle.Bold)
        Dim fontfooter As New Font("Arial", 10)
        Dim fontbarcode As New Font("Arial", 16, FontStyle.Bold)

        Dim fontcodiceasl As New Font("Arial", 7, FontStyle.Bold)
        ' The background is drawn first at 800x1200, so all later text is painted over it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any error jumps to ErronedatiDDT, which ends the print job and resets the
        ' paging fields.
        On Error GoTo ErronedatiDDT
        Dim sql As String
        sql = "Select * FROM DatiDDT"
        Dim command As MySql.Data.MySqlClient.MySqlCommand
        command = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        Dim reader As MySql.Data.MySqlClient.MySqlDataReader
        reader = command.ExecuteReader()
        ' Only the first row of DatiDDT is used. If the table is empty, reading reader(10) raises
        ' an error and the error handler takes over.
        reader.Read()


        Dim path As String
        ' Column 10 is used as a file path for a logo. Columns 1 to 9 feed the header lines in
        ' both branches below.
        path = CStr(reader(10))
        ' With a logo, the header goes below it in small bold type at 10-unit line spacing.
        ' Without one, larger bold type at 25-unit spacing starts near the top of the page.
        If (System.IO.File.Exists(path)) Then
            Dim logo As Image = Image.FromFile(path)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the image file, which Image.FromFile keeps
            ' open while the image lives.
            logo.Dispose()
            stringatelefonofax = reader(1).ToString
            e.Graphics.DrawString(stringatelefonofax, fontcodiceasl, Brushes.Black, 40, 111)

            stringatelefonofax = reader(2).ToString + "   N° " + reader(3).ToString
            e.Graphics.DrawString(stringatelefonofax, fontcodiceasl, Brushes.Black, 40, 121)

            stringatelefonofax = "CAP " + reader(4).ToString + " - " + reader(5).ToString + " - " + reader(6).ToString
            e.Graphics.DrawString(stringatelefonofax, fontcodiceasl, Brushes.Black, 40, 131)

            stringatelefonofax = "Piva " + reader(7).ToString + " - CF " + reader(8).ToString
            e.Graphics.DrawString(stringatelefonofax, fontcodiceasl, Brushes.Black, 40, 141)

            stringatelefonofax = "Reg. Sanità N° " + reader(9).ToString
            e.Graphics.DrawString(stringatelefonofax, fontcodiceasl, Brushes.Black, 40, 151)
        Else
            stringatelefonofax = reader(1).ToString
            e.Graphics.DrawString(stringatelefonofax, fontarticoli, Brushes.Black, 40, 20)

            stringatelefonofax = reader(2).ToString + "   N° " + reader(3).ToString
            e.Graphics.DrawString(stringatelefonofax, fontarticoli, Brushes.Black, 40, 45)

            stringatelefonofax = "CAP " + reader(4).ToString + " - " + reader(5).ToString + " - " + reader(6).ToString
            e.Graphics.DrawString(stringatelefonofax, fontarticoli, Brushes.Black, 40, 70)

            stringatelefonofax = "Piva " + reader(7).ToString + " - CF " + reader(8).ToString
            e.Graphics.DrawString(stringatelefonofax, fontarticoli, Brushes.Black, 40, 95)

            stringatelefonofax = "Reg. Sanità N° " + reader(9).ToString
            e.Graphics.DrawString(stringatelefonofax, fontarticoli, Brushes.Black, 40, 120)
        End If
        ' The reader is closed here once the header is drawn. The connection itself stays open
        ' until the end of the page.
        reader.Close()

        'DESTINATARIO
        stringatelefonofax = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 450, 40)

        stringatelefonofax = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 450, 60)

        stringatelefonofax = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 450, 80)

        stringatelefonofax = TextBox8.Text
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 505, 175)

        stringatelefonofax = TextBox9.Text
        e.Graphics.DrawString(stringatelefonofax, fontstandard, Brushes.Black, 640, 175)

        'CAMPI DDT
        data1 = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        stringatelefonofax = "DDT"
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 40, 175)

        stringatelefonofax = ComboBox7.Text
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 210, 175)

        ' data1 is built from GIORNO and the month and year combo boxes, then turned back into
        ' text here in the current culture's date format. An impossible date raises an error
        ' before this point and goes to the error handler.
        stringatelefonofax = data1
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 280, 175)

        ' Page counter such as "2/3", taken from the shared paging fields.
        stringatelefonofax = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 375, 175)

        stringatelefonofax = "Motivo del DDT : " & TextBox23.Text
        e.Graphics.DrawString(stringatelefonofax, fontconsumabili, Brushes.Black, 280, 235)

        stringatelefonofax = "Vettore : " & TextBox26.Text
        e.Graphics.DrawString(stringatelefonofax, fontstandard, Brushes.Black, 40, 205)

        stringatelefonofax = "Porto : " & TextBox25.Text
        e.Graphics.DrawString(stringatelefonofax, fontstandard, Brushes.Black, 280, 205)

        stringatelefonofax = "Destinazione : " & TextBox24.Text
        e.Graphics.DrawString(stringatelefonofax, fontstandard, Brushes.Black, 505, 205)


        ' The day, month and year are joined without zero padding, so single-digit days and months
        ' print as one digit.
        stringatelefonofax = "Inizio Trasporto : " & _
DateTimePicker1.Value.Date.Day.ToString() + "/" + _
DateTimePicker1.Value.Date.Month.ToString() + "/" + _
DateTimePicker1.Value.Date.Year.ToString()
        e.Graphics.DrawString(stringatelefonofax, fontstandard, Brushes.Black, 40, 240)


        stringatelefonofax = "Timbro e Firma"
        e.Graphics.DrawString(stringatelefonofax, fontstandard, Brushes.Black, 390, 860)


        ' Chooses this page's row window. On the last page it runs from the previous end up to
        ' NumeroRighe; otherwise it moves forward by 20. For example, with 45 rows and NumPagine
        ' 3, the pages print rows 0–19, 20–39 and 40–44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        Dim aa As Integer

        Dim testo As String
        ' riga is the absolute grid index, not the position on the page. The Y formula below
        ' converts it.
        For riga As Integer = STARTC To ENDC - 1
            ' Equivalent to RIGHEfatte < NumeroRighe. It stops drawing once every grid row has
            ' been printed, even if ENDC points past the last row.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Y = 280 + riga*25 - (page-1)*500 restarts each page at 280; for example, row 20
                ' on page 2 gives 280 + 500 - 500 = 280. X shifts left 5 units per character of
                ' column 1 to roughly right-align it, so a 4-character value starts at 440.
                e.Graphics.DrawString(DataGridView1.Rows(riga).Cells(0).Value & " " & DataGridView1.Rows(riga).Cells(1).Value, _
                fontconsumabili, Brushes.Black, 460 - Int(DataGridView1.Rows(riga).Cells(1).Value.ToString.Length) * 5, 280 + riga * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(riga).Cells(2).Value, fontconsumabili, Brushes.Black, 40, 280 + riga * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(riga).Cells(3).Value, fontconsumabili, Brushes.Black, 148, 280 + riga * 25 - (NumPagParziale - 1) * 20 * 25)

                ' Same pattern for every amount: a value with exactly one comma is drawn as it is
                ' and moved 20 units right. Any other value gets ",00" appended. So "12" prints as
                ' "12,00", while "12,5" stays "12,5".
                If UBound(Split(DataGridView1.Rows(riga).Cells(4).Value.ToString, ",")) = 1 Then
                    aa = 20
                    testo = ""
                Else
                    aa = 0
                    testo = ",00"
                End If
                ' X = 580 - 5*length + aa. "12,5" (length 4) lands at 580, and "12" lands at 570
                ' followed by ",00".
                e.Graphics.DrawString(DataGridView1.Rows(riga).Cells(4).Value & testo, fontconsumabili, Brushes.Black, 580 - Int(DataGridView1.Rows(riga).Cells(4).Value.ToString.Length) * 5 + aa, 280 + riga * 25 - (NumPagParziale - 1) * 20 * 25)

                If UBound(Split(DataGridView1.Rows(riga).Cells(5).Value.ToString, ",")) = 1 Then
                    aa = 20
                    testo = ""
                Else
                    aa = 0
                    testo = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(riga).Cells(5).Value & testo, fontconsumabili, Brushes.Black, 700 - Int(DataGridView1.Rows(riga).Cells(5).Value.ToString.Length) * 5 + aa, 280 + riga * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Records how many rows have been printed so far. The guard above and the next
                ' page both depend on it.
                RIGHEfatte = riga + 1
            End If
        Next


        ' The footer and totals are drawn only on the last page; earlier pages just ask for
        ' another page.
        If NumPagParziale >= NumPagine Then 'footer

            ' Per-rate accumulators. totaliva* sum column 5 and totaleivas* sum column 7, grouped
            ' by the rate text in column 6. Both "0" and "Esente" go into the 0 bucket, and any
            ' other text matches no case.
            Dim totaliva0 As Double = 0
            Dim totaliva4 As Double = 0
            Dim totaliva10 As Double = 0
            Dim totaliva20 As Double = 0

            Dim ast0 As Double = 0
            Dim ast4 As Double = 0
            Dim ast10 As Double = 0
            Dim ast20 As Double = 0

            Dim totaleiva As Double = 0
            Dim totalefattura As Object
            Dim totaleivas0 As Double = 0
            Dim totaleivas4 As Double = 0
            Dim totaleivas10 As Double = 0
            Dim totaleivas20 As Double = 0

            Dim totalefatturaSTRINGA As String = ""
            Dim puntoquattroSTRINGA As String = ""
            ' Loops over every grid row, not only this page's window, so the totals cover the
            ' whole document.
            For indice As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(indice).Cells(6).Value.ToString
                    Case "0"
                        totaliva0 = totaliva0 + DataGridView1.Rows(indice).Cells(5).Value
                        totaleivas0 = totaleivas0 + DataGridView1.Rows(indice).Cells(7).Value
                    Case "Esente"
                        totaliva0 = totaliva0 + DataGridView1.Rows(indice).Cells(5).Value
                        totaleivas0 = totaleivas0 + DataGridView1.Rows(indice).Cells(7).Value
                    Case "4"
                        totaliva4 = totaliva4 + DataGridView1.Rows(indice).Cells(5).Value
                        totaleivas4 = totaleivas4 + DataGridView1.Rows(indice).Cells(7).Value
                    Case "10"
                        totaliva10 = totaliva10 + DataGridView1.Rows(indice).Cells(5).Value
                        totaleivas10 = totaleivas10 + DataGridView1.Rows(indice).Cells(7).Value
                    Case "20"
                        totaliva20 = totaliva20 + DataGridView1.Rows(indice).Cells(5).Value
                        totaleivas20 = totaleivas20 + DataGridView1.Rows(indice).Cells(7).Value
                End Select
                'punto 1
                totaleiva = totaleiva + DataGridView1.Rows(indice).Cells(7).Value

                ' The rate table is drawn when the loop reaches index ENDC-1. The sums are
                ' complete at that point only if ENDC equals the grid's row count, which holds on
                ' the last page when NumeroRighe matches it.
                If indice = ENDC - 1 Then
                    Dim strIva0 As String
                    ' The text up to one digit after the comma is used only to measure width for
                    ' positioning. With no comma, IndexOf gives -1, so Substring(0, 1) keeps just
                    ' the first character; "12,50" gives "12,5".
                    strIva0 = totaliva0.ToString.Substring(0, totaliva0.ToString.IndexOf(",") + 2)
                    'Totale IVA
                    If UBound(Split(totaliva0, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If

                    e.Graphics.DrawString("Esente " + ComboBox6.Text, fontconsumabili, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(totaliva0 & testo, fontconsumabili, Brushes.Black, 210 - (Int(strIva0.ToString.Length) * 5) + aa, 873)
                    aa = 0
                    ' The exempt line carries no tax. ast0 becomes zero, parsed from the text
                    ' "0,00", and prints as "0" plus ",00".
                    ast0 = "0,00"
                    e.Graphics.DrawString(ast0 & ",00", fontconsumabili, Brushes.Black, 300 - (Int(ast0.ToString.Length) * 5) + aa, 873)

                    Dim strIva4 As String
                    strIva4 = totaliva4.ToString.Substring(0, totaliva4.ToString.IndexOf(",") + 2)
                    'Totale IVA
                    If UBound(Split(totaliva4, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString("4%", fontconsumabili, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(totaliva4 & testo, fontconsumabili, Brushes.Black, 210 - (Int(strIva4.ToString.Length) * 5) + aa, 895)

                    'IVA %
                    ast4 = (totaliva4 - totaleivas4) / 100 * 4
                    ' ast4 was computed above as 4% of (column-5 total minus column-7 total). It
                    ' is rounded to cents with halves rounded away from zero; for example, 150 and
                    ' 25 give 125 × 4 / 100 = 5, printed as 5,00.
                    ast4 = Math.Round(ast4, 2, MidpointRounding.AwayFromZero)
                    Dim y4 As String
                    ' Width text for the tax amount, cut to one decimal digit in the same way as
                    ' strIva0, used only to place it left of X 300.
                    y4 = ast4.ToString.Substring(0, ast4.ToString.IndexOf(",") + 2)
                    If UBound(Split(ast4, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString(ast4 & testo, fontconsumabili, Brushes.Black, 300 - (Int(y4.ToString.Length) * 5) + aa, 895)

                    Dim strIva10 As String
                    strIva10 = totaliva10.ToString.Substring(0, totaliva10.ToString.IndexOf(",") + 2)
                    'Totale IVA
                    If UBound(Split(totaliva10, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString("10%", fontconsumabili, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(totaliva10 & testo, fontconsumabili, Brushes.Black, 210 - (Int(strIva10.ToString.Length) * 5) + aa, 917)

                    'IVA %
                    ast10 = (totaliva10 - totaleivas10) / 100 * 10
                    ' Same calculation as the 4% line, at 10%. For example, 200 minus 0 gives 20,
                    ' printed as 20,00.
                    ast10 = Math.Round(ast10, 2, MidpointRounding.AwayFromZero)
                    Dim y10 As String
                    y10 = ast10.ToString.Substring(0, ast10.ToString.IndexOf(",") + 2)
                    If UBound(Split(ast10, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString(ast10 & testo, fontconsumabili, Brushes.Black, 300 - (Int(y10.ToString.Length) * 5) + aa, 917)

                    Dim strIva20 As String
                    strIva20 = totaliva20.ToString.Substring(0, totaliva20.ToString.IndexOf(",") + 2)
                    'Totale IVA
                    If UBound(Split(strIva20, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString("20%", fontconsumabili, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(totaliva20 & testo, fontconsumabili, Brushes.Black, 210 - (Int(strIva20.ToString.Length) * 5) + aa, 939)

                    'IVA %
                    ast20 = (totaliva20 - totaleivas20) / 100 * 20
                    ' Same calculation at 20%, rounded to cents with halves rounded away from
                    ' zero.
                    ast20 = Math.Round(ast20, 2, MidpointRounding.AwayFromZero)
                    Dim y20 As String
                    y20 = ast20.ToString.Substring(0, ast20.ToString.IndexOf(",") + 2)
                    If UBound(Split(ast20, ",")) = 1 Then
                        aa = 20
                        testo = ""
                    Else
                        aa = 0
                        testo = ",00"
                    End If
                    e.Graphics.DrawString(ast20 & testo, fontconsumabili, Brushes.Black, 300 - (Int(y20.ToString.Length) * 5) + aa, 939)

                End If
            Next

            'punto1
            totaleiva = totaleivas0 + totaleivas4 + totaleivas10 + totaleivas20
            Dim totaleivaSTRINGA As String
            ' totaleiva, rebuilt just above from the four rate buckets, replaces the running sum
            ' from the loop. Column-7 values on rows whose rate matched no case are therefore left
            ' out of the printed figure.
            totaleivaSTRINGA = totaleiva.ToString.Substring(0, totaleiva.ToString.IndexOf(",") + 2)
            If UBound(Split(totaleiva, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            e.Graphics.DrawString(totaleiva & testo, fontconsumabili, Brushes.Black, 250 - (Int(totaleivaSTRINGA.ToString.Length) * 5) + aa, 807)

            ' Declared as Object but holds the Double sum of the four column-5 rate totals. The
            ' next lines convert it to text to measure it and to test for a comma.
            totalefattura = totaliva0 + totaliva4 + totaliva10 + totaliva20
            totalefatturaSTRINGA = totalefattura.ToString.Substring(0, totalefattura.ToString.IndexOf(",") + 2)
            If UBound(Split(totalefattura, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If


            e.Graphics.DrawString(totalefattura & testo, fontconsumabili, Brushes.Black, 90 - (Int(totalefatturaSTRINGA.ToString.Length) * 5) + aa, 807)

            'punto 4
            'Qui c'è la differenza tra totalefattura e totaleiva
            Dim puntoquattro As Double
            ' Total minus the column-7 total plus TextBox15–17. Multiplying by 1 forces each text
            ' to a number, and a non-numeric box raises an error and goes to the handler. For
            ' example, 200 - 30 + 1,5 + 0 + 0 = 171,5.
            puntoquattro = totalefattura - totaleiva + TextBox15.Text * 1 + TextBox16.Text * 1 + TextBox17.Text * 1
            puntoquattroSTRINGA = puntoquattro.ToString.Substring(0, puntoquattro.ToString.IndexOf(",") + 2)

            If UBound(Split(puntoquattro, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            ' Unlike the other footer amounts, the offset here uses the full length of
            ' puntoquattro, not the cut-down width text.
            e.Graphics.DrawString(puntoquattro & testo, fontconsumabili, Brushes.Black, 700 - (Int(puntoquattro.ToString.Length) * 5) + aa, 807)

            'punto5
            Dim puntocinque As Double
            ' Sum of the four per-rate tax amounts computed in the rate table above.
            puntocinque = (ast0 + ast4 + ast10 + ast20)
            Dim puntocinqueSTRINGA As String
            puntocinqueSTRINGA = puntocinque.ToString.Substring(0, puntocinque.ToString.IndexOf(",") + 2)
            If UBound(Split(puntocinque, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            e.Graphics.DrawString(puntocinque & testo, fontconsumabili, Brushes.Black, 595 - (Int(puntocinqueSTRINGA.ToString.Length) * 5) + aa, 840)

            Dim punto6 As Object
            punto6 = puntoquattro + puntocinque
            ' The value printed in this slot comes from the first row, second column of
            ' DataGridView3; the sum on the line above is replaced.
            punto6 = DataGridView3.Item(1, 0).Value
            If UBound(Split(punto6, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            e.Graphics.DrawString(punto6 & testo, fontconsumabili, Brushes.Black, 700 - (Int(punto6.ToString.Length) * 5) + aa, 840)

            'ARROTONDAMENTO
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            ' The three text-box amounts print at fixed X positions. Only the ",00" suffix depends
            ' on the comma test.
            e.Graphics.DrawString(TextBox15.Text & testo, fontconsumabili, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & testo, fontconsumabili, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                aa = 20
                testo = ""
            Else
                aa = 0
                testo = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & testo, fontconsumabili, Brushes.Black, 430, 840)

            ' After the last page, the paging fields are reset so the next print starts at row 0,
            ' page 1. NumPagine = Int(1 + rows/20 - 0.01): 40 rows give Int(2.99) = 2, 41 give
            ' Int(3.04) = 3, and 0 rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' ENDC is left as it is so that the next call starts its row window at STARTC = ENDC.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' Closed after every page; the next page reopens it at the top.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal completion also falls through to this label, so the Err.Number test is what separates the
' error path.
ErronedatiDDT:
        ' Resets the same paging fields as a finished last page and stops the job, so the next
        ' print starts cleanly.
        If Err.Number <> 0 Then
            If reader IsNot Nothing Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line to Error.log in the application's startup folder with
            ' day/month/year, hour:minute, the error number, Erl, the form name and the error
            ' description.
            Dim LogPathName As String = Application.StartupPath & "\Error.log"
            Dim stringa As String = Date.Now.Day.ToString() + "/" + _
                Date.Now.Month.ToString() + "/" + _
                Date.Now.Year.ToString() + " Ora:" & _
                Date.Now.Hour & ":" & _
                Date.Now.Minute & _
                " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf
            System.IO.File.AppendAllText(LogPathName, stringa)

        End If
        ' Both the normal and the error path reach this line, so the fonts are disposed on every
        ' page either way.
        fontstandard.Dispose() : fontconsumabili.Dispose() : fontarticoli.Dispose() : fontfooter.Dispose() : fontbarcode.Dispose() : fontcodiceasl.Dispose()

    End Sub
End Class
