' Prints an invoice one page at a time: a background image, a customer header read from MySQL,
' sender and document fields taken from the form's controls, and then a slice of the line items in
' DataGridView1. STARTC and ENDC bound the window of printed lines for the current page, and RigaI
' points at the next grid row. RIGHEfatte counts the lines already drawn, and NumPagParziale and
' NumPagine give the current page and the page count. NumeroRighe, NumPagine and
' RigheAssegnatePerPagina are expected to be set before the first page. Only the last page draws
' the VAT summary and the totals, and it rebuilds the line and page counts for the next run.
' Amount text comes from the current culture and is padded to two decimals by looking for a comma.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Imports System

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This runs once per printed page. Paging state (STARTC, ENDC, RigaI, RIGHEfatte,
    ''' NumPagParziale, NumPagine) lives in form fields and carries over between calls. The last
    ''' page, or an error, resets it for the next print.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Errors raised before the handler switch below are skipped silently. So a failure to open
        ' the connection or to draw the background does not stop the page.
        On Error Resume Next

        Dim cnn As New MySqlCommand
        ' The shared connection is opened only when it is closed. The cleanup at L0 closes it
        ' again, so each page call opens it afresh.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cnn.Connection = objConnection

        Dim I, X As Integer
        Dim Y As String
        Dim NF As New Font("Arial", 8)
        Dim NT As New Font("Arial", 10)
        Dim NS As New Font("Arial", 11, FontStyle.Bold)
        Dim NR As New Font("Arial", 10)
        Dim NTit As New Font("Arial", 16, FontStyle.Bold)
        Dim NIva As New Font("Arial", 7, FontStyle.Bold)
        Dim RS2 As MySqlDataReader
        Dim CMD2 As MySqlCommand
        Dim IDFattura As Integer
        ' The background is stretched to an 800 x 1200 area from the top-left corner. Every text
        ' position below is measured against it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any error jumps to L0. There the readers and the connection are closed and
        ' the paging counters are reset.
        On Error GoTo L0

        ' The invoice is found by the number and year chosen in the combo boxes, and only among
        ' rows whose Numerazione is empty. If no row matches, Read returns False, reading Item(0)
        ' raises an error and printing ends at L0.
        Dim SQL As String = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        Dim CMD1 As New MySqlCommand(SQL, objConnection)
        CMD1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        CMD1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim RS1 As MySqlDataReader = CMD1.ExecuteReader
        RS1.Read()
        IDFattura = RS1.Item(0)
        RS1.Close()
        ' The integer ID found above selects the header row. Its columns are then read by
        ' position, 1 to 9, so the column order of IntestazioneFatturaR matters.
        SQL = "Select * FROM IntestazioneFatturaR Where Fattura=" & IDFattura
        CMD2 = New MySqlCommand(SQL, objConnection)
        RS2 = CMD2.ExecuteReader()
        ' Only the first header row is used. If there is none, the first Item access raises an
        ' error and goes to L0.
        RS2.Read()
        ' INDIRIZZO E PARTITA IVA   ************************
        Dim Testo As String = RS2.Item(1).ToString
        e.Graphics.DrawString(Testo, NS, Brushes.Black, 450, 40)

        Testo = "Via " & RS2.Item(2).ToString & " N° " & RS2.Item(3).ToString
        e.Graphics.DrawString(Testo, NS, Brushes.Black, 450, 60)

        Testo = "CAP " & RS2.Item(4).ToString & " - " & RS2.Item(5).ToString & " - " & RS2.Item(6).ToString
        e.Graphics.DrawString(Testo, NS, Brushes.Black, 450, 80)

        Testo = RS2.Item(7).ToString
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 505, 175)

        Testo = RS2.Item(8).ToString
        e.Graphics.DrawString(Testo, NF, Brushes.Black, 640, 175)
        ' The registration line at y=100 is printed only when column 9 has text. Otherwise that
        ' space stays blank.
        If RS2.Item(9).ToString <> "" Then
            Testo = "Reg. Sanità N° " & RS2.Item(9).ToString
            e.Graphics.DrawString(Testo, NS, Brushes.Black, 450, 100)
        End If
        RS2.Close()
        ' INTESTAZIONE MITTENTE   **************************
        ' RAGIONE SOCIALE   *********************************
        Testo = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 20)
        ' INDIRIZZO E PARTITA IVA   *************************
        Testo = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 45)

        Testo = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 70)


        Testo = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 95)

        Dim Dat As Date
        ' The day, the month combo and the year combo are joined as day/month/year and converted
        ' to a Date with the current culture. Text the culture cannot read as a date raises an
        ' error and goes to L0.
        Dat = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        ' TIPO DOCUMENTO    ********************************************************
        Testo = "Fattura"
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 175)
        ' NUMERO DOCUMENTO  ********************************************************
        If ComboBox10.Text <> " " Then
            Testo = TextBox24.Text & "/" & ComboBox10.Text
        Else
            Testo = TextBox24.Text
        End If
        ' Each character is counted as about 5 units, which roughly right-aligns the number at
        ' x=210. A 2-character number starts at 200, a 3-character one at 195.
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 210 - TextBox24.Text.Length * 5, 175)

        Testo = Dat
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 280, 175)
        ' The page label is the current page over the page count, for example "2/3".
        Testo = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 375, 175)

        Testo = ComboBox4.Text
        e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 240)



        ' This optional line at y=205 is drawn only when TextBox23 has text.
        If TextBox23.Text <> "" Then
            Testo = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 205)
        End If

        ' The exemption line near the bottom of the page follows the visibility of ComboBox6.
        If ComboBox6.Visible = True Then
            Testo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Testo, NT, Brushes.Black, 40, 963)
        End If

        ' This picks the window of printed lines for this page. With RigheAssegnatePerPagina=20,
        ' NumeroRighe=45 and NumPagine=3, the windows are 0–19, 20–39 and 40–44. The last page
        ' always stops at NumeroRighe.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        For I = STARTC To ENDC - 1
            ' This holds as long as fewer lines have been drawn than NumeroRighe. Passes past the
            ' last line only move RigaI forward.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y formula turns the overall line index into a position on the page. For
                ' example, on page 2 with 20 lines per page, I=20 gives 280 + 500 - 500 = 280, the
                ' first line slot.
                e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(2).Value, NT, Brushes.Black, 40, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                ' Descriptions shorter than 35 characters fit on one line. Those of 35 or more go
                ' to the chunked branch, where exactly 35 characters still gives one chunk.
                If Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(3).Value, NT, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    ' One comma means the value already has decimals, so it is shifted 20 units
                    ' right with no suffix. Otherwise ",00" is added. For example, "12,50" is
                    ' drawn at 580 - 25 + 20 = 575, and "12" becomes "12,00" at 570.
                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        X = 20
                        Y = ""
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(4).Value & Y, NT, Brushes.Black, 580 - Int(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + X, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        X = 20
                        Y = ""
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(5).Value & Y, NT, Brushes.Black, 700 - Int(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + X, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    ' A one-line row adds 1 to the count of printed lines.
                    RIGHEfatte += 1
                Else
                    ' A long description is cut into chunks of 35 characters. For example, a
                    ' 50-character text gives Int(50 / 35) + 1 = 2 chunks: 35 characters, then
                    ' the remaining 15.
                    Dim Frazioni As Integer = (Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Dim Caratteri As Integer = 0
                    Dim Fx As Integer
                    For Fx = 0 To Frazioni - 1
                        If Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (Fx + 1) * 35 Then
                            Caratteri = 35
                            e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * Fx, Caratteri), NT, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                            I += 1
                        Else
                            Caratteri = Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - Fx * 35
                            e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * Fx, Caratteri), NT, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                        End If
                    Next
                    RIGHEfatte += Frazioni

                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        X = 20
                        Y = ""
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(4).Value & Y, NT, Brushes.Black, 580 - Int(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + X, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        X = 20
                        Y = ""
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(5).Value & Y, NT, Brushes.Black, 700 - Int(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + X, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)

                End If
                ' Cells 0 and 1 are joined and aligned on x=460 by the length of cell 1. They use
                ' the same y as the amounts, so for a chunked row they sit on its last line.
                e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(0).Value & " " & Me.DataGridView1.Rows(RigaI).Cells(1).Value, NT, Brushes.Black, 460 - Int(Me.DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + I * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
            End If
            ' The grid row advances once per pass of the loop, whether or not anything was drawn.
            RigaI += 1
        Next

        ' CALCOLO TOTALI    *********************************************
        If NumPagParziale >= NumPagine Then

            Dim FP1, FP2, FP3, FP4 As Double
            Dim RIGHEFATTURATE As Double
            Dim RIGHEFATTURATE1, RIGHEFATTURATE2, RIGHEFATTURATE3, RIGHEFATTURATE4 As Double
            FP1 = 0
            FP2 = 0
            FP3 = 0
            FP4 = 0
            Dim Castelletto1, Castelletto2, Castelletto3, Castelletto4 As Double
            Castelletto1 = 0
            Castelletto2 = 0
            Castelletto3 = 0
            Castelletto4 = 0
            Dim Fnetto, FTotfatt, St3 As String
            RIGHEFATTURATE = 0
            RIGHEFATTURATE1 = 0
            RIGHEFATTURATE2 = 0
            RIGHEFATTURATE3 = 0
            RIGHEFATTURATE4 = 0
            Fnetto = ""
            FTotfatt = ""
            Dim R As Integer
            ' Each grid row is matched against the four VAT rates FIVA1..FIVA4 by the text of cell
            ' 6. Cell 5 is added to that rate's amount, and cell 7 to that rate's deduction. A row
            ' that matches no rate is left out of the per-rate sums.
            For R = 0 To DataGridView1.RowCount - 1 'son costretto ad avere la riga vuota
                Select Case Me.DataGridView1.Rows(R).Cells(6).Value.ToString
                    Case FIVA1
                        FP1 += Me.DataGridView1.Rows(R).Cells(5).Value
                        RIGHEFATTURATE1 += Me.DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA2
                        FP2 += Me.DataGridView1.Rows(R).Cells(5).Value
                        RIGHEFATTURATE2 += Me.DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA3
                        FP3 += Me.DataGridView1.Rows(R).Cells(5).Value
                        RIGHEFATTURATE3 += Me.DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA4
                        FP4 += Me.DataGridView1.Rows(R).Cells(5).Value
                        RIGHEFATTURATE4 += Me.DataGridView1.Rows(R).Cells(7).Value

                End Select
                ' Questa variabile varrà a determinare l'esclusione dell'imponibile e delle Iva
                'sul saldo della fattura nel caso di pagamento totale
                RIGHEFATTURATE += Me.DataGridView1.Rows(R).Cells(7).Value
                ' The summary is drawn once, on the last pass, when every row has been added.
                If R = DataGridView1.RowCount - 1 Then
                    ' St3 keeps the amount text up to one digit after the comma. With a comma
                    ' present, the first branch runs: a value with one decimal digit, such as
                    ' 12,5, gets a "0" and becomes "12,50". A value like 12,55 is drawn as it is,
                    ' 10 units to the right. A whole number gets ",00". All of this assumes the
                    ' culture writes a comma as the decimal separator.
                    St3 = FP1.ToString.Substring(0, FP1.ToString.IndexOf(",") + 2)
                    If UBound(Split(FP1, ",")) = 1 Then
                        If St3.LastIndexOf(",") = St3.Length - 2 Then
                            X = 10
                            If CStr(FP1).LastIndexOf(",") = CStr(FP1).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St3.LastIndexOf(",") = St3.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    ' The first rate row also prints the exemption text from ComboBox6. Its tax is
                    ' fixed to "0,00", which reads as zero with a comma culture and is drawn as
                    ' "0,00".
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, NT, Brushes.Black, 54, 873)
                    ' The position depends on the length of the shortened St3, not of the full
                    ' amount. For example, 1234,56 gives St3 "1234,5" and x = 210 - 30 + 10 = 190.
                    e.Graphics.DrawString(FP1 & Y, NT, Brushes.Black, 210 - Int(St3.ToString.Length) * 5 + X, 873)
                    X = 0
                    Castelletto1 = "0,00"
                    e.Graphics.DrawString(Castelletto1 & ",00", NT, Brushes.Black, 300 - Int(Castelletto1.ToString.Length) * 5 + X, 873)

                    St3 = FP2.ToString.Substring(0, FP2.ToString.IndexOf(",") + 2)
                    If UBound(Split(FP2, ",")) = 1 Then
                        If St3.LastIndexOf(",") = St3.Length - 2 Then
                            X = 10
                            If CStr(FP2).LastIndexOf(",") = CStr(FP2).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St3.LastIndexOf(",") = St3.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", NT, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(FP2 & Y, NT, Brushes.Black, 210 - Int(St3.ToString.Length) * 5 + X, 895)
                    ' calcola I.V.A.
                    Castelletto2 = (FP2 - RIGHEFATTURATE2) / 100 * FIVA2
                    Castelletto2 = Math.Round(Castelletto2, 2, MidpointRounding.AwayFromZero)
                    Dim St4 As String = Castelletto2.ToString.Substring(0, Castelletto2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Castelletto2, ",")) = 1 Then
                        If St4.LastIndexOf(",") = St4.Length - 2 Then
                            X = 10
                            If CStr(Castelletto2).LastIndexOf(",") = CStr(Castelletto2).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St4.LastIndexOf(",") = St4.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Castelletto2 & Y, NT, Brushes.Black, 300 - Int(St4.ToString.Length) * 5 + X, 895)

                    St3 = FP3.ToString.Substring(0, FP3.ToString.IndexOf(",") + 2)
                    If UBound(Split(FP3, ",")) = 1 Then
                        If St3.LastIndexOf(",") = St3.Length - 2 Then
                            X = 10
                            If CStr(FP3).LastIndexOf(",") = CStr(FP3).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St3.LastIndexOf(",") = St3.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", NT, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(FP3 & Y, NT, Brushes.Black, 210 - Int(St3.ToString.Length) * 5 + X, 917)
                    ' calcola I.V.A.
                    Castelletto3 = (FP3 - (RIGHEFATTURATE3)) / 100 * FIVA3
                    Castelletto3 = Math.Round(Castelletto3, 2, MidpointRounding.AwayFromZero)
                    Dim St5 As String = Castelletto3.ToString.Substring(0, Castelletto3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Castelletto3, ",")) = 1 Then
                        If St5.LastIndexOf(",") = St5.Length - 2 Then
                            X = 10
                            If CStr(Castelletto3).LastIndexOf(",") = CStr(Castelletto3).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St5.LastIndexOf(",") = St5.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Castelletto3 & Y, NT, Brushes.Black, 300 - Int(St5.ToString.Length) * 5 + X, 917)

                    St3 = FP4.ToString.Substring(0, FP4.ToString.IndexOf(",") + 2)
                    ' Here the comma test runs on the shortened St3 instead of FP4. St3 keeps the
                    ' comma whenever FP4 has one, so the chosen case is the same.
                    If UBound(Split(St3, ",")) = 1 Then
                        If St3.LastIndexOf(",") = St3.Length - 2 Then
                            X = 10
                            If CStr(FP4).LastIndexOf(",") = CStr(FP4).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St3.LastIndexOf(",") = St3.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", NT, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(FP4 & Y, NT, Brushes.Black, 210 - Int(St3.ToString.Length) * 5 + X, 939)
                    ' calcola I.V.A.
                    Castelletto4 = (FP4 - (RIGHEFATTURATE4)) / 100 * FIVA4
                    Castelletto4 = Math.Round(Castelletto4, 2, MidpointRounding.AwayFromZero)
                    Dim St6 As String = Castelletto4.ToString.Substring(0, Castelletto4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Castelletto4, ",")) = 1 Then
                        If St6.LastIndexOf(",") = St6.Length - 2 Then
                            X = 10
                            If CStr(Castelletto4).LastIndexOf(",") = CStr(Castelletto4).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf St6.LastIndexOf(",") = St6.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(Castelletto4 & Y, NT, Brushes.Black, 300 - Int(St6.ToString.Length) * 5 + X, 939)
                End If

            Next
            ' Totali

            RIGHEFATTURATE = RIGHEFATTURATE1 + RIGHEFATTURATE2 + RIGHEFATTURATE3 + RIGHEFATTURATE4
            Dim St2 As String
            St2 = RIGHEFATTURATE.ToString.Substring(0, RIGHEFATTURATE.ToString.IndexOf(",") + 2)
            If UBound(Split(RIGHEFATTURATE, ",")) = 1 Then
                If St2.LastIndexOf(",") = St2.Length - 2 Then
                    X = 10
                    If CStr(RIGHEFATTURATE).LastIndexOf(",") = CStr(RIGHEFATTURATE).Length - 2 Then Y = "0" Else Y = ""
                ElseIf St2.LastIndexOf(",") = St2.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If
            ' The deduction, the net amount and the taxable total share the line at y=807,
            ' right-aligned on x=250, x=90 and x=700.
            e.Graphics.DrawString(RIGHEFATTURATE & Y, NT, Brushes.Black, 250 - Int(St2.ToString.Length) * 5 + X, 807)


            Dim Netto As Object
            ' The net amount is the sum of the four per-rate amounts, kept in an Object that holds
            ' a Double.
            Netto = (FP1 + FP2 + FP3 + FP4)
            Fnetto = Netto.ToString.Substring(0, Netto.ToString.IndexOf(",") + 2)
            If UBound(Split(Netto, ",")) = 1 Then
                If Fnetto.LastIndexOf(",") = Fnetto.Length - 2 Then
                    X = 10
                    If CStr(Netto).LastIndexOf(",") = CStr(Netto).Length - 2 Then Y = "0" Else Y = ""
                ElseIf Fnetto.LastIndexOf(",") = Fnetto.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If
            e.Graphics.DrawString(Netto & Y, NT, Brushes.Black, 90 - Int(Fnetto.ToString.Length) * 5 + X, 807)
            ' ****************************************************************************

            Dim Totfatt As Double
            ' Multiplying by 1 converts the text boxes to numbers using the current culture.
            ' An empty box counts as 0; non-numeric text raises an error and goes to L0. For
            ' example, 300 - 50 + 10 + 0 + 5 = 265.
            Totfatt = (Netto - RIGHEFATTURATE) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            FTotfatt = Totfatt.ToString.Substring(0, Totfatt.ToString.IndexOf(",") + 2)
            If UBound(Split(Totfatt, ",")) = 1 Then

                If FTotfatt.LastIndexOf(",") = FTotfatt.Length - 2 Then

                    X = 10
                    If CStr(Totfatt).LastIndexOf(",") = CStr(Totfatt).Length - 2 Then Y = "0" Else Y = ""
                ElseIf FTotfatt.LastIndexOf(",") = FTotfatt.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            ' Unlike the other amounts, this one is aligned by the length of the full value text,
            ' not the shortened one.
            e.Graphics.DrawString(Totfatt & Y, NT, Brushes.Black, 700 - Int(Totfatt.ToString.Length) * 5 + X, 807)

            ' *****************************************************************************
            ' Codice originario TOTALE IVA
            Dim TotaleIva As Double
            ' The total tax adds the four rate taxes. The first one is always zero here.
            TotaleIva = Castelletto1 + Castelletto2 + Castelletto3 + Castelletto4
            Dim Ftotiva As String
            Ftotiva = TotaleIva.ToString.Substring(0, TotaleIva.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleIva, ",")) = 1 Then
                If Ftotiva.LastIndexOf(",") = Ftotiva.Length - 2 Then
                    X = 10
                    If CStr(TotaleIva).LastIndexOf(",") = CStr(TotaleIva).Length - 2 Then Y = "0" Else Y = ""
                ElseIf Ftotiva.LastIndexOf(",") = Ftotiva.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If
            e.Graphics.DrawString(TotaleIva & Y, NT, Brushes.Black, 595 - Int(Ftotiva.ToString.Length) * 5 + X, 840)

            ' Codice originario TOTALE FATTURA

            Dim TOTFAT As Object
            TOTFAT = (Totfatt + TotaleIva)
            ' The printed grand total is taken from column 1, row 0 of DataGridView3. It replaces
            ' the sum computed on the line above, and it is padded with the simple one-comma rule.
            TOTFAT = DataGridView3.Item(1, 0).Value
            If UBound(Split(TOTFAT, ",")) = 1 Then
                X = 20
                Y = ""
            Else
                X = 0
                Y = ",00"
            End If
            e.Graphics.DrawString(TOTFAT & Y, NT, Brushes.Black, 700 - Int(TOTFAT.ToString.Length) * 5 + X, 840)

            ' The three text-box amounts use the same padding: one decimal digit gets "0", a
            ' trailing comma gets "00", and no comma gets ",00". They are drawn at fixed left
            ' positions, so X plays no part. An empty box prints just ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    Y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & Y, NT, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    Y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & Y, NT, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    Y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & Y, NT, Brushes.Black, 430, 840)

            ' The print ends here, and the shared state is reset so that the next print starts
            ' from the first row and page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For I = 0 To Me.DataGridView1.Rows.Count - 1
                ' NumeroRighe is rebuilt as the printed-line total, with (length - 1) \ 35 + 1
                ' lines per grid row. For example, a 50-character description counts 2 lines.
                NumeroRighe += (Me.DataGridView1.Rows(I).Cells(3).Value.ToString.Length - 1) \ 35 + 1
            Next
            ' The page count is the line count over the lines per page, rounded up. The 0.01 keeps
            ' exact multiples from gaining a page. For example, 45 lines at 20 per page give
            ' Int(3.24) = 3, 40 lines give Int(2.99) = 2, and 0 lines give 0.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
            ' RIGHEfatte and RigaI are cleared here so that the next print starts from grid row 0
            ' with no lines counted.
            RigaI = 0
        Else
            ' Asking for another page makes the print document raise this event again, which
            ' continues from the saved window and row.
            e.HasMorePages = True
            NumPagParziale += 1
        End If


' Normal flow falls through to L0 as well, so the cleanup runs after every page.
L0:
        ' Both paths close the readers and the connection and free the fonts of the page.
        If Not RS1 Is Nothing AndAlso Not RS1.IsClosed Then RS1.Close()
        If Not RS2 Is Nothing AndAlso Not RS2.IsClosed Then RS2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        NF.Dispose()
        NT.Dispose()
        NS.Dispose()
        NR.Dispose()
        NTit.Dispose()
        NIva.Dispose()
        ' Only the error path takes this branch. It resets the window and counters so that the
        ' next print starts over, but it leaves NumeroRighe and NumPagine as they were.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' ....Procedure per l'eventuale tracciatura dell'errore su file di log.
            Dim fErrore As String = Application.StartupPath & "\Error.log"
            ' One line per error is appended to Error.log in the startup folder. It holds the
            ' day/month/year, hour:minute, the error number, Err.Erl, the form name and the
            ' description.
            System.IO.File.AppendAllText(fErrore, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If


    End Sub

End Class
