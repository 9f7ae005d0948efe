' Builds invoice lines on a form. riempiMisura and riempiPagamento fill the unit and payment lists
' from the Misura and Pagamento tables through the shared OleDb connection objConnection, opening
' it only if it is closed and closing it when done. Quantity, price and discount boxes accept only
' digits, backspace and comma. After every edit, a shared check enables Button5 only when all
' inputs are filled and the discount does not exceed quantity times price. Clicking Button5
' appends the line to DataGridView1 through inserisciriga, then aggiornatotali adds that last
' row's amounts into the per-rate totals in DataGridView2 and the overall totals in DataGridView3.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped flag that starts as Nothing, which compares equal to 0. inserisciriga sets it to 1
    ''' when a line with rate "0" is added, and ComboBox3_SelectedIndexChanged hides the exemption
    ''' fields only while it is still 0.
    ''' </summary>
    Dim ARTIVA

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Discards every typed key, so the rate text can only come from the list and matches the
    ''' literals that aggiornatotali and inserisciriga compare against.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Discards typed keys, so the unit can only be picked from the list filled by riempiMisura.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Button5_Click later reads Button3.Enabled as the sign that a customer was chosen here.
    ''' Button6 needs at least one line in DataGridView1 and a payment in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Reloads ComboBox2 from Misura.Nome, clearing it first so repeated calls do not duplicate
    ''' entries.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqlstring As String

        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim reader As System.Data.OleDb.OleDbDataReader
        Dim numrecord As Integer
        ' The count query runs first because its result sets how many times the second reader's
        ' Read is called.
        sqlstring = "SELECT count(*) FROM Misura "
        cmd = New System.Data.OleDb.OleDbCommand(sqlstring, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        numrecord = CInt(reader(0))
        reader.Close()
        If numrecord > 0 Then
            sqlstring = "SELECT Nome FROM Misura "
            Dim acmd As System.Data.OleDb.OleDbCommand
            acmd = New System.Data.OleDb.OleDbCommand(sqlstring, objConnection)
            Dim idreader As System.Data.OleDb.OleDbDataReader
            idreader = acmd.ExecuteReader
            ' Reads exactly numrecord rows. With 3 counted rows, Read is called three times and
            ' three names are added.
            For i = 0 To numrecord - 1
                idreader.Read()
                ComboBox2.Items.Add(idreader(0))
            Next
            idreader.Close()
        End If
        ' Leaves the shared connection closed, as each loader opens it only on demand.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

' Any failure above lands here. It shows a message, appends one line to Error.log in the
' application folder, then closes the count reader and the connection.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) &
                   " in Form " + Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file As String = Application.StartupPath & "\Error.log"
            ' The 18 pieces are concatenated without padding, so a minute of 7 is written as "7".
            Dim scrivierror As String() = New String(17) {Date.Now.Day.ToString, "/",
                                            Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:",
                                            Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(file, String.Concat(scrivierror))
        Else
        End If
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, here filling ComboBox4 from Pagamento.Nome.
    ''' Button6 is only enabled once ComboBox4 has text.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sqlstring As String

        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim reader As System.Data.OleDb.OleDbDataReader
        Dim numrecord As Integer
        sqlstring = "SELECT count(*) FROM Pagamento "
        cmd = New System.Data.OleDb.OleDbCommand(sqlstring, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        numrecord = CInt(reader(0))
        reader.Close()
        If numrecord > 0 Then
            sqlstring = "SELECT Nome FROM Pagamento "
            Dim acmd As System.Data.OleDb.OleDbCommand
            acmd = New System.Data.OleDb.OleDbCommand(sqlstring, objConnection)
            Dim idreader As System.Data.OleDb.OleDbDataReader
            idreader = acmd.ExecuteReader
            For i = 0 To numrecord - 1
                idreader.Read()
                ComboBox4.Items.Add(idreader(0))
            Next
            idreader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) &
                   " in Form " + Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file As String = Application.StartupPath & "\Error.log"
            Dim scrivierror As String() = New String(17) {Date.Now.Day.ToString, "/",
                                            Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:",
                                            Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(file, String.Concat(scrivierror))
        Else
        End If
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Accepts digits, backspace (code 8) and comma (code 44) as decimal separator. Several commas
    ''' can still be typed; the Leave handler rejects them.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Splitting on commas detects more than one separator. "1,5" gives UBound 1 and is kept, while
    ''' "1,2,3" gives UBound 2, so the box is cleared with a warning.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim valori() As String = Split(TextBox10.Text, ",")
        Dim hiValue = UBound(valori)
        If hiValue > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Button5 gate, repeated in every input's change handler. With On Error Resume Next, a failed
    ''' conversion leaves the variable at 0 and execution continues, so half-typed text cannot
    ''' raise. Example: price 10, quantity 2, discount 5 gives 5 &lt;= 20 and enables the button; a
    ''' discount of 25 disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim sconto As Double = TextBox14.Text * 1
        Dim prezzototale As Double = CDbl(TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzototale Then Button5.Enabled = True Else Button5.Enabled = False
    End Sub
    ''' <summary>
    ''' Same gate as TextBox10_TextChanged. Any change to the rule has to be made in each of the six
    ''' copies.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim sconto As Double = TextBox14.Text * 1
        Dim prezzototale As Double = CDbl(TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzototale Then Button5.Enabled = True Else Button5.Enabled = False
    End Sub
    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' An empty or multi-comma price falls back to "0,00", so the gate and inserisciriga always see
    ''' a convertible value.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim valori() As String = Split(TextBox12.Text, ",")
        Dim hiValue = UBound(valori)
        If hiValue > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click, so typing starts from an empty box.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub
    Private Sub TextBox12_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim sconto As Double = TextBox14.Text * 1
        ' Re-reads the discount with CDbl when present, giving the same value as the line above
        ' when that conversion succeeded.
        If TextBox14.Text <> "" Then sconto = CDbl(TextBox14.Text)
        Dim prezzototale As Double = CDbl(TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzototale Then Button5.Enabled = True Else Button5.Enabled = False
    End Sub
    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Discount box; it uses the same "0,00" default and single-comma rule as the price box.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim valori() As String = Split(TextBox14.Text, ",")
        Dim hiValue = UBound(valori)
        If hiValue > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Removes the discount placeholder on click, like TextBox12_MouseClick.
    ''' </summary>
    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    Private Sub TextBox14_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim sconto As Double = TextBox14.Text * 1
        Dim prezzototale As Double = CDbl(TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzototale Then Button5.Enabled = True Else Button5.Enabled = False
    End Sub
    ''' <summary>
    ''' Same gate, run when the unit changes, since ComboBox2 must be non-empty.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim sconto As Double = CDbl(TextBox14.Text)
        Dim prezzototale As Double = CDbl(TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzototale Then Button5.Enabled = True Else Button5.Enabled = False
    End Sub
    ''' <summary>
    ''' Runs the same gate, then toggles the exemption fields ComboBox6, TextBox13, Label17 and
    ''' Label18.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim sconto As Double = CDbl(TextBox14.Text)
        Dim prezzototale As Double = CDbl(TextBox12.Text) * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzototale Then Button5.Enabled = True Else Button5.Enabled = False

        ' "Esente" always shows the exemption fields. Any other rate hides them only while ARTIVA
        ' is still 0, so after a rate "0" line they stay visible.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Enables Button6 only once a customer (Button3 enabled) and a payment are chosen. The line
    ''' must be inserted before aggiornatotali runs, because the totals read the last row of
    ''' DataGridView1.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        inserisciriga()

        aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the newest DataGridView1 row into running totals. It expects DataGridView2 to have at
    ''' least four rows and DataGridView3 at least one.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim iva As Integer
        Dim riga As Integer = 0
        ' Maps the rate to a DataGridView2 row: "Esente" to 0, "4" to 1, "10" to 2, "20" to 3. Any
        ' other text keeps the default row 0.
        Select Case ComboBox3.Text
            Case "Esente"
                riga = 0
                iva = 0
            Case "4"
                riga = 1
                iva = 4
            Case "10"
                riga = 2
                iva = 10
            Case "20"
                riga = 3
                iva = 20
        End Select
        ' Column 0 gets the line amount (cell 5), column 2 the discount (cell 7) and column 3 the
        ' total with VAT (cell 8). The * 1 forces numeric arithmetic on the cell values. For
        ' quantity 2, price 10, discount 5 and rate "20", row 3 gains 20, 5 and 18.
        DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 keeps grand totals over all rates: discounts in column 0 and totals with
        ' VAT in column 1.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
    End Sub
    ''' <summary>
    ''' Appends one line built from the entry fields and computes its amounts. Errors are shown and
    ''' logged, and the method returns without undoing the added row.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler
        DataGridView1.Rows.Add(1)
        Dim zeri
        ' A price with exactly one comma is kept as typed. Otherwise ",00" is appended, so "10"
        ' becomes "10,00" while "10,5" stays as it is.
        Dim valori() As String = Split(TextBox12.Text, ",")
        If UBound(valori) = 1 Then zeri = "" Else zeri = ",00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & zeri
        ' Rate "0" stores a numeric 0, sets ARTIVA to 1 and disables ComboBox6. Other rates are
        ' stored as their text.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then zeri = "" Else zeri = ",00"
        ' Multiplying by 1 converts the discount to a number before & appends the suffix. "5"
        ' therefore becomes "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & zeri
        ' Cell 5 is quantity times price, taken from the cells just written. For 2 and "10,00" it
        ' is 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim datavalue As Double
        datavalue = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)

        ' Cell 8 is (amount minus discount) increased by the rate percentage. For 20 - 5 = 15 at
        ' rate 20 it is 15 + 3 = 18.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = datavalue + datavalue * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)


        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) &
                   " in Form " + Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file As String = Application.StartupPath & "\Error.log"
            Dim scrivierror As String() = New String(17) {Date.Now.Day.ToString, "/",
                                            Date.Now.Month.ToString, "/", Date.Now.Year.ToString, " Ora:",
                                            Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", Err.Number, " Line:", Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(file, String.Concat(scrivierror))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Resets the line inputs. Each assignment fires its TextChanged handler, and with the fields
    ''' empty the gate disables Button5.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
End Class
