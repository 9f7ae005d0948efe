' Loads a stored receipt into this form, selected by year (ComboBox1), month (ComboBox9) and
' receipt number (ComboBox7), from the OleDb database through the shared objConnection.
' riempinumeri lists the numbers for the chosen year and month, and picking a number runs
' caricadatifattura. caricadatifattura calls riempifattura, which fills the header, customer and
' rate fields, calls RiempicomboIVA and riempirighefattura, and reads a register entry. Each
' routine opens objConnection when it finds it closed and most close it at the end, so a caller
' reopens it after such a call. riempirighefattura also adds each line into the per-rate totals in
' DataGridView2 and the overall totals in DataGridView3.
Imports System.Data.OleDb

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub riempinumeri()
        ' Any runtime error jumps to the errore label. The label is also reached on the normal
        ' path, where Err().Number is 0 and the handler does nothing.
        On Error GoTo errore
        Dim command As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        command.Connection = objConnection

        ' The count is taken first because the loop below reads exactly that many rows from the
        ' second reader instead of looping until Read returns False.
        Dim stringasql As String = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=? AND Mese=?"
        Dim cmd1 As New OleDbCommand(stringasql, objConnection)
        cmd1.Parameters.AddWithValue("?", ComboBox1.Text)
        cmd1.Parameters.AddWithValue("?", ComboBox9.Text)
        Dim dr As OleDbDataReader = cmd1.ExecuteReader
        dr.Read()
        Dim totalenumeri As Integer = dr(0)
        dr.Close()
        ' The list is emptied in both branches, so a month with no receipts leaves ComboBox7 with
        ' no items and only the placeholder text.
        ComboBox7.Items.Clear()
        If totalenumeri <> 0 Then

            stringasql = "SELECT Numero FROM RicevuteFiscali WHERE Anno=? AND Mese=?"
            Dim cmd2 As New OleDbCommand(stringasql, objConnection)
            cmd2.Parameters.AddWithValue("?", ComboBox1.Text)
            cmd2.Parameters.AddWithValue("?", ComboBox9.Text)
            Dim dra As OleDbDataReader = cmd2.ExecuteReader
            Dim i As Integer
            For i = 0 To totalenumeri - 1
                dra.Read()
                ComboBox7.Items.Add(dra(0))
            Next i
            dra.Close()

            ' Items.Clear left SelectedIndex at -1, so setting it to 0 raises
            ' ComboBox7_SelectedIndexChanged and loads the first receipt straight away. When the
            ' month box is disabled, only the prompt text is shown and nothing is loaded.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If
        ' The connection is closed on success here and in the handler on failure, because other
        ' routines reopen it only when they find it closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errore:
        If Err().Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err().Number.ToString + " in Form " + Me.Name.ToString + _
                 ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each failure appends one line to Error.log in the startup folder, with
            ' day/month/year, hour:minute, the error number, Erl, the form name and the
            ' description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err().Description & ControlChars.CrLf)
        Else
        End If
    End Sub

    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        ' Discarding every keystroke means the month can change only by picking a list item.
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' A receipt already shown is cleared first. If a real month is picked rather than the
        ' prompt, the number list is enabled, cleared again and rebuilt, and rebuilding can
        ' auto-load the first receipt.
        If ComboBox7.Enabled = True Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' Typing is blocked so the Text used as the Numero query parameter is always one of the
        ' listed numbers.
        e.Handled = True
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' This runs whenever a number is selected, including the automatic selection of index 0 in
        ' riempinumeri.
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, and subtracting 0.01 before truncating gives a ceiling. 20 rows give
        ' Int(1.99) = 1, 21 rows give Int(2.04) = 2, 40 rows give Int(2.99) = 2, and 0 rows give
        ' 0.
        NumPagine = CInt(Int(1 + (((DataGridView1.RowCount) / 20) - 0.01)))
        Button6.Enabled = True
    End Sub

    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        ' The connection is opened outside the Try and not closed here, so the caller still has it
        ' open for its next queries.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim stringasql = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            Dim cmd1 As New OleDbCommand(stringasql, objConnection)
            Dim ivadr As OleDbDataReader = cmd1.ExecuteReader
            ivadr.Read()
            DataGridView2.Rows(0).Cells(1).Value = ivadr(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = ivadr(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = ivadr(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = ivadr(3) & "%"
            ' Rows 0 to 3 of DataGridView2 stand for the four rates in this order. Row 0 also
            ' takes any line whose rate matches none of them in riempirighefattura.
            riempiiva(ivadr(0), ivadr(1), ivadr(2), ivadr(3))
            ivadr.Close()
        Catch ex As Exception
            ' If the read fails, for example when no IvaRicFisc row exists for this ID and
            ' ivadr(0) throws, the form-level rates FIVA1 to FIVA4 are used instead.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try


    End Sub

    Private Sub riempifattura()
        On Error GoTo errore
        ' The form is cleared before loading, so values from a previously shown receipt do not
        ' remain where this receipt has no data.
        cancellafattura()
        Dim command As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        command.Connection = objConnection
        ComboBox1.Enabled = True
        ' Numero alone does not identify a receipt. Every query here pairs it with Anno from
        ' ComboBox1.
        Dim stringasql As String = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim cmdf As New OleDbCommand(stringasql, objConnection)
        cmdf.Parameters.AddWithValue("?", ComboBox7.Text)
        cmdf.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim findatadr As OleDbDataReader = cmdf.ExecuteReader
        findatadr.Read()
        ComboBox4.Text = findatadr(0).ToString
        TextBox15.Text = findatadr(1).ToString
        TextBox16.Text = findatadr(2).ToString
        TextBox17.Text = findatadr(3).ToString
        ARTIVA = findatadr(4).ToString
        findatadr.Close()
        stringasql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim cmd1g As New OleDbCommand(stringasql, objConnection)
        cmd1g.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd1g.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim datadr1 As OleDbDataReader = cmd1g.ExecuteReader
        datadr1.Read()
        ' This internal ID, not the number, keys the rate, extra-field, customer, line and
        ' register tables.
        Dim id_rf As Integer = datadr1(0)
        datadr1.Close()
        RiempicomboIVA(id_rf)
        ' Only receipts whose ARTIVA column is non-empty get the extra Table03RF fields, which are
        ' made visible at the same time. Codice is matched as text against the ID's string.
        If ARTIVA <> "" Then
            stringasql = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" + id_rf.ToString + "'"
            Dim cmdf2 As New OleDbCommand(stringasql, objConnection)
            Dim findatadr2 As OleDbDataReader = cmdf2.ExecuteReader
            findatadr2.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = findatadr2(1).ToString
            ComboBox6.Text = findatadr2(0).ToString
            findatadr2.Close()
        End If
        ' Reopens the connection in case a call above left it closed, so the next ExecuteReader
        ' does not fail.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        stringasql = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim cmd4 As New OleDbCommand(stringasql, objConnection)
        cmd4.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd4.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim datadr4 As OleDbDataReader = cmd4.ExecuteReader
        datadr4.Read()
        TextBox1.Text = datadr4(0).ToString
        datadr4.Close()

        stringasql = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim cmd40 As New OleDbCommand(stringasql, objConnection)
        cmd40.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd40.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim datadr40 As OleDbDataReader = cmd40.ExecuteReader
        datadr40.Read()
        ' Giorno is read a second time into the GIORNO field as well as into TextBox1.
        GIORNO = datadr40(0)
        datadr40.Close()

        Dim trovato As Integer = 0
        stringasql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & id_rf & ""
        Dim cmd2 As New OleDbCommand(stringasql, objConnection)
        Dim datadr2 As OleDbDataReader = cmd2.ExecuteReader
        datadr2.Read()
        ' Company and surname give "RagSociale (Cognome Nome)", a surname alone gives "Cognome
        ' Nome", and otherwise the company name stands alone. ComboBox8 is selected by that
        ' text.
        If datadr2(0).ToString <> "" And datadr2(1).ToString <> "" Then
            ' ComboBox8 is selected by the same display text that the customer list uses. For
            ' example, RagSociale "Rossi Srl" with Cognome "Rossi" and Nome "Mario" selects "Rossi
            ' Srl (Rossi Mario)".
            ComboBox8.SelectedItem = datadr2(0).ToString + " (" + datadr2(1).ToString + " " + datadr2(2).ToString + ")"
        Else
            If datadr2(0).ToString = "" And datadr2(1).ToString <> "" Then
                ComboBox8.SelectedItem = datadr2(1).ToString + " " + datadr2(2).ToString
            Else
                ComboBox8.SelectedItem = datadr2(0).ToString
            End If
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        stringasql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & id_rf & ""
        Dim cmd1 As New OleDbCommand(stringasql, objConnection)
        Dim datadr1d As OleDbDataReader = cmd1.ExecuteReader
        datadr1d.Read()
        TextBox20.Text = datadr1d(0).ToString
        TextBox19.Text = datadr1d(1).ToString
        TextBox21.Text = datadr1d(2).ToString
        TextBox3.Text = datadr1d(6).ToString
        TextBox4.Text = datadr1d(3).ToString
        TextBox5.Text = datadr1d(4).ToString
        TextBox7.Text = datadr1d(5).ToString
        TextBox18.Text = datadr1d(9).ToString
        TextBox8.Text = datadr1d(7).ToString
        TextBox9.Text = datadr1d(8).ToString
        TextBox22.Text = datadr1d(10).ToString
        datadr1d.Close()
        ' This is reached only if both customer reads succeeded, because an error jumps straight
        ' to the handler and skips riempicampicliente.
        trovato = 1
        datadr2.Close()

        If trovato = 1 Then
            riempicampicliente()
        End If

        ' riempirighefattura closes the connection when it finishes, which is why the connection
        ' is reopened right after it.
        riempirighefattura()


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' count(CampoA8) counts only non-null values, so a register row with an empty CampoA8
        ' leaves TextBox23 untouched. When several rows match, only the first is shown.
        stringasql = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" + id_rf.ToString + "'"
        Dim cmd55 As New OleDbCommand(stringasql, objConnection)
        Dim datadr55 As OleDbDataReader = cmd55.ExecuteReader
        datadr55.Read()
        Dim numeriregistro As Integer = datadr55(0)
        datadr55.Close()
        If numeriregistro > 0 Then
            stringasql = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" + id_rf.ToString + "'"
            Dim cmd56 As New OleDbCommand(stringasql, objConnection)
            Dim datadr56 As OleDbDataReader = cmd56.ExecuteReader
            datadr56.Read()
            TextBox23.Text = datadr56(0).ToString
            datadr56.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errore:
        If Err().Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err().Number.ToString + " in Form " + Me.Name.ToString + _
                 ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err().Description & ControlChars.CrLf)
        Else
        End If
    End Sub

    Private Sub riempirighefattura()
        ' The ID is looked up again from ComboBox7 and ComboBox1 rather than passed in, so both
        ' must still hold the loaded receipt's number and year.
        Dim id_rf As Integer
        Dim Riga As Integer
        Dim scontoriga As Double = 0
        On Error GoTo errore
        Dim totalerighe As Integer
        Dim command As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        command.Connection = objConnection

        Dim stringasql As String = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        Dim cmd1f As New OleDbCommand(stringasql, objConnection)
        cmd1f.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd1f.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim datadr1f As OleDbDataReader = cmd1f.ExecuteReader
        datadr1f.Read()
        id_rf = datadr1f(0)
        datadr1f.Close()

        stringasql = "SELECT count(*) FROM ContenutoRicevutaFiscale WHERE Fattura=" & id_rf & ""
        Dim cmd1 As New OleDbCommand(stringasql, objConnection)
        Dim datadr1n As OleDbDataReader = cmd1.ExecuteReader
        datadr1n.Read()
        totalerighe = datadr1n(0)
        datadr1n.Close()

        If totalerighe > 0 Then
            ' Rows.Add(n) appends n rows, but the loop writes to indexes 0 to n-1. Those are the
            ' added rows only when the grid starts empty.
            DataGridView1.Rows.Add(totalerighe)

            '-------------------------------INIZIALIZZA RIGHE------------
            stringasql = "SELECT * FROM ContenutoRicevutaFiscale WHERE Fattura=" & id_rf & ""
            Dim cmd2 As New OleDbCommand(stringasql, objConnection)
            Dim datadr2 As OleDbDataReader = cmd2.ExecuteReader
            For Riga = 0 To totalerighe - 1
                datadr2.Read()

                ' SELECT * columns are used by position: 3, 4 (quantity), 8 and 2 go to cells 0 to
                ' 3, and column 9 (unit price) goes to cell 9 as text and to cell 4 rounded.
                DataGridView1.Rows(Riga).Cells(0).Value = datadr2(3).ToString
                DataGridView1.Rows(Riga).Cells(1).Value = datadr2(4).ToString
                DataGridView1.Rows(Riga).Cells(2).Value = datadr2(8).ToString
                DataGridView1.Rows(Riga).Cells(3).Value = datadr2(2).ToString
                DataGridView1.Rows(Riga).Cells(9).Value = datadr2(9).ToString
                Dim PREZZO As Double = datadr2(9).ToString
                Dim PREZZOBB As Double = datadr2(9).ToString
                DataGridView1.Rows(Riga).Cells(4).Value = Math.Round(PREZZO, 2, MidpointRounding.AwayFromZero)
                PREZZO = datadr2(4) * datadr2(9)
                ' Cell 5 is quantity times unit price, rounded to 2 decimals. For example, 3 ×
                ' 10.005 gives 30.015, which becomes 30.02.
                DataGridView1.Rows(Riga).Cells(5).Value = Math.Round(PREZZO, 2, MidpointRounding.AwayFromZero)
                If datadr2(6) = 0 Then 'questo è lo sconto
                    DataGridView1.Rows(Riga).Cells(6).Value = "0"
                    scontoriga = 0
                Else
                    ' Column 6 is stored as a fraction and shown as a percentage, so 0.22 is shown
                    ' as 22. That shown value is later matched against FIVA1 to FIVA4.
                    DataGridView1.Rows(Riga).Cells(6).Value = datadr2(6) * 100
                    scontoriga = datadr2(6)
                End If
                DataGridView1.Rows(Riga).Cells(7).Value = datadr2(7)
                PREZZO = (datadr2(4) * datadr2(5) - datadr2(7)) + (datadr2(4) * datadr2(5) - datadr2(7)) * datadr2(6)
                ' Cell 7 holds an amount deducted from the line. The two branches compute the line
                ' total (cell 8) differently depending on whether that amount is zero.
                If (CDbl(DataGridView1.Rows(Riga).Cells(7).Value) <> 0) Then

                    Dim penza As Double = CDbl(DataGridView1.Rows(Riga).Cells(7).Value)
                    Dim quantics As Double = DataGridView1.Rows(Riga).Cells(1).Value
                    Dim scontosuriga As Integer = scontoriga * 100
                    Dim sottosubi As Double = Math.Round(PREZZOBB * quantics - penza, 2, MidpointRounding.AwayFromZero)
                    Dim sottosubicm As Double = Math.Round(sottosubi * scontosuriga / 100, 2, MidpointRounding.AwayFromZero)
                    ' This simplifies to (price × quantity − deduction) × (1 + percentage/100).
                    ' For example, price 10, quantity 2, deduction 4 and 22 percent give (10 + 8 ×
                    ' 0.22) × 2 − 4 = 19.52 = 16 × 1.22.
                    Dim totaleriga As Object = Math.Round((PREZZOBB + (PREZZOBB - penza / quantics) * scontosuriga / 100) * quantics - penza, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows(Riga).Cells(8).Value = totaleriga

                Else
                    Dim scontosuries As Integer = scontoriga * 100
                    ' With no deduction, the unit price with the percentage is rounded first and
                    ' then multiplied. For example, price 10 at 22 percent with quantity 3 gives
                    ' 12.20 × 3 = 36.60.
                    DataGridView1.Rows(Riga).Cells(8).Value = Math.Round(PREZZOBB + PREZZOBB * ((scontosuries) / 100) - DataGridView1.Rows(Riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(Riga).Cells(1).Value
                End If

                Dim codiciva As Integer
                Dim valoreiva As Integer
                codiciva = 0
                ' The shown percentage text is compared with each rate in turn. When none matches,
                ' codiciva stays 0 and the line is added into row 0.
                Select Case DataGridView1.Rows(Riga).Cells(6).Value.ToString
                    Case FIVA1
                        codiciva = 0
                        valoreiva = FIVA1
                    Case FIVA2
                        codiciva = 1
                        valoreiva = FIVA2
                    Case FIVA3
                        codiciva = 2
                        valoreiva = FIVA3
                    Case FIVA4
                        codiciva = 3
                        valoreiva = FIVA4
                End Select

                ' The multiplications by 1 make the late-bound cell values add numerically.
                ' DataGridView2 collects gross amount, deductions and line totals for each rate,
                ' and DataGridView3 collects deductions and totals for the whole receipt.
                DataGridView2.Rows(codiciva).Cells(0).Value = (DataGridView2.Rows(codiciva).Cells(0).Value + DataGridView1.Rows(Riga).Cells(5).Value) * 1
                DataGridView2.Rows(codiciva).Cells(2).Value = DataGridView2.Rows(codiciva).Cells(2).Value + (DataGridView1.Rows(Riga).Cells(7).Value * 1)
                DataGridView2.Rows(codiciva).Cells(3).Value = (DataGridView2.Rows(codiciva).Cells(3).Value + DataGridView1.Rows(Riga).Cells(8).Value) * 1
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(Riga).Cells(7).Value * 1)
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(Riga).Cells(8).Value * 1)
                ' This is called once for each line, after that line's amounts have been added
                ' into the summary grids.
                sistemadecimaliLOAD(Riga)

            Next
            datadr2.Close()

        End If

        ' Closing here means the caller, riempifattura, must reopen the connection before its next
        ' query.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errore:
        If Err().Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" + Err().Number.ToString + " in Form " + Me.Name.ToString + _
                 ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err().Description & ControlChars.CrLf)
        Else
        End If
    End Sub
End Class
