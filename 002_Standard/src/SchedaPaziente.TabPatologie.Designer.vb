Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabPatologie()
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(345, 135)
        Me.Label102.Name = "Label102"
        Me.Label102.TabIndex = 0
        Me.Label102.Text = "Campi a cui si applica la patologia"
        '
        'TextBoxRicercaPatologie
        '
        Me.TextBoxRicercaPatologie.Location = New System.Drawing.Point(130, 26)
        Me.TextBoxRicercaPatologie.Name = "TextBoxRicercaPatologie"
        Me.TextBoxRicercaPatologie.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxRicercaPatologie.TabIndex = 1
        '
        'CheckBoxAnnesi_OD
        '
        Me.CheckBoxAnnesi_OD.AutoSize = True
        Me.CheckBoxAnnesi_OD.Location = New System.Drawing.Point(8, 6)
        Me.CheckBoxAnnesi_OD.Name = "CheckBoxAnnesi_OD"
        Me.CheckBoxAnnesi_OD.TabIndex = 2
        Me.CheckBoxAnnesi_OD.Text = "Annesi OD"
        Me.CheckBoxAnnesi_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxAnnesi_OS
        '
        Me.CheckBoxAnnesi_OS.AutoSize = True
        Me.CheckBoxAnnesi_OS.Location = New System.Drawing.Point(198, 6)
        Me.CheckBoxAnnesi_OS.Name = "CheckBoxAnnesi_OS"
        Me.CheckBoxAnnesi_OS.TabIndex = 3
        Me.CheckBoxAnnesi_OS.Text = "Annesi OS"
        Me.CheckBoxAnnesi_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCamera_Anteriore_OD
        '
        Me.CheckBoxCamera_Anteriore_OD.AutoSize = True
        Me.CheckBoxCamera_Anteriore_OD.Location = New System.Drawing.Point(388, 30)
        Me.CheckBoxCamera_Anteriore_OD.Name = "CheckBoxCamera_Anteriore_OD"
        Me.CheckBoxCamera_Anteriore_OD.TabIndex = 4
        Me.CheckBoxCamera_Anteriore_OD.Text = "Camera anteriore OD"
        Me.CheckBoxCamera_Anteriore_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCamera_Anteriore_OS
        '
        Me.CheckBoxCamera_Anteriore_OS.AutoSize = True
        Me.CheckBoxCamera_Anteriore_OS.Location = New System.Drawing.Point(578, 30)
        Me.CheckBoxCamera_Anteriore_OS.Name = "CheckBoxCamera_Anteriore_OS"
        Me.CheckBoxCamera_Anteriore_OS.TabIndex = 5
        Me.CheckBoxCamera_Anteriore_OS.Text = "Camera anteriore OS"
        Me.CheckBoxCamera_Anteriore_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCampo_Visivo_OD
        '
        Me.CheckBoxCampo_Visivo_OD.AutoSize = True
        Me.CheckBoxCampo_Visivo_OD.Location = New System.Drawing.Point(388, 126)
        Me.CheckBoxCampo_Visivo_OD.Name = "CheckBoxCampo_Visivo_OD"
        Me.CheckBoxCampo_Visivo_OD.TabIndex = 6
        Me.CheckBoxCampo_Visivo_OD.Text = "Campo visivo OD"
        Me.CheckBoxCampo_Visivo_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCampo_Visivo_OS
        '
        Me.CheckBoxCampo_Visivo_OS.AutoSize = True
        Me.CheckBoxCampo_Visivo_OS.Location = New System.Drawing.Point(578, 126)
        Me.CheckBoxCampo_Visivo_OS.Name = "CheckBoxCampo_Visivo_OS"
        Me.CheckBoxCampo_Visivo_OS.TabIndex = 7
        Me.CheckBoxCampo_Visivo_OS.Text = "Campo visivo OS"
        Me.CheckBoxCampo_Visivo_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxConclusioni
        '
        Me.CheckBoxConclusioni.AutoSize = True
        Me.CheckBoxConclusioni.Location = New System.Drawing.Point(8, 198)
        Me.CheckBoxConclusioni.Name = "CheckBoxConclusioni"
        Me.CheckBoxConclusioni.TabIndex = 8
        Me.CheckBoxConclusioni.Text = "Conclusioni"
        Me.CheckBoxConclusioni.UseVisualStyleBackColor = True
        '
        'CheckBoxCongiuntiva_OD
        '
        Me.CheckBoxCongiuntiva_OD.AutoSize = True
        Me.CheckBoxCongiuntiva_OD.Location = New System.Drawing.Point(388, 6)
        Me.CheckBoxCongiuntiva_OD.Name = "CheckBoxCongiuntiva_OD"
        Me.CheckBoxCongiuntiva_OD.TabIndex = 9
        Me.CheckBoxCongiuntiva_OD.Text = "Congiuntiva OD"
        Me.CheckBoxCongiuntiva_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCongiuntiva_OS
        '
        Me.CheckBoxCongiuntiva_OS.AutoSize = True
        Me.CheckBoxCongiuntiva_OS.Location = New System.Drawing.Point(578, 6)
        Me.CheckBoxCongiuntiva_OS.Name = "CheckBoxCongiuntiva_OS"
        Me.CheckBoxCongiuntiva_OS.TabIndex = 10
        Me.CheckBoxCongiuntiva_OS.Text = "Congiuntiva OS"
        Me.CheckBoxCongiuntiva_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCornea_OD
        '
        Me.CheckBoxCornea_OD.AutoSize = True
        Me.CheckBoxCornea_OD.Location = New System.Drawing.Point(8, 30)
        Me.CheckBoxCornea_OD.Name = "CheckBoxCornea_OD"
        Me.CheckBoxCornea_OD.TabIndex = 11
        Me.CheckBoxCornea_OD.Text = "Cornea OD"
        Me.CheckBoxCornea_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCornea_OS
        '
        Me.CheckBoxCornea_OS.AutoSize = True
        Me.CheckBoxCornea_OS.Location = New System.Drawing.Point(198, 30)
        Me.CheckBoxCornea_OS.Name = "CheckBoxCornea_OS"
        Me.CheckBoxCornea_OS.TabIndex = 12
        Me.CheckBoxCornea_OS.Text = "Cornea OS"
        Me.CheckBoxCornea_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCover_Test
        '
        Me.CheckBoxCover_Test.AutoSize = True
        Me.CheckBoxCover_Test.Location = New System.Drawing.Point(388, 150)
        Me.CheckBoxCover_Test.Name = "CheckBoxCover_Test"
        Me.CheckBoxCover_Test.TabIndex = 13
        Me.CheckBoxCover_Test.Text = "Cover test lontano"
        Me.CheckBoxCover_Test.UseVisualStyleBackColor = True
        '
        'CheckBoxCover_Test2
        '
        Me.CheckBoxCover_Test2.AutoSize = True
        Me.CheckBoxCover_Test2.Location = New System.Drawing.Point(578, 150)
        Me.CheckBoxCover_Test2.Name = "CheckBoxCover_Test2"
        Me.CheckBoxCover_Test2.TabIndex = 14
        Me.CheckBoxCover_Test2.Text = "Cover test vicino"
        Me.CheckBoxCover_Test2.UseVisualStyleBackColor = True
        '
        'CheckBoxCristallino_OD
        '
        Me.CheckBoxCristallino_OD.AutoSize = True
        Me.CheckBoxCristallino_OD.Location = New System.Drawing.Point(8, 78)
        Me.CheckBoxCristallino_OD.Name = "CheckBoxCristallino_OD"
        Me.CheckBoxCristallino_OD.TabIndex = 15
        Me.CheckBoxCristallino_OD.Text = "Cristallino OD"
        Me.CheckBoxCristallino_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCristallino_OS
        '
        Me.CheckBoxCristallino_OS.AutoSize = True
        Me.CheckBoxCristallino_OS.Location = New System.Drawing.Point(198, 78)
        Me.CheckBoxCristallino_OS.Name = "CheckBoxCristallino_OS"
        Me.CheckBoxCristallino_OS.TabIndex = 16
        Me.CheckBoxCristallino_OS.Text = "Cristallino OS"
        Me.CheckBoxCristallino_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxFundus_OD
        '
        Me.CheckBoxFundus_OD.AutoSize = True
        Me.CheckBoxFundus_OD.Location = New System.Drawing.Point(388, 78)
        Me.CheckBoxFundus_OD.Name = "CheckBoxFundus_OD"
        Me.CheckBoxFundus_OD.TabIndex = 17
        Me.CheckBoxFundus_OD.Text = "Fundus OD"
        Me.CheckBoxFundus_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxFundus_OS
        '
        Me.CheckBoxFundus_OS.AutoSize = True
        Me.CheckBoxFundus_OS.Location = New System.Drawing.Point(578, 78)
        Me.CheckBoxFundus_OS.Name = "CheckBoxFundus_OS"
        Me.CheckBoxFundus_OS.TabIndex = 18
        Me.CheckBoxFundus_OS.Text = "Fundus OS"
        Me.CheckBoxFundus_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxGonioscopia_OD
        '
        Me.CheckBoxGonioscopia_OD.AutoSize = True
        Me.CheckBoxGonioscopia_OD.Location = New System.Drawing.Point(8, 102)
        Me.CheckBoxGonioscopia_OD.Name = "CheckBoxGonioscopia_OD"
        Me.CheckBoxGonioscopia_OD.TabIndex = 19
        Me.CheckBoxGonioscopia_OD.Text = "Gonioscopia OD"
        Me.CheckBoxGonioscopia_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxGonioscopia_OS
        '
        Me.CheckBoxGonioscopia_OS.AutoSize = True
        Me.CheckBoxGonioscopia_OS.Location = New System.Drawing.Point(198, 102)
        Me.CheckBoxGonioscopia_OS.Name = "CheckBoxGonioscopia_OS"
        Me.CheckBoxGonioscopia_OS.TabIndex = 20
        Me.CheckBoxGonioscopia_OS.Text = "Gonioscopia OS"
        Me.CheckBoxGonioscopia_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxIride_OD
        '
        Me.CheckBoxIride_OD.AutoSize = True
        Me.CheckBoxIride_OD.Location = New System.Drawing.Point(8, 54)
        Me.CheckBoxIride_OD.Name = "CheckBoxIride_OD"
        Me.CheckBoxIride_OD.TabIndex = 21
        Me.CheckBoxIride_OD.Text = "Iride OD"
        Me.CheckBoxIride_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxIride_OS
        '
        Me.CheckBoxIride_OS.AutoSize = True
        Me.CheckBoxIride_OS.Location = New System.Drawing.Point(198, 54)
        Me.CheckBoxIride_OS.Name = "CheckBoxIride_OS"
        Me.CheckBoxIride_OS.TabIndex = 22
        Me.CheckBoxIride_OS.Text = "Iride OS"
        Me.CheckBoxIride_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxLang_II
        '
        Me.CheckBoxLang_II.AutoSize = True
        Me.CheckBoxLang_II.Location = New System.Drawing.Point(198, 174)
        Me.CheckBoxLang_II.Name = "CheckBoxLang_II"
        Me.CheckBoxLang_II.TabIndex = 23
        Me.CheckBoxLang_II.Text = "Lang II"
        Me.CheckBoxLang_II.UseVisualStyleBackColor = True
        '
        'CheckBoxMotilità_oculo_estrinseca
        '
        Me.CheckBoxMotilità_oculo_estrinseca.AutoSize = True
        Me.CheckBoxMotilità_oculo_estrinseca.Location = New System.Drawing.Point(8, 174)
        Me.CheckBoxMotilità_oculo_estrinseca.Name = "CheckBoxMotilità_oculo_estrinseca"
        Me.CheckBoxMotilità_oculo_estrinseca.TabIndex = 24
        Me.CheckBoxMotilità_oculo_estrinseca.Text = "Motilità oculo estrinseca"
        Me.CheckBoxMotilità_oculo_estrinseca.UseVisualStyleBackColor = True
        '
        'CheckBoxOCT_OD
        '
        Me.CheckBoxOCT_OD.AutoSize = True
        Me.CheckBoxOCT_OD.Location = New System.Drawing.Point(8, 126)
        Me.CheckBoxOCT_OD.Name = "CheckBoxOCT_OD"
        Me.CheckBoxOCT_OD.TabIndex = 25
        Me.CheckBoxOCT_OD.Text = "OCT OD"
        Me.CheckBoxOCT_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxOCT_OS
        '
        Me.CheckBoxOCT_OS.AutoSize = True
        Me.CheckBoxOCT_OS.Location = New System.Drawing.Point(198, 126)
        Me.CheckBoxOCT_OS.Name = "CheckBoxOCT_OS"
        Me.CheckBoxOCT_OS.TabIndex = 26
        Me.CheckBoxOCT_OS.Text = "OCT OS"
        Me.CheckBoxOCT_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxPrescrizioni
        '
        Me.CheckBoxPrescrizioni.AutoSize = True
        Me.CheckBoxPrescrizioni.Location = New System.Drawing.Point(198, 198)
        Me.CheckBoxPrescrizioni.Name = "CheckBoxPrescrizioni"
        Me.CheckBoxPrescrizioni.TabIndex = 27
        Me.CheckBoxPrescrizioni.Text = "Prescrizioni"
        Me.CheckBoxPrescrizioni.UseVisualStyleBackColor = True
        '
        'CheckBoxPunto_prossimo_di_convergenza
        '
        Me.CheckBoxPunto_prossimo_di_convergenza.AutoSize = True
        Me.CheckBoxPunto_prossimo_di_convergenza.Location = New System.Drawing.Point(578, 174)
        Me.CheckBoxPunto_prossimo_di_convergenza.Name = "CheckBoxPunto_prossimo_di_convergenza"
        Me.CheckBoxPunto_prossimo_di_convergenza.TabIndex = 28
        Me.CheckBoxPunto_prossimo_di_convergenza.Text = "Punto prossimo di convergenza"
        Me.CheckBoxPunto_prossimo_di_convergenza.UseVisualStyleBackColor = True
        '
        'CheckBoxPupilla_OD
        '
        Me.CheckBoxPupilla_OD.AutoSize = True
        Me.CheckBoxPupilla_OD.Location = New System.Drawing.Point(388, 54)
        Me.CheckBoxPupilla_OD.Name = "CheckBoxPupilla_OD"
        Me.CheckBoxPupilla_OD.TabIndex = 29
        Me.CheckBoxPupilla_OD.Text = "Pupilla OD"
        Me.CheckBoxPupilla_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxPupilla_OS
        '
        Me.CheckBoxPupilla_OS.AutoSize = True
        Me.CheckBoxPupilla_OS.Location = New System.Drawing.Point(578, 54)
        Me.CheckBoxPupilla_OS.Name = "CheckBoxPupilla_OS"
        Me.CheckBoxPupilla_OS.TabIndex = 30
        Me.CheckBoxPupilla_OS.Text = "Pupilla OS"
        Me.CheckBoxPupilla_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxRicercaPatologie
        '
        Me.CheckBoxRicercaPatologie.AutoSize = True
        Me.CheckBoxRicercaPatologie.Location = New System.Drawing.Point(28, 28)
        Me.CheckBoxRicercaPatologie.Name = "CheckBoxRicercaPatologie"
        Me.CheckBoxRicercaPatologie.TabIndex = 31
        Me.CheckBoxRicercaPatologie.Text = "Descrizione"
        Me.CheckBoxRicercaPatologie.UseVisualStyleBackColor = True
        '
        'CheckBoxTest_Hess_Lancaster_OD
        '
        Me.CheckBoxTest_Hess_Lancaster_OD.AutoSize = True
        Me.CheckBoxTest_Hess_Lancaster_OD.Location = New System.Drawing.Point(388, 102)
        Me.CheckBoxTest_Hess_Lancaster_OD.Name = "CheckBoxTest_Hess_Lancaster_OD"
        Me.CheckBoxTest_Hess_Lancaster_OD.TabIndex = 32
        Me.CheckBoxTest_Hess_Lancaster_OD.Text = "Test Hess Lancaster OD"
        Me.CheckBoxTest_Hess_Lancaster_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxTest_Hess_Lancaster_OS
        '
        Me.CheckBoxTest_Hess_Lancaster_OS.AutoSize = True
        Me.CheckBoxTest_Hess_Lancaster_OS.Location = New System.Drawing.Point(578, 102)
        Me.CheckBoxTest_Hess_Lancaster_OS.Name = "CheckBoxTest_Hess_Lancaster_OS"
        Me.CheckBoxTest_Hess_Lancaster_OS.TabIndex = 33
        Me.CheckBoxTest_Hess_Lancaster_OS.Text = "Test Hess Lancaster OS"
        Me.CheckBoxTest_Hess_Lancaster_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxTest_ishihara
        '
        Me.CheckBoxTest_ishihara.AutoSize = True
        Me.CheckBoxTest_ishihara.Location = New System.Drawing.Point(388, 174)
        Me.CheckBoxTest_ishihara.Name = "CheckBoxTest_ishihara"
        Me.CheckBoxTest_ishihara.TabIndex = 34
        Me.CheckBoxTest_ishihara.Text = "Test Ishihara"
        Me.CheckBoxTest_ishihara.UseVisualStyleBackColor = True
        '
        'CheckBoxTopografia_OD
        '
        Me.CheckBoxTopografia_OD.AutoSize = True
        Me.CheckBoxTopografia_OD.Location = New System.Drawing.Point(8, 150)
        Me.CheckBoxTopografia_OD.Name = "CheckBoxTopografia_OD"
        Me.CheckBoxTopografia_OD.TabIndex = 35
        Me.CheckBoxTopografia_OD.Text = "Topografia OD"
        Me.CheckBoxTopografia_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxTopografia_OS
        '
        Me.CheckBoxTopografia_OS.AutoSize = True
        Me.CheckBoxTopografia_OS.Location = New System.Drawing.Point(198, 150)
        Me.CheckBoxTopografia_OS.Name = "CheckBoxTopografia_OS"
        Me.CheckBoxTopografia_OS.TabIndex = 36
        Me.CheckBoxTopografia_OS.Text = "Topografia OS"
        Me.CheckBoxTopografia_OS.UseVisualStyleBackColor = True
        '
        'Button89
        '
        Me.Button89.Location = New System.Drawing.Point(338, 12)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(140, 23)
        Me.Button89.TabIndex = 37
        Me.Button89.Text = "CERCA"
        Me.Button89.UseVisualStyleBackColor = True
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(1100, 72)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(100, 45)
        Me.Button90.TabIndex = 38
        Me.Button90.Text = "Elimina"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button92
        '
        Me.Button92.Location = New System.Drawing.Point(1150, 420)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(75, 45)
        Me.Button92.TabIndex = 39
        Me.Button92.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Testo"
        Me.Button92.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(345, 103)
        Me.Label103.Name = "Label103"
        Me.Label103.TabIndex = 0
        Me.Label103.Text = "Patologia"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(345, 75)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 1
        Me.Label105.Text = "ID"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(345, 393)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 2
        Me.Label106.Text = "Campo"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(345, 423)
        Me.Label107.Name = "Label107"
        Me.Label107.TabIndex = 3
        Me.Label107.Text = "Testo del campo"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(13, 47)
        Me.Label108.Name = "Label108"
        Me.Label108.TabIndex = 4
        Me.Label108.Text = "Farmaco"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(380, 17)
        Me.Label136.Name = "Label136"
        Me.Label136.TabIndex = 5
        Me.Label136.Text = "Gocce"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(380, 44)
        Me.Label137.Name = "Label137"
        Me.Label137.TabIndex = 6
        Me.Label137.Text = "Volte/giorno"
        '
        'TextBoxPatologiaNome
        '
        Me.TextBoxPatologiaNome.Location = New System.Drawing.Point(470, 100)
        Me.TextBoxPatologiaNome.Name = "TextBoxPatologiaNome"
        Me.TextBoxPatologiaNome.Size = New System.Drawing.Size(380, 20)
        Me.TextBoxPatologiaNome.TabIndex = 7
        '
        'TextBoxPatologie
        '
        Me.TextBoxPatologie.Location = New System.Drawing.Point(470, 420)
        Me.TextBoxPatologie.Multiline = True
        Me.TextBoxPatologie.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPatologie.Name = "TextBoxPatologie"
        Me.TextBoxPatologie.Size = New System.Drawing.Size(610, 110)
        Me.TextBoxPatologie.TabIndex = 8
        '
        'TextBoxPrescrizioneID
        '
        Me.TextBoxPrescrizioneID.Location = New System.Drawing.Point(470, 72)
        Me.TextBoxPrescrizioneID.ReadOnly = True
        Me.TextBoxPrescrizioneID.Name = "TextBoxPrescrizioneID"
        Me.TextBoxPrescrizioneID.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxPrescrizioneID.TabIndex = 9
        '
        'ComboBoxCampoPatologia
        '
        Me.ComboBoxCampoPatologia.Location = New System.Drawing.Point(470, 390)
        Me.ComboBoxCampoPatologia.Name = "ComboBoxCampoPatologia"
        Me.ComboBoxCampoPatologia.Size = New System.Drawing.Size(250, 21)
        Me.ComboBoxCampoPatologia.TabIndex = 10
        '
        'ComboBoxFarmacoPatologia
        '
        Me.ComboBoxFarmacoPatologia.Location = New System.Drawing.Point(93, 44)
        Me.ComboBoxFarmacoPatologia.Name = "ComboBoxFarmacoPatologia"
        Me.ComboBoxFarmacoPatologia.Size = New System.Drawing.Size(268, 24)
        Me.ComboBoxFarmacoPatologia.TabIndex = 11
        '
        'ComboBoxOcchiPatologia
        '
        Me.ComboBoxOcchiPatologia.Location = New System.Drawing.Point(93, 14)
        Me.ComboBoxOcchiPatologia.Name = "ComboBoxOcchiPatologia"
        Me.ComboBoxOcchiPatologia.Size = New System.Drawing.Size(121, 24)
        Me.ComboBoxOcchiPatologia.TabIndex = 12
        '
        'NumericUpDownGiorniPatologia
        '
        Me.NumericUpDownGiorniPatologia.Location = New System.Drawing.Point(504, 68)
        Me.NumericUpDownGiorniPatologia.Name = "NumericUpDownGiorniPatologia"
        Me.NumericUpDownGiorniPatologia.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownGiorniPatologia.TabIndex = 13
        '
        'NumericUpDownGoccePatologia
        '
        Me.NumericUpDownGoccePatologia.Location = New System.Drawing.Point(504, 14)
        Me.NumericUpDownGoccePatologia.Name = "NumericUpDownGoccePatologia"
        Me.NumericUpDownGoccePatologia.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownGoccePatologia.TabIndex = 14
        '
        'NumericUpDownVoltePatologia
        '
        Me.NumericUpDownVoltePatologia.Location = New System.Drawing.Point(504, 41)
        Me.NumericUpDownVoltePatologia.Name = "NumericUpDownVoltePatologia"
        Me.NumericUpDownVoltePatologia.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownVoltePatologia.TabIndex = 15
        '
        'CheckBoxOcchioPatologia
        '
        Me.CheckBoxOcchioPatologia.AutoSize = True
        Me.CheckBoxOcchioPatologia.Location = New System.Drawing.Point(13, 17)
        Me.CheckBoxOcchioPatologia.Checked = True
        Me.CheckBoxOcchioPatologia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOcchioPatologia.Name = "CheckBoxOcchioPatologia"
        Me.CheckBoxOcchioPatologia.TabIndex = 16
        Me.CheckBoxOcchioPatologia.Text = "Occhio"
        Me.CheckBoxOcchioPatologia.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(219, 7)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 17
        Me.RadioButton7.Text = "Proseguo Prescrizione"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(11, 7)
        Me.RadioButton8.Checked = True
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 18
        Me.RadioButton8.Text = "Inizio Prescrizione Farmaco"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(487, 110)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(110, 67)
        Me.Button79.TabIndex = 19
        Me.Button79.Text = "Applica Posologia"
        Me.Button79.UseVisualStyleBackColor = True
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(880, 72)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(100, 45)
        Me.Button84.TabIndex = 20
        Me.Button84.Text = "Nuova"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Panel28
        '
        Me.Panel28.Location = New System.Drawing.Point(345, 155)
        Me.Panel28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(800, 220)
        Me.Panel28.TabIndex = 21
        '
        'Button119
        '
        Me.Button119.Location = New System.Drawing.Point(93, 74)
        Me.Button119.Name = "Button119"
        Me.Button119.Size = New System.Drawing.Size(268, 29)
        Me.Button119.TabIndex = 0
        Me.Button119.Text = "Inserisci Farmaco"
        Me.Button119.UseVisualStyleBackColor = True
        '
        'Panel39
        '
        Me.Panel39.Location = New System.Drawing.Point(86, 110)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(395, 35)
        Me.Panel39.TabIndex = 1
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(380, 71)
        Me.Label147.Name = "Label147"
        Me.Label147.TabIndex = 0
        Me.Label147.Text = "Giorni"
        '
        'ComboBoxPatologiaID
        '
        Me.ComboBoxPatologiaID.Location = New System.Drawing.Point(470, 70)
        Me.ComboBoxPatologiaID.Visible = False
        Me.ComboBoxPatologiaID.Name = "ComboBoxPatologiaID"
        Me.ComboBoxPatologiaID.Size = New System.Drawing.Size(80, 21)
        Me.ComboBoxPatologiaID.TabIndex = 1
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(1150, 155)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(75, 45)
        Me.Button95.TabIndex = 2
        Me.Button95.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Campi"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button96
        '
        Me.Button96.Location = New System.Drawing.Point(990, 72)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(100, 45)
        Me.Button96.TabIndex = 3
        Me.Button96.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuova"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'Panel29
        '
        Me.Panel29.Location = New System.Drawing.Point(470, 540)
        Me.Panel29.Visible = False
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(608, 188)
        Me.Panel29.TabIndex = 4
        '
        'Panel26
        '
        Me.Panel26.Location = New System.Drawing.Point(6, 6)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1231, 729)
        Me.Panel26.TabIndex = 0
        '
        'TabPage10
        '
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(1243, 985)
        Me.TabPage10.Text = "PATOLOGIE"
        Me.TabPage10.UseVisualStyleBackColor = True
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(596, 57)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 0
        Me.Label104.Text = "ID"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(596, 87)
        Me.Label139.Name = "Label139"
        Me.Label139.TabIndex = 1
        Me.Label139.Text = "Campo"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(596, 117)
        Me.Label140.Name = "Label140"
        Me.Label140.TabIndex = 2
        Me.Label140.Text = "Testo"
        '
        'TextBoxCampoPrecompilatoID
        '
        Me.TextBoxCampoPrecompilatoID.Location = New System.Drawing.Point(683, 54)
        Me.TextBoxCampoPrecompilatoID.ReadOnly = True
        Me.TextBoxCampoPrecompilatoID.Name = "TextBoxCampoPrecompilatoID"
        Me.TextBoxCampoPrecompilatoID.Size = New System.Drawing.Size(80, 20)
        Me.TextBoxCampoPrecompilatoID.TabIndex = 3
        '
        'TextBoxPrecompilati
        '
        Me.TextBoxPrecompilati.Location = New System.Drawing.Point(683, 114)
        Me.TextBoxPrecompilati.Multiline = True
        Me.TextBoxPrecompilati.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPrecompilati.Name = "TextBoxPrecompilati"
        Me.TextBoxPrecompilati.Size = New System.Drawing.Size(500, 150)
        Me.TextBoxPrecompilati.TabIndex = 4
        '
        'TextBoxRicercaCampiTesto
        '
        Me.TextBoxRicercaCampiTesto.Location = New System.Drawing.Point(130, 48)
        Me.TextBoxRicercaCampiTesto.Name = "TextBoxRicercaCampiTesto"
        Me.TextBoxRicercaCampiTesto.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxRicercaCampiTesto.TabIndex = 5
        '
        'ComboBoxRicercaCampi
        '
        Me.ComboBoxRicercaCampi.Location = New System.Drawing.Point(130, 18)
        Me.ComboBoxRicercaCampi.Name = "ComboBoxRicercaCampi"
        Me.ComboBoxRicercaCampi.Size = New System.Drawing.Size(190, 21)
        Me.ComboBoxRicercaCampi.TabIndex = 6
        '
        'ComboBoxSelezioneCampi
        '
        Me.ComboBoxSelezioneCampi.Location = New System.Drawing.Point(683, 84)
        Me.ComboBoxSelezioneCampi.Name = "ComboBoxSelezioneCampi"
        Me.ComboBoxSelezioneCampi.Size = New System.Drawing.Size(250, 21)
        Me.ComboBoxSelezioneCampi.TabIndex = 7
        '
        'CheckBoxRicercaCampi
        '
        Me.CheckBoxRicercaCampi.AutoSize = True
        Me.CheckBoxRicercaCampi.Location = New System.Drawing.Point(28, 20)
        Me.CheckBoxRicercaCampi.Name = "CheckBoxRicercaCampi"
        Me.CheckBoxRicercaCampi.TabIndex = 8
        Me.CheckBoxRicercaCampi.Text = "Campo"
        Me.CheckBoxRicercaCampi.UseVisualStyleBackColor = True
        '
        'CheckBoxRicercaCampiTesto
        '
        Me.CheckBoxRicercaCampiTesto.AutoSize = True
        Me.CheckBoxRicercaCampiTesto.Location = New System.Drawing.Point(28, 50)
        Me.CheckBoxRicercaCampiTesto.Name = "CheckBoxRicercaCampiTesto"
        Me.CheckBoxRicercaCampiTesto.TabIndex = 9
        Me.CheckBoxRicercaCampiTesto.Text = "Testo"
        Me.CheckBoxRicercaCampiTesto.UseVisualStyleBackColor = True
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(1108, 275)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(75, 44)
        Me.Button85.TabIndex = 10
        Me.Button85.Text = "Elimina"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(773, 275)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(75, 44)
        Me.Button86.TabIndex = 11
        Me.Button86.Text = "Modifica"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(683, 275)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(75, 44)
        Me.Button87.TabIndex = 12
        Me.Button87.Text = "Inserisci"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(338, 18)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(93, 49)
        Me.Button88.TabIndex = 13
        Me.Button88.Text = "CERCA"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'DataGridViewPrecompilati
        '
        Me.DataGridViewPrecompilati.Location = New System.Drawing.Point(28, 85)
        Me.DataGridViewPrecompilati.Name = "DataGridViewPrecompilati"
        Me.DataGridViewPrecompilati.Size = New System.Drawing.Size(550, 620)
        Me.DataGridViewPrecompilati.TabIndex = 14
        Me.DataGridViewPrecompilati.AllowUserToAddRows = False
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(13, 47)
        Me.Label158.Name = "Label158"
        Me.Label158.TabIndex = 0
        Me.Label158.Text = "Farmaco"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(380, 17)
        Me.Label159.Name = "Label159"
        Me.Label159.TabIndex = 1
        Me.Label159.Text = "Gocce"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(380, 44)
        Me.Label160.Name = "Label160"
        Me.Label160.TabIndex = 2
        Me.Label160.Text = "Volte/giorno"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(380, 71)
        Me.Label161.Name = "Label161"
        Me.Label161.TabIndex = 3
        Me.Label161.Text = "Giorni"
        '
        'ComboBoxFarmacoCampoPrecompilato
        '
        Me.ComboBoxFarmacoCampoPrecompilato.Location = New System.Drawing.Point(93, 44)
        Me.ComboBoxFarmacoCampoPrecompilato.Name = "ComboBoxFarmacoCampoPrecompilato"
        Me.ComboBoxFarmacoCampoPrecompilato.Size = New System.Drawing.Size(268, 24)
        Me.ComboBoxFarmacoCampoPrecompilato.TabIndex = 4
        '
        'NumericUpDownGocceCampoPrecompilato
        '
        Me.NumericUpDownGocceCampoPrecompilato.Location = New System.Drawing.Point(504, 14)
        Me.NumericUpDownGocceCampoPrecompilato.Name = "NumericUpDownGocceCampoPrecompilato"
        Me.NumericUpDownGocceCampoPrecompilato.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownGocceCampoPrecompilato.TabIndex = 5
        '
        'NumericUpDownVolteCampoPrecompilato
        '
        Me.NumericUpDownVolteCampoPrecompilato.Location = New System.Drawing.Point(504, 41)
        Me.NumericUpDownVolteCampoPrecompilato.Name = "NumericUpDownVolteCampoPrecompilato"
        Me.NumericUpDownVolteCampoPrecompilato.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownVolteCampoPrecompilato.TabIndex = 6
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Campo"
        Me.Column5.Name = "Column5"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Testo"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.Panel28.Controls.Add(Me.CheckBoxCover_Test2)
        Me.Panel28.Controls.Add(Me.CheckBoxCongiuntiva_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxAnnesi_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxCongiuntiva_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxCornea_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxAnnesi_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxCamera_Anteriore_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxCristallino_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxPupilla_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxTest_Hess_Lancaster_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxOCT_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxMotilità_oculo_estrinseca)
        Me.Panel28.Controls.Add(Me.CheckBoxPunto_prossimo_di_convergenza)
        Me.Panel28.Controls.Add(Me.CheckBoxOCT_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxLang_II)
        Me.Panel28.Controls.Add(Me.CheckBoxPrescrizioni)
        Me.Panel28.Controls.Add(Me.CheckBoxConclusioni)
        Me.Panel28.Controls.Add(Me.CheckBoxCover_Test)
        Me.Panel28.Controls.Add(Me.CheckBoxTopografia_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxTopografia_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxCampo_Visivo_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxTest_Hess_Lancaster_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxGonioscopia_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxGonioscopia_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxFundus_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxCristallino_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxPupilla_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxTest_ishihara)
        Me.Panel28.Controls.Add(Me.CheckBoxCampo_Visivo_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxIride_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxFundus_OD)
        Me.Panel26.Controls.Add(Me.Label102)
        Me.Panel28.Controls.Add(Me.CheckBoxIride_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxCornea_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxCamera_Anteriore_OS)
        Me.Panel26.Controls.Add(Me.Button90)
        Me.Panel26.Controls.Add(Me.Button92)
        Me.Panel26.Controls.Add(Me.CheckBoxRicercaPatologie)
        Me.Panel26.Controls.Add(Me.TextBoxRicercaPatologie)
        Me.Panel26.Controls.Add(Me.Button89)
        Me.Panel39.Controls.Add(Me.RadioButton7)
        Me.Panel39.Controls.Add(Me.RadioButton8)
        Me.Panel29.Controls.Add(Me.CheckBoxOcchioPatologia)
        Me.Panel29.Controls.Add(Me.Button79)
        Me.Panel29.Controls.Add(Me.ComboBoxOcchiPatologia)
        Me.Panel29.Controls.Add(Me.NumericUpDownGiorniPatologia)
        Me.Panel29.Controls.Add(Me.Label137)
        Me.Panel29.Controls.Add(Me.NumericUpDownVoltePatologia)
        Me.Panel29.Controls.Add(Me.ComboBoxFarmacoPatologia)
        Me.Panel29.Controls.Add(Me.NumericUpDownGoccePatologia)
        Me.Panel29.Controls.Add(Me.Label136)
        Me.Panel26.Controls.Add(Me.Label105)
        Me.Panel26.Controls.Add(Me.Label106)
        Me.Panel26.Controls.Add(Me.Button84)
        Me.Panel29.Controls.Add(Me.Label108)
        Me.Panel26.Controls.Add(Me.TextBoxPatologie)
        Me.Panel26.Controls.Add(Me.Label107)
        Me.Panel26.Controls.Add(Me.TextBoxPrescrizioneID)
        Me.Panel26.Controls.Add(Me.TextBoxPatologiaNome)
        Me.Panel26.Controls.Add(Me.Label103)
        Me.Panel26.Controls.Add(Me.ComboBoxCampoPatologia)
        Me.Panel26.Controls.Add(Me.Panel28)
        Me.Panel29.Controls.Add(Me.Button119)
        Me.Panel29.Controls.Add(Me.Panel39)
        Me.Panel29.Controls.Add(Me.Label147)
        Me.Panel26.Controls.Add(Me.ComboBoxPatologiaID)
        Me.Panel26.Controls.Add(Me.Button95)
        Me.Panel26.Controls.Add(Me.Button96)
        Me.Panel26.Controls.Add(Me.Panel29)
        Me.TabPage10.Controls.Add(Me.Panel26)
        Me.Panel26.Controls.Add(Me.DataGridViewPatologie)
        Me.Panel27.AutoScroll = True
        Me.Panel37.AutoScroll = True
        Me.DataGridViewPrecompilati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.Column5, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
    End Sub

End Class
