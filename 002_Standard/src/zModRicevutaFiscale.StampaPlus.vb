' Prints a fiscal receipt one page per PrintPage call. Each call draws a background image, then a
' company header read from the first row of DatiFatture. It adds customer and document fields
' taken from the form's controls, then a slice of the DataGridView1 rows. Paging lives in
' form-level state (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte, RigaI,
' RigheAssegnatePerPagina) that carries from one call to the next. Each call either asks for
' another page or, on the last page, prints the VAT breakdown and totals, resets the counters and
' recounts lines for the next run. Amounts are formatted for a comma decimal separator and
' right-aligned by estimating 5 units per character, and any error after the header query is
' shown, logged to Error.log and resets the paging counters.
Imports System.Data.SqlClient
Imports System.io
Imports System.Math
Imports System.ServiceModel.Channels
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports MySql

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PrintDocument1 calls this once per page; the page drawn depends on the counters left by the
    ''' previous call, not on any argument, so those counters must be consistent before printing
    ''' starts.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the handler switches to GoTo Errore, failures in opening the connection or drawing
        ' the background are skipped and execution continues with the next statement.
        On Error Resume Next
        Dim objCmd As New MySql.Data.MySqlClient.MySqlCommand
        Dim DataOdierna As Date
        Dim NSpazi As Integer = 0
        Dim Accodamento As String

        ' objConnection is a form-level connection; it is opened only when closed and is closed
        ' again at the end of the page or in the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection

        Dim fnt, fntngr, fntngrB, fntngrBN, fnttitolo, fntsottotitolo As System.Drawing.Font
        Dim TestoAperturaIperTesto As MySql.Data.MySqlClient.MySqlCommand
        Dim DatiTesto As MySql.Data.MySqlClient.MySqlDataReader
        Dim strLogo As String

        fnt = New Font("Arial", 8)
        fntngr = New Font("Arial", 10)
        fntngrB = New Font("Arial", 11, FontStyle.Bold)
        fntngrBN = New Font("Arial", 10)
        fnttitolo = New Font("Arial", 16, FontStyle.Bold)
        fntsottotitolo = New Font("Arial", 7, FontStyle.Bold)

        ' The background is drawn first so all later text lands on top of it; it is taken from
        ' PictureBox1 of the ArcImg form and stretched to 800 by 1200 units from the page origin.
        e.Graphics.DrawImage(My.Forms.ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here any runtime error jumps to Errore, which reports it and resets the paging
        ' counters.
        On Error GoTo Errore

        ' Only the first row is used and its fields are read by position: 1 to 9 feed the header
        ' text lines and 10 is the logo file path, so the table's column order is part of the
        ' contract.
        Dim QSelect As String = "Select * FROM DatiFatture"
        TestoAperturaIperTesto = New MySql.Data.MySqlClient.MySqlCommand(QSelect, objConnection)
        ' The header is queried again on every page, since this runs once per PrintPage call.
        DatiTesto = TestoAperturaIperTesto.ExecuteReader

        ' The result of Read is not checked; with an empty table the indexed reads below raise an
        ' error and the page ends at Errore.
        DatiTesto.Read()

        strLogo = DatiTesto(10)

        Dim stringadescrizione As String

        'controlliamo se il file esiste
        If File.Exists(strLogo) Then
            'stampiamo logo e testo
            Dim imgLogo As System.Drawing.Image = System.Drawing.Image.FromFile(strLogo)
            ' With a logo, the image takes the top-left 200 by 100 area and the five text lines
            ' move below it in the 7-point font, 10 units apart from y 111 to 151.
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' Disposed right away so the image file is not held open for the rest of the print
            ' job.
            imgLogo.Dispose()

            stringadescrizione = DatiTesto(1).ToString
            e.Graphics.DrawString(stringadescrizione, fntsottotitolo, System.Drawing.Brushes.Black, 40, 111)

            stringadescrizione = DatiTesto(2).ToString + "   N° " + DatiTesto(3).ToString
            e.Graphics.DrawString(stringadescrizione, fntsottotitolo, System.Drawing.Brushes.Black, 40, 121)

            stringadescrizione = "CAP " + DatiTesto(4).ToString + " - " + DatiTesto(5).ToString + " - " + DatiTesto(6).ToString
            e.Graphics.DrawString(stringadescrizione, fntsottotitolo, System.Drawing.Brushes.Black, 40, 131)

            stringadescrizione = "Piva " + DatiTesto(7).ToString + " - CF " + DatiTesto(8).ToString
            e.Graphics.DrawString(stringadescrizione, fntsottotitolo, System.Drawing.Brushes.Black, 40, 141)

            stringadescrizione = DatiTesto(9).ToString
            e.Graphics.DrawString(stringadescrizione, fntsottotitolo, System.Drawing.Brushes.Black, 40, 151)
        Else
            'altrimenti solo il testo
            stringadescrizione = DatiTesto(1).ToString
            ' Without a logo, the same five lines use the 11-point bold font and start at the top,
            ' 25 units apart from y 20 to 120.
            e.Graphics.DrawString(stringadescrizione, fntngrB, System.Drawing.Brushes.Black, 40, 20)

            stringadescrizione = DatiTesto(2).ToString + "   N° " + DatiTesto(3).ToString
            e.Graphics.DrawString(stringadescrizione, fntngrB, System.Drawing.Brushes.Black, 40, 45)

            stringadescrizione = "CAP " + DatiTesto(4).ToString + " - " + DatiTesto(5).ToString + " - " + DatiTesto(6).ToString
            e.Graphics.DrawString(stringadescrizione, fntngrB, System.Drawing.Brushes.Black, 40, 70)

            stringadescrizione = "Piva " + DatiTesto(7).ToString + " - CF " + DatiTesto(8).ToString
            e.Graphics.DrawString(stringadescrizione, fntngrB, System.Drawing.Brushes.Black, 40, 95)

            stringadescrizione = DatiTesto(9).ToString
            e.Graphics.DrawString(stringadescrizione, fntngrB, System.Drawing.Brushes.Black, 40, 120)
        End If


        ' Closed once the header is drawn; if an error happens before this point, the Errore block
        ' closes it instead.
        DatiTesto.Close()

        Dim stringaIndirizzoF As String
        stringaIndirizzoF = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(stringaIndirizzoF, fntngr, System.Drawing.Brushes.Black, 450, 40)
        'Indirizzo
        stringaIndirizzoF = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(stringaIndirizzoF, fntngr, System.Drawing.Brushes.Black, 450, 60)
        'Città + Prov
        stringaIndirizzoF = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(stringaIndirizzoF, fntngr, System.Drawing.Brushes.Black, 450, 80)

        stringaIndirizzoF = TextBox8.Text
        ' TextBox8 and TextBox9 share the y 175 row with the document title, number, date and page
        ' indicator; TextBox9 uses the smaller 8-point font.
        e.Graphics.DrawString(stringaIndirizzoF, fntngr, System.Drawing.Brushes.Black, 505, 175)

        stringaIndirizzoF = TextBox9.Text
        e.Graphics.DrawString(stringaIndirizzoF, fnt, System.Drawing.Brushes.Black, 640, 175)

        Dim datavisualizzata As String
        ' The date is built from text and converted with the current culture, so the
        ' day/month/year order relies on that culture. If conversion fails, the page ends at
        ' Errore.
        On Error Resume Next
        DataOdierna = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        If Err.Number <> 0 Then GoTo Errore
        On Error GoTo Errore
        datavisualizzata = "Ricevuta Fiscale"
        ' Left to right on the y 175 row: the fixed label at x 40, ComboBox7's text at 210, the
        ' date at 280 and the page indicator at 375.
        e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 40, 175)

        datavisualizzata = ComboBox7.Text
        e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 210, 175)

        ' The date is printed through its default string conversion, so its printed format also
        ' follows the current culture.
        datavisualizzata = DataOdierna
        e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 280, 175)
        ' Page indicator such as 2/3; NumPagine must already hold the total before the first page,
        ' because this handler only recomputes it at the end of the last page.
        datavisualizzata = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 375, 175)


        'testo pagamento
        datavisualizzata = ComboBox4.Text
        e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 40, 240)

        'scadenze
        If TextBox23.Text <> "" Then
            ' The due-dates line goes at y 205, between the title row and the payment text at 240,
            ' and is skipped when TextBox23 is empty.
            datavisualizzata = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 40, 205)
        End If

        ' The exemption line depends on ComboBox6 being visible, not on its content, and is
        ' printed near the bottom at y 963, below the VAT breakdown rows.
        If ComboBox6.Visible = True Then
            datavisualizzata = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(datavisualizzata, fntngr, System.Drawing.Brushes.Black, 40, 963)
        End If

        ' STARTC and ENDC bound the print-line indices for this page: each page starts where the
        ' previous one ended and normal pages add RigheAssegnatePerPagina lines. For example, with
        ' 20 lines per page and 45 lines, pages cover 0-19, 20-39 and 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ' On the last page the slice ends at the total line count, so it may be shorter than a
            ' full page.
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        'dettagli fattura
        For I As Integer = STARTC To ENDC - 1
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                'quantità
                e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(2).Value, fntngr, System.Drawing.Brushes.Black, 40, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)

                ' Each y below is 280 + I*25 - (NumPagParziale-1)*RigheAssegnatePerPagina*25, so
                ' every page restarts at y 280; with 20 lines per page, I = 21 on page 2 gives 280
                ' + 525 - 500 = 305.
                If Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    'descrizione
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(3).Value, fntngr, System.Drawing.Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)

                    'prezzo
                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        ' Exactly one comma means the value already has decimals, so nothing is
                        ' appended and the text shifts 20 right to make up for the missing ',00';
                        ' any other case appends ',00'.
                        NSpazi = 20
                        Accodamento = ""
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    ' x = 580 - length*5 + NSpazi right-aligns the price at about 5 units per
                    ' character: '12,5' gives 580 - 20 + 20 = 580, while '12' gives 580 - 10 = 570
                    ' and prints as '12,00'.
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(4).Value & Accodamento, fntngr, System.Drawing.Brushes.Black, 580 - Int(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + NSpazi, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)

                    'importo netto
                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        NSpazi = 20
                        Accodamento = ""
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    ' The net amount follows the same rule against x 700.
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(5).Value & Accodamento, fntngr, System.Drawing.Brushes.Black, 700 - Int(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + NSpazi, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)

                    ' A short description uses exactly one print line.
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    Dim RigheGenerate As Integer
                    ' A description of 35 or more characters is split into 35-character pieces,
                    ' one print line each. For example, 50 characters give Int(50/35)+1 = 2 lines:
                    ' 35 characters, then 15.
                    RigheGenerate = (Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Dim NumCarDescrizione As Integer = 0

                    ' Each piece is the 35-character slice starting at 35*J.
                    For J As Integer = 0 To RigheGenerate - 1
                        ' A piece is full when text remains after it; with 70 characters, J = 0 is
                        ' full and J = 1 takes the remaining 35.
                        If Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (J + 1) * 35 Then
                            NumCarDescrizione = 35
                            'Stampa 1
                            e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * J, NumCarDescrizione), fntngr, System.Drawing.Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)
                            ' Changing the For variable also moves the outer loop on, so the extra
                            ' lines use up this page's slots and fewer grid rows fit on it.
                            I = I + 1
                        Else
                            ' The last piece takes what remains, Length - 35*J characters; an
                            ' 80-character description ends with J = 2 and 10 characters.
                            NumCarDescrizione = Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - J * 35
                            'Stampa 2
                            e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * J, NumCarDescrizione), fntngr, System.Drawing.Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)
                        End If
                    Next
                    ' RIGHEfatte grows by the lines actually used, matching how NumeroRighe was
                    ' counted.
                    RIGHEfatte = RIGHEfatte + RigheGenerate
                    'prezzo

                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        NSpazi = 20
                        Accodamento = ""
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    ' Price and amount are drawn at the current I, which after the loop is the
                    ' last description line.
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(4).Value & Accodamento, fntngr, System.Drawing.Brushes.Black, 580 - Int(Me.DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + NSpazi, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)

                    'importo netto
                    If UBound(Split(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        NSpazi = 20
                        Accodamento = ""
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(5).Value & Accodamento, fntngr, System.Drawing.Brushes.Black, 700 - Int(Me.DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + NSpazi, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)

                End If

                ' Columns 0 and 1 are joined and right-aligned near x 460 using only column 1's
                ' length; for a split description this also lands on the last line.
                e.Graphics.DrawString(Me.DataGridView1.Rows(RigaI).Cells(0).Value & " " & Me.DataGridView1.Rows(RigaI).Cells(1).Value, fntngr, System.Drawing.Brushes.Black, 460 - Int(Me.DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina) * 25)
            End If
            ' RigaI advances on every pass, including passes where the RIGHEfatte check skipped
            ' drawing; this handler never resets it, so its starting value comes from the form's
            ' state.
            RigaI = RigaI + 1
        Next

        'qui finisce il dettaglio

        'TOTALI ORDINE 
        If NumPagParziale >= NumPagine Then
            ' Only on the last page are the VAT breakdown and totals printed, and they are taken
            ' from all grid rows, not only the rows on this page.
            Dim ImpImp1, ImpImp2, ImpImp3, ImpImp4 As Double
            Dim IVAImp1, IVAImp2, IVAImp3, IVAImp4 As Double
            Dim Sconto1, Sconto2, Sconto3, Sconto4, ScontoTotale As Double
            Dim ImpTotale, TotDoc As Object
            Dim ImpNetto, IVATotale As Double
            Dim ImpImp1S, ImpImp2S, ImpImp3S, ImpImp4S As String
            Dim IVAImp2S, IVAImp3S, IVAImp4S As String
            Dim ScontoTotaleS, ImpTotaleS, ImpNettoS, IvaTotaleS As String
            ImpImp1 = 0
            ImpImp2 = 0
            ImpImp3 = 0
            ImpImp4 = 0

            IVAImp1 = 0
            IVAImp2 = 0
            IVAImp3 = 0
            IVAImp4 = 0

            ScontoTotale = 0
            Sconto1 = 0
            Sconto2 = 0
            Sconto3 = 0
            Sconto4 = 0
            ImpTotaleS = ""
            ImpNettoS = ""

            ' Each row is grouped by comparing column 6 with the four rates FIVA1 to FIVA4. Column
            ' 5 adds to the group's taxable amount and column 7 to its discount, and a row
            ' matching none of the rates is left out of the group sums.
            For R As Integer = 0 To Me.DataGridView1.RowCount - 1
                Select Case Me.DataGridView1.Rows(R).Cells(6).Value.ToString
                    Case FIVA1
                        'sommio gli imponibili del'iva 1
                        ImpImp1 = ImpImp1 + Me.DataGridView1.Rows(R).Cells(5).Value
                        Sconto1 = Sconto1 + Me.DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA2
                        'sommio gli imponibili del'iva 2
                        ImpImp2 = ImpImp2 + Me.DataGridView1.Rows(R).Cells(5).Value
                        Sconto2 = Sconto2 + Me.DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA3
                        ImpImp3 = ImpImp3 + Me.DataGridView1.Rows(R).Cells(5).Value
                        Sconto3 = Sconto3 + Me.DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA4
                        ImpImp4 = ImpImp4 + Me.DataGridView1.Rows(R).Cells(5).Value
                        Sconto4 = Sconto4 + Me.DataGridView1.Rows(R).Cells(7).Value
                End Select
                ' This running sum includes unmatched rows, but after the loop it is replaced by
                ' Sconto1 + Sconto2 + Sconto3 + Sconto4, so only grouped rows reach the printed
                ' discount.
                ScontoTotale = ScontoTotale + Me.DataGridView1.Rows(R).Cells(7).Value

                ' The breakdown is drawn once, on the final pass, when all sums are complete.
                If R = Me.DataGridView1.RowCount - 1 Then
                    'iva 1
                    ImpImp1S = ImpImp1.ToString.Substring(0, If(ImpImp1.ToString.IndexOf(",") < 0, ImpImp1.ToString.Length, ImpImp1.ToString.IndexOf(",") + 2))
                    ' The S copy cuts the text to one digit after the comma and is used only to
                    ' measure width. With one comma, one decimal digit such as '12,5' gets '0' and
                    ' a 10-unit shift, while more digits such as '12,345' print as they are and
                    ' keep NSpazi from the previous field. With no comma, ',00' is appended.
                    If UBound(Split(CStr(ImpImp1), ",", -1, CompareMethod.Binary)) = 1 Then
                        If ImpImp1.ToString.LastIndexOf(",") = ImpImp1.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf ImpImp1S.LastIndexOf(",") = ImpImp1S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    ' Group 1's label also carries ComboBox6's text.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, fntngr, System.Drawing.Brushes.Black, 54, 873)
                    ' The width comes from the truncated text: '1234,5' (width 6) lands at 210 -
                    ' 30 + 10 = 190 and prints as '1234,50'.
                    e.Graphics.DrawString(ImpImp1 & Accodamento, fntngr, System.Drawing.Brushes.Black, 210 - Int(ImpImp1S.ToString.Length) * 5 + NSpazi, 873)
                    ' Reset so the VAT value below is not shifted by the amount's offset.
                    NSpazi = 0
                    ' Group 1's VAT is set to zero and printed with ',00' appended, not computed
                    ' from the rate.
                    IVAImp1 = CDbl("0,00")
                    e.Graphics.DrawString(IVAImp1 & ",00", fntngr, System.Drawing.Brushes.Black, 300 - Int(IVAImp1.ToString.Length) * 5 + NSpazi, 873)

                    'iva 2
                    ImpImp2S = ImpImp2.ToString.Substring(0, If(ImpImp2.ToString.IndexOf(",") < 0, ImpImp2.ToString.Length, ImpImp2.ToString.IndexOf(",") + 2))
                    If UBound(Split(CStr(ImpImp2), ",", -1, CompareMethod.Binary)) = 1 Then
                        If ImpImp2.ToString.LastIndexOf(",") = ImpImp2.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf ImpImp2S.LastIndexOf(",") = ImpImp2S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    ' Breakdown rows are 22 units apart: groups 1 to 4 at y 873, 895, 917 and 939.
                    e.Graphics.DrawString(FIVA2 & "%", fntngr, System.Drawing.Brushes.Black, 97, 895)
                    e.Graphics.DrawString(ImpImp2 & Accodamento, fntngr, System.Drawing.Brushes.Black, 210 - Int(ImpImp2S.ToString.Length) * 5 + NSpazi, 895)
                    ' VAT for groups 2 to 4 is taken on the taxable amount net of the group's
                    ' discount and rounded to cents, halves away from zero. For example, 100
                    ' taxable, 10 discount and rate 22 give 90 / 100 * 22 = 19,8, printed as
                    ' '19,80'.
                    IVAImp2 = (ImpImp2 - Sconto2) / 100 * FIVA2
                    IVAImp2 = Math.Round(IVAImp2, 2, MidpointRounding.AwayFromZero)
                    IVAImp2S = IVAImp2.ToString.Substring(0, If(IVAImp2.ToString.IndexOf(",") < 0, IVAImp2.ToString.Length, IVAImp2.ToString.IndexOf(",") + 2))
                    If UBound(Split(CStr(IVAImp2), ",", -1, CompareMethod.Binary)) = 1 Then
                        If IVAImp2.ToString.LastIndexOf(",") = IVAImp2.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf IVAImp2S.LastIndexOf(",") = IVAImp2S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    e.Graphics.DrawString(IVAImp2 & Accodamento, fntngr, System.Drawing.Brushes.Black, 300 - Int(IVAImp2S.ToString.Length) * 5 + NSpazi, 895)

                    'iva 3
                    ImpImp3S = ImpImp3.ToString.Substring(0, If(ImpImp3.ToString.IndexOf(",") < 0, ImpImp3.ToString.Length, ImpImp3.ToString.IndexOf(",") + 2))
                    If UBound(Split(CStr(ImpImp3), ",", -1, CompareMethod.Binary)) = 1 Then
                        If ImpImp3.ToString.LastIndexOf(",") = ImpImp3.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf ImpImp3S.LastIndexOf(",") = ImpImp3S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", fntngr, System.Drawing.Brushes.Black, 90, 917)
                    e.Graphics.DrawString(ImpImp3 & Accodamento, fntngr, System.Drawing.Brushes.Black, 210 - Int(ImpImp3S.ToString.Length) * 5 + NSpazi, 917)
                    IVAImp3 = (ImpImp3 - Sconto3) / 100 * FIVA3
                    IVAImp3 = Math.Round(IVAImp3, 2, MidpointRounding.AwayFromZero)
                    IVAImp3S = IVAImp3.ToString.Substring(0, If(IVAImp3.ToString.IndexOf(",") < 0, IVAImp3.ToString.Length, IVAImp3.ToString.IndexOf(",") + 2))
                    If UBound(Split(CStr(IVAImp3), ",", -1, CompareMethod.Binary)) = 1 Then
                        If IVAImp3.ToString.LastIndexOf(",") = IVAImp3.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf IVAImp3S.LastIndexOf(",") = IVAImp3S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    e.Graphics.DrawString(IVAImp3 & Accodamento, fntngr, System.Drawing.Brushes.Black, 300 - Int(IVAImp3S.ToString.Length) * 5 + NSpazi, 917)

                    'iva 4
                    ImpImp4S = ImpImp4.ToString.Substring(0, If(ImpImp4.ToString.IndexOf(",") < 0, ImpImp4.ToString.Length, ImpImp4.ToString.IndexOf(",") + 2))
                    ' Group 4 tests the truncated text rather than the full value; both contain
                    ' the same number of commas, so the branch taken is the same.
                    If UBound(Split(ImpImp4S, ",", -1, CompareMethod.Binary)) = 1 Then
                        If ImpImp4.ToString.LastIndexOf(",") = ImpImp4.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf ImpImp4S.LastIndexOf(",") = ImpImp4S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", fntngr, System.Drawing.Brushes.Black, 90, 939)
                    e.Graphics.DrawString(ImpImp4 & Accodamento, fntngr, System.Drawing.Brushes.Black, 210 - Int(ImpImp4S.ToString.Length) * 5 + NSpazi, 939)
                    IVAImp4 = (ImpImp4 - Sconto4) / 100 * FIVA4
                    IVAImp4 = Math.Round(IVAImp4, 2, MidpointRounding.AwayFromZero)
                    IVAImp4S = IVAImp4.ToString.Substring(0, If(IVAImp4.ToString.IndexOf(",") < 0, IVAImp4.ToString.Length, IVAImp4.ToString.IndexOf(",") + 2))
                    If UBound(Split(CStr(IVAImp4), ",", -1, CompareMethod.Binary)) = 1 Then
                        If IVAImp4.ToString.LastIndexOf(",") = IVAImp4.ToString.Length - 2 Then
                            NSpazi = 10
                            Accodamento = "0"
                        ElseIf IVAImp4S.LastIndexOf(",") = IVAImp4S.Length - 1 Then
                            NSpazi = 20
                            Accodamento = "00"
                        Else
                            Accodamento = ""
                        End If
                    Else
                        NSpazi = 0
                        Accodamento = ",00"
                    End If
                    e.Graphics.DrawString(IVAImp4 & Accodamento, fntngr, System.Drawing.Brushes.Black, 300 - Int(IVAImp4S.ToString.Length) * 5 + NSpazi, 939)
                End If
            Next

            'sconto totale
            ScontoTotale = Sconto1 + Sconto2 + Sconto3 + Sconto4
            ' The total discount follows the same suffix rules and is aligned against x 250 on the
            ' y 807 row.
            ScontoTotaleS = ScontoTotale.ToString.Substring(0, If(ScontoTotale.ToString.IndexOf(",") < 0, ScontoTotale.ToString.Length, ScontoTotale.ToString.IndexOf(",") + 2))
            If UBound(Split(CStr(ScontoTotale), ",", -1, CompareMethod.Binary)) = 1 Then
                If ScontoTotale.ToString.LastIndexOf(",") = ScontoTotale.ToString.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf ScontoTotaleS.LastIndexOf(",") = ScontoTotaleS.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            e.Graphics.DrawString(ScontoTotale & Accodamento, fntngr, System.Drawing.Brushes.Black, 250 - Int(ScontoTotaleS.ToString.Length) * 5 + NSpazi, 807)

            'imponibile totale
            ImpTotale = ImpImp1 + ImpImp2 + ImpImp3 + ImpImp4
            ' ImpTotale is the sum of the four group amounts only, so rows outside the four rates
            ' are excluded here too.
            ImpTotaleS = ImpTotale.ToString.Substring(0, If(ImpTotale.ToString.IndexOf(",") < 0, ImpTotale.ToString.Length, ImpTotale.ToString.IndexOf(",") + 2))
            If UBound(Split(CStr(ImpTotale), ",", -1, CompareMethod.Binary)) = 1 Then
                If ImpTotale.ToString.LastIndexOf(",") = ImpTotale.ToString.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf ImpTotaleS.LastIndexOf(",") = ImpTotaleS.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            ' The taxable total is aligned against x 90 on the same y 807 row as the discount and
            ' net amount.
            e.Graphics.DrawString(ImpTotale & Accodamento, fntngr, System.Drawing.Brushes.Black, 90 - Int(ImpTotaleS.ToString.Length) * 5 + NSpazi, 807)

            'imponibile netto con le spese
            ImpNetto = ImpTotale - ScontoTotale + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' ImpNetto is the taxable total minus the discount plus the three expense boxes; an
            ' empty box counts as 0 and other text is converted by multiplying by 1, so
            ' non-numeric text raises an error and ends at Errore.
            ImpNettoS = ImpNetto.ToString.Substring(0, If(ImpNetto.ToString.IndexOf(",") < 0, ImpNetto.ToString.Length, ImpNetto.ToString.IndexOf(",") + 2))
            If UBound(Split(CStr(ImpNetto), ",", -1, CompareMethod.Binary)) = 1 Then
                If ImpNetto.ToString.LastIndexOf(",") = ImpNetto.ToString.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf ImpNettoS.LastIndexOf(",") = ImpNettoS.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            ' Unlike the other totals, this x is measured on the full ImpNetto text rather than on
            ' the truncated ImpNettoS.
            e.Graphics.DrawString(ImpNetto & Accodamento, fntngr, System.Drawing.Brushes.Black, 700 - Int(ImpNetto.ToString.Length) * 5 + NSpazi, 807)

            'iva totale
            IVATotale = IVAImp1 + IVAImp2 + IVAImp3 + IVAImp4
            ' IVATotale adds the four rounded group VAT values, with group 1 contributing the zero
            ' set above.
            IvaTotaleS = IVATotale.ToString.Substring(0, If(IVATotale.ToString.IndexOf(",") < 0, IVATotale.ToString.Length, IVATotale.ToString.IndexOf(",") + 2))
            If UBound(Split(CStr(IVATotale), ",", -1, CompareMethod.Binary)) = 1 Then
                If IVATotale.ToString.LastIndexOf(",") = IVATotale.ToString.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf IvaTotaleS.LastIndexOf(",") = IvaTotaleS.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            ' Right-aligned against x 595 on the y 840 row, beside the document total at x 700.
            e.Graphics.DrawString(IVATotale & Accodamento, fntngr, System.Drawing.Brushes.Black, 595 - Int(IvaTotaleS.ToString.Length) * 5 + NSpazi, 840)

            'totale documento
            TotDoc = ImpNetto + IVATotale
            ' The value printed as the document total is read from DataGridView3, row 0, column 1,
            ' replacing the ImpNetto + IVATotale sum just assigned.
            TotDoc = DataGridView3(1, 0).Value
            ' Here one comma means no suffix and a 20-unit shift, with no separate one-decimal
            ' case, so '45,5' prints as it is.
            If UBound(Split(CStr(TotDoc), ",", -1, CompareMethod.Binary)) = 1 Then
                NSpazi = 20
                Accodamento = ""
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            e.Graphics.DrawString(TotDoc & Accodamento, fntngr, System.Drawing.Brushes.Black, 700 - Int(TotDoc.ToString.Length) * 5 + NSpazi, 840)

            'spese
            If UBound(Split(TextBox15.Text, ",", -1, CompareMethod.Binary)) = 1 Then
                ' The three expense boxes get the same suffix rules but are drawn at fixed x 100,
                ' 250 and 430 on y 840, so NSpazi has no effect on them.
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Accodamento, fntngr, System.Drawing.Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",", -1, CompareMethod.Binary)) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Accodamento, fntngr, System.Drawing.Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",", -1, CompareMethod.Binary)) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    NSpazi = 10
                    Accodamento = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    NSpazi = 20
                    Accodamento = "00"
                Else
                    Accodamento = ""
                End If
            Else
                NSpazi = 0
                Accodamento = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Accodamento, fntngr, System.Drawing.Brushes.Black, 430, 840)

            'qui prepariamo pagine
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0

            ' NumeroRighe is recounted from every grid row, and NumPagine becomes Int(1 + lines /
            ' per page - 0.01): 40 lines at 20 per page give 2 pages, 41 give 3.
            For J As Integer = 0 To Me.DataGridView1.Rows.Count - 1
                ' Each row needs (length - 1) \ 35 + 1 print lines, so a 40-character description
                ' counts as 2.
                NumeroRighe = NumeroRighe + ((Me.DataGridView1.Rows(J).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            'qui calcoliamo il numero delle pagine
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            ' RIGHEfatte returns to 0 so the line check in the detail loop starts counting again.
            RIGHEfatte = 0
        Else
            ' True makes PrintDocument call this handler again; the page number is raised so the
            ' next call draws the following slice.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On the normal path execution then falls into Errore, where Err.Number is 0 and only the
        ' fonts are disposed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:
        ' On failure the user sees the error number, and a line with date, time, number, Err.Erl
        ' and description is appended to Error.log in the application folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The reader and connection are closed only if they are still open.
            If DatiTesto IsNot Nothing AndAlso Not DatiTesto.IsClosed Then DatiTesto.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The error path clears STARTC, ENDC, NumPagParziale and RIGHEfatte, but leaves
            ' NumeroRighe, NumPagine and RigaI as they were.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
        Else

        End If
        ' This is the last statement on both the normal and the error path, so the six fonts
        ' created for this page are always released.
        fnt.Dispose() : fntngr.Dispose() : fntngrB.Dispose() : fntngrBN.Dispose() : fnttitolo.Dispose() : fntsottotitolo.Dispose()
    End Sub

End Class
