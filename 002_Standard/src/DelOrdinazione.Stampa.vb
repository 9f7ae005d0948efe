' Draws each printed page of an order document from the form's current contents: a background
' image, the company header read from the first DatiOrdinazione row, the customer block, the
' document fields, up to 20 item rows from DataGridView1 and, on the last page only, the per-rate
' totals. Pagination is kept in class-level state (STARTC, ENDC, NumPagParziale, NumPagine,
' NumeroRighe, RIGHEfatte) that survives between PrintPage calls. Each call either advances that
' state and asks for another page or, on the last page, resets it for the next print job. Amounts
' are formatted by text, assuming a comma decimal separator.
Imports System
Imports System.IO
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data
Imports System.Drawing.Printing
Imports System.Data.OleDb


Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised once per page by PrintDocument1. It reads and advances the shared page window, so
    ''' calls must follow the page order that HasMorePages drives. Any runtime error after the
    ''' background is drawn jumps to errorHandler, which abandons the rest of the page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' While this is active, a failure to open the connection or draw the background is skipped
        ' silently and printing carries on.
        On Error Resume Next
        Dim objcmd As New OleDbCommand

        ' The connection is opened only if closed and is closed again before the method ends, on
        ' both the normal and the error path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objcmd.Connection = objConnection

        Dim x As Integer = 0
        Dim y As String

        Dim MyFont As New Font("Arial", 8)
        Dim initcol As Integer

        Dim MyFont10 As New Font("Arial", 10)
        Dim ncol As String

        Dim MyFont11 As New Font("Arial", 11, FontStyle.Bold)
        Dim ncol11 As Integer

        Dim MyFont10b As New Font("Arial", 10)
        Dim initcol10b As Integer

        Dim MyFont16 As New Font("Arial", 16, FontStyle.Bold)
        Dim initcol16 As Integer

        Dim MyFont7grassetto As New Font("Arial", 7, FontStyle.Bold)


        ' The background image is stretched over the full 800 x 1200 area before any text, so all
        ' later text is drawn on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, errors go to errorHandler instead of being ignored.
        On Error GoTo errorHandler

        Dim cmd As String
        cmd = "Select * FROM DatiOrdinazione"

        Dim dbcmd As New OleDbCommand(cmd, objConnection)
        Dim dbread As OleDbDataReader

        dbread = dbcmd.ExecuteReader
        ' Only the first row is used. If the table is empty, Read returns False and the Item
        ' access below raises, which leads to errorHandler.
        dbread.Read()

        ' Column 10 holds a file path. Its existence chooses between two header layouts.
        Dim myString = CType(dbread.Item(10), String)
        If IO.File.Exists(myString) Then

            ' With a logo, the company lines move below the 200 x 100 image in small 7pt bold
            ' text, 10 units apart starting at y 111. The image is disposed right after drawing so
            ' the file is not left open.
            Dim logo As Image = Image.FromFile(myString)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            logo.Dispose()
            ncol = dbread(1).ToString
            e.Graphics.DrawString(ncol, MyFont7grassetto, Brushes.Black, 40, 111)
            ncol = dbread(2).ToString + "   N° " + dbread(3).ToString
            e.Graphics.DrawString(ncol, MyFont7grassetto, Brushes.Black, 40, 121)
            ncol = "CAP " + dbread(4).ToString + " - " + dbread(5).ToString + " - " + dbread(6).ToString
            e.Graphics.DrawString(ncol, MyFont7grassetto, Brushes.Black, 40, 131)
            ncol = "Piva " + dbread(7).ToString + " - CF " + dbread(8).ToString
            e.Graphics.DrawString(ncol, MyFont7grassetto, Brushes.Black, 40, 141)
            ncol = dbread(9).ToString
            e.Graphics.DrawString(ncol, MyFont7grassetto, Brushes.Black, 40, 151)

        Else

            ' Without a logo, the same five company lines are drawn larger, in 11pt bold, 25 units
            ' apart from y 20.
            ncol = dbread(1).ToString
            e.Graphics.DrawString(ncol, MyFont11, Brushes.Black, 40, 20)
            ncol = dbread(2).ToString + "   N° " + dbread(3).ToString
            e.Graphics.DrawString(ncol, MyFont11, Brushes.Black, 40, 45)
            ncol = "CAP " + dbread(4).ToString + " - " + dbread(5).ToString + " - " + dbread(6).ToString
            e.Graphics.DrawString(ncol, MyFont11, Brushes.Black, 40, 70)
            ncol = "Piva " + dbread(7).ToString + " - CF " + dbread(8).ToString
            e.Graphics.DrawString(ncol, MyFont11, Brushes.Black, 40, 95)
            ncol = dbread(9).ToString
            e.Graphics.DrawString(ncol, MyFont11, Brushes.Black, 40, 120)

        End If
        ' The reader is closed here so the connection is free. Nothing later reads from the
        ' database.
        dbread.Close()



        ' Customer name and address lines go in the right-hand column at x 450.
        ncol = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 450, 40)
        ncol = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 450, 60)
        ncol = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 450, 80)


        'Numero Documento
        ncol = TextBox8.Text
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 505, 175)


        'Codice Cliente
        ncol = TextBox9.Text
        e.Graphics.DrawString(ncol, MyFont, Brushes.Black, 640, 175)

        'Data Documento
        Dim Data As Date
        ' The date is built from GIORNO and the two combo boxes. CDate parses it with the current
        ' culture, and an invalid combination raises and goes to errorHandler.
        Dim DATA1 = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        Data = CDate(DATA1)


        ncol = "Ordinazione"
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 40, 175)


        'codice fisionomia

        ncol = ComboBox7.Text
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 210, 175)

        'data

        ncol = CType(Data, String)
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 280, 175)

        'pagina

        ncol = NumPagParziale & "/" & NumPagine
        ' Shown as current page over total, e.g. "2/3".
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 375, 175)


        'idrologo
        ncol = ComboBox4.Text
        e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 40, 240)


        'nota ordine
        If TextBox23.Text <> "" Then
            ncol = "Validità " & TextBox23.Text
            e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 40, 205)
        End If

        'iva esente
        If ComboBox6.Visible = True Then
            ncol = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(ncol, MyFont10, Brushes.Black, 40, 963)

        End If

        ' Moves the 20-row window. For example, with 45 rows and NumPagine 3: page 1 prints rows
        ' 0-19, page 2 prints 20-39, and page 3 sets ENDC to NumeroRighe and prints 40-44. ENDC
        ' carries over from the previous call as the new start.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        Dim is2 As Integer
        ' The loop bounds come from the shared window, not from the grid, so STARTC and ENDC must
        ' be valid row indexes for DataGridView1.
        For is2 = CInt(STARTC) To CInt(ENDC) - 1


            ' Rows are drawn only while RIGHEfatte trails NumeroRighe. RIGHEfatte is set to the
            ' index after each printed row.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' The row's y position subtracts the rows of earlier pages so each page starts at
                ' y 280. For example, row 23 on page 2 gives 280 + 575 - 500 = 355. The x start
                ' moves left 5 units per character of cell 1, a rough right-alignment.
                e.Graphics.DrawString((DataGridView1.Rows(is2).Cells(0).Value & " " & DataGridView1.Rows(is2).Cells(1).Value), MyFont10, Brushes.Black, 460 - Int(DataGridView1.Rows(is2).Cells(1).Value.ToString.Length) * 5, 280 + (is2 * 25) - ((NumPagParziale - 1) * 20) * 25)
                e.Graphics.DrawString(DataGridView1.Rows(is2).Cells(2).Value, MyFont10, Brushes.Black, 40, 280 + (is2 * 25) - ((NumPagParziale - 1) * 20) * 25)
                e.Graphics.DrawString(DataGridView1.Rows(is2).Cells(3).Value, MyFont10, Brushes.Black, 148, 280 + (is2 * 25) - ((NumPagParziale - 1) * 20) * 25)
                'prezzo
                If UBound(Split(DataGridView1.Rows(is2).Cells(4).Value.ToString, ",")) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If
                e.Graphics.DrawString((DataGridView1.Rows(is2).Cells(4).Value & y), MyFont10, Brushes.Black, 580 - Int(DataGridView1.Rows(is2).Cells(4).Value.ToString.Length) * 5 + x, 280 + (is2 * 25) - ((NumPagParziale - 1) * 20) * 25)


                'prezzo scontato
                If UBound(Split(DataGridView1.Rows(is2).Cells(5).Value.ToString, ",")) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If
                e.Graphics.DrawString((DataGridView1.Rows(is2).Cells(5).Value & y), MyFont10, Brushes.Black, 700 - Int(DataGridView1.Rows(is2).Cells(5).Value.ToString.Length) * 5 + x, 280 + (is2 * 25) - ((NumPagParziale - 1) * 20) * 25)

                ' Records progress so the guard above knows how many rows have been printed.
                RIGHEfatte = is2 + 1


            End If

        Next

        ' Totals are drawn only on the last page. Earlier pages end after their item rows.
        If NumPagParziale >= NumPagine Then

            Dim TOTASSIMPON1 As Double


            Dim TOTIVA1 As Double
            Dim TOTASSIMPON2 As Double


            Dim TOTIVA2 As Double
            Dim TOTASSIMPON3 As Double

            Dim TOTIVA3 As Double
            Dim TOTASSIMPON4 As Double

            Dim TOTIVA4 As Double
            Dim TOTIVA As Double

            Dim TOTALEIVA As String
            TOTASSIMPON1 = 0.0
            TOTASSIMPON2 = 0.0
            TOTASSIMPON3 = 0.0
            TOTASSIMPON4 = 0.0

            Dim TOTIVA1S As Double


            Dim TOTIVA2S As Double


            Dim TOTIVA3S As Double


            Dim TOTIVA4S As Double


            Dim IVA1S As String
            Dim IVA2S As String
            Dim IVA3S As String
            Dim IVA4S As String

            Dim TOTIVA1ST As Double
            Dim TOTIVA2ST As Double
            Dim TOTIVA3ST As Double
            Dim TOTIVA4ST As Double

            Dim TOTSCO As String

            Dim TOTSCOS As Double

            Dim TOTIVAS As Double
            Dim TOTIVASCO As String


            Dim TOTIVASC As String
            Dim TOTIVAC As String

            TOTIVA1ST = 0
            TOTIVA2ST = 0
            TOTIVA3ST = 0
            TOTIVA4ST = 0
            TOTIVAS = 0
            TOTIVA1S = 0
            TOTIVA2S = 0
            TOTIVA3S = 0
            TOTIVA4S = 0

            TOTIVASC = ""
            TOTSCO = ""

            Dim wi As Integer
            ' Every grid row is summed, not only this page's rows. Column 6 is matched against the
            ' four rates FIVA1-FIVA4, and column 5 and column 7 are added into that rate's bucket.
            ' When two rates are equal, the first matching Case takes the row.
            For wi = 0 To DataGridView1.RowCount - 1

                Select Case DataGridView1.Rows(wi).Cells(6).Value.ToString

                    Case FIVA1
                        TOTASSIMPON1 = TOTASSIMPON1 + DataGridView1.Rows(wi).Cells(5).Value
                        TOTIVA1S = TOTIVA1S + DataGridView1.Rows(wi).Cells(7).Value

                    Case FIVA2
                        TOTASSIMPON2 = TOTASSIMPON2 + DataGridView1.Rows(wi).Cells(5).Value
                        TOTIVA2S = TOTIVA2S + DataGridView1.Rows(wi).Cells(7).Value

                    Case FIVA3
                        TOTASSIMPON3 = TOTASSIMPON3 + DataGridView1.Rows(wi).Cells(5).Value
                        TOTIVA3S = TOTIVA3S + DataGridView1.Rows(wi).Cells(7).Value

                    Case FIVA4

                        TOTASSIMPON4 = TOTASSIMPON4 + DataGridView1.Rows(wi).Cells(5).Value
                        TOTIVA4S = TOTIVA4S + DataGridView1.Rows(wi).Cells(7).Value

                End Select

                ' This running total is replaced further down by the sum of the four buckets, so a
                ' row whose rate matches none of FIVA1-FIVA4 is left out of the printed figure.
                TOTIVAS = TOTIVAS + DataGridView1.Rows(wi).Cells(7).Value
                ' The rate block is drawn once, at row index ENDC - 1. On the last page this is
                ' NumeroRighe - 1, so the buckets already hold every row's amounts.
                If wi = ENDC - 1 Then

                    ' Keeps the text up to one digit after the comma. This shortened string sets
                    ' the alignment width. For example, "123,45" becomes "123,4".
                    TOTIVASC = TOTASSIMPON1.ToString.Substring(0, TOTASSIMPON1.ToString.IndexOf(",") + 2)

                    ' Pads to two decimals: one digit after the comma appends "0" and shifts 10,
                    ' and no comma at all appends ",00" with no shift.
                    If UBound(Split(TOTASSIMPON1, ",")) = 1 Then
                        If TOTASSIMPON1.ToString.LastIndexOf(",") = TOTASSIMPON1.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTIVASC.LastIndexOf(",") = TOTIVASC.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, MyFont10, Brushes.Black, 54, (913 - 40))
                    e.Graphics.DrawString((TOTASSIMPON1) & y, MyFont10, Brushes.Black, 210 - Int(TOTIVASC.ToString.Length) * 5 + x, (913 - 40))

                    x = 0
                    ' The first rate row always prints a zero tax, whatever its taxable amount.
                    TOTIVA1ST = "0,00"
                    e.Graphics.DrawString((TOTIVA1ST) & ",00", MyFont10, Brushes.Black, 300 - Int(TOTIVA1ST.ToString.Length) * 5 + x, (913 - 40))


                    TOTIVAC = TOTASSIMPON2.ToString.Substring(0, TOTASSIMPON2.ToString.IndexOf(",") + 2)


                    If UBound(Split(TOTASSIMPON2, ",")) = 1 Then
                        If TOTASSIMPON2.ToString.LastIndexOf(",") = TOTASSIMPON2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTIVAC.LastIndexOf(",") = TOTIVAC.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", MyFont10, Brushes.Black, 97, (935 - 40))
                    e.Graphics.DrawString((TOTASSIMPON2) & y, MyFont10, Brushes.Black, 210 - Int(TOTIVAC.ToString.Length) * 5 + x, (935 - 40))

                    ' Tax is the rate applied to taxable minus the column-7 sum, rounded to cents
                    ' with halves away from zero. For example, 100 taxable, 10 in column 7 and
                    ' rate 22 gives 90 / 100 * 22 = 19,8, printed "19,80".
                    TOTIVA2ST = ((TOTASSIMPON2 - TOTIVA2S) / 100) * FIVA2
                    TOTIVA2ST = Math.Round(TOTIVA2ST, 2, MidpointRounding.AwayFromZero)
                    TOTALEIVA = TOTIVA2ST.ToString.Substring(0, TOTIVA2ST.ToString.IndexOf(",") + 2)


                    If UBound(Split(TOTIVA2ST, ",")) = 1 Then
                        If TOTIVA2ST.ToString.LastIndexOf(",") = TOTIVA2ST.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTALEIVA.LastIndexOf(",") = TOTALEIVA.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString((TOTIVA2ST) & y, MyFont10, Brushes.Black, 300 - Int(TOTALEIVA.ToString.Length) * 5 + x, (935 - 40))

                    TOTIVASCO = TOTASSIMPON3.ToString.Substring(0, TOTASSIMPON3.ToString.IndexOf(",") + 2)


                    If UBound(Split(TOTASSIMPON3, ",")) = 1 Then
                        If TOTASSIMPON3.ToString.LastIndexOf(",") = TOTASSIMPON3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTIVASCO.LastIndexOf(",") = TOTIVASCO.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString((FIVA3) & "%", MyFont10, Brushes.Black, 90, (957 - 40))
                    e.Graphics.DrawString((TOTASSIMPON3) & y, MyFont10, Brushes.Black, 210 - Int(TOTIVASCO.ToString.Length) * 5 + x, (957 - 40))

                    ' The third rate uses the same formula, rounding and padding as the second,
                    ' one row lower at y 917.
                    TOTIVA3ST = ((TOTASSIMPON3 - TOTIVA3S) / 100) * FIVA3
                    TOTIVA3ST = Math.Round(TOTIVA3ST, 2, MidpointRounding.AwayFromZero)
                    TOTALEIVA = TOTIVA3ST.ToString.Substring(0, TOTIVA3ST.ToString.IndexOf(",") + 2)

                    If UBound(Split(TOTIVA3ST, ",")) = 1 Then
                        If TOTIVA3ST.ToString.LastIndexOf(",") = TOTIVA3ST.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTALEIVA.LastIndexOf(",") = TOTALEIVA.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString((TOTIVA3ST) & y, MyFont10, Brushes.Black, 300 - Int(TOTALEIVA.ToString.Length) * 5 + x, (957 - 40))

                    TOTIVASCO = TOTASSIMPON4.ToString.Substring(0, TOTASSIMPON4.ToString.IndexOf(",") + 2)


                    If UBound(Split(TOTIVASCO, ",")) = 1 Then
                        If TOTASSIMPON4.ToString.LastIndexOf(",") = TOTASSIMPON4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTIVASCO.LastIndexOf(",") = TOTIVASCO.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString((FIVA4) & "%", MyFont10, Brushes.Black, 90, (979 - 40))
                    e.Graphics.DrawString((TOTASSIMPON4) & y, MyFont10, Brushes.Black, 210 - Int(TOTIVASCO.ToString.Length) * 5 + x, (979 - 40))

                    ' The fourth rate row is drawn at y 939, and its figures feed the grand totals
                    ' below.
                    TOTIVA4ST = ((TOTASSIMPON4 - TOTIVA4S) / 100) * FIVA4
                    TOTIVA4ST = Math.Round(TOTIVA4ST, 2, MidpointRounding.AwayFromZero)
                    TOTALEIVA = TOTIVA4ST.ToString.Substring(0, TOTIVA4ST.ToString.IndexOf(",") + 2)

                    If UBound(Split(TOTIVA4ST, ",")) = 1 Then
                        If TOTIVA4ST.ToString.LastIndexOf(",") = TOTIVA4ST.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf TOTALEIVA.LastIndexOf(",") = TOTALEIVA.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString((TOTIVA4ST) & y, MyFont10, Brushes.Black, 300 - Int(TOTALEIVA.ToString.Length) * 5 + x, (979 - 40))

                End If

            Next

            ' Rebuilt from the four rate buckets only.
            TOTIVAS = TOTIVA1S + TOTIVA2S + TOTIVA3S + TOTIVA4S

            TOTIVASCO = TOTIVAS.ToString.Substring(0, TOTIVAS.ToString.IndexOf(",") + 2)


            If UBound(Split(TOTIVAS, ",")) = 1 Then
                If TOTIVAS.ToString.LastIndexOf(",") = TOTIVAS.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TOTIVASCO.LastIndexOf(",") = TOTIVASCO.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            ' The column-7 total is right-aligned near x 250 at y 807.
            e.Graphics.DrawString((TOTIVAS) & y, MyFont10, Brushes.Black, 250 - Int(TOTIVASCO.ToString.Length) * 5 + x, (847 - 40))

            'totale imponibile 
            Dim TOTSC As Object

            ' The total taxable is the sum of the four buckets. Being an Object, it is then
            ' formatted through its string form like the other amounts.
            TOTSC = TOTASSIMPON1 + TOTASSIMPON2 + TOTASSIMPON3 + TOTASSIMPON4
            TOTIVASC = TOTSC.ToString.Substring(0, TOTSC.ToString.IndexOf(",") + 2)

            If UBound(Split(TOTSC, ",")) = 1 Then
                If TOTSC.ToString.LastIndexOf(",") = TOTSC.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TOTIVASC.LastIndexOf(",") = TOTIVASC.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString((TOTSC) & y, MyFont10, Brushes.Black, 90 - Int(TOTIVASC.ToString.Length) * 5 + x, (838 - 31))

            Dim TOTTT As Double

            ' The total adds the three charge boxes to taxable minus deductions. An empty box
            ' counts as 0; a non-numeric box makes CDbl raise, which jumps to errorHandler and skips the rest of
            ' the page.
            TOTTT = (TOTSC) - TOTIVAS + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)
            ' The shortened text is used only for the padding check. The alignment below measures
            ' the full TOTTT text instead.
            TOTSCO = TOTTT.ToString.Substring(0, TOTTT.ToString.IndexOf(",") + 2)


            If UBound(Split(TOTTT, ",")) = 1 Then
                If TOTTT.ToString.LastIndexOf(",") = TOTTT.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TOTSCO.LastIndexOf(",") = TOTSCO.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString((TOTTT) & y, MyFont10, Brushes.Black, 700 - Int(TOTTT.ToString.Length) * 5 + x, (838 - 31))

            Dim TOTIVASC3 As Double

            ' Sum of the four printed taxes. Rate 1 contributes zero.
            TOTIVASC3 = TOTIVA1ST + TOTIVA2ST + TOTIVA3ST + TOTIVA4ST

            TOTIVASC = TOTIVASC3.ToString.Substring(0, TOTIVASC3.ToString.IndexOf(",") + 2)


            If UBound(Split(TOTIVASC3, ",")) = 1 Then
                If TOTIVASC3.ToString.LastIndexOf(",") = TOTIVASC3.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TOTIVASC.LastIndexOf(",") = TOTIVASC.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString((TOTIVASC3) & y, MyFont10, Brushes.Black, 595 - Int(TOTIVASC.ToString.Length) * 5 + x, (861 - 21))

            Dim TOTS As Object
            TOTS = TOTTT + TOTIVASC3
            ' The printed grand total is taken from cell (1, 0) of DataGridView3, replacing the
            ' sum just computed.
            TOTS = DataGridView3.Item(1, 0).Value


            ' The grand total is padded only by the simple rule: exactly one comma leaves the text
            ' as is, otherwise ",00" is appended.
            If UBound(Split(TOTS, ",")) = 1 Then

                x = 20
                y = ""
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString(TOTS & y, MyFont10, Brushes.Black, 700 - Int(TOTS.ToString.Length) * 5 + x, (861 - 21))

            ' The three charge boxes are printed as typed, padded to two decimals by the same
            ' comma rules, at fixed x positions on the y 840 line.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString((TextBox15.Text) & y, MyFont10, Brushes.Black, 100, (861 - 21))

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString((TextBox16.Text) & y, MyFont10, Brushes.Black, 250, (861 - 21))

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString((TextBox17.Text) & y, MyFont10, Brushes.Black, 430, (861 - 21))

            ' No further PrintPage call follows. The state below is reset so a new print of the
            ' same grid starts at page 1.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count()
            ' Page count for 20 rows a page. The 0.01 keeps exact multiples from gaining a page:
            ' 40 rows gives Int(2,99) = 2, 41 rows gives Int(3,04) = 3, and 0 rows gives 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

            RIGHEfatte = 0
        Else
            ' PrintPage is raised again, and the next call prints the following 20-row window.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1


        End If


        ' On success, execution falls through to errorHandler. There Err.Number is 0, so only the
        ' font disposal runs.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


errorHandler:
        ' On an error, the reader and connection are closed if still open, a message is shown and
        ' one line is appended to Error.log beside the executable, with a day/month/year
        ' timestamp, error number and description. The page is then left as drawn so far.
        If Err.Number Then
            If dbread IsNot Nothing AndAlso Not dbread.IsClosed Then dbread.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        ' Fonts are disposed on both the success and the error path, because both paths reach this
        ' point.
        MyFont.Dispose()
        MyFont10.Dispose()
        MyFont11.Dispose()
        MyFont10b.Dispose()
        MyFont16.Dispose()
        MyFont7grassetto.Dispose()

    End Sub


End Class
