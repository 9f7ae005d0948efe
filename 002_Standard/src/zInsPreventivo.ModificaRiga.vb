' Lets the user edit a selected row of the quote grid, print the quote, and look up a text for a
' chosen ARTIVA code. Button9 turns the percentage in TextBox14 into an amount and decides whether
' Button5 is enabled. Button10 then calls modificariga, aggiornatotaliMOD and sistemadecimaliMOD,
' in that order. modificariga subtracts the row's old amounts from the per-rate totals in
' DataGridView2 and the grand totals in DataGridView3, then rewrites the row from the input
' controls. Amounts are kept in cells as strings with comma decimals and turned into Double by
' VB's implicit conversions, so the comma checks and parsing rely on a comma being the current
' culture's decimal separator.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form


#Region "FUNZIONALITA PER LA STAMPA DEL PREVENTIVO"

#Region "Concludi preventivo"


    ''' <summary>
    ''' Reads TextBox14 as a percentage and replaces it with the matching amount of quantity ×
    ''' price, then enables Button5 only when that amount plus the rate picked in ComboBox3 does not
    ''' exceed quantity × price.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click


        Dim sotot As Double = CDbl(TextBox14.Text)
        Dim prezzo, prezzoart, iva As Double
        Dim Iva_intera As Integer
        prezzo = CDbl(TextBox10.Text)
        prezzoart = TextBox12.Text
        ' Example: price 10, quantity 2, TextBox14 = 10 gives 10 × 2 / 100 × 10 = 2, written back
        ' to TextBox14.
        iva = Math.Round(prezzoart * prezzo / 100 * sotot, 2, MidpointRounding.AwayFromZero)

        TextBox14.Text = iva



        ' If ComboBox3 matches none of the four Principale texts, Iva_intera stays 0 and the
        ' amount is compared without any rate added.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                Iva_intera = Principale.IVA1.Text
            Case Principale.IVA2.Text
                Iva_intera = Principale.IVA2.Text
            Case Principale.IVA3.Text
                Iva_intera = Principale.IVA3.Text
            Case Principale.IVA4.Text
                Iva_intera = Principale.IVA4.Text
        End Select


        Dim totivato, tot As Double
        totivato = CDbl(TextBox14.Text) * 1
        totivato = totivato + (CDbl(TextBox14.Text) * 1 / 100 * (Iva_intera))
        tot = CDbl(TextBox12.Text) * 1 * (CDbl(TextBox10.Text))

        ' Not binds looser than >, so this is Not (totivato > tot) Or equality, which means
        ' totivato <= tot; with the example above and rate 22, 2.44 <= 20 enables Button5.
        If Not totivato > tot Or totivato = tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Disabled after one use, because a second click would read the amount now in TextBox14 as
        ' a percentage again.
        Button9.Enabled = False


    End Sub

