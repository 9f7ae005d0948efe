' Edits one line of an order on this form and issues the order. Button10_Click drives an edit:
' modificariga subtracts the current DataGridView1 row's old amounts from the per-rate grid
' DataGridView2 and the grand-total grid DataGridView3, then rewrites the row from the entry
' controls and recomputes it. aggiornatotaliMOD and sistemadecimaliMOD then run in that order, and
' the latter pads the touched cells to two comma decimals. Button4 and Button9 are one-shot
' helpers that turn a gross price into a net one and a percentage discount into an amount.
' Button2_Click issues the order, offers printing and resets the form, while RicavaIDMerce looks
' up goods through the shared objConnection.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the ID of the Merce row whose CODINT equals CodInt, or 0 when none matches; a
    ''' Nothing code is sent as an empty string. A count query runs first, so the ID query is read
    ''' only when a row exists; with several matches the first row read is returned.
    ''' </summary>
    Function RicavaIDMerce(ByVal CodInt As String) As Integer
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim stringa As String

        Dim msg As String
        ' Only a closed connection is opened, and it is left open afterwards for other users of
        ' objConnection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cont As Integer

        stringa = "SELECT count(*) FROM Merce Where CODINT=@CodInt"

        objCommand = New MySqlCommand(stringa, objConnection)
        objCommand.Parameters.AddWithValue("@CodInt", If(CodInt, ""))
        objReader = objCommand.ExecuteReader
        objReader.Read()
        cont = objReader(0)
        ' Each reader is closed before the next command runs, since MySQL allows only one open
        ' reader per connection.
        objReader.Close()
        If cont > 0 Then
            stringa = "SELECT ID FROM Merce Where CODINT=@CodInt"

            Dim objCDescr As MySqlCommand = New MySqlCommand(stringa, objConnection)
            objCDescr.Parameters.AddWithValue("@CodInt", If(CodInt, ""))
            Dim objRDescr As MySqlDataReader = objCDescr.ExecuteReader
            objRDescr.Read()
            ' The ID goes into cont, the same Integer that held the count.
            cont = objRDescr(0)
            objRDescr.Close()
            Return cont
        Else
            Return 0

        End If


    End Function


    ''' <summary>
    ''' Keeps only digits, backspace (code 8) and comma (code 44), the decimal separator used across
    ''' this form; marking any other key Handled stops it reaching the box.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress


        If Not IsNumeric(e.KeyChar) And
                Asc(e.KeyChar) <> 8 And
                        Asc(e.KeyChar) <> 44 Then

            e.Handled = True

        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking this box clears it when it still shows 0,00.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress


        If Not IsNumeric(e.KeyChar) And
                Asc(e.KeyChar) <> 8 And
                        Asc(e.KeyChar) <> 44 Then

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' As with TextBox15, a click clears the placeholder 0,00 so a value can be typed straight
    ''' away.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""

    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress


        If Not IsNumeric(e.KeyChar) And
                Asc(e.KeyChar) <> 8 And
                        Asc(e.KeyChar) <> 44 Then

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' As with TextBox15, a click clears the placeholder 0,00.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Shown fires once, the first time the form is displayed, so controlloDS runs then.
    ''' </summary>
    Private Sub zInsOrdinazione_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        controlloDS()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Immediata is set before the checks, so it stays 1 even when the order is refused.
        Immediata = 1
        ' Issuing needs at least one line, ComboBox4 filled, and either TextBox20 or both
        ' TextBox19 and TextBox21.
        If DataGridView1.RowCount > 0 And
            (TextBox20.Text <> "" Or (TextBox19.Text <> "" And TextBox21.Text <> "")) And ComboBox4.Text <> "" Then
            ' When emettifattura returns False the method stops, so nothing is printed or reset.
            If Not emettifattura() Then Exit Sub
            MsgBox("Ordinazione emessa")

            ' richiedistampa sizes the pages from DataGridView1's row count, so it runs before any
            ' of the reset calls.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()

        Else
            MsgBox("Dati insufficienti per emettere l'Ordinazione!!!", MsgBoxStyle.Critical)

        End If


    End Sub

    ''' <summary>
    ''' Turns the gross price in TextBox12 into a net price by removing the rate chosen in
    ''' ComboBox3. The combo text is matched against the four rate labels on Principale and the
    ''' matching text becomes the Integer rate; with no match the rate stays 0 and the price is only
    ''' rounded. Example: 122 at rate 22 gives 122 / 1,22 = 100.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim valore1, prezzoivato As Double
        Dim ivaperc As Integer
        Dim iva As String
        Dim valore2, percentuale As Double
        Dim prdlotto As Integer

        ivaperc = 0
        valore1 = CDbl(TextBox12.Text)
        iva = ComboBox3.Text


        Select Case iva
            Case Principale.IVA1.Text
                ivaperc = Principale.IVA1.Text
            Case Principale.IVA2.Text
                ivaperc = Principale.IVA2.Text
            Case Principale.IVA3.Text
                ivaperc = Principale.IVA3.Text
            Case Principale.IVA4.Text
                ivaperc = Principale.IVA4.Text
        End Select

        prezzoivato = valore1 / (1 + ivaperc / 100)
        Math.Round(prezzoivato, 2, MidpointRounding.AwayFromZero)
        ' Three decimals, the precision modificariga also stores in column 9.
        TextBox12.Text = Math.Round(prezzoivato, 3, MidpointRounding.AwayFromZero)

        ' The button disables itself so the rate cannot be removed twice from the same price.
        Button4.Enabled = False
    End Sub
    ''' <summary>
    ''' Turns the percentage in TextBox14 into a discount amount on TextBox12 times TextBox10, which
    ''' modificariga stores as the row's quantity, and writes it back to TextBox14. Example: price
    ''' 10, TextBox10 3, TextBox14 20 gives 10 * 3 / 100 * 20 = 6.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim valore1, valore2, percentuale, imponibile, costivato, prezzoivato As Double
        Dim ivaperc As Integer
        Dim iva As String
        Dim valore3, valore4, percentuale2 As Double
        Dim prdlotto As Integer

        percentuale2 = CDbl(TextBox14.Text)
        percentuale = CDbl(TextBox10.Text)
        valore2 = CDbl(TextBox12.Text)
        imponibile = Math.Round((valore2 * percentuale / 100 * percentuale2), 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = imponibile

        ivaperc = 0
        iva = ComboBox3.Text


        ' Same rate lookup as Button4_Click; an unmatched rate stays 0.
        Select Case iva
            Case Principale.IVA1.Text
                ivaperc = Principale.IVA1.Text
            Case Principale.IVA2.Text
                ivaperc = Principale.IVA2.Text
            Case Principale.IVA3.Text
                ivaperc = Principale.IVA3.Text
            Case Principale.IVA4.Text
                ivaperc = Principale.IVA4.Text
        End Select

        ' valore3 is the discount plus its VAT, valore4 the line value before discount; with the
        ' numbers above at rate 22, valore3 = 6 + 1,32 = 7,32 and valore4 = 30.
        valore3 = (CDbl(TextBox14.Text) * 1) + (CDbl(TextBox14.Text) * 1 / 100 * ivaperc)
        valore4 = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        ' Button5 is enabled only when valore3 does not exceed valore4; 7,32 against 30 enables
        ' it.
        If Not valore3 > valore4 Or valore3 = valore4 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If

        ' Disabled because TextBox14 now holds an amount, and a second click would treat it as a
        ' percentage again.
        Button9.Enabled = False
    End Sub
    ''' <summary>
    ''' On Yes it sets the shared counters NumPagine and NumeroRighe, then prints PrintDocument1
    ''' twice.
    ''' </summary>
    Private Sub richiedistampa()
        Dim risposta As Integer

        risposta = MsgBox("Si desidera stampare 2 copie dell'ordinazione appena emessa?", MsgBoxStyle.YesNo)
        If risposta = vbYes Then
            ' Check if on datagridview we have items or no if no we print will a blank page
            If DataGridView1.Rows.Count = 0 Then
                ' An empty grid still gets one page; the formula below would give Int(0,99) = 0
                ' for zero rows.
                NumPagine = 1
                NumeroRighe = 0

            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Twenty rows per page, rounded up: 20 rows give Int(1,99) = 1, 21 give Int(2,04)
                ' = 2, 40 give Int(2,99) = 2. The 0,01 stops an exact multiple of 20 from adding a
                ' page.
                NumPagine = Int(1 + (((DataGridView1.Rows.Count) / 20) - 0.01))

            End If

            ' A new dialog is created on each call and only carries the document; it is not shown
            ' here.
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            ' Each Print call sends one copy, giving the two copies offered in the prompt.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()

        End If


    End Sub


    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        ' Button6 is enabled when Button3 is enabled with ComboBox4 filled, or when the customer
        ' fields that Button2_Click requires are filled.
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or (TextBox21.Text <> "" And TextBox19.Text <> "")) Then

            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If

        ' Order matters: modificariga removes the old row from the totals and rewrites it,
        ' aggiornatotaliMOD follows, and sistemadecimaliMOD pads the values already written.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()

        Button10.Visible = False


    End Sub
    ''' <summary>
    ''' Pads comma-decimal strings to two decimals in every cell an edit touches: current row
    ''' columns 4, 5, 7 and 8, DataGridView2 rows 0 to 3 except column 1, and DataGridView3 row 0.
    ''' "12,5" gains "0", "12," gains "00", "12" gains ",00", while "12,50" and "12,345" stay; text
    ''' with two or more commas gains ",00".
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim valoredec As String
        Dim valore As String
        Dim stringa As String
        Dim appo As String
        Dim x As Integer

        valoredec = ""
        ' Numeric cell values become String on assignment, so the checks see their text form.
        valore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        If UBound(Split(valore, ",")) = 1 Then 'this case we have 2 part follow by the comma
            'then we check do we have just one digit in case of 2 digit we do nothing
            If valore.LastIndexOf(",") = valore.Length - 2 Then
                valoredec = "0"
            Else
                If valore.LastIndexOf(",") = valore.Length - 1 Then
                    valoredec = "00"
                Else
                    valoredec = ""
                End If

            End If
        Else
            'in case we do not have two part fo number we just add ,00 to the price
            valoredec = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = valore & valoredec


        appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        valoredec = ""
        If UBound(Split(appo, ",")) = 1 Then 'this case we have 2 part follow by the comma
            'then we check do we have just one digit in case of 2 digit we do nothing
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                valoredec = "0"
            Else
                If appo.LastIndexOf(",") = appo.Length - 1 Then
                    valoredec = "00"
                Else
                    valoredec = ""
                End If

            End If
        Else
            'in case we do not have two part fo number we just add ,00 to the price
            valoredec = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = appo & valoredec


        appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        valoredec = ""

        If UBound(Split(appo, ",")) = 1 Then 'this case we have 2 part follow by the comma
            'then we check do we have just one digit in case of 2 digit we do nothing
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                valoredec = "0"
            Else
                If appo.LastIndexOf(",") = appo.Length - 1 Then
                    valoredec = "00"
                Else
                    valoredec = ""
                End If

            End If
        Else
            'in case we do not have two part fo number we just add ,00 to the price
            valoredec = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = appo & valoredec

        appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        valoredec = ""

        If UBound(Split(appo, ",")) = 1 Then 'this case we have 2 part follow by the comma
            'then we check do we have just one digit in case of 2 digit we do nothing
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                valoredec = "0"
            Else
                If appo.LastIndexOf(",") = appo.Length - 1 Then
                    valoredec = "00"
                Else
                    valoredec = ""
                End If

            End If
        Else
            'in case we do not have two part fo number we just add ,00 to the price
            valoredec = ",00"

        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = appo & valoredec

        stringa = ""

        ' DataGridView2 needs at least four rows, one per rate in the order modificariga's
        ' posizione uses.
        For x = 0 To 3
            For y = 0 To 3
                ' Column 1 is left as it is; modificariga does not change it either.
                If y <> 1 Then
                    stringa = DataGridView2.Rows(x).Cells(y).Value
                    valoredec = ""
                    If UBound(Split(stringa, ",")) = 1 Then 'this case we have 2 part follow by the comma
                        'then we check do we have just one digit in case of 2 digit we do nothing
                        If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                            valoredec = "0"
                        Else
                            If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                                valoredec = "00"
                            Else
                                valoredec = ""
                            End If

                        End If
                    Else
                        'in case we do not have two part fo number we just add ,00 to the price
                        valoredec = ",00"

                    End If

                    DataGridView2.Rows(x).Cells(y).Value = stringa & valoredec

                End If

            Next y
        Next x

        stringa = ""

        For x = 0 To 1

            stringa = DataGridView3.Rows(0).Cells(x).Value
            valoredec = ""
            If UBound(Split(stringa, ",")) = 1 Then 'this case we have 2 part follow by the comma
                'then we check do we have just one digit in case of 2 digit we do nothing
                If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                    valoredec = "0"
                Else
                    If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                        valoredec = "00"
                    Else
                        valoredec = ""
                    End If

                End If
            Else
                'in case we do not have two part fo number we just add ,00 to the price
                valoredec = ",00"

            End If

            DataGridView3.Rows(0).Cells(x).Value = stringa & valoredec

        Next x

    End Sub
    ''' <summary>
    ''' Applies the entry controls to the current DataGridView1 row. Column 6 holds the rate text, 1
    ''' the quantity, 4 the unit price, 5 the line total, 7 the discount, 8 the amount with VAT.
    ''' </summary>
    Private Sub modificariga()

        ' Any runtime error jumps to errore; steps already done, such as the subtractions, are
        ' kept.
        On Error GoTo errore
        Dim prdlotto As Integer
        Dim posizione As Integer = 0
        Dim valore As Double
        Dim valore1 As Double
        Dim valore2 As Double
        Dim ivaperc As Integer

        Dim val1, val2, val3, percentuale As Double
        Dim sign As String = ""
        Dim imponibile, tot, costivato, appo, questo, valoredec As Double
        Dim percentuale2 As Integer
        Dim valoreivato, valoreimponibile, iva As Double

        Dim enapredisp As Double

        ivaperc = 0
        ' posizione picks the DataGridView2 row for the row's old rate, IVA1 to IVA4 giving rows 0
        ' to 3; an unmatched rate leaves row 0 and rate 0.
        Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            Case Principale.IVA1.Text
                ivaperc = Principale.IVA1.Text
                posizione = 0
            Case Principale.IVA2.Text
                ivaperc = Principale.IVA2.Text
                posizione = 1
            Case Principale.IVA3.Text
                ivaperc = Principale.IVA3.Text
                posizione = 2
            Case Principale.IVA4.Text
                ivaperc = Principale.IVA4.Text
                posizione = 3
        End Select

        Dim scontoInserito As Double = CDbl(TextBox14.Text)
        ' These use the row's old values, so they must run before the row is overwritten below, or
        ' the new values would be removed instead.
        DataGridView2.Rows(posizione).Cells(0).Value = Math.Round(DataGridView2.Rows(posizione).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(posizione).Cells(2).Value = Math.Round(DataGridView2.Rows(posizione).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(posizione).Cells(3).Value = Math.Round(DataGridView2.Rows(posizione).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' Runs after the old amounts are removed and before the row is rewritten.
        controlloartiva()

        ' The suffix depends on whether TextBox12 already holds exactly one comma, not on the
        ' rounded value: "10" gets ",00", "10,5" gets nothing.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            sign = ""
        Else
            sign = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        ' A price that fails to parse leaves valore2 at 0. Column 4 keeps two decimals, column 9
        ' three, with the same suffix.
        Double.TryParse(TextBox12.Text, valore2)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(valore2, 2, MidpointRounding.AwayFromZero).ToString & sign
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(valore2, 3, MidpointRounding.AwayFromZero).ToString & sign

        ' Rate "0" is stored as the number 0 instead of the combo text.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1  'lo uso per modificare dopo che ho confermato il warning che stò inserendo un articolo senza iva
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If


        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            sign = ""
        Else
            sign = ",00"
        End If
        ' Math.Round without a mode rounds midpoints to even, unlike the AwayFromZero used
        ' elsewhere here.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = Math.Round(TextBox14.Text * 1, 2) & sign

        ' Quantity times unit price, computed from the cells' text by late binding and not
        ' rounded; sistemadecimaliMOD pads it later.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        tot = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        ' CDbl throws if TextBox14 is empty.
        If CDbl(TextBox14.Text) <> 0 Then
            ' Column 8 becomes the discounted net plus its VAT. Example: unit 10, quantity 3,
            ' discount 6, rate 22: (10 + (10 - 6 / 3) * 22 / 100) * 3 - 6 = 11,76 * 3 - 6 = 29,28,
            ' equal to (30 - 6) * 1,22.
            val1 = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)  'prezzo imponibile unitario
            valoreimponibile = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            appo = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            ' CInt rounds the rate to a whole number.
            percentuale2 = CInt(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)  'IVa

            valore = Math.Round(val1 * appo - valoreimponibile, 2, MidpointRounding.AwayFromZero)
            valoreivato = Math.Round(valore * percentuale2 / 100, 2, MidpointRounding.AwayFromZero)

            costivato = Math.Round(((val1 + ((val1 - (valoreimponibile / appo)) * percentuale2 / 100))) * appo - valoreimponibile, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = costivato

        Else

            ' Without a discount, column 8 is unit price plus VAT, times quantity: 10 at 22 with
            ' quantity 3 gives 12,2 * 3 = 36,6. The price comes from TextBox12 at three decimals,
            ' while the VAT is taken on the two-decimal column 4.
            Double.TryParse(TextBox12.Text, valore2)
            valore = Math.Round(valore2, 3, MidpointRounding.AwayFromZero)
            ' valore goes through a string and back, so valore1 holds the same three-decimal
            ' price.
            Double.TryParse(valore, valore1)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(((valore1 + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If

        ' Keeps the normal path from running into the error handler.
        Exit Sub

errore:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim scriviPath As String = Application.StartupPath & "\Error.log"
        ' AppendAllText creates Error.log beside the executable if absent. Hours and minutes are
        ' not zero-padded, so 9:05 is written as 9:5.
        System.IO.File.AppendAllText(scriviPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)


    End Sub


End Class
