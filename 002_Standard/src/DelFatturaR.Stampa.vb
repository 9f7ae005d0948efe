' Draws one page of an invoice over a background image each time the print framework raises
' PrintPage. The header comes from the IntestazioneFatturaR row of the invoice found by number and
' year, the customer block from the form's text boxes, and up to 20 detail rows from
' DataGridView1. Only the last page also gets a footer with per-rate totals, computed amounts,
' discounts and the net due. Paging lives in form-level fields shared between calls (STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte), and HasMorePages tells the framework
' whether to call again. Amounts are padded to two decimals by repeated blocks that look for a
' comma as decimal separator.
Imports System.Drawing.Printing
Imports System.IO.Directory
Imports System.Math


Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        ' Until the GoTo below, failures while creating fonts, opening the connection or drawing
        ' the background are skipped and drawing goes on. From there on, any error jumps to
        ' Errore.
        On Error Resume Next
        ' This first command only gets the connection. The header query further down replaces it
        ' with a new command.
        Dim objCommand As New Data.OleDb.OleDbCommand
        Dim objCommand2 As Data.OleDb.OleDbCommand
        Dim objReader As Data.OleDb.OleDbDataReader
        Dim objReader1 As Data.OleDb.OleDbDataReader
        Dim FontPOS As System.Drawing.Font
        Dim FontPOS1 As System.Drawing.Font
        Dim FontPOS2 As System.Drawing.Font
        Dim FontPOS3 As System.Drawing.Font
        Dim FontPOS5 As System.Drawing.Font
        Dim FontPOS6 As System.Drawing.Font
        Dim dataFattura As Date
        Dim X As Integer
        Dim Impo As String

        ' All queries on this page share objConnection. It is opened here if closed and closed
        ' again at the end of the page, also when the page stops on an error.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection

        '** Determina la font da utilizzare in stampa 
        X = 0
        ' A new set of fonts is built for every page. Both exits, the normal end and Errore,
        ' dispose all six.
        FontPOS = New System.Drawing.Font("Arial", 8)
        FontPOS1 = New System.Drawing.Font("Arial", 10)
        FontPOS2 = New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        FontPOS3 = New System.Drawing.Font("Arial", 10)
        FontPOS5 = New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        FontPOS6 = New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        '***** STAMPA LO SFONDO
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        '*************************** STAMPA INDIRIZZO GENERICO ************

        On Error GoTo Errore

        ' Scto is an Object, so it can hold the raw grid cell value that is printed next to the
        ' discount total.
        Dim Scto As Object
        Dim STRSconto As String

        '***Determino la total fattura
        Dim TotaleLira As Double
        ' TotalePagato is the net amount: the column-5 total minus the column-7 total plus the
        ' three amounts typed in TextBox15 to TextBox17.
        Dim TotalePagato As Double
        ' The four sommaImpN fields sum column 5 and the four sommaIvaN fields sum column 7, each
        ' over the grid rows whose column 6 equals FIVA1 to FIVA4 in turn.
        Dim sommaImp1 As Double
        Dim sommaImp2 As Double
        Dim sommaImp3 As Double
        Dim sommaImp4 As Double
        Dim sommaIva1 As Double
        Dim sommaIva2 As Double
        Dim sommaIva3 As Double
        Dim sommaIva4 As Double
        Dim sommaImponibileTotale As Double
        Dim VSimp1 As String
        Dim VSimp2 As String
        Dim VSimp3 As String
        Dim VSimp4 As String

        ' TotSconti adds up the four VariabileNegativa values. VariabileNegativa1 is always 0; the
        ' other three are computed from their rate groups.
        Dim TotSconti As Double
        Dim VariabileNegativa As Double
        Dim VariabileNegativa1 As Double
        Dim VariabileNegativa2 As Double
        Dim VariabileNegativa3 As Double
        Dim Vscontoriga As String
        ' The VSimpN, Vscontoriga, StringaImponibileTotale, Netto and STRSconto strings hold
        ' amounts cut to one decimal. They are used only to measure text width for right
        ' alignment.
        Dim StringaImponibileTotale As String
        Dim Netto As String

        Dim StrIndirizzo As String

        ' NewID is the invoice key. It links the invoice to its header row in
        ' IntestazioneFatturaR.
        Dim NewID As Integer

        ' The OleDb "?" placeholders are positional, so the parameters must be added in the order
        ' they appear: number from ComboBox7, then year from ComboBox1. Only invoices with an
        ' empty Numerazione match.
        Dim Sql As String = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"

        objCommand2 = New OleDb.OleDbCommand(Sql, objConnection)
        objCommand2.Parameters.AddWithValue("?", ComboBox7.Text)
        objCommand2.Parameters.AddWithValue("?", ComboBox1.Text)
        objReader1 = objCommand2.ExecuteReader()
        ' Only the first matching row is used. If nothing matches, reading item 0 fails and
        ' control goes to Errore, which closes this reader.
        objReader1.Read()
        NewID = objReader1(0)
        objReader1.Close()

        '** PRENDO LA RAGIONE SOCIALE
        Sql = "Select * FROM IntestazioneFatturaR Where Fattura=" & NewID
        ' NewID is an Integer, so concatenating it into the SQL yields a plain number.
        objCommand = New OleDb.OleDbCommand(Sql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' Columns are read by position from SELECT *, so the printed header depends on the table's
        ' column order. Item 1 is the first line, items 2–3 the street, items 4–6 the postcode
        ' line and items 7–8 go on the invoice-data row at y=175.
        StrIndirizzo = objReader.Item(1).ToString
        e.Graphics.DrawString(StrIndirizzo, FontPOS2, Brushes.Black, 450, 40)
        StrIndirizzo = "Via " & objReader.Item(2).ToString & " N° " & objReader.Item(3).ToString
        e.Graphics.DrawString(StrIndirizzo, FontPOS2, Brushes.Black, 450, 60)
        StrIndirizzo = "CAP " & objReader.Item(4).ToString & " - " & objReader.Item(5).ToString & " - " & objReader.Item(6).ToString
        e.Graphics.DrawString(StrIndirizzo, FontPOS2, Brushes.Black, 450, 80)
        StrIndirizzo = objReader.Item(7).ToString
        e.Graphics.DrawString(StrIndirizzo, FontPOS1, Brushes.Black, 505, 175)
        StrIndirizzo = objReader.Item(8).ToString
        e.Graphics.DrawString(StrIndirizzo, FontPOS, Brushes.Black, 640, 175)
        ' The optional item 9 line is printed only when that column is not empty.
        If objReader.Item(9).ToString <> "" Then
            StrIndirizzo = "Reg. Sanità N° " & objReader.Item(9).ToString
            e.Graphics.DrawString(StrIndirizzo, FontPOS2, Brushes.Black, 450, 100)
        End If
        objReader.Close()

        '** Ora prepare la corretta formattazione della data in un formato dateTime
        e.Graphics.DrawString(TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text, FontPOS1, Brushes.Black, 40, 20)
        ' The customer block at the top left comes straight from the form's text boxes, not from
        ' the database.
        e.Graphics.DrawString(TextBox4.Text + "   N° " + TextBox5.Text, FontPOS1, Brushes.Black, 40, 45)
        e.Graphics.DrawString(TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")", FontPOS1, Brushes.Black, 40, 70)
        e.Graphics.DrawString("Piva " & TextBox8.Text & " - CF " & TextBox9.Text, FontPOS1, Brushes.Black, 40, 95)

        ' The day, month and year strings are joined and implicitly converted to a Date using the
        ' current culture. A combination that does not parse raises an error and goes to Errore.
        dataFattura = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        e.Graphics.DrawString("Fattura", FontPOS1, Brushes.Black, 40, 175)
        ' Subtracting 5 units per character from 210 roughly right-aligns the number. For example,
        ' "123" starts at x=195.
        If ComboBox10.Text <> " " Then
            e.Graphics.DrawString(TextBox24.Text + "/" + ComboBox10.Text, FontPOS1, Brushes.Black, 210 - TextBox24.Text.Length * 5, 175)
        Else
            e.Graphics.DrawString(TextBox24.Text, FontPOS1, Brushes.Black, 210 - TextBox24.Text.Length * 5, 175)
        End If

        e.Graphics.DrawString(dataFattura, FontPOS1, Brushes.Black, 280, 175)
        ' Prints the page counter, e.g. "2/3".
        e.Graphics.DrawString(NumPagParziale & "/" & NumPagine, FontPOS1, Brushes.Black, 375, 175)

        e.Graphics.DrawString(ComboBox4.Text, FontPOS1, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            e.Graphics.DrawString("N° sc: " & TextBox23.Text, FontPOS1, Brushes.Black, 40, 205)
        End If

        ' The exemption line is printed only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            e.Graphics.DrawString("Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text, FontPOS1, Brushes.Black, 40, 963)
        End If
        ' STARTC/ENDC select this page's rows. ENDC carries over from the previous call, so with
        ' 45 rows and NumPagine 3 the ranges are 0–19, 20–39 and 40–44. The last page ends at
        ' NumeroRighe instead of ENDC+20.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For K As Integer = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already printed. Once it reaches NumeroRighe, the rest of
            ' the range is skipped.
            If RIGHEfatte - 1 < (NumeroRighe) - 1 Then

                ' The y formula subtracts 500 (20 rows × 25) for each earlier page, so every
                ' page's first row lands at y=280. For example, row 20 on page 2 gives
                ' 280+500−500=280.
                e.Graphics.DrawString(DataGridView1.Rows(K).Cells(0).Value & " " & DataGridView1.Rows(K).Cells(1).Value, FontPOS1, Brushes.Black, 460 - Int(DataGridView1.Rows(K).Cells(1).Value.ToString().Length) * 5, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(K).Cells(2).Value, FontPOS1, Brushes.Black, 40, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(K).Cells(3).Value, FontPOS1, Brushes.Black, 148, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' If the cell text has exactly one comma, it is drawn as is and shifted 20 right.
                ' Otherwise ",00" is appended and there is no shift. So "12,5" is drawn at
                ' 580−20+20=580, and "12" becomes "12,00" at 570.
                If UBound(Split(DataGridView1.Rows(K).Cells(4).Value.ToString, ",")) = 1 Then
                    X = 20
                    Impo = ""
                Else
                    X = 0
                    Impo = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(K).Cells(4).Value & Impo, FontPOS1, Brushes.Black, 580 - Int(DataGridView1.Rows(K).Cells(4).Value.ToString().Length) * 5 + X, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                If UBound(Split(DataGridView1.Rows(K).Cells(5).Value.ToString, ",")) = 1 Then
                    X = 20
                    Impo = ""
                Else
                    X = 0
                    Impo = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(K).Cells(5).Value & Impo, FontPOS1, Brushes.Black, 700 - Int(DataGridView1.Rows(K).Cells(5).Value.ToString().Length) * 5 + X, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Records how many rows have been printed so far.
                RIGHEfatte = K + 1
            End If
        Next
        '***************************SE L'ULTIMA RIGA INSERISCO IL FOOTER ************
        If NumPagParziale >= NumPagine Then
            '***Prima di stabilire la riga di Appoggio Faccio una Somma
            sommaImp1 = 0.0
            ' Every total is reset before summing, because only this last-page branch computes
            ' them.
            sommaImp2 = 0.0
            sommaImp3 = 0.0
            sommaImp4 = 0.0
            VariabileNegativa1 = 0.0
            VariabileNegativa = 0.0
            VariabileNegativa2 = 0.0
            VariabileNegativa3 = 0.0
            sommaImponibileTotale = 0.0
            sommaIva1 = 0.0
            sommaIva2 = 0.0
            sommaIva3 = 0.0
            sommaIva4 = 0.0
            StringaImponibileTotale = ""
            Netto = ""
            ' The sums run over all grid rows, not only this page's. Select Case stops at the
            ' first matching rate, so if two FIVA values are equal only the first collects those
            ' rows. A row matching no rate adds to none of the four groups.
            For K As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(K).Cells(6).Value.ToString
                    Case FIVA1
                        sommaImp1 = sommaImp1 + DataGridView1.Rows(K).Cells(5).Value
                        sommaIva1 = sommaIva1 + DataGridView1.Rows(K).Cells(7).Value
                    Case FIVA2
                        sommaImp2 = sommaImp2 + DataGridView1.Rows(K).Cells(5).Value
                        sommaIva2 = sommaIva2 + DataGridView1.Rows(K).Cells(7).Value
                    Case FIVA3
                        sommaImp3 = sommaImp3 + DataGridView1.Rows(K).Cells(5).Value
                        sommaIva3 = sommaIva3 + DataGridView1.Rows(K).Cells(7).Value
                    Case FIVA4
                        sommaImp4 = sommaImp4 + DataGridView1.Rows(K).Cells(5).Value
                        sommaIva4 = sommaIva4 + DataGridView1.Rows(K).Cells(7).Value
                End Select
                sommaImponibileTotale = sommaImponibileTotale + DataGridView1.Rows(K).Cells(7).Value

                ' The rate lines are drawn once, at the last row of the last page, when every
                ' group sum is complete. With an empty grid the loop never runs and no rate lines
                ' are printed.
                If K = ENDC - 1 Then
                    ' The Substring keeps the text up to one digit after the comma, e.g. "123,45"
                    ' becomes "123,4". Without a comma, IndexOf gives −1 and only the first
                    ' character is kept, e.g. "120" becomes "1". The result is used only to
                    ' measure width.
                    VSimp1 = sommaImp1.ToString.Substring(0, sommaImp1.ToString.IndexOf(",") + 2)

                    ' With a comma present, the cut text always ends in comma plus one digit. A
                    ' value with one decimal then gets a trailing "0" ("12,5" → "12,50") and one
                    ' with two decimals gets nothing. Both shift 10. A whole number gets ",00"
                    ' with no shift.
                    If UBound(Split(CStr(sommaImp1), ",")) = 1 Then
                        If VSimp1.LastIndexOf(",") = VSimp1.Length - 2 Then
                            X = 10
                            If CStr(sommaImp1).LastIndexOf(",") = CStr(sommaImp1).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf VSimp1.LastIndexOf(",") = VSimp1.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    ' First rate line at y=873. It also shows ComboBox6's text next to the rate.
                    e.Graphics.DrawString(FIVA1 & "% " + ComboBox6.Text, FontPOS1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(sommaImp1 & Impo, FontPOS1, Brushes.Black, 210 - Int(VSimp1.ToString().Length) * 5 + X, 873)

                    X = 0
                    ' The value for the first group is fixed at zero (the text "0,00" converts to
                    ' 0) and is printed as "0,00" at x=295.
                    VariabileNegativa1 = "0,00"
                    e.Graphics.DrawString(VariabileNegativa1 & ",00", FontPOS1, Brushes.Black, 300 - Int(VariabileNegativa1.ToString().Length) * 5 + X, 873)
                    VSimp2 = sommaImp2.ToString.Substring(0, sommaImp2.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(sommaImp2), ",")) = 1 Then
                        If VSimp2.LastIndexOf(",") = VSimp2.Length - 2 Then
                            X = 10
                            If CStr(sommaImp2).LastIndexOf(",") = CStr(sommaImp2).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf VSimp2.LastIndexOf(",") = VSimp2.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", FontPOS1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(sommaImp2 & Impo, FontPOS1, Brushes.Black, 210 - Int(VSimp2.ToString().Length) * 5 + X, 895)
                    ' The second group's value is the column-5 sum minus the column-7 sum, divided
                    ' by 100 and multiplied by FIVA2, then rounded to cents with halves away from
                    ' zero. For example, 122−22=100 at rate 22 gives 22.
                    VariabileNegativa = (sommaImp2 - sommaIva2) / 100 * FIVA2
                    VariabileNegativa = Math.Round(VariabileNegativa, 2, MidpointRounding.AwayFromZero)
                    Vscontoriga = VariabileNegativa.ToString.Substring(0, VariabileNegativa.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(VariabileNegativa), ",")) = 1 Then
                        If Vscontoriga.LastIndexOf(",") = Vscontoriga.Length - 2 Then
                            X = 10
                            If CStr(VariabileNegativa).LastIndexOf(",") = CStr(VariabileNegativa).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf Vscontoriga.LastIndexOf(",") = Vscontoriga.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    e.Graphics.DrawString(VariabileNegativa & Impo, FontPOS1, Brushes.Black, 300 - Int(Vscontoriga.ToString().Length) * 5 + X, 895)
                    ' The third and fourth groups repeat the same layout, 22 units lower each, at
                    ' y=917 and y=939.
                    VSimp3 = sommaImp3.ToString.Substring(0, sommaImp3.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(sommaImp3), ",")) = 1 Then
                        If VSimp3.LastIndexOf(",") = VSimp3.Length - 2 Then
                            X = 10
                            If CStr(sommaImp3).LastIndexOf(",") = CStr(sommaImp3).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf VSimp3.LastIndexOf(",") = VSimp3.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", FontPOS1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(sommaImp3 & Impo, FontPOS1, Brushes.Black, 210 - Int(VSimp3.ToString().Length) * 5 + X, 917)
                    VariabileNegativa2 = (sommaImp3 - sommaIva3) / 100 * FIVA3
                    VariabileNegativa2 = Math.Round(VariabileNegativa2, 2, MidpointRounding.AwayFromZero)
                    ' VSimp1 is reused as a scratch width string here, because the first group's
                    ' line is already drawn.
                    VSimp1 = VariabileNegativa2.ToString.Substring(0, VariabileNegativa2.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(VariabileNegativa2), ",")) = 1 Then
                        If VSimp1.LastIndexOf(",") = VSimp1.Length - 2 Then
                            X = 10
                            If CStr(VariabileNegativa2).LastIndexOf(",") = CStr(VariabileNegativa2).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf VSimp1.LastIndexOf(",") = VSimp1.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    e.Graphics.DrawString(VariabileNegativa2 & Impo, FontPOS1, Brushes.Black, 300 - Int(VSimp1.ToString().Length) * 5 + X, 917)
                    ' VSimp2 is likewise reused for the fourth group's column-5 sum.
                    VSimp2 = sommaImp4.ToString.Substring(0, sommaImp4.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(sommaImp4), ",")) = 1 Then
                        If VSimp2.LastIndexOf(",") = VSimp2.Length - 2 Then
                            X = 10
                            If CStr(sommaImp4).LastIndexOf(",") = CStr(sommaImp4).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf VSimp2.LastIndexOf(",") = VSimp2.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", FontPOS1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(sommaImp4 & Impo, FontPOS1, Brushes.Black, 210 - Int(VSimp2.ToString().Length) * 5 + X, 939)
                    VariabileNegativa3 = (sommaImp4 - sommaIva4) / 100 * FIVA4
                    VariabileNegativa3 = Math.Round(VariabileNegativa3, 2, MidpointRounding.AwayFromZero)
                    ' VSimp3 is reused for the fourth group's computed value.
                    VSimp3 = VariabileNegativa3.ToString.Substring(0, VariabileNegativa3.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(VariabileNegativa3), ",")) = 1 Then
                        If VSimp3.LastIndexOf(",") = VSimp3.Length - 2 Then
                            X = 10
                            If CStr(VariabileNegativa3).LastIndexOf(",") = CStr(VariabileNegativa3).Length - 2 Then Impo = "0" Else Impo = ""
                        ElseIf VSimp3.LastIndexOf(",") = VSimp3.Length - 1 Then
                            X = 20
                            Impo = "00"
                        Else
                            Impo = ""
                        End If
                    Else
                        X = 0
                        Impo = ",00"
                    End If
                    e.Graphics.DrawString(VariabileNegativa3 & Impo, FontPOS1, Brushes.Black, 300 - Int(VSimp3.ToString().Length) * 5 + X, 939)
                End If

            Next K
            '*** STAMPA LA TOTAL FATTURA
            sommaImponibileTotale = sommaIva1 + sommaIva2 + sommaIva3 + sommaIva4
            ' The printed total at y=807 is the sum of the four column-7 group totals. It replaces
            ' the running all-rows sum taken in the loop, and it is subtracted from TotaleLira to
            ' get the net.
            VSimp4 = sommaImponibileTotale.ToString.Substring(0, sommaImponibileTotale.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(sommaImponibileTotale), ",")) = 1 Then
                If VSimp4.LastIndexOf(",") = VSimp4.Length - 2 Then
                    X = 10
                    If CStr(sommaImponibileTotale).LastIndexOf(",") = CStr(sommaImponibileTotale).Length - 2 Then Impo = "0" Else Impo = ""
                ElseIf VSimp4.LastIndexOf(",") = VSimp4.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If
            e.Graphics.DrawString(sommaImponibileTotale & Impo, FontPOS1, Brushes.Black, 250 - Int(VSimp4.ToString().Length) * 5 + X, 807)
            ' TotaleLira sums the four column-5 group totals and is printed at the left of the
            ' totals row.
            TotaleLira = (sommaImp1 + sommaImp2 + sommaImp3 + sommaImp4)
            StringaImponibileTotale = TotaleLira.ToString.Substring(0, TotaleLira.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(TotaleLira), ",")) = 1 Then
                If StringaImponibileTotale.LastIndexOf(",") = StringaImponibileTotale.Length - 2 Then
                    X = 10
                    If CStr(TotaleLira).LastIndexOf(",") = CStr(TotaleLira).Length - 2 Then Impo = "0" Else Impo = ""
                ElseIf StringaImponibileTotale.LastIndexOf(",") = StringaImponibileTotale.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If

            e.Graphics.DrawString(TotaleLira & Impo, FontPOS1, Brushes.Black, 90 - Int(StringaImponibileTotale.ToString().Length) * 5 + X, 807)
            ' Multiplying by 1 forces the text boxes to be converted to numbers. An empty box
            ' counts as 0; non-numeric text raises an error that goes to Errore. For example,
            ' 200 - 30 + 5 + 0 + 2,5 = 177,5.
            TotalePagato = TotaleLira - sommaImponibileTotale + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' The net amount is right-aligned against x=700 using the length of its full text, not
            ' the cut text the other amounts use.
            Netto = TotalePagato.ToString.Substring(0, TotalePagato.ToString.IndexOf(",") + 2)

            If UBound(Split(CStr(TotalePagato), ",")) = 1 Then
                If Netto.LastIndexOf(",") = Netto.Length - 2 Then
                    X = 10
                    If CStr(TotalePagato).LastIndexOf(",") = CStr(TotalePagato).Length - 2 Then Impo = "0" Else Impo = ""
                ElseIf Netto.LastIndexOf(",") = Netto.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If
            e.Graphics.DrawString(TotalePagato & Impo, FontPOS1, Brushes.Black, 700 - Int(TotalePagato.ToString().Length) * 5 + X, 807)
            ' For example, group values 0, 22, 5 and 0 give a discount total of 27, printed at
            ' x≈595 on the y=840 row.
            TotSconti = VariabileNegativa1 + VariabileNegativa + VariabileNegativa2 + VariabileNegativa3
            STRSconto = TotSconti.ToString.Substring(0, TotSconti.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(TotSconti), ",")) = 1 Then
                If STRSconto.LastIndexOf(",") = STRSconto.Length - 2 Then
                    X = 10
                    If CStr(TotSconti).LastIndexOf(",") = CStr(TotSconti).Length - 2 Then Impo = "0" Else Impo = ""
                ElseIf STRSconto.LastIndexOf(",") = STRSconto.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If
            e.Graphics.DrawString(TotSconti & Impo, FontPOS1, Brushes.Black, 595 - Int(STRSconto.ToString().Length) * 5 + X, 840)
            Scto = TotalePagato + TotSconti
            ' The amount at x≈700 on the y=840 row is the value in column 1, row 0 of
            ' DataGridView3, padded with ",00" unless its text already has a comma.
            Scto = DataGridView3.Item(1, 0).Value
            If UBound(Split(CStr(Scto), ",")) = 1 Then

                X = 20
                Impo = ""
            Else
                X = 0
                Impo = ",00"
            End If

            e.Graphics.DrawString(Scto & Impo, FontPOS1, Brushes.Black, 700 - Int(Scto.ToString().Length) * 5 + X, 840)
            ' The three typed amounts are padded the same way but printed at fixed x positions:
            ' "5,5" → "5,50", "5," → "5,00", "5" → "5,00". An empty box prints as ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    Impo = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Impo, FontPOS1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    Impo = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Impo, FontPOS1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    Impo = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    Impo = "00"
                Else
                    Impo = ""
                End If
            Else
                X = 0
                Impo = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Impo, FontPOS1, Brushes.Black, 430, 840)
            ' This is the last page, so the job ends here. The paging fields are reset so the next
            ' print starts at page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages of 20 rows, rounded up. The −0.01 keeps exact multiples from adding a page: 45
            ' rows give Int(3.24)=3, 40 rows give Int(2.99)=2. An empty grid gives 0, so the first
            ' page is also treated as the last.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
        Else
            ' The framework will call again for the next page. ENDC is kept, so that page
            ' continues from the next row.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' The connection is closed after every page. The next page reopens it at the start of the
        ' handler.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        For Each F As System.Drawing.Font In New System.Drawing.Font() {FontPOS, FontPOS1, FontPOS2, FontPOS3, FontPOS5, FontPOS6}
            If F IsNot Nothing Then F.Dispose()
        Next
        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
