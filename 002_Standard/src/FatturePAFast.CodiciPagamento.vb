' Handles the invoice-entry form's help icons, field clean-up, code choices and totals. The help
' icons show Italian explanations in message boxes. Country boxes are forced to "IT", and radio
' buttons and ComboBox9 turn choices into payment-method, payment-condition and document-type
' codes kept in private fields. AggiornaTotaliAssoluta clears the summary grids through
' CancellaTotali and then sums the DataGridView1 rows into per-rate and overall totals. Most
' handlers end by calling VisualizzazioneXML, so the preview follows every change. Deleting an
' invoice needs two confirmations, then reloads the list and toggles RadioButton1/RadioButton2.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO.Compression
Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These two buttons are checked in turn after a deletion so that CheckedChanged is raised on
    ''' both, ending with the originally selected one checked again.
    ''' </summary>
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Payment method code set by the RadioButton5/RadioButton6 handlers to MP01, MP05 or MP08.
    ''' </summary>
    Private CodPagamento As String
    ''' <summary>
    ''' Document type code, TD01 to TD06, set from the text chosen in ComboBox9; it keeps its old
    ''' value when the text matches no case.
    ''' </summary>
    Private CodTipoDocumento As String
    ''' <summary>
    ''' Payment condition code: TP01 from RadioButton15, TP02 from RadioButton17, TP03 from
    ''' RadioButton16.
    ''' </summary>
    Private CodCondizioniPagamento As String
    Private Sub PictureBox8_Click(sender As Object, e As EventArgs) Handles PictureBox8.Click
        MsgBox("E' il numero (alfanumerico) che riguarda l'ordine di invio dei documenti al SDI.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        MsgBox("E' Codice che individua il destinatario della fattura" & vbNewLine & "In caso di Privato sprovvisto di Codice Identificativo si valorizza così: '0000000' (sarà necessario rilasciare una copia cartacea se manca anche la PEC)" & vbNewLine & "Il codice generico per la PA è: '999999'.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox7_Click(sender As Object, e As EventArgs) Handles PictureBox7.Click
        MsgBox("Da valorizzare in caso di pagamento con carta o bonifico.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        MsgBox("Sigla associata alla numerazione delle fatture.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Only spaces are stripped before the empty test, so a blank or all-space value becomes "IT"
    ''' again when focus leaves.
    ''' </summary>
    Private Sub TextBox7_Leave(sender As Object, e As EventArgs) Handles TextBox7.Leave
        If TextBox7.Text.Replace(" ", "") = "" Then
            TextBox7.Text = "IT"
        End If
    End Sub

    ''' <summary>
    ''' Setting Text here raises TextChanged again, but the second pass sees "IT" and stops. The
    ''' "ITALIA" match is exact and case-sensitive, so "Italia" stays as typed.
    ''' </summary>
    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged
        If TextBox7.Text.Replace(" ", "") = "" Or TextBox7.Text = "ITALIA" Then
            TextBox7.Text = "IT"
        End If
    End Sub

    Private Sub TextBox8_Leave(sender As Object, e As EventArgs) Handles TextBox8.Leave

    End Sub

    ''' <summary>
    ''' TextBox8's Leave handler does nothing, so its blank value is replaced only here, as the text
    ''' changes.
    ''' </summary>
    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs) Handles TextBox8.TextChanged
        If TextBox8.Text.Replace(" ", "") = "" Or TextBox8.Text = "ITALIA" Then
            TextBox8.Text = "IT"
        End If
    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs)
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' A 27-character TextBox196 picks MP08 when RadioButton6 is checked and MP05 otherwise; any
    ''' other length gives MP01. Example: 27 characters with RadioButton6 unchecked gives MP05.
    ''' </summary>
    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        If TextBox196.Text.Length = 27 Then
            If RadioButton6.Checked Then
                CodPagamento = "MP08"
            Else
                CodPagamento = "MP05"
            End If
        Else
            CodPagamento = "MP01"
        End If
        VisualizzazioneXML()
    End Sub


    ''' <summary>
    ''' This reads RadioButton6, not itself, so whichever of the two handlers runs, the code depends
    ''' only on RadioButton6 and TextBox196's length.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        If TextBox196.Text.Length = 27 Then
            If RadioButton6.Checked Then
                CodPagamento = "MP08"
            Else
                CodPagamento = "MP05"
            End If
        Else
            CodPagamento = "MP01"
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Only the button being checked sets the code; the event for the button being unchecked still
    ''' refreshes the preview but leaves the field as it is.
    ''' </summary>
    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        If RadioButton15.Checked Then
            CodCondizioniPagamento = "TP01"
        End If
        VisualizzazioneXML()
    End Sub

    Private Sub RadioButton16_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton16.CheckedChanged
        If RadioButton16.Checked Then
            CodCondizioniPagamento = "TP03"
        End If
        VisualizzazioneXML()
    End Sub

    Private Sub RadioButton17_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton17.CheckedChanged
        If RadioButton17.Checked Then
            CodCondizioniPagamento = "TP02"
        End If
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' Every key press is swallowed, so the text can only come from the list, which keeps it
    ''' matching the exact strings tested below.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        Dim TextInCombo As String = ComboBox9.Text
        ' Matching is exact and case-sensitive on the shown text, not on the index.
        Select Case TextInCombo
            Case "Fattura"
                CodTipoDocumento = "TD01"
            Case "Acconto/Anticipo su Fattura"
                CodTipoDocumento = "TD02"
            Case "Acconto/Anticipo su Parcella"
                CodTipoDocumento = "TD03"
            Case "Nota di Credito"
                CodTipoDocumento = "TD04"
            Case "Nota di Debito"
                CodTipoDocumento = "TD05"
            Case "Parcella"
                CodTipoDocumento = "TD06"
        End Select
        VisualizzazioneXML()
    End Sub

    ''' <summary>
    ''' The field is red and IntestatarioDaInserire is 1 unless its length is exactly 11 or 16. An
    ''' empty box fails both lengths anyway. Example: 12 characters gives red and 1, 16 gives white
    ''' and 0.
    ''' </summary>
    Private Sub TextBox14_TextChanged_1(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        If TextBox14.Text = "" Or ((TextBox14.TextLength = 11) = False And (TextBox14.TextLength = 16) = False) Then
            TextBox14.BackColor = Color.Red
            IntestatarioDaInserire = 1
        Else
            TextBox14.BackColor = Color.White
            IntestatarioDaInserire = 0
        End If
        VisualizzazioneXML()
    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        MsgBox("E' il Codice Fiscale o la P.iva del Trasmittente (Soggetto che trasmette la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        MsgBox("E' la Partita IVA del Cedente Prestatore (Soggetto che emette la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox5_Click(sender As Object, e As EventArgs) Handles PictureBox5.Click
        MsgBox("E' la Denominazione del Cedente Prestatore (Soggetto che emette la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox6_Click(sender As Object, e As EventArgs) Handles PictureBox6.Click
        MsgBox("E' il Regime Fiscale del Cedente Prestatore (Soggetto che emette la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox9_Click(sender As Object, e As EventArgs) Handles PictureBox9.Click
        MsgBox("E' l'identificativo del Paese del Trasmittente (Soggetto che trasmette la Fattura) e del Cedente Prestatore (Soggetto che emette la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub PictureBox10_Click(sender As Object, e As EventArgs) Handles PictureBox10.Click
        MsgBox("E' l'identificativo del Paese del Cessionario Committente (Soggetto che riceve la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox11_Click(sender As Object, e As EventArgs) Handles PictureBox11.Click
        MsgBox("E' il Codice Fiscale o la Partita Iva del Cessionario Committente (Soggetto che riceve la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox12_Click(sender As Object, e As EventArgs) Handles PictureBox12.Click
        MsgBox("E' la Denominazione del Cessionario Committente (Soggetto che riceve la Fattura).", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox13_Click(sender As Object, e As EventArgs) Handles PictureBox13.Click
        MsgBox("E' la PEC del Cessionario Committente (Soggetto che riceve la Fattura)." & vbNewLine & "Il campo non è obligatorio.", MsgBoxStyle.Information)
    End Sub

    Private Sub PictureBox14_Click(sender As Object, e As EventArgs) Handles PictureBox14.Click
        MsgBox("E' il Tipo del Documento che si va ad emettere.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Returns at once while AvvioCompleto is 0. Otherwise it rebuilds all totals from scratch, so
    ''' it may be called any number of times. Each DataGridView1 row adds columns 5, 7 and 8 to
    ''' cells 0, 2 and 3 of the DataGridView2 row for its rate. Columns 7 and 8 are also added to
    ''' the DataGridView3 grand totals.
    ''' </summary>
    Private Sub AggiornaTotaliAssoluta()
        If AvvioCompleto = 0 Then
            Exit Sub
        End If
        CancellaTotali()
        Dim AliquotaIva As Integer
        Dim AliquotaEffetivaIva As Integer
        Dim NumeroAliquota As Integer = 0
        AliquotaIva = 0
        AliquotaEffetivaIva = 0
        For I As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            NumeroAliquota = 0
            ' The dot becomes a comma so the text converts under a culture that uses a comma as
            ' its decimal separator. The result goes into an Integer, so a fractional rate is
            ' rounded.
            AliquotaIva = DataGridView1.Rows(I).Cells(6).Value.ToString.Replace(".", ",")
            AliquotaEffetivaIva = AliquotaIva

            ' The four rates are tried in order and the first match wins. A rate matching none
            ' leaves NumeroAliquota at 0, so that row counts toward the first summary row.
            If AliquotaEffetivaIva = CInt(Principale.IVA1.Text) Then
                NumeroAliquota = 0
            ElseIf AliquotaEffetivaIva = CInt(Principale.IVA2.Text) Then
                NumeroAliquota = 1

            ElseIf AliquotaEffetivaIva = CInt(Principale.IVA3.Text) Then
                NumeroAliquota = 2

            ElseIf AliquotaEffetivaIva = CInt(Principale.IVA4.Text) Then
                NumeroAliquota = 3

            End If
            ' Multiplying by 1 turns each string into a number, so + adds instead of joining text.
            ' CancellaTotali must have run first so every cell holds "0,00" rather than Nothing.
            DataGridView2.Rows(NumeroAliquota).Cells(0).Value = ((DataGridView2.Rows(NumeroAliquota).Cells(0).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(I).Cells(5).Value.ToString.Replace(".", ",") * 1)) * 1
            DataGridView2.Rows(NumeroAliquota).Cells(2).Value = ((DataGridView2.Rows(NumeroAliquota).Cells(2).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(I).Cells(7).Value.ToString.Replace(".", ",") * 1 * 1))
            DataGridView2.Rows(NumeroAliquota).Cells(3).Value = ((DataGridView2.Rows(NumeroAliquota).Cells(3).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(I).Cells(8).Value.ToString.Replace(".", ",") * 1)) * 1

            ' DataGridView3 row 0 holds running totals over all rows whatever their rate.
            DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(I).Cells(7).Value.ToString.Replace(".", ",") * 1)
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value.ToString.Replace(".", ",") * 1) + (DataGridView1.Rows(I).Cells(8).Value.ToString.Replace(".", ",") * 1)

        Next
        'APPLICO LO SCONTO
        If CheckBox10.Checked Then
            ' Adds the TextBox83 amount plus ComboBox5 percent of it, rounded to 2 decimals away
            ' from zero. Example: 10 and 22 add 10 + 2.2 = 12.20. This runs before the CheckBox2
            ' subtraction.
            DataGridView3(1, 0).Value = Math.Round(DataGridView3(1, 0).Value + (TextBox83.Text * 1) + ((TextBox83.Text * 1) / 100 * (ComboBox5.Text * 1)), 2, MidpointRounding.AwayFromZero)
        End If
        If CheckBox2.Checked Then
            ' Subtracts the TextBox76 amount from the same total and rounds again to 2 decimals.
            DataGridView3(1, 0).Value = Math.Round(DataGridView3(1, 0).Value - (TextBox76.Text * 1), 2, MidpointRounding.AwayFromZero)
        End If
        sistemadecimali()
        VisualizzazioneXML()
    End Sub
    ''' <summary>
    ''' Resets the four rate rows and the grand totals to "0,00" and relabels each row from
    ''' Principale's IVA fields. Only the first rate is shown as "Esente" when it is "0".
    ''' DataGridView2 needs at least four rows.
    ''' </summary>
    Private Sub CancellaTotali()
        For i As Integer = 0 To 3 Step 1

            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows(i).Cells(1).Value = "Esente"

                    Else
                        DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"

                    End If
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"

                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"

                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"

            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

    End Sub

    Private Sub PictureBox15_Click(sender As Object, e As EventArgs) Handles PictureBox15.Click
        MsgBox("Questo campo serve esclusivamente per la ricerca dei dati dall'anagrafica clienti.", MsgBoxStyle.Information)
    End Sub

    Private Sub TextBox156_Leave(sender As Object, e As EventArgs) Handles TextBox156.Leave
        ' Every ampersand becomes a space when focus leaves the box.
        TextBox156.Text = TextBox156.Text.Replace("&", " ")
    End Sub

    Private Sub TextBox156_TextChanged(sender As Object, e As EventArgs) Handles TextBox156.TextChanged

    End Sub

    ''' <summary>
    ''' Deletion goes ahead only after two Yes answers in a row; any No ends it without change.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim msgg1 As MsgBoxResult
        Dim msgg2 As MsgBoxResult
        msgg1 = MsgBox("Eliminare la Fattura Elettronica Selezionata?", MsgBoxStyle.YesNo)
        If msgg1 = vbYes Then
            msgg2 = MsgBox("Richiesta 2° conferma per l'eliminazione. Eliminare?", MsgBoxStyle.YesNo)
            If msgg2 = vbYes Then
                EliminaFatturaElettronicaSelezionata()
            End If
        End If
    End Sub

    Private Sub EliminaFatturaElettronicaSelezionata()
        If DataGridView4.CurrentRow Is Nothing Then
            MsgBox("Nessuna Fattura Elettronica Selezionata.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Column 2 and column 1 of the current row are passed to EliminaDoc in that order.
        EliminaDoc(DataGridView4.Item(2, DataGridView4.CurrentRow.Index).Value, DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value)
        RiempiElencoFatture()
        ' Checking the other button and then the original raises CheckedChanged on both, so their
        ' handlers run again after the list is reloaded. The choice that was selected before the
        ' deletion is selected again at the end.
        If RadioButton1.Checked = True Then
            RadioButton2.Checked = True
            RadioButton1.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = True
        End If
        MsgBox("Il Documento è stato Eliminato.", MsgBoxStyle.Information)
    End Sub

End Class
