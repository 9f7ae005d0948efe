' Edits the selected row of DataGridView1 from the form's input controls and keeps the per-rate
' rows of DataGridView2 and the totals row of DataGridView3 in step, and fills TextBox13 from the
' ARTIVA table. modificariga first takes the old row's amounts out of the summary grids, then
' rewrites the row and recomputes its amount and VAT-inclusive total. Any error jumps to a handler
' that shows a message and appends to Error.log; grid cells changed before the error stay changed.
' The ComboBox6 handler opens the shared connection for one lookup and closes it again.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.OleDb

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by modificariga when the rate "0" is chosen.
    ''' </summary>
    Dim ARTIVA As Object

    Private Sub modificariga()

        On Error GoTo DbErrorHandler

        'MODIFICA RICEVUTA//////////////

        Dim riga As Integer = 0
        Dim valoreivascelto As Integer
        Dim PREZZOLORDONOIVA, TOTALELORDONOIVA As Double
        Dim totalelordo2 As Double
        Dim imposta As Double
        Dim totaleivato As Object
        Dim concetto As String
        concetto = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        ' The old row's rate, read as text from cell 6, picks which of the four rows of
        ' DataGridView2 holds its subtotals; if no rate matches, riga stays 0 and the first row is
        ' used.
        If concetto = CStr(FIVA1) Then
            riga = 0
            valoreivascelto = FIVA1
        ElseIf concetto = CStr(FIVA2) Then
            riga = 1
            valoreivascelto = FIVA2
        ElseIf concetto = CStr(FIVA3) Then
            riga = 2
            valoreivascelto = FIVA3
        ElseIf concetto = CStr(FIVA4) Then
            riga = 3
            valoreivascelto = FIVA4
        End If

        ' Removes the old row's share before the row is overwritten: cell 5 (quantity times
        ' price), cell 7 (discount) and cell 8 (VAT-inclusive total) come off the rate row, and
        ' discount and total come off DataGridView3. This has to run first, because the cells are
        ' replaced below.
        DataGridView2.Rows(riga).Cells(0).Value = Math.Round((DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero) 'clear vecchio riva
        DataGridView2.Rows(riga).Cells(2).Value = Math.Round((DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)        'clear vecchio riva
        DataGridView2.Rows(riga).Cells(3).Value = Math.Round((DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)        'clear vecchio riva
        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)        'clear vecchio riva
        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)        'clear vecchio riva

        'PRENDO LE DESCRIZIONI E LE AGGIORNO (RIQUADRO DI SINISTRA)
        controlloartiva()


        Dim [decimal] As Object
        ' A price with exactly one comma, such as "12,5", gets no suffix. A price with no comma,
        ' such as "12", gets ",00", so cell 4 reads "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            [decimal] = ""
        Else
            [decimal] = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text '21-02-2017
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' A price that does not parse leaves PREZZOLORDONOIVA at 0.
        Double.TryParse(TextBox12.Text, PREZZOLORDONOIVA)

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(PREZZOLORDONOIVA, 2, MidpointRounding.AwayFromZero).ToString & [decimal]

        ' Cell 9 keeps the price to three decimals, and both total calculations below read it.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(PREZZOLORDONOIVA, 3, MidpointRounding.AwayFromZero).ToString & [decimal]  ' inserisco totale iva  PREZZO FINALE?...

        ' Rate "0" stores 0 in cell 6 and disables ComboBox6. Any other text is stored as typed.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            [decimal] = ""
        Else
            [decimal] = ",00"
        End If
        ' Multiplying the text by 1 forces a numeric conversion. A non-numeric discount therefore
        ' raises an error and jumps to DbErrorHandler after cells 0 to 4 and 9 have already been
        ' rewritten.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = CDbl(TextBox14.Text * 1) & [decimal] 'scontoriga


        ' Cell 5 is quantity (cell 1) times the two-decimal price (cell 4), converted late-bound
        ' from the cell contents.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = _
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        TOTALELORDONOIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any nonzero discount, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim totalenettodopoextra As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            Dim vecchiosginoriga1 As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            Dim quantita As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim valoreiva As Integer = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            totalelordo2 = Math.Round(totalenettodopoextra * quantita - vecchiosginoriga1, 2, MidpointRounding.AwayFromZero)
            imposta = Math.Round(totalelordo2 * valoreiva / 100, 2, MidpointRounding.AwayFromZero)
            ' Equals (price × quantity − discount) × (1 + rate/100). For example, price 10,
            ' quantity 2, discount 4 and rate 22 give (10 + (10 − 2) × 0.22) × 2 − 4 = 19.52, so
            ' the rate applies after the discount.
            totaleivato = Math.Round(((totalenettodopoextra + ((totalenettodopoextra - (vecchiosginoriga1 / quantita)) * valoreiva / 100)) * quantita) - vecchiosginoriga1, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = totaleivato
        Else
            Double.TryParse(TextBox12.Text, PREZZOLORDONOIVA)
            Dim prezzoivatomq As Double
            prezzoivatomq = Math.Round(PREZZOLORDONOIVA, 3, MidpointRounding.AwayFromZero)
            PREZZOLORDONOIVA = (prezzoivatomq)
            ' Reached only with no discount. For example, price 10, VAT 22 and quantity 3 give
            ' 12.20 * 3 = 36.60.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round(PREZZOLORDONOIVA + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


' Normal flow also falls through to this label, so the Err.Number test separates success from
' failure.
DbErrorHandler: 'ERROR HANDLING
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logFilePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFilePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            'Elaborazione Riuscita
        End If

    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' The connection is opened only when closed and is closed again at the end, so it is left
        ' closed even if it was open on entry.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cognome As String = ComboBox6.Text
        Dim Sql As Object = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        Dim objCommand As New System.Data.OleDb.OleDbCommand(Sql, objConnection)
        ' OleDb binds parameters by position to the ?, so the name "@ARTIVA" is not used for
        ' matching.
        objCommand.Parameters.AddWithValue("@ARTIVA", cognome)
        Dim objReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader
        ' Only the first matching row is read, and its CONTENUTO value goes to TextBox13.
        objReader.Read()
        TextBox13.Text = objReader(0).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

End Class
