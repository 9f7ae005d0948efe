' Runs the prescription tab of the patient form and loads or deletes rows in several exam tables
' through OleDb. It also holds the handlers that show an exam when its ID combo changes. Every
' database method opens the shared objConnection only if it is closed and closes it at the end. A
' method called from inside another, such as RicavaIDEsameObiettivo, does not close it, so the
' caller's open link carries on. CaricaPrescrizioni fills two parallel combos, one with "(ID)
' date" labels and one with the IDs. Choosing a label moves the ID combo to the same index, and
' that fires SelezionaPrescrizione, which fills the prescription fields and the linked refraction
' and exam.
Imports System.Data.OleDb

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the row of OC_Motilità_Oculo_Estrinseca whose ID is the text of its ID combo; the
    ''' four Elimina methods after it follow the same pattern for their own table and combo.
    ''' </summary>
    Private Sub EliminaMotilitàOculoEstrinseca()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Access accepts the "DELETE * FROM" form, and the single ? placeholder is filled by the
        ' one parameter added below.
        Dim strComando As String = "DELETE * FROM OC_Motilità_Oculo_Estrinseca WHERE ID=?"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        ' Val reads the leading number of the combo text, so empty or non-numeric text becomes 0.
        ' OleDb binds parameters by position, not by the "@ID" name.
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxMotilitàOculoEstrinsecaID.Text))
        ' The delete runs as a side effect of this call; no result is used.
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub EliminaPuntoProssimoConvergenza()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same single-parameter delete, here on OC_Punto_Prossimo_Convergenza.
        Dim strComando As String = "DELETE * FROM OC_Punto_Prossimo_Convergenza WHERE ID=?"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxPuntoProssimoConvergenzaID.Text))
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub EliminaLangII()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same single-parameter delete, here on OC_Lang_II.
        Dim strComando As String = "DELETE * FROM OC_Lang_II WHERE ID=?"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxLangIIID.Text))
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub EliminaTestIshihara()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same single-parameter delete, here on OC_Test_Ishihara.
        Dim strComando As String = "DELETE * FROM OC_Test_Ishihara WHERE ID=?"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxTestIshiharaID.Text))
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub EliminaNoteOrtottica()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Same single-parameter delete, here on OC_Note_Ortottica.
        Dim strComando As String = "DELETE * FROM OC_Note_Ortottica WHERE ID=?"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxNoteOrtotticaID.Text))
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button71_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button71.Click
        ' Answering No leaves every field untouched; only Yes clears the unsaved prescription.
        If MsgBox("Preparare la schermata per una nuova Prescrizione?" & vbCrLf & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        NuovoConclusioni()
        MsgBox("Scheda Prescrizioni pronta.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Puts the prescription tab back to a blank new entry: no selection, ID "0", today's date, no
    ''' linked refraction or exam, and empty text fields.
    ''' </summary>
    Private Sub NuovoConclusioni()
        'svuota quadratini
        ComboBoxConclusioni.Text = ""
        ' "0" in the ID combo marks that no stored prescription is selected, so a later modify or
        ' delete has no selected row to target.
        ComboBoxConclusioniID.Text = "0"

        DateTimePickerConclusioni.Value = Date.Today.Date

        CheckBoxConclusioniRefrazioneAssocita.Checked = False
        ' The associated IDs are reset to "0", the same value the inserts write for "not linked".
        TextBoxIDConclusioniRefrazioneAssocita.Text = "0"

        CheckBoxConclusioniEsameObiettivoAssociato.Checked = False
        TextBoxIDConclusioniEsameObiettivoAssociato.Text = "0"

        ResettaCampiConclusioni()
    End Sub

    ''' <summary>
    ''' Clears only the editable content, so it can run without touching the selection or the
    ''' association state.
    ''' </summary>
    Private Sub ResettaCampiConclusioni()
        TextBoxConclusioni.Text = ""
        TextBoxPrescrizione.Text = ""
        CheckBoxPrescrizione.Checked = False
    End Sub

    ''' <summary>
    ''' Inserts a prescription linked to both a refraction and an exam. The refraction ID comes from
    ''' RicavaIDRefrazione, the exam ID from the highest exam ID, and the date from the refraction
    ''' date picker, not from DateTimePickerConclusioni.
    ''' </summary>
    Private Sub SalvaPrescrizioneAssociataRef()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Both helpers run while the connection is already open, so it stays open for the insert
        ' below.
        Dim RefID As Integer = RicavaIDRefrazione()
        Dim EOID As Integer = RicavaIDEsameObiettivo()

        Dim Check As String = "S"
        ' The check column stores "S" when the drug box is ticked and "N" otherwise, which is how
        ' CaricaDatiPrescrizione reads it back.
        If CheckBoxPrescrizione.Checked = False Then Check = "N"

        Dim strComando As Object = "INSERT INTO OC_Prescrizione (IDCliente, Data, IDRefrazione, IDEsameObiettivo,"
        strComando = strComando & "Conclusioni, Prescrizione_farmaci_check, Prescrizione_farmaci)"
        strComando = strComando & " VALUES "
        ' Access date literals are read as month/day/year. Day 5 of month 3 is therefore written
        ' #3/5/…#; swapping the parts would store a different date or fail.
        strComando = strComando & " (" & ID & ",#" & DateTimePickerDataRefrazione.Value.Month & "/" & _
            DateTimePickerDataRefrazione.Value.Day & "/" & DateTimePickerDataRefrazione.Value.Year & "#," & _
            RefID & "," & EOID & ","
        ' Single quotes in the free text are doubled so they stay inside the SQL string literal; a
        ' note saying l'occhio becomes l''occhio.
        strComando = strComando & "'" & TextBoxConclusioni.Text.Replace("'", "''") & "','" & Check & "','" & _
            TextBoxPrescrizione.Text.Replace("'", "''") & "')"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Returns the largest ID in OC_Esame_Obiettivo, taken as the newest exam. It needs at least
    ''' one row, because MAX(ID) of an empty table is DBNull and cannot become an Integer. It opens
    ''' the connection if needed but leaves it open for the caller.
    ''' </summary>
    Public Function RicavaIDEsameObiettivo()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object
        Dim cmdSource As OleDbCommand
        Dim dataRead As OleDbDataReader
        Dim TotalRecord As Integer

        'ottiene il massimo id
        strComando = "SELECT MAX(ID) FROM OC_Esame_Obiettivo"
        cmdSource = New OleDbCommand(strComando, objConnection)
        dataRead = cmdSource.ExecuteReader
        dataRead.Read()
        ' Only column 0 of the single result row is read; the implicit conversion turns the MAX
        ' value into an Integer.
        TotalRecord = (dataRead(0))
        dataRead.Close()

        RicavaIDEsameObiettivo = TotalRecord
    End Function

    ''' <summary>
    ''' Like SalvaPrescrizioneAssociataRef, but links only the newest exam. It writes 0 for
    ''' IDRefrazione, which CaricaDatiPrescrizione reads as "no refraction linked".
    ''' </summary>
    Private Sub SalvaPrescrizioneAssociataEO()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim EOID As Integer = RicavaIDEsameObiettivo()

        Dim Check As String = "S"
        If CheckBoxPrescrizione.Checked = False Then Check = "N"

        Dim strComando As Object = "INSERT INTO OC_Prescrizione (IDCliente, Data, IDRefrazione, IDEsameObiettivo,"
        strComando = strComando & "Conclusioni, Prescrizione_farmaci_check, Prescrizione_farmaci)"
        strComando = strComando & " VALUES "
        ' The date still comes from the refraction date picker, and the literal "#,0," puts 0 in
        ' the IDRefrazione column.
        strComando = strComando & " (" & ID & ",#" & DateTimePickerDataRefrazione.Value.Month & "/" & _
            DateTimePickerDataRefrazione.Value.Day & "/" & DateTimePickerDataRefrazione.Value.Year & "#,0," & EOID & ","
        strComando = strComando & "'" & TextBoxConclusioni.Text.Replace("'", "''") & "','" & Check & "','" & _
            TextBoxPrescrizione.Text.Replace("'", "''") & "')"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Keeps the ID combo on the same index as the label combo, which in turn fires
    ''' SelezionaPrescrizione.
    ''' </summary>
    Private Sub ComboBoxConclusioni_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxConclusioni.SelectedIndexChanged
        ' When PresSkip is set, exactly one change is let through without syncing. The flag is
        ' cleared here, so the next change syncs normally.
        If PresSkip = True Then
            PresSkip = False
            Exit Sub
        End If

        'imposta le combo
        ComboBoxConclusioniID.SelectedIndex = ComboBoxConclusioni.SelectedIndex
    End Sub

    ''' <summary>
    ''' Saves a stand-alone prescription, then reloads the list so the new row appears. It logs the
    ''' operation using the text of TextBox1 and TextBox2.
    ''' </summary>
    Private Sub Button73_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button73.Click
        If MsgBox("Salvare i dati in una nuova Prescrizione NON ASSOCIATA nè ad una Refrazione nè ad un Esame Obiettivo?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        SalvaPrescrizioneNonAssociato()
        ' The reload selects index 0, the row with the latest date. That row, not necessarily the
        ' one just saved, is then loaded into the fields.
        CaricaPrescrizioni()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Prescrizione Salvata.")
        MsgBox("Prescrizione Salvata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Inserts a prescription with both IDRefrazione and IDEsameObiettivo set to 0 and the date
    ''' taken from DateTimePickerConclusioni.
    ''' </summary>
    Private Sub SalvaPrescrizioneNonAssociato()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Check As String = "S"
        If CheckBoxPrescrizione.Checked = False Then Check = "N"

        Dim strComando As Object = "INSERT INTO OC_Prescrizione (IDCliente, Data, IDRefrazione, IDEsameObiettivo,"
        strComando = strComando & "Conclusioni, Prescrizione_farmaci_check, Prescrizione_farmaci)"
        strComando = strComando & " VALUES "
        strComando = strComando & " (" & ID & ",#" & DateTimePickerConclusioni.Value.Month & "/" & _
            DateTimePickerConclusioni.Value.Day & "/" & DateTimePickerConclusioni.Value.Year & "#,0,0,"
        strComando = strComando & "'" & TextBoxConclusioni.Text.Replace("'", "''") & "','" & Check & "','" & _
            TextBoxPrescrizione.Text.Replace("'", "''") & "')"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Updates the selected prescription in place; the list is not reloaded here.
    ''' </summary>
    Private Sub Button72_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button72.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ModificaPrescrizione()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Prescrizione Modificata.")
        MsgBox("Prescrizione Modificata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Rewrites the date, conclusions and drug fields of the row whose ID is in
    ''' ComboBoxConclusioniID. IDRefrazione and IDEsameObiettivo are not in the SET list, so
    ''' existing links are kept.
    ''' </summary>
    Private Sub ModificaPrescrizione()
        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim Check As String = "S"
        If CheckBoxPrescrizione.Checked = False Then Check = "N"

        ' Unlike the linked inserts, the date here comes from DateTimePickerConclusioni.
        Dim strComando As Object = "UPDATE OC_Prescrizione SET Data=#" & DateTimePickerConclusioni.Value.Month & "/" & _
            DateTimePickerConclusioni.Value.Day & "/" & DateTimePickerConclusioni.Value.Year & "#,"
        ' Prescrizione_Farmaci is rewritten even when the box is unticked. On reload,
        ' CaricaDatiPrescrizione shows it only when the check column is "S".
        strComando = strComando & "Conclusioni='" & TextBoxConclusioni.Text.Replace("'", "''") & "',Prescrizione_farmaci_check='" & Check & "',Prescrizione_Farmaci='" & _
            TextBoxPrescrizione.Text.Replace("'", "''") & "'"
        ' The values are written into the text, so the ? for ID is the only parameter, and it is
        ' the one added next.
        strComando = strComando & " WHERE ID=?"
        Dim cmdSource As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxConclusioniID.Text))
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Deletes the prescription whose ID is in ComboBoxConclusioniID.
    ''' </summary>
    Private Sub EliminaConclusioni()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim cmdSource As OleDbCommand = New OleDbCommand("DELETE * FROM OC_Prescrizione WHERE ID=?", objConnection)
        cmdSource.Parameters.AddWithValue("@ID", Val(ComboBoxConclusioniID.Text))
        Dim adap As OleDbDataAdapter = cmdSource.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' After deleting, the form is reset first and the list is then reloaded. If rows remain, the
    ''' reload selects the newest and fills the fields again.
    ''' </summary>
    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click
        If MsgBox("Eliminare definitivamente la Prescrizione?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        EliminaConclusioni()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Prescrizione Eliminata.")
        MsgBox("Prescrizione Eliminata.", MsgBoxStyle.Information)
        NuovoConclusioni()
        CaricaPrescrizioni()
    End Sub

    ''' <summary>
    ''' Rebuilds the two parallel combos for the current ID. Item i of ComboBoxConclusioni always
    ''' pairs with item i of ComboBoxConclusioniID.
    ''' </summary>
    Private Sub CaricaPrescrizioni()
        'svuota quadratini
        ComboBoxConclusioni.Items.Clear()
        ComboBoxConclusioniID.Items.Clear()

        'verifica la connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object
        Dim cmdSource As OleDbCommand
        Dim dataRead As OleDbDataReader
        Dim TotalRecord As Integer

        'CONTA I RECORD
        strComando = "SELECT count(*) FROM OC_Prescrizione WHERE IDCliente=" & ID
        cmdSource = New OleDbCommand(strComando, objConnection)
        dataRead = cmdSource.ExecuteReader
        dataRead.Read()
        TotalRecord = (dataRead(0))
        dataRead.Close()

        If TotalRecord > 0 Then
            ComboBoxConclusioni.Enabled = True
            'legge le date
            strComando = "SELECT * FROM OC_Prescrizione WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC"
            Dim cmdSourceP As OleDbCommand = New OleDbCommand(strComando, objConnection)
            Dim dataReadP As OleDbDataReader = cmdSourceP.ExecuteReader
            For var As Integer = 0 To TotalRecord - 1
                dataReadP.Read()
                'prepara combo
                ComboBoxConclusioni.Items.Add("(" & dataReadP(0) & ") " & dataReadP(2))
                ComboBoxConclusioniID.Items.Add(dataReadP(0))
            Next
            dataReadP.Close()

            ' Selecting index 0 fires ComboBoxConclusioni_SelectedIndexChanged, which syncs the ID
            ' combo and loads the first prescription.
            ComboBoxConclusioni.SelectedIndex = 0
        Else
            ' With no rows, the combo is disabled and the ID text is set to "0", the "nothing
            ' selected" value used elsewhere.
            ComboBoxConclusioni.Enabled = False
            ComboBoxConclusioni.Text = "Nessuna Prescrizione"
            ComboBoxConclusioniID.Text = "0"
        End If

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub ComboBoxConclusioniID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxConclusioniID.SelectedIndexChanged
        SelezionaPrescrizione()
    End Sub

    ''' <summary>
    ''' Loads the selected prescription, then its linked refraction and exam. Any part that is not
    ''' linked is reset through NuovaRefrazione or NuovoEsameObiettivo.
    ''' </summary>
    Private Sub SelezionaPrescrizione()
        CaricaDatiPrescrizione(ComboBoxConclusioniID.Text)

        ' The checkbox state was just set by CaricaDatiPrescrizione, so this must run after that
        ' call.
        If CheckBoxConclusioniRefrazioneAssocita.Checked = True Then
            CaricaRefrazioneAssociata(TextBoxIDConclusioniRefrazioneAssocita.Text)
            ' Reads ComboBoxRefrazioneID after CaricaRefrazioneAssociata has run, so it uses
            ' whatever that call left in the combo. RefSkip is cleared afterwards.
            CaricaDatiRefrazione(ComboBoxRefrazioneID.Text)
            RefSkip = False
        Else
            NuovaRefrazione()
        End If
        If CheckBoxConclusioniEsameObiettivoAssociato.Checked = True Then
            CaricaEsameObiettivoAssociatoAprescrizione(TextBoxIDConclusioniEsameObiettivoAssociato.Text)
            ' Same order for the exam: the associated load runs first, then the data load reads
            ' ComboBoxEsameObiettivoID, and EOSkip is cleared.
            CaricaDatiEsameObiettivo(ComboBoxEsameObiettivoID.Text)
            EOSkip = False
        Else
            NuovoEsameObiettivo()
        End If
    End Sub

    ''' <summary>
    ''' Reads one prescription by position. Column 2 is the date, 3 and 4 the linked refraction and
    ''' exam IDs, 5 the conclusions, 6 the S/N flag and 7 the drug text. The ID must match a row,
    ''' because the result of Read is not checked before the columns are used.
    ''' </summary>
    Private Sub CaricaDatiPrescrizione(ByVal IDPrescrizione As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_Prescrizione WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDPrescrizione))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        ' A linked ID of 0 means no link, matching the 0 written by the unlinked inserts.
        If dataRead(3) <> 0 Then
            CheckBoxConclusioniRefrazioneAssocita.Checked = True
        Else
            CheckBoxConclusioniRefrazioneAssocita.Checked = False
        End If
        If dataRead(4) <> 0 Then
            CheckBoxConclusioniEsameObiettivoAssociato.Checked = True
        Else
            CheckBoxConclusioniEsameObiettivoAssociato.Checked = False
        End If

        TextBoxIDConclusioniRefrazioneAssocita.Text = dataRead(3)
        TextBoxIDConclusioniEsameObiettivoAssociato.Text = dataRead(4)
        DateTimePickerConclusioni.Value = dataRead(2)
        TextBoxConclusioni.Text = dataRead(5)
        ' Only "S" ticks the box; any other stored value clears both the box and the drug text.
        If dataRead(6) = "S" Then
            CheckBoxPrescrizione.Checked = True
            TextBoxPrescrizione.Text = dataRead(7)
        Else
            CheckBoxPrescrizione.Checked = False
            TextBoxPrescrizione.Text = ""
        End If

        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Loads the pachymetry row whose ID was just selected.
    ''' </summary>
    Private Sub ComboBoxPachimetriaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPachimetriaID.SelectedIndexChanged
        CaricaDatiPachimetria(ComboBoxPachimetriaID.Text)
    End Sub

    ''' <summary>
    ''' Fills the pachymetry date and the OD and OS fields from columns 2, 3 and 4 of the row. The
    ''' other single-exam loaders below follow the same layout for their own tables.
    ''' </summary>
    Private Sub CaricaDatiPachimetria(ByVal IDPachimetria As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_Pachimetria WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDPachimetria))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        ' Assumes the row exists and its date column holds a value the picker accepts.
        DateTimePickerPachimetria.Value = dataRead(2)
        TextBoxPachimetria_OD.Text = dataRead(3)
        TextBoxPachimetria_OS.Text = dataRead(4)
        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Each of these handlers passes the newly selected ID text to the loader for its exam table.
    ''' </summary>
    Private Sub ComboBoxGonioscopiaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxGonioscopiaID.SelectedIndexChanged
        CaricaDatiGonioscopia(ComboBoxGonioscopiaID.Text)
    End Sub

    Private Sub ComboBoxTestHessLancasterID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTestHessLancasterID.SelectedIndexChanged
        CaricaDatiTestHessLancaster(ComboBoxTestHessLancasterID.Text)
    End Sub

    Private Sub ComboBoxOCTID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxOCTID.SelectedIndexChanged
        CaricaDatiOCT(ComboBoxOCTID.Text)
    End Sub

    Private Sub ComboBoxCampoVisivoID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCampoVisivoID.SelectedIndexChanged
        CaricaDatiCampoVisivo(ComboBoxCampoVisivoID.Text)
    End Sub

    Private Sub ComboBoxTopografiaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTopografiaID.SelectedIndexChanged
        CaricaDatiTopografia(ComboBoxTopografiaID.Text)
    End Sub

    ''' <summary>
    ''' Same layout as the pachymetry loader: column 2 is the date, columns 3 and 4 are the two
    ''' eyes.
    ''' </summary>
    Private Sub CaricaDatiTopografia(ByVal IDTopografia As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_Topografia WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDTopografia))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        DateTimePickerTopografia.Value = dataRead(2)
        TextBoxTopografia_OD.Text = dataRead(3)
        TextBoxTopografia_OS.Text = dataRead(4)
        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Gonioscopy row: date, OD and OS from columns 2 to 4.
    ''' </summary>
    Private Sub CaricaDatiGonioscopia(ByVal IDGonioscopia As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_Gonioscopia WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDGonioscopia))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        DateTimePickerGonioscopia.Value = dataRead(2)
        TextBoxGonioscopia_OD.Text = dataRead(3)
        TextBoxGonioscopia_OS.Text = dataRead(4)
        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    ''' <summary>
    ''' Hess-Lancaster row: date, OD and OS from columns 2 to 4.
    ''' </summary>
    Private Sub CaricaDatiTestHessLancaster(ByVal IDTestHessLancaster As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_Test_Hess_Lancaster WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDTestHessLancaster))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        DateTimePickerTestHessLancaster.Value = dataRead(2)
        TextBoxTestHessLancaster_OD.Text = dataRead(3)
        TextBoxTestHessLancaster_OS.Text = dataRead(4)
        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' OCT row: date, OD and OS from columns 2 to 4.
    ''' </summary>
    Private Sub CaricaDatiOCT(ByVal IDOCT As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_OCT WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDOCT))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        DateTimePickerOCT.Value = dataRead(2)
        TextBoxOCT_OD.Text = dataRead(3)
        TextBoxOCT_OS.Text = dataRead(4)
        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Visual field row: date, OD and OS from columns 2 to 4.
    ''' </summary>
    Private Sub CaricaDatiCampoVisivo(ByVal IDCampoVisivo As String)
        'verifica connessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strComando As Object = "SELECT * FROM OC_Campo_Visivo WHERE ID=?"
        Dim cmdSourceR As OleDbCommand = New OleDbCommand(strComando, objConnection)
        cmdSourceR.Parameters.AddWithValue("@ID", Val(IDCampoVisivo))
        Dim dataRead As OleDbDataReader = cmdSourceR.ExecuteReader
        dataRead.Read()

        DateTimePickerCampoVisivo.Value = dataRead(2)
        TextBoxCampoVisivo_OD.Text = dataRead(3)
        TextBoxCampoVisivo_OS.Text = dataRead(4)
        'chiude la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The two cover test combos each call their own loader with the selected ID text.
    ''' </summary>
    Private Sub ComboBoxCoverTestID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCoverTestID.SelectedIndexChanged
        CaricaDatiCoverTest(ComboBoxCoverTestID.Text)
    End Sub

    Private Sub ComboBoxCoverTestID2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxCoverTestID2.SelectedIndexChanged
        CaricaDatiCoverTest2(ComboBoxCoverTestID2.Text)
    End Sub

    ''' <summary>
    ''' Passes the selected ID text straight to its loader.
    ''' </summary>
    Private Sub ComboBoxMotilitàOculoEstrinsecaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMotilitàOculoEstrinsecaID.SelectedIndexChanged
        CaricaDatiMotilitàOculoEstrinseca(ComboBoxMotilitàOculoEstrinsecaID.Text)
    End Sub

    ''' <summary>
    ''' Passes the selected ID text straight to its loader.
    ''' </summary>
    Private Sub ComboBoxPuntoProssimoConvergenzaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPuntoProssimoConvergenzaID.SelectedIndexChanged
        CaricaDatiPuntoProssimoConvergenza(ComboBoxPuntoProssimoConvergenzaID.Text)
    End Sub

End Class
