' Supports order entry on a Windows Forms form. It loads measure and payment names from an OleDb
' database into ComboBox2 and ComboBox4, and limits typing in the quantity and amount boxes to
' digits, backspace and comma. Every time a line input changes, the same test runs again to enable
' Button5. Clicking Button5 adds a computed row to DataGridView1 and then adds that row into the
' rate totals in DataGridView2 and the grand totals in DataGridView3. The fill and insert routines
' show a message on failure and append one line to Error.log in the startup folder.
Imports System.Data.OleDb
Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind these controls' events, such as
    ''' ComboBox2.KeyPress and Button5.Click.
    ''' </summary>
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Setting Handled to True throws away every typed character, so the rate can be set only by
    ''' picking from the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True

    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it runs only once it is attached with AddHandler. It throws
    ''' away keystrokes the same way.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'Anagrafica Clienti
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Button6 needs at least one order row and a chosen payment. Both sides of the
    ''' non-short-circuit And are always evaluated.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then Button6.Enabled = True Else Button6.Enabled = False
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub


    ''' <summary>
    ''' Runs two queries on the shared objConnection. The first counts the rows in Misura and the
    ''' second reads exactly that many Nome values into ComboBox2. Any runtime error jumps to L0,
    ''' which closes the connection, tells the user and logs the error.
    ''' </summary>
    Private Sub riempiMisura()

        'Popola La ComboBox delle Misure
        On Error GoTo L0

        ComboBox2.Items.Clear()

        ' State 0 is Closed, so an already open connection is reused instead of being opened
        ' again.
        If objConnection.State = 0 Then
            objConnection.Open()
        End If

        Dim n As OleDbDataReader
        Dim objSelectCommand As OleDbCommand
        Dim strSelect As String
        Dim count As Integer

        strSelect = "SELECT count(*) FROM Misura "
        objSelectCommand = New OleDbCommand(strSelect, objConnection)
        n = objSelectCommand.ExecuteReader()
        n.Read()
        ' The single column of the count(*) row holds the row total, which is converted to
        ' Integer.
        count = n(0)
        n.Close()

        ' With an empty table the second query is skipped, and the combo stays empty after the
        ' Clear above.
        If count > 0 Then

            strSelect = "SELECT Nome FROM Misura "
            objSelectCommand = New OleDbCommand(strSelect, objConnection)
            n = objSelectCommand.ExecuteReader()

            ' Calls Read once per counted row and adds one item per Nome, in the order the
            ' provider returns them.
            For i% = 0 To count - 1
                n.Read()
                ComboBox2.Items.Add(n(0))
            Next
            n.Close()

        End If

        ' State 1 is Open. The connection is closed here even if it was already open before this
        ' call.
        If objConnection.State = 1 Then
            objConnection.Close()
        End If

