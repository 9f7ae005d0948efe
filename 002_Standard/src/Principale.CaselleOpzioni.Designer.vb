Partial Class Principale
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentCaselleOpzioni()
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1500, 335)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 17)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Fatture INS"
        Me.Label9.Visible = False
        '
        'FattureINS
        '
        Me.FattureINS.Location = New System.Drawing.Point(1591, 331)
        Me.FattureINS.Margin = New System.Windows.Forms.Padding(4)
        Me.FattureINS.Name = "FattureINS"
        Me.FattureINS.Size = New System.Drawing.Size(63, 22)
        Me.FattureINS.TabIndex = 37
        Me.FattureINS.Text = "Menu"
        Me.FattureINS.Visible = False
        '
        'EscluseFatture
        '
        Me.EscluseFatture.Location = New System.Drawing.Point(199, 112)
        Me.EscluseFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.EscluseFatture.Name = "EscluseFatture"
        Me.EscluseFatture.Size = New System.Drawing.Size(105, 22)
        Me.EscluseFatture.TabIndex = 40
        Me.EscluseFatture.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(199, 92)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 17)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Escluse Fatture"
        Me.Label10.Visible = False
        '
        'TextCompleanni
        '
        Me.TextCompleanni.Location = New System.Drawing.Point(731, 107)
        Me.TextCompleanni.Margin = New System.Windows.Forms.Padding(4)
        Me.TextCompleanni.Name = "TextCompleanni"
        Me.TextCompleanni.Size = New System.Drawing.Size(16, 22)
        Me.TextCompleanni.TabIndex = 43
        Me.TextCompleanni.Text = "0"
        Me.TextCompleanni.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(640, 111)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 17)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "Compleanni"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(1484, 367)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 17)
        Me.Label12.TabIndex = 49
        Me.Label12.Text = "To Scheda Cli"
        Me.Label12.Visible = False
        '
        'TextSchedaCli
        '
        Me.TextSchedaCli.Location = New System.Drawing.Point(1591, 363)
        Me.TextSchedaCli.Margin = New System.Windows.Forms.Padding(4)
        Me.TextSchedaCli.Name = "TextSchedaCli"
        Me.TextSchedaCli.Size = New System.Drawing.Size(63, 22)
        Me.TextSchedaCli.TabIndex = 48
        Me.TextSchedaCli.Text = "1"
        Me.TextSchedaCli.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(65, 310)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(158, 21)
        Me.CheckBox1.TabIndex = 51
        Me.CheckBox1.Text = "AttivazioneModulare"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'TextModuli
        '
        Me.TextModuli.Location = New System.Drawing.Point(236, 306)
        Me.TextModuli.Margin = New System.Windows.Forms.Padding(4)
        Me.TextModuli.Name = "TextModuli"
        Me.TextModuli.Size = New System.Drawing.Size(351, 22)
        Me.TextModuli.TabIndex = 53
        Me.TextModuli.Visible = False
        '
        'TextModuliN
        '
        Me.TextModuliN.Location = New System.Drawing.Point(596, 306)
        Me.TextModuliN.Margin = New System.Windows.Forms.Padding(4)
        Me.TextModuliN.Name = "TextModuliN"
        Me.TextModuliN.Size = New System.Drawing.Size(24, 22)
        Me.TextModuliN.TabIndex = 54
        Me.TextModuliN.Text = "0"
        Me.TextModuliN.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(61, 358)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(109, 17)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "ID Rete On Line"
        Me.Label13.Visible = False
        '
        'TextBoxROL
        '
        Me.TextBoxROL.Location = New System.Drawing.Point(181, 354)
        Me.TextBoxROL.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxROL.Name = "TextBoxROL"
        Me.TextBoxROL.Size = New System.Drawing.Size(47, 22)
        Me.TextBoxROL.TabIndex = 56
        Me.TextBoxROL.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(41, 390)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(130, 17)
        Me.Label14.TabIndex = 59
        Me.Label14.Text = "Local Rete On Line"
        Me.Label14.Visible = False
        '
        'TextBoxLocal
        '
        Me.TextBoxLocal.Location = New System.Drawing.Point(181, 386)
        Me.TextBoxLocal.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxLocal.Name = "TextBoxLocal"
        Me.TextBoxLocal.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxLocal.TabIndex = 58
        Me.TextBoxLocal.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(1476, 402)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(106, 17)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "Ordinazioni INS"
        Me.Label15.Visible = False
        '
        'OrdinazioneINS
        '
        Me.OrdinazioneINS.Location = New System.Drawing.Point(1591, 399)
        Me.OrdinazioneINS.Margin = New System.Windows.Forms.Padding(4)
        Me.OrdinazioneINS.Name = "OrdinazioneINS"
        Me.OrdinazioneINS.Size = New System.Drawing.Size(63, 22)
        Me.OrdinazioneINS.TabIndex = 61
        Me.OrdinazioneINS.Text = "Menu"
        Me.OrdinazioneINS.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(101, 454)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 17)
        Me.Label16.TabIndex = 67
        Me.Label16.Text = "DataBase"
        Me.Label16.Visible = False
        '
        'TextBoxDataBaseMySql
        '
        Me.TextBoxDataBaseMySql.Location = New System.Drawing.Point(181, 450)
        Me.TextBoxDataBaseMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDataBaseMySql.Name = "TextBoxDataBaseMySql"
        Me.TextBoxDataBaseMySql.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxDataBaseMySql.TabIndex = 66
        Me.TextBoxDataBaseMySql.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(113, 422)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 17)
        Me.Label17.TabIndex = 65
        Me.Label17.Text = "Dominio"
        Me.Label17.Visible = False
        '
        'TextBoxDominioMySql
        '
        Me.TextBoxDominioMySql.Location = New System.Drawing.Point(180, 418)
        Me.TextBoxDominioMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDominioMySql.Name = "TextBoxDominioMySql"
        Me.TextBoxDominioMySql.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxDominioMySql.TabIndex = 64
        Me.TextBoxDominioMySql.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(131, 518)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 17)
        Me.Label18.TabIndex = 71
        Me.Label18.Text = "Pass"
        Me.Label18.Visible = False
        '
        'TextBoxPassMySql
        '
        Me.TextBoxPassMySql.Location = New System.Drawing.Point(181, 514)
        Me.TextBoxPassMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPassMySql.Name = "TextBoxPassMySql"
        Me.TextBoxPassMySql.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxPassMySql.TabIndex = 70
        Me.TextBoxPassMySql.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(135, 486)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 17)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "User"
        Me.Label19.Visible = False
        '
        'TextBoxUserMySql
        '
        Me.TextBoxUserMySql.Location = New System.Drawing.Point(181, 482)
        Me.TextBoxUserMySql.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxUserMySql.Name = "TextBoxUserMySql"
        Me.TextBoxUserMySql.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxUserMySql.TabIndex = 68
        Me.TextBoxUserMySql.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(19, 614)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(127, 17)
        Me.Label20.TabIndex = 74
        Me.Label20.Text = "Data IVA 20% 21%"
        Me.Label20.Visible = False
        '
        'IVA2021
        '
        Me.IVA2021.Location = New System.Drawing.Point(23, 634)
        Me.IVA2021.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA2021.Name = "IVA2021"
        Me.IVA2021.Size = New System.Drawing.Size(132, 22)
        Me.IVA2021.TabIndex = 73
        Me.IVA2021.Text = "17/09/2011"
        Me.IVA2021.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(367, 358)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 17)
        Me.Label21.TabIndex = 77
        Me.Label21.Text = "FOL"
        Me.Label21.Visible = False
        '
        'TextBoxFOL
        '
        Me.TextBoxFOL.Location = New System.Drawing.Point(417, 354)
        Me.TextBoxFOL.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxFOL.Name = "TextBoxFOL"
        Me.TextBoxFOL.Size = New System.Drawing.Size(21, 22)
        Me.TextBoxFOL.TabIndex = 76
        Me.TextBoxFOL.Text = "0"
        Me.TextBoxFOL.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(368, 518)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 17)
        Me.Label22.TabIndex = 85
        Me.Label22.Text = "Pass"
        Me.Label22.Visible = False
        '
        'TextBoxPassFatture
        '
        Me.TextBoxPassFatture.AcceptsReturn = True
        Me.TextBoxPassFatture.Location = New System.Drawing.Point(419, 514)
        Me.TextBoxPassFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPassFatture.Name = "TextBoxPassFatture"
        Me.TextBoxPassFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxPassFatture.TabIndex = 84
        Me.TextBoxPassFatture.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(372, 486)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 17)
        Me.Label23.TabIndex = 83
        Me.Label23.Text = "User"
        Me.Label23.Visible = False
        '
        'TextBoxUserFatture
        '
        Me.TextBoxUserFatture.Location = New System.Drawing.Point(419, 482)
        Me.TextBoxUserFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxUserFatture.Name = "TextBoxUserFatture"
        Me.TextBoxUserFatture.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxUserFatture.TabIndex = 82
        Me.TextBoxUserFatture.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(339, 454)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 17)
        Me.Label24.TabIndex = 81
        Me.Label24.Text = "DataBase"
        Me.Label24.Visible = False
        '
        'TextBoxDataBaseFatture
        '
        Me.TextBoxDataBaseFatture.Location = New System.Drawing.Point(419, 450)
        Me.TextBoxDataBaseFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDataBaseFatture.Name = "TextBoxDataBaseFatture"
        Me.TextBoxDataBaseFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxDataBaseFatture.TabIndex = 80
        Me.TextBoxDataBaseFatture.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(351, 422)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(59, 17)
        Me.Label25.TabIndex = 79
        Me.Label25.Text = "Dominio"
        Me.Label25.Visible = False
        '
        'TextBoxDominioFatture
        '
        Me.TextBoxDominioFatture.Location = New System.Drawing.Point(417, 418)
        Me.TextBoxDominioFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDominioFatture.Name = "TextBoxDominioFatture"
        Me.TextBoxDominioFatture.Size = New System.Drawing.Size(124, 22)
        Me.TextBoxDominioFatture.TabIndex = 78
        Me.TextBoxDominioFatture.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(355, 390)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(55, 17)
        Me.Label26.TabIndex = 87
        Me.Label26.Text = "Circuito"
        Me.Label26.Visible = False
        '
        'TextBoxCircuitoFatture
        '
        Me.TextBoxCircuitoFatture.AcceptsReturn = True
        Me.TextBoxCircuitoFatture.Location = New System.Drawing.Point(417, 386)
        Me.TextBoxCircuitoFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCircuitoFatture.Name = "TextBoxCircuitoFatture"
        Me.TextBoxCircuitoFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxCircuitoFatture.TabIndex = 86
        Me.TextBoxCircuitoFatture.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(329, 550)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 17)
        Me.Label27.TabIndex = 89
        Me.Label27.Text = "N° Negozio"
        Me.Label27.Visible = False
        '
        'TextBoxNegozioFatture
        '
        Me.TextBoxNegozioFatture.AcceptsReturn = True
        Me.TextBoxNegozioFatture.Location = New System.Drawing.Point(417, 546)
        Me.TextBoxNegozioFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNegozioFatture.Name = "TextBoxNegozioFatture"
        Me.TextBoxNegozioFatture.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxNegozioFatture.TabIndex = 88
        Me.TextBoxNegozioFatture.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(460, 358)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(47, 17)
        Me.Label28.TabIndex = 91
        Me.Label28.Text = "NMAX"
        Me.Label28.Visible = False
        '
        'TextBoxNMaxFatture
        '
        Me.TextBoxNMaxFatture.Location = New System.Drawing.Point(519, 354)
        Me.TextBoxNMaxFatture.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNMaxFatture.Name = "TextBoxNMaxFatture"
        Me.TextBoxNMaxFatture.Size = New System.Drawing.Size(21, 22)
        Me.TextBoxNMaxFatture.TabIndex = 90
        Me.TextBoxNMaxFatture.Text = "0"
        Me.TextBoxNMaxFatture.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(17, 677)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(127, 17)
        Me.Label29.TabIndex = 94
        Me.Label29.Text = "Data IVA 21% 23%"
        Me.Label29.Visible = False
        '
        'IVA2123
        '
        Me.IVA2123.Location = New System.Drawing.Point(21, 697)
        Me.IVA2123.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA2123.Name = "IVA2123"
        Me.IVA2123.Size = New System.Drawing.Size(132, 22)
        Me.IVA2123.TabIndex = 93
        Me.IVA2123.Text = "11/11/3011"
        Me.IVA2123.Visible = False
        '
        'VARIVA1
        '
        Me.VARIVA1.Location = New System.Drawing.Point(160, 697)
        Me.VARIVA1.Margin = New System.Windows.Forms.Padding(4)
        Me.VARIVA1.Name = "VARIVA1"
        Me.VARIVA1.Size = New System.Drawing.Size(41, 22)
        Me.VARIVA1.TabIndex = 95
        Me.VARIVA1.Text = "23"
        Me.VARIVA1.Visible = False
        '
        'VARIVA2
        '
        Me.VARIVA2.Location = New System.Drawing.Point(317, 697)
        Me.VARIVA2.Margin = New System.Windows.Forms.Padding(4)
        Me.VARIVA2.Name = "VARIVA2"
        Me.VARIVA2.Size = New System.Drawing.Size(41, 22)
        Me.VARIVA2.TabIndex = 98
        Me.VARIVA2.Text = "11"
        Me.VARIVA2.Visible = False
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(232, 677)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(127, 17)
        Me.Label30.TabIndex = 97
        Me.Label30.Text = "Data IVA 10% 11%"
        Me.Label30.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(837, 87)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 17)
        Me.Label31.TabIndex = 100
        Me.Label31.Text = "SERIALC"
        Me.Label31.Visible = False
        '
        'SERIALC
        '
        Me.SERIALC.Location = New System.Drawing.Point(841, 107)
        Me.SERIALC.Margin = New System.Windows.Forms.Padding(4)
        Me.SERIALC.Name = "SERIALC"
        Me.SERIALC.Size = New System.Drawing.Size(132, 22)
        Me.SERIALC.TabIndex = 99
        Me.SERIALC.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(428, 677)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(96, 17)
        Me.Label32.TabIndex = 103
        Me.Label32.Text = "Sistema Visite"
        Me.Label32.Visible = False
        '
        'SistemaVisite
        '
        Me.SistemaVisite.Location = New System.Drawing.Point(532, 673)
        Me.SistemaVisite.Margin = New System.Windows.Forms.Padding(4)
        Me.SistemaVisite.Name = "SistemaVisite"
        Me.SistemaVisite.Size = New System.Drawing.Size(16, 22)
        Me.SistemaVisite.TabIndex = 102
        Me.SistemaVisite.Text = "0"
        Me.SistemaVisite.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(17, 815)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(107, 17)
        Me.Label33.TabIndex = 106
        Me.Label33.Text = "Ricerca Cli Tipo"
        Me.Label33.Visible = False
        '
        'RicCliTip
        '
        Me.RicCliTip.Location = New System.Drawing.Point(135, 811)
        Me.RicCliTip.Margin = New System.Windows.Forms.Padding(4)
        Me.RicCliTip.Name = "RicCliTip"
        Me.RicCliTip.Size = New System.Drawing.Size(16, 22)
        Me.RicCliTip.TabIndex = 105
        Me.RicCliTip.Text = "1"
        Me.RicCliTip.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(160, 814)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(113, 21)
        Me.CheckBox2.TabIndex = 107
        Me.CheckBox2.Text = "attiva cambio"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(1505, 434)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(74, 17)
        Me.Label34.TabIndex = 110
        Me.Label34.Text = "Carico INS"
        Me.Label34.Visible = False
        '
        'CaricoINS
        '
        Me.CaricoINS.Location = New System.Drawing.Point(1591, 431)
        Me.CaricoINS.Margin = New System.Windows.Forms.Padding(4)
        Me.CaricoINS.Name = "CaricoINS"
        Me.CaricoINS.Size = New System.Drawing.Size(63, 22)
        Me.CaricoINS.TabIndex = 109
        Me.CaricoINS.Text = "Menu"
        Me.CaricoINS.Visible = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(1476, 466)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(108, 17)
        Me.Label35.TabIndex = 113
        Me.Label35.Text = "Tessere Fidelity"
        Me.Label35.Visible = False
        '
        'BoxTessereFidelity
        '
        Me.BoxTessereFidelity.Location = New System.Drawing.Point(1591, 458)
        Me.BoxTessereFidelity.Margin = New System.Windows.Forms.Padding(4)
        Me.BoxTessereFidelity.Name = "BoxTessereFidelity"
        Me.BoxTessereFidelity.Size = New System.Drawing.Size(63, 22)
        Me.BoxTessereFidelity.TabIndex = 112
        Me.BoxTessereFidelity.Text = "Menu"
        Me.BoxTessereFidelity.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label88)
        Me.Panel1.Controls.Add(Me.TextBoxMenuOculista)
        Me.Panel1.Controls.Add(Me.Label78)
        Me.Panel1.Controls.Add(Me.TextBoxAudio)
        Me.Panel1.Controls.Add(Me.Label75)
        Me.Panel1.Controls.Add(Me.TextBoxMarchioCE)
        Me.Panel1.Controls.Add(Me.Label72)
        Me.Panel1.Controls.Add(Me.TextBoxAutoCodEstInt)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.TextAutoSaveDB)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.TextOpzioneCompleanni)
        Me.Panel1.Location = New System.Drawing.Point(1339, 558)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(316, 206)
        Me.Panel1.TabIndex = 115
        Me.Panel1.Visible = False
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(6, 171)
        Me.Label88.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(98, 17)
        Me.Label88.TabIndex = 229
        Me.Label88.Text = "Menu Oculista"
        Me.Label88.Visible = False
        '
        'TextBoxMenuOculista
        '
        Me.TextBoxMenuOculista.Location = New System.Drawing.Point(122, 168)
        Me.TextBoxMenuOculista.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxMenuOculista.Name = "TextBoxMenuOculista"
        Me.TextBoxMenuOculista.Size = New System.Drawing.Size(68, 22)
        Me.TextBoxMenuOculista.TabIndex = 228
        Me.TextBoxMenuOculista.Visible = False
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(6, 139)
        Me.Label78.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(44, 17)
        Me.Label78.TabIndex = 227
        Me.Label78.Text = "Audio"
        Me.Label78.Visible = False
        '
        'TextBoxAudio
        '
        Me.TextBoxAudio.Location = New System.Drawing.Point(60, 136)
        Me.TextBoxAudio.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAudio.Name = "TextBoxAudio"
        Me.TextBoxAudio.Size = New System.Drawing.Size(26, 22)
        Me.TextBoxAudio.TabIndex = 226
        Me.TextBoxAudio.Text = "SI"
        Me.TextBoxAudio.Visible = False
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(4, 103)
        Me.Label75.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(80, 17)
        Me.Label75.TabIndex = 121
        Me.Label75.Text = "Marchio CE"
        Me.Label75.Visible = False
        '
        'TextBoxMarchioCE
        '
        Me.TextBoxMarchioCE.Location = New System.Drawing.Point(92, 100)
        Me.TextBoxMarchioCE.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxMarchioCE.Name = "TextBoxMarchioCE"
        Me.TextBoxMarchioCE.Size = New System.Drawing.Size(33, 22)
        Me.TextBoxMarchioCE.TabIndex = 120
        Me.TextBoxMarchioCE.Text = "NO"
        Me.TextBoxMarchioCE.Visible = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(4, 76)
        Me.Label72.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(97, 17)
        Me.Label72.TabIndex = 119
        Me.Label72.Text = "AutoCodEstInt"
        Me.Label72.Visible = False
        '
        'TextBoxAutoCodEstInt
        '
        Me.TextBoxAutoCodEstInt.Location = New System.Drawing.Point(112, 73)
        Me.TextBoxAutoCodEstInt.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAutoCodEstInt.Name = "TextBoxAutoCodEstInt"
        Me.TextBoxAutoCodEstInt.Size = New System.Drawing.Size(33, 22)
        Me.TextBoxAutoCodEstInt.TabIndex = 118
        Me.TextBoxAutoCodEstInt.Text = "NO"
        Me.TextBoxAutoCodEstInt.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(4, 41)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(96, 17)
        Me.Label38.TabIndex = 117
        Me.Label38.Text = "Auto Save DB"
        Me.Label38.Visible = False
        '
        'TextAutoSaveDB
        '
        Me.TextAutoSaveDB.Location = New System.Drawing.Point(112, 37)
        Me.TextAutoSaveDB.Margin = New System.Windows.Forms.Padding(4)
        Me.TextAutoSaveDB.Name = "TextAutoSaveDB"
        Me.TextAutoSaveDB.Size = New System.Drawing.Size(55, 22)
        Me.TextAutoSaveDB.TabIndex = 116
        Me.TextAutoSaveDB.Text = "Mese"
        Me.TextAutoSaveDB.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(4, 9)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 17)
        Me.Label36.TabIndex = 115
        Me.Label36.Text = "Compleanni"
        Me.Label36.Visible = False
        '
        'TextOpzioneCompleanni
        '
        Me.TextOpzioneCompleanni.Location = New System.Drawing.Point(95, 5)
        Me.TextOpzioneCompleanni.Margin = New System.Windows.Forms.Padding(4)
        Me.TextOpzioneCompleanni.Name = "TextOpzioneCompleanni"
        Me.TextOpzioneCompleanni.Size = New System.Drawing.Size(33, 22)
        Me.TextOpzioneCompleanni.TabIndex = 114
        Me.TextOpzioneCompleanni.Text = "NO"
        Me.TextOpzioneCompleanni.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(1343, 538)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(60, 17)
        Me.Label37.TabIndex = 116
        Me.Label37.Text = "Opzioni:"
        Me.Label37.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(1285, 207)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(76, 17)
        Me.Label39.TabIndex = 119
        Me.Label39.Text = "N TEL Tec"
        Me.Label39.Visible = False
        '
        'TextBoxTelTec
        '
        Me.TextBoxTelTec.Location = New System.Drawing.Point(1373, 203)
        Me.TextBoxTelTec.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxTelTec.Name = "TextBoxTelTec"
        Me.TextBoxTelTec.Size = New System.Drawing.Size(132, 22)
        Me.TextBoxTelTec.TabIndex = 118
        Me.TextBoxTelTec.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(4, 9)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(29, 17)
        Me.Label40.TabIndex = 116
        Me.Label40.Text = "IVA"
        Me.Label40.Visible = False
        '
        'IVA1
        '
        Me.IVA1.Location = New System.Drawing.Point(8, 28)
        Me.IVA1.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA1.Name = "IVA1"
        Me.IVA1.Size = New System.Drawing.Size(64, 22)
        Me.IVA1.TabIndex = 122
        Me.IVA1.Text = "0"
        Me.IVA1.Visible = False
        '
        'IVA2
        '
        Me.IVA2.Location = New System.Drawing.Point(8, 60)
        Me.IVA2.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA2.Name = "IVA2"
        Me.IVA2.Size = New System.Drawing.Size(64, 22)
        Me.IVA2.TabIndex = 123
        Me.IVA2.Text = "4"
        Me.IVA2.Visible = False
        '
        'IVA3
        '
        Me.IVA3.Location = New System.Drawing.Point(8, 92)
        Me.IVA3.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA3.Name = "IVA3"
        Me.IVA3.Size = New System.Drawing.Size(64, 22)
        Me.IVA3.TabIndex = 124
        Me.IVA3.Text = "10"
        Me.IVA3.Visible = False
        '
        'IVA4
        '
        Me.IVA4.Location = New System.Drawing.Point(8, 124)
        Me.IVA4.Margin = New System.Windows.Forms.Padding(4)
        Me.IVA4.Name = "IVA4"
        Me.IVA4.Size = New System.Drawing.Size(64, 22)
        Me.IVA4.TabIndex = 125
        Me.IVA4.Text = "22"
        Me.IVA4.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.IVA4)
        Me.Panel2.Controls.Add(Me.IVA3)
        Me.Panel2.Controls.Add(Me.IVA2)
        Me.Panel2.Controls.Add(Me.IVA1)
        Me.Panel2.Controls.Add(Me.Label40)
        Me.Panel2.Location = New System.Drawing.Point(1247, 558)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(84, 165)
        Me.Panel2.TabIndex = 121
        Me.Panel2.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(683, 175)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(37, 17)
        Me.Label41.TabIndex = 124
        Me.Label41.Text = "SMS"
        Me.Label41.Visible = False
        '
        'TextBoxSMS
        '
        Me.TextBoxSMS.Location = New System.Drawing.Point(731, 171)
        Me.TextBoxSMS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSMS.Name = "TextBoxSMS"
        Me.TextBoxSMS.Size = New System.Drawing.Size(16, 22)
        Me.TextBoxSMS.TabIndex = 123
        Me.TextBoxSMS.Text = "0"
        Me.TextBoxSMS.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(1295, 74)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(71, 17)
        Me.Label42.TabIndex = 127
        Me.Label42.Text = "Permesso"
        Me.Label42.Visible = False
        '
        'TextBoxPermesso
        '
        Me.TextBoxPermesso.Location = New System.Drawing.Point(1373, 70)
        Me.TextBoxPermesso.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPermesso.Name = "TextBoxPermesso"
        Me.TextBoxPermesso.Size = New System.Drawing.Size(16, 22)
        Me.TextBoxPermesso.TabIndex = 126
        Me.TextBoxPermesso.Text = "1"
        Me.TextBoxPermesso.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(671, 143)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(49, 17)
        Me.Label43.TabIndex = 130
        Me.Label43.Text = "DEMO"
        Me.Label43.Visible = False
        '
        'TextBoxDEMO
        '
        Me.TextBoxDEMO.Location = New System.Drawing.Point(731, 139)
        Me.TextBoxDEMO.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxDEMO.Name = "TextBoxDEMO"
        Me.TextBoxDEMO.Size = New System.Drawing.Size(16, 22)
        Me.TextBoxDEMO.TabIndex = 129
        Me.TextBoxDEMO.Text = "0"
        Me.TextBoxDEMO.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(675, 309)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(196, 21)
        Me.CheckBox3.TabIndex = 131
        Me.CheckBox3.Text = "Attivazione Mod secondari"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(884, 305)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(168, 28)
        Me.Button2.TabIndex = 133
        Me.Button2.Text = "Apri CodiceModuli.vb"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(1059, 202)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(93, 17)
        Me.Label44.TabIndex = 182
        Me.Label44.Text = "Tes. Fid. Star"
        Me.Label44.Visible = False
        '
        'TextBoxSTAR
        '
        Me.TextBoxSTAR.Location = New System.Drawing.Point(1160, 198)
        Me.TextBoxSTAR.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSTAR.Name = "TextBoxSTAR"
        Me.TextBoxSTAR.Size = New System.Drawing.Size(63, 22)
        Me.TextBoxSTAR.TabIndex = 181
        Me.TextBoxSTAR.Text = "50"
        Me.TextBoxSTAR.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(1049, 139)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(102, 17)
        Me.Label45.TabIndex = 180
        Me.Label45.Text = "Tes. Fid. Silver"
        Me.Label45.Visible = False
        '
        'TextBoxSILVER
        '
        Me.TextBoxSILVER.Location = New System.Drawing.Point(1160, 134)
        Me.TextBoxSILVER.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxSILVER.Name = "TextBoxSILVER"
        Me.TextBoxSILVER.Size = New System.Drawing.Size(63, 22)
        Me.TextBoxSILVER.TabIndex = 179
        Me.TextBoxSILVER.Text = "1"
        Me.TextBoxSILVER.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(1053, 170)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(97, 17)
        Me.Label46.TabIndex = 178
        Me.Label46.Text = "Tes. Fid. Ivory"
        Me.Label46.Visible = False
        '
        'TextBoxIVORY
        '
        Me.TextBoxIVORY.AcceptsReturn = True
        Me.TextBoxIVORY.Location = New System.Drawing.Point(1160, 166)
        Me.TextBoxIVORY.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxIVORY.Name = "TextBoxIVORY"
        Me.TextBoxIVORY.Size = New System.Drawing.Size(63, 22)
        Me.TextBoxIVORY.TabIndex = 177
        Me.TextBoxIVORY.Text = "1"
        Me.TextBoxIVORY.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(1055, 106)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(97, 17)
        Me.Label47.TabIndex = 176
        Me.Label47.Text = "Tes. Fid. Gold"
        Me.Label47.Visible = False
        '
        'TextBoxGOLD
        '
        Me.TextBoxGOLD.Location = New System.Drawing.Point(1160, 102)
        Me.TextBoxGOLD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxGOLD.Name = "TextBoxGOLD"
        Me.TextBoxGOLD.Size = New System.Drawing.Size(63, 22)
        Me.TextBoxGOLD.TabIndex = 175
        Me.TextBoxGOLD.Text = "10"
        Me.TextBoxGOLD.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(741, 490)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(69, 17)
        Me.Label48.TabIndex = 191
        Me.Label48.Text = "Password"
        Me.Label48.Visible = False
        '
        'TextBoxiPassword
        '
        Me.TextBoxiPassword.Location = New System.Drawing.Point(820, 486)
        Me.TextBoxiPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxiPassword.Name = "TextBoxiPassword"
        Me.TextBoxiPassword.Size = New System.Drawing.Size(132, 22)
        Me.TextBoxiPassword.TabIndex = 190
        Me.TextBoxiPassword.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(773, 458)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(38, 17)
        Me.Label49.TabIndex = 189
        Me.Label49.Text = "User"
        Me.Label49.Visible = False
        '
        'TextBoxiUser
        '
        Me.TextBoxiUser.Location = New System.Drawing.Point(820, 454)
        Me.TextBoxiUser.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxiUser.Name = "TextBoxiUser"
        Me.TextBoxiUser.Size = New System.Drawing.Size(132, 22)
        Me.TextBoxiUser.TabIndex = 188
        Me.TextBoxiUser.Visible = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(741, 426)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(69, 17)
        Me.Label50.TabIndex = 187
        Me.Label50.Text = "Database"
        Me.Label50.Visible = False
        '
        'TextBoxiDatabase
        '
        Me.TextBoxiDatabase.Location = New System.Drawing.Point(820, 422)
        Me.TextBoxiDatabase.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxiDatabase.Name = "TextBoxiDatabase"
        Me.TextBoxiDatabase.Size = New System.Drawing.Size(132, 22)
        Me.TextBoxiDatabase.TabIndex = 186
        Me.TextBoxiDatabase.Visible = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(753, 394)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(60, 17)
        Me.Label51.TabIndex = 185
        Me.Label51.Text = "Indirizzo"
        Me.Label51.Visible = False
        '
        'TextBoxiIndirizzo
        '
        Me.TextBoxiIndirizzo.Location = New System.Drawing.Point(820, 390)
        Me.TextBoxiIndirizzo.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxiIndirizzo.Name = "TextBoxiIndirizzo"
        Me.TextBoxiIndirizzo.Size = New System.Drawing.Size(132, 22)
        Me.TextBoxiIndirizzo.TabIndex = 184
        Me.TextBoxiIndirizzo.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(756, 363)
        Me.Label52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label52.Name = "Label52"
    End Sub
End Class
