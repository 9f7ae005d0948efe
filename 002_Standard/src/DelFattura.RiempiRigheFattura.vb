' Reloads a saved invoice onto the form, chosen by the number, year and numbering held in
' ComboBox7, ComboBox1 and ComboBox10. riempirighefattura fills DataGridView1 with the invoice
' lines and adds them up, per VAT rate in DataGridView2 and overall in DataGridView3.
' riempicampicliente fills the customer fields. Both find the invoice ID the same way and share
' objConnection: each opens it if closed and closes it on exit or in its On Error handler.
' sistemadecimaliLOAD runs after each line and pads the shown amounts to two comma decimals, while
' the event handlers switch dependent controls on and off.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown or hidden by the TextBox20 and TextBox19 handlers, depending on which customer name
    ''' fields are filled.
    ''' </summary>
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' Reads every ContenutoFattura row of the selected invoice into DataGridView1 and adds its
    ''' amounts into the DataGridView2 rate rows and the DataGridView3 totals. It works out each
    ''' line's total and calls sistemadecimaliLOAD after each line.
    ''' </summary>
    Private Sub riempirighefattura()
        On Error GoTo ERRORE_GESTITO
        Dim objCommand As New OleDbCommand()
        Dim EMagazzino As Double = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim IDdepositomag As Integer
        Dim strsqlm As String = ""
        strsqlm = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"

        Dim objCommand1m As New OleDbCommand(strsqlm, objConnection)
        objCommand1m.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand1m.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand1m.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim objReadm As OleDbDataReader = objCommand1m.ExecuteReader
        ' If no invoice matches, Read returns False and Item(0) throws, so control jumps to
        ' ERRORE_GESTITO and nothing is added to the grids.
        objReadm.Read()
        IDdepositomag = objReadm.Item(0)
        objReadm.Close()

        'conto il numero delle righe
        strsqlm = "SELECT count(*) FROM ContenutoFattura WHERE Fattura=" & IDdepositomag & ""
        Dim objCommandm As New OleDbCommand(strsqlm, objConnection)
        Dim objReadm1 As OleDbDataReader = objCommandm.ExecuteReader
        objReadm1.Read()
        ' The count decides how many grid rows are created and how many times the reader is
        ' advanced below.
        Dim MAX As Integer = objReadm1.Item(0)
        objReadm1.Close()
        'Select per le scritture del magazzino

        If MAX > 0 Then
            ' Rows are then filled by index from 0, so the grid is expected to be empty here;
            ' Add(MAX) appends MAX new rows after any rows already present.
            DataGridView1.Rows.Add(MAX)
            Dim sqlread As String = "SELECT * FROM ContenutoFattura WHERE Fattura=" & IDdepositomag & ""
            Dim objCommand1 As New OleDbCommand(sqlread, objConnection)
            Dim reader As OleDbDataReader = objCommand1.ExecuteReader
            Dim come As Integer

            For come = 0 To MAX - 1
                Dim TOT As Double
                ' Advances once per counted row; if the reader returns fewer rows than the count,
                ' Item throws and the error handler runs, leaving the rows filled so far in place.
                reader.Read()

                DataGridView1.Rows(come).Cells(0).Value = reader.Item(3).ToString
                DataGridView1.Rows(come).Cells(1).Value = reader.Item(4).ToString
                DataGridView1.Rows(come).Cells(2).Value = reader.Item(8).ToString
                DataGridView1.Rows(come).Cells(3).Value = reader.Item(2).ToString
                TOT = reader.Item(9).ToString
                ' CCC keeps the unrounded unit price from column 9 and is used in both line-total
                ' formulas below.
                Dim CCC As Double = reader.Item(9).ToString
                DataGridView1.Rows(come).Cells(4).Value = (Math.Round(TOT, 2, MidpointRounding.AwayFromZero))
                TOT = reader.Item(4) * reader.Item(9)
                ' Column 5 is quantity times unit price, rounded to 2 decimals with ties away from
                ' zero.
                DataGridView1.Rows(come).Cells(5).Value = (Math.Round(TOT, 2, MidpointRounding.AwayFromZero))
                ' The stored rate is a fraction: 0.22 is shown as 22, and EMagazzino keeps 0.22
                ' for the totals.
                If reader.Item(6) = 0 Then
                    DataGridView1.Rows(come).Cells(6).Value = "0"
                    EMagazzino = 0
                Else
                    DataGridView1.Rows(come).Cells(6).Value = reader.Item(6) * 100
                    EMagazzino = reader.Item(6)
                End If

                DataGridView1.Rows(come).Cells(7).Value = reader.Item(7)
                TOT = (reader.Item(4) * reader.Item(5)) - reader.Item(7) + (((reader.Item(4) * reader.Item(5)) - reader.Item(7)) * reader.Item(6))
                ' Any nonzero discount takes this branch, where it is subtracted from the line
                ' amount before VAT is applied.
                If DataGridView1.Rows(come).Cells(7).Value <> 0 Then
                    Dim MovimentoQta As Double
                    Dim MovValDaOrV As Double
                    Dim MovValSotto As Double
                    Dim RicaricoSotto1 As Integer
                    Dim nonlouso As Double
                    Dim nonloyso As Double
                    Dim objectsubtotale1 As Object
                    MovimentoQta = DataGridView1.Rows(come).Cells(1).Value
                    MovValDaOrV = CCC
                    MovValSotto = DataGridView1.Rows(come).Cells(7).Value

                    ' Integer conversion rounds the percentage to a whole number (ties to even),
                    ' so 0.22 gives 22.
                    RicaricoSotto1 = EMagazzino * 100

                    nonlouso = (Math.Round((MovValDaOrV * MovimentoQta) - (MovValSotto), 2, MidpointRounding.AwayFromZero))
                    nonloyso = (Math.Round((nonlouso * RicaricoSotto1) / 100, 2, MidpointRounding.AwayFromZero))
                    ' With a discount, VAT is applied to the unit price less the per-unit
                    ' discount, then the whole discount is subtracted. Example: price 10, quantity
                    ' 2, discount 4, rate 22 gives 10 - 2 = 8; 8 * 22 / 100 = 1.76; (10 + 1.76) *
                    ' 2 - 4 = 19.52.
                    objectsubtotale1 = (Math.Round(((MovValDaOrV + ((MovValDaOrV - (MovValSotto / MovimentoQta)) * RicaricoSotto1) / 100) * MovimentoQta) - MovValSotto, 2, MidpointRounding.AwayFromZero))
                    DataGridView1.Rows(come).Cells(8).Value = objectsubtotale1
                Else
                    Dim RicaricoSotto2 As Integer
                    RicaricoSotto2 = EMagazzino * 100
                    ' Without a discount, the unit price plus VAT is rounded first and then
                    ' multiplied by the quantity. Example: price 10, rate 22, quantity 3 gives
                    ' 12.2 * 3 = 36.6.
                    DataGridView1.Rows(come).Cells(8).Value = ((Math.Round(CCC + (CCC * (RicaricoSotto2 / 100)) - DataGridView1.Rows(come).Cells(7).Value, 2, MidpointRounding.AwayFromZero)) * DataGridView1.Rows(come).Cells(1).Value)
                End If
                'Fine riga fattura


                Dim cao As Integer = 0
                ' Matches the displayed rate text against the four FIVA values to choose the
                ' DataGridView2 row. There is no Case Else, so a rate that matches none stays in
                ' row 0.
                Select Case DataGridView1.Rows(come).Cells(6).Value.ToString
                    Case FIVA1
                        cao = 0
                        TOT = FIVA1
                    Case FIVA2
                        cao = 1
                        TOT = FIVA2
                    Case FIVA3
                        cao = 2
                        TOT = FIVA3
                    Case FIVA4
                        cao = 3
                        TOT = FIVA4
                End Select
                ' These sums must run before sistemadecimaliLOAD for this row. At this point the
                ' row's cells still hold numbers, so adding them to the already formatted string
                ' in the summary cell is numeric addition, not concatenation.
                DataGridView2.Rows(cao).Cells(0).Value = (DataGridView2.Rows(cao).Cells(0).Value + DataGridView1.Rows(come).Cells(5).Value) * 1
                DataGridView2.Rows(cao).Cells(2).Value = DataGridView2.Rows(cao).Cells(2).Value + (DataGridView1.Rows(come).Cells(7).Value * 1)
                DataGridView2.Rows(cao).Cells(3).Value = (DataGridView2.Rows(cao).Cells(3).Value + DataGridView1.Rows(come).Cells(8).Value) * 1
                ' DataGridView3 row 0 keeps the discount total in cell 0 and the grand total in
                ' cell 1, summed over all lines.
                DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(come).Cells(7).Value) * 1)
                DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(come).Cells(8).Value) * 1)
                ' Formats this line's cells and re-pads every summary cell. Re-padding is harmless
                ' because a value that already has two decimals is left as it is.
                sistemadecimaliLOAD(come)

            Next
            reader.Close()
        End If

        ' The reader was closed above, so the connection is closed here and later callers cannot
        ' rely on it staying open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ERRORE_GESTITO:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Err.Number is read as a Boolean, so any nonzero code is shown in a message and appended
        ' to Error.log next to the executable.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & "" & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are written without zero padding.
            File.AppendAllText(filePath, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If


    End Sub
    ''' <summary>
    ''' Pads amounts to two decimals after a comma, for cells 4, 5, 7 and 8 of row riga and for the
    ''' DataGridView2 and DataGridView3 totals. "12,2" becomes "12,20", "12," becomes "12,00", "12"
    ''' becomes "12,00", and "12,25" or "12,345" stay unchanged. It expects text that uses a comma
    ''' as the decimal separator.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim y As Object = ""
        Dim stringa As String
        stringa = DataGridView1.Rows(riga).Cells(4).Value
        ' Exactly one comma means the value has a decimal part. Text with no comma or with several
        ' commas gets ",00" appended, and empty text becomes ",00".
        If UBound(Split(stringa, ",")) = 1 Then 'se è 1 ha la virgola
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                y = "0"
            Else
                If stringa.LastIndexOf(",") = stringa.Length - 1 Then
                    y = "00"
                Else
                    y = ""
                End If
            End If
        Else
            y = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = stringa & y

        Dim stringa1 As String
        stringa1 = DataGridView1.Rows(riga).Cells(5).Value
        y = ""
        If UBound(Split(stringa1, ",")) = 1 Then 'se è 1 ha la virgola
            If stringa1.LastIndexOf(",") = stringa1.Length - 2 Then
                y = "0"
            Else
                If stringa1.LastIndexOf(",") = stringa1.Length - 1 Then
                    y = "00"
                Else
                    y = ""
                End If
            End If
        Else
            y = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = stringa1 & y

        Dim stringa2 As String
        stringa2 = DataGridView1.Rows(riga).Cells(7).Value
        y = ""
        If UBound(Split(stringa2, ",")) = 1 Then 'se è 1 ha la virgola
            If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                y = "0"
            Else
                If stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                    y = "00"
                Else
                    y = ""
                End If
            End If
        Else
            y = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = stringa2 & y

        Dim stringa3 As String
        stringa3 = DataGridView1.Rows(riga).Cells(8).Value
        y = ""
        If UBound(Split(stringa3, ",")) = 1 Then 'se è 1 ha la virgola
            If stringa3.LastIndexOf(",") = stringa3.Length - 2 Then
                y = "0"
            Else
                If stringa3.LastIndexOf(",") = stringa3.Length - 1 Then
                    y = "00"
                Else
                    y = ""
                End If
            End If
        Else
            y = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = stringa3 & y


        ' Goes through all four DataGridView2 rows and skips column 1, so those rows must exist
        ' before this runs.
        Dim TT As String = ""
        For ob = 0 To 3
            For oj = 0 To 3
                If oj <> 1 Then
                    TT = DataGridView2.Rows(ob).Cells(oj).Value
                    y = ""
                    If UBound(Split(TT, ",")) = 1 Then 'se è 1 ha la virgola
                        If TT.LastIndexOf(",") = TT.Length - 2 Then
                            y = "0"
                        Else
                            If TT.LastIndexOf(",") = TT.Length - 1 Then
                                y = "00"
                            Else
                                y = ""
                            End If
                        End If
                    Else
                        y = ",00"
                    End If
                    DataGridView2.Rows(ob).Cells(oj).Value = TT & y
                End If
            Next
        Next
        TT = ""
        ' Covers the discount and grand total cells of DataGridView3 row 0.
        For ob = 0 To 1
            TT = DataGridView3.Rows(0).Cells(ob).Value
            y = ""
            If UBound(Split(TT, ",")) = 1 Then 'se è 1 ha la virgola
                If TT.LastIndexOf(",") = TT.Length - 2 Then
                    y = "0"
                Else
                    If TT.LastIndexOf(",") = TT.Length - 1 Then
                        y = "00"
                    Else
                        y = ""
                    End If
                End If
            Else
                y = ",00"
            End If
            DataGridView3.Rows(0).Cells(ob).Value = TT & y
        Next

    End Sub


    ''' <summary>
    ''' Finds the invoice ID as riempirighefattura does and loads the matching ClienteFattura record
    ''' into the customer text boxes and radio buttons. A missing invoice or customer record makes
    ''' Item throw, and the same logging handler runs.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo ERRORE_GESTITO
        Dim objCommand As New OleDbCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim Fattura As Integer
        Dim strsql As String
        ' Matches on number, year and Numerazione, as the invoice lines are looked up.
        strsql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"

        Dim objCommand1 As New OleDbCommand(strsql, objConnection)
        objCommand1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCommand1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim objRead As OleDbDataReader = objCommand1.ExecuteReader
        objRead.Read()
        Fattura = objRead.Item(0)
        objRead.Close()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strsql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & Fattura & ""

        Dim objCommand2 As New OleDbCommand(strsql, objConnection)
        Dim objData As OleDbDataReader = objCommand2.ExecuteReader

        ' Only the first customer row for the invoice is read.
        objData.Read()
        ' Setting TextBox20 and TextBox19 fires their TextChanged handlers, which may reset the
        ' radio buttons. The Intestazione check below comes after these, so the stored value wins.
        TextBox20.Text = objData.Item(0).ToString
        TextBox19.Text = objData.Item(1).ToString
        TextBox21.Text = objData.Item(2).ToString
        TextBox3.Text = objData.Item(6).ToString
        TextBox4.Text = objData.Item(3).ToString
        TextBox5.Text = objData.Item(4).ToString
        TextBox7.Text = objData.Item(5).ToString
        TextBox18.Text = objData.Item(9).ToString
        TextBox8.Text = objData.Item(7).ToString
        TextBox9.Text = objData.Item(8).ToString
        TextBox22.Text = objData.Item(10).ToString
        ' Only the exact value "R" checks RadioButton1; any other value, including empty, checks
        ' RadioButton2.
        If objData.Item(11).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        objData.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ERRORE_GESTITO:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & "" & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Button6 is enabled only when the grid has rows and ComboBox4 has text, and this is checked
    ''' again on each customer selection.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


    End Sub
    Private Sub ComboBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.TextChanged


    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        ' Shows the extra controls only when all three of TextBox20, TextBox19 and TextBox21 are
        ' filled. If TextBox20 is filled but one of the others is empty, RadioButton1 is checked;
        ' if TextBox20 is empty, RadioButton2 is checked.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        ' Runs the same rule again for Label29, so Label28 and Label29 end up visible or hidden
        ' together.
        controlloradiobutton()
    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        ' Same rule as the TextBox20 handler, so editing either field gives the same result.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then


            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Applies the visibility and radio rule of the name handlers to Label29 instead of Label28.
    ''' </summary>
    Private Sub controlloradiobutton()
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then


            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' A real year loads the months, clears and disables the invoice number combo and clears the
    ''' current invoice. The no-invoice text disables the dependent combos, and the prompt text
    ''' changes nothing.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.TextChanged
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna fattura emessa" Then
            ComboBox9.Enabled = True

            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna fattura emessa" Then

            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False

        End If


    End Sub

End Class
