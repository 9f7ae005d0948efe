' Builds the invoice line grid and keeps the per-rate and invoice-wide totals beside it in step.
' inserisciriga turns the input controls into a new DataGridView1 row with computed amounts.
' aggiornatotali then adds that last row into the DataGridView2 row chosen by matching the rate
' against FIVA1 to FIVA4, and into DataGridView3. Right-click deletion subtracts the same cells
' back before removing the row, and controlloartiva keeps ARTIVA and the exemption controls
' matched to the rows' rates. Many cells hold text such as "12,00", so arithmetic on them depends
' on late-bound conversion.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Imports System.Data

Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the newest DataGridView1 row into the totals, so it has to run after inserisciriga has
    ''' filled that row, and once per row. A rate matching none of FIVA1 to FIVA4 leaves indice at
    ''' 0, so those amounts land in the first rate row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ErrHandler
        Dim iva As Integer
        Dim indice As Integer = 0
        Select Case (ComboBox3.Text)
            Case FIVA1
                indice = 0
                iva = FIVA1
            Case FIVA2
                indice = 1
                iva = FIVA2
            Case FIVA3
                indice = 2
                iva = FIVA3
            Case FIVA4
                indice = 3
                iva = FIVA4
        End Select

        ' Cells 5, 7 and 8 of the new row (gross amount, discount, amount with VAT) go into cells
        ' 0, 2 and 3 of the rate row; cell 1 is not touched here.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the new value by 1 turns its text into a number, so + adds instead of
        ' joining strings.
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 holds invoice-wide sums: cell 0 the discounts, cell 1 the amounts
        ' with VAT.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
