' Edits and issues the document built in this form, using DataGridView1 for its lines,
' DataGridView2 for per-rate totals (one row for each of the four IVA rates on Principale) and
' DataGridView3 for overall totals. Editing a line starts at Button10 and runs modificariga,
' aggiornatotaliMOD and then sistemadecimaliMOD. modificariga first takes the line's old amounts
' out of the totals and then rewrites the line from the entry fields. Button4 and Button9 turn the
' entry fields into a net price and a discount amount. Both disable themselves after one use, and
' all amounts are handled as text with a comma decimal separator.
Imports MySql.Data.MySqlClient
Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Issues the document only when the checks pass, then runs the rest in a fixed order: issue,
    ''' confirm, offer printing, and then cancellatutto, riempicomboclienti and numerofattura.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Immediata = 1
        ' In VB, And binds tighter than Or. So this needs at least one line, then TextBox20 filled
        ' or both TextBox19 and TextBox21 filled, and ComboBox4 not empty. And and Or do not
        ' short-circuit, so every operand is evaluated.
        If DataGridView1.RowCount > 0 And (TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "" Then
            emettifattura()
            MsgBox("Rivevuta Fiscale emessa")
            ' richiedistampa reads DataGridView1's row count, so it runs before cancellatutto.
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Turns the gross price in TextBox12 into a net price by removing the IVA rate picked in
    ''' ComboBox3.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim NumeroIVA As Integer
        Dim prezzo As Double
        Dim prezzo_IVA_escl As Double
        Dim quantita As Double
        ' CDbl raises an error on empty or non-numeric text. No handler is set here, so the error
        ' leaves the method.
        prezzo = CDbl(TextBox12.Text)

        ' If ComboBox3 matches none of the four rate texts, NumeroIVA stays 0 and the price comes
        ' out unchanged.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                NumeroIVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                NumeroIVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                NumeroIVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                NumeroIVA = Principale.IVA4.Text
        End Select


        ' Example: a price of 12.20 at a rate of 22 gives 12.20 / 1.22 = 10.
        prezzo_IVA_escl = prezzo / (1 + (NumeroIVA / 100))

        Math.Round(prezzo_IVA_escl, 2, MidpointRounding.AwayFromZero)

        ' The net price goes back into the same TextBox12 it was read from, rounded to three
        ' decimals, so later steps read the net value.
        TextBox12.Text = Math.Round(prezzo_IVA_escl, 3, MidpointRounding.AwayFromZero)
        ' A second click would divide the already-net price again, so the button turns itself off
        ' after one use.
        Button4.Enabled = False
    End Sub
    ''' <summary>
    ''' Works out a discount amount from TextBox12, TextBox10 and TextBox14, then allows Button5
    ''' only if that amount plus the rate stays within the line's gross value.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim applicasc As Double
        Dim riga1 As Double
        Dim riga2 As Double
        Dim sconto As Double
        Dim quantita As Double
        Dim PREZZO As Double
        Dim PREZZOINIZ As Double
        Dim importo As Double
        Dim importosc As Double
        Dim IVA As Double
        Dim NumeroIVA As Integer
        quantita = CDbl(TextBox14.Text)
        sconto = CDbl(TextBox10.Text)
        PREZZO = CDbl(TextBox12.Text)
        ' The result is price × TextBox10 × TextBox14 / 100, rounded to cents. Example: price 10,
        ' TextBox10 = 3, TextBox14 = 5 gives 1.50.
        importosc = Math.Round((PREZZO * sconto / 100) * quantita, 2, MidpointRounding.AwayFromZero)
        ' TextBox14 now holds the computed amount in place of its earlier input. modificariga
        ' later stores this field in the row's Cells(7).
        TextBox14.Text = importosc
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                NumeroIVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                NumeroIVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                NumeroIVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                NumeroIVA = Principale.IVA4.Text
        End Select
        ' Adds the rate to the amount: 1.50 at a rate of 22 gives 1.83.
        applicasc = ((CDbl(TextBox14.Text) * 1) + ((CDbl(TextBox14.Text) * 1 / 100) * NumeroIVA))
        riga1 = (CDbl(TextBox12.Text) * 1) * CDbl(TextBox10.Text)
        ' Button5 is enabled when the amount plus the rate does not exceed price × TextBox10. In
        ' the example, 1.83 ≤ 30, so it is enabled.
        If Not (applicasc > riga1) Or applicasc = riga1 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Running this again would rebuild TextBox14 from the amount it now holds, so the button
        ' turns itself off.
        Button9.Enabled = False
    End Sub
    ''' <summary>
    ''' Asks whether to print, then sets the form-level NumeroRighe and NumPagine fields before
    ''' printing PrintDocument1.
    ''' </summary>
    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie della Rivevuta Fiscale appena emessa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Pages hold 20 rows each. 20 rows give Int(1.99) = 1 page and 21 rows give
                ' Int(2.04) = 2 pages. The -0.01 keeps an exact multiple of 20 from adding a page.
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            ' Document.Print prints straight away, so the preview dialog is never shown. The two
            ' calls produce the two copies.
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub
    ''' <summary>
    ''' Applies the entry fields to the selected line of DataGridView1 and brings the totals and
    ''' decimal formats up to date.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' With VB precedence this reads as (Button3 enabled and ComboBox4 filled) or TextBox20
        ' filled or both TextBox21 and TextBox19 filled.
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' modificariga must run first: it removes the line's old amounts from the totals before
        ' the cells are overwritten. The padding step then works on the final values.
        modificariga()


        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False


    End Sub
    ''' <summary>
    ''' Pads comma-decimal text to two decimals in the current row's cells 4, 5, 7 and 8, in columns
    ''' 0, 2 and 3 of DataGridView2, and in DataGridView3. It needs a current row in DataGridView1.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim vir As Object = ""
        Dim primafrange As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' With exactly one comma: "12,5" becomes "12,50", "12," becomes "12,00", and "12,50" or
        ' "12,345" stays as it is. With no comma, or more than one, ",00" is appended, so "12"
        ' becomes "12,00".
        If UBound(Split(primafrange, ","), 1) = 1 Then
            If primafrange.LastIndexOf(",") = (primafrange.Length - 2) Then
                vir = "0"
            ElseIf primafrange.LastIndexOf(",") = (primafrange.Length - 1) Then
                vir = "00"
            Else : vir = ""
            End If
        Else
            vir = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = primafrange & vir


        Dim secondafrange As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        vir = ""
        If UBound(Split(secondafrange, ","), 1) = 1 Then
            If secondafrange.LastIndexOf(",") = (secondafrange.Length - 2) Then
                vir = "0"
            ElseIf secondafrange.LastIndexOf(",") = (secondafrange.Length - 1) Then
                vir = "00"
            Else : vir = ""
            End If
        Else
            vir = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = secondafrange & vir

        Dim QUARTEFrange As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        vir = ""
        If UBound(Split(QUARTEFrange, ","), 1) = 1 Then
            If QUARTEFrange.LastIndexOf(",") = (QUARTEFrange.Length - 2) Then
                vir = "0"
            ElseIf QUARTEFrange.LastIndexOf(",") = (QUARTEFrange.Length - 1) Then
                vir = "00"
            Else : vir = ""
            End If
        Else
            vir = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = QUARTEFrange & vir

        Dim QUINTEFrange As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        vir = ""
        If UBound(Split(QUINTEFrange, ","), 1) = 1 Then
            If QUINTEFrange.LastIndexOf(",") = (QUINTEFrange.Length - 2) Then
                vir = "0"
            ElseIf QUINTEFrange.LastIndexOf(",") = (QUINTEFrange.Length - 1) Then
                vir = "00"
            Else : vir = ""
            End If
        Else
            vir = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = QUINTEFrange & vir

        Dim curcell2 As String = ""
        ' Covers rows 0 to 3, one per IVA rate, so DataGridView2 must have at least four rows.
        ' Column 1 is left untouched.
        For righe As Integer = 0 To 3
            For col As Integer = 0 To 3
                If col <> 1 Then
                    curcell2 = DataGridView2.Rows(righe).Cells(col).Value
                    vir = ""
                    If UBound(Split(curcell2, ","), 1) = 1 Then
                        If curcell2.LastIndexOf(",") = (curcell2.Length - 2) Then
                            vir = "0"
                        ElseIf curcell2.LastIndexOf(",") = (curcell2.Length - 1) Then
                            vir = "00"
                        Else : vir = ""
                        End If
                    Else
                        vir = ",00"
                    End If
                    DataGridView2.Rows(righe).Cells(col).Value = curcell2 & vir
                End If
            Next
        Next

        curcell2 = ""
        ' Both total cells of DataGridView3's first row, the same ones modificariga adjusts.
        For col As Integer = 0 To 1
            curcell2 = DataGridView3.Rows(0).Cells(col).Value
            vir = ""
            If UBound(Split(curcell2, ","), 1) = 1 Then
                If curcell2.LastIndexOf(",") = (curcell2.Length - 2) Then
                    vir = "0"
                ElseIf curcell2.LastIndexOf(",") = (curcell2.Length - 1) Then
                    vir = "00"
                Else : vir = ""
                End If
            Else
                vir = ",00"
            End If
            DataGridView3.Rows(0).Cells(col).Value = curcell2 & vir
        Next

    End Sub

    ''' <summary>
    ''' Rewrites the selected DataGridView1 row from the entry fields. Its old amounts are first
    ''' taken out of the totals, and its gross total is recomputed in Cells(8).
    ''' </summary>
    Private Sub modificariga()

        On Error GoTo errore
        Dim prezzoprovv As Double
        Dim quantita As Double
        Dim prezzo As Double
        Dim IVA As Double
        Dim scontoiva As Double
        Dim vir As Object
        Dim NumeroIVA As Integer
        Dim importosenzasconto As Double
        Dim importoconsconto As Double
        Dim Numeroperivain3dg
        Dim indexart As Integer = 0
        Dim selIVA As String
        ' The row's old rate in Cells(6) chooses which DataGridView2 row to adjust. A rate
        ' matching none of the four leaves index 0 and a rate of 0.
        Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            Case Principale.IVA1.Text
                indexart = 0
                NumeroIVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                indexart = 1
                NumeroIVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                indexart = 2
                NumeroIVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                indexart = 3
                NumeroIVA = Principale.IVA4.Text
        End Select
        '---------------------------------MODIFICA da togliere l'Iva--------------------------------------------------------------------

        DataGridView2.Rows(indexart).Cells(0).Value = Math.Round((DataGridView2.Rows(indexart).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        ' Together with the statement above, this takes the old Cells 5, 7 and 8 out of that
        ' rate's totals. DataGridView3 below loses the old Cells 7 and 8. All of this happens
        ' while the row still holds its previous values.
        DataGridView2.Rows(indexart).Cells(2).Value = Math.Round((DataGridView2.Rows(indexart).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(indexart).Cells(3).Value = Math.Round((DataGridView2.Rows(indexart).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        controlloartiva()
        ' The suffix depends on TextBox12's own text, not on the rounded number written below. Any
        ' remaining padding comes from sistemadecimaliMOD afterwards.
        If UBound(Split(TextBox12.Text, ","), 1) = 1 Then
            vir = ""
        Else
            vir = ",00"
        End If

        '---------------------------------------------------------------------------------------

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' TryParse leaves 0 when the text is not a number. Cells(4) stores the price rounded to 2
        ' decimals and Cells(9) to 3; Cells(9) is what the gross calculation uses.
        Double.TryParse(TextBox12.Text, prezzoprovv)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = (Math.Round(prezzoprovv, 2, MidpointRounding.AwayFromZero).ToString & vir)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = (Math.Round(prezzoprovv, 3, MidpointRounding.AwayFromZero).ToString & vir)

        ' A rate of "0" stores 0, sets the form-level ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ","), 1) = 1 Then
            vir = ""
        Else
            vir = ",00"
        End If
        ' Multiplying by 1 turns the text into a number, which is then turned back into text with
        ' the suffix.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = ((1 * TextBox14.Text) & vir)

        ' Quantity × price, with both cells' text converted by late binding. Cells(5) is the
        ' amount that the next edit subtracts from DataGridView2.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        importosenzasconto = CDbl(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)

        ' Branches on the discount: any value other than 0 takes the first branch.
        If CDbl(TextBox14.Text) <> 0 Then
            prezzoprovv = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
            scontoiva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            quantita = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            NumeroIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            Dim imposta As Double = Math.Round((prezzoprovv * quantita) - scontoiva, 2, MidpointRounding.AwayFromZero)
            Dim impostaiva As Double = Math.Round(imposta * NumeroIVA / 100, 2, MidpointRounding.AwayFromZero)
            ' The rate applies to the unit price less its share of the discount. Example: p = 10,
            ' q = 3, discount 1.50, rate 22 gives (10 + 9.5 × 0.22) × 3 − 1.50 = 34.77, which is
            ' the same as the net 28.50 plus 6.27.
            Dim totaleconiva As Object = Math.Round(((prezzoprovv + (prezzoprovv - (scontoiva / quantita)) * NumeroIVA / 100) * quantita) - scontoiva, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = totaleconiva
        Else
            Double.TryParse(TextBox12.Text, prezzoprovv)
            prezzoprovv = Math.Round(prezzoprovv, 3, MidpointRounding.AwayFromZero)
            ' Without a discount, the unit gross is rounded to cents first and then multiplied by
            ' the quantity. Example: 10 at a rate of 22 gives 12.20, and × 3 gives 36.60.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(prezzoprovv + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute &
   " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Shows the error and appends day/month/year, hour:minute, number and description to Error.log in
' the startup folder. Changes made before the failure, such as totals already reduced, are not
' undone.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day & "/" & Date.Now.Month & "/" & Date.Now.Year & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute &
                                  " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            On Error GoTo 0
        End If
    End Sub
    ''' <summary>
    ''' Looks up CONTENUTO for the chosen ComboBox6 entry through the shared objConnection and shows
    ''' it in TextBox13.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim scrittaestratta As String = ComboBox6.Text
        Dim strSQL = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
        objCommand = New MySqlCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@artiva", scrittaestratta)
        objReader = objCommand.ExecuteReader

        ' A matching row must exist, because Read's return value is not checked before column 0 is
        ' read.
        objReader.Read()
        TextBox13.Text = objReader(0).ToString
        objReader.Close()
        ' The connection is closed here even when it was already open on entry.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Clicking an empty grid only tells the user that lines are added through the entry fields and
    ''' the insert button.
    ''' </summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If
    End Sub

End Class
