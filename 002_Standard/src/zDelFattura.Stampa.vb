' Prints one page of an invoice each time the print document raises its PrintPage event, and keeps
' page state in form-level counters between calls. It finds the invoice ID from the number, year
' and series combo boxes, then prints the issuer header from the database. The customer, date,
' payment and notes come from the form's controls, and the line items come from DataGridView1 at
' 20 rows per page. On the final page it adds up amounts by VAT rate and prints the tax, expense
' and grand-total blocks. It then resets the counters so the next print job starts again at page
' 1. Any error after setup shows a message, appends a line to Error.log and ends the job with the
' same reset.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

    'EVENTI PER LA STAMPA/////////////////////////////////////////////////////////////////////////////////
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Errors while opening the connection, creating fonts or drawing the background are
        ' skipped at this stage, so the page still prints without the background image.
        On Error Resume Next
        Dim SqlCmd As New MySqlCommand
        ' The connection is opened per page and closed at the end of the page or in the error
        ' block, so each PrintPage call brings it back to the state it needs.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        SqlCmd.Connection = objConnection

        ' VirgolaS is an extra x shift and VirgolaS1 a text suffix. Together they pad amounts to
        ' two decimals and nudge them right so the digits line up.
        Dim VirgolaS As Integer = 0
        Dim VirgolaS1 As String

        Dim Ritorno As String
        ' All six fonts are disposed at the end of the handler, on both the normal path and the
        ' error path.
        Dim New10 As New System.Drawing.Font("Arial", 8)
        Dim New11 As New System.Drawing.Font("Arial", 10)
        Dim New11B As New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim New12 As New System.Drawing.Font("Arial", 10)

        Dim New16B As New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim New7B As New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ' The background image fills the 800x1200 page first, so everything drawn after it sits on
        ' top.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, an error jumps straight to L0. The rest of the page is skipped, the
        ' counters and the connection are reset there, and printing stops.
        On Error GoTo L0

        'guardo se ho le informazioni sul cliente
        'PER STAMPARE DEVO TROVARE L'ID
        Dim sSQL As String
        Dim IDprint As Integer
        ' The invoice is identified by number, year and series together. The same three values are
        ' printed later as the invoice number.
        sSQL = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        Dim Comm As MySqlCommand
        Comm = New MySqlCommand(sSQL, objConnection)
        Comm.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        Comm.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Comm.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim Legg As MySqlDataReader
        Legg = Comm.ExecuteReader
        ' The result of Read is not checked. If no invoice matches, reading Item(0) raises an
        ' error, and the handler jumps to L0 without printing the rest of the page.
        Legg.Read()
        IDprint = CInt(Legg.Item(0))
        Legg.Close()

        ' IDprint is an Integer, so only a number can be concatenated into this query.
        sSQL = "Select * FROM IntestazioneFattura Where Fattura=" & IDprint

        Dim Cmd As MySqlCommand
        Cmd = New MySqlCommand(sSQL, objConnection)
        Dim Dr As MySqlDataReader
        Dr = Cmd.ExecuteReader
        Dr.Read()
        Dim Logo As String
        ' Column 10 is treated as a file path to a logo image. If no file exists there, the header
        ' is printed without a logo and in a larger font.
        Logo = Dr.Item(10)
        Dim Exist As Boolean
        Exist = File.Exists(Logo)
        ' With a logo, the header lines are 7pt bold and start at y 111 below the 200x100 logo, 10
        ' units apart. Without one, they are 11pt bold from y 20, 25 units apart.
        If Exist = True Then
            Dim ImgLogo As Image = Image.FromFile(Logo)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' The image is disposed right after drawing so the logo file is not held open between
            ' pages.
            ImgLogo.Dispose()
            Ritorno = Dr.Item(1).ToString
            e.Graphics.DrawString(Ritorno, New7B, Brushes.Black, 40, 111)
            Ritorno = Dr.Item(2).ToString & "   N° " & Dr.Item(3).ToString
            e.Graphics.DrawString(Ritorno, New7B, Brushes.Black, 40, 121)
            Ritorno = "CAP " & Dr.Item(4).ToString & " - " & Dr.Item(5).ToString & " - " & Dr.Item(6).ToString
            e.Graphics.DrawString(Ritorno, New7B, Brushes.Black, 40, 131)
            Ritorno = "Piva " & Dr.Item(7).ToString & " - CF " & Dr.Item(8).ToString
            e.Graphics.DrawString(Ritorno, New7B, Brushes.Black, 40, 141)
            ' The last header line is printed only when column 9 is not empty.
            If Dr.Item(9).ToString <> "" Then
                Ritorno = "Reg. Sanità N° " & Dr.Item(9).ToString
                e.Graphics.DrawString(Ritorno, New7B, Brushes.Black, 40, 151)
            End If
        Else
            Ritorno = Dr.Item(1).ToString
            e.Graphics.DrawString(Ritorno, New11B, Brushes.Black, 40, 20)
            Ritorno = Dr.Item(2).ToString & "   N° " & Dr.Item(3).ToString
            e.Graphics.DrawString(Ritorno, New11B, Brushes.Black, 40, 45)
            Ritorno = "CAP " & Dr.Item(4).ToString & " - " & Dr.Item(5).ToString & " - " & Dr.Item(6).ToString
            e.Graphics.DrawString(Ritorno, New11B, Brushes.Black, 40, 70)
            Ritorno = "Piva " & Dr.Item(7).ToString & " - CF " & Dr.Item(8).ToString
            e.Graphics.DrawString(Ritorno, New11B, Brushes.Black, 40, 95)
            If Dr.Item(9).ToString <> "" Then
                Ritorno = "Reg. Sanità N° " & Dr.Item(9).ToString
                e.Graphics.DrawString(Ritorno, New11B, Brushes.Black, 40, 120)
            End If
        End If
        ' The reader must be closed before another command runs on the same MySQL connection,
        ' which allows one open reader at a time.
        Dr.Close()

        'Indirizzo cliente
        Ritorno = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The customer block is printed on the right half of the page, starting at x 450.
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 450, 40)
        Ritorno = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 450, 60)
        Ritorno = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 450, 80)

        'Partita Iva cliente
        Ritorno = TextBox8.Text
        ' The customer's VAT number and tax code share the row at y 175 with the invoice number,
        ' date and page counter.
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 505, 175)
        'CF Cliente
        Ritorno = TextBox9.Text
        e.Graphics.DrawString(Ritorno, New10, Brushes.Black, 640, 175)

        'intestazione data fattura
        Dim data As DateTime = CStr(GIORNO) + "/" + CStr(ComboBox9.Text) + "/" + ComboBox1.Text

        'Riga Fattura e Numero Fattura
        Ritorno = "Fattura"
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 40, 175)
        ' Invoices before 2013 print as number/series. From 2013 on, they print as
        ' number/year/series.
        If Int(ComboBox1.Text) < 2013 Then
            ' Only a single space counts as "no series". Any other text, including an empty
            ' string, is appended after a slash.
            If ComboBox10.Text <> " " Then
                Ritorno = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                Ritorno = ComboBox7.Text
            End If
            e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 210, 175)
        Else
            If ComboBox10.Text <> " " Then
                Ritorno = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                Ritorno = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            ' The x position moves left 5 units per character so the number ends near x 210. For
            ' example "12/2014/A" has 9 characters and starts at x 165.
            e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 210 - Ritorno.Length * 5, 175)
        End If
        ' data is a DateTime, so assigning it to a string formats it with the current culture's
        ' date format.
        Ritorno = data
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 280, 175)

        ' Prints the current page over the total, for example "2/3".
        Ritorno = CStr(NumPagParziale) & "/" & CStr(NumPagine)
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 375, 175)

        'Riga pagamento
        Ritorno = ComboBox4.Text
        e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 40, 240)
        ' The TextBox23 line is printed only when it has text, and it goes at y 205 above the
        ' payment text at y 240.
        If TextBox23.Text <> "" Then
            Ritorno = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 40, 205)
        End If

        If CheckBox4.Checked = True Then
            Ritorno = "Iva per Cassa"
            e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 265, 205)
        End If

        ' The exemption line is printed only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            Ritorno = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 40, 963)
        End If

        If CheckBox5.Checked = True Then
            Ritorno = "Prodotto con marcatura"
            e.Graphics.DrawString(Ritorno, New11, Brushes.Black, 40, 1010)
            ' The image is drawn in a 50x30 box at (200,1000), and the four lines below frame
            ' exactly that box.
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)

            Dim point1 As New Point(200, 1000)
            Dim point2 As New Point(250, 1000)
            Dim point3 As New Point(250, 1030)
            Dim point4 As New Point(200, 1030)

            e.Graphics.DrawLine(Pens.Black, point1, point2)
            e.Graphics.DrawLine(Pens.Black, point2, point3)
            e.Graphics.DrawLine(Pens.Black, point3, point4)
            e.Graphics.DrawLine(Pens.Black, point4, point1)

        End If

        'contenuto fattura

        If NumPagParziale >= NumPagine Then
            ' Each page covers rows STARTC to ENDC-1. A middle page moves the window 20 rows on,
            ' and the last page runs to NumeroRighe. For example, 45 rows give rows 0-19, then
            ' 20-39, then 40-44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' j is the row's index in the whole grid. Subtracting (page-1)*500 puts the first row of
        ' every page at y 280, so j=20 on page 2 also lands at y 280.
        For j As Integer = STARTC To ENDC - 1

            ' This is the same test as RIGHEfatte < NumeroRighe. It stops drawing only once every
            ' row has been printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Cells 0 and 1 are printed together, only when cell 1 is not "0". They are
                ' shifted left 5 units per character of cell 1.
                If DataGridView1.Rows(j).Cells(1).Value <> "0" Then


                    e.Graphics.DrawString(DataGridView1.Rows(j).Cells(0).Value & " " & DataGridView1.Rows(j).Cells(1).Value, New11, Brushes.Black, 460 - (Int(DataGridView1.Rows(j).Cells(1).Value.ToString.Length) * 5), 280 + (j * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                e.Graphics.DrawString(DataGridView1.Rows(j).Cells(2).Value, New11, Brushes.Black, 40, 280 + (j * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(j).Cells(3).Value, New11, Brushes.Black, 148, 280 + (j * 25) - ((NumPagParziale - 1) * 20 * 25))
                'verifica virgole
                If UBound(Split(DataGridView1.Rows(j).Cells(4).Value.ToString, ",")) = 1 Then
                    VirgolaS = 20
                    VirgolaS1 = ""
                Else
                    VirgolaS = 0
                    VirgolaS1 = ",00"
                End If
                ' Amounts equal to "0,00" are left blank on the line.
                If DataGridView1.Rows(j).Cells(4).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(j).Cells(4).Value & VirgolaS1, New11, Brushes.Black, 580 - (Int(DataGridView1.Rows(j).Cells(4).Value.ToString.Length) * 5) + VirgolaS, 280 + (j * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                'verifica virgole
                If UBound(Split(DataGridView1.Rows(j).Cells(5).Value.ToString, ",")) = 1 Then
                    VirgolaS = 20
                    VirgolaS1 = ""
                Else
                    VirgolaS = 0
                    VirgolaS1 = ",00"
                End If
                If DataGridView1.Rows(j).Cells(5).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(j).Cells(5).Value & VirgolaS1, New11, Brushes.Black, 700 - (Int(DataGridView1.Rows(j).Cells(5).Value.ToString.Length) * 5) + VirgolaS, 280 + (j * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                ' RIGHEfatte records how many rows have been printed so far across pages.
                RIGHEfatte = j + 1
            End If

        Next

        ' Totals are printed only on the final page. The summing loop below runs over every grid
        ' row, not only the rows of this page.
        If NumPagParziale >= NumPagine Then
            'mostro i dati finali

            Dim Iva4 As Double = 0
            Dim Sconto1Prezzo As Double = 0
            Dim Iva2 As Double = 0
            Dim Sconto3 As Double = 0
            Dim Iva1 As Double = 0
            Dim Sconto1 As Double = 0
            Dim Iva3 As Double = 0
            Dim Sconto2 As Double = 0
            Dim TotaleIvaSconto As Double = 0
            Dim TotaleIvaSconto5 As Double = 0
            Dim TotaleIvaSconto3T As Double = 0
            Dim TotaleIvaSconto4T As Double = 0
            Dim TotaleIvaSconto5T As Double = 0


            For i As Integer = 0 To DataGridView1.RowCount - 1

                ' The rate in cell 6 is compared as text with FIVA1 to FIVA4. Cell 5 is summed
                ' into Iva1-Iva4 and cell 7 into TotaleIvaSconto5, 5T, 4T and 3T, in that order.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case FIVA1
                        Iva1 = Iva1 + DataGridView1.Rows(i).Cells(5).Value
                        TotaleIvaSconto5 = TotaleIvaSconto5 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA2
                        Iva2 = Iva2 + DataGridView1.Rows(i).Cells(5).Value
                        TotaleIvaSconto5T = TotaleIvaSconto5T + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA3
                        Iva3 = Iva3 + DataGridView1.Rows(i).Cells(5).Value
                        TotaleIvaSconto4T = TotaleIvaSconto4T + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA4
                        Iva4 = Iva4 + DataGridView1.Rows(i).Cells(5).Value
                        TotaleIvaSconto3T = TotaleIvaSconto3T + DataGridView1.Rows(i).Cells(7).Value


                End Select
                ' This running total includes rows of any rate, but it is replaced after the loop
                ' by the sum of the four rate groups only.
                TotaleIvaSconto = TotaleIvaSconto + DataGridView1.Rows(i).Cells(7).Value

                ' On the final page ENDC equals NumeroRighe, so this block runs once, at the last
                ' row, after all rate sums are complete.
                If i = ENDC - 1 Then
                    ' Keeps the text up to one digit after the comma, and its length sets the x
                    ' offset. For example 123,45 becomes "123,4". With no comma the whole text is
                    ' kept.
                    Dim PrezzoStringaCorretta As String = Mid(Iva1, 1, InStr(Iva1 & ",", ",") + 1)
                    ' With a comma and one decimal, "0" is appended and the shift is 10, so 12,5
                    ' prints as "12,50". With two decimals nothing is appended. With no comma,
                    ' ",00" is appended, so 22 prints as "22,00". The comma tests assume the
                    ' current culture writes decimals with a comma.
                    If UBound(Split(Iva1, ",")) = 1 Then
                        If PrezzoStringaCorretta.LastIndexOf(",") = PrezzoStringaCorretta.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Iva1).LastIndexOf(",") = CStr(Iva1).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf PrezzoStringaCorretta.LastIndexOf(",") = PrezzoStringaCorretta.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    ' The first rate's row also shows the ComboBox6 text next to the percentage.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, New11, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Iva1 & VirgolaS1, New11, Brushes.Black, 210 - (Int(PrezzoStringaCorretta.ToString.Length) * 5) + VirgolaS, 873)

                    'l'iva è già scorporata non tutto l'imponibile su cui calcolare l'iva è scontato sul totale
                    VirgolaS = 0
                    ' The string is converted to a Double through the current culture, so the
                    ' first rate's tax is always printed as "0,00".
                    Sconto1Prezzo = "0,00"
                    e.Graphics.DrawString(Sconto1Prezzo & ",00", New11, Brushes.Black, 300 - (Int(Sconto1Prezzo.ToString.Length) * 5) + VirgolaS, 873)
                    Dim PrezzoStringaCorretta1 As String = Mid(Iva2, 1, InStr(Iva2 & ",", ",") + 1)
                    If UBound(Split(Iva2, ",")) = 1 Then
                        If PrezzoStringaCorretta1.LastIndexOf(",") = PrezzoStringaCorretta1.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Iva2).LastIndexOf(",") = CStr(Iva2).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf PrezzoStringaCorretta1.LastIndexOf(",") = PrezzoStringaCorretta1.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", New11, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Iva2 & VirgolaS1, New11, Brushes.Black, 210 - (Int(PrezzoStringaCorretta1.ToString.Length) * 5) + VirgolaS, 895)
                    'sconto
                    Sconto1 = (Iva2 - TotaleIvaSconto5T) / 100 * FIVA2
                    ' The tax is rounded to cents with halves rounded away from zero, so 2.345
                    ' becomes 2.35.
                    Sconto1 = Math.Round(Sconto1, 2, MidpointRounding.AwayFromZero)
                    Dim Sconto1S As String = Mid(Sconto1, 1, InStr(Sconto1 & ",", ",") + 1)
                    If UBound(Split(Sconto1, ",")) = 1 Then
                        If Sconto1S.LastIndexOf(",") = Sconto1S.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Sconto1).LastIndexOf(",") = CStr(Sconto1).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf Sconto1S.LastIndexOf(",") = Sconto1S.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    e.Graphics.DrawString(Sconto1 & VirgolaS1, New11, Brushes.Black, 300 - (Int(Sconto1S.ToString.Length) * 5) + VirgolaS, 895)

                    'terza iva

                    Dim PrezzoStringaCorretta3 As String = Mid(Iva3, 1, InStr(Iva3 & ",", ",") + 1)
                    If UBound(Split(Iva3, ",")) = 1 Then
                        If PrezzoStringaCorretta3.LastIndexOf(",") = PrezzoStringaCorretta3.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Iva3).LastIndexOf(",") = CStr(Iva3).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf PrezzoStringaCorretta3.LastIndexOf(",") = PrezzoStringaCorretta3.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", New11, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Iva3 & VirgolaS1, New11, Brushes.Black, 210 - (Int(PrezzoStringaCorretta3.ToString.Length) * 5) + VirgolaS, 917)
                    'sconto
                    Sconto2 = (Iva3 - TotaleIvaSconto4T) / 100 * FIVA3
                    Sconto2 = Math.Round(Sconto2, 2, MidpointRounding.AwayFromZero)
                    Dim Sconto2S As String = Mid(Sconto2, 1, InStr(Sconto2 & ",", ",") + 1)
                    If UBound(Split(Sconto2, ",")) = 1 Then
                        If Sconto2S.LastIndexOf(",") = Sconto2S.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Sconto2).LastIndexOf(",") = CStr(Sconto2).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf Sconto2S.LastIndexOf(",") = Sconto2S.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    e.Graphics.DrawString(Sconto2 & VirgolaS1, New11, Brushes.Black, 300 - (Int(Sconto2S.ToString.Length) * 5) + VirgolaS, 917)
                    'quarta iva
                    Dim PrezzoStringaCorretta4 As String = Mid(Iva4, 1, InStr(Iva4 & ",", ",") + 1)
                    ' The test runs on the truncated text here, which still contains the comma, so
                    ' the branch chosen is the same as for Iva4 itself.
                    If UBound(Split(PrezzoStringaCorretta4, ",")) = 1 Then
                        If PrezzoStringaCorretta4.LastIndexOf(",") = PrezzoStringaCorretta4.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Iva4).LastIndexOf(",") = CStr(Iva4).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf PrezzoStringaCorretta4.LastIndexOf(",") = PrezzoStringaCorretta4.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", New11, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Iva4 & VirgolaS1, New11, Brushes.Black, 210 - (Int(PrezzoStringaCorretta4.ToString.Length) * 5) + VirgolaS, 939)
                    'sconto
                    Sconto3 = (Iva4 - TotaleIvaSconto3T) / 100 * FIVA4
                    Sconto3 = Math.Round(Sconto3, 2, MidpointRounding.AwayFromZero)
                    Dim Sconto3S As String = Mid(Sconto3, 1, InStr(Sconto3 & ",", ",") + 1)
                    If UBound(Split(Sconto3, ",")) = 1 Then
                        If Sconto3S.LastIndexOf(",") = Sconto3S.Length - 2 Then
                            VirgolaS = 10
                            If CStr(Sconto3).LastIndexOf(",") = CStr(Sconto3).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                        ElseIf Sconto3S.LastIndexOf(",") = Sconto3S.Length - 1 Then
                            VirgolaS = 20
                            VirgolaS1 = "00"
                        Else
                            VirgolaS1 = ""
                        End If

                    Else
                        VirgolaS = 0
                        VirgolaS1 = ",00"
                    End If
                    e.Graphics.DrawString(Sconto3 & VirgolaS1, New11, Brushes.Black, 300 - (Int(Sconto3S.ToString.Length) * 5) + VirgolaS, 939)
                End If
                'fine stampa iva codice, sconto e lordo

            Next
            ' Rows whose rate matched none of FIVA1 to FIVA4 drop out of this total.
            TotaleIvaSconto = TotaleIvaSconto5 + TotaleIvaSconto5T + TotaleIvaSconto4T + TotaleIvaSconto3T
            Dim TotaleIvaSconto6 As String = Mid(TotaleIvaSconto, 1, InStr(TotaleIvaSconto & ",", ",") + 1)
            If UBound(Split(TotaleIvaSconto, ",")) = 1 Then
                If TotaleIvaSconto6.LastIndexOf(",") = TotaleIvaSconto6.Length - 2 Then
                    VirgolaS = 10
                    If CStr(TotaleIvaSconto).LastIndexOf(",") = CStr(TotaleIvaSconto).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                ElseIf TotaleIvaSconto6.LastIndexOf(",") = TotaleIvaSconto6.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            ' The cell-7 total is placed left of x 250 on the y 807 line.
            e.Graphics.DrawString(TotaleIvaSconto & VirgolaS1, New11, Brushes.Black, 250 - (Int(TotaleIvaSconto6.ToString.Length) * 5) + VirgolaS, 807)

            'Prezzo Lordo il totale qua potrebbe essere errato non ho il prezzo lordo a questo punto
            Dim Totale As Object = Iva1 + Iva2 + Iva3 + Iva4
            ' The amount total is the sum of the four rate groups of cell 5, held as an Object and
            ' formatted the same way.
            Dim Totale1 As String = Mid(Totale, 1, InStr(Totale & ",", ",") + 1)
            If UBound(Split(Totale, ",")) = 1 Then
                If Totale1.LastIndexOf(",") = Totale1.Length - 2 Then
                    VirgolaS = 10
                    If CStr(Totale).LastIndexOf(",") = CStr(Totale).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                ElseIf Totale1.LastIndexOf(",") = Totale1.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            ' The amount total is placed left of x 90 on the same y 807 line.
            e.Graphics.DrawString(Totale & VirgolaS1, New11, Brushes.Black, 90 - (Int(Totale1.ToString.Length) * 5) + VirgolaS, 807)

            'SPESE
            Dim TotaleCompleto As Double
            ' The three expense boxes are converted from text through the current culture. An
            ' empty box counts as 0; a non-numeric box raises an error and jumps to L0, so the
            ' totals are not finished.
            TotaleCompleto = Totale - TotaleIvaSconto + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text * 1.0)) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text * 1.0)) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text * 1.0))
            ' For example, Totale 100, TotaleIvaSconto 10 and a transport box of 5 give 95.
            Dim TotaleStringaCorretta As String = Mid(TotaleCompleto, 1, InStr(TotaleCompleto & ",", ",") + 1)
            If UBound(Split(TotaleCompleto, ",")) = 1 Then
                If TotaleStringaCorretta.LastIndexOf(",") = TotaleStringaCorretta.Length - 2 Then
                    VirgolaS = 10
                    If CStr(TotaleCompleto).LastIndexOf(",") = CStr(TotaleCompleto).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                ElseIf TotaleStringaCorretta.LastIndexOf(",") = TotaleStringaCorretta.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            ' The x offset here uses the full text length, not the truncated text.
            e.Graphics.DrawString(TotaleCompleto & VirgolaS1, New11, Brushes.Black, 700 - (Int(TotaleCompleto.ToString.Length) * 5) + VirgolaS, 807)


            'Totale Imposta
            Dim ImportoIva As Double = Sconto1Prezzo + Sconto1 + Sconto2 + Sconto3
            ' ImportoIva adds up the four printed taxes. The first is always 0.
            Dim ImportoIva2 As String = Mid(ImportoIva, 1, InStr(ImportoIva & ",", ",") + 1)
            If UBound(Split(ImportoIva, ",")) = 1 Then
                If ImportoIva2.LastIndexOf(",") = ImportoIva2.Length - 2 Then
                    VirgolaS = 10
                    If CStr(ImportoIva).LastIndexOf(",") = CStr(ImportoIva).Length - 2 Then VirgolaS1 = "0" Else VirgolaS1 = ""
                ElseIf ImportoIva2.LastIndexOf(",") = ImportoIva2.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            e.Graphics.DrawString(ImportoIva & VirgolaS1, New11, Brushes.Black, 595 - (Int(ImportoIva2.ToString.Length) * 5) + VirgolaS, 840)

            'Totale Fattura
            Dim TotaleDaPagare As Object = CDbl(TotaleCompleto) + CDbl(ImportoIva)
            ' The printed grand total comes from column 1 of the first row of DataGridView3, and
            ' it replaces the sum computed just above.
            TotaleDaPagare = DataGridView3.Item(1, 0).Value

            ' Only the comma count is tested here. A value with one comma is shifted 20 right, and
            ' any other value gets ",00".
            If UBound(Split(TotaleDaPagare, ",")) = 1 Then

                VirgolaS = 20
                VirgolaS1 = ""
            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            e.Graphics.DrawString(TotaleDaPagare & VirgolaS1, New11, Brushes.Black, 700 - (Int(TotaleDaPagare.ToString.Length) * 5) + VirgolaS, 840)

            'stampa spese varie
            'trasporto
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' The expense boxes are formatted from their raw text. "5,5" becomes "5,50", "5,"
                ' becomes "5,00", and "5" or an empty box gets ",00".
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    VirgolaS = 10
                    VirgolaS1 = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            ' The first expense box prints at x 100, the second at x 250 and the third at x 430,
            ' all at y 840.
            e.Graphics.DrawString(TextBox15.Text & VirgolaS1, New11, Brushes.Black, 100, 840)

            ' The second box uses the same suffix rule as the first.
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    VirgolaS = 10
                    VirgolaS1 = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & VirgolaS1, New11, Brushes.Black, 250, 840)

            'bollo

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                ' The third box uses the same suffix rule as well.
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    VirgolaS = 10
                    VirgolaS1 = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    VirgolaS = 20
                    VirgolaS1 = "00"
                Else
                    VirgolaS1 = ""
                End If

            Else
                VirgolaS = 0
                VirgolaS1 = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & VirgolaS1, New11, Brushes.Black, 430, 840)


            ' These reset values are the state the first page expects, so the next print job
            ' starts again from row 0 on page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            'Qui resetto le variabili

            NumeroRighe = DataGridView1.Rows.Count
            ' The page count rounds rows/20 up. For example, 45 rows give Int(1 + 2.25 - 0.01) = 3
            ' pages, 40 rows give 2 and 0 rows give 0.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
        Else
            ' The print system calls this handler again for the next page, which continues from
            ' ENDC.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If
        ' On the normal path, the connection is closed after every page, whether or not more pages
        ' follow.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The normal path also reaches L0, but this block runs only when an error was raised after the
' trap was set.
L0:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' Adds one line to Error.log in the startup folder with day/month/year, hour:minute,
            ' error number, Erl, form name and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & CStr(Now.Hour) & ":" & CStr(Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Ends the job and resets the counters and the connection, the same as a finished
            ' final page, so a new print starts clean.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If 'un errore sulla stampa
        ' The fonts are released on both the normal and the error path.
        New10.Dispose()
        New11.Dispose()
        New11B.Dispose()
        New12.Dispose()
        New16B.Dispose()
        New7B.Dispose()
    End Sub
End Class