#End Region

    ''' <summary>
    ''' After a Yes answer, sets the page and row counts held in form fields and prints the document
    ''' twice; on No nothing happens.
    ''' </summary>
    Private Sub richiedistampa()
        Dim Reply As MsgBoxResult
        Reply = MsgBox("Si desidera stampare 2 copie del preventivo appena emesso?", MsgBoxStyle.YesNo)
        If Reply = MsgBoxResult.Yes Then


            'Per il numero di pagine
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Twenty rows fit on a page: 20 rows gives Int(1 + 1 − 0.01) = 1 page, 21 rows
                ' gives Int(2.04) = 2; the − 0.01 keeps an exact multiple of 20 from adding an
                ' extra page.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))

            End If


            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            ' Each Print call produces one copy, which gives the two copies the prompt asks about.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()


        End If
    End Sub



    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or, so the second group reads TextBox20 filled, or both TextBox21
        ' and TextBox19 filled.
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row is rewritten first, the totals are handled next, and the two-decimal padding
        ' comes last, so it also covers the cells that modificariga just wrote.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals in place: cells 4, 5, 7 and 8 of the current row,
    ''' DataGridView2 rows 0–3 except column 1, and DataGridView3 row 0 columns 0–1.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim str, ristr As String
        Dim separa() As String
        Dim riga, i As Integer
        ristr = ""
        str = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        separa = Split(str, ",")
        ' One comma: "12,5" gets "0" and "12," gets "00", while "12,50" or "12,345" are left as
        ' they are; no comma, as in "12" or an empty string, gets ",00".
        If UBound(separa) = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                ristr = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                ristr = "00"
            Else
                ristr = ""
            End If

        Else
            ristr = ",00"
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = str & ristr


        str = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        ristr = ""
        separa = Split(str, ",")
        If UBound(separa) = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                ristr = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                ristr = "00"
            Else
                ristr = ""
            End If

        Else
            ristr = ",00"
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = str & ristr

        str = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ristr = ""
        separa = Split(str, ",")
        If UBound(separa) = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                ristr = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                ristr = "00"
            Else
                ristr = ""
            End If

        Else
            ristr = ",00"
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = str & ristr


        str = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        ristr = ""
        separa = Split(str, ",")
        If UBound(separa) = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                ristr = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                ristr = "00"
            Else
                ristr = ""
            End If

        Else
            ristr = ",00"
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = str & ristr

        str = ""
        ' DataGridView2 is assumed to have at least four rows, one per rate; column 1 is skipped
        ' and never padded.
        For riga = 0 To 3
            For i = 0 To 3
                If i <> 1 Then


                    str = DataGridView2.Rows(riga).Cells(i).Value


                    ristr = ""
                    separa = Split(str, ",")
                    If UBound(separa) = 1 Then
                        If str.LastIndexOf(",") = str.Length - 2 Then
                            ristr = "0"
                        ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                            ristr = "00"
                        Else
                            ristr = ""
                        End If

                    Else
                        ristr = ",00"
                    End If


                    DataGridView2.Rows(riga).Cells(i).Value = str & ristr

                End If
            Next
        Next

        str = ""
        For i = 0 To 1


            str = DataGridView3.Rows(0).Cells(i).Value

            ristr = ""
            separa = Split(str, ",")
            If UBound(separa) = 1 Then
                If str.LastIndexOf(",") = str.Length - 2 Then
                    ristr = "0"
                ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                    ristr = "00"
                Else
                    ristr = ""
                End If

            Else
                ristr = ",00"
            End If


            DataGridView3.Rows(0).Cells(i).Value = str & ristr


        Next
    End Sub


    ''' <summary>
    ''' Replaces the current row of DataGridView1 with the values in the input controls and computes
    ''' its discounted amount (cell 7) and its total with the rate added (cell 8).
    ''' </summary>
    Private Sub modificariga()
        ' Any runtime error jumps to FINE; steps already done, such as the subtractions from the
        ' totals, are not undone.
        On Error GoTo FINE    'Quando si genera un errore salta alla riga FINE

        Dim stringa As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

        Dim ristr
        Dim scontoaliquota As Integer
        Dim sottotot As Double
        Dim originale As Double
        Dim righe As Integer

        'Scrive i totale casse aggiornato
        Select Case stringa
            Case Principale.IVA1.Text
                righe = 0
                scontoaliquota = Principale.IVA1.Text
            Case Principale.IVA2.Text
                righe = 1
                scontoaliquota = Principale.IVA2.Text
            Case Principale.IVA3.Text
                righe = 2
                scontoaliquota = Principale.IVA3.Text
            Case Principale.IVA4.Text
                righe = 3
                scontoaliquota = Principale.IVA4.Text
        End Select
        ' The row's old cell 6 rate picks the DataGridView2 row (IVA1 → 0 … IVA4 → 3), and that
        ' row's old amounts are removed before the row is overwritten; an unmatched rate leaves
        ' righe at 0.
        DataGridView2.Rows.Item(righe).Cells(0).Value = Math.Round((DataGridView2.Rows.Item(righe).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows.Item(righe).Cells(2).Value = Math.Round((DataGridView2.Rows.Item(righe).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows.Item(righe).Cells(3).Value = Math.Round((DataGridView2.Rows.Item(righe).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)


        ' The same old discount (cell 7) and total (cell 8) are also removed from the grand
        ' totals.
        DataGridView3.Rows.Item(0).Cells(0).Value = Math.Round((DataGridView3.Rows.Item(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows.Item(0).Cells(1).Value = Math.Round((DataGridView3.Rows.Item(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

        controlloartiva()


        'Aggiunge ",00" nel caso il prezzo non abbia decimali
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ristr = ""
        Else
            ristr = ",00"
        End If


        'Inserisce i valori cosi come sono

        Dim proind As Double
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' On a parse failure proind stays 0, so the price cells become "0" plus the suffix.
        Double.TryParse(TextBox12.Text, proind)
        ' Example: TextBox12 "12,5" gives "12,5" with no suffix, which sistemadecimaliMOD later
        ' pads to "12,50"; TextBox12 "12" gives "12,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(proind, 2, MidpointRounding.AwayFromZero).ToString & ristr

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(proind, 3, MidpointRounding.AwayFromZero).ToString & ristr

        ' A rate of "0" stores 0 in cell 6, sets ARTIVA to 1 and locks ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            ristr = ""
        Else
            ristr = ",00"
        End If

        ' The multiplication turns the text into a number before the suffix is appended.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & ristr


        ' Cell 5 is quantity × unit price, computed from the cells just written.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        sottotot = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        'Sconta prodotto
        If CDbl(TextBox14.Text) <> 0 Then

            Dim provvisorio As Double
            Dim quantita, prezzounitario, sconto, pro As Double
            Dim nuovoprezzounitario As Double
            Dim sconti As Integer

            quantita = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            sconto = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            sconti = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            prezzounitario = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)

            pro = Math.Round(prezzounitario * quantita - sconto, 2, MidpointRounding.AwayFromZero)
            provvisorio = Math.Round((pro * sconti) / 100, 2, MidpointRounding.AwayFromZero)
            ' Equivalent to (p·q − s)·(1 + r/100) / q + s/q per unit; example p = 10, q = 2, s =
            ' 2, r = 22 gives 11.98, and cell 8 = 11.98 × 2 − 2 = 21.96.
            nuovoprezzounitario = prezzounitario + ((prezzounitario - (sconto / quantita)) * sconti) / 100

            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(nuovoprezzounitario * quantita - sconto, 2, MidpointRounding.AwayFromZero)

        Else

            Double.TryParse(TextBox12.Text, originale)
            originale = Math.Round(originale, 3, MidpointRounding.AwayFromZero)

            ' With no discount, unit price plus rate is rounded per unit before multiplying by
            ' quantity; example 10 at 22% × 3 gives 12.2 × 3 = 36.6.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(originale + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


' Execution also reaches this label on success, so the Err.Number check separates the two cases.
FINE:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                          "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim aFilePath As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application folder and creates the
            ' file if it is missing.
            File.AppendAllText(aFilePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
        End If

    End Sub



    ''' <summary>
    ''' Fills TextBox13 with CONTENUTO for the selected ARTIVA code, opening the shared connection
    ''' if needed and closing it afterwards.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim command As MySqlCommand
        Dim ListaSearch = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
        command = New MySqlCommand(ListaSearch, objConnection)
        command.Parameters.AddWithValue("@artiva", ComboBox6.Text)
        Dim reader As MySqlDataReader = command.ExecuteReader()

        ' If no row matches, Read returns False and reading reader(0) raises an exception.
        reader.Read()

        TextBox13.Text = reader(0).ToString
        reader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


    ''' <summary>
    ''' Clicking an empty grid only shows a hint that rows are added through the fields below and
    ''' the insert-row button.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
    End Sub


#End Region


End Class
