' Supports a form for appointments and deadlines: it builds filter clauses, loads the client list,
' opens the client or patient sheet, launches the SMS program and handles grid selection, deletion
' and reload. Every database method opens the shared objConnection only if it is closed and closes
' it again, on success or in its error handler. ComboBox5 entries and the CLIENTE array are filled
' in the same order, so a list position matches an ID position. TextBoxScadID holds "0" when no
' appointment is selected. When the form is shown, the combos are filled before the deadlines are
' loaded.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ScadenzarioG
    Inherits System.Windows.Forms.Form

    Dim primavolta As Integer

    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ComboBoxO2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxO1 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Stores one clause in CampiComboFiltro at the slot equal to ComboBox4.SelectedIndex, and
    ''' leaves the other slots as they were. Slots 0–5 get a LIKE test and slots 6 and 7 get a FATTO
    ''' test. The slot order does not follow the field order: index 1 with text "ab" gives "AND
    ''' Campo4 LIKE '%ab%'". When nothing is selected (index -1), nothing is written.
    ''' </summary>
    Private Sub modcombofiltro()
        On Error GoTo errorHandler
        ' Doubles each apostrophe so the text can sit inside the quoted SQL literal, for example
        ' O'Neil becomes O''Neil. The step just before the error handler reverses this, so the box
        ' shows the user's text again.
        TextBox9.Text = Replace(TextBox9.Text, "'", "''") 'trucco

        If ComboBox4.SelectedIndex = 0 Then
            CampiComboFiltro(0) = "AND Campo1 LIKE '%" & TextBox9.Text & "%'"
        End If
        If ComboBox4.SelectedIndex = 2 Then
            CampiComboFiltro(2) = "AND Campo2 LIKE '%" & TextBox9.Text & "%'"
        End If
        If ComboBox4.SelectedIndex = 4 Then
            CampiComboFiltro(4) = "AND Campo3 LIKE '%" & TextBox9.Text & "%'"
        End If
        If ComboBox4.SelectedIndex = 1 Then
            CampiComboFiltro(1) = "AND Campo4 LIKE '%" & TextBox9.Text & "%'"
        End If
        If ComboBox4.SelectedIndex = 3 Then
            CampiComboFiltro(3) = "AND Campo5 LIKE '%" & TextBox9.Text & "%'"
        End If
        If ComboBox4.SelectedIndex = 5 Then
            CampiComboFiltro(5) = "AND Campo6 LIKE '%" & TextBox9.Text & "%'"
        End If
        If ComboBox4.SelectedIndex = 6 Then
            CampiComboFiltro(6) = "AND FATTO='S'"
        End If
        If ComboBox4.SelectedIndex = 7 Then
            CampiComboFiltro(7) = "AND FATTO<>'S'"
        End If


        TextBox9.Text = Replace(TextBox9.Text, "''", "'") 'trucco

