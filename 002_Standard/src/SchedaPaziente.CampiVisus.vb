' Backs the visus and refraction part of the patient form. One button copies the automatic
' refraction values for miosis or cycloplegia into the LPR fields for both eyes, and the visus
' boxes show a "/10" placeholder that is cleared on entry and checked on exit. Choosing a
' refraction keeps the ID combo in step with the display combo, then loads the refraction, its
' linked objective exam and its linked prescription in that order. The lookups share
' objConnection, and EOSkip and PresSkip are set to True before combos are changed in code, then
' cleared by SelezionaRefrazione.
Imports System.Data.OleDb

#Disable Warning IDE1006 ' Naming Styles
Partial Public Class SchedaPaziente
#Enable Warning IDE1006 ' Naming Styles
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies sphere, cylinder and axis for both eyes from whichever automatic refraction group the
    ''' radio button picks into the LPR fields, after asking the user to confirm.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Tipo As String = "Miosi"
        ' Only the cycloplegia radio decides the source; any other state, including neither radio
        ' checked, falls back to the miosis values.
        If RadioButtonCicloplegia.Checked = True Then
            Tipo = "Cicloplegia"
        Else
            Tipo = "Miosi"
        End If
        ' Answering No leaves every LPR field untouched; the question names the chosen source so
        ' the user sees which set will overwrite the fields.
        If MsgBox("Copiare i dati visualizzati in " & Tipo & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


            ' Each TextBox is copied as raw text, so an empty or unchecked source value passes
            ' through unchanged.
            If Tipo = "Miosi" Then
                TextBoxLPR_Sfera_L_OD.Text = TextBoxAUT_Sfera_Miosi_OD.Text
                TextBoxLPR_Cilindro_L_OD.Text = TextBoxAUT_Cilindro_Miosi_OD.Text
                TextBoxLPR_Asse_L_OD.Text = TextBoxAUT_Asse_Miosi_OD.Text

                TextBoxLPR_Sfera_L_OS.Text = TextBoxAUT_Sfera_Miosi_OS.Text
                TextBoxLPR_Cilindro_L_OS.Text = TextBoxAUT_Cilindro_Miosi_OS.Text
                TextBoxLPR_Asse_L_OS.Text = TextBoxAUT_Asse_Miosi_OS.Text
            Else
                ' Same six assignments as the miosis branch, reading the cycloplegia boxes; the
                ' two branches must list the same targets or one eye would keep stale values.
                TextBoxLPR_Sfera_L_OD.Text = TextBoxAUT_Sfera_Cicloplegia_OD.Text
                TextBoxLPR_Cilindro_L_OD.Text = TextBoxAUT_Cilindro_Cicloplegia_OD.Text
                TextBoxLPR_Asse_L_OD.Text = TextBoxAUT_Asse_Cicloplegia_OD.Text

                TextBoxLPR_Sfera_L_OS.Text = TextBoxAUT_Sfera_Cicloplegia_OS.Text
                TextBoxLPR_Cilindro_L_OS.Text = TextBoxAUT_Cilindro_Cicloplegia_OS.Text
                TextBoxLPR_Asse_L_OS.Text = TextBoxAUT_Asse_Cicloplegia_OS.Text
            End If

        End If
    End Sub


    ''' <summary>
    ''' "/10" is a placeholder: on entry it is cleared so the user types the numerator straight
    ''' away. Only the exact text "/10" is cleared, so a value such as "8/10" stays for editing.
    ''' </summary>
    Private Sub TextBoxRef_Visus_Naturale_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_Naturale_OD.Enter
        If TextBoxRef_Visus_Naturale_OD.Text = "/10" Then
            TextBoxRef_Visus_Naturale_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Leaving an empty box puts the placeholder back before the check, so ControllovaloreVisus
    ''' never receives an empty string from this handler. The box then shows whatever
    ''' ControllovaloreVisus returns, and this also runs when the text did not change.
    ''' </summary>
    Private Sub TextBoxRef_Visus_Naturale_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_Naturale_OD.Leave
        If TextBoxRef_Visus_Naturale_OD.Text = "" Then
            TextBoxRef_Visus_Naturale_OD.Text = "/10"
        End If
        TextBoxRef_Visus_Naturale_OD.Text = ControllovaloreVisus(TextBoxRef_Visus_Naturale_OD.Text)
    End Sub

    ''' <summary>
    ''' The left-hand pair follows the same Enter/Leave pattern as the one above, so a change to the
    ''' placeholder text must be made in every pair at once.
    ''' </summary>
    Private Sub TextBoxRef_Visus_Naturale_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_Naturale_OS.Enter
        If TextBoxRef_Visus_Naturale_OS.Text = "/10" Then
            TextBoxRef_Visus_Naturale_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_Naturale_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_Naturale_OS.Leave
        If TextBoxRef_Visus_Naturale_OS.Text = "" Then
            TextBoxRef_Visus_Naturale_OS.Text = "/10"
        End If
        TextBoxRef_Visus_Naturale_OS.Text = ControllovaloreVisus(TextBoxRef_Visus_Naturale_OS.Text)
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPL_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPL_OD.Enter
        If TextBoxRef_Visus_CorrettoPL_OD.Text = "/10" Then
            TextBoxRef_Visus_CorrettoPL_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Corrected-visus boxes use the same placeholder rule; a box filled in code with other text
    ''' keeps it on entry.
    ''' </summary>
    Private Sub TextBoxRef_Visus_CorrettoPL_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPL_OD.Leave
        If TextBoxRef_Visus_CorrettoPL_OD.Text = "" Then
            TextBoxRef_Visus_CorrettoPL_OD.Text = "/10"
        End If
        TextBoxRef_Visus_CorrettoPL_OD.Text = ControllovaloreVisus(TextBoxRef_Visus_CorrettoPL_OD.Text)
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPL_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPL_OS.Enter
        If TextBoxRef_Visus_CorrettoPL_OS.Text = "/10" Then
            TextBoxRef_Visus_CorrettoPL_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPL_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPL_OS.Leave
        If TextBoxRef_Visus_CorrettoPL_OS.Text = "" Then
            TextBoxRef_Visus_CorrettoPL_OS.Text = "/10"
        End If
        TextBoxRef_Visus_CorrettoPL_OS.Text = ControllovaloreVisus(TextBoxRef_Visus_CorrettoPL_OS.Text)
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPM_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPM_OD.Enter
        If TextBoxRef_Visus_CorrettoPM_OD.Text = "/10" Then
            TextBoxRef_Visus_CorrettoPM_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The Leave step always goes through ControllovaloreVisus, so its result, not the typed text,
    ''' is what stays in the box.
    ''' </summary>
    Private Sub TextBoxRef_Visus_CorrettoPM_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPM_OD.Leave
        If TextBoxRef_Visus_CorrettoPM_OD.Text = "" Then
            TextBoxRef_Visus_CorrettoPM_OD.Text = "/10"
        End If
        TextBoxRef_Visus_CorrettoPM_OD.Text = ControllovaloreVisus(TextBoxRef_Visus_CorrettoPM_OD.Text)
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPM_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPM_OS.Enter
        If TextBoxRef_Visus_CorrettoPM_OS.Text = "/10" Then
            TextBoxRef_Visus_CorrettoPM_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPM_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPM_OS.Leave
        If TextBoxRef_Visus_CorrettoPM_OS.Text = "" Then
            TextBoxRef_Visus_CorrettoPM_OS.Text = "/10"
        End If
        TextBoxRef_Visus_CorrettoPM_OS.Text = ControllovaloreVisus(TextBoxRef_Visus_CorrettoPM_OS.Text)
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPV_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPV_OD.Enter
        If TextBoxRef_Visus_CorrettoPV_OD.Text = "/10" Then
            TextBoxRef_Visus_CorrettoPV_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPV_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPV_OD.Leave
        If TextBoxRef_Visus_CorrettoPV_OD.Text = "" Then
            TextBoxRef_Visus_CorrettoPV_OD.Text = "/10"
        End If
        TextBoxRef_Visus_CorrettoPV_OD.Text = ControllovaloreVisus(TextBoxRef_Visus_CorrettoPV_OD.Text)
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPV_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPV_OS.Enter
        If TextBoxRef_Visus_CorrettoPV_OS.Text = "/10" Then
            TextBoxRef_Visus_CorrettoPV_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_CorrettoPV_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_CorrettoPV_OS.Leave
        If TextBoxRef_Visus_CorrettoPV_OS.Text = "" Then
            TextBoxRef_Visus_CorrettoPV_OS.Text = "/10"
        End If
        TextBoxRef_Visus_CorrettoPV_OS.Text = ControllovaloreVisus(TextBoxRef_Visus_CorrettoPV_OS.Text)
    End Sub

    ''' <summary>
    ''' The same pair, for the LAC visus boxes of each eye.
    ''' </summary>
    Private Sub TextBoxRef_Visus_LAC_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_LAC_OD.Enter
        If TextBoxRef_Visus_LAC_OD.Text = "/10" Then
            TextBoxRef_Visus_LAC_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_LAC_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_LAC_OD.Leave
        If TextBoxRef_Visus_LAC_OD.Text = "" Then
            TextBoxRef_Visus_LAC_OD.Text = "/10"
        End If
        TextBoxRef_Visus_LAC_OD.Text = ControllovaloreVisus(TextBoxRef_Visus_LAC_OD.Text)
    End Sub

    Private Sub TextBoxRef_Visus_LAC_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_LAC_OS.Enter
        If TextBoxRef_Visus_LAC_OS.Text = "/10" Then
            TextBoxRef_Visus_LAC_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxRef_Visus_LAC_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxRef_Visus_LAC_OS.Leave
        If TextBoxRef_Visus_LAC_OS.Text = "" Then
            TextBoxRef_Visus_LAC_OS.Text = "/10"
        End If
        TextBoxRef_Visus_LAC_OS.Text = ControllovaloreVisus(TextBoxRef_Visus_LAC_OS.Text)
    End Sub

    ''' <summary>
    ''' The LIU boxes repeat the pattern for the L, M and V rows of each eye.
    ''' </summary>
    Private Sub TextBoxLIU_Visus_L_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_L_OD.Enter
        If TextBoxLIU_Visus_L_OD.Text = "/10" Then
            TextBoxLIU_Visus_L_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxLIU_Visus_L_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_L_OD.Leave
        If TextBoxLIU_Visus_L_OD.Text = "" Then
            TextBoxLIU_Visus_L_OD.Text = "/10"
        End If
        TextBoxLIU_Visus_L_OD.Text = ControllovaloreVisus(TextBoxLIU_Visus_L_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Visus_L_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_L_OS.Enter
        If TextBoxLIU_Visus_L_OS.Text = "/10" Then
            TextBoxLIU_Visus_L_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxLIU_Visus_L_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_L_OS.Leave
        If TextBoxLIU_Visus_L_OS.Text = "" Then
            TextBoxLIU_Visus_L_OS.Text = "/10"
        End If
        TextBoxLIU_Visus_L_OS.Text = ControllovaloreVisus(TextBoxLIU_Visus_L_OS.Text)
    End Sub

    Private Sub TextBoxLIU_Visus_M_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_M_OD.Enter
        If TextBoxLIU_Visus_M_OD.Text = "/10" Then
            TextBoxLIU_Visus_M_OD.Text = ""
        End If
    End Sub

    Private Sub TextBoxLIU_Visus_M_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_M_OD.Leave
        If TextBoxLIU_Visus_M_OD.Text = "" Then
            TextBoxLIU_Visus_M_OD.Text = "/10"
        End If
        TextBoxLIU_Visus_M_OD.Text = ControllovaloreVisus(TextBoxLIU_Visus_M_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Visus_M_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_M_OS.Enter
        If TextBoxLIU_Visus_M_OS.Text = "/10" Then
            TextBoxLIU_Visus_M_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxLIU_Visus_M_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_M_OS.Leave
        If TextBoxLIU_Visus_M_OS.Text = "" Then
            TextBoxLIU_Visus_M_OS.Text = "/10"
        End If
        TextBoxLIU_Visus_M_OS.Text = ControllovaloreVisus(TextBoxLIU_Visus_M_OS.Text)
    End Sub

    Private Sub TextBoxLIU_Visus_V_OD_Enter(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_V_OD.Enter
        If TextBoxLIU_Visus_V_OD.Text = "/10" Then
            TextBoxLIU_Visus_V_OD.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' As in every Leave handler here, the empty check comes before the ControllovaloreVisus call;
    ''' swapping the two would pass an empty string to it.
    ''' </summary>
    Private Sub TextBoxLIU_Visus_V_OD_Leave(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_V_OD.Leave
        If TextBoxLIU_Visus_V_OD.Text = "" Then
            TextBoxLIU_Visus_V_OD.Text = "/10"
        End If
        TextBoxLIU_Visus_V_OD.Text = ControllovaloreVisus(TextBoxLIU_Visus_V_OD.Text)
    End Sub

    Private Sub TextBoxLIU_Visus_V_OS_Enter(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_V_OS.Enter
        If TextBoxLIU_Visus_V_OS.Text = "/10" Then
            TextBoxLIU_Visus_V_OS.Text = ""
        End If
    End Sub

    Private Sub TextBoxLIU_Visus_V_OS_Leave(sender As Object, e As EventArgs) Handles TextBoxLIU_Visus_V_OS.Leave
        If TextBoxLIU_Visus_V_OS.Text = "" Then
            TextBoxLIU_Visus_V_OS.Text = "/10"
        End If
        TextBoxLIU_Visus_V_OS.Text = ControllovaloreVisus(TextBoxLIU_Visus_V_OS.Text)
    End Sub


    ''' <summary>
    ''' Keeps the hidden ID combo at the same index as the visible refraction combo, which relies on
    ''' both lists holding their items in the same order.
    ''' </summary>
    Private Sub ComboBoxRefrazione_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxRefrazione.SelectedIndexChanged
        ' RefSkip lets one change go by: it is cleared here and the ID combo is not moved, so no
        ' reload follows that change.
        If RefSkip = True Then
            RefSkip = False
        Else
            ' Moving the ID combo raises its own SelectedIndexChanged, which reloads everything
            ' through SelezionaRefrazione; picking the index already selected raises no event, so
            ' nothing reloads.
            ComboBoxRefrazioneID.SelectedIndex = ComboBoxRefrazione.SelectedIndex
        End If
    End Sub

    Private Sub ComboBoxRefrazioneID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxRefrazioneID.SelectedIndexChanged
        SelezionaRefrazione()
    End Sub

    ''' <summary>
    ''' The order matters: the exam lookup writes ComboBoxEsameObiettivoID.Text before the exam data
    ''' is read from it, and the prescription lookup writes ComboBoxConclusioniID.Text before
    ''' CaricaDatiPrescrizione reads it. The skip flags are cleared only after each load has
    ''' finished.
    ''' </summary>
    Private Sub SelezionaRefrazione()
        CaricaDatiRefrazione(ComboBoxRefrazioneID.Text)
        CaricaEsameObiettivoAssociatoArefrazione(ComboBoxRefrazioneID.Text)
        CaricaDatiEsameObiettivo(ComboBoxEsameObiettivoID.Text)
        EOSkip = False
        CaricaPrescrizioneAssociataAssociataArefrazione(ComboBoxRefrazioneID.Text)
        CaricaDatiPrescrizione(ComboBoxConclusioniID.Text)
        PresSkip = False
    End Sub




    ''' <summary>
    ''' Looks up one objective exam by its own ID and, if it differs from the one shown, puts it
    ''' into both exam combos.
    ''' </summary>
    Private Sub CaricaEsameObiettivoAssociatoAprescrizione(IDEsameObiettivo As String)

        ' The connection is shared with the rest of the form, so it is opened only when closed
        ' rather than opened again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String = "SELECT * FROM OC_Esame_Obiettivo WHERE ID=?"
        Dim Command As New OleDbCommand(sSQL, objConnection)
        ' OleDb binds "?" parameters by position, not by name, so the order of AddWithValue calls
        ' must follow the order of the placeholders.
        Command.Parameters.AddWithValue("?", IDEsameObiettivo)
        Dim reader As OleDbDataReader = Command.ExecuteReader()
        ' The result of Read is not checked, so this expects the ID to match a row before Item is
        ' used.
        reader.Read()
        ' Column 0 is compared as text with the ID already shown; when they match, only the reader
        ' is closed and the connection stays as it was.
        If ComboBoxEsameObiettivoID.Text = reader.Item(0).ToString Then
            reader.Close()
        Else
            EOSkip = True
            ' Column 3 is the label; an ID of 12 with label "Visita" shows "(12) Visita". EOSkip
            ' is set first so the change can be told apart from a user pick.
            ComboBoxEsameObiettivo.Text = "(" & reader.Item(0) & ") " & reader.Item(3)
            ComboBoxEsameObiettivoID.Text = reader.Item(0)
            reader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
    End Sub




    ''' <summary>
    ''' Finds the prescription linked to a refraction: counts the matches first, then reads the
    ''' first one, or calls NuovoConclusioni when there are none.
    ''' </summary>
    Private Sub CaricaPrescrizioneAssociataAssociataArefrazione(IDRefrazione As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String
        sSQL = "SELECT count(*) FROM OC_Prescrizione WHERE IDRefrazione=?"
        Dim count As New OleDbCommand(sSQL, objConnection)
        count.Parameters.AddWithValue("?", IDRefrazione)
        Dim numberOfRecords As OleDbDataReader
        numberOfRecords = count.ExecuteReader()

        Dim rowCount As Integer
        numberOfRecords.Read()
        ' count(*) comes back as the single column of one row and is converted to Integer by the
        ' assignment; it must be closed before the next reader opens on the same connection.
        rowCount = numberOfRecords.Item(0)
        numberOfRecords.Close()
        If rowCount > 0 Then


            ' With no ORDER BY, if several prescriptions share the refraction, the first row the
            ' provider returns is the one used.
            sSQL = "SELECT * FROM OC_Prescrizione WHERE IDRefrazione=?"
            Dim Command As New OleDbCommand(sSQL, objConnection)
            Command.Parameters.AddWithValue("?", IDRefrazione)
            Dim reader As OleDbDataReader
            reader = Command.ExecuteReader()
            reader.Read()
            ' When the first match's ID equals TextBoxIDConclusioniRefrazioneAssocita, the method
            ' returns here, and the close at the end of the method is skipped.
            If TextBoxIDConclusioniRefrazioneAssocita.Text = reader.Item(0).ToString Then
                reader.Close()
                Return
            Else
                ' PresSkip is raised before both prescription combos are written;
                ' SelezionaRefrazione clears it after CaricaDatiPrescrizione.
                PresSkip = True
                ComboBoxConclusioni.Text = "(" & reader.Item(0) & ") " & reader.Item(3)
                ComboBoxConclusioniID.Text = reader.Item(0)
                reader.Close()
            End If
        Else
            ' A count of zero skips the second query entirely.
            NuovoConclusioni()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as the prescription lookup, for the objective exam linked to
    ''' the refraction.
    ''' </summary>
    Private Sub CaricaEsameObiettivoAssociatoArefrazione(IDRefrazione As String)

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String
        sSQL = "SELECT count(*) FROM OC_Esame_Obiettivo WHERE IDRefrazione=?"
        Dim count As New OleDbCommand(sSQL, objConnection)
        count.Parameters.AddWithValue("?", IDRefrazione)
        Dim numberOfRecords As OleDbDataReader
        numberOfRecords = count.ExecuteReader()

        Dim rowCount As Integer
        numberOfRecords.Read()
        rowCount = numberOfRecords.Item(0)
        numberOfRecords.Close()
        ' Only a positive count leads to the read, so Read here always finds at least one row.
        If rowCount > 0 Then


            sSQL = "SELECT * FROM OC_Esame_Obiettivo WHERE IDRefrazione=?"
            Dim Command As New OleDbCommand(sSQL, objConnection)
            Command.Parameters.AddWithValue("?", IDRefrazione)
            Dim reader As OleDbDataReader
            reader = Command.ExecuteReader()
            reader.Read()
            ' The first matching exam's ID is compared with TextBoxIDRefrazioneAssociata; on a
            ' match the method returns without closing the connection.
            If TextBoxIDRefrazioneAssociata.Text = reader.Item(0).ToString Then
                reader.Close()
                Return
            Else
                ' EOSkip is set before both exam combos change; ComboBoxEsameObiettivoID then
                ' holds the ID that SelezionaRefrazione passes to CaricaDatiEsameObiettivo.
                EOSkip = True
                ComboBoxEsameObiettivo.Text = "(" & reader.Item(0) & ") " & reader.Item(3)
                ComboBoxEsameObiettivoID.Text = reader.Item(0)
                reader.Close()
            End If
        Else
            ' With no linked exam, NuovoEsameObiettivo runs instead, and CaricaDatiEsameObiettivo
            ' then reads whatever ID the combo holds afterwards.
            NuovoEsameObiettivo()

        End If
        ' The connection is closed only on the paths that reach this point, so callers cannot
        ' assume it is closed after this method.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


End Class
