' Backs the patient form's pick-lists, grids and small save actions. Context-menu handlers copy
' the clicked item's text into whichever listed text box has focus. Double-clicking a pathology
' row loads that row's check-box flags from OC_Patologie, then one field's text. Drug combos are
' filled lazily on first mouse-over. Stamp and near cover test records are written with positional
' OleDb parameters. Each database method opens the shared objConnection only when it is closed and
' closes it at the end, so on the normal path every call leaves it closed for the next one.
Imports System.Data.OleDb
Imports System.Data
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.IO.Compression

Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

#Region "Controlli Menu"
    ''' <summary>
    ''' The menu does not know which box opened it, so the Focused test picks the target. Only one
    ''' control can hold focus, so at most one box changes. The item's text replaces the box's text
    ''' rather than being appended. If none of the listed boxes has focus, the click does nothing.
    ''' </summary>
    Private Sub MenuOCTClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuOCT.ItemClicked
        If TextBoxOCT_OD.Focused Then
            TextBoxOCT_OD.Text = e.ClickedItem.Text
        End If
        If TextBoxOCT_OS.Focused Then
            TextBoxOCT_OS.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub
    ''' <summary>
    ''' Same focus rule as the OCT menu, applied to the two visual field boxes and TextBoxPatologie.
    ''' </summary>
    Private Sub MenuCampo_VisivoClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuCampoVisivo.ItemClicked
        If TextBoxCampoVisivo_OD.Focused Then
            TextBoxCampoVisivo_OD.Text = e.ClickedItem.Text
        End If
        If TextBoxCampoVisivo_OS.Focused Then
            TextBoxCampoVisivo_OS.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    Private Sub MenuTopografiaClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuTopografia.ItemClicked
        If TextBoxTopografia_OD.Focused Then
            TextBoxTopografia_OD.Text = e.ClickedItem.Text
        End If
        If TextBoxTopografia_OS.Focused Then
            TextBoxTopografia_OS.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub
    ''' <summary>
    ''' Both cover test boxes share this one menu, and the focused box decides which one receives
    ''' the item.
    ''' </summary>
    Private Sub MenuCover_TestClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuCoverTest.ItemClicked
        If TextBoxCoverTest.Focused Then
            TextBoxCoverTest.Text = e.ClickedItem.Text
        End If
        If TextBoxCoverTest2.Focused Then
            TextBoxCoverTest2.Text = e.ClickedItem.Text
        End If

        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    ''' <summary>
    ''' This menu has a single exam box, so only that box or TextBoxPatologie can receive the item.
    ''' </summary>
    Private Sub MenuMotiliàOculoEstrinsecaClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuMotilitàOculoEstrinseca.ItemClicked
        If TextBoxMotilitàOculoEstrinseca.Focused Then
            TextBoxMotilitàOculoEstrinseca.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    Private Sub MenuPuntoProssimoConvergenzaClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuPuntoProssimoConvergenza.ItemClicked
        If TextBoxPuntoProssimoConvergenza.Focused Then
            TextBoxPuntoProssimoConvergenza.Text = e.ClickedItem.Text
        End If

        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    Private Sub MenuLangIIClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuLangII.ItemClicked
        If TextBoxLangII.Focused Then
            TextBoxLangII.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    Private Sub MenuTestIshiharaClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuTestIshihara.ItemClicked
        If TextBoxTestIshihara.Focused Then
            TextBoxTestIshihara.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    Private Sub MenuConclusioniClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuConclusioni.ItemClicked
        If TextBoxConclusioni.Focused Then
            TextBoxConclusioni.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub

    ''' <summary>
    ''' The same for the menus of the objective exam and of the other exams: the clicked text goes
    ''' into the eye's box of the menu that has focus, or into TextBoxPatologie.
    ''' </summary>
    Private Sub MenuEsamiClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuAnnesi.ItemClicked, MenuCongiuntiva.ItemClicked, MenuCornea.ItemClicked, MenuCameraAnteriore.ItemClicked, MenuIride.ItemClicked, MenuPupilla.ItemClicked, MenuCristallino.ItemClicked, MenuFundus.ItemClicked, MenuGonioscopia.ItemClicked, MenuTestHessLancaster.ItemClicked
        ' The array holds the boxes of all ten menus in the Handles list. Any one of those menus
        ' can therefore write into any focused box in the array. For example, a Cornea item
        ' clicked while TextBoxIride_OD has focus lands in TextBoxIride_OD. A menu added to
        ' Handles needs its boxes added here too.
        For Each Casella As TextBox In New TextBox() {TextBoxAnnesi_OD, TextBoxAnnesi_OS, TextBoxCongiuntiva_OD, TextBoxCongiuntiva_OS, TextBoxCornea_OD, TextBoxCornea_OS, TextBoxCamera_anteriore_OD, TextBoxCamera_anteriore_OS, TextBoxIride_OD, TextBoxIride_OS,
                                                       TextBoxPupilla_OD, TextBoxPupilla_OS, TextBoxCristallino_OD, TextBoxCristallino_OS, TextBoxFundus_OD, TextBoxFundus_OS, TextBoxGonioscopia_OD, TextBoxGonioscopia_OS, TextBoxTestHessLancaster_OD, TextBoxTestHessLancaster_OS, TextBoxPatologie}
            If Casella.Focused Then
                Casella.Text = e.ClickedItem.Text
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same focus rule as the other menus, for the prescription box.
    ''' </summary>
    Private Sub MenuPrescrizioniClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuPrescrizioni.ItemClicked
        If TextBoxPrescrizione.Focused Then
            TextBoxPrescrizione.Text = e.ClickedItem.Text
        End If
        If TextBoxPatologie.Focused Then
            TextBoxPatologie.Text = e.ClickedItem.Text
        End If
    End Sub


