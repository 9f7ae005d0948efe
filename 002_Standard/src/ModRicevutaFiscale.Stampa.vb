' Prints a fiscal receipt on plain paper, one page per PrintPage event. Each page gets a
' background image, a company header from the first row of DatiFatture, customer fields from the
' form's text boxes, and a slice of up to 20 item rows from DataGridView1. The last page also gets
' totals grouped by the four rates FIVA1 to FIVA4. Form-level paging fields carry the row window
' from one call to the next, so they must hold their start values (ENDC 0, NumPagParziale 1,
' NumPagine and NumeroRighe from the grid) before printing begins. The handler restores those
' values itself after the last page or an error. The shared objConnection is opened at the start
' of each page and closed at its end.
Imports System.Data.OleDb.OleDbConnection
Imports System.Drawing.Printing
Imports System.Math

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

#Region "STAMPA N°2 Carta Bianca Intestata -----------------------------------------------"
    ''' <summary>
    ''' Prints one page per call. Paging state lives in STARTC, ENDC, NumPagParziale, NumPagine,
    ''' RIGHEfatte and NumeroRighe, so it carries over from one page to the next and is reset
    ''' after the last page or after an error.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Resume Next covers only the connection opening and the background image, so a failure in
        ' either is skipped silently and the page still prints without it.
        On Error Resume Next
        'Recupero Info Note
        Dim cmd1 As New OleDb.OleDbCommand
        ' The shared connection is closed at the end of every page, so each later page reopens it
        ' here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd1.Connection = objConnection
        ' Viva is a horizontal nudge in page units (0, 10 or 20) added to right-aligned amounts,
        ' to make up for the decimal digits appended after the width was measured.
        Dim Viva As Integer
        Viva = 0
        ' The 8-point font is used for long descriptions and the VAT number, 10-point for most
        ' text, 11-point bold for the header without a logo, and 7-point bold for the header next
        ' to a logo.
        Dim fontNormal As New Font("Arial", 8)
        Dim fontratiL As New Font("Arial", 10)
        Dim fontBold As New Font("Arial", 11, FontStyle.Bold)

        Dim fontBoldSmall As New Font("Arial", 10)
        Dim fontPagamenti As New Font("Arial", 16, FontStyle.Bold)
        Dim fontTof As New Font("Arial", 7, FontStyle.Bold)


        ' The image is stretched to 800 by 1200 page units and drawn first, so all later text lies
        ' on top of it.
        e.Graphics.DrawImage(Arcimg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, an error jumps to errH. Nothing more is drawn on the page, and the paging
        ' state is reset.
        On Error GoTo errH
        'Recupero Dati Ditta
        Dim sqlDati As String = "Select * FROM DatiFatture"
        Dim cmdDati As OleDb.OleDbCommand
        cmdDati = New OleDb.OleDbCommand(sqlDati, objConnection)
        Dim cmdReader As OleDb.OleDbDataReader
        ' Only the first row of DatiFatture is read. If the table is empty, Read returns False,
        ' and the cmdReader(10) access below raises an error that jumps to errH.
        cmdReader = cmdDati.ExecuteReader
        cmdReader.Read()
        ' Column 10 holds the logo file path. Columns 1 to 9 supply the header lines drawn below.
        Dim Logo As String = cmdReader(10)
        Dim a As String
        Dim ii As Integer
        Dim iva1 As Double
        Dim iva2 As Double
        Dim iva3 As Double
        Dim iva4 As Double
        Dim tofvasca As Double
        Dim objgrid As Double

        Dim totiva4 As Double
        Dim objgrid8 As Double
        Dim iva3totimp As String
        Dim iva2totimp As String
        Dim iva1totimp As String
        Dim ZK As Double

        Dim iva4totimp As String
        Dim totiva1 As Double
        Dim totiva2 As Double
        Dim totiva3 As Double
        Dim netto As String
        Dim totdoc As Object
        Dim cent As String
        Dim totimpnet As Double
        Dim tot As Double
        Dim centtot As String
        Dim zxXCV As String
        Dim I As Integer
        Dim vl1 As String

        ' A logo that exists fills the top-left 200 by 100 area, so the company lines move below
        ' it (y 111 to 151) in the small font. Otherwise they start at y 20 with 25-unit spacing
        ' in the larger bold font.
        If System.IO.File.Exists(Logo) Then
            Dim imgLogo As System.Drawing.Image = System.Drawing.Image.FromFile(Logo)
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the lock that Image.FromFile keeps on the
            ' file.
            imgLogo.Dispose()

            'SOCIETA-----------------------
            a = cmdReader(1).ToString
            e.Graphics.DrawString(a, fontTof, Brushes.Black, 40, 111)
            'INDIRIZZO ---------------
            a = cmdReader(2).ToString() & "   N° " & cmdReader(3).ToString
            e.Graphics.DrawString(a, fontTof, Brushes.Black, 40, 121)

            'CAP---------------
            a = "CAP " & cmdReader(4).ToString & " - " & cmdReader(5).ToString & " - " & cmdReader(6).ToString
            e.Graphics.DrawString(a, fontTof, Brushes.Black, 40, 131)
            'PIVA E CF---------------
            a = "Piva " & cmdReader(7).ToString & " - CF " & cmdReader(8).ToString
            e.Graphics.DrawString(a, fontTof, Brushes.Black, 40, 141)
            'TELEFONO---------------
            a = cmdReader(9).ToString
            e.Graphics.DrawString(a, fontTof, Brushes.Black, 40, 151)
        Else
            'SOCIETA-----------------------
            a = cmdReader(1).ToString
            e.Graphics.DrawString(a, fontBold, Brushes.Black, 40, 20)
            'INDIRIZZO ---------------
            a = cmdReader(2).ToString() & "   N° " & cmdReader(3).ToString
            e.Graphics.DrawString(a, fontBold, Brushes.Black, 40, 45)

            'CAP---------------
            a = "CAP " & cmdReader(4).ToString & " - " & cmdReader(5).ToString & " - " & cmdReader(6).ToString
            e.Graphics.DrawString(a, fontBold, Brushes.Black, 40, 70)
            'PIVA E CF---------------
            a = "Piva " & cmdReader(7).ToString & " - CF " & cmdReader(8).ToString
            e.Graphics.DrawString(a, fontBold, Brushes.Black, 40, 95)
            'TELEFONO---------------
            a = cmdReader(9).ToString
            e.Graphics.DrawString(a, fontBold, Brushes.Black, 40, 120)
        End If

        ' The reader is closed once the header is drawn. The rest of the page uses only form
        ' controls, and the connection stays open until the end.
        cmdReader.Close()

        'CLIENTE -----------------------------
        'POSIZIONE ----------------------------
        a = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 450, 40)
        'INDIRIZZO 2 -------------------------------
        a = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 450, 60)
        'DATI 3-------------------------------
        a = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 450, 80)
        'CodiceFiscale-------------------------------
        a = TextBox8.Text
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 505, 175)
        'PartitaIva-------------------------------
        a = TextBox9.Text
        e.Graphics.DrawString(a, fontNormal, Brushes.Black, 640, 175)
        'DATA FATTURA
        On Error Resume Next
        Dim DataFatt As Date
        ' CDate parses the day/month/year text according to the current culture. Under Resume Next
        ' a failed parse does not jump, so the explicit Err check sends an invalid date to errH
        ' anyway.
        DataFatt = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        If Err.Number <> 0 Then GoTo errH
        ' This On Error statement also clears Err, so Err.Number is 0 again when the normal path
        ' reaches errH.
        On Error GoTo errH
        'TIPO DOCUMENTO
        a = "Ricevuta Fiscale"
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 40, 175)
        'Numero fattura e anno
        a = ComboBox7.Text
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 210, 175)
        'Data Fatturazione
        a = DataFatt
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 280, 175)
        ' This prints the page counter as current/total, for example "2/3".
        a = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 375, 175)
        'Tipo Fatturazione
        a = ComboBox4.Text
        e.Graphics.DrawString(a, fontratiL, Brushes.Black, 40, 240)
        'Numero Scontrino
        If TextBox23.Text <> "" Then
            a = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(a, fontratiL, Brushes.Black, 40, 205)
        End If


        'iva esente
        If ComboBox6.Visible = True Then
            a = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(a, fontratiL, Brushes.Black, 40, 963)
        End If

        '******
        'VARIABILI PER LE PAGINE PARZIALI
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            'SE NON CERCA IMPOSTAZIONE_TELROLIO SERVE A PERMETTERE LA STAMPA DI 20 RIGHE
            ENDC = ENDC + 20
        End If
        'Elenco Voci
        For I = STARTC To (ENDC - 1)
            ' This draws a row only while RIGHEfatte is below NumeroRighe, so indexes past the
            ' recorded row count are skipped.
            If RIGHEfatte - 1 < (NumeroRighe - 1) Then
                ' The y value is 280 + (I - 20*(page-1))*25, which puts every page's first row at
                ' 280. For example, row 23 on page 2 lands at 280 + 3*25 = 355. The x value moves
                ' left 5 units per character of cell 1, roughly right-aligning the text at 460.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, fontratiL, Brushes.Black, 460 - Int(DataGridView1.Rows(I).Cells(1).Value.ToString.Length) * 5, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25)) 'Carta libera
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, fontratiL, Brushes.Black, 40, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))   'carta libera
                ' Descriptions longer than 36 characters switch to the 8-point font so they fit in
                ' the column.
                If DataGridView1.Rows(I).Cells(3).Value.ToString.Length > 36 Then
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, fontNormal, Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))   'carta libera
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, fontratiL, Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))   'carta libera
                End If

                ' A value with exactly one comma already has decimals, so it is drawn as is and
                ' moved 20 right. Otherwise ",00" is appended with no move. "12,5" lands at
                ' 580-20+20=580, while "12" prints as "12,00" at 570.
                If UBound(Split(DataGridView1.Rows(I).Cells(4).Value.ToString, ",")) = 1 Then
                    Viva = 20
                    a = ""
                Else
                    Viva = 0
                    a = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & a, fontratiL, Brushes.Black, 580 - Int(DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5 + Viva, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))   'carta libera

                If UBound(Split(DataGridView1.Rows(I).Cells(5).Value.ToString, ",")) = 1 Then
                    Viva = 20
                    a = ""
                Else
                    Viva = 0
                    a = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & a, fontratiL, Brushes.Black, 700 - Int(DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5 + Viva, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))   'carta libera

                ' RIGHEfatte keeps the index after the last drawn row, which feeds the guard above
                ' on later pages.
                RIGHEfatte = I + 1
            End If
        Next
        'FINE ELENCO VOCI


        If NumPagParziale >= NumPagine Then
            'ELENCO ALIQUOTE IVA
            iva1 = 0
            iva2 = 0
            iva3 = 0
            iva4 = 0
            totiva1 = 0
            totiva2 = 0
            totiva3 = 0
            totiva4 = 0
            totimpnet = 0
            tofvasca = 0
            objgrid = 0
            objgrid8 = 0
            ZK = 0
            cent = ""
            netto = ""

            For ii = 0 To DataGridView1.RowCount - 1

                ' Cell 6 is compared as text with FIVA1 to FIVA4. Cell 5 goes into ivaN, and cell
                ' 7 into that rate's second sum (tofvasca, objgrid, objgrid8 or ZK). A row with
                ' any other rate only adds to totimpnet. If two FIVA values are equal, the first
                ' matching Case wins.
                Select Case DataGridView1.Rows(ii).Cells(6).Value.ToString
                    Case FIVA1
                        iva1 = iva1 + DataGridView1.Rows(ii).Cells(5).Value
                        tofvasca = tofvasca + DataGridView1.Rows(ii).Cells(7).Value
                    Case FIVA2
                        iva2 = iva2 + DataGridView1.Rows(ii).Cells(5).Value
                        objgrid = objgrid + DataGridView1.Rows(ii).Cells(7).Value
                    Case FIVA3
                        iva3 = iva3 + DataGridView1.Rows(ii).Cells(5).Value
                        objgrid8 = objgrid8 + DataGridView1.Rows(ii).Cells(7).Value
                    Case FIVA4
                        iva4 = iva4 + DataGridView1.Rows(ii).Cells(5).Value
                        ZK = ZK + DataGridView1.Rows(ii).Cells(7).Value
                End Select
                totimpnet = totimpnet + DataGridView1.Rows(ii).Cells(7).Value
                ' The rate table is drawn once, on the row with index ENDC - 1. On the last page
                ' that is the final row when NumeroRighe matches the grid, so the sums are
                ' complete by then. An empty grid draws no rate table.
                If ii = ENDC - 1 Then

                    ' The Substring keeps the text up to one digit after the comma, and it is used
                    ' only to measure the width. For 5,555 that gives "5,5". Full text ending in
                    ' one decimal gets "0" and Viva 10. Text ending right after the comma gets
                    ' "00" and Viva 20. Other decimal text gets nothing and keeps the previous
                    ' Viva.
                    iva1totimp = iva1.ToString.Substring(0, If(iva1.ToString.IndexOf(",") < 0, iva1.ToString.Length, iva1.ToString.IndexOf(",") + 2))
                    ' These comma checks rely on the current culture writing decimals with a
                    ' comma. Under a dot-decimal culture every value takes the ",00" branch.
                    If UBound(Split(iva1, ",")) = 1 Then '5,555 - totale iva  0,56
                        If iva1.ToString.LastIndexOf(",") = iva1.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf iva1totimp.LastIndexOf(",") = iva1totimp.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, fontratiL, Brushes.Black, 54, 873) 'carta libera
                    e.Graphics.DrawString(iva1 & a, fontratiL, Brushes.Black, 210 - Int(iva1totimp.ToString.Length) * 5 + Viva, 873) 'carta libera 157 5.00
                    Viva = 0
                    ' Rate 1's tax is fixed. The string "0,00" converts to 0, and the line below
                    ' prints "0" followed by ",00".
                    totiva1 = "0,00"
                    e.Graphics.DrawString(totiva1 & ",00", fontratiL, Brushes.Black, 300 - Int(totiva1.ToString.Length) * 5 + Viva, 873) 'carta libera

                    iva2totimp = iva2.ToString.Substring(0, If(iva2.ToString.IndexOf(",") < 0, iva2.ToString.Length, iva2.ToString.IndexOf(",") + 2))
                    If UBound(Split(iva2, ",")) = 1 Then '5,555 - totale iva  0,56
                        If iva2.ToString.LastIndexOf(",") = iva2.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf iva2totimp.LastIndexOf(",") = iva2totimp.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", fontratiL, Brushes.Black, 97, 895) 'carta libera
                    e.Graphics.DrawString(iva2 & a, fontratiL, Brushes.Black, 210 - Int(iva2totimp.ToString.Length) * 5 + Viva, 895) 'carta libera


                    ' The tax for rate 2 is (iva2 - objgrid) / 100 * FIVA2, rounded half away from
                    ' zero to cents. For example, iva2 10, objgrid 0 and FIVA2 22 give 2,2, which
                    ' prints as "2,20" with Viva 10.
                    totiva2 = (iva2 - objgrid) / 100 * FIVA2
                    totiva2 = Round(totiva2, 2, MidpointRounding.AwayFromZero)

                    zxXCV = totiva2.ToString.Substring(0, If(totiva2.ToString.IndexOf(",") < 0, totiva2.ToString.Length, totiva2.ToString.IndexOf(",") + 2))
                    If UBound(Split(totiva2, ",")) = 1 Then '5,555 - totale iva  0,56
                        If totiva2.ToString.LastIndexOf(",") = totiva2.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf zxXCV.LastIndexOf(",") = zxXCV.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If

                    e.Graphics.DrawString(totiva2 & a, fontratiL, Brushes.Black, 300 - Int(zxXCV.ToString.Length) * 5 + Viva, 895) 'carta libera


                    iva3totimp = iva3.ToString.Substring(0, If(iva3.ToString.IndexOf(",") < 0, iva3.ToString.Length, iva3.ToString.IndexOf(",") + 2))

                    If UBound(Split(iva3, ",")) = 1 Then '5,555 - totale iva  0,56
                        If iva3.ToString.LastIndexOf(",") = iva3.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf iva3totimp.LastIndexOf(",") = iva3totimp.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", fontratiL, Brushes.Black, 90, 917) 'carta libera
                    e.Graphics.DrawString(iva3 & a, fontratiL, Brushes.Black, 210 - Int(iva3totimp.ToString.Length) * 5 + Viva, 917) 'carta libera

                    ' Rate 3 follows the same formula, using iva3 minus objgrid8.
                    totiva3 = (iva3 - objgrid8) / 100 * FIVA3
                    totiva3 = Round(totiva3, 2, MidpointRounding.AwayFromZero)

                    vl1 = totiva3.ToString.Substring(0, If(totiva3.ToString.IndexOf(",") < 0, totiva3.ToString.Length, totiva3.ToString.IndexOf(",") + 2))
                    If UBound(Split(totiva3, ",")) = 1 Then '5,555 - totale iva  0,56
                        If totiva3.ToString.LastIndexOf(",") = totiva3.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf vl1.LastIndexOf(",") = vl1.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(totiva3 & a, fontratiL, Brushes.Black, 300 - Int(vl1.ToString.Length) * 5 + Viva, 917) 'carta libera


                    iva4totimp = iva4.ToString.Substring(0, If(iva4.ToString.IndexOf(",") < 0, iva4.ToString.Length, iva4.ToString.IndexOf(",") + 2))

                    ' This split uses the trimmed text, which keeps the comma, so the branch taken
                    ' matches splitting iva4 itself.
                    If UBound(Split(iva4totimp, ",")) = 1 Then '5,555 - totale iva  0,56
                        If iva4.ToString.LastIndexOf(",") = iva4.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf iva4totimp.LastIndexOf(",") = iva4totimp.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", fontratiL, Brushes.Black, 90, 939) 'carta libera
                    e.Graphics.DrawString(iva4 & a, fontratiL, Brushes.Black, 210 - Int(iva4totimp.ToString.Length) * 5 + Viva, 939) 'carta libera

                    ' Rate 4 uses iva4 minus ZK.
                    totiva4 = (iva4 - ZK) / 100 * FIVA4
                    totiva4 = Round(totiva4, 2, MidpointRounding.AwayFromZero)
                    ' iva3totimp is reused here to hold totiva4's trimmed text for placement. Its
                    ' rate-3 value has already been drawn.
                    iva3totimp = totiva4.ToString.Substring(0, If(totiva4.ToString.IndexOf(",") < 0, totiva4.ToString.Length, totiva4.ToString.IndexOf(",") + 2))
                    If UBound(Split(totiva4, ",")) = 1 Then '5,555 - totale iva  0,56
                        If totiva4.ToString.LastIndexOf(",") = totiva4.ToString.Length - 2 Then
                            Viva = 10
                            a = "0"
                        ElseIf iva3totimp.LastIndexOf(",") = iva3totimp.Length - 1 Then
                            Viva = 20
                            a = "00"
                        Else
                            a = ""
                        End If
                    Else
                        Viva = 0
                        a = ",00"
                    End If
                    e.Graphics.DrawString(totiva4 & a, fontratiL, Brushes.Black, 300 - Int(iva3totimp.ToString.Length) * 5 + Viva, 939) 'carta libera

                End If
            Next

            ' totimpnet is rebuilt from the four per-rate cell-7 sums only, so rows at other rates
            ' no longer count. It is drawn near x 250 on the y 807 line.
            totimpnet = tofvasca + objgrid + objgrid8 + ZK '845,1825
            zxXCV = totimpnet.ToString.Substring(0, If(totimpnet.ToString.IndexOf(",") < 0, totimpnet.ToString.Length, totimpnet.ToString.IndexOf(",") + 2))
            If UBound(Split(totimpnet, ",")) = 1 Then '5,555 - totale iva  0,56
                If totimpnet.ToString.LastIndexOf(",") = totimpnet.ToString.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf zxXCV.LastIndexOf(",") = zxXCV.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If
            e.Graphics.DrawString(totimpnet & a, fontratiL, Brushes.Black, 250 - Int(zxXCV.ToString.Length) * 5 + Viva, 807)

            'TOTALE IMPONIBILE
            totdoc = iva1 + iva2 + iva3 + iva4 '509,75 - 845,1825   +.00
            cent = totdoc.ToString.Substring(0, If(totdoc.ToString.IndexOf(",") < 0, totdoc.ToString.Length, totdoc.ToString.IndexOf(",") + 2))
            If UBound(Split(totdoc, ",")) = 1 Then '5,555 - totale iva  0,56
                If totdoc.ToString.LastIndexOf(",") = totdoc.ToString.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf cent.LastIndexOf(",") = cent.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If
            e.Graphics.DrawString(totdoc & a, fontratiL, Brushes.Black, 90 - Int(cent.ToString.Length) * 5 + Viva, 807) 'carta libera


            ' Multiplying by 1 turns the text of TextBox15 to TextBox17 into numbers. An empty box
            ' counts as 0; non-numeric text raises an error, which jumps to errH and stops the page.
            totimpnet = totdoc - totimpnet + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)  '845,1825  335,57 -509,6125=171,0575+45+10=226,06
            netto = totimpnet.ToString.Substring(0, If(totimpnet.ToString.IndexOf(",") < 0, totimpnet.ToString.Length, totimpnet.ToString.IndexOf(",") + 2))
            If UBound(Split(totimpnet, ",")) = 1 Then '5,555 - totale iva  0,56
                If totimpnet.ToString.LastIndexOf(",") = totimpnet.ToString.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf netto.LastIndexOf(",") = netto.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If
            ' The x position uses the full ToString length, not the trimmed netto text that
            ' decided the suffix.
            e.Graphics.DrawString(totimpnet & a, fontratiL, Brushes.Black, 700 - Int(totimpnet.ToString.Length) * 5 + Viva, 807)


            ' This is the total tax. totiva1 is always 0 here.
            tot = totiva1 + totiva2 + totiva3 + totiva4

            centtot = tot.ToString.Substring(0, If(tot.ToString.IndexOf(",") < 0, tot.ToString.Length, tot.ToString.IndexOf(",") + 2))
            If UBound(Split(tot, ",")) = 1 Then '5,555 - totale iva  0,56
                If tot.ToString.LastIndexOf(",") = tot.ToString.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf centtot.LastIndexOf(",") = centtot.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If

            e.Graphics.DrawString(tot & a, fontratiL, Brushes.Black, 595 - Int(centtot.ToString.Length) * 5 + Viva, 840)


            totdoc = totimpnet + tot
            ' The document total printed at the y 840 line is whatever DataGridView3 holds in
            ' column 1, row 0, not a value computed in this method.
            totdoc = DataGridView3.Item(1, 0).Value

            ' This uses the simpler row rule: one comma means draw as is and move 20 right,
            ' otherwise append ",00".
            If UBound(Split(totdoc, ",")) = 1 Then '5,555 - totale iva  0,56
                Viva = 20
                a = ""
            Else
                Viva = 0
                a = ",00"
            End If

            e.Graphics.DrawString(totdoc & a, fontratiL, Brushes.Black, 700 - Int(totdoc.ToString.Length) * 5 + Viva, 840)

            ' The three typed amounts get the same decimal padding but are drawn at fixed x
            ' positions (100, 250, 430), so their Viva values do not affect placement.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then '5,555 - totale iva  0,56
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & a, fontratiL, Brushes.Black, 100, 840)


            If UBound(Split(TextBox16.Text, ",")) = 1 Then '5,555 - totale iva  0,56
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & a, fontratiL, Brushes.Black, 250, 840)


            If UBound(Split(TextBox17.Text, ",")) = 1 Then '5,555 - totale iva  0,56
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Viva = 10
                    a = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Viva = 20
                    a = "00"
                Else
                    a = ""
                End If
            Else
                Viva = 0
                a = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & a, fontratiL, Brushes.Black, 430, 840)


            ' After the last page, printing stops and the paging fields go back to their start
            ' values for the next job. NumPagine is Int(1 + rows/20 - 0.01), so 20 rows give 1
            ' page, 21 give 2, and 0 give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0
        Else
            ' HasMorePages True makes the PrintDocument raise PrintPage again. STARTC and ENDC are
            ' left as they are, so the next call continues from this window.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' Closing after every page matches the reopen at the top of the next call.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Both paths reach errH. Err.Number is nonzero only when a jump came from an error, so normal
' completion skips straight to disposing the fonts.
errH:
        If Err.Number <> 0 Then
            ' The reader can still be open if the error happened while the header fields were
            ' being read.
            If cmdReader IsNot Nothing AndAlso Not cmdReader.IsClosed Then cmdReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' This reset matches the one after the last page, so the next print starts again from
            ' the first row and page 1.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileReader As String
            fileReader = Application.StartupPath & "\Error.log"
            ' A line is appended to Error.log in the application's startup folder, with
            ' day/month/year, hour:minute, the error number, the form name and the description.
            System.IO.File.AppendAllText(fileReader, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' The fonts are disposed on both the normal and the error path.
        fontNormal.Dispose() : fontratiL.Dispose() : fontBold.Dispose() : fontBoldSmall.Dispose() : fontPagamenti.Dispose() : fontTof.Dispose()
    End Sub

#End Region
End Class
