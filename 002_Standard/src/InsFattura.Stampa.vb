' Prints an invoice page by page: each PrintPage call draws a background, the issuer header from
' the first DatiFatture row, customer and invoice fields read from the form's controls, and then a
' slice of at most 20 rows from DataGridView1. The form-level counters STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the paging state from one call to
' the next. They must hold a first-page state before printing starts, and this method leaves that
' state behind when it ends. On the last page the rows are grouped by the four VAT rates from
' Standard.Principale, and the per-rate tax and overall totals are drawn. Errors raised after the
' header is read jump to a handler that resets the counters, shows a message and appends a line to
' Error.log.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. Setting e.HasMorePages to True makes the PrintDocument call it
    ''' again for the next page, so the page-to-page state lives in form fields, not in locals.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the later On Error GoTo, any failure in the header section (closed database,
        ' missing background image, unreadable logo) is skipped and that part of the page is left
        ' blank instead of stopping the print.
        On Error Resume Next

        Dim objCommand As New OleDbCommand
        ' The connection is opened only if closed and is closed again near the end, so each page
        ' opens and releases it on its own.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim stringa As String
        Dim suffisso As String
        Dim Stringa1 As String
        Dim Stringa2 As String
        Dim stringa3 As String
        Dim stringa4 As String
        Dim iva5 As Integer = 0
        Dim oggi As Object
        Dim oldtotale As Double
        Dim Objcmd As OleDbCommand
        Dim ObjRead As OleDbDataReader
        Dim font8 As New Font("Arial", 8)
        Dim font10 As New Font("Arial", 10)
        Dim font11grassetto As New Font("Arial", 11, FontStyle.Bold)
        Dim font10grassetto As New Font("Arial", 10)
        Dim logofont As New Font("Arial", 16, FontStyle.Bold)
        Dim info As New Font("Arial", 7, FontStyle.Bold)

        Dim strPath As String
        'Stampo quanto contenuto nel Datagrid - sia stampa Parziale che Normale
        'ARC IMG PER FONDO
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        Dim strQuery As String
        ' Only the first row of DatiFatture is read, and the issuer fields come from fixed column
        ' positions in it. The logo path is column 10, and columns 1 to 9, 12 and 15 feed the text
        ' lines below.
        strQuery = "Select * FROM DatiFatture"
        Objcmd = New OleDbCommand(strQuery, objConnection)
        ObjRead = Objcmd.ExecuteReader

        ObjRead.Read()
        strPath = ObjRead.Item(10)

        ' When the logo file exists, the logo fills the top-left corner and the issuer lines are
        ' drawn under it in 7-point type. Without it, the same lines are drawn from the top of the
        ' page in the larger 11-point font, 20 to 25 units apart.
        If System.IO.File.Exists(strPath) Then
            Dim logo As Image = Image.FromFile(strPath)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' The image is disposed right after drawing so the logo file is not held open between
            ' pages.
            logo.Dispose()
            stringa = ObjRead.Item(1).ToString
            e.Graphics.DrawString(stringa, info, Brushes.Black, 40, 111)
            stringa = ObjRead.Item(2).ToString & "   N° " & ObjRead.Item(3).ToString
            e.Graphics.DrawString(stringa, info, Brushes.Black, 40, 121)
            stringa = "CAP " & ObjRead.Item(4).ToString & " - " & ObjRead.Item(5).ToString & " - " & ObjRead.Item(6).ToString
            e.Graphics.DrawString(stringa, info, Brushes.Black, 40, 131)

            ' Shows both tax codes when both columns are non-blank, only column 7 when column 8 is
            ' blank, and otherwise only column 8. If both are blank, the second branch prints the
            ' "Piva " label with nothing after it.
            If ObjRead.Item(7).ToString.ToString.TrimEnd(" ") <> "" And ObjRead.Item(8).ToString.ToString.TrimEnd(" ") <> "" Then
                stringa = "Piva " & ObjRead.Item(7).ToString & " - CF " & ObjRead.Item(8).ToString
            ElseIf ObjRead.Item(8).ToString.ToString.TrimEnd(" ") = "" Then
                stringa = "Piva " & ObjRead.Item(7).ToString
            Else
                stringa = "CF " & ObjRead.Item(8).ToString
            End If
            e.Graphics.DrawString(stringa, info, Brushes.Black, 40, 141)
            ' The health registration line is added only when column 9 has text. Otherwise the
            ' space at that height stays empty.
            If ObjRead.Item(9).ToString <> "" Then
                stringa = "Reg. Sanità N° " & ObjRead.Item(9).ToString
                e.Graphics.DrawString(stringa, info, Brushes.Black, 40, 151)
            End If
        Else
            stringa = ObjRead.Item(1).ToString
            e.Graphics.DrawString(stringa, font11grassetto, Brushes.Black, 40, 20)
            stringa = ObjRead.Item(2).ToString & "   N° " & ObjRead.Item(3).ToString
            e.Graphics.DrawString(stringa, font11grassetto, Brushes.Black, 40, 45)
            stringa = "CAP " & ObjRead.Item(4).ToString & " - " & ObjRead.Item(5).ToString & " - " & ObjRead.Item(6).ToString
            e.Graphics.DrawString(stringa, font11grassetto, Brushes.Black, 40, 70)
            If ObjRead.Item(7).ToString.ToString.TrimEnd(" ") <> "" And ObjRead.Item(8).ToString.ToString.TrimEnd(" ") <> "" Then
                stringa = "Piva " & ObjRead.Item(7).ToString & " - CF " & ObjRead.Item(8).ToString
            ElseIf ObjRead.Item(8).ToString.ToString.TrimEnd(" ") = "" Then
                stringa = "Piva " & ObjRead.Item(7).ToString
            Else
                stringa = "CF " & ObjRead.Item(8).ToString
            End If
            e.Graphics.DrawString(stringa, font11grassetto, Brushes.Black, 40, 95)
            If ObjRead.Item(9).ToString <> "" Then
                stringa = "Reg. Sanità N° " & ObjRead.Item(9).ToString
                e.Graphics.DrawString(stringa, font11grassetto, Brushes.Black, 40, 115)
            End If

        End If

        ' The REA line appears only when column 15 is non-blank, but the number it shows is taken
        ' from column 12.
        If ObjRead.Item(15).ToString.TrimEnd(" ") <> "" Then
            stringa = "REA N° " & ObjRead.Item(12).ToString
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 40, 135)
        End If
        ' The reader must be closed here because the connection is reused and then closed further
        ' down.
        ObjRead.Close()


        'INTESTATARIO E RELATIVI DATI
        On Error GoTo L0
        ' From here on, an error jumps straight to L0, which skips the rest of the drawing and
        ' resets the paging counters.
        stringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 450, 40)
        ' CheckBox2 decides whether the street line gets a "Via " prefix. The number from TextBox5
        ' always follows "N° ".
        If CheckBox2.Checked = True Then
            stringa = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            stringa = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 450, 60)
        stringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 450, 80)

        'DATI DELLA FATTURA


        stringa = TextBox8.Text
        ' The invoice header row sits at y 175 on every page, with fields at fixed x positions
        ' from 40 to 640.
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 505, 175)

        stringa = TextBox9.Text
        e.Graphics.DrawString(stringa, font8, Brushes.Black, 640, 175)

        stringa = "Fattura"
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 40, 175)


        ' The last four characters of TextBox2 are read as a year. If they are not numeric, Int
        ' raises an error and printing jumps to L0. For years below the threshold the number is
        ' printed as is. From the threshold on, the year is appended, and ComboBox7 adds a further
        ' suffix unless its text is a single space.
        If Int(TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)) < 2013 Then
            If ComboBox7.Text <> " " Then
                stringa = TextBox1.Text & "/" & ComboBox7.Text
            Else
                stringa = TextBox1.Text
            End If
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 210, 175)
        Else
            If ComboBox7.Text <> " " Then
                stringa = TextBox1.Text & "/" & TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4) & "/" & ComboBox7.Text
            Else
                stringa = TextBox1.Text & "/" & TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)
            End If
            ' The x is moved left 5 units per character so the number ends near x 210. A
            ' two-character number plus "/" and a four-digit year is 7 characters long, so it
            ' starts at 210 - 35 = 175.
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 210 - (stringa.Length * 5), 175)
        End If


        stringa = TextBox2.Text
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 280, 175)

        ' Page counter "current/total", for example "2/3", taken from the shared paging fields.
        stringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 375, 175)


        stringa = ComboBox4.Text
        e.Graphics.DrawString(stringa, font10, Brushes.Black, 40, 240)

        ' Each of these optional lines is drawn only when its control is filled, checked or
        ' visible. If not, the fixed spot stays blank.
        If TextBox23.Text <> "" Then
            stringa = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 40, 205)
        End If


        If CheckBox3.Checked = True Then
            stringa = "Iva per Cassa"
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 265, 205)
        End If

        If ComboBox6.Visible = True Then
            stringa = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 40, 963)
        End If

        ' The marking image is scaled to 50×30 at (200, 1000). The four lines that follow trace a
        ' rectangle on exactly those corners to frame it.
        If CheckBox4.Checked = True Then
            stringa = "Prodotto con marcatura"
            e.Graphics.DrawString(stringa, font10, Brushes.Black, 40, 1010)
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)

            Dim p1, p2, p3, p4 As System.Drawing.Point
            p1 = New System.Drawing.Point(200, 1000)
            p2 = New System.Drawing.Point(250, 1000)
            p3 = New System.Drawing.Point(250, 1030)
            p4 = New System.Drawing.Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, p1, p2)
            e.Graphics.DrawLine(Pens.Black, p2, p3)
            e.Graphics.DrawLine(Pens.Black, p3, p4)
            e.Graphics.DrawLine(Pens.Black, p4, p1)
        End If


        ' Picks the slice of grid rows for this page. Pages before the last take the next 20 rows,
        ' and the last page runs to NumeroRighe. With 45 rows, NumPagine is 3 and the pages cover
        ' rows 0–19, 20–39 and 40–44.
        If NumPagParziale < NumPagine Then
            STARTC = ENDC
            ENDC = ENDC + 20
        Else
            STARTC = ENDC
            ENDC = NumeroRighe
        End If

        For I As Integer = STARTC To ENDC - 1

            ' RIGHEfatte counts the rows already printed. Once it reaches NumeroRighe, no further
            ' row is drawn even if the slice goes past it.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                If DataGridView1.Rows(I).Cells(1).Value <> "0" Then
                    ' The y position is made relative to the page by subtracting 500 units (20
                    ' rows of 25) for each earlier page. Row 23 on page 2 lands at 280 + 575 - 500
                    ' = 355, the fourth line of that page. The first two cells are skipped when
                    ' cell 1 is "0", and they are moved left 5 units per character of cell 1.
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, font10, Brushes.Black, 460 - (Int((DataGridView1.Rows(I).Cells(1).Value.ToString.Length)) * 5), 280 + (I * 25) - (NumPagParziale - 1) * 20 * 25)
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, font10, Brushes.Black, 40, 280 + (I * 25) - (NumPagParziale - 1) * 20 * 25)
                ' Descriptions longer than 36 characters drop to 8-point type so they take less
                ' width from column x 148.
                If DataGridView1.Rows(I).Cells(3).Value.ToString.Length > 36 Then
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, font8, Brushes.Black, 148, 280 + (I * 25) - (NumPagParziale - 1) * 20 * 25)
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, font10, Brushes.Black, 148, 280 + (I * 25) - (NumPagParziale - 1) * 20 * 25)
                End If

                ' Cells 4 and 5 are aligned by text length. A value with one comma is printed as
                ' is, 20 units further right. Any other value gets ",00" appended. For example,
                ' "12" prints as "12,00" at 580 - 10 = 570, and "12,50" prints at 580 - (25 - 20)
                ' = 575. A value of exactly "0,00" is not printed.
                If UBound(Split(DataGridView1.Rows(I).Cells(4).Value.ToString, ",")) = 1 Then iva5 = 20 : suffisso = "" Else iva5 = 0 : suffisso = ",00"
                If DataGridView1.Rows(I).Cells(4).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & suffisso, font10, Brushes.Black, 580 - (Int((DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5) - iva5), 280 + (I * 25) - (NumPagParziale - 1) * 20 * 25)
                End If

                If UBound(Split(DataGridView1.Rows(I).Cells(5).Value.ToString, ",")) = 1 Then iva5 = 20 : suffisso = "" Else iva5 = 0 : suffisso = ",00"

                If DataGridView1.Rows(I).Cells(5).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & (suffisso), font10, Brushes.Black, 700 - (Int((DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5) - iva5), 280 + (I * 25) - (NumPagParziale - 1) * 20 * 25)
                End If


                ' Marks the rows printed so far, so that later pages and the guard above know
                ' where the grid ends.
                RIGHEfatte = I + 1
            End If

        Next

        ' Totals are drawn only on the last page. Earlier pages skip to the else branch, which
        ' only asks for another page.
        If NumPagParziale >= NumPagine Then

            Dim tot10 As Double = 0 : Dim tot20 As Double = 0 : Dim tot30 As Double = 0 : Dim tot40 As Double = 0
            Dim piva1 As Double = 0 : Dim piva2 As Double = 0 : Dim piva3 As Double = 0 : Dim piva4 As Double = 0
            Dim totiva As Double = 0
            Dim totimpon1 As Double = 0 : Dim totimpon2 As Double = 0 : Dim totimpon3 As Double = 0 : Dim totimpon4 As Double = 0
            Dim str10 As String
            Dim str20 As String = ""
            Dim str30 As String = ""
            Dim str40 As String
            Dim str11 As String : Dim str31 As String : Dim str41 As String
            Dim stringmanca As Double
            Dim trasporto As String
            Dim totmanca As Object

            ' Goes through every grid row, not only this page's slice. Cell 5 and cell 7 are
            ' summed into one of four buckets according to which rate text cell 6 matches. Rows
            ' whose cell 6 matches none of the four rates go into no bucket.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case Standard.Principale.IVA1.Text
                        tot10 = tot10 + DataGridView1.Rows(i).Cells(5).Value
                        totimpon1 = totimpon1 + DataGridView1.Rows(i).Cells(7).Value
                    Case Standard.Principale.IVA2.Text
                        tot20 = tot20 + DataGridView1.Rows(i).Cells(5).Value
                        totimpon2 = totimpon2 + DataGridView1.Rows(i).Cells(7).Value
                    Case Standard.Principale.IVA3.Text
                        tot30 = tot30 + DataGridView1.Rows(i).Cells(5).Value
                        totimpon3 = totimpon3 + DataGridView1.Rows(i).Cells(7).Value
                    Case Standard.Principale.IVA4.Text
                        tot40 = tot40 + DataGridView1.Rows(i).Cells(5).Value
                        totimpon4 = totimpon4 + DataGridView1.Rows(i).Cells(7).Value

                End Select
                totiva = totiva + DataGridView1.Rows(i).Cells(7).Value
                ' The per-rate lines are drawn once, when the loop reaches row ENDC - 1. On the
                ' last page ENDC equals NumeroRighe, so at that point the buckets hold every row
                ' up to the end.
                If i = ENDC - 1 Then
                    ' Each amount is formatted the same way, and the code expects ToString to use
                    ' a comma as decimal separator. The text up to one digit after the comma sets
                    ' the x shift. A single decimal gets "0" appended, two or more decimals are
                    ' left as is, and no comma gets ",00". For example, 12,5 becomes "12,50",
                    ' drawn at 210 - 4*5 + 10 = 200.
                    trasporto = tot10.ToString.Substring(0, tot10.ToString.IndexOf(",") + 2)
                    If UBound(Split(tot10, ",")) = 1 Then
                        If tot10.ToString.LastIndexOf(",") = tot10.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf trasporto.LastIndexOf(",") = trasporto.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    e.Graphics.DrawString(Standard.Principale.IVA1.Text & "%" & ComboBox6.Text, font10, Brushes.Black, 97, 873)
                    e.Graphics.DrawString(tot10 & suffisso, font10, Brushes.Black, 210 - (Int((trasporto.ToString.Length) * 5)) + iva5, 873)
                    iva5 = 0
                    ' The tax for a rate is (cell-5 total minus cell-7 total) / 100 × rate,
                    ' rounded to 2 decimals with halves away from zero. Totals of 122 and 22 at
                    ' rate 22 give 100 / 100 × 22 = 22.
                    piva1 = ((tot10 - totimpon1) / 100) * CDbl(Standard.Principale.IVA1.Text)
                    piva1 = Math.Round(piva1, 2, MidpointRounding.AwayFromZero)
                    str11 = piva1.ToString.Substring(0, piva1.ToString.IndexOf(",") + 2)
                    If UBound(Split(piva1, ",")) = 1 Then
                        If piva1.ToString.LastIndexOf(",") = piva1.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf str11.LastIndexOf(",") = str11.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    e.Graphics.DrawString(piva1 & suffisso, font10, Brushes.Black, 300 - (Int((piva1.ToString.Length) * 5)) + iva5, 873)
                    stringa3 = tot20.ToString.Substring(0, tot20.ToString.IndexOf(",") + 2)
                    If UBound(Split(tot20, ",")) = 1 Then
                        If tot20.ToString.LastIndexOf(",") = tot20.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf stringa3.LastIndexOf(",") = stringa3.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    ' The IVA2, IVA3 and IVA4 lines repeat the IVA1 logic 22 units lower each, at
                    ' y 895, 917 and 939. Only the first rate line also carries the ComboBox6
                    ' text.
                    e.Graphics.DrawString(Standard.Principale.IVA2.Text & "%", font10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(tot20 & suffisso, font10, Brushes.Black, 210 - (Int((stringa3.ToString.Length) * 5)) + iva5, 895)
                    piva2 = ((tot20 - totimpon2) / 100) * CDbl(Standard.Principale.IVA2.Text)
                    piva2 = Math.Round(piva2, 2, MidpointRounding.AwayFromZero)
                    Stringa1 = piva2.ToString.Substring(0, piva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(piva2, ",")) = 1 Then
                        If piva2.ToString.LastIndexOf(",") = piva2.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf Stringa1.LastIndexOf(",") = Stringa1.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    e.Graphics.DrawString(piva2 & suffisso, font10, Brushes.Black, 300 - (Int((Stringa1.ToString.Length) * 5)) + iva5, 895)

                    Stringa2 = tot30.ToString.Substring(0, tot30.ToString.IndexOf(",") + 2)
                    If UBound(Split(tot30, ",")) = 1 Then
                        If tot30.ToString.LastIndexOf(",") = tot30.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf Stringa2.LastIndexOf(",") = Stringa2.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    e.Graphics.DrawString(Standard.Principale.IVA3.Text & "%", font10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(tot30 & suffisso, font10, Brushes.Black, 210 - (Int((Stringa2.ToString.Length) * 5)) + iva5, 917)
                    piva3 = ((tot30 - totimpon3) / 100) * CDbl(Standard.Principale.IVA3.Text)
                    piva3 = Math.Round(piva3, 2, MidpointRounding.AwayFromZero)
                    str31 = piva3.ToString.Substring(0, piva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(piva3, ",")) = 1 Then
                        If piva3.ToString.LastIndexOf(",") = piva3.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf str31.LastIndexOf(",") = str31.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    e.Graphics.DrawString(piva3 & suffisso, font10, Brushes.Black, 300 - (Int((str31.ToString.Length) * 5)) + iva5, 917)

                    stringa4 = tot40.ToString.Substring(0, tot40.ToString.IndexOf(",") + 2)
                    If UBound(Split(stringa4, ",")) = 1 Then
                        If tot40.ToString.LastIndexOf(",") = tot40.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf stringa4.LastIndexOf(",") = stringa4.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If

                    e.Graphics.DrawString(Standard.Principale.IVA4.Text & "%", font10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(tot40 & suffisso, font10, Brushes.Black, 210 - (Int((stringa4.ToString.Length) * 5)) + iva5, 939)
                    piva4 = ((tot40 - totimpon4) / 100) * CDbl(Standard.Principale.IVA4.Text)
                    piva4 = Math.Round(piva4, 2, MidpointRounding.AwayFromZero)
                    str41 = piva4.ToString.Substring(0, piva4.ToString.IndexOf(",") + 2)

                    If UBound(Split(piva4, ",")) = 1 Then
                        If piva4.ToString.LastIndexOf(",") = piva4.ToString.Length - 2 Then
                            iva5 = 10 : suffisso = "0"
                        ElseIf str41.LastIndexOf(",") = str41.Length - 1 Then
                            iva5 = 20 : suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        iva5 = 0 : suffisso = ",00"
                    End If
                    e.Graphics.DrawString(piva4 & suffisso, font10, Brushes.Black, 300 - (Int((str41.ToString.Length) * 5)) + iva5, 939)
                End If
            Next 'DataGridView1.RowCount - 1
            ' After the loop, totiva is set to the sum of the four cell-7 buckets, which replaces
            ' the running sum built inside the loop.
            totiva = totimpon1 + totimpon2 + totimpon3 + totimpon4
            str10 = totiva.ToString.Substring(0, totiva.ToString.IndexOf(",") + 2)
            If UBound(Split(totiva, ",")) = 1 Then
                If totiva.ToString.LastIndexOf(",") = totiva.ToString.Length - 2 Then
                    iva5 = 10 : suffisso = "0"
                ElseIf str10.LastIndexOf(",") = str10.Length - 1 Then
                    iva5 = 20 : suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                iva5 = 0 : suffisso = ",00"
            End If
            e.Graphics.DrawString(totiva & suffisso, font10, Brushes.Black, 250 - (Int((str10.ToString.Length) * 5)) + iva5, 807)
            ' The grand total of cell 5 over the four rates, drawn in the summary row at y 807
            ' with the same decimal padding as the rate lines.
            totmanca = tot10 + tot20 + tot30 + tot40
            str20 = totmanca.ToString.Substring(0, totmanca.ToString.IndexOf(",") + 2)
            If UBound(Split(totmanca, ",")) = 1 Then
                If totmanca.ToString.LastIndexOf(",") = totmanca.ToString.Length - 2 Then
                    iva5 = 10 : suffisso = "0"
                ElseIf str20.LastIndexOf(",") = str20.Length - 1 Then
                    iva5 = 20 : suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                iva5 = 0 : suffisso = ",00"
            End If
            e.Graphics.DrawString(totmanca & suffisso, font10, Brushes.Black, 90 - (Int((str20.ToString.Length) * 5)) + iva5, 807)
            ' The three charge boxes are turned into numbers by multiplying by 1. A blank box
            ' counts as 0; non-numeric text raises an error that jumps to L0, and the rest of the
            ' summary is not drawn. Example: totmanca 122, totiva 22 and charges 5, 0, 0 give 105.
            stringmanca = totmanca - totiva + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            str30 = stringmanca.ToString.Substring(0, stringmanca.ToString.IndexOf(",") + 2)
            If UBound(Split(stringmanca, ",")) = 1 Then
                If stringmanca.ToString.LastIndexOf(",") = stringmanca.ToString.Length - 2 Then
                    iva5 = 10 : suffisso = "0"
                ElseIf str30.LastIndexOf(",") = str30.Length - 1 Then
                    iva5 = 20 : suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                iva5 = 0 : suffisso = ",00"
            End If
            e.Graphics.DrawString(stringmanca & suffisso, font10, Brushes.Black, 700 - (Int((stringmanca.ToString.Length) * 5)) + iva5, 807)
            ' The four per-rate tax amounts are added after their own rounding, so this sum
            ' matches the printed per-rate figures.
            oldtotale = piva1 + piva2 + piva3 + piva4
            str40 = oldtotale.ToString.Substring(0, oldtotale.ToString.IndexOf(",") + 2)
            If UBound(Split(oldtotale, ",")) = 1 Then
                If oldtotale.ToString.LastIndexOf(",") = oldtotale.ToString.Length - 2 Then
                    iva5 = 10 : suffisso = "0"
                ElseIf str40.LastIndexOf(",") = str40.Length - 1 Then
                    iva5 = 20 : suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                iva5 = 0 : suffisso = ",00"
            End If
            e.Graphics.DrawString(oldtotale & suffisso, font10, Brushes.Black, 595 - (Int((str40.ToString.Length) * 5)) + iva5, 840)
            oggi = stringmanca + oldtotale
            ' The value drawn at the bottom right comes from the first row, second column of
            ' DataGridView3, not from the sum on the previous line. It is padded with ",00" unless
            ' it already has one comma.
            oggi = DataGridView3.Item(1, 0).Value

            If UBound(Split(oggi, ",")) = 1 Then
                suffisso = ""
                iva5 = 20
            Else
                suffisso = ",00"
                iva5 = 0
            End If
            e.Graphics.DrawString(oggi & suffisso, font10, Brushes.Black, 700 - (Int((oggi.ToString.Length) * 5)) + iva5, 840)

            ' The three charge boxes are printed as typed at fixed x positions. A single decimal
            ' gets "0" appended, no comma gets ",00", and two decimals stay as is, so "5" prints
            ' as "5,00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    iva5 = 10 : suffisso = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    iva5 = 20 : suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                iva5 = 0 : suffisso = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & suffisso, font10, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then iva5 = 10 : suffisso = "0" Else If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then iva5 = 20 : suffisso = "00" Else suffisso = ""
            Else
                iva5 = 0 : suffisso = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & suffisso, font10, Brushes.Black, 250, 840)


            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then iva5 = 10 : suffisso = "0" Else If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then iva5 = 20 : suffisso = "00" Else suffisso = ""
            Else
                iva5 = 0 : suffisso = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & suffisso, font10, Brushes.Black, 430, 840)

            ' After the last page the counters go back to their first-page state, so the next
            ' print of the same document starts again from row 0 and page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Page count is rows/20 rounded up, written as Int(1 + rows/20 - 0.01). With 40 rows
            ' it gives Int(2.99) = 2, with 45 it gives 3, and with no rows it gives 0.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else


            ' Asking for another page makes the PrintDocument call this handler again, and the
            ' incremented page number selects the next 20-row slice.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both by normal fall-through and by the error jump. Err.Number separates the two cases.
L0:
        ' On the error path the paging counters are reset just as after the last page, so a new
        ' print starts clean. Unless e.HasMorePages was already set to True, no further page is
        ' requested.
        If Not Err.Number = 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the application folder with day/month/year,
            ' hour:minute, error number, Err.Erl, form name and description. The file is created
            ' if it does not exist.
            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If


    End Sub


End Class
