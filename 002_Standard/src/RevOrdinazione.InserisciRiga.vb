' Keeps the line items of an order-editing form and their running totals. Entry fields become a
' row of DataGridView1, and the totals stay in step with the lines. The totals are the per-rate
' rows of DataGridView2, picked by FIVA1 to FIVA4, and the grand totals in DataGridView3. Totals
' are added when a line is inserted and subtracted when one is deleted. inserisciriga must run
' before aggiornatotali, which reads the last grid row. Picking an article code fills description
' and price from the Materiale table over the shared objConnection. ARTIVA and the VAT-free
' controls follow whether any line has rate "0". Cells hold comma-decimal text and numbers mixed,
' relying on late-bound conversion.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Data
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds the last grid line into the totals. Its amount, discount and total go into cells 0, 2
    ''' and 3 of the DataGridView2 row for its rate. Its discount and total also go into the two
    ''' DataGridView3 grand totals. The rate is taken from ComboBox3 rather than from the row, so
    ''' ComboBox3 must still hold that line's rate when this runs.
    ''' </summary>
    Private Sub aggiornatotali()

        ' On an error, control jumps to UsageError. On a normal run it falls through to the same
        ' label, where Err.Number is 0 and nothing is reported.
        On Error GoTo UsageError

        Dim r As Integer
        Dim iva As Integer = 0
        ' The four rate rows are indexed 0 to 3 in the order FIVA1 to FIVA4. A text matching none
        ' of them leaves iva at 0, so the first row is updated.
        Select Case ComboBox3.Text
            Case FIVA1
                iva = 0
                r = FIVA1
            Case FIVA2
                iva = 1
                r = FIVA2
            Case FIVA3
                iva = 2
                r = FIVA3
            Case FIVA4
                iva = 3
                r = FIVA4

        End Select
        DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' The * 1 turns discount text such as "2,00" into a number first. Without it, two strings
        ' could meet, for instance after a reset to "0,00", and + would join them instead of
        ' adding.
        DataGridView2.Rows(iva).Cells(2).Value = (DataGridView2.Rows(iva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1))
        '---------------------------------------------------------------
UsageError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log beside the executable, with day/month/year,
            ' hour:minute, error number, Err.Erl and the description.
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Appends a grid line from the entry fields and fills its derived cells. Cell 5 is quantity
    ''' times price, 7 the discount, 8 the line total with VAT after discount, and 9 the price to
    ''' three decimals. The totals are left to aggiornatotali.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo UsageError
        Dim DecR As Object
        ' CDbl raises an error on an empty or non-numeric discount, jumping to the handler before
        ' any row is added. The discount field must therefore hold a number, even 0.
        Dim sconto As Double = CDbl(TextBox14.Text)
        DataGridView1.Rows.Add(1)
        ' DecR pads whole numbers. "12,5" splits into two parts (UBound 1) and gets no suffix,
        ' while "12" gets ",00", so cell 4 shows "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            DecR = ""
        Else
            DecR = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim prezzo As Double
        ' TryParse leaves prezzo at 0 when the text is not a number, so a bad price yields a
        ' zero-priced line rather than an error.
        Double.TryParse(TextBox12.Text, prezzo)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(prezzo, 2, MidpointRounding.AwayFromZero).ToString & DecR
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero).ToString & DecR
        ' A rate of "0" marks a VAT-free line. The cell gets the number 0, ARTIVA becomes 1 and
        ' ComboBox6 is locked; controlloartiva later derives the same state from the grid.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            DecR = ""
        Else
            DecR = ",00"
        End If
        ' Same padding for the discount: "2" becomes "2,00" and "2,5" stays as is. The * 1
        ' converts the text to a number before DecR is joined on.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (TextBox14.Text * 1) & DecR
        ' Both cells hold text here, and the late-bound * converts them to numbers, so quantity
        ' "4" and price "10,00" give 40.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim var1, varprezzop, varq, varprezzopo, var4 As Double
        Dim var3 As Object
        Dim var2 As Integer
        var1 = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Any discount other than 0, one below 1 such as 0,50 as well, takes this branch.
        If sconto <> 0 Then
            varprezzop = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value()
            varq = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value())
            varprezzopo = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value())

            ' The rate cell is converted to Integer, so a rate with decimals is rounded to a whole
            ' number here.
            var2 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            var1 = Math.Round(varprezzop * varprezzopo - varq, 2, MidpointRounding.AwayFromZero)
            var4 = Math.Round(var1 * var2 / 100, 2, MidpointRounding.AwayFromZero)
            ' Gives net after discount plus VAT on that net. The discount is spread per unit (q/n)
            ' to reduce the taxed price, then taken off the gross. Example: price 10, discount 2,
            ' quantity 4, rate 20 gives 10 − 0,5 = 9,5 and VAT 1,9. Then (10 + 1,9) × 4 = 47,6,
            ' and minus 2 gives 45,6, which is 38 net plus 7,6 VAT.
            var3 = Math.Round(((varprezzop + (varprezzop - (varq / varprezzopo)) * var2 / 100) * varprezzopo) - varq, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = var3
        Else
            Double.TryParse(TextBox12.Text, prezzo)
            prezzo = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero)
            ' With no discount, the unit price with VAT is rounded to cents before multiplying by
            ' the quantity. Example: price 1,235 at rate 22 gives 1,5067, rounded to 1,51, times 3
            ' = 4,53, where rounding the whole product would give 4,52.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((prezzo + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If

        '---------------------------------------------------------------
