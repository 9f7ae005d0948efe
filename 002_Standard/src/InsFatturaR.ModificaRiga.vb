' Handles editing a single invoice row and printing the finished invoice. Button9 turns the
' percentage in TextBox14 into a discount amount and enables Button5 only when that amount with
' its VAT stays within the line's value. Button10 then rewrites the current row through
' modificariga, updates the totals and pads every amount with DueDecimali, in that order. The
' subtract-then-re-add bookkeeping on DataGridView2 and DataGridView3 is the same one used by
' MODrighe. richiedistampa works out page counts from the row count and sends two copies straight
' to the printer set in Principale.TextBox8, or to the default printer.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class InsFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox14 enters as a percentage and leaves as an amount. TextBox10 and TextBox12 are read
    ''' as price and quantity here.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim MERCE, MERCE2 As Double
        Dim aliquotadaapplicare As Integer

        Dim SCONTO As Double = TextBox14.Text
        Dim PREZZO As Double = TextBox10.Text
        Dim QUANTITA As Double = TextBox12.Text
        Dim totaleRIGO As Double
        ' Quantity 2, price 10 and percentage 15 give 2 * 10 / 100 * 15 = 3,00.
        totaleRIGO = Math.Round(QUANTITA * PREZZO / 100 * SCONTO, 2, MidpointRounding.AwayFromZero)
        TextBox14.Text = totaleRIGO
        ' When ComboBox3 matches none of the four rate labels, aliquotadaapplicare stays 0 and the
        ' check below uses the discount without VAT.
        Select Case Me.ComboBox3.Text
            Case Principale.IVA1.Text
                aliquotadaapplicare = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                aliquotadaapplicare = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                aliquotadaapplicare = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                aliquotadaapplicare = CInt(Principale.IVA4.Text)
        End Select
        MERCE = CDbl(TextBox14.Text) * 1 + CDbl(TextBox14.Text) * 1 / 100 * aliquotadaapplicare
        MERCE2 = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        ' The condition is true exactly when MERCE <= MERCE2. A 3,00 discount at rate 10 gives
        ' 3,30 against 20,00, so Button5 is enabled.
        If Not (MERCE > MERCE2) Or MERCE = MERCE2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Once TextBox14 holds an amount, a second click would treat that amount as a percentage,
        ' so the button is switched off.
        Button9.Enabled = False
    End Sub
    ''' <summary>
    ''' On Yes, the document is printed twice with no preview shown. TextBox11.MaxLength chooses
    ''' between PrintDocument1, which has a fixed 20 rows per page, and PrintDocument2, which wraps
    ''' the row text.
    ''' </summary>
    Private Sub richiedistampa()
        If MsgBox("Si desidera stampare 2 copie della fattura appena registrata?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Subtracting 0,01 keeps exact multiples on their last page: 20 rows give
                    ' Int(1,99) = 1 page, 21 rows give Int(2,04) = 2, and 40 rows give 2.
                    NumPagine = Int(1 + ((DataGridView1.Rows.Count) / 20 - 0.01))
                End If
                Me.PrintPreviewDialog1 = New PrintPreviewDialog()
                Me.PrintPreviewDialog1.Document = Me.PrintDocument1
                ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
                Me.PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                ' The printer name is applied before each copy only when Principale.TextBox8 is
                ' not empty. Otherwise the document's current printer is used.
                If Principale.TextBox8.Text <> "" Then Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                Me.PrintPreviewDialog1.Document.Print()
                If Principale.TextBox8.Text <> "" Then Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                Me.PrintPreviewDialog1.Document.Print()
            Else
                ' These counters are set back to zero before PrintDocument2 prints.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    Dim n As Integer
                    For n = 0 To DataGridView1.Rows.Count - 1
                        ' Each row takes (length - 1) \ 35 + 1 printed lines of its cell 3 text: 34
                        ' characters count as 1, 35 as 1, and 70 as 2.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(n).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' When no description wraps, a page holds 20 rows. When any description wraps,
                    ' the budget drops to 14 lines per page.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If

                    ' For example, 30 printed lines at 14 per page give Int(1 + 2,14 - 0,01) = 3
                    ' pages.
                    NumPagine = Int(1 + ((NumeroRighe) / RigheAssegnatePerPagina - 0.01))
                End If
                Me.PrintPreviewDialog1 = New PrintPreviewDialog()
                Me.PrintPreviewDialog1.Document = Me.PrintDocument2
                ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
                Me.PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
                If Principale.TextBox8.Text <> "" Then Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                Me.PrintPreviewDialog1.Document.Print()
                If Principale.TextBox8.Text <> "" Then Me.PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                Me.PrintPreviewDialog1.Document.Print()
            End If
        End If

    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or. The test reads as (Button3 enabled and ComboBox4 filled) or
        ' TextBox20 filled or (TextBox21 and TextBox19 both filled).
        If Me.Button3.Enabled = True And Me.ComboBox4.Text <> "" Or (Me.TextBox20.Text <> "" Or Me.TextBox21.Text <> "" And Me.TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The padding runs last, so it formats the values that the two earlier calls have written.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Me.Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads the current row's amount cells 4, 5, 7 and 8, columns 0, 2 and 3 of summary rows 0 to
    ''' 3, and both total cells. DataGridView1 needs a current row for this to work.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim i, k As Integer
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = DueDecimali(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DueDecimali(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = DueDecimali(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = DueDecimali(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value)
        For k = 0 To 3
            For i = 0 To 3
                If i <> 1 Then
                    DataGridView2.Rows(k).Cells(i).Value = DueDecimali(DataGridView2.Rows(k).Cells(i).Value)
                End If
            Next
        Next

        For k = 0 To 1
            DataGridView3.Rows(0).Cells(k).Value = DueDecimali(DataGridView3.Rows(0).Cells(k).Value)
        Next

    End Sub
    ' One amount padded by sistemadecimaliMOD's rule (also used by MODrighe).
    Private Shared Function DueDecimali(ByVal importo As String) As String
        ' "12" becomes "12,00", "12,5" becomes "12,50", "12," becomes "12,00", and "12,50" or
        ' "12,345" stays unchanged. Text with two or more commas also gets ",00" appended.
        If UBound(Split(importo, ",")) <> 1 Then Return importo & ",00"
        If importo.LastIndexOf(",") = importo.Length - 2 Then Return importo & "0"
        If importo.LastIndexOf(",") = importo.Length - 1 Then Return importo & "00"
        Return importo
    End Function
    Private Sub modificariga()
        ' Each failing statement is skipped and the method carries on. The check at the end
        ' reports only the last error.
        On Error Resume Next
        'RITROVA ALIQUOTA IVA PRIMA RIGA PER SOTTRARLA
        Dim aliquota As Integer
        Dim POSIZIONE As Integer
        Dim RIFERIMENTO As String
        POSIZIONE = 0
        RIFERIMENTO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        ' The row's old rate text picks the summary row: IVA1 gives row 0 and IVA4 gives row 3.
        ' When nothing matches, POSIZIONE stays 0 and summary row 0 is adjusted.
        If RIFERIMENTO = Principale.IVA1.Text Then
            POSIZIONE = 0
            aliquota = CInt(Principale.IVA1.Text)
        ElseIf RIFERIMENTO = Principale.IVA2.Text Then
            POSIZIONE = 1
            aliquota = CInt(Principale.IVA2.Text)
        ElseIf RIFERIMENTO = Principale.IVA3.Text Then
            POSIZIONE = 2
            aliquota = CInt(Principale.IVA3.Text)
        ElseIf RIFERIMENTO = Principale.IVA4.Text Then
            POSIZIONE = 3
            aliquota = CInt(Principale.IVA4.Text)
        End If
        ' The old amounts are removed before the row is overwritten. Button10 then calls
        ' aggiornatotaliMOD once the row has been rewritten.
        DataGridView2.Rows(POSIZIONE).Cells(0).Value = Math.Round(DataGridView2.Rows(POSIZIONE).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(POSIZIONE).Cells(2).Value = Math.Round(DataGridView2.Rows(POSIZIONE).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(POSIZIONE).Cells(3).Value = Math.Round(DataGridView2.Rows(POSIZIONE).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()
        Dim x As Object
        'inizio formattazione
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            x = ""
        Else
            x = ",00"
        End If


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim sconto As Double

        Double.TryParse(TextBox12.Text, sconto)
        ' TextBox12 "12" parses to 12 and is stored as "12,00", while "12,5" is stored as "12,5".
        ' When parsing fails, the value becomes 0.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(sconto, 2, MidpointRounding.AwayFromZero).ToString & x
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(sconto, 3, MidpointRounding.AwayFromZero).ToString & x
        '------------------PER GESTIRE Arti applicazione IVA
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            Me.ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            x = ""
        Else
            x = ",00"
        End If
        ' Multiplying by 1 converts TextBox14's text to a number before the suffix is appended.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & x
        ' Cell 5 is cell 1 times cell 4, both converted from their text at run time.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        Dim valore2 As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        '------------------------------ RICREAZIONE AL NETTO DELLO SCONTO
        If CDbl(TextBox14.Text) <> 0 Then
            Dim PREZZONETTO, QUANTITA, IMPONIBILENETTO, IMPOSTA As Double
            Dim IVA As Integer
            Dim TOTALENETTO As Object

            PREZZONETTO = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            IMPOSTA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            QUANTITA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            IVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            IMPONIBILENETTO = Math.Round(PREZZONETTO * QUANTITA - IMPOSTA, 2, MidpointRounding.AwayFromZero)
            Dim IMPOSTA2 As Double = Math.Round(IMPONIBILENETTO * IVA / 100, 2, MidpointRounding.AwayFromZero)
            TOTALENETTO = Math.Round((PREZZONETTO + (PREZZONETTO - IMPOSTA / QUANTITA) * IVA / 100) * QUANTITA - IMPOSTA, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = TOTALENETTO
        Else
            Double.TryParse(TextBox12.Text, sconto)
            sconto = Math.Round(sconto, 3, MidpointRounding.AwayFromZero)
            ' TextBox12 is parsed again as the unit price. With 10, rate 10, cell 7 = 0 and
            ' quantity 2, the result is round(11,00) * 2 = 22,00, and it is rounded again.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((sconto + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value), 2, MidpointRounding.AwayFromZero)
        End If
        ' Because of Resume Next, a failure in an earlier step surfaces here, after the row has
        ' already been partly rewritten.
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' OleDb fills ? placeholders by position, so the name given to AddWithValue has no effect.
        Dim mySelectQuery As String = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        Dim objCommand As New OleDbCommand(mySelectQuery, objConnection)
        objCommand.Parameters.AddWithValue("?", ComboBox6.Text)
        Dim objReader As OleDbDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Me.TextBox13.Text = objReader.Item(0).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' Typed keys are swallowed, so ComboBox7 can only change through list selection.
        e.Handled = True
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        numerofattura()
    End Sub

End Class
