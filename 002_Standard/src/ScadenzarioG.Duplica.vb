' Duplicates a Scadenzario deadline from the values on the form, and lists past days that still
' have open deadlines, optionally narrowed by a user-chosen filter. duplica inserts a new
' Scadenzario row and an audit row in Operazioni over the shared objConnection, which each method
' opens only if it is closed and closes after use. riempicombofiltro fills ComboBox4 and the
' parallel CampiComboFiltro array of SQL fragments. When CheckBox2 is checked, scadenzesaltate
' applies the selected fragment and fills ComboBox3 with the matching dates. Button8, ComboBox4
' and TextBox9 events re-run modcombofiltro and then scadenzesaltate, and the methods with On
' Error handlers report failures in a message box and in Error.log.
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Data.OleDb
Imports System.IO
Partial Public Class ScadenzarioG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SQL WHERE fragments, each beginning with AND, indexed like the items of ComboBox4, so entry
    ''' i is the clause for item i. The array stays Nothing until riempicombofiltro runs, so
    ''' scadenzesaltate needs that call first when the filter is on.
    ''' </summary>
    Private CampiComboFiltro() As String
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the Cliente value, which duplica passes through Int and concatenates into the INSERT;
    ''' non-numeric text raises an error that goes to the handler.
    ''' </summary>
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Inserts a copy of the shown deadline and logs the action. On success, execution also falls
    ''' into errore, where Err.Number is 0 and nothing is reported.
    ''' </summary>
    Private Sub duplica()
        On Error GoTo errore
        '31/10/2013
        Dim testo(3) As String
        testo(0) = ""
        testo(1) = ""
        testo(2) = ""
        testo(3) = ""
        Dim testo1, test As String

        Dim comando, comando2 As System.Data.OleDb.OleDbCommand
        Dim lettore As System.Data.OleDb.OleDbDataReader
        Dim data, datainserimento As Date
        Dim dataora As Object
        Dim serial1 As System.Data.OleDb.OleDbDataAdapter
        Dim serial2 As System.Data.OleDb.OleDbDataAdapter
        Dim rs1, rs2, rs3, rs4 As Object
        Dim sqlString As String
        Dim ppeliminaspazi As Integer = 0

        ' Splits TextBox26 into 250-character pieces for Nota1 to Nota4. For 600 characters, c=0
        ' and c=1 take 250 each, then c=2 takes the last 100 and exits, leaving testo(3) empty.
        ' The loop ends after c=3, so at most 1000 characters are stored.
        For c = 0 To 3 'x massimo caratteri sql
            If TextBox26.Text.Length - 250 * c > 250 Then
                testo(c) = TextBox26.Text.Substring(250 * c, 250)
            Else
                testo(c) = TextBox26.Text.Substring(250 * c, TextBox26.Text.Length - 250 * c)
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
Scrittura:
        ' When CheckBox1 is usable, the copy is marked done (Fatto 'S') and Datafatto comes from
        ' TextBox5, read as dd/mm/yyyy: characters 3-4 become the month, 0-1 the day and 6-9 the
        ' year. Otherwise Fatto is empty and Datafatto is today.
        If CheckBox1.Visible = True And CheckBox1.Enabled = True Then
            test = "S"
            testo1 = TextBox5.Text.Substring(3, 2) & "/" & TextBox5.Text.Substring(0, 2) & "/" & TextBox5.Text.Substring(6, 4)
        Else
            test = ""
            testo1 = Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year
            testo1 = testo1.ToString
        End If
        'ho impostato i campi su vuoti preventivamente x far inserire mezza scadenza

        data = DateTimePicker3.Value.Date
        ' rs1 (from DateTimePicker3) goes into Datainserimento and rs2 (from DateTimePicker2) into
        ' Data. Both are built month/day/year because Access # date literals read that order.
        rs1 = data.Month & "/" & data.Day & "/" & data.Year
        ' Strips ':00', so '09:00' is stored as '09' while '09:30' stays as it is.
        dataora = Replace(ComboBox2.Text, ":00", "")
        datainserimento = DateTimePicker2.Value.Date
        rs2 = datainserimento.Month & "/" & datainserimento.Day & "/" & datainserimento.Year
        sqlString = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Fatto,Datafatto,Cliente) VALUES (#" & rs2 & "#,?,?,?,?,?,?,?,?,#" & rs1 & "#,?,?,?,?,#" & testo1 & "#," & Int(TextBox10.Text) & ")"
        comando = New OleDbCommand(sqlString, objConnection)
        ' OleDb binds ? placeholders by position, not by name, so these twelve calls must follow
        ' the INSERT's column order: Orario, Campo1-3, Nota1-4, Campo4-6, Fatto.
        comando.Parameters.AddWithValue("?", dataora)
        comando.Parameters.AddWithValue("?", TextBox1.Text)
        comando.Parameters.AddWithValue("?", TextBox2.Text)
        comando.Parameters.AddWithValue("?", TextBox3.Text)
        comando.Parameters.AddWithValue("?", testo(0))
        comando.Parameters.AddWithValue("?", testo(1))
        comando.Parameters.AddWithValue("?", testo(2))
        comando.Parameters.AddWithValue("?", testo(3))
        comando.Parameters.AddWithValue("?", TextBox8.Text)
        comando.Parameters.AddWithValue("?", TextBox7.Text)
        comando.Parameters.AddWithValue("?", TextBox6.Text)
        comando.Parameters.AddWithValue("?", test)
        serial1 = comando.ExecuteScalar()
        ' The connection is closed after the first insert and reopened below for the log insert.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'operazione
        Dim rscomando As String
        rscomando = Principale.TextBox6.Text
        ' Date and time go into the log as text rather than as parameters, and minutes are not
        ' zero-padded, so 9:05 is written as '9:5'.
        sqlString = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        comando2 = New OleDbCommand(sqlString, objConnection)
        comando2.Parameters.AddWithValue("?", "Duplicata la scadenza: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text)
        ' Utente is taken from the TextBox6 of the Principale form.
        comando2.Parameters.AddWithValue("?", rscomando)
        serial2 = comando2.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("La scadenza è stata duplicata.")
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Writes one line per error with day/month/year and hour:minute. Err.Erl gives a
            ' number only for numbered source lines and is 0 otherwise.
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Discards every typed character, so ComboBox2 changes only through its list.
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Counts and lists the distinct dates, from the earliest Scadenzario date through today, that
    ''' have rows with Fatto&lt;&gt;'S'. When CheckBox2 is checked, the selected filter clause is
    ''' applied. Label12 receives the count and ComboBox3 the dates; with none, ComboBox3 shows
    ''' 'Nessuna' and is disabled.
    ''' </summary>
    Private Sub scadenzesaltate()
        On Error GoTo errore
        ComboBox3.Items.Clear()
        Dim comando As System.Data.OleDb.OleDbCommand
        Dim lettore As System.Data.OleDb.OleDbDataReader
        Dim data1 As Date
        Dim rs, sqlString, filtro As String
        Dim rs2 As Object
        Dim i As Integer
        Dim rs1 As System.Data.OleDb.OleDbCommand
        Dim lettore1 As System.Data.OleDb.OleDbDataReader
        Dim data2 As Date
        Dim Ir As Integer
        Dim rs4 As Object
        Dim lettore4 As System.Data.OleDb.OleDbDataReader
        Dim Ir4 As Integer
        Dim rs5 As System.Data.OleDb.OleDbCommand
        Dim lettore5 As System.Data.OleDb.OleDbDataReader
        Dim rs6 As System.Data.OleDb.OleDbCommand
        Dim rs7 As Integer
        If CheckBox2.Checked = True Then
            ' An empty ComboBox4 text blanks the six field clauses (entries 0-5), so a field
            ' filter still selected adds nothing; entries 6 and 7 keep their clauses.
            If ComboBox4.Text = "" Then
                For c = 0 To 5
                    CampiComboFiltro(c) = ""
                Next
            End If
            If ComboBox4.SelectedIndex = -1 Then
                filtro = ""
            Else
                filtro = CampiComboFiltro(ComboBox4.SelectedIndex).ToString
            End If
        Else
            filtro = ""
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The upper bound is tomorrow, used with a strict '<', so today's rows are included.
        data2 = Date.Today
        data2 = data2.AddDays(1)
        rs4 = data2.Month & "/" & data2.Day & "/" & data2.Year
        ' 'WHERE 1' is always true, so filtro, which begins with AND or is empty, can be appended
        ' unchanged.
        rs = "SELECT count(*) FROM Scadenzario WHERE 1 " & filtro
        comando = New System.Data.OleDb.OleDbCommand(rs, objConnection)
        lettore = comando.ExecuteReader
        lettore.Read()
        rs2 = lettore(0)
        lettore.Close()
        If rs2 > 0 Then
            ' Only the first row is read, which is the earliest Data among the rows matching the
            ' filter.
            rs = "SELECT Data FROM Scadenzario WHERE 1 " & filtro & " ORDER BY Data ASC"
            rs1 = New System.Data.OleDb.OleDbCommand(rs, objConnection)
            lettore1 = rs1.ExecuteReader
            lettore1.Read()
            data2 = lettore1(0)
            lettore1.Close()
            data2 = data2.AddDays(-1) 'metto data uno prima di quella trovata
            ' The lower bound is strict, so the one-day shift keeps the earliest date. If that
            ' date is 10 days ago, the bound is 11 days ago and the range covers 10 days ago
            ' through today. With the 'SOLO FATTE' clause (FATTO='S') this count is 0, because
            ' Fatto<>'S' excludes those rows.
            rs = "SELECT count(*) FROM ( SELECT DISTINCT Data FROM Scadenzario WHERE Data>#" & data2.Month & "/" & data2.Day & "/" & data2.Year & "# AND Data<#" & rs4 & "# AND Fatto<>'S' " & filtro & " )"
            rs5 = New System.Data.OleDb.OleDbCommand(rs, objConnection)
            lettore5 = rs5.ExecuteReader
            lettore5.Read()
            rs7 = lettore5(0)
            lettore5.Close()
            If rs7 > 0 Then
                Label12.Text = rs7.ToString()
                ComboBox3.Enabled = True
                ComboBox3.Text = "Selezionare"
                ComboBox3.Items.Clear()
                rs = "SELECT Data FROM ( SELECT DISTINCT Data FROM Scadenzario WHERE Data>#" & data2.Month & "/" & data2.Day & "/" & data2.Year & "# AND Data<#" & rs4 & "# AND Fatto<>'S' " & filtro & " )"
                rs6 = New System.Data.OleDb.OleDbCommand(rs, objConnection)
                lettore4 = rs6.ExecuteReader
                ' Reads exactly rs7 rows, the count returned by the previous query under the same
                ' conditions.
                For Ir4 = 0 To (rs7 - 1)
                    lettore4.Read()
                    ComboBox3.Items.Add(lettore4(0))
                Next
                lettore4.Close()
            Else
                Label12.Text = rs7.ToString()
                ComboBox3.Text = "Nessuna"
                ComboBox3.Enabled = False
            End If
        Else
            ' With no matching rows at all, rs2 is 0, so Label12 shows 0.
            Label12.Text = rs2.ToString()
            ComboBox3.Text = "Nessuna"
            ComboBox3.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Blocks typing, so a date can only be chosen from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' The items are Date values. The string form of the item in ComboBox3.Text is converted
        ' back to a Date by Visual Basic's implicit conversion, under the current culture.
        DateTimePicker1.Value = ComboBox3.Text
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Rebuilds ComboBox4 and CampiComboFiltro together: six field filters captioned with the
    ''' form's labels and matching TextBox9 text with LIKE, then 'SOLO FATTE' and 'SOLO DA FARE' on
    ''' Fatto.
    ''' </summary>
    Private Sub riempicombofiltro()
        On Error GoTo errore
        ComboBox4.Items.Clear()
        ReDim CampiComboFiltro(7)
        ' Doubles apostrophes so the text can sit inside the quoted LIKE literals, so l'anno
        ' becomes '%l''anno%'. When the text contains an apostrophe, this assignment and the later
        ' restore change TextBox9.Text and so raise its TextChanged handler.
        TextBox9.Text = Replace(TextBox9.Text, "'", "''")
        ComboBox4.Items.Add(Label2.Text)
        CampiComboFiltro(0) = "AND Campo1 LIKE '%" & TextBox9.Text & "%'"
        ComboBox4.Items.Add(Label9.Text)
        CampiComboFiltro(1) = "AND Campo2 LIKE '%" & TextBox9.Text & "%'"
        ComboBox4.Items.Add(Label3.Text)
        CampiComboFiltro(2) = "AND Campo3 LIKE '%" & TextBox9.Text & "%'"
        ComboBox4.Items.Add(Label8.Text)
        CampiComboFiltro(3) = "AND Campo4 LIKE '%" & TextBox9.Text & "%'"
        ComboBox4.Items.Add(Label4.Text)
        CampiComboFiltro(4) = "AND Campo5 LIKE '%" & TextBox9.Text & "%'"
        ComboBox4.Items.Add(Label1.Text)
        CampiComboFiltro(5) = "AND Campo6 LIKE '%" & TextBox9.Text & "%'"
        ComboBox4.Items.Add("SOLO FATTE")
        CampiComboFiltro(6) = "AND FATTO='S'"
        ComboBox4.Items.Add("SOLO DA FARE")
        CampiComboFiltro(7) = "AND FATTO<>'S'"
        TextBox9.Text = Replace(TextBox9.Text, "''", "'")
        ' After Clear the index is -1, so selecting item 0 raises SelectedIndexChanged, which
        ' re-runs the filter when CheckBox2 is checked.
        ComboBox4.SelectedIndex = 0
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Toggles the filter; the caption 'Attiva' means the filter is off. CheckBox2 is set before
    ''' the calls because scadenzesaltate reads it to decide whether to apply filtro, and unchecked
    ''' gives an unfiltered list.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        On Error GoTo errore
        If Button8.Text = "Attiva" Then
            Button8.Text = "Disattiva"
            Button8.BackColor = Color.Red
            CheckBox2.Checked = True
            Call modcombofiltro()
            Call scadenzesaltate()
        Else
            Button8.Text = "Attiva"
            Button8.BackColor = Color.LightGreen
            CheckBox2.Checked = False
            Call modcombofiltro() '22/11/2013 la chiamata è fatta dopo il cambio di valore
            Call scadenzesaltate()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Refreshes only while the filter is on; otherwise the choice is kept until Button8 turns
        ' the filter on.
        If CheckBox2.Checked = True Then
            Call modcombofiltro()
            Call scadenzesaltate()
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        ' Each change to the text re-runs both calls, so scadenzesaltate queries the database
        ' again for every character typed while the filter is on.
        If CheckBox2.Checked = True Then
            Call modcombofiltro()
            Call scadenzesaltate()
        End If
    End Sub
End Class
