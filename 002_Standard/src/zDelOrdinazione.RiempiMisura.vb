' Builds and totals the lines of an order on this form. riempiMisura and riempiPagamento fill
' ComboBox2 and ComboBox4 from the Misura and Pagamento tables through the shared objConnection,
' opening it only when closed and closing it afterwards. The entry boxes accept only digits,
' backspace and comma, and every change re-checks whether Button5 may be enabled. Button5 then
' calls inserisciriga to append a row to DataGridView1, and only if a row was really added does it
' call aggiornatotali. That method reads the last row back and adds it into the per-rate totals in
' DataGridView2 and the grand totals in DataGridView3. ARTIVA is set by inserisciriga and read by
' ComboBox3_SelectedIndexChanged to decide whether the exempt-related controls stay visible.
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Label18, TextBox13 and Label17, together with ComboBox6, are shown when ComboBox3 reads
    ''' "Esente". They are hidden for the numeric rates only while ARTIVA is still 0.
    ''' </summary>
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Button6 is enabled only when a payment is chosen in ComboBox4 and either DataGridView1
    ''' already has rows or Button3 is enabled.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    ''' <summary>
    ''' Button5 adds the current entry as a line; its Enabled state is recomputed by every
    ''' TextChanged and SelectedIndexChanged handler of the entry fields.
    ''' </summary>
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Items are loaded by riempiMisura, one per Nome in the Misura table.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Items are loaded by riempiPagamento; an empty Text here keeps Button6 disabled.
    ''' </summary>
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

#Region " Inizializzazione Variabili "

#Region " Form Load "

#Region " KeyPress "
    ''' <summary>
    ''' Marking every key press as handled means nothing typed reaches the combo, so its text can
    ''' come only from choosing an item.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub
#End Region

#Region " Button Cliente "

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Shows the default instance of zModCliente, so repeated clicks reuse the same form rather
        ' than creating new ones.
        zModCliente.Show()
    End Sub

#End Region

#End Region

#Region " ComboBox1_SelectedIndexChanged "
    ''' <summary>
    ''' Refreshes the client data, then allows Button6 only if DataGridView1 already holds at least
    ''' one line and a payment is selected.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True

        riempidaticlienti()

        ' And evaluates both operands; this is harmless here because neither side can fail.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub
#End Region

#Region " Seleziona Alias "
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
#End Region

#End Region

#Region " RiempiMisura RiempiPagamento "

#Region " Misura "
    ''' <summary>
    ''' Clears ComboBox2 and refills it with every Nome in Misura, counting the rows first so the
    ''' read loop knows how many to take.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler
        ComboBox2.Items.Clear()
        ' The connection is shared by the form's methods, so it is opened only when closed and
        ' closed again before leaving.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' ** Mi prendo il N° righe che ho nella tabella "Misura"
        Dim cmdSelect As MySqlCommand
        Dim DataRead As MySqlDataReader
        Dim nMisura As Integer

        cmdSelect = New MySqlCommand("SELECT count(*) FROM Misura ", objConnection)
        DataRead = cmdSelect.ExecuteReader()
        DataRead.Read()

        ' count(*) returns a single row and column; with three rows in Misura, nMisura becomes 3
        ' and the loop below runs for n = 0, 1, 2.
        nMisura = DataRead.Item(0)
        ' The first reader must be closed before the second command runs, because a
        ' MySqlConnection allows only one open reader at a time.
        DataRead.Close()
        ' ************
        If nMisura > 0 Then

            ' ** Mi prendo il Nome di tutte le righe che ho nella tabella "Misura"
            Dim cmdSelect_ As New MySqlCommand
            cmdSelect_ = New MySqlCommand("SELECT Nome FROM Misura ", objConnection)
            Dim DataRead_ As MySqlDataReader
            DataRead_ = cmdSelect_.ExecuteReader()

            For n = 0 To nMisura - 1
                DataRead_.Read()
                ComboBox2.Items.Add(DataRead_.Item(0))
            Next
            DataRead_.Close()
            ' ************
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
ErrorHandler:
        ' Any failure lands here: the connection is closed, the user is told, and a line with the
        ' date, hour:minute, error number, Erl value, form name and description is appended to
        ' Error.log in the startup folder.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            ' ** Write Error in File Log.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' ************
            Exit Sub
        End If
    End Sub

#End Region

#Region " Pagamento "
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 from the Nome column of
    ''' Pagamento.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' ** Mi prendo il N° righe che ho nella tabella "Pagamento"
        Dim cmdSelect As MySqlCommand
        Dim DataRead As MySqlDataReader
        Dim nPagamento As Integer

        cmdSelect = New MySqlCommand("SELECT count(*) FROM Pagamento ", objConnection)
        DataRead = cmdSelect.ExecuteReader()
        DataRead.Read()

        nPagamento = DataRead.Item(0)
        DataRead.Close()

        ' When Pagamento is empty the name query is skipped and ComboBox4 stays empty, which keeps
        ' Button6 disabled.
        If nPagamento > 0 Then

            ' ** Mi prendo il Nome per tutte le righe che ho nella tabella "Pagamento"
            Dim cmdSelect_ As New MySqlCommand
            cmdSelect_ = New MySqlCommand("SELECT Nome FROM Pagamento ", objConnection)
            Dim DataRead_ As MySqlDataReader
            DataRead_ = cmdSelect_.ExecuteReader()

            For n = 0 To nPagamento - 1
                DataRead_.Read()
                ComboBox4.Items.Add(DataRead_.Item(0))
            Next
            DataRead_.Close()
            ' ************
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            ' ** Write Error in File Log.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' ************
            Exit Sub
        End If
    End Sub

