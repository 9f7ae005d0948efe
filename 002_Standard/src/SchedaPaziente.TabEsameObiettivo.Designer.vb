Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabEsameObiettivo()
        Me.TextBoxLIU_Cilindro_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxLIU_Cilindro_L_OS.Location = New System.Drawing.Point(768, 41)
        Me.TextBoxLIU_Cilindro_L_OS.Name = "TextBoxLIU_Cilindro_L_OS"
        Me.TextBoxLIU_Cilindro_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Cilindro_L_OS.TabIndex = 57
        Me.TextBoxLIU_Cilindro_L_OS.Text = "0.00"
        Me.TextBoxLIU_Cilindro_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxLIU_Sfera_L_OS.Location = New System.Drawing.Point(662, 41)
        Me.TextBoxLIU_Sfera_L_OS.Name = "TextBoxLIU_Sfera_L_OS"
        Me.TextBoxLIU_Sfera_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Sfera_L_OS.TabIndex = 56
        Me.TextBoxLIU_Sfera_L_OS.Text = "0.00"
        Me.TextBoxLIU_Sfera_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxLIU_Visus_V_OS.Location = New System.Drawing.Point(556, 97)
        Me.TextBoxLIU_Visus_V_OS.Name = "TextBoxLIU_Visus_V_OS"
        Me.TextBoxLIU_Visus_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Visus_V_OS.TabIndex = 71
        Me.TextBoxLIU_Visus_V_OS.Text = "/10"
        Me.TextBoxLIU_Visus_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxLIU_Visus_V_OS.Visible = False
        Me.TextBoxLIU_Visus_M_OS.Location = New System.Drawing.Point(556, 69)
        Me.TextBoxLIU_Visus_M_OS.Name = "TextBoxLIU_Visus_M_OS"
        Me.TextBoxLIU_Visus_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Visus_M_OS.TabIndex = 63
        Me.TextBoxLIU_Visus_M_OS.Text = "/10"
        Me.TextBoxLIU_Visus_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxLIU_Visus_M_OS.Visible = False
        Me.TextBoxLIU_Visus_L_OS.Location = New System.Drawing.Point(556, 41)
        Me.TextBoxLIU_Visus_L_OS.Name = "TextBoxLIU_Visus_L_OS"
        Me.TextBoxLIU_Visus_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Visus_L_OS.TabIndex = 55
        Me.TextBoxLIU_Visus_L_OS.Text = "/10"
        Me.TextBoxLIU_Visus_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxLIU_Visus_L_OS.Visible = False
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(1028, 237)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(130, 65)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Salva Modifiche"
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button4.Location = New System.Drawing.Point(1028, 166)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(130, 65)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Salva Nuova"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button3.BackColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(1028, 96)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 65)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Nuova"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(658, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 17)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Data"
        Me.ComboBoxRefrazioneID.FormattingEnabled = True
        Me.ComboBoxRefrazioneID.Location = New System.Drawing.Point(332, 18)
        Me.ComboBoxRefrazioneID.Name = "ComboBoxRefrazioneID"
        Me.ComboBoxRefrazioneID.Size = New System.Drawing.Size(220, 24)
        Me.ComboBoxRefrazioneID.TabIndex = 3
        Me.ComboBoxRefrazioneID.Visible = False
        Me.ComboBoxRefrazione.FormattingEnabled = True
        Me.ComboBoxRefrazione.Location = New System.Drawing.Point(320, 10)
        Me.ComboBoxRefrazione.Name = "ComboBoxRefrazione"
        Me.ComboBoxRefrazione.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxRefrazione.TabIndex = 2
        Me.DateTimePickerDataRefrazione.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerDataRefrazione.Location = New System.Drawing.Point(703, 11)
        Me.DateTimePickerDataRefrazione.Name = "DateTimePickerDataRefrazione"
        Me.DateTimePickerDataRefrazione.Size = New System.Drawing.Size(136, 22)
        Me.DateTimePickerDataRefrazione.TabIndex = 1
        Me.Panel2.BackColor = System.Drawing.Color.Lavender
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label150)
        Me.Panel2.Controls.Add(Me.TextBoxRefDP)
        Me.Panel2.Controls.Add(Me.Label149)
        Me.Panel2.Controls.Add(Me.Label109)
        Me.Panel2.Controls.Add(Me.Button80)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_LAC_OD)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_LAC_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_LAC_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_LAC_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_LAC_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_LAC_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_LAC_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_LAC_OS)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.Label21)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_CorrettoPV_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_CorrettoPM_OD)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_CorrettoPL_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_CorrettoPV_OD)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_CorrettoPV_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_CorrettoPM_OD)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_CorrettoPM_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_CorrettoPL_OD)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_CorrettoPL_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_CorrettoPV_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_CorrettoPM_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_CorrettoPL_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_Naturale_OD)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_CorrettoPV_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_CorrettoPM_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Asse_CorrettoPL_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_CorrettoPV_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_CorrettoPV_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_CorrettoPM_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_CorrettoPM_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Cilindro_CorrettoPL_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Sfera_CorrettoPL_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_CorrettoPV_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_CorrettoPM_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_CorrettoPL_OS)
        Me.Panel2.Controls.Add(Me.TextBoxRef_Visus_Naturale_OS)
        Me.Panel2.Location = New System.Drawing.Point(6, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(999, 206)
        Me.Panel2.TabIndex = 0
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(768, 11)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(30, 17)
        Me.Label150.TabIndex = 53
        Me.Label150.Text = "mm"
        Me.TextBoxRefDP.Location = New System.Drawing.Point(662, 8)
        Me.TextBoxRefDP.MaxLength = 2
        Me.TextBoxRefDP.Name = "TextBoxRefDP"
        Me.TextBoxRefDP.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRefDP.TabIndex = 16
        Me.TextBoxRefDP.Text = "0"
        Me.TextBoxRefDP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(635, 11)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(27, 17)
        Me.Label149.TabIndex = 51
        Me.Label149.Text = "DP"
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(10, 5)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(96, 17)
        Me.Label109.TabIndex = 48
        Me.Label109.Text = "REFRAZIONE"
        Me.Button80.Location = New System.Drawing.Point(426, 4)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(130, 30)
        Me.Button80.TabIndex = 47
        Me.Button80.Text = ">>> Copia >>>"
        Me.Button80.UseVisualStyleBackColor = True
        Me.TextBoxRef_Asse_LAC_OD.Location = New System.Drawing.Point(327, 178)
        Me.TextBoxRef_Asse_LAC_OD.Name = "TextBoxRef_Asse_LAC_OD"
        Me.TextBoxRef_Asse_LAC_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_LAC_OD.TabIndex = 46
        Me.TextBoxRef_Asse_LAC_OD.Text = "0"
        Me.TextBoxRef_Asse_LAC_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(473, 181)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(34, 17)
        Me.Label29.TabIndex = 38
        Me.Label29.Text = "LAC"
        Me.TextBoxRef_Cilindro_LAC_OD.Location = New System.Drawing.Point(221, 178)
        Me.TextBoxRef_Cilindro_LAC_OD.Name = "TextBoxRef_Cilindro_LAC_OD"
        Me.TextBoxRef_Cilindro_LAC_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_LAC_OD.TabIndex = 45
        Me.TextBoxRef_Cilindro_LAC_OD.Text = "0.00"
        Me.TextBoxRef_Cilindro_LAC_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Sfera_LAC_OD.Location = New System.Drawing.Point(115, 178)
        Me.TextBoxRef_Sfera_LAC_OD.Name = "TextBoxRef_Sfera_LAC_OD"
        Me.TextBoxRef_Sfera_LAC_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_LAC_OD.TabIndex = 44
        Me.TextBoxRef_Sfera_LAC_OD.Text = "0.00"
        Me.TextBoxRef_Sfera_LAC_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Visus_LAC_OD.Location = New System.Drawing.Point(9, 178)
        Me.TextBoxRef_Visus_LAC_OD.Name = "TextBoxRef_Visus_LAC_OD"
        Me.TextBoxRef_Visus_LAC_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_LAC_OD.TabIndex = 43
        Me.TextBoxRef_Visus_LAC_OD.Text = "/10"
        Me.TextBoxRef_Visus_LAC_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Asse_LAC_OS.Location = New System.Drawing.Point(874, 178)
        Me.TextBoxRef_Asse_LAC_OS.Name = "TextBoxRef_Asse_LAC_OS"
        Me.TextBoxRef_Asse_LAC_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_LAC_OS.TabIndex = 50
        Me.TextBoxRef_Asse_LAC_OS.Text = "0"
        Me.TextBoxRef_Asse_LAC_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Cilindro_LAC_OS.Location = New System.Drawing.Point(768, 178)
        Me.TextBoxRef_Cilindro_LAC_OS.Name = "TextBoxRef_Cilindro_LAC_OS"
        Me.TextBoxRef_Cilindro_LAC_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_LAC_OS.TabIndex = 49
        Me.TextBoxRef_Cilindro_LAC_OS.Text = "0.00"
        Me.TextBoxRef_Cilindro_LAC_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Sfera_LAC_OS.Location = New System.Drawing.Point(662, 178)
        Me.TextBoxRef_Sfera_LAC_OS.Name = "TextBoxRef_Sfera_LAC_OS"
        Me.TextBoxRef_Sfera_LAC_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_LAC_OS.TabIndex = 48
        Me.TextBoxRef_Sfera_LAC_OS.Text = "0.00"
        Me.TextBoxRef_Sfera_LAC_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Visus_LAC_OS.Location = New System.Drawing.Point(556, 178)
        Me.TextBoxRef_Visus_LAC_OS.Name = "TextBoxRef_Visus_LAC_OS"
        Me.TextBoxRef_Visus_LAC_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_LAC_OS.TabIndex = 47
        Me.TextBoxRef_Visus_LAC_OS.Text = "/10"
        Me.TextBoxRef_Visus_LAC_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(585, 46)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 17)
        Me.Label25.TabIndex = 37
        Me.Label25.Text = "Visus"
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(903, 46)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 17)
        Me.Label26.TabIndex = 36
        Me.Label26.Text = "Asse"
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(797, 46)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 17)
        Me.Label27.TabIndex = 35
        Me.Label27.Text = "Cilindro"
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(691, 46)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(42, 17)
        Me.Label28.TabIndex = 34
        Me.Label28.Text = "Sfera"
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(38, 46)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(42, 17)
        Me.Label24.TabIndex = 33
        Me.Label24.Text = "Visus"
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(356, 46)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 17)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Asse"
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(250, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 17)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Cilindro"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(144, 46)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 17)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Sfera"
        Me.TextBoxRef_Asse_CorrettoPV_OD.Location = New System.Drawing.Point(327, 150)
        Me.TextBoxRef_Asse_CorrettoPV_OD.Name = "TextBoxRef_Asse_CorrettoPV_OD"
        Me.TextBoxRef_Asse_CorrettoPV_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_CorrettoPV_OD.TabIndex = 38
        Me.TextBoxRef_Asse_CorrettoPV_OD.Text = "0"
        Me.TextBoxRef_Asse_CorrettoPV_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Asse_CorrettoPM_OD.Location = New System.Drawing.Point(327, 122)
        Me.TextBoxRef_Asse_CorrettoPM_OD.Name = "TextBoxRef_Asse_CorrettoPM_OD"
        Me.TextBoxRef_Asse_CorrettoPM_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_CorrettoPM_OD.TabIndex = 30
        Me.TextBoxRef_Asse_CorrettoPM_OD.Text = "0"
        Me.TextBoxRef_Asse_CorrettoPM_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(452, 153)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(81, 17)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Corretto PV"
        Me.TextBoxRef_Asse_CorrettoPL_OD.Location = New System.Drawing.Point(327, 94)
        Me.TextBoxRef_Asse_CorrettoPL_OD.Name = "TextBoxRef_Asse_CorrettoPL_OD"
        Me.TextBoxRef_Asse_CorrettoPL_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_CorrettoPL_OD.TabIndex = 22
        Me.TextBoxRef_Asse_CorrettoPL_OD.Text = "0"
        Me.TextBoxRef_Asse_CorrettoPL_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Cilindro_CorrettoPV_OD.Location = New System.Drawing.Point(221, 150)
        Me.TextBoxRef_Cilindro_CorrettoPV_OD.Name = "TextBoxRef_Cilindro_CorrettoPV_OD"
        Me.TextBoxRef_Cilindro_CorrettoPV_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_CorrettoPV_OD.TabIndex = 37
        Me.TextBoxRef_Cilindro_CorrettoPV_OD.Text = "0.00"
        Me.TextBoxRef_Cilindro_CorrettoPV_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(452, 125)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 17)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Corretto PM"
        Me.TextBoxRef_Sfera_CorrettoPV_OD.Location = New System.Drawing.Point(115, 150)
        Me.TextBoxRef_Sfera_CorrettoPV_OD.Name = "TextBoxRef_Sfera_CorrettoPV_OD"
        Me.TextBoxRef_Sfera_CorrettoPV_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_CorrettoPV_OD.TabIndex = 36
        Me.TextBoxRef_Sfera_CorrettoPV_OD.Text = "0.00"
        Me.TextBoxRef_Sfera_CorrettoPV_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Sfera_CorrettoPM_OD.Location = New System.Drawing.Point(115, 122)
        Me.TextBoxRef_Sfera_CorrettoPM_OD.Name = "TextBoxRef_Sfera_CorrettoPM_OD"
        Me.TextBoxRef_Sfera_CorrettoPM_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_CorrettoPM_OD.TabIndex = 28
        Me.TextBoxRef_Sfera_CorrettoPM_OD.Text = "0.00"
        Me.TextBoxRef_Sfera_CorrettoPM_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(452, 97)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 17)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Corretto PL"
        Me.TextBoxRef_Cilindro_CorrettoPM_OD.Location = New System.Drawing.Point(221, 122)
        Me.TextBoxRef_Cilindro_CorrettoPM_OD.Name = "TextBoxRef_Cilindro_CorrettoPM_OD"
        Me.TextBoxRef_Cilindro_CorrettoPM_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_CorrettoPM_OD.TabIndex = 29
        Me.TextBoxRef_Cilindro_CorrettoPM_OD.Text = "0.00"
        Me.TextBoxRef_Cilindro_CorrettoPM_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Cilindro_CorrettoPL_OD.Location = New System.Drawing.Point(221, 94)
        Me.TextBoxRef_Cilindro_CorrettoPL_OD.Name = "TextBoxRef_Cilindro_CorrettoPL_OD"
        Me.TextBoxRef_Cilindro_CorrettoPL_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_CorrettoPL_OD.TabIndex = 21
        Me.TextBoxRef_Cilindro_CorrettoPL_OD.Text = "0.00"
        Me.TextBoxRef_Cilindro_CorrettoPL_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(458, 69)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 17)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Naturale"
        Me.TextBoxRef_Sfera_CorrettoPL_OD.Location = New System.Drawing.Point(115, 94)
        Me.TextBoxRef_Sfera_CorrettoPL_OD.Name = "TextBoxRef_Sfera_CorrettoPL_OD"
        Me.TextBoxRef_Sfera_CorrettoPL_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_CorrettoPL_OD.TabIndex = 20
        Me.TextBoxRef_Sfera_CorrettoPL_OD.Text = "0.00"
        Me.TextBoxRef_Sfera_CorrettoPL_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Visus_CorrettoPV_OD.Location = New System.Drawing.Point(9, 150)
        Me.TextBoxRef_Visus_CorrettoPV_OD.Name = "TextBoxRef_Visus_CorrettoPV_OD"
        Me.TextBoxRef_Visus_CorrettoPV_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_CorrettoPV_OD.TabIndex = 35
        Me.TextBoxRef_Visus_CorrettoPV_OD.Text = "/10"
        Me.TextBoxRef_Visus_CorrettoPV_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Visus_CorrettoPM_OD.Location = New System.Drawing.Point(9, 122)
        Me.TextBoxRef_Visus_CorrettoPM_OD.Name = "TextBoxRef_Visus_CorrettoPM_OD"
        Me.TextBoxRef_Visus_CorrettoPM_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_CorrettoPM_OD.TabIndex = 27
        Me.TextBoxRef_Visus_CorrettoPM_OD.Text = "/10"
        Me.TextBoxRef_Visus_CorrettoPM_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Visus_CorrettoPL_OD.Location = New System.Drawing.Point(9, 94)
        Me.TextBoxRef_Visus_CorrettoPL_OD.Name = "TextBoxRef_Visus_CorrettoPL_OD"
        Me.TextBoxRef_Visus_CorrettoPL_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_CorrettoPL_OD.TabIndex = 19
        Me.TextBoxRef_Visus_CorrettoPL_OD.Text = "/10"
        Me.TextBoxRef_Visus_CorrettoPL_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Visus_Naturale_OD.Location = New System.Drawing.Point(9, 66)
        Me.TextBoxRef_Visus_Naturale_OD.Name = "TextBoxRef_Visus_Naturale_OD"
        Me.TextBoxRef_Visus_Naturale_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_Naturale_OD.TabIndex = 17
        Me.TextBoxRef_Visus_Naturale_OD.Text = "/10"
        Me.TextBoxRef_Visus_Naturale_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Asse_CorrettoPV_OS.Location = New System.Drawing.Point(874, 150)
        Me.TextBoxRef_Asse_CorrettoPV_OS.Name = "TextBoxRef_Asse_CorrettoPV_OS"
        Me.TextBoxRef_Asse_CorrettoPV_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_CorrettoPV_OS.TabIndex = 42
        Me.TextBoxRef_Asse_CorrettoPV_OS.Text = "0"
        Me.TextBoxRef_Asse_CorrettoPV_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Asse_CorrettoPM_OS.Location = New System.Drawing.Point(874, 122)
        Me.TextBoxRef_Asse_CorrettoPM_OS.Name = "TextBoxRef_Asse_CorrettoPM_OS"
        Me.TextBoxRef_Asse_CorrettoPM_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_CorrettoPM_OS.TabIndex = 34
        Me.TextBoxRef_Asse_CorrettoPM_OS.Text = "0"
        Me.TextBoxRef_Asse_CorrettoPM_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Asse_CorrettoPL_OS.Location = New System.Drawing.Point(874, 94)
        Me.TextBoxRef_Asse_CorrettoPL_OS.Name = "TextBoxRef_Asse_CorrettoPL_OS"
        Me.TextBoxRef_Asse_CorrettoPL_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Asse_CorrettoPL_OS.TabIndex = 26
        Me.TextBoxRef_Asse_CorrettoPL_OS.Text = "0"
        Me.TextBoxRef_Asse_CorrettoPL_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Cilindro_CorrettoPV_OS.Location = New System.Drawing.Point(768, 150)
        Me.TextBoxRef_Cilindro_CorrettoPV_OS.Name = "TextBoxRef_Cilindro_CorrettoPV_OS"
        Me.TextBoxRef_Cilindro_CorrettoPV_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_CorrettoPV_OS.TabIndex = 41
        Me.TextBoxRef_Cilindro_CorrettoPV_OS.Text = "0.00"
        Me.TextBoxRef_Cilindro_CorrettoPV_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Sfera_CorrettoPV_OS.Location = New System.Drawing.Point(662, 150)
        Me.TextBoxRef_Sfera_CorrettoPV_OS.Name = "TextBoxRef_Sfera_CorrettoPV_OS"
        Me.TextBoxRef_Sfera_CorrettoPV_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_CorrettoPV_OS.TabIndex = 40
        Me.TextBoxRef_Sfera_CorrettoPV_OS.Text = "0.00"
        Me.TextBoxRef_Sfera_CorrettoPV_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Sfera_CorrettoPM_OS.Location = New System.Drawing.Point(662, 122)
        Me.TextBoxRef_Sfera_CorrettoPM_OS.Name = "TextBoxRef_Sfera_CorrettoPM_OS"
        Me.TextBoxRef_Sfera_CorrettoPM_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_CorrettoPM_OS.TabIndex = 32
        Me.TextBoxRef_Sfera_CorrettoPM_OS.Text = "0.00"
        Me.TextBoxRef_Sfera_CorrettoPM_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Cilindro_CorrettoPM_OS.Location = New System.Drawing.Point(768, 122)
        Me.TextBoxRef_Cilindro_CorrettoPM_OS.Name = "TextBoxRef_Cilindro_CorrettoPM_OS"
        Me.TextBoxRef_Cilindro_CorrettoPM_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_CorrettoPM_OS.TabIndex = 33
        Me.TextBoxRef_Cilindro_CorrettoPM_OS.Text = "0.00"
        Me.TextBoxRef_Cilindro_CorrettoPM_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Cilindro_CorrettoPL_OS.Location = New System.Drawing.Point(768, 94)
        Me.TextBoxRef_Cilindro_CorrettoPL_OS.Name = "TextBoxRef_Cilindro_CorrettoPL_OS"
        Me.TextBoxRef_Cilindro_CorrettoPL_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Cilindro_CorrettoPL_OS.TabIndex = 25
        Me.TextBoxRef_Cilindro_CorrettoPL_OS.Text = "0.00"
        Me.TextBoxRef_Cilindro_CorrettoPL_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Sfera_CorrettoPL_OS.Location = New System.Drawing.Point(662, 94)
        Me.TextBoxRef_Sfera_CorrettoPL_OS.Name = "TextBoxRef_Sfera_CorrettoPL_OS"
        Me.TextBoxRef_Sfera_CorrettoPL_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Sfera_CorrettoPL_OS.TabIndex = 24
        Me.TextBoxRef_Sfera_CorrettoPL_OS.Text = "0.00"
        Me.TextBoxRef_Sfera_CorrettoPL_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxRef_Visus_CorrettoPV_OS.Location = New System.Drawing.Point(556, 150)
        Me.TextBoxRef_Visus_CorrettoPV_OS.Name = "TextBoxRef_Visus_CorrettoPV_OS"
        Me.TextBoxRef_Visus_CorrettoPV_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_CorrettoPV_OS.TabIndex = 39
        Me.TextBoxRef_Visus_CorrettoPV_OS.Text = "/10"
        Me.TextBoxRef_Visus_CorrettoPV_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Visus_CorrettoPM_OS.Location = New System.Drawing.Point(556, 122)
        Me.TextBoxRef_Visus_CorrettoPM_OS.Name = "TextBoxRef_Visus_CorrettoPM_OS"
        Me.TextBoxRef_Visus_CorrettoPM_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_CorrettoPM_OS.TabIndex = 31
        Me.TextBoxRef_Visus_CorrettoPM_OS.Text = "/10"
        Me.TextBoxRef_Visus_CorrettoPM_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Visus_CorrettoPL_OS.Location = New System.Drawing.Point(556, 94)
        Me.TextBoxRef_Visus_CorrettoPL_OS.Name = "TextBoxRef_Visus_CorrettoPL_OS"
        Me.TextBoxRef_Visus_CorrettoPL_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_CorrettoPL_OS.TabIndex = 23
        Me.TextBoxRef_Visus_CorrettoPL_OS.Text = "/10"
        Me.TextBoxRef_Visus_CorrettoPL_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxRef_Visus_Naturale_OS.Location = New System.Drawing.Point(556, 66)
        Me.TextBoxRef_Visus_Naturale_OS.Name = "TextBoxRef_Visus_Naturale_OS"
        Me.TextBoxRef_Visus_Naturale_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxRef_Visus_Naturale_OS.TabIndex = 18
        Me.TextBoxRef_Visus_Naturale_OS.Text = "/10"
        Me.TextBoxRef_Visus_Naturale_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(215, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 17)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "REFRAZIONE"
        Me.TabPage3.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage3.Controls.Add(Me.Button103)
        Me.TabPage3.Controls.Add(Me.Label144)
        Me.TabPage3.Controls.Add(Me.ComboBoxPatologiaEO)
        Me.TabPage3.Controls.Add(Me.Button94)
        Me.TabPage3.Controls.Add(Me.TextBoxIDRefrazioneAssociata)
        Me.TabPage3.Controls.Add(Me.Button36)
        Me.TabPage3.Controls.Add(Me.TextBoxNote_Obiettivo)
        Me.TabPage3.Controls.Add(Me.Label60)
        Me.TabPage3.Controls.Add(Me.CheckBoxRefrazioneAssociata)
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.Button9)
        Me.TabPage3.Controls.Add(Me.Button10)
        Me.TabPage3.Controls.Add(Me.Panel7)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.Label46)
        Me.TabPage3.Controls.Add(Me.Label47)
        Me.TabPage3.Controls.Add(Me.ComboBoxEsameObiettivoID)
        Me.TabPage3.Controls.Add(Me.ComboBoxEsameObiettivo)
        Me.TabPage3.Controls.Add(Me.DateTimePickerEsameObiettivo)
        Me.TabPage3.Controls.Add(Me.Label48)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "ESAME OBIETTIVO"
        Me.Button103.BackColor = System.Drawing.Color.Gold
        Me.Button103.Location = New System.Drawing.Point(1114, 5)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(132, 28)
        Me.Button103.TabIndex = 644
        Me.Button103.Text = "Applica"
        Me.Button103.UseVisualStyleBackColor = False
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(838, 11)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(67, 17)
        Me.Label144.TabIndex = 643
        Me.Label144.Text = "Patologie"
        Me.ComboBoxPatologiaEO.FormattingEnabled = True
        Me.ComboBoxPatologiaEO.Location = New System.Drawing.Point(911, 6)
        Me.ComboBoxPatologiaEO.Name = "ComboBoxPatologiaEO"
        Me.ComboBoxPatologiaEO.Size = New System.Drawing.Size(197, 24)
        Me.ComboBoxPatologiaEO.TabIndex = 642
        Me.Button94.BackColor = System.Drawing.Color.Silver
        Me.Button94.Location = New System.Drawing.Point(1017, 87)
        Me.Button94.Name = "Button94"
        Me.Button94.Size = New System.Drawing.Size(130, 27)
        Me.Button94.TabIndex = 586
        Me.Button94.Text = "Reset"
        Me.Button94.UseVisualStyleBackColor = False
        Me.TextBoxIDRefrazioneAssociata.Location = New System.Drawing.Point(508, 8)
        Me.TextBoxIDRefrazioneAssociata.Name = "TextBoxIDRefrazioneAssociata"
        Me.TextBoxIDRefrazioneAssociata.Size = New System.Drawing.Size(31, 22)
        Me.TextBoxIDRefrazioneAssociata.TabIndex = 583
        Me.TextBoxIDRefrazioneAssociata.Visible = False
        Me.Button36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button36.Location = New System.Drawing.Point(1017, 337)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(130, 65)
        Me.Button36.TabIndex = 582
        Me.Button36.Text = "Elimina"
        Me.Button36.UseVisualStyleBackColor = False
        Me.TextBoxNote_Obiettivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNote_Obiettivo.Location = New System.Drawing.Point(1015, 451)
        Me.TextBoxNote_Obiettivo.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNote_Obiettivo.MaxLength = 1000
        Me.TextBoxNote_Obiettivo.Multiline = True
        Me.TextBoxNote_Obiettivo.Name = "TextBoxNote_Obiettivo"
        Me.TextBoxNote_Obiettivo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxNote_Obiettivo.Size = New System.Drawing.Size(239, 338)
        Me.TextBoxNote_Obiettivo.TabIndex = 580
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(1014, 427)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(38, 17)
        Me.Label60.TabIndex = 581
        Me.Label60.Text = "Note"
        Me.CheckBoxRefrazioneAssociata.AutoSize = True
        Me.CheckBoxRefrazioneAssociata.Enabled = False
        Me.CheckBoxRefrazioneAssociata.Location = New System.Drawing.Point(373, 11)
        Me.CheckBoxRefrazioneAssociata.Name = "CheckBoxRefrazioneAssociata"
        Me.CheckBoxRefrazioneAssociata.Size = New System.Drawing.Size(176, 21)
        Me.CheckBoxRefrazioneAssociata.TabIndex = 25
        Me.CheckBoxRefrazioneAssociata.Text = "Associato a Refrazione"
        Me.CheckBoxRefrazioneAssociata.UseVisualStyleBackColor = True
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button8.Location = New System.Drawing.Point(1017, 266)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(130, 65)
        Me.Button8.TabIndex = 24
        Me.Button8.Text = "Salva Modifiche"
        Me.Button8.UseVisualStyleBackColor = False
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button9.Location = New System.Drawing.Point(1017, 195)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(130, 65)
        Me.Button9.TabIndex = 23
        Me.Button9.Text = "Salva Nuovo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Non associato a Refrazione)"
        Me.Button9.UseVisualStyleBackColor = False
        Me.Button10.BackColor = System.Drawing.Color.White
        Me.Button10.Location = New System.Drawing.Point(1017, 125)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(130, 65)
        Me.Button10.TabIndex = 22
        Me.Button10.Text = "Nuovo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Non associato a Refrazione)"
        Me.Button10.UseVisualStyleBackColor = False
        Me.Panel7.BackColor = System.Drawing.Color.Lavender
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel7.Controls.Add(Me.Label59)
        Me.Panel7.Controls.Add(Me.Label58)
        Me.Panel7.Controls.Add(Me.TextBoxTono_OS)
        Me.Panel7.Controls.Add(Me.TextBoxTono_OD)
        Me.Panel7.Controls.Add(Me.Label57)
        Me.Panel7.Controls.Add(Me.Label56)
        Me.Panel7.Controls.Add(Me.Label55)
        Me.Panel7.Controls.Add(Me.Label54)
        Me.Panel7.Controls.Add(Me.Label53)
        Me.Panel7.Controls.Add(Me.Label62)
        Me.Panel7.Controls.Add(Me.TextBoxFundus_OS)
        Me.Panel7.Controls.Add(Me.Label63)
        Me.Panel7.Controls.Add(Me.TextBoxFundus_OD)
        Me.Panel7.Controls.Add(Me.TextBoxCristallino_OS)
        Me.Panel7.Controls.Add(Me.Label64)
        Me.Panel7.Controls.Add(Me.TextBoxCristallino_OD)
        Me.Panel7.Controls.Add(Me.TextBoxPupilla_OS)
        Me.Panel7.Controls.Add(Me.Label67)
        Me.Panel7.Controls.Add(Me.TextBoxPupilla_OD)
        Me.Panel7.Controls.Add(Me.TextBoxIride_OS)
        Me.Panel7.Controls.Add(Me.TextBoxIride_OD)
        Me.Panel7.Controls.Add(Me.TextBoxCamera_anteriore_OS)
        Me.Panel7.Controls.Add(Me.TextBoxCamera_anteriore_OD)
        Me.Panel7.Controls.Add(Me.TextBoxCornea_OS)
        Me.Panel7.Controls.Add(Me.TextBoxCornea_OD)
        Me.Panel7.Controls.Add(Me.TextBoxCongiuntiva_OS)
        Me.Panel7.Controls.Add(Me.TextBoxCongiuntiva_OD)
        Me.Panel7.Controls.Add(Me.TextBoxAnnesi_OS)
        Me.Panel7.Controls.Add(Me.TextBoxAnnesi_OD)
        Me.Panel7.Location = New System.Drawing.Point(9, 87)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(999, 695)
        Me.Panel7.TabIndex = 21
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(404, 658)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(48, 17)
        Me.Label59.TabIndex = 579
        Me.Label59.Text = "mmHg"
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(943, 658)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(48, 17)
        Me.Label58.TabIndex = 578
        Me.Label58.Text = "mmHg"
        Me.TextBoxTono_OS.Location = New System.Drawing.Point(543, 655)
        Me.TextBoxTono_OS.Name = "TextBoxTono_OS"
        Me.TextBoxTono_OS.Size = New System.Drawing.Size(394, 22)
        Me.TextBoxTono_OS.TabIndex = 577
        Me.TextBoxTono_OD.Location = New System.Drawing.Point(4, 655)
        Me.TextBoxTono_OD.Name = "TextBoxTono_OD"
        Me.TextBoxTono_OD.Size = New System.Drawing.Size(394, 22)
        Me.TextBoxTono_OD.TabIndex = 576
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(476, 658)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(41, 17)
        Me.Label57.TabIndex = 575
        Me.Label57.Text = "Tono"
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(471, 584)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(55, 17)
        Me.Label56.TabIndex = 574
        Me.Label56.Text = "Fundus"
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(463, 496)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(69, 17)
        Me.Label55.TabIndex = 573
        Me.Label55.Text = "Cristallino"
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(472, 414)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(50, 17)
        Me.Label54.TabIndex = 572
        Me.Label54.Text = "Pupilla"
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(480, 338)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(35, 17)
        Me.Label53.TabIndex = 571
        Me.Label53.Text = "Iride"
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(465, 250)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(65, 34)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "Camera" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "anteriore"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TextBoxFundus_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxFundus_OS.Location = New System.Drawing.Point(543, 578)
        Me.TextBoxFundus_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxFundus_OS.MaxLength = 1000
        Me.TextBoxFundus_OS.Multiline = True
        Me.TextBoxFundus_OS.Name = "TextBoxFundus_OS"
        Me.TextBoxFundus_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxFundus_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxFundus_OS.TabIndex = 568
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(471, 174)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(54, 17)
        Me.Label63.TabIndex = 3
        Me.Label63.Text = "Cornea"
        Me.TextBoxFundus_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxFundus_OD.Location = New System.Drawing.Point(4, 578)
        Me.TextBoxFundus_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxFundus_OD.MaxLength = 1000
        Me.TextBoxFundus_OD.Multiline = True
        Me.TextBoxFundus_OD.Name = "TextBoxFundus_OD"
        Me.TextBoxFundus_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxFundus_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxFundus_OD.TabIndex = 567
        Me.TextBoxCristallino_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCristallino_OS.Location = New System.Drawing.Point(543, 496)
        Me.TextBoxCristallino_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCristallino_OS.MaxLength = 1000
        Me.TextBoxCristallino_OS.Multiline = True
        Me.TextBoxCristallino_OS.Name = "TextBoxCristallino_OS"
        Me.TextBoxCristallino_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCristallino_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCristallino_OS.TabIndex = 566
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(459, 86)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(82, 17)
        Me.Label64.TabIndex = 2
        Me.Label64.Text = "Congiuntiva"
        Me.TextBoxCristallino_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCristallino_OD.Location = New System.Drawing.Point(4, 496)
        Me.TextBoxCristallino_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCristallino_OD.MaxLength = 1000
        Me.TextBoxCristallino_OD.Multiline = True
        Me.TextBoxCristallino_OD.Name = "TextBoxCristallino_OD"
        Me.TextBoxCristallino_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCristallino_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCristallino_OD.TabIndex = 565
        Me.TextBoxPupilla_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxPupilla_OS.Location = New System.Drawing.Point(543, 414)
        Me.TextBoxPupilla_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPupilla_OS.MaxLength = 1000
        Me.TextBoxPupilla_OS.Multiline = True
        Me.TextBoxPupilla_OS.Name = "TextBoxPupilla_OS"
        Me.TextBoxPupilla_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPupilla_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxPupilla_OS.TabIndex = 564
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(472, 4)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(51, 17)
        Me.Label67.TabIndex = 1
        Me.Label67.Text = "Annesi"
        Me.TextBoxPupilla_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxPupilla_OD.Location = New System.Drawing.Point(4, 414)
        Me.TextBoxPupilla_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPupilla_OD.MaxLength = 1000
        Me.TextBoxPupilla_OD.Multiline = True
        Me.TextBoxPupilla_OD.Name = "TextBoxPupilla_OD"
        Me.TextBoxPupilla_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPupilla_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxPupilla_OD.TabIndex = 563
        Me.TextBoxIride_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxIride_OS.Location = New System.Drawing.Point(543, 332)
        Me.TextBoxIride_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxIride_OS.MaxLength = 1000
        Me.TextBoxIride_OS.Multiline = True
        Me.TextBoxIride_OS.Name = "TextBoxIride_OS"
        Me.TextBoxIride_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    End Sub
End Class
