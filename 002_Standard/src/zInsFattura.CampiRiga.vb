' Manages the invoice-line entry fields of the form and loads the unit and payment lists from the
' database. Keystroke filters limit the quantity and amount boxes to digits, backspace and comma,
' and each box is reset on leave if it holds more than one comma. After every change a shared rule
' recomputes whether Button5 may add the line. The rule needs all line fields filled, and
' TextBox14 must not exceed TextBox12 times TextBox10 unless that product is negative.
' InserimentoRiga then runs numerofattura, inserisciriga, aggiornatotali and sistemadecimali in
' that order, and the last of these pads the new row and the totals grids to two comma decimals.
Imports MySql.Data.MySqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents on these control fields is what lets the Handles clauses below attach the event
    ''' procedures to them.
    ''' </summary>
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button


    ''' <summary>
    ''' Marking every keystroke as handled stops typing in the combo, so its text changes only by
    ''' picking an entry from the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub


    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModCliente.Show()
    End Sub


    ''' <summary>
    ''' Picking a client enables Button3, which opens zModCliente, and reloads the client data.
    ''' Button6 is enabled only when the grid already has rows and a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of the Misura table, using the form's shared
    ''' objConnection.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Gestione_Errore

        ComboBox2.Items.Clear()

        ' The connection is opened only if it is closed, so the routine works whatever state the
        ' caller left it in.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim txtSQL As String
        Dim cmd As MySqlCommand
        Dim dtrRs As MySqlDataReader
        Dim n As Integer

        ' Counting first lets an empty table skip the second query, and the count also sets how
        ' many rows the loop below reads.
        txtSQL = "SELECT count(*) FROM Misura "
        cmd = New MySqlCommand(txtSQL, objConnection)
        dtrRs = cmd.ExecuteReader()
        dtrRs.Read()
        n = dtrRs(0)
        dtrRs.Close()

        If n > 0 Then
            txtSQL = "SELECT Nome FROM Misura "
            Dim cmd2 As MySqlCommand = New MySqlCommand(txtSQL, objConnection)
            Dim dtrRs2 As MySqlDataReader = cmd2.ExecuteReader()

            ' Reads exactly n rows, one Read per item, with no check of the value Read returns.
            For i As Integer = 0 To n - 1
                dtrRs2.Read()
                ComboBox2.Items.Add(dtrRs2(0))
            Next
            dtrRs2.Close()
        End If

        ' The connection is closed here even if it was already open on entry, so a caller that had
        ' it open finds it closed afterwards.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
' Any runtime error jumps here. The handler closes the connection, shows a message box and appends
' one line to Error.log in the startup folder, then leaves without rethrowing.
Gestione_Errore:
        If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logfilepath As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are written without zero padding, so 9:05 appears as 9:5
            ' in the log.
            File.AppendAllText(logfilepath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        Else
            'va tutto bene non fare niente
        End If
    End Sub


    ''' <summary>
    ''' Same pattern as riempiMisura, but it fills ComboBox4 from the Nome column of the Pagamento
    ''' table. Its connection handling and error logging are identical.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Gestione_Errore

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim txtSQL As String
        Dim cmd As MySqlCommand
        Dim dtrRs As MySqlDataReader
        Dim n As Integer

        txtSQL = "SELECT count(*) FROM Pagamento "
        cmd = New MySqlCommand(txtSQL, objConnection)
        dtrRs = cmd.ExecuteReader()
        dtrRs.Read()
        n = dtrRs(0)
        dtrRs.Close()

        If n > 0 Then
            txtSQL = "SELECT Nome FROM Pagamento "
            Dim cmd2 As MySqlCommand = New MySqlCommand(txtSQL, objConnection)
            Dim dtrRs2 As MySqlDataReader = cmd2.ExecuteReader()

            For i As Integer = 0 To n - 1
                dtrRs2.Read()
                ComboBox4.Items.Add(dtrRs2(0))
            Next
            dtrRs2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
