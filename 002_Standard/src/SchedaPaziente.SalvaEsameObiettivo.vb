' Stores, changes and deletes eye examination records in OC_Esame_Obiettivo using the form's
' right-eye (_OD) and left-eye (_OS) text boxes, and runs the tonometric curve editor, which
' shows, hides and fills 24 hourly columns for each eye. Every database method opens the shared
' objConnection only if it is closed, runs its commands, and closes the connection only if it is
' open, so one click handler can chain several of them. Click handlers run the data method first,
' then reset or reload the form, then log a line through SaveOperazioni and show a message. The
' curve code reads a record by column position and builds column names from the text of the hour
' picker.
Imports System.Data.OleDb
Imports System.Data
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

#Region "EsameObiettivo"

    ''' <summary>
    ''' Inserts an exam tied to a refraction. The link is the highest ID in OC_Refrazione, so the
    ''' refraction it belongs to must be inserted just before this call. The date comes from the
    ''' refraction's date picker, not the exam's.
    ''' </summary>
    Private Sub SalvaNuovoEsameObiettivoAssociato()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        ' RicavaIDRefrazione leaves the connection open, and the close at the end of this method
        ' also closes it for that lookup.
        Dim IDRefrazione As Integer = RicavaIDRefrazione()

        Dim sSQL = "INSERT INTO OC_Esame_Obiettivo (IDCliente, IDRefrazione, Data,"
        sSQL = sSQL & "Annesi_OD, Congiuntiva_OD,Cornea_OD,Camera_anteriore_OD,Iride_OD,Pupilla_OD,Cristallino_OD,Fundus_OD,Tono_OD,"
        sSQL = sSQL & "Annesi_OS, Congiuntiva_OS,Cornea_OS,Camera_anteriore_OS,Iride_OS,Pupilla_OS,Cristallino_OS,Fundus_OS,Tono_OS,"
        sSQL = sSQL & "Nota1)"

        sSQL = sSQL & " VALUES "
        ' The date is written as a #month/day/year# literal, read month first. For example, 5
        ' March 2024 becomes #3/5/2024#. ID is the patient key held by the form.
        sSQL = sSQL & " (" & ID & "," & IDRefrazione & ",#" & DateTimePickerDataRefrazione.Value.Month & "/" & DateTimePickerDataRefrazione.Value.Day & "/" & DateTimePickerDataRefrazione.Value.Year & "#,"
        ' Each value is wrapped in single quotes with every quote inside it doubled. A note
        ' di'fuso becomes 'di''fuso', which the SQL parser reads back as di'fuso.
        sSQL = sSQL & "'" & TextBoxAnnesi_OD.Text.Replace("'", "''") & "','" & TextBoxCongiuntiva_OD.Text.Replace("'", "''") & "','" & TextBoxCornea_OD.Text.Replace("'", "''") & "','" & TextBoxCamera_anteriore_OD.Text.Replace("'", "''") & "'"
        sSQL = sSQL & ",'" & TextBoxIride_OD.Text.Replace("'", "''") & "','" & TextBoxPupilla_OD.Text.Replace("'", "''") & "','" & TextBoxCristallino_OD.Text.Replace("'", "''") & "','" & TextBoxFundus_OD.Text.Replace("'", "''") & "','" & TextBoxTono_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "'" & TextBoxAnnesi_OS.Text.Replace("'", "''") & "','" & TextBoxCongiuntiva_OS.Text.Replace("'", "''") & "','" & TextBoxCornea_OS.Text.Replace("'", "''") & "','" & TextBoxCamera_anteriore_OS.Text.Replace("'", "''") & "'"
        sSQL = sSQL & ",'" & TextBoxIride_OS.Text.Replace("'", "''") & "','" & TextBoxPupilla_OS.Text.Replace("'", "''") & "','" & TextBoxCristallino_OS.Text.Replace("'", "''") & "','" & TextBoxFundus_OS.Text.Replace("'", "''") & "','" & TextBoxTono_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "'" & TextBoxNote_Obiettivo.Text.Replace("'", "''") & "')"

        object_sql = New OleDbCommand(sSQL, objConnection)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Saves the edits to the exam selected in ComboBoxEsameObiettivoID. The log line joins
    ''' TextBox1 and TextBox2, separated by a space, before the fixed text.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ModificaEsameObiettivoe()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Esame Obiettivo Modificato.")
        MsgBox("Esame Obiettivo Modificato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Returns MAX(ID) of OC_Refrazione from the first column of the single result row. It opens
    ''' the connection if it is closed and leaves it open for the caller to close.
    ''' </summary>
    Function RicavaIDRefrazione()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataReader

        Dim sSQL = "SELECT MAX(ID) FROM OC_Refrazione"
        object_sql = New OleDbCommand(sSQL, objConnection)
        objReader = object_sql.ExecuteReader()

        objReader.Read()
        ' On an empty table MAX yields a null value, and the conversion to Integer then throws.
        Dim IDRefrazione As Integer = objReader.Item(0)
        objReader.Close()

        Return IDRefrazione
    End Function

    ''' <summary>
    ''' Same pattern as RicavaIDRefrazione, but it reads the highest ID of OC_Patologie. The local
    ''' variable holds that table's ID despite its name.
    ''' </summary>
    Function RicavaID()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataReader

        Dim sSQL = "SELECT MAX(ID) FROM OC_Patologie"
        object_sql = New OleDbCommand(sSQL, objConnection)
        objReader = object_sql.ExecuteReader()

        objReader.Read()
        Dim IDRefrazione As Integer = objReader.Item(0)
        objReader.Close()

        Return IDRefrazione
    End Function

    ''' <summary>
    ''' Saves the form as an exam with no refraction link, then runs NuovoConclusioni and
    ''' SalvaPrescrizioneAssociataEO in that order. It reloads the exam and prescription lists only
    ''' after those calls, so the lists show the rows just written.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If MsgBox("Salvare i dati in un nuovo Esame Obiettivo NON ASSOCIATO ad una Refrazione?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        SalvaEsameObiettivoNonAssociato()
        NuovoConclusioni()
        SalvaPrescrizioneAssociataEO()
        CaricaEsameObiettivo()
        CaricaPrescrizioni()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Esame Obiettivo Salvato.")
        MsgBox("Esame Obiettivo Salvato.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same columns and quoting as SalvaNuovoEsameObiettivoAssociato. The differences are that
    ''' IDRefrazione is fixed at 0, meaning no linked refraction, and that the date comes from
    ''' DateTimePickerEsameObiettivo.
    ''' </summary>
    Private Sub SalvaEsameObiettivoNonAssociato()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        Dim sSQL = "INSERT INTO OC_Esame_Obiettivo (IDCliente, IDRefrazione, Data,"
        sSQL = sSQL & "Annesi_OD, Congiuntiva_OD,Cornea_OD,Camera_anteriore_OD,Iride_OD,Pupilla_OD,Cristallino_OD,Fundus_OD,Tono_OD,"
        sSQL = sSQL & "Annesi_OS, Congiuntiva_OS,Cornea_OS,Camera_anteriore_OS,Iride_OS,Pupilla_OS,Cristallino_OS,Fundus_OS,Tono_OS,"
        sSQL = sSQL & "Nota1)"

        sSQL = sSQL & " VALUES "
        sSQL = sSQL & " (" & ID & ",0,#" & DateTimePickerEsameObiettivo.Value.Month & "/" & DateTimePickerEsameObiettivo.Value.Day & "/" & DateTimePickerEsameObiettivo.Value.Year & "#,"
        sSQL = sSQL & "'" & TextBoxAnnesi_OD.Text.Replace("'", "''") & "','" & TextBoxCongiuntiva_OD.Text.Replace("'", "''") & "','" & TextBoxCornea_OD.Text.Replace("'", "''") & "','" & TextBoxCamera_anteriore_OD.Text.Replace("'", "''") & "'"
        sSQL = sSQL & ",'" & TextBoxIride_OD.Text.Replace("'", "''") & "','" & TextBoxPupilla_OD.Text.Replace("'", "''") & "','" & TextBoxCristallino_OD.Text.Replace("'", "''") & "','" & TextBoxFundus_OD.Text.Replace("'", "''") & "','" & TextBoxTono_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "'" & TextBoxAnnesi_OS.Text.Replace("'", "''") & "','" & TextBoxCongiuntiva_OS.Text.Replace("'", "''") & "','" & TextBoxCornea_OS.Text.Replace("'", "''") & "','" & TextBoxCamera_anteriore_OS.Text.Replace("'", "''") & "'"
        sSQL = sSQL & ",'" & TextBoxIride_OS.Text.Replace("'", "''") & "','" & TextBoxPupilla_OS.Text.Replace("'", "''") & "','" & TextBoxCristallino_OS.Text.Replace("'", "''") & "','" & TextBoxFundus_OS.Text.Replace("'", "''") & "','" & TextBoxTono_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "'" & TextBoxNote_Obiettivo.Text.Replace("'", "''") & "')"

        object_sql = New OleDbCommand(sSQL, objConnection)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Rewrites the date and all eighteen eye fields plus the note for one exam row. IDCliente and
    ''' IDRefrazione are not touched, so any link to a refraction is kept.
    ''' </summary>
    Private Sub ModificaEsameObiettivoe()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        ' .Date drops the time part before the month, day and year are taken. The literal uses the
        ' same month-first order as the inserts.
        Dim sSQL = "UPDATE OC_Esame_Obiettivo SET Data=#" & DateTimePickerEsameObiettivo.Value.Date.Month & "/" & DateTimePickerEsameObiettivo.Value.Date.Day & "/" & DateTimePickerEsameObiettivo.Value.Date.Year & "#,"
        sSQL = sSQL & "Annesi_OD='" & TextBoxAnnesi_OD.Text.Replace("'", "''") & "', Congiuntiva_OD='" & TextBoxCongiuntiva_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Cornea_OD='" & TextBoxCornea_OD.Text.Replace("'", "''") & "', Camera_anteriore_OD='" & TextBoxCamera_anteriore_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Iride_OD='" & TextBoxIride_OD.Text.Replace("'", "''") & "', Pupilla_OD='" & TextBoxPupilla_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Cristallino_OD='" & TextBoxCristallino_OD.Text.Replace("'", "''") & "', Fundus_OD='" & TextBoxFundus_OD.Text.Replace("'", "''") & "', Tono_OD='" & TextBoxTono_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Annesi_OS='" & TextBoxAnnesi_OS.Text.Replace("'", "''") & "', Congiuntiva_OS='" & TextBoxCongiuntiva_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Cornea_OS='" & TextBoxCornea_OS.Text.Replace("'", "''") & "', Camera_anteriore_OS='" & TextBoxCamera_anteriore_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Iride_OS='" & TextBoxIride_OS.Text.Replace("'", "''") & "', Pupilla_OS='" & TextBoxPupilla_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Cristallino_OS='" & TextBoxCristallino_OS.Text.Replace("'", "''") & "', Fundus_OS='" & TextBoxFundus_OS.Text.Replace("'", "''") & "', Tono_OS='" & TextBoxTono_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Nota1='" & TextBoxNote_Obiettivo.Text.Replace("'", "''") & "'"
        ' OleDb binds ? placeholders by position, not by name. The single parameter added below
        ' fills this one slot whatever it is called.
        sSQL = sSQL & " WHERE ID=?"

        object_sql = New OleDbCommand(sSQL, objConnection)
        ' The ID goes in as the combo box text, a string, and the provider converts it to the
        ' column's type when comparing. An empty text matches no row, so nothing is updated.
        object_sql.Parameters.AddWithValue("@ID", ComboBoxEsameObiettivoID.Text)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Deletes the selected exam, logs it, resets the exam fields and reloads the list. A second
    ''' question then decides whether the refraction whose ID is in TextBoxIDRefrazioneAssociata is
    ''' also deleted. Answering No there still leaves the exam deleted.
    ''' </summary>
    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        If MsgBox("Eliminare definitivamente l'Esame Obiettivo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        EliminaEsameObiettivo()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Esame Obiettivo Eliminato.")
        MsgBox("Esame Obiettivo Eliminato.", MsgBoxStyle.Information)

        NuovoEsameObiettivo()
        CaricaEsameObiettivo()

        If MsgBox("Eliminare definitivamente la Refrazione associata all'Esame Obiettivo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' The log line is written before the refraction delete runs.
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Refrazione Associata Eliminata.")
        EliminaRefrazioneAssociata(TextBoxIDRefrazioneAssociata.Text)
    End Sub

    ''' <summary>
    ''' Removes one exam by ID, then sets IDEsameObiettivo to '0' on every prescription that pointed
    ''' to it. Those prescriptions are kept and marked unlinked, using the same 0 that stands for
    ''' "no link" in the exam insert. Both commands run on the one open connection before it closes.
    ''' </summary>
    Private Sub EliminaEsameObiettivo()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter
        Dim sSQL = "DELETE * FROM OC_Esame_Obiettivo WHERE ID=?"
        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@ID", ComboBoxEsameObiettivoID.Text)
        objReader = object_sql.ExecuteScalar
        sSQL = "UPDATE OC_Prescrizione SET IDEsameObiettivo='0' WHERE IDEsameObiettivo=?"
        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@IDEsameObiettivo", ComboBoxEsameObiettivoID.Text)
        objReader = object_sql.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Deletes every exam whose IDRefrazione equals the given ID. This can be several rows or none.
    ''' </summary>
    Private Sub EliminaEsameObiettivoAssociato(ByVal IDRefrazione As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter
        Dim sSQL = "DELETE * FROM OC_Esame_Obiettivo WHERE IDRefrazione=?"
        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@IDRefrazione", IDRefrazione)
        objReader = object_sql.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Deletes the OC_Refrazione row with the given ID. Exams that pointed to it keep their
    ''' IDRefrazione value.
    ''' </summary>
    Private Sub EliminaRefrazioneAssociata(ByVal IDRefrazione As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter
        Dim sSQL = "DELETE * FROM OC_Refrazione WHERE ID=?"
        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@ID", IDRefrazione)
        objReader = object_sql.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

#End Region

#Region "CurvaTonometrica"
    ''' <summary>
    ''' Discarding every key press stops typed input, so the hour can only be one of the list items.
    ''' This matters because the item text becomes part of a column name in AggiungiOraCT_OD and
    ''' NascondiOraCT_OD.
    ''' </summary>
    Private Sub ComboBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox15.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same restriction for the left-eye hour picker, whose text builds the _OS column names.
    ''' </summary>
    Private Sub ComboBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox16.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' A click on an hour of a curve chooses that hour in the eye's hour picker (the column index is
    ''' the hour), so + and - act on it.
    ''' </summary>
    Private Sub DataGridViewCurva_tonometrica_OD_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewCurva_tonometrica_OD.CellClick
        ' Clicks on the row header report ColumnIndex -1, so the check keeps SelectedIndex from
        ' being set out of range.
        If e.ColumnIndex >= 0 Then ComboBox15.SelectedIndex = e.ColumnIndex
    End Sub

    ''' <summary>
    ''' Left-eye counterpart. The grid's column index is the index in ComboBox16, which in turn
    ''' names the hour field.
    ''' </summary>
    Private Sub DataGridViewCurva_tonometrica_OS_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewCurva_tonometrica_OS.CellClick
        If e.ColumnIndex >= 0 Then ComboBox16.SelectedIndex = e.ColumnIndex
    End Sub

    ''' <summary>
    ''' Marks the chosen hour as shown ('S') for the right eye of the current curve in the database,
    ''' then passes the same flag to AggiornaCurva_OD.
    ''' </summary>
    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        AggiungiOraCT_OD(ComboBoxCurvaTonometricaID.Text)
        AggiornaCurva_OD("S")
    End Sub

    Private Sub AggiungiOraCT_OD(ByVal IDCurvaTonometrica As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        Dim sSQL = "UPDATE OC_Curva_tonometrica SET "
        ' The column name is the picker text with ":00" removed, followed by V_OD. An item "14:00"
        ' yields 14V_OD='S'. Text without ":00" is used unchanged as the name prefix.
        sSQL = sSQL & ComboBox15.Text.Replace(":00", "") & "V_OD='S'"
        sSQL = sSQL & " WHERE ID=?"

        object_sql = New OleDbCommand(sSQL, objConnection)
        ' The curve is chosen by ComboBoxCurvaTonometricaID.Text. When that text is "0", set by
        ' NuovaCurvaTonometrica, the update matches a row only if a curve with ID 0 exists.
        object_sql.Parameters.AddWithValue("@ID", IDCurvaTonometrica)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Hides the chosen right-eye hour: stores 'N' in its flag column, then refreshes with "N".
    ''' </summary>
    Private Sub Button44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button44.Click
        NascondiOraCT_OD(ComboBoxCurvaTonometricaID.Text)
        AggiornaCurva_OD("N")
    End Sub

    Private Sub NascondiOraCT_OD(ByVal IDCurvaTonometrica As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        Dim sSQL = "UPDATE OC_Curva_tonometrica SET "
        ' Same name rule as AggiungiOraCT_OD; only the stored flag differs.
        sSQL = sSQL & ComboBox15.Text.Replace(":00", "") & "V_OD='N'"
        sSQL = sSQL & " WHERE ID=?"

        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@ID", IDCurvaTonometrica)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Left-eye counterpart of Button33, using ComboBox16 and the V_OS columns.
    ''' </summary>
    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        AggiungiOraCT_OS(ComboBoxCurvaTonometricaID.Text)
        AggiornaCurva_OS("S")
    End Sub

    Private Sub AggiungiOraCT_OS(ByVal IDCurvaTonometrica As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        Dim sSQL = "UPDATE OC_Curva_tonometrica SET "
        ' "14:00" in ComboBox16 yields 14V_OS='S'.
        sSQL = sSQL & ComboBox16.Text.Replace(":00", "") & "V_OS='S'"
        sSQL = sSQL & " WHERE ID=?"

        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@ID", IDCurvaTonometrica)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Left-eye counterpart of Button44. It writes 'N' to the V_OS flag of the chosen hour.
    ''' </summary>
    Private Sub Button45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button45.Click
        NascondiOraCT_OS(ComboBoxCurvaTonometricaID.Text)
        AggiornaCurva_OS("N")
    End Sub

    Private Sub NascondiOraCT_OS(ByVal IDCurvaTonometrica As String)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataAdapter

        Dim sSQL = "UPDATE OC_Curva_tonometrica SET "
        ' Same name rule as AggiungiOraCT_OS, storing 'N'.
        sSQL = sSQL & ComboBox16.Text.Replace(":00", "") & "V_OS='N'"
        sSQL = sSQL & " WHERE ID=?"

        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@ID", IDCurvaTonometrica)
        objReader = object_sql.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The two curve combos are parallel lists that hold the label and the ID at the same index.
    ''' Matching the index selects the ID, which in turn loads the curve through the handler below.
    ''' </summary>
    Private Sub ComboBoxCurvaTonometrica_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCurvaTonometrica.SelectedIndexChanged
        ComboBoxCurvaTonometricaID.SelectedIndex = ComboBoxCurvaTonometrica.SelectedIndex
    End Sub

    Private Sub ComboBoxCurvaTonometricaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCurvaTonometricaID.SelectedIndexChanged
        CaricaDatiCurvaTonometrica(ComboBoxCurvaTonometricaID.Text)
    End Sub
    ''' <summary>
    ''' Loads one curve into the two one-row grids, where column index i is hour i. The record is
    ''' read by position: fields 3 to 26 are right-eye visibility flags, 27 to 50 right-eye values,
    ''' 51 to 74 left-eye flags and 75 to 98 left-eye values. For hour 5 that gives right flag 8,
    ''' right value 32, left flag 56 and left value 80.
    ''' </summary>
    Private Sub CaricaDatiCurvaTonometrica(ByVal IDCurvaTonometrica)
        ' Clearing and adding exactly one row makes sure row 0 exists for every Item(i, 0) below.
        DataGridViewCurva_tonometrica_OD.Rows.Clear()
        DataGridViewCurva_tonometrica_OS.Rows.Clear()
        DataGridViewCurva_tonometrica_OD.Rows.Add(1)
        DataGridViewCurva_tonometrica_OS.Rows.Add(1)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim object_sql As OleDbCommand
        Dim objReader As OleDbDataReader

        Dim sSQL = "SELECT * FROM OC_Curva_tonometrica WHERE ID=?"
        object_sql = New OleDbCommand(sSQL, objConnection)
        object_sql.Parameters.AddWithValue("@ID", IDCurvaTonometrica)
        objReader = object_sql.ExecuteReader()
        ' The result of Read is not checked. If no curve has this ID, the first Item call below
        ' throws.
        objReader.Read()

        Dim i = 0
        Do While i <= 23
            ' Only a flag equal to "S" shows the column. Any other text, such as the 'N' written
            ' by NascondiOraCT_OD, hides it.
            If objReader.Item(i + 3) = "S" Then
                DataGridViewCurva_tonometrica_OD.Columns(i).Visible = True
            Else
                DataGridViewCurva_tonometrica_OD.Columns(i).Visible = False
            End If
            DataGridViewCurva_tonometrica_OD.Item(i, 0).Value = objReader.Item(i + 3 + 24)
            i = i + 1
        Loop

        i = 0
        Do While i <= 23
            If objReader.Item(i + 3 + 24 + 24) = "S" Then
                DataGridViewCurva_tonometrica_OS.Columns(i).Visible = True
            Else
                DataGridViewCurva_tonometrica_OS.Columns(i).Visible = False
            End If
            DataGridViewCurva_tonometrica_OS.Item(i, 0).Value = objReader.Item(i + 3 + 24 + 24 + 24)
            i = i + 1
        Loop

        objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


    ''' <summary>
    ''' Asks for confirmation first, because resetting the screen discards values that were not
    ''' saved.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        If MsgBox("Preparare la schermata per una nuova Curva Tonometrica?" & ControlChars.NewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaCurvaTonometrica()
    End Sub

    ''' <summary>
    ''' Sets ID "0" to mark a new, unsaved curve and dates it today. It then hides and blanks all 24
    ''' hour columns of both grids, which requires each grid to already have row 0.
    ''' </summary>
    Private Sub NuovaCurvaTonometrica()
        ComboBoxCurvaTonometrica.Text = ""
        ComboBoxCurvaTonometricaID.Text = "0"
        DateTimePickerCurvaTonometrica.Value = Date.Today
        Dim i = 0
        Do While i <= 23
            DataGridViewCurva_tonometrica_OD.Columns(i).Visible = False
            DataGridViewCurva_tonometrica_OD.Item(i, 0).Value = ""
            i = i + 1
        Loop
        i = 0
        Do While i <= 23
            DataGridViewCurva_tonometrica_OS.Columns(i).Visible = False
            DataGridViewCurva_tonometrica_OS.Item(i, 0).Value = ""
            i = i + 1
        Loop
    End Sub
#End Region

End Class
