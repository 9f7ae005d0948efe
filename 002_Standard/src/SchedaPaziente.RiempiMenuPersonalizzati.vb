' Loads the patient form's option values, stamp lines, field-name lists, per-field text menus,
' hourly grids and combos, and the patient's list of tonometric curves. Each method that queries
' the database opens the shared objConnection only if it is closed and closes it again before
' returning, so these methods can run in any order, but the connection is always left closed
' afterwards, even if a caller had it open. RiempiMenuPersonalizzati reads
' DataGridViewPrecompilati, which must already hold a field name in column 1 and a saved text in
' column 2 for each row. CaricaCurvaTonometrica filters its rows by the form's ID.
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets RadioButton11 from the OC_Opzioni row described as 'Visus Lenti in uso'. It first
    ''' counts the matching rows and only then reads one. If no row exists, it inserts one with the
    ''' defaults (Valore1 = 1, Valore2 = 0, two empty strings) and checks the button, so after the
    ''' first run the row is always there.
    ''' </summary>
    Private Sub CaricaOpzioniOculista()

        ' The connection is shared across the form, so it is opened only when closed and is closed
        ' at the end of the method.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Sql As Object

        'Legge la riga 
        Sql = "SELECT count(*) FROM OC_Opzioni WHERE Descrizione='Visus Lenti in uso'"
        ' count(*) returns a single row with a single column, so the one Read below always lands
        ' on the count.
        objCommand = New OleDbCommand(Sql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()

        Dim nl As Integer = 0
        Dim pg As Integer = 0

        ' The count comes back as an Object and is converted to Integer by implicit late
        ' conversion.
        nl = objReader.Item(0)

        ' The reader must be closed before another command runs on the same connection.
        objReader.Close()

        ' When more than one row has this description, only the first row returned is used.
        If nl > 0 Then

            'Legge la riga 
            Sql = "SELECT * FROM OC_Opzioni WHERE Descrizione='Visus Lenti in uso'"
            Dim objCommand2 As New OleDbCommand(Sql, objConnection)
            Dim objReader2 As OleDbDataReader = objCommand2.ExecuteReader()
            objReader2.Read()
            ' The flag is taken from the third column of the row; 1 means checked and any other
            ' value means unchecked.
            pg = objReader2.Item(2)
            objReader2.Close()

            ' Setting the button to False and then True forces a real state change, so
            ' CheckedChanged is raised even when the button was already checked. The If below then
            ' sets the final state from the stored value.
            RadioButton11.Checked = False
            RadioButton11.Checked = True

            ' For example, a stored value of 1 leaves the button checked, while 0 or 2 unchecks
            ' it.
            If pg = 1 Then
                RadioButton11.Checked = True
            Else
                RadioButton11.Checked = False
            End If

        Else

            ' The default row stores 1 in Valore1, which matches checking the button just below.
            Sql = "INSERT INTO OC_Opzioni (Descrizione, Valore1, Valore2, Valore3, Valore4) VALUES ('Visus Lenti in uso',1,0,'','')"

            Dim objCommand3 As New OleDbCommand(Sql, objConnection)
            Dim objAdapter3 As OleDbDataAdapter
            objAdapter3 = objCommand3.ExecuteScalar()

            ' The same False then True sequence as in the branch above, so a freshly created
            ' default row also raises CheckedChanged.
            RadioButton11.Checked = False
            RadioButton11.Checked = True

        End If

        ' Closing here means a later query on this connection has to reopen it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Fills four stamp checkbox and textbox pairs from the single OC_Timbro row with ID 0. The
    ''' columns alternate between a flag and a text: columns 1, 3, 5 and 7 are flags, and columns 2,
    ''' 4, 6 and 8 are the texts for stamps 1 to 4.
    ''' </summary>
    Private Sub CaricaTimbro()

        'Riempe text boxes

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Sql As Object


        ' Only the fixed row with ID 0 is read, so all four stamp lines come from one record.
        Sql = "SELECT * FROM OC_Timbro WHERE ID=0"
        objCommand = New OleDbCommand(Sql, objConnection)
        objReader = objCommand.ExecuteReader()
        ' If no row exists, Read returns False and the first Item access raises an exception. The
        ' Finally block still closes the reader and the connection before the exception
        ' propagates.
        Try
        objReader.Read()

        ' Only the exact uppercase string "S" checks the box. For example, "s", "N" or an empty
        ' value all leave it unchecked.
        If objReader.Item(1).ToString = "S" Then
            CheckBoxStampaTimbro.Checked = True
        Else
            CheckBoxStampaTimbro.Checked = False
        End If

        ' ToString turns a DBNull value into an empty string, so a missing text clears the box
        ' instead of failing.
        TextBoxStampaTimbro.Text = objReader.Item(2).ToString


        If objReader.Item(3).ToString = "S" Then
            CheckBoxStampaTimbro2.Checked = True
        Else
            CheckBoxStampaTimbro2.Checked = False
        End If

        TextBoxStampaTimbro2.Text = objReader.Item(4).ToString


        If objReader.Item(5).ToString = "S" Then
            CheckBoxStampaTimbro3.Checked = True
        Else
            CheckBoxStampaTimbro3.Checked = False
        End If

        TextBoxStampaTimbro3.Text = objReader.Item(6).ToString

        If objReader.Item(7).ToString = "S" Then
            CheckBoxStampaTimbro4.Checked = True
        Else
            CheckBoxStampaTimbro4.Checked = False
        End If

        TextBoxStampaTimbro4.Text = objReader.Item(8).ToString

        Finally
        ' The reader is closed first, because closing the connection while the reader is open
        ' would leave the reader unusable.
        objReader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the three field-name combo boxes, then loads each with the same 34 names in the same
    ''' order: 13 right-eye (OD) names, 13 left-eye (OS) names, then 8 shared ones. These strings
    ''' are the ones RiempiMenuPersonalizzati compares against the grid's column 1. That comparison
    ''' is exact for every name except Oct_OD and Oct_OS, which match there regardless of case.
    ''' </summary>
    Private Sub RiempiComboCampi()
        'Pulisce ComboBoxCampi
        ComboBoxRicercaCampi.Items.Clear()
        ' Clearing all three combos first keeps repeat calls from adding a second copy of every
        ' entry.
        ComboBoxSelezioneCampi.Items.Clear()
        ComboBoxCampoPatologia.Items.Clear()

        'Riempie ComboBox Ricerca Campi
        ComboBoxRicercaCampi.Items.Add("Annesi_OD")
        ComboBoxRicercaCampi.Items.Add("Congiuntiva_OD")
        ComboBoxRicercaCampi.Items.Add("Cornea_OD")
        ComboBoxRicercaCampi.Items.Add("Camera_Anteriore_OD")
        ComboBoxRicercaCampi.Items.Add("Iride_OD")
        ComboBoxRicercaCampi.Items.Add("Pupilla_OD")
        ComboBoxRicercaCampi.Items.Add("Cristallino_OD")
        ComboBoxRicercaCampi.Items.Add("Fundus_OD")
        ComboBoxRicercaCampi.Items.Add("Gonioscopia_OD")
        ComboBoxRicercaCampi.Items.Add("Test_Hess_Lancaster_OD")
        ComboBoxRicercaCampi.Items.Add("Oct_OD")
        ComboBoxRicercaCampi.Items.Add("Campo_Visivo_OD")
        ComboBoxRicercaCampi.Items.Add("Topografia_OD")
        ComboBoxRicercaCampi.Items.Add("Annesi_OS")
        ComboBoxRicercaCampi.Items.Add("Congiuntiva_OS")
        ComboBoxRicercaCampi.Items.Add("Cornea_OS")
        ComboBoxRicercaCampi.Items.Add("Camera_Anteriore_OS")
        ComboBoxRicercaCampi.Items.Add("Iride_OS")
        ComboBoxRicercaCampi.Items.Add("Pupilla_OS")
        ComboBoxRicercaCampi.Items.Add("Cristallino_OS")
        ComboBoxRicercaCampi.Items.Add("Fundus_OS")
        ComboBoxRicercaCampi.Items.Add("Gonioscopia_OS")
        ComboBoxRicercaCampi.Items.Add("Test_Hess_Lancaster_OS")
        ComboBoxRicercaCampi.Items.Add("Oct_OS")
        ComboBoxRicercaCampi.Items.Add("Campo_Visivo_OS")
        ComboBoxRicercaCampi.Items.Add("Topografia_OS")
        ComboBoxRicercaCampi.Items.Add("Cover_Test_Lontano")
        ComboBoxRicercaCampi.Items.Add("Cover_Test_Vicino")
        ComboBoxRicercaCampi.Items.Add("Motilità_Oculo_Estrinseca")
        ComboBoxRicercaCampi.Items.Add("Punto_Prossimo_Convergenza")
        ComboBoxRicercaCampi.Items.Add("Lang_II")
        ComboBoxRicercaCampi.Items.Add("Test_Ishihara")
        ComboBoxRicercaCampi.Items.Add("Conclusioni")
        ComboBoxRicercaCampi.Items.Add("Prescrizioni")
        ' SelectionStart is the caret position in the combo's edit text. With the caret at the
        ' start, this selects index 0, the first entry.
        ComboBoxRicercaCampi.SelectedIndex = ComboBoxRicercaCampi.SelectionStart

        'Riempie combo seleziona campi
        ComboBoxSelezioneCampi.Items.Add("Annesi_OD")
        ComboBoxSelezioneCampi.Items.Add("Congiuntiva_OD")
        ComboBoxSelezioneCampi.Items.Add("Cornea_OD")
        ComboBoxSelezioneCampi.Items.Add("Camera_Anteriore_OD")
        ComboBoxSelezioneCampi.Items.Add("Iride_OD")
        ComboBoxSelezioneCampi.Items.Add("Pupilla_OD")
        ComboBoxSelezioneCampi.Items.Add("Cristallino_OD")
        ComboBoxSelezioneCampi.Items.Add("Fundus_OD")
        ComboBoxSelezioneCampi.Items.Add("Gonioscopia_OD")
        ComboBoxSelezioneCampi.Items.Add("Test_Hess_Lancaster_OD")
        ComboBoxSelezioneCampi.Items.Add("Oct_OD")
        ComboBoxSelezioneCampi.Items.Add("Campo_Visivo_OD")
        ComboBoxSelezioneCampi.Items.Add("Topografia_OD")
        ComboBoxSelezioneCampi.Items.Add("Annesi_OS")
        ComboBoxSelezioneCampi.Items.Add("Congiuntiva_OS")
        ComboBoxSelezioneCampi.Items.Add("Cornea_OS")
        ComboBoxSelezioneCampi.Items.Add("Camera_Anteriore_OS")
        ComboBoxSelezioneCampi.Items.Add("Iride_OS")
        ComboBoxSelezioneCampi.Items.Add("Pupilla_OS")
        ComboBoxSelezioneCampi.Items.Add("Cristallino_OS")
        ComboBoxSelezioneCampi.Items.Add("Fundus_OS")
        ComboBoxSelezioneCampi.Items.Add("Gonioscopia_OS")
        ComboBoxSelezioneCampi.Items.Add("Test_Hess_Lancaster_OS")
        ComboBoxSelezioneCampi.Items.Add("Oct_OS")
        ComboBoxSelezioneCampi.Items.Add("Campo_Visivo_OS")
        ComboBoxSelezioneCampi.Items.Add("Topografia_OS")
        ComboBoxSelezioneCampi.Items.Add("Cover_Test_Lontano")
        ComboBoxSelezioneCampi.Items.Add("Cover_Test_Vicino")
        ComboBoxSelezioneCampi.Items.Add("Motilità_Oculo_Estrinseca")
        ComboBoxSelezioneCampi.Items.Add("Punto_Prossimo_Convergenza")
        ComboBoxSelezioneCampi.Items.Add("Lang_II")
        ComboBoxSelezioneCampi.Items.Add("Test_Ishihara")
        ComboBoxSelezioneCampi.Items.Add("Conclusioni")
        ComboBoxSelezioneCampi.Items.Add("Prescrizioni")
        ' The selection works the same way as for the search combo, so it usually lands on the
        ' first entry.
        ComboBoxSelezioneCampi.SelectedIndex = ComboBoxSelezioneCampi.SelectionStart


        'Riempie combo campi patologia
        ComboBoxCampoPatologia.Items.Add("Annesi_OD")
        ComboBoxCampoPatologia.Items.Add("Congiuntiva_OD")
        ComboBoxCampoPatologia.Items.Add("Cornea_OD")
        ComboBoxCampoPatologia.Items.Add("Camera_Anteriore_OD")
        ComboBoxCampoPatologia.Items.Add("Iride_OD")
        ComboBoxCampoPatologia.Items.Add("Pupilla_OD")
        ComboBoxCampoPatologia.Items.Add("Cristallino_OD")
        ComboBoxCampoPatologia.Items.Add("Fundus_OD")
        ComboBoxCampoPatologia.Items.Add("Gonioscopia_OD")
        ComboBoxCampoPatologia.Items.Add("Test_Hess_Lancaster_OD")
        ComboBoxCampoPatologia.Items.Add("Oct_OD")
        ComboBoxCampoPatologia.Items.Add("Campo_Visivo_OD")
        ComboBoxCampoPatologia.Items.Add("Topografia_OD")
        ComboBoxCampoPatologia.Items.Add("Annesi_OS")
        ComboBoxCampoPatologia.Items.Add("Congiuntiva_OS")
        ComboBoxCampoPatologia.Items.Add("Cornea_OS")
        ComboBoxCampoPatologia.Items.Add("Camera_Anteriore_OS")
        ComboBoxCampoPatologia.Items.Add("Iride_OS")
        ComboBoxCampoPatologia.Items.Add("Pupilla_OS")
        ComboBoxCampoPatologia.Items.Add("Cristallino_OS")
        ComboBoxCampoPatologia.Items.Add("Fundus_OS")
        ComboBoxCampoPatologia.Items.Add("Gonioscopia_OS")
        ComboBoxCampoPatologia.Items.Add("Test_Hess_Lancaster_OS")
        ComboBoxCampoPatologia.Items.Add("Oct_OS")
        ComboBoxCampoPatologia.Items.Add("Campo_Visivo_OS")
        ComboBoxCampoPatologia.Items.Add("Topografia_OS")
        ComboBoxCampoPatologia.Items.Add("Cover_Test_Lontano")
        ComboBoxCampoPatologia.Items.Add("Cover_Test_Vicino")
        ComboBoxCampoPatologia.Items.Add("Motilità_Oculo_Estrinseca")
        ComboBoxCampoPatologia.Items.Add("Punto_Prossimo_Convergenza")
        ComboBoxCampoPatologia.Items.Add("Lang_II")
        ComboBoxCampoPatologia.Items.Add("Test_Ishihara")
        ComboBoxCampoPatologia.Items.Add("Conclusioni")
        ComboBoxCampoPatologia.Items.Add("Prescrizioni")
        ' The pathology field combo receives the same 34 names and the same initial selection as
        ' the other two combos.
        ComboBoxCampoPatologia.SelectedIndex = ComboBoxCampoPatologia.SelectionStart


    End Sub

    ''' <summary>
    ''' Walks every row of DataGridViewPrecompilati and adds each row's text to the context menu for
    ''' its field. The right-eye (OD) and left-eye (OS) variants of a field share one menu, and both
    ''' eyes' text boxes get a click handler. For example, a row with "Cornea_OS" in column 1 adds
    ''' its column 2 text to MenuCornea and hooks up both TextBoxCornea_OD and TextBoxCornea_OS.
    ''' Items are appended to whatever the menus already contain, because nothing here clears them.
    ''' </summary>
    Private Sub RiempiMenuPersonalizzati()
        Dim TotaleRecord As Integer = DataGridViewPrecompilati.RowCount
        Dim CampoPreSelezionato As String

        If TotaleRecord > 0 Then
            For g As Integer = 0 To TotaleRecord - 1
                ' Column 1 holds the field name and column 2 the text to offer. ToString is called
                ' on Value directly.
                CampoPreSelezionato = DataGridViewPrecompilati.Item(1, g).Value.ToString
                ' Uses Or rather than OrElse, so both comparisons are always evaluated. That makes
                ' no difference for plain string tests like these.
                If CampoPreSelezionato = "Annesi_OD" Or CampoPreSelezionato = "Annesi_OS" Then
                    MenuAnnesi.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    ' Each handler is removed before it is added, so it is attached only once. A field with no saved
                    ' text never gets a click handler, so its box shows no menu.
                    RemoveHandler TextBoxAnnesi_OD.MouseClick, AddressOf TextBoxAnnesi_OD_MouseDown
                    AddHandler TextBoxAnnesi_OD.MouseClick, AddressOf TextBoxAnnesi_OD_MouseDown
                    RemoveHandler TextBoxAnnesi_OS.MouseClick, AddressOf TextBoxAnnesi_OS_MouseDown
                    AddHandler TextBoxAnnesi_OS.MouseClick, AddressOf TextBoxAnnesi_OS_MouseDown
                ElseIf CampoPreSelezionato = "Congiuntiva_OD" Or CampoPreSelezionato = "Congiuntiva_OS" Then
                    MenuCongiuntiva.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxCongiuntiva_OD.MouseClick, AddressOf TextBoxCongiuntiva_OD_MouseDown
                    AddHandler TextBoxCongiuntiva_OD.MouseClick, AddressOf TextBoxCongiuntiva_OD_MouseDown
                    RemoveHandler TextBoxCongiuntiva_OS.MouseClick, AddressOf TextBoxCongiuntiva_OS_MouseDown
                    AddHandler TextBoxCongiuntiva_OS.MouseClick, AddressOf TextBoxCongiuntiva_OS_MouseDown
                ElseIf CampoPreSelezionato = "Cornea_OD" Or CampoPreSelezionato = "Cornea_OS" Then
                    MenuCornea.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxCornea_OD.MouseClick, AddressOf TextBoxCornea_OD_MouseDown
                    AddHandler TextBoxCornea_OD.MouseClick, AddressOf TextBoxCornea_OD_MouseDown
                    RemoveHandler TextBoxCornea_OS.MouseClick, AddressOf TextBoxCornea_OS_MouseDown
                    AddHandler TextBoxCornea_OS.MouseClick, AddressOf TextBoxCornea_OS_MouseDown
                ElseIf CampoPreSelezionato = "Camera_Anteriore_OD" Or CampoPreSelezionato = "Camera_Anteriore_OS" Then
                    MenuCameraAnteriore.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxCamera_anteriore_OD.MouseClick, AddressOf TextBoxCamera_anteriore_OD_MouseDown
                    AddHandler TextBoxCamera_anteriore_OD.MouseClick, AddressOf TextBoxCamera_anteriore_OD_MouseDown
                    RemoveHandler TextBoxCamera_anteriore_OS.MouseClick, AddressOf TextBoxCamera_anteriore_OS_MouseDown
                    AddHandler TextBoxCamera_anteriore_OS.MouseClick, AddressOf TextBoxCamera_anteriore_OS_MouseDown
                ElseIf CampoPreSelezionato = "Iride_OD" Or CampoPreSelezionato = "Iride_OS" Then
                    MenuIride.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxIride_OD.MouseClick, AddressOf TextBoxIride_OD_MouseDown
                    AddHandler TextBoxIride_OD.MouseClick, AddressOf TextBoxIride_OD_MouseDown
                    RemoveHandler TextBoxIride_OS.MouseClick, AddressOf TextBoxIride_OS_MouseDown
                    AddHandler TextBoxIride_OS.MouseClick, AddressOf TextBoxIride_OS_MouseDown
                ElseIf CampoPreSelezionato = "Pupilla_OD" Or CampoPreSelezionato = "Pupilla_OS" Then
                    MenuPupilla.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxPupilla_OD.MouseClick, AddressOf TextBoxPupilla_OD_MouseDown
                    AddHandler TextBoxPupilla_OD.MouseClick, AddressOf TextBoxPupilla_OD_MouseDown
                    RemoveHandler TextBoxPupilla_OS.MouseClick, AddressOf TextBoxPupilla_OS_MouseDown
                    AddHandler TextBoxPupilla_OS.MouseClick, AddressOf TextBoxPupilla_OS_MouseDown
                ElseIf CampoPreSelezionato = "Cristallino_OD" Or CampoPreSelezionato = "Cristallino_OS" Then
                    MenuCristallino.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxCristallino_OD.MouseClick, AddressOf TextBoxCristallino_OD_MouseDown
                    AddHandler TextBoxCristallino_OD.MouseClick, AddressOf TextBoxCristallino_OD_MouseDown
                    RemoveHandler TextBoxCristallino_OS.MouseClick, AddressOf TextBoxCristallino_OS_MouseDown
                    AddHandler TextBoxCristallino_OS.MouseClick, AddressOf TextBoxCristallino_OS_MouseDown
                ElseIf CampoPreSelezionato = "Fundus_OD" Or CampoPreSelezionato = "Fundus_OS" Then
                    MenuFundus.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxFundus_OD.MouseClick, AddressOf TextBoxFundus_OD_MouseDown
                    AddHandler TextBoxFundus_OD.MouseClick, AddressOf TextBoxFundus_OD_MouseDown
                    RemoveHandler TextBoxFundus_OS.MouseClick, AddressOf TextBoxFundus_OS_MouseDown
                    AddHandler TextBoxFundus_OS.MouseClick, AddressOf TextBoxFundus_OS_MouseDown
                ElseIf CampoPreSelezionato = "Gonioscopia_OD" Or CampoPreSelezionato = "Gonioscopia_OS" Then
                    MenuGonioscopia.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxGonioscopia_OD.MouseClick, AddressOf TextBoxGonioscopia_OD_MouseDown
                    AddHandler TextBoxGonioscopia_OD.MouseClick, AddressOf TextBoxGonioscopia_OD_MouseDown
                    RemoveHandler TextBoxGonioscopia_OS.MouseClick, AddressOf TextBoxGonioscopia_OS_MouseDown
                    AddHandler TextBoxGonioscopia_OS.MouseClick, AddressOf TextBoxGonioscopia_OS_MouseDown
                ElseIf CampoPreSelezionato = "Test_Hess_Lancaster_OD" Or CampoPreSelezionato = "Test_Hess_Lancaster_OS" Then
                    MenuTestHessLancaster.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxTestHessLancaster_OD.MouseClick, AddressOf TextBoxTestHessLancaster_OD_MouseDown
                    AddHandler TextBoxTestHessLancaster_OD.MouseClick, AddressOf TextBoxTestHessLancaster_OD_MouseDown
                    RemoveHandler TextBoxTestHessLancaster_OS.MouseClick, AddressOf TextBoxTestHessLancaster_OS_MouseDown
                    AddHandler TextBoxTestHessLancaster_OS.MouseClick, AddressOf TextBoxTestHessLancaster_OS_MouseDown
                ElseIf String.Equals(CampoPreSelezionato, "OCT_OD", StringComparison.OrdinalIgnoreCase) Or String.Equals(CampoPreSelezionato, "OCT_OS", StringComparison.OrdinalIgnoreCase) Then
                    MenuOCT.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxOCT_OD.MouseClick, AddressOf TextBoxOCT_OD_MouseDown
                    AddHandler TextBoxOCT_OD.MouseClick, AddressOf TextBoxOCT_OD_MouseDown
                    RemoveHandler TextBoxOCT_OS.MouseClick, AddressOf TextBoxOCT_OS_MouseDown
                    AddHandler TextBoxOCT_OS.MouseClick, AddressOf TextBoxOCT_OS_MouseDown
                ElseIf CampoPreSelezionato = "Campo_Visivo_OD" Or CampoPreSelezionato = "Campo_Visivo_OS" Then
                    MenuCampoVisivo.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxCampoVisivo_OD.MouseClick, AddressOf TextBoxCampo_Visivo_OD_MouseDown
                    AddHandler TextBoxCampoVisivo_OD.MouseClick, AddressOf TextBoxCampo_Visivo_OD_MouseDown
                    RemoveHandler TextBoxCampoVisivo_OS.MouseClick, AddressOf TextBoxCampo_Visivo_OS_MouseDown
                    AddHandler TextBoxCampoVisivo_OS.MouseClick, AddressOf TextBoxCampo_Visivo_OS_MouseDown
                ElseIf CampoPreSelezionato = "Topografia_OD" Or CampoPreSelezionato = "Topografia_OS" Then
                    MenuTopografia.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxTopografia_OD.MouseClick, AddressOf TextBoxTopografia_OD_MouseDown
                    AddHandler TextBoxTopografia_OD.MouseClick, AddressOf TextBoxTopografia_OD_MouseDown
                    RemoveHandler TextBoxTopografia_OS.MouseClick, AddressOf TextBoxTopografia_OS_MouseDown
                    AddHandler TextBoxTopografia_OS.MouseClick, AddressOf TextBoxTopografia_OS_MouseDown
                ElseIf CampoPreSelezionato = "Cover_Test_Lontano" Or CampoPreSelezionato = "Cover_Test_Vicino" Then
                    MenuCoverTest.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxCoverTest.MouseClick, AddressOf TextBoxCover_Test_MouseDown
                    AddHandler TextBoxCoverTest.MouseClick, AddressOf TextBoxCover_Test_MouseDown
                    RemoveHandler TextBoxCoverTest2.MouseClick, AddressOf TextBoxCover_Test2_MouseDown
                    AddHandler TextBoxCoverTest2.MouseClick, AddressOf TextBoxCover_Test2_MouseDown
                ElseIf CampoPreSelezionato = "Motilità_Oculo_Estrinseca" Then
                    MenuMotilitàOculoEstrinseca.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxMotilitàOculoEstrinseca.MouseClick, AddressOf TextBoxMotilitàOculoEstrinseca_MouseDown
                    AddHandler TextBoxMotilitàOculoEstrinseca.MouseClick, AddressOf TextBoxMotilitàOculoEstrinseca_MouseDown
                ElseIf CampoPreSelezionato = "Punto_Prossimo_Convergenza" Then
                    MenuPuntoProssimoConvergenza.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxPuntoProssimoConvergenza.MouseClick, AddressOf TextBoxPuntoProssimoConvergenza_MouseDown
                    AddHandler TextBoxPuntoProssimoConvergenza.MouseClick, AddressOf TextBoxPuntoProssimoConvergenza_MouseDown
                ElseIf CampoPreSelezionato = "Lang_II" Then
                    MenuLangII.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxLangII.MouseClick, AddressOf TextBoxLang_II_MouseDown
                    AddHandler TextBoxLangII.MouseClick, AddressOf TextBoxLang_II_MouseDown
                ElseIf CampoPreSelezionato = "Test_Ishihara" Then
                    MenuTestIshihara.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxTestIshihara.MouseClick, AddressOf TextBoxTest_Ishihara_MouseDown
                    AddHandler TextBoxTestIshihara.MouseClick, AddressOf TextBoxTest_Ishihara_MouseDown
                ElseIf CampoPreSelezionato = "Conclusioni" Then
                    MenuConclusioni.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxConclusioni.MouseClick, AddressOf TextBoxConclusioni_MouseDown
                    AddHandler TextBoxConclusioni.MouseClick, AddressOf TextBoxConclusioni_MouseDown
                ElseIf CampoPreSelezionato = "Prescrizioni" Then
                    MenuPrescrizioni.Items.Add(DataGridViewPrecompilati.Item(2, g).Value.ToString)
                    RemoveHandler TextBoxPrescrizione.MouseClick, AddressOf TextBoxPrescrizione_MouseDown
                    AddHandler TextBoxPrescrizione.MouseClick, AddressOf TextBoxPrescrizione_MouseDown
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Builds both tonometric curve grids with 24 hourly columns and exactly one data row, so each
    ''' grid holds one reading per hour of the day.
    ''' </summary>
    Private Sub RiempiDataGridViewCurvaTonometrica()


        ' The prefix is "0" for hours below 10 and empty otherwise, giving two-digit headers. For
        ' example, i = 7 gives "07:00" and i = 15 gives "15:00".
        Dim str As String = "0"
        'Riempie le colonne
        For i As Integer = 0 To 23
            If i < 10 Then
                str = "0"
            Else
                str = ""
            End If
            ' The column name is the hour number itself ("0" to "23"), while the header is the
            ' padded time text. Columns(i) then works by index, because the columns are added in
            ' order starting from 0.
            DataGridViewCurva_tonometrica_OD.Columns.Add(i, str & i & ":00")
            ' DisplayedCells sizes each column to the content of its visible cells, so the 24
            ' columns stay narrow.
            DataGridViewCurva_tonometrica_OD.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Next

        For i As Integer = 0 To 23
            If i < 10 Then
                str = "0"
            Else
                str = ""
            End If
            DataGridViewCurva_tonometrica_OS.Columns.Add(i, str & i & ":00")
            DataGridViewCurva_tonometrica_OS.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Next

        ' Rows.Add(1) appends a single row to each grid.
        DataGridViewCurva_tonometrica_OD.Rows.Add(1)
        DataGridViewCurva_tonometrica_OS.Rows.Add(1)
        ' Turning off AllowUserToAddRows removes the blank new-row line, so each grid keeps
        ' exactly the one row added above.
        DataGridViewCurva_tonometrica_OD.AllowUserToAddRows = False
        DataGridViewCurva_tonometrica_OS.AllowUserToAddRows = False

    End Sub

    ''' <summary>
    ''' Fills the two hour combos with the same 24 labels, "00:00" to "23:00", built the same way as
    ''' the curve grid headers, and selects an initial entry in each.
    ''' </summary>
    Private Sub RiempiComboOra()

        Dim str As String

        '-COMBOBOX-ORA
        ComboBox15.Items.Clear()
        ' This starting value is replaced on the first pass of the loop, so it has no effect on
        ' the labels.
        str = "0"

        For i As Integer = 0 To 23
            If i < 10 Then
                str = "0"
            Else
                str = ""
            End If
            ComboBox15.Items.Add(str & i & ":00")
        Next
        ' The caret is normally at position 0 in a freshly cleared combo, so this usually selects
        ' "00:00".
        ComboBox15.SelectedIndex = ComboBox15.SelectionStart


        '-COMBOBOX 16 -ORA
        ComboBox16.Items.Clear()

        For i As Integer = 0 To 23
            If i < 10 Then
                str = "0"
            Else
                str = ""
            End If
            ComboBox16.Items.Add(str & i & ":00")
        Next
        ' ComboBox16 reuses str from the first loop, which each pass sets again before use.
        ComboBox16.SelectedIndex = ComboBox16.SelectionStart


    End Sub

    ''' <summary>
    ''' Lists the current patient's tonometric curves in two parallel combos:
    ''' ComboBoxCurvaTonometrica holds the display text and ComboBoxCurvaTonometricaID holds each
    ''' row's ID at the same index. Rows are counted first, then read newest first, and the first
    ''' (newest) curve is selected. With no rows, the display combo is disabled instead.
    ''' </summary>
    Private Sub CaricaCurvaTonometrica()

        'Pulisce combo
        ComboBoxCurvaTonometrica.Items.Clear()
        ' Both combos are cleared together so their indexes stay aligned.
        ComboBoxCurvaTonometricaID.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim Sql As Object

        Dim Totali As Integer = 0

        ' The ? placeholder is positional in OleDb. The name given to AddWithValue below is
        ' ignored, and only the order in which parameters are added matters.
        Sql = "SELECT count(*) FROM OC_Curva_tonometrica WHERE IDCliente=?"
        objCommand = New OleDbCommand(Sql, objConnection)
        objCommand.Parameters.AddWithValue("@IDCliente", ID)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Totali = objReader.Item(0)

        'Chiude reader
        objReader.Close()

        ' Totali also sets how many times the loop below calls Read, so the count and the item
        ' query must filter on the same rows.
        If Totali > 0 Then

            ComboBoxCurvaTonometrica.Enabled = True

            'Se sono maggiori di 0 carica tutte le curve tonometriche in ordine decrescente
            Sql = "SELECT * FROM OC_Curva_tonometrica WHERE IDCliente=? ORDER BY Data DESC, ID DESC"
            Dim objCommand1 As OleDbCommand
            Dim objReader1 As OleDbDataReader

            objCommand1 = New OleDbCommand(Sql, objConnection)
            objCommand1.Parameters.AddWithValue("@IDCliente", ID)
            objReader1 = objCommand1.ExecuteReader()

            For g As Integer = 0 To Totali - 1
                objReader1.Read()
                ' The label numbers the curves from 1 in sorted order, followed by the row's third
                ' column. For example, with three curves, the newest one is shown as "(1) "
                ' followed by its value.
                ComboBoxCurvaTonometrica.Items.Add("(" & (g + 1) & ") " & objReader1.Item(2))
                ' The first column goes into the hidden ID combo at the same position as its
                ' label, so index g in either combo refers to the same curve.
                ComboBoxCurvaTonometricaID.Items.Add(objReader1.Item(0))
            Next

            objReader1.Close()

            ' Selecting index 0 picks the newest curve. Selecting it raises SelectedIndexChanged,
            ' even if the combo's previous selection was also 0, because clearing the items reset
            ' it.
            ComboBoxCurvaTonometrica.SelectedIndex = 0

        Else
            ' With no curves, the combo is disabled and shows a placeholder text instead of a
            ' selection.
            ComboBoxCurvaTonometrica.Enabled = False
            ComboBoxCurvaTonometrica.Text = "Nessuna Curva Tonometrica"
            ComboBoxCurvaTonometricaID.Text = "0" 'Se non trova curve tonometriche rende 0 il campo-text ID
        End If


        ' The connection is closed here only on the normal path. An exception thrown earlier in
        ' this method leaves it open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

End Class