' Normal execution also falls through to this label. Err.Number is 0 on success, so the block only
' runs after an error jump.
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Builds one log line from eighteen pieces: day/month/year and hour:minute without
            ' zero padding, then the error number, Err.Erl, the form name and the description,
            ' ending with CR LF.
            Dim Path As String = Application.StartupPath & "\Error.log"
            Dim errstring(17) As String
            errstring(0) = Date.Now.Day.ToString
            errstring(1) = "/"
            errstring(2) = Date.Now.Month.ToString
            errstring(3) = "/"
            errstring(4) = Date.Now.Year.ToString
            errstring(5) = " Ora:"
            errstring(6) = Date.Now.Hour
            errstring(7) = ":"
            errstring(8) = Date.Now.Minute
            errstring(9) = " - Error Number: "
            errstring(10) = Err.Number
            errstring(11) = " Line:"
            errstring(12) = Err.Erl
            errstring(13) = " in Form "
            errstring(14) = Me.Name.ToString
            errstring(15) = " - Descrizione Tecnica: "
            errstring(16) = Err.Description
            errstring(17) = Chr(13) + Chr(10)
            ' AppendAllText creates Error.log if it is missing and otherwise adds to its end.
            System.IO.File.AppendAllText(Path, String.Concat(errstring))
            Exit Sub
        Else
        End If

    End Sub

    ''' <summary>
    ''' Same two-query pattern as riempiMisura, but reading from Pagamento into ComboBox4. Its text
    ''' is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()

        'Popola La ComboBox del Pagamento
        On Error GoTo L0

        ComboBox4.Items.Clear()

        If objConnection.State = 0 Then
            objConnection.Open()
        End If

        Dim n As OleDbDataReader
        Dim objSelectCommand As OleDbCommand
        Dim strSelect As String
        Dim count As Integer

        strSelect = "SELECT count(*) FROM Pagamento "
        objSelectCommand = New OleDbCommand(strSelect, objConnection)
        n = objSelectCommand.ExecuteReader()
        n.Read()
        count = n(0)
        n.Close()

        If count > 0 Then

            strSelect = "SELECT Nome FROM Pagamento "
            objSelectCommand = New OleDbCommand(strSelect, objConnection)
            n = objSelectCommand.ExecuteReader()

            For i% = 0 To count - 1
                n.Read()
                ComboBox4.Items.Add(n(0))
            Next
            n.Close()

        End If

        If objConnection.State = 1 Then
            objConnection.Close()
        End If

L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            Dim errstring(17) As String
            errstring(0) = Date.Now.Day.ToString
            errstring(1) = "/"
            errstring(2) = Date.Now.Month.ToString
            errstring(3) = "/"
            errstring(4) = Date.Now.Year.ToString
            errstring(5) = " Ora:"
            errstring(6) = Date.Now.Hour
            errstring(7) = ":"
            errstring(8) = Date.Now.Minute
            errstring(9) = " - Error Number: "
            errstring(10) = Err.Number
            errstring(11) = " Line:"
            errstring(12) = Err.Erl
            errstring(13) = " in Form "
            errstring(14) = Me.Name.ToString
            errstring(15) = " - Descrizione Tecnica: "
            errstring(16) = Err.Description
            errstring(17) = Chr(13) + Chr(10)
            System.IO.File.AppendAllText(Path, String.Concat(errstring))
            Exit Sub
        Else
        End If

    End Sub

    ''' <summary>
    ''' Keeps a typed key only if it is a digit, backspace (code 8) or comma (code 44). Anything
    ''' else is marked handled and dropped.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        ' Unlike TextBox12 and TextBox14, an empty quantity is left empty instead of getting a
        ' default, so Button5 stays disabled until it is filled.
        If TextBox10.Text = "" Then TextBox10.Text = ""

        ' Splitting on commas gives an upper bound equal to the number of commas. "12" gives 0 and
        ' "1,5" gives 1, and both are kept. "1,5,2" gives 2, so the box is cleared.
        Dim strpart() As String = Split(TextBox10.Text, ",")
        Dim bub As Integer = UBound(strpart)

        If bub > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' One of six handlers that repeat the same Button5 test, so the button tracks whichever input
    ''' changed last.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

        On Error Resume Next
        ' An empty or partial field such as "," makes the conversion fail. Resume Next skips the
        ' assignment and the variable stays 0, so the IsNumeric tests below are what keep Button5
        ' off.
        Dim _totalearti As Double = TextBox14.Text * 1
        ' The string-to-Double conversions use the current culture, so a comma is read as the
        ' decimal point only where the culture uses it that way.
        Dim _totaleimpo As Double = TextBox12.Text * 1 * TextBox10.Text

        ' Button5 needs every field filled, the three amounts numeric, and TextBox14 not above
        ' price times quantity. With TextBox12 "2,50", TextBox10 "4" and TextBox14 "9", 9 <= 10
        ' enables it. TextBox14 "11" disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And _totalearti <= _totaleimpo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 is only checked for being non-empty. It is never converted or tested as a number.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

        On Error Resume Next
        Dim _totalearti As Double = TextBox14.Text * 1
        Dim _totaleimpo As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And _totalearti <= _totaleimpo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same key filter as the quantity box: digits, backspace and comma.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        ' An empty price becomes "0,00". A value with more than one comma is also reset to "0,00",
        ' with a warning.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"

        Dim strpart() As String = Split(TextBox12.Text, ",")
        Dim bub As Integer = UBound(strpart)

        If bub > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Removes the "0,00" placeholder on click so typing starts in an empty box. Any other text is
    ''' left alone.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

        On Error Resume Next
        Dim _totalearti As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then _totalearti = TextBox14.Text
        Dim _totaleimpo As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And _totalearti <= _totaleimpo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same leave rule as the price: empty or with more than one comma becomes "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave

        If TextBox14.Text = "" Then TextBox14.Text = "0,00"

        Dim strpart() As String = Split(TextBox14.Text, ",")
        Dim bub As Integer = UBound(strpart)

        If bub > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

        On Error Resume Next
        Dim _totalearti As Double = TextBox14.Text * 1
        Dim _totaleimpo As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And _totalearti <= _totaleimpo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        On Error Resume Next
        ' Without the * 1 the conversion still fails on empty or partial text, and Resume Next
        ' leaves the variable at 0.
        Dim _totalearti As Double = TextBox14.Text
        Dim _totaleimpo As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And _totalearti <= _totaleimpo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Besides the Button5 test, "Esente" shows ComboBox6, TextBox13, Label17 and Label18. Other
    ''' rates hide them only while ARTIVA is 0. Once inserisciriga has set ARTIVA to 1, they stay
    ''' visible.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        On Error Resume Next
        Dim _totalearti As Double = TextBox14.Text
        Dim _totaleimpo As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And _totalearti <= _totaleimpo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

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
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If Button3.Enabled = True And ComboBox4.Text <> "" Then Button6.Enabled = True Else Button6.Enabled = False
        'Abilita Pulsante Crea Ordine se Button3 è attivo e se Il Pagamento è stato selezionato
        Dim righe As Integer = DataGridView1.Rows.Count()
        ' The row count is taken before the insert because inserisciriga removes its row on error.
        ' Totals are updated only when the grid actually grew, so a failed line is never summed.
        inserisciriga()
        If DataGridView1.Rows.Count() > righe Then aggiornatotali()

    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the DataGridView2 row for its rate and into the
    ''' single totals row of DataGridView3. It assumes that last row is the one inserisciriga just
    ''' filled.
    ''' </summary>
    Private Sub aggiornatotali()

        Dim v1 As Integer
        Dim v0 As Integer = 0

        ' Maps the rate text to a DataGridView2 row: "Esente" to 0, "4" to 1, "10" to 2, "20" to
        ' 3. Any other text leaves v0 at 0.
        Select Case ComboBox3.Text
            Case "Esente"
                v0 = 0
                v1 = 0
            Case "4"
                v0 = 1
                v1 = 4
            Case "10"
                v0 = 2
                v1 = 10
            Case "20"
                v0 = 3
                v1 = 20
        End Select
        ' For a rate-4 line with cell 5 = 10, cell 7 = "9,00" and cell 8 = 1.04, row 1 gains 10 in
        ' column 0, 9 in column 2 and 1.04 in column 3.
        DataGridView2.Rows.Item(v0).Cells(0).Value = (DataGridView2.Rows.Item(v0).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(5).Value) * 1
        DataGridView2.Rows.Item(v0).Cells(2).Value = (DataGridView2.Rows.Item(v0).Cells(2).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(7).Value * 1))
        DataGridView2.Rows.Item(v0).Cells(3).Value = (DataGridView2.Rows.Item(v0).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(8).Value) * 1

        ' DataGridView3 adds up cells 7 and 8 across all rates. The * 1 turns the text in cell 7
        ' into a number before adding.
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(7).Value * 1)
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(8).Value * 1)

    End Sub

    ''' <summary>
    ''' Fills one new order row from the line inputs. It derives the line total (cell 5) and the
    ''' rate-adjusted difference (cell 8), and on any error removes the row again.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo L0

        'Inserisce Le Righe Nella Griglia dell'Ordine
        Dim nuovaRiga As Integer = -1
        ' Rows.Add returns the new row's index. It is kept so the error path can remove exactly
        ' this row. The initial -1 means no row has been added yet.
        nuovaRiga = DataGridView1.Rows.Add(1)

        Dim ProvD As Object
        Dim strpart() As String = Split(TextBox12.Text, ",")
        ' If the price has no comma, ",00" is appended, so "5" is stored as "5,00". "5,5" is
        ' stored unchanged.
        If UBound(strpart) = 1 Then
            ProvD = ""
        Else
            ProvD = ",00"
        End If

        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(2).Value = ComboBox5.Text

        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(4).Value = TextBox12.Text & ProvD

        ' An "Esente" line stores rate 0 and sets ARTIVA to 1, which changes how
        ' ComboBox3_SelectedIndexChanged hides fields afterwards.
        If ComboBox3.Text = "Esente" Then 'LE ARTIVE
            DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False 'Disabilita La ComboBox Perchè Un Clente Con Articoli In Conto Visione non può avere promozione
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then 'LE NON ARTIVE
            DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            ProvD = ""
        Else
            ProvD = ",00"
        End If
        ' Multiplying by 1 turns the text into a number, and concatenating turns it back into
        ' text. "9" becomes "9,00", while "9,5" is formatted in the current culture.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(7).Value = (1 * TextBox14.Text) & ProvD
        ' Line total is quantity times price, each converted from cell text. For example 4 ×
        ' "2,50" gives 10.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(5).Value = DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(1).Value * DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(4).Value

        ' MB is the line total minus cell 7, and cell 8 adds MB's rate percentage. With 10 and
        ' "9,00", MB = 1. Rate 10 gives 1.1, and Esente gives 1.
        Dim MB As Double = DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(5).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(7).Value
        DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(8).Value = MB + (MB * (DataGridView1.Rows.Item(DataGridView1.Rows.Count() - 1).Cells(6).Value / 100))