' Reached both by falling through and after an error. Err.Number is 0 on the normal path, so the
' message and log entry appear only on failure, and any updates after the failing statement are
' skipped.
ErrHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
            vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application folder, holding
            ' day/month/year, hour and minute, the error number, the Erl value and the
            ' description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
    (DateTime.Now.Hour) & ":" & (DateTime.Now.Minute) & " - Error Number: " & Err.Number & _
    " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
    Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Appends and fills one DataGridView1 row from the input controls; it leaves the totals grids
    ''' alone.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrHandler
        DataGridView1.Rows.Add(1)
        Dim zeri As Object

        ' A price with exactly one comma keeps its rounded text as is; otherwise ",00" is
        ' appended, so "12" becomes "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            zeri = ""
        Else
            zeri = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim arti As Double
        ' A price that does not parse leaves arti at 0, so cells 4 and 9 show a zero amount.
        Double.TryParse(TextBox12.Text, arti)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(arti, 2, MidpointRounding.AwayFromZero)).ToString & zeri
        ' Cell 9 keeps three decimals and feeds the VAT amounts below, while the two-decimal cell
        ' 4 feeds the gross amount.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(arti, 3, MidpointRounding.AwayFromZero)).ToString & zeri

        ' A rate of "0" or any non-numeric text, an empty box included, stores rate 0, sets ARTIVA
        ' to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Or IsNumeric(ComboBox3.Text) = False Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1

            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            zeri = ""
        Else
            zeri = ",00"
        End If

        ' An empty or non-numeric discount makes CDbl raise, jumping to ErrHandler with the row
        ' already added and only partly filled.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = CDbl(TextBox14.Text) * 1 & zeri
        ' Cell 5 is quantity times the two-decimal price, both converted from text at run time.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim totrigasenzaiva As Double = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        Dim impbene As Double
        ' Any discount other than zero, including one below 1, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim unita, qnt As Double
            Dim impivabene As Object
            Dim iva As Integer
            unita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            impbene = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            qnt = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            Dim qui As Double = Math.Round(unita * qnt - impbene, 2, MidpointRounding.AwayFromZero)
            Dim impiva As Double = Math.Round((qui * iva / 100), 2, MidpointRounding.AwayFromZero)
            ' VAT applies to the price less each unit's share of the discount, and the discount is
            ' subtracted afterwards. With unita 10, qnt 2, impbene 4 and iva 22: 10 - 4/2 = 8,
            ' then 8 × 22 / 100 = 1.76, then (10 + 1.76) × 2 - 4 = 19.52. That equals 16 net plus
            ' 3.52 VAT.
            impivabene = Math.Round(((unita + (unita - impbene / qnt) * iva / 100) * qnt - impbene), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = impivabene
        Else
            ' With no discount, the unit price plus VAT is rounded to cents before it is
            ' multiplied by quantity. For a price of 12.345, rate 22 and quantity 3: 12.345 +
            ' 2.7159 = 15.0609, which rounds to 15.06, and 15.06 × 3 gives 45.18.
            Double.TryParse(TextBox12.Text, arti)
            arti = Math.Round(arti, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(arti + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

ErrHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
                   vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
    (DateTime.Now.Hour) & ":" & (DateTime.Now.Minute) & " - Error Number: " & Err.Number & _
    " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
    Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clears the line inputs; ComboBox5 keeps its value.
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
    ''' Copies the current row back into the inputs for editing and shows Button2. The price box
    ''' gets the three-decimal cell 9, not cell 4, and the row used is CurrentRow rather than the
    ''' index in e.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If DataGridView1.RowCount = 0 Then
        Else
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ' riempiiva runs before ComboBox3 receives the row's rate.
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button2.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' On a confirmed right click, removes the current row and undoes what aggiornatotali added for
    ''' it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo ErrHandler
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            ' The prompt shows cell 2, which inserisciriga fills from ComboBox5.
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & (DataGridView1.CurrentRow.Cells(2).Value), vbYesNo) = vbYes Then
                Dim iva2 As Integer
                Dim iva As Integer = 0
                ' Uses the same rate-to-row mapping as aggiornatotali, with unmatched rates going
                ' to row 0, so the subtraction hits the row the amounts were added to.
                Select Case (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString)
                    Case FIVA1
                        iva = 0
                        iva2 = FIVA1
                    Case FIVA2
                        iva = 1
                        iva2 = FIVA2
                    Case FIVA3
                        iva = 2
                        iva2 = FIVA3
                    Case FIVA4
                        iva = 3
                        iva2 = FIVA4
                End Select

                ' These read the current row, so they must come before RemoveAt; each result is
                ' rounded to two decimals.
                DataGridView2.Rows(iva).Cells(0).Value = Math.Round(DataGridView2.Rows(iva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iva).Cells(2).Value = Math.Round(DataGridView2.Rows(iva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iva).Cells(3).Value = Math.Round(DataGridView2.Rows(iva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last row is gone, the four rate rows and both invoice totals become
                ' "0,00" text, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim a As Integer = 0
                    Do
                        DataGridView2.Rows(a).Cells(0).Value = "0,00"
                        DataGridView2.Rows(a).Cells(2).Value = "0,00"
                        DataGridView2.Rows(a).Cells(3).Value = "0,00"
                        a = a + 1
                    Loop Until a > 3

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    Button6.Enabled = False

                End If
            End If
            ' Button2 is hidden on every right click while rows exist, even when deletion is
            ' declined.
            Button2.Visible = False

        End If

        ' Runs on every mouse down, left clicks included, unless an error jumped past it;
        ' sistemadecimaliMOD runs only while rows remain.
        controlloartiva()

        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

ErrHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
            vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
    (DateTime.Now.Hour) & ":" & (DateTime.Now.Minute) & " - Error Number: " & Err.Number & _
    " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
    Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Sets ARTIVA from the cell 6 rates and shows or hides ComboBox6, TextBox13, Label17 and
    ''' Label18 together.
    ''' </summary>
    Private Sub controlloartiva()
        Dim a As Integer = 0
        ' Exit For stops at the first row with rate "0", so ARTIVA is 1 whenever any row has zero
        ' VAT. Otherwise the state comes from the last row. With an empty grid the state is reset
        ' to not exempt.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For a = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(a).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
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
        If MsgBox("Cancellare tutte le righe della fattura?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Removes all rows and writes "0,00" into DataGridView2 rows 0 to 3 and the DataGridView3
    ''' totals, so DataGridView2 needs at least four rows. It also clears the customer fields and
    ''' hides Button2.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim a As Integer = 0
        Do
            DataGridView2.Rows(a).Cells(0).Value = "0,00"
            DataGridView2.Rows(a).Cells(2).Value = "0,00"
            DataGridView2.Rows(a).Cells(3).Value = "0,00"
            a = a + 1
        Loop Until a > 3
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Empties the customer text boxes.
    ''' </summary>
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
        ' Discards every typed key, so ComboBox4 changes only by picking from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled when the selection
        ' changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each click replaces PrintDialog1 with a new instance.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Looks up the chosen article code and fills description and price. The connection is closed
    ''' on every path, even when it was already open on entry.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim OLERes As System.Data.OleDb.OleDbDataReader
        'Create Command 

        Dim strcd As String

        Dim Selectsql As String
        strcd = ComboBox5.Text
        ' OleDb binds ? parameters by position, so the name passed to AddWithValue does not take
        ' part in matching.
        Selectsql = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim Cmd As New System.Data.OleDb.OleDbCommand(Selectsql, objConnection)
        Cmd.Parameters.AddWithValue("@CodInterno", strcd)
        OLERes = Cmd.ExecuteReader
        ' When no row matches, Read returns False and OLERes(1) raises, sending control to
        ' ErrHandler with both boxes unchanged.
        OLERes.Read()

        ' Column 1 fills the description box and column 3 fills the price box that inserisciriga
        ' reads.
        TextBox11.Text = OLERes(1).ToString
        TextBox12.Text = OLERes(3).ToString
        OLERes.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


ErrHandler:
        ' Runs on both the normal and the error path; OLERes is Nothing if the error came before
        ' ExecuteReader returned.
        If OLERes IsNot Nothing AndAlso Not OLERes.IsClosed Then OLERes.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & _
            vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
    (DateTime.Now.Hour) & ":" & (DateTime.Now.Minute) & " - Error Number: " & Err.Number & _
    " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
    Err.Description & vbNewLine)
        Else
        End If
    End Sub
End Class
