' Moves eye-exam data between this form's controls and the database through the shared OleDb
' connection objConnection. Each database method opens the connection only if it is closed and
' closes it only if it is still open, so methods can call one another while it is in use. Choosing
' an entry in ComboBoxEsameObiettivo selects the same index in ComboBoxEsameObiettivoID, and that
' change loads the exam, then its linked refraction or a blank one, then its prescription.
' Deleting a refraction unlinks it from prescriptions and exams by writing '0', the value the
' loader reads as "no associated refraction".
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every refraction field on the form back to the OC_Refrazione row whose ID is in
    ''' ComboBoxRefrazioneID, using one UPDATE built from many concatenated pieces. Each column is
    ''' paired with a text box by hand, and every value is sent as a quoted string.
    ''' </summary>
    Private Sub ModificaRefrazione()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataAdapter
        Dim sSQL
        ' The date is written as month/day/year inside # delimiters, whatever the machine's
        ' regional order. This keeps the statement independent of locale, so a day-first setting
        ' does not swap the day and month.
        sSQL = "UPDATE OC_Refrazione SET Data=#" & Me.DateTimePickerDataRefrazione.Value.Date.Month & "/" & DateTimePickerDataRefrazione.Value.Date.Day & "/" & DateTimePickerDataRefrazione.Value.Date.Year & "#,"
        ' Each value has its single quotes doubled, so input a'b is sent as 'a''b'. The quote is
        ' then read as part of the value and does not end the literal.
        sSQL = sSQL & "Ref_Visus_Naturale_OD='" & TextBoxRef_Visus_Naturale_OD.Text.Replace("'", "''") & "',Ref_Visus_L_OD='" & TextBoxRef_Visus_CorrettoPL_OD.Text.Replace("'", "''") & "',Ref_Visus_M_OD='" & TextBoxRef_Visus_CorrettoPM_OD.Text.Replace("'", "''") & "',Ref_Visus_V_OD='" & TextBoxRef_Visus_CorrettoPV_OD.Text.Replace("'", "''") & "',Ref_Visus_LAC_OD='" & TextBoxRef_Visus_LAC_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Sfera_L_OD='" & TextBoxRef_Sfera_CorrettoPL_OD.Text.Replace("'", "''") & "',Ref_Sfera_M_OD='" & TextBoxRef_Sfera_CorrettoPM_OD.Text.Replace("'", "''") & "',Ref_Sfera_V_OD='" & TextBoxRef_Sfera_CorrettoPV_OD.Text.Replace("'", "''") & "',Ref_Sfera_LAC_OD='" & TextBoxRef_Sfera_LAC_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Cilindro_L_OD='" & TextBoxRef_Cilindro_CorrettoPL_OD.Text.Replace("'", "''") & "',Ref_Cilindro_M_OD='" & TextBoxRef_Cilindro_CorrettoPM_OD.Text.Replace("'", "''") & "',Ref_Cilindro_V_OD='" & TextBoxRef_Cilindro_CorrettoPV_OD.Text.Replace("'", "''") & "',Ref_Cilindro_LAC_OD='" & TextBoxRef_Cilindro_LAC_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Asse_L_OD='" & TextBoxRef_Asse_CorrettoPL_OD.Text.Replace("'", "''") & "',Ref_Asse_M_OD='" & TextBoxRef_Asse_CorrettoPM_OD.Text.Replace("'", "''") & "',Ref_Asse_V_OD='" & TextBoxRef_Asse_CorrettoPV_OD.Text.Replace("'", "''") & "',Ref_Asse_LAC_OD='" & TextBoxRef_Asse_LAC_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Visus_Naturale_OS='" & TextBoxRef_Visus_Naturale_OS.Text.Replace("'", "''") & "',Ref_Visus_L_OS='" & TextBoxRef_Visus_CorrettoPL_OS.Text.Replace("'", "''") & "',Ref_Visus_M_OS='" & TextBoxRef_Visus_CorrettoPM_OS.Text.Replace("'", "''") & "',Ref_Visus_V_OS='" & TextBoxRef_Visus_CorrettoPV_OS.Text.Replace("'", "''") & "',Ref_Visus_LAC_OS='" & TextBoxRef_Visus_LAC_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Sfera_L_OS='" & TextBoxRef_Sfera_CorrettoPL_OS.Text.Replace("'", "''") & "',Ref_Sfera_M_OS='" & TextBoxRef_Sfera_CorrettoPM_OS.Text.Replace("'", "''") & "',Ref_Sfera_V_OS='" & TextBoxRef_Sfera_CorrettoPV_OS.Text.Replace("'", "''") & "',Ref_Sfera_LAC_OS='" & TextBoxRef_Sfera_LAC_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Cilindro_L_OS='" & TextBoxRef_Cilindro_CorrettoPL_OS.Text.Replace("'", "''") & "',Ref_Cilindro_M_OS='" & TextBoxRef_Cilindro_CorrettoPM_OS.Text.Replace("'", "''") & "',Ref_Cilindro_V_OS='" & TextBoxRef_Cilindro_CorrettoPV_OS.Text.Replace("'", "''") & "',Ref_Cilindro_LAC_OS='" & TextBoxRef_Cilindro_LAC_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "Ref_Asse_L_OS='" & TextBoxRef_Asse_CorrettoPL_OS.Text.Replace("'", "''") & "',Ref_Asse_M_OS='" & TextBoxRef_Asse_CorrettoPM_OS.Text.Replace("'", "''") & "',Ref_Asse_V_OS='" & TextBoxRef_Asse_CorrettoPV_OS.Text.Replace("'", "''") & "',Ref_Asse_LAC_OS='" & TextBoxRef_Asse_LAC_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Visus_L_OD='" & TextBoxLIU_Visus_L_OD.Text.Replace("'", "''") & "',LIU_Visus_M_OD='" & TextBoxLIU_Visus_M_OD.Text.Replace("'", "''") & "',LIU_Visus_V_OD='" & TextBoxLIU_Visus_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Sfera_L_OD='" & TextBoxLIU_Sfera_L_OD.Text.Replace("'", "''") & "',LIU_Sfera_M_OD='" & TextBoxLIU_Sfera_M_OD.Text.Replace("'", "''") & "',LIU_Sfera_V_OD='" & TextBoxLIU_Sfera_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Cilindro_L_OD='" & TextBoxLIU_Cilindro_L_OD.Text.Replace("'", "''") & "',LIU_Cilindro_M_OD='" & TextBoxLIU_Cilindro_M_OD.Text.Replace("'", "''") & "',LIU_Cilindro_V_OD='" & TextBoxLIU_Cilindro_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Asse_L_OD='" & TextBoxLIU_Asse_L_OD.Text.Replace("'", "''") & "',LIU_Asse_M_OD='" & TextBoxLIU_Asse_M_OD.Text.Replace("'", "''") & "',LIU_Asse_V_OD='" & TextBoxLIU_Asse_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Visus_L_OS='" & TextBoxLIU_Visus_L_OS.Text.Replace("'", "''") & "',LIU_Visus_M_OS='" & TextBoxLIU_Visus_M_OS.Text.Replace("'", "''") & "',LIU_Visus_V_OS='" & TextBoxLIU_Visus_V_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Sfera_L_OS='" & TextBoxLIU_Sfera_L_OS.Text.Replace("'", "''") & "',LIU_Sfera_M_OS='" & TextBoxLIU_Sfera_M_OS.Text.Replace("'", "''") & "',LIU_Sfera_V_OS='" & TextBoxLIU_Sfera_V_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Cilindro_L_OS='" & TextBoxLIU_Cilindro_L_OS.Text.Replace("'", "''") & "',LIU_Cilindro_M_OS='" & TextBoxLIU_Cilindro_M_OS.Text.Replace("'", "''") & "',LIU_Cilindro_V_OS='" & TextBoxLIU_Cilindro_V_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LIU_Asse_L_OS='" & TextBoxLIU_Asse_L_OS.Text.Replace("'", "''") & "',LIU_Asse_M_OS='" & TextBoxLIU_Asse_M_OS.Text.Replace("'", "''") & "',LIU_Asse_V_OS='" & TextBoxLIU_Asse_V_OS.Text.Replace("'", "''") & "',"
        ' The LP_ columns are filled from the TextBoxLPR_ boxes, and the _L/_M/_V columns above
        ' are filled from the CorrettoPL/PM/PV boxes. Column and control names do not match one to
        ' one, so check each pair when adding a field.
        sSQL = sSQL & "LP_Sfera_L_OD='" & TextBoxLPR_Sfera_L_OD.Text.Replace("'", "''") & "',LP_Sfera_M_OD='" & TextBoxLPR_Sfera_M_OD.Text.Replace("'", "''") & "',LP_Sfera_V_OD='" & TextBoxLPR_Sfera_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LP_Cilindro_L_OD='" & TextBoxLPR_Cilindro_L_OD.Text.Replace("'", "''") & "',LP_Cilindro_M_OD='" & TextBoxLPR_Cilindro_M_OD.Text.Replace("'", "''") & "',LP_Cilindro_V_OD='" & TextBoxLPR_Cilindro_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LP_Asse_L_OD='" & TextBoxLPR_Asse_L_OD.Text.Replace("'", "''") & "',LP_Asse_M_OD='" & TextBoxLPR_Asse_M_OD.Text.Replace("'", "''") & "',LP_Asse_V_OD='" & TextBoxLPR_Asse_V_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LP_Sfera_L_OS='" & TextBoxLPR_Sfera_L_OS.Text.Replace("'", "''") & "',LP_Sfera_M_OS='" & TextBoxLPR_Sfera_M_OS.Text.Replace("'", "''") & "',LP_Sfera_V_OS='" & TextBoxLPR_Sfera_V_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LP_Cilindro_L_OS='" & TextBoxLPR_Cilindro_L_OS.Text.Replace("'", "''") & "',LP_Cilindro_M_OS='" & TextBoxLPR_Cilindro_M_OS.Text.Replace("'", "''") & "',LP_Cilindro_V_OS='" & TextBoxLPR_Cilindro_V_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "LP_Asse_L_OS='" & TextBoxLPR_Asse_L_OS.Text.Replace("'", "''") & "',LP_Asse_M_OS='" & TextBoxLPR_Asse_M_OS.Text.Replace("'", "''") & "',LP_Asse_V_OS='" & TextBoxLPR_Asse_V_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "AUT_Sfera_Miosi_OD='" & TextBoxAUT_Sfera_Miosi_OD.Text.Replace("'", "''") & "',AUT_Sfera_Cicloplegia_OD='" & TextBoxAUT_Sfera_Cicloplegia_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "AUT_Cilindro_Miosi_OD='" & TextBoxAUT_Cilindro_Miosi_OD.Text.Replace("'", "''") & "',AUT_Cilindro_Cicloplegia_OD='" & TextBoxAUT_Cilindro_Cicloplegia_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "AUT_Asse_Miosi_OD='" & TextBoxAUT_Asse_Miosi_OD.Text.Replace("'", "''") & "',AUT_Asse_Cicloplegia_OD='" & TextBoxAUT_Asse_Cicloplegia_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "AUT_Sfera_Miosi_OS='" & TextBoxAUT_Sfera_Miosi_OS.Text.Replace("'", "''") & "',AUT_Sfera_Cicloplegia_OS='" & TextBoxAUT_Sfera_Cicloplegia_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "AUT_Cilindro_Miosi_OS='" & TextBoxAUT_Cilindro_Miosi_OS.Text.Replace("'", "''") & "',AUT_Cilindro_Cicloplegia_OS='" & TextBoxAUT_Cilindro_Cicloplegia_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "AUT_Asse_Miosi_OS='" & TextBoxAUT_Asse_Miosi_OS.Text.Replace("'", "''") & "',AUT_Asse_Cicloplegia_OS='" & TextBoxAUT_Asse_Cicloplegia_OS.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "CHE_K1_OD='" & TextBoxCHE_K1_OD.Text.Replace("'", "''") & "',CHE_K2_OD='" & TextBoxCHE_K2_OD.Text.Replace("'", "''") & "',"
        sSQL = sSQL & "CHE_K1_OS='" & TextBoxCHE_K1_OS.Text.Replace("'", "''") & "',CHE_K2_OS='" & TextBoxCHE_K2_OS.Text.Replace("'", "''") & "',"
        ' Every earlier piece ends with a comma, and this one closes the SET list and adds the
        ' WHERE clause. CLng throws if the ID box does not hold a number. With "0", no row has
        ' that ID, so nothing is updated.
        sSQL = sSQL & "Nota1='" & TextBoxNote_Refrazione.Text.Replace("'", "''") & "',DP='" & TextBoxRefDP.Text.Replace("'", "''") & "' WHERE ID=" & CLng(ComboBoxRefrazioneID.Text)

        objCommand = New OleDbCommand(sSQL, objConnection)
        ' An UPDATE returns no result set, so ExecuteScalar returns Nothing. The variable receives
        ' it, and it is never read.
        objReader = objCommand.ExecuteScalar

        ' The state check lets this close run safely even if something else already closed the
        ' shared connection.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Deletes the selected refraction and logs the operation using the text of TextBox1 and
    ''' TextBox2. It then refreshes the refraction area and finally offers to delete the associated
    ''' objective exam. The ID is read before the refresh because the second step needs it.
    ''' </summary>
    Private Sub Button35_Click(sender As System.Object, e As System.EventArgs) Handles Button35.Click

        If MsgBox("Eliminare definitivamente la Refrazione?", vbYesNo) = vbNo Then Exit Sub
        ' NuovaRefrazione below sets the ID box to "0", so the refraction's ID is kept here.
        Dim IDRefrazione As String = ComboBoxRefrazioneID.Text

        ' The deletion reads ComboBoxRefrazioneID directly, so it must run before NuovaRefrazione
        ' changes that box.
        EliminaPrescrizione()

        SaveOperazioni(Me.TextBox1.Text + " " + Me.TextBox2.Text + " - Eliminata Refrazione.")


        MsgBox("Refrazione Eliminata.", 64)
        NuovaRefrazione()
        CaricaRefrazioni()

        ' If the user answers No here, the refraction is already gone, and its exams stay with
        ' IDRefrazione '0' as set during the deletion.
        If MsgBox("Eliminare definitivamente l'Esame Obiettivo associato alla Refrazione?", vbYesNo) = vbNo Then Exit Sub

        SaveOperazioni("Eliminato Esame Obiettivo associato alla Refrazione.")
        EliminaEsameObiettivoAssociato(IDRefrazione)

    End Sub
    ''' <summary>
    ''' Runs three statements against the same ID from ComboBoxRefrazioneID: delete the refraction
    ''' row, then unlink prescriptions, then unlink objective exams. The box must not change between
    ''' them, or the unlinking would target a different ID.
    ''' </summary>
    Private Sub EliminaPrescrizione()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand
        Dim objCommand1 As OleDbCommand
        Dim objCommand2 As OleDbCommand
        Dim objReader As OleDbDataAdapter
        Dim objReader1 As OleDbDataAdapter
        Dim objReader2 As OleDbDataAdapter
        Dim sSQL = ""

        sSQL = "DELETE * FROM OC_Refrazione WHERE ID=" & CLng(ComboBoxRefrazioneID.Text)
        objCommand = New OleDbCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteScalar

        ' Setting IDRefrazione to '0' keeps the prescription rows but drops their link. A 0 is the
        ' value CaricaDatiEsameObiettivo treats as no associated refraction.
        sSQL = "UPDATE OC_Prescrizione SET IDRefrazione='0' WHERE IDRefrazione=" & CLng(ComboBoxRefrazioneID.Text)
        objCommand1 = New OleDbCommand(sSQL, objConnection)
        objReader1 = objCommand1.ExecuteScalar

        sSQL = "UPDATE OC_Esame_Obiettivo SET IDRefrazione='0' WHERE IDRefrazione=" & CLng(ComboBoxRefrazioneID.Text)
        objCommand2 = New OleDbCommand(sSQL, objConnection)
        objReader2 = objCommand2.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' The display combo and ComboBoxEsameObiettivoID hold parallel lists. Picking index 3 here
    ''' selects index 3, the matching ID, in the other combo.
    ''' </summary>
    Private Sub ComboBoxEsameObiettivo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxEsameObiettivo.SelectedIndexChanged

        ' EOSkip swallows exactly one selection change and then clears itself, so the next user
        ' selection is handled normally.
        If EOSkip = True Then ' Per ottimizzare le prestazioni
            EOSkip = False
            Exit Sub
        End If

        ' Changing this index raises the ID combo's SelectedIndexChanged, which loads the record
        ' through SelezionaEsameObiettivo. If the index is already the same, no event is raised
        ' and nothing reloads.
        ComboBoxEsameObiettivoID.SelectedIndex = ComboBoxEsameObiettivo.SelectedIndex

    End Sub
    Private Sub ComboBoxEsameObiettivoID_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxEsameObiettivoID.SelectedIndexChanged

        SelezionaEsameObiettivo()

    End Sub
    ''' <summary>
    ''' Loads the exam whose ID is in ComboBoxEsameObiettivoID and brings the refraction and
    ''' prescription areas into line with it. The exam must be loaded first, because it sets the
    ''' checkbox and the linked-refraction ID read in the next steps.
    ''' </summary>
    Private Sub SelezionaEsameObiettivo()

        CaricaDatiEsameObiettivo(ComboBoxEsameObiettivoID.Text)

        If CheckBoxRefrazioneAssociata.Checked = True Then
            CaricaRefrazioneAssociata(TextBoxIDRefrazioneAssociata.Text)
            ' CaricaRefrazioneAssociata has just put the linked ID into ComboBoxRefrazioneID, and
            ' that box is what this call reads.
            CaricaDatiRefrazione(ComboBoxRefrazioneID.Text)
            ' RefSkip was set to True while CaricaRefrazioneAssociata changed the refraction
            ' combos. It is cleared only after the data has been loaded.
            RefSkip = False
        Else
            NuovaRefrazione()
        End If

        CaricaPrescrizioneAssociataAEsameObiettivo(ComboBoxEsameObiettivoID.Text)

    End Sub
    ''' <summary>
    ''' Shows the prescription linked to an exam, or calls NuovoConclusioni when there is none. It
    ''' counts matching rows first so it never reads from an empty result.
    ''' </summary>
    Private Sub CaricaPrescrizioneAssociataAEsameObiettivo(ByVal IDEsameObiettivo As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim RowCount As Integer
        Dim sSQL

        sSQL = "SELECT count(*) FROM OC_Prescrizione WHERE IDEsameObiettivo=" & CLng(IDEsameObiettivo)
        objCommand = New OleDbCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        RowCount = objReader(0)
        objReader.Close()
        If RowCount > 0 Then
            sSQL = "SELECT * FROM OC_Prescrizione WHERE IDEsameObiettivo=" & CLng(IDEsameObiettivo)
            Dim objCommand2 As New OleDbCommand(sSQL, objConnection)
            Dim objReader2 As OleDbDataReader = objCommand2.ExecuteReader
            ' Only the first row returned is read, so when several prescriptions share this exam,
            ' that row is the one shown.
            objReader2.Read()

            PresSkip = True
            ' Column 0 is the prescription ID and column 2 is its label. An ID of 12 with label
            ' abc shows as "(12) abc", and the ID combo gets 12. PresSkip is True while these
            ' boxes change and is cleared after the data is loaded.
            ComboBoxConclusioni.Text = "(" & objReader2(0) & ") " & objReader2(2)
            ComboBoxConclusioniID.Text = objReader2(0)
            objReader2.Close()

            ' This runs while this method still holds the connection open. The guarded close below
            ' copes if the call has already closed it.
            CaricaDatiPrescrizione(ComboBoxConclusioniID.Text)
            PresSkip = False


        Else
            NuovoConclusioni()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Fills the refraction combos from one OC_Refrazione row. Column 0 is the ID and column 2 is
    ''' the label, using the same "(ID) label" layout as the prescription combo.
    ''' </summary>
    Private Sub CaricaRefrazioneAssociata(ByVal IDRefrazione As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim sSQL

        sSQL = "SELECT * FROM OC_Refrazione WHERE ID=" & CLng(IDRefrazione)
        objCommand = New OleDbCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        ' The result of Read is not checked, so an ID with no matching row makes the column access
        ' below throw.
        objReader.Read()
        RefSkip = True
        ComboBoxRefrazione.Text = "(" & objReader(0) & ") " & objReader(2)
        ComboBoxRefrazioneID.Text = objReader(0)
        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Loads one OC_Esame_Obiettivo row into the form by column position, because the query uses
    ''' SELECT *. Reordering the table's columns would put values into the wrong boxes.
    ''' </summary>
    Private Sub CaricaDatiEsameObiettivo(ByVal IDEsameObiettivo As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim sSQL

        sSQL = "SELECT * FROM OC_Esame_Obiettivo WHERE ID=" & CLng(IDEsameObiettivo)
        objCommand = New OleDbCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        ' Column 2 holds the linked refraction ID. Any non-zero value ticks the checkbox, and 0
        ' means no link, which is what SelezionaEsameObiettivo uses to pick the linked or a blank
        ' refraction.
        If objReader(2) <> 0 Then
            CheckBoxRefrazioneAssociata.Checked = True
        Else
            CheckBoxRefrazioneAssociata.Checked = False
        End If
        TextBoxIDRefrazioneAssociata.Text = objReader(2)
        DateTimePickerEsameObiettivo.Value = objReader(3)
        ' Columns 4 to 12 fill the nine _OD boxes, columns 13 to 21 fill the nine matching _OS
        ' boxes in the same order, and column 22 fills the note.
        TextBoxAnnesi_OD.Text = objReader(4)
        TextBoxCongiuntiva_OD.Text = objReader(5)
        TextBoxCornea_OD.Text = objReader(6)
        TextBoxCamera_anteriore_OD.Text = objReader(7)
        TextBoxIride_OD.Text = objReader(8)
        TextBoxPupilla_OD.Text = objReader(9)
        TextBoxCristallino_OD.Text = objReader(10)
        TextBoxFundus_OD.Text = objReader(11)
        TextBoxTono_OD.Text = objReader(12)
        TextBoxAnnesi_OS.Text = objReader(13)
        TextBoxCongiuntiva_OS.Text = objReader(14)
        TextBoxCornea_OS.Text = objReader(15)
        TextBoxCamera_anteriore_OS.Text = objReader(16)
        TextBoxIride_OS.Text = objReader(17)
        TextBoxPupilla_OS.Text = objReader(18)
        TextBoxCristallino_OS.Text = objReader(19)
        TextBoxFundus_OS.Text = objReader(20)
        TextBoxTono_OS.Text = objReader(21)
        TextBoxNote_Obiettivo.Text = objReader(22)

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub Button94_Click(sender As System.Object, e As System.EventArgs) Handles Button94.Click

        If MsgBox("Resettare i dati dell'Esame Obiettivo?", vbYesNo) = vbNo Then Exit Sub

        ResettaCampiEsameObiettivo()

        MsgBox("Dati Esame Obiettivo resettati.", 64)

    End Sub
    ''' <summary>
    ''' Clears only the 19 exam text fields. The ID, date, checkbox and linked-refraction ID are
    ''' left as they are, so Button94 empties the contents while the form still refers to the same
    ''' exam.
    ''' </summary>
    Private Sub ResettaCampiEsameObiettivo()

        TextBoxAnnesi_OD.Text = ""
        TextBoxCongiuntiva_OD.Text = ""
        TextBoxCornea_OD.Text = ""
        TextBoxCamera_anteriore_OD.Text = ""
        TextBoxIride_OD.Text = ""
        TextBoxPupilla_OD.Text = ""
        TextBoxCristallino_OD.Text = ""
        TextBoxFundus_OD.Text = ""
        TextBoxTono_OD.Text = ""
        TextBoxAnnesi_OS.Text = ""
        TextBoxCongiuntiva_OS.Text = ""
        TextBoxCornea_OS.Text = ""
        TextBoxCamera_anteriore_OS.Text = ""
        TextBoxIride_OS.Text = ""
        TextBoxPupilla_OS.Text = ""
        TextBoxCristallino_OS.Text = ""
        TextBoxFundus_OS.Text = ""
        TextBoxTono_OS.Text = ""
        TextBoxNote_Obiettivo.Text = ""

    End Sub
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click

        If MsgBox("Preparare la schermata per un nuovo Esame Obiettivo?" + vbCrLf + "I dati non salvati andranno persi.", vbYesNo) = vbNo Then Exit Sub

        NuovoEsameObiettivo()
        MsgBox("Scheda Esame Obiettivo pronta.", 64)
    End Sub
    ''' <summary>
    ''' Sets both ID boxes to "0", the same value the loader reads as having no associated
    ''' refraction, and sets the date to today. It then clears the text fields through
    ''' ResettaCampiEsameObiettivo.
    ''' </summary>
    Private Sub NuovoEsameObiettivo()

        ' Changing Text, not SelectedIndex, so this method raises no SelectedIndexChanged reload.
        ComboBoxEsameObiettivo.Text = ""
        ComboBoxEsameObiettivoID.Text = "0"
        DateTimePickerEsameObiettivo.Value = System.DateTime.Today.Date
        CheckBoxRefrazioneAssociata.Checked = False
        TextBoxIDRefrazioneAssociata.Text = "0"

        ResettaCampiEsameObiettivo()

    End Sub

End Class