L0:
        If Err.Number <> 0 Then
            ' Removing the half-filled row keeps the grid consistent and lets Button5_Click see no
            ' growth, so aggiornatotali is skipped.
            If nuovaRiga >= 0 Then DataGridView1.Rows.RemoveAt(nuovaRiga)
            MsgBox("Unexpected error" + Str(Err.Number) + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            Dim errstring(17) As String
            errstring(0) = Date.Now.Day.ToString
            errstring(1) = "/"
            errstring(2) = Date.Now.Month.ToString
            errstring(3) = "/"
            errstring(4) = Date.Now.Year.ToString
            errstring(5) = " Ora:"
            errstring(6) = Date.Now.Hour
            errstring(7) = ":"
            errstring(8) = Date.Now.Minute
            errstring(9) = " - Error Number: "
            errstring(10) = Err.Number
            errstring(11) = " Line:"
            errstring(12) = Err.Erl
            errstring(13) = " in Form "
            errstring(14) = Me.Name.ToString
            errstring(15) = " - Descrizione Tecnica: "
            errstring(16) = Err.Description
            errstring(17) = Chr(13) + Chr(10)
            System.IO.File.AppendAllText(Path, String.Concat(errstring))
            Exit Sub
        Else
        End If

    End Sub

    ''' <summary>
    ''' Clears the line inputs. Each TextBox that actually changes fires its TextChanged handler,
    ''' which disables Button5 because the fields are now empty. The price and amount boxes are left
    ''' empty rather than set to "0,00".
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
