' Prints a transport document (DDT) page by page onto PrintDocument1 for the zInsDDT form, and
' blocks typing in two combo boxes. The PrintPage handler draws a background image, then the
' company header from the first row of the DatiDDT table, then the recipient and document fields
' from the form's text boxes, then up to 20 grid rows per page. Paging state lives in the form
' fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte, which carry over
' between PrintPage calls. The handler advances these fields and sets HasMorePages until the last
' page, where it draws totals grouped by the rate column and resets them. Errors after setup jump
' to a handler that resets the same fields, shows a message and appends to Error.log.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

#Region "STAMPA DOCUMENTO"

    ''' <summary>
    ''' Runs once per printed page, and the print framework calls it again while HasMorePages is
    ''' True. Each page therefore depends on the paging fields left behind by the previous call.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Under Resume Next, a failure while opening the connection, creating fonts or drawing the
        ' background is skipped silently and drawing goes on.
        On Error Resume Next
        ' Opens the shared connection only when it is closed. The handler closes it again at the
        ' end, so each page opens and closes it once.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Str As String
        Dim mytext As String
        Dim cm = New MySqlCommand
        cm.Connection = objConnection
        Dim Hoffset As Integer
        Hoffset = 0
        ' All six fonts are created for every page and disposed at the end of the handler, on both
        ' the normal and the error path.
        Dim FontItem As New Font("Arial", 8) 'We set our font here for our Item Table
        Dim FontItem2 As New Font("Arial", 10)
        Dim FontItem3 As New Font("Arial", 11, FontStyle.Bold)
        Dim FontItem4 As New Font("Arial", 10)
        Dim FontItem5 As New Font("Arial", 16, FontStyle.Bold)
        Dim FontItem6 As New Font("Arial", 7, FontStyle.Bold)
        ' The background is drawn at the origin and scaled to 800x1200, so the text below, placed
        ' at fixed coordinates, lines up with the printed form image.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any error jumps to ErrorHandler, which resets the paging state and then
        ' runs the same cleanup as a normal page.
        On Error GoTo ErrorHandler
        ' Only the first row of DatiDDT is used, and its columns are read by position. Index 10
        ' holds the logo path, and indexes 1 to 9 feed the header lines labelled below (CAP, Piva,
        ' CF, Reg. Sanità).
        Dim strSql As String = "Select * FROM DatiDDT"
        Dim cmd As New MySqlCommand(strSql, objConnection)
        'Run command
        Dim read As MySqlDataReader = cmd.ExecuteReader
        ' The result of Read is not checked. If the table is empty, the indexed reads that follow
        ' throw, and the page goes to ErrorHandler.
        read.Read()

        'inserisco solo i dati dell'azienda
        Dim logoPath As String = read(10)

        ' When the logo file exists, the logo fills a 200x100 box at the top left and the company
        ' lines go below it in the small bold font, at y 111 to 151 in steps of 10. Otherwise the
        ' same lines are drawn in the 11pt bold font at y 20 to 120 in steps of 25.
        If System.IO.File.Exists(logoPath) Then
            Dim logo As Image = Image.FromFile(logoPath)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file locked while the image lives, so disposing it right
            ' after drawing releases the logo file.
            logo.Dispose()
            Str = read(1).ToString
            e.Graphics.DrawString(Str, FontItem6, Brushes.Black, 40, 111)
            Str = read(2).ToString + "   N° " + read(3).ToString
            e.Graphics.DrawString(Str, FontItem6, Brushes.Black, 40, 121)
            Str = "CAP " + read(4).ToString + " - " + read(5).ToString + " - " + read(6).ToString
            e.Graphics.DrawString(Str, FontItem6, Brushes.Black, 40, 131)
            Str = "Piva " + read(7).ToString + " - CF " + read(8).ToString
            e.Graphics.DrawString(Str, FontItem6, Brushes.Black, 40, 141)
            Str = "Reg. Sanità N° " + read(9).ToString
            e.Graphics.DrawString(Str, FontItem6, Brushes.Black, 40, 151)
        Else
            Str = read(1).ToString
            e.Graphics.DrawString(Str, FontItem3, Brushes.Black, 40, 20)
            Str = read(2).ToString + "   N° " + read(3).ToString
            e.Graphics.DrawString(Str, FontItem3, Brushes.Black, 40, 45)
            Str = "CAP " + read(4).ToString + " - " + read(5).ToString + " - " + read(6).ToString
            e.Graphics.DrawString(Str, FontItem3, Brushes.Black, 40, 70)
            Str = "Piva " + read(7).ToString + " - CF " + read(8).ToString
            e.Graphics.DrawString(Str, FontItem3, Brushes.Black, 40, 95)
            Str = "Reg. Sanità N° " + read(9).ToString
            e.Graphics.DrawString(Str, FontItem3, Brushes.Black, 40, 120)
        End If
        ' The reader is closed once the header is done; everything else on the page comes from
        ' form controls and grids.
        read.Close()
        'inserisco il DESTINATARIO

        Str = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 450, 40)
        Str = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 450, 60)
        Str = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 450, 80)

        ' inserisco il NUMERO e la DATA
        Str = TextBox8.Text
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 505, 175)
        Str = TextBox9.Text
        e.Graphics.DrawString(Str, FontItem, Brushes.Black, 640, 175)
        Str = "DDT"
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 40, 175)
        Str = TextBox1.Text
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 210, 175)
        Str = TextBox2.Text
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 280, 175)
        ' The page counter is shown as current/total, for example "2/3".
        Str = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 375, 175)


        Str = "Motivo del DDT : " + TextBox23.Text
        e.Graphics.DrawString(Str, FontItem2, Brushes.Black, 280, 235)
        Str = "Vettore : " + TextBox26.Text
        e.Graphics.DrawString(Str, FontItem, Brushes.Black, 40, 205)
        Str = "Porto : " + TextBox25.Text
        e.Graphics.DrawString(Str, FontItem, Brushes.Black, 280, 205)
        Str = "Destinazione : " + TextBox24.Text
        e.Graphics.DrawString(Str, FontItem, Brushes.Black, 505, 205)
        ' The date is built from its parts without zero padding, so 5 March prints as 5/3/
        ' followed by the year.
        Str = "Inizio Trasporto : " + DateTimePicker1.Value.Date.Day.ToString + "/" + DateTimePicker1.Value.Date.Month.ToString + "/" + DateTimePicker1.Value.Date.Year.ToString
        e.Graphics.DrawString(Str, FontItem, Brushes.Black, 40, 240)

        'TIMBRO E FIRMA
        Str = "Timbro e Firma"
        ' The stamp-and-signature label is drawn on every page, not only the last.
        e.Graphics.DrawString(Str, FontItem, Brushes.Black, 390, 860)

        'inserisco le righe del documento


        If NumPagParziale >= NumPagine Then
            'ultima pagina del documento
            STARTC = ENDC
            ' On the last page, the rows run from where the previous page stopped up to
            ' NumeroRighe. For example, with 45 rows on 3 pages, the ranges are 0-19, 20-39 and
            ' then 40-44.
            ENDC = NumeroRighe
        Else
            'altre pagine del documento
            STARTC = ENDC
            ' Every page before the last advances the window by exactly 20 rows.
            ENDC = ENDC + 20
        End If


        ' n is the absolute grid index. Subtracting (NumPagParziale-1)*20*25 from the y value
        ' restarts each page at y 280 with rows 25 units apart. For example, row 23 on page 2
        ' lands at 280+575-500 = 355, which is the fourth slot.
        For n = STARTC To ENDC - 1


            ' RIGHEfatte is set to n+1 after each drawn row, so this test only passes while fewer
            ' than NumeroRighe rows have been printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then


                ' Columns 0 and 1 are joined. The x value moves left 5 units per character of
                ' column 1, which roughly right-aligns the text near x 460.
                e.Graphics.DrawString(DataGridView1.Rows(n).Cells(0).Value & " " & DataGridView1.Rows(n).Cells(1).Value, FontItem2, Brushes.Black, 460 - (Int(DataGridView1.Rows(n).Cells(1).Value.ToString.Length) * 5), 280 + (n * 25) - ((NumPagParziale - 1) * 20) * 25)
                e.Graphics.DrawString(DataGridView1.Rows(n).Cells(2).Value, FontItem2, Brushes.Black, 40, 280 + (n * 25) - ((NumPagParziale - 1) * 20) * 25)
                e.Graphics.DrawString(DataGridView1.Rows(n).Cells(3).Value, FontItem2, Brushes.Black, 148, 280 + (n * 25) - ((NumPagParziale - 1) * 20) * 25)


                ' Splitting on the comma detects an existing decimal part. With exactly one comma,
                ' as in "12,5", the text prints unchanged and shifted 20 right. Otherwise ",00" is
                ' appended, so "12" prints as "12,00". This relies on a comma decimal separator.
                If UBound(Split(DataGridView1.Rows(n).Cells(4).Value.ToString(), ",")) = 1 Then
                    Hoffset = 20
                    mytext = ""
                Else
                    Hoffset = 0
                    mytext = ",00"

                End If

                ' Column 4 is right-aligned near x 580 in the same way, and column 5 near x 700.
                e.Graphics.DrawString(DataGridView1.Rows(n).Cells(4).Value & mytext, FontItem2, Brushes.Black, 580 - (Int(DataGridView1.Rows(n).Cells(4).Value.ToString.Length) * 5) + Hoffset, 280 + (n * 25) - ((NumPagParziale - 1) * 20) * 25)

                If UBound(Split(DataGridView1.Rows(n).Cells(5).Value.ToString(), ",")) = 1 Then
                    Hoffset = 20
                    mytext = ""
                Else
                    Hoffset = 0
                    mytext = ",00"

                End If
                e.Graphics.DrawString(DataGridView1.Rows(n).Cells(5).Value & mytext, FontItem2, Brushes.Black, 700 - (Int(DataGridView1.Rows(n).Cells(5).Value.ToString.Length) * 5) + Hoffset, 280 + (n * 25) - ((NumPagParziale - 1) * 20) * 25)
                RIGHEfatte = n + 1
            End If
        Next

        ' scrivo l'a capo della pagina
        If NumPagParziale >= NumPagine Then


            Dim TotaleED As Double = 0
            Dim DA4PER100 As Double = 0
            Dim AD10PER100 As Double = 0
            Dim AD20PER100 As Double = 0

            Dim IVA0PER100 As Double = 0
            Dim IVA4PER100 As Double = 0
            Dim IVA10PER100 As Double = 0
            Dim IVA20PER100 As Double = 0
            Dim BUONOACCONTO As Double = 0
            Dim BUONOACCONTOED As Double = 0
            Dim BUONOACCONTO4 As Double = 0
            Dim BUONOACCONTO10 As Double = 0
            Dim BUONOACCONTO20 As Double = 0
            Dim TOTAFA As String = ""
            Dim TOTAFA2 As String = ""
            Dim TOTIVA As String


            ' The totals loop walks every grid row, not only this page, so the totals cover the
            ' whole document. In column 6, "0" and "Esente" both go to the exempt bucket, and "4",
            ' "10" and "20" go to their own buckets.
            For i As Integer = 0 To DataGridView1.RowCount - 1

                'GESTIONE ESENTE
                Select Case (DataGridView1.Rows(i).Cells(6).Value.ToString)
                    Case "0"
                        TotaleED = TotaleED + DataGridView1.Rows(i).Cells(5).Value
                        BUONOACCONTOED = BUONOACCONTOED + DataGridView1.Rows(i).Cells(7).Value
                    Case "Esente"
                        TotaleED = TotaleED + DataGridView1.Rows(i).Cells(5).Value
                        BUONOACCONTOED = BUONOACCONTOED + DataGridView1.Rows(i).Cells(7).Value
                    Case "4"
                        DA4PER100 = DA4PER100 + DataGridView1.Rows(i).Cells(5).Value
                        BUONOACCONTO4 = BUONOACCONTO4 + DataGridView1.Rows(i).Cells(7).Value
                    Case "10"
                        AD10PER100 = AD10PER100 + DataGridView1.Rows(i).Cells(5).Value
                        BUONOACCONTO10 = BUONOACCONTO10 + DataGridView1.Rows(i).Cells(7).Value
                    Case "20"
                        AD20PER100 = AD20PER100 + DataGridView1.Rows(i).Cells(5).Value
                        BUONOACCONTO20 = BUONOACCONTO20 + DataGridView1.Rows(i).Cells(7).Value
                End Select
                ' This running sum is replaced after the loop by the sum of the four bucket
                ' advances. As a result, rows whose column 6 matches no case do not count in the
                ' printed advance.
                BUONOACCONTO = BUONOACCONTO + DataGridView1.Rows(i).Cells(7).Value

                ' The summary block is drawn once, at index ENDC-1, which on the last page equals
                ' the final row drawn. At that point every bucket holds rows 0 to ENDC-1.
                If i = ENDC - 1 Then


                    ' TOTAFA only sets the width used for alignment: the text up to one character
                    ' past the comma. For example, "123,45" gives "123,4", 5 characters, so x =
                    ' 210-25. With no comma, IndexOf returns -1 and just the first character is
                    ' kept.
                    TOTAFA = TotaleED.ToString.Substring(0, TotaleED.ToString.IndexOf(",") + 2)
                    If UBound(Split(TotaleED, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If

                    ' The summary rows are 22 units apart: exempt at y 873, then 4%, 10% and 20%
                    ' at 895, 917 and 939. Taxable amounts align near x 210 and tax amounts near x
                    ' 300.
                    e.Graphics.DrawString("Esente " + ComboBox6.Text, FontItem2, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TotaleED & mytext, FontItem2, Brushes.Black, 210 - (Int(TOTAFA.ToString.Length) * 5) + Hoffset, 873)

                    Hoffset = 0

                    IVA0PER100 = "0,00"
                    e.Graphics.DrawString(CType(IVA0PER100, String) + ",00", FontItem2, Brushes.Black, 300 - (Int(IVA0PER100.ToString.Length) * 5) + Hoffset, 873)


                    TOTAFA = DA4PER100.ToString.Substring(0, DA4PER100.ToString.IndexOf(",") + 2)
                    If UBound(Split(DA4PER100, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If
                    e.Graphics.DrawString("4%", FontItem2, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(DA4PER100 & mytext, FontItem2, Brushes.Black, 210 - (Int(TOTAFA.ToString.Length) * 5) + Hoffset, 895)

                    ' Tax is charged on the bucket minus its advance. For example, 150 with an
                    ' advance of 50 gives (100/100)*4 = 4. Rounding to 2 decimals with
                    ' AwayFromZero turns 0.125 into 0.13.
                    IVA4PER100 = ((DA4PER100 - BUONOACCONTO4) / 100) * 4

                    IVA4PER100 = Math.Round(IVA4PER100, 2, MidpointRounding.AwayFromZero)
                    TOTIVA = IVA4PER100.ToString.Substring(0, IVA4PER100.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA4PER100, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If
                    e.Graphics.DrawString(CType(IVA4PER100, String) & mytext, FontItem2, Brushes.Black, 300 - (Int(TOTIVA.ToString.Length) * 5) + Hoffset, 895)



                    TOTAFA = AD10PER100.ToString.Substring(0, AD10PER100.ToString.IndexOf(",") + 2)
                    If UBound(Split(AD10PER100, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If
                    e.Graphics.DrawString("10%", FontItem2, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(AD10PER100 & mytext, FontItem2, Brushes.Black, 210 - (Int(TOTAFA.ToString.Length) * 5) + Hoffset, 917)
                    ' The same rule applies at 10%. For example, 200 with no advance gives a tax
                    ' of 20.
                    IVA10PER100 = ((AD10PER100 - BUONOACCONTO10) / 100) * 10
                    IVA10PER100 = Math.Round(IVA10PER100, 2, MidpointRounding.AwayFromZero)

                    TOTIVA = IVA10PER100.ToString.Substring(0, IVA10PER100.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA10PER100, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If
                    e.Graphics.DrawString(CType(IVA10PER100, String) & mytext, FontItem2, Brushes.Black, 300 - (Int(TOTIVA.ToString.Length) * 5) + Hoffset, 917)

                    TOTAFA = AD20PER100.ToString.Substring(0, AD20PER100.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTAFA, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If
                    e.Graphics.DrawString("20%", FontItem2, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(AD20PER100 & mytext, FontItem2, Brushes.Black, 210 - (Int(TOTAFA.ToString.Length) * 5) + Hoffset, 939)
                    ' The same rule applies at 20%. For example, 55.55 with no advance gives
                    ' 11.11.
                    IVA20PER100 = ((AD20PER100 - BUONOACCONTO20) / 100) * 20

                    IVA20PER100 = Math.Round(IVA20PER100, 2, MidpointRounding.AwayFromZero)
                    TOTIVA = IVA20PER100.ToString.Substring(0, IVA20PER100.ToString.IndexOf(",") + 2)

                    If UBound(Split(IVA20PER100, ",")) = 1 Then
                        Hoffset = 20
                        mytext = ""
                    Else
                        Hoffset = 0
                        mytext = ",00"
                    End If
                    e.Graphics.DrawString(CType(IVA20PER100, String) & mytext, FontItem2, Brushes.Black, 300 - (Int(TOTIVA.ToString.Length) * 5) + Hoffset, 939)


                End If
            Next

            ' The total advance is the sum of the four bucket advances. It is drawn at y 807 near
            ' x 250, beside the taxable total near x 90.
            BUONOACCONTO = BUONOACCONTOED + BUONOACCONTO4 + BUONOACCONTO10 + BUONOACCONTO20
            TOTAFA = BUONOACCONTO.ToString.Substring(0, BUONOACCONTO.ToString.IndexOf(",") + 2)

            If UBound(Split(BUONOACCONTO, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If

            e.Graphics.DrawString(BUONOACCONTO & mytext, FontItem2, Brushes.Black, 250 - (Int(TOTAFA.ToString.Length) * 5) + Hoffset, 807)

            Dim totimp As Object
            totimp = TotaleED + DA4PER100 + AD10PER100 + AD20PER100
            TOTAFA = totimp.ToString.Substring(0, totimp.ToString.IndexOf(",") + 2)
            If UBound(Split(totimp, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If

            e.Graphics.DrawString(totimp & mytext, FontItem2, Brushes.Black, 90 - (Int(TOTAFA.ToString.Length) * 5) + Hoffset, 807)


            Dim totalefattura As Double
            ' Multiplying each text box by 1 converts its text to a number through VB late-bound
            ' conversion. Empty or non-numeric text throws and leads to ErrorHandler. For example,
            ' a taxable amount of 300, an advance of 50 and extras of 10, 0 and 5 give 265.
            totalefattura = totimp - BUONOACCONTO + (TextBox15.Text * 1) + (TextBox16.Text * 1) + (TextBox17.Text * 1)

            TOTAFA2 = totalefattura.ToString.Substring(0, TOTAFA2.ToString.IndexOf(",") + 2)
            If UBound(Split(totalefattura, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If
            ' Here the alignment width comes from the full text of totalefattura, not a truncated
            ' copy.
            e.Graphics.DrawString(totalefattura & mytext, FontItem2, Brushes.Black, 700 - (Int(totalefattura.ToString.Length) * 5) + Hoffset, 807)

            Dim totivaf As Double
            ' The total tax is the sum of the four rate amounts, drawn at y 840 near x 595.
            totivaf = IVA0PER100 + IVA4PER100 + IVA10PER100 + IVA20PER100
            TOTIVA = totivaf.ToString.Substring(0, totivaf.ToString.IndexOf(",") + 2)
            If UBound(Split(totivaf, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If
            e.Graphics.DrawString(CType(totivaf, String) & mytext, FontItem2, Brushes.Black, 595 - (Int(TOTIVA.ToString.Length) * 5) + Hoffset, 840)

            Dim TOTINCASSO As Object

            TOTINCASSO = (totalefattura + totivaf)

            ' The printed collection amount is read from row 0, column 1 of DataGridView3.
            TOTINCASSO = DataGridView3.Item(1, 0).Value
            If UBound(Split(TOTINCASSO, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If

            e.Graphics.DrawString(TOTINCASSO & mytext, FontItem2, Brushes.Black, 700 - (Int(TOTINCASSO.ToString.Length) * 5) + Hoffset, 840)
            ' The three text-box amounts print at y 840 at x 100, 250 and 430. ",00" is appended
            ' when the text does not contain exactly one comma.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text + mytext, FontItem2, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text + mytext, FontItem2, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                Hoffset = 20
                mytext = ""
            Else
                Hoffset = 0
                mytext = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text + mytext, FontItem2, Brushes.Black, 430, 840)
            ' This ends the print job and resets the paging fields so the next print starts at
            ' page 1. NumPagine = Int(1 + rows/20 - 0.01): 40 rows give Int(2.99) = 2, 41 rows
            ' give Int(3.04) = 3, and 0 rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count()
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
        Else
            ' Setting HasMorePages makes the framework call this handler again, and that call
            ' draws the next window of rows.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1 ' pagina successiva

        End If

        ' After a normal page, execution falls through into ErrorHandler with Err.Number at 0, so
        ' only the cleanup below runs there.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


ErrorHandler:

        ' The reset matches the normal end of a job, so after a failure the next print does not
        ' pick up a half-finished document.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count()
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
            Dim message = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitori del Software per segnalare l'errore."

            ' Display message.
            MsgBox(message)

            ' Each error appends one line to Error.log in the application startup folder, with an
            ' unpadded day/month/year and hour:minute stamp.
            Dim theDirectory = System.Windows.Forms.Application.StartupPath
            Dim logPath As String = theDirectory + "\Error.log"
            Dim messaggiolog As String = ""
            messaggiolog = Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            System.IO.File.AppendAllText(logPath, messaggiolog)

        End If
        ' The Nothing check lets this cleanup run even when the error happened before the query
        ' created the reader.
        If read IsNot Nothing AndAlso Not read.IsClosed Then read.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        FontItem.Dispose()
        FontItem2.Dispose()
        FontItem3.Dispose()
        FontItem4.Dispose()
        FontItem5.Dispose()
        FontItem6.Dispose()

    End Sub


#End Region

    ''' <summary>
    ''' Marking every keypress as handled drops typed characters, so the value can only come from
    ''' choosing an item in the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True

    End Sub
    ''' <summary>
    ''' Same as ComboBox3: typed keys are discarded and the user must pick from the list.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub


    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

End Class
