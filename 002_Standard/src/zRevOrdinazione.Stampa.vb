' Draws one page of an order form each time the print engine raises PrintPage, and keeps its
' paging state in form-level fields (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe,
' RIGHEfatte) from one call to the next. Each page gets the background image, a company header
' from the first DatiOrdinazione row, recipient and order fields from the form's controls, and up
' to 20 rows of DataGridView1. Only the last page adds the VAT breakdown, the totals and the
' surcharge boxes. It then resets the paging fields so the next print run starts at row 0. Errors
' jump to a shared label that shows a message, appends to Error.log and resets the same fields.
Imports System.Data.SqlClient
Imports System.IO
Imports MySql.Data.MySqlClient
Imports MySql.Data

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. Setting e.HasMorePages to True near the end makes the print
    ''' engine call it again for the next page, with STARTC and ENDC carrying the row position.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Errors in these opening steps, such as opening the shared connection or drawing the
        ' background, are ignored so the page can still print.
        On Error Resume Next
        Dim cmdLoc As New MySqlCommand
        ' The shared connection is opened only when closed. It is closed again after the page is
        ' drawn, so each page opens and closes it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmdLoc.Connection = objConnection

        Dim NumCaratteriTH As Integer

        NumCaratteriTH = 0

        Dim DataOrdinazione As Date

        ' These fonts are created on every page and disposed at the end of the method, on both the
        ' normal and the error path.
        Dim FontParagrafo As New Font("Arial", 8)

        Dim Fonttesto As New Font("Arial", 10)
        Dim FontNomeDitta As New Font("Arial", 11, FontStyle.Bold)
        Dim FontIntestazione As New Font("Arial", 10)
        Dim FontDestinatario As New Font("Arial", 16, FontStyle.Bold)
        Dim FontTitolo As New Font("Arial", 7, FontStyle.Bold)


        ' The background form image is stretched over an 800 by 1200 area from the top-left
        ' corner, and every later coordinate draws on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        ' From here on, any error leaves the drawing code and runs the logging block at L0.
        On Error GoTo L0

        Dim cmd As MySqlCommand
        Dim Qrg As String
        Dim rQ1 As MySqlDataReader

        Qrg = "Select * FROM DatiOrdinazione"
        cmd = New MySqlCommand(Qrg, objConnection)
        rQ1 = cmd.ExecuteReader

        Dim index As String

        ' Only the first row of DatiOrdinazione is used. If the table has no rows, the column
        ' access below raises an error and the page goes to L0.
        rQ1.Read()
        ' Column 10 holds a file path, and whether that file exists decides the header layout.
        Dim NomeFileLogoDitta As String = rQ1(10)
        ' With a logo, the logo fills 200 by 100 at the top-left and columns 1 to 9 are stacked
        ' below it in the small bold font, 10 points apart from y 111. Without one, the same
        ' columns print from y 20 in 25-point steps in the larger bold font.
        If File.Exists(NomeFileLogoDitta) Then
            Dim ImgLogo As Image = Image.FromFile(NomeFileLogoDitta)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' Disposing the image releases the file that Image.FromFile keeps open.
            ImgLogo.Dispose()

            index = rQ1(1).ToString
            e.Graphics.DrawString(index, FontTitolo, Brushes.Black, 40, 111) ' Nome Ditta

            index = rQ1(2).ToString & "   N° " & rQ1(3).ToString
            e.Graphics.DrawString(index, FontTitolo, Brushes.Black, 40, 121)

            index = "CAP " & rQ1(4).ToString & " - " & rQ1(5).ToString & " - " & rQ1(6).ToString
            e.Graphics.DrawString(index, FontTitolo, Brushes.Black, 40, 131)

            index = "Piva " & rQ1(7).ToString & " - CF " & rQ1(8).ToString
            e.Graphics.DrawString(index, FontTitolo, Brushes.Black, 40, 141)

            index = rQ1(9).ToString  ' Nazione
            e.Graphics.DrawString(index, FontTitolo, Brushes.Black, 40, 151)
        Else
            index = rQ1(1).ToString
            e.Graphics.DrawString(index, FontNomeDitta, Brushes.Black, 40, 20) ' Nome Ditta

            index = rQ1(2).ToString & "   N° " & rQ1(3).ToString
            e.Graphics.DrawString(index, FontNomeDitta, Brushes.Black, 40, 45)

            index = "CAP " & rQ1(4).ToString & " - " & rQ1(5).ToString & " - " & rQ1(6).ToString
            e.Graphics.DrawString(index, FontNomeDitta, Brushes.Black, 40, 70)

            index = "Piva " & rQ1(7).ToString & " - CF " & rQ1(8).ToString
            e.Graphics.DrawString(index, FontNomeDitta, Brushes.Black, 40, 95)

            index = rQ1(9).ToString  ' Nazione
            e.Graphics.DrawString(index, FontNomeDitta, Brushes.Black, 40, 120)
        End If
        ' Closed here so the connection is free again; the error block also closes the reader if
        ' an error struck while it was open.
        rQ1.Close()

        ' The recipient block sits at x 450 and is built from the form's text boxes on three
        ' lines, 20 points apart.
        index = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 450, 40)

        index = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 450, 60)

        index = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 450, 80)

        'Codice Cliente
        index = TextBox8.Text
        ' The customer and warehouse codes share the y 175 line with the order label, order type,
        ' date and page counter.
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 505, 175)

        'Codice Magazzino
        index = TextBox9.Text
        e.Graphics.DrawString(index, FontParagrafo, Brushes.Black, 640, 175)


        ' The date is built as day/month/year text from GIORNO and two combo boxes and converted
        ' to Date. Text that is not a valid date for the current culture raises an error and goes
        ' to L0.
        DataOrdinazione = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        index = "Ordinazione"
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 40, 175)
        index = ComboBox7.Text
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 210, 175)

        ' Assigning the Date to a String formats it with the current culture's short date pattern.
        index = DataOrdinazione
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 280, 175)
        'numerazione pagine
        index = NumPagParziale & "/" & NumPagine
        ' Page counter printed as current/total, for example 2/3.
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 375, 175)

        'Tipologia Lenti
        index = ComboBox4.Text

        ' The lens type prints at y 240, below the validity line at y 205, which is drawn only
        ' when its box is not empty.
        e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            index = "Validità " & TextBox23.Text
            e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 40, 205)
        End If

        ' The exemption line appears near the bottom, at y 963, only while ComboBox6 is visible.
        If ComboBox6.Visible = True Then
            index = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text

            e.Graphics.DrawString(index, Fonttesto, Brushes.Black, 40, 963)
        End If


        Dim Qa As Integer
        Dim stringaSuDueDecimale As String
        Dim StringaSuTreDecimali As String
        Dim myprezzo As String
        Dim StampaImponibile As Double
        'RIPETIZIONE DATAGRID()
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For v = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already drawn, and this test draws a row only while
            ' RIGHEfatte is below NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then


                ' Each page's rows start again at y 280: 280 + v * 25, minus 500 for every earlier
                ' page. So row 20 on page 2 lands at 280 + 500 - 500 = 280. The description moves
                ' 5 points left per character of cell 1 to approximate right alignment near x 460.
                e.Graphics.DrawString(DataGridView1.Rows(v).Cells(0).Value & " " & DataGridView1.Rows(v).Cells(1).Value, Fonttesto, Brushes.Black, 460 - Int(DataGridView1.Rows(v).Cells(1).Value.ToString.Length * 5), 280 + v * 25 - (NumPagParziale - 1) * 20 * 25) ' descrizione

                e.Graphics.DrawString(DataGridView1.Rows(v).Cells(2).Value, Fonttesto, Brushes.Black, 40, 280 + v * 25 - (NumPagParziale - 1) * 20 * 25) '- codice


                e.Graphics.DrawString(DataGridView1.Rows(v).Cells(3).Value, Fonttesto, Brushes.Black, 148, 280 + v * 25 - (NumPagParziale - 1) * 20 * 25) '- sigla


                'determinare se ci sono 2 decimali
                If UBound(Split(DataGridView1.Rows(v).Cells(4).Value.ToString, ",")) = 1 Then
                    Qa = 20
                    myprezzo = ""
                Else
                    Qa = 0
                    myprezzo = ",00"
                End If

                ' Right alignment near x 580: each character moves the start 5 points left. "12,5"
                ' (4 characters) starts at 580 - 20 + 20 = 580, and "12" starts at 580 - 10 + 0 =
                ' 570.
                e.Graphics.DrawString(DataGridView1.Rows(v).Cells(4).Value & myprezzo, Fonttesto, Brushes.Black, 580 - Int(DataGridView1.Rows(v).Cells(4).Value.ToString.Length * 5) + Qa, 280 + v * 25 - (NumPagParziale - 1) * 20 * 25) '- prezzo1

                If UBound(Split(DataGridView1.Rows(v).Cells(5).Value.ToString, ",")) = 1 Then
                    Qa = 20
                    myprezzo = ""
                Else
                    Qa = 0
                    myprezzo = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(v).Cells(5).Value & myprezzo, Fonttesto, Brushes.Black, 700 - Int(DataGridView1.Rows(v).Cells(5).Value.ToString.Length * 5) + Qa, 280 + v * 25 - (NumPagParziale - 1) * 20 * 25) '- prezzo2

                ' Records the index just past the row drawn, which the test above compares with
                ' NumeroRighe.
                RIGHEfatte = v + 1
            End If

        Next


        'TOTALI
        If NumPagParziale >= NumPagine Then
            Dim ImponibileIVA1 As Double
            Dim ImponibileIVA2 As Double
            Dim ImponibileIVA3 As Double
            Dim ImponibileIVA4 As Double
            Dim ImponibileIVA1Sconto As Double
            Dim ImponibileIVA2Sconto As Double
            Dim ImponibileIVA3Sconto As Double
            Dim ImponibileIVA4Sconto As Double
            Dim iva1 As Double
            Dim iva2 As Double
            Dim iva3 As Double
            Dim iva4 As Double
            Dim Imponibile1 As String
            Dim StringaTotaleDocumento As String
            Dim Pericolo1 As Object
            Dim TotaleImponibile As Double
            Dim StampaTotale As String
            Dim TotaleIVA As Double

            TotaleIVA = 0
            TotaleImponibile = 0

            ImponibileIVA1 = 0
            ImponibileIVA2 = 0
            ImponibileIVA3 = 0
            ImponibileIVA4 = 0

            iva1 = 0
            iva2 = 0
            iva3 = 0
            iva4 = 0

            ImponibileIVA1Sconto = 0
            ImponibileIVA2Sconto = 0
            ImponibileIVA3Sconto = 0
            ImponibileIVA4Sconto = 0


            TotaleImponibile = 0
            TotaleIVA = 0
            'Legge tutto il datagrid per estrapolare i totali imponibile e IVA
            Imponibile1 = ""

            ' Totals cover the whole grid, not only this page's rows. Each row is grouped by the
            ' rate text in cell 6 against FIVA1 to FIVA4. Cell 5 is added to ImponibileIVAn and
            ' cell 7 to ImponibileIVAnSconto, and a row matching no rate is left out of all four
            ' brackets.
            For v = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(v).Cells(6).Value.ToString
                    Case FIVA1
                        ImponibileIVA1 = ImponibileIVA1 + DataGridView1.Rows(v).Cells(5).Value ' -5= netto
                        ImponibileIVA1Sconto = ImponibileIVA1Sconto + DataGridView1.Rows(v).Cells(7).Value  ' imponibile scontato

                    Case FIVA2
                        ImponibileIVA2 = ImponibileIVA2 + DataGridView1.Rows(v).Cells(5).Value
                        ImponibileIVA2Sconto = ImponibileIVA2Sconto + DataGridView1.Rows(v).Cells(7).Value

                    Case FIVA3
                        ImponibileIVA3 = ImponibileIVA3 + DataGridView1.Rows(v).Cells(5).Value
                        ImponibileIVA3Sconto = ImponibileIVA3Sconto + DataGridView1.Rows(v).Cells(7).Value

                    Case FIVA4
                        ImponibileIVA4 = ImponibileIVA4 + DataGridView1.Rows(v).Cells(5).Value
                        ImponibileIVA4Sconto = ImponibileIVA4Sconto + DataGridView1.Rows(v).Cells(7).Value
                End Select
                'calcolo totale imponibile
                TotaleImponibile = TotaleImponibile + DataGridView1.Rows(v).Cells(7).Value


                ' The breakdown is drawn once, when v reaches ENDC - 1. On the final page ENDC
                ' equals NumeroRighe, so this is the grid's last row when NumeroRighe matches its
                ' row count.
                If v = ENDC - 1 Then
                    'verifica decimali (massimo 2) prezzo1
                    Imponibile1 = ImponibileIVA1.ToString.Substring(0, ImponibileIVA1.ToString.IndexOf(",") + 2)
                    ' Padding rule used for every amount below: one comma followed by a single
                    ' decimal digit appends "0" with Qa 10 ("12,5" becomes "12,50"). No comma
                    ' appends ",00" with Qa 0 ("150" becomes "150,00"). Otherwise nothing is
                    ' appended.
                    If UBound(Split(ImponibileIVA1, ",")) = 1 Then


                        If ImponibileIVA1.ToString.LastIndexOf(",") = ImponibileIVA1.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"

                        ElseIf Imponibile1.LastIndexOf(",") = Imponibile1.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If
                    Else

                        Qa = 0
                        myprezzo = ",00"
                    End If
                    ' The first bracket's label carries the text from ComboBox6, and its tax is
                    ' printed as a fixed zero.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Fonttesto, Brushes.Black, 54, 873) '- % iva 
                    ' Worked example: 12,5 prints as "12,50" with Qa 10. Its measured text "12,5"
                    ' has 4 characters, so x = 210 - 20 + 10 = 200.
                    e.Graphics.DrawString(ImponibileIVA1 & myprezzo, Fonttesto, Brushes.Black, 210 - Int(Imponibile1.ToString.Length * 5) + Qa, 873) '- imponibile iva
                    Qa = 0
                    ' With a comma decimal separator, "0,00" converts to 0, and appending ",00"
                    ' prints "0,00".
                    iva1 = "0,00" ' imposta iva 
                    e.Graphics.DrawString(iva1 & ",00", Fonttesto, Brushes.Black, 300 - Int(iva1.ToString.Length * 5) + Qa, 873)

                    'verifica decimali (massimo 2) prezzo2
                    stringaSuDueDecimale = ImponibileIVA2.ToString.Substring(0, ImponibileIVA2.ToString.IndexOf(",") + 2)

                    If UBound(Split(ImponibileIVA2, ",")) = 1 Then

                        If ImponibileIVA2.ToString.LastIndexOf(",") = ImponibileIVA2.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"
                        ElseIf stringaSuDueDecimale.LastIndexOf(",") = stringaSuDueDecimale.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If
                    Else
                        Qa = 0
                        myprezzo = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", Fonttesto, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(ImponibileIVA2 & myprezzo, Fonttesto, Brushes.Black, 210 - Int(stringaSuDueDecimale.ToString.Length * 5) + Qa, 895)
                    ' The bracket tax is the rate as a percent of the cell 5 total minus the cell
                    ' 7 total, rounded to cents with halves going away from zero. For example,
                    ' totals 100 and 10 at rate 22 give (100 - 10) / 100 * 22 = 19.8, printed
                    ' "19,80".
                    iva2 = (ImponibileIVA2 - ImponibileIVA2Sconto) / 100 * FIVA2
                    iva2 = Math.Round(iva2, 2, MidpointRounding.AwayFromZero)

                    ' The tax text is measured the same way and right-aligned at about x 300.
                    StringaSuTreDecimali = iva2.ToString.Substring(0, iva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva2, ",")) = 1 Then

                        If iva2.ToString.LastIndexOf(",") = iva2.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"
                        ElseIf StringaSuTreDecimali.LastIndexOf(",") = StringaSuTreDecimali.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If
                    Else
                        Qa = 0
                        myprezzo = ",00"
                    End If
                    e.Graphics.DrawString(iva2 & myprezzo, Fonttesto, Brushes.Black, 300 - Int(StringaSuTreDecimali.ToString.Length * 5) + Qa, 895)


                    'verifica decimali (massimo 2) prezzo3
                    stringaSuDueDecimale = ImponibileIVA3.ToString.Substring(0, ImponibileIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(ImponibileIVA3, ",")) = 1 Then


                        If ImponibileIVA3.ToString.LastIndexOf(",") = ImponibileIVA3.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"
                        ElseIf stringaSuDueDecimale.LastIndexOf(",") = stringaSuDueDecimale.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If
                    Else
                        Qa = 0
                        myprezzo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Fonttesto, Brushes.Black, 90, 917) '- % iva 
                    e.Graphics.DrawString(ImponibileIVA3 & myprezzo, Fonttesto, Brushes.Black, 210 - Int(stringaSuDueDecimale.ToString.Length * 5) + Qa, 917) '- imponibile iva
                    iva3 = (ImponibileIVA3 - ImponibileIVA3Sconto) / 100 * FIVA3
                    iva3 = Math.Round(iva3, 2, MidpointRounding.AwayFromZero)

                    StringaSuTreDecimali = iva3.ToString.Substring(0, iva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva3, ",")) = 1 Then

                        If iva3.ToString.LastIndexOf(",") = iva3.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"
                        ElseIf StringaSuTreDecimali.LastIndexOf(",") = StringaSuTreDecimali.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If
                    Else
                        Qa = 0
                        myprezzo = ",00"
                    End If
                    e.Graphics.DrawString(iva3 & myprezzo, Fonttesto, Brushes.Black, 300 - Int(StringaSuTreDecimali.ToString.Length * 5) + Qa, 917)

                    'verifica decimali (massimo 2) prezzo4
                    stringaSuDueDecimale = ImponibileIVA4.ToString.Substring(0, ImponibileIVA4.ToString.IndexOf(",") + 2)

                    ' Testing the measured substring gives the same answer as testing the full
                    ' text, because the substring keeps the comma exactly when the full text has
                    ' one.
                    If UBound(Split(stringaSuDueDecimale, ",")) = 1 Then

                        If ImponibileIVA4.ToString.LastIndexOf(",") = ImponibileIVA4.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"

                        ElseIf stringaSuDueDecimale.LastIndexOf(",") = stringaSuDueDecimale.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If

                    Else
                        Qa = 0
                        myprezzo = ",00"

                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Fonttesto, Brushes.Black, 90, 939) '- % iva 
                    e.Graphics.DrawString(ImponibileIVA4 & myprezzo, Fonttesto, Brushes.Black, 210 - Int(stringaSuDueDecimale.ToString.Length * 5) + Qa, 939) '- imponibile iva
                    iva4 = (ImponibileIVA4 - ImponibileIVA4Sconto) / 100 * FIVA4
                    iva4 = Math.Round(iva4, 2, MidpointRounding.AwayFromZero)

                    StringaSuTreDecimali = iva4.ToString.Substring(0, iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva4, ",")) = 1 Then

                        If iva4.ToString.LastIndexOf(",") = iva4.ToString.Length - 2 Then
                            Qa = 10
                            myprezzo = "0"
                        ElseIf StringaSuTreDecimali.LastIndexOf(",") = StringaSuTreDecimali.Length - 1 Then
                            Qa = 20
                            myprezzo = "00"
                        Else
                            myprezzo = ""
                        End If
                    Else
                        Qa = 0
                        myprezzo = ",00"
                    End If
                    e.Graphics.DrawString(iva4 & myprezzo, Fonttesto, Brushes.Black, 300 - Int(StringaSuTreDecimali.ToString.Length * 5) + Qa, 939) '- imposta iva

                End If

            Next


            ' The printed taxable total is the sum of the four cell-7 bracket totals, drawn near x
            ' 250 on y 807.
            TotaleImponibile = ImponibileIVA1Sconto + ImponibileIVA2Sconto + ImponibileIVA3Sconto + ImponibileIVA4Sconto

            StampaTotale = TotaleImponibile.ToString.Substring(0, TotaleImponibile.ToString.IndexOf(",") + 2)

            If UBound(Split(TotaleImponibile, ",")) = 1 Then

                If TotaleImponibile.ToString.LastIndexOf(",") = TotaleImponibile.ToString.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"
                ElseIf StampaTotale.LastIndexOf(",") = StampaTotale.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If

            e.Graphics.DrawString(TotaleImponibile & myprezzo, Fonttesto, Brushes.Black, 250 - Int(StampaTotale.ToString.Length * 5) + Qa, 807) ' Imponibile

            ' Sum of the four cell-5 bracket totals, printed near x 90 on the same line.
            Pericolo1 = ImponibileIVA1 + ImponibileIVA2 + ImponibileIVA3 + ImponibileIVA4

            StringaTotaleDocumento = Pericolo1.ToString.Substring(0, Pericolo1.ToString.IndexOf(",") + 2)
            If UBound(Split(Pericolo1, ",")) = 1 Then

                If Pericolo1.ToString.LastIndexOf(",") = Pericolo1.ToString.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"
                ElseIf StringaTotaleDocumento.LastIndexOf(",") = StringaTotaleDocumento.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If

            e.Graphics.DrawString(Pericolo1 & myprezzo, Fonttesto, Brushes.Black, 90 - Int(StringaTotaleDocumento.ToString.Length * 5) + Qa, 807)   ' imponibile

            ' Multiplying by 1 forces the surcharge text to a number. An empty box counts as 0; a
            ' non-numeric box raises an error that jumps to L0, and the page stops there.
            StampaImponibile = Pericolo1 - TotaleImponibile + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1) '- turbativa
            ' Net amount = cell 5 total - cell 7 total + the three surcharge boxes. For example,
            ' 100 - 10 + 5 = 95 prints "95,00" at x 700 - 10 = 690.
            StringaTotaleDocumento = StampaImponibile.ToString.Substring(0, StampaImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(StampaImponibile, ",")) = 1 Then


                If StampaImponibile.ToString.LastIndexOf(",") = StampaImponibile.ToString.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"

                ElseIf StringaTotaleDocumento.LastIndexOf(",") = StringaTotaleDocumento.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If

            e.Graphics.DrawString(StampaImponibile & myprezzo, Fonttesto, Brushes.Black, 700 - Int(StampaImponibile.ToString.Length * 5) + Qa, 807)

            ' Total tax is the sum of the four bracket taxes; iva1 contributes zero.
            TotaleIVA = iva1 + iva2 + iva3 + iva4
            StampaTotale = TotaleIVA.ToString.Substring(0, TotaleIVA.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleIVA, ",")) = 1 Then


                If TotaleIVA.ToString.LastIndexOf(",") = TotaleIVA.ToString.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"
                ElseIf StampaTotale.LastIndexOf(",") = StampaTotale.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If
            e.Graphics.DrawString(TotaleIVA & myprezzo, Fonttesto, Brushes.Black, 595 - Int(StampaTotale.ToString.Length * 5) + Qa, 840) ' totale imposta

            Pericolo1 = StampaImponibile + TotaleIVA
            ' The printed document total is read from DataGridView3, column 1 of row 0, and
            ' replaces the computed net plus tax.
            Pericolo1 = DataGridView3.Item(1, 0).Value

            ' Same one-comma rule as the grid rows: a value with decimals prints as is, 20 points
            ' right; otherwise ",00" is added.
            If UBound(Split(Pericolo1, ",")) = 1 Then
                Qa = 20
                myprezzo = ""
            Else
                Qa = 0
                myprezzo = ",00"
            End If

            e.Graphics.DrawString(Pericolo1 & myprezzo, Fonttesto, Brushes.Black, 700 - Int(Pericolo1.ToString.Length * 5) + Qa, 840) '- totale documento

            ' The three surcharge boxes print as typed at fixed x 100, 250 and 430 on y 840,
            ' padded by the same rule. An empty box has no comma, so it prints ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then


                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"

                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & myprezzo, Fonttesto, Brushes.Black, 100, 840) '- turbativa


            If UBound(Split(TextBox16.Text, ",")) = 1 Then


                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"

                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & myprezzo, Fonttesto, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then


                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Qa = 10
                    myprezzo = "0"

                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Qa = 20
                    myprezzo = "00"
                Else
                    myprezzo = ""
                End If
            Else
                Qa = 0
                myprezzo = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & myprezzo, Fonttesto, Brushes.Black, 430, 840)

            ' Final page: stop paging and reset the shared fields for the next run. NumPagine = 1
            ' + Int(rows / 20 - 0.01) rounds up: 20 rows give 1 + Int(0.99) = 1, 21 give 1 +
            ' Int(1.04) = 2, and an empty grid gives 1 + Int(-0.01) = 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = 1 + Int(DataGridView1.Rows.Count / 20 - 0.01)
            RIGHEfatte = 0
        Else
            ' Requests another page and advances the counter, so the next call picks the following
            ' 20-row slice.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' Closed on the normal path. Control then falls into L0 with no error, which skips the
        ' error block.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:

        ' Both the normal path and error jumps arrive here, and Err.Number is non-zero only after
        ' an error.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error appends one line to Error.log in the application folder with
            ' day/month/year, hour:minute, error number, Err.Erl, form name and description.
            Dim myPath As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(myPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The reader and connection are closed only if still open, because the error may come
            ' before or after they were closed.
            If rQ1 IsNot Nothing AndAlso Not rQ1.IsClosed Then rQ1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The row position and page counter are reset so a new run starts at the first row.
            ' HasMorePages is not set to True on this path, so printing ends with this page.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0

        Else

        End If
        ' Reached after both the normal and the error path, so each page's fonts are released.
        FontParagrafo.Dispose()
        Fonttesto.Dispose()
        FontNomeDitta.Dispose()
        FontIntestazione.Dispose()
        FontDestinatario.Dispose()
        FontTitolo.Dispose()
    End Sub
End Class
