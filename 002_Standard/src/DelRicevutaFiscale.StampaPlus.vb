' Prints a fiscal receipt one page at a time from a PrintDocument's PrintPage event. Each page
' gets a background image, the issuer block from the first DatiFatture row, the recipient and
' document details from the form's controls, and the item rows of DataGridView1. Paging uses
' form-level state that lasts between PrintPage calls: STARTC and ENDC bound the current page's
' print rows, NumPagParziale counts pages, RIGHEfatte counts rows already drawn and RigaI indexes
' the next grid row. Each call draws one page and asks for another until NumPagParziale reaches
' NumPagine. The final page adds the VAT summary and totals, then resets the counters for the next
' print run.
Partial Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '#####################################################################################################
        'SUB PER LA STAMPA
        '#####################################################################################################
        On Error Resume Next
        Dim x As Integer
        Dim Appoggio As String
        Dim DataFatt As Date
        Dim MyCommand5 As New OleDb.OleDbCommand

        ' The connection is opened only when closed, and the normal path closes it again at the
        ' end, so each page opens and closes it once.
        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()
        MyCommand5.Connection = objConnection


        x = 0

        Dim DFont As New Font("Arial", 8)
        Dim DFont2 As New Font("Arial", 10)
        Dim DFont2b As New Font("Arial", 11, FontStyle.Bold)
        Dim DFont3 As New Font("Arial", 10)
        Dim DFont4 As New Font("Arial", 16, FontStyle.Bold)
        Dim DFont5 As New Font("Arial", 7, FontStyle.Bold)

        ' The background is stretched to 800 by 1200 units from the top-left corner, and every
        ' later DrawString lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here any error jumps to Chiudi1, past the page bookkeeping; Chiudi1 closes the
        ' reader and the connection and resets the page counters.
        On Error GoTo Chiudi1
        Dim M_Query As String = "Select * FROM DatiFatture"
        Dim MyCommand As New OleDb.OleDbCommand(M_Query, objConnection)
        Dim MyDataReader As OleDb.OleDbDataReader

        MyDataReader = MyCommand.ExecuteReader()
        ' Only the first DatiFatture row is used and the result of Read is not tested, so an empty
        ' table fails on the next Item access and goes to Chiudi1.
        MyDataReader.Read()

        ' Column 10 holds a logo file path; a DBNull value cannot convert to String and also goes
        ' to Chiudi1.
        Dim ThisImage As String = MyDataReader.Item(10)

        ' With a logo, the issuer lines use the 7-point bold font 10 units apart under the image
        ' at y 111 to 151. Without one they use the 11-point bold font 25 units apart from y 20,
        ' taking the logo's place.
        If System.IO.File.Exists(ThisImage) Then
            Dim LogoImg As Image = Image.FromFile(ThisImage)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' The image is disposed right after drawing, so the logo file is released before the
            ' next page loads it again.
            LogoImg.Dispose()
            Appoggio = MyDataReader.Item(1).ToString
            e.Graphics.DrawString(Appoggio, DFont5, Brushes.Black, 40, 111)
            Appoggio = MyDataReader.Item(2).ToString + "   N° " + MyDataReader.Item(3).ToString
            e.Graphics.DrawString(Appoggio, DFont5, Brushes.Black, 40, 121)
            Appoggio = "CAP " + MyDataReader.Item(4).ToString + " - " + MyDataReader.Item(5).ToString + " - " + MyDataReader.Item(6).ToString
            e.Graphics.DrawString(Appoggio, DFont5, Brushes.Black, 40, 131)
            Appoggio = "Piva " + MyDataReader.Item(7).ToString + " - CF " + MyDataReader.Item(8).ToString
            e.Graphics.DrawString(Appoggio, DFont5, Brushes.Black, 40, 141)
            Appoggio = MyDataReader.Item(9).ToString
            e.Graphics.DrawString(Appoggio, DFont5, Brushes.Black, 40, 151)
        Else
            Appoggio = MyDataReader.Item(1).ToString
            e.Graphics.DrawString(Appoggio, DFont2b, Brushes.Black, 40, 20)
            Appoggio = MyDataReader.Item(2).ToString + "   N° " + MyDataReader.Item(3).ToString
            e.Graphics.DrawString(Appoggio, DFont2b, Brushes.Black, 40, 45)
            Appoggio = "CAP " + MyDataReader.Item(4).ToString + " - " + MyDataReader.Item(5).ToString + " - " + MyDataReader.Item(6).ToString
            e.Graphics.DrawString(Appoggio, DFont2b, Brushes.Black, 40, 70)
            Appoggio = "Piva " + MyDataReader.Item(7).ToString + " - CF " + MyDataReader.Item(8).ToString
            e.Graphics.DrawString(Appoggio, DFont2b, Brushes.Black, 40, 95)
            Appoggio = MyDataReader.Item(9).ToString
            e.Graphics.DrawString(Appoggio, DFont2b, Brushes.Black, 40, 120)
        End If
        ' The reader is closed before the rest of the page, so the error handler only has to close
        ' it when an error struck while reading.
        MyDataReader.Close()




        ' The recipient block sits in the right column at x 450, with one line every 20 units from
        ' y 40.
        Appoggio = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 450, 40)
        'HEADER del destinatario, dati dal Tabcontrol1
        Appoggio = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 450, 60)
        Appoggio = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 450, 80)
        Appoggio = TextBox8.Text
        ' Boxes 8 and 9 share the y 175 band with the document number, date and page count drawn
        ' below.
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 505, 175)
        Appoggio = TextBox9.Text
        e.Graphics.DrawString(Appoggio, DFont, Brushes.Black, 640, 175)

        'INFORMAZIONI DEL DOCUMENTO, sempre dal Tabcontrol1
        DataFatt = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Appoggio = "Ricevuta Fiscale"
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 40, 175)
        Appoggio = ComboBox7.Text
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 210, 175)
        ' Assigning the Date to a String formats it with the current culture's short date, so the
        ' printed text can differ from the day, month and year as entered.
        Appoggio = DataFatt
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 280, 175)
        ' Shows the page being printed over the total, for example 2/3; both values come from the
        ' paging state, not from this call.
        Appoggio = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 375, 175)
        Appoggio = ComboBox4.Text
        e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 40, 240)

        ' The line at y 205 is drawn only when box 23 has text; otherwise that space stays empty.
        If TextBox23.Text <> "" Then
            Appoggio = "N° sc: " + TextBox23.Text
            e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 40, 205)

        End If

        ' The exemption note at y 963 follows the visibility of ComboBox6, which is also the label
        ' used on the first VAT row.
        If ComboBox6.Visible = True Then
            Appoggio = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(Appoggio, DFont2, Brushes.Black, 40, 963)
        End If

        ' STARTC takes the previous page's ENDC, so pages follow each other without gaps. A middle
        ' page ends RigheAssegnatePerPagina rows later, and the last page ends at NumeroRighe.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' i counts print rows across the whole document, not grid rows. The y term removes earlier
        ' pages: with 20 rows per page, i = 23 on page 2 gives 280 + 575 - 500 = 355, the fourth
        ' slot on that page.
        For i As Integer = STARTC To ENDC - 1
            ' Drawing stops once RIGHEfatte reaches NumeroRighe, but RigaI still moves on for each
            ' pass.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, DFont2, Brushes.Black, 40, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                'stampa la descrizione art in medio
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString().Length < 35 Then
                    ' A description under 35 characters fits on one row, next to the amounts and
                    ' code on the same y.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, DFont2, Brushes.Black, 148, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)


                    ' One comma in the text means decimals are already shown, so nothing is
                    ' appended and the text shifts 20 units right. Otherwise ",00" is appended.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString(), ",")) = 1 Then
                        x = 20
                        Appoggio = ""
                    Else
                        x = 0
                        Appoggio = ",00"
                    End If
                    ' The x position right-aligns about 5 units per character: "12,5" starts at
                    ' 580 - 20 + 20 = 580, and "12", printed as "12,00", at 580 - 10 = 570.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Appoggio, DFont2, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + x, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString(), ",")) = 1 Then
                        x = 20
                        Appoggio = ""
                    Else
                        x = 0
                        Appoggio = ",00"
                    End If
                    ' Column 5 uses the same rule as column 4, aligned to 700 so it lands in the
                    ' last column.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Appoggio, DFont2, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + x, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)


                    ' RIGHEfatte grows by the print rows used, here one, and is tested by the
                    ' guard above for later rows.
                    RIGHEfatte = RIGHEfatte + 1
                Else 'descrizione art su piu righe - cicla fino alla fine chiudendo la riga delle prezzo/qta/ecc

                    ' A description of 35 or more characters is split into 35-character chunks,
                    ' and the amounts go on the row of its last chunk.
                    Dim Righe_I As Integer
                    ' Rows used by this description: 80 characters give Int(80 / 35) + 1 = 3 rows.
                    ' Chunks 0-35 and 35-70 each advance the row, and the last 10 characters stay
                    ' on the third row with the amounts.
                    Righe_I = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString().Length - 1) \ 35 + 1
                    Dim c As Integer
                    c = 0
                    For w As Integer = 0 To Righe_I - 1
                        ' A chunk is full only while text remains past its end. A 35-character
                        ' description gives one full chunk that is not followed by a row advance,
                        ' so it still takes one row.
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString().Length > (w + 1) * 35 Then
                            c = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString().Substring(35 * w, c), DFont2, Brushes.Black, 148, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                            ' Changing i inside the For loop both moves the next chunk down 25
                            ' units and uses up a slot of the page's STARTC to ENDC range.
                            i = i + 1
                        Else

                            ' The last chunk takes whatever remains, for example 10 characters of
                            ' an 80-character text, and i is not advanced, so the amounts share
                            ' its row.
                            c = DataGridView1.Rows(RigaI).Cells(3).Value.ToString().Length - w * 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString().Substring(35 * w, c), DFont2, Brushes.Black, 148, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                        End If
                    Next w
                    ' Adds the rows this description used to the running count, the same amount
                    ' the loop consumed through i.
                    RIGHEfatte = RIGHEfatte + Righe_I

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString(), ",")) = 1 Then
                        x = 20
                        Appoggio = ""
                    Else
                        x = 0
                        Appoggio = ",00"
                    End If
                    ' The amounts are drawn at the current i, which now points at the
                    ' description's last row.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Appoggio, DFont2, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + x, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString(), ",")) = 1 Then
                        x = 20
                        Appoggio = ""
                    Else
                        x = 0
                        Appoggio = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Appoggio, DFont2, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + x, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                End If

                'stampa il codice art, sempre
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, DFont2, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + i * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

            End If

            ' RigaI indexes grid rows and advances once per pass, while a long description
            ' advances i several times.
            RigaI = RigaI + 1

        Next

        If NumPagParziale >= NumPagine Then
            ' The totals are rebuilt from the whole grid on the last page, not from the rows just
            ' printed.
            Dim VA4, T4, VA3, A4, A3, ST1, ST2, ST3, M3, ImponSomma, totfat, VA2, A2, VA1, A1, IVAImponibile As Double
            Dim ToT, PrzzZZZ As Object
            Dim TOTImp, TOTADD, APPINIZIO, APPfine, IMponibileiva, IVAT, IVAT4 As String
            VA1 = 0 : VA2 = 0 : VA3 = 0 : VA4 = 0 : A1 = 0 : A2 = 0 : A3 = 0 : A4 = 0 : M3 = 0 : ST1 = 0 : ST2 = 0 : ST3 = 0 : T4 = 0
            APPINIZIO = ""
            APPfine = ""
            For i As Integer = 0 To DataGridView1.RowCount - 1
                ' Column 6 holds the rate text. Rows matching FIVA1 to FIVA4 add column 5 to VA
                ' and column 7 to ST or T4; other rates add only to M3.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case FIVA1
                        VA1 = VA1 + DataGridView1.Rows(i).Cells(5).Value  'IMPONIBILE IVA 1
                        ST1 = ST1 + DataGridView1.Rows(i).Cells(7).Value   'IMPONIBILE IVA di 1 con scontato
                    Case FIVA2
                        VA2 = VA2 + DataGridView1.Rows(i).Cells(5).Value   'IMPONIBILE IVA 2
                        ST2 = ST2 + DataGridView1.Rows(i).Cells(7).Value   'IMPONIBILE IVA di 2 con scontato
                    Case FIVA3
                        VA3 = VA3 + DataGridView1.Rows(i).Cells(5).Value    'IMPONIBILE IVA 3
                        ST3 = ST3 + DataGridView1.Rows(i).Cells(7).Value    'IMPONIBILE IVA di 3 con scontato
                    Case FIVA4
                        VA4 = VA4 + DataGridView1.Rows(i).Cells(5).Value    'IMPONIBILE IVA 4 
                        T4 = T4 + DataGridView1.Rows(i).Cells(7).Value    'IMPONIBILE IVA di 4 con scontato
                End Select
                M3 = M3 + DataGridView1.Rows(i).Cells(7).Value 'imponibile TOTALE
                ' The summary table is drawn once, on the last grid row after all sums are
                ' complete; with an empty grid nothing of it is drawn.
                If i = DataGridView1.RowCount - 1 Then
                    ' Appoggio keeps the text up to one digit after the comma and serves only to
                    ' size the offset. The comma tests assume ToString writes a comma as decimal
                    ' separator.
                    Appoggio = VA1.ToString.Substring(0, VA1.ToString.IndexOf(",") + 2)
                    ' One decimal digit pads "0" and shifts 10 units, so 12.5 prints "12,50"; two
                    ' or more digits print as they are. A value without a comma gets ",00".
                    If UBound(Split(VA1, ",")) = 1 Then
                        If VA1.ToString.LastIndexOf(",") = VA1.ToString.Length - 2 Then
                            x = 10 : APPINIZIO = "0"
                        ElseIf Appoggio.LastIndexOf(",") = Appoggio.Length - 1 Then
                            x = 20 : APPINIZIO = "00"
                        Else : APPINIZIO = ""
                        End If
                    Else
                        x = 0 : APPINIZIO = ",00"
                    End If

                    ' The first rate row is labelled with the text of ComboBox6, the exemption
                    ' choice also printed at y 963.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, DFont2, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(VA1 & APPINIZIO, DFont2, Brushes.Black, 210 - Int(Appoggio.ToString.Length) * 5 + x, 873)
                    x = 0
                    ' The first rate row always shows zero tax; A1 stays zero in the total tax
                    ' below.
                    A1 = "0,00"
                    e.Graphics.DrawString(A1 & ",00", DFont2, Brushes.Black, 300 - Int(A1.ToString.Length) * 5 + x, 873)


                    Appoggio = VA2.ToString.Substring(0, VA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(VA2, ",")) = 1 Then
                        If VA2.ToString.LastIndexOf(",") = VA2.ToString.Length - 2 Then
                            x = 10 : APPINIZIO = "0"
                        ElseIf Appoggio.LastIndexOf(",") = Appoggio.Length - 1 Then
                            x = 20 : APPINIZIO = "00"
                        Else : APPINIZIO = ""
                        End If
                    Else
                        x = 0 : APPINIZIO = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", DFont2, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(VA2 & APPINIZIO, DFont2, Brushes.Black, 210 - Int(Appoggio.ToString.Length) * 5 + x, 895)
                    ' Tax base is the column 5 sum minus the column 7 sum, times the rate: 100 and
                    ' 10 at 22 give 90 / 100 * 22 = 19.8, printed "19,80".
                    A2 = (VA2 - ST2) / 100 * FIVA2
                    ' Rounding to two decimals, with halves away from zero, keeps the printed tax
                    ' and the total tax built from it in cents.
                    A2 = Math.Round(A2, 2, MidpointRounding.AwayFromZero)

                    'IMPOSTA
                    APPINIZIO = A2.ToString.Substring(0, A2.ToString.IndexOf(",") + 2)
                    ' The same padding rule as the taxable amounts, with the roles of Appoggio and
                    ' APPINIZIO swapped.
                    If UBound(Split(A2, ",")) = 1 Then
                        If A2.ToString.LastIndexOf(",") = A2.ToString.Length - 2 Then
                            x = 10 : Appoggio = "0"
                        ElseIf APPINIZIO.LastIndexOf(",") = APPINIZIO.Length - 1 Then
                            x = 20 : Appoggio = "00"
                        Else : Appoggio = ""
                        End If
                    Else
                        x = 0 : Appoggio = ",00"
                    End If
                    e.Graphics.DrawString(A2 & Appoggio, DFont2, Brushes.Black, 300 - Int(APPINIZIO.ToString.Length) * 5 + x, 895)

                    ' The third rate row repeats the second at y 917.
                    Appoggio = VA3.ToString.Substring(0, VA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(VA3, ",")) = 1 Then
                        If VA3.ToString.LastIndexOf(",") = VA3.ToString.Length - 2 Then
                            x = 10 : APPINIZIO = "0"
                        ElseIf Appoggio.LastIndexOf(",") = Appoggio.Length - 1 Then
                            x = 20 : APPINIZIO = "00"
                        Else : APPINIZIO = ""
                        End If
                    Else
                        x = 0 : APPINIZIO = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", DFont2, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(VA3 & APPINIZIO, DFont2, Brushes.Black, 210 - Int(Appoggio.ToString.Length) * 5 + x, 917)

                    ' Same computation as the second rate, with the third rate's sums.
                    A3 = (VA3 - ST3) / 100 * FIVA3
                    A3 = Math.Round(A3, 2, MidpointRounding.AwayFromZero)

                    'IMPOSTA
                    APPINIZIO = A3.ToString.Substring(0, A3.ToString.IndexOf(",") + 2)
                    If UBound(Split(A3, ",")) = 1 Then
                        If A3.ToString.LastIndexOf(",") = A3.ToString.Length - 2 Then
                            x = 10 : Appoggio = "0"
                        ElseIf APPINIZIO.LastIndexOf(",") = APPINIZIO.Length - 1 Then
                            x = 20 : Appoggio = "00"
                        Else : Appoggio = ""
                        End If
                    Else
                        x = 0 : Appoggio = ",00"
                    End If
                    e.Graphics.DrawString(A3 & Appoggio, DFont2, Brushes.Black, 300 - Int(APPINIZIO.ToString.Length) * 5 + x, 917)

                    ' The fourth rate row uses IMponibileiva as its sizing text and is drawn at y
                    ' 939.
                    IMponibileiva = VA4.ToString.Substring(0, VA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(IMponibileiva, ",")) = 1 Then
                        If VA4.ToString.LastIndexOf(",") = VA4.ToString.Length - 2 Then
                            x = 10 : Appoggio = "0"
                        ElseIf IMponibileiva.LastIndexOf(",") = IMponibileiva.Length - 1 Then
                            x = 20 : Appoggio = "00"
                        Else : Appoggio = ""
                        End If
                    Else
                        x = 0 : Appoggio = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", DFont2, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(VA4 & Appoggio, DFont2, Brushes.Black, 210 - Int(IMponibileiva.ToString.Length) * 5 + x, 939)

                    ' Same computation for the fourth rate, with T4 as its column 7 sum.
                    A4 = (VA4 - T4) / 100 * FIVA4
                    A4 = Math.Round(A4, 2, MidpointRounding.AwayFromZero)

                    'IMPOSTA
                    IVAT4 = A4.ToString.Substring(0, A4.ToString.IndexOf(",") + 2)
                    If UBound(Split(A4, ",")) = 1 Then
                        If A4.ToString.LastIndexOf(",") = A4.ToString.Length - 2 Then
                            x = 10 : Appoggio = "0"
                        ElseIf IVAT4.LastIndexOf(",") = IVAT4.Length - 1 Then
                            x = 20 : Appoggio = "00"
                        Else : Appoggio = ""
                        End If
                    Else
                        x = 0 : Appoggio = ",00"
                    End If

                    ' The last tax amount closes the four-row table at y 873 to 939.
                    e.Graphics.DrawString(A4 & Appoggio, DFont2, Brushes.Black, 300 - Int(IVAT4.ToString.Length) * 5 + x, 939)
                End If
            Next

            '############APPOGGI ANCHE ALL AREA SOTTO DELL INTESTATARIO COME DA VECCHIA GESTIONE, NON CAMBIAMO LE PROCEDURE##########################
            ImponSomma = ST1 + ST2 + ST3 + T4

            'IMPONIBILE TOTALE
            TOTImp = ImponSomma.ToString.Substring(0, ImponSomma.ToString.IndexOf(",") + 2)
            ' The column 7 sums of the four matched rates are printed at y 807, padded like the
            ' table values.
            If UBound(Split(ImponSomma, ",")) = 1 Then
                If ImponSomma.ToString.LastIndexOf(",") = ImponSomma.ToString.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf TOTImp.LastIndexOf(",") = TOTImp.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If

            e.Graphics.DrawString(ImponSomma & Appoggio, DFont2, Brushes.Black, 250 - Int(TOTImp.ToString.Length) * 5 + x, 807)

            'IMPOSTE TOTALE
            ToT = VA1 + VA2 + VA3 + VA4

            ' ToT adds the four column 5 sums and is printed at x 90 on the same y 807 line.
            TOTADD = ToT.ToString.Substring(0, ToT.ToString.IndexOf(",") + 2)
            If UBound(Split(ToT, ",")) = 1 Then
                If ToT.ToString.LastIndexOf(",") = ToT.ToString.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf TOTADD.LastIndexOf(",") = TOTADD.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(ToT & Appoggio, DFont2, Brushes.Black, 90 - Int(TOTADD.ToString.Length) * 5 + x, 807)

            ' Multiplying by 1 converts the text to a number. An empty box counts as 0; a
            ' non-numeric box raises an error that goes to Chiudi1.
            totfat = ToT - ImponSomma + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            ' The sum is ToT minus ImponSomma plus the values typed in boxes 15, 16 and 17, and is
            ' printed at 700 on y 807.
            APPfine = totfat.ToString.Substring(0, totfat.ToString.IndexOf(",") + 2)

            If UBound(Split(totfat, ",")) = 1 Then
                If totfat.ToString.LastIndexOf(",") = totfat.ToString.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf APPfine.LastIndexOf(",") = APPfine.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(totfat & Appoggio, DFont2, Brushes.Black, 700 - Int(totfat.ToString.Length) * 5 + x, 807)

            ' The total tax on y 840 adds only A1 to A4, already rounded, so it equals the sum of
            ' the printed tax rows.
            IVAImponibile = A1 + A2 + A3 + A4

            IVAT = IVAImponibile.ToString.Substring(0, IVAImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(IVAImponibile, ",")) = 1 Then
                If IVAImponibile.ToString.LastIndexOf(",") = IVAImponibile.ToString.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf IVAT.LastIndexOf(",") = IVAT.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(IVAImponibile & Appoggio, DFont2, Brushes.Black, 595 - Int(IVAT.ToString.Length) * 5 + x, 840)

            PrzzZZZ = totfat + IVAImponibile
            PrzzZZZ = DataGridView3.Item(1, 0).Value
            ' The figure printed at 700 on y 840 is the value from DataGridView3 column 1, row 0,
            ' padded with ",00" when it has no comma.
            If UBound(Split(PrzzZZZ, ",")) = 1 Then
                x = 20 : Appoggio = ""
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(PrzzZZZ & Appoggio, DFont2, Brushes.Black, 700 - Int(PrzzZZZ.ToString.Length) * 5 + x, 840)

            ' The three boxes are printed as typed at fixed x positions 100, 250 and 430, padded
            ' to two decimals by the same comma rule.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Appoggio, DFont2, Brushes.Black, 100, 840)


            ' Box 16 follows the same padding as box 15, printed at x 250.
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Appoggio, DFont2, Brushes.Black, 250, 840)

            ' Box 17 follows the same padding, printed at x 430.
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x = 10 : Appoggio = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x = 20 : Appoggio = "00"
                Else : Appoggio = ""
                End If
            Else
                x = 0 : Appoggio = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Appoggio, DFont2, Brushes.Black, 430, 840)


            ' Ending the job also resets the paging state, so a new print of the same form starts
            ' again from the first page and the first grid row.
            e.HasMorePages = False
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : NumeroRighe = 0
            ' NumeroRighe counts print rows per item as (length - 1) \ 35 + 1, the same count the
            ' drawing loop consumes through i.
            For u As Integer = 0 To DataGridView1.Rows.Count - 1

                ' Rows are counted here as (length - 1) \ 35 + 1 per item, so a 70-character
                ' description counts 3.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(u).Cells(3).Value.ToString().Length - 1) \ 35 + 1)

            Next
            ' Subtracting 0.01 before Int gives whole pages: 40 rows at 20 per page give Int(2.99)
            ' = 2, and 41 give Int(3.04) = 3.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
        Else
            ' Setting HasMorePages makes the PrintDocument raise this event again, and the
            ' incremented NumPagParziale selects the next page's rows.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' On the normal path the connection is closed here, and execution then runs into Chiudi1
        ' with no error set.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Chiudi1:
        ' Err.Number is non-zero only when a fault after the GoTo jumped here.
        If Err.Number <> 0 Then
            ' The reader may already be closed if the fault came after the issuer block.
            If MyDataReader IsNot Nothing AndAlso Not MyDataReader.IsClosed Then MyDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The counters are reset so a later print starts from the first page; NumeroRighe and
            ' NumPagine keep their values.
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0
            ' In your error handler:
            MsgBox("Unexpected error" & Err.Number.ToString() + " in Form " + Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the application folder with day/month/year,
            ' hour:minute, error number, Err.Erl, form name and description.
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)


        Else
            ' Else portion of On Error GoTo 
        End If
        ' The fonts are disposed on both the normal and the error path, since both reach this
        ' line.
        DFont.Dispose() : DFont2.Dispose() : DFont2b.Dispose() : DFont3.Dispose() : DFont4.Dispose() : DFont5.Dispose()

    End Sub


End Class
