Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabPrescrizione()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SchedaPaziente))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'Label89
        '
        Me.Label89.Location = New System.Drawing.Point(3, 11)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(159, 17)
        Me.Label89.TabIndex = 626
        Me.Label89.Text = "Motilità oculo estrinseca"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxMotilitàOculoEstrinseca
        '
        Me.TextBoxMotilitàOculoEstrinseca.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMotilitàOculoEstrinseca.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxMotilitàOculoEstrinseca.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxMotilitàOculoEstrinseca.MaxLength = 1000
        Me.TextBoxMotilitàOculoEstrinseca.Multiline = True
        Me.TextBoxMotilitàOculoEstrinseca.Name = "TextBoxMotilitàOculoEstrinseca"
        Me.TextBoxMotilitàOculoEstrinseca.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxMotilitàOculoEstrinseca.Size = New System.Drawing.Size(519, 77)
        Me.TextBoxMotilitàOculoEstrinseca.TabIndex = 602
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.Lavender
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel15.Controls.Add(Me.Label84)
        Me.Panel15.Controls.Add(Me.TextBoxCoverTest)
        Me.Panel15.Location = New System.Drawing.Point(11, 78)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(541, 127)
        Me.Panel15.TabIndex = 632
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(3, 11)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(128, 17)
        Me.Label84.TabIndex = 626
        Me.Label84.Text = "Cover test Lontano"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxCoverTest
        '
        Me.TextBoxCoverTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCoverTest.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxCoverTest.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCoverTest.MaxLength = 1000
        Me.TextBoxCoverTest.Multiline = True
        Me.TextBoxCoverTest.Name = "TextBoxCoverTest"
        Me.TextBoxCoverTest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCoverTest.Size = New System.Drawing.Size(519, 83)
        Me.TextBoxCoverTest.TabIndex = 600
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage6.Controls.Add(Me.Button105)
        Me.TabPage6.Controls.Add(Me.Label146)
        Me.TabPage6.Controls.Add(Me.Panel21)
        Me.TabPage6.Controls.Add(Me.ComboBoxPatologiaP)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "PRESCRIZIONE"
        '
        'Button105
        '
        Me.Button105.BackColor = System.Drawing.Color.Gold
        Me.Button105.Location = New System.Drawing.Point(1114, 10)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(132, 28)
        Me.Button105.TabIndex = 659
        Me.Button105.Text = "Applica"
        Me.Button105.UseVisualStyleBackColor = False
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(838, 16)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(67, 17)
        Me.Label146.TabIndex = 658
        Me.Label146.Text = "Patologie"
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.Lavender
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel21.Controls.Add(Me.Button117)
        Me.Panel21.Controls.Add(Me.CheckBoxOcchioPrescrizione)
        Me.Panel21.Controls.Add(Me.Panel40)
        Me.Panel21.Controls.Add(Me.Button91)
        Me.Panel21.Controls.Add(Me.NumericUpDownGiorni)
        Me.Panel21.Controls.Add(Me.NumericUpDownVolte)
        Me.Panel21.Controls.Add(Me.NumericUpDownGocce)
        Me.Panel21.Controls.Add(Me.Label135)
        Me.Panel21.Controls.Add(Me.Label134)
        Me.Panel21.Controls.Add(Me.Label133)
        Me.Panel21.Controls.Add(Me.ComboBoxProntuario)
        Me.Panel21.Controls.Add(Me.Label132)
        Me.Panel21.Controls.Add(Me.ComboBoxOcchio)
        Me.Panel21.Controls.Add(Me.TextBoxIDConclusioniEsameObiettivoAssociato)
        Me.Panel21.Controls.Add(Me.TextBoxIDConclusioniRefrazioneAssocita)
        Me.Panel21.Controls.Add(Me.CheckBoxConclusioniEsameObiettivoAssociato)
        Me.Panel21.Controls.Add(Me.CheckBoxConclusioniRefrazioneAssocita)
        Me.Panel21.Controls.Add(Me.CheckBoxPrescrizione)
        Me.Panel21.Controls.Add(Me.TextBoxPrescrizione)
        Me.Panel21.Controls.Add(Me.Button70)
        Me.Panel21.Controls.Add(Me.Button71)
        Me.Panel21.Controls.Add(Me.Button72)
        Me.Panel21.Controls.Add(Me.Button73)
        Me.Panel21.Controls.Add(Me.ComboBoxConclusioni)
        Me.Panel21.Controls.Add(Me.ComboBoxConclusioniID)
        Me.Panel21.Controls.Add(Me.Label8)
        Me.Panel21.Controls.Add(Me.DateTimePickerConclusioni)
        Me.Panel21.Controls.Add(Me.Label41)
        Me.Panel21.Controls.Add(Me.TextBoxConclusioni)
        Me.Panel21.Location = New System.Drawing.Point(10, 44)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1250, 725)
        Me.Panel21.TabIndex = 633
        '
        'Button117
        '
        Me.Button117.BackColor = System.Drawing.Color.White
        Me.Button117.Location = New System.Drawing.Point(965, 309)
        Me.Button117.Name = "Button117"
        Me.Button117.Size = New System.Drawing.Size(269, 29)
        Me.Button117.TabIndex = 671
        Me.Button117.Text = "Inserisci Farmaco"
        Me.Button117.UseVisualStyleBackColor = False
        '
        'CheckBoxOcchioPrescrizione
        '
        Me.CheckBoxOcchioPrescrizione.AutoSize = True
        Me.CheckBoxOcchioPrescrizione.Checked = True
        Me.CheckBoxOcchioPrescrizione.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOcchioPrescrizione.Location = New System.Drawing.Point(885, 252)
        Me.CheckBoxOcchioPrescrizione.Name = "CheckBoxOcchioPrescrizione"
        Me.CheckBoxOcchioPrescrizione.Size = New System.Drawing.Size(74, 21)
        Me.CheckBoxOcchioPrescrizione.TabIndex = 670
        Me.CheckBoxOcchioPrescrizione.Text = "Occhio"
        Me.CheckBoxOcchioPrescrizione.UseVisualStyleBackColor = True
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.RadioButton9)
        Me.Panel40.Controls.Add(Me.RadioButton10)
        Me.Panel40.Location = New System.Drawing.Point(885, 428)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(219, 65)
        Me.Panel40.TabIndex = 669
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(11, 34)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(172, 21)
        Me.RadioButton9.TabIndex = 1
        Me.RadioButton9.Text = "Proseguo Prescrizione"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Checked = True
        Me.RadioButton10.Location = New System.Drawing.Point(11, 7)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(202, 21)
        Me.RadioButton10.TabIndex = 0
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "Inizio Prescrizione Farmaco"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'Button91
        '
        Me.Button91.BackColor = System.Drawing.Color.White
        Me.Button91.Location = New System.Drawing.Point(1124, 428)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(110, 65)
        Me.Button91.TabIndex = 655
        Me.Button91.Text = "Applica Posologia"
        Me.Button91.UseVisualStyleBackColor = False
        '
        'NumericUpDownGiorni
        '
        Me.NumericUpDownGiorni.Location = New System.Drawing.Point(965, 400)
        Me.NumericUpDownGiorni.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownGiorni.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownGiorni.Name = "NumericUpDownGiorni"
        Me.NumericUpDownGiorni.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownGiorni.TabIndex = 654
        Me.NumericUpDownGiorni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownGiorni.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownVolte
        '
        Me.NumericUpDownVolte.Location = New System.Drawing.Point(965, 372)
        Me.NumericUpDownVolte.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownVolte.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownVolte.Name = "NumericUpDownVolte"
        Me.NumericUpDownVolte.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownVolte.TabIndex = 653
        Me.NumericUpDownVolte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownVolte.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDownGocce
        '
        Me.NumericUpDownGocce.Location = New System.Drawing.Point(965, 344)
        Me.NumericUpDownGocce.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownGocce.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownGocce.Name = "NumericUpDownGocce"
        Me.NumericUpDownGocce.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownGocce.TabIndex = 652
        Me.NumericUpDownGocce.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownGocce.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(913, 402)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(46, 17)
        Me.Label135.TabIndex = 651
        Me.Label135.Text = "Giorni"
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(875, 374)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(84, 17)
        Me.Label134.TabIndex = 650
        Me.Label134.Text = "Volte/giorno"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(910, 346)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(49, 17)
        Me.Label133.TabIndex = 649
        Me.Label133.Text = "Gocce"
        '
        'ComboBoxProntuario
        '
        Me.ComboBoxProntuario.FormattingEnabled = True
        Me.ComboBoxProntuario.Location = New System.Drawing.Point(965, 279)
        Me.ComboBoxProntuario.Name = "ComboBoxProntuario"
        Me.ComboBoxProntuario.Size = New System.Drawing.Size(268, 24)
        Me.ComboBoxProntuario.TabIndex = 648
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(896, 282)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(63, 17)
        Me.Label132.TabIndex = 647
        Me.Label132.Text = "Farmaco"
        '
        'ComboBoxOcchio
        '
        Me.ComboBoxOcchio.FormattingEnabled = True
        Me.ComboBoxOcchio.Location = New System.Drawing.Point(965, 249)
        Me.ComboBoxOcchio.Name = "ComboBoxOcchio"
        Me.ComboBoxOcchio.Size = New System.Drawing.Size(121, 24)
        Me.ComboBoxOcchio.TabIndex = 645
        '
        'TextBoxIDConclusioniEsameObiettivoAssociato
        '
        Me.TextBoxIDConclusioniEsameObiettivoAssociato.Location = New System.Drawing.Point(711, 5)
        Me.TextBoxIDConclusioniEsameObiettivoAssociato.Name = "TextBoxIDConclusioniEsameObiettivoAssociato"
        Me.TextBoxIDConclusioniEsameObiettivoAssociato.Size = New System.Drawing.Size(31, 22)
        Me.TextBoxIDConclusioniEsameObiettivoAssociato.TabIndex = 644
        Me.TextBoxIDConclusioniEsameObiettivoAssociato.Visible = False
        '
        'TextBoxIDConclusioniRefrazioneAssocita
        '
        Me.TextBoxIDConclusioniRefrazioneAssocita.Location = New System.Drawing.Point(483, 6)
        Me.TextBoxIDConclusioniRefrazioneAssocita.Name = "TextBoxIDConclusioniRefrazioneAssocita"
        Me.TextBoxIDConclusioniRefrazioneAssocita.Size = New System.Drawing.Size(31, 22)
        Me.TextBoxIDConclusioniRefrazioneAssocita.TabIndex = 643
        Me.TextBoxIDConclusioniRefrazioneAssocita.Visible = False
        '
        'CheckBoxConclusioniEsameObiettivoAssociato
        '
        Me.CheckBoxConclusioniEsameObiettivoAssociato.AutoSize = True
        Me.CheckBoxConclusioniEsameObiettivoAssociato.Enabled = False
        Me.CheckBoxConclusioniEsameObiettivoAssociato.Location = New System.Drawing.Point(529, 7)
        Me.CheckBoxConclusioniEsameObiettivoAssociato.Name = "CheckBoxConclusioniEsameObiettivoAssociato"
        Me.CheckBoxConclusioniEsameObiettivoAssociato.Size = New System.Drawing.Size(198, 21)
        Me.CheckBoxConclusioniEsameObiettivoAssociato.TabIndex = 642
        Me.CheckBoxConclusioniEsameObiettivoAssociato.Text = "Associato Esame Obiettivo"
        Me.CheckBoxConclusioniEsameObiettivoAssociato.UseVisualStyleBackColor = True
        '
        'CheckBoxConclusioniRefrazioneAssocita
        '
        Me.CheckBoxConclusioniRefrazioneAssocita.AutoSize = True
        Me.CheckBoxConclusioniRefrazioneAssocita.Enabled = False
        Me.CheckBoxConclusioniRefrazioneAssocita.Location = New System.Drawing.Point(338, 8)
        Me.CheckBoxConclusioniRefrazioneAssocita.Name = "CheckBoxConclusioniRefrazioneAssocita"
        Me.CheckBoxConclusioniRefrazioneAssocita.Size = New System.Drawing.Size(176, 21)
        Me.CheckBoxConclusioniRefrazioneAssocita.TabIndex = 641
        Me.CheckBoxConclusioniRefrazioneAssocita.Text = "Associato a Refrazione"
        Me.CheckBoxConclusioniRefrazioneAssocita.UseVisualStyleBackColor = True
        '
        'CheckBoxPrescrizione
        '
        Me.CheckBoxPrescrizione.AutoSize = True
        Me.CheckBoxPrescrizione.Location = New System.Drawing.Point(6, 221)
        Me.CheckBoxPrescrizione.Name = "CheckBoxPrescrizione"
        Me.CheckBoxPrescrizione.Size = New System.Drawing.Size(108, 21)
        Me.CheckBoxPrescrizione.TabIndex = 640
        Me.CheckBoxPrescrizione.Text = "Prescrizione"
        Me.CheckBoxPrescrizione.UseVisualStyleBackColor = True
        '
        'TextBoxPrescrizione
        '
        Me.TextBoxPrescrizione.Enabled = False
        Me.TextBoxPrescrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxPrescrizione.Location = New System.Drawing.Point(6, 249)
        Me.TextBoxPrescrizione.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPrescrizione.MaxLength = 1000
        Me.TextBoxPrescrizione.Multiline = True
        Me.TextBoxPrescrizione.Name = "TextBoxPrescrizione"
        Me.TextBoxPrescrizione.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPrescrizione.Size = New System.Drawing.Size(866, 256)
        Me.TextBoxPrescrizione.TabIndex = 639
        '
        'Button70
        '
        Me.Button70.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button70.Location = New System.Drawing.Point(1123, 172)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(110, 42)
        Me.Button70.TabIndex = 638
        Me.Button70.Text = "Elimina"
        Me.Button70.UseVisualStyleBackColor = False
        '
        'Button71
        '
        Me.Button71.BackColor = System.Drawing.Color.White
        Me.Button71.Location = New System.Drawing.Point(1123, 36)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(110, 35)
        Me.Button71.TabIndex = 635
        Me.Button71.Text = "Nuovo"
        Me.Button71.UseVisualStyleBackColor = False
        '
        'Button72
        '
        Me.Button72.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button72.Location = New System.Drawing.Point(1123, 124)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(110, 42)
        Me.Button72.TabIndex = 637
        Me.Button72.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button72.UseVisualStyleBackColor = False
        '
        'Button73
        '
        Me.Button73.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button73.Location = New System.Drawing.Point(1123, 76)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(110, 42)
        Me.Button73.TabIndex = 636
        Me.Button73.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button73.UseVisualStyleBackColor = False
        '
        'ComboBoxConclusioni
        '
        Me.ComboBoxConclusioni.FormattingEnabled = True
        Me.ComboBoxConclusioni.Location = New System.Drawing.Point(89, 7)
        Me.ComboBoxConclusioni.Name = "ComboBoxConclusioni"
        Me.ComboBoxConclusioni.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxConclusioni.TabIndex = 587
        '
        'ComboBoxConclusioniID
        '
        Me.ComboBoxConclusioniID.FormattingEnabled = True
        Me.ComboBoxConclusioniID.Location = New System.Drawing.Point(135, 18)
        Me.ComboBoxConclusioniID.Name = "ComboBoxConclusioniID"
        Me.ComboBoxConclusioniID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxConclusioniID.TabIndex = 588
        Me.ComboBoxConclusioniID.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 17)
        Me.Label8.TabIndex = 626
        Me.Label8.Text = "Conclusioni"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerConclusioni
        '
        Me.DateTimePickerConclusioni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerConclusioni.Location = New System.Drawing.Point(940, 8)
        Me.DateTimePickerConclusioni.Name = "DateTimePickerConclusioni"
        Me.DateTimePickerConclusioni.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerConclusioni.TabIndex = 586
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(896, 13)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(38, 17)
        Me.Label41.TabIndex = 589
        Me.Label41.Text = "Data"
        '
        'TextBoxConclusioni
        '
        Me.TextBoxConclusioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxConclusioni.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxConclusioni.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxConclusioni.MaxLength = 1000
        Me.TextBoxConclusioni.Multiline = True
        Me.TextBoxConclusioni.Name = "TextBoxConclusioni"
        Me.TextBoxConclusioni.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxConclusioni.Size = New System.Drawing.Size(1112, 178)
        Me.TextBoxConclusioni.TabIndex = 600
        '
        'ComboBoxPatologiaP
        '
        Me.ComboBoxPatologiaP.FormattingEnabled = True
        Me.ComboBoxPatologiaP.Location = New System.Drawing.Point(911, 11)
        Me.ComboBoxPatologiaP.Name = "ComboBoxPatologiaP"
        Me.ComboBoxPatologiaP.Size = New System.Drawing.Size(197, 24)
        Me.ComboBoxPatologiaP.TabIndex = 657
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage7.Controls.Add(Me.Panel22)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "ALLEGATI"
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.Lavender
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel22.Controls.Add(Me.Button120)
        Me.Panel22.Controls.Add(Me.Panel31)
        Me.Panel22.Controls.Add(Me.TextBoxIDAllegato)
        Me.Panel22.Controls.Add(Me.Button78)
        Me.Panel22.Controls.Add(Me.Label101)
        Me.Panel22.Controls.Add(Me.DateTimePickerAllegato)
        Me.Panel22.Controls.Add(Me.Label100)
        Me.Panel22.Controls.Add(Me.TextBoxAllegato)
        Me.Panel22.Controls.Add(Me.Panel24)
        Me.Panel22.Controls.Add(Me.Panel23)
        Me.Panel22.Controls.Add(Me.Button76)
        Me.Panel22.Controls.Add(Me.Label97)
        Me.Panel22.Controls.Add(Me.PictureBoxAllegato)
        Me.Panel22.Controls.Add(Me.DataGridViewAllegati)
        Me.Panel22.Location = New System.Drawing.Point(11, 15)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1251, 589)
        Me.Panel22.TabIndex = 633
        '
        'Button120
        '
        Me.Button120.Location = New System.Drawing.Point(936, 539)
        Me.Button120.Name = "Button120"
        Me.Button120.Size = New System.Drawing.Size(308, 34)
        Me.Button120.TabIndex = 31
        Me.Button120.Text = "Salva Allegato su File"
        Me.Button120.UseVisualStyleBackColor = True
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.RadioButton3)
        Me.Panel31.Controls.Add(Me.RadioButton4)
        Me.Panel31.Location = New System.Drawing.Point(936, 491)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(146, 42)
        Me.Panel31.TabIndex = 30
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(83, 10)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(58, 21)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Auto"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(3, 10)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(74, 21)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Stretch"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'TextBoxIDAllegato
        '
        Me.TextBoxIDAllegato.Location = New System.Drawing.Point(936, 9)
        Me.TextBoxIDAllegato.Name = "TextBoxIDAllegato"
        Me.TextBoxIDAllegato.Size = New System.Drawing.Size(47, 22)
        Me.TextBoxIDAllegato.TabIndex = 29
        Me.TextBoxIDAllegato.Text = "0"
        Me.TextBoxIDAllegato.Visible = False
        '
        'Button78
        '
        Me.Button78.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button78.Enabled = False
        Me.Button78.Location = New System.Drawing.Point(1169, 29)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(75, 50)
        Me.Button78.TabIndex = 28
        Me.Button78.Text = "Modifica"
        Me.Button78.UseVisualStyleBackColor = False
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(962, 62)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(38, 17)
        Me.Label101.TabIndex = 27
        Me.Label101.Text = "Data"
        '
        'DateTimePickerAllegato
        '
        Me.DateTimePickerAllegato.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerAllegato.Location = New System.Drawing.Point(1006, 57)
        Me.DateTimePickerAllegato.Name = "DateTimePickerAllegato"
        Me.DateTimePickerAllegato.Size = New System.Drawing.Size(157, 22)
        Me.DateTimePickerAllegato.TabIndex = 26
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(918, 30)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(82, 17)
        Me.Label100.TabIndex = 24
        Me.Label100.Text = "Descrizione"
        '
        'TextBoxAllegato
        '
        Me.TextBoxAllegato.Location = New System.Drawing.Point(1006, 29)
        Me.TextBoxAllegato.Name = "TextBoxAllegato"
        Me.TextBoxAllegato.Size = New System.Drawing.Size(157, 22)
        Me.TextBoxAllegato.TabIndex = 25
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.GhostWhite
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel24.Controls.Add(Me.Button77)
        Me.Panel24.Controls.Add(Me.DateTimePickerRicercaAllegato)
        Me.Panel24.Controls.Add(Me.CheckBoxRicercaAllegato)
        Me.Panel24.Controls.Add(Me.CheckBoxRicercaDataAllegato)
        Me.Panel24.Controls.Add(Me.TextBoxRicercaAllegato)
        Me.Panel24.Location = New System.Drawing.Point(295, 29)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(608, 54)
        Me.Panel24.TabIndex = 23
        '
        'Button77
        '
        Me.Button77.BackColor = System.Drawing.SystemColors.Control
        Me.Button77.Image = CType(resources.GetObject("Button77.Image"), System.Drawing.Image)
        Me.Button77.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button77.Location = New System.Drawing.Point(509, 8)
        Me.Button77.Margin = New System.Windows.Forms.Padding(4)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(93, 38)
        Me.Button77.TabIndex = 18
        Me.Button77.Text = "CERCA"
        Me.Button77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button77.UseVisualStyleBackColor = False
        '
        'DateTimePickerRicercaAllegato
        '
        Me.DateTimePickerRicercaAllegato.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerRicercaAllegato.Location = New System.Drawing.Point(354, 17)
        Me.DateTimePickerRicercaAllegato.Name = "DateTimePickerRicercaAllegato"
        Me.DateTimePickerRicercaAllegato.Size = New System.Drawing.Size(137, 22)
        Me.DateTimePickerRicercaAllegato.TabIndex = 22
        '
        'CheckBoxRicercaAllegato
        '
        Me.CheckBoxRicercaAllegato.AutoSize = True
        Me.CheckBoxRicercaAllegato.Location = New System.Drawing.Point(3, 18)
        Me.CheckBoxRicercaAllegato.Name = "CheckBoxRicercaAllegato"
        Me.CheckBoxRicercaAllegato.Size = New System.Drawing.Size(104, 21)
        Me.CheckBoxRicercaAllegato.TabIndex = 19
        Me.CheckBoxRicercaAllegato.Text = "Descrizione"
        Me.CheckBoxRicercaAllegato.UseVisualStyleBackColor = True
        '
        'CheckBoxRicercaDataAllegato
        '
        Me.CheckBoxRicercaDataAllegato.AutoSize = True
        Me.CheckBoxRicercaDataAllegato.Location = New System.Drawing.Point(288, 18)
        Me.CheckBoxRicercaDataAllegato.Name = "CheckBoxRicercaDataAllegato"
        Me.CheckBoxRicercaDataAllegato.Size = New System.Drawing.Size(60, 21)
        Me.CheckBoxRicercaDataAllegato.TabIndex = 21
        Me.CheckBoxRicercaDataAllegato.Text = "Data"
        Me.CheckBoxRicercaDataAllegato.UseVisualStyleBackColor = True
        '
        'TextBoxRicercaAllegato
        '
        Me.TextBoxRicercaAllegato.Location = New System.Drawing.Point(113, 18)
        Me.TextBoxRicercaAllegato.Name = "TextBoxRicercaAllegato"
        Me.TextBoxRicercaAllegato.Size = New System.Drawing.Size(149, 22)
        Me.TextBoxRicercaAllegato.TabIndex = 20
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.Azure
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel23.Controls.Add(Me.Panel30)
        Me.Panel23.Controls.Add(Me.Button74)
        Me.Panel23.Controls.Add(Me.Label98)
        Me.Panel23.Controls.Add(Me.TextBoxINSDescrizioneAllegato)
        Me.Panel23.Controls.Add(Me.TextBoxNomeFile)
        Me.Panel23.Controls.Add(Me.Label99)
        Me.Panel23.Controls.Add(Me.TextBoxPercorsofile)
        Me.Panel23.Controls.Add(Me.DateTimePickerINSAllegato)
        Me.Panel23.Controls.Add(Me.PictureBoxINSAllegato)
        Me.Panel23.Controls.Add(Me.Button75)
        Me.Panel23.Location = New System.Drawing.Point(16, 29)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(272, 456)
        Me.Panel23.TabIndex = 17
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.RadioButton2)
        Me.Panel30.Controls.Add(Me.RadioButton1)
        Me.Panel30.Location = New System.Drawing.Point(13, 399)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(168, 42)
        Me.Panel30.TabIndex = 17
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(103, 10)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(58, 21)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Auto"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 10)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(74, 21)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Stretch"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Button74
        '
        Me.Button74.Location = New System.Drawing.Point(167, 71)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(95, 26)
        Me.Button74.TabIndex = 9
        Me.Button74.Text = "Seleziona"
        Me.Button74.UseVisualStyleBackColor = True
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(8, 16)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(82, 17)
        Me.Label98.TabIndex = 13
        Me.Label98.Text = "Descrizione"
        '
        'TextBoxINSDescrizioneAllegato
        '
        Me.TextBoxINSDescrizioneAllegato.Location = New System.Drawing.Point(96, 15)
        Me.TextBoxINSDescrizioneAllegato.Name = "TextBoxINSDescrizioneAllegato"
        Me.TextBoxINSDescrizioneAllegato.Size = New System.Drawing.Size(166, 22)
        Me.TextBoxINSDescrizioneAllegato.TabIndex = 16
        '
        'TextBoxNomeFile
        '
        Me.TextBoxNomeFile.Location = New System.Drawing.Point(11, 71)
        Me.TextBoxNomeFile.Name = "TextBoxNomeFile"
        Me.TextBoxNomeFile.ReadOnly = True
        Me.TextBoxNomeFile.Size = New System.Drawing.Size(150, 22)
        Me.TextBoxNomeFile.TabIndex = 7
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(50, 48)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(38, 17)
        Me.Label99.TabIndex = 15
        Me.Label99.Text = "Data"
        '
        'TextBoxPercorsofile
        '
        Me.TextBoxPercorsofile.Location = New System.Drawing.Point(185, 89)
        Me.TextBoxPercorsofile.Name = "TextBoxPercorsofile"
        Me.TextBoxPercorsofile.Size = New System.Drawing.Size(66, 22)
        Me.TextBoxPercorsofile.TabIndex = 8
        Me.TextBoxPercorsofile.Visible = False
        '
        'DateTimePickerINSAllegato
        '
        Me.DateTimePickerINSAllegato.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerINSAllegato.Location = New System.Drawing.Point(96, 43)
        Me.DateTimePickerINSAllegato.Name = "DateTimePickerINSAllegato"
        Me.DateTimePickerINSAllegato.Size = New System.Drawing.Size(166, 22)
        Me.DateTimePickerINSAllegato.TabIndex = 14
        '
        'PictureBoxINSAllegato
        '
        Me.PictureBoxINSAllegato.BackColor = System.Drawing.Color.White
        Me.PictureBoxINSAllegato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxINSAllegato.Location = New System.Drawing.Point(11, 117)
        Me.PictureBoxINSAllegato.Name = "PictureBoxINSAllegato"
        Me.PictureBoxINSAllegato.Size = New System.Drawing.Size(251, 274)
        Me.PictureBoxINSAllegato.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxINSAllegato.TabIndex = 10
        Me.PictureBoxINSAllegato.TabStop = False
        '
        'Button75
        '
        Me.Button75.BackColor = System.Drawing.Color.White
        Me.Button75.Enabled = False
        Me.Button75.Location = New System.Drawing.Point(187, 397)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(75, 44)
        Me.Button75.TabIndex = 11
        Me.Button75.Text = "Inserisci"
        Me.Button75.UseVisualStyleBackColor = False
        '
        'Button76
        '
        Me.Button76.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button76.Location = New System.Drawing.Point(1169, 491)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(75, 44)
        Me.Button76.TabIndex = 12
        Me.Button76.Text = "Elimina"
        Me.Button76.UseVisualStyleBackColor = False
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(13, 9)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(69, 17)
        Me.Label97.TabIndex = 6
        Me.Label97.Text = "IMMAGINI"
        '
        'PictureBoxAllegato
        '
        Me.PictureBoxAllegato.BackColor = System.Drawing.Color.White
        Me.PictureBoxAllegato.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxAllegato.Location = New System.Drawing.Point(936, 85)
        Me.PictureBoxAllegato.Name = "PictureBoxAllegato"
        Me.PictureBoxAllegato.Size = New System.Drawing.Size(308, 400)
        Me.PictureBoxAllegato.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxAllegato.TabIndex = 5
        Me.PictureBoxAllegato.TabStop = False
        '
        'DataGridViewAllegati
        '
        Me.DataGridViewAllegati.AllowUserToAddRows = False
        Me.DataGridViewAllegati.AllowUserToDeleteRows = False
        Me.DataGridViewAllegati.AllowUserToResizeColumns = False
        Me.DataGridViewAllegati.AllowUserToResizeRows = False
        Me.DataGridViewAllegati.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewAllegati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAllegati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column10})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewAllegati.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewAllegati.Location = New System.Drawing.Point(294, 90)
        Me.DataGridViewAllegati.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewAllegati.Name = "DataGridViewAllegati"
        Me.DataGridViewAllegati.RowHeadersVisible = False
        Me.DataGridViewAllegati.RowTemplate.Height = 24
        Me.DataGridViewAllegati.Size = New System.Drawing.Size(608, 395)
        Me.DataGridViewAllegati.TabIndex = 4
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column1.HeaderText = "ID"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column2.HeaderText = "Descrizione"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 111
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column3.HeaderText = "Data"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 67
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Column4.HeaderText = "Immagine"
        Me.Column4.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 74
        '
        'Column10
        '
        Me.Column10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column10.HeaderText = ""
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.LightGreen
        Me.TabPage8.Controls.Add(Me.TabControl2)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Utility/Opzioni"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage9)
        Me.TabControl2.Controls.Add(Me.TabPage10)
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.TabControl2.Controls.Add(Me.TabPage12)
        Me.TabControl2.Controls.Add(Me.TabPage13)
        Me.TabControl2.Location = New System.Drawing.Point(10, 16)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(1251, 770)
        Me.TabControl2.TabIndex = 9
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Panel27)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(1243, 741)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "CAMPI PRECOMPILATI"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'Panel27
        '
        Me.Panel27.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Panel27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel27.Controls.Add(Me.Panel37)
        Me.Panel27.Controls.Add(Me.Label140)
        Me.Panel27.Controls.Add(Me.ComboBoxSelezioneCampi)
        Me.Panel27.Controls.Add(Me.Label139)
        Me.Panel27.Controls.Add(Me.ComboBoxRicercaCampi)
        Me.Panel27.Controls.Add(Me.CheckBoxRicercaCampi)
        Me.Panel27.Controls.Add(Me.Button85)
        Me.Panel27.Controls.Add(Me.Button86)
        Me.Panel27.Controls.Add(Me.Button87)
        Me.Panel27.Controls.Add(Me.Label104)
        Me.Panel27.Controls.Add(Me.TextBoxCampoPrecompilatoID)
        Me.Panel27.Controls.Add(Me.TextBoxPrecompilati)
        Me.Panel27.Controls.Add(Me.CheckBoxRicercaCampiTesto)
        Me.Panel27.Controls.Add(Me.TextBoxRicercaCampiTesto)
        Me.Panel27.Controls.Add(Me.Button88)
        Me.Panel27.Controls.Add(Me.DataGridViewPrecompilati)
        Me.Panel27.Location = New System.Drawing.Point(6, 6)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1231, 729)
        Me.Panel27.TabIndex = 8
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.Button118)
        Me.Panel37.Controls.Add(Me.CheckBoxOcchioCampoPrecompilato)
        Me.Panel37.Controls.Add(Me.Panel38)
        Me.Panel37.Controls.Add(Me.Button116)
        Me.Panel37.Controls.Add(Me.ComboBoxOcchiCampoPrecompilato)
        Me.Panel37.Controls.Add(Me.NumericUpDownGiorniCampoPrecompilato)
        Me.Panel37.Controls.Add(Me.Label158)
        Me.Panel37.Controls.Add(Me.NumericUpDownVolteCampoPrecompilato)
        Me.Panel37.Controls.Add(Me.ComboBoxFarmacoCampoPrecompilato)
        Me.Panel37.Controls.Add(Me.NumericUpDownGocceCampoPrecompilato)
        Me.Panel37.Controls.Add(Me.Label159)
        Me.Panel37.Controls.Add(Me.Label160)
        Me.Panel37.Controls.Add(Me.Label161)
        Me.Panel37.Location = New System.Drawing.Point(596, 342)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(608, 188)
        Me.Panel37.TabIndex = 668
        Me.Panel37.Visible = False
        '
        'Button118
        '
        Me.Button118.BackColor = System.Drawing.Color.White
        Me.Button118.Location = New System.Drawing.Point(93, 74)
        Me.Button118.Name = "Button118"
        Me.Button118.Size = New System.Drawing.Size(268, 29)
        Me.Button118.TabIndex = 672
        Me.Button118.Text = "Inserisci Farmaco"
        Me.Button118.UseVisualStyleBackColor = False
        '
        'CheckBoxOcchioCampoPrecompilato
        '
        Me.CheckBoxOcchioCampoPrecompilato.AutoSize = True
        Me.CheckBoxOcchioCampoPrecompilato.Checked = True
        Me.CheckBoxOcchioCampoPrecompilato.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxOcchioCampoPrecompilato.Location = New System.Drawing.Point(13, 17)
        Me.CheckBoxOcchioCampoPrecompilato.Name = "CheckBoxOcchioCampoPrecompilato"
        Me.CheckBoxOcchioCampoPrecompilato.Size = New System.Drawing.Size(74, 21)
        Me.CheckBoxOcchioCampoPrecompilato.TabIndex = 668
        Me.CheckBoxOcchioCampoPrecompilato.Text = "Occhio"
        Me.CheckBoxOcchioCampoPrecompilato.UseVisualStyleBackColor = True
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.RadioButton6)
        Me.Panel38.Controls.Add(Me.RadioButton5)
        Me.Panel38.Location = New System.Drawing.Point(86, 110)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(395, 35)
        Me.Panel38.TabIndex = 667
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(219, 7)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(172, 21)
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "Proseguo Prescrizione"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(11, 7)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(202, 21)
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Inizio Prescrizione Farmaco"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'Button116
        '
        Me.Button116.BackColor = System.Drawing.Color.White
        Me.Button116.Location = New System.Drawing.Point(487, 110)
        Me.Button116.Name = "Button116"
        Me.Button116.Size = New System.Drawing.Size(110, 67)
        Me.Button116.TabIndex = 666
        Me.Button116.Text = "Applica Posologia"
        Me.Button116.UseVisualStyleBackColor = False
        '
        'ComboBoxOcchiCampoPrecompilato
        '
        Me.ComboBoxOcchiCampoPrecompilato.FormattingEnabled = True
        Me.ComboBoxOcchiCampoPrecompilato.Location = New System.Drawing.Point(93, 14)
        Me.ComboBoxOcchiCampoPrecompilato.Name = "ComboBoxOcchiCampoPrecompilato"
        Me.ComboBoxOcchiCampoPrecompilato.Size = New System.Drawing.Size(121, 24)
        Me.ComboBoxOcchiCampoPrecompilato.TabIndex = 656
        '
        'NumericUpDownGiorniCampoPrecompilato
        '
        Me.NumericUpDownGiorniCampoPrecompilato.Location = New System.Drawing.Point(504, 68)
        Me.NumericUpDownGiorniCampoPrecompilato.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDownGiorniCampoPrecompilato.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownGiorniCampoPrecompilato.Name = "NumericUpDownGiorniCampoPrecompilato"
        Me.NumericUpDownGiorniCampoPrecompilato.Size = New System.Drawing.Size(93, 22)
        Me.NumericUpDownGiorniCampoPrecompilato.TabIndex = 665
        Me.NumericUpDownGiorniCampoPrecompilato.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownGiorniCampoPrecompilato.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label158
        '
        Me.Label158.AutoSize = True
    End Sub

End Class
