' Handles the line-entry part of the zVisualPreventivo form: combo boxes limited to list picks,
' two loaders that fill ComboBox2 and ComboBox4 from the Misura and Pagamento tables,
' comma-decimal entry fields, and the totals update after a line is added. Every change to
' TextBox10, TextBox11, TextBox12, TextBox14, ComboBox2 or ComboBox3 re-runs the same gate. The
' gate enables Button5 only when all six are filled and TextBox14 does not exceed TextBox12 times
' TextBox10. Button5 then inserts the line and, only if a row appeared, adds the last row of
' DataGridView1 into DataGridView2 and DataGridView3. Both loaders share objConnection, opening it
' if closed and closing it when done.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to them; riempiMisura fills
    ''' ComboBox2 and riempiPagamento fills ComboBox4.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Button6 is enabled from ComboBox1_SelectedIndexChanged and Button5_Click; Button5 is enabled
    ''' only by the validation gate.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button

    ''' <summary>
    ''' Swallowing every typed character keeps the combo text to entries picked from the list, so
    ''' later string tests such as "Esente" only see list values.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress

        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        zModCliente.Show()

    End Sub

    ''' <summary>
    ''' Button6 is turned on only when DataGridView1 already has rows and a payment is chosen in
    ''' ComboBox4; riempidaticlienti runs before that check.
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


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        riempidaticlienti()

    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with Misura.Nome in two steps: a count query sizes the loop, then the select
    ''' reads exactly that many rows. Rows added between the two queries are not loaded. If rows
    ''' vanish, Read returns False and reading Item(0) raises an error that goes to errHandler.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errHandler

        ComboBox2.Items.Clear()


        ' objConnection is shared; it is opened only if closed and is closed again at the end, so
        ' no caller gets it back open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As String

        strQuery = "SELECT count(*) FROM Misura "

        Dim cmd As MySqlCommand

        cmd = New MySqlCommand(strQuery, objConnection)
        Dim dr1 As MySqlDataReader
        dr1 = cmd.ExecuteReader()
        dr1.Read()

        Dim RCD As Integer

        RCD = dr1.Item(0)

        ' The count reader has to be closed before the second command runs, because a connection
        ' allows only one open reader at a time.
        dr1.Close()
        Dim dr As MySqlDataReader, i As Integer

        If RCD > 0 Then
            strQuery = "SELECT Nome FROM Misura "

            Dim cmd1 As MySqlCommand

            cmd1 = New MySqlCommand(strQuery, objConnection)
            dr = cmd1.ExecuteReader()

            For i = 0 To RCD - 1

                dr.Read()
                ComboBox2.Items.Add(dr.Item(0))

            Next

            dr.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run also falls through to this label; Err.Number is 0 then, so the sub exits. On