Gestione_Errore:
        If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logfilepath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logfilepath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        Else
            'va tutto bene non fare niente
        End If
    End Sub

    ''' <summary>
    ''' Only digit characters, backspace (8) and comma (44) get through, so the quantity cannot be
    ''' typed negative.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim sString() As String
        Dim i As Integer
        ' Split on the comma gives one more piece than there are commas. For "1,5" UBound is 1 and
        ' the text is kept; for "1,2,3" UBound is 2 and the box is cleared.
        sString = Split(TextBox10.Text, ",")
        i = UBound(sString)
        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Empty or non-numeric text makes the conversion below raise an error, which jumps to the
        ' handler, where Button5 is disabled.
        On Error GoTo Gestione_Errore
        Dim listino As Double
        Dim netto As Double
        ' Multiplying by 1.0 forces VB to convert the text to a Double. Text that does not convert
        ' raises an error, which lands in the handler.
        listino = TextBox14.Text * 1.0
        ' netto is the amount times the quantity. For example, TextBox12 12,50 with TextBox10 2
        ' gives 25.
        netto = TextBox12.Text * 1.0 * TextBox10.Text

        ' With listino 20 and netto 25 the button is enabled, and with listino 30 it is disabled.
        ' A negative amount such as -5 enables it whatever listino is, as long as every field is
        ' filled. VB's And evaluates every operand.
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And ((listino <= netto) Or (netto < 0.0)) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Exit Sub
Gestione_Errore:
        Button5.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the same Button5 rule as the quantity box. A conversion error, however, leaves
    ''' Button5 in its previous state instead of disabling it.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error GoTo Gestione_Errore
        Dim listino As Double
        Dim netto As Double
        listino = TextBox14.Text * 1.0
        netto = TextBox12.Text * 1.0 * TextBox10.Text

        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And ((listino <= netto) Or (netto < 0.0)) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Exit Sub
Gestione_Errore:
    End Sub

    ''' <summary>
    ''' A minus (45) is accepted only while the box is empty, so it can appear solely as the first
    ''' character. That is how a negative amount is entered.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If


        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Empty text or a bare "0" becomes "0,00". Text with more than one comma is reset to "0,00"
    ''' with a warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Or TextBox12.Text = "0" Then
            TextBox12.Text = "0,00"

        End If
        Dim sString() As String
        Dim i As Integer
        sString = Split(TextBox12.Text, ",")
        i = UBound(sString)
        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clicking on the "0,00" placeholder clears it so the user starts typing on an empty box.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error GoTo Gestione_Errore
        Dim listino As Double
        Dim netto As Double
        listino = TextBox14.Text * 1.0
        If TextBox14.Text <> "" Then
            listino = TextBox14.Text
        End If

        netto = TextBox12.Text * 1.0 * TextBox10.Text

        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And ((listino <= netto) Or (netto < 0.0)) Then

            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 depends only on an amount being present and ComboBox3 holding a value other than
        ' "Esente", not on the numeric checks above.
        If (TextBox12.Text <> "") And (ComboBox3.Text <> "") And (ComboBox3.Text <> "Esente") Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If



        Exit Sub
' The handler disables Button5 but still recomputes Button4, because Button4's rule needs no
' conversion. For example, a lone "-" fails to convert yet still enables Button4 once a code is
' chosen.
Gestione_Errore:
        Button5.Enabled = False
        Button4.Enabled = (TextBox12.Text <> "") And (ComboBox3.Text <> "") And (ComboBox3.Text <> "Esente")
    End Sub

    ''' <summary>
    ''' Unlike TextBox12, this box has no minus allowance, so its value cannot be typed negative.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only empty text is normalized to "0,00" here; a bare "0" is left as it is.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim sString() As String
        Dim i As Integer
        sString = Split(TextBox14.Text, ",")
        i = UBound(sString)
        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error GoTo Gestione_Errore
        Dim listino As Double
        Dim netto As Double
        listino = TextBox14.Text * 1.0
        netto = TextBox12.Text * 1.0 * TextBox10.Text

        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And ((listino <= netto) Or (netto < 0.0)) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Comparing the text with numbers converts it to Double. A value of 100 enables Button9,
        ' while 0 or 150 disables it. A conversion error skips this update.
        If TextBox14.Text > 0 And TextBox14.Text < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If

        Exit Sub
