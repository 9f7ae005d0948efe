' Loads single orthoptic test records into date-and-text control pairs, opens right-click menus of
' preset texts on the examination text boxes, builds prescription lines from numeric controls, and
' manages the OC_PreCompilati table of preset texts. All database work shares objConnection. Each
' method opens it only when it is closed and closes it again before returning, so every operation
' starts from a closed connection. The preset editor runs in this order: the search grid fills, a
' double-click copies a row into the edit fields, and TextBoxCampoPrecompilatoID then picks the
' row that update and delete act on. After each change the grid and the context menus are
' refreshed so they match the table.
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Drawing.Imaging
Imports System.Media
Imports System.Drawing.Drawing2D

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

#Region "Pulsanti, Caricamenti, Salvataggio"

    ''' <summary>
    ''' Loads the chosen record as soon as the selection changes. The combo's text is passed on as
    ''' the record ID, so it must hold a numeric ID of OC_Lang_II.
    ''' </summary>
    Private Sub ComboBoxLangIIID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxLangIIID.SelectedIndexChanged

        'DATI LangII 
        CaricaDatiLangII(ComboBoxLangIIID.Text)


    End Sub

    ''' <summary>
    ''' Same pattern as the Lang II combo. The selected text is used as the ID of an
    ''' OC_Test_Ishihara record.
    ''' </summary>
    Private Sub ComboBoxTestIshiharaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxTestIshiharaID.SelectedIndexChanged

        'DATI Test_Ishihara 
        CaricaDatiTestIshihara(ComboBoxTestIshiharaID.Text)


    End Sub

    ''' <summary>
    ''' Same pattern again. The selected text is used as the ID of an OC_Note_Ortottica record,
    ''' which fills the orthoptic notes pair.
    ''' </summary>
    Private Sub ComboBoxNoteOrtotticaID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxNoteOrtotticaID.SelectedIndexChanged

        'DATI NOTE ORTOTTICA
        CaricaDatiNoteOrtottica(ComboBoxNoteOrtotticaID.Text)


    End Sub

