' Turns the quantity, price and discount typed into the form into a new row of the invoice-lines
' grid, and keeps the running totals grids in step with it. The three text boxes filter keystrokes
' and reject values with more than one comma. Button5_Click then runs a fixed chain: numerofattura
' fills the next register number from the database, inserisciriga writes the row and its computed
' amounts, aggiornatotali adds that row into the per-VAT grid and the overall totals grid, and
' sistemadecimali pads the touched cells to two comma decimals. The grids are the shared state:
' each call adds to their sums, and the VAT rate in ComboBox3 picks which of four summary rows
' receives the amounts. Amounts travel between cells as text with a comma as the decimal separator
' and are summed through implicit conversions.
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class InsFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-VAT summary grid. Rows 0 to 3 match Principale.IVA1 to IVA4; column 0 sums the gross
    ''' amount, column 2 the discount and column 3 the VAT-inclusive line amount. Column 1 is
    ''' neither summed nor padded here.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Invoice lines. Columns: 0, 2 and 3 are copied from ComboBox2, ComboBox5 and TextBox11; 1 is
    ''' quantity; 4 is the two-decimal price; 5 is quantity times price; 6 is the VAT rate; 7 is the
    ''' discount amount; 8 is the line amount with VAT; 9 is the three-decimal price.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button10 As System.Windows.Forms.Button
    ''' <summary>
    ''' Overall totals grid, a single row: cell 0 sums the discounts (cell 7) and cell 1 sums the
    ''' cell-8 amounts of every line added.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    ''' <summary>
    ''' VAT rate. Its text is matched against Principale.IVA1 to IVA4 and copied into cell 6 of each
    ''' new line.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Quantity accepts at most one comma. "1,5" splits into two parts (UBound 1) and stays;
    ''' "1,5,2" gives UBound 2, so the box is cleared and a message is shown.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim app As String
        Dim i As Integer
        Dim myArr() As String = Split(TextBox10.Text, ",")
        i = UBound(myArr)

        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Digits, backspace (code 8) and comma (44) always pass. A minus sign (45) passes only while
    ''' the box is empty, so a negative price must start with it. Any other key is swallowed by
    ''' setting Handled.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 45 And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty price becomes the "0,00" placeholder. More than one comma, e.g. "1,2,3", also
    ''' resets to the placeholder with a warning. A value with no comma is left as typed and padded
    ''' later.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim app As String
        Dim i As Integer
        Dim myArr() As String = Split(TextBox12.Text, ",")
        i = UBound(myArr)

        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the untouched placeholder so typing starts from an empty box, which is also
    ''' the state in which TextBox12_KeyPress lets a minus sign through.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same filter as the price box but without the minus sign, so a discount cannot be typed
    ''' negative.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder and single-comma rule as TextBox12_Leave, applied to the discount amount.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim app As String
        Dim i As Integer
        Dim myArr() As String = Split(TextBox14.Text, ",")
        i = UBound(myArr)

        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Order matters: inserisciriga must run before aggiornatotali, which reads the last grid row,
    ''' and sistemadecimali runs last so the totals it pads already include the new line.
    ''' inserisciriga catches its own errors, so after a failed insert the totals and padding still
    ''' run on whatever the partly filled row holds.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' The register number is recomputed from DateTimePicker1 on every added line.
        numerofattura()

        If ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False

    End Sub
    ''' <summary>
    ''' Pads the amounts touched by the latest insert to two comma decimals. Exactly one comma with
    ''' one digit after it gets "0" ("12,5" becomes "12,50"). A trailing comma gets "00" ("12,"
    ''' becomes "12,00"). Two or more decimals are left alone ("1,234" stays). No comma, or more
    ''' than one, gets ",00" ("12" becomes "12,00").
    ''' </summary>
    Private Sub sistemadecimali()
        Dim uguale1 As Object
        uguale1 = ""
        Dim es1 As String

        ' The cell value is read as text; a numeric value is converted with the current culture,
        ' so the comma checks match that culture's decimal separator.
        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = es1 & uguale1

        ' The same rule follows for the gross amount (cell 5), the discount (cell 7) and the line
        ' amount (cell 8); cells 6 and 9 are left as they are.
        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        uguale1 = ""
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = es1 & uguale1

        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        uguale1 = ""
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = es1 & uguale1

        es1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        uguale1 = ""
        If UBound(Split(es1, ",")) = 1 Then
            If es1.LastIndexOf(",") = es1.Length - 2 Then
                uguale1 = "0"
            ElseIf es1.LastIndexOf(",") = es1.Length - 1 Then
                uguale1 = "00"
            Else
                uguale1 = ""
            End If
        Else
            uguale1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = es1 & uguale1


        Dim es3 As String = ""

        Dim rowIndex As Integer
        ' DataGridView2 must have at least four rows. Otherwise this throws, and neither this
        ' method nor Button5_Click catches it.
        For rowIndex = 0 To 3
            Dim colIndex As Integer
            For colIndex = 0 To 3
                If colIndex <> 1 Then
                    es3 = DataGridView2.Rows(rowIndex).Cells(colIndex).Value
                    uguale1 = ""
                    If UBound(Split(es3, ",")) = 1 Then
                        If es3.LastIndexOf(",") = es3.Length - 2 Then
                            uguale1 = "0"
                        ElseIf es3.LastIndexOf(",") = es3.Length - 1 Then
                            uguale1 = "00"
                        Else
                            uguale1 = ""
                        End If
                    Else
                        uguale1 = ",00"
                    End If
                    DataGridView2.Rows(rowIndex).Cells(colIndex).Value = es3 & uguale1
                End If
            Next

        Next

        es3 = ""
        Dim rowIndexME As Integer
        ' Walks cells 0 and 1 of the single totals row.
        For rowIndexME = 0 To 1
            es3 = DataGridView3.Rows(0).Cells(rowIndexME).Value

            uguale1 = ""
            If UBound(Split(es3, ",")) = 1 Then
                If es3.LastIndexOf(",") = es3.Length - 2 Then
                    uguale1 = "0"
                ElseIf es3.LastIndexOf(",") = es3.Length - 1 Then
                    uguale1 = "00"
                Else
                    uguale1 = ""
                End If
            Else
                uguale1 = ",00"
            End If
            DataGridView3.Rows(0).Cells(rowIndexME).Value = es3 & uguale1

        Next

    End Sub

    ''' <summary>
    ''' Adds the newest line into the running totals. It must run before sistemadecimali, while
    ''' cells 5 and 8 still hold plain numbers.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Errore

        Dim rowIndex As Integer = 0
        Dim magazzino As Integer
        Dim IVA As String
        magazzino = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        IVA = ComboBox3.Text

        ' Select Case takes the first of IVA1 to IVA4 whose text equals ComboBox3. When none
        ' match, rowIndex stays 0, so an unknown rate lands in the first summary row.
        Select Case IVA
            Case Principale.IVA1.Text
                rowIndex = 0
            Case Principale.IVA2.Text
                rowIndex = 1
            Case Principale.IVA3.Text
                rowIndex = 2
            Case Principale.IVA4.Text
                rowIndex = 3
        End Select

        ' Multiplying by 1 turns the cell into a number, so + adds instead of concatenating two
        ' strings.
        DataGridView2.Rows(rowIndex).Cells(0).Value = (DataGridView2.Rows(rowIndex).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        ' For example, a summary cell holding "10,00" plus a discount cell holding "5,5" gives
        ' 15.5, which sistemadecimali then shows as "15,50".
        DataGridView2.Rows(rowIndex).Cells(2).Value = (DataGridView2.Rows(rowIndex).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(rowIndex).Cells(3).Value = (DataGridView2.Rows(rowIndex).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        ' The overall grid collects only discounts and line amounts, across all VAT rates; the
        ' gross amount is not totalled here.
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1))

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub


' Any runtime error in the sums jumps here. The user sees the error number and form name, and one
' line with date, time, number, Erl, form and description is appended to Error.log in the startup
' folder. Sums already added before the failing statement stay.
Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Same accumulation as aggiornatotali, but for the grid's current row instead of the last one.
    ''' The matched IVA text is also converted into the Integer magazzino; text that will not
    ''' convert jumps to Errore before any total changes, and so does a grid with no current row.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Errore

        Dim i As Integer
        Dim rowIndex As Integer = 0
        Dim IVA As String
        Dim magazzino As Integer

        IVA = ComboBox3.Text
        Select Case IVA
            Case Principale.IVA1.Text
                rowIndex = 0
                magazzino = Principale.IVA1.Text
            Case Principale.IVA2.Text
                rowIndex = 1
                magazzino = Principale.IVA2.Text
            Case Principale.IVA3.Text
                rowIndex = 2
                magazzino = Principale.IVA3.Text
            Case Principale.IVA4.Text
                rowIndex = 3
                magazzino = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(rowIndex).Cells(0).Value = (DataGridView2.Rows(rowIndex).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1))
        DataGridView2.Rows(rowIndex).Cells(2).Value = (DataGridView2.Rows(rowIndex).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView2.Rows(rowIndex).Cells(3).Value = (DataGridView2.Rows(rowIndex).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))

        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub


Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If

    End Sub


    ''' <summary>
    ''' The register number restarts every year: the highest number of the year of the invoice's
    ''' date, plus one.
    ''' </summary>
    Private Sub numerofattura()
        ' Opens the shared connection only if it is closed, yet closes it at the end even if it
        ' was open on entry. Nothing here catches a failed query.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim comando As New OleDbCommand("SELECT max(Numero) FROM FattureR WHERE Anno=? AND Numerazione=''", objConnection)
        ' OleDb binds ? parameters by position, so this single value fills the Anno placeholder.
        comando.Parameters.AddWithValue("?", DateTimePicker1.Value.Year)
        Dim numero As Object = comando.ExecuteScalar()
        ' ExecuteScalar yields DBNull when the year has no rows, so the year's first invoice gets
        ' 1; a maximum of 41 gives 42.
        TextBox1.Text = If(IsDBNull(numero) Or numero Is Nothing, 0, CInt(numero)) + 1
        objConnection.Close()
    End Sub

    ''' <summary>
    ''' Builds the new last row from the entry boxes. On an error it logs like the other handlers,
    ''' but the row added first stays in the grid with whichever cells were filled, and control
    ''' returns normally to Button5_Click.
    ''' </summary>
    Private Sub inserisciriga()

        Try

            ' Appends one row; every later step addresses it as Rows.Count - 1.
            DataGridView1.Rows.Add(1)

            Dim Decimali
            Dim Perc_Sconto As Integer
            Dim Line_Price As Double
            Dim Price As Double

            ' The ",00" suffix is decided from the typed text, not from the rounded number. "12"
            ' becomes "12,00", but "12,00" rounds to 12 and is stored as "12", which
            ' sistemadecimali pads later.
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                Decimali = ""
            Else
                Decimali = ",00"
            End If

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'qta
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

            ' A price that does not parse leaves Price at 0 instead of raising an error.
            Double.TryParse(TextBox12.Text, Price)


            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(Price, 2, MidpointRounding.AwayFromZero).ToString & Decimali

            ' Cell 9 keeps three decimals and feeds both line-amount formulas below;
            ' sistemadecimali never pads it.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(Price, 3, MidpointRounding.AwayFromZero).ToString & Decimali '3 decimali prezzo


            ' A zero rate stores 0, sets ARTIVA to 1 and disables ComboBox6; any other text is
            ' copied as is.
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False

            Else
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text 'iva
            End If

            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                Decimali = ""
            Else
                Decimali = ",00"
            End If

            ' Multiplication binds before &, so the discount text becomes a number first and is
            ' then joined to the suffix: "5" gives "5,00", and "5,5" gives "5,5".
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text & Decimali) 'sconto


            ' Gross amount: quantity times the two-decimal price, e.g. 2 times "12,00" gives 24,
            ' kept as a number until sistemadecimali pads it.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value 'totale lordo

            Dim Imponibile As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value


            ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
            If CDbl(TextBox14.Text) <> 0 Then 'se sconto ciclo

                Dim Prezzo_arr As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value 'prezzo senza decimali
                Dim Sconto1 As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value 'sconto
                Dim quantita As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

                ' Receives the VAT rate from cell 6, converted to Integer, so a fractional rate
                ' becomes a whole number.
                Perc_Sconto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

                Dim Prezzo_arr2
                Line_Price = Math.Round(Prezzo_arr * quantita - Sconto1, 2, MidpointRounding.AwayFromZero)
                Dim Line_Sconto1 = Math.Round(Line_Price * Perc_Sconto / 100, 2, MidpointRounding.AwayFromZero)
                ' Reduces to (price times quantity minus discount) times (1 + rate/100), rounded
                ' once. Price 10, quantity 2, discount 5, rate 22 gives (10 + 7.5 × 0.22) × 2 − 5
                ' = 18.30. The discount is a fixed amount off the whole line, taken before VAT.
                Prezzo_arr2 = Math.Round((Prezzo_arr + ((Prezzo_arr - (Sconto1 / quantita)) * Perc_Sconto / 100)) * quantita - Sconto1, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Prezzo_arr2

            Else

                ' Without a discount the price is parsed again and rounded to three decimals.
                Double.TryParse(TextBox12.Text, Price)
                Dim Prez = Math.Round(Price, 3, MidpointRounding.AwayFromZero)
                ' Cell 8 below is the unit price plus VAT (rate applied to cell 9) minus cell 7,
                ' rounded to cents per unit and then multiplied by quantity: price 10, rate 22,
                ' quantity 3 gives 12.20 × 3 = 36.60. Rounding per unit can differ by cents from
                ' the per-line rounding of the discount branch.
                Price = Prez

                'ATTUALE aggiornato da Articolidescrizione:  ok doppio sconto, prezzo senza decimali
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((Price + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim SaveResult As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(SaveResult, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + ControlChars.NewLine)
                Exit Sub
            End If

        Catch
            ' Entering the Catch fills Err from the caught exception, so the failure is shown and
            ' appended to Error.log in the same format as the other handlers.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim SaveResult As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(SaveResult, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + ControlChars.NewLine)
                Exit Sub
            End If
        End Try

    End Sub
End Class
