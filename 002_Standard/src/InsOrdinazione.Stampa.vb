' Draws one printed page of an order each time the PrintPage event fires: a full-page background
' image, a seller header from the first row of the DatiOrdinazione table, customer and document
' fields from the form's text boxes, up to 20 rows of DataGridView1, and, on the last page only,
' the VAT breakdown and totals. Paging state is kept in form fields shared across calls (STARTC,
' ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte). A normal call advances these fields
' and sets HasMorePages, and both the last page and the error handler reset them to page 1.
' Amounts are right-aligned by moving the x position five units per character, and they are padded
' to two decimals by checking where the comma falls, so the code expects numbers written with a
' decimal comma.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The printing framework calls this once per page for as long as HasMorePages is returned
    ''' True. The method expects the paging fields to hold the first-page state when a job starts
    ''' (ENDC 0, NumPagParziale 1, RIGHEfatte 0, NumPagine set), which is the state that the reset
    ''' blocks below leave behind.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next

        Dim cmdDatiOrdinazione As New System.Data.OleDb.OleDbCommand()
        Dim DatiOrdinazione As System.Data.OleDb.OleDbDataReader

        ' The shared connection is opened only when it is closed, and it is closed again before
        ' the method returns, so it does not stay open between pages.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdDatiOrdinazione.Connection = objConnection

        Dim appoggio2, tmp As String
        ' DeltaX is an extra x shift added to a right-aligned amount. It depends on how many
        ' padding characters are appended after the value.
        Dim DeltaX As Integer = 0


        ' The fonts are created on every page and disposed at the end of the method, on both the
        ' normal path and the error path.
        Dim FntPiccolo As New System.Drawing.Font("Arial", 8)
        Dim FntNormale As New System.Drawing.Font("Arial", 10)
        Dim FntGrassettoNormale As New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim FntGrassettoPiccolo As New System.Drawing.Font("Arial", 10)
        Dim FntGrassetto As New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim FntRagSoc As New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ' The background image is drawn first at 800x1200, so every later string is printed on top
        ' of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        On Error GoTo errPrintOrd
        Dim sqlText As String

        Dim strSQL As String = "Select * FROM DatiOrdinazione"
        Dim cmdLeggiDati As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        DatiOrdinazione = cmdLeggiDati.ExecuteReader
        ' Only the first row is read, and its fields are taken by ordinal position, so the column
        ' order of the table matters. If the table has no row, the Item calls fail and control
        ' jumps to errPrintOrd.
        DatiOrdinazione.Read()

        Dim LOGON As String
        ' Column 10 is used as a file path for a logo, and the header layout depends on whether
        ' that file exists.
        LOGON = DatiOrdinazione.Item(10)

        ' With a logo, the header lines are printed in 7-point bold under the image at y 111 to
        ' 151, 10 units apart. Without a logo, they are printed in 11-point bold from y 20 to 120,
        ' 25 units apart.
        If System.IO.File.Exists(LOGON) Then

            Dim imgLogo As Image = Bitmap.FromFile(LOGON)
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' Disposing the image right after drawing it releases the file that Bitmap.FromFile
            ' opened.
            imgLogo.Dispose()

            sqlText = DatiOrdinazione.Item(1).ToString()
            e.Graphics.DrawString(sqlText, FntRagSoc, Brushes.Black, 40, 111)
            sqlText = DatiOrdinazione.Item(2).ToString() & "   N° " & DatiOrdinazione.Item(3).ToString
            e.Graphics.DrawString(sqlText, FntRagSoc, Brushes.Black, 40, 121)
            sqlText = "CAP " & DatiOrdinazione.Item(4).ToString & " - " & DatiOrdinazione.Item(5).ToString & " - " & DatiOrdinazione.Item(6).ToString
            e.Graphics.DrawString(sqlText, FntRagSoc, Brushes.Black, 40, 131)
            sqlText = "Piva " & DatiOrdinazione.Item(7).ToString & " - CF " & DatiOrdinazione.Item(8).ToString
            e.Graphics.DrawString(sqlText, FntRagSoc, Brushes.Black, 40, 141)
            sqlText = DatiOrdinazione.Item(9).ToString
            e.Graphics.DrawString(sqlText, FntRagSoc, Brushes.Black, 40, 151)
        Else

            sqlText = DatiOrdinazione.Item(1).ToString()
            e.Graphics.DrawString(sqlText, FntGrassettoNormale, Brushes.Black, 40, 20)
            sqlText = DatiOrdinazione.Item(2).ToString() & "   N° " & DatiOrdinazione.Item(3).ToString
            e.Graphics.DrawString(sqlText, FntGrassettoNormale, Brushes.Black, 40, 45)
            sqlText = "CAP " & DatiOrdinazione.Item(4).ToString & " - " & DatiOrdinazione.Item(5).ToString & " - " & DatiOrdinazione.Item(6).ToString
            e.Graphics.DrawString(sqlText, FntGrassettoNormale, Brushes.Black, 40, 70)
            sqlText = "Piva " & DatiOrdinazione.Item(7).ToString & " - CF " & DatiOrdinazione.Item(8).ToString
            e.Graphics.DrawString(sqlText, FntGrassettoNormale, Brushes.Black, 40, 95)
            sqlText = DatiOrdinazione.Item(9).ToString
            e.Graphics.DrawString(sqlText, FntGrassettoNormale, Brushes.Black, 40, 120)
        End If
        ' The reader is closed as soon as the header is drawn. The cleanup code after errPrintOrd
        ' checks IsClosed before closing it again.
        DatiOrdinazione.Close()

        sqlText = Me.TextBox20.Text & " " & Me.TextBox19.Text & " " & Me.TextBox21.Text
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 450, 40)
        sqlText = "Via " & Me.TextBox4.Text & " N° " & Me.TextBox5.Text
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 450, 60)
        sqlText = Me.TextBox7.Text & " - " & Me.TextBox3.Text & " (" & Me.TextBox22.Text & ")"
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 450, 80)

        sqlText = Me.TextBox8.Text
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 505, 175)
        sqlText = Me.TextBox9.Text
        e.Graphics.DrawString(sqlText, FntPiccolo, Brushes.Black, 640, 175)
        sqlText = "Ordinazione"
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 40, 175)
        sqlText = Me.TextBox1.Text
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 210, 175)
        sqlText = Me.TextBox2.Text
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 280, 175)
        ' This prints the page indicator, for example "2/3" on the second of three pages.
        sqlText = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 375, 175)
        sqlText = Me.ComboBox4.Text
        e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 40, 240)
        If Me.TextBox23.Text <> "" Then
            sqlText = "Validità " & Me.TextBox23.Text
            e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 40, 205)
        End If
        ' The exemption line is printed only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            sqlText = "Iva Esente per " & ComboBox6.Text & " : " & Me.TextBox13.Text
            e.Graphics.DrawString(sqlText, FntNormale, Brushes.Black, 40, 963)
        End If

        ' This sets the row window for the current page. ENDC carries over from the previous call
        ' and becomes the new start. For 45 rows, NumPagine is 3: page 1 covers rows 0 to 20, page
        ' 2 covers 20 to 40, and page 3 ends at NumeroRighe, covering 40 to 45.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        ' Each row's y position is 280 + i*25 - (NumPagParziale-1)*500, which restarts every page
        ' at 280. For example, row 23 on page 2 lands at 280 + 575 - 500 = 355.
        For i As Integer = STARTC To ENDC - 1
            ' This test is the same as RIGHEfatte < NumeroRighe. Because RIGHEfatte becomes i+1
            ' after each drawn row, drawing stops once the count of printed rows reaches
            ' NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The quantity is right-aligned by subtracting five units per character of column
                ' 1 from x = 460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, FntNormale, Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + i * 25 - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, FntNormale, Brushes.Black, 40, 280 + i * 25 - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, FntNormale, Brushes.Black, 148, 280 + i * 25 - ((NumPagParziale - 1) * 20 * 25))

                ' A value with exactly one comma is printed as it is, with DeltaX set to 20. Any
                ' other value gets ",00" appended. For example, "12" prints as "12,00" at 580 - 10
                ' = 570, while "12,5" prints unchanged at 580 - 20 + 20 = 580.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    DeltaX = 20
                    appoggio2 = ""
                Else
                    DeltaX = 0
                    appoggio2 = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & appoggio2, FntNormale, Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + DeltaX, 280 + i * 25 - ((NumPagParziale - 1) * 20 * 25))
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    DeltaX = 20
                    appoggio2 = ""
                Else
                    DeltaX = 0
                    appoggio2 = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & appoggio2, FntNormale, Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + DeltaX, 280 + i * 25 - ((NumPagParziale - 1) * 20 * 25))

                ' RIGHEfatte ends up one past the last row drawn, and the guard above reads it on
                ' the next iteration and on later pages.
                RIGHEfatte = i + 1
            End If
        Next

        ' Only the last page prints totals. These totals are accumulated over every row in the
        ' grid, not only the rows on this page.
        If NumPagParziale >= NumPagine Then
            Dim ImpAppoggio1, ImptotAppIVA2, ImptotAppIVA3, ImptotAppIVA4 As Double
            Dim totBollo, totImptotAppIVA2BO, totImptotAppIVA3BO, totImptotAppIVA4BO As Double
            Dim TotMerce, TotImpBO As Double
            Dim TotAloBI, TotSocietaIVA1 As Object
            Dim SSTotAloBI As String = ""
            Dim SSTotMerce As String = ""
            Dim SSTotIVABI, SSTotImpBO As String
            Dim SSTotImp1 As String
            Dim SSTotImp2 As String
            Dim SSTotImp3 As String
            Dim SSTotImp4 As String
            Dim SSTotImpIVA4 As String
            Dim SSTotIVA4 As String
            Dim totIVAIVA1, totIVAIVA2, totIVAIVA3, totIVAIVA4, totIVABI As Double
            ' Each row is grouped by matching column 6 against the four rate texts on principale.
            ' Column 5 adds to that rate's amount and column 7 to that rate's second sum. If two
            ' rate texts are equal, the first matching Case takes the row.
            For a As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(a).Cells(6).Value.ToString
                    Case principale.IVA1.Text
                        ImpAppoggio1 = ImpAppoggio1 + DataGridView1.Rows(a).Cells(5).Value
                        totIVAIVA1 = totIVAIVA1 + DataGridView1.Rows(a).Cells(7).Value
                    Case principale.IVA2.Text
                        ImptotAppIVA2 = ImptotAppIVA2 + DataGridView1.Rows(a).Cells(5).Value
                        totIVAIVA2 = totIVAIVA2 + DataGridView1.Rows(a).Cells(7).Value
                    Case principale.IVA3.Text
                        ImptotAppIVA3 = ImptotAppIVA3 + DataGridView1.Rows(a).Cells(5).Value
                        totIVAIVA3 = totIVAIVA3 + DataGridView1.Rows(a).Cells(7).Value
                    Case principale.IVA4.Text
                        ImptotAppIVA4 = ImptotAppIVA4 + DataGridView1.Rows(a).Cells(5).Value
                        totIVAIVA4 = totIVAIVA4 + DataGridView1.Rows(a).Cells(7).Value
                End Select
                totIVABI = totIVABI + DataGridView1.Rows(a).Cells(7).Value

                ' The breakdown is drawn inside the loop, once, at row ENDC-1. On the last page
                ' ENDC equals NumeroRighe, so the breakdown runs after the final row has been
                ' added and the sums are complete.
                If a = ENDC - 1 Then

                    ' tmp keeps the text up to one digit after the comma and is used only to
                    ' measure the width for right alignment. For example, 12.5 prints as "12,5",
                    ' gets "0" appended, and becomes "12,50" with DeltaX 10. A value of 12 has no
                    ' comma and gets ",00". A value of 12.34 gets nothing appended.
                    tmp = ImpAppoggio1.ToString.Substring(0, ImpAppoggio1.ToString.IndexOf(",") + 2)
                    If UBound(Split(ImpAppoggio1, ",")) = 1 Then
                        If ImpAppoggio1.ToString.LastIndexOf(",") = (ImpAppoggio1.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf tmp.LastIndexOf(",") = (tmp.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If
                    ' The first rate line shows the rate together with the ComboBox6 text. Its tax
                    ' column is a fixed zero rather than a computed tax.
                    e.Graphics.DrawString(principale.IVA1.Text & "% " & ComboBox6.Text, FntNormale, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(ImpAppoggio1 & appoggio2, FntNormale, Brushes.Black, 210 - (Int(tmp.ToString.Length) * 5) + DeltaX, 873)
                    DeltaX = 0
                    ' totBollo is a Double, so the string is converted to 0. It is then drawn as
                    ' "0" followed by ",00".
                    totBollo = "0,00"
                    e.Graphics.DrawString(totBollo & ",00", FntNormale, Brushes.Black, 300 - (Int(totBollo.ToString.Length) * 5) + DeltaX, 873)

                    SSTotImp1 = ImptotAppIVA2.ToString.Substring(0, ImptotAppIVA2.ToString.IndexOf(",") + 2)

                    If UBound(Split(ImptotAppIVA2, ",")) = 1 Then
                        If ImptotAppIVA2.ToString.LastIndexOf(",") = (ImptotAppIVA2.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf SSTotImp1.LastIndexOf(",") = (SSTotImp1.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If
                    e.Graphics.DrawString(principale.IVA2.Text & "%", FntNormale, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(ImptotAppIVA2 & appoggio2, FntNormale, Brushes.Black, 210 - (Int(SSTotImp1.ToString.Length) * 5) + DeltaX, 895)

                    ' The tax is the rate's amount minus its column-7 sum, divided by 100 and
                    ' multiplied by the rate text, which is converted implicitly. A rate text that
                    ' is not numeric raises an error that lands in errPrintOrd.
                    totImptotAppIVA2BO = (ImptotAppIVA2 - totIVAIVA2) / 100 * principale.IVA2.Text  ' (13.31 - 10.54) / 100 * 23
                    ' Rounding half away from zero to two decimals gives, for example, 0.6371 →
                    ' 0.64 and 0.125 → 0.13.
                    totImptotAppIVA2BO = Math.Round(totImptotAppIVA2BO, 2, MidpointRounding.AwayFromZero)   ' correzione errore millesimo
                    SSTotImp2 = totImptotAppIVA2BO.ToString.Substring(0, totImptotAppIVA2BO.ToString.IndexOf(",") + 2)
                    If UBound(Split(totImptotAppIVA2BO, ",")) = 1 Then
                        If totImptotAppIVA2BO.ToString.LastIndexOf(",") = (totImptotAppIVA2BO.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf SSTotImp2.LastIndexOf(",") = (SSTotImp2.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If

                    e.Graphics.DrawString(totImptotAppIVA2BO & appoggio2, FntNormale, Brushes.Black, 300 - (Int(SSTotImp2.ToString.Length) * 5) + DeltaX, 895)

                    ' The third and fourth rates below repeat the same steps on rows 917 and 939:
                    ' amount, padding, computed tax rounded to two decimals, and both columns
                    ' right-aligned at x 210 and 300.
                    SSTotImp3 = ImptotAppIVA3.ToString.Substring(0, ImptotAppIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(ImptotAppIVA3, ",")) = 1 Then
                        If ImptotAppIVA3.ToString.LastIndexOf(",") = (ImptotAppIVA3.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf SSTotImp3.LastIndexOf(",") = (SSTotImp3.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If

                    e.Graphics.DrawString(principale.IVA3.Text & "%", FntNormale, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(ImptotAppIVA3 & appoggio2, FntNormale, Brushes.Black, 210 - (Int(SSTotImp3.ToString.Length) * 5) + DeltaX, 917)

                    totImptotAppIVA3BO = (ImptotAppIVA3 - totIVAIVA3) / 100 * principale.IVA3.Text
                    totImptotAppIVA3BO = Math.Round(totImptotAppIVA3BO, 2, MidpointRounding.AwayFromZero) ' correzione errore millesimo
                    SSTotImp4 = totImptotAppIVA3BO.ToString.Substring(0, totImptotAppIVA3BO.ToString.IndexOf(",") + 2)
                    If UBound(Split(totImptotAppIVA3BO, ",")) = 1 Then
                        If totImptotAppIVA3BO.ToString.LastIndexOf(",") = (totImptotAppIVA3BO.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf SSTotImp4.LastIndexOf(",") = (SSTotImp4.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If

                    e.Graphics.DrawString(totImptotAppIVA3BO & appoggio2, FntNormale, Brushes.Black, 300 - (Int(SSTotImp4.ToString.Length) * 5) + DeltaX, 917)

                    SSTotImpIVA4 = ImptotAppIVA4.ToString.Substring(0, ImptotAppIVA4.ToString.IndexOf(",") + 2)
                    ' Splitting the truncated string finds the comma the same way as splitting the
                    ' number does, because the truncation keeps the comma and one digit after it.
                    If UBound(Split(SSTotImpIVA4, ",")) = 1 Then
                        If ImptotAppIVA4.ToString.LastIndexOf(",") = (ImptotAppIVA4.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf SSTotImpIVA4.LastIndexOf(",") = (SSTotImpIVA4.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If

                    e.Graphics.DrawString(principale.IVA4.Text & "%", FntNormale, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(ImptotAppIVA4 & appoggio2, FntNormale, Brushes.Black, 210 - (Int(SSTotImpIVA4.ToString.Length) * 5) + DeltaX, 939)
                    totImptotAppIVA4BO = (ImptotAppIVA4 - totIVAIVA4) / 100 * principale.IVA4.Text
                    totImptotAppIVA4BO = Math.Round(totImptotAppIVA4BO, 2, MidpointRounding.AwayFromZero) ' correzione errore millesimo
                    SSTotIVA4 = totImptotAppIVA4BO.ToString.Substring(0, totImptotAppIVA4BO.ToString.IndexOf(",") + 2)
                    If UBound(Split(totImptotAppIVA4BO, ",")) = 1 Then
                        If totImptotAppIVA4BO.ToString.LastIndexOf(",") = (totImptotAppIVA4BO.ToString.Length - 2) Then
                            DeltaX = 10
                            appoggio2 = "0"
                        ElseIf SSTotIVA4.LastIndexOf(",") = (SSTotIVA4.Length - 1) Then
                            DeltaX = 20
                            appoggio2 = "00"
                        Else
                            appoggio2 = ""
                        End If
                    Else
                        DeltaX = 0
                        appoggio2 = ",00"
                    End If

                    e.Graphics.DrawString(totImptotAppIVA4BO & appoggio2, FntNormale, Brushes.Black, 300 - (Int(SSTotIVA4.ToString.Length) * 5) + DeltaX, 939)

                End If
            Next

            ' The printed figure is rebuilt from the four rate groups and drawn at y 807 with x
            ' right-aligned from 250.
            totIVABI = totIVAIVA1 + totIVAIVA2 + totIVAIVA3 + totIVAIVA4
            SSTotIVABI = totIVABI.ToString.Substring(0, totIVABI.ToString.IndexOf(",") + 2)

            If UBound(Split(totIVABI, ",")) = 1 Then
                If totIVABI.ToString.LastIndexOf(",") = (totIVABI.ToString.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf SSTotIVABI.LastIndexOf(",") = (SSTotIVABI.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            e.Graphics.DrawString(totIVABI & appoggio2, FntNormale, Brushes.Black, 250 - (Int(SSTotIVABI.ToString.Length) * 5) + DeltaX, 807)


            ' TotAloBI is declared as Object but holds the Double sum of the four rate amounts.
            ' Its string form is padded in the same way as the other amounts.
            TotAloBI = ImpAppoggio1 + ImptotAppIVA2 + ImptotAppIVA3 + ImptotAppIVA4
            SSTotAloBI = TotAloBI.ToString.Substring(0, TotAloBI.ToString.IndexOf(",") + 2)
            If UBound(Split(TotAloBI, ",")) = 1 Then
                If TotAloBI.ToString.LastIndexOf(",") = (TotAloBI.ToString.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf SSTotAloBI.LastIndexOf(",") = (SSTotAloBI.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If

            e.Graphics.DrawString(TotAloBI & appoggio2, FntNormale, Brushes.Black, 90 - (Int(SSTotAloBI.ToString.Length) * 5) + DeltaX, 807)


            ' Multiplying by 1 forces TextBox15 to 17 to be converted to numbers. If any of these
            ' boxes is empty or not numeric, the conversion raises an error that goes to
            ' errPrintOrd, and the totals block is not finished.
            TotMerce = TotAloBI - totIVABI + TextBox15.Text * 1 + TextBox16.Text * 1 + TextBox17.Text * 1
            SSTotMerce = TotMerce.ToString.Substring(0, TotMerce.ToString.IndexOf(",") + 2)
            If UBound(Split(TotMerce, ",")) = 1 Then
                If TotMerce.ToString.LastIndexOf(",") = (TotMerce.ToString.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf SSTotMerce.LastIndexOf(",") = (SSTotMerce.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            ' Unlike the other totals, the alignment width here is taken from the full string of
            ' TotMerce rather than the truncated one.
            e.Graphics.DrawString(TotMerce & appoggio2, FntNormale, Brushes.Black, 700 - (Int(TotMerce.ToString.Length) * 5) + DeltaX, 807)


            ' This sums the zero stamp value and the three computed rate taxes, and the result is
            ' drawn at y 840, right-aligned from 595.
            TotImpBO = totBollo + totImptotAppIVA2BO + totImptotAppIVA3BO + totImptotAppIVA4BO
            SSTotImpBO = TotImpBO.ToString.Substring(0, TotImpBO.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImpBO, ",")) = 1 Then
                If TotImpBO.ToString.LastIndexOf(",") = (TotImpBO.ToString.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf SSTotImpBO.LastIndexOf(",") = (SSTotImpBO.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            e.Graphics.DrawString(TotImpBO & appoggio2, FntNormale, Brushes.Black, 595 - (Int(SSTotImpBO.ToString.Length) * 5) + DeltaX, 840)

            ' The sum assigned here is immediately replaced, so the printed grand total comes from
            ' DataGridView3, column 1, row 0.
            TotSocietaIVA1 = TotMerce + TotImpBO
            TotSocietaIVA1 = DataGridView3.Item(1, 0).Value
            If UBound(Split(TotSocietaIVA1, ",")) = 1 Then
                DeltaX = 20
                appoggio2 = ""
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            e.Graphics.DrawString(TotSocietaIVA1 & appoggio2, FntNormale, Brushes.Black, 700 - (Int(TotSocietaIVA1.ToString.Length) * 5) + DeltaX, 840)

            ' The three extra charges are drawn at fixed left positions (100, 250, 430). Only the
            ' appended padding changes their text, because DeltaX is not used in their x position.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & appoggio2, FntNormale, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & appoggio2, FntNormale, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 2) Then
                    DeltaX = 10
                    appoggio2 = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 1) Then
                    DeltaX = 20
                    appoggio2 = "00"
                Else
                    appoggio2 = ""
                End If
            Else
                DeltaX = 0
                appoggio2 = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & appoggio2, FntNormale, Brushes.Black, 430, 840)

            ' Returning False ends the job. The paging fields are then reset for the next print.
            ' NumPagine is Int(1 + rows/20 - 0.01): 20 rows give 1 page, 21 rows give Int(2.04) =
            ' 2, and 0 rows give 0, which still prints a single page because 1 >= 0.
            e.HasMorePages = False


            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' Another call is requested. ENDC keeps the end of this page's window, so the next
            ' call starts there.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        ' The connection is closed before falling through to the label. An error that jumps past
        ' this point is handled by the second close below.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errPrintOrd:
        ' Err.Number is 0 when the page finished normally and fell through to this label, so
        ' nothing is reported. After an error the paging fields are reset, so that the next print
        ' starts at row 0, page 1.
        If Err.Number <> Nothing Then
            ' Besides the message box, a line with the date, time, error number, Erl and
            ' description is appended to Error.log in the application's startup folder.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sTestoErrore As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(sTestoErrore, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else

        End If
        ' This cleanup runs on both the normal path and the error path. It closes the reader only
        ' if an error left it open, and then closes the connection.
        If DatiOrdinazione IsNot Nothing AndAlso Not DatiOrdinazione.IsClosed Then
            DatiOrdinazione.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' All six fonts are released here whichever path reached this point.
        FntPiccolo.Dispose()
        FntNormale.Dispose()
        FntGrassettoNormale.Dispose()
        FntGrassettoPiccolo.Dispose()
        FntGrassetto.Dispose()
        FntRagSoc.Dispose()
    End Sub
End Class