Gestione_Errore:
    End Sub

    ''' <summary>
    ''' Re-evaluates the Button5 rule when the unit changes. On a conversion error, both buttons
    ''' keep their previous state.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error GoTo Gestione_Errore
        Dim listino As Double
        Dim netto As Double
        listino = TextBox14.Text
        ' Here too netto is TextBox12 multiplied by the quantity in TextBox10.
        netto = TextBox12.Text * 1.0 * TextBox10.Text

        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And ((listino <= netto) Or (netto < 0.0)) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Exit Sub
Gestione_Errore:
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error GoTo Gestione_Errore
        Dim listino As Double = TextBox14.Text
        Dim netto As Double = TextBox12.Text
        ' Multiplying only when a quantity is present avoids a conversion error on an empty
        ' TextBox10. The rule below still disables Button5 in that case, because TextBox10 is
        ' empty.
        If TextBox10.Text <> "" Then netto = netto * 1.0 * TextBox10.Text

        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And ((listino <= netto) Or (netto < 0.0)) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' The value "0" shows ComboBox6, TextBox13 and their labels. Other values hide them only
        ' when ARTIVA is 0; otherwise they keep their current visibility.
        If ComboBox3.Text = "0" Then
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

        ' Same Button4 rule as in TextBox12_TextChanged. It is reached only when the conversions
        ' above succeed.
        If (TextBox12.Text <> "") And (ComboBox3.Text <> "") And (ComboBox3.Text <> "Esente") Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
        Exit Sub
Gestione_Errore:
    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InserimentoRiga()
    End Sub
    ''' <summary>
    ''' Order matters here. sistemadecimali reads the last grid row, so it must run after
    ''' inserisciriga has added it. It also pads the totals grids, so it must run after
    ''' aggiornatotali has refreshed them.
    ''' </summary>
    Public Sub InserimentoRiga()

        numerofattura()

        ' Button6 is enabled after every insertion as long as a payment is chosen, since the grid
        ' then holds at least the new line.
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
    ''' Pads comma-decimal strings to two decimals. A single comma followed by one digit gets "0",
    ''' as in "12,5" becoming "12,50". A trailing comma gets "00", as in "12," becoming "12,00". No
    ''' comma at all gets ",00", as in "12" becoming "12,00". Two or more digits after the comma are
    ''' left as they are.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim appodecimali

        appodecimali = ""
        ' Rows.Count - 1 targets the last row of DataGridView1, which is taken to be the line just
        ' inserted. There is no error handler, so an exception here propagates to the caller.
        Dim cella As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        If UBound(Split(cella, ",")) = 1 Then
            If cella.LastIndexOf(",") = cella.Length - 2 Then
                appodecimali = "0"
            ElseIf cella.LastIndexOf(",") = cella.Length - 1 Then
                appodecimali = "00"
            Else
                appodecimali = ""
            End If

        Else
            appodecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = cella & appodecimali


        Dim cella2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        appodecimali = ""
        If UBound(Split(cella2, ",")) = 1 Then
            If cella2.LastIndexOf(",") = cella2.Length - 2 Then
                appodecimali = "0"
            ElseIf cella2.LastIndexOf(",") = cella2.Length - 1 Then
                appodecimali = "00"
            Else
                appodecimali = ""
            End If

        Else
            appodecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = cella2 & appodecimali


        Dim cella3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        appodecimali = ""
        If UBound(Split(cella3, ",")) = 1 Then
            If cella3.LastIndexOf(",") = cella3.Length - 2 Then
                appodecimali = "0"
            ElseIf cella3.LastIndexOf(",") = cella3.Length - 1 Then
                appodecimali = "00"
            Else
                appodecimali = ""
            End If

        Else
            appodecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = cella3 & appodecimali


        Dim cella4 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        appodecimali = ""
        If UBound(Split(cella4, ",")) = 1 Then
            If cella4.LastIndexOf(",") = cella4.Length - 2 Then
                appodecimali = "0"
            ElseIf cella4.LastIndexOf(",") = cella4.Length - 1 Then
                appodecimali = "00"
            Else
                appodecimali = ""
            End If

        Else
            appodecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = cella4 & appodecimali

        Dim cellaApp As String = ""
        ' Walks rows 0 to 3 of DataGridView2 and skips column 1, so only columns 0, 2 and 3 are
        ' padded. The grid must have at least four rows and four columns.
        For i As Integer = 0 To 3
            For j As Integer = 0 To 3
                If j <> 1 Then
                    cellaApp = DataGridView2.Rows(i).Cells(j).Value

                    appodecimali = ""
                    If UBound(Split(cellaApp, ",")) = 1 Then
                        If cellaApp.LastIndexOf(",") = cellaApp.Length - 2 Then
                            appodecimali = "0"
                        ElseIf cellaApp.LastIndexOf(",") = cellaApp.Length - 1 Then
                            appodecimali = "00"
                        Else
                            appodecimali = ""
                        End If

                    Else
                        appodecimali = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = cellaApp & appodecimali
                End If

            Next
        Next

        cellaApp = ""
        ' Pads the first two cells of row 0 in DataGridView3 with the same rule.
        For i As Integer = 0 To 1
            cellaApp = DataGridView3.Rows(0).Cells(i).Value

            appodecimali = ""
            If UBound(Split(cellaApp, ",")) = 1 Then
                If cellaApp.LastIndexOf(",") = cellaApp.Length - 2 Then
                    appodecimali = "0"
                ElseIf cellaApp.LastIndexOf(",") = cellaApp.Length - 1 Then
                    appodecimali = "00"
                Else
                    appodecimali = ""
                End If

            Else
                appodecimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = cellaApp & appodecimali
        Next
    End Sub

End Class
