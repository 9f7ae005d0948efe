' Enters invoice lines into DataGridView1 and keeps two sets of totals in step with them: four
' per-rate rows in DataGridView2, one for each of FIVA1–FIVA4, and one overall row in
' DataGridView3. Choosing an article in ComboBox5 loads its unit and price from the Materiale
' table. inserisciriga builds a row from the entry controls, and aggiornatotali then adds that
' last row into the totals. A right-click deletes a row and subtracts the same cells again.
' controlloartiva then sets ARTIVA and the exemption controls from the rates still present. Every
' routine depends on the same column layout of DataGridView1 and on the shared objConnection.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.ServiceModel
Imports System.Web
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.IO.Compression

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals, so it must run right after inserisciriga
    ''' has filled that row. A rate that matches none of FIVA1–FIVA4 leaves indiceIVA at 0, so the
    ''' amounts go into the first rate row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errorhandler
        Dim I As Integer, indiceIVA As Integer
        indiceIVA = 0
        
        Select Case ComboBox3.Text
            Case FIVA1
                indiceIVA = 0
                I = FIVA1
            Case FIVA2
                indiceIVA = 1
                I = FIVA2
            Case FIVA3
                indiceIVA = 2
                I = FIVA3
            Case FIVA4
                indiceIVA = 3
                I = FIVA4
        End Select

        ' DataGridView2 columns 0, 2 and 3 take the row's amount, discount and VAT-inclusive
        ' total; column 1 is not touched here.
        DataGridView2.Rows(indiceIVA).Cells(0).Value = (DataGridView2.Rows(indiceIVA).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Cell 7 holds a string built in inserisciriga; multiplying it by 1 makes it a number, so
        ' the + adds instead of joining text.
        DataGridView2.Rows(indiceIVA).Cells(2).Value = DataGridView2.Rows(indiceIVA).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(indiceIVA).Cells(3).Value = (DataGridView2.Rows(indiceIVA).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 keeps the overall discount and the overall VAT-inclusive total
        ' across all four rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' Execution also reaches this label when no error occurred; Err.Number is 0 then and nothing
' happens. On an error a message is shown and a line with date, time, error number and description
' is appended to Error.log in the application's startup folder.
errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Fills the new last row: 0 code, 1 quantity, 2 ComboBox5 text, 3 unit, 4 and 9 unit price, 5
    ''' amount, 6 rate, 7 discount, 8 total with VAT. Cell 8 is worked out one way when there is a
    ''' discount and another way when there is none.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errorhandler
        DataGridView1.Rows.Add(1)
        Dim Z
        ' Exactly one comma means the user typed decimals, so nothing is added; otherwise ",00" is
        ' appended, so a price typed as 10 is shown as "10,00". Z is decided from the raw text but
        ' appended to the rounded value.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            Z = ""
        Else
            Z = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text 'cod. articolo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'qta
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text 'um

        Dim prezzounitario As Double, scontoriga As Double, impostacolonna As Integer
        Dim prezzounitariopuro, prezzoscontoDIFF, impostaiva, importoivaDIFF As Double, importoDIFF

        Double.TryParse(TextBox12.Text, prezzounitario)

        ' Cell 4 keeps two decimals for display and for the amount in cell 5. Cell 9 keeps three
        ' decimals; the VAT total and CellClick read that one.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(prezzounitario, 2, MidpointRounding.AwayFromZero).ToString & Z
        'colonna prezzo ivato puro: prezzo inserito dall'utente, solo arrotondamento
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(prezzounitario, 3, MidpointRounding.AwayFromZero).ToString & Z

        ' A rate of "0" or a non-numeric rate is stored as 0 and marks the invoice as exempt
        ' through ARTIVA = 1.
        If ComboBox3.Text = "0" Or IsNumeric(ComboBox3.Text) = False Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        ' The same one-comma rule, applied to the discount text.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            Z = ""
        Else
            Z = ",00"
        End If
        'colonna sconto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * CDbl(TextBox14.Text)) & Z

        'colonna importo

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        'colonna imponibile
        scontoriga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        'colonna prezzo ivato aggiustato: arrotondato
        If CDbl(TextBox14.Text) <> 0 Then
            ' Any discount other than zero, including one below 1 such as 0,50, takes this
            ' branch.
            prezzounitariopuro = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            ' The discount covers the whole line, not one unit.
            prezzoscontoDIFF = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            ' impostacolonna is an Integer, so a rate is stored as a whole number.
            impostacolonna = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            ' From here prezzounitario holds the quantity, not a price.
            prezzounitario = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' Taxable amount of the line: unit price times quantity minus the discount, to two
            ' decimals.
            impostaiva = Math.Round(prezzounitariopuro * prezzounitario - prezzoscontoDIFF, 2, MidpointRounding.AwayFromZero)

            importoivaDIFF = Math.Round(impostaiva * impostacolonna / 100, 2, MidpointRounding.AwayFromZero)

            ' The discount is spread per unit before VAT is applied. Example: price 10, quantity
            ' 2, discount 1, rate 22 give (10 + (10 − 0,5) × 0,22) × 2 − 1 = 23,18, which is
            ' taxable 19 plus VAT 4,18.
            importoDIFF = Math.Round((prezzounitariopuro + (prezzounitariopuro - prezzoscontoDIFF / prezzounitario) * impostacolonna / 100) * prezzounitario - prezzoscontoDIFF, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = importoDIFF
        Else
            Double.TryParse(TextBox12.Text, prezzounitario)
            prezzounitario = Math.Round(prezzounitario, 3, MidpointRounding.AwayFromZero) ' prezzo senza sconto
            ' With no discount, the price plus VAT is rounded and then multiplied by the
            ' quantity. For example, price 10, rate 22, quantity 2 give
            ' round(10 + 2,20) × 2 = 24,40.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((prezzounitario + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If

errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Empties the entry fields for the next line; ComboBox5 keeps its value.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""

        ComboBox2.Text = ""
        ComboBox3.Text = ""

    End Sub

    ''' <summary>
    ''' Loads the current row back into the entry fields. TextBox12 gets the three-decimal price
    ''' from cell 9, not the rounded cell 4.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ' Reads CurrentRow rather than e.RowIndex.
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString

            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString


            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ' riempiiva runs before ComboBox3.Text is set from the row's rate.
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            ' Button2 stays visible until a right-click or cancellafattura hides it.
            Button2.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' A right-click, with confirmation, deletes the current row and reverses what aggiornatotali
    ''' added for it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errorhandler
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then

            Dim indiceIVA As Integer, withIVA As Integer, I As Integer
            indiceIVA = 0

            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Uses the same rate-to-index mapping as aggiornatotali, with the same fallback to
                ' index 0, so the subtraction hits the rate row the amounts were added to.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        indiceIVA = 0
                        withIVA = FIVA1
                    Case FIVA2
                        indiceIVA = 1
                        withIVA = FIVA2
                    Case FIVA3
                        indiceIVA = 2
                        withIVA = FIVA3
                    Case FIVA4
                        indiceIVA = 3
                        withIVA = FIVA4
                End Select

                ' Each difference is rounded to two decimals, so repeated adds and subtracts of
                ' Double values do not leave tiny remainders in the totals.
                DataGridView2.Rows(indiceIVA).Cells(0).Value = Math.Round(DataGridView2.Rows(indiceIVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indiceIVA).Cells(2).Value = Math.Round(DataGridView2.Rows(indiceIVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indiceIVA).Cells(3).Value = Math.Round(DataGridView2.Rows(indiceIVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' The row is removed only after the totals are updated, because the subtractions
                ' read it through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once the grid is empty, all totals are reset to "0,00" and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For I = 0 To 3
                        DataGridView2.Rows(I).Cells(0).Value = "0,00"
                        DataGridView2.Rows(I).Cells(2).Value = "0,00"
                        DataGridView2.Rows(I).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    Button6.Enabled = False
                End If
            End If
            ' Button2 is hidden on every right-click, whether or not the deletion was confirmed.
            Button2.Visible = False
        End If
        ' Runs on every mouse press on the grid, not only on deletions, so the exemption controls
        ' follow the current rows.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

errorhandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else

        End If

    End Sub

    ''' <summary>
    ''' Sets ARTIVA and shows or hides ComboBox6, TextBox13, Label17 and Label18 to match the rates
    ''' in the grid.
    ''' </summary>
    Private Sub controlloartiva()
        'controlla se nella fattura è necessario mostrare il tipo di reso
        Dim I As Integer

        ' Stops at the first row with rate "0". If there is none, the state set by the last row
        ' stays. With an empty grid the state is reset to not exempt.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For I = 0 To DataGridView1.RowCount - 1
            ' Exempt rows hold the number 0 in cell 6; the late-bound comparison converts "0" to a
            ' number, so those rows match.
            If DataGridView1.Rows(I).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For 'se trova un articolo senza iva esce dalla routine e setta a totale esente
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Empties DataGridView1, zeroes all four rate rows and the overall totals, and then clears the
    ''' customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        Dim I As Integer

        DataGridView1.Rows.Clear()
        ' Rows 0–3 are the rate rows that FIVA1–FIVA4 map to.
        For I = 0 To 3

            DataGridView2.Rows(I).Cells(0).Value = "0,00"
            DataGridView2.Rows(I).Cells(2).Value = "0,00"
            DataGridView2.Rows(I).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"


        cancelladaticliente()
        Button2.Visible = False
    End Sub

    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""

    End Sub

    ''' <summary>
    ''' Swallowing every key press stops typing, so ComboBox4 changes only through its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only if Button3 and Button5 are both enabled at the moment the
        ' selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, so settings from an earlier dialog are not kept.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Looks up the chosen article and fills in its unit and net price, which inserisciriga then
    ''' reads from TextBox11 and TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errorhandler
        ' The shared connection is opened only if it is closed, and it is closed again at the end
        ' of the lookup.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim CODART As String
        CODART = ComboBox5.Text

        ' The article code is passed as a parameter, not joined into the SQL text.
        sql = "SELECT * FROM Materiale WHERE CodInterno=@codart"
        Dim objCommand As New MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@codart", CODART)
        Dim objDataReader1 As MySqlDataReader = objCommand.ExecuteReader()
        ' The result of Read is not checked; if no article matches, reading Item raises an error
        ' and the handler runs.
        objDataReader1.Read()
        ' Columns are read by position, so they depend on the column order of Materiale returned
        ' by SELECT *.
        TextBox11.Text = objDataReader1.Item(1).ToString 'um
        TextBox12.Text = objDataReader1.Item(3).ToString 'prezzo netto
        objDataReader1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errorhandler:
        If Err.Number Then
            ' The reader and the shared connection are closed before the message, so neither is
            ' left open after an error.
            If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then objDataReader1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else

        End If
    End Sub

End Class
