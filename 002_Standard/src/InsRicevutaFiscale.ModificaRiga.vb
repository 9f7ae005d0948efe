' Issues a fiscal receipt from the lines in DataGridView1, edits the selected line, converts
' entry-field prices and discounts, and prints two copies. Button2 checks the recipient fields,
' calls emettifattura, offers printing, looks the recipient up in Anagrafica through the shared
' objConnection, can prefill InsCliente, and then resets the form. Button4 and Button9 rewrite the
' entry text boxes in place, and each disables itself after one use. Button10 writes the entry
' fields back into the current row through modificariga, which first subtracts the row's old
' amounts from the rate summary in DataGridView2 and the totals in DataGridView3;
' sistemadecimaliMOD then pads the comma decimals. The four rate texts in Principale.IVA1–IVA4 map
' to DataGridView2 rows 0–3.
Imports System.Data.OleDb

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Either identifier is enough; in the Anagrafica lookup an empty one matches nothing
        ' because of the <>'' test.
        If TextBox8.Text = "" And TextBox9.Text = "" Then
            MsgBox("Per poter procedere è necessario inserire almeno un dato tra Partita IVA e Codice Fiscale del destinatario.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Immediata = 1
        ' And binds tighter than Or, so the recipient check passes when TextBox20 is filled or
        ' when both TextBox19 and TextBox21 are filled; the grid must also have a line and
        ' ComboBox4 must be set.
        If (DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "") Then
            ' When emettifattura returns False, nothing else runs: no message, print, lookup or
            ' reset.
            If Not emettifattura() Then Exit Sub
            MsgBox("Rivevuta Fiscale emessa")
            richiedistampa()

            ' The lookup runs after the receipt is issued, so declining the offer leaves the
            ' receipt in place.
            If ControlloSeInAnagrafica() = False Then
                If MsgBox("Il Destinatario non è presente in Anagrafica." + vbNewLine + "Oppure è presente ma NON con questi dati di Partita IVA o CodiceFiscale." + vbNewLine + "Si desidera Inserirlo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' InsCliente is shown first and filled afterwards. Every value is copied here,
                    ' before cancellatutto below clears this form; cancellatutto runs whether or
                    ' not the user accepted.
                    InsCliente.MdiParent = Principale
                    InsCliente.Show()

                    InsCliente.TextBox1.Text = TextBox20.Text
                    InsCliente.TextBox2.Text = TextBox19.Text
                    InsCliente.TextBox3.Text = TextBox21.Text

                    InsCliente.TextBox8.Text = TextBox3.Text
                    InsCliente.TextBox5.Text = TextBox22.Text

                    ' The street gets the "Via " prefix only when CheckBox1 is ticked; otherwise
                    ' TextBox4 is copied as typed.
                    Dim stringatot As String = ""
                    If CheckBox1.Checked = True Then
                        stringatot = "Via "
                    End If
                    InsCliente.TextBox9.Text = stringatot + TextBox4.Text
                    InsCliente.TextBox10.Text = TextBox5.Text
                    InsCliente.TextBox11.Text = TextBox7.Text
                    InsCliente.TextBox12.Text = TextBox18.Text

                    ' The two identifiers the lookup compared, TextBox8 and TextBox9, go to
                    ' InsCliente's TextBox7 and TextBox4.
                    InsCliente.TextBox7.Text = TextBox8.Text
                    InsCliente.TextBox4.Text = TextBox9.Text

                    MsgBox("Controllare i dati e procedere con il Salvataggio.", MsgBoxStyle.Information)
                End If
            End If

            ' Reached only on the success path; the Else branch exits and leaves the entered data
            ' in place for correction.
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Runs two separate Count(*) queries, one on Piva and one on CodiceFiscale, and returns True
    ''' if either count is positive, so a record that matches only one identifier still counts as
    ''' present.
    ''' </summary>
    Public Function ControlloSeInAnagrafica() As Boolean
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSql As Object
        ' OleDb binds ? placeholders by position, so the name passed to AddWithValue plays no part
        ' in matching. The Piva<>'' clause keeps an empty TextBox8 from matching records that have
        ' no Piva.
        strSql = "SELECT Count(*) FROM Anagrafica WHERE (Piva=? AND Piva<>'')"
        Dim dbCommand As OleDbCommand = New OleDbCommand(strSql, objConnection)
        dbCommand.Parameters.AddWithValue("@Piva", TextBox8.Text)
        Dim dbReader As OleDbDataReader
        dbReader = dbCommand.ExecuteReader
        ' Count(*) yields exactly one row, so Read positions on it and Item(0) is the count.
        dbReader.Read()
        Dim strTrovatiPiva As Integer = dbReader.Item(0)
        dbReader.Close()

        strSql = "SELECT Count(*) FROM Anagrafica WHERE (CodiceFiscale=? AND CodiceFiscale<>'')"
        Dim dbCommand2 As OleDbCommand = New OleDbCommand(strSql, objConnection)
        dbCommand2.Parameters.AddWithValue("@CodiceFiscale", TextBox9.Text)
        Dim dbReader2 As OleDbDataReader
        dbReader2 = dbCommand2.ExecuteReader
        dbReader2.Read()
        Dim strTrovatiCF As Integer = dbReader2.Item(0)
        dbReader2.Close()

        ' The connection is closed here even if it was already open before this call.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If strTrovatiPiva > 0 Or strTrovatiCF > 0 Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Turns the gross price in TextBox12 into a net price by dividing out the rate chosen in
    ''' ComboBox3. Example: 122 at rate 22 gives 122 / 1,22 = 100. If ComboBox3 matches none of the
    ''' four rate texts, iva stays 0 and the price is only rounded.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim imponibile As Double = CDbl(TextBox12.Text)
        Dim iva As Integer

        ' Select Case takes the first rate text that matches, so when two rate boxes hold the same
        ' text the earlier one is used.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                iva = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                iva = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                iva = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                iva = CInt(Principale.IVA4.Text)
        End Select

        Dim TextBox13 As Double = imponibile / (1 + (iva / 100))
        Math.Round(TextBox13, 2, MidpointRounding.AwayFromZero)
        ' Three decimals are kept for the net unit price. Button4 is then disabled, so the rate
        ' cannot be divided out a second time.
        TextBox12.Text = Math.Round(TextBox13, 3, MidpointRounding.AwayFromZero)
        Me.Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Replaces the discount percentage in TextBox14 with the discount amount on unit price ×
    ''' quantity. Button5 is then enabled only if that amount plus VAT does not exceed the
    ''' undiscounted line amount.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim sconto As Double = CDbl(TextBox14.Text)
        Dim quantita As Double = CDbl(TextBox10.Text)
        Dim unitario As Double
        unitario = CDbl(TextBox12.Text)

        ' Example: unit price 10, quantity 3 and discount 10 give 10 × 3 / 100 × 10 = 3, which
        ' replaces the percentage in TextBox14.
        Dim TextBox15 As Double = Math.Round(((unitario) * (quantita) / 100 * sconto), 2, MidpointRounding.AwayFromZero)
        Me.TextBox14.Text = TextBox15

        Dim aliquota As Integer
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                aliquota = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                aliquota = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                aliquota = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                aliquota = CInt(Principale.IVA4.Text)
        End Select

        ' These are local Doubles despite their names. TextBox17 is the discount amount plus VAT
        ' at the chosen rate, and TextBox16 is unit price × quantity; for the example, 3 × 1,22 =
        ' 3,66 against 30.
        Dim TextBox17 As Double = ((CDbl(TextBox14.Text) * 1) + ((CDbl(TextBox14.Text) * 1) / 100 * (aliquota)))
        Dim TextBox16 As Double = ((CDbl(TextBox12.Text)) * 1) * CDbl(TextBox10.Text)

        ' The condition reduces to TextBox17 <= TextBox16, so a discount exactly equal to the line
        ' amount still enables Button5.
        If Not (TextBox17 > TextBox16) Or TextBox17 = TextBox16 Then
            Me.Button5.Enabled = True
        Else
            Me.Button5.Enabled = False
        End If
        ' Disabled so the amount now in TextBox14 is not read again as a percentage.
        Me.Button9.Enabled = False
    End Sub

    Private Sub richiedistampa()
        If (MsgBox("Si desidera stampare 2 copie della Rivevuta Fiscale appena emessa?", vbYesNo) = MsgBoxResult.Yes) Then
            If DataGridView1.Rows.Count = 0 Then
                ' An empty grid still prints as one page with zero rows.
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Twenty rows fit on a page, rounded up: 20 rows give Int(1,99) = 1 page, 21 rows
                ' give Int(2,04) = 2, and 40 rows give 2. The 0,01 offset keeps exact multiples of
                ' 20 from adding a page.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            ' Two Print calls make the two copies offered in the question. The preview dialog is
            ' never shown; it only carries PrintDocument1.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Modifica riga
        ' riempio nei campi tutti i dati della riga selezionata
        ' ricalcolo

        If (Me.Button3.Enabled = True And Me.ComboBox4.Text <> "" Or (Me.TextBox20.Text <> "") Or (Me.TextBox21.Text <> "" And Me.TextBox19.Text <> "")) Then
            ' And binds tighter than Or. Button6 is enabled when Button3 is enabled and ComboBox4
            ' is set, or when TextBox20 is filled, or when both TextBox21 and TextBox19 are
            ' filled.
            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If

        ' modificariga rewrites the row, then aggiornatotaliMOD runs, and the padding comes last
        ' so it formats the values the earlier calls left in the grids.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals. It works on cells 4, 5, 7 and 8 of the current
    ''' DataGridView1 row, on columns 0, 2 and 3 of DataGridView2 rows 0–3, and on cells 0 and 1 of
    ''' DataGridView3 row 0.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        'sistemo i decimali falsi
        Dim stringa As Object = ""

        ' A current row must exist, because CurrentRow.Index fails without one and this method has
        ' no error handler. The cell value is turned into a String implicitly.
        Dim TextBox27 As String = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value
        ' With exactly one comma, one decimal digit gets "0" ("12,5" becomes "12,50"), a trailing
        ' comma gets "00" ("12," becomes "12,00"), and two or more digits are left as they are
        ' ("12,345" stays). No comma, or more than one, gets ",00" ("12" becomes "12,00").
        If (UBound(Split(TextBox27, ",")) = 1) Then
            If TextBox27.LastIndexOf(",") = TextBox27.Length - 2 Then
                stringa = "0"
            ElseIf TextBox27.LastIndexOf(",") = TextBox27.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox27 & stringa

        Dim TextBox28 As String = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value
        stringa = ""
        If (UBound(Split(TextBox28, ",")) = 1) Then
            If TextBox28.LastIndexOf(",") = TextBox28.Length - 2 Then
                stringa = "0"
            ElseIf TextBox28.LastIndexOf(",") = TextBox28.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value = TextBox28 & stringa

        Dim TextBox30 As String = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value
        stringa = ""
        If (UBound(Split(TextBox30, ",")) = 1) Then
            If TextBox30.LastIndexOf(",") = TextBox30.Length - 2 Then
                stringa = "0"
            ElseIf TextBox30.LastIndexOf(",") = TextBox30.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value = TextBox30 & stringa

        Dim TextBox31 As String = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value
        stringa = ""
        If (UBound(Split(TextBox31, ",")) = 1) Then
            If TextBox31.LastIndexOf(",") = TextBox31.Length - 2 Then
                stringa = "0"
            ElseIf TextBox31.LastIndexOf(",") = TextBox31.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If
        Else
            stringa = ",00"
        End If
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = TextBox31 & stringa

        Dim stringa2 As String = ""
        ' Column 1 is skipped. DataGridView2 needs at least four rows, one for each rate slot that
        ' modificariga addresses.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    stringa2 = Me.DataGridView2.Rows(i).Cells(j).Value
                    stringa = ""
                    If (UBound(Split(stringa2, ",")) = 1) Then
                        If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                            stringa = "0"
                        ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                            stringa = "00"
                        Else
                            stringa = ""
                        End If
                    Else
                        stringa = ",00"
                    End If
                    Me.DataGridView2.Rows(i).Cells(j).Value = stringa2 & stringa
                End If
            Next
        Next

        stringa2 = ""
        ' Row 0 holds the two totals that modificariga adjusts with cells 7 and 8.
        For back = 0 To 1
            stringa2 = Me.DataGridView3.Rows(0).Cells(back).Value
            stringa = ""
            If (UBound(Split(stringa2, ",")) = 1) Then
                If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                    stringa = "0"
                ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                    stringa = "00"
                Else
                    stringa = ""
                End If
            Else
                stringa = ",00"
            End If
            Me.DataGridView3.Rows(0).Cells(back).Value = stringa2 & stringa
        Next

    End Sub

    Private Sub modificariga()
        ' A runtime error jumps to L0 and skips the remaining statements; any grid writes already
        ' made stay as they are.
        On Error GoTo L0

        Dim vfxiva As Object
        Dim valore As Double
        Dim controllata As Integer = 0
        Dim VLARTIVA As Integer
        Dim ritornodiff As Double
        Dim STRINGAD As Double
        ' This local Integer named TextBox14 hides the form's TextBox14 inside this method, so
        ' every use of the control goes through Me.
        Dim TextBox14 As Integer

        Dim ritesti As Double
        Dim unitarioo As Object
        Dim rescont As Double
        Dim unitlordo As Double
        Dim imponibile As Double

        Dim testo As String
        testo = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

        ' The rate is read from cell 6 before that cell is overwritten below, so the old amounts
        ' are subtracted from the old rate's row. IVA1–IVA4 select rows 0–3; with no match,
        ' controllata stays 0 and VLARTIVA stays 0.
        Select Case testo

            Case Principale.IVA1.Text
                controllata = 0
                VLARTIVA = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                controllata = 1
                VLARTIVA = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                controllata = 2
                VLARTIVA = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                controllata = 3
                VLARTIVA = CInt(Principale.IVA4.Text)
        End Select

        'qua devo togliere dalla tabella iva ed esenzioni i totali della riga prima della modifica
        Me.DataGridView2.Rows(controllata).Cells(0).Value = Math.Round(((Me.DataGridView2.Rows(controllata).Cells(0).Value) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        Me.DataGridView2.Rows(controllata).Cells(2).Value = Math.Round(((Me.DataGridView2.Rows(controllata).Cells(2).Value) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        Me.DataGridView2.Rows(controllata).Cells(3).Value = Math.Round(((Me.DataGridView2.Rows(controllata).Cells(3).Value) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        Me.DataGridView3.Rows(0).Cells(0).Value = Math.Round(((Me.DataGridView3.Rows(0).Cells(0).Value) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        Me.DataGridView3.Rows(0).Cells(1).Value = Math.Round(((Me.DataGridView3.Rows(0).Cells(1).Value) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        controlloartiva()

        ' The suffix is chosen from the raw TextBox12 text: exactly one comma gives none, any
        ' other count gives ",00".
        If UBound(Split(Me.TextBox12.Text, ",")) = 1 Then
            vfxiva = ""
        Else
            vfxiva = ",00"
        End If

        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(0).Value = Me.ComboBox2.Text
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value = Me.TextBox10.Text
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(2).Value = Me.ComboBox5.Text
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(3).Value = Me.TextBox11.Text

        ' TryParse leaves 0 for text it cannot parse instead of raising. Cell 4 gets two decimals,
        ' and cell 9 keeps three for the VAT arithmetic below.
        Double.TryParse(Me.TextBox12.Text, valore)
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value = (Math.Round(valore, 2, MidpointRounding.AwayFromZero).ToString & vfxiva)
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(9).Value = (Math.Round(valore, 3, MidpointRounding.AwayFromZero).ToString & vfxiva)

        ' A rate of "0" is stored as the number 0, sets the shared ARTIVA to 1 and disables
        ' ComboBox6.
        If Me.ComboBox3.Text = "0" Then
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            Me.ComboBox6.Enabled = False
        Else
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value = Me.ComboBox3.Text
        End If


        If UBound(Split(Me.TextBox14.Text, ",")) = 1 Then
            vfxiva = ""
        Else
            vfxiva = ",00"
        End If
        ' After Button9, TextBox14 holds the discount amount, not a percentage.
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value = ((1 * CDbl(Me.TextBox14.Text)) & vfxiva)

        ' Cell 5 is quantity × unit price, with the cell strings converted late-bound; for
        ' example, 3 × 10,00 = 30.
        Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value * Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(4).Value
        rescont = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Only a discount of 0 takes the no-discount branch, so one under 1, such as 0,50, is discounted.
        If CDbl(Me.TextBox14.Text) <> 0 Then
            ' Cell 7 holds the discount amount here, and TextBox14 is the rate read back from cell
            ' 6.
            unitlordo = CDbl(Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(9).Value)
            imponibile = CDbl(Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value)
            ritesti = CDbl(Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value)
            TextBox14 = CInt(Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value)

            STRINGAD = Math.Round(((unitlordo * ritesti) - imponibile), 2, MidpointRounding.AwayFromZero)
            ritornodiff = Math.Round(((STRINGAD * TextBox14) / 100), 2, MidpointRounding.AwayFromZero)
            ' Gives the discounted line total with VAT. Example: unit price 10, quantity 3,
            ' discount 3 and rate 22 give (10 + (10 − 1) × 22 / 100) × 3 − 3 = 11,98 × 3 − 3 =
            ' 32,94, the same as (30 − 3) × 1,22.
            unitarioo = Math.Round((((unitlordo + (((unitlordo - (imponibile / ritesti)) * TextBox14) / 100)) * ritesti) - imponibile), 2, MidpointRounding.AwayFromZero)

            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = unitarioo
        Else
            Double.TryParse(Me.TextBox12.Text, valore)
            valore = Math.Round(valore, 3, MidpointRounding.AwayFromZero)
            ' Without a discount, the unit price plus its VAT is rounded to two decimals and then
            ' multiplied by the quantity. Example: 10 at rate 22 with quantity 3 gives 12,20 × 3 =
            ' 36,60.
            Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((valore + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(9).Value * (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
' The normal path also falls through to this label; Err.Number is then 0, so nothing is shown or
' logged.
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
     "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line per error to Error.log in the startup folder. The date is written
            ' as day/month/year and the time as hour:minute, with no zero padding.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
End Class
