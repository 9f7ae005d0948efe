' Writes the row editor controls back into the grid's current row and recomputes its amount cells.
' Cell 5 becomes cell 1 times cell 4, and cell 8 gets a rounded tax-inclusive total by one of two
' formulas, chosen by whether the discount is zero. Any runtime error jumps to a handler that
' shows a message and appends a line to Error.log.
Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    Private Sub modificariga()
        Dim nsc As Integer
        On Error GoTo err_Renamed
        Dim arrotond
        Dim rr As Double

        ' Exactly one comma counts as decimals already present, so "12" is stored as "12,00" while
        ' "12,5" is kept as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            arrotond = ""
        Else
            arrotond = ",00"
        End If

        ' Converting the discount here means non-numeric text fails before any cell of the row is
        ' changed.
        rr = 1.0 * TextBox14.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox12.Text & arrotond
        ' Only the four listed rate texts write cell 6; any other text leaves its previous value.
        If ComboBox3.Text = "Esente" Then DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0 : ARTIVA = 1 : ComboBox6.Enabled = False
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            arrotond = ""
        Else
            arrotond = ",00"
        End If
        ' The discount goes through a numeric conversion before the suffix is added, so "5" is
        ' saved as "5,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1.0 * TextBox14.Text & arrotond
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        rr = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any non-zero discount takes this branch. A discount of 0 goes
        ' to the Else branch.
        If 1.0 * TextBox14.Text <> 0 Then
            Dim prez As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            Dim impon, nsc1 As Double
            Dim n
            Dim prom As Double
            Dim scont As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            prom = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim iva = ComboBox3.Text
            ' A rate text not listed here leaves nsc at its initial 0, so no tax is added.
            Select Case iva
                Case "Esente"
                    nsc = 0
                Case "4"
                    nsc = 4
                Case "10"
                    nsc = 10
                Case "20"
                    nsc = 20
            End Select
            impon = Math.Round(prez * prom - scont, 2, MidpointRounding.AwayFromZero)
            nsc1 = Math.Round(impon * nsc / 100, 2, MidpointRounding.AwayFromZero)
            ' The discount is spread per unit before tax: price 10, quantity 2, discount 4, rate
            ' 20 gives (10 + 8 × 0.2) × 2 − 4 = 19.2.
            n = Math.Round((prez + (prez - scont / prom) * nsc / 100) * prom - scont, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = n
        Else
            ' The per-unit gross is rounded before multiplying by cell 1: price 10, rate 20,
            ' quantity 3 gives 12 × 3 = 36, with no rounding after.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value + ((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If
        ' Keeps the normal path from falling into the error handler.
        Exit Sub
err_Renamed:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Each error appends one dated line to a log in the application's startup folder.
        Dim filename As String = Application.StartupPath & "\Error.log"
        System.IO.File.AppendAllText(filename, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
        " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
    End Sub

End Class
