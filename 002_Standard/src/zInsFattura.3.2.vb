' Handles issuing and printing a fattura from this form, and tidies the grids after a line is
' edited, reading settings from text boxes on the Principale form. Issuing runs emettifattura,
' then an optional online upload, then the print prompt. After that it either unlocks and closes
' the form or clears and reloads it for the next fattura. Printing picks one of two print
' documents and first writes the page-count fields NumPagine, NumeroRighe and
' RigheAssegnatePerPagina. Editing a line runs modificariga, aggiornatotaliMOD and
' sistemadecimaliMOD in that order, and the last step pads the comma-decimal strings left in the
' three grids.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    Private Sub InsFattura_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        controlloDS()

        ' The comparisons are exact: only "SI" ticks CheckBox4 and only "1" disables Button11; any
        ' other value, empty included, leaves CheckBox4 untouched and enables Button11.
        If Principale.TextBoxMarchioCE.Text = "SI" Then
            CheckBox4.Checked = True
        End If

        If Principale.TextBoxDEMO.Text = "1" Then
            Button11.Enabled = False
        Else
           Button11.Enabled = True
        End If
  
    End Sub
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        ' Immediata is set before the data check, so it stays 1 even when the check fails.
        Immediata = 1
        ' And binds tighter than Or, so this needs at least one grid row, ComboBox4 filled, and
        ' either TextBox20 or both TextBox19 and TextBox21; VB's And/Or evaluate every operand.
        If DataGridView1.RowCount > 0 And ((TextBox20.Text <> "" Or TextBox19.Text <> "" And TextBox21.Text <> "") And ComboBox4.Text <> "") Then

            emettifattura()
            ' TextBoxFOL's text is compared with 0 numerically; non-zero selects the online path:
            ' upload now, then after printing unlock and close instead of resetting the form.
            If Principale.TextBoxFOL.Text <> 0 Then
                UpFatturaOnLine()
            End If

            MsgBox("Fattura emessa")
            richiedistampa()
            If Principale.TextBoxFOL.Text <> 0 Then
                ' SbloccaFattureOnline is skipped while ModFattura or DelFattura is visible.
                If ModFattura.Visible = False And DelFattura.Visible = False Then
                    SbloccaFattureOnline()
                End If
                Me.Close()
            Else
                ' Offline, the form is cleared and refilled with the client list and the next
                ' number, ready for another fattura.
                cancellatutto()
                riempicomboclienti()
                numerofattura()
            End If
        Else
            MsgBox("Dati insufficienti per emettere la Fattura!!!", MsgBoxStyle.Critical)

        End If
    End Sub
   
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Divides the amount in TextBox12 by 1 plus the rate chosen in ComboBox3; e.g. 122 at rate
        ' 22 gives 122 / 1.22 = 100.
        Dim netto As Double = TextBox12.Text
        Dim iva As Integer
        Dim scelta As String = ComboBox3.Text

        ' The rate is whichever of the four Principale rate boxes matches ComboBox3's text; with
        ' no match iva stays 0 and only rounding changes the value. iva is an Integer, so the
        ' matched text becomes a whole number.
        Select Case scelta
            Case Principale.IVA1.Text
                iva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                iva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                iva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                iva = Principale.IVA4.Text
        End Select

        Dim unita As Double = netto / (1 + (iva / 100))

        Math.Round(unita, 2, MidpointRounding.AwayFromZero)
        ' Three decimals are written back, then Button4 is disabled so the division cannot be
        ' applied twice.
        TextBox12.Text = Math.Round(unita, 3, MidpointRounding.AwayFromZero)
        Button4.Enabled = False

    End Sub
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click

        Dim unita As Double = TextBox14.Text

        Dim scontoPERC As Double = TextBox10.Text

        Dim QTA As Double = TextBox12.Text
        ' QTA × percent / 100 × unit value, rounded to 2 places; e.g. TextBox12 3, TextBox10 20,
        ' TextBox14 10 gives 6, which replaces TextBox14.
        Dim SCONTO As Double = Math.Round(QTA * scontoPERC / 100 * unita, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = SCONTO
        Dim importoT As Double
        Dim imponibile As Double

        Dim iva As Integer
        Dim scelta As String = ComboBox3.Text

        Select Case scelta
            Case Principale.IVA1.Text
                iva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                iva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                iva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                iva = Principale.IVA4.Text
        End Select
        ' importoT adds the rate to the new TextBox14 value (6 at 22 gives 7.32); imponibile is
        ' TextBox12 × TextBox10 (3 × 20 = 60).
        importoT = (TextBox14.Text * 1 + (TextBox14.Text * 1) / 100 * iva)
        imponibile = (TextBox12.Text * 1 * TextBox10.Text)
       

        ' Not binds looser than the comparisons, so Button5 is enabled exactly when importoT <=
        ' imponibile; in the example 7.32 <= 60 enables it.
        If Not importoT > imponibile Or importoT = imponibile Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Button9.Enabled = False
    End Sub

    Private Sub richiedistampa()

        If MsgBox("Si desidera stampare 2 copie della fattura appena emessa?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' TextBox11's MaxLength picks the layout: 36 uses PrintDocument2 with 20 grid rows per
            ' page; anything else uses PrintDocument1 and counts wrapped description lines.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Int(1 + n / 20 - 0.01) acts as a ceiling for whole row counts: 20 rows give
                    ' Int(1.99) = 1 page, 21 give Int(2.04) = 2.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

                End If
                ' The preview dialog only holds the document; Document.Print sends it straight to
                ' the printer and the two calls make the two copies. Principale.TextBox8 names the
                ' printer when not empty, otherwise the document's current printer is used.
                PrintPreviewDialog1 = New PrintPreviewDialog()
                PrintPreviewDialog1.Document = PrintDocument2
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If

                PrintPreviewDialog1.Document.Print()

                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If

                PrintPreviewDialog1.Document.Print()
               

            Else
                ' These counters are zeroed once here, before both Print calls.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    Dim i As Integer
                    For i = 0 To DataGridView1.Rows.Count - 1

                        ' Each row adds the number of 35-character lines its column-3 text fills,
                        ' (len - 1) \ 35 + 1: 35 chars count 1, 36 count 2, 71 count 3, and an
                        ' empty string counts 1 because -1 \ 35 is 0.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows.Item(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' If no description wraps, a page holds 20 rows; if any wraps, 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If


                    ' Same ceiling as above, e.g. 30 lines at 14 per page give Int(3.13) = 3
                    ' pages.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))

                End If
                PrintPreviewDialog1 = New PrintPreviewDialog()

                PrintPreviewDialog1.Document = PrintDocument1
                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If

                PrintPreviewDialog1.Document.Print()

                If Principale.TextBox8.Text <> "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If


                PrintPreviewDialog1.Document.Print()
            End If
        End If
    End Sub
   

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        ' By precedence: (Button3 enabled and ComboBox4 filled) or TextBox20 filled or (TextBox21
        ' and TextBox19 both filled).
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row and totals are rewritten first so that sistemadecimaliMOD then pads the values
        ' they produced.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button10.Visible = False
    End Sub

    Private Sub sistemadecimaliMOD()
        Dim decimali = ""
        ' Needs a current row in DataGridView1; cells 4, 5, 7 and 8 of that row are padded in turn
        ' by the same rule.
        Dim decimaliRIGA As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' With exactly one comma, one digit after it gets "0", none gets "00", two or more stay;
        ' with no comma ",00" is appended. E.g. "12,5" becomes "12,50", "12," and "12" become
        ' "12,00", "12,345" is unchanged.
        If UBound(Split(decimaliRIGA, ",")) = 1 Then
            If decimaliRIGA.LastIndexOf(",") = decimaliRIGA.Length - 2 Then
                decimali = "0"
            ElseIf decimaliRIGA.LastIndexOf(",") = decimaliRIGA.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = decimaliRIGA & decimali
        Dim decimaliRIGA2 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali = ""
        If UBound(Split(decimaliRIGA2, ",")) = 1 Then
            If decimaliRIGA2.LastIndexOf(",") = decimaliRIGA2.Length - 2 Then
                decimali = "0"
            ElseIf decimaliRIGA2.LastIndexOf(",") = decimaliRIGA2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = decimaliRIGA2 & decimali

        Dim decimaliRIGA3 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali = ""
        If UBound(Split(decimaliRIGA3, ",")) = 1 Then
            If decimaliRIGA3.LastIndexOf(",") = decimaliRIGA3.Length - 2 Then
                decimali = "0"
            ElseIf decimaliRIGA3.LastIndexOf(",") = decimaliRIGA3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = decimaliRIGA3 & decimali

        Dim decimaliRIGA4 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali = ""
        If UBound(Split(decimaliRIGA4, ",")) = 1 Then
            If decimaliRIGA4.LastIndexOf(",") = decimaliRIGA4.Length - 2 Then
                decimali = "0"
            ElseIf decimaliRIGA4.LastIndexOf(",") = decimaliRIGA4.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = decimaliRIGA4 & decimali

        Dim decimaliriepRIGA As String = ""
        Dim riga As Integer
        ' DataGridView2 must have at least four rows; columns 0, 2 and 3 of each are padded and
        ' column 1 is left alone.
        For riga = 0 To 3
            Dim col As Integer
            For col = 0 To 3
                If col <> 1 Then
                    decimaliriepRIGA = DataGridView2.Rows(riga).Cells(col).Value
                    decimali = ""
                    If UBound(Split(decimaliriepRIGA, ",")) = 1 Then
                        If decimaliriepRIGA.LastIndexOf(",") = decimaliriepRIGA.Length - 2 Then
                            decimali = "0"
                        ElseIf decimaliriepRIGA.LastIndexOf(",") = decimaliriepRIGA.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(riga).Cells(col).Value = decimaliriepRIGA & decimali
                End If
            Next
        Next
        decimaliriepRIGA = ""
        ' Columns 0 and 1 of DataGridView3's first row get the same padding.
        For col As Integer = 0 To 1

            decimaliriepRIGA = DataGridView3.Rows(0).Cells(col).Value
            decimali = ""
            If UBound(Split(decimaliriepRIGA, ",")) = 1 Then
                If decimaliriepRIGA.LastIndexOf(",") = decimaliriepRIGA.Length - 2 Then
                    decimali = "0"
                ElseIf decimaliriepRIGA.LastIndexOf(",") = decimaliriepRIGA.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(col).Value = decimaliriepRIGA & decimali
        Next
    End Sub
End Class
