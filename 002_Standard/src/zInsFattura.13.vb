' Handles the invoice-line entry part of the form. The key filters and Leave handlers keep the
' quantity and amount text boxes to digits, backspace and at most one decimal comma, and put in
' defaults when the boxes are left empty. Clicking Button5 runs InserimentoRiga, which calls
' numerofattura and inserisciriga, then aggiornatotali. aggiornatotali adds the newest
' DataGridView1 row into the per-rate totals in DataGridView2 and the overall totals in
' DataGridView3. sistemadecimali then pads those amounts to two decimals as text, and
' aggiornatotaliMOD does the same accumulation from the selected row.
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Rejects every key except digits, backspace (8) and comma (44), so the quantity can only
        ' be typed as a decimal-comma number.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim Q() As String
        Dim I As Integer
        ' An empty quantity defaults to 1. Split returns one more element than there are commas,
        ' so a UBound above 1 means two or more commas; for example "1,5,2" gives UBound 2 and the
        ' field is reset.
        If TextBox10.Text = "" Then TextBox10.Text = "1"
        Q = Split(TextBox10.Text, ",")
        I = UBound(Q)
        If I > 1 Then
            TextBox10.Text = "1"
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' The minus sign (45) is accepted only while the box is empty, so a negative amount must
        ' start with it. The check looks at the whole text, not at the caret position.
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim Q() As String
        Dim I As Integer
        ' Empty text or a bare "0" becomes the placeholder "0,00", and more than one comma resets
        ' it to that placeholder with a warning.
        If TextBox12.Text = "" Or TextBox12.Text = "0" Then TextBox12.Text = "0,00"
        Q = Split(TextBox12.Text, ",")
        I = UBound(Q)
        If I > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears the placeholder on click so that typing does not append to "0,00".
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same filter as TextBox10, with no minus sign, so this amount cannot be typed as
        ' negative.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim Q() As String
        Dim I As Integer
        ' Unlike TextBox12, a bare "0" is kept as typed; only empty text becomes "0,00".
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Q = Split(TextBox14.Text, ",")
        I = UBound(Q)
        If I > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        InserimentoRiga()
    End Sub
    Sub InserimentoRiga()
        numerofattura()
        ' Button6 is enabled only when ComboBox4 has text. aggiornatotali and sistemadecimali both
        ' read the last row of DataGridView1, and sistemadecimali runs after aggiornatotali so the
        ' sums just written to DataGridView2 and DataGridView3 are padded as well.
        If ComboBox4.Text <> "" Then Button6.Enabled = True Else Button6.Enabled = False
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads amounts held as text to two decimals after a comma, changing only the string. It works
    ''' on the last DataGridView1 row in columns 4, 5, 7 and 8, on columns 0, 2 and 3 of the four
    ''' DataGridView2 rows, and on both cells of the first DataGridView3 row.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim Q() As String
        Dim I As Integer
        Dim Decimali As String = ""
        Dim Controllo As String
        Dim Appoggio As String


        Controllo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Q = Split(Controllo, ",")
        I = UBound(Q)
        If I = 1 Then
            ' With one comma, the comma's position from the end picks the padding: "12,5" (comma
            ' at Length-2) gets "0" and becomes "12,50", "12," gets "00", and "12,50" or "12,345"
            ' stay as they are.
            If Controllo.LastIndexOf(",") = Controllo.Length - 2 Then Decimali = "0" Else If Controllo.LastIndexOf(",") = Controllo.Length - 1 Then Decimali = "00" Else Decimali = ""
        Else
            ' With no comma the value is whole, so "12" becomes "12,00".
            Decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Controllo & Decimali

        ' Columns 5, 7 and 8 get the same padding; they are the three columns that aggiornatotali
        ' adds into the totals.
        Controllo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        Decimali = ""
        Q = Split(Controllo, ",")
        I = UBound(Q)
        If I = 1 Then
            If Controllo.LastIndexOf(",") = Controllo.Length - 2 Then Decimali = "0" Else If Controllo.LastIndexOf(",") = Controllo.Length - 1 Then Decimali = "00" Else Decimali = ""
        Else
            Decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = Controllo & Decimali

        Controllo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        Decimali = ""
        Q = Split(Controllo, ",")
        I = UBound(Q)
        If I = 1 Then
            If Controllo.LastIndexOf(",") = Controllo.Length - 2 Then Decimali = "0" Else If Controllo.LastIndexOf(",") = Controllo.Length - 1 Then Decimali = "00" Else Decimali = ""
        Else
            Decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Controllo & Decimali

        Controllo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        Decimali = ""
        Q = Split(Controllo, ",")
        I = UBound(Q)
        If I = 1 Then
            If Controllo.LastIndexOf(",") = Controllo.Length - 2 Then Decimali = "0" Else If Controllo.LastIndexOf(",") = Controllo.Length - 1 Then Decimali = "00" Else Decimali = ""
        Else
            Decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Controllo & Decimali

        Appoggio = ""
        Dim x As Integer = 0
        Dim y As Integer = 0
        For y = 0 To 3
            For x = 0 To 3
                ' Column 1 of DataGridView2 is left untouched; only the accumulated columns 0, 2
                ' and 3 are padded. Rows 0 to 3 must exist, or indexing fails.
                If x <> 1 Then
                    Appoggio = DataGridView2.Rows(y).Cells(x).Value
                    Decimali = ""
                    Q = Split(Appoggio, ",")
                    I = UBound(Q)
                    If I = 1 Then
                        If Appoggio.LastIndexOf(",") = Appoggio.Length - 2 Then Decimali = "0" Else If Appoggio.LastIndexOf(",") = Appoggio.Length - 1 Then Decimali = "00" Else Decimali = ""
                    Else
                        Decimali = ",00"
                    End If
                    DataGridView2.Rows(y).Cells(x).Value = Appoggio & Decimali
                End If
            Next x
        Next y

        '  datagridview3
        Appoggio = ""
        y = 0
        ' Both cells of DataGridView3's first row get the same padding.
        For y = 0 To 1
            Appoggio = DataGridView3.Rows(0).Cells(y).Value
            Decimali = ""
            Q = Split(Appoggio, ",")
            I = UBound(Q)
            If I = 1 Then
                If Appoggio.LastIndexOf(",") = Appoggio.Length - 2 Then Decimali = "0" Else If Appoggio.LastIndexOf(",") = Appoggio.Length - 1 Then Decimali = "00" Else Decimali = ""
            Else
                Decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(y).Value = Appoggio & Decimali
        Next y


    End Sub
    ''' <summary>
    ''' Adds the last DataGridView1 row into the running totals: cell 5 to DataGridView2 column 0,
    ''' cell 7 to column 2 and cell 8 to column 3, then cells 7 and 8 to DataGridView3. Each grid
    ''' value is multiplied by 1 so that + adds numbers; two string values would otherwise be
    ''' concatenated, so "10,00" + "5" would give "10,005".
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errore
        Dim Imposta As Integer
        Dim AliquotaIVA As String
        Dim Riga As Integer = 0

        ' Cell 6 must convert to Integer. Text that does not convert raises an error that jumps to
        ' errore before any total is changed.
        Imposta = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

        AliquotaIVA = ComboBox3.Text
        ' The rate chosen in ComboBox3 is matched against Principale.IVA1 to IVA4 to pick
        ' DataGridView2 row 0 to 3. Riga starts at 0, so a rate that matches none of the four is
        ' added into row 0.
        If AliquotaIVA = Principale.IVA1.Text Then
            Riga = 0
        Else
            If AliquotaIVA = Principale.IVA2.Text Then
                Riga = 1
            Else
                If AliquotaIVA = Principale.IVA3.Text Then
                    Riga = 2
                Else
                    If AliquotaIVA = Principale.IVA4.Text Then
                        Riga = 3
                    End If
                End If
            End If
        End If

        'AGGIORNATOTALI
        '  datagridview2------imponibile
        DataGridView2.Rows(Riga).Cells(0).Value = DataGridView2.Rows(Riga).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        '  datagridview2------imposta
        DataGridView2.Rows(Riga).Cells(2).Value = DataGridView2.Rows(Riga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        '  datagridview2------totale
        DataGridView2.Rows(Riga).Cells(3).Value = DataGridView2.Rows(Riga).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        '  datagridview3------imponibile
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        '  datagridview3------imposta
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)


        'qui gestisco l'errore
        If Err.Number Then
            ' Runs only if Err is still set after the updates. It shows the message, appends a
            ' line with day/month/year, hour:minute, error number, Erl and description to
            ' Error.log in the startup folder, then leaves.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' Errors anywhere above land here. Totals already added before the failing line stay added, and
' Err.Clear leaves no error pending when the method returns.
errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear() ' resettiamo l'errore per impedire loop


        Else
            ' se non ci sono errori dovrebbe uscire
        End If
    End Sub

    ''' <summary>
    ''' Same accumulation as aggiornatotali, but from DataGridView1.CurrentRow instead of the last
    ''' row, so a row must be selected. With no current row, CurrentRow is Nothing and the resulting
    ''' error goes to errore.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore
        Dim Imposta As Integer
        Dim AliquotaIVA As String
        Dim Riga As Integer = 0

        'Get the text.
        AliquotaIVA = ComboBox3.Text
        If AliquotaIVA = Principale.IVA1.Text Then
            Riga = 0
            ' Imposta gets the matched rate text converted to Integer. Rate text that does not
            ' convert jumps to errore before any total changes.
            Imposta = Principale.IVA1.Text
        Else
            If AliquotaIVA = Principale.IVA2.Text Then
                Riga = 1
                Imposta = Principale.IVA2.Text
            Else
                If AliquotaIVA = Principale.IVA3.Text Then
                    Riga = 2
                    Imposta = Principale.IVA3.Text
                Else
                    If AliquotaIVA = Principale.IVA4.Text Then
                        Riga = 3
                        Imposta = Principale.IVA4.Text
                    End If
                End If
            End If
        End If

        'AGGIORNATOTALI
        '  datagridview2------imponibile
        DataGridView2.Rows(Riga).Cells(0).Value = DataGridView2.Rows(Riga).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        '  datagridview2------imposta
        DataGridView2.Rows(Riga).Cells(2).Value = DataGridView2.Rows(Riga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        '  datagridview2------totale
        DataGridView2.Rows(Riga).Cells(3).Value = DataGridView2.Rows(Riga).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        '  datagridview3------imponibile
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        '  datagridview3------imposta
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)


        'qui gestisco l'errore
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
errore:
        ' As in aggiornatotali, one log line is written per failure, and sums already added before
        ' the error remain in the grids.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear() ' resettiamo l'errore per impedire loop


        Else
            ' se non ci sono errori dovrebbe uscire
        End If
    End Sub
End Class
