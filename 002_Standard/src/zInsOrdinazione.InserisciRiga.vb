' Builds the lines of an order in DataGridView1 and keeps running totals in DataGridView2, which
' has one row per VAT rate, and in DataGridView3. inserisciriga turns the input controls into a
' new line with its net amount, discount and VAT-inclusive total. aggiornatotali then adds the
' last line to the totals, while aggiornatotaliMOD adds the currently selected line. A cell click
' copies a line back into the inputs, and a right click deletes the selected line after
' subtracting it from the same totals. controlloartiva keeps the ARTIVA flag and the zero-rate
' controls in step with the grid, and each routine using On Error reports failures in a message
' box and in Error.log.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Math


Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label17, Label18, TextBox13 and ComboBox6 are shown by controlloartiva only while some line
    ''' has VAT rate 0, and ComboBox6 is also disabled then.
    ''' </summary>
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' ComboBox5 supplies the text stored in cell 2, which the delete prompt shows as the line's
    ''' description.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Adds the last line of DataGridView1 into the totals, so it must run only after inserisciriga
    ''' has appended and filled that line. The DataGridView2 row is the one whose Principale rate
    ''' text matches ComboBox3, and row 0 is used when none matches. Cells 0, 2 and 3 collect the
    ''' line total, discount and VAT-inclusive total, and DataGridView3 row 0 collects discount and
    ''' VAT-inclusive total over all rates.
    ''' </summary>
    Private Sub aggiornatotali()
        ' Normal flow also falls through to the ERRORE label, where Err.Number is 0, so the report
        ' is skipped.
        On Error GoTo ERRORE
        'con iva
        Dim indice As Integer = 0
        'dg3
        Dim COLONNA As Integer = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)
        'dg4



        Select Case ComboBox3.Text
            ' Cases are tried in order, so if two Principale rates have the same text, the first
            ' one wins.
            Case Principale.IVA1.Text
                indice = 0
            Case Principale.IVA2.Text
                indice = 1
            Case Principale.IVA3.Text
                indice = 2
            Case Principale.IVA4.Text
                indice = 3
        End Select


        ' Cell 5 is the numeric product from inserisciriga, so + adds here even when the running
        ' total is the text "0,00".
        DataGridView2.Rows(indice).Cells(0).Value =
            (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1


        ' Cell 7 holds text such as "2,00". Multiplying it by 1 first makes it a number, because +
        ' between two strings would join them instead of adding them.
        DataGridView2.Rows(indice).Cells(2).Value =
            (DataGridView2.Rows(indice).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)

        DataGridView2.Rows(indice).Cells(3).Value =
            (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        'dg4 tot iva

        'calcolo sconto
        DataGridView3.Rows(0).Cells(0).Value =
            (DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)


        DataGridView3.Rows(0).Cells(1).Value =
            (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)


ERRORE:
        ' Err.Number is nonzero only when a statement above failed. The message is shown, and one
        ' line with day/month/year, hour:minute, error number, form name and description is
        ' appended to Error.log in the application folder.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'scrivo un file di log
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Same accumulation as aggiornatotali, but it reads the currently selected line of
    ''' DataGridView1 instead of the last one, so a selection must exist when it runs.
    ''' </summary>
    Private Sub aggiornatotaliMOD()

        On Error GoTo ERRORE
        'con iva
        Dim indice As Integer = 0
        'dg3
        Dim IVAVALORE As Integer
        'dg4

        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indice = 0
                ' Converting the rate text to an Integer fails on non-numeric text, which sends
                ' control to the handler before any total changes.
                IVAVALORE = Principale.IVA1.Text
            Case Principale.IVA2.Text
                indice = 1
                IVAVALORE = Principale.IVA2.Text
            Case Principale.IVA3.Text
                indice = 2
                IVAVALORE = Principale.IVA3.Text
            Case Principale.IVA4.Text
                indice = 3
                IVAVALORE = Principale.IVA4.Text
        End Select


        DataGridView2.Rows(indice).Cells(0).Value =
            (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1


        DataGridView2.Rows(indice).Cells(2).Value =
            (DataGridView2.Rows(indice).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)

        DataGridView2.Rows(indice).Cells(3).Value =
            (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

        'dg4 tot iva

        'calcolo sconto
        DataGridView3.Rows(0).Cells(0).Value =
            (DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)


        DataGridView3.Rows(0).Cells(1).Value =
            (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)


ERRORE:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'scrivo un file di log
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Builds a new order line from the inputs. Cell 0 takes ComboBox2, 1 the quantity, 2
    ''' ComboBox5, 3 TextBox11, 4 the unit price at 2 decimals, 9 the unit price at 3 decimals, 6
    ''' the VAT rate, 7 the discount, 5 quantity times price, and 8 the VAT-inclusive line total.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ERRORE
        ' The row is added before anything is read, so every later Rows.Count - 1 points at it and
        ' the handler removes exactly this row.
        DataGridView1.Rows.Add(1)
        Dim decimale As Object
        ' Exactly one comma in the price text means it already has decimals, so nothing is
        ' appended. Otherwise ",00" is added, so "12" becomes "12,00" while "12,5" stays "12,5".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            decimale = ""
        Else
            decimale = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        'netto riga dg1
        Dim val As Double
        ' If the text does not parse, TryParse leaves val at 0, so the line gets price 0 instead
        ' of an error.
        Double.TryParse(TextBox12.Text, val)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Round(val, 2, MidpointRounding.AwayFromZero).ToString & decimale


        ' Cell 9 keeps the 3-decimal price. It feeds the totals below and is what a cell click
        ' loads back into TextBox12.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Round(val, 3, MidpointRounding.AwayFromZero).ToString & decimale
        'iva riga
        If ComboBox3.Text = "0" Then
            ' Rate "0" is stored as the number 0, and ARTIVA is set and ComboBox6 locked as soon
            ' as the line is built.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        'sconto
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            decimale = ""
        Else
            decimale = ",00"
        End If
        ' Multiplying by 1 makes the text numeric. Empty or non-numeric text raises an error and
        ' goes to the handler, which takes the unfinished line off the grid again.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & decimale
        'totale riga
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value =
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim totalenoniva As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value -
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            'calcoli con sconto
            Dim prezzo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            Dim sconto As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Dim qt As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' Declared as Integer, so a rate text with decimals is rounded to a whole number here.
            Dim iva As Integer = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            Dim totnoiva As Double = Math.Round((prezzo * qt) - sconto, 2, MidpointRounding.AwayFromZero)
            Dim tivatot As Double = Math.Round(totnoiva * iva / 100, 2, MidpointRounding.AwayFromZero)

            ' The discount is spread per unit to compute VAT and then taken once from the gross.
            ' Example: price 10, quantity 2, discount 2, rate 20 gives 10 - 2/2 = 9, VAT 1,80 per
            ' unit, and (10 + 1,80) * 2 - 2 = 21,60, the same as 18 net plus 3,60 VAT.
            Dim ttot As Double = Math.Round(((prezzo + ((prezzo - (sconto / qt)) * iva / 100)) * qt) - sconto, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = ttot
        Else
            'calcoli norm
            Double.TryParse(TextBox12.Text, val)
            val = Round(val, 3, MidpointRounding.AwayFromZero)
            ' Without a discount, price plus price times rate/100 is rounded to 2 decimals, then
            ' multiplied by the quantity and rounded again. Price 10, rate 20 and quantity 3 give
            ' 12,00 * 3 = 36,00, and cell 7 is 0 in this branch.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(val +
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) -
                        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) *
                         DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2,
                        MidpointRounding.AwayFromZero)
        End If


ERRORE:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'scrivo un file di log
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Clears the inputs read by inserisciriga, apart from ComboBox5, so the next line starts from
    ''' empty fields.
    ''' </summary>
    Private Sub cancellariga()
        'cancella riga 
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' Loads the clicked line back into the inputs used by inserisciriga and shows Button10. The
    ''' price comes from cell 9, the 3-decimal copy, not from the 2-decimal cell 4.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' A right click on a non-empty grid asks for confirmation, then subtracts the selected line
    ''' from the totals that aggiornatotali adds it to, rounding each result to 2 decimals. The line
    ''' is removed only afterwards, because the subtraction reads CurrentRow.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo ERRORE
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, (MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then

                Dim IVAVALORE As Integer
                Dim indice As Integer = 0
                'dg3

                'dg4
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        indice = 0
                        IVAVALORE = 0
                    Case Principale.IVA2.Text
                        indice = 1
                        IVAVALORE = 4
                    Case Principale.IVA3.Text
                        indice = 2
                        IVAVALORE = 10
                    Case Principale.IVA4.Text
                        indice = 3
                        IVAVALORE = 20
                End Select


                '***********************************************************************************************************
                DataGridView2.Rows(indice).Cells(0).Value =
                    Math.Round((DataGridView2.Rows(indice).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)


                ' Minus converts text operands to numbers, so unlike the additions in
                ' aggiornatotali, no multiplication by 1 is needed.
                DataGridView2.Rows(indice).Cells(2).Value =
                    Math.Round((DataGridView2.Rows(indice).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)

                DataGridView2.Rows(indice).Cells(3).Value =
                    Math.Round((DataGridView2.Rows(indice).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                'dg4 tot iva

                'calcolo sconto
                DataGridView3.Rows(0).Cells(0).Value =
                    Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)


                DataGridView3.Rows(0).Cells(1).Value =
                    Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)


                '***********************************************************************************************************

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' When the last line goes, every total is set back to the text "0,00" whatever the
                ' subtractions left, and Button6 is disabled. Rows 0 to 3 of DataGridView2 must
                ' exist.
                If DataGridView1.Rows.Count = 0 Then
                    For indice0 As Integer = 0 To 3
                        DataGridView2.Rows(indice0).Cells(0).Value = "0,00"
                        DataGridView2.Rows(indice0).Cells(2).Value = "0,00"
                        DataGridView2.Rows(indice0).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False

                End If

            End If
            ' Button10 is hidden after any right click on a non-empty grid, whether or not the
            ' line was deleted.
            Button10.Visible = False
        End If
        ' Runs on every mouse down, with any button, so the zero-rate controls follow the grid
        ' after a deletion.
        controlloartiva()

        If DataGridView1.Rows.Count > 0 Then
            ' Called only while at least one line remains.
            sistemadecimaliMOD()
        End If

ERRORE:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'scrivo un file di log
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    ''' <summary>
    ''' The first line with VAT rate 0 sets ARTIVA to 1, shows the exempt controls and stops the
    ''' scan. Each earlier line resets them. With an empty grid they are reset before the loop.
    ''' </summary>
    Private Sub controlloartiva()

        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For indexriga As Integer = 0 To DataGridView1.RowCount - 1
            ' Zero-rate lines from inserisciriga hold the number 0, and the late-bound comparison
            ' with "0" is numeric, so they match.
            If DataGridView1.Rows(indexriga).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            End If
            ' A zero-rate line exits before this reset, so the state left at the end is the reset
            ' one only when no line has rate 0.
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        Next indexriga
    End Sub

End Class
