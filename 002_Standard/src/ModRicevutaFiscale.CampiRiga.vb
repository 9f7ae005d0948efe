' Fills ComboBox2 from the Misura table and ComboBox4 from the Pagamento table, filters keystrokes
' in the numeric boxes, re-tests after every edit whether Button5 may be enabled, and pads
' comma-decimal text in three grids to two places. The two list loaders share objConnection: each
' opens it only if closed and closes it on both the normal and the error path, so they leave it
' closed. Each text or list change runs the same Button5 test. Button5_Click then calls
' inserisciriga, aggiornatotali and sistemadecimali in that order, and the last one formats the
' final row of DataGridView1 and the totals grids.
Imports System.IO

Imports System.Drawing.Printing

Imports System.data.OleDb

Imports System.Data.SqlClient
Imports System.Math


Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button2 As System.Windows.Forms.Button
    ''' <summary>
    ''' Enabled when TextBox12 has text and ComboBox3 holds a value other than Esente.
    ''' </summary>
    Friend WithEvents Button4 As System.Windows.Forms.Button
    ''' <summary>
    ''' Loaded by riempiMisura. Typing into it is suppressed, so the user picks from the list.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Loaded by riempiPagamento. A non-empty text here is required before Button6 is enabled.
    ''' </summary>
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Marking every keystroke handled stops typed text, so ComboBox3 changes only by picking an
    ''' item.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same keystroke block as ComboBox3, for the list that riempiMisura fills.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Discards every keystroke, so the list can be changed only by selection.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Show is non-modal, so this form stays usable while ModCliente is open.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Reloads customer data through riempidaticlienti. Button6 is then allowed only when
    ''' DataGridView1 has at least one row and a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

        riempidaticlienti()

        ' And does not short-circuit, so both sides are evaluated. With zero rows the button stays
        ' disabled whatever the payment.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Any toggle of CheckBox1 reloads the customer data, the same way a selection change in
    ''' ComboBox1 does.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()

    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura. It first counts the rows, then reads exactly
    ''' that many.
    ''' </summary>
    Private Sub riempiMisura()

        ' Any failure below jumps to err_riempiMisura, which closes the connection and logs the
        ' error instead of raising it.
        On Error GoTo err_riempiMisura

        ' Clearing first makes repeated calls replace the list rather than append duplicates.
        ComboBox2.Items.Clear()

        ' The connection is shared with the rest of the form, so it is opened only when closed and
        ' is closed again before leaving.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim tbmisura As String
        Dim cmdtbmisura, cmd As OleDbCommand
        Dim objmisura As OleDbDataReader
        Dim riga As Integer
        ' The count fixes how many reads the loop makes. With zero rows the second query is
        ' skipped and the list stays empty.
        tbmisura = "SELECT count(*) FROM Misura "
        cmdtbmisura = New OleDbCommand(tbmisura, objConnection)
        objmisura = cmdtbmisura.ExecuteReader
        objmisura.Read()
        riga = objmisura(0)
        objmisura.Close()
        If riga > 0 Then
            Dim tabmisure As String
            Dim objReadermisura As OleDbDataReader

            tabmisure = "SELECT Nome FROM Misura "
            cmd = New OleDbCommand(tabmisure, objConnection)
            objReadermisura = cmd.ExecuteReader

            Dim cont As Integer
            ' Reads exactly riga rows, the count taken above. If a row is missing by then, reading
            ' objReadermisura(0) fails and control goes to the handler.
            For cont = 0 To (riga - 1)
                objReadermisura.Read()
                ComboBox2.Items.Add(objReadermisura(0))
            Next
            objReadermisura.Close()
        End If

        ' Closing here keeps the shared connection closed between calls, matching the
        ' open-if-closed check above.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Closes the connection first so a failure does not leave it open, then reports.
err_riempiMisura:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        ' The message box and the log entry are produced only when a runtime error caused the
        ' jump.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim SL As IO.StreamWriter
            ' AppendText creates Error.log in the startup folder if it is missing and adds to its
            ' end, so each error adds one line.
            SL = IO.File.AppendText(System.Windows.Forms.Application.StartupPath & "\Error.log")
            ' Date and time parts are not zero-padded, so minute 7 is written as 7, not 07. Erl is
            ' 0 when the failing statement carries no numeric label.
            SL.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            SL.Close()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 with the Nome column of Pagamento, using the same count-then-read pattern,
    ''' connection handling and error log as riempiMisura.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo err_riempiPagamento


        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim tbPagamento As String
        Dim cmdtbPagamento, cmd As OleDbCommand
        Dim objPagamento As OleDbDataReader
        Dim riga As Integer

        ' The count decides whether the second query runs and how many rows the loop reads.
        tbPagamento = "SELECT count(*) FROM Pagamento "
        cmdtbPagamento = New OleDbCommand(tbPagamento, objConnection)
        objPagamento = cmdtbPagamento.ExecuteReader
        objPagamento.Read()
        riga = objPagamento(0)
        objPagamento.Close()

        If riga > 0 Then
            Dim tabPag As String
            Dim objReaderPag As OleDbDataReader


            tabPag = "SELECT Nome FROM Pagamento "
            cmd = New OleDbCommand(tabPag, objConnection)
            objReaderPag = cmd.ExecuteReader

            Dim cont As Integer
            ' Reads as many rows as were counted. A missing row raises an error that goes to
            ' err_riempiPagamento.
            For cont = 0 To (riga - 1)
                objReaderPag.Read()
                ComboBox4.Items.Add(objReaderPag(0))
            Next

            objReaderPag.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' Same cleanup and logging as err_riempiMisura, so a failure leaves the connection closed and
