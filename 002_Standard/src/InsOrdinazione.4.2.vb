' Edits an order line: modificariga copies the edit fields back into the selected row of
' DataGridView1 and recomputes that row's gross amount and its total with tax. Before it
' overwrites the row, it takes the row's old amounts out of one of four per-rate rows in
' DataGridView2 and out of the overall totals row in DataGridView3. The row's rate text in cell 6
' picks the DataGridView2 row by matching it against IVA1 to IVA4 on the Principale form. Errors
' are shown in a message box and appended to Error.log in the startup folder. A click on an empty
' grid shows how to add a line, and choosing a ComboBox6 item fills TextBox13 with the CONTENUTO
' value stored in the ARTIVA table.
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.IO

Imports Microsoft.Office.Interop

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a current row in DataGridView1, since every step reads or writes
    ''' DataGridView1.CurrentRow; with none selected the first access raises an error and control
    ''' jumps to Errore before anything changes.
    ''' </summary>
    Private Sub modificariga()
        ' Any error after the subtractions below leaves the totals already reduced while the row
        ' is only partly rewritten.
        On Error GoTo Errore

        Dim codicec
        Dim pedice As Integer
        Dim aliqiva As Integer
        Dim PrezzoManuale As Integer
        Dim Sconto4Datagrid As Double
        Dim Prezzo4datagrid As Double
        Dim Qta As Double
        Dim STRING1 As String
        Dim totale4datagrid As Double
        ' Cell 6 is read before the row is rewritten because the old rate decides which
        ' DataGridView2 row loses the old amounts.
        String1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

        'Recupera l'iva 
        'Fornitore
        If STRING1 = Principale.IVA1.Text Then
            ' IVA1 to IVA4 map to rows 0 to 3; if the text matches none of them, pedice keeps its
            ' default 0 and the first row is adjusted.
            pedice = 0
            aliqiva = Principale.IVA1.Text
        ElseIf STRING1 = Principale.IVA2.Text Then
            pedice = 1
            aliqiva = Principale.IVA2.Text
        ElseIf STRING1 = Principale.IVA3.Text Then
            pedice = 2
            aliqiva = Principale.IVA3.Text
        ElseIf STRING1 = Principale.IVA4.Text Then
            pedice = 3
            aliqiva = Principale.IVA4.Text
        End If
        ' CDbl raises an error on empty or non-numeric text, which reaches Errore before any total
        ' is touched.
        Dim scontoInserito As Double = CDbl(TextBox14.Text)
        ' Takes the row's old gross (cell 5), discount (cell 7) and total with tax (cell 8) off
        ' its rate row; this must come before the cells are overwritten, and this method does not
        ' add the new values back itself.
        DataGridView2.Rows(pedice).Cells(0).Value = Math.Round((DataGridView2.Rows(pedice).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(pedice).Cells(2).Value = Math.Round((DataGridView2.Rows(pedice).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(pedice).Cells(3).Value = Math.Round((DataGridView2.Rows(pedice).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

        'Cliente
        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        ' DataGridView3 row 0 holds the overall discount and total, reduced the same way.
        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        controlloartiva()
        ' Split returns one element more than there are commas, so exactly one comma means the
        ' price already has decimals; otherwise ",00" is appended, turning "12" into "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            codicec = ""
        Else
            codicec = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text

        ' On text that doesn't parse, TryParse sets Prezzo4datagrid to 0 instead of raising an
        ' error.
        Double.TryParse(TextBox12.Text, Prezzo4datagrid)


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(Prezzo4datagrid, 2, MidpointRounding.AwayFromZero) & (codicec)
        ' Cell 4 shows the price to 2 decimals, cell 9 keeps it to 3.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(Prezzo4datagrid, 3, MidpointRounding.AwayFromZero) & codicec

        ' A rate of "0" stores 0, sets ARTIVA to 1 and disables ComboBox6; any other rate text is
        ' copied unchanged.
        If Me.ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = Me.ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            codicec = ""
        Else
            codicec = ",00"

        End If
        ' Multiplying by 1 turns the discount text into a number before the suffix is appended.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = (1 * TextBox14.Text) & (codicec)

        ' Gross amount: quantity in cell 1 times the new price in cell 4.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value


        Sconto4Datagrid = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value


        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then


            Prezzo4datagrid = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            Sconto4Datagrid = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            Qta = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            ' Assigning to an Integer makes the rate from cell 6 a whole number.
            PrezzoManuale = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value

            Dim InserimentoDiglisconti As Double, RicavaSconto1 As Double, TotaleDglSconto
            InserimentoDiglisconti = Math.Round((Prezzo4datagrid * Qta) - Sconto4Datagrid, 2, MidpointRounding.AwayFromZero)
            RicavaSconto1 = Math.Round(InserimentoDiglisconti * PrezzoManuale / 100, 2, MidpointRounding.AwayFromZero)
            ' Adds tax on the discounted unit price, then removes the discount: price 10, qty 2,
            ' discount 4, rate 22 gives 10 - 4/2 = 8, tax 1.76, (10 + 1.76) * 2 - 4 = 19.52, that
            ' is 16 net plus 3.52 tax.
            TotaleDglSconto = Math.Round(((Prezzo4datagrid + ((Prezzo4datagrid - (Sconto4Datagrid / Qta)) * (PrezzoManuale) / 100)) * Qta) - Sconto4Datagrid, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = TotaleDglSconto

        Else

            ' With no discount, the price is parsed again and rounded to 3 decimals; price plus
            ' tax on cell 4, minus cell 7, is rounded to 2 decimals and then multiplied by
            ' quantity, so price 10, rate 22, qty 3 gives 12.2 per unit and 36.6 in cell 8.
            Double.TryParse(TextBox12.Text, Prezzo4datagrid)
            Prezzo4datagrid = Math.Round(Prezzo4datagrid, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(Math.Round((Prezzo4datagrid) + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * ((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If

        ' On the normal path this logs only if Err.Number is still set, with the same message as
        ' Errore.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Log entry: day/month/year, hour:minute, error number, the Erl value, form name and
            ' description, appended to Error.log in the executable's folder.
            Dim arguments = New String() {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
                                         Date.Now.Hour & ":" & _
                                         Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & _
                                         Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
                                         Err.Description & vbCrLf}

            Dim percorsoOutput As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoOutput, String.Concat(arguments))


        End If
        ' Keeps the normal path from falling into the Errore handler.
        Exit Sub
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim arguments = New String() {DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
                                         Date.Now.Hour & ":" & _
                                         Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & _
                                         Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
                                         Err.Description & vbCrLf}

            Dim percorsoOutput As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorsoOutput, String.Concat(arguments))
        End If
        Exit Sub

    End Sub


    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The hint is shown only for an empty grid; clicks on a grid with rows do nothing here.
        If DataGridView1.RowCount = 0 Then

            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)

        End If
    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Opened only if closed, but the connection is closed at the end even when it was already
        ' open beforehand.
        If Me.objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim co As String
        co = ComboBox6.Text

        Dim sqlcommand As OleDb.OleDbCommand
        Dim datareader As OleDb.OleDbDataReader
        Dim sqlquery
        ' OleDb uses positional "?" placeholders, so the parameter name is ignored and only the
        ' order of AddWithValue calls matters.
        sqlquery = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"

        sqlcommand = New OleDb.OleDbCommand(sqlquery, objConnection)
        sqlcommand.Parameters.AddWithValue("@ARTIVA", co)

        datareader = sqlcommand.ExecuteReader

        ' Only the first matching record is used; no match clears TextBox13.
        If datareader.Read() Then
            TextBox13.Text = datareader(0).ToString
        Else
            TextBox13.Text = ""
        End If

        ' The reader is closed before the connection, which an open reader would keep busy.
        datareader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

End Class