UsageError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Empties the entry fields for the next line; ComboBox5 keeps its article code.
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
    ''' Copies the current line back into the entry fields for editing. The price comes from cell 9,
    ''' the three-decimal copy, not the rounded cell 4. Button2 is shown while a line is loaded; the
    ''' right-click handler and cancellafattura hide it.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If DataGridView1.RowCount = 0 Then
        Else

            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString

            Button2.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' A right click asks to delete the CurrentRow line. On confirmation its amounts are subtracted
    ''' from its rate row and from the grand totals, then the line is removed. controlloartiva runs
    ''' after every mouse press, whatever the button.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo UsageError

        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then

            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim iv As Integer = 0
                Dim ivapos As Integer
                ' The rate is matched against FIVA1 to FIVA4, as in aggiornatotali, so the
                ' subtraction hits the row that the addition did.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        iv = 0
                        ivapos = 0
                    Case CStr(FIVA2)
                        iv = 1
                        ivapos = 4
                    Case CStr(FIVA3)
                        iv = 2
                        ivapos = 10
                    Case CStr(FIVA4)
                        iv = 3
                        ivapos = 20

                End Select
                ' Mirrors the additions of aggiornatotali, rounding each total to cents. The
                ' late-bound - converts text cells such as "2,00" to numbers.
                DataGridView2.Rows(iv).Cells(0).Value = Math.Round((DataGridView2.Rows(iv).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iv).Cells(2).Value = Math.Round((DataGridView2.Rows(iv).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iv).Cells(3).Value = Math.Round((DataGridView2.Rows(iv).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last line goes, all totals are reset to "0,00" text and Button6 is
                ' disabled so it cannot be pressed with no lines.
                If DataGridView1.Rows.Count = 0 Then
                    Dim i As Integer
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If


            ' Button2 is hidden on any right click with lines, whether or not the deletion was
            ' confirmed.
            Button2.Visible = False
        End If
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

UsageError:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first row whose rate is "0" and shows the VAT-free controls. Without such a
    ''' row, the settings from the last row's check remain. With no rows, ARTIVA is reset to 0 and
    ''' ComboBox6 enabled.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
        End If
        For i = 0 To DataGridView1.RowCount - 1
            ' Cell 6 may hold the number 0 set by inserisciriga or the text copied from ComboBox3.
            ' The late-bound = compares a number with "0" numerically, so both forms match.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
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
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties the whole order: lines, the four rate rows, the grand totals and the customer
    ''' fields.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim i As Integer
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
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

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Swallows every keystroke, so ComboBox4 changes only by picking from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while Button3 and Button5 are both enabled.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new PrintDialog replaces the old one on each click, so choices from a previous showing
        ' are not kept.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Fills the description (column 1) and price (column 4) fields from the first Materiale row
    ''' with the chosen internal code. OleDb fills the ? placeholder by position, not by name. If no
    ''' row matches, reading a column raises an error, and the handler closes the connection.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo UsageError
        ' The shared connection is opened when closed and closed again after the read, even if it
        ' was already open on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Cstring As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader

        Cstring = ComboBox5.Text
        Dim qy As String = "SELECT * FROM Materiale WHERE CodInterno=?"
        objCommand = New OleDbCommand(qy, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", Cstring)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        TextBox11.Text = objReader(1).ToString
        ' This price text later feeds the comma check and parsing in inserisciriga.
        TextBox12.Text = objReader(4).ToString

        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


UsageError:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Runs emettifattura and then reports the order as modified.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub
End Class
