' Edits one invoice line in the current row of DataGridView1 and keeps two totals grids in step
' with it. DataGridView2 holds one row per VAT rate, FIVA1 to FIVA4, and DataGridView3 holds grand
' totals. modificariga takes the row's old amounts out of the totals under the rate stored in cell
' 6, rewrites the row from the form fields and recomputes its amounts. aggiornatotaliMOD adds the
' row's amounts back under the rate in ComboBox3. sistemadecimaliMOD pads the comma-decimal text
' in the row and in both grids, and the ComboBox6 handler fills TextBox13 from the ARTIVA table.
Imports System
Imports MySql.Data.MySqlClient
Imports System.Data
Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' modificariga copies its text into cell 2 of the edited row.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Adds the current row's cells 5, 7 and 8 to the DataGridView2 row for the rate in ComboBox3,
    ''' and adds cells 7 and 8 to DataGridView3. The totals match the row only when this runs after
    ''' modificariga on the same current row, because modificariga has already subtracted the old
    ''' amounts.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo MYERR
        ' If ComboBox3 matches none of the four rates, riga stays 0, which is also the FIVA1 row.
        Dim riga As Integer = 0
        Dim iva As Integer
        Dim fi As String = ComboBox3.Text
        Select Case fi
            Case FIVA1
                riga = 0
                iva = FIVA1
            Case FIVA2
                riga = 1
                iva = FIVA2
            Case FIVA3
                riga = 2
                iva = FIVA3
            Case FIVA4
                riga = 3
                iva = FIVA4
        End Select


        ' Multiplying by 1 turns the cell value into a number, so the late-bound + adds rather
        ' than joining two strings such as "10,00" and "5,00".
        DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
        ' The grand totals take only cells 7 and 8, while cell 5 goes only to the per-rate row.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

        Exit Sub
' The handler does not undo earlier assignments, so totals already changed before the failing
' statement keep their new values.
MYERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'OK, No error.
        End If
    End Sub
    ''' <summary>
    ''' Pads comma-decimal text to two decimals. For example "12,5" becomes "12,50", "12," becomes
    ''' "12,00" and "12" becomes "12,00", while "12,50" and "12,345" stay as they are. Every cell it
    ''' touches is written back as a string.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim a()
        Dim x1 As String
        Dim x As String
        Dim magg As Object = ""
        x1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        a = Split(x1, ",")
        ' One comma gives two parts from Split. Any other count, none or more than one, gets ",00"
        ' appended.
        If UBound(a) = 1 Then
            If x1.LastIndexOf(",") = x1.Length - 2 Then
                magg = "0"
            ElseIf x1.LastIndexOf(",") = x1.Length - 1 Then
                magg = "00"
            Else
                magg = ""
            End If
        Else
            magg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = x1 & magg


        x1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        magg = ""
        a = Split(x1, ",")
        If UBound(a) = 1 Then
            If x1.LastIndexOf(",") = x1.Length - 2 Then
                magg = "0"
            ElseIf x1.LastIndexOf(",") = x1.Length - 1 Then
                magg = "00"
            Else
                magg = ""
            End If
        Else
            magg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = x1 & magg


        x1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        magg = ""
        a = Split(x1, ",")
        If UBound(a) = 1 Then
            If x1.LastIndexOf(",") = x1.Length - 2 Then
                magg = "0"
            ElseIf x1.LastIndexOf(",") = x1.Length - 1 Then
                magg = "00"
            Else
                magg = ""
            End If
        Else
            magg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = x1 & magg

        x1 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        magg = ""
        a = Split(x1, ",")
        If UBound(a) = 1 Then
            If x1.LastIndexOf(",") = x1.Length - 2 Then
                magg = "0"
            ElseIf x1.LastIndexOf(",") = x1.Length - 1 Then
                magg = "00"
            Else
                magg = ""
            End If
        Else
            magg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = x1 & magg

        x = ""


        Dim riga As Integer = 0
        Dim colonna As Integer = 0
        Do
            colonna = 0
            Do
                ' Column 1 of DataGridView2 is never padded, so only columns 0, 2 and 3 of rows 0
                ' to 3 are changed.
                If colonna = 1 Then

                Else
                    x = DataGridView2.Rows(riga).Cells(colonna).Value
                    magg = ""
                    a = Split(x, ",")
                    If UBound(a) = 1 Then
                        If x.LastIndexOf(",") = x.Length - 2 Then
                            magg = "0"
                        ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                            magg = "00"
                        Else
                            magg = ""
                        End If
                    Else
                        magg = ",00"
                    End If
                    DataGridView2.Rows(riga).Cells(colonna).Value = x & magg
                End If
                colonna = colonna + 1
            Loop Until colonna = 4
            riga = riga + 1
        Loop Until riga = 4

        x = ""

        colonna = 0
        ' Only the two grand-total cells, 0 and 1, of DataGridView3 are padded.
        Do

            x = DataGridView3.Rows(0).Cells(colonna).Value
            magg = ""
            a = Split(x, ",")
            If UBound(a) = 1 Then
                If x.LastIndexOf(",") = x.Length - 2 Then
                    magg = "0"
                ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                    magg = "00"
                Else
                    magg = ""
                End If
            Else
                magg = ",00"
            End If
            DataGridView3.Rows(0).Cells(colonna).Value = x & magg
            colonna = colonna + 1
        Loop Until colonna = 2

    End Sub

    ''' <summary>
    ''' Rewrites the current row from the form and recomputes cells 4, 5, 7, 8 and 9. Before that,
    ''' it subtracts the row's old cells 5, 7 and 8 from the totals.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo MYERR
        Dim magg
        Dim riga As Integer = 0
        Dim iva As Integer
        ' The old rate is read here, before cell 6 is overwritten below, so the subtraction lands
        ' in the rate row the amounts were first added to.
        Dim fi As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        Select Case fi
            Case FIVA1
                riga = 0
                iva = FIVA1
            Case FIVA2
                riga = 1
                iva = FIVA2
            Case FIVA3
                riga = 2
                iva = FIVA3
            Case FIVA4
                riga = 3
                iva = FIVA4
        End Select

        ' Each total is rounded to 2 decimals, away from zero, after the old amount is removed.
        DataGridView2.Rows(riga).Cells(0).Value = Math.Round((DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(riga).Cells(2).Value = Math.Round((DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(riga).Cells(3).Value = Math.Round((DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
        controlloartiva()


        ' Text with exactly one comma gets no suffix. Otherwise ",00" is appended after the
        ' rounded number.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            magg = ""
        Else
            magg = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim prezzo As Double
        ' If TextBox12 does not parse, prezzo is 0, so cells 4 and 9 become "0" plus the suffix.
        Double.TryParse(TextBox12.Text, prezzo)
        ' For example, TextBox12 "10" gives cell 4 "10,00". Cell 9 keeps up to 3 decimals of the
        ' same price.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(prezzo, 2, MidpointRounding.AwayFromZero).ToString & magg
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero).ToString & magg

        ' FIVA1 is stored as 0, not as its own text. Both lookups still map a 0 to row 0, because
        ' riga defaults to 0.
        If ComboBox3.Text = FIVA1 Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            magg = ""
        Else
            magg = ",00"
        End If
        ' Multiplication binds tighter than &, so TextBox14 is converted to a number first. For
        ' example, "5" becomes "5,00".
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & magg
        ' The line amount is quantity (cell 1) times unit price (cell 4), multiplied after
        ' late-bound conversion from text.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim ds As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ' Any deduction other than zero, including one between 0 and 1 (for example "0,50"),
        ' takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' Cell 9 is the unit price, cell 7 the deduction, cell 1 the quantity and cell 6 the
            ' rate, converted to Integer.
            Dim unot As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            Dim impostato As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            Dim nq As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim imponib As Integer = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            Dim imponibileob As Double = Math.Round((unot * nq - impostato), 2, MidpointRounding.AwayFromZero)
            Dim ivaob As Double = Math.Round(imponibileob * imponib / 100, 2, MidpointRounding.AwayFromZero)
            ' Example with unot 10, nq 2, impostato 4 and rate 22: 4/2 = 2, (10−2)×22/100 = 1.76,
            ' 11.76×2 = 23.52, then 23.52−4 gives 19.52 in cell 8.
            Dim prezzo2 = Math.Round((((unot) + (((unot) - (impostato / nq)) * imponib / 100)) * nq - impostato), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = prezzo2
        Else
            ' This branch runs with no deduction. For example, price 10, rate 22 and quantity 3
            ' give round(10 + 2.2 − 0) = 12.2, and 12.2×3 = 36.6 in cell 8.
            Double.TryParse(TextBox12.Text, prezzo)
            prezzo = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(((Math.Round((prezzo + ((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)), 2, MidpointRounding.AwayFromZero)) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value), 2, MidpointRounding.AwayFromZero)
        End If
        Exit Sub
' Reaching this after the subtraction leaves the totals reduced and the row partly rewritten.
MYERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'OK, No error.
        End If
    End Sub


    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Uses the shared objConnection, opening it only if it is closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strestesto As String = ComboBox6.Text
        Dim strsqlr As String = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
        Dim cmdr As New MySqlCommand(strsqlr, objConnection)
        cmdr.Parameters.AddWithValue("@artiva", strestesto)
        Dim readerr As MySqlDataReader = Nothing
        Try
            readerr = cmdr.ExecuteReader()
            ' Only the first matching row is read. With no match, TextBox13 keeps its previous
            ' text.
            If readerr.Read() Then TextBox13.Text = readerr.Item(0).ToString
        Finally
            If readerr IsNot Nothing Then readerr.Close()
            ' The connection is closed even if it was already open before this handler ran, so
            ' other code sharing objConnection must reopen it.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub

End Class