#End Region

    ''' <summary>
    ''' CaricaProntuario is called only while the combo has no items, so once it holds items, later
    ''' mouse-overs skip the load. If the combo stays empty, every mouse-over calls the loader
    ''' again.
    ''' </summary>
    Private Sub ComboBoxProntuario_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxProntuario.MouseEnter
        If ComboBoxProntuario.Items.Count = 0 Then
            CaricaProntuario()
        End If
    End Sub

    Private Sub ComboBoxProntuario_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxProntuario.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same lazy check, keyed on this combo's own item count.
    ''' </summary>
    Private Sub ComboBoxFarmacoPatologia_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxFarmacoPatologia.MouseEnter
        If ComboBoxFarmacoPatologia.Items.Count = 0 Then
            CaricaProntuario()
        End If
    End Sub

#Region "GridView Click"
    ''' <summary>
    ''' Every single click re-runs EvidenziaLineaProntuario, so highlighting follows the current
    ''' cell.
    ''' </summary>
    Private Sub DataGridViewProntuario_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProntuario.CellClick
        EvidenziaLineaProntuario()
    End Sub

    Private Sub DataGridViewProntuario_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProntuario.CellContentClick
    End Sub

    Private Sub DataGridViewProntuario_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProntuario.CellDoubleClick
        ' Cell 0 of the current row goes to the ID box and cell 1 to the name box. The row comes
        ' from CurrentRow, not from e.RowIndex.
        TextBoxIDProntuario.Text = DataGridViewProntuario(0, DataGridViewProntuario.CurrentRow.Index).Value
        TextBoxProntuario.Text = DataGridViewProntuario(1, DataGridViewProntuario.CurrentRow.Index).Value
    End Sub
#End Region