' error it closes the reader and connection, shows a message and appends "day/month/year
' Ora:hour:minute - Error Number: ..." to Error.log in the startup folder, with minutes unpadded
' (9:07 is written 9:7).
errHandler:
        If Err.Number <> 0 Then
            ' dr is still Nothing when the failure came from the count query, hence the check
            ' before closing it.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPatho As String = Application.StartupPath & "\Error.log"

            System.IO.File.AppendAllText(sPatho, Date.Now.Day.ToString & _
                                         "/" & Date.Now.Month.ToString & _
                                         "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                                         " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
                                         Err.Description & vbCrLf)
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Same count-then-read scheme as riempiMisura, filling ComboBox4 from Pagamento.Nome, with the
    ''' same edge cases and the same error handling.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errHandler

        ComboBox4.Items.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strQuery As String

        strQuery = "SELECT count(*) FROM Pagamento "

        Dim cmd As MySqlCommand

        cmd = New MySqlCommand(strQuery, objConnection)
        Dim dr1 As MySqlDataReader
        dr1 = cmd.ExecuteReader()
        dr1.Read()

        Dim RCD As Integer

        RCD = dr1.Item(0)

        dr1.Close()
        Dim dr As MySqlDataReader, i As Integer

        If RCD > 0 Then
            strQuery = "SELECT Nome FROM Pagamento "

            Dim cmd1 As MySqlCommand

            cmd1 = New MySqlCommand(strQuery, objConnection)
            dr = cmd1.ExecuteReader()

            For i = 0 To RCD - 1

                dr.Read()
                ComboBox4.Items.Add(dr.Item(0))

            Next

            dr.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errHandler:
        If Err.Number <> 0 Then
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPatho As String = Application.StartupPath & "\Error.log"

            System.IO.File.AppendAllText(sPatho, Date.Now.Day.ToString & _
                                         "/" & Date.Now.Month.ToString & _
                                         "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                                         " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
                                         Err.Description & vbCrLf)
        Else
            Exit Sub
        End If

    End Sub



    ''' <summary>
    ''' Lets through digits, backspace (8) and comma (44) only, so the quantity is typed with a
    ''' decimal comma.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Splitting on the comma counts separators: "1,5" gives UBound 1 and is kept, while "1,5,2"
    ''' gives UBound 2 and is cleared with a message. An empty field splits into one empty element
    ''' (UBound 0) and stays empty.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim punto() As String = Split(TextBox10.Text, ",") 'creo un ARRAY
        Dim intMaxRiga As Integer 'ultima riga dell'aray
        intMaxRiga = UBound(punto) 'max colonne dell'array, lo uso per l'ultima riga

        If intMaxRiga > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")


        End If

    End Sub

    ''' <summary>
    ''' Gate for Button5: the six fields must be filled and TextBox14 must not exceed TextBox12
    ''' times TextBox10. With TextBox12 "2,50" and TextBox10 "4" the limit is 10, so TextBox14 "8"
    ''' enables the button and "12" disables it. Text is converted with the current culture.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' A text that cannot convert, such as an empty one, leaves its variable at 0 and the check
        ' still runs; the empty-text tests then keep the button off.
        On Error Resume Next

        'Schema come Altro
        Dim IMPONIBILE As Double
        Dim COSTO_PZ As Double
        Dim PREZZO As Double

        IMPONIBILE = TextBox14.Text * 1
        COSTO_PZ = TextBox12.Text * 1
        PREZZO = COSTO_PZ * TextBox10.Text


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IMPONIBILE <= PREZZO Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same gate as TextBox10_TextChanged; TextBox11 only has to be non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next

        Dim IMPONIBILE As Double
        Dim COSTO_PZ As Double
        Dim PREZZO As Double

        IMPONIBILE = TextBox14.Text * 1
        COSTO_PZ = TextBox12.Text * 1
        PREZZO = COSTO_PZ * TextBox10.Text


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IMPONIBILE <= PREZZO Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as TextBox10: digits, backspace and comma.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty field becomes "0,00", so TextBox12 never stays blank after focus leaves. More than
    ''' one comma resets it to "0,00" with a message, counted as in TextBox10_Leave.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim punto() As String = Split(TextBox12.Text, ",") 'creo un ARRAY
        Dim intMaxRiga As Integer 'ultima riga dell'aray
        intMaxRiga = UBound(punto) 'max colonne dell'array, lo uso per l'ultima riga

        If intMaxRiga > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")


        End If

    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        'Pulisco testo inserito come standard default
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same gate, here naming TextBox14 SPESE and TextBox12 IMPONIBILE; a failed conversion leaves
    ''' 0 as in the other handlers.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        'Schema come Preventivo Totale
        Dim SPESE As Double
        Dim IMPONIBILE As Double
        Dim PREZZO As Double



        SPESE = TextBox14.Text * 1

        If TextBox14.Text <> "" Then
            SPESE = TextBox14.Text
        End If
        IMPONIBILE = TextBox12.Text * 1
        PREZZO = IMPONIBILE * TextBox10.Text


        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And SPESE <= PREZZO Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same empty and extra-comma handling as TextBox12_Leave.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave

        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim punto() As String = Split(TextBox14.Text, ",") 'creo un ARRAY
        Dim intMaxRiga As Integer 'ultima riga dell'aray
        intMaxRiga = UBound(punto) 'max colonne dell'array, lo uso per l'ultima riga

        If intMaxRiga > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")


        End If


    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, so a new amount can be typed without deleting it
    ''' first.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same gate, run while TextBox14 itself is edited; it is checked against TextBox12 times
    ''' TextBox10.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        'Schema come Preventivo Totale

        Dim COSTO_NOLEGGIO As Double
        Dim IMPONIBILE As Double
        Dim PREZZO As Double

        COSTO_NOLEGGIO = TextBox14.Text * 1

        IMPONIBILE = TextBox12.Text * 1
        PREZZO = IMPONIBILE * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And COSTO_NOLEGGIO <= PREZZO Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Choosing a unit re-runs the gate. The product is computed in one expression, and if either
    ''' text fails to convert IMPONIBILE stays 0.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next

        Dim COSTO_NOLEGGIO As Double
        Dim IMPONIBILE As Double


        COSTO_NOLEGGIO = TextBox14.Text
        IMPONIBILE = TextBox12.Text * TextBox10.Text

        ' Same check as in the text boxes: TextBox14 against TextBox12 times the quantity.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And COSTO_NOLEGGIO <= IMPONIBILE Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        'Schema come Preventivo Totale

        Dim COSTO_NOLEGGIO As Double
        Dim IMPONIBILE As Double


        COSTO_NOLEGGIO = TextBox14.Text
        IMPONIBILE = TextBox12.Text * TextBox10.Text

        ' Same check as in the text boxes: TextBox14 against TextBox12 times the quantity.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And COSTO_NOLEGGIO <= IMPONIBILE Then
            Button5.Enabled = True

        Else
            Button5.Enabled = False
        End If

        ' "Esente" shows ComboBox6, TextBox13 and their labels. Any other rate hides them only
        ' while ARTIVA is 0; otherwise they keep their current visibility.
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
    ''' Button6 needs Button3 enabled, which ComboBox1_SelectedIndexChanged sets, plus a payment
    ''' chosen in ComboBox4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


        ' Order matters: aggiornatotali adds the last row of DataGridView1, so the line must be
        ' inserted first. A line that inserisciriga could not add leaves the totals as they are.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()

    End Sub
    ''' <summary>
    ''' Adds the newest row of DataGridView1 into the running totals. ComboBox3 picks the
    ''' DataGridView2 row: "Esente" 0, "4" 1, "10" 2, "20" 3, and any other text leaves indice at 0.
    ''' DataGridView2 needs at least four rows and DataGridView3 at least one; otherwise errHandler
    ''' reports the error.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHandler

        Dim indice As Integer
        Dim iva As Integer

        indice = 0
        Select Case ComboBox3.Text
            Case "Esente"
                indice = 0
                iva = 0
            Case "4"
                indice = 1
                iva = 4
            Case "10"
                indice = 2
                iva = 10
            Case "20"
                indice = 3
                iva = 20
        End Select


        ' Example: with rate "10" and last-row cells 5, 7 and 8 holding 100, 20 and 110, row 2 of
        ' DataGridView2 gains 100 in column 0, 20 in column 2 and 110 in column 3.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1 'AGGIORNO TOTALI IMPONIBILI
        ' Multiplying the cell by 1 turns its Object value into a number before the addition, so
        ' the sum is numeric and not a string join.
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1) 'AGGIORNO TOTALI Cauzione
        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 'AGGIORNO TOTALI PREZZO TOTALE

        'SERIE CAUZIONE
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        ' Row 0 of DataGridView3 keeps grand totals across all rates: with the line above, column
        ' 0 sums cell 7 and column 1 sums cell 8, so the example adds 20 and 110.
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' Cells updated before a failure keep their new values, since nothing is rolled back. No
' connection is used here, so the handler only shows and logs the error, in the same format as the
' loaders.
errHandler:
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPatho As String = Application.StartupPath & "\Error.log"

            System.IO.File.AppendAllText(sPatho, Date.Now.Day.ToString & _
                                         "/" & Date.Now.Month.ToString & _
                                         "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                                         " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
                                         Err.Description & vbCrLf)
        Else
            Exit Sub
        End If

    End Sub

End Class
