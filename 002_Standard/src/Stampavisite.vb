''' <summary>
''' Builds printed visit sheets for the open client card through four PrintDocument objects, each
''' shown in a freshly built PrintPreviewDialog1. Button1 and Button3 each use a checkbox to choose
''' between a sparse page, with a background image and the card's two pictures, and a full page that
''' also draws a header, the client's name from Anagrafica, and the values of the card's grids, text
''' boxes and options. PrintDocument1 and PrintDocument2 use ArcImg.PictureBox5 as the background,
''' while PrintDocument3 and PrintDocument4 use ArcImg.PictureBox7. All values are read from
''' SchedaCliente at render time, so the card must stay open while the preview is shown. Both
''' full-page handlers open objConnection on entry and close it on exit.
''' </summary>
Public Class Stampavisite
    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta
    ''' <summary>
    ''' The card's storage, taken once, when the form is constructed.
    ''' </summary>
    Dim objConnection As Common.DbConnection = SchedaCliente.Connessione()
    Dim VisitaID As Integer

    Private Sub Stampavisite_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub


    ''' <summary>
    ''' CheckBox1 on this form picks the document: ticked sends PrintDocument1 to the preview,
    ''' unticked sends PrintDocument2.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If CheckBox1.Checked = True Then
            Call stampavisitabianca()
        Else
            Call stampavisita()
        End If


    End Sub

    ''' <summary>
    ''' Same choice as Button1, but driven by CheckBox3 and using PrintDocument3 and PrintDocument4,
    ''' which draw on the ArcImg.PictureBox7 background.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If CheckBox3.Checked = True Then
            Call stampavisitabianca2()
        Else
            Call stampavisita2()
        End If

    End Sub
    Private Sub stampavisitabianca()


        ' Disposing and recreating the dialog on every call gives a dialog bound only to the
        ' document assigned next, with no leftover state from an earlier preview.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' An empty Principale.TextBox8 keeps the document's current printer. Otherwise the name is
        ' written into PrintDocument1's own PrinterSettings, so it stays set on that form-level
        ' document for later prints.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        ' ShowDialog blocks until the preview closes, and the preview raises
        ' PrintDocument1.PrintPage to render the page.
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' With On Error Resume Next, any statement that throws, such as a draw of an image that is
        ' Nothing, is skipped and drawing continues. HasMorePages is never set, so the document
        ' has a single page.
        On Error Resume Next

        ' The background is drawn first, filling 800 by 1200 from the origin, so everything drawn
        ' after it sits on top.
        e.Graphics.DrawImage(ArcImg.PictureBox5.Image, 0, 0, 800, 1200)


        ' The two card pictures sit side by side, each 260 by 140 with top edge 420: the left one
        ' at x 130 to 390, the right one at x 400 to 660. The full pages draw lines over these
        ' same boxes.
        e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 130, 420, 260, 140)
        e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 400, 420, 260, 140)

    End Sub
    ''' <summary>
    ''' Same steps as stampavisitabianca, but the dialog is bound to PrintDocument2.
    ''' </summary>
    Private Sub stampavisita()


        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()

    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' On Error Resume Next lets a failing query or a missing cell skip only that statement.
        ' Execution then still reaches the connection Close and the font disposal at the end.
        On Error Resume Next

        Dim NomeCamp As String

        Dim myCommand = objConnection.CreateCommand()
        ' The connection is opened only if closed and is closed again at the end, so each render
        ' (the preview, then a print from the preview) opens it afresh.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myCommand.Connection = objConnection

        ' Despite their names, fontBoldItalic11 is regular Arial 10 and fontBoldItalic11_bold is
        ' bold Arial 11. All five fonts are disposed together at the end.
        Dim fontBoldItalic11 As New Font("Arial", 10)
        Dim fontBoldItalic11_bold As New Font("Arial", 11, FontStyle.Bold)
        Dim fontBoldItalic12 As New Font("Arial", 10)
        Dim fontBoldItalic22 As New Font("Arial", 16, FontStyle.Bold)
        Dim fontBoldItalic7 As New Font("Arial", 7, FontStyle.Bold)


        e.Graphics.DrawImage(ArcImg.PictureBox5.Image, 0, 0, 800, 1200)

        ' With the card's CheckBox1 unticked, the header comes from DatiFatture. With it ticked,
        ' the header is only TextBox79's text at 150,80.
        If SchedaCliente.CheckBox1.Checked <> True Then
            ' The row count is checked first, so an empty DatiFatture table leaves the header area
            ' blank instead of reading from a reader with no row.
            Dim Sql As String = "Select count(*) FROM DatiFatture"
            Dim myCommand0 As Common.DbCommand = NuovoComando(objConnection, Sql)
            Dim myReader1 As Common.DbDataReader
            myReader1 = myCommand0.ExecuteReader()
            myReader1.Read()
            Dim num As Integer = myReader1(0)
            myReader1.Close()
            If num > 0 Then
                Sql = "Select * FROM DatiFatture"
                Dim myCommand3 As Common.DbCommand = NuovoComando(objConnection, Sql)
                Dim myReader3 As Common.DbDataReader
                myReader3 = myCommand3.ExecuteReader()
                ' Only the first DatiFatture row is used, and column 10 is treated as an image
                ' file path.
                myReader3.Read()
                Dim PathImmagine As String = myReader3(10)

                ' When the file exists, the logo fills 150 to 350 horizontally, so the text moves
                ' to x 360, ten units to the right of the logo. Otherwise the text starts at x
                ' 150, where the logo would have been.
                If System.IO.File.Exists(PathImmagine) = True Then

                    Dim Logo As Image = Image.FromFile(PathImmagine)
                    e.Graphics.DrawImage(Logo, 150, 80, 200, 100)
                    ' The logo is disposed as soon as it is drawn, because Image.FromFile keeps
                    ' the file locked until the image is released.
                    Logo.Dispose()

                    ' Header lines go down in steps of 20 from y 80 to 160: column 1; columns 2
                    ' and 3 joined by "N°"; "CAP" with columns 4, 5 and 6; "Piva"/"CF" with
                    ' columns 7 and 8; then column 9.
                    NomeCamp = myReader3(1).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 80)


                    NomeCamp = myReader3(2).ToString & "   N° " & myReader3(3).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 100)

                    NomeCamp = "CAP " & myReader3(4).ToString & " - " & myReader3(5).ToString & " - " & myReader3(6).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 120)

                    NomeCamp = "Piva " & myReader3(7).ToString & " - CF " & myReader3(8).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 140)

                    NomeCamp = myReader3(9).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 160)
                Else

                    ' Same five header lines and rows as the logo branch, shifted left to x 150.
                    NomeCamp = myReader3(1).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 80)


                    NomeCamp = myReader3(2).ToString & "   N° " & myReader3(3).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 100)

                    NomeCamp = "CAP " & myReader3(4).ToString & " - " & myReader3(5).ToString & " - " & myReader3(6).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 120)

                    NomeCamp = "Piva " & myReader3(7).ToString & " - CF " & myReader3(8).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 140)

                    NomeCamp = myReader3(9).ToString
                    e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 160)
                End If


                ' This reader is closed before the Anagrafica reader is opened on the same
                ' connection below.
                myReader3.Close()
            End If


        Else

            NomeCamp = SchedaCliente.TextBox79.Text

            e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 80)
        End If

        ' Int rounds the text's numeric value down, so "12.7" gives 12. If the text is not a
        ' number, the statement is skipped and clienteID stays 0.
        Dim clienteID As Integer = Int(SchedaCliente.TextBox35.Text)
        ' The number is placed straight into the SQL text, so ID 42 gives "SELECT * FROM
        ' Anagrafica WHERE ID=42".
        Dim Sql2 = "SELECT * FROM Anagrafica WHERE ID=" & clienteID & ""
        Dim myCommand2 As Common.DbCommand = NuovoComando(objConnection, Sql2)
        Dim myReader2 As Common.DbDataReader
        myReader2 = myCommand2.ExecuteReader()
        myReader2.Read()

        ' Columns 2 and 3 are joined with a space. If Read found no row, the column reads throw
        ' and the name is not drawn.
        NomeCamp = myReader2(2).ToString & " " & myReader2(3).ToString
        e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 410, 320)

        ' The date shares the name's baseline, y 320, but sits further left at x 200.
        If SchedaCliente.DateTimePicker5.Text <> "" Then
            e.Graphics.DrawString(SchedaCliente.DateTimePicker5.Text, fontBoldItalic11_bold, Brushes.Black, 200, 320)
        End If

        e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 130, 420, 260, 140)
        e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 400, 420, 260, 140)


        Dim X1 As Integer
        ' Worked example: TextBox4 = 100 gives 100 × 1.57 + 130 = 287, and TextBox45 = 50 gives 50
        ' × 1.46 + 420 = 493. The line then runs from 260,548 to 287,493. The Double result is
        ' rounded when stored in the Integer.
        X1 = Int(SchedaCliente.TextBox4.Text) * 1.57 + 130
        Dim Y1 As Integer
        Y1 = Int(SchedaCliente.TextBox45.Text) * 1.46 + 420
        ' If TextBox4 cannot be converted, the assignment is skipped and X1 keeps its default of
        ' 0. This test then moves the endpoint onto the start point 260,548, so the line has no
        ' length.
        If X1 = 0 Then
            X1 = 260
            Y1 = 420 + 128
        End If

        ' The start point is the middle of the left picture (130 + 130 = 260) and 128 below its
        ' top edge (420 + 128 = 548), just above its bottom at 560.
        e.Graphics.DrawLine(Pens.Blue, 260, 548, X1, Y1)

        Dim X2 As Integer
        ' Same mapping for the right picture, offset by its left edge of 400. The fallback and the
        ' start point use 400 + 130 = 530.
        X2 = Int(SchedaCliente.TextBox43.Text) * 1.57 + 400
        Dim Y2 As Integer
        Y2 = Int(SchedaCliente.TextBox44.Text) * 1.46 + 420
        If X2 = 0 Then
            X2 = 530
            Y2 = 420 + 128
        End If
        e.Graphics.DrawLine(Pens.Blue, 530, 548, X2, Y2)

        ' The Anagrafica reader stays open until here, although only the name read above uses it.
        myReader2.Close()

        ' RadioButton4 and RadioButton3 are tested separately. Each one adds its own label near
        ' the top edge of the pictures, at y 430.
        If SchedaCliente.RadioButton4.Checked = True Then
            e.Graphics.DrawString("Tabo", fontBoldItalic11, Brushes.Black, 375, 430)
        End If

        If SchedaCliente.RadioButton3.Checked = True Then
            e.Graphics.DrawString("Internazionale", fontBoldItalic11, Brushes.Black, 350, 430)
        End If

        ' Each value is placed roughly right-aligned: x = anchor − 10 × character count, so "1.25"
        ' lands at 210 − 40 = 170. DataGridView1's rows 0 to 2 go to y 665, 725 and 790, with
        ' columns anchored at 210, 280 and 350. A cell whose value is Nothing throws on ToString,
        ' and only that cell is skipped.
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(0, 0).Value, fontBoldItalic11_bold, Brushes.Black, 210 - (SchedaCliente.DataGridView1.Item(0, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(1, 0).Value, fontBoldItalic11_bold, Brushes.Black, 280 - (SchedaCliente.DataGridView1.Item(1, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(2, 0).Value, fontBoldItalic11_bold, Brushes.Black, 350 - (SchedaCliente.DataGridView1.Item(2, 0).Value.ToString.Length * 10), 665)

        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(0, 1).Value, fontBoldItalic11_bold, Brushes.Black, 210 - (SchedaCliente.DataGridView1.Item(0, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(1, 1).Value, fontBoldItalic11_bold, Brushes.Black, 280 - (SchedaCliente.DataGridView1.Item(1, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(2, 1).Value, fontBoldItalic11_bold, Brushes.Black, 350 - (SchedaCliente.DataGridView1.Item(2, 1).Value.ToString.Length * 10), 725)

        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(0, 2).Value, fontBoldItalic11_bold, Brushes.Black, 210 - (SchedaCliente.DataGridView1.Item(0, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(1, 2).Value, fontBoldItalic11_bold, Brushes.Black, 280 - (SchedaCliente.DataGridView1.Item(1, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(2, 2).Value, fontBoldItalic11_bold, Brushes.Black, 350 - (SchedaCliente.DataGridView1.Item(2, 2).Value.ToString.Length * 10), 790)


        ' DataGridView2 fills the right half with the same rows and the same 10-per-character
        ' shift, anchored at 485, 555 and 630.
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(0, 0).Value, fontBoldItalic11_bold, Brushes.Black, 485 - (SchedaCliente.DataGridView2.Item(0, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(1, 0).Value, fontBoldItalic11_bold, Brushes.Black, 555 - (SchedaCliente.DataGridView2.Item(1, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(2, 0).Value, fontBoldItalic11_bold, Brushes.Black, 630 - (SchedaCliente.DataGridView2.Item(2, 0).Value.ToString.Length * 10), 665)


        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(0, 1).Value, fontBoldItalic11_bold, Brushes.Black, 485 - (SchedaCliente.DataGridView2.Item(0, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(1, 1).Value, fontBoldItalic11_bold, Brushes.Black, 555 - (SchedaCliente.DataGridView2.Item(1, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(2, 1).Value, fontBoldItalic11_bold, Brushes.Black, 630 - (SchedaCliente.DataGridView2.Item(2, 1).Value.ToString.Length * 10), 725)


        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(0, 2).Value, fontBoldItalic11_bold, Brushes.Black, 485 - (SchedaCliente.DataGridView2.Item(0, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(1, 2).Value, fontBoldItalic11_bold, Brushes.Black, 555 - (SchedaCliente.DataGridView2.Item(1, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(2, 2).Value, fontBoldItalic11_bold, Brushes.Black, 630 - (SchedaCliente.DataGridView2.Item(2, 2).Value.ToString.Length * 10), 790)

        ' TextBox36 to TextBox38 are anchored at 320 on rows 835, 865 and 895. On the right,
        ' anchored at 595, the order runs backwards: TextBox41, then TextBox40, then TextBox39.
        e.Graphics.DrawString(SchedaCliente.TextBox36.Text, fontBoldItalic11_bold, Brushes.Black, 320 - (SchedaCliente.TextBox36.Text.ToString.Length * 10), 835)
        e.Graphics.DrawString(SchedaCliente.TextBox37.Text, fontBoldItalic11_bold, Brushes.Black, 320 - (SchedaCliente.TextBox37.Text.ToString.Length * 10), 865)
        e.Graphics.DrawString(SchedaCliente.TextBox38.Text, fontBoldItalic11_bold, Brushes.Black, 320 - (SchedaCliente.TextBox38.Text.ToString.Length * 10), 895)

        e.Graphics.DrawString(SchedaCliente.TextBox41.Text, fontBoldItalic11_bold, Brushes.Black, 595 - (SchedaCliente.TextBox41.Text.ToString.Length * 10), 835)
        e.Graphics.DrawString(SchedaCliente.TextBox40.Text, fontBoldItalic11_bold, Brushes.Black, 595 - (SchedaCliente.TextBox40.Text.ToString.Length * 10), 865)
        e.Graphics.DrawString(SchedaCliente.TextBox39.Text, fontBoldItalic11_bold, Brushes.Black, 595 - (SchedaCliente.TextBox39.Text.ToString.Length * 10), 895)

        ' The dominant-eye line appears only when CheckBox21 is ticked. Each radio button is
        ' tested on its own, and both write to 145,360.
        If SchedaCliente.CheckBox21.Checked = True Then
            If SchedaCliente.RadioButton1.Checked = True Then
                e.Graphics.DrawString("L'occhio dominante è l'occhio DESTRO", fontBoldItalic11, Brushes.Black, 145, 360)

            End If
            If SchedaCliente.RadioButton2.Checked = True Then
                e.Graphics.DrawString("L'occhio dominante è l'occhio SINISTRO", fontBoldItalic11, Brushes.Black, 145, 360)

            End If
        End If

        ' These labels sit at x 360, on the same rows (835, 865, 895) as the anchored text-box
        ' values on either side.
        e.Graphics.DrawString("Lang :" & SchedaCliente.TextBox29.Text, fontBoldItalic11, Brushes.Black, 360, 835)
        e.Graphics.DrawString("Ishihara :" & SchedaCliente.TextBox30.Text, fontBoldItalic11, Brushes.Black, 360, 865)
        e.Graphics.DrawString("Conv :" & SchedaCliente.TextBox31.Text, fontBoldItalic11, Brushes.Black, 360, 895)

        ' "DI" heads a middle column between the two grids. Below it, TextBox23/28, TextBox24/27
        ' and TextBox25/26 are paired at x 370 and 410 on rows 680, 740 and 800, just under each
        ' grid row.
        e.Graphics.DrawString("DI", fontBoldItalic11_bold, Brushes.Black, 380, 605)

        e.Graphics.DrawString(SchedaCliente.TextBox23.Text, fontBoldItalic11, Brushes.Black, 370, 680)
        e.Graphics.DrawString(SchedaCliente.TextBox28.Text, fontBoldItalic11, Brushes.Black, 410, 680)

        e.Graphics.DrawString(SchedaCliente.TextBox24.Text, fontBoldItalic11, Brushes.Black, 370, 740)
        e.Graphics.DrawString(SchedaCliente.TextBox27.Text, fontBoldItalic11, Brushes.Black, 410, 740)

        e.Graphics.DrawString(SchedaCliente.TextBox25.Text, fontBoldItalic11, Brushes.Black, 370, 800)
        e.Graphics.DrawString(SchedaCliente.TextBox26.Text, fontBoldItalic11, Brushes.Black, 410, 800)

        ' TextBox10 is printed near the bottom of the page only when CheckBox23 is ticked.
        If SchedaCliente.CheckBox23.Checked = True Then
            e.Graphics.DrawString(SchedaCliente.TextBox10.Text, fontBoldItalic11, Brushes.Black, 40, 950)
        End If

        ' Together with the conditional Open at the top, this leaves the connection closed when
        ' the handler exits, even if it was already open on entry.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        fontBoldItalic11.Dispose() : fontBoldItalic11_bold.Dispose() : fontBoldItalic12.Dispose() : fontBoldItalic22.Dispose() : fontBoldItalic7.Dispose()


    End Sub

    ''' <summary>
    ''' Same steps as stampavisitabianca, but the dialog is bound to PrintDocument3.
    ''' </summary>
    Private Sub stampavisitabianca2()
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument3

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument3_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3.PrintPage
        On Error Resume Next

        ' This matches PrintDocument1's page, except that the background comes from
        ' ArcImg.PictureBox7 instead of PictureBox5.
        e.Graphics.DrawImage(ArcImg.PictureBox7.Image, 0, 0, 800, 1200)


        e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 130, 420, 260, 140)
        e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 400, 420, 260, 140)

    End Sub


    ''' <summary>
    ''' Same steps as stampavisita, but the dialog is bound to PrintDocument4.
    ''' </summary>
    Private Sub stampavisita2()
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument4

        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument4_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument4.PrintPage
        ' This follows PrintDocument2_PrintPage except for three points: the background is
        ' PictureBox7, DatiFatture is not counted first, and the client name is drawn twice.
        ' Statements that fail are skipped in the same way.
        On Error Resume Next

        Dim NomeCamp As String

        Dim myCommand = objConnection.CreateCommand()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        myCommand.Connection = objConnection

        Dim fontBoldItalic11 As New Font("Arial", 10)
        Dim fontBoldItalic11_bold As New Font("Arial", 11, FontStyle.Bold)
        Dim fontBoldItalic12 As New Font("Arial", 10)
        Dim fontBoldItalic22 As New Font("Arial", 16, FontStyle.Bold)
        Dim fontBoldItalic7 As New Font("Arial", 7, FontStyle.Bold)


        e.Graphics.DrawImage(ArcImg.PictureBox7.Image, 0, 0, 800, 1200)

        If SchedaCliente.CheckBox1.Checked <> True Then
            ' With no count check, an empty DatiFatture table makes Read return False. Each column
            ' read then throws and its statement is skipped, so no header text is formed from the
            ' table.
            Dim Sql As String = "Select * FROM DatiFatture"
            Dim myCommand3 As Common.DbCommand = NuovoComando(objConnection, Sql)
            Dim myReader3 As Common.DbDataReader
            myReader3 = myCommand3.ExecuteReader()
            myReader3.Read()
            Dim PathImmagine As String = myReader3(10)

            ' As in PrintDocument2, an existing logo file pushes the header text to x 360, and a
            ' missing one keeps it at x 150.
            If System.IO.File.Exists(PathImmagine) = True Then

                ' Disposing the logo right after drawing releases the file lock that
                ' Image.FromFile holds.
                Dim Logo As Image = Image.FromFile(PathImmagine)
                e.Graphics.DrawImage(Logo, 150, 80, 200, 100)
                Logo.Dispose()

                NomeCamp = myReader3(1).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 80)


                NomeCamp = myReader3(2).ToString & "   N° " & myReader3(3).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 100)

                NomeCamp = "CAP " & myReader3(4).ToString & " - " & myReader3(5).ToString & " - " & myReader3(6).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 120)

                NomeCamp = "Piva " & myReader3(7).ToString & " - CF " & myReader3(8).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 140)

                NomeCamp = myReader3(9).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 360, 160)
            Else


                NomeCamp = myReader3(1).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 80)


                NomeCamp = myReader3(2).ToString & "   N° " & myReader3(3).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 100)

                NomeCamp = "CAP " & myReader3(4).ToString & " - " & myReader3(5).ToString & " - " & myReader3(6).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 120)

                NomeCamp = "Piva " & myReader3(7).ToString & " - CF " & myReader3(8).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 140)

                NomeCamp = myReader3(9).ToString
                e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 160)
            End If

            ' Closed before the Anagrafica reader below is opened on the same connection.
            myReader3.Close()
        Else
            NomeCamp = SchedaCliente.TextBox79.Text

            e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 150, 80)
        End If


        ' A non-numeric TextBox35 skips this assignment and leaves clienteID at 0, which then goes
        ' into the query text.
        Dim clienteID As Integer = Int(SchedaCliente.TextBox35.Text)

        Dim Sql2 = "SELECT * FROM Anagrafica WHERE ID=" & clienteID & ""
        Dim myCommand2 As Common.DbCommand = NuovoComando(objConnection, Sql2)
        Dim myReader2 As Common.DbDataReader
        myReader2 = myCommand2.ExecuteReader()
        myReader2.Read()

        NomeCamp = myReader2(2).ToString & " " & myReader2(3).ToString
        ' The name appears twice on this page: regular at 390,200 and bold at 410,320.
        e.Graphics.DrawString(NomeCamp, fontBoldItalic11, Brushes.Black, 390, 200)


        e.Graphics.DrawString(NomeCamp, fontBoldItalic11_bold, Brushes.Black, 410, 320)

        If SchedaCliente.DateTimePicker5.Text <> "" Then
            e.Graphics.DrawString(SchedaCliente.DateTimePicker5.Text, fontBoldItalic11_bold, Brushes.Black, 200, 320)
        End If

        e.Graphics.DrawImage(SchedaCliente.PictureBox6.Image, 130, 420, 260, 140)
        e.Graphics.DrawImage(SchedaCliente.PictureBox7.Image, 400, 420, 260, 140)


        Dim X1 As Integer
        ' Same mapping as PrintDocument2: TextBox4 × 1.57 + 130 and TextBox45 × 1.46 + 420. If X1
        ' cannot be set, it stays 0 and is moved to the start point 260,548.
        X1 = Int(SchedaCliente.TextBox4.Text) * 1.57 + 130
        Dim Y1 As Integer
        Y1 = Int(SchedaCliente.TextBox45.Text) * 1.46 + 420
        If X1 = 0 Then
            X1 = 260
            Y1 = 420 + 128
        End If

        e.Graphics.DrawLine(Pens.Blue, 260, 548, X1, Y1)

        Dim X2 As Integer
        ' The right-picture line uses the same mapping, anchored at 400 and starting from 530,548.
        X2 = Int(SchedaCliente.TextBox43.Text) * 1.57 + 400
        Dim Y2 As Integer
        Y2 = Int(SchedaCliente.TextBox44.Text) * 1.46 + 420
        If X2 = 0 Then
            X2 = 530
            Y2 = 420 + 128
        End If
        e.Graphics.DrawLine(Pens.Blue, 530, 548, X2, Y2)

        myReader2.Close()

        If SchedaCliente.RadioButton4.Checked = True Then
            e.Graphics.DrawString("Tabo", fontBoldItalic11, Brushes.Black, 375, 430)
        End If

        If SchedaCliente.RadioButton3.Checked = True Then
            e.Graphics.DrawString("Internazionale", fontBoldItalic11, Brushes.Black, 350, 430)
        End If

        ' Same placement as PrintDocument2: x = anchor − 10 × character count, with rows at 665,
        ' 725 and 790.
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(0, 0).Value, fontBoldItalic11_bold, Brushes.Black, 210 - (SchedaCliente.DataGridView1.Item(0, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(1, 0).Value, fontBoldItalic11_bold, Brushes.Black, 280 - (SchedaCliente.DataGridView1.Item(1, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(2, 0).Value, fontBoldItalic11_bold, Brushes.Black, 350 - (SchedaCliente.DataGridView1.Item(2, 0).Value.ToString.Length * 10), 665)

        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(0, 1).Value, fontBoldItalic11_bold, Brushes.Black, 210 - (SchedaCliente.DataGridView1.Item(0, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(1, 1).Value, fontBoldItalic11_bold, Brushes.Black, 280 - (SchedaCliente.DataGridView1.Item(1, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(2, 1).Value, fontBoldItalic11_bold, Brushes.Black, 350 - (SchedaCliente.DataGridView1.Item(2, 1).Value.ToString.Length * 10), 725)

        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(0, 2).Value, fontBoldItalic11_bold, Brushes.Black, 210 - (SchedaCliente.DataGridView1.Item(0, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(1, 2).Value, fontBoldItalic11_bold, Brushes.Black, 280 - (SchedaCliente.DataGridView1.Item(1, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView1.Item(2, 2).Value, fontBoldItalic11_bold, Brushes.Black, 350 - (SchedaCliente.DataGridView1.Item(2, 2).Value.ToString.Length * 10), 790)


        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(0, 0).Value, fontBoldItalic11_bold, Brushes.Black, 485 - (SchedaCliente.DataGridView2.Item(0, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(1, 0).Value, fontBoldItalic11_bold, Brushes.Black, 555 - (SchedaCliente.DataGridView2.Item(1, 0).Value.ToString.Length * 10), 665)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(2, 0).Value, fontBoldItalic11_bold, Brushes.Black, 630 - (SchedaCliente.DataGridView2.Item(2, 0).Value.ToString.Length * 10), 665)


        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(0, 1).Value, fontBoldItalic11_bold, Brushes.Black, 485 - (SchedaCliente.DataGridView2.Item(0, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(1, 1).Value, fontBoldItalic11_bold, Brushes.Black, 555 - (SchedaCliente.DataGridView2.Item(1, 1).Value.ToString.Length * 10), 725)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(2, 1).Value, fontBoldItalic11_bold, Brushes.Black, 630 - (SchedaCliente.DataGridView2.Item(2, 1).Value.ToString.Length * 10), 725)


        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(0, 2).Value, fontBoldItalic11_bold, Brushes.Black, 485 - (SchedaCliente.DataGridView2.Item(0, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(1, 2).Value, fontBoldItalic11_bold, Brushes.Black, 555 - (SchedaCliente.DataGridView2.Item(1, 2).Value.ToString.Length * 10), 790)
        e.Graphics.DrawString(SchedaCliente.DataGridView2.Item(2, 2).Value, fontBoldItalic11_bold, Brushes.Black, 630 - (SchedaCliente.DataGridView2.Item(2, 2).Value.ToString.Length * 10), 790)


        ' The anchored text-box values, the labels, the "DI" column and the optional TextBox10
        ' below all use the same positions as PrintDocument2.
        e.Graphics.DrawString(SchedaCliente.TextBox36.Text, fontBoldItalic11_bold, Brushes.Black, 320 - (SchedaCliente.TextBox36.Text.ToString.Length * 10), 835)
        e.Graphics.DrawString(SchedaCliente.TextBox37.Text, fontBoldItalic11_bold, Brushes.Black, 320 - (SchedaCliente.TextBox37.Text.ToString.Length * 10), 865)
        e.Graphics.DrawString(SchedaCliente.TextBox38.Text, fontBoldItalic11_bold, Brushes.Black, 320 - (SchedaCliente.TextBox38.Text.ToString.Length * 10), 895)

        e.Graphics.DrawString(SchedaCliente.TextBox41.Text, fontBoldItalic11_bold, Brushes.Black, 595 - (SchedaCliente.TextBox41.Text.ToString.Length * 10), 835)
        e.Graphics.DrawString(SchedaCliente.TextBox40.Text, fontBoldItalic11_bold, Brushes.Black, 595 - (SchedaCliente.TextBox40.Text.ToString.Length * 10), 865)
        e.Graphics.DrawString(SchedaCliente.TextBox39.Text, fontBoldItalic11_bold, Brushes.Black, 595 - (SchedaCliente.TextBox39.Text.ToString.Length * 10), 895)

        If SchedaCliente.CheckBox21.Checked = True Then
            If SchedaCliente.RadioButton1.Checked = True Then
                e.Graphics.DrawString("L'occhio dominante è l'occhio DESTRO", fontBoldItalic11, Brushes.Black, 145, 360)

            End If
            If SchedaCliente.RadioButton2.Checked = True Then
                e.Graphics.DrawString("L'occhio dominante è l'occhio SINISTRO", fontBoldItalic11, Brushes.Black, 145, 360)

            End If
        End If

        e.Graphics.DrawString("Lang :" & SchedaCliente.TextBox29.Text, fontBoldItalic11, Brushes.Black, 360, 835)
        e.Graphics.DrawString("Ishihara :" & SchedaCliente.TextBox30.Text, fontBoldItalic11, Brushes.Black, 360, 865)
        e.Graphics.DrawString("Conv :" & SchedaCliente.TextBox31.Text, fontBoldItalic11, Brushes.Black, 360, 895)


        e.Graphics.DrawString("DI", fontBoldItalic11_bold, Brushes.Black, 380, 605)

        e.Graphics.DrawString(SchedaCliente.TextBox23.Text, fontBoldItalic11, Brushes.Black, 370, 680)
        e.Graphics.DrawString(SchedaCliente.TextBox28.Text, fontBoldItalic11, Brushes.Black, 410, 680)

        e.Graphics.DrawString(SchedaCliente.TextBox24.Text, fontBoldItalic11, Brushes.Black, 370, 740)
        e.Graphics.DrawString(SchedaCliente.TextBox27.Text, fontBoldItalic11, Brushes.Black, 410, 740)

        e.Graphics.DrawString(SchedaCliente.TextBox25.Text, fontBoldItalic11, Brushes.Black, 370, 800)
        e.Graphics.DrawString(SchedaCliente.TextBox26.Text, fontBoldItalic11, Brushes.Black, 410, 800)


        If SchedaCliente.CheckBox23.Checked = True Then
            e.Graphics.DrawString(SchedaCliente.TextBox10.Text, fontBoldItalic11, Brushes.Black, 40, 950)
        End If

        ' Closes the shared connection opened at the top and disposes this render's five fonts.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        fontBoldItalic11.Dispose() : fontBoldItalic11_bold.Dispose() : fontBoldItalic12.Dispose() : fontBoldItalic22.Dispose() : fontBoldItalic7.Dispose()


    End Sub
End Class