#Region "Grid"
    Private Sub DataGridViewPatologie_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewPatologie.CellClick
        ' Every single click on the pathology grid re-runs EvidenziaLineaPatologie.
        EvidenziaLineaPatologie()
    End Sub

    Private Sub DataGridViewPatologie_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewPatologie.CellContentClick
    End Sub

    Private Sub DataGridViewPatologie_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewPatologie.CellDoubleClick
        ' The prompt shows the name from cell 1. Answering No returns before anything on the form
        ' changes.
        If MsgBox("Caricare la Patologia " & DataGridViewPatologie(1, DataGridViewPatologie.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Nuova runs before the row's values are copied, so nothing it sets can overwrite the ID,
        ' the name or the flags loaded below.
        Nuova()
        TextBoxPrescrizioneID.Text = DataGridViewPatologie(0, DataGridViewPatologie.CurrentRow.Index).Value
        TextBoxPatologiaNome.Text = DataGridViewPatologie(1, DataGridViewPatologie.CurrentRow.Index).Value
        ' NomePatologia keeps a copy of the loaded name alongside the text box.
        NomePatologia = TextBoxPatologiaNome.Text
        ' The ID is passed as text, and CaricaDati converts it with CInt.
        CaricaDati(TextBoxPrescrizioneID.Text)
        ' The field text is loaded only for a real ID, so "0" and empty are skipped.
        ' ComboBoxCampoPatologia's text chooses which field is copied into TextBoxPatologie.
        If TextBoxPrescrizioneID.Text <> "0" And TextBoxPrescrizioneID.Text <> "" Then CaricaCampo(ComboBoxCampoPatologia.Text, TextBoxPrescrizioneID.Text)
    End Sub

    ''' <summary>
    ''' Reads one OC_Patologie row and sets each check box from one column by ordinal position. Only
    ''' the exact value "S" checks a box. Any other value, including DBNull (whose ToString is
    ''' empty), unchecks it. ID is untyped, so a non-numeric value makes CInt throw.
    ''' </summary>
    Private Sub CaricaDati(ByVal ID)
        Dim ComandoSql As String
        Dim oCmd As OleDbCommand
        Dim oReader As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Because of SELECT *, the ordinals below depend on the table's column order. Inserting or
        ' reordering a column shifts every index.
        ComandoSql = "SELECT *FROM  OC_Patologie WHERE ID=?"
        oCmd = New OleDbCommand(ComandoSql, objConnection)
        oCmd.Parameters.AddWithValue("?", CInt(ID))
        oReader = oCmd.ExecuteReader()
        oReader.Read()

        ' The flags sit at odd ordinals. The right-eye block runs from 1 to 25 and the left-eye
        ' block from 27 to 51, so each exam's second flag is 26 places after its first. For
        ' example, Annesi_OD is at 1 and Annesi_OS at 27.
        If oReader(1).ToString = "S" Then
            Me.CheckBoxAnnesi_OD.Checked = True
        Else
            Me.CheckBoxAnnesi_OD.Checked = False
        End If

        If oReader(3).ToString = "S" Then
            Me.CheckBoxCongiuntiva_OD.Checked = True
        Else
            Me.CheckBoxCongiuntiva_OD.Checked = False
        End If

        If oReader(5).ToString = "S" Then
            Me.CheckBoxCornea_OD.Checked = True
        Else
            Me.CheckBoxCornea_OD.Checked = False
        End If

        If oReader(7).ToString = "S" Then
            Me.CheckBoxCamera_Anteriore_OD.Checked = True
        Else
            Me.CheckBoxCamera_Anteriore_OD.Checked = False
        End If

        If oReader(9).ToString = "S" Then
            Me.CheckBoxIride_OD.Checked = True
        Else
            Me.CheckBoxIride_OD.Checked = False
        End If

        If oReader(11).ToString = "S" Then
            Me.CheckBoxPupilla_OD.Checked = True
        Else
            Me.CheckBoxPupilla_OD.Checked = False
        End If

        If oReader(13).ToString = "S" Then
            Me.CheckBoxCristallino_OD.Checked = True
        Else
            Me.CheckBoxCristallino_OD.Checked = False
        End If

        If oReader(15).ToString = "S" Then
            Me.CheckBoxFundus_OD.Checked = True
        Else
            Me.CheckBoxFundus_OD.Checked = False
        End If

        If oReader(17).ToString = "S" Then
            Me.CheckBoxGonioscopia_OD.Checked = True
        Else
            Me.CheckBoxGonioscopia_OD.Checked = False
        End If

        If oReader(19).ToString = "S" Then
            Me.CheckBoxTest_Hess_Lancaster_OD.Checked = True
        Else
            Me.CheckBoxTest_Hess_Lancaster_OD.Checked = False
        End If

        If oReader(21).ToString = "S" Then
            Me.CheckBoxOCT_OD.Checked = True
        Else
            Me.CheckBoxOCT_OD.Checked = False
        End If

        If oReader(23).ToString = "S" Then
            Me.CheckBoxCampo_Visivo_OD.Checked = True
        Else
            Me.CheckBoxCampo_Visivo_OD.Checked = False
        End If

        If oReader(25).ToString = "S" Then
            Me.CheckBoxTopografia_OD.Checked = True
        Else
            Me.CheckBoxTopografia_OD.Checked = False
        End If

        If oReader(27).ToString = "S" Then
            Me.CheckBoxAnnesi_OS.Checked = True
        Else
            Me.CheckBoxAnnesi_OS.Checked = False
        End If

        If oReader(29).ToString = "S" Then
            Me.CheckBoxCongiuntiva_OS.Checked = True
        Else
            Me.CheckBoxCongiuntiva_OS.Checked = False
        End If

        If oReader(31).ToString = "S" Then
            Me.CheckBoxCornea_OS.Checked = True
        Else
            Me.CheckBoxCornea_OS.Checked = False
        End If

        If oReader(33).ToString = "S" Then
            Me.CheckBoxCamera_Anteriore_OS.Checked = True
        Else
            Me.CheckBoxCamera_Anteriore_OS.Checked = False
        End If

        If oReader(35).ToString = "S" Then
            Me.CheckBoxIride_OS.Checked = True
        Else
            Me.CheckBoxIride_OS.Checked = False
        End If

        If oReader(37).ToString = "S" Then
            Me.CheckBoxPupilla_OS.Checked = True
        Else
            Me.CheckBoxPupilla_OS.Checked = False
        End If
        If oReader(39).ToString = "S" Then
            Me.CheckBoxCristallino_OS.Checked = True
        Else
            Me.CheckBoxCristallino_OS.Checked = False
        End If
        If oReader(41).ToString = "S" Then
            Me.CheckBoxFundus_OS.Checked = True
        Else
            Me.CheckBoxFundus_OS.Checked = False
        End If
        If oReader(43).ToString = "S" Then
            Me.CheckBoxGonioscopia_OS.Checked = True
        Else
            Me.CheckBoxGonioscopia_OS.Checked = False
        End If
        If oReader(45).ToString = "S" Then
            Me.CheckBoxTest_Hess_Lancaster_OS.Checked = True
        Else
            Me.CheckBoxTest_Hess_Lancaster_OS.Checked = False
        End If
        If oReader(47).ToString = "S" Then
            Me.CheckBoxOCT_OS.Checked = True
        Else
            Me.CheckBoxOCT_OS.Checked = False
        End If
        If oReader(49).ToString = "S" Then
            Me.CheckBoxCampo_Visivo_OS.Checked = True
        Else
            Me.CheckBoxCampo_Visivo_OS.Checked = False
        End If
        If oReader(51).ToString = "S" Then
            Me.CheckBoxTopografia_OS.Checked = True
        Else
            Me.CheckBoxTopografia_OS.Checked = False
        End If

        ' The single-box tests follow at ordinals 53 to 65.
        If oReader(53).ToString = "S" Then
            Me.CheckBoxCover_Test.Checked = True
        Else
            Me.CheckBoxCover_Test.Checked = False
        End If
        If oReader(55).ToString = "S" Then
            Me.CheckBoxMotilità_oculo_estrinseca.Checked = True
        Else
            Me.CheckBoxMotilità_oculo_estrinseca.Checked = False
        End If

        If oReader(57).ToString = "S" Then
            Me.CheckBoxPunto_prossimo_di_convergenza.Checked = True
        Else
            Me.CheckBoxPunto_prossimo_di_convergenza.Checked = False
        End If

        If oReader(59).ToString = "S" Then
            Me.CheckBoxLang_II.Checked = True
        Else
            Me.CheckBoxLang_II.Checked = False
        End If
        If oReader(61).ToString = "S" Then
            Me.CheckBoxTest_ishihara.Checked = True
        Else
            Me.CheckBoxTest_ishihara.Checked = False
        End If
        If oReader(63).ToString = "S" Then
            Me.CheckBoxConclusioni.Checked = True
        Else
            Me.CheckBoxConclusioni.Checked = False
        End If
        If oReader(65).ToString = "S" Then
            Me.CheckBoxPrescrizione.Checked = True
        Else
            Me.CheckBoxPrescrizione.Checked = False
        End If

        ' Cover_Test2 is read at 68 rather than at the next odd ordinal 67.
        If oReader(68).ToString = "S" Then
            Me.CheckBoxCover_Test2.Checked = True
        Else
            Me.CheckBoxCover_Test2.Checked = False
        End If

        oReader.Close()

        ' The shared connection is closed here, matching the open at the start, so the next
        ' database method finds it closed.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    ''' <summary>
    ''' Builds two column names from NomeCampo: [Campo_&lt;name&gt;_CK] for the flag and
    ''' [Testo_&lt;name&gt;] for the text. For example, "Cornea_OD" reads [Campo_Cornea_OD_CK] and
    ''' [Testo_Cornea_OD]. The text is copied only when the row exists, its flag is "S" and the text
    ''' is not null. Otherwise TextBoxPatologie keeps its current value.
    ''' </summary>
    Private Sub CaricaCampo(ByVal NomeCampo As String, ByVal ID As Integer)
        Dim ComandoSql As String
        Dim oCmd As OleDbCommand
        Dim oReader As OleDbDataReader

        ' Column names cannot be passed as parameters. This check allows only letters, digits,
        ' underscores and spaces before NomeCampo is concatenated into the SQL. The brackets let
        ' names containing spaces work.
        If Not NomeCampoValido(NomeCampo) Then Exit Sub

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The two cover test labels map to the column stems Cover_Test and Cover_Test2. Validation
        ' runs before this mapping, and both mapped names would also pass it.
        If NomeCampo = "Cover_Test_Lontano" Then NomeCampo = "Cover_Test"
        If NomeCampo = "Cover_Test_Vicino" Then NomeCampo = "Cover_Test2"
        ComandoSql = "SELECT ID,[Campo_" & NomeCampo & "_CK], [Testo_" & NomeCampo & "] FROM OC_Patologie WHERE ID=?"
        oCmd = New OleDbCommand(ComandoSql, objConnection)
        oCmd.Parameters.AddWithValue("?", ID)
        oReader = oCmd.ExecuteReader()
        ' AndAlso short-circuits, so the columns are read only after Read has returned a row and
        ' the flag has matched.
        If oReader.Read() AndAlso oReader(1).ToString = "S" AndAlso Not IsDBNull(oReader(2)) Then TextBoxPatologie.Text = oReader(2).ToString
        oReader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    ''' <summary>
    ''' Returns False for null or empty input and for any other character, such as "]" or "'".
    ''' Char.IsLetterOrDigit accepts accented letters, so a name like "Motilità_oculo_estrinseca"
    ''' passes.
    ''' </summary>
    Private Function NomeCampoValido(ByVal NomeCampo As String) As Boolean
        If String.IsNullOrEmpty(NomeCampo) Then Return False
        For Each c As Char In NomeCampo
            If Not (Char.IsLetterOrDigit(c) Or c = "_"c Or c = " "c) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Returns the highest ID in Farmaci, using the separate objConnectionProntuario. No return
    ''' type is declared, so the result is an Object holding the Integer.
    ''' </summary>
    Public Function RicavaIDProntuario()
        Dim ComandoSql As String
        Dim oCmd As OleDbCommand
        Dim oReader As OleDbDataReader
        Dim MaxNumero As Integer

        If objConnectionProntuario.State = ConnectionState.Closed Then objConnectionProntuario.Open()
        ComandoSql = "SELECT MAX(ID) FROM Farmaci"
        oCmd = New OleDbCommand(ComandoSql, objConnectionProntuario)
        oReader = oCmd.ExecuteReader()
        oReader.Read()
        ' The value read is converted implicitly to Integer.
        MaxNumero = oReader(0)
        oReader.Close()

        If objConnectionProntuario.State = ConnectionState.Open Then objConnectionProntuario.Close()

        Return MaxNumero
    End Function

#End Region

    Private Sub TextBoxINSDescrizioneAllegato_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxINSDescrizioneAllegato.TextChanged
        ' Replace strips only spaces, so "   " becomes "" and disables Button75, while tabs or
        ' line breaks still count as content.
        If TextBoxINSDescrizioneAllegato.Text.Replace(" ", "") <> "" Then Button75.Enabled = True Else Button75.Enabled = False
    End Sub

    Private Sub TextBoxAllegato_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxAllegato.TextChanged
        ' Same rule for Button78: it is enabled only when the attachment box has a non-space
        ' character.
        If TextBoxAllegato.Text.Replace(" ", "") <> "" Then Button78.Enabled = True Else Button78.Enabled = False
    End Sub

    Private Sub Button106_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button106.Click
        ' Adding the combo text plus a newline puts each drug on its own line. An empty combo
        ' still appends a blank line.
        Me.TextBoxAnamnesi_Farmaci.Text = Me.TextBoxAnamnesi_Farmaci.Text & (Me.ComboBoxFarmacoInUso.Text & vbNewLine)
    End Sub
    Private Sub ComboBoxFarmacoInUso_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxFarmacoInUso.MouseEnter
        If ComboBoxFarmacoInUso.Items.Count = 0 Then
            CaricaProntuario()
        End If
    End Sub

    Private Sub ComboBoxFarmacoInUso_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFarmacoInUso.SelectedIndexChanged

    End Sub

    Private Sub Button107_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button107.Click
        If MsgBox("Salvare il Timbro?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' This button always saves stamp number 1.
        SalvaTimbro(1)
        SaveOperazioni("Timbro 1 Salvato. (" & TextBoxStampaTimbro.Text & ")")
        MsgBox("Timbro Salvato", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Ntimbro picks the column pair to update in the single OC_Timbro row with ID 0: 1 gives
    ''' Timbro_CK/Testo, 2 gives Timbro_CK2/Testo2, and so on up to 4. The flag is "S" when that
    ''' stamp's check box is ticked, otherwise "N". Each case writes TextBoxStampaTimbro.Text. A
    ''' value outside 1 to 4 matches no case and only opens and closes the connection.
    ''' </summary>
    Private Sub SalvaTimbro(ByVal Ntimbro As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim StampaTimbro As String = "N"
        Dim ComandoSql As String
        Dim oCmd As OleDbCommand
        Dim oAdapter As OleDbDataAdapter
        Select Case Ntimbro
            Case 1
                If CheckBoxStampaTimbro.Checked Then StampaTimbro = "S"
                ComandoSql = "UPDATE OC_Timbro SET Timbro_CK=?, Testo=? WHERE ID=0"
                oCmd = New OleDbCommand(ComandoSql, objConnection)
                ' OleDb parameters are bound by position, so the AddWithValue order must match the
                ' order of the ? marks.
                oCmd.Parameters.AddWithValue("?", StampaTimbro)
                oCmd.Parameters.AddWithValue("?", TextBoxStampaTimbro.Text)
                oAdapter = oCmd.ExecuteScalar
            Case 2
                If CheckBoxStampaTimbro2.Checked Then StampaTimbro = "S"
                ComandoSql = "UPDATE OC_Timbro SET Timbro_CK2=?, Testo2=? WHERE ID=0"
                oCmd = New OleDbCommand(ComandoSql, objConnection)
                oCmd.Parameters.AddWithValue("?", StampaTimbro)
                oCmd.Parameters.AddWithValue("?", TextBoxStampaTimbro.Text)
                oAdapter = oCmd.ExecuteScalar
            Case 3
                If CheckBoxStampaTimbro3.Checked Then StampaTimbro = "S"
                ComandoSql = "UPDATE OC_Timbro SET Timbro_CK3=?, Testo3=? WHERE ID=0"
                oCmd = New OleDbCommand(ComandoSql, objConnection)
                oCmd.Parameters.AddWithValue("?", StampaTimbro)
                oCmd.Parameters.AddWithValue("?", TextBoxStampaTimbro.Text)
                oAdapter = oCmd.ExecuteScalar
            Case 4
                If CheckBoxStampaTimbro4.Checked Then StampaTimbro = "S"
                ComandoSql = "UPDATE OC_Timbro SET Timbro_CK4=?, Testo4=? WHERE ID=0"
                oCmd = New OleDbCommand(ComandoSql, objConnection)
                oCmd.Parameters.AddWithValue("?", StampaTimbro)
                oCmd.Parameters.AddWithValue("?", TextBoxStampaTimbro.Text)
                oAdapter = oCmd.ExecuteScalar
        End Select
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub TextBoxRefDP_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRefDP.Enter
        ' The placeholder "0" is cleared on entry so the user can type without deleting it first.
        If TextBoxRefDP.Text = "0" Then TextBoxRefDP.Text = ""
    End Sub

    Private Sub TextBoxRefDP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRefDP.Leave
        ' On leave, an empty or non-numeric value is reset to "0". For example, "abc" becomes "0".
        If TextBoxRefDP.Text = "" Or Not IsNumeric(TextBoxRefDP.Text) Then TextBoxRefDP.Text = "0"
    End Sub

    Private Sub TextBoxRefDP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxRefDP.TextChanged

    End Sub

    Private Sub TextBoxRef_Visus_Naturale_OS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxRef_Visus_Naturale_OS.TextChanged

    End Sub

    Private Sub TextBoxCoverTest_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxCoverTest.TextChanged
    End Sub

#Region "CoverTest Vicino"
    Private Sub Button109_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button109.Click
        ' Confirming discards unsaved input and resets the near cover test fields.
        If MsgBox("Preparare la schermata per un nuovo Cover Test?" & vbNewLine & "I dati non salvati andranno persi.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        NuovaCoverTest2()
    End Sub
    ''' <summary>
    ''' Setting ComboBoxCoverTestID2 to "0" marks "no record selected". The edit and delete buttons
    ''' check for that value.
    ''' </summary>
    Private Sub NuovaCoverTest2()
        Me.ComboBoxCoverTest2.Text = ""
        Me.ComboBoxCoverTestID2.Text = "0"
        Me.DateTimePickerCoverTest2.Value = Date.Today
        Me.TextBoxCoverTest2.Text = ""
    End Sub
    Private Sub Button111_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button111.Click
        If MsgBox("Salvare i dati in una nuova Cover Test?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' CaricaCoverTest2 runs after the insert, so it reads the table with the new row already
        ' present.
        SalvaCoverTest2()
        CaricaCoverTest2()
        ' The log line is prefixed with the text of TextBox1 and TextBox2.
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Cover Test da Vicino Salvato.")
        MsgBox("Cover Test Salvato.", MsgBoxStyle.Information)

    End Sub
    ''' <summary>
    ''' Every call inserts a new row and never updates an existing one. The form's ID member goes
    ''' into IDCliente, and .Date drops the time of day from the picker value.
    ''' </summary>
    Private Sub SalvaCoverTest2()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim ComandoSql As String
        Dim oCmd As OleDbCommand
        Dim oAdapter As OleDbDataAdapter

        ' The parameters below are added in the same order as the columns IDCliente, Data and
        ' Valore.
        ComandoSql = "INSERT INTO OC_Cover_Test2 (IDCliente, Data,Valore) VALUES (?,?,?)"
        oCmd = New OleDbCommand(ComandoSql, objConnection)
        oCmd.Parameters.AddWithValue("?", ID)
        oCmd.Parameters.AddWithValue("?", DateTimePickerCoverTest2.Value.Date)
        oCmd.Parameters.AddWithValue("?", TextBoxCoverTest2.Text)
        oAdapter = oCmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    Private Sub Button110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button110.Click
        If MsgBox("Modificare i dati ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' The check runs after the confirmation, so the user answers Yes before learning that
        ' nothing is selected.
        If ComboBoxCoverTestID2.Text = "0" Then
            MsgBox("Nessun Cover Test selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ModificaCoverTest2()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Cover Test da Vicino Modificato.")
        MsgBox("Cover Test Modificato.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Rewrites Data and Valore of the row whose ID is in ComboBoxCoverTestID2 and leaves IDCliente
    ''' untouched. CInt throws if that text is not numeric.
    ''' </summary>
    Private Sub ModificaCoverTest2()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim ComandoSql As String
        Dim oCmd As OleDbCommand
        Dim oAdapter As OleDbDataAdapter


        ComandoSql = "UPDATE OC_Cover_Test2 SET Data=?,"
        ComandoSql = ComandoSql & "Valore=?"
        ComandoSql = ComandoSql & " WHERE ID=?"
        oCmd = New OleDbCommand(ComandoSql, objConnection)
        oCmd.Parameters.AddWithValue("?", Me.DateTimePickerCoverTest2.Value.Date)
        oCmd.Parameters.AddWithValue("?", TextBoxCoverTest2.Text)
        ' The ID is added last because the WHERE marker is the last ? in the SQL.
        oCmd.Parameters.AddWithValue("?", CInt(ComboBoxCoverTestID2.Text))
        oAdapter = oCmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    Private Sub Button108_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button108.Click
        If MsgBox("Eliminare definitivamente la Cover Test?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' "0" means no record is selected, so there is nothing to delete.
        If ComboBoxCoverTestID2.Text = "0" Then
            MsgBox("Nessun Cover Test selezionato.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        EliminaCoverTest2()
        SaveOperazioni(TextBox1.Text & " " & TextBox2.Text & " - Cover Test da Vicino Eliminato.")
        MsgBox("Cover Test Eliminato.", MsgBoxStyle.Information)
        ' The fields are reset, which also sets the ID back to "0", before CaricaCoverTest2
        ' reloads the list without the deleted row.
        NuovaCoverTest2()
        CaricaCoverTest2()
    End Sub

#End Region

End Class
