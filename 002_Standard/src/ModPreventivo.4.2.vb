' Builds and edits the lines of a quote in DataGridView1 and keeps its per-rate summary
' (DataGridView2, four rows matched to FIVA1 to FIVA4) and its totals row (DataGridView3) in step
' when lines are removed. Values typed into the input controls become a grid row through
' inserisciriga. A cell click copies a row back into the same controls, and a right click deletes
' a row after subtracting its amounts from both summaries. Each row uses a fixed column layout: 0
' ComboBox2, 1 quantity, 2 description, 3 TextBox11, 4 price, 5 quantity times price, 6 rate, 7
' discount, 8 gross total, 9 price to three decimals. controlloartiva keeps the shared ARTIVA flag
' and the zero-rate controls in step with the rows.
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row built from the input controls and computes its amounts. It does not touch
    ''' DataGridView2 or DataGridView3.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo trappola
        Dim aggtxt As Object
        Dim aggsconto1pre As Double
        Dim aggsconto2pre As Double
        Dim totalecrisc As Double
        Dim calcNIVA As Integer
        Dim calcorigineNP As Double
        Dim calcscontridotti As Double
        Dim calcprezzocliminusiva As Double
        Dim calcivaNP As Object
        Dim missiva As String


        ' Every later write targets Rows.Count - 1, so this must stay the first step.
        DataGridView1.Rows.Add(1)

        ' Text with exactly one comma is kept as typed. Otherwise ",00" is appended to the rounded
        ' value, so "12" is shown as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            aggtxt = ""
        Else
            aggtxt = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Double.TryParse(TextBox12.Text, calcorigineNP)

        ' Cell 4 holds the price rounded to cents for display. Cell 9 keeps three decimals for the
        ' gross calculation and is what a later cell click reloads into TextBox12.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Round(calcorigineNP, 2, System.MidpointRounding.AwayFromZero).ToString & aggtxt
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Round(calcorigineNP, 3, System.MidpointRounding.AwayFromZero).ToString & aggtxt


        ' A zero rate is stored as the integer 0 and raises ARTIVA. ComboBox6 is then locked, as
        ' controlloartiva does for rows already present.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If


        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            aggtxt = ""
        Else
            aggtxt = ",00"
        End If

        ' Multiplying by 1 converts the text to a number before the suffix is appended.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & aggtxt

        ' This is quantity times the two-decimal price, for example 2 × "10,00" = 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        totalecrisc = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        '------ CALCOLO SCONTO
        If CDbl(TextBox14.Text) <> 0 Then

            calcorigineNP = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value)
            calcscontridotti = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
            calcprezzocliminusiva = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value)
            calcNIVA = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)

            aggsconto1pre = Round(calcorigineNP * calcprezzocliminusiva - calcscontridotti, 2, System.MidpointRounding.AwayFromZero)
            aggsconto2pre = Round(aggsconto1pre * calcNIVA / 100, 2, System.MidpointRounding.AwayFromZero)
            ' The discount is spread per unit before the rate is applied. With price 10, quantity
            ' 2, discount 4 and rate 22: (10 + (10 - 2) × 0,22) × 2 - 4 = 19,52, which is the net
            ' 16 plus 3,52 of tax.
            calcivaNP = Round(((calcorigineNP + (calcorigineNP - (calcscontridotti / calcprezzocliminusiva)) * calcNIVA / 100) * calcprezzocliminusiva) - calcscontridotti, 2, System.MidpointRounding.AwayFromZero)


            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = calcivaNP


        Else
            ' Without a discount, the unit gross is rounded to cents first and then multiplied.
            ' With price 10, rate 22 and quantity 2: round(10 + 2,2) × 2 = 24,4.
            Double.TryParse(TextBox12.Text, calcorigineNP)

            calcorigineNP = Round(calcorigineNP, 3, System.MidpointRounding.AwayFromZero)


            'NUOVO CALCOLO

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Round(Round((calcorigineNP + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, System.MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, System.MidpointRounding.AwayFromZero)


        End If

        '------ FINE CALCOLO SCONTO

        '----------- CONTROLLO se.

        If Err.Number <> 0 Then
            ' Reports any error code still held in Err after the calculation, using the same
            ' message and log line as the trap below.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            missiva = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(missiva, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
' The trap logs the error and ends the Sub without Resume, so a row already added stays in the
' grid with only the cells filled so far.
trappola:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            missiva = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(missiva, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        Else
            Err.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Empties the line inputs after an insert. ComboBox5 and TextBox12's formatting are left to
    ''' the caller.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""

    End Sub


    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then
            Exit Sub
        Else
            ' The row is taken from CurrentRow, not from e. TextBox12 receives the three-decimal
            ' price from cell 9, so re-inserting keeps the precision.
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            ' Button2 stays visible only while a loaded row is being edited. A right click or
            ' clearing the quote hides it again.
            Button2.Visible = True

            Exit Sub
        End If

    End Sub


    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo trappola
        'se click tasto right del mouse
        Dim scorroFIVA As Integer
        Dim iva As Integer
        Dim riferimento As String
        Dim missiva As String

        ' Only a right click with at least one row deletes anything. Left clicks skip straight to
        ' controlloartiva.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then

                scorroFIVA = 0

                ' The row's rate picks the matching summary row, from 0 to 3. If no FIVA value
                ' matches, scorroFIVA stays 0 and the first summary row is adjusted.
                riferimento = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                If riferimento = CStr(FIVA1) Then
                    scorroFIVA = 0
                    iva = CInt(FIVA1)
                ElseIf riferimento = CStr(FIVA2) Then
                    scorroFIVA = 1
                    iva = CInt(FIVA2)
                ElseIf riferimento = CStr(FIVA3) Then
                    scorroFIVA = 2
                    iva = CInt(FIVA3)
                ElseIf riferimento = CStr(FIVA4) Then
                    scorroFIVA = 3
                    iva = CInt(FIVA4)
                End If

                ' Subtracts the line's taxable amount, discount and gross from its rate row,
                ' rounded to cents. For example, 100,00 minus a 20,00 line leaves 80,00.
                DataGridView2.Rows(scorroFIVA).Cells(0).Value = Round(DataGridView2.Rows(scorroFIVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, System.MidpointRounding.AwayFromZero)
                DataGridView2.Rows(scorroFIVA).Cells(2).Value = Round(DataGridView2.Rows(scorroFIVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, System.MidpointRounding.AwayFromZero)
                DataGridView2.Rows(scorroFIVA).Cells(3).Value = Round(DataGridView2.Rows(scorroFIVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, System.MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, System.MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, System.MidpointRounding.AwayFromZero)


                ' The row is removed only after the subtractions above, because they read their
                ' amounts from the current row.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)


                ' When the last line goes, every summary cell is reset to the text "0,00" rather
                ' than left as a computed zero, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For scorrifattRepeatT = 0 To 3 Step 1
                        DataGridView2.Rows(scorrifattRepeatT).Cells(0).Value = "0,00"
                        DataGridView2.Rows(scorrifattRepeatT).Cells(2).Value = "0,00"
                        DataGridView2.Rows(scorrifattRepeatT).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If

            End If
            Button2.Visible = False
        End If

        ' Runs after every mouse down, including clicks that delete nothing, so ARTIVA and the
        ' zero-rate controls always reflect the remaining rows.
        Call controlloartiva()

        If DataGridView1.Rows.Count > 0 Then
            Call sistemadecimaliMOD()
        End If
        '----------- CONTROLLO se.

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            missiva = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(missiva, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If

        Exit Sub
trappola:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            missiva = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(missiva, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        Else
            Err.Clear()
        End If


    End Sub
    ''' <summary>
    ''' The optional controls stay visible, with ComboBox6 locked, while any line has rate 0. The
    ''' loop stops at the first such line. With no lines the controls are hidden and ComboBox6 is
    ''' unlocked.
    ''' </summary>
    Private Sub controlloartiva()
        Dim scorroriga As Integer
        scorroriga = 0
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If

        For scorroriga = 0 To DataGridView1.RowCount - 1
            ' Rows inserted with rate 0 hold the integer 0, and this loose comparison with "0"
            ' also matches them.
            If DataGridView1.Rows(scorroriga).Cells(6).Value = "0" Then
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


    Private Sub Button8_Click(sender As Object, e As System.EventArgs) Handles Button8.Click

        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties the grid, resets all four rate rows and the totals to "0,00" and clears the customer
    ''' fields. Unlike the right-click path, it leaves ARTIVA, ComboBox6 and Button6 as they are.
    ''' </summary>
    Private Sub cancellafattura()

        DataGridView1.Rows.Clear()


        For scorrifattRepeatT = 0 To 3 Step 1
            DataGridView2.Rows(scorrifattRepeatT).Cells(0).Value = "0,00"
            DataGridView2.Rows(scorrifattRepeatT).Cells(2).Value = "0,00"
            DataGridView2.Rows(scorrifattRepeatT).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        Call cancelladaticliente()
        Button2.Visible = False

    End Sub

    ''' <summary>
    ''' Empties the twelve header text boxes. The line inputs are handled by cancellariga.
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

    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Swallows every key, so ComboBox4 can change only by picking from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only when both Button3 and Button5 are already enabled at the moment
        ' of selection.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click. Its result and settings are not read here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub


End Class
