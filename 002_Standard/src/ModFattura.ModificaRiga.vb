' Edits the selected invoice line in DataGridView1 and keeps two totals grids in step with it.
' DataGridView2 holds one row per VAT rate, with FIVA1 to FIVA4 mapped to rows 0 to 3, and
' DataGridView3 holds a single grand-total row. modificariga subtracts the line's columns 5, 7 and
' 8 from the row of its stored rate and from the grand total, then rewrites the line from the edit
' controls. aggiornatotaliMOD adds those columns back under the rate chosen in ComboBox3, so the
' totals balance only if it runs after the line is rewritten. sistemadecimaliMOD pads the
' comma-decimal text in these cells to two decimals.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the selected line's columns 5, 7 and 8 to the VAT row picked by ComboBox3 and its
    ''' columns 7 and 8 to the grand total. This is the exact inverse of the subtraction at the
    ''' start of modificariga.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore
        Dim POSI As Integer
        Dim IVA As Integer
        Dim PERC = 0
        ' If the text matches none of the four rates, PERC stays 0 and the amounts land in the
        ' first rate row.
        Select Case ComboBox3.Text
            Case FIVA1
                PERC = 0
                IVA = FIVA1
            Case FIVA2
                PERC = 1
                IVA = FIVA2
            Case FIVA3
                PERC = 2
                IVA = FIVA3
            Case FIVA4
                PERC = 3
                IVA = FIVA4
        End Select
        ' Multiplying by 1 turns the cell text into a number, so += adds numerically instead of
        ' joining strings.
        DataGridView2.Rows(PERC).Cells(0).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1
        DataGridView2.Rows(PERC).Cells(2).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(PERC).Cells(3).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
        DataGridView3.Rows(0).Cells(0).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

