' Updates the selected row of DataGridView1 from the edit controls and prints the document.
' Button10_Click sets Button6, calls modificariga to write the current row, then aggiornatotali,
' then hides Button2. modificariga fills the row's cells and derives cells 5 and 8 from cells 1,
' 4, 6 and 7. Any runtime error in it is shown and appended to Error.log. richiedistampa, after a
' Yes answer, sets NumeroRighe and NumPagine and prints PrintDocument1 twice.
Imports System.IO

Partial Public Class zInsDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button




    Private Sub richiedistampa()
        Dim risposta As DialogResult
        risposta = MsgBox("Si desidera stampare 2 copie del DDT appena emesso?", MsgBoxStyle.YesNo)
        If risposta = DialogResult.Yes Then

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count

                ' Pages hold 20 rows: 20 rows gives Int(1.99) = 1, 21 gives Int(2.04) = 2, and 40
                ' gives 2.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If


            ' The dialog is not shown. It only carries PrintDocument1, and each Print call sends
            ' one copy.
            PrintPreviewDialog1 = New PrintPreviewDialog()
            PrintPreviewDialog1.Document = PrintDocument1
            ' Mono's preview leaves its own print controller on the document: the copies go to the printer.
            PrintPreviewDialog1.Document.PrintController = New System.Drawing.Printing.StandardPrintController()
            PrintPreviewDialog1.Document.Print()
            PrintPreviewDialog1.Document.Print()
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub


    Private Sub TextBox16_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' And binds tighter than Or, so this reads (Button3.Enabled And ComboBox4 filled) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 filled).
        If Button3.Enabled = True And ComboBox4.Text <> "" Or TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row is written before aggiornatotali runs, so the totals include the edited values.
        modificariga()
        Call aggiornatotali()
        Button2.Visible = False
    End Sub

    Private Sub modificariga()
        Dim prezzo As Double, Xaliquota As Integer
        Dim scrupoloso As Double, Differenza As Double
        ' A failed text-to-number conversion, or a missing current row, jumps to ERR. A normal run
        ' also falls through to ERR with Err.Number 0, so nothing is reported.
        On Error GoTo ERR
        Dim simbolo
        ' Text with exactly one comma keeps its decimals. Text with no comma or with two gets
        ' ",00", so "12" becomes "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            simbolo = ""
        Else
            simbolo = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox12.Text & simbolo
        ' For "Esente", cell 6 becomes 0. Any rate other than these four leaves cell 6 unchanged.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            simbolo = ""
        Else
            simbolo = ",00"
        End If
        ' Multiplying by 1 turns the text into a number before & appends the suffix, so "5"
        ' becomes "5,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & simbolo

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Differenza = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then


            Dim ScrupolosoCalcolo As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            Dim strimaCalcolo As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            Dim PrezzoCalcolo As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim AliquotaCalcolo As String = ComboBox3.Text
            ' Any other text leaves Xaliquota at 0.
            Select Case AliquotaCalcolo
                Case Is = "Esente" : Xaliquota = 0
                Case Is = "4" : Xaliquota = 4
                Case Is = "10" : Xaliquota = 10
                Case Is = "20" : Xaliquota = 20
            End Select
            Dim Imponibile As Double = Math.Round(ScrupolosoCalcolo * PrezzoCalcolo - strimaCalcolo, 2, MidpointRounding.AwayFromZero)
            Dim IvaGG As Double = Math.Round((Imponibile * Xaliquota / 100), 2, MidpointRounding.AwayFromZero)
            ' This equals (cell4 × cell1 − cell7) × (1 + rate/100). With cell4 10, cell1 2, cell7
            ' 4 and rate 20: (10 + 8 × 0.2) × 2 − 4 = 19.2, which is 16 plus 20%.
            Dim Totale As Object = Math.Round(((ScrupolosoCalcolo + (ScrupolosoCalcolo - strimaCalcolo / PrezzoCalcolo) * Xaliquota / 100) * PrezzoCalcolo - strimaCalcolo), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Totale
        Else
            ' With no discount, cell 4 plus the percentage in cell 6 is rounded to cents, then
            ' multiplied by cell 1. For example, 10 at 20% with cell 1 = 3 gives 12 × 3 = 36.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If

ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line has the day/month/year, hour:minute, the error number, Err.Erl and the
            ' description. It goes to Error.log in the startup folder.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