' Normal execution also reaches this label, because nothing exits before it. Err.Number is then 0,
' so the block is skipped.
errorHandler:       'ERROR HANDLER
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRIVI ERRORE IN FILE
            Dim logFile As String = Application.StartupPath + "\Error.log"
            ' Appends one line to Error.log in the startup folder, with the date as day/month/year
            ' without zero padding, then the hour and minute, error number, Erl and description.
            File.AppendAllText(logFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Picks SchedaCliente when Principale.TextBoxMenuOculista reads "Ottica", and SchedaPaziente
    ''' otherwise. It closes the chosen form, sets TextSchedaCli to "5", then shows the form inside
    ''' Principale.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If Principale.TextBoxMenuOculista.Text = "Ottica" Then
            SchedaCliente.Close()
            Principale.TextSchedaCli.Text = "5"
            SchedaCliente.MdiParent = Principale
            SchedaCliente.Show()
        Else
            SchedaPaziente.Close()
            Principale.TextSchedaCli.Text = "5"
            SchedaPaziente.MdiParent = Principale
            SchedaPaziente.Show()
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Principale.TabSMS()
        ' An empty box or "0" means no client is linked, so only a warning is shown.
        If TextBox10.Text > "" And TextBox10.Text <> "0" Then
            If Principale.ControllaFileSMS = True Then
                Dim COMANDOS As String
                ' With TextBox10 = "42", the command becomes "<startup>/Sms_Pub.exe Singolo=42|".
                COMANDOS = Application.StartupPath + "/Sms_Pub.exe" + " " + "Singolo=" + TextBox10.Text + "|"
                Shell(COMANDOS, vbNormalFocus)
            Else
                ' When ControllaFileSMS returns False, TextBoxSMS is set to "0", so
                ' ControlloModuloSMS disables Button10.
                Principale.TextBoxSMS.Text = "0"
                ControlloModuloSMS()
            End If
        Else
            MsgBox("L'appuntamento Selezionato non è stato associato ad un Cliente.", 48)
        End If

    End Sub

    ''' <summary>
    ''' The form opens on today's appointments, with the missed deadlines and the filter's fields.
    ''' </summary>
    Private Sub ScadenzarioG_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        riempicomboclienti()
        riempicombofiltro()
        scadenzesaltate()
        CaricaScadenzeGiornaliere()
    End Sub

    Private Sub ControlloModuloSMS()
        If Principale.TextBoxSMS.Text = "0" Then
            Button10.Enabled = False
        Else
            Button10.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Counts the Anagrafica rows first to size CLIENTE, then reads the sorted rows. Each row adds
    ''' display text to ComboBox5 and stores its ID in CLIENTE at the same index. ReDim
    ''' CLIENTE(conto) makes conto+1 slots, and the last one stays unfilled. With no rows, CLIENTE
    ''' is not resized and the combo stays empty.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errorHandler
        ComboBox5.Items.Clear()
        Dim sql As String
        Dim i As Integer
        Dim conto As Integer
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader = Nothing
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Anagrafica"
        objCommand = New OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader()

        objReader.Read()
        conto = objReader.Item(0)
        objReader.Close()
        If conto > 0 Then
            ReDim CLIENTE(conto)
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            objCommand = New OleDbCommand(sql, objConnection)
            objReader = objCommand.ExecuteReader()

            For i = 0 To conto - 1
                objReader.Read()
                ' A row with a RagioneSociale shows as "Name (Surname Firstname)", and a row
                ' without one shows as "Surname Firstname".
                If objReader.Item(1).ToString <> "" Then
                    ComboBox5.Items.Add(objReader.Item(1) & " (" & objReader.Item(2) & " " & objReader.Item(3) & ")")
                Else
                    ComboBox5.Items.Add(objReader.Item(2) & " " & objReader.Item(3))
                End If
                CLIENTE(i) = objReader.Item(0)
            Next i
            objReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errorHandler:       'ERROR HANDLER
        If Err.Number Then
            ' On error, the reader and the connection are closed before the message box.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SCRIVI ERRORE IN FILE
            Dim logFile As String = Application.StartupPath + "\Error.log"
            File.AppendAllText(logFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        ' Marking every keypress as handled blocks typing, so a client can only be picked from the
        ' list.
        e.Handled = True
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        ' The box cannot stay checked while no client is chosen, so it unchecks itself.
        If ComboBox5.Text = "" And CheckBox4.Checked = True Then CheckBox4.Checked = False
    End Sub

    ''' <summary>
    ''' A click on the header row gives RowIndex -1 and does not reload the details.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        CheckBox4.Checked = False
        If e.RowIndex <> -1 Then
            riempidatiappuntamento()
        End If

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' CANCELLA APPUNTAMENTO
        If TextBoxScadID.Text = "0" Then Exit Sub
        ' MsgBox style 4 shows Yes/No buttons, and a return value of 6 means Yes.
        If MsgBox("Eliminare l'appuntamento selezionato?", 4) = 6 Then
            elimina()
            TextBoxScadID.Text = "0"
            cancellacampi()
            ' The grid is emptied before aggregiornacondizionivendita and
            ' CaricaScadenzeGiornaliere run, so the reload starts from an empty grid.
            DataGridView2.Rows.Clear()
            CheckBox1.Visible = False
            TextBox5.Visible = False
            aggiornacondizionivendita()
            CaricaScadenzeGiornaliere()
        End If

    End Sub


    ''' <summary>
    ''' Button6 follows CheckBox1's visibility rather than its checked state, and is updated only
    ''' when the checked state changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Visible = True Then
            Button6.Visible = False
        Else
            Button6.Visible = True
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' Sets primavolta to 1, reloads the day's deadlines, then clears the fields and the
        ' selected ID.
        primavolta = 1
        CaricaScadenzeGiornaliere()
        cancellacampi()
        TextBoxScadID.Text = "0"
    End Sub


    ''' <summary>
    ''' Fills the details on every selection change too, so moving through rows with the keyboard
    ''' also updates the fields.
    ''' </summary>
    Private Sub DataGridView2_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView2.SelectionChanged
        riempidatiappuntamento()
    End Sub

    ''' <summary>
    ''' Copies the chosen text into TextBox3. ComboBoxO2 does the same with TextBox6.
    ''' </summary>
    Private Sub ComboBoxO1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxO1.SelectedIndexChanged
        TextBox3.Text = ComboBoxO1.Text
    End Sub

    Private Sub ComboBoxO2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxO2.SelectedIndexChanged
        TextBox6.Text = ComboBoxO2.Text
    End Sub

End Class
