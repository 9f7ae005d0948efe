Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentElencoFatture()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(zFatturePA))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Label242.Size = New System.Drawing.Size(120, 17)
        Label242.TabIndex = 106
        Label242.Text = "Nome Attachment"
        Label243.AutoSize = True
        Label243.Location = New System.Drawing.Point(433, 7)
        Label243.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label243.Name = "Label243"
        Label243.Size = New System.Drawing.Size(161, 17)
        Label243.TabIndex = 108
        Label243.Text = "Algoritmo Compressione"
        TextBox206.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox206.Location = New System.Drawing.Point(163, 71)
        TextBox206.Margin = New System.Windows.Forms.Padding(4)
        TextBox206.Multiline = True
        TextBox206.Name = "TextBox206"
        TextBox206.Size = New System.Drawing.Size(545, 91)
        TextBox206.TabIndex = 113
        ComboBox32.FormattingEnabled = True
        ComboBox32.Location = New System.Drawing.Point(600, 4)
        ComboBox32.Margin = New System.Windows.Forms.Padding(4)
        ComboBox32.Name = "ComboBox32"
        ComboBox32.Size = New System.Drawing.Size(109, 24)
        ComboBox32.TabIndex = 109
        Label245.AutoSize = True
        Label245.Location = New System.Drawing.Point(1, 76)
        Label245.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label245.Name = "Label245"
        Label245.Size = New System.Drawing.Size(157, 17)
        Label245.TabIndex = 112
        Label245.Text = "Descrizione Attachment"
        Label244.AutoSize = True
        Label244.Location = New System.Drawing.Point(23, 41)
        Label244.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label244.Name = "Label244"
        Label244.Size = New System.Drawing.Size(135, 17)
        Label244.TabIndex = 110
        Label244.Text = "Formato Attachment"
        ComboBox33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        ComboBox33.FormattingEnabled = True
        ComboBox33.Location = New System.Drawing.Point(163, 37)
        ComboBox33.Margin = New System.Windows.Forms.Padding(4)
        ComboBox33.Name = "ComboBox33"
        ComboBox33.Size = New System.Drawing.Size(109, 24)
        ComboBox33.TabIndex = 111
        Button23.Location = New System.Drawing.Point(91, 6)
        Button23.Margin = New System.Windows.Forms.Padding(4)
        Button23.Name = "Button23"
        Button23.Size = New System.Drawing.Size(83, 25)
        Button23.TabIndex = 116
        Button23.Text = "Seleziona"
        Button23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button23.UseVisualStyleBackColor = True
        TextBox207.Location = New System.Drawing.Point(8, 38)
        TextBox207.Margin = New System.Windows.Forms.Padding(4)
        TextBox207.Name = "TextBox207"
        TextBox207.ReadOnly = True
        TextBox207.Size = New System.Drawing.Size(707, 22)
        TextBox207.TabIndex = 115
        Label246.AutoSize = True
        Label246.Location = New System.Drawing.Point(4, 11)
        Label246.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label246.Name = "Label246"
        Label246.Size = New System.Drawing.Size(79, 17)
        Label246.TabIndex = 114
        Label246.Text = "Attachment"
        Button22.Location = New System.Drawing.Point(197, 249)
        Button22.Margin = New System.Windows.Forms.Padding(4)
        Button22.Name = "Button22"
        Button22.Size = New System.Drawing.Size(308, 28)
        Button22.TabIndex = 97
        Button22.Text = "Aggiungi Dati Allegato"
        Button22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button22.UseVisualStyleBackColor = True
        ComboBox24.FormattingEnabled = True
        ComboBox24.Location = New System.Drawing.Point(148, 6)
        ComboBox24.Margin = New System.Windows.Forms.Padding(4)
        ComboBox24.Name = "ComboBox24"
        ComboBox24.Size = New System.Drawing.Size(113, 24)
        ComboBox24.TabIndex = 0
        TabPage42.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        TabPage42.Controls.Add(Panel118)
        TabPage42.Controls.Add(Panel117)
        TabPage42.Location = New System.Drawing.Point(4, 25)
        TabPage42.Margin = New System.Windows.Forms.Padding(4)
        TabPage42.Name = "TabPage42"
        TabPage42.Size = New System.Drawing.Size(756, 628)
        TabPage42.TabIndex = 8
        TabPage42.Text = "U T I L I T Y / L E G E N D A"
        Panel118.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel118.Controls.Add(Label420)
        Panel118.Controls.Add(Label419)
        Panel118.Controls.Add(Label418)
        Panel118.Controls.Add(TextBox352)
        Panel118.Controls.Add(TextBox351)
        Panel118.Controls.Add(TextBox350)
        Panel118.Controls.Add(Label417)
        Panel118.Location = New System.Drawing.Point(5, 433)
        Panel118.Margin = New System.Windows.Forms.Padding(4)
        Panel118.Name = "Panel118"
        Panel118.Size = New System.Drawing.Size(741, 188)
        Panel118.TabIndex = 116
        Label420.AutoSize = True
        Label420.Location = New System.Drawing.Point(289, 143)
        Label420.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label420.Name = "Label420"
        Label420.Size = New System.Drawing.Size(325, 17)
        Label420.TabIndex = 128
        Label420.Text = "No. (Questi campi possono anche essere ignorati)"
        Label419.AutoSize = True
        Label419.Location = New System.Drawing.Point(289, 94)
        Label419.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label419.Name = "Label419"
        Label419.Size = New System.Drawing.Size(353, 17)
        Label419.TabIndex = 127
        Label419.Text = "Consigliati (Se il blocco di appartenenza è selezionato)"
        Label418.AutoSize = True
        Label418.Location = New System.Drawing.Point(289, 50)
        Label418.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label418.Name = "Label418"
        Label418.Size = New System.Drawing.Size(356, 17)
        Label418.TabIndex = 126
        Label418.Text = "Si, sempre (Se il blocco di appartenenza è selezionato)"
        TextBox352.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox352.Location = New System.Drawing.Point(95, 139)
        TextBox352.Margin = New System.Windows.Forms.Padding(4)
        TextBox352.Name = "TextBox352"
        TextBox352.ReadOnly = True
        TextBox352.Size = New System.Drawing.Size(175, 22)
        TextBox352.TabIndex = 125
        TextBox351.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox351.Location = New System.Drawing.Point(95, 90)
        TextBox351.Margin = New System.Windows.Forms.Padding(4)
        TextBox351.Name = "TextBox351"
        TextBox351.ReadOnly = True
        TextBox351.Size = New System.Drawing.Size(175, 22)
        TextBox351.TabIndex = 124
        TextBox350.BackColor = System.Drawing.SystemColors.Window
        TextBox350.Location = New System.Drawing.Point(95, 47)
        TextBox350.Margin = New System.Windows.Forms.Padding(4)
        TextBox350.Name = "TextBox350"
        TextBox350.ReadOnly = True
        TextBox350.Size = New System.Drawing.Size(173, 22)
        TextBox350.TabIndex = 123
        Label417.AutoSize = True
        Label417.Location = New System.Drawing.Point(8, 7)
        Label417.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label417.Name = "Label417"
        Label417.Size = New System.Drawing.Size(98, 17)
        Label417.TabIndex = 122
        Label417.Text = "L E G E N D A"
        Panel117.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel117.Controls.Add(Label416)
        Panel117.Controls.Add(Button51)
        Panel117.Controls.Add(Button52)
        Panel117.Location = New System.Drawing.Point(5, 5)
        Panel117.Margin = New System.Windows.Forms.Padding(4)
        Panel117.Name = "Panel117"
        Panel117.Size = New System.Drawing.Size(741, 420)
        Panel117.TabIndex = 115
        Label416.AutoSize = True
        Label416.Location = New System.Drawing.Point(4, 7)
        Label416.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label416.Name = "Label416"
        Label416.Size = New System.Drawing.Size(83, 17)
        Label416.TabIndex = 121
        Label416.Text = "U T I L I T Y"
        Button51.BackColor = System.Drawing.Color.Yellow
        Button51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button51.Location = New System.Drawing.Point(71, 63)
        Button51.Margin = New System.Windows.Forms.Padding(4)
        Button51.Name = "Button51"
        Button51.Size = New System.Drawing.Size(241, 113)
        Button51.TabIndex = 113
        Button51.Text = "SALVA DOCUMENTO"
        Button51.UseVisualStyleBackColor = False
        Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Button52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button52.Location = New System.Drawing.Point(72, 210)
        Button52.Margin = New System.Windows.Forms.Padding(4)
        Button52.Name = "Button52"
        Button52.Size = New System.Drawing.Size(237, 113)
        Button52.TabIndex = 114
        Button52.Text = "GENERA FILE <XML>"
        Button52.UseVisualStyleBackColor = False
        TabPage29.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        TabPage29.Controls.Add(Button75)
        TabPage29.Controls.Add(Button71)
        TabPage29.Controls.Add(Button70)
        TabPage29.Controls.Add(Panel116)
        TabPage29.Controls.Add(Panel112)
        TabPage29.Controls.Add(Panel114)
        TabPage29.Controls.Add(Panel61)
        TabPage29.Controls.Add(DataGridView23)
        TabPage29.Location = New System.Drawing.Point(4, 25)
        TabPage29.Margin = New System.Windows.Forms.Padding(4)
        TabPage29.Name = "TabPage29"
        TabPage29.Padding = New System.Windows.Forms.Padding(4)
        TabPage29.Size = New System.Drawing.Size(1892, 958)
        TabPage29.TabIndex = 1
        TabPage29.Text = "E L E N C O   F A T T U R E   E L E T T R O N I C H E"
        Button75.Location = New System.Drawing.Point(781, 845)
        Button75.Name = "Button75"
        Button75.Size = New System.Drawing.Size(116, 88)
        Button75.TabIndex = 254
        Button75.Text = "TEST FILE XML" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(non firmato)"
        Button75.UseVisualStyleBackColor = True
        Button71.BackColor = System.Drawing.Color.Blue
        Button71.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Button71.Image = CType(resources.GetObject("Button71.Image"), System.Drawing.Image)
        Button71.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Button71.Location = New System.Drawing.Point(1611, 62)
        Button71.Margin = New System.Windows.Forms.Padding(4)
        Button71.Name = "Button71"
        Button71.Size = New System.Drawing.Size(271, 31)
        Button71.TabIndex = 251
        Button71.Text = "ANTEPRIMA FATTURA (CHIARO)"
        Button71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button71.UseVisualStyleBackColor = False
        Button70.BackColor = System.Drawing.Color.Red
        Button70.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Button70.Image = CType(resources.GetObject("Button70.Image"), System.Drawing.Image)
        Button70.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Button70.Location = New System.Drawing.Point(1611, 101)
        Button70.Margin = New System.Windows.Forms.Padding(4)
        Button70.Name = "Button70"
        Button70.Size = New System.Drawing.Size(271, 31)
        Button70.TabIndex = 250
        Button70.Text = "ANTEPRIMA FATTURA (XML)"
        Button70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button70.UseVisualStyleBackColor = False
        Panel116.BackColor = System.Drawing.Color.Yellow
        Panel116.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel116.Controls.Add(TextBox346)
        Panel116.Controls.Add(TextBox345)
        Panel116.Controls.Add(TextBox344)
        Panel116.Controls.Add(Label412)
        Panel116.Controls.Add(Label411)
        Panel116.Controls.Add(Label410)
        Panel116.Controls.Add(Label409)
        Panel116.Location = New System.Drawing.Point(404, 9)
        Panel116.Margin = New System.Windows.Forms.Padding(4)
        Panel116.Name = "Panel116"
        Panel116.Size = New System.Drawing.Size(255, 122)
        Panel116.TabIndex = 126
        TextBox346.Location = New System.Drawing.Point(96, 89)
        TextBox346.Margin = New System.Windows.Forms.Padding(4)
        TextBox346.Name = "TextBox346"
        TextBox346.ReadOnly = True
        TextBox346.Size = New System.Drawing.Size(141, 22)
        TextBox346.TabIndex = 519
        TextBox346.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        TextBox345.Location = New System.Drawing.Point(96, 59)
        TextBox345.Margin = New System.Windows.Forms.Padding(4)
        TextBox345.Name = "TextBox345"
        TextBox345.ReadOnly = True
        TextBox345.Size = New System.Drawing.Size(141, 22)
        TextBox345.TabIndex = 518
        TextBox345.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        TextBox344.Location = New System.Drawing.Point(96, 30)
        TextBox344.Margin = New System.Windows.Forms.Padding(4)
        TextBox344.Name = "TextBox344"
        TextBox344.ReadOnly = True
        TextBox344.Size = New System.Drawing.Size(141, 22)
        TextBox344.TabIndex = 517
        TextBox344.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Label412.AutoSize = True
        Label412.Location = New System.Drawing.Point(48, 92)
        Label412.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label412.Name = "Label412"
        Label412.Size = New System.Drawing.Size(38, 17)
        Label412.TabIndex = 516
        Label412.Text = "Data"
        Label411.AutoSize = True
        Label411.Location = New System.Drawing.Point(29, 63)
        Label411.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label411.Name = "Label411"
        Label411.Size = New System.Drawing.Size(58, 17)
        Label411.TabIndex = 515
        Label411.Text = "Numero"
        Label410.AutoSize = True
        Label410.Location = New System.Drawing.Point(16, 33)
        Label410.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label410.Name = "Label410"
        Label410.Size = New System.Drawing.Size(70, 17)
        Label410.TabIndex = 514
        Label410.Text = "ID Fattura"
        Label409.AutoSize = True
        Label409.Location = New System.Drawing.Point(36, 7)
        Label409.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label409.Name = "Label409"
        Label409.Size = New System.Drawing.Size(171, 17)
        Label409.TabIndex = 513
        Label409.Text = "FATTURA SELEZIONATA"
        Label409.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Panel112.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Panel112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel112.Controls.Add(Label415)
        Panel112.Controls.Add(TextBox349)
        Panel112.Controls.Add(Button73)
        Panel112.Controls.Add(Button72)
        Panel112.Controls.Add(Label414)
        Panel112.Controls.Add(TextBox348)
        Panel112.Controls.Add(Label413)
        Panel112.Controls.Add(TextBox347)
        Panel112.Controls.Add(Button69)
        Panel112.Controls.Add(CheckBox54)
        Panel112.Controls.Add(Label405)
        Panel112.Controls.Add(TextBox343)
        Panel112.Controls.Add(Label404)
        Panel112.Controls.Add(TextBox342)
        Panel112.Controls.Add(Button68)
        Panel112.Controls.Add(Label403)
        Panel112.Controls.Add(TextBox341)
        Panel112.Controls.Add(Button53)
        Panel112.Location = New System.Drawing.Point(671, 10)
        Panel112.Margin = New System.Windows.Forms.Padding(4)
        Panel112.Name = "Panel112"
        Panel112.Size = New System.Drawing.Size(927, 117)
        Panel112.TabIndex = 125
        Label415.AutoSize = True
        Label415.Location = New System.Drawing.Point(16, 85)
        Label415.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label415.Name = "Label415"
        Label415.Size = New System.Drawing.Size(42, 17)
        Label415.TabIndex = 321
        Label415.Text = "Porta"
        Label415.Visible = False
        TextBox349.Location = New System.Drawing.Point(65, 80)
        TextBox349.Margin = New System.Windows.Forms.Padding(4)
        TextBox349.Name = "TextBox349"
        TextBox349.Size = New System.Drawing.Size(44, 22)
        TextBox349.TabIndex = 320
        TextBox349.Text = "465"
        TextBox349.Visible = False
        Button73.BackColor = System.Drawing.Color.Yellow
        Button73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button73.Location = New System.Drawing.Point(140, 44)
        Button73.Margin = New System.Windows.Forms.Padding(4)
        Button73.Name = "Button73"
        Button73.Size = New System.Drawing.Size(140, 27)
        Button73.TabIndex = 319
        Button73.Text = "Salva Impostazioni"
        Button73.UseVisualStyleBackColor = False
        Button72.Location = New System.Drawing.Point(140, 78)
        Button72.Margin = New System.Windows.Forms.Padding(4)
        Button72.Name = "Button72"
        Button72.Size = New System.Drawing.Size(140, 28)
        Button72.TabIndex = 318
        Button72.Text = "Reset Impostazioni"
        Button72.UseVisualStyleBackColor = True
        Label414.AutoSize = True
        Label414.Location = New System.Drawing.Point(16, 50)
        Label414.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label414.Name = "Label414"
        Label414.Size = New System.Drawing.Size(42, 17)
        Label414.TabIndex = 317
        Label414.Text = "Porta"
        TextBox348.Location = New System.Drawing.Point(65, 46)
        TextBox348.Margin = New System.Windows.Forms.Padding(4)
        TextBox348.Name = "TextBox348"
        TextBox348.Size = New System.Drawing.Size(44, 22)
        TextBox348.TabIndex = 316
        TextBox348.Text = "465"
        Label413.AutoSize = True
        Label413.Location = New System.Drawing.Point(9, 18)
        Label413.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label413.Name = "Label413"
        Label413.Size = New System.Drawing.Size(46, 17)
        Label413.TabIndex = 315
        Label413.Text = "SMTP"
        TextBox347.Location = New System.Drawing.Point(65, 14)
        TextBox347.Margin = New System.Windows.Forms.Padding(4)
        TextBox347.Name = "TextBox347"
        TextBox347.Size = New System.Drawing.Size(213, 22)
        TextBox347.TabIndex = 314
        TextBox347.Text = "smtps.pec.aruba.it"
        Button69.BackColor = System.Drawing.Color.Yellow
        Button69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button69.Location = New System.Drawing.Point(629, 11)
        Button69.Margin = New System.Windows.Forms.Padding(4)
        Button69.Name = "Button69"
        Button69.Size = New System.Drawing.Size(140, 27)
        Button69.TabIndex = 313
        Button69.Text = "Salva Credenziali"
        Button69.UseVisualStyleBackColor = False
        CheckBox54.AutoSize = True
        CheckBox54.Location = New System.Drawing.Point(629, 46)
        CheckBox54.Margin = New System.Windows.Forms.Padding(4)
        CheckBox54.Name = "CheckBox54"
        CheckBox54.Size = New System.Drawing.Size(138, 21)
        CheckBox54.TabIndex = 131
        CheckBox54.Text = "Mostra Password"
        CheckBox54.UseVisualStyleBackColor = True
        Label405.AutoSize = True
        Label405.Location = New System.Drawing.Point(320, 48)
        Label405.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label405.Name = "Label405"
        Label405.Size = New System.Drawing.Size(69, 17)
        Label405.TabIndex = 130
        Label405.Text = "Password"
        TextBox343.Location = New System.Drawing.Point(407, 43)
        TextBox343.Margin = New System.Windows.Forms.Padding(4)
        TextBox343.Name = "TextBox343"
        TextBox343.Size = New System.Drawing.Size(213, 22)
        TextBox343.TabIndex = 129
        TextBox343.Text = "tua password pec"
        TextBox343.UseSystemPasswordChar = True
        Label404.AutoSize = True
        Label404.Location = New System.Drawing.Point(320, 17)
        Label404.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label404.Name = "Label404"
        Label404.Size = New System.Drawing.Size(73, 17)
        Label404.TabIndex = 128
        Label404.Text = "Username"
        TextBox342.Location = New System.Drawing.Point(407, 12)
        TextBox342.Margin = New System.Windows.Forms.Padding(4)
        TextBox342.Name = "TextBox342"
        TextBox342.Size = New System.Drawing.Size(213, 22)
        TextBox342.TabIndex = 127
        TextBox342.Text = "tuo indirizzo pec"
        Button68.Location = New System.Drawing.Point(629, 73)
        Button68.Margin = New System.Windows.Forms.Padding(4)
        Button68.Name = "Button68"
        Button68.Size = New System.Drawing.Size(140, 28)
        Button68.TabIndex = 126
        Button68.Text = "Reset (primo invio)"
        Button68.UseVisualStyleBackColor = True
        Label403.AutoSize = True
        Label403.Location = New System.Drawing.Point(320, 80)
        Label403.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label403.Name = "Label403"
        Label403.Size = New System.Drawing.Size(84, 17)
        Label403.TabIndex = 125
        Label403.Text = "Destinatario"
        TextBox341.Location = New System.Drawing.Point(407, 75)
        TextBox341.Margin = New System.Windows.Forms.Padding(4)
        TextBox341.Name = "TextBox341"
        TextBox341.Size = New System.Drawing.Size(213, 22)
        TextBox341.TabIndex = 124
        TextBox341.Text = "sdi01@pec.fatturapa.it"
        Button53.Image = CType(resources.GetObject("Button53.Image"), System.Drawing.Image)
        Button53.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Button53.Location = New System.Drawing.Point(791, 18)
        Button53.Margin = New System.Windows.Forms.Padding(4)
        Button53.Name = "Button53"
        Button53.Size = New System.Drawing.Size(116, 75)
        Button53.TabIndex = 123
        Button53.Text = "INVIA TRAMITE PEC"
        Button53.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button53.UseVisualStyleBackColor = True
        Panel114.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel114.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel114.Controls.Add(Label247)
        Panel114.Controls.Add(Button60)
        Panel114.Controls.Add(Button67)
        Panel114.Controls.Add(Button61)
        Panel114.Controls.Add(Button66)
        Panel114.Controls.Add(Button62)
        Panel114.Controls.Add(Button65)
        Panel114.Controls.Add(Button63)
        Panel114.Controls.Add(Button64)
        Panel114.Location = New System.Drawing.Point(917, 838)
        Panel114.Margin = New System.Windows.Forms.Padding(4)
        Panel114.Name = "Panel114"
        Panel114.Size = New System.Drawing.Size(963, 110)
        Panel114.TabIndex = 122
        Label247.AutoSize = True
        Label247.Location = New System.Drawing.Point(7, 5)
        Label247.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label247.Name = "Label247"
        Label247.Size = New System.Drawing.Size(260, 17)
        Label247.TabIndex = 122
        Label247.Text = "PANNELLO DI GESTIONE SITUAZIONE"
        Label247.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Button60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Button60.Location = New System.Drawing.Point(11, 28)
        Button60.Margin = New System.Windows.Forms.Padding(4)
        Button60.Name = "Button60"
        Button60.Size = New System.Drawing.Size(199, 28)
        Button60.TabIndex = 114
        Button60.Text = "SET GENERATA"
        Button60.UseVisualStyleBackColor = False
        Button67.Location = New System.Drawing.Point(701, 63)
        Button67.Margin = New System.Windows.Forms.Padding(4)
        Button67.Name = "Button67"
        Button67.Size = New System.Drawing.Size(231, 28)
        Button67.TabIndex = 121
        Button67.Text = "SET NON ARCHIVIATA"
        Button67.UseVisualStyleBackColor = True
        Button61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Button61.Location = New System.Drawing.Point(11, 62)
        Button61.Margin = New System.Windows.Forms.Padding(4)
        Button61.Name = "Button61"
        Button61.Size = New System.Drawing.Size(197, 28)
        Button61.TabIndex = 115
        Button61.Text = "SET NON GENERATA"
        Button61.UseVisualStyleBackColor = False
        Button66.Location = New System.Drawing.Point(701, 31)
        Button66.Margin = New System.Windows.Forms.Padding(4)
        Button66.Name = "Button66"
        Button66.Size = New System.Drawing.Size(231, 28)
        Button66.TabIndex = 120
        Button66.Text = "SET ARCHIVIATA"
        Button66.UseVisualStyleBackColor = True
        Button62.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Button62.Location = New System.Drawing.Point(228, 28)
        Button62.Margin = New System.Windows.Forms.Padding(4)
        Button62.Name = "Button62"
        Button62.Size = New System.Drawing.Size(209, 28)
        Button62.TabIndex = 116
        Button62.Text = "SET FIRMATA"
        Button62.UseVisualStyleBackColor = False
        Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Button65.Location = New System.Drawing.Point(459, 63)
        Button65.Margin = New System.Windows.Forms.Padding(4)
        Button65.Name = "Button65"
        Button65.Size = New System.Drawing.Size(220, 28)
        Button65.TabIndex = 119
        Button65.Text = "SET NON TRASMESSA"
        Button65.UseVisualStyleBackColor = False
        Button63.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Button63.Location = New System.Drawing.Point(228, 63)
        Button63.Margin = New System.Windows.Forms.Padding(4)
        Button63.Name = "Button63"
        Button63.Size = New System.Drawing.Size(209, 28)
        Button63.TabIndex = 117
        Button63.Text = "SET NON FIRMATA"
        Button63.UseVisualStyleBackColor = False
        Button64.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Button64.Location = New System.Drawing.Point(459, 30)
        Button64.Margin = New System.Windows.Forms.Padding(4)
        Button64.Name = "Button64"
        Button64.Size = New System.Drawing.Size(220, 28)
        Button64.TabIndex = 118
        Button64.Text = "SET TRASMESSA"
        Button64.UseVisualStyleBackColor = False
        Panel61.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Panel61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Panel61.Controls.Add(Label408)
        Panel61.Controls.Add(CheckBox53)
        Panel61.Controls.Add(ComboBox69)
        Panel61.Controls.Add(Button59)
        Panel61.Controls.Add(ComboBox70)
        Panel61.Controls.Add(CheckBox52)
        Panel61.Location = New System.Drawing.Point(13, 9)
        Panel61.Margin = New System.Windows.Forms.Padding(4)
        Panel61.Name = "Panel61"
        Panel61.Size = New System.Drawing.Size(377, 118)
        Panel61.TabIndex = 113
        Label408.AutoSize = True
        Label408.Location = New System.Drawing.Point(12, 10)
        Label408.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label408.Name = "Label408"
        Label408.Size = New System.Drawing.Size(129, 17)
        Label408.TabIndex = 512
        Label408.Text = "FILTRI DI RICERCA"
        Label408.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        CheckBox53.AutoSize = True
        CheckBox53.Location = New System.Drawing.Point(17, 74)
        CheckBox53.Margin = New System.Windows.Forms.Padding(4)
        CheckBox53.Name = "CheckBox53"
        CheckBox53.Size = New System.Drawing.Size(114, 21)
        CheckBox53.TabIndex = 511
        CheckBox53.Text = "Numerazione"
        CheckBox53.UseVisualStyleBackColor = True
        ComboBox69.FormattingEnabled = True
        ComboBox69.Location = New System.Drawing.Point(139, 71)
        ComboBox69.Margin = New System.Windows.Forms.Padding(4)
        ComboBox69.Name = "ComboBox69"
        ComboBox69.Size = New System.Drawing.Size(63, 24)
        ComboBox69.TabIndex = 510
        Button59.Image = CType(resources.GetObject("Button59.Image"), System.Drawing.Image)
        Button59.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Button59.Location = New System.Drawing.Point(259, 43)
        Button59.Margin = New System.Windows.Forms.Padding(4)
        Button59.Name = "Button59"
        Button59.Size = New System.Drawing.Size(93, 49)
        Button59.TabIndex = 112
        Button59.Text = "CERCA"
        Button59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button59.UseVisualStyleBackColor = True
        ComboBox70.FormattingEnabled = True
        ComboBox70.Location = New System.Drawing.Point(80, 39)
        ComboBox70.Margin = New System.Windows.Forms.Padding(4)
        ComboBox70.Name = "ComboBox70"
        ComboBox70.Size = New System.Drawing.Size(121, 24)
        ComboBox70.TabIndex = 509
        CheckBox52.AutoSize = True
        CheckBox52.Location = New System.Drawing.Point(17, 42)
        CheckBox52.Margin = New System.Windows.Forms.Padding(4)
        CheckBox52.Name = "CheckBox52"
        CheckBox52.Size = New System.Drawing.Size(63, 21)
        CheckBox52.TabIndex = 0
        CheckBox52.Text = "Anno"
        CheckBox52.UseVisualStyleBackColor = True
        DataGridView23.AllowUserToAddRows = False
        DataGridView23.AllowUserToDeleteRows = False
        DataGridView23.AllowUserToResizeColumns = False
        DataGridView23.AllowUserToResizeRows = False
        DataGridView23.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView23.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn110, Me.DataGridViewTextBoxColumn111, Me.Column93, Me.Column94, Me.Column95, Me.Column101, Me.Column96, Me.Column97, Me.Column98, Me.Column102, Me.Column99, Me.Column100, Me.Column103, Me.Column104, Me.Column105, Me.Column106})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        DataGridView23.DefaultCellStyle = DataGridViewCellStyle1
    End Sub

End Class
