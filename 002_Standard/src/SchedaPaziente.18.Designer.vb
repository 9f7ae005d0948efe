Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(8, 591)
        Me.Label102.Name = "Label102"
        Me.Label102.TabIndex = 0
        Me.Label102.Text = "Label102"
        '
        'TextBoxRicercaPatologie
        '
        Me.TextBoxRicercaPatologie.Location = New System.Drawing.Point(158, 591)
        Me.TextBoxRicercaPatologie.Name = "TextBoxRicercaPatologie"
        Me.TextBoxRicercaPatologie.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxRicercaPatologie.TabIndex = 1
        '
        'CheckBoxAnnesi_OD
        '
        Me.CheckBoxAnnesi_OD.AutoSize = True
        Me.CheckBoxAnnesi_OD.Location = New System.Drawing.Point(308, 591)
        Me.CheckBoxAnnesi_OD.Name = "CheckBoxAnnesi_OD"
        Me.CheckBoxAnnesi_OD.TabIndex = 2
        Me.CheckBoxAnnesi_OD.Text = "CheckBoxAnnesi_OD"
        Me.CheckBoxAnnesi_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxAnnesi_OS
        '
        Me.CheckBoxAnnesi_OS.AutoSize = True
        Me.CheckBoxAnnesi_OS.Location = New System.Drawing.Point(458, 591)
        Me.CheckBoxAnnesi_OS.Name = "CheckBoxAnnesi_OS"
        Me.CheckBoxAnnesi_OS.TabIndex = 3
        Me.CheckBoxAnnesi_OS.Text = "CheckBoxAnnesi_OS"
        Me.CheckBoxAnnesi_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCamera_Anteriore_OD
        '
        Me.CheckBoxCamera_Anteriore_OD.AutoSize = True
        Me.CheckBoxCamera_Anteriore_OD.Location = New System.Drawing.Point(608, 591)
        Me.CheckBoxCamera_Anteriore_OD.Name = "CheckBoxCamera_Anteriore_OD"
        Me.CheckBoxCamera_Anteriore_OD.TabIndex = 4
        Me.CheckBoxCamera_Anteriore_OD.Text = "CheckBoxCamera_Anteriore_OD"
        Me.CheckBoxCamera_Anteriore_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCamera_Anteriore_OS
        '
        Me.CheckBoxCamera_Anteriore_OS.AutoSize = True
        Me.CheckBoxCamera_Anteriore_OS.Location = New System.Drawing.Point(758, 591)
        Me.CheckBoxCamera_Anteriore_OS.Name = "CheckBoxCamera_Anteriore_OS"
        Me.CheckBoxCamera_Anteriore_OS.TabIndex = 5
        Me.CheckBoxCamera_Anteriore_OS.Text = "CheckBoxCamera_Anteriore_OS"
        Me.CheckBoxCamera_Anteriore_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCampo_Visivo_OD
        '
        Me.CheckBoxCampo_Visivo_OD.AutoSize = True
        Me.CheckBoxCampo_Visivo_OD.Location = New System.Drawing.Point(908, 591)
        Me.CheckBoxCampo_Visivo_OD.Name = "CheckBoxCampo_Visivo_OD"
        Me.CheckBoxCampo_Visivo_OD.TabIndex = 6
        Me.CheckBoxCampo_Visivo_OD.Text = "CheckBoxCampo_Visivo_OD"
        Me.CheckBoxCampo_Visivo_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCampo_Visivo_OS
        '
        Me.CheckBoxCampo_Visivo_OS.AutoSize = True
        Me.CheckBoxCampo_Visivo_OS.Location = New System.Drawing.Point(8, 619)
        Me.CheckBoxCampo_Visivo_OS.Name = "CheckBoxCampo_Visivo_OS"
        Me.CheckBoxCampo_Visivo_OS.TabIndex = 7
        Me.CheckBoxCampo_Visivo_OS.Text = "CheckBoxCampo_Visivo_OS"
        Me.CheckBoxCampo_Visivo_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxConclusioni
        '
        Me.CheckBoxConclusioni.AutoSize = True
        Me.CheckBoxConclusioni.Location = New System.Drawing.Point(158, 619)
        Me.CheckBoxConclusioni.Name = "CheckBoxConclusioni"
        Me.CheckBoxConclusioni.TabIndex = 8
        Me.CheckBoxConclusioni.Text = "CheckBoxConclusioni"
        Me.CheckBoxConclusioni.UseVisualStyleBackColor = True
        '
        'CheckBoxCongiuntiva_OD
        '
        Me.CheckBoxCongiuntiva_OD.AutoSize = True
        Me.CheckBoxCongiuntiva_OD.Location = New System.Drawing.Point(308, 619)
        Me.CheckBoxCongiuntiva_OD.Name = "CheckBoxCongiuntiva_OD"
        Me.CheckBoxCongiuntiva_OD.TabIndex = 9
        Me.CheckBoxCongiuntiva_OD.Text = "CheckBoxCongiuntiva_OD"
        Me.CheckBoxCongiuntiva_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCongiuntiva_OS
        '
        Me.CheckBoxCongiuntiva_OS.AutoSize = True
        Me.CheckBoxCongiuntiva_OS.Location = New System.Drawing.Point(458, 619)
        Me.CheckBoxCongiuntiva_OS.Name = "CheckBoxCongiuntiva_OS"
        Me.CheckBoxCongiuntiva_OS.TabIndex = 10
        Me.CheckBoxCongiuntiva_OS.Text = "CheckBoxCongiuntiva_OS"
        Me.CheckBoxCongiuntiva_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCornea_OD
        '
        Me.CheckBoxCornea_OD.AutoSize = True
        Me.CheckBoxCornea_OD.Location = New System.Drawing.Point(608, 619)
        Me.CheckBoxCornea_OD.Name = "CheckBoxCornea_OD"
        Me.CheckBoxCornea_OD.TabIndex = 11
        Me.CheckBoxCornea_OD.Text = "CheckBoxCornea_OD"
        Me.CheckBoxCornea_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCornea_OS
        '
        Me.CheckBoxCornea_OS.AutoSize = True
        Me.CheckBoxCornea_OS.Location = New System.Drawing.Point(758, 619)
        Me.CheckBoxCornea_OS.Name = "CheckBoxCornea_OS"
        Me.CheckBoxCornea_OS.TabIndex = 12
        Me.CheckBoxCornea_OS.Text = "CheckBoxCornea_OS"
        Me.CheckBoxCornea_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxCover_Test
        '
        Me.CheckBoxCover_Test.AutoSize = True
        Me.CheckBoxCover_Test.Location = New System.Drawing.Point(908, 619)
        Me.CheckBoxCover_Test.Name = "CheckBoxCover_Test"
        Me.CheckBoxCover_Test.TabIndex = 13
        Me.CheckBoxCover_Test.Text = "CheckBoxCover_Test"
        Me.CheckBoxCover_Test.UseVisualStyleBackColor = True
        '
        'CheckBoxCover_Test2
        '
        Me.CheckBoxCover_Test2.AutoSize = True
        Me.CheckBoxCover_Test2.Location = New System.Drawing.Point(8, 644)
        Me.CheckBoxCover_Test2.Name = "CheckBoxCover_Test2"
        Me.CheckBoxCover_Test2.TabIndex = 14
        Me.CheckBoxCover_Test2.Text = "CheckBoxCover_Test2"
        Me.CheckBoxCover_Test2.UseVisualStyleBackColor = True
        '
        'CheckBoxCristallino_OD
        '
        Me.CheckBoxCristallino_OD.AutoSize = True
        Me.CheckBoxCristallino_OD.Location = New System.Drawing.Point(158, 644)
        Me.CheckBoxCristallino_OD.Name = "CheckBoxCristallino_OD"
        Me.CheckBoxCristallino_OD.TabIndex = 15
        Me.CheckBoxCristallino_OD.Text = "CheckBoxCristallino_OD"
        Me.CheckBoxCristallino_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxCristallino_OS
        '
        Me.CheckBoxCristallino_OS.AutoSize = True
        Me.CheckBoxCristallino_OS.Location = New System.Drawing.Point(308, 644)
        Me.CheckBoxCristallino_OS.Name = "CheckBoxCristallino_OS"
        Me.CheckBoxCristallino_OS.TabIndex = 16
        Me.CheckBoxCristallino_OS.Text = "CheckBoxCristallino_OS"
        Me.CheckBoxCristallino_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxFundus_OD
        '
        Me.CheckBoxFundus_OD.AutoSize = True
        Me.CheckBoxFundus_OD.Location = New System.Drawing.Point(458, 644)
        Me.CheckBoxFundus_OD.Name = "CheckBoxFundus_OD"
        Me.CheckBoxFundus_OD.TabIndex = 17
        Me.CheckBoxFundus_OD.Text = "CheckBoxFundus_OD"
        Me.CheckBoxFundus_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxFundus_OS
        '
        Me.CheckBoxFundus_OS.AutoSize = True
        Me.CheckBoxFundus_OS.Location = New System.Drawing.Point(608, 644)
        Me.CheckBoxFundus_OS.Name = "CheckBoxFundus_OS"
        Me.CheckBoxFundus_OS.TabIndex = 18
        Me.CheckBoxFundus_OS.Text = "CheckBoxFundus_OS"
        Me.CheckBoxFundus_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxGonioscopia_OD
        '
        Me.CheckBoxGonioscopia_OD.AutoSize = True
        Me.CheckBoxGonioscopia_OD.Location = New System.Drawing.Point(758, 644)
        Me.CheckBoxGonioscopia_OD.Name = "CheckBoxGonioscopia_OD"
        Me.CheckBoxGonioscopia_OD.TabIndex = 19
        Me.CheckBoxGonioscopia_OD.Text = "CheckBoxGonioscopia_OD"
        Me.CheckBoxGonioscopia_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxGonioscopia_OS
        '
        Me.CheckBoxGonioscopia_OS.AutoSize = True
        Me.CheckBoxGonioscopia_OS.Location = New System.Drawing.Point(908, 644)
        Me.CheckBoxGonioscopia_OS.Name = "CheckBoxGonioscopia_OS"
        Me.CheckBoxGonioscopia_OS.TabIndex = 20
        Me.CheckBoxGonioscopia_OS.Text = "CheckBoxGonioscopia_OS"
        Me.CheckBoxGonioscopia_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxIride_OD
        '
        Me.CheckBoxIride_OD.AutoSize = True
        Me.CheckBoxIride_OD.Location = New System.Drawing.Point(8, 669)
        Me.CheckBoxIride_OD.Name = "CheckBoxIride_OD"
        Me.CheckBoxIride_OD.TabIndex = 21
        Me.CheckBoxIride_OD.Text = "CheckBoxIride_OD"
        Me.CheckBoxIride_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxIride_OS
        '
        Me.CheckBoxIride_OS.AutoSize = True
        Me.CheckBoxIride_OS.Location = New System.Drawing.Point(158, 669)
        Me.CheckBoxIride_OS.Name = "CheckBoxIride_OS"
        Me.CheckBoxIride_OS.TabIndex = 22
        Me.CheckBoxIride_OS.Text = "CheckBoxIride_OS"
        Me.CheckBoxIride_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxLang_II
        '
        Me.CheckBoxLang_II.AutoSize = True
        Me.CheckBoxLang_II.Location = New System.Drawing.Point(308, 669)
        Me.CheckBoxLang_II.Name = "CheckBoxLang_II"
        Me.CheckBoxLang_II.TabIndex = 23
        Me.CheckBoxLang_II.Text = "CheckBoxLang_II"
        Me.CheckBoxLang_II.UseVisualStyleBackColor = True
        '
        'CheckBoxMotilità_oculo_estrinseca
        '
        Me.CheckBoxMotilità_oculo_estrinseca.AutoSize = True
        Me.CheckBoxMotilità_oculo_estrinseca.Location = New System.Drawing.Point(458, 669)
        Me.CheckBoxMotilità_oculo_estrinseca.Name = "CheckBoxMotilità_oculo_estrinseca"
        Me.CheckBoxMotilità_oculo_estrinseca.TabIndex = 24
        Me.CheckBoxMotilità_oculo_estrinseca.Text = "CheckBoxMotilità_oculo_estrinseca"
        Me.CheckBoxMotilità_oculo_estrinseca.UseVisualStyleBackColor = True
        '
        'CheckBoxOCT_OD
        '
        Me.CheckBoxOCT_OD.AutoSize = True
        Me.CheckBoxOCT_OD.Location = New System.Drawing.Point(608, 669)
        Me.CheckBoxOCT_OD.Name = "CheckBoxOCT_OD"
        Me.CheckBoxOCT_OD.TabIndex = 25
        Me.CheckBoxOCT_OD.Text = "CheckBoxOCT_OD"
        Me.CheckBoxOCT_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxOCT_OS
        '
        Me.CheckBoxOCT_OS.AutoSize = True
        Me.CheckBoxOCT_OS.Location = New System.Drawing.Point(758, 669)
        Me.CheckBoxOCT_OS.Name = "CheckBoxOCT_OS"
        Me.CheckBoxOCT_OS.TabIndex = 26
        Me.CheckBoxOCT_OS.Text = "CheckBoxOCT_OS"
        Me.CheckBoxOCT_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxPrescrizioni
        '
        Me.CheckBoxPrescrizioni.AutoSize = True
        Me.CheckBoxPrescrizioni.Location = New System.Drawing.Point(908, 669)
        Me.CheckBoxPrescrizioni.Name = "CheckBoxPrescrizioni"
        Me.CheckBoxPrescrizioni.TabIndex = 27
        Me.CheckBoxPrescrizioni.Text = "CheckBoxPrescrizioni"
        Me.CheckBoxPrescrizioni.UseVisualStyleBackColor = True
        '
        'CheckBoxPunto_prossimo_di_convergenza
        '
        Me.CheckBoxPunto_prossimo_di_convergenza.AutoSize = True
        Me.CheckBoxPunto_prossimo_di_convergenza.Location = New System.Drawing.Point(8, 694)
        Me.CheckBoxPunto_prossimo_di_convergenza.Name = "CheckBoxPunto_prossimo_di_convergenza"
        Me.CheckBoxPunto_prossimo_di_convergenza.TabIndex = 28
        Me.CheckBoxPunto_prossimo_di_convergenza.Text = "CheckBoxPunto_prossimo_di_convergenza"
        Me.CheckBoxPunto_prossimo_di_convergenza.UseVisualStyleBackColor = True
        '
        'CheckBoxPupilla_OD
        '
        Me.CheckBoxPupilla_OD.AutoSize = True
        Me.CheckBoxPupilla_OD.Location = New System.Drawing.Point(158, 694)
        Me.CheckBoxPupilla_OD.Name = "CheckBoxPupilla_OD"
        Me.CheckBoxPupilla_OD.TabIndex = 29
        Me.CheckBoxPupilla_OD.Text = "CheckBoxPupilla_OD"
        Me.CheckBoxPupilla_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxPupilla_OS
        '
        Me.CheckBoxPupilla_OS.AutoSize = True
        Me.CheckBoxPupilla_OS.Location = New System.Drawing.Point(308, 694)
        Me.CheckBoxPupilla_OS.Name = "CheckBoxPupilla_OS"
        Me.CheckBoxPupilla_OS.TabIndex = 30
        Me.CheckBoxPupilla_OS.Text = "CheckBoxPupilla_OS"
        Me.CheckBoxPupilla_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxRicercaPatologie
        '
        Me.CheckBoxRicercaPatologie.AutoSize = True
        Me.CheckBoxRicercaPatologie.Location = New System.Drawing.Point(458, 694)
        Me.CheckBoxRicercaPatologie.Name = "CheckBoxRicercaPatologie"
        Me.CheckBoxRicercaPatologie.TabIndex = 31
        Me.CheckBoxRicercaPatologie.Text = "CheckBoxRicercaPatologie"
        Me.CheckBoxRicercaPatologie.UseVisualStyleBackColor = True
        '
        'CheckBoxTest_Hess_Lancaster_OD
        '
        Me.CheckBoxTest_Hess_Lancaster_OD.AutoSize = True
        Me.CheckBoxTest_Hess_Lancaster_OD.Location = New System.Drawing.Point(608, 694)
        Me.CheckBoxTest_Hess_Lancaster_OD.Name = "CheckBoxTest_Hess_Lancaster_OD"
        Me.CheckBoxTest_Hess_Lancaster_OD.TabIndex = 32
        Me.CheckBoxTest_Hess_Lancaster_OD.Text = "CheckBoxTest_Hess_Lancaster_OD"
        Me.CheckBoxTest_Hess_Lancaster_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxTest_Hess_Lancaster_OS
        '
        Me.CheckBoxTest_Hess_Lancaster_OS.AutoSize = True
        Me.CheckBoxTest_Hess_Lancaster_OS.Location = New System.Drawing.Point(758, 694)
        Me.CheckBoxTest_Hess_Lancaster_OS.Name = "CheckBoxTest_Hess_Lancaster_OS"
        Me.CheckBoxTest_Hess_Lancaster_OS.TabIndex = 33
        Me.CheckBoxTest_Hess_Lancaster_OS.Text = "CheckBoxTest_Hess_Lancaster_OS"
        Me.CheckBoxTest_Hess_Lancaster_OS.UseVisualStyleBackColor = True
        '
        'CheckBoxTest_ishihara
        '
        Me.CheckBoxTest_ishihara.AutoSize = True
        Me.CheckBoxTest_ishihara.Location = New System.Drawing.Point(908, 694)
        Me.CheckBoxTest_ishihara.Name = "CheckBoxTest_ishihara"
        Me.CheckBoxTest_ishihara.TabIndex = 34
        Me.CheckBoxTest_ishihara.Text = "CheckBoxTest_ishihara"
        Me.CheckBoxTest_ishihara.UseVisualStyleBackColor = True
        '
        'CheckBoxTopografia_OD
        '
        Me.CheckBoxTopografia_OD.AutoSize = True
        Me.CheckBoxTopografia_OD.Location = New System.Drawing.Point(8, 719)
        Me.CheckBoxTopografia_OD.Name = "CheckBoxTopografia_OD"
        Me.CheckBoxTopografia_OD.TabIndex = 35
        Me.CheckBoxTopografia_OD.Text = "CheckBoxTopografia_OD"
        Me.CheckBoxTopografia_OD.UseVisualStyleBackColor = True
        '
        'CheckBoxTopografia_OS
        '
        Me.CheckBoxTopografia_OS.AutoSize = True
        Me.CheckBoxTopografia_OS.Location = New System.Drawing.Point(158, 719)
        Me.CheckBoxTopografia_OS.Name = "CheckBoxTopografia_OS"
        Me.CheckBoxTopografia_OS.TabIndex = 36
        Me.CheckBoxTopografia_OS.Text = "CheckBoxTopografia_OS"
        Me.CheckBoxTopografia_OS.UseVisualStyleBackColor = True
        '
        'Button89
        '
        Me.Button89.Location = New System.Drawing.Point(308, 719)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(140, 23)
        Me.Button89.TabIndex = 37
        Me.Button89.Text = "Button89"
        Me.Button89.UseVisualStyleBackColor = True
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(458, 719)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(140, 23)
        Me.Button90.TabIndex = 38
        Me.Button90.Text = "Button90"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button92
        '
        Me.Button92.Location = New System.Drawing.Point(608, 719)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(140, 23)
        Me.Button92.TabIndex = 39
        Me.Button92.Text = "Button92"
        Me.Button92.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(8, 4)
        Me.Label103.Name = "Label103"
        Me.Label103.TabIndex = 0
        Me.Label103.Text = "Label103"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(158, 4)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 1
        Me.Label105.Text = "Label105"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(308, 4)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 2
        Me.Label106.Text = "Label106"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(458, 4)
        Me.Label107.Name = "Label107"
        Me.Label107.TabIndex = 3
        Me.Label107.Text = "Label107"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(608, 4)
        Me.Label108.Name = "Label108"
        Me.Label108.TabIndex = 4
        Me.Label108.Text = "Label108"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(758, 4)
        Me.Label136.Name = "Label136"
        Me.Label136.TabIndex = 5
        Me.Label136.Text = "Label136"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(908, 4)
        Me.Label137.Name = "Label137"
        Me.Label137.TabIndex = 6
        Me.Label137.Text = "Label137"
        '
        'TextBoxPatologiaNome
        '
        Me.TextBoxPatologiaNome.Location = New System.Drawing.Point(8, 29)
        Me.TextBoxPatologiaNome.Name = "TextBoxPatologiaNome"
        Me.TextBoxPatologiaNome.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxPatologiaNome.TabIndex = 7
        '
        'TextBoxPatologie
        '
        Me.TextBoxPatologie.Location = New System.Drawing.Point(158, 29)
        Me.TextBoxPatologie.Name = "TextBoxPatologie"
        Me.TextBoxPatologie.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxPatologie.TabIndex = 8
        '
        'TextBoxPrescrizioneID
        '
        Me.TextBoxPrescrizioneID.Location = New System.Drawing.Point(308, 29)
        Me.TextBoxPrescrizioneID.Name = "TextBoxPrescrizioneID"
        Me.TextBoxPrescrizioneID.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxPrescrizioneID.TabIndex = 9
        '
        'ComboBoxCampoPatologia
        '
        Me.ComboBoxCampoPatologia.Location = New System.Drawing.Point(458, 29)
        Me.ComboBoxCampoPatologia.Name = "ComboBoxCampoPatologia"
        Me.ComboBoxCampoPatologia.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCampoPatologia.TabIndex = 10
        '
        'ComboBoxFarmacoPatologia
        '
        Me.ComboBoxFarmacoPatologia.Location = New System.Drawing.Point(608, 29)
        Me.ComboBoxFarmacoPatologia.Name = "ComboBoxFarmacoPatologia"
        Me.ComboBoxFarmacoPatologia.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxFarmacoPatologia.TabIndex = 11
        '
        'ComboBoxOcchiPatologia
        '
        Me.ComboBoxOcchiPatologia.Location = New System.Drawing.Point(758, 29)
        Me.ComboBoxOcchiPatologia.Name = "ComboBoxOcchiPatologia"
        Me.ComboBoxOcchiPatologia.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxOcchiPatologia.TabIndex = 12
        '
        'NumericUpDownGiorniPatologia
        '
        Me.NumericUpDownGiorniPatologia.Location = New System.Drawing.Point(908, 29)
        Me.NumericUpDownGiorniPatologia.Name = "NumericUpDownGiorniPatologia"
        Me.NumericUpDownGiorniPatologia.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDownGiorniPatologia.TabIndex = 13
        '
        'NumericUpDownGoccePatologia
        '
        Me.NumericUpDownGoccePatologia.Location = New System.Drawing.Point(8, 58)
        Me.NumericUpDownGoccePatologia.Name = "NumericUpDownGoccePatologia"
        Me.NumericUpDownGoccePatologia.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDownGoccePatologia.TabIndex = 14
        '
        'NumericUpDownVoltePatologia
        '
        Me.NumericUpDownVoltePatologia.Location = New System.Drawing.Point(158, 58)
        Me.NumericUpDownVoltePatologia.Name = "NumericUpDownVoltePatologia"
        Me.NumericUpDownVoltePatologia.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDownVoltePatologia.TabIndex = 15
        '
        'CheckBoxOcchioPatologia
        '
        Me.CheckBoxOcchioPatologia.AutoSize = True
        Me.CheckBoxOcchioPatologia.Location = New System.Drawing.Point(308, 58)
        Me.CheckBoxOcchioPatologia.Name = "CheckBoxOcchioPatologia"
        Me.CheckBoxOcchioPatologia.TabIndex = 16
        Me.CheckBoxOcchioPatologia.Text = "CheckBoxOcchioPatologia"
        Me.CheckBoxOcchioPatologia.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(458, 58)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 17
        Me.RadioButton7.Text = "RadioButton7"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(608, 58)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 18
        Me.RadioButton8.Text = "RadioButton8"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(758, 58)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(140, 23)
        Me.Button79.TabIndex = 19
        Me.Button79.Text = "Button79"
        Me.Button79.UseVisualStyleBackColor = True
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(908, 58)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(140, 23)
        Me.Button84.TabIndex = 20
        Me.Button84.Text = "Button84"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Panel28
        '
        Me.Panel28.Location = New System.Drawing.Point(8, 89)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1147, 758)
        Me.Panel28.TabIndex = 21
        '
        'Button119
        '
        Me.Button119.Location = New System.Drawing.Point(8, 4)
        Me.Button119.Name = "Button119"
        Me.Button119.Size = New System.Drawing.Size(140, 23)
        Me.Button119.TabIndex = 0
        Me.Button119.Text = "Button119"
        Me.Button119.UseVisualStyleBackColor = True
        '
        'Panel39
        '
        Me.Panel39.Location = New System.Drawing.Point(8, 35)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(1171, 863)
        Me.Panel39.TabIndex = 1
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(8, 4)
        Me.Label147.Name = "Label147"
        Me.Label147.TabIndex = 0
        Me.Label147.Text = "Label147"
        '
        'ComboBoxPatologiaID
        '
        Me.ComboBoxPatologiaID.Location = New System.Drawing.Point(158, 4)
        Me.ComboBoxPatologiaID.Name = "ComboBoxPatologiaID"
        Me.ComboBoxPatologiaID.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxPatologiaID.TabIndex = 1
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(308, 4)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(140, 23)
        Me.Button95.TabIndex = 2
        Me.Button95.Text = "Button95"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button96
        '
        Me.Button96.Location = New System.Drawing.Point(458, 4)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(140, 23)
        Me.Button96.TabIndex = 3
        Me.Button96.Text = "Button96"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'Panel29
        '
        Me.Panel29.Location = New System.Drawing.Point(8, 35)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1195, 914)
        Me.Panel29.TabIndex = 4
        '
        'Panel26
        '
        Me.Panel26.Location = New System.Drawing.Point(8, 4)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1219, 965)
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
        Me.Label104.Location = New System.Drawing.Point(8, 536)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 0
        Me.Label104.Text = "Label104"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(158, 536)
        Me.Label139.Name = "Label139"
        Me.Label139.TabIndex = 1
        Me.Label139.Text = "Label139"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(308, 536)
        Me.Label140.Name = "Label140"
        Me.Label140.TabIndex = 2
        Me.Label140.Text = "Label140"
        '
        'TextBoxCampoPrecompilatoID
        '
        Me.TextBoxCampoPrecompilatoID.Location = New System.Drawing.Point(458, 536)
        Me.TextBoxCampoPrecompilatoID.Name = "TextBoxCampoPrecompilatoID"
        Me.TextBoxCampoPrecompilatoID.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxCampoPrecompilatoID.TabIndex = 3
        '
        'TextBoxPrecompilati
        '
        Me.TextBoxPrecompilati.Location = New System.Drawing.Point(608, 536)
        Me.TextBoxPrecompilati.Name = "TextBoxPrecompilati"
        Me.TextBoxPrecompilati.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxPrecompilati.TabIndex = 4
        '
        'TextBoxRicercaCampiTesto
        '
        Me.TextBoxRicercaCampiTesto.Location = New System.Drawing.Point(758, 536)
        Me.TextBoxRicercaCampiTesto.Name = "TextBoxRicercaCampiTesto"
        Me.TextBoxRicercaCampiTesto.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxRicercaCampiTesto.TabIndex = 5
        '
        'ComboBoxRicercaCampi
        '
        Me.ComboBoxRicercaCampi.Location = New System.Drawing.Point(908, 536)
        Me.ComboBoxRicercaCampi.Name = "ComboBoxRicercaCampi"
        Me.ComboBoxRicercaCampi.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxRicercaCampi.TabIndex = 6
        '
        'ComboBoxSelezioneCampi
        '
        Me.ComboBoxSelezioneCampi.Location = New System.Drawing.Point(1058, 536)
        Me.ComboBoxSelezioneCampi.Name = "ComboBoxSelezioneCampi"
        Me.ComboBoxSelezioneCampi.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxSelezioneCampi.TabIndex = 7
        '
        'CheckBoxRicercaCampi
        '
        Me.CheckBoxRicercaCampi.AutoSize = True
        Me.CheckBoxRicercaCampi.Location = New System.Drawing.Point(8, 565)
        Me.CheckBoxRicercaCampi.Name = "CheckBoxRicercaCampi"
        Me.CheckBoxRicercaCampi.TabIndex = 8
        Me.CheckBoxRicercaCampi.Text = "CheckBoxRicercaCampi"
        Me.CheckBoxRicercaCampi.UseVisualStyleBackColor = True
        '
        'CheckBoxRicercaCampiTesto
        '
        Me.CheckBoxRicercaCampiTesto.AutoSize = True
        Me.CheckBoxRicercaCampiTesto.Location = New System.Drawing.Point(158, 565)
        Me.CheckBoxRicercaCampiTesto.Name = "CheckBoxRicercaCampiTesto"
        Me.CheckBoxRicercaCampiTesto.TabIndex = 9
        Me.CheckBoxRicercaCampiTesto.Text = "CheckBoxRicercaCampiTesto"
        Me.CheckBoxRicercaCampiTesto.UseVisualStyleBackColor = True
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(308, 565)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(140, 23)
        Me.Button85.TabIndex = 10
        Me.Button85.Text = "Button85"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(458, 565)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(140, 23)
        Me.Button86.TabIndex = 11
        Me.Button86.Text = "Button86"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(608, 565)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(140, 23)
        Me.Button87.TabIndex = 12
        Me.Button87.Text = "Button87"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(758, 565)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(140, 23)
        Me.Button88.TabIndex = 13
        Me.Button88.Text = "Button88"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'DataGridViewPrecompilati
        '
        Me.DataGridViewPrecompilati.Location = New System.Drawing.Point(8, 596)
        Me.DataGridViewPrecompilati.Name = "DataGridViewPrecompilati"
        Me.DataGridViewPrecompilati.Size = New System.Drawing.Size(1215, 150)
        Me.DataGridViewPrecompilati.TabIndex = 14
        Me.DataGridViewPrecompilati.AllowUserToAddRows = False
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(8, 183)
        Me.Label158.Name = "Label158"
        Me.Label158.TabIndex = 0
        Me.Label158.Text = "Label158"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(158, 183)
        Me.Label159.Name = "Label159"
        Me.Label159.TabIndex = 1
        Me.Label159.Text = "Label159"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(308, 183)
        Me.Label160.Name = "Label160"
        Me.Label160.TabIndex = 2
        Me.Label160.Text = "Label160"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(8, 208)
        Me.Label161.Name = "Label161"
        Me.Label161.TabIndex = 3
        Me.Label161.Text = "Label161"
        '
        'ComboBoxFarmacoCampoPrecompilato
        '
        Me.ComboBoxFarmacoCampoPrecompilato.Location = New System.Drawing.Point(158, 208)
        Me.ComboBoxFarmacoCampoPrecompilato.Name = "ComboBoxFarmacoCampoPrecompilato"
        Me.ComboBoxFarmacoCampoPrecompilato.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxFarmacoCampoPrecompilato.TabIndex = 4
        '
        'NumericUpDownGocceCampoPrecompilato
        '
        Me.NumericUpDownGocceCampoPrecompilato.Location = New System.Drawing.Point(308, 208)
        Me.NumericUpDownGocceCampoPrecompilato.Name = "NumericUpDownGocceCampoPrecompilato"
        Me.NumericUpDownGocceCampoPrecompilato.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDownGocceCampoPrecompilato.TabIndex = 5
        '
        'NumericUpDownVolteCampoPrecompilato
        '
        Me.NumericUpDownVolteCampoPrecompilato.Location = New System.Drawing.Point(8, 237)
        Me.NumericUpDownVolteCampoPrecompilato.Name = "NumericUpDownVolteCampoPrecompilato"
        Me.NumericUpDownVolteCampoPrecompilato.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDownVolteCampoPrecompilato.TabIndex = 6
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "DataGridViewTextBoxColumn6"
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
        Me.Panel28.Controls.Add(Me.Label102)
        Me.Panel28.Controls.Add(Me.CheckBoxIride_OD)
        Me.Panel28.Controls.Add(Me.CheckBoxCornea_OS)
        Me.Panel28.Controls.Add(Me.CheckBoxCamera_Anteriore_OS)
        Me.Panel28.Controls.Add(Me.Button90)
        Me.Panel28.Controls.Add(Me.Button92)
        Me.Panel28.Controls.Add(Me.CheckBoxRicercaPatologie)
        Me.Panel28.Controls.Add(Me.TextBoxRicercaPatologie)
        Me.Panel28.Controls.Add(Me.Button89)
        Me.Panel39.Controls.Add(Me.RadioButton7)
        Me.Panel39.Controls.Add(Me.RadioButton8)
        Me.Panel39.Controls.Add(Me.CheckBoxOcchioPatologia)
        Me.Panel39.Controls.Add(Me.Button79)
        Me.Panel39.Controls.Add(Me.ComboBoxOcchiPatologia)
        Me.Panel39.Controls.Add(Me.NumericUpDownGiorniPatologia)
        Me.Panel39.Controls.Add(Me.Label137)
        Me.Panel39.Controls.Add(Me.NumericUpDownVoltePatologia)
        Me.Panel39.Controls.Add(Me.ComboBoxFarmacoPatologia)
        Me.Panel39.Controls.Add(Me.NumericUpDownGoccePatologia)
        Me.Panel39.Controls.Add(Me.Label136)
        Me.Panel39.Controls.Add(Me.Label105)
        Me.Panel39.Controls.Add(Me.Label106)
        Me.Panel39.Controls.Add(Me.Button84)
        Me.Panel39.Controls.Add(Me.Label108)
        Me.Panel39.Controls.Add(Me.TextBoxPatologie)
        Me.Panel39.Controls.Add(Me.Label107)
        Me.Panel39.Controls.Add(Me.TextBoxPrescrizioneID)
        Me.Panel39.Controls.Add(Me.TextBoxPatologiaNome)
        Me.Panel39.Controls.Add(Me.Label103)
        Me.Panel39.Controls.Add(Me.ComboBoxCampoPatologia)
        Me.Panel39.Controls.Add(Me.Panel28)
        Me.Panel29.Controls.Add(Me.Button119)
        Me.Panel29.Controls.Add(Me.Panel39)
        Me.Panel26.Controls.Add(Me.Label147)
        Me.Panel26.Controls.Add(Me.ComboBoxPatologiaID)
        Me.Panel26.Controls.Add(Me.Button95)
        Me.Panel26.Controls.Add(Me.Button96)
        Me.Panel26.Controls.Add(Me.Panel29)
        Me.TabPage10.Controls.Add(Me.Panel26)
        Me.Panel28.Controls.Add(Me.DataGridViewPatologie)
        Me.Panel27.AutoScroll = True
        Me.Panel37.AutoScroll = True
        Me.DataGridViewPrecompilati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.Column5, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
    End Sub

End Class
