' Backs part of a patient form: it saves and copies stamp texts, builds dosage sentences for
' prescriptions, exports the attached image, shows or hides the visus-with-lenses fields, and
' adds, changes, deletes and lists orthoptic visits stored through OleDb. Every database routine
' shares objConnection: it opens it if closed, runs one SQL string built by concatenation, then
' closes it, so each routine can be called on its own. Orthoptic visits are listed in two combo
' boxes filled in parallel, labels in ComboBoxOrtottica and record IDs in ComboBoxOrtotticaID.
' Choosing a label selects the ID at the same index, and that loads the record into the fields.
' Save and delete reload the list and then log the action through SaveOperazioni.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports System.Data
Imports Microsoft.Office.Interop
Imports System.Math
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Deletes the OC_Cover_Test2 row whose ID is the text of ComboBoxCoverTestID2, opening the
    ''' shared connection only if needed and closing it afterwards.
    ''' </summary>
    Private Sub EliminaCoverTest2()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' CInt runs before the SQL is built, so empty or non-numeric text raises a conversion
        ' error and no command is sent.
        Dim CMD1 As New Data.OleDb.OleDbCommand("DELETE * FROM OC_Cover_Test2 WHERE ID=" & CInt(ComboBoxCoverTestID2.Text), objConnection)
        Dim DA1 As Data.OleDb.OleDbDataAdapter = CMD1.ExecuteScalar

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub
   
    ''' <summary>
    ''' Asks for confirmation, saves stamp slot 2 through SalvaTimbro, then logs the saved text;
    ''' answering No leaves everything unchanged.
    ''' </summary>
    Private Sub Button112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button112.Click
        If MsgBox("Salvare il Timbro?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        SalvaTimbro(2)
        SaveOperazioni("Timbro 2 Salvato. (" & TextBoxStampaTimbro2.Text & ")")
        MsgBox("Timbro Salvato", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same flow as the stamp 2 button, for slot 3.
    ''' </summary>
    Private Sub Button113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button113.Click
        If MsgBox("Salvare il Timbro?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        SalvaTimbro(3)
        SaveOperazioni("Timbro 3 Salvato. (" & TextBoxStampaTimbro3.Text & ")")
        MsgBox("Timbro Salvato", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Same flow as the stamp 2 button, for slot 4.
    ''' </summary>
    Private Sub Button114_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button114.Click
        If MsgBox("Salvare il Timbro?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        SalvaTimbro(4)
        SaveOperazioni("Timbro 4 Salvato. (" & TextBoxStampaTimbro4.Text & ")")
        MsgBox("Timbro Salvato", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Only copies text on screen into slots 2 to 4; nothing reaches the database until each slot's
    ''' own save button is pressed.
    ''' </summary>
    Private Sub Button115_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button115.Click
        If MsgBox("Copiare il testo del Timbro Refrazione su tutti gli altri campi?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        TextBoxStampaTimbro2.Text = TextBoxStampaTimbro.Text
        TextBoxStampaTimbro3.Text = TextBoxStampaTimbro.Text
        TextBoxStampaTimbro4.Text = TextBoxStampaTimbro.Text
        MsgBox("Salvare i timbri per rendere le modifiche definitive.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Appends one dosage sentence to TextBoxPrecompilati, choosing Italian singular or plural
    ''' endings from the three counters; e.g. drops 2, times 3, days 1 gives "S: 2 gocce 3 volte al
    ''' dì per 1 giorno.".
    ''' </summary>
    Private Sub Button116_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button116.Click
        Dim n As String
        Dim an As String

        ' Endings switch to plural only above 1, so a counter of 0 or 1 keeps the singular form
        ' ("goccia", "volta", "giorno").
        Dim s As String = "ia"
        If NumericUpDownGocceCampoPrecompilato.Value > 1 Then
            s = "e"
        End If

        Dim v As String = "a"
        If NumericUpDownVolteCampoPrecompilato.Value > 1 Then
            v = "e"
        End If

        an = "o"
        If NumericUpDownGiorniCampoPrecompilato.Value > 1 Then
            an = "i"
        End If

        ' The leading line break is added only when the box already has text, so the first entry
        ' starts without a blank line.
        n = ""
        If TextBoxPrecompilati.Text <> "" Then
            n = vbCrLf
        End If
        ' RadioButton5 starts a new block with the header and the drug line; otherwise the text is
        ' a follow-on phase of the previous block.
        If RadioButton5.Checked Then
            ' The eye checkbox chooses between drops in the eye named in the combo and oral
            ' intake, both in the header and in the dosage line.
            If CheckBoxOcchioCampoPrecompilato.Checked Then
                TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & n & "Si consiglia in " & ComboBoxOcchiCampoPrecompilato.Text & vbCrLf
            Else
                TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & n & "Si consiglia " & vbCrLf
            End If
            TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & "R: " & ComboBoxFarmacoCampoPrecompilato.Text & vbCrLf
            If CheckBoxOcchioCampoPrecompilato.Checked Then
                TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & "S: " & NumericUpDownGocceCampoPrecompilato.Value & " gocc" & s
            Else
                TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & "S: Assunzione orale "
            End If

            TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & " " & NumericUpDownVolteCampoPrecompilato.Value & " volt" & v & _
                " al dì per "
            TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & NumericUpDownGiorniCampoPrecompilato.Value & " giorn" & an & "."
        Else
            TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & " poi " & vbCrLf
            If CheckBoxOcchioCampoPrecompilato.Checked Then
                TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & NumericUpDownGocceCampoPrecompilato.Value & " gocc" & s

            Else
                TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & " Assunzione orale "
            End If

            TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & " " & NumericUpDownVolteCampoPrecompilato.Value & " volt" & v & _
                " al dì per "
            TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & NumericUpDownGiorniCampoPrecompilato.Value & " giorn" & an & "."
        End If
    End Sub

    ''' <summary>
    ''' Fills the drug list through CaricaProntuario the first time the mouse enters while it is
    ''' empty; after that the items are not reloaded.
    ''' </summary>
    Private Sub ComboBoxFarmacoCampoPrecompilato_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxFarmacoCampoPrecompilato.MouseEnter
        If ComboBoxFarmacoCampoPrecompilato.Items.Count = 0 Then
            CaricaProntuario()
        End If
    End Sub
    Private Sub ComboBoxFarmacoCampoPrecompilato_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxFarmacoCampoPrecompilato.SelectedIndexChanged
    End Sub


    ''' <summary>
    ''' Appends the chosen item with no separator or line break, so repeated clicks join the texts
    ''' directly; the next two buttons do the same for their own boxes.
    ''' </summary>
    Private Sub Button117_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button117.Click
        TextBoxPrescrizione.Text = TextBoxPrescrizione.Text & ComboBoxProntuario.Text
    End Sub

    Private Sub Button118_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button118.Click
        TextBoxPrecompilati.Text = TextBoxPrecompilati.Text & ComboBoxFarmacoCampoPrecompilato.Text
    End Sub

    
    Private Sub Button119_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button119.Click
        TextBoxPatologie.Text = TextBoxPatologie.Text & ComboBoxFarmacoPatologia.Text
    End Sub

    ''' <summary>
    ''' Saves a copy of the attached picture as &lt;TextBoxAllegato text&gt;.jpg in the chosen
    ''' folder; a missing image, bad file name or write failure ends in the message box below.
    ''' </summary>
    Private Sub Button120_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button120.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Dim BmpSalvato As New Bitmap(PictureBoxAllegato.Image)
                BmpSalvato.Save(Path.Combine(FolderBrowserDialog1.SelectedPath, TextBoxAllegato.Text & ".jpg"))
                ' The copy is disposed only after a successful save.
                BmpSalvato.Dispose()
                MsgBox("File " & TextBoxAllegato.Text & ".jpg salvato.", MsgBoxStyle.Information)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the button is checked and when it is cleared, so the Else
    ''' branch hides the same two labels and six boxes again.
    ''' </summary>
    Private Sub RadioButton11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged
        If RadioButton11.Checked = True Then
            Label114.Visible = True
            TextBoxLIU_Visus_L_OD.Visible = True
            TextBoxLIU_Visus_M_OD.Visible = True
            TextBoxLIU_Visus_V_OD.Visible = True
            Label110.Visible = True
            TextBoxLIU_Visus_L_OS.Visible = True
            TextBoxLIU_Visus_M_OS.Visible = True
            TextBoxLIU_Visus_V_OS.Visible = True
        Else
            Label114.Visible = False
            TextBoxLIU_Visus_L_OD.Visible = False
            TextBoxLIU_Visus_M_OD.Visible = False
            TextBoxLIU_Visus_V_OD.Visible = False
            Label110.Visible = False
            TextBoxLIU_Visus_L_OS.Visible = False
            TextBoxLIU_Visus_M_OS.Visible = False
            TextBoxLIU_Visus_V_OS.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the RadioButton11 choice as 1 or 0 in Valore1 of the OC_Opzioni row described as
    ''' 'Visus Lenti in uso'; if that row is absent nothing changes.
    ''' </summary>
    Private Sub Button121_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button121.Click
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim Diottrie As Integer = 0
        If RadioButton11.Checked Then
            Diottrie = 1
        Else
            Diottrie = 0
        End If


        Dim CMD1 As New Data.OleDb.OleDbCommand("UPDATE OC_Opzioni SET Valore1=" & Diottrie & " WHERE Descrizione='Visus Lenti in uso'", objConnection)
        Dim DA1 As Data.OleDb.OleDbDataAdapter = CMD1.ExecuteScalar

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes one log row with the current date, the time as hour:minute, the given text and the
    ''' user shown in Principale.TextBox6.
    ''' </summary>
    Private Sub SaveOperazioni(ByVal TestoInviato As String)

        ' Opening only when closed and closing at the end lets callers use it after their own
        ' database routine has already closed the connection.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim Utente As String
        Dim Azione As String

        Utente = Principale.TextBox6.Text
        ' Apostrophes are doubled so that text such as "dell'occhio" stays inside its SQL string
        ' literal.
        Azione = TestoInviato.Replace("'", "''")
        Utente = Utente.Replace("'", "''")

        ' Hour and minute are not zero-padded, so a time of 9:05 is stored as "9:5".
        Dim CMD As New Data.OleDb.OleDbCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (" & _
                                               "'" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & Azione & "','" & Utente & "');", objConnection)

        Dim DA As Data.OleDb.OleDbDataAdapter = CMD.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub ButtonResetOrtottica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetOrtottica.Click
        ResetOrtottica()
    End Sub

    ''' <summary>
    ''' Clears the fields but keeps the selected visit ID, so a following modify still targets the
    ''' selected record.
    ''' </summary>
    Private Sub ResetOrtottica()
        DateTimePickerOrtottica.Value = Date.Today
        TextBoxCoverTest.Text = ""
        TextBoxCoverTest2.Text = ""
        TextBoxMotilitàOculoEstrinseca.Text = ""
        TextBoxPuntoProssimoConvergenza.Text = ""
        TextBoxLangII.Text = ""
        TextBoxTestIshihara.Text = ""
        TextBoxNoteOrtottica.Text = ""
    End Sub

    Private Sub ButtonNuovaOrtottica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNuovaOrtottica.Click
        NuovaOrtottica()
    End Sub

    ''' <summary>
    ''' Unlike ResetOrtottica it also clears the visit label and sets the ID to "0", so the fields
    ''' no longer belong to a stored record.
    ''' </summary>
    Private Sub NuovaOrtottica()
        DateTimePickerOrtottica.Value = Date.Today
        TextBoxCoverTest.Text = ""
        TextBoxCoverTest2.Text = ""
        TextBoxMotilitàOculoEstrinseca.Text = ""
        TextBoxPuntoProssimoConvergenza.Text = ""
        TextBoxLangII.Text = ""
        TextBoxTestIshihara.Text = ""
        TextBoxNoteOrtottica.Text = ""
        ComboBoxOrtottica.Text = ""
        ComboBoxOrtotticaID.Text = "0"
    End Sub

    ''' <summary>
    ''' Insert first, then reload; the reload selects the newest visit, which loads its data back
    ''' into the fields.
    ''' </summary>
    Private Sub ButtonSalvaOrtottica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSalvaOrtottica.Click
        SalvaNuovaVisitaOrtottica()
        CaricaOrtottica()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Visita Ortottica Salvata.")
        MsgBox("Visita Ortottica Salvata.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Inserts a new visit for the patient in ID with the values in the fields; the column list and
    ''' the VALUES list must stay in the same order.
    ''' </summary>
    Private Sub SalvaNuovaVisitaOrtottica()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The date is written as an Access literal in month/day/year order, so day 3 of month 2
        ' becomes #2/3/ followed by the year#, whatever the regional settings.
        Dim CMD As New Data.OleDb.OleDbCommand("INSERT INTO OC_Ortottica (IDCliente,Data," & _
        "CoverTestLontano,CoverTestVicino, Motilità_oculo_estrinseca, Punto_prossimo_convergenza," & _
        "LangII, Test_ishihara,Note_ortottica)" & _
        "VALUES (" & ID & ",#" & DateTimePickerOrtottica.Value.Month & "/" & DateTimePickerOrtottica.Value.Day & _
        "/" & DateTimePickerOrtottica.Value.Year & "#," & _
        "'" & TextBoxCoverTest.Text.Replace("'", "''") & "','" & TextBoxCoverTest2.Text.Replace("'", "''") & "','" & TextBoxMotilitàOculoEstrinseca.Text.Replace("'", "''") & "','" & TextBoxPuntoProssimoConvergenza.Text.Replace("'", "''") & "'," & _
        "'" & TextBoxLangII.Text.Replace("'", "''") & "','" & TextBoxTestIshihara.Text.Replace("'", "''") & "','" & TextBoxNoteOrtottica.Text.Replace("'", "''") & "')", objConnection)

        Dim DA As Data.OleDb.OleDbDataAdapter = CMD.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Updates the selected visit without reloading the list, so its label keeps the old date until
    ''' the list is loaded again.
    ''' </summary>
    Private Sub ButtonModificaOrtottica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonModificaOrtottica.Click
        ModificaVisitaOrtottica()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Visita Ortottica Modificata.")
        MsgBox("Visita Ortottica Modificata.", MsgBoxStyle.Information)
    End Sub

    Private Sub ModificaVisitaOrtottica()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Targets the ID held in ComboBoxOrtotticaID; after NuovaOrtottica that ID is 0, so only a
        ' row with ID 0 would change.
        Dim CMD As New Data.OleDb.OleDbCommand("UPDATE OC_Ortottica SET Data=#" & DateTimePickerOrtottica.Value.Month & "/" & DateTimePickerOrtottica.Value.Day & _
        "/" & DateTimePickerOrtottica.Value.Year & "#," & _
        "CoverTestLontano='" & TextBoxCoverTest.Text.Replace("'", "''") & "',CoverTestVicino='" & TextBoxCoverTest2.Text.Replace("'", "''") & "'," & _
        "Motilità_oculo_estrinseca='" & TextBoxMotilitàOculoEstrinseca.Text.Replace("'", "''") & "',Punto_prossimo_convergenza='" & TextBoxPuntoProssimoConvergenza.Text.Replace("'", "''") & "'," & _
        "LangII='" & TextBoxLangII.Text.Replace("'", "''") & "',Test_ishihara='" & TextBoxTestIshihara.Text.Replace("'", "''") & "',Note_ortottica='" & _
        TextBoxNoteOrtottica.Text.Replace("'", "''") & "' WHERE ID=" & CInt(ComboBoxOrtotticaID.Text), objConnection)


        Dim DA As Data.OleDb.OleDbDataAdapter = CMD.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloading after the delete moves the selection to the newest remaining visit, or shows the
    ''' empty placeholder.
    ''' </summary>
    Private Sub ButtonEliminaOrtottica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEliminaOrtottica.Click
        If MsgBox("Eliminare definitivamente la Visita Ortottica?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        EliminaVisitaOrtottica()
        CaricaOrtottica()

        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Visita Ortottica Eliminata.")
        MsgBox("Visita Ortottica Eliminata.", MsgBoxStyle.Information)
    End Sub

    Private Sub EliminaVisitaOrtottica()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' Deletes by record ID only, whatever patient the row belongs to.
        Dim CMD1 As New Data.OleDb.OleDbCommand("DELETE * FROM OC_Ortottica WHERE ID=" & CInt(ComboBoxOrtotticaID.Text), objConnection)
        Dim DA1 As Data.OleDb.OleDbDataAdapter = CMD1.ExecuteScalar

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both combo boxes for the patient in ID, newest date first and, within a date,
    ''' highest ID first.
    ''' </summary>
    Private Sub CaricaOrtottica()
        ComboBoxOrtottica.Items.Clear()
        ComboBoxOrtotticaID.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        ' The count taken first sets how many rows the loop below reads, and whether the list is
        ' enabled at all.
        Dim CMD As New Data.OleDb.OleDbCommand("SELECT count(*) FROM OC_Ortottica WHERE IDCliente=" & ID, objConnection)
        Dim rdr As Data.OleDb.OleDbDataReader = CMD.ExecuteReader()
        rdr.Read()
        Dim QtaVisite As Integer = rdr.Item(0)
        rdr.Close()
        If QtaVisite > 0 Then
            ComboBoxOrtottica.Enabled = True
            Dim CMD1 As New Data.OleDb.OleDbCommand("SELECT * FROM OC_Ortottica WHERE IDCliente=" & ID & " ORDER BY Data DESC, ID DESC", objConnection)
            Dim rdr1 As Data.OleDb.OleDbDataReader = CMD1.ExecuteReader()

            For I As Integer = 0 To QtaVisite - 1
                rdr1.Read()
                ' The label is "(ID) " followed by column 2, the visit date; the ID list gets the
                ' same ID at the same index.
                ComboBoxOrtottica.Items.Add("(" & rdr1.Item(0) & ") " & rdr1.Item(2))
                ComboBoxOrtotticaID.Items.Add(rdr1.Item(0))
            Next
            ' The reader is closed before the selection is set, because that selection loads a
            ' record with another reader on the same connection.
            rdr1.Close()
            ' Clear left the index at -1, so setting 0 always raises SelectedIndexChanged and
            ' loads the newest visit; that load also closes the connection.
            ComboBoxOrtottica.SelectedIndex = 0
        Else
            ' With no visits the list is disabled and the ID set to "0"; the fields keep whatever
            ' they held before.
            ComboBoxOrtottica.Enabled = False
            ComboBoxOrtottica.Text = "Nessuna Visita Ortottica"
            ComboBoxOrtotticaID.Text = "0"
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the ID list on the same index as the label list, which in turn loads the data.
    ''' </summary>
    Private Sub ComboBoxOrtottica_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxOrtottica.SelectedIndexChanged
        ComboBoxOrtotticaID.SelectedIndex = ComboBoxOrtottica.SelectedIndex
    End Sub

    Private Sub ComboBoxOrtotticaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxOrtotticaID.SelectedIndexChanged
        SelezionaVisitaOrtottica()
    End Sub

    Private Sub SelezionaVisitaOrtottica()
        CaricaDatiVisitaOrtottica(ComboBoxOrtotticaID.Text)
    End Sub

    ''' <summary>
    ''' Loads one visit by ID into the fields; columns are read by position, so 2 is the date and 3
    ''' to 9 feed the seven text boxes.
    ''' </summary>
    Private Sub CaricaDatiVisitaOrtottica(ByVal IDOrtottica As String)
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim CMD As New Data.OleDb.OleDbCommand("SELECT * FROM OC_Ortottica WHERE ID=" & CInt(IDOrtottica), objConnection)
        Dim rdr As Data.OleDb.OleDbDataReader = CMD.ExecuteReader()
        rdr.Read()
        DateTimePickerOrtottica.Value = rdr.Item(2)
        TextBoxCoverTest.Text = rdr.Item(3)
        TextBoxCoverTest2.Text = rdr.Item(4)
        TextBoxMotilitàOculoEstrinseca.Text = rdr.Item(5)
        TextBoxPuntoProssimoConvergenza.Text = rdr.Item(6)
        TextBoxLangII.Text = rdr.Item(7)
        TextBoxTestIshihara.Text = rdr.Item(8)
        TextBoxNoteOrtottica.Text = rdr.Item(9)
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
    End Sub
End Class