#End Region

#End Region

#Region " Inserisci Riga "

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (code 8) and comma (code 44) are let through; a comma is the
        ' decimal separator used throughout these fields.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        ' Split on commas gives one more element than there are commas, so an upper bound above 1
        ' means two or more commas. For example "1,2,3" splits into three parts, has upper bound
        ' 2, and is cleared.
        Dim divisa() As String = Split(TextBox10.Text, ",")
        Dim UBD As Integer
        UBD = UBound(divisa)
        If UBD > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Resume Next lets the Double conversions fail on empty or partial text. The failed
        ' variable then stays 0 and the rule below is still checked.
        On Error Resume Next
        Dim PrezzoNetto As Double = (TextBox14.Text * 1)
        ' ImportoTot is quantity times unit price. For quantity 2 and price 5 it is 10, so a net
        ' value of 8 allows the line and 12 does not.
        Dim ImportoTot As Double = (TextBox12.Text * 1) * TextBox10.Text

        ' Button5 is enabled only if all six entry fields are filled, the three amounts are
        ' numeric and the net value does not exceed ImportoTot. This rule guarantees that the
        ' difference computed in inserisciriga is never negative.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And PrezzoNetto <= ImportoTot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Same enabling rule as for TextBox10, re-run here because the description in TextBox11 is
        ' one of the required fields.
        On Error Resume Next
        Dim PrezzoNetto As Double = (TextBox14.Text * 1)
        Dim ImportoTot As Double = (TextBox12.Text * 1) * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And PrezzoNetto <= ImportoTot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty price is shown as "0,00" rather than left blank, so that leaving the box
            ' always leaves a numeric value in it.
            TextBox12.Text = "0,00"
        End If

        Dim divisa() As String = Split(TextBox12.Text, ",")
        Dim UBD As Integer
        UBD = UBound(divisa)
        ' More than one comma makes the price unusable, so it is reset to "0,00" and the user is
        ' warned.
        If UBD > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking on the "0,00" default empties the box so the user can type a fresh price
        ' without deleting it first.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        ' Same enabling rule again, re-checked on every change to the unit price.
        On Error Resume Next
        Dim PrezzoNetto As Double = (TextBox14.Text * 1)
        If TextBox14.Text <> "" Then
            PrezzoNetto = TextBox14.Text
        End If
        Dim ImportoTot As Double = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And PrezzoNetto <= ImportoTot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            ' As with the unit price, an empty net value becomes "0,00" when the box loses focus.
            TextBox14.Text = "0,00"
        End If

        Dim divisa() As String = Split(TextBox14.Text, ",")
        Dim UBD As Integer
        UBD = UBound(divisa)
        If UBD > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        ' Clears only the exact "0,00" default; any other value the user typed is kept.
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim PrezzoNetto As Double = (TextBox14.Text * 1)
        Dim ImportoTot As Double = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And PrezzoNetto <= ImportoTot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        ' Here TextBox14.Text converts to Double directly; on empty text the conversion fails,
        ' Resume Next skips it, and PrezzoNetto stays 0.
        Dim PrezzoNetto As Double = TextBox14.Text
        Dim ImportoTot As Double = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And PrezzoNetto <= ImportoTot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Re-checks the Button5 rule when the rate changes, then adjusts the exempt-related
        ' controls.
        On Error Resume Next
        Dim PrezzoNetto As Double = TextBox14.Text
        Dim ImportoTot As Double = (TextBox12.Text * 1) * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox10.Text) And IsNumeric(TextBox12.Text) And IsNumeric(TextBox14.Text) And PrezzoNetto <= ImportoTot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' "Esente" always shows ComboBox6, TextBox13 and the two labels. Other rates hide them
        ' only while ARTIVA is 0, so once an exempt line has been added they stay visible.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True

        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Button6 requires both an enabled Button3 and a chosen payment.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row count is taken first because inserisciriga removes its new row on failure. An
        ' unchanged count therefore means nothing was added, and the totals must not be touched.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals, so it must run right after inserisciriga
    ''' has appended that row.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim TipoIVACol2 As Integer = 0
        Dim TipoIVACol1 As Integer
        ' Each rate maps to one row of DataGridView2: "Esente" to 0, "4" to 1, "10" to 2 and "20"
        ' to 3. Any other text falls to row 0.
        Select Case ComboBox3.Text
            Case "Esente"
                TipoIVACol2 = 0
                TipoIVACol1 = 0
            Case "4"
                TipoIVACol2 = 1
                TipoIVACol1 = 4
            Case "10"
                TipoIVACol2 = 2
                TipoIVACol1 = 10
            Case "20"
                TipoIVACol2 = 3
                TipoIVACol1 = 20
        End Select

        ' Cell 5 (quantity × price), cell 7 (net value) and cell 8 (the difference with the rate
        ' added) are summed into cells 0, 2 and 3 of the rate's row. The "* 1" forces a numeric
        ' value where a cell holds text, so + adds instead of joining strings.
        DataGridView2.Rows(TipoIVACol2).Cells(0).Value = (DataGridView2.Rows(TipoIVACol2).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(TipoIVACol2).Cells(2).Value = DataGridView2.Rows(TipoIVACol2).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(TipoIVACol2).Cells(3).Value = (DataGridView2.Rows(TipoIVACol2).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 keeps running totals of cells 7 and 8 across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
    End Sub

    ''' <summary>
    ''' Appends one line to DataGridView1 from the entry fields and computes its derived cells 5 and
    ''' 8.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler


        ' Starting at -1 lets the error handler tell whether a row was already added before the
        ' failure.
        Dim nuovaRiga As Integer = -1
        nuovaRiga = DataGridView1.Rows.Add(1)
        Dim divisa() As String = Split(TextBox12.Text, ",")
        Dim UBD As Integer
        Dim VirgolaZero
        UBD = UBound(divisa)
        ' A price typed without a comma gets ",00" appended for display. "5" becomes "5,00", while
        ' "5,5" is kept as it is.
        If UBD = 1 Then
            VirgolaZero = ""
        Else
            VirgolaZero = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & VirgolaZero

        ' Exempt lines store rate 0 and set ARTIVA to 1. From then on
        ' ComboBox3_SelectedIndexChanged no longer hides the exempt-related controls, and
        ' ComboBox6 is disabled.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        divisa = Split(TextBox14.Text, ",")
        UBD = UBound(divisa)
        If UBD = 1 Then
            VirgolaZero = ""
        Else
            VirgolaZero = ",00"
        End If
        ' The net value goes through "* 1" to become a number and back to text before the suffix
        ' is added. "8" is stored as "8,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (TextBox14.Text * 1) & VirgolaZero
        ' Cell 5 is quantity times unit price: quantity 2 and price "5,00" give 10.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        ' The difference is cell 5 minus cell 7, and cell 8 adds the rate on top of it. With 10
        ' and 8 at rate 10, the difference is 2 and cell 8 becomes 2 + 2 × 10/100 = 2.2. For
        ' "Esente" the rate is 0, so cell 8 equals the difference.
        Dim ScontoApplicato As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = ScontoApplicato + ScontoApplicato * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)

        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            ' The half-filled row is removed before reporting, which keeps Button5_Click's row
            ' count unchanged so the totals are skipped.
            If nuovaRiga >= 0 Then DataGridView1.Rows.RemoveAt(nuovaRiga)
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            ' ** Write Error in File Log.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' ************
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Empties the entry fields. Each text box whose text actually changes raises TextChanged,
    ''' which re-runs the rule and leaves Button5 disabled because the fields are now empty.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
#End Region

End Class