' Normal completion also falls through to this label, so Err.Number tells a real error from a
' clean exit. On an error it shows a message and appends a dated entry to Error.log in the startup
' folder.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Pads every amount cell to two decimals, with a comma as the separator. With exactly one
    ''' comma: "12,5" becomes "12,50", "12," becomes "12,00", and "12,345" is left unchanged. With
    ''' any other comma count ",00" is appended, so "12" becomes "12,00". There is no error handler
    ''' here, so an exception, such as when no row is current, reaches the caller.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim STRINGA As String
        Dim ZEROS
        Dim Arr As Array
        STRINGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value

        Arr = Split(STRINGA, ",")
        If UBound(Arr) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                ZEROS = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                ZEROS = "00"
            Else
                ZEROS = ""
            End If
        Else
            ZEROS = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = STRINGA & ZEROS

        STRINGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        ZEROS = ""

        Arr = Split(STRINGA, ",")
        If UBound(Arr) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                ZEROS = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                ZEROS = "00"
            Else
                ZEROS = ""
            End If
        Else
            ZEROS = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = STRINGA & ZEROS

        STRINGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        ZEROS = ""

        Arr = Split(STRINGA, ",")
        If UBound(Arr) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                ZEROS = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                ZEROS = "00"
            Else
                ZEROS = ""
            End If
        Else
            ZEROS = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = STRINGA & ZEROS

        STRINGA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        ZEROS = ""

        Arr = Split(STRINGA, ",")
        If UBound(Arr) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                ZEROS = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                ZEROS = "00"
            Else
                ZEROS = ""
            End If
        Else
            ZEROS = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = STRINGA & ZEROS

        STRINGA = ""
        ' Covers the four rate rows and columns 0, 2 and 3, the same columns the totals methods
        ' update. Column 1 is never touched.
        For i As Integer = 0 To 3
            For x As Integer = 0 To 3
                If x <> 1 Then
                    STRINGA = DataGridView2.Rows(i).Cells(x).Value
                    ZEROS = ""

                    Arr = Split(STRINGA, ",")
                    If UBound(Arr) = 1 Then
                        If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                            ZEROS = "0"
                        ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                            ZEROS = "00"
                        Else
                            ZEROS = ""
                        End If
                    Else
                        ZEROS = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(x).Value = STRINGA & ZEROS
                End If
            Next
        Next

        STRINGA = ""
        ' Both grand-total cells, the ones fed by line columns 7 and 8.
        For i As Integer = 0 To 1

            STRINGA = DataGridView3.Rows(0).Cells(i).Value
            ZEROS = ""

            Arr = Split(STRINGA, ",")
            If UBound(Arr) = 1 Then
                If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                    ZEROS = "0"
                ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                    ZEROS = "00"
                Else
                    ZEROS = ""
                End If
            Else
                ZEROS = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = STRINGA & ZEROS
        Next
    End Sub
    ''' <summary>
    ''' Removes the selected line's old contribution from the totals, then overwrites the line with
    ''' the values in the edit controls. Column 5 becomes quantity times price, and column 8 is
    ''' recomputed by one of two formulas depending on TextBox14.
    ''' </summary>
    Private Sub modificariga()
        On Error GoTo errore
        Dim POSI As Integer
        Dim IVA As Integer
        Dim PERC = 0
        Dim ZEROS
        Dim arrotondaum As Double
        Dim arrotondaimpon As Double
        Dim ARTIVAFIVA As String
        Dim arroimponfinale, arroivafinale As Double
        Dim diffimponfinale As Double
        Dim valoreprovvisioriosconto As Double
        Dim imponibilennfinale As Object
        Dim impfinale As Double
        Dim ivafinale As Double
        Dim impunitarioscontato, impunitario As Double
        Dim percartiva As Integer
        Dim diffartiva As Double
        Dim arroartiva As Double
        Dim arroivaartiva As Double
        ' The rate is read from the stored line, not from ComboBox3, so the old amounts leave the
        ' row they were originally added to even when the user picks a new rate.
        ARTIVAFIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        ' A line saved under FIVA1 holds 0 in column 6. If that does not match FIVA1, no Case
        ' matches and PERC stays 0, which is still FIVA1's row.
        Select Case ARTIVAFIVA
            Case FIVA1
                PERC = 0
                IVA = FIVA1
            Case FIVA2
                PERC = 1
                IVA = FIVA2
            Case FIVA3
                PERC = 2
                IVA = FIVA3
            Case FIVA4
                PERC = 3
                IVA = FIVA4
        End Select
        ' Each difference is rounded to 2 decimals, away from zero, to remove floating-point
        ' residue. For example, 100,00 minus 24,40 stores 75,6.
        DataGridView2.Rows(PERC).Cells(0).Value = Math.Round(DataGridView2.Rows(PERC).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(PERC).Cells(2).Value = Math.Round(DataGridView2.Rows(PERC).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView2.Rows(PERC).Cells(3).Value = Math.Round(DataGridView2.Rows(PERC).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

        'ARTIVA
        controlloartiva()

        ' A single comma in the text means decimals were typed, so no suffix is added. Otherwise
        ' ",00" is appended to the formatted number.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ZEROS = ""
        Else
            ZEROS = ",00"
        End If

        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        Dim IMPONIBILE As Double
        ' TryParse uses the current culture, and text that fails to parse leaves IMPONIBILE at 0,
        ' giving "0,00". Because the stored text comes from the parsed value, "12,00" becomes
        ' "12", which sistemadecimaliMOD later pads.
        Double.TryParse(TextBox12.Text, IMPONIBILE)
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = Math.Round(IMPONIBILE, 2, MidpointRounding.AwayFromZero).ToString() & ZEROS
        ' Column 9 keeps a 3-decimal copy of the price: "12,3456" becomes "12,346". Both formulas
        ' below use this copy.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value = Math.Round(IMPONIBILE, 3, MidpointRounding.AwayFromZero).ToString() & ZEROS
        ' Choosing FIVA1 stores 0 as the rate and disables ComboBox6. Any other rate is stored as
        ' its text.
        If ComboBox3.Text = FIVA1 Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            ZEROS = ""
        Else
            ZEROS = ",00"
        End If
        ' 1 * converts the text to a number. Non-numeric text raises an error that jumps to
        ' errore, leaving the line partly updated.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & ZEROS

        ' Column 5 is not rounded here. For example, 3 × "12,50" gives 37,5, which
        ' sistemadecimaliMOD pads to 37,50.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        valoreprovvisioriosconto = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any value other than zero in TextBox14, including one below 1 (for example 0,50),
        ' takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            impunitario = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value
            arroivafinale = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            impfinale = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            percartiva = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
            diffartiva = Math.Round(((impunitario * impfinale) - arroivafinale), 2, MidpointRounding.AwayFromZero)
            arroartiva = Math.Round(diffartiva * percartiva / 100, 2, MidpointRounding.AwayFromZero)
            ' Unit price u (column 9), quantity q (column 1), column 7 value c and rate p give ((u
            ' + (u − c/q)·p/100)·q) − c. For example, u=10, q=2, c=4, p=22: 8·0,22=1,76, then
            ' 11,76·2=23,52, minus 4 gives 19,52.
            imponibilennfinale = Math.Round(((impunitario + ((impunitario - (arroivafinale / impfinale)) * percartiva / 100)) * impfinale) - arroivafinale, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = imponibilennfinale
        Else
            Double.TryParse(TextBox12.Text, IMPONIBILE)
            IMPONIBILE = Math.Round(IMPONIBILE, 3, MidpointRounding.AwayFromZero)
            ' With column 7 at zero, the price plus rate is rounded per unit and then multiplied
            ' by quantity, without rounding again. For example, 1,234 + 22% = 1,50548, rounds to
            ' 1,51, and ×3 gives 4,53.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round(((IMPONIBILE + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills TextBox13 with CONTENUTO for the ARTIVA code chosen in ComboBox6. If no row matches,
    ''' TextBox13 keeps its previous text.
    ''' </summary>
    Private Sub ComboBox6_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim ARTIVAA As String
        ARTIVAA = ComboBox6.Text
        Dim sql = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
        Dim cmd2 As New OleDbCommand(sql, objConnection)
        ' OleDb binds parameters by position, so the "?" name only fills the single placeholder.
        cmd2.Parameters.AddWithValue("?", ARTIVAA)
        Dim rdrX As OleDbDataReader = Nothing
        Try
            rdrX = cmd2.ExecuteReader()
            If rdrX.Read() Then
                TextBox13.Text = rdrX(0).ToString()
            End If
        Finally
            If rdrX IsNot Nothing Then
                rdrX.Close()
            End If
            cmd2.Dispose()
            ' The shared connection is closed even if it was already open before this handler ran,
            ' so later code must reopen it.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try
    End Sub
End Class
