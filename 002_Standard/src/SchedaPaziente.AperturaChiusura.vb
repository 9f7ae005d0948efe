' Opens and closes the patient record form. On Load it picks the patient ID from a code held in
' `Principale.TextSchedaCli`: the current row of the `AnagraficaOculista` grid, a scheduler text
' box, or the highest ID in the `Anagrafica` table. It then resets the per-field menu fields and
' gives each examination text box its own empty context menu. On Shown it calls the loaders that
' fill the record section by section. Load sets `ID` and `TextBoxIDCliente` before Shown runs.
' Closing the form closes `StampaVisiteOculista` and shows `AnagraficaOculista` again inside the
' `Principale` MDI parent.
Partial Public Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' `ResettaMenuCampi` assigns each of these fields except `MenuTono` and `MenuProntuario`.
    ''' </summary>
    Private WithEvents MenuAnnesi As ContextMenuStrip
    Private WithEvents MenuCongiuntiva As ContextMenuStrip
    Private WithEvents MenuCornea As ContextMenuStrip
    Private WithEvents MenuCameraAnteriore As ContextMenuStrip
    Private WithEvents MenuIride As ContextMenuStrip
    Private WithEvents MenuPupilla As ContextMenuStrip
    Private WithEvents MenuCristallino As ContextMenuStrip
    Private WithEvents MenuFundus As ContextMenuStrip
    Private WithEvents MenuTono As ContextMenuStrip
    Private WithEvents MenuGonioscopia As ContextMenuStrip
    Private WithEvents MenuTestHessLancaster As ContextMenuStrip
    Private WithEvents MenuOCT As ContextMenuStrip
    Private WithEvents MenuCampoVisivo As ContextMenuStrip
    Private WithEvents MenuTopografia As ContextMenuStrip
    Private WithEvents MenuCoverTest As ContextMenuStrip
    Private WithEvents MenuMotilitàOculoEstrinseca As ContextMenuStrip
    Private WithEvents MenuPuntoProssimoConvergenza As ContextMenuStrip
    Private WithEvents MenuLangII As ContextMenuStrip
    Private WithEvents MenuTestIshihara As ContextMenuStrip
    Private WithEvents MenuConclusioni As ContextMenuStrip
    Private WithEvents MenuPrescrizioni As ContextMenuStrip
    Private WithEvents MenuProntuario As ContextMenuStrip

    ''' <summary>
    ''' Closing the record brings the user back to the patient list, which Load closed in case "1",
    ''' by reopening it as an MDI child of `Principale`.
    ''' </summary>
    Private Sub SchedaPaziente_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        StampaVisiteOculista.Close()
        AnagraficaOculista.MdiParent = Principale
        AnagraficaOculista.Show()
    End Sub

    ''' <summary>
    ''' Replaces each menu field with a new, empty `ContextMenuStrip`, so no item added to an
    ''' earlier instance survives. Load calls this before the text boxes get their own menus.
    ''' </summary>
    Private Sub ResettaMenuCampi()

        MenuAnnesi = New ContextMenuStrip()
        MenuCongiuntiva = New ContextMenuStrip()
        MenuCornea = New ContextMenuStrip()
        MenuCameraAnteriore = New ContextMenuStrip()
        MenuIride = New ContextMenuStrip()
        MenuPupilla = New ContextMenuStrip()
        MenuCristallino = New ContextMenuStrip()
        MenuFundus = New ContextMenuStrip()
        MenuGonioscopia = New ContextMenuStrip()
        MenuTestHessLancaster = New ContextMenuStrip()
        MenuOCT = New ContextMenuStrip()
        MenuCampoVisivo = New ContextMenuStrip()
        MenuTopografia = New ContextMenuStrip()
        MenuCoverTest = New ContextMenuStrip()
        MenuMotilitàOculoEstrinseca = New ContextMenuStrip()
        MenuPuntoProssimoConvergenza = New ContextMenuStrip()
        MenuLangII = New ContextMenuStrip()
        MenuTestIshihara = New ContextMenuStrip()
        MenuConclusioni = New ContextMenuStrip()
        MenuPrescrizioni = New ContextMenuStrip()

    End Sub

    Private Sub SchedaPaziente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Principale.Audio("Open")
        ' The code decides where the ID comes from. Any value other than "1" to "5" matches no
        ' case, and `ID` keeps whatever value it already had.
        Select Case Principale.TextSchedaCli.Text
            Case "1"
                ' Column 0 of the grid's current row holds the ID. The list form is closed only
                ' after the value is read, because the read needs its grid.
                ID = AnagraficaOculista.DataGridView1.Item(0, AnagraficaOculista.DataGridView1.CurrentRow.Index).Value
                AnagraficaOculista.Close()
            Case "2"
                ID = Scadenzario.TextBox10.Text
            Case "3"
                ' Case "3" takes the largest ID in `Anagrafica`. If the query fails, the value is
                ' 0.
                ID = MassimoIDcliente()
            Case "4"
                ID = ScadenzarioM.TextBox10.Text
            Case "5"
                ID = ScadenzarioG.TextBox10.Text
        End Select

        TextBoxIDCliente.Text = ID

        ResettaMenuCampi()

        ' Each text box gets its own new empty strip. A TextBox with an assigned
        ' `ContextMenuStrip` shows that strip on right-click instead of its built-in edit menu, so
        ' these boxes start with a blank menu.
        TextBoxAnnesi_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCongiuntiva_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCornea_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCamera_anteriore_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxIride_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxPupilla_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCristallino_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxFundus_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxGonioscopia_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxTestHessLancaster_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxOCT_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCampoVisivo_OD.ContextMenuStrip = New ContextMenuStrip()
        TextBoxTopografia_OD.ContextMenuStrip = New ContextMenuStrip()

        TextBoxAnnesi_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCongiuntiva_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCornea_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCamera_anteriore_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxIride_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxPupilla_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCristallino_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxFundus_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxGonioscopia_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxTestHessLancaster_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxOCT_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCampoVisivo_OS.ContextMenuStrip = New ContextMenuStrip()
        TextBoxTopografia_OS.ContextMenuStrip = New ContextMenuStrip()

        ' `TextBoxCoverTest2` also gets a strip, though only one `MenuCoverTest` field exists.
        TextBoxCoverTest.ContextMenuStrip = New ContextMenuStrip()
        TextBoxCoverTest2.ContextMenuStrip = New ContextMenuStrip()
        TextBoxMotilitàOculoEstrinseca.ContextMenuStrip = New ContextMenuStrip()
        TextBoxPuntoProssimoConvergenza.ContextMenuStrip = New ContextMenuStrip()
        TextBoxLangII.ContextMenuStrip = New ContextMenuStrip()
        TextBoxTestIshihara.ContextMenuStrip = New ContextMenuStrip()

        TextBoxConclusioni.ContextMenuStrip = New ContextMenuStrip()
        TextBoxPrescrizione.ContextMenuStrip = New ContextMenuStrip()
        ' `TextBoxPatologie` gets a strip but has no matching `Menu` field.
        TextBoxPatologie.ContextMenuStrip = New ContextMenuStrip()

    End Sub

    ''' <summary>
    ''' Opens the shared connection if it is closed and reads the IDs in descending order. It keeps
    ''' the first one, which is the maximum: with IDs 3, 7 and 12 it returns 12. Any exception is
    ''' swallowed and the function returns the Integer default 0. The connection is closed at the
    ''' end whenever it is open, even if it was already open before the call.
    ''' </summary>
    Private Function MassimoIDcliente() As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim objCommand As OleDb.OleDbCommand
            Dim objReader As OleDb.OleDbDataReader
            Dim sql As Object = "SELECT ID FROM  Anagrafica Order By ID Desc"
            objCommand = New OleDb.OleDbCommand(sql, objConnection)
            objReader = objCommand.ExecuteReader()
            ' The result of `Read` is not checked. On an empty table, `objReader(0)` throws, the
            ' Catch absorbs it, and the result stays 0.
            objReader.Read()
            MassimoIDcliente = objReader(0)
            objReader.Close()
        Catch ex As Exception
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Function


    ''' <summary>
    ''' Runs after Load, so `ID` and `TextBoxIDCliente` are already set. The patient's registry data
    ''' is loaded first, then the remaining steps run strictly in the order written.
    ''' </summary>
    Private Sub SchedaPaziente_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        CaricaAnagraficaPaziente()

        cotrolloprivacy()
        RiempiComboOra()
        RiempiComboboxOcchio()
        RiempiGrigliaCampiPrecompilati()
        RiempiDataGridViewCurvaTonometrica()
        CaricaAnamnesi()
        CaricaRefrazioni()
        CaricaEsameObiettivo()
        CaricaCurvaTonometrica()
        CaricaPachimetria()
        CaricaGonioscopia()
        CaricaTestHessLancaster()
        CaricaOCT()
        CaricaCampoVisivo()
        CaricaTopografia()
        CaricaOrtottica()
        CaricaPrescrizioni()
        RiempiComboCampi()
        CaricaPatologie()
        RiempiMenuPersonalizzati()
        CaricaTimbro()
        CaricaOpzioniOculista()


    End Sub


End Class
