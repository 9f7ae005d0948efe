' Renders promotional flyer pages for printing, loads a saved flyer into the editing grid and
' reorders its lines. The two PrintPage handlers each read the first DatiFatture row for a logo
' path and a title. Each then draws a slice of DataGridView7 rows: one as ten full-width bands per
' page, the other as a two-column grid of eight items per page. Both advance and reset the same
' form-level paging fields (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte), and
' the reset on the last page recomputes the page count with that layout's own items per page.
' RiempiCampi fills the header text boxes and DataGridView5 for the double-clicked DataGridView6
' row, and Button17 moves a DataGridView5 row up one place.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.Reflection.Assembly
Imports Microsoft.SqlServer


Imports System.Drawing

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the list layout: a header, then one page's slice of DataGridView7 rows as
    ''' 60-unit bands, and sets HasMorePages. The print engine calls it once per page, and the
    ''' paging fields carry the position from one call to the next.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim P As Integer = 0
        Dim myCommand As Common.DbCommand
        Dim myField As Integer

        ' Fonts are created for each page and disposed at the end of this handler, so none outlive
        ' a single page.
        Dim fontstruzione0 As New Font("Arial", 5, FontStyle.Bold)
        Dim fontstruzione As New Font("Arial", 8, FontStyle.Bold)
        Dim fontstruzione2 As New Font("Arial", 10, FontStyle.Bold)
        Dim fontstruzione2b As New Font("Arial", 11, FontStyle.Bold)

        Dim fontstruzione3 As New Font("Arial", 12, FontStyle.Bold)
        Dim fontstruzione4 As New Font("Arial", 16, FontStyle.Bold)
        Dim fontstruzione5 As New Font("Arial", 7, FontStyle.Bold)
        Dim fontstruzione5b As New Font("Arial", 24, FontStyle.Bold)
        Dim fontstruzione6b As New Font("Arial", 12, FontStyle.Bold)
        Dim fontstruzione6bplus As New Font("Arial", 8, FontStyle.Bold)

        myField = 0

        Dim y As Integer = 205
        Dim pippo As String
        Dim iPippo As Integer
        Dim iOld As Integer = 0

        ' The shared connection is opened only if it is closed, and it is closed again once the
        ' header row has been read, so the rest of the page draws from grid data alone.
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        Dim SelecStringa As String

        ' Only the first row of DatiFatture is used: column 10 holds the logo file path and column
        ' 1 the heading text.
        SelecStringa = "Select * FROM DatiFatture"

        myCommand = Comando(SelecStringa)
        Dim myReader As Common.DbDataReader = myCommand.ExecuteReader
        ' HasRow records whether any row exists; reading Item(10) with no current row throws, and
        ' the Try turns that into an empty path.
        Dim HasRow As Boolean = myReader.Read()


        pippo = ""

        Try

            pippo = myReader.Item(10).ToString

        Catch ex As Exception

            pippo = ""

        End Try

        ' An empty or missing path fails File.Exists, so the Else branch also covers a table with
        ' no rows, which is why only that branch tests HasRow.
        If System.IO.File.Exists(pippo) Then

            ' Using disposes the logo after drawing, so the image file is released before the next
            ' page loads it again.
            Using logo As System.Drawing.Image = System.Drawing.Image.FromFile(pippo)
                e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            End Using

            Dim testo As String

            testo = myReader.Item(1).ToString

            ' The x position centres the text around 600 by assuming about 18 units per 24pt
            ' character; a 10-character title starts at 600 - 10/2*18 = 510. The / operator gives
            ' a floating result, so odd lengths are not truncated.
            e.Graphics.DrawString(testo, fontstruzione5b, System.Drawing.Brushes.Blue, 600 - testo.Length / 2 * 18, 20)
            ' The first ten characters of the date's ToString are kept as the date part, so the
            ' text follows the current culture's short date format.
            Dim TestoOffer As String = "Offerta valida fino al " & Me.DateTimePicker9.Value.Date.ToString.Substring(0, 10)
            e.Graphics.DrawString(TestoOffer, fontstruzione5b, System.Drawing.Brushes.Red, 600 - TestoOffer.Length / 2 * 18, 60)

        Else

            Dim testo As String

            testo = If(HasRow, myReader.Item(1).ToString, "")

            e.Graphics.DrawString(testo, fontstruzione5b, System.Drawing.Brushes.Blue, 600 - testo.Length / 2 * 18, 20)
            Dim TestoOffer As String = "Offerta valida fino al " & Me.DateTimePicker9.Value.Date.ToString.Substring(0, 10)
            e.Graphics.DrawString(TestoOffer, fontstruzione5b, System.Drawing.Brushes.Red, 600 - TestoOffer.Length / 2 * 18, 60)

        End If
        myReader.Close()

        If objConnection.State = ConnectionState.Open Then


            objConnection.Close()

        End If

        ' On the last page the slice runs up to NumeroRighe; on earlier pages ENDC advances by
        ' RigheAssegnatePerPagina from where the previous page stopped. With 10 per page, 23 rows
        ' and a start of 0, the pages cover rows 0–9, 10–19, then 20–22.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina

        End If


        Dim resto As Integer = 0
        Dim n As Integer = 0
        Dim riga As Integer


        ' ENDC is exclusive, so each page draws rows STARTC through ENDC - 1.
        For riga = STARTC To ENDC - 1

            ' This is the same as RIGHEfatte < NumeroRighe: once the recorded total has been
            ' handled, any further rows in the range are skipped.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' n is the 1-based slot on this page, assuming ten rows per page: on page 2, row
                ' index 10 gives n = 11 - 10 = 1. Each slot is 60 units tall, so slot 1's band
                ' starts at y 156 and slot 10's at y 696.
                n = (riga + 1) - ((NumPagParziale - 1) * 10)

                ' The band colour alternates on the absolute grid row index: even rows are lime
                ' and odd rows azure.
                Math.DivRem(riga, 2, resto)
                If resto = 0 Then
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Lime, 90, 100 + 60 * n - 4, 1200, 59)
                Else
                    e.Graphics.FillRectangle(System.Drawing.Brushes.Azure, 90, 100 + 60 * n - 4, 1200, 59)

                End If

                ' A row whose column 2 is "VUOTO" keeps its coloured band but gets no content, and
                ' it still counts toward RIGHEfatte.
                If DataGridView7.Item(2, riga).Value.ToString = "VUOTO" Then
                Else

                    Try

                        ' Column 23 is loaded as the product image path; if the load fails, the
                        ' PictureBox's InitialImage is used instead, so the row still draws with a
                        ' placeholder.
                        PictureBox10.Load(DataGridView7.Item(23, riga).Value.ToString)

                    Catch ex As Exception

                        PictureBox10.Image = PictureBox10.InitialImage

                    End Try
                    ' Each checked radio button draws its badge image at the same spot at the
                    ' right end of the band, behind the price drawn later.
                    If Me.RadioButton6.Checked Then
                        e.Graphics.DrawImage(Me.PictureBox7.Image, 1110, 99 + 60 * n, 55, 55)
                    End If
                    If Me.RadioButton5.Checked Then
                        e.Graphics.DrawImage(Me.PictureBox6.Image, 1110, 99 + 60 * n, 55, 55)

                    End If
                    If Me.RadioButton4.Checked Then
                        e.Graphics.DrawImage(Me.PictureBox5.Image, 1110, 99 + 60 * n, 55, 55)

                    End If
                    If Me.RadioButton7.Checked Then
                        e.Graphics.DrawImage(Me.PictureBox8.Image, 1110, 99 + 60 * n, 55, 55)

                    End If
                    If Me.RadioButton8.Checked Then
                        e.Graphics.DrawImage(Me.PictureBox16.Image, 1110, 99 + 60 * n, 55, 55)

                    End If


                    ' The product image sits at the left edge, and the separator line runs along
                    ' the band's bottom at 155 + 60n.
                    e.Graphics.DrawImage(PictureBox10.Image, 10, 100 + 60 * n, 50, 50)


                    e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 155 + 60 * n, 1200, 155 + 60 * n)

                    ' Column 4 is the headline, and its font shrinks with length: up to 20
                    ' characters it is 24pt at the band top, 21–40 characters 12pt, over 40
                    ' characters 8pt, with larger y offsets for the smaller fonts so they sit
                    ' lower in the band.
                    If DataGridView7.Item(4, riga).Value.ToString.Length > 20 Then

                        If DataGridView7.Item(4, riga).Value.ToString.Length > 40 Then
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione6bplus, System.Drawing.Brushes.Blue, 100, 125 + 60 * n)

                        Else
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione6b, System.Drawing.Brushes.Blue, 100, 115 + 60 * n)
                        End If
                    Else
                        e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione5b, System.Drawing.Brushes.Blue, 100, 100 + 60 * n)

                    End If
                    ' Column 5 is centred around x 850 using a per-character width estimate
                    ' matched to its font (12, 10 or 5 units). A 30-character text in 10pt starts
                    ' at 850 - 30/2*10 = 700.
                    If DataGridView7.Item(5, riga).Value.ToString.Length > 20 Then
                        If DataGridView7.Item(5, riga).Value.ToString.Length > 40 Then
                            e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione0, System.Drawing.Brushes.Black, 850 - (DataGridView7.Item(5, riga).Value.ToString.Length / 2 * 5), 100 + 60 * n)

                        Else
                            e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione2, System.Drawing.Brushes.Black, 850 - (DataGridView7.Item(5, riga).Value.ToString.Length / 2 * 10), 100 + 60 * n)
                        End If
                    Else

                        e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione3, System.Drawing.Brushes.Black, 850 - (DataGridView7.Item(5, riga).Value.ToString.Length / 2 * 12), 100 + 60 * n)
                    End If


                    e.Graphics.DrawString("Offerta €", fontstruzione2b, System.Drawing.Brushes.DarkRed, 1040, 105 + 60 * n)

                    e.Graphics.DrawString(DataGridView7.Item(7, riga).Value, fontstruzione2, System.Drawing.Brushes.Black, 550, 118 + 60 * n)
                    e.Graphics.DrawString("Cod." & DataGridView7.Item(6, riga).Value, fontstruzione2, System.Drawing.Brushes.Black, 850, 118 + 60 * n)
                    e.Graphics.DrawString(DataGridView7.Item(9, riga).Value, fontstruzione2, System.Drawing.Brushes.Black, 550, 135 + 60 * n)
                    e.Graphics.DrawString(DataGridView7.Item(8, riga).Value, fontstruzione2, System.Drawing.Brushes.Black, 850, 135 + 60 * n)


                    ' Column 10 is the price at x 1112: up to 2 characters it is 24pt, 3–5
                    ' characters 12pt, longer values 8pt.
                    If DataGridView7.Item(10, riga).Value.ToString.Length > 2 Then
                        If DataGridView7.Item(10, riga).Value.ToString.Length > 5 Then
                            e.Graphics.DrawString(DataGridView7.Item(10, riga).Value, fontstruzione6bplus, System.Drawing.Brushes.Red, 1112, 112 + 60 * n)

                        Else
                            e.Graphics.DrawString(DataGridView7.Item(10, riga).Value, fontstruzione6b, System.Drawing.Brushes.Red, 1112, 112 + 60 * n)
                        End If
                    Else
                        e.Graphics.DrawString(DataGridView7.Item(10, riga).Value, fontstruzione5b, System.Drawing.Brushes.Red, 1112, 102 + 60 * n)
                    End If
                End If
                ' RIGHEfatte counts every row handled across all pages of the run, VUOTO rows
                ' included.
                RIGHEfatte = RIGHEfatte + 1
            End If

        Next
        ' When the main form's demo flag is "1", a watermark is drawn last so it lies over the
        ' whole landscape page.
        If Principale.TextBoxDEMO.Text = "1" Then
            e.Graphics.DrawImage(ArcImg.PictureBoxDEMO.Image, 10, 10, 1100, 700)

        End If

        ' After the last page all paging fields are reset and NumPagine is recomputed from the
        ' grid for the next print run. Int(1 + (count/10 - 0.01)) rounds up: 20 rows give
        ' Int(2.99) = 2 pages, 21 rows Int(3.09) = 3, and an empty grid Int(0.99) = 0.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView7.Rows.Count
            NumPagine = Int(1 + (DataGridView7.Rows.Count / 10 - 0.01))
            RIGHEfatte = 0
        Else
            ' Otherwise the print engine calls this handler again, and the next page starts from
            ' the advanced counters.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        fontstruzione0.Dispose()
        fontstruzione.Dispose()
        fontstruzione2.Dispose()
        fontstruzione2b.Dispose()
        fontstruzione3.Dispose()
        fontstruzione4.Dispose()
        fontstruzione5.Dispose()
        fontstruzione5b.Dispose()
        fontstruzione6b.Dispose()
        fontstruzione6bplus.Dispose()

    End Sub

    ''' <summary>
    ''' Draws one page of the grid layout: items in two columns, each pair of items sharing a
    ''' 240-unit band, eight items per page. It reads the header the same way as the list layout and
    ''' shares its paging fields.
    ''' </summary>
    Private Sub PrintDocument3_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3.PrintPage
        Dim P As Integer = 0
        Dim myCommand As Common.DbCommand
        Dim myField As Integer

        Dim fontstruzione0 As New Font("Arial", 8)
        Dim fontstruzione As New Font("Arial", 10)
        Dim fontstruzione2 As New Font("Arial", 11, FontStyle.Bold)
        Dim fontstruzione2b As New Font("Arial", 12)

        Dim fontstruzione3 As New Font("Arial", 16, FontStyle.Bold)
        Dim fontstruzione5 As New Font("Arial", 7, FontStyle.Bold)
        Dim fontstruzione5b As New Font("Arial", 24, FontStyle.Bold)
        Dim fontstruzione6b As New Font("Arial", 12, FontStyle.Bold)
        Dim fontstruzione6bplus As New Font("Arial", 8, FontStyle.Bold)

        myField = 0

        Dim y As Integer = 205
        Dim pippo As String
        Dim iPippo As Integer
        Dim iOld As Integer = 0

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        Dim SelecStringa As String

        SelecStringa = "Select * FROM DatiFatture"

        myCommand = Comando(SelecStringa)
        Dim myReader As Common.DbDataReader = myCommand.ExecuteReader
        Dim HasRow As Boolean = myReader.Read()


        pippo = ""

        Try

            pippo = myReader.Item(10).ToString

        Catch ex As Exception

            pippo = ""

        End Try

        If System.IO.File.Exists(pippo) Then

            Using logo As System.Drawing.Image = System.Drawing.Image.FromFile(pippo)
                e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            End Using

            Dim testo As String

            testo = myReader.Item(1).ToString

            ' Here the title is left-aligned at x 250, and only the validity line is centred,
            ' around x 450.
            e.Graphics.DrawString(testo, fontstruzione5b, System.Drawing.Brushes.Blue, 250, 30)
            Dim TestoOffer As String = "Offerta valida fino al " & Me.DateTimePicker9.Value.Date.ToString.Substring(0, 10)
            e.Graphics.DrawString(TestoOffer, fontstruzione5b, System.Drawing.Brushes.Red, 450 - TestoOffer.Length / 2 * 18, 105)

        Else

            Dim testo As String

            testo = If(HasRow, myReader.Item(1).ToString, "")

            e.Graphics.DrawString(testo, fontstruzione5b, System.Drawing.Brushes.Blue, 250, 30)

            Dim TestoOffer As String = "Offerta valida fino al " & Me.DateTimePicker9.Value.Date.ToString.Substring(0, 10)
            e.Graphics.DrawString(TestoOffer, fontstruzione5b, System.Drawing.Brushes.Red, 450 - TestoOffer.Length / 2 * 18, 105)



        End If
        myReader.Close()

        If objConnection.State = ConnectionState.Open Then


            objConnection.Close()

        End If

        ' This is the same slicing as the list layout, driven by the same RigheAssegnatePerPagina.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina

        End If


        Dim resto As Integer = 0
        Dim n As Integer = 0
        Dim riga As Integer


        For riga = STARTC To ENDC - 1

            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' n assumes eight items per page. An even grid row goes in the left column at y
                ' 100 + 120n, and the following odd row goes in the right column with 120
                ' subtracted, so each pair shares one band. On page 1, row 0 gives n = 1 and top
                ' 220, row 1 gives n = 2 and top 100 + 240 - 120 = 220, and row 2 gives n = 3 and
                ' top 460.
                n = (riga + 1) - ((NumPagParziale - 1) * 8)

                Math.DivRem(riga, 2, resto)

                ' An empty even row still draws the divider under its band, while an empty odd row
                ' draws nothing.
                If DataGridView7.Item(2, riga).Value.ToString = "VUOTO" Then
                    If resto = 0 Then
                        e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 100 + 120 * n + 215, 1200, 100 + 120 * n + 215)

                    End If
                Else

                    Try

                        PictureBox10.Load(DataGridView7.Item(23, riga).Value.ToString)

                    Catch ex As Exception

                        PictureBox10.Image = PictureBox10.InitialImage

                    End Try


                    ' The product image and the badge are drawn only inside the radio-button
                    ' branches, so with none checked this layout leaves the product picture out.
                    ' Left items use x 10 and 205 and right items x 410 and 610, and the
                    ' horizontal divider below a pair is drawn with its left item.
                    If Me.RadioButton6.Checked Then

                        If resto = 0 Then

                            e.Graphics.DrawImage(PictureBox10.Image, 10, 100 + 120 * n + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox7.Image, 205, 100 + 120 * n, 200, 200)

                            e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 100 + 120 * n + 215, 1200, 100 + 120 * n + 215)

                        Else

                            e.Graphics.DrawImage(PictureBox10.Image, 410, (100 + 120 * n - 120) + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox7.Image, 610, 100 + 120 * n - 120, 200, 200)

                        End If
                    End If
                    If Me.RadioButton5.Checked Then
                        If resto = 0 Then

                            e.Graphics.DrawImage(PictureBox10.Image, 10, 100 + 120 * n + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox6.Image, 205, 100 + 120 * n, 200, 200)

                            e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 100 + 120 * n + 215, 1200, 100 + 120 * n + 215)

                        Else

                            e.Graphics.DrawImage(PictureBox10.Image, 410, (100 + 120 * n - 120) + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox6.Image, 610, 100 + 120 * n - 120, 200, 200)

                        End If


                    End If
                    If Me.RadioButton4.Checked Then
                        If resto = 0 Then

                            e.Graphics.DrawImage(PictureBox10.Image, 10, 100 + 120 * n + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox5.Image, 205, 100 + 120 * n, 200, 200)

                            e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 100 + 120 * n + 215, 1200, 100 + 120 * n + 215)

                        Else

                            e.Graphics.DrawImage(PictureBox10.Image, 410, (100 + 120 * n - 120) + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox5.Image, 610, 100 + 120 * n - 120, 200, 200)

                        End If
                    End If
                    If Me.RadioButton7.Checked Then

                        If resto = 0 Then

                            e.Graphics.DrawImage(PictureBox10.Image, 10, 100 + 120 * n + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox8.Image, 205, 100 + 120 * n, 200, 200)

                            e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 100 + 120 * n + 215, 1200, 100 + 120 * n + 215)

                        Else

                            e.Graphics.DrawImage(PictureBox10.Image, 410, (100 + 120 * n - 120) + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox8.Image, 610, 100 + 120 * n - 120, 200, 200)

                        End If

                    End If
                    If Me.RadioButton8.Checked Then
                        If resto = 0 Then

                            e.Graphics.DrawImage(PictureBox10.Image, 10, 100 + 120 * n + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox16.Image, 205, 100 + 120 * n, 200, 200)

                            e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, 100 + 120 * n + 215, 1200, 100 + 120 * n + 215)

                        Else

                            e.Graphics.DrawImage(PictureBox10.Image, 410, (100 + 120 * n - 120) + 20, 180, 180)
                            e.Graphics.DrawImage(Me.PictureBox16.Image, 610, 100 + 120 * n - 120, 200, 200)

                        End If

                    End If
                    ' The column 4 headline goes at the top of the item (100 + 120n): over 25
                    ' characters it is 8pt, 20–25 characters 12pt, otherwise 24pt.
                    If resto = 0 Then

                        If DataGridView7.Item(4, riga).Value.ToString.Length > 25 Then
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione6bplus, System.Drawing.Brushes.Blue, 10, (130 + 120 * n - 30))
                        ElseIf DataGridView7.Item(4, riga).Value.ToString.Length > 19 Then
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione6b, System.Drawing.Brushes.Blue, 10, (130 + 120 * n - 30))


                        Else
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione5b, System.Drawing.Brushes.Blue, 10, (130 + 120 * n - 30))

                        End If
                    Else
                        If DataGridView7.Item(4, riga).Value.ToString.Length > 25 Then
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione6bplus, System.Drawing.Brushes.Blue, 410, (130 + 120 * n - 30 - 120))
                        ElseIf DataGridView7.Item(4, riga).Value.ToString.Length > 19 Then
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione6b, System.Drawing.Brushes.Blue, 410, (130 + 120 * n - 30 - 120))


                        Else
                            e.Graphics.DrawString(DataGridView7.Item(4, riga).Value, fontstruzione5b, System.Drawing.Brushes.Blue, 410, (130 + 120 * n - 30 - 120))

                        End If
                    End If


                    ' Details stack beside the badge: column 5 at +0 (8pt if over 19 characters),
                    ' the code at +25, columns 7, 8 and 9 at +50, +70 and +90, and the label and
                    ' red 24pt price at +113. The right column repeats this 400 units to the right
                    ' and 120 units higher.
                    If resto = 0 Then


                        If DataGridView7.Item(5, riga).Value.ToString.Length > 19 Then
                            e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione0, System.Drawing.Brushes.Black, 245, (130 + 120 * n + 0))
                        Else
                            e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 245, (130 + 120 * n + 0))

                        End If

                        e.Graphics.DrawString("Cod." & DataGridView7.Item(6, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 230, (130 + 120 * n + 25))
                        e.Graphics.DrawString(DataGridView7.Item(7, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 230, (130 + 120 * n + 50))
                        e.Graphics.DrawString(DataGridView7.Item(8, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 230, (130 + 120 * n + 70))
                        e.Graphics.DrawString(DataGridView7.Item(9, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 230, (130 + 120 * n + 90))

                        e.Graphics.DrawString("Offerta €", fontstruzione, System.Drawing.Brushes.Black, 230, ((130 + 120 * n + 105) + 8))
                        e.Graphics.DrawString(DataGridView7.Item(10, riga).Value, fontstruzione5b, System.Drawing.Brushes.Red, 285, ((130 + 120 * n + 105) + 8))

                    Else


                        If DataGridView7.Item(5, riga).Value.ToString.Length > 19 Then
                            e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione0, System.Drawing.Brushes.Black, 645, (130 + 120 * n + 0 - 120))
                        Else
                            e.Graphics.DrawString(DataGridView7.Item(5, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 645, (130 + 120 * n + 0 - 120))

                        End If

                        e.Graphics.DrawString("Cod." & DataGridView7.Item(6, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 630, (130 + 120 * n + 25 - 120))
                        e.Graphics.DrawString(DataGridView7.Item(7, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 630, (130 + 120 * n + 50 - 120))
                        e.Graphics.DrawString(DataGridView7.Item(8, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 630, (130 + 120 * n + 70 - 120))
                        e.Graphics.DrawString(DataGridView7.Item(9, riga).Value, fontstruzione, System.Drawing.Brushes.Black, 630, (130 + 120 * n + 90 - 120))

                        e.Graphics.DrawString("Offerta €", fontstruzione, System.Drawing.Brushes.Black, 630, ((130 + 120 * n + 105 - 120) + 8))
                        e.Graphics.DrawString(DataGridView7.Item(10, riga).Value, fontstruzione5b, System.Drawing.Brushes.Red, 685, ((130 + 120 * n + 105 - 120) + 8))

                    End If

                    ' The vertical divider between the columns at x 405 is redrawn for each
                    ' non-empty item.
                    e.Graphics.DrawLine(System.Drawing.Pens.Black, 405, 220, 405, 1200)

                End If

                RIGHEfatte = RIGHEfatte + 1
            End If

        Next
        ' The demo watermark here is sized for a portrait page.
        If Principale.TextBoxDEMO.Text = "1" Then
            e.Graphics.DrawImage(ArcImg.PictureBoxDEMO.Image, 10, 10, 700, 1100)

        End If

        ' This is the same reset as the list layout, but pages are counted at eight items each: 16
        ' items give Int(2.99) = 2 pages, and 17 give Int(3.115) = 3.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView7.Rows.Count
            NumPagine = Int(1 + (DataGridView7.Rows.Count / 8 - 0.01))
            RIGHEfatte = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        fontstruzione0.Dispose()
        fontstruzione.Dispose()
        fontstruzione2.Dispose()
        fontstruzione2b.Dispose()
        fontstruzione3.Dispose()
        fontstruzione5.Dispose()
        fontstruzione5b.Dispose()
        fontstruzione6b.Dispose()
        fontstruzione6bplus.Dispose()


    End Sub

    Private Sub DataGridView6_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView6.CellContentClick

    End Sub

    ''' <summary>
    ''' Rows.Count &gt; 0 avoids loading from an empty list; RiempiCampi takes the ID from the
    ''' current row.
    ''' </summary>
    Private Sub DataGridView6_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView6.CellDoubleClick

        If Me.DataGridView6.Rows.Count > 0 Then

            Call RiempiCampi()

        End If

    End Sub

    ''' <summary>
    ''' Loads one saved flyer: its header fields from VolantiniTot by ID, then its lines from
    ''' ContenutoVolantini matched on the protocol code, replacing the contents of DataGridView5.
    ''' </summary>
    Private Sub RiempiCampi()


        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        Dim SelecString As String
        Dim Cmd As Common.DbCommand
        Dim Reader As Common.DbDataReader
        ' The ID is taken from column 0 of DataGridView6's current row and placed directly in the
        ' SQL text.
        SelecString = "SELECT * FROM VolantiniTot WHERE ID=" & Me.DataGridView6.Item(0, Me.DataGridView6.CurrentRow.Index).Value

        Cmd = Comando(SelecString)
        Reader = Cmd.ExecuteReader
        ' Only the first matching row is read.
        Reader.Read()

        Me.TextBox90.Text = Reader(0).ToString
        Me.TextBox83.Text = Reader(1).ToString
        Me.TextBox82.Text = Reader(2).ToString
        Me.TextBox81.Text = Reader(3).ToString
        Me.TextBox79.Text = Reader(4).ToString

        ' The date columns are turned into text and then converted back to DateTime on assignment,
        ' so parsing follows the current culture.
        Me.DateTimePicker8.Value = Reader(5).ToString
        Me.DateTimePicker7.Value = Reader(6).ToString
        Me.TextBox80.Text = Reader(7).ToString

        Reader.Close()

        Dim SelecString2 As String
        Dim Cmd2 As Common.DbCommand
        Dim Reader2 As Common.DbDataReader

        Dim TotaleRighe As Integer
        ' The count is read first because the loop below reads exactly that many rows instead of
        ' looping until Read() returns False.
        SelecString2 = "SELECT count(*) FROM ContenutoVolantini WHERE Protocollo=?"
        ' TextBox83 was just filled from VolantiniTot column 1 and supplies the value for the ?
        ' parameter.
        Cmd2 = Comando(SelecString2, Me.TextBox83.Text)
        Reader2 = Cmd2.ExecuteReader
        Reader2.Read()
        TotaleRighe = CInt(Reader2(0))

        Reader2.Close()


        ' The grid is cleared even when the flyer has no lines, so rows from a previously loaded
        ' flyer do not remain.
        Me.DataGridView5.Rows.Clear()

        If TotaleRighe > 0 Then

            SelecString = "SELECT * FROM ContenutoVolantini WHERE Protocollo=?"

            Cmd = Comando(SelecString, Me.TextBox83.Text)
            Reader = Cmd.ExecuteReader


            For Fi = 0 To TotaleRighe - 1
                Reader.Read()
                ' Because the grid starts empty, Rows.Add(1) appends the new row at index Fi.
                Me.DataGridView5.Rows.Add(1)
                Me.DataGridView5.Item(0, Fi).Value = Reader(0).ToString
                ' Column 1 holds the 1-based position, which equals the row count just after the
                ' add.
                Me.DataGridView5.Item(1, Fi).Value = Me.DataGridView5.Rows.Count
                Me.DataGridView5.Item(2, Fi).Value = Reader(1).ToString

                ' Reader column 2 fills both grid column 3 and grid column 4.
                Me.DataGridView5.Item(3, Fi).Value = Reader(2).ToString
                Me.DataGridView5.Item(4, Fi).Value = Reader(2).ToString

                Me.DataGridView5.Item(5, Fi).Value = Reader(3).ToString
                Me.DataGridView5.Item(6, Fi).Value = Reader(4).ToString
                Me.DataGridView5.Item(7, Fi).Value = Reader(5).ToString
                Me.DataGridView5.Item(8, Fi).Value = Reader(6).ToString
                Me.DataGridView5.Item(9, Fi).Value = Reader(7).ToString
                Me.DataGridView5.Item(10, Fi).Value = Reader(8).ToString

                ' Reader columns 9–14 fill grid columns 16–11, and reader columns 15–20 fill grid
                ' columns 22–17, both in reverse order; reader columns 21 and 22 map straight to
                ' grid columns 23 and 24.
                Me.DataGridView5.Item(16, Fi).Value = Reader(9).ToString
                Me.DataGridView5.Item(15, Fi).Value = Reader(10).ToString
                Me.DataGridView5.Item(14, Fi).Value = Reader(11).ToString
                Me.DataGridView5.Item(13, Fi).Value = Reader(12).ToString
                Me.DataGridView5.Item(12, Fi).Value = Reader(13).ToString
                Me.DataGridView5.Item(11, Fi).Value = Reader(14).ToString
                Me.DataGridView5.Item(22, Fi).Value = Reader(15).ToString
                Me.DataGridView5.Item(21, Fi).Value = Reader(16).ToString
                Me.DataGridView5.Item(20, Fi).Value = Reader(17).ToString
                Me.DataGridView5.Item(19, Fi).Value = Reader(18).ToString
                Me.DataGridView5.Item(18, Fi).Value = Reader(19).ToString
                Me.DataGridView5.Item(17, Fi).Value = Reader(20).ToString
                Me.DataGridView5.Item(23, Fi).Value = Reader(21).ToString
                Me.DataGridView5.Item(24, Fi).Value = Reader(22).ToString


            Next
            Reader.Close()

        End If

        ' The connection is closed only if it is still open, so it is left in the same closed
        ' state the print handlers expect to find.
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

    End Sub

    ''' <summary>
    ''' Moves the current DataGridView5 row up one place by copying the row above it to just below
    ''' the current row, then deleting the original. With rows A, B, C and B current (index 1):
    ''' inserting at 2 gives A, B, A', C; A's values are copied into A'; removing index 0 leaves B,
    ''' A', C.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click


        ' The first row has nothing above it, so it is left unchanged.
        If Me.DataGridView5.CurrentRow.Index <> 0 Then

            Dim cont As Integer = 0


            Me.DataGridView5.Rows.InsertCopy(Me.DataGridView5.CurrentRow.Index - 1, Me.DataGridView5.CurrentRow.Index + 1)

            ' Values are copied cell by cell for columns 0 through 24, so the grid needs at least
            ' 25 columns.
            While cont <= 24


                Me.DataGridView5.Item(cont, Me.DataGridView5.CurrentRow.Index + 1).Value = Me.DataGridView5.Item(cont, Me.DataGridView5.CurrentRow.Index - 1).Value
                cont = cont + 1

            End While

            ' CurrentRow.Index still points to the original row here, so this removes the row that
            ' was above it.
            Me.DataGridView5.Rows.RemoveAt(Me.DataGridView5.CurrentRow.Index - 1)


            ' Column 1 is renumbered from 1 to Count so that the positions follow the new order.
            For Fi = 0 To Me.DataGridView5.Rows.Count - 1
                Me.DataGridView5.Item(1, Fi).Value = Fi + 1

            Next


        End If


    End Sub

End Class
