' Rewrites an existing DDT record and its related rows from the form's controls, and fills the
' month and number pickers used to choose which DDT is edited. emettifattura looks up the DDT ID
' from the selected number and year. It then updates the DDT row, overwrites IntestazioneDDT from
' the DatiDDT row, overwrites ClienteDDT from the Fornitori row picked in ComboBox8 or from the
' text boxes, replaces the ContenutoDDT lines with the grid rows, and logs the change in
' Operazioni. Choosing a year in ComboBox1 refills ComboBox9 through riempimesi, while
' riempinumeri fills ComboBox7 from year, month and ComboBox10. All methods share objConnection,
' opening it when closed and closing it at the end, and bind user values through aggiungiparametri
' in placeholder order.
Imports System.Data.OleDb

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the edited DDT. Every later statement is keyed on id1, the ID found from ComboBox7
    ''' (number) and ComboBox1 (year), so that lookup must succeed first.
    ''' </summary>
    Private Sub emettifattura()
        Dim anno As Integer
        Dim p As Double
        Dim cmd As OleDbCommand
        Dim cmd4 As OleDbCommand
        Dim cmd5 As OleDbCommand
        Dim esiste As Object
        Dim c As String
        Dim oggi As DateTime
        Dim cn0 As OleDbDataReader
        Dim cn1 As OleDbDataReader
        Dim d As Integer
        Dim nome As String
        Dim fatt2 As OleDbDataReader
        Dim esiste1 As Object
        Dim a1 As Integer
        Dim cmd6 As OleDbCommand
        Dim cmd10 As OleDbCommand
        Dim sqlAdapter4 As OleDbDataAdapter
        Dim in1 As String
        Dim in2 As String
        Dim in5 As String
        Dim inte As String
        Dim intes As String
        Dim x1 As String
        Dim cogn As String
        Dim a2 As String
        Dim in6 As String
        Dim in7 As String
        Dim in9 As String
        Dim reg As String
        ' Every field buffer starts as an empty string so that a skipped load still leaves a
        ' bindable value.
        in6 = ""
        cogn = ""
        nome = ""
        x1 = ""
        in1 = ""
        in2 = ""
        in5 = ""
        inte = ""
        intes = ""
        a2 = ""
        reg = ""
        in9 = ""
        in7 = ""

        'caricamento dati per inserimento
        cmd6 = New OleDbCommand
        ' objConnection is shared with the other methods, which close it when they finish, so it
        ' may be closed on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd6.Connection = objConnection

        oggi = DateTime.Now.Date
        a1 = oggi.Day
        d = oggi.Month
        anno = oggi.Year


        Dim ee As String
        ee = "SELECT ID FROM DDT WHERE Numero=? AND Anno=?"
        cmd = New OleDbCommand(ee, objConnection)
        aggiungiparametri(cmd, ComboBox7.Text, ComboBox1.Text)
        fatt2 = cmd.ExecuteReader
        ' If no DDT matches, Read returns False and fatt2(0) throws before any table has been
        ' changed.
        fatt2.Read()
        Dim id1 As Integer
        id1 = fatt2(0)
        fatt2.Close()

        ' GIORNO is concatenated into the SQL text. The question marks bind positionally:
        ' Numero=ComboBox7, Mese=ComboBox9, Anno=ComboBox1, Pagamento=ComboBox4, and ST, SIN, SIM
        ' = TextBox15, 16, 17.
        ee = "UPDATE DDT SET Numero=?,Giorno=" & GIORNO & ",Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=" & id1 & ""
        Dim cmde As OleDbCommand
        cmde = New OleDbCommand(ee, objConnection)
        aggiungiparametri(cmde, ComboBox7.Text, ComboBox9.Text, ComboBox1.Text, ComboBox4.Text, TextBox15.Text, TextBox16.Text, TextBox17.Text)
        Dim sqlAdaptere As OleDbDataAdapter
        ' Only the update's side effect matters; the scalar result carries no data for an UPDATE.
        sqlAdaptere = cmde.ExecuteScalar

        c = "SELECT count(*) FROM DatiDDT"
        cmd4 = New OleDbCommand(c, objConnection)
        cn0 = cmd4.ExecuteReader
        cn0.Read()
        esiste = cn0(0)
        cn0.Close()

        ' Header data is loaded only when DatiDDT holds exactly one row. With zero or two rows the
        ' buffers stay empty, and the following update writes blank header fields.
        If esiste = 1 Then
            c = "SELECT * FROM DatiDDT"
            cmd6 = New OleDbCommand(c, objConnection)
            Dim cn3 As OleDbDataReader
            cn3 = cmd6.ExecuteReader
            cn3.Read()
            ' Column 0 is skipped, and columns 1 to 10 feed the ten IntestazioneDDT parameters in
            ' order.
            nome = cn3(1).ToString
            x1 = cn3(2).ToString
            in1 = cn3(3).ToString
            in2 = cn3(4).ToString
            in5 = cn3(5).ToString
            inte = cn3(6).ToString
            intes = cn3(7).ToString
            a2 = cn3(8).ToString
            reg = cn3(9).ToString
            in9 = cn3(10).ToString
            cn3.Close()
        End If

        ee = "UPDATE IntestazioneDDT SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=" & id1 & ""
        Dim sqlAdaptere1 As OleDbDataAdapter
        Dim cmde1 As OleDbCommand
        cmde1 = New OleDbCommand(ee, objConnection)
        aggiungiparametri(cmde1, nome, x1, in1, in2, in5, inte, intes, a2, reg, in9)
        sqlAdaptere1 = cmde1.ExecuteScalar

        'inserisce dati del fornitore

        c = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        cmd5 = New OleDbCommand(c, objConnection)
        cn1 = cmd5.ExecuteReader
        cn1.Read()

        ' The Fornitori row is identified by CLIENTE at ComboBox8's selected position. A count
        ' other than 1 sends the code to the text-box branch.
        If cn1(0) = 1 Then
            c = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            Dim cmd7 As OleDbCommand
            cmd7 = New OleDbCommand(c, objConnection)
            Dim cn2 As OleDbDataReader
            cn2 = cmd7.ExecuteReader
            cn2.Read()

            ' Source columns are not in target order. For example, Città comes from column 7, Via
            ' from column 8, CF from column 4, Piva from column 17 and Provincia from column 31.
            in6 = cn2(1).ToString
            cogn = cn2(2).ToString
            nome = cn2(3).ToString
            x1 = cn2(8).ToString
            in1 = cn2(9).ToString
            in2 = cn2(10).ToString
            in5 = cn2(7).ToString
            intes = cn2(17).ToString
            a2 = cn2(4).ToString
            in7 = cn2(31).ToString
            inte = cn2(11).ToString

            cn2.Close()

            esiste1 = ""
            ' Intestazione stores "R" when RadioButton1 is checked and "CN" otherwise.
            If RadioButton1.Checked = True Then
                esiste1 = "R"
            Else
                esiste1 = "CN"
            End If

            c = "UPDATE ClienteDDT SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=" & id1
            Dim cmd8 As OleDbCommand
            cmd8 = New OleDbCommand(c, objConnection)
            aggiungiparametri(cmd8, in6, cogn, nome, x1, in1, in2, in5, intes, a2, inte, in7, esiste1)
            Dim sqlAdapter7 As OleDbDataAdapter
            sqlAdapter7 = cmd8.ExecuteScalar

        Else
            ' The supplier row is gone, so the values currently shown on the form are copied into
            ' the same twelve ClienteDDT fields.
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)
            in6 = TextBox20.Text
            cogn = TextBox19.Text
            nome = TextBox21.Text
            x1 = TextBox4.Text
            in1 = TextBox5.Text
            in2 = TextBox7.Text
            in5 = TextBox3.Text
            intes = TextBox8.Text
            a2 = TextBox9.Text
            inte = TextBox18.Text
            in7 = TextBox22.Text
            ' The parameter buffers were filled above, before this doubling, so the update
            ' receives the text as displayed before the change.
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox8.Text = TextBox8.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            TextBox4.Text = TextBox4.Text.Replace("'", "''")
            TextBox5.Text = TextBox5.Text.Replace("'", "''")
            TextBox6.Text = TextBox6.Text.Replace("'", "''")
            TextBox7.Text = TextBox7.Text.Replace("'", "''")
            TextBox9.Text = TextBox9.Text.Replace("'", "''")
            TextBox20.Text = TextBox20.Text.Replace("'", "''")
            TextBox19.Text = TextBox19.Text.Replace("'", "''")
            TextBox21.Text = TextBox21.Text.Replace("'", "''")
            TextBox22.Text = TextBox22.Text.Replace("'", "''")
            TextBox18.Text = TextBox18.Text.Replace("'", "''")

            Dim esiste2
            esiste2 = ""
            If RadioButton1.Checked = True Then
                esiste2 = "R"
            Else
                esiste2 = "CN"
            End If
            c = "UPDATE ClienteDDT SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=" & id1
            Dim cmd8 As OleDbCommand
            cmd8 = New OleDbCommand(c, objConnection)
            aggiungiparametri(cmd8, in6, cogn, nome, x1, in1, in2, in5, intes, a2, inte, in7, esiste2)
            Dim sqlAdapter7 As OleDbDataAdapter
            sqlAdapter7 = cmd8.ExecuteScalar
            ' Restores the displayed text after the update. Text that already held two consecutive
            ' quotes before the doubling also comes back with one.
            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            TextBox20.Text = TextBox20.Text.Replace("''", "'")
            TextBox19.Text = TextBox19.Text.Replace("''", "'")
            TextBox21.Text = TextBox21.Text.Replace("''", "'")
            TextBox22.Text = TextBox22.Text.Replace("''", "'")
            TextBox18.Text = TextBox18.Text.Replace("''", "'")
        End If

        ' Existing lines for this DDT are removed and rebuilt from the grid. The delete and the
        ' inserts are separate commands, so the stored lines match the grid only once the loop
        ' completes.
        c = "DELETE FROM ContenutoDDT WHERE Fattura=" & id1 & ""
        cmd10 = New OleDbCommand(c, objConnection)
        sqlAdapter4 = cmd10.ExecuteScalar
        'fine generazione fattura

        Dim ente2 As String
        Dim utent As String
        ' Grid columns map as follows: 3 to Descrizione, 0 to Un, 1 to Quantità, 4 to PrezzoUni, 7
        ' to Sconto and 2 to CODICE. Column 6 holds the VAT label. Empty cells reach the command
        ' as "" through aggiungiparametri.
        For m = 0 To DataGridView1.RowCount - 1 Step 1
            ente2 = DataGridView1.Rows(m).Cells(3).Value
            utent = DataGridView1.Rows(m).Cells(0).Value
            in2 = DataGridView1.Rows(m).Cells(1).Value
            in1 = DataGridView1.Rows(m).Cells(2).Value
            in5 = DataGridView1.Rows(m).Cells(4).Value
            x1 = DataGridView1.Rows(m).Cells(6).Value
            intes = DataGridView1.Rows(m).Cells(7).Value
            a2 = DataGridView1.Rows(m).Cells(2).Value
            ' The VAT label becomes a fraction: "4" gives 0.04, "10" gives 0.1, "20" gives 0.2 and
            ' "Esente" gives 0. Any other label keeps p from the previous row, or 0 on the first
            ' row. CStr formats it with the current culture.
            If x1 = "4" Then
                p = 4 / 100
            End If
            If x1 = "10" Then
                p = 10 / 100
            End If
            If x1 = "20" Then
                p = 20 / 100
            End If
            If x1 = "Esente" Then
                p = 0.0
            End If
            c = "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (" & id1 & ",?,?,?,?,?,?,?)"
            Dim cmd2d As OleDbCommand
            cmd2d = New OleDbCommand(c, objConnection)
            aggiungiparametri(cmd2d, ente2, utent, in2, in5, CStr(p), intes, a2)
            Dim sqlAdapter2d As OleDbDataAdapter
            sqlAdapter2d = cmd2d.ExecuteScalar
        Next

        'registra operazione
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim et As String
        Dim sAdapter1 As OleDbDataAdapter
        et = Principale.TextBox6.Text
        ' Date and time go into the SQL text as literals. Minutes are not zero-padded, so 9:05 is
        ' stored as "9:5".
        c = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        Dim cm As OleDbCommand
        cm = New OleDbCommand(c, objConnection)
        ' The log text combines the DDT number and year, and the user comes from TextBox6 on
        ' Principale.
        aggiungiparametri(cm, "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text, et)
        sAdapter1 = cm.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        cn1.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Reports a pending Err state in a dialog and appends a line with day/month/year,
        ' hour:minute, error number, Erl and description to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFile As String
            logFile = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(logFile, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else
        End If
        Exit Sub
    End Sub
    Private Shared Sub aggiungiparametri(ByVal comando As OleDbCommand, ByVal ParamArray valori() As Object)
        For i As Integer = 0 To valori.Length - 1
            comando.Parameters.AddWithValue("@p" & i, If(valori(i), ""))
        Next
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (8) and comma (44) are accepted; every other typed key is
        ' swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clears the "0,00" placeholder on click so a value can be typed directly.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Clears the "0,00" placeholder on click.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same filter as TextBox15: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Clears the "0,00" placeholder on click.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub
    Private Sub ComboBox1_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Blocking every key means the year can change only by picking an item from the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Any real year choice refreshes the month list, then resets and disables the number
        ' picker before calling cancellafattura.
        If Not ComboBox1.Text = "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have DDTs for the year in ComboBox1 and the
    ''' numbering in ComboBox10. The normal path falls through to the errore label, where Err.Number
    ''' is 0 and nothing happens.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore

        Dim com As OleDbCommand
        Dim nu As Integer
        Dim altro As OleDbDataReader
        Dim cd As OleDbCommand
        Dim com3 As OleDbCommand
        Dim altro2 As OleDbDataReader
        Dim esiste As String, d As Integer

        cd = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cd.Connection = objConnection

        ' The count is taken first so the loop below knows how many rows to read and the empty
        ' case can be shown as "Nessun DDT".
        esiste = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=? AND Numerazione=?)"
        com = New OleDbCommand(esiste, objConnection)
        aggiungiparametri(com, ComboBox1.Text, ComboBox10.Text)
        altro = com.ExecuteReader
        altro.Read()
        nu = altro(0)

        altro.Close()
        ComboBox9.Items.Clear()

        If nu <> 0 Then
            esiste = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=? AND Numerazione=?)"
            com3 = New OleDbCommand(esiste, objConnection)
            aggiungiparametri(com3, ComboBox1.Text, ComboBox10.Text)
            altro2 = com3.ExecuteReader
            ' The loop expects the second query to return at least nu rows. Fewer rows make
            ' altro2(0) throw and jump to errore.
            For d = 0 To nu - 1
                altro2.Read()
                ComboBox9.Items.Add(altro2(0))
            Next
            altro2.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        If Err.Number <> 0 Then
            ' On failure, any reader still open and the shared connection are closed before the
            ' error is shown and logged.
            If altro IsNot Nothing AndAlso Not altro.IsClosed Then altro.Close()
            If altro2 IsNot Nothing AndAlso Not altro2.IsClosed Then altro2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFile As String
            logFile = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(logFile, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else

        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Fills ComboBox7 with the DDT numbers for the selected year, month and numbering, using the
    ''' same count-then-read pattern as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errore

        Dim com As OleDbCommand
        Dim nu As Integer
        Dim altro As OleDbDataReader
        Dim cd As OleDbCommand
        Dim com3 As OleDbCommand
        Dim altro2 As OleDbDataReader
        Dim esiste As String, d As Integer

        cd = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cd.Connection = objConnection

        ' Matches on all three pickers, so ComboBox9 must hold a month value from riempimesi for
        ' the count to be meaningful.
        esiste = "SELECT count(*) FROM DDT WHERE Anno=? AND Mese=? AND Numerazione=?"
        com = New OleDbCommand(esiste, objConnection)
        aggiungiparametri(com, ComboBox1.Text, ComboBox9.Text, ComboBox10.Text)
        altro = com.ExecuteReader
        altro.Read()
        nu = altro(0)

        altro.Close()
        ComboBox7.Items.Clear()

        If nu <> 0 Then
            esiste = "SELECT Numero FROM DDT WHERE Anno=? AND Mese=? AND Numerazione=?"
            com3 = New OleDbCommand(esiste, objConnection)
            aggiungiparametri(com3, ComboBox1.Text, ComboBox9.Text, ComboBox10.Text)
            altro2 = com3.ExecuteReader
            For d = 0 To nu - 1
                altro2.Read()
                ComboBox7.Items.Add(altro2(0))
            Next
            altro2.Close()
            ' When the month picker is active, the first number is preselected. Otherwise the
            ' picker shows "Selezionare" with no selection.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If

            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        ' This handler only reports and appends to Error.log. Unlike riempimesi, it does not close
        ' readers or the connection.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim logFile As String
            logFile = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(logFile, (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else

        End If
        Exit Sub
    End Sub
End Class