Errore:
        ' The error path leaves HasMorePages False, so printing stops. The paging state is reset
        ' as at the end of a job, so the next print job starts again at page 1.
        If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        For Each F As System.Drawing.Font In New System.Drawing.Font() {FontPOS, FontPOS1, FontPOS2, FontPOS3, FontPOS5, FontPOS6}
            If F IsNot Nothing Then F.Dispose()
        Next
        STARTC = 0
        ENDC = 0
        NumPagParziale = 1
        NumeroRighe = DataGridView1.Rows.Count
        NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        RIGHEfatte = 0
        ' The message and the log entry are produced only when an error is actually recorded.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & _
                   " in Form " + Me.Name.ToString + _
                   vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Error.log sits next to the executable, and AppendAllText creates it if it does not
            ' exist yet.
            Dim LogFile As String = Application.StartupPath & "\Error.log"

            ' Each entry is one line: an unpadded day/month/year and hour:minute stamp, then the
            ' error number, form name and description.
            System.IO.File.AppendAllText(LogFile, DateTime.Now.Day.ToString & "/" & _
                                                  DateTime.Now.Month.ToString & "/" & _
                                                  DateTime.Now.Year.ToString & " Ora:" & _
                                                  DateTime.Now.Hour & ":" & _
                                                  DateTime.Now.Minute & " - Error Number: " & _
                                                  Err.Number & " Line:" & _
                                                  Err.Erl & " in Form " & _
                                                  Me.Name.ToString & " - Descrizione Tecnica: " & _
                                                  Err.Description & vbNewLine)
        End If

    End Sub

End Class