#Region "FUNZIONI"

    ''' <summary>
    ''' Reads one OC_Cover_Test record by ID and shows its date and text in the first Cover Test
    ''' pair of controls.
    ''' </summary>
    Private Sub CaricaDatiCoverTest(ByVal IDCoverTest As String)


        ' Opening only when the connection is closed lets the call work whatever state an earlier
        ' step left the shared connection in. The Finally block below closes it again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Cover_Test WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        ' OleDb binds parameters by position to each ?, not by name. The string ID is converted to
        ' an integer when the command runs, so non-numeric text fails at ExecuteReader.
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDCoverTest
        objDataReader = objCommand.ExecuteReader()
        Try
            ' Read is called once, and items 2 and 3 come from that row, so the ID must match a
            ' record. If reading the items throws, the Finally block still closes the reader and
            ' the connection.
            objDataReader.Read()
            ' The indexes follow the column order that SELECT * returns: position 2 holds the date
            ' and position 3 holds the text. Reordering the table's columns would change what
            ' lands here.
            DateTimePickerCoverTest.Value = objDataReader.Item(2)
            TextBoxCoverTest.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            ' Closing here keeps the connection closed between operations, which is the state
            ' every other method in this class checks for before it opens.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Runs the same query on the same table as CaricaDatiCoverTest but fills the second date and
    ''' text pair. This lets two Cover Test records be shown side by side.
    ''' </summary>
    Private Sub CaricaDatiCoverTest2(ByVal IDCoverTest2 As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Cover_Test WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDCoverTest2
        objDataReader = objCommand.ExecuteReader()
        Try
            objDataReader.Read()
            DateTimePickerCoverTest2.Value = objDataReader.Item(2)
            TextBoxCoverTest2.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same read pattern as the Cover Test loaders, against OC_Motilità_Oculo_Estrinseca.
    ''' </summary>
    Private Sub CaricaDatiMotilitàOculoEstrinseca(ByVal IDMotilitàOculoEstrinseca As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Motilità_Oculo_Estrinseca WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDMotilitàOculoEstrinseca
        objDataReader = objCommand.ExecuteReader()
        Try
            objDataReader.Read()
            DateTimePickerMotilitàOculoEstrinseca.Value = objDataReader.Item(2)
            TextBoxMotilitàOculoEstrinseca.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same read pattern, against OC_Punto_Prossimo_Convergenza.
    ''' </summary>
    Private Sub CaricaDatiPuntoProssimoConvergenza(ByVal IDPuntoProssimoConvergenza As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Punto_Prossimo_Convergenza WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDPuntoProssimoConvergenza
        objDataReader = objCommand.ExecuteReader()
        Try
            objDataReader.Read()
            DateTimePickerPuntoProssimoConvergenza.Value = objDataReader.Item(2)
            TextBoxPuntoProssimoConvergenza.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same read pattern, against OC_Lang_II. It is called from the Lang II combo handler.
    ''' </summary>
    Private Sub CaricaDatiLangII(ByVal IDLangII As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Lang_II WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDLangII
        objDataReader = objCommand.ExecuteReader()
        Try
            objDataReader.Read()
            DateTimePickerLangII.Value = objDataReader.Item(2)
            TextBoxLangII.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same read pattern, against OC_Test_Ishihara. It is called from the Ishihara combo handler.
    ''' </summary>
    Private Sub CaricaDatiTestIshihara(ByVal IDTestIshihara As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Test_Ishihara WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDTestIshihara
        objDataReader = objCommand.ExecuteReader()
        Try
            objDataReader.Read()
            DateTimePickerTestIshihara.Value = objDataReader.Item(2)
            TextBoxTestIshihara.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same read pattern, against OC_Note_Ortottica. Its text lands in TextBoxNoteOrtottica.
    ''' </summary>
    Private Sub CaricaDatiNoteOrtottica(ByVal IDNoteOrtottica As String)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim SQLString As Object

        SQLString = "SELECT * FROM OC_Note_Ortottica WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = IDNoteOrtottica
        objDataReader = objCommand.ExecuteReader()
        Try
            objDataReader.Read()
            DateTimePickerNoteOrtottica.Value = objDataReader.Item(2)
            TextBoxNoteOrtottica.Text = objDataReader.Item(3)
        Finally
            objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' The prescription text box can be edited only while the checkbox is ticked. Unticking it
    ''' disables the box but keeps its text.
    ''' </summary>
    Private Sub CheckBoxPrescrizione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxPrescrizione.CheckedChanged

        If CheckBoxPrescrizione.Checked = True Then
            TextBoxPrescrizione.Enabled = True
        Else
            TextBoxPrescrizione.Enabled = False
        End If

    End Sub

#End Region

#Region "ANNESI, CONGIUNTIVA, CORNEA..."

    Private Sub TextBoxAnnesi_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxAnnesi_OD.MouseDown

        ' Focusing first makes the clicked box the focused control by the time the menu opens.
        TextBoxAnnesi_OD.Focus()

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' MousePosition is in screen coordinates, which is what ContextMenuStrip.Show(x,
                ' y) expects, so the menu appears at the cursor.
                MenuAnnesi.Show(MousePosition.X, MousePosition.Y)
        End Select

    End Sub

    Private Sub TextBoxAnnesi_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxAnnesi_OS.MouseDown
        ' From here on, each handler passes its box and its section's menu to MostraMenuCampo. The
        ' OD and OS boxes of a section share one menu.
        MostraMenuCampo(sender, e, MenuAnnesi)
    End Sub

    Private Sub TextBoxCongiuntiva_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCongiuntiva_OD.MouseDown
        MostraMenuCampo(sender, e, MenuCongiuntiva)
    End Sub

    Private Sub TextBoxCongiuntiva_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCongiuntiva_OS.MouseDown
        MostraMenuCampo(sender, e, MenuCongiuntiva)
    End Sub

    Private Sub TextBoxCornea_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCornea_OD.MouseDown
        MostraMenuCampo(sender, e, MenuCornea)
    End Sub

    Private Sub TextBoxCornea_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCornea_OS.MouseDown
        MostraMenuCampo(sender, e, MenuCornea)
    End Sub

    Private Sub TextBoxCamera_anteriore_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCamera_anteriore_OD.MouseDown
        MostraMenuCampo(sender, e, MenuCameraAnteriore)
    End Sub

    Private Sub TextBoxCamera_anteriore_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCamera_anteriore_OS.MouseDown
        MostraMenuCampo(sender, e, MenuCameraAnteriore)
    End Sub

    Private Sub TextBoxIride_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxIride_OD.MouseDown
        MostraMenuCampo(sender, e, MenuIride)
    End Sub

    Private Sub TextBoxIride_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxIride_OS.MouseDown
        MostraMenuCampo(sender, e, MenuIride)
    End Sub

    Private Sub TextBoxPupilla_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxPupilla_OD.MouseDown
        MostraMenuCampo(sender, e, MenuPupilla)
    End Sub

    Private Sub TextBoxPupilla_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxPupilla_OS.MouseDown
        MostraMenuCampo(sender, e, MenuPupilla)
    End Sub

    Private Sub TextBoxCristallino_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCristallino_OD.MouseDown
        MostraMenuCampo(sender, e, MenuCristallino)
    End Sub

    Private Sub TextBoxCristallino_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCristallino_OS.MouseDown
        MostraMenuCampo(sender, e, MenuCristallino)
    End Sub

    Private Sub TextBoxFundus_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxFundus_OD.MouseDown
        MostraMenuCampo(sender, e, MenuFundus)
    End Sub

    Private Sub TextBoxFundus_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxFundus_OS.MouseDown
        MostraMenuCampo(sender, e, MenuFundus)
    End Sub

    Private Sub TextBoxGonioscopia_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxGonioscopia_OD.MouseDown
        MostraMenuCampo(sender, e, MenuGonioscopia)
    End Sub

    Private Sub TextBoxGonioscopia_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxGonioscopia_OS.MouseDown
        MostraMenuCampo(sender, e, MenuGonioscopia)
    End Sub

    Private Sub TextBoxTestHessLancaster_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxTestHessLancaster_OD.MouseDown
        MostraMenuCampo(sender, e, MenuTestHessLancaster)
    End Sub

    Private Sub TextBoxTestHessLancaster_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxTestHessLancaster_OS.MouseDown
        MostraMenuCampo(sender, e, MenuTestHessLancaster)
    End Sub

    Private Sub TextBoxOCT_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxOCT_OD.MouseDown
        MostraMenuCampo(sender, e, MenuOCT)
    End Sub

    Private Sub TextBoxOCT_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxOCT_OS.MouseDown
        MostraMenuCampo(sender, e, MenuOCT)
    End Sub

    Private Sub TextBoxCampo_Visivo_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCampoVisivo_OD.MouseDown
        MostraMenuCampo(sender, e, MenuCampoVisivo)
    End Sub

    Private Sub TextBoxCampo_Visivo_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCampoVisivo_OS.MouseDown
        MostraMenuCampo(sender, e, MenuCampoVisivo)
    End Sub

    Private Sub TextBoxTopografia_OD_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxTopografia_OD.MouseDown
        MostraMenuCampo(sender, e, MenuTopografia)
    End Sub

    Private Sub TextBoxTopografia_OS_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxTopografia_OS.MouseDown
        MostraMenuCampo(sender, e, MenuTopografia)
    End Sub

    ''' <summary>
    ''' Both Cover Test boxes use MenuCoverTest. This matches AggiornaMenu, where both Cover_Test
    ''' names feed that same menu.
    ''' </summary>
    Private Sub TextBoxCover_Test_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCoverTest.MouseDown
        MostraMenuCampo(sender, e, MenuCoverTest)
    End Sub

    Private Sub TextBoxCover_Test2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxCoverTest2.MouseDown
        MostraMenuCampo(sender, e, MenuCoverTest)
    End Sub

    Private Sub TextBoxMotilitàOculoEstrinseca_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxMotilitàOculoEstrinseca.MouseDown
        MostraMenuCampo(sender, e, MenuMotilitàOculoEstrinseca)
    End Sub

    Private Sub TextBoxPuntoProssimoConvergenza_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxPuntoProssimoConvergenza.MouseDown
        MostraMenuCampo(sender, e, MenuPuntoProssimoConvergenza)
    End Sub

    Private Sub TextBoxLang_II_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxLangII.MouseDown
        MostraMenuCampo(sender, e, MenuLangII)
    End Sub

    Private Sub TextBoxTest_Ishihara_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxTestIshihara.MouseDown
        MostraMenuCampo(sender, e, MenuTestIshihara)
    End Sub

    Private Sub TextBoxConclusioni_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxConclusioni.MouseDown
        MostraMenuCampo(sender, e, MenuConclusioni)
    End Sub

    Private Sub TextBoxPrescrizione_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBoxPrescrizione.MouseDown
        MostraMenuCampo(sender, e, MenuPrescrizioni)
    End Sub

    Private Sub TextBoxPatologie_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Forwards the click to the MouseDown handler of the same box, so a click gets the same
        ' focus-and-menu behaviour.
        TextBoxPatologie_MouseDown(sender, e)
    End Sub

    ''' <summary>
    ''' As for TextBoxAnnesi_OD: the box gets focus, and a right click opens the section's menu of
    ''' ready-made texts at the cursor.
    ''' </summary>
    Private Sub MostraMenuCampo(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal menu As ContextMenuStrip)
        ' The cast requires every box wired to this helper to be a Control. Any other sender would
        ' throw here.
        CType(sender, Control).Focus()
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                menu.Show(MousePosition.X, MousePosition.Y)
        End Select
    End Sub

    Private Sub TextBoxAnnesi_OD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAnnesi_OD.TextChanged, TextBoxAnnesi_OS.TextChanged, TextBoxCongiuntiva_OD.TextChanged

    End Sub

#End Region

#Region "JOLLY"

    ''' <summary>
    ''' Appends one prescription item to TextBoxPrescrizione from the drug combo and the drops,
    ''' times and days counters. Italian word endings are chosen by count.
    ''' </summary>
    Private Sub Button91_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button91.Click

        ' These suffixes complete "gocc", "volt" and "giorn". A count of 1 gives goccia, volta and
        ' giorno, and anything above 1 gives gocce, volte and giorni.
        Dim GocceYY As String
        GocceYY = "ia"
        ' Only counts above 1 switch to the plural. With Gocce=2, Volte=3 and Giorni=7 the dosage
        ' reads "S: 2 gocce 3 volte al dì per 7 giorni.", while Gocce=1 gives "1 goccia".
        If NumericUpDownGocce.Value > 1 Then
            GocceYY = "e"
        End If

        Dim VolteKK As String
        VolteKK = "a"
        If NumericUpDownVolte.Value > 1 Then
            VolteKK = "e"
        End If

        Dim GiorniJJ As String
        GiorniJJ = "o"
        If NumericUpDownGiorni.Value > 1 Then
            GiorniJJ = "i"
        End If

        Dim VIRGOLETTAKK As String
        VIRGOLETTAKK = ""
        ' The leading line break is added only when TextBoxPrescrizione is not empty.
        If TextBoxPrescrizione.Text <> "" Then
            VIRGOLETTAKK = vbCrLf
        End If

        ' With RadioButton10 checked, the button starts a new item with a heading, an "R:" drug
        ' line and an "S:" dosage line. Otherwise it continues the last item with a "poi" step.
        If RadioButton10.Checked = True Then

            If CheckBoxOcchioPrescrizione.Checked = True Then

                ' When the eye checkbox is ticked, its own caption is written into the heading,
                ' for example "Si consiglia in " followed by that caption.
                TextBoxPrescrizione.Text &= VIRGOLETTAKK & "Si consiglia in " & CheckBoxOcchioPrescrizione.Text & vbCrLf
            Else
                TextBoxPrescrizione.Text &= VIRGOLETTAKK & "Si consiglia " & vbCrLf
            End If

            ' The drug line takes whatever text ComboBoxProntuario shows, typed or selected.
            TextBoxPrescrizione.Text &= "R: " & ComboBoxProntuario.Text & vbCrLf
            If CheckBoxOcchioPrescrizione.Checked = True Then
                ' The drops count is used only for eye use. Without the eye checkbox the dosage
                ' says oral intake instead of a number of drops.
                TextBoxPrescrizione.Text &= "S: " & NumericUpDownGocce.Value & " gocc" & GocceYY
            Else

                TextBoxPrescrizione.Text &= "S: Assunzione orale "
            End If

            TextBoxPrescrizione.Text &= " " & NumericUpDownVolte.Value & " volt" & VolteKK & " al dì per "
            TextBoxPrescrizione.Text &= NumericUpDownGiorni.Value & " giorn" & GiorniJJ & "."
        Else

            ' The continuation never uses the leading line break. It joins " poi " to the end of
            ' the existing text, so it reads as the next phase of the item above.
            TextBoxPrescrizione.Text &= " poi " & vbCrLf

            If CheckBoxOcchioPrescrizione.Checked = True Then


                TextBoxPrescrizione.Text &= NumericUpDownGocce.Value & " gocc" & GocceYY
            Else
                TextBoxPrescrizione.Text &= " Assunzione orale "
            End If

            TextBoxPrescrizione.Text &= " " & NumericUpDownVolte.Value & " volt" & VolteKK & " al dì per "
            TextBoxPrescrizione.Text &= NumericUpDownGiorni.Value & " giorn" & GiorniJJ & "."

        End If

    End Sub

#End Region

#Region "PERSONALIZZA CAMPI PRECOMPILATI"

    ''' <summary>
    ''' The grid is refilled first so that the highlight pass works on the fresh rows.
    ''' </summary>
    Private Sub Button88_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button88.Click

        RiempiGrigliaCampiPrecompilati()
        EvidenziaLineaPrecompilati()

    End Sub

    ''' <summary>
    ''' Paints every row white, then paints the current row yellow, so exactly one row stands out.
    ''' The RowCount guard skips an empty grid, where CurrentRow would have nothing to point to.
    ''' </summary>
    Private Sub EvidenziaLineaPrecompilati()


        If DataGridViewPrecompilati.RowCount > 0 Then
            For ii As Integer = 0 To DataGridViewPrecompilati.RowCount - 1
                DataGridViewPrecompilati.Rows(ii).DefaultCellStyle.BackColor = Color.White
            Next
            DataGridViewPrecompilati.CurrentRow.DefaultCellStyle.BackColor = Color.Yellow
        End If

    End Sub

    ''' <summary>
    ''' Counts the matching preset texts, adds that many empty rows, then copies ID, field name and
    ''' text into grid columns 0 to 2. The optional filters come from the two search checkboxes.
    ''' </summary>
    Private Sub RiempiGrigliaCampiPrecompilati()

        DataGridViewPrecompilati.Rows.Clear()

        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader

        Dim AddWhere As String
        Dim AddWhere2 As String
        AddWhere2 = " AND 1"
        ' " AND 1" is a condition that is always true. It is used as filler so the WHERE clause
        ' stays valid whether or not each filter is switched on.
        AddWhere = " AND 1 "

        If CheckBoxRicercaCampi.Checked = True Then
            AddWhere = " AND Campo=? "
        End If
        If CheckBoxRicercaCampiTesto.Checked = True Then
            AddWhere2 = " AND Testo LIKE ? "
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Quanti As Integer
        ' With both filters on, the SQL becomes "SELECT Count(*) FROM OC_PreCompilati WHERE 1  AND
        ' Testo LIKE ?  AND Campo=? ". The Testo placeholder comes before the Campo one.
        Dim SQLString As Object = "SELECT Count(*) FROM OC_PreCompilati WHERE 1 " & AddWhere2 & AddWhere
        objCommand = New OleDbCommand(SQLString, objConnection)
        ' AggiungiParametriRicerca adds Testo before Campo, matching the placeholder order above.
        ' OleDb binds by position, so swapping either would pair each value with the wrong column.
        AggiungiParametriRicerca(objCommand)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        ' The count sizes the grid before any row is read. It is read as a whole number, so an
        ' empty match gives 0 and skips the fill below.
        Quanti = objDataReader.Item(0)
        objDataReader.Close()


        If Quanti > 0 Then

            ' Adds Quanti blank rows at once. The loop then writes into them by index instead of
            ' adding rows one at a time.
            DataGridViewPrecompilati.Rows.Add(Quanti)

            ' Uses the same WHERE text and a fresh set of parameters as the count, so both queries
            ' select the same rows.
            SQLString = "SELECT * FROM OC_PreCompilati WHERE 1 " & AddWhere2 & AddWhere


            Dim Comando As OleDbCommand = New OleDbCommand(SQLString, objConnection)
            AggiungiParametriRicerca(Comando)
            Dim Lettore As OleDbDataReader = Comando.ExecuteReader()

            For pippo As Integer = 0 To Quanti - 1
                Lettore.Read()
                ' Columns 0, 1 and 2 hold what the double-click handler later reads back as ID,
                ' field name and preset text.
                DataGridViewPrecompilati.Item(0, pippo).Value = Lettore(0)
                DataGridViewPrecompilati.Item(1, pippo).Value = Lettore(1)
                DataGridViewPrecompilati.Item(2, pippo).Value = Lettore(2)

            Next

            Lettore.Close()

        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' A fresh command needs its own parameters, so this runs once for the count query and once for
    ''' the select. The Testo value is wrapped in % signs, so "abc" becomes "%abc%" and matches it
    ''' anywhere in the text.
    ''' </summary>
    Private Sub AggiungiParametriRicerca(ByVal Comando As OleDbCommand)

        If CheckBoxRicercaCampiTesto.Checked = True Then
            Comando.Parameters.AddWithValue("@Testo", "%" & TextBoxRicercaCampiTesto.Text & "%")
        End If
        If CheckBoxRicercaCampi.Checked = True Then
            Comando.Parameters.AddWithValue("@Campo", ComboBoxRicercaCampi.Text)
        End If

    End Sub


    ''' <summary>
    ''' Marking every key press as handled blocks typing, so the field name can only come from the
    ''' list items.
    ''' </summary>
    Private Sub ComboBoxRicercaCampi_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxRicercaCampi.KeyPress

        e.Handled = True

    End Sub

    Private Sub ComboBoxRicercaCampi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxRicercaCampi.SelectedIndexChanged

    End Sub


    Private Sub DataGridViewPrecompilati_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewPrecompilati.CellClick

        EvidenziaLineaPrecompilati()

    End Sub

    ''' <summary>
    ''' Copies the current row into the edit fields. The ID text box then decides which record
    ''' Modifica and Elimina act on.
    ''' </summary>
    Private Sub DataGridViewPrecompilati_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewPrecompilati.CellDoubleClick


        TextBoxCampoPrecompilatoID.Text = DataGridViewPrecompilati.Item(0, DataGridViewPrecompilati.CurrentRow.Index).Value
        TextBoxPrecompilati.Text = DataGridViewPrecompilati.Item(2, DataGridViewPrecompilati.CurrentRow.Index).Value
        ComboBoxSelezioneCampi.Text = DataGridViewPrecompilati.Item(1, DataGridViewPrecompilati.CurrentRow.Index).Value

    End Sub

    ''' <summary>
    ''' Inserts the edited text as a new preset, refreshes the grid, takes the new row's ID, and
    ''' appends the text to the live menu without reloading all menus.
    ''' </summary>
    Private Sub Button87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button87.Click

        If MsgBox("Inserire il nuovo campo precompilato?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        InserisciNuovoCampo()
        RiempiGrigliaCampiPrecompilati()
        ' The new ID is read back after the insert, so a later update or delete in this session
        ' targets the row just added.
        TextBoxCampoPrecompilatoID.Text = RicavaIDCampoPrecompilato()
        AggiornaMenu(ComboBoxSelezioneCampi.Text)
        SaveOperazioni("Campo Precompilato (" & ComboBoxSelezioneCampi.Text & ") Inserito.")


        MsgBox("Campo Inserito.", vbInformation)

    End Sub

    ''' <summary>
    ''' Returns the highest ID in OC_PreCompilati. Right after InserisciNuovoCampo that is taken as
    ''' the new row's ID. The function has no declared type, so the Integer comes back as Object.
    ''' </summary>
    Public Function RicavaIDCampoPrecompilato()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim IDTrovato As Integer
        Dim SQLString As Object
        SQLString = "SELECT MAX(ID) FROM OC_PreCompilati"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        ' On an empty table MAX returns a null, which cannot be assigned to an Integer, so this
        ' step needs at least one row.
        IDTrovato = objDataReader.Item(0)
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Return IDTrovato

    End Function

    ''' <summary>
    ''' Adds one row with the chosen field name and the preset text. The values bind by position to
    ''' the two placeholders in the order Campo, Testo.
    ''' </summary>
    Private Sub InserisciNuovoCampo()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataAdapter As OleDbDataAdapter
        Dim SQLString As Object
        SQLString = "INSERT INTO OC_PreCompilati (Campo, Testo) VALUES "
        SQLString &= "(?, ?)"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.AddWithValue("@Campo", ComboBoxSelezioneCampi.Text)
        objCommand.Parameters.AddWithValue("@Testo", TextBoxPrecompilati.Text)
        ' ExecuteScalar here only runs the insert. The table change is what matters, not the
        ' assigned result.
        objDataAdapter = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub ComboBoxSelezioneCampi_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxSelezioneCampi.KeyPress

        e.Handled = True

    End Sub

    ''' <summary>
    ''' Panel37 shows only for the field name "Prescrizioni". Any other name hides it.
    ''' </summary>
    Private Sub ComboBoxSelezioneCampi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxSelezioneCampi.SelectedIndexChanged

        If ComboBoxSelezioneCampi.Text = "Prescrizioni" Then
            Panel37.Visible = True
        Else
            Panel37.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Updates the row picked by the ID box, then clears and refills every menu from scratch. This
    ''' is needed because the old text may already sit in a menu, and appending alone would keep it.
    ''' </summary>
    Private Sub Button86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button86.Click

        If MsgBox("Modificare il campo precompilato?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        ModificaCampoPrecompilato()
        RiempiGrigliaCampiPrecompilati()
        ResettaMenuCampi()
        RiempiMenuPersonalizzati()
        SaveOperazioni("Campo Precompilato (" & ComboBoxSelezioneCampi.Text & ") Modificato.")

        MsgBox("Campo Modificato.", vbInformation)

    End Sub

    ''' <summary>
    ''' The three parameters bind by position to Campo, Testo and ID in that order. The ID comes
    ''' from the text box filled by a grid double-click or by the last insert.
    ''' </summary>
    Private Sub ModificaCampoPrecompilato()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataAdapter As OleDbDataAdapter

        Dim SQLString As Object
        SQLString = "UPDATE OC_PreCompilati SET Campo=?, Testo=? WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.AddWithValue("@Campo", ComboBoxSelezioneCampi.Text)
        objCommand.Parameters.AddWithValue("@Testo", TextBoxPrecompilati.Text)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = TextBoxCampoPrecompilatoID.Text
        objDataAdapter = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Adds the current preset text to the one menu that serves the given field name. The OD and OS
    ''' names of a section map to the same shared menu.
    ''' </summary>
    Private Sub AggiornaMenu(ByVal NomeMenu As String)

        Select Case NomeMenu

            Case "Annesi_OD", "Annesi_OS"

                MenuAnnesi.Items.Add(TextBoxPrecompilati.Text)

            Case "Congiuntiva_OD", "Congiuntiva_OS"

                MenuCongiuntiva.Items.Add(TextBoxPrecompilati.Text)

            Case "Cornea_OD", "Cornea_OS"

                MenuCornea.Items.Add(TextBoxPrecompilati.Text)

            Case "Camera_Anteriore_OD", "Camera_Anteriore_OS"

                MenuCameraAnteriore.Items.Add(TextBoxPrecompilati.Text)

            Case "Iride_OD", "Iride_OS"

                MenuIride.Items.Add(TextBoxPrecompilati.Text)

            Case "Pupilla_OD", "Pupilla_OS"

                MenuPupilla.Items.Add(TextBoxPrecompilati.Text)

            Case "Cristallino_OD", "Cristallino_OS"

                MenuCristallino.Items.Add(TextBoxPrecompilati.Text)

            Case "Fundus_OD", "Fundus_OS"

                MenuFundus.Items.Add(TextBoxPrecompilati.Text)

            Case "Gonioscopia_OD", "Gonioscopia_OS"

                MenuGonioscopia.Items.Add(TextBoxPrecompilati.Text)

            Case "Test_Hess_Lancaster_OD", "Test_Hess_Lancaster_OS"

                MenuTestHessLancaster.Items.Add(TextBoxPrecompilati.Text)

            ' Both capitalisations of the OCT names are listed, and all four feed MenuOCT.
            Case "OCT_OD", "OCT_OS", "Oct_OD", "Oct_OS"

                MenuOCT.Items.Add(TextBoxPrecompilati.Text)

            Case "Campo_Visivo_OD", "Campo_Visivo_OS"

                MenuCampoVisivo.Items.Add(TextBoxPrecompilati.Text)

            Case "Topografia_OD", "Topografia_OS"

                MenuTopografia.Items.Add(TextBoxPrecompilati.Text)

            ' The distance and near Cover Test names both add to MenuCoverTest, so both Cover Test
            ' boxes offer the same texts.
            Case "Cover_Test_Lontano"

                MenuCoverTest.Items.Add(TextBoxPrecompilati.Text)

            Case "Cover_Test_Vicino"

                MenuCoverTest.Items.Add(TextBoxPrecompilati.Text)

            Case "Motilità_Oculo_Estrinseca"

                MenuMotilitàOculoEstrinseca.Items.Add(TextBoxPrecompilati.Text)

            Case "Punto_Prossimo_Convergenza"

                MenuPuntoProssimoConvergenza.Items.Add(TextBoxPrecompilati.Text)

            Case "Lang_II"

                MenuLangII.Items.Add(TextBoxPrecompilati.Text)

            Case "Test_Ishihara"

                MenuTestIshihara.Items.Add(TextBoxPrecompilati.Text)

            Case "Conclusioni"

                MenuConclusioni.Items.Add(TextBoxPrecompilati.Text)

            Case "Prescrizioni"

                ' A name outside this list falls through the Select and adds nothing to any menu.
                MenuPrescrizioni.Items.Add(TextBoxPrecompilati.Text)

        End Select

    End Sub

    ''' <summary>
    ''' Deletes the row picked by the ID box, resets the ID to "0", and rebuilds the grid and every
    ''' menu from the table.
    ''' </summary>
    Private Sub Button85_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button85.Click

        If MsgBox("Eliminare il campo precompilato?", vbYesNo) = MsgBoxResult.No Then Exit Sub

        ' The field name is saved before the combo is cleared below, so the log entry can still
        ' name the field that was deleted.
        Dim NomeCampoEliminato As String = ComboBoxSelezioneCampi.Text
        EliminaCampoPrecompilato()
        ' After the delete the box no longer points to a real row. Resetting it to "0" keeps a
        ' later update or delete from reusing the removed ID.
        TextBoxCampoPrecompilatoID.Text = "0"
        RiempiGrigliaCampiPrecompilati()

        ResettaMenuCampi()
        RiempiMenuPersonalizzati()
        ComboBoxSelezioneCampi.Text = ""
        TextBoxPrecompilati.Text = ""
        SaveOperazioni("Campo Precompilato (" & NomeCampoEliminato & ") Eliminato.")

        MsgBox("Campo Eliminato.", vbInformation)

    End Sub

    ''' <summary>
    ''' Removes the single row whose ID is in TextBoxCampoPrecompilatoID. Non-numeric text fails
    ''' when the integer parameter is converted at execution.
    ''' </summary>
    Private Sub EliminaCampoPrecompilato()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim objDataAdapter As OleDbDataAdapter

        Dim SQLString As Object
        SQLString = "DELETE * FROM OC_PreCompilati WHERE ID=?"
        objCommand = New OleDbCommand(SQLString, objConnection)
        objCommand.Parameters.Add("@ID", OleDbType.Integer).Value = TextBoxCampoPrecompilatoID.Text
        objDataAdapter = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    ''' <summary>
    ''' Refills the three eye-choice combos with the same three items: OD, OS and OO. Clearing first
    ''' prevents duplicates when the method runs again.
    ''' </summary>
    Private Sub RiempiComboboxOcchio()

        ComboBoxOcchio.Items.Clear()
        ComboBoxOcchiPatologia.Items.Clear()
        ComboBoxOcchiCampoPrecompilato.Items.Clear()
        ComboBoxOcchio.Items.Add("OD")
        ComboBoxOcchio.Items.Add("OS")
        ComboBoxOcchio.Items.Add("OO")
        ComboBoxOcchiPatologia.Items.Add("OD")
        ComboBoxOcchiPatologia.Items.Add("OS")
        ComboBoxOcchiPatologia.Items.Add("OO")
        ComboBoxOcchiCampoPrecompilato.Items.Add("OD")
        ComboBoxOcchiCampoPrecompilato.Items.Add("OS")
        ComboBoxOcchiCampoPrecompilato.Items.Add("OO")

        ' SelectedIndex is set from SelectionStart, the caret position in the combo's edit area.
        ' With the caret at 0, the first item, OD, is selected.
        ComboBoxOcchio.SelectedIndex = ComboBoxOcchio.SelectionStart
        ComboBoxOcchiPatologia.SelectedIndex = ComboBoxOcchiPatologia.SelectionStart
        ComboBoxOcchiCampoPrecompilato.SelectedIndex = ComboBoxOcchiCampoPrecompilato.SelectionStart


    End Sub


#End Region

End Class
