' This form code stores a tonometric curve for the current patient in OC_Curva_tonometrica and
' fills selector combo boxes for several other exam tables, all through the shared objConnection.
' In each eye's grid, columns 0–23 stand for the hours of the day: a column's visibility is the
' "S"/"N" flag kept in the matching V_ column, and the row 0 cell holds the value kept in the
' matching T_ column. Every database method opens the connection if it is closed and closes it
' afterwards, so the calls do not overlap. The button handlers ask for confirmation, run one
' database operation, log it through SaveOperazioni and show a message. Each Carica method fills a
' display combo and an ID combo in the same order, and a SelectedIndexChanged handler keeps the
' two on the same index.
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form


    'Aggiorna Curva Tonometrica
    Private Sub AggiornaCurva_OD(ByVal V As String)
        ' The connection is opened only when closed, and it is closed again below, as in every
        ' database method in this class.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL
        SQL = "UPDATE OC_Curva_tonometrica "
        ' The hour comes from the text of ComboBox15 with ":00" removed. For example, "07:00"
        ' becomes "07", which gives 7; text that is not a number after the removal makes the
        ' conversion throw.
        Dim pos As Integer = Int(ComboBox15.Text.Replace(":00", ""))
        ' A column name cannot be passed as a parameter, so it is concatenated into the SQL.
        ' pos.ToString("00") pads 7 to "07", giving the column 07V_OD.
        SQL = SQL & " SET " & pos.ToString("00") & "V_OD=?"
        SQL = SQL & " WHERE ID = ?"
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        ' OleDb binds ? placeholders by position, not by name, so the value must be added before
        ' the ID to match the SET ... WHERE order.
        SelectCommand.Parameters.AddWithValue("@V", V)
        SelectCommand.Parameters.AddWithValue("@ID", Me.ComboBoxCurvaTonometricaID.Text)
        Dim cntResult As OleDb.OleDbDataAdapter = SelectCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Column pos of the grid is the same hour, so showing or hiding it mirrors the flag just
        ' stored. "S" shows the column and any other value hides it. The save and modify methods
        ' later read this visibility back as the flag.
        If V = "S" Then
            DataGridViewCurva_tonometrica_OD.Columns(pos).Visible = True
        Else
            DataGridViewCurva_tonometrica_OD.Columns(pos).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AggiornaCurva_OD, applied to the left-eye V_OS columns, with the hour taken
    ''' from ComboBox16 and the OS grid updated.
    ''' </summary>
    Private Sub AggiornaCurva_OS(ByVal V As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL
        SQL = "UPDATE OC_Curva_tonometrica "
        Dim pos As Integer = Int(ComboBox16.Text.Replace(":00", ""))
        SQL = SQL & " SET " & pos.ToString("00") & "V_OS=?"
        SQL = SQL & " WHERE ID = ?"
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        SelectCommand.Parameters.AddWithValue("@V", V)
        SelectCommand.Parameters.AddWithValue("@ID", Me.ComboBoxCurvaTonometricaID.Text)
        Dim cntResult As OleDb.OleDbDataAdapter = SelectCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If V = "S" Then
            DataGridViewCurva_tonometrica_OS.Columns(pos).Visible = True
        Else
            DataGridViewCurva_tonometrica_OS.Columns(pos).Visible = False
        End If
    End Sub

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        ' Answering No leaves without touching the database.
        If MsgBox("Salvare i dati in una nuova Curva Tonometrica?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        ' After the insert, the list is reloaded so that the new record appears, and the operation
        ' is logged with the text of TextBox1 and TextBox2.
        SalvaCurvaTonometrica()
        CaricaCurvaTonometrica()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Curva Tonometrica Salvata.")
        MsgBox("Curva Tonometrica Salvata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Builds one INSERT of 98 columns: IDCliente, Data, then 24 V_OD, 24 T_OD, 24 V_OS and 24
    ''' T_OS. The four loops below must append their values in exactly this column order.
    ''' </summary>
    Private Sub SalvaCurvaTonometrica()
        ' The initial value is overwritten on every loop pass.
        Dim Stato As String = "S"

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL
        SQL = "INSERT INTO OC_Curva_tonometrica (IDCliente, Data,"
        SQL = SQL & "00V_OD ,01V_OD ,02V_OD ,03V_OD ,04V_OD ,05V_OD ,06V_OD ,07V_OD ,08V_OD ,09V_OD ,10V_OD ,11V_OD ,12V_OD ,13V_OD ,14V_OD ,15V_OD ,16V_OD ,17V_OD ,18V_OD ,19V_OD ,20V_OD ,21V_OD ,22V_OD ,23V_OD ,"
        SQL = SQL & "00T_OD ,01T_OD ,02T_OD ,03T_OD ,04T_OD ,05T_OD ,06T_OD ,07T_OD ,08T_OD ,09T_OD ,10T_OD ,11T_OD ,12T_OD ,13T_OD ,14T_OD ,15T_OD ,16T_OD ,17T_OD ,18T_OD ,19T_OD ,20T_OD ,21T_OD ,22T_OD ,23T_OD ,"
        SQL = SQL & "00V_OS ,01V_OS ,02V_OS ,03V_OS ,04V_OS ,05V_OS ,06V_OS ,07V_OS ,08V_OS ,09V_OS ,10V_OS ,11V_OS ,12V_OS ,13V_OS ,14V_OS ,15V_OS ,16V_OS ,17V_OS ,18V_OS ,19V_OS ,20V_OS ,21V_OS ,22V_OS ,23V_OS ,"
        SQL = SQL & "00T_OS ,01T_OS ,02T_OS ,03T_OS ,04T_OS ,05T_OS ,06T_OS ,07T_OS ,08T_OS ,09T_OS ,10T_OS ,11T_OS ,12T_OS ,13T_OS ,14T_OS ,15T_OS ,16T_OS ,17T_OS ,18T_OS ,19T_OS ,20T_OS ,21T_OS ,22T_OS ,23T_OS)"
        ' ID is concatenated as a number, and the date is written as an Access #month/day/year#
        ' literal, so day 5 of month 3 becomes #3/5/…#.
        SQL = SQL & " VALUES (" & ID & ",#" & DateTimePickerCurvaTonometrica.Value.Month & "/" & DateTimePickerCurvaTonometrica.Value.Day & "/" & DateTimePickerCurvaTonometrica.Value.Year & "#,"
        ' One flag per hour: a visible column gives 'S' and a hidden one gives 'N'.
        For i As Integer = 0 To 23
            If DataGridViewCurva_tonometrica_OD.Columns(i).Visible = True Then
                Stato = "S"
            Else
                Stato = "N"
            End If
            SQL = SQL & "'" & Stato & "',"
        Next

        ' A visible hour stores its row 0 cell text with single quotes doubled, so O'x is written
        ' as 'O''x'. A hidden hour stores an empty string, which keeps the value count at 24.
        For i As Integer = 0 To 23
            If DataGridViewCurva_tonometrica_OD.Columns(i).Visible = True Then
                SQL = SQL & "'" & DataGridViewCurva_tonometrica_OD(i, 0).Value.ToString.Replace("'", "''") & "',"
            Else
                SQL = SQL & "'',"
            End If
        Next

        ' Flags for the left eye, taken from the OS grid's column visibility.
        For i As Integer = 0 To 23
            If DataGridViewCurva_tonometrica_OS.Columns(i).Visible = True Then
                Stato = "S"
            Else
                Stato = "N"
            End If
            SQL = SQL & "'" & Stato & "',"
        Next

        ' Left-eye values, using the same quoting and empty-string rule as the right eye.
        For i As Integer = 0 To 23
            If DataGridViewCurva_tonometrica_OS.Columns(i).Visible = True Then
                SQL = SQL & "'" & DataGridViewCurva_tonometrica_OS(i, 0).Value.ToString.Replace("'", "''") & "',"
            Else
                SQL = SQL & "'',"
            End If
        Next

        ' Each value was appended with a trailing comma, so the last comma is removed before the
        ' parenthesis is closed.
        SQL = SQL.ToString.TrimEnd(",")
        SQL = SQL & ")"

        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim cntResult As OleDb.OleDbDataAdapter = SelectCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        ' Answering No leaves without changing anything.
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        ' Unlike a new save, the list is not reloaded after the update.
        ModificaCurvaTonometrica()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Curva Tonometrica Modificata.")
        MsgBox("Curva Tonometrica Modificata.", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Rewrites Data and all 96 hour columns of the record whose ID is in
    ''' ComboBoxCurvaTonometricaID. It uses the same visibility-to-flag and cell-to-value rules as
    ''' SalvaCurvaTonometrica.
    ''' </summary>
    Private Sub ModificaCurvaTonometrica()
        Dim Stato As String = "S"
        Dim aa As String = "0"
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL
        SQL = "UPDATE OC_Curva_tonometrica SET Data=#" & DateTimePickerCurvaTonometrica.Value.Month & "/" & DateTimePickerCurvaTonometrica.Value.Day & "/" & DateTimePickerCurvaTonometrica.Value.Year & "#,"

        For i As Integer = 0 To 23

            If DataGridViewCurva_tonometrica_OD.Columns(i).Visible = True Then
                Stato = "S"
            Else
                Stato = "N"
            End If
            ' aa zero-pads the index: i = 7 gives "07V_OD" and i = 12 gives "12V_OD", which match
            ' the two-digit column names used by the insert.
            If i < 10 Then
                aa = "0"
            Else
                aa = ""
            End If
            SQL = SQL & aa & i & "V_OD='" & Stato & "',"

        Next


        For i As Integer = 0 To 23
            If i < 10 Then
                aa = "0"
            Else
                aa = ""
            End If
            ' Visible hours write the row 0 cell with single quotes doubled, and hidden hours
            ' clear the column to an empty string.
            If DataGridViewCurva_tonometrica_OD.Columns(i).Visible = True Then
                SQL = SQL & aa & i & "T_OD='" & DataGridViewCurva_tonometrica_OD(i, 0).Value.ToString.Replace("'", "''") & "',"
            Else
                SQL = SQL & aa & i & "T_OD='',"
            End If
        Next

        ' Left-eye flags, built in the same way from the OS grid.
        For i As Integer = 0 To 23
            If DataGridViewCurva_tonometrica_OS.Columns(i).Visible = True Then
                Stato = "S"
            Else
                Stato = "N"
            End If
            If i < 10 Then
                aa = "0"
            Else
                aa = ""
            End If
            SQL = SQL & aa & i & "V_OS='" & Stato & "',"
        Next

        ' Left-eye values, with the same padding and quoting as the right eye.
        For i As Integer = 0 To 23
            If i < 10 Then
                aa = "0"
            Else
                aa = ""
            End If
            If DataGridViewCurva_tonometrica_OS.Columns(i).Visible = True Then
                SQL = SQL & aa & i & "T_OS='" & DataGridViewCurva_tonometrica_OS(i, 0).Value.ToString.Replace("'", "''") & "',"
            Else
                SQL = SQL & aa & i & "T_OS='',"
            End If
        Next

        ' The trailing comma is removed, and the record ID is then bound as the only parameter.
        SQL = SQL.ToString.TrimEnd(",")
        SQL = SQL & " WHERE ID=?"
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        SelectCommand.Parameters.AddWithValue("@ID", ComboBoxCurvaTonometricaID.Text)
        Dim cntResult As OleDb.OleDbDataAdapter = SelectCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button43_Click(sender As System.Object, e As System.EventArgs) Handles Button43.Click
        ' Answering No leaves without deleting.
        If MsgBox("Eliminare definitivamente la Curva Tonometrica?", MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        ' After the delete, the form is reset with NuovaCurvaTonometrica and the list of curves is
        ' reloaded, so the removed entry no longer appears.
        EliminaCurvaTonometrica()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Curva Tonometrica Eliminata.")
        MsgBox("Curva Tonometrica Eliminata.", MsgBoxStyle.Information)

        NuovaCurvaTonometrica()
        CaricaCurvaTonometrica()
    End Sub

    Private Sub EliminaCurvaTonometrica()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Uses the Access DELETE * form and removes only the row whose ID is in
        ' ComboBoxCurvaTonometricaID.
        Dim SQL = "DELETE * FROM OC_Curva_tonometrica WHERE ID=?"
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        SelectCommand.Parameters.AddWithValue("@ID", ComboBoxCurvaTonometricaID.Text)
        Dim cntResult As OleDb.OleDbDataAdapter = SelectCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Runs two queries: a count, then the patient's rows, newest first by Data and then ID. The
    ''' count sets how many rows are read, so each list gets exactly cnt items. The display combo
    ''' shows "(n) " followed by the third field, and the ID combo gets the first field at the same
    ''' index.
    ''' </summary>
    Private Sub CaricaPachimetria()
        ComboBoxPachimetria.Items.Clear()
        ComboBoxPachimetriaID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT count(*) FROM OC_Pachimetria WHERE IDCliente=" & ID
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim DataReader As OleDb.OleDbDataReader = SelectCommand.ExecuteReader()
        ' count(*) always returns a single row, so one Read is enough.
        DataReader.Read()
        Dim cnt As Integer = DataReader.Item(0)
        DataReader.Close()
        If cnt > 0 Then
            ComboBoxPachimetria.Enabled = True
            SQL = "SELECT * FROM OC_Pachimetria WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim SelectCommand2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim DataReader2 As OleDb.OleDbDataReader = SelectCommand2.ExecuteReader()
            ' For example, with cnt = 3 the items are labelled (1), (2) and (3), where (1) is the
            ' most recent.
            For i_user As Integer = 0 To cnt - 1
                DataReader2.Read()
                ComboBoxPachimetria.Items.Add("(" & i_user + 1 & ") " & DataReader2.Item(2))
                ComboBoxPachimetriaID.Items.Add(DataReader2.Item(0))
            Next
            DataReader2.Close()
            ' Setting index 0 raises SelectedIndexChanged, which moves the ID combo to the newest
            ' record.
            ComboBoxPachimetria.SelectedIndex = 0
        Else
            ' With no records, the combo is disabled, shows placeholder text, and the ID text is
            ' set to "0".
            ComboBoxPachimetria.Enabled = False
            ComboBoxPachimetria.Text = "Nessuna Pachimetria"
            ComboBoxPachimetriaID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' The two lists share their order, so an equal index points the ID combo at the ID of the
    ''' chosen entry.
    ''' </summary>
    Private Sub ComboBoxPachimetria_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxPachimetria.SelectedIndexChanged
        ComboBoxPachimetriaID.SelectedIndex = ComboBoxPachimetria.SelectedIndex
    End Sub


    ''' <summary>
    ''' Same count-then-read pattern as CaricaPachimetria, applied to OC_Gonioscopia.
    ''' </summary>
    Private Sub CaricaGonioscopia()
        ComboBoxGonioscopia.Items.Clear()
        ComboBoxGonioscopiaID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT count(*) FROM OC_Gonioscopia WHERE IDCliente=" & ID
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim DataReader As OleDb.OleDbDataReader = SelectCommand.ExecuteReader()
        DataReader.Read()
        Dim cnt As Integer = DataReader.Item(0)
        DataReader.Close()
        If cnt > 0 Then
            ComboBoxGonioscopia.Enabled = True
            SQL = "SELECT * FROM OC_Gonioscopia WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim SelectCommand2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim DataReader2 As OleDb.OleDbDataReader = SelectCommand2.ExecuteReader()
            For i_user As Integer = 0 To cnt - 1
                DataReader2.Read()
                ComboBoxGonioscopia.Items.Add("(" & i_user + 1 & ") " & DataReader2.Item(2))
                ComboBoxGonioscopiaID.Items.Add(DataReader2.Item(0))
            Next
            DataReader2.Close()
            ComboBoxGonioscopia.SelectedIndex = 0
        Else
            ComboBoxGonioscopia.Enabled = False
            ComboBoxGonioscopia.Text = "Nessuna Gonioscopia"
            ComboBoxGonioscopiaID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Keeps ComboBoxGonioscopiaID on the entry chosen in the display combo.
    ''' </summary>
    Private Sub ComboBoxGonioscopia_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxGonioscopia.SelectedIndexChanged
        ComboBoxGonioscopiaID.SelectedIndex = ComboBoxGonioscopia.SelectedIndex
    End Sub


    ''' <summary>
    ''' Same pattern applied to OC_Test_Hess_Lancaster, with its own placeholder text.
    ''' </summary>
    Private Sub CaricaTestHessLancaster()
        ComboBoxTestHessLancaster.Items.Clear()
        ComboBoxTestHessLancasterID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT count(*) FROM OC_Test_Hess_Lancaster WHERE IDCliente=" & ID
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim DataReader As OleDb.OleDbDataReader = SelectCommand.ExecuteReader()
        DataReader.Read()
        Dim cnt As Integer = DataReader.Item(0)
        DataReader.Close()
        If cnt > 0 Then
            ComboBoxTestHessLancaster.Enabled = True
            SQL = "SELECT * FROM OC_Test_Hess_Lancaster WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim SelectCommand2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim DataReader2 As OleDb.OleDbDataReader = SelectCommand2.ExecuteReader()
            For i_user As Integer = 0 To cnt - 1
                DataReader2.Read()
                ComboBoxTestHessLancaster.Items.Add("(" & i_user + 1 & ") " & DataReader2.Item(2))
                ComboBoxTestHessLancasterID.Items.Add(DataReader2.Item(0))
            Next
            DataReader2.Close()
            ComboBoxTestHessLancaster.SelectedIndex = 0
        Else
            ComboBoxTestHessLancaster.Enabled = False
            ComboBoxTestHessLancaster.Text = "Nessun Test Hess Lancaster"
            ComboBoxTestHessLancasterID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Keeps the ID combo aligned with the chosen Hess Lancaster entry.
    ''' </summary>
    Private Sub ComboBoxTestHessLancaster_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxTestHessLancaster.SelectedIndexChanged
        ComboBoxTestHessLancasterID.SelectedIndex = ComboBoxTestHessLancaster.SelectedIndex
    End Sub

    ''' <summary>
    ''' Same pattern applied to OC_OCT.
    ''' </summary>
    Private Sub CaricaOCT()
        ComboBoxOCT.Items.Clear()
        ComboBoxOCTID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT count(*) FROM OC_OCT WHERE IDCliente=" & ID
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim DataReader As OleDb.OleDbDataReader = SelectCommand.ExecuteReader()
        DataReader.Read()
        Dim cnt As Integer = DataReader.Item(0)
        DataReader.Close()
        If cnt > 0 Then
            ComboBoxOCT.Enabled = True
            SQL = "SELECT * FROM OC_OCT WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim SelectCommand2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim DataReader2 As OleDb.OleDbDataReader = SelectCommand2.ExecuteReader()
            For i_user As Integer = 0 To cnt - 1
                DataReader2.Read()
                ComboBoxOCT.Items.Add("(" & i_user + 1 & ") " & DataReader2.Item(2))
                ComboBoxOCTID.Items.Add(DataReader2.Item(0))
            Next
            DataReader2.Close()
            ComboBoxOCT.SelectedIndex = 0
        Else
            ComboBoxOCT.Enabled = False
            ComboBoxOCT.Text = "Nessun OCT"
            ComboBoxOCTID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Wired through the Handles clause to ComboBoxOCT, so it runs on that combo's selection
    ''' changes.
    ''' </summary>
    Private Sub ComboBoxOTC_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxOCT.SelectedIndexChanged
        ComboBoxOCTID.SelectedIndex = ComboBoxOCT.SelectedIndex
    End Sub

    ''' <summary>
    ''' Same pattern applied to OC_Campo_Visivo.
    ''' </summary>
    Private Sub CaricaCampoVisivo()
        ComboBoxCampoVisivo.Items.Clear()
        ComboBoxCampoVisivoID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT count(*) FROM OC_Campo_Visivo WHERE IDCliente=" & ID
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim DataReader As OleDb.OleDbDataReader = SelectCommand.ExecuteReader()
        DataReader.Read()
        Dim cnt As Integer = DataReader.Item(0)
        DataReader.Close()
        If cnt > 0 Then
            ComboBoxCampoVisivo.Enabled = True
            SQL = "SELECT * FROM OC_Campo_Visivo WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim SelectCommand2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim DataReader2 As OleDb.OleDbDataReader = SelectCommand2.ExecuteReader()
            For i_user As Integer = 0 To cnt - 1
                DataReader2.Read()
                ComboBoxCampoVisivo.Items.Add("(" & i_user + 1 & ") " & DataReader2.Item(2))
                ComboBoxCampoVisivoID.Items.Add(DataReader2.Item(0))
            Next
            DataReader2.Close()
            ComboBoxCampoVisivo.SelectedIndex = 0
        Else
            ComboBoxCampoVisivo.Enabled = False
            ComboBoxCampoVisivo.Text = "Nessun Campo Visivo"
            ComboBoxCampoVisivoID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Keeps ComboBoxCampoVisivoID on the same index as the display combo.
    ''' </summary>
    Private Sub ComboBoxCampoVisivo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxCampoVisivo.SelectedIndexChanged
        ComboBoxCampoVisivoID.SelectedIndex = ComboBoxCampoVisivo.SelectedIndex
    End Sub

    ''' <summary>
    ''' Same pattern applied to OC_Topografia, with the ID text set to "0" when the patient has no
    ''' records.
    ''' </summary>
    Private Sub CaricaTopografia()
        ComboBoxTopografia.Items.Clear()
        ComboBoxTopografiaID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT count(*) FROM OC_Topografia WHERE IDCliente=" & ID
        Dim SelectCommand As New OleDb.OleDbCommand(SQL, objConnection)
        Dim DataReader As OleDb.OleDbDataReader = SelectCommand.ExecuteReader()
        DataReader.Read()
        Dim cnt As Integer = DataReader.Item(0)
        DataReader.Close()
        If cnt > 0 Then
            ComboBoxTopografia.Enabled = True
            SQL = "SELECT * FROM OC_Topografia WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim SelectCommand2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim DataReader2 As OleDb.OleDbDataReader = SelectCommand2.ExecuteReader()
            For i_user As Integer = 0 To cnt - 1
                DataReader2.Read()
                ComboBoxTopografia.Items.Add("(" & i_user + 1 & ") " & DataReader2.Item(2))
                ComboBoxTopografiaID.Items.Add(DataReader2.Item(0))
            Next
            DataReader2.Close()
            ComboBoxTopografia.SelectedIndex = 0
        Else
            ComboBoxTopografia.Enabled = False
            ComboBoxTopografia.Text = "Nessun Topografia"
            ComboBoxTopografiaID.Text = "0"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Keeps ComboBoxTopografiaID aligned with the chosen entry.
    ''' </summary>
    Private Sub ComboBoxTopografia_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxTopografia.SelectedIndexChanged
        ComboBoxTopografiaID.SelectedIndex = ComboBoxTopografia.SelectedIndex
    End Sub

End Class