' ComboBox4 possibly partly filled.
err_riempiPagamento:
        If objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim SL As IO.StreamWriter
            SL = IO.File.AppendText(System.Windows.Forms.Application.StartupPath & "\Error.log")
            SL.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            SL.Close()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44). Every other key is
    ''' swallowed, so decimals must be typed with a comma.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Checks the quantity when focus leaves. Split on comma gives one element more than there are
    ''' commas, so UBound equals the comma count: for 1,2,3 it is 2, the box is cleared and a
    ''' message is shown.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave

        ' Empty text stays empty here, unlike TextBox12 and TextBox14, which reset to 0,00.
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim DATO() As String
        Dim RITORNO As Integer

        DATO = Split(TextBox10.Text, ",")
        RITORNO = UBound(DATO)

        If Not (RITORNO <= 1) Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Re-runs the Button5 test: all four text boxes filled, TextBox14 numeric, both lists chosen,
    ''' and TextBox14 not above TextBox12 times TextBox10.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox10.TextChanged

        ' Resume Next lets a failed conversion leave its variable at 0 rather than raise. For
        ' example, an empty TextBox10 leaves tot at 0.
        On Error Resume Next

        Dim tot As Double = 0
        Dim imponibile As Double = 0

        ' Multiplying a string by 1 converts it with the current culture. With a comma-decimal
        ' culture, 7,50 becomes 7.5.
        imponibile = CDbl(TextBox14.Text * 1)
        tot = CDbl(TextBox12.Text * 1) * CDbl(TextBox10.Text)

        ' With TextBox12 at 2,50 and TextBox10 at 3, tot is 7.5. TextBox14 at 7,50 then enables
        ' Button5, while 8 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imponibile <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 is one of the required fields, so emptying or filling it re-runs the same Button5
    ''' test.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged


        On Error Resume Next

        Dim tot As Double = 0
        Dim imponibile As Double = 0

        imponibile = CDbl(TextBox14.Text * 1)
        tot = CDbl(TextBox12.Text * 1) * CDbl(TextBox10.Text)


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imponibile <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox10.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Empty text becomes 0,00. More than one comma also resets it to 0,00 with a message, using
    ''' the same comma count as TextBox10_Leave.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave

        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim DATO() As String
        Dim RITORNO As Integer

        DATO = Split(TextBox12.Text, ",")
        RITORNO = UBound(DATO)

        If Not (RITORNO <= 1) Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Clicking clears the 0,00 placeholder that Leave puts back, so the user types over it. Any
    ''' other value is kept.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick

        If Me.TextBox12.Text = "0,00" Then
            Me.TextBox12.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Besides the Button5 test, this also sets Button4, which depends on this box.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox12.TextChanged

        On Error Resume Next

        Dim tot As Double = 0
        Dim imponibile As Double = 0

        imponibile = CDbl(TextBox14.Text * 1)
        ' Overwrites imponibile with a plain conversion whenever TextBox14 has text.
        If TextBox14.Text <> "" Then
            imponibile = CDbl(TextBox14.Text)
        End If

        tot = CDbl(TextBox12.Text * 1) * CDbl(TextBox10.Text)


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imponibile <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 needs a value in TextBox12 and a ComboBox3 choice other than Esente.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same reset to 0,00 for empty or multi-comma text as TextBox12_Leave, with the same message.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave

        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim DATO() As String
        Dim RITORNO As Integer

        DATO = Split(TextBox14.Text, ",")
        RITORNO = UBound(DATO)

        If Not (RITORNO <= 1) Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the 0,00 placeholder on click, as TextBox12_MouseClick does.
    ''' </summary>
    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick

        If Me.TextBox14.Text = "0,00" Then
            Me.TextBox14.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Editing TextBox14 can move it above or below TextBox12 times TextBox10, so the Button5 test
    ''' runs again.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox14.TextChanged

        On Error Resume Next

        Dim tot As Double = 0
        Dim imponibile As Double = 0

        imponibile = CDbl(TextBox14.Text * 1)

        tot = CDbl(TextBox12.Text * 1) * CDbl(TextBox10.Text)


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imponibile <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A ComboBox2 choice is one of the required fields, so the Button5 test runs again on each
    ''' selection.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        On Error Resume Next

        Dim tot As Double = 0
        Dim imponibile As Double = 0



        ' Here, as in the text handlers, the amount is compared with price times quantity.
        imponibile = CDbl(TextBox14.Text)
        tot = CDbl(TextBox12.Text) * CDbl(TextBox10.Text)


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imponibile <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Besides the Button5 test, this shows or hides the ComboBox6, TextBox13, Label17 and Label18
    ''' group and sets Button4.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        On Error Resume Next

        Dim tot As Double = 0
        Dim imponibile As Double = 0

        imponibile = CDbl(TextBox14.Text)
        tot = CDbl(TextBox12.Text) * CDbl(TextBox10.Text)


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imponibile <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' A ComboBox3 value of 0 shows the group. Any other value hides it only when ARTIVA is 0;
        ' otherwise the group keeps its current visibility.
        If ComboBox3.Text = "0" Then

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

        ' Same Button4 rule as in TextBox12_TextChanged, re-checked because ComboBox3 changed.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Decides Button6 from the state before the three calls run. Then it runs inserisciriga,
    ''' aggiornatotali and sistemadecimali in that order and hides Button2.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        ' And binds tighter than Or, so this reads (Button3 enabled and a payment chosen) or
        ' (TextBox20 filled or TextBox21 and TextBox19 both filled, and a payment chosen).
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' sistemadecimali pads the last row of DataGridView1 and the cells of DataGridView2 and
        ' DataGridView3, so it runs after these two calls and formats whatever they leave in those
        ' cells.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()

        Button2.Visible = False

    End Sub

    ''' <summary>
    ''' Pads comma-decimal text to two places on cells 4, 5, 7 and 8 of the last DataGridView1 row,
    ''' on columns 0, 2 and 3 of DataGridView2 rows 0 to 3, and on cells 0 and 1 of DataGridView3
    ''' row 0. There is no error handler, so a grid with too few rows or columns raises the error to
    ''' Button5_Click.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim sostituisci = ""

        ' Needs at least one row in DataGridView1. Rows.Count - 1 picks the last one.
        Dim vecchio As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim DATO() As String
        Dim RITORNO As Integer

        ' UBound of the split is the comma count, the same test the Leave handlers use.
        DATO = Split(vecchio, ",")
        RITORNO = UBound(DATO)

        ' With exactly one comma, the padding depends on how many digits follow it.
        If RITORNO = 1 Then
            Dim nuovaposizione As Integer
            nuovaposizione = vecchio.LastIndexOf(",")

            ' A comma in second-to-last place means one decimal, so 12,5 becomes 12,50.
            If nuovaposizione = vecchio.Length - 2 Then
                sostituisci = "0"
            Else
                ' A comma in last place means no decimals, so 12, becomes 12,00.
                If nuovaposizione = vecchio.Length - 1 Then
                    sostituisci = "00"
                Else
                    ' Two or more decimals are kept as they are, so 12,345 is neither rounded nor
                    ' cut.
                    sostituisci = ""
                End If
            End If
        Else
            ' With no comma, 12 becomes 12,00. Text with two or more commas also gets ,00
            ' appended.
            sostituisci = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = vecchio & sostituisci

        ' Cell 5 goes through the same padding steps as cell 4.
        Dim vecchio1 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value

        sostituisci = ""
        DATO = Split(vecchio1, ",")
        RITORNO = UBound(DATO)

        If RITORNO = 1 Then
            Dim nuovaposizione As Integer
            nuovaposizione = vecchio1.LastIndexOf(",")

            If nuovaposizione = vecchio1.Length - 2 Then
                sostituisci = "0"
            Else
                If nuovaposizione = vecchio1.Length - 1 Then
                    sostituisci = "00"
                Else
                    sostituisci = ""
                End If
            End If
        Else
            sostituisci = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = vecchio1 & sostituisci

        ' Cells 7 and 8 follow the same steps. The other cells of the row are left as they are.
        Dim vecchio7 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        sostituisci = ""
        DATO = Split(vecchio7, ",")
        RITORNO = UBound(DATO)

        If RITORNO = 1 Then
            Dim nuovaposizione As Integer
            nuovaposizione = vecchio7.LastIndexOf(",")

            If nuovaposizione = vecchio7.Length - 2 Then
                sostituisci = "0"
            Else
                If nuovaposizione = vecchio7.Length - 1 Then
                    sostituisci = "00"
                Else
                    sostituisci = ""
                End If
            End If
        Else
            sostituisci = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = vecchio7 & sostituisci


        Dim vecchio8 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value

        sostituisci = ""
        DATO = Split(vecchio8, ",")
        RITORNO = UBound(DATO)

        If RITORNO = 1 Then
            Dim nuovaposizione As Integer
            nuovaposizione = vecchio8.LastIndexOf(",")

            If nuovaposizione = vecchio8.Length - 2 Then
                sostituisci = "0"
            Else
                If nuovaposizione = vecchio8.Length - 1 Then
                    sostituisci = "00"
                Else
                    sostituisci = ""
                End If
            End If
        Else
            sostituisci = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = vecchio8 & sostituisci


        ' AGGIORNO I DATAGRID DEL TOTALE IN BASSO A SINISTRA

        Dim vecchio6 As String = ""
        Dim c, d As Integer
        c = 0

        ' Walks rows 0 to 3 and columns 0 to 3 of DataGridView2, skipping column 1, so that grid
        ' needs at least four rows and four columns.
        For c = 0 To 3
            For d = 0 To 3
                If Not (d = 1) Then
                    vecchio6 = DataGridView2.Rows(c).Cells(d).Value
                    sostituisci = ""
                    DATO = Split(vecchio6, ",")
                    RITORNO = UBound(DATO)

                    If RITORNO = 1 Then
                        Dim nuovaposizione As Integer
                        nuovaposizione = vecchio6.LastIndexOf(",")

                        If nuovaposizione = vecchio6.Length - 2 Then
                            sostituisci = "0"
                        Else
                            If nuovaposizione = vecchio6.Length - 1 Then
                                sostituisci = "00"
                            Else
                                sostituisci = ""
                            End If
                        End If
                    Else
                        sostituisci = ",00"
                    End If

                    ' Values already at two decimals get an empty suffix, so running this again on
                    ' each Button5 click leaves them unchanged.
                    DataGridView2.Rows(c).Cells(d).Value = vecchio6 & sostituisci
                End If
            Next
        Next

        'AGGIORNO QUELLI IN BASSO DEL TOTALE
        vecchio6 = ""
        c = 0

        ' Pads the two cells of DataGridView3 row 0 with the same rules.
        For c = 0 To 1
            vecchio6 = DataGridView3.Rows(0).Cells(c).Value
            sostituisci = ""
            DATO = Split(vecchio6, ",")
            RITORNO = UBound(DATO)

            If RITORNO = 1 Then
                Dim nuovaposizione As Integer
                nuovaposizione = vecchio6.LastIndexOf(",")

                If nuovaposizione = vecchio6.Length - 2 Then
                    sostituisci = "0"
                Else
                    If nuovaposizione = vecchio6.Length - 1 Then
                        sostituisci = "00"
                    Else
                        sostituisci = ""
                    End If
                End If
            Else
                sostituisci = ",00"
            End If

            DataGridView3.Rows(0).Cells(c).Value = vecchio6 & sostituisci
        Next

    End Sub

End Class
