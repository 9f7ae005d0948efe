' Prints a quote ("Preventivo") one page per PrintPage event, drawing on a fixed 800 by 1200
' background image. Each page gets the company header from the first row of DatiPreventivi, the
' recipient, payment and date fields from form controls, and the rows of DataGridView1, twenty per
' page. Paging state lives in form-level fields (STARTC, ENDC, NumPagParziale, NumPagine,
' NumeroRighe, RIGHEfatte), which must hold the row count and a start at page 1 before printing
' begins; each call advances them. On the last page the handler adds the per-rate VAT summary and
' the totals, then resets those fields so the next print starts again from page 1. From the header
' onward, any error jumps to the Stamp label, which closes the reader and connection, resets the
' same fields, shows a message and appends a line to Error.log.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports Microsoft.VisualBasic
Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintDocument1 calls this once per page. Setting HasMorePages to True makes the framework
    ''' call it again, and NumPagParziale is advanced here, not by the caller.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the handler switches to GoTo Stamp just before the header, errors here are skipped
        ' and drawing continues. This covers opening the connection and drawing the background.
        On Error Resume Next
        Dim Contatore, i As Integer
        Dim Als As String
        Dim cmd4 As New OleDb.OleDbCommand
        Dim DataConsegna As Date


        ' The end of each page closes the connection, so it is reopened here for the header query.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd4.Connection = objConnection

        ' Contatore is a horizontal nudge in pixels added to right-aligned amounts, set by the
        ' decimal padding checks below.
        Contatore = 0

        'Dichiariamo i font che poi utilizeremo

        Dim MyFont As New Font("Arial", 8)
        Dim MyFont1D As New Font("Arial", 10)
        ' 11pt bold is used for the header only when no logo file is found.
        Dim MyFont1G As New Font("Arial", 11, FontStyle.Bold)
        Dim MyFont13 As New Font("Arial", 10)
        Dim MyFont2 As New Font("Arial", 16, FontStyle.Bold)
        ' 7pt bold is used for the header text beneath a logo.
        Dim MyFont3 As New Font("Arial", 7, FontStyle.Bold)

        'Carichiamo lo sfondo delle stampe fatture
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        'stampiamo la nostra intestazione  ( RAGIONE SOCIALE - INDIRIZZO - PIVA )
        On Error GoTo Stamp
        Dim selectsql As String = "Select * FROM DatiPreventivi"
        Dim cmd As OleDbCommand = New OleDbCommand(selectsql, objConnection)
        ' Only the first row of DatiPreventivi is read. If the table is empty, reading a column
        ' raises an error and control jumps to Stamp, so nothing after the background is printed
        ' on that page.
        Dim Reader As OleDbDataReader = cmd.ExecuteReader()
        Reader.Read()
        ' Column 10 holds the logo file path; columns 1 to 9 make up five header lines, with "N°",
        ' "CAP", "Piva" and "CF" labels added between them.
        Dim PathLogo As String = Reader(10)
        If IO.File.Exists(PathLogo) = True Then
            ' The image is disposed right after drawing, so the file is not held open between
            ' pages.
            Dim LogoImg As Image = Image.FromFile(PathLogo)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            LogoImg.Dispose()
            ' With a logo, the five header lines go under it in 7pt, every 10 pixels, starting at
            ' y 111.
            Als = Reader(1).ToString
            e.Graphics.DrawString(Als, MyFont3, Brushes.Black, 40, 111)
            Als = Reader(2).ToString & "   N° " & Reader(3).ToString
            e.Graphics.DrawString(Als, MyFont3, Brushes.Black, 40, 121)
            Als = "CAP " & Reader(4).ToString & " - " & Reader(5).ToString & " - " & Reader(6).ToString
            e.Graphics.DrawString(Als, MyFont3, Brushes.Black, 40, 131)
            Als = "Piva " & Reader(7).ToString & " - CF " & Reader(8).ToString
            e.Graphics.DrawString(Als, MyFont3, Brushes.Black, 40, 141)
            Als = Reader(9).ToString
            e.Graphics.DrawString(Als, MyFont3, Brushes.Black, 40, 151)
        Else
            ' Without a logo, the same five lines are printed larger, every 25 pixels from y 20,
            ' in the space the logo would have used.
            Als = Reader(1).ToString
            e.Graphics.DrawString(Als, MyFont1G, Brushes.Black, 40, 20)
            Als = Reader(2).ToString & "   N° " & Reader(3).ToString
            e.Graphics.DrawString(Als, MyFont1G, Brushes.Black, 40, 45)
            Als = "CAP " & Reader(4).ToString & " - " & Reader(5).ToString & " - " & Reader(6).ToString
            e.Graphics.DrawString(Als, MyFont1G, Brushes.Black, 40, 70)
            Als = "Piva " & Reader(7).ToString & " - CF " & Reader(8).ToString
            e.Graphics.DrawString(Als, MyFont1G, Brushes.Black, 40, 95)
            Als = Reader(9).ToString
            e.Graphics.DrawString(Als, MyFont1G, Brushes.Black, 40, 120)
        End If
        ' The reader is closed here on the normal path; Stamp closes it when an error leaves it
        ' open.
        Reader.Close()

        'stampiamo il destinatario della fattura
        Als = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' Recipient block at x 450: the name line, the street with its number, then TextBox7,
        ' TextBox3 and TextBox22 in parentheses, each 20 pixels lower.
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 450, 40)
        Als = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 450, 60)
        Als = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 450, 80)

        'stampiamo pagamento e consegna
        Als = TextBox8.Text
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 505, 175)
        Als = TextBox9.Text
        e.Graphics.DrawString(Als, MyFont, Brushes.Black, 640, 175)


        'e la data della consegna
        DataConsegna = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        'stampiamo l'oggetto, el condizoni di pagamento,la data e il numero pagina
        Als = "Preventivo"
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 40, 175)
        Als = ComboBox7.Text
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 210, 175)
        ' DataConsegna is built from GIORNO, ComboBox9 and ComboBox1 as day/month/year text and
        ' converted to Date using the current culture. Assigning it to Als turns it back into that
        ' culture's short date string.
        Als = DataConsegna
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 280, 175)
        ' Page counter, e.g. "2/3" on the second of three pages.
        Als = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 375, 175)
        'stampiamo modalita di pagamento
        Als = ComboBox4.Text
        e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 40, 240)

        'stampiamo validita
        If TextBox23.Text <> "" Then
            ' The validity line appears only when TextBox23 has text.
            Als = "Validità " & TextBox23.Text
            e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 40, 205)
        End If

        'stampiamo iva 0 eventuale
        If ComboBox6.Visible = True Then
            ' The exemption line is printed only while ComboBox6 is shown. The same ComboBox6 text
            ' also appears next to the first rate in the VAT summary.
            Als = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Als, MyFont1D, Brushes.Black, 40, 963)
        End If

        ' Row window for this page. With 45 rows and NumPagine 3, page 1 prints rows 0 to 19 and
        ' page 2 prints 20 to 39; page 3 sets ENDC to 45 and prints 40 to 44. ENDC starts at 0
        ' after the reset, so the first page begins at row 0.
        If (NumPagParziale = NumPagine) Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' ciclo di stampa nn è lungo lo stampiamo 
        For i = STARTC To ENDC - 1
            ' RIGHEfatte is set to one past the last printed row, so a row is printed only while
            ' fewer than NumeroRighe rows have gone out in this job.
            If (RIGHEfatte - 1 < NumeroRighe - 1) Then
                ' The y position is 280 plus 25 per row, minus 500 (20 rows of 25) for each
                ' earlier page, so every page starts at 280; row 20 on page 2 lands at 280 + 500 -
                ' 500 = 280. Cells 0 and 1 are joined and shifted left 5 pixels per character of
                ' cell 1, an approximate right alignment against x 460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, MyFont1D, Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Cell 2 is left-aligned at x 40 and cell 3 at x 148.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, MyFont1D, Brushes.Black, 40, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, MyFont1D, Brushes.Black, 148, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' A value with exactly one comma already has decimals, so it is printed as is and
                ' moved 20 pixels right; otherwise ",00" is appended. On x 580, "12,5" (length 4)
                ' lands at 580 - 20 + 20 = 580, and "12" prints "12,00" at 580 - 10 = 570.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    Contatore = 20
                    Als = ""
                Else
                    Contatore = 0
                    Als = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & Als, MyFont1D, Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + Contatore, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Same rule for cell 5, aligned on x 700.
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    Contatore = 20
                    Als = ""
                Else
                    Contatore = 0
                    Als = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & Als, MyFont1D, Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + Contatore, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                RIGHEfatte = i + 1
            End If
        Next i


        ' Only the last page prints the VAT summary and totals; every earlier page just asks for
        ' another page.
        If (NumPagParziale = NumPagine) Then
            'codice stampa iva
            Dim iva0, iva13, iva82, iva4982, TIVA1S, TIVA2S, TIVA3S, TIVA4S As Double
            Dim TotNoCassaS As String
            Dim TOTCASSAS As String
            Dim TIVA1ST, TIVA2St, TIVA3ST, TIVA4ST, TIVA0ST As String
            TIVA1S = 0
            TIVA2S = 0
            TIVA3S = 0
            TIVA4S = 0
            iva0 = 0
            iva82 = 0
            iva13 = 0
            iva4982 = 0
            TIVA1ST = ""
            TIVA2St = ""
            Dim TOTFATT1, TOTFI1, TOTFI2, TOTFI3, TOTFI4, TOTFP As Double
            TOTFI1 = 0
            TOTFI2 = 0
            TOTFI3 = 0
            TOTFI4 = 0
            TOTFP = 0
            TOTFATT1 = 0
            ' This loop walks every grid row, not only this page's rows, so the per-rate sums
            ' cover the whole quote.
            For i = 0 To DataGridView1.RowCount - 1

                ' Column 6 text is matched against the rates FIVA1 to FIVA4. Cell 5 adds to that
                ' rate's taxable amount and cell 7 to its TOTFI total; a row matching none of them
                ' adds only to TOTFP.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1


                        iva0 = iva0 + DataGridView1.Rows(i).Cells(5).Value
                        TOTFI1 = TOTFI1 + DataGridView1.Rows(i).Cells(7).Value

                    Case FIVA2
                        iva13 = iva13 + DataGridView1.Rows(i).Cells(5).Value
                        TOTFI2 = TOTFI2 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA3
                        iva82 = iva82 + DataGridView1.Rows(i).Cells(5).Value
                        TOTFI3 = TOTFI3 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA4
                        iva4982 = iva4982 + DataGridView1.Rows(i).Cells(5).Value
                        TOTFI4 = TOTFI4 + DataGridView1.Rows(i).Cells(7).Value
                End Select


                TOTFP = TOTFP + DataGridView1.Rows(i).Cells(7).Value

                ' The summary is drawn once, at the last row of the window; on the last page ENDC
                ' equals NumeroRighe, the grid row count. With an empty grid the loop has no
                ' iterations, so no per-rate lines are printed.
                If i = ENDC - 1 Then
                    'STAMPA REPORT IVA (parte dopo la cassa)

                    TIVA0ST = iva0.ToString.Substring(0, iva0.ToString.IndexOf(",") + 2)
                    ' This decimal padding is repeated for each amount below. It treats the comma
                    ' as the decimal separator, as Double.ToString gives under a culture that uses
                    ' it, and the string cut after one decimal digit sets the width used for right
                    ' alignment. For example, 12.5 gives "12,5": the comma is second to last, so
                    ' "0" is appended with Contatore 10, and "12,50" prints at 210 - 20 + 10 =
                    ' 200. For 12 there is no comma, so ",00" is appended with Contatore 0;
                    ' IndexOf returns -1, the cut string is "1", and x = 210 - 5 = 205. With two
                    ' decimal digits nothing is appended, and Contatore keeps its previous value.
                    If UBound(Split(iva0, ",")) = 1 Then
                        If iva0.ToString.LastIndexOf(",") = iva0.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA0ST.LastIndexOf(",") = TIVA0ST.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    ' stampiamo imponibile e iva della prima aliquota
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, MyFont1D, Brushes.Black, 54, 873)
                    ' Taxable amounts are right-aligned on x 210 and tax amounts on x 300. The
                    ' four rate rows sit at y 873, 895, 917 and 939.
                    e.Graphics.DrawString(iva0 & Als, MyFont1D, Brushes.Black, 210 - (Int(TIVA0ST.ToString.Length) * 5) + Contatore, 873)
                    Contatore = 0
                    ' TIVA1S is set to zero here, so the first rate is printed with tax "0,00" and
                    ' adds nothing to the tax total.
                    TIVA1S = "0,00"
                    e.Graphics.DrawString(TIVA1S & ",00", MyFont1D, Brushes.Black, 300 - (Int(TIVA1S.ToString.Length) * 5) + Contatore, 873)

                    TIVA2St = iva13.ToString.Substring(0, iva13.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva13, ",")) = 1 Then
                        If iva13.ToString.LastIndexOf(",") = iva13.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA2St.LastIndexOf(",") = TIVA2St.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    ' stampiamo imponibile e iva della seconda aliquota
                    e.Graphics.DrawString(FIVA2 & "%", MyFont1D, Brushes.Black, 97, 895)
                    ' This is the taxable amount for the second rate. Its tax is then taken on
                    ' that amount less TOTFI2 and rounded to cents, halves away from zero. For
                    ' example, 1000 taxable, 100 in column 7 and a rate of 22 give (1000 - 100) /
                    ' 100 * 22 = 198, printed "198,00".
                    e.Graphics.DrawString(iva13 & Als, MyFont1D, Brushes.Black, 210 - (Int(TIVA2St.ToString.Length) * 5) + Contatore, 895)
                    'calcoliamo l iva
                    TIVA2S = ((iva13 - TOTFI2) / 100) * FIVA2
                    'Arrotondiamo 
                    TIVA2S = Math.Round(TIVA2S, 2, MidpointRounding.AwayFromZero)
                    TIVA2St = TIVA2S.ToString.Substring(0, TIVA2S.ToString.IndexOf(",") + 2)
                    If UBound(Split(TIVA2S, ",")) = 1 Then
                        If TIVA2S.ToString.LastIndexOf(",") = TIVA2S.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA2St.LastIndexOf(",") = TIVA2St.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    e.Graphics.DrawString(TIVA2S & Als, MyFont1D, Brushes.Black, 300 - (Int(TIVA2St.ToString.Length) * 5) + Contatore, 895)

                    ' Third rate, same steps as the second: tax on the taxable amount less TOTFI3,
                    ' at y 917.
                    TIVA3ST = iva82.ToString.Substring(0, iva82.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva82, ",")) = 1 Then
                        If iva82.ToString.LastIndexOf(",") = iva82.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA3ST.LastIndexOf(",") = TIVA3ST.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    ' stampiamo imponibile e iva della terza aliquota
                    e.Graphics.DrawString(FIVA3 & "%", MyFont1D, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(iva82 & Als, MyFont1D, Brushes.Black, 210 - (Int(TIVA3ST.ToString.Length) * 5) + Contatore, 917)
                    'calcoliamo l iva
                    TIVA3S = ((iva82 - TOTFI3) / 100) * FIVA3
                    'Arrotondiamo 
                    TIVA3S = Math.Round(TIVA3S, 2, MidpointRounding.AwayFromZero)
                    TIVA3ST = TIVA3S.ToString.Substring(0, TIVA3S.ToString.IndexOf(",") + 2)
                    If UBound(Split(TIVA3S, ",")) = 1 Then
                        If TIVA3S.ToString.LastIndexOf(",") = TIVA3S.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA3ST.LastIndexOf(",") = TIVA3ST.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    e.Graphics.DrawString(TIVA3S & Als, MyFont1D, Brushes.Black, 300 - (Int(TIVA3ST.ToString.Length) * 5) + Contatore, 917)

                    ' Fourth rate, at y 939. Here the comma test splits the cut string, which
                    ' holds a comma exactly when the full value does.
                    TIVA4ST = iva4982.ToString.Substring(0, iva4982.ToString.IndexOf(",") + 2)
                    If UBound(Split(TIVA4ST, ",")) = 1 Then
                        If iva4982.ToString.LastIndexOf(",") = iva4982.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA4ST.LastIndexOf(",") = TIVA4ST.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    ' stampiamo imponibile e iva della quarta aliquota
                    e.Graphics.DrawString(FIVA4 & "%", MyFont1D, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(iva4982 & Als, MyFont1D, Brushes.Black, 210 - (Int(TIVA4ST.ToString.Length) * 5) + Contatore, 939)
                    'calcoliamo l iva
                    TIVA4S = ((iva4982 - TOTFI4) / 100) * FIVA4
                    'Arrotondiamo 
                    TIVA4S = Math.Round(TIVA4S, 2, MidpointRounding.AwayFromZero)
                    TIVA4ST = TIVA4S.ToString.Substring(0, TIVA4S.ToString.IndexOf(",") + 2)
                    If UBound(Split(TIVA4S, ",")) = 1 Then
                        If TIVA4S.ToString.LastIndexOf(",") = TIVA4S.ToString.Length - 2 Then
                            Contatore = 10 : Als = "0"
                        ElseIf TIVA4ST.LastIndexOf(",") = TIVA4ST.Length - 1 Then
                            Contatore = 20 : Als = "00"
                        Else
                            Als = ""
                        End If
                    Else
                        Contatore = 0
                        Als = ",00"
                    End If
                    e.Graphics.DrawString(TIVA4S & Als, MyFont1D, Brushes.Black, 300 - (Int(TIVA4ST.ToString.Length) * 5) + Contatore, 939)
                End If
            Next

            'calcoliamo le tasse da pagare e l imponibile
            TOTFATT1 = TOTFI1 + TOTFI2 + TOTFI3 + TOTFI4
            ' TOTFATT1 sums the column 7 totals of the four matched rates only, so rows with an
            ' unmatched rate are left out here, though they count in TOTFP. It is printed
            ' right-aligned on x 250 at y 807.
            TotNoCassaS = TOTFATT1.ToString.Substring(0, TOTFATT1.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTFATT1, ",")) = 1 Then
                If TOTFATT1.ToString.LastIndexOf(",") = TOTFATT1.ToString.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TotNoCassaS.LastIndexOf(",") = TotNoCassaS.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If
            e.Graphics.DrawString(TOTFATT1 & Als, MyFont1D, Brushes.Black, 250 - (Int(TotNoCassaS.ToString.Length) * 5) + Contatore, 807)


            'stampiamo il totale imponibile
            Dim TOIMP As Object
            ' Total taxable amount of the four rates, right-aligned on x 90 at y 807. It is held
            ' as Object, so the arithmetic that uses it goes through late binding.
            TOIMP = iva0 + iva13 + iva82 + iva4982
            TOTCASSAS = TOIMP.ToString.Substring(0, TOIMP.ToString.IndexOf(",") + 2)
            If UBound(Split(TOIMP, ",")) = 1 Then
                If TOIMP.ToString.LastIndexOf(",") = TOIMP.ToString.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TOTCASSAS.LastIndexOf(",") = TOTCASSAS.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If
            e.Graphics.DrawString(TOIMP & Als, MyFont1D, Brushes.Black, 90 - (Int(TOTCASSAS.ToString.Length) * 5) + Contatore, 807)

            'stampiamo il totale imposta e quello da pagare 
            Dim TOTDA As Double = ((TOIMP - TOTFATT1) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1))
            ' TOTDA is the taxable total less TOTFATT1, plus TextBox15 (stamps), TextBox16 (cassa)
            ' and TextBox17. An empty box counts as 0; other text is turned into a number by
            ' multiplying by 1, and non-numeric text raises an error that jumps to Stamp. For
            ' example, 1000 taxable, 100 in TOTFATT1, "2" in TextBox15 and the others empty give
            ' 902, printed "902,00" on x 700 at y 807.
            TIVA1ST = TOTDA.ToString.Substring(0, TOTDA.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTDA, ",")) = 1 Then
                If TOTDA.ToString.LastIndexOf(",") = TOTDA.ToString.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TIVA1ST.LastIndexOf(",") = TIVA1ST.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If
            e.Graphics.DrawString(TOTDA & Als, MyFont1D, Brushes.Black, 700 - (Int(TOTDA.ToString.Length) * 5) + Contatore, 807)


            'Stampiamo il totale dell imposta 

            Dim TOTTOTIVA As Double = TIVA1S + TIVA2S + TIVA3S + TIVA4S
            ' Total tax of all four rates, right-aligned on x 595 at y 840.
            TOTCASSAS = TOTTOTIVA.ToString.Substring(0, TOTTOTIVA.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTTOTIVA, ",")) = 1 Then
                If TOTTOTIVA.ToString.LastIndexOf(",") = TOTTOTIVA.ToString.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TOTCASSAS.LastIndexOf(",") = TOTCASSAS.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If
            e.Graphics.DrawString(TOTTOTIVA & Als, MyFont1D, Brushes.Black, 595 - (Int(TOTCASSAS.ToString.Length) * 5) + Contatore, 840)

            'stampiamo il totale da pagare = imposta + imponibile
            Dim tvsc As Object
            tvsc = (TOTDA + TOTTOTIVA)

            'stampiamo il totale sconto
            tvsc = DataGridView3.Item(1, 0).Value

            'Stampiamo il totale da pagare
            If UBound(Split(tvsc, ",")) = 1 Then

                ' The amount printed on x 700 at y 840 comes from column 1 of the first row of
                ' DataGridView3. It uses the same one-comma test as the grid rows.
                Contatore = 20
                Als = ""
            Else
                Contatore = 0
                Als = ",00"

            End If
            e.Graphics.DrawString(tvsc & Als, MyFont1D, Brushes.Black, 700 - (Int(tvsc.ToString.Length) * 5) + Contatore, 840)
            'stampiamo bolli
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' Stamps, cassa and TextBox17 print at fixed x 100, 250 and 430 on y 840, so the
                ' Contatore values set in these checks do not move them; only the padding in Als
                ' applies. "5" becomes "5,00", "5,5" becomes "5,50", and an empty box prints
                ' ",00".
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Als, MyFont1D, Brushes.Black, 100, 840)

            'cassa
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Als, MyFont1D, Brushes.Black, 250, 840)
            'sconti
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Contatore = 10 : Als = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Contatore = 20 : Als = "00"
                Else
                    Als = ""
                End If
            Else
                Contatore = 0
                Als = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & Als, MyFont1D, Brushes.Black, 430, 840)
            ' This ends the job. The reset below restores the start-of-job state, so the next
            ' print begins at row 0 on page 1 with the page count recomputed from the current
            ' grid.
            e.HasMorePages = False

            ' inizilizziamo le varie variabili
            STARTC = 0
            ENDC = 0

            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' The 0.01 keeps an exact multiple of 20 from adding an empty page: 40 rows give
            ' Int(2.99) = 2 pages and 41 rows give Int(3.04) = 3. An empty grid still gets 1 page.
            NumPagine = Math.Max(1, Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
            RIGHEfatte = 0
        Else
            ' More rows remain, so the framework calls this handler again. NumPagParziale moves to
            ' the next page here, while STARTC and ENDC are advanced at the top of the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If

        ' The connection is opened at the start of each page if it is closed, and it is closed
        ' here. A page that ends in an error has it closed at Stamp.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Stamp:
        ' Stamp is reached both by falling through after a normal page and by an error jump, so
        ' the reader and connection are closed on either path. The Nothing check covers an error
        ' raised before the reader was created.
        If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then Reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Err.Number is nonzero only after an error jump. Resetting the paging fields here makes
        ' the next print start from page 1 rather than resume mid-job. When the jump comes before
        ' the paging code, HasMorePages keeps its default False and the job ends with this page.
        If Err.Number Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Math.Max(1, Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' Each error appends one line to Error.log in the application folder, creating the
            ' file if needed. The line holds day/month/year, hour:minute, the error number, Erl
            ' and the description.
            File.AppendAllText(Windows.Forms.Application.StartupPath & "\Error.log", CStr(Date.Now.Day) & "/" & CStr(Date.Now.Month) & "/" & CStr(Date.Now.Year) & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else
        End If
        ' The fonts are created on every page and disposed here; both the normal and the error
        ' path reach this point.
        MyFont.Dispose() : MyFont1D.Dispose() : MyFont1G.Dispose() : MyFont13.Dispose() : MyFont2.Dispose() : MyFont3.Dispose()
    End Sub

End Class
