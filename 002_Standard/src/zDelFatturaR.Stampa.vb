' Prints one page of an invoice each time PrintDocument2 raises PrintPage. Over a full-page
' background image it draws a seller header read from MySQL, the issuer and document details typed
' into the form, and up to 20 rows of DataGridView1. Only the last page also gets the per-rate tax
' summary and the totals. Paging state lives in form fields (STARTC, ENDC, NumPagParziale,
' NumPagine, NumeroRighe, RIGHEfatte) that carry over from one call to the next, so they must hold
' their start values before a job begins; both the last page and the error path put them back.
' Amounts are handled as text with a comma decimal separator, padded to two decimals and shifted
' right by hand before drawing.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports MySql.Data.Types


Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call draws exactly one page. The connection is opened here because the end of the
    ''' previous call closed it. The seller header is queried again on every page, since only the
    ''' paging fields survive between calls.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the handler switches to GoTo L0 below, a failure here, such as the connection not
        ' opening, is skipped and drawing goes on.
        On Error Resume Next
        Dim kk As New MySqlCommand 'variabile per la connessione al db

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        kk.Connection = objConnection
        Dim X As Integer = 0
        Dim y As String

        Dim FONT8 As New Font("Arial", 8)
        Dim FONT10 As New Font("Arial", 10)
        Dim FONT11B As New Font("Arial", 11, FontStyle.Bold)
        Dim FONT11 As New Font("Arial", 10)
        Dim FONT16B As New Font("Arial", 16, FontStyle.Bold)
        Dim FONT7B As New Font("Arial", 7, FontStyle.Bold)

        ' All DrawString positions below are absolute points in the same page units as this 800 by
        ' 1200 image.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        'PAGINA
        On Error GoTo L0
        'Intestazione
        Dim CMDT As String = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        ' Only the invoice with an empty Numerazione is looked up. It is matched on the number in
        ' ComboBox7 and the year in ComboBox1, both sent as parameters.
        Dim cmp As New MySqlCommand(CMDT, objConnection)
        cmp.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmp.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim rsp As MySqlDataReader = cmp.ExecuteReader
        rsp.Read()
        ' If no invoice matches, Read returns False and reading column 0 raises an error that
        ' jumps to L0. Only the background gets printed, and the paging state is reset.
        Dim FatID As Integer = rsp(0)
        rsp.Close()

        ' FatID is an Integer, so the concatenated SQL text holds only its digits.
        CMDT = "Select * FROM IntestazioneFatturaR Where Fattura=" & FatID

        Dim comm As New MySqlCommand(CMDT, objConnection)
        Dim reader As MySqlDataReader = comm.ExecuteReader
        Dim FT As String
        ' Columns are read by position: 1 alone, 2 and 3 in the street line, 4 to 6 in the
        ' postcode line, 7 and 8 on the document row at y 175, and 9 as an optional registration
        ' number. The column order of IntestazioneFatturaR must match these indexes.
        reader.Read()
        FT = reader(1).ToString
        e.Graphics.DrawString(FT, FONT11B, Brushes.Black, 450, 40)
        FT = "Via " & reader(2).ToString & " N° " & reader(3).ToString
        e.Graphics.DrawString(FT, FONT11B, Brushes.Black, 450, 60)
        FT = "CAP " & reader(4).ToString & " - " & reader(5).ToString & " - " & reader(6).ToString
        e.Graphics.DrawString(FT, FONT11B, Brushes.Black, 450, 80)
        FT = reader(7).ToString
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 505, 175)
        FT = reader(8).ToString
        e.Graphics.DrawString(FT, FONT8, Brushes.Black, 640, 175)
        ' The registration line is drawn only when column 9 is not empty; otherwise y 100 stays
        ' blank.
        If reader(9).ToString <> "" Then
            FT = "Reg. Sanità N° " & reader(9).ToString
            e.Graphics.DrawString(FT, FONT11B, Brushes.Black, 450, 100)
        End If
        reader.Close()
        'Emittente
        FT = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The issuer block comes from the form's text boxes, not the database: four lines at
        ' 25-unit steps starting from y 20.
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 20)

        FT = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 45)
        FT = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 70)
        FT = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 95)
        'Intestazione Fatture
        Dim DATATD As Date = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        FT = "Fattura"
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 175)
        ' A single space in ComboBox10 means no suffix. Any other value, empty text included, is
        ' appended after a slash, so 15 and A give 15/A.
        If ComboBox10.Text = " " Then
            FT = TextBox24.Text
        Else
            FT = TextBox24.Text & "/" & ComboBox10.Text
        End If
        ' Moving left 5 units per character keeps the number's right edge near x 210. Only
        ' TextBox24 is measured, so a suffix extends to the right of that edge.
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 210 - (TextBox24.Text.Length * 5), 175)
        'Data
        FT = DATATD
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 280, 175)
        'Pagina
        FT = NumPagParziale & "/" & NumPagine
        ' Drawn as current page over page count, for example 2/3.
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 375, 175)
        'Pagamento
        FT = ComboBox4.Text
        e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            FT = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 205)
        End If
        ' The exemption line at y 963 appears only while ComboBox6 is shown on the form.
        If ComboBox6.Visible = True Then
            FT = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(FT, FONT10, Brushes.Black, 40, 963)
        End If
        ' Each call moves the row window forward. A middle page takes the 20 rows after the
        ' previous ENDC, and the last page takes everything left up to NumeroRighe. With 45 rows,
        ' page 1 draws 0 to 19, page 2 draws 20 to 39 and page 3 draws 40 to 44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For i As Integer = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows drawn so far, and a row is drawn only while that count is
            ' below NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Rows are 25 units apart, and subtracting 500 units per earlier page brings each
                ' page's first row back to y 280. Row 21 on page 2 lands at 280 + 525 - 500 = 305.
                ' Columns 0 and 1 are drawn as one string, shifted left by the length of column 1
                ' only.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, FONT10, Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, FONT10, Brushes.Black, 40, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, FONT10, Brushes.Black, 148, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' x is the same variable as X declared above, since VB names ignore case. A value
                ' with exactly one comma is drawn as it is, 20 units further right; any other
                ' value gets ,00 appended. For example, 12,5 is drawn as 12,5 at 580 - 20 + 20 =
                ' 580, and 12 is drawn as 12,00 at 580 - 10 = 570.
                Dim parti() As String = Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")
                If UBound(parti) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & y, FONT10, Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + x, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Column 5 follows the same one-comma rule, with its right edge near x 700 instead
                ' of 580.
                Dim z() As String = Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")
                If UBound(z) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & y, FONT10, Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + x, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' After the loop, RIGHEfatte is one past the last row drawn, and the test above
                ' checks it on the next page.
                RIGHEfatte = i + 1

            End If
        Next
        'Totali
        If NumPagParziale >= NumPagine Then
            ' The totals are drawn only on the last page, and they sum every row of the grid, not
            ' just the rows on this page.
            Dim IMPONE1 As Double = 0
            Dim IMPONE2 As Double = 0
            Dim IMPONE3 As Double = 0
            Dim IMPONE4 As Double = 0
            Dim IVALORE1 As Double = 0
            Dim IVALORE2 As Double = 0
            Dim IVALORE3 As Double = 0
            Dim IVALORE4 As Double = 0
            Dim TOTALE As Double = 0
            Dim DEPOSITO As Double = 0
            Dim DP As Double = 0
            Dim iimp1 As Double = 0
            Dim iimp2 As Double = 0
            Dim iimp3 As Double = 0
            Dim iimp4 As Double = 0
            Dim ITOTALE As Double = 0
            Dim TOTALEDOVUTO As Double = 0
            Dim TOTFORMATTATO As String = ""
            Dim TOTRITFORMATTATO As String = ""
            'Calcolo Iva e Netto

            For i As Integer = 0 To DataGridView1.RowCount - 1
                ' Each row joins one of four rate buckets by comparing the text of column 6 with
                ' FIVA1 to FIVA4. Column 5 is added to that bucket's IMPONE and column 7 to its
                ' iimp; a row matching none of the four rates is left out of every bucket.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        IMPONE1 = IMPONE1 + DataGridView1.Rows(i).Cells(5).Value
                        iimp1 = iimp1 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA2
                        IMPONE2 = IMPONE2 + DataGridView1.Rows(i).Cells(5).Value
                        iimp2 = iimp2 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA3
                        IMPONE3 = IMPONE3 + DataGridView1.Rows(i).Cells(5).Value
                        iimp3 = iimp3 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA4
                        IMPONE4 = IMPONE4 + DataGridView1.Rows(i).Cells(5).Value
                        iimp4 = iimp4 + DataGridView1.Rows(i).Cells(7).Value

                End Select
                ITOTALE = ITOTALE + DataGridView1.Rows(i).Cells(7).Value
                ' The tax summary is drawn once, on the iteration for row ENDC - 1. On the last
                ' page ENDC equals NumeroRighe, so when that matches the grid's row count, every
                ' row has been summed by then.
                If i = ENDC - 1 Then

                    ' The truncated text keeps the integer part, the comma and one decimal digit,
                    ' and serves only to measure width for right alignment. With no comma, IndexOf
                    ' gives -1, so just the first character is kept.
                    TOTFORMATTATO = IMPONE1.ToString.Substring(0, IMPONE1.ToString.IndexOf(",") + 2)
                    ' The padding rule used for every bucket amount works like this. Split
                    ' converts the Double to text in the current culture, so it relies on a comma
                    ' decimal separator. One decimal digit gets a 0 and a 10-unit shift, two
                    ' digits get nothing, and no decimals get ,00. For example, 12,5 is drawn as
                    ' 12,50 at 210 - 20 + 10 = 200, and 12 as 12,00 at 210 - 5 = 205.
                    Dim xa() As String = Split(IMPONE1, ",")
                    If UBound(xa) = 1 Then
                        If TOTFORMATTATO.LastIndexOf(",") = TOTFORMATTATO.Length - 2 Then
                            X = 10
                            If CStr(IMPONE1).LastIndexOf(",") = CStr(IMPONE1).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTFORMATTATO.LastIndexOf(",") = TOTFORMATTATO.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If
                    ' The first bucket is printed with the exemption text from ComboBox6 beside
                    ' its rate, and its tax is always shown as zero.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, FONT10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(IMPONE1 & y, FONT10, Brushes.Black, 210 - (Int(TOTFORMATTATO.ToString.Length) * 5) + X, 873)
                    X = 0
                    ' Assigning the text 0,00 to a Double converts it under the current culture,
                    ' giving 0. The next line then draws 0 followed by ,00 near x 300.
                    IVALORE1 = "0,00"
                    e.Graphics.DrawString(IVALORE1 & ",00", FONT10, Brushes.Black, 300 - (Int(IVALORE1.ToString.Length) * 5) + X, 873)

                    Dim TOTFORMATTATO2 As String = IMPONE2.ToString.Substring(0, IMPONE2.ToString.IndexOf(",") + 2)


                    Dim ya() As String = Split(IMPONE2, ",")
                    If UBound(ya) = 1 Then
                        If TOTFORMATTATO2.LastIndexOf(",") = TOTFORMATTATO2.Length - 2 Then
                            X = 10
                            If CStr(IMPONE2).LastIndexOf(",") = CStr(IMPONE2).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTFORMATTATO2.LastIndexOf(",") = TOTFORMATTATO2.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"

                    End If
                    e.Graphics.DrawString(FIVA2 & "%", FONT10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(IMPONE2 & y, FONT10, Brushes.Black, 210 - (Int(TOTFORMATTATO2.ToString.Length) * 5) + X, 895)
                    'iva2
                    IVALORE2 = ((IMPONE2 - iimp2) / 100) * FIVA2
                    ' A bucket's tax is the difference of its two sums, divided by 100, times the
                    ' rate, then rounded to cents with halves going away from zero. IMPONE2 122,
                    ' iimp2 100 and FIVA2 22 give 22 / 100 * 22 = 4,84.
                    IVALORE2 = Math.Round(IVALORE2, 2, MidpointRounding.AwayFromZero)
                    Dim TOTFORMATTATO3 As String = IVALORE2.ToString.Substring(0, IVALORE2.ToString.IndexOf(",") + 2)
                    Dim totpar2 As String = ""
                    Dim za() As String = Split(IVALORE2, ",")

                    If UBound(za) = 1 Then
                        If TOTFORMATTATO3.LastIndexOf(",") = TOTFORMATTATO3.Length - 2 Then
                            X = 10
                            If CStr(IVALORE2).LastIndexOf(",") = CStr(IVALORE2).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTFORMATTATO3.LastIndexOf(",") = TOTFORMATTATO3.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If

                    Else
                        X = 0
                        y = ",00"
                    End If
                    ' Tax amounts are right-aligned near x 300, and taxable amounts near x 210,
                    ' each bucket on its own row.
                    e.Graphics.DrawString(IVALORE2 & y, FONT10, Brushes.Black, 300 - (Int(TOTFORMATTATO3.ToString.Length) * 5) + X, 895)

                    ' The third and fourth buckets repeat the same steps on the rows at y 917 and
                    ' y 939.
                    Dim TOTFORMATTATO4 As String = IMPONE3.ToString.Substring(0, IMPONE3.ToString.IndexOf(",") + 2)
                    Dim TOTFORMATTATO5 As String = ""

                    Dim wa() As String = Split(IMPONE3, ",")
                    If UBound(wa) = 1 Then
                        If TOTFORMATTATO4.LastIndexOf(",") = TOTFORMATTATO4.Length - 2 Then
                            X = 10
                            If CStr(IMPONE3).LastIndexOf(",") = CStr(IMPONE3).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTFORMATTATO4.LastIndexOf(",") = TOTFORMATTATO4.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If


                    Else
                        X = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", FONT10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(IMPONE3 & y, FONT10, Brushes.Black, 210 - (Int(TOTFORMATTATO4.ToString.Length) * 5) + X, 917)
                    'iva3
                    IVALORE3 = ((IMPONE3 - iimp3) / 100) * FIVA3
                    IVALORE3 = Math.Round(IVALORE3, 2, MidpointRounding.AwayFromZero)
                    TOTRITFORMATTATO = IVALORE3.ToString.Substring(0, IVALORE3.ToString.IndexOf(",") + 2)
                    Dim totpar4 As String = ""
                    Dim va() As String = Split(IVALORE3, ",")
                    If UBound(va) = 1 Then
                        If TOTRITFORMATTATO.LastIndexOf(",") = TOTRITFORMATTATO.Length - 2 Then
                            X = 10
                            If CStr(IVALORE3).LastIndexOf(",") = CStr(IVALORE3).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTRITFORMATTATO.LastIndexOf(",") = TOTRITFORMATTATO.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If

                    Else
                        X = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(IVALORE3 & y, FONT10, Brushes.Black, 300 - (Int(TOTRITFORMATTATO.ToString.Length) * 5) + X, 917)

                    Dim TOTFORMATTATO6 As String = IMPONE4.ToString.Substring(0, IMPONE4.ToString.IndexOf(",") + 2)
                    Dim TOTFORMATTATO7 As String = ""
                    ' Splitting the truncated text instead of IMPONE4 finds a comma in the same
                    ' cases, so the branch taken matches the other buckets.
                    Dim vb() As String = Split(TOTFORMATTATO6, ",")
                    If UBound(vb) = 1 Then
                        If TOTFORMATTATO6.LastIndexOf(",") = TOTFORMATTATO6.Length - 2 Then
                            X = 10
                            If CStr(IMPONE4).LastIndexOf(",") = CStr(IMPONE4).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTFORMATTATO6.LastIndexOf(",") = TOTFORMATTATO6.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If

                    Else
                        X = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", FONT10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(IMPONE4 & y, FONT10, Brushes.Black, 210 - (Int(TOTFORMATTATO6.ToString.Length) * 5) + X, 939)
                    'iva4
                    IVALORE4 = ((IMPONE4 - iimp4) / 100) * FIVA4
                    IVALORE4 = Math.Round(IVALORE4, 2, MidpointRounding.AwayFromZero)
                    Dim TOTFORMATTATO8 As String = IVALORE4.ToString.Substring(0, IVALORE4.ToString.IndexOf(",") + 2)
                    Dim TOTFORMATTATO9 As String = ""
                    Dim vc() As String = Split(IVALORE4, ",")
                    If UBound(vc) = 1 Then
                        If TOTFORMATTATO8.LastIndexOf(",") = TOTFORMATTATO8.Length - 2 Then
                            X = 10
                            If CStr(IVALORE4).LastIndexOf(",") = CStr(IVALORE4).Length - 2 Then y = "0" Else y = ""
                        ElseIf TOTFORMATTATO8.LastIndexOf(",") = TOTFORMATTATO8.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If

                    Else
                        X = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(IVALORE4 & y, FONT10, Brushes.Black, 300 - (Int(TOTFORMATTATO8.ToString.Length) * 5) + X, 939)
                End If
            Next
            'IMPONIBILE TOTALE
            ITOTALE = iimp1 + iimp2 + iimp3 + iimp4
            ' ITOTALE is rebuilt here from the four column-7 buckets and drawn at y 807 near x
            ' 250, with the same padding rule.
            Dim TOTFORMATTATOt As String = ITOTALE.ToString.Substring(0, ITOTALE.ToString.IndexOf(",") + 2)
            Dim totpart As String = ""
            Dim vd() As String = Split(ITOTALE, ",")
            If UBound(vd) = 1 Then
                If TOTFORMATTATOt.LastIndexOf(",") = TOTFORMATTATOt.Length - 2 Then
                    X = 10
                    If CStr(ITOTALE).LastIndexOf(",") = CStr(ITOTALE).Length - 2 Then y = "0" Else y = ""
                ElseIf TOTFORMATTATOt.LastIndexOf(",") = TOTFORMATTATOt.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If

            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(ITOTALE & y, FONT10, Brushes.Black, 250 - (Int(TOTFORMATTATOt.ToString.Length) * 5) + X, 807)
            'TOTALE

            TOTALE = IMPONE1 + IMPONE2 + IMPONE3 + IMPONE4
            ' TOTALE, the sum of the four column-5 buckets, goes on the same row near x 90.
            Dim TOTFORMATTATO10 As String = TOTALE.ToString.Substring(0, TOTALE.ToString.IndexOf(",") + 2)
            Dim totpar3 As String = ""
            Dim ve() As String = Split(TOTALE, ",")
            If UBound(ve) = 1 Then
                If TOTFORMATTATO10.LastIndexOf(",") = TOTFORMATTATO10.Length - 2 Then
                    X = 10
                    If CStr(TOTALE).LastIndexOf(",") = CStr(TOTALE).Length - 2 Then y = "0" Else y = ""
                ElseIf TOTFORMATTATO10.LastIndexOf(",") = TOTFORMATTATO10.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TOTALE & y, FONT10, Brushes.Black, 90 - (Int(TOTFORMATTATO10.ToString.Length) * 5) + X, 807)

            'totale documento
            Dim TOTFORMATTATO12 As String = ""
            ' Total due is TOTALE - ITOTALE plus the three charges. For example, 122 - 100 + 2 + 0
            ' + 0 = 24. CDbl reads the text in the current culture; an empty box counts as 0, and non-numeric text
            ' raises an error that jumps to L0, so the totals after this point are not drawn.
            TOTALEDOVUTO = TOTALE - ITOTALE + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)
            TOTFORMATTATO12 = TOTALEDOVUTO.ToString.Substring(0, TOTALEDOVUTO.ToString.IndexOf(",") + 2)
            Dim vg() As String = Split(TOTALEDOVUTO, ",")
            If UBound(vg) = 1 Then
                If TOTFORMATTATO12.LastIndexOf(",") = TOTFORMATTATO12.Length - 2 Then
                    X = 10
                    If CStr(TOTALEDOVUTO).LastIndexOf(",") = CStr(TOTALEDOVUTO).Length - 2 Then y = "0" Else y = ""
                ElseIf TOTFORMATTATO12.LastIndexOf(",") = TOTFORMATTATO12.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            ' Here the alignment measures the full text, not the truncated one. So 24,5 is drawn
            ' as 24,50 at 700 - 20 + 10 = 690, and 24 as 24,00 at 700 - 10 = 690.
            e.Graphics.DrawString(TOTALEDOVUTO & y, FONT10, Brushes.Black, 700 - (Int(TOTALEDOVUTO.ToString.Length) * 5) + X, 807)

            'iva5
            Dim iimp5 As Double = IVALORE1 + IVALORE2 + IVALORE3 + IVALORE4
            ' The tax total adds the four rounded bucket taxes, the first always 0, and is drawn
            ' on the lower row at y 840 near x 595.
            Dim TOTFORMATTATO11 As String = iimp5.ToString.Substring(0, iimp5.ToString.IndexOf(",") + 2)
            Dim totpar5 As String = ""
            Dim vf() As String = Split(iimp5, ",")
            If UBound(vf) = 1 Then
                If TOTFORMATTATO11.LastIndexOf(",") = TOTFORMATTATO11.Length - 2 Then
                    X = 10
                    If CStr(iimp5).LastIndexOf(",") = CStr(iimp5).Length - 2 Then y = "0" Else y = ""
                ElseIf TOTFORMATTATO11.LastIndexOf(",") = TOTFORMATTATO11.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If

            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(iimp5 & y, FONT10, Brushes.Black, 595 - (Int(TOTFORMATTATO11.ToString.Length) * 5) + X, 840)

            ' The cell at column 1, row 0 of DataGridView3 is printed with the one-comma rule. An
            ' index outside the grid raises an error that jumps to L0.
            Dim totpar As String = CStr(DataGridView3(1, 0).Value)
            If UBound(Split(totpar, ",")) = 1 Then
                X = 20
                y = ""

            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(totpar & y, FONT10, Brushes.Black, 700 - (totpar.ToString.Length * 5) + X, 840)

            'bollo

            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' The three charges are printed as typed at fixed left positions 100, 250 and 430,
                ' so the branch only picks the suffix: 2,5 becomes 2,50 and 2 becomes 2,00.
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & y, FONT10, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & y, FONT10, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & y, FONT10, Brushes.Black, 430, 840)
            ' The job ends here. The paging fields go back to their start values, so the next
            ' print begins at page 1 with the grid's current row count.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages hold 20 rows, and 0.01 is taken off so an exact multiple of 20 adds no extra
            ' page. 20 rows give 1 + Int(0.99) = 1 page, and 21 give 1 + Int(1.04) = 2. With no
            ' rows, Int rounds -0.01 down to -1, giving 0.
            NumPagine = 1 + Int((DataGridView1.Rows.Count / 20) - 0.01)
            RIGHEfatte = 0

        Else
            'FINE pagina
            e.HasMorePages = True
            ' Setting HasMorePages makes PrintDocument2 raise this event again for the next page,
            ' with the row window and page number carried in the fields.
            NumPagParziale += 1
        End If

L0:
        ' Both paths close the readers and the connection and free the fonts of the page.
        If Not rsp Is Nothing AndAlso Not rsp.IsClosed Then rsp.Close()
        If Not reader Is Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        FONT8.Dispose()
        FONT10.Dispose()
        FONT11B.Dispose()
        FONT11.Dispose()
        FONT16B.Dispose()
        FONT7B.Dispose()
        ' A non-zero Err.Number marks a failed page. The user sees a message, and a line with the
        ' date, time, error number and description is appended to Error.log in the application's
        ' startup folder.
        If Err.Number <> 0 Then
            ' The paging state is reset as at the end of a job, so the next print starts again at page 1.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = 1 + Int((DataGridView1.Rows.Count / 20) - 0.01)
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrFile As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(ErrFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
