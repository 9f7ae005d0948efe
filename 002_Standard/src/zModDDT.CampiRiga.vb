' Loads unit and payment lists from MySQL into ComboBox2 and ComboBox4. It also filters and checks
' the quantity (TextBox10), price (TextBox12) and amount (TextBox14) boxes, and keeps Button4,
' Button5 and Button6 enabled only when their input rules hold. After Button5 inserts a line
' through inserisciriga, aggiornatotali adds that line to the per-rate totals in DataGridView2 and
' the overall totals in DataGridView3. The database routines share objConnection: each opens it
' only if it is closed and closes it before returning. Errors in those routines and in
' aggiornatotali show a message box and add a dated entry to Error.log in the application startup
' folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is built once, when the form is created, from the text of Principale's
    ''' address, database, user and password boxes. Changes made to those boxes after that do not
    ''' reach this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Declared as Object, so the comparison with 0 in ComboBox3_SelectedIndexChanged is
    ''' late-bound. That comparison is the only place this file reads it.
    ''' </summary>
    Dim ARTIVA As Object
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Discarding every key means the user can only pick a listed rate and never type free text, so
    ''' the Text tests against "Esente", "4", "10" and "20" see list values.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Like ComboBox3, the unit combo accepts only picks from the list that riempiMisura loads.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Button6 needs at least one line in DataGridView1 and a payment chosen in ComboBox4. The test
    ''' runs after riempidaticlienti has refreshed the customer data.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Call riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Call riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Two queries are used: the count sets how many rows the loop reads from the second query. An
    ''' empty table skips the loop and leaves ComboBox2 empty. If rows vanish between the two
    ''' queries, Read returns False, Item raises an error, and control lands in Gestione.
    ''' </summary>
    Private Sub riempiMisura() '--------------------------COMBO MISURA MAGAZZINO----------------------------------------------
        On Error GoTo Gestione
        ComboBox2.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim analisiSql = "SELECT count(*) FROM Misura "
        Dim analisiCmd As New MySqlCommand(analisiSql, objConnection)
        Dim analisiReader As MySqlDataReader = analisiCmd.ExecuteReader()
        analisiReader.Read()
        Dim numeroRecord As Integer = CInt(analisiReader.Item(0))
        analisiReader.Close()
        If (numeroRecord > 0) Then
            analisiSql = "SELECT Nome FROM Misura "
            Dim analisiCmd1 As New MySqlCommand(analisiSql, objConnection)
            Dim analisiReader1 As MySqlDataReader = analisiCmd1.ExecuteReader()
            For i = 0 To numeroRecord - 1 Step 1
                analisiReader1.Read()
                ComboBox2.Items.Add(analisiReader1.Item(0))
            Next
            analisiReader1.Close()
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()

        End If
' This label is also reached on success. Err.Number tells the two cases apart. On error the jump
' skips the Close above, so the reader and the connection are closed here.
Gestione:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If analisiReader IsNot Nothing AndAlso Not analisiReader.IsClosed Then analisiReader.Close()
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4. Button5_Click and the
    ''' Button6 rule both require a non-empty ComboBox4 text.
    ''' </summary>
    Private Sub riempiPagamento() '--------------------------COMBO PAGAMENTO----------------------------------------------
        On Error GoTo Gestione
        ComboBox4.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim analisiSql = "SELECT count(*) FROM Pagamento "
        Dim analisiCmd As New MySqlCommand(analisiSql, objConnection)
        Dim analisiReader As MySqlDataReader = analisiCmd.ExecuteReader()
        analisiReader.Read()
        Dim numeroRecord As Integer = CInt(analisiReader.Item(0))
        analisiReader.Close()
        If (numeroRecord > 0) Then
            analisiSql = "SELECT Nome FROM Pagamento "
            Dim analisiCmd1 As New MySqlCommand(analisiSql, objConnection)
            Dim analisiReader1 As MySqlDataReader = analisiCmd1.ExecuteReader()
            For i = 0 To numeroRecord - 1 Step 1
                analisiReader1.Read()
                ComboBox4.Items.Add(analisiReader1.Item(0))
            Next
            analisiReader1.Close()
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()

        End If
Gestione:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If analisiReader IsNot Nothing AndAlso Not analisiReader.IsClosed Then analisiReader.Close()
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
        Else

        End If
    End Sub


    ''' <summary>
    ''' Only digits, backspace (code 8) and comma (code 44) pass; the comma is the decimal
    ''' separator, as in the "0,00" placeholder. Points, signs and spaces are dropped. Several
    ''' commas can still be typed, and Leave catches that.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Split gives one more piece than there are commas, so UBound above 1 means two or more
    ''' commas. For example, "1,5" gives UBound 1 and is kept, while "1,2,5" gives 2 and is cleared.
    ''' Unlike the price and amount boxes, an empty quantity stays empty.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim str As String = TextBox10.Text
        Dim words() As String = Split(str, ",")
        Dim cont As Integer = UBound(words)
        If cont > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Button5 is enabled only when all six fields are filled and the amount in TextBox14 is not
    ''' above price times quantity. Example: price "2,50" and quantity "4" give tv = 10, so amount
    ''' "12" disables Button5 and "10" enables it. Under Resume Next, a failed conversion such as
    ''' empty text leaves that variable at 0.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged
        '----------------------CONTROLLO SE IL TOTALE DELLA QUANTITà è MAGGIORE DEL IMPORTO------------------------------
        On Error Resume Next

        Dim impN As Double = TextBox14.Text * 1
        Dim tv As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (impN > tv) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 is one of the six required fields, so a change to it reruns the same Button5
    ''' check.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        '----------------------CONTROLLO SE IL TOTALE DELLA QUANTITà è MAGGIORE DEL IMPORTO------------------------------
        On Error Resume Next

        Dim impN As Double = TextBox14.Text * 1
        Dim tv As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (impN > tv) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Same filter as TextBox10: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty price becomes the "0,00" placeholder, and so does a price with two or more commas.
    ''' Setting Text fires TextBox12_TextChanged, which re-evaluates Button5 and Button4 against the
    ''' new value.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim str As String = TextBox12.Text
        Dim words() As String = Split(str, ",")
        Dim cont As Integer = UBound(words)
        If cont > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If


    End Sub

    ''' <summary>
    ''' Clears the placeholder on click so that typed digits do not get appended to "0,00".
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Besides the shared Button5 check, the price change also drives Button4. Button4 needs a
    ''' price and a chosen rate other than "Esente".
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged
        '----------------------CONTROLLO SE IL TOTALE DELLA QUANTITà è MAGGIORE DEL IMPORTO------------------------------
        On Error Resume Next

        Dim impN As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then

            impN = TextBox14.Text

        End If
        Dim tv As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (impN > tv) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same filter as TextBox10: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder and single-comma rule as TextBox12_Leave, applied to the amount.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim str As String = TextBox14.Text
        Dim words() As String = Split(str, ",")
        Dim cont As Integer = UBound(words)
        If cont > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the amount placeholder on click, as TextBox12_MouseClick does for the price.
    ''' </summary>
    Private Sub TextBox14_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A change to the amount reruns the rule that it must not exceed price times quantity.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        '----------------------CONTROLLO SE IL TOTALE DELLA QUANTITà è MAGGIORE DEL IMPORTO------------------------------
        On Error Resume Next

        Dim impN As Double = TextBox14.Text * 1
        Dim tv As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (impN > tv) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The unit is a required field for Button5, so picking one reruns the check.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        '----------------------CONTROLLO SE IL TOTALE DELLA QUANTITà è MAGGIORE DEL IMPORTO------------------------------
        On Error Resume Next

        Dim impN As Double = TextBox14.Text
        Dim tv As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (impN > tv) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The rate is both a required field for Button5 and the switch for the exemption controls and
    ''' for Button4.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        '----------------------CONTROLLO SE IL TOTALE DELLA QUANTITà è MAGGIORE DEL IMPORTO------------------------------
        On Error Resume Next

        Dim impN As Double = TextBox14.Text
        Dim tv As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (impN > tv) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        '--------------------VISIBILITà TASTO DECRESCIMENTO ARTIVAL---------------------------
        If ComboBox3.Text = "Esente" Then
            ' Choosing "Esente" shows ComboBox6, TextBox13 and their labels. Another rate hides
            ' them only while ARTIVA equals 0; any other ARTIVA value leaves their visibility as
            ' it was.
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
        '-------------------------------------------------------------/------------------------------------

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            ' Button4 stays off for exempt lines and whenever the price or the rate is missing.
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' In this handler, Button6 depends on Button3 being enabled plus a payment in ComboBox4, not
    ''' on the grid's row count.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ''''''''''''''''''''' salvataggio dentro la tabella delle righe del magazzino dei dati

        Dim righe As Integer = DataGridView1.Rows.Count
        ' The row count is taken before inserisciriga, so the totals change only if a new row
        ' appeared. An insert that adds nothing leaves both total grids untouched.
        Call inserisciriga()
        If DataGridView1.Rows.Count > righe Then Call aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the DataGridView1 row at posizione (the newest by default), times segno, to the per-rate
    ''' row of DataGridView2 and to the overall row 0 of DataGridView3. DataGridView2 must already
    ''' have rows 0 to 3. Any failure, such as a missing row, goes to Gestione.
    ''' </summary>
    Private Sub aggiornatotali(Optional ByVal posizione As Integer = -1, Optional ByVal segno As Integer = 1)  '-----aggiorna tabella divisione prezzi iva--------
        ' The rate text selects the DataGridView2 row: "Esente" gives 0, "4" gives 1, "10" gives 2
        ' and "20" gives 3. Any other text keeps index 0 and so adds to the exempt row. The rate
        ' comes from ComboBox3 now, not from the line at posizione, so a caller passing an older
        ' line needs ComboBox3 showing that line's rate.
        On Error GoTo Gestione
        Dim index As Integer = 0
        Dim KK As Integer
        Select Case ComboBox3.Text
            Case "Esente"
                index = 0
                KK = 0
            Case "4" '--------------------------------------------|
                index = 1
                KK = 4
            Case "10" '       <----------------------------------|
                index = 2
                KK = 10
            Case "20" '-------------------------------------------|
                index = 3
                KK = 20
        End Select
        ' Column 5 of the line goes into cell 0. With an empty DataGridView1, Rows.Count - 1
        ' is -1 and the access raises an error.
        If posizione = -1 Then posizione = DataGridView1.Rows.Count - 1
        ' Example: a line whose cells 5, 7 and 8 hold 2, 100 and 20, at rate "20" with segno 1,
        ' raises DataGridView2 row 3 cells 0, 2 and 3 by 2, 100 and 20. It also raises
        ' DataGridView3 row 0 cells 0 and 1 by 100 and 20. With segno -1, the same amounts are
        ' subtracted.
        DataGridView2.Rows(index).Cells(0).Value = (DataGridView2.Rows(index).Cells(0).Value + segno * DataGridView1.Rows(posizione).Cells(5).Value) * 1
        DataGridView2.Rows(index).Cells(2).Value = DataGridView2.Rows(index).Cells(2).Value + (segno * DataGridView1.Rows(posizione).Cells(7).Value) '---------IMPONIBILE
        DataGridView2.Rows(index).Cells(3).Value = (DataGridView2.Rows(index).Cells(3).Value + segno * DataGridView1.Rows(posizione).Cells(8).Value) * 1 '----------IVA
        ' DataGridView3 row 0 sums the taxable and tax columns over every rate, so it must be
        ' updated alongside the per-rate row to stay equal to their total.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (segno * DataGridView1.Rows(posizione).Cells(7).Value) '----------------ESENTE
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (segno * DataGridView1.Rows(posizione).Cells(8).Value) '----------------ASSOIVA

Gestione:
        ' Nothing is rolled back: an error after some cells are written leaves those earlier
        ' additions in place, so the totals can end up partly updated.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
End Class
