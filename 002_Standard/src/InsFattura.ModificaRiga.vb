' Edits the selected invoice line and keeps the summary grids in step, and fills TextBox13 from a
' lookup on the code chosen in ComboBox6. modificariga first takes the line's old amount, discount
' and total out of the matching rate row of DataGridView2 and out of the grand totals in
' DataGridView3. It then rewrites the line's cells from the edit controls and recomputes the line
' total. The ComboBox6 handler uses the form's shared OleDb connection, opening it if needed and
' closing it when done.
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System
Imports System.Data
Imports System.Math
Imports System.IO

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    Private Sub modificariga()
        ' Any run-time error jumps to Errore. A normal run also falls through to that label, where
        ' an Err.Number of 0 means nothing is reported.
        On Error GoTo Errore
        Dim indice As Integer
        indice = 0
        Dim valoreiva2 As Integer

        Dim valutaiva As String
        ' Cell 6 still holds the line's rate from before editing, and it picks which DataGridView2
        ' row receives the subtraction.
        valutaiva = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(6).Value.ToString

        ' Rates are compared as text against the four rate boxes on Principale, in order. If none
        ' matches, indice stays 0, so the first summary row is used, and valoreiva2 stays 0.
        If valutaiva = Principale.IVA1.Text Then
            indice = 0
            valoreiva2 = CInt(Principale.IVA1.Text)
        ElseIf valutaiva = Principale.IVA2.Text Then
            indice = 1
            valoreiva2 = CInt(Principale.IVA2.Text)
        ElseIf valutaiva = Principale.IVA3.Text Then
            indice = 2
            valoreiva2 = CInt(Principale.IVA3.Text)
        ElseIf valutaiva = Principale.IVA4.Text Then
            indice = 3
            valoreiva2 = CInt(Principale.IVA4.Text)
        End If

        Dim Imponibile, Imposta, Totale As Double

        ' Removes the line's old amount (cell 5), discount (cell 7) and total (cell 8) from the
        ' summary row before the cells are overwritten. Doing this after the rewrite would
        ' subtract the new values instead. Each result is rounded to 2 decimals, half away from
        ' zero.
        DataGridView2.Rows(indice).Cells(0).Value = Math.Round(DataGridView2.Rows(indice).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(indice).Cells(2).Value = Math.Round(DataGridView2.Rows(indice).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(indice).Cells(3).Value = Math.Round(DataGridView2.Rows(indice).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        ' Row 0 of DataGridView3 holds the overall discount and total, and it is reduced in the
        ' same way.
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        controlloartiva()
        Dim scrittura As String
        ' Split gives exactly one comma when the text has a decimal part. For example, "12,5"
        ' gives UBound 1 and no suffix, while "12" gives UBound 0, so ",00" is appended to the
        ' displayed value.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            scrittura = ""
        Else
            scrittura = ",00"
        End If
        Dim P1 As Double

        Dim Aliquota As Integer
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(3).Value = TextBox11.Text
        ' If TextBox12 cannot be parsed, P1 is left at 0. Cell 4 shows the price to 2 decimals,
        ' while cell 9 keeps the same input to 3 decimals, and the totals below read cell 9.
        Double.TryParse(TextBox12.Text, P1)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(4).Value = Math.Round(P1, 2, MidpointRounding.AwayFromZero).ToString + scrittura

        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(9).Value = Math.Round(P1, 3, MidpointRounding.AwayFromZero).ToString + scrittura
        ' Non-numeric rate text, such as an empty box, is stored as rate 0, the same as an
        ' explicit 0.
        If ComboBox3.Text = "0" Or IsNumeric(ComboBox3.Text) = False Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            scrittura = ""
        Else
            scrittura = ",00"
        End If

        ' CDbl raises an error for empty or non-numeric discount text. That sends control to
        ' Errore with the line only partly rewritten and the old totals already subtracted.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(7).Value = 1 * CDbl(TextBox14.Text) & scrittura

        ' Cell 5 is cell 1 times cell 4, and both cell values are converted implicitly for the
        ' multiplication.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(4).Value


        ' This value is only a starting point. The discount branch recomputes it, and the other
        ' branch writes cell 8 without using it.
        Imponibile = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim Quantita As Double
            Quantita = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(9).Value
            Dim Sconto, Prezzo As Double
            Sconto = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(7).Value
            Prezzo = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(1).Value
            Aliquota = DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(6).Value
            Imponibile = Math.Round((Quantita * Prezzo) - (Sconto), 2, MidpointRounding.AwayFromZero)
            ' Imposta is the VAT on the discounted net amount, rounded to 2 decimals. Totale below
            ' is computed on its own rather than as Imponibile plus Imposta.
            Imposta = Math.Round(Imponibile * Aliquota / 100, 2, MidpointRounding.AwayFromZero)
            ' Quantita reads cell 9 and Prezzo reads cell 1, so the names are the other way round
            ' from the columns. The formula expands to net plus VAT. For example, with cell 9 =
            ' 10, cell 1 = 2, discount 4 and rate 22: 20 + 16 × 0.22 − 4 = 19.52, which is
            ' net 16 plus VAT 3.52.
            Totale = Math.Round(((Quantita * Prezzo) + ((Quantita * Prezzo) - Sconto) * Aliquota / 100) - Sconto, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(8).Value = Totale
        Else
            Double.TryParse(TextBox12.Text, P1)
            P1 = Math.Round(P1, 3, MidpointRounding.AwayFromZero)
            ' With no discount, the total is P1 plus VAT on cell 9, rounded, then multiplied by
            ' cell 1. For example, with P1 = 10, cell 9 = 10, rate 22 and cell 1 = 3: 10 + 2.2 =
            ' 12.2, and 12.2 × 3 = 36.6.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(8).Value = Math.Round(Math.Round(P1 + (DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index.ToString).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
Errore:
        If Err.Number <> vbEmpty Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends the date, time, error number, form name and description to Error.log in the
            ' startup folder, creating the file if it does not exist.
            File.AppendAllText(Application.StartupPath + "\Error.log", Now.Day.ToString() & "/" & Now.Month.ToString() & "/" & Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' The connection is shared with the rest of the form, so it is opened only when it is
        ' closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sostituto As String
        Dim cmdString As String
        Dim objCommand As OleDbCommand

        Dim objReader As OleDbDataReader
        Sostituto = ComboBox6.Text
        cmdString = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        objCommand = New OleDbCommand(cmdString, objConnection)
        ' The selected text is passed as a positional OleDb parameter rather than being joined
        ' into the SQL.
        objCommand.Parameters.AddWithValue("?", Sostituto)
        Try
            objReader = objCommand.ExecuteReader
            ' Only the first column of the first returned row is read.
            objReader.Read()
            TextBox13.Text = objReader.Item(0).ToString
        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
            ' The connection is closed here whether or not this handler opened it.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

End Class
