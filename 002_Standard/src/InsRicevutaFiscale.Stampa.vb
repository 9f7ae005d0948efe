' Renders one page of a fiscal receipt each time the print document asks for a page. Each call
' draws a background image, an issuer header from the first DatiFatture row (with or without a
' logo), customer and document fields from the form's controls, and up to 20 line items from
' DataGridView1. Paging state (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte)
' is held outside the handler and carries over from one call to the next. Only the last page draws
' the per-rate VAT breakdown and totals, and it then resets that state so a later print starts
' again from page 1.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the page numbered NumPagParziale and sets e.HasMorePages so the framework keeps
    ''' calling it until the last page. Item rows start at y 280 and are spaced 25 units apart.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Up to the next On Error, failures such as opening the connection or drawing the
        ' background image are ignored. After that point any error jumps to L0, skipping the rest
        ' of the drawing and the HasMorePages setting.
        On Error Resume Next
        Dim ObjCmd As New OleDbCommand
        ' The handler opens the connection if it is closed and closes it before returning, so it
        ' does not rely on the state other code left it in.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ObjCmd.Connection = objConnection
        Dim d As Integer = 0
        Dim a As String
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim Font11 As Font = New Drawing.Font("Arial", 8)
        Dim Font1 As Font = New Drawing.Font("Arial", 10)
        Dim Font2 As Font = New Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim Font3 As Font = New Drawing.Font("Arial", 10)
        Dim Font8 As Font = New Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim Font9 As Font = New Drawing.Font("Arial", 7, FontStyle.Bold)
        ' The background is stretched to 800x1200. Errors are still being skipped at this point,
        ' so a missing image leaves the page without a background instead of stopping the print.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        On Error GoTo L0
        'Intestazione

        'stampo il logo se c'è
        Dim sql As String = "Select * FROM DatiFatture"
        cmd = New OleDbCommand(sql, objConnection)
        reader = cmd.ExecuteReader()
        ' Only the first row of DatiFatture is used. If the table is empty, Read returns False and
        ' the Item access below fails, which jumps to L0 after only the background has been drawn.
        reader.Read()

        ' Column 10 holds the logo path, and whether that file exists picks the header layout. A
        ' DBNull here fails the conversion to String and also jumps to L0.
        Dim path As String = reader.Item(10)
        If System.IO.File.Exists(path) Then
            ' Image.FromFile keeps the file locked until the image is disposed, so the logo is
            ' released as soon as it has been drawn in its 200x100 box.
            Dim logo As Image = Image.FromFile(path)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            logo.Dispose()

            ' With a logo, issuer columns 1 to 9 go beneath it in 7-point bold at 10-unit spacing.
            ' Without a logo, they start near the top in 11-point bold at 25-unit spacing.
            a = reader.Item(1).ToString
            e.Graphics.DrawString(a, Font9, Brushes.Black, 40, 111)
            a = reader.Item(2).ToString & "   N° " & reader.Item(3).ToString
            e.Graphics.DrawString(a, Font9, Brushes.Black, 40, 121)
            a = "CAP " & reader.Item(4).ToString & " - " & reader.Item(5).ToString & " - " & reader.Item(6).ToString
            e.Graphics.DrawString(a, Font9, Brushes.Black, 40, 131)
            a = "Piva " & reader.Item(7).ToString & " - CF " & reader.Item(8).ToString
            e.Graphics.DrawString(a, Font9, Brushes.Black, 40, 141)
            a = reader.Item(9).ToString
            e.Graphics.DrawString(a, Font9, Brushes.Black, 40, 151)
        Else
            a = reader.Item(1).ToString
            e.Graphics.DrawString(a, Font2, Brushes.Black, 40, 20)
            a = reader.Item(2).ToString & "   N° " & reader.Item(3).ToString
            e.Graphics.DrawString(a, Font2, Brushes.Black, 40, 45)
            a = "CAP " & reader.Item(4).ToString & " - " & reader.Item(5).ToString & " - " & reader.Item(6).ToString
            e.Graphics.DrawString(a, Font2, Brushes.Black, 40, 70)
            a = "Piva " & reader.Item(7).ToString & " - CF " & reader.Item(8).ToString
            e.Graphics.DrawString(a, Font2, Brushes.Black, 40, 95)
            a = reader.Item(9).ToString
            e.Graphics.DrawString(a, Font2, Brushes.Black, 40, 120)
        End If
        reader.Close()

        ' The customer block is drawn at x 450: name parts, street and number, then town, postcode
        ' and province.
        a = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(a, Font1, Brushes.Black, 450, 40)
        a = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(a, Font1, Brushes.Black, 450, 60)
        a = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(a, Font1, Brushes.Black, 450, 80)
        a = TextBox8.Text
        e.Graphics.DrawString(a, Font1, Brushes.Black, 505, 175)

        a = TextBox9.Text
        e.Graphics.DrawString(a, Font11, Brushes.Black, 640, 175)

        a = "Rivevuta Fiscale"
        e.Graphics.DrawString(a, Font1, Brushes.Black, 40, 175)
        a = TextBox1.Text
        e.Graphics.DrawString(a, Font1, Brushes.Black, 210, 175)
        a = TextBox2.Text
        e.Graphics.DrawString(a, Font1, Brushes.Black, 280, 175)
        'Pagina
        a = NumPagParziale & "/" & NumPagine
        ' The page counter comes from the paging state; this handler does not compute it.
        e.Graphics.DrawString(a, Font1, Brushes.Black, 375, 175)

        a = ComboBox4.Text
        e.Graphics.DrawString(a, Font1, Brushes.Black, 40, 240)

        ' The number line is printed only when TextBox23 has text.
        If TextBox23.Text <> "" Then
            a = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(a, Font1, Brushes.Black, 40, 205)
        End If

        'IVA ESENTE

        If ComboBox6.Visible = True Then
            ' The exemption line depends on whether ComboBox6 is visible, so the form's visibility
            ' of that control decides whether the receipt shows it.
            a = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(a, Font1, Brushes.Black, 40, 963)
        End If

        '######################### PAGINE SUCCESIVE ##################################
        Dim i As Integer
        ' Each earlier page advances ENDC by 20, and the last page ends at NumeroRighe. For
        ' example, 45 rows with ENDC starting at 0 and NumPagine 3 print rows 0–19, then 20–39,
        ' then 40–44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' A row is drawn only while RIGHEfatte is below NumeroRighe, and RIGHEfatte records the
        ' count of rows drawn so far.
        For i = STARTC To ENDC - 1
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y value removes 500 units for each earlier page, so every page starts at
                ' 280. For example, row 20 on page 2 gives 280+500-500 = 280. The x value is a
                ' rough right alignment that moves left 5 units per character of cell 1.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, Font1, System.Drawing.Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, Font1, System.Drawing.Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Descriptions longer than 36 characters switch to the 8-point font so they fit
                ' before the amount columns.
                If DataGridView1.Rows(i).Cells(3).Value.ToString.Length > 36 Then
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, Font11, System.Drawing.Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, Font1, System.Drawing.Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                ' A value with exactly one comma already has decimals, so nothing is appended and
                ' it is shifted 20 right. Any other value gets ",00". For example, "15" prints as
                ' "15,00" and "15,5" prints unchanged.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    d = 20
                    a = ""
                Else
                    d = 0
                    a = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & a, Font1, System.Drawing.Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + d, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    d = 20
                    a = ""
                Else
                    d = 0
                    a = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & a, Font1, System.Drawing.Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + d, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Storing i+1 makes the guard above stop drawing once every row has been printed.
                RIGHEfatte = i + 1
            End If
        Next

        '########################## TOTALE #####################################

        If NumPagParziale >= NumPagine Then

            ' tot, tot10, tot20 and tot22 collect column 5 per rate, and totfiltro1 to totfiltro4
            ' collect the matching column 7. The actual rates are read at run time from
            ' Principale.IVA1 to IVA4, not from these names.
            Dim tot As Double
            Dim tot10 As Double
            Dim tot20 As Double
            Dim tot22 As Double
            Dim totale As Double
            Dim totale1 As Double
            Dim totale2 As Double
            Dim totale3 As Double
            Dim totale4 As Double

            Dim totfiltro1 As Double
            Dim totfiltro2 As Double
            Dim totfiltro3 As Double
            Dim totfiltro4 As Double
            Dim totfiltro As Double

            Dim iiva1 As Double
            Dim iiva2 As Double
            Dim iiva3 As Double
            Dim iiva4 As Double
            Dim iiva As Double
            Dim appoggio As String
            Dim appoggio1 As String
            Dim appoggio2 As String
            ' The totals cover every row in DataGridView1, not just this page's rows. Select Case
            ' takes the first rate text that equals column 6. A row that matches none of the four
            ' is left out of the per-rate sums but is still added to totfiltro here.
            For i = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        tot = tot + DataGridView1.Rows(i).Cells(5).Value
                        totfiltro1 = totfiltro1 + DataGridView1.Rows(i).Cells(7).Value
                    Case Principale.IVA2.Text
                        tot10 = tot10 + DataGridView1.Rows(i).Cells(5).Value
                        totfiltro2 = totfiltro2 + DataGridView1.Rows(i).Cells(7).Value
                    Case Principale.IVA3.Text
                        tot20 = tot20 + DataGridView1.Rows(i).Cells(5).Value
                        totfiltro3 = totfiltro3 + DataGridView1.Rows(i).Cells(7).Value
                    Case Principale.IVA4.Text
                        tot22 = tot22 + DataGridView1.Rows(i).Cells(5).Value
                        totfiltro4 = totfiltro4 + DataGridView1.Rows(i).Cells(7).Value
                End Select
                totfiltro = totfiltro + DataGridView1.Rows(i).Cells(7).Value
                ' The breakdown is drawn once, when the loop reaches index ENDC-1; on this page
                ' ENDC equals NumeroRighe.
                If i = ENDC - 1 Then

                    appoggio = tot.ToString
                    ' appoggio1 keeps the integer part, the comma and one digit, and only its
                    ' length is used to place the value. For example, "1234,56" gives "1234,5"
                    ' (length 6), which puts x at 210-30+d. With no comma, IndexOf returns -1 and
                    ' only the first character is kept.
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    ' This pads the value to two decimals for printing: one digit after the comma
                    ' adds "0" and shifts 10, a trailing comma adds "00", and no comma adds ",00".
                    ' For example, 12,5 prints as 12,50.
                    If UBound(Split(tot, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If

                    ' The first rate's row is labelled with the rate and the ComboBox6 text.
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, Font1, System.Drawing.Brushes.Black, 54, 873)
                    e.Graphics.DrawString(tot & a, Font1, System.Drawing.Brushes.Black, 210 - (Int(appoggio1.ToString.Length) * 5) + d, 873)
                    d = 0
                    ' The first rate's tax is fixed rather than computed. The string converts to a
                    ' zero Double under a comma-decimal culture, and appending ",00" prints it as
                    ' 0,00.
                    iiva1 = "0,00"
                    e.Graphics.DrawString(iiva1 & ",00", Font1, System.Drawing.Brushes.Black, 300 - (Int(iiva1.ToString.Length) * 5) + d, 873)
                    appoggio = tot10.ToString
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    If UBound(Split(tot10, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", Font1, System.Drawing.Brushes.Black, 97, 895)
                    e.Graphics.DrawString(tot10 & a, Font1, System.Drawing.Brushes.Black, 210 - (Int(appoggio1.ToString.Length) * 5) + d, 895)


                    ' The tax is the rate applied to column 5 minus column 7 for that rate,
                    ' rounded half away from zero to 2 places. For example, 110 and 100 at rate 10
                    ' give 10/100*10 = 1.
                    iiva2 = (tot10 - totfiltro2) / 100 * Principale.IVA2.Text
                    iiva2 = Math.Round(iiva2, 2, MidpointRounding.AwayFromZero)
                    appoggio = iiva2.ToString
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    If UBound(Split(iiva2, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(iiva2 & a, Font1, System.Drawing.Brushes.Black, 300 - (Int(appoggio1.ToString.Length) * 5) + d, 895)
                    appoggio = tot20.ToString
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    If UBound(Split(tot20, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If

                    e.Graphics.DrawString(Principale.IVA3.Text & "%", Font1, System.Drawing.Brushes.Black, 90, 917)
                    e.Graphics.DrawString(tot20 & a, Font1, System.Drawing.Brushes.Black, 210 - (Int(appoggio1.ToString.Length) * 5) + d, 917)
                    iiva3 = (tot20 - totfiltro3) / 100 * Principale.IVA3.Text
                    iiva3 = Math.Round(iiva3, 2, MidpointRounding.AwayFromZero)
                    appoggio = iiva3.ToString
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    If UBound(Split(iiva3, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(iiva3 & a, Font1, System.Drawing.Brushes.Black, 300 - (Int(appoggio1.ToString.Length) * 5) + d, 917)
                    appoggio = tot22.ToString
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    ' Splitting appoggio gives the same result as splitting tot22, because Split
                    ' converts the Double to the same text.
                    If UBound(Split(appoggio, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", Font1, System.Drawing.Brushes.Black, 90, 939)
                    e.Graphics.DrawString(tot22 & a, Font1, System.Drawing.Brushes.Black, 210 - (Int(appoggio1.ToString.Length) * 5) + d, 939)
                    iiva4 = (tot22 - totfiltro4) / 100 * Principale.IVA4.Text
                    iiva4 = Math.Round(iiva4, 2, MidpointRounding.AwayFromZero)
                    appoggio = iiva4.ToString
                    appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
                    If UBound(Split(iiva4, ",")) = 1 Then
                        If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                            d = 10
                            a = "0"
                        ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                            d = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        d = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(iiva4 & a, Font1, System.Drawing.Brushes.Black, 300 - (Int(appoggio1.ToString.Length) * 5) + d, 939)
                End If
            Next
            '##################tot
            totale = tot + tot10 + tot20 + tot22
            ' totfiltro is rebuilt from the four rate buckets, so rows whose rate matched none of
            ' them drop out of it.
            totfiltro = totfiltro1 + totfiltro2 + totfiltro3 + totfiltro4
            appoggio = totfiltro.ToString
            appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
            If UBound(Split(totfiltro, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If
            ' Column 7 and column 5 totals share the 807 baseline, at x 250 and x 90 respectively.
            e.Graphics.DrawString(totfiltro & a, Font1, System.Drawing.Brushes.Black, 250 - (Int(appoggio1.ToString.Length) * 5) + d, 807)

            Dim ImponibileTotale As Object = totale
            appoggio = ImponibileTotale.ToString


            appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
            If UBound(Split(ImponibileTotale, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If

            e.Graphics.DrawString(ImponibileTotale & a, Font1, System.Drawing.Brushes.Black, 90 - (Int(appoggio1.ToString.Length) * 5) + d, 807)


            'totale iva
            Dim IVA As Double = ImponibileTotale - totfiltro + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' IVA is the column 5 total minus the column 7 total plus TextBox15, 16 and 17. An
            ' empty box counts as 0, other text is coerced to a number by *1, and non-numeric text
            ' jumps to L0.
            appoggio = IVA.ToString
            appoggio1 = appoggio.Substring(0, IVA.ToString.IndexOf(",") + 2)
            If UBound(Split(IVA, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If
            ' This value is placed using the length of its full text, not the shortened appoggio1.
            e.Graphics.DrawString(IVA & a, Font1, System.Drawing.Brushes.Black, 700 - (Int(IVA.ToString.Length) * 5) + d, 807)

            'iva totale
            Dim IMPONIBILE As Double = iiva1 + iiva2 + iiva3 + iiva4
            ' IMPONIBILE is the sum of the four per-rate taxes, and it prints on the 840 baseline
            ' at x 595.
            appoggio = IMPONIBILE.ToString
            appoggio1 = appoggio.Substring(0, appoggio.ToString.IndexOf(",") + 2)
            If UBound(Split(IMPONIBILE, ",")) = 1 Then
                If appoggio.LastIndexOf(",") = appoggio.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf appoggio.LastIndexOf(",") = appoggio.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If

            e.Graphics.DrawString(IMPONIBILE & a, Font1, System.Drawing.Brushes.Black, 595 - (Int(appoggio1.ToString.Length) * 5) + d, 840)
            'totale doc
            Dim TOTALEDOC As Object = IVA + IMPONIBILE
            ' The printed document total is taken from column 1, row 0 of DataGridView3, and it
            ' replaces the sum computed just above.
            TOTALEDOC = DataGridView3.Item(1, 0).Value

            ' The document total gets the same comma check as the item amounts: one comma adds
            ' nothing and shifts it 20 right, otherwise ",00" is appended.
            If UBound(Split(TOTALEDOC, ",")) = 1 Then
                d = 20
                a = ""
            Else
                d = 0
                a = ",00"
            End If

            e.Graphics.DrawString(TOTALEDOC & a, Font1, System.Drawing.Brushes.Black, 700 - (Int(TOTALEDOC.ToString.Length) * 5) + d, 840)


            'rita acc
            'rite acc
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If
            ' These three boxes print at fixed x positions, so only the padding suffix applies and
            ' the computed shift d has no effect.
            e.Graphics.DrawString(TextBox15.Text & a, Font1, System.Drawing.Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & a, Font1, System.Drawing.Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    d = 10
                    a = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    d = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                d = 0
                a = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & a, Font1, System.Drawing.Brushes.Black, 430, 840)
            ' The last page ends the job and restores the starting state. NumPagine is recomputed
            ' as Int(1 + rows/20 - 0.01): 20 rows give 1, 21 give 2, 0 give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = CInt(Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0

        Else
            ' Requesting another page makes the framework call this handler again with the next
            ' page number.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' The connection is closed here on the normal path, and again after L0 on any path.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        ' L0 is also reached on the normal path. Err.Number is then 0, and only the cleanup below
        ' runs.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + _
            vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The error is shown to the user and appended to Error.log in the startup folder, with
            ' the day, month, year, hour and minute, the number, Erl and the description.
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
        End If
        ' This cleanup runs on both the normal and the error path, so the reader, the connection
        ' and every font are released whichever way the page ends.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Font11.Dispose()
        Font1.Dispose()
        Font2.Dispose()
        Font3.Dispose()
        Font8.Dispose()
        Font9.Dispose()

    End Sub


End Class
