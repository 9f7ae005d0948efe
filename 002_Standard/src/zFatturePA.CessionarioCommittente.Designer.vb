Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentCessionarioCommittente()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(zFatturePA))
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(8, 28)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(65, 17)
        Me.Label51.TabIndex = 22
        Me.Label51.Text = "ID Paese"
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(84, 25)
        Me.ComboBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox6.MaxLength = 2
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox6.TabIndex = 23
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(1, 2)
        Me.Label52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(94, 17)
        Me.Label52.TabIndex = 21
        Me.Label52.Text = "ID FIscale IVA"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.Location = New System.Drawing.Point(8, 6)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(300, 21)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Ci si avvale di un ""Rappresentante Fiscale"""
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.Panel5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Size = New System.Drawing.Size(740, 586)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Cessionario Committente"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.ComboBox68)
        Me.Panel5.Controls.Add(Me.CheckBox51)
        Me.Panel5.Controls.Add(Me.Button57)
        Me.Panel5.Controls.Add(Me.ComboBox8)
        Me.Panel5.Controls.Add(Me.Label72)
        Me.Panel5.Controls.Add(Me.TextBox59)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Controls.Add(Me.TextBox60)
        Me.Panel5.Controls.Add(Me.Label74)
        Me.Panel5.Controls.Add(Me.TextBox61)
        Me.Panel5.Controls.Add(Me.Label75)
        Me.Panel5.Controls.Add(Me.TextBox62)
        Me.Panel5.Controls.Add(Me.Label76)
        Me.Panel5.Controls.Add(Me.TextBox63)
        Me.Panel5.Controls.Add(Me.Label77)
        Me.Panel5.Controls.Add(Me.Label78)
        Me.Panel5.Controls.Add(Me.TextBox50)
        Me.Panel5.Controls.Add(Me.Label62)
        Me.Panel5.Controls.Add(Me.TextBox51)
        Me.Panel5.Controls.Add(Me.Label63)
        Me.Panel5.Controls.Add(Me.TextBox52)
        Me.Panel5.Controls.Add(Me.Label64)
        Me.Panel5.Controls.Add(Me.TextBox53)
        Me.Panel5.Controls.Add(Me.Label65)
        Me.Panel5.Controls.Add(Me.TextBox54)
        Me.Panel5.Controls.Add(Me.Label66)
        Me.Panel5.Controls.Add(Me.Panel15)
        Me.Panel5.Controls.Add(Me.Label67)
        Me.Panel5.Controls.Add(Me.TextBox55)
        Me.Panel5.Controls.Add(Me.Label68)
        Me.Panel5.Controls.Add(Me.TextBox56)
        Me.Panel5.Controls.Add(Me.Label69)
        Me.Panel5.Controls.Add(Me.Label70)
        Me.Panel5.Controls.Add(Me.TextBox58)
        Me.Panel5.Controls.Add(Me.ComboBox7)
        Me.Panel5.Controls.Add(Me.Label71)
        Me.Panel5.Location = New System.Drawing.Point(4, 4)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(725, 576)
        Me.Panel5.TabIndex = 4
        '
        'ComboBox68
        '
        Me.ComboBox68.FormattingEnabled = True
        Me.ComboBox68.Location = New System.Drawing.Point(89, 62)
        Me.ComboBox68.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox68.Name = "ComboBox68"
        Me.ComboBox68.Size = New System.Drawing.Size(364, 24)
        Me.ComboBox68.TabIndex = 79
        Me.ComboBox68.Text = "Seleziona dall'Anagrafica..."
        '
        'CheckBox51
        '
        Me.CheckBox51.AutoSize = True
        Me.CheckBox51.Location = New System.Drawing.Point(89, 33)
        Me.CheckBox51.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox51.Name = "CheckBox51"
        Me.CheckBox51.Size = New System.Drawing.Size(180, 21)
        Me.CheckBox51.TabIndex = 78
        Me.CheckBox51.Text = "Richiama da Anagrafica"
        Me.CheckBox51.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Image = CType(resources.GetObject("Button57.Image"), System.Drawing.Image)
        Me.Button57.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button57.Location = New System.Drawing.Point(377, 5)
        Me.Button57.Margin = New System.Windows.Forms.Padding(4)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(77, 34)
        Me.Button57.TabIndex = 77
        Me.Button57.Text = "Help"
        Me.Button57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button57.UseVisualStyleBackColor = True
        '
        'ComboBox8
        '
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(209, 470)
        Me.ComboBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox8.MaxLength = 2
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox8.TabIndex = 76
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(145, 474)
        Me.Label72.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(60, 17)
        Me.Label72.TabIndex = 75
        Me.Label72.Text = "Nazione"
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(81, 470)
        Me.TextBox59.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(56, 22)
        Me.TextBox59.TabIndex = 74
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(5, 474)
        Me.Label73.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(66, 17)
        Me.Label73.TabIndex = 73
        Me.Label73.Text = "Provincia"
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(209, 438)
        Me.TextBox60.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(244, 22)
        Me.TextBox60.TabIndex = 72
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(140, 442)
        Me.Label74.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(60, 17)
        Me.Label74.TabIndex = 71
        Me.Label74.Text = "Comune"
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(81, 438)
        Me.TextBox61.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(56, 22)
        Me.TextBox61.TabIndex = 70
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(36, 442)
        Me.Label75.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(35, 17)
        Me.Label75.TabIndex = 69
        Me.Label75.Text = "CAP"
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(404, 406)
        Me.TextBox62.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(49, 22)
        Me.TextBox62.TabIndex = 68
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(381, 410)
        Me.Label76.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(24, 17)
        Me.Label76.TabIndex = 67
        Me.Label76.Text = "N°"
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(81, 406)
        Me.TextBox63.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(291, 22)
        Me.TextBox63.TabIndex = 66
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(13, 410)
        Me.Label77.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(60, 17)
        Me.Label77.TabIndex = 65
        Me.Label77.Text = "Indirizzo"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(7, 385)
        Me.Label78.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(41, 17)
        Me.Label78.TabIndex = 64
        Me.Label78.Text = "Sede"
        '
        'TextBox50
        '
        Me.TextBox50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox50.Location = New System.Drawing.Point(123, 356)
        Me.TextBox50.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox50.MaxLength = 17
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(331, 22)
        Me.TextBox50.TabIndex = 59
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(41, 359)
        Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(70, 17)
        Me.Label62.TabIndex = 58
        Me.Label62.Text = "Cod EORI"
        '
        'TextBox51
        '
        Me.TextBox51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox51.Location = New System.Drawing.Point(123, 324)
        Me.TextBox51.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(331, 22)
        Me.TextBox51.TabIndex = 57
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(71, 327)
        Me.Label63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(43, 17)
        Me.Label63.TabIndex = 56
        Me.Label63.Text = "Titolo"
        '
        'TextBox52
        '
        Me.TextBox52.Enabled = False
        Me.TextBox52.Location = New System.Drawing.Point(125, 292)
        Me.TextBox52.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(328, 22)
        Me.TextBox52.TabIndex = 55
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(47, 295)
        Me.Label64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(68, 17)
        Me.Label64.TabIndex = 54
        Me.Label64.Text = "Cognome"
        '
        'TextBox53
        '
        Me.TextBox53.Enabled = False
        Me.TextBox53.Location = New System.Drawing.Point(125, 260)
        Me.TextBox53.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(328, 22)
        Me.TextBox53.TabIndex = 53
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(68, 263)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(45, 17)
        Me.Label65.TabIndex = 52
        Me.Label65.Text = "Nome"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(123, 228)
        Me.TextBox54.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(331, 22)
        Me.TextBox54.TabIndex = 51
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(13, 231)
        Me.Label66.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(106, 17)
        Me.Label66.TabIndex = 50
        Me.Label66.Text = "Denominazione"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.RadioButton5)
        Me.Panel15.Controls.Add(Me.RadioButton6)
        Me.Panel15.Location = New System.Drawing.Point(87, 191)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(227, 30)
        Me.Panel15.TabIndex = 49
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton5.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton5.TabIndex = 26
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Persona Giuridica"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton6.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton6.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton6.TabIndex = 27
        Me.RadioButton6.Text = "Persona Fisica"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(7, 196)
        Me.Label67.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(76, 17)
        Me.Label67.TabIndex = 48
        Me.Label67.Text = "Anagrafica"
        '
        'TextBox55
        '
        Me.TextBox55.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox55.Location = New System.Drawing.Point(123, 159)
        Me.TextBox55.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(331, 22)
        Me.TextBox55.TabIndex = 47
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(13, 162)
        Me.Label68.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(99, 17)
        Me.Label68.TabIndex = 46
        Me.Label68.Text = "Codice Fiscale"
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(89, 127)
        Me.TextBox56.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(364, 22)
        Me.TextBox56.TabIndex = 45
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(13, 130)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(68, 17)
        Me.Label69.TabIndex = 44
        Me.Label69.Text = "ID Codice"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(13, 98)
        Me.Label70.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(65, 17)
        Me.Label70.TabIndex = 40
        Me.Label70.Text = "ID Paese"
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(149, 95)
        Me.TextBox58.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.ReadOnly = True
        Me.TextBox58.Size = New System.Drawing.Size(304, 22)
        Me.TextBox58.TabIndex = 42
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(89, 95)
        Me.ComboBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox7.MaxLength = 2
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox7.TabIndex = 41
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(5, 11)
        Me.Label71.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(94, 17)
        Me.Label71.TabIndex = 39
        Me.Label71.Text = "ID FIscale IVA"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.Panel6)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Size = New System.Drawing.Size(740, 586)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Terzo Intermediario"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Button58)
        Me.Panel6.Controls.Add(Me.Panel16)
        Me.Panel6.Controls.Add(Me.CheckBox3)
        Me.Panel6.Location = New System.Drawing.Point(4, 4)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(725, 576)
        Me.Panel6.TabIndex = 5
        '
        'Button58
        '
        Me.Button58.Image = CType(resources.GetObject("Button58.Image"), System.Drawing.Image)
        Me.Button58.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button58.Location = New System.Drawing.Point(431, 1)
        Me.Button58.Margin = New System.Windows.Forms.Padding(4)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(77, 34)
        Me.Button58.TabIndex = 23
        Me.Button58.Text = "Help"
        Me.Button58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.TextBox175)
        Me.Panel16.Controls.Add(Me.ComboBox10)
        Me.Panel16.Controls.Add(Me.Label89)
        Me.Panel16.Controls.Add(Me.TextBox64)
        Me.Panel16.Controls.Add(Me.Label79)
        Me.Panel16.Controls.Add(Me.TextBox65)
        Me.Panel16.Controls.Add(Me.Label80)
        Me.Panel16.Controls.Add(Me.TextBox66)
        Me.Panel16.Controls.Add(Me.Label81)
        Me.Panel16.Controls.Add(Me.TextBox67)
        Me.Panel16.Controls.Add(Me.Label82)
        Me.Panel16.Controls.Add(Me.TextBox68)
        Me.Panel16.Controls.Add(Me.Label83)
        Me.Panel16.Controls.Add(Me.Panel17)
        Me.Panel16.Controls.Add(Me.Label84)
        Me.Panel16.Controls.Add(Me.TextBox69)
        Me.Panel16.Controls.Add(Me.Label85)
        Me.Panel16.Controls.Add(Me.TextBox70)
        Me.Panel16.Controls.Add(Me.Label86)
        Me.Panel16.Controls.Add(Me.TextBox71)
        Me.Panel16.Controls.Add(Me.Label87)
        Me.Panel16.Controls.Add(Me.ComboBox9)
        Me.Panel16.Controls.Add(Me.Label88)
        Me.Panel16.Enabled = False
        Me.Panel16.Location = New System.Drawing.Point(4, 32)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(532, 418)
        Me.Panel16.TabIndex = 2
        '
        'TextBox175
        '
        Me.TextBox175.Location = New System.Drawing.Point(216, 341)
        Me.TextBox175.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox175.Name = "TextBox175"
        Me.TextBox175.ReadOnly = True
        Me.TextBox175.Size = New System.Drawing.Size(287, 22)
        Me.TextBox175.TabIndex = 79
        '
        'ComboBox10
        '
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(151, 341)
        Me.ComboBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(56, 24)
        Me.ComboBox10.TabIndex = 78
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(13, 348)
        Me.Label89.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(128, 17)
        Me.Label89.TabIndex = 77
        Me.Label89.Text = "Soggetto Emittente"
        '
        'TextBox64
        '
        Me.TextBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox64.Location = New System.Drawing.Point(123, 292)
        Me.TextBox64.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox64.MaxLength = 17
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(380, 22)
        Me.TextBox64.TabIndex = 42
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(41, 295)
        Me.Label79.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(70, 17)
        Me.Label79.TabIndex = 41
        Me.Label79.Text = "Cod EORI"
        '
        'TextBox65
        '
        Me.TextBox65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox65.Location = New System.Drawing.Point(123, 260)
        Me.TextBox65.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(380, 22)
        Me.TextBox65.TabIndex = 40
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(71, 263)
        Me.Label80.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(43, 17)
        Me.Label80.TabIndex = 39
        Me.Label80.Text = "Titolo"
        '
        'TextBox66
        '
        Me.TextBox66.Enabled = False
        Me.TextBox66.Location = New System.Drawing.Point(123, 228)
        Me.TextBox66.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(380, 22)
        Me.TextBox66.TabIndex = 38
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(45, 231)
        Me.Label81.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(68, 17)
        Me.Label81.TabIndex = 37
        Me.Label81.Text = "Cognome"
        '
        'TextBox67
        '
        Me.TextBox67.Enabled = False
        Me.TextBox67.Location = New System.Drawing.Point(123, 196)
        Me.TextBox67.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(380, 22)
        Me.TextBox67.TabIndex = 36
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(68, 199)
        Me.Label82.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(45, 17)
        Me.Label82.TabIndex = 35
        Me.Label82.Text = "Nome"
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(123, 164)
        Me.TextBox68.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(380, 22)
        Me.TextBox68.TabIndex = 34
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(13, 167)
        Me.Label83.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(106, 17)
        Me.Label83.TabIndex = 33
        Me.Label83.Text = "Denominazione"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.RadioButton7)
        Me.Panel17.Controls.Add(Me.RadioButton8)
        Me.Panel17.Location = New System.Drawing.Point(87, 127)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(227, 30)
        Me.Panel17.TabIndex = 32
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Checked = True
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton7.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton7.TabIndex = 26
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Persona Giuridica"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton8.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton8.TabIndex = 27
        Me.RadioButton8.Text = "Persona Fisica"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(7, 132)
        Me.Label84.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(76, 17)
        Me.Label84.TabIndex = 31
        Me.Label84.Text = "Anagrafica"
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(119, 90)
        Me.TextBox69.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(384, 22)
        Me.TextBox69.TabIndex = 29
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(9, 94)
        Me.Label85.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(99, 17)
        Me.Label85.TabIndex = 28
        Me.Label85.Text = "Codice Fiscale"
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(119, 59)
        Me.TextBox70.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(384, 22)
        Me.TextBox70.TabIndex = 27
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(43, 63)
        Me.Label86.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(68, 17)
        Me.Label86.TabIndex = 26
        Me.Label86.Text = "ID Codice"
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(179, 27)
        Me.TextBox71.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.ReadOnly = True
        Me.TextBox71.Size = New System.Drawing.Size(324, 22)
        Me.TextBox71.TabIndex = 25
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(43, 31)
        Me.Label87.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(65, 17)
        Me.Label87.TabIndex = 22
        Me.Label87.Text = "ID Paese"
        '
        'ComboBox9
        '
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(119, 27)
        Me.ComboBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox9.MaxLength = 2
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox9.TabIndex = 23
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(11, 6)
        Me.Label88.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(94, 17)
        Me.Label88.TabIndex = 21
        Me.Label88.Text = "ID FIscale IVA"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox3.Location = New System.Drawing.Point(11, 4)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(277, 21)
        Me.CheckBox3.TabIndex = 0
        Me.CheckBox3.Text = "Terzo Intermediario/Soggetto Emittente"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'TabPage33
        '
        Me.TabPage33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage33.Controls.Add(Me.TextBox41)
        Me.TabPage33.Controls.Add(Me.Label203)
        Me.TabPage33.Controls.Add(Me.TabControl2)
        Me.TabPage33.Controls.Add(Me.ComboBox24)
        Me.TabPage33.Location = New System.Drawing.Point(4, 25)
        Me.TabPage33.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage33.Name = "TabPage33"
        Me.TabPage33.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage33.Size = New System.Drawing.Size(756, 628)
        Me.TabPage33.TabIndex = 1
        Me.TabPage33.Text = "C O R P O"
        '
        'TextBox41
        '
        Me.TextBox41.Enabled = False
        Me.TextBox41.Location = New System.Drawing.Point(275, 7)
        Me.TextBox41.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(35, 22)
        Me.TextBox41.TabIndex = 24
        Me.TextBox41.Visible = False
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(3, 10)
        Me.Label203.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(136, 17)
        Me.Label203.TabIndex = 113
        Me.Label203.Text = "Seleziona Fattura ID"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage12)
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.TabControl2.Controls.Add(Me.TabPage9)
        Me.TabControl2.Controls.Add(Me.TabPage10)
        Me.TabControl2.Location = New System.Drawing.Point(4, 36)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(748, 592)
        Me.TabControl2.TabIndex = 11
        '
        'TabPage6
        '
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.Panel45)
        Me.TabPage6.Controls.Add(Me.Panel43)
        Me.TabPage6.Controls.Add(Me.Panel44)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Size = New System.Drawing.Size(740, 563)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "Dati Generali"
        '
        'Panel45
        '
        Me.Panel45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel45.Controls.Add(Me.Panel22)
        Me.Panel45.Controls.Add(Me.CheckBox11)
        Me.Panel45.Location = New System.Drawing.Point(363, 234)
        Me.Panel45.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(370, 137)
        Me.Panel45.TabIndex = 44
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.Button1)
        Me.Panel22.Controls.Add(Me.TextBox88)
        Me.Panel22.Controls.Add(Me.Label110)
        Me.Panel22.Controls.Add(Me.TextBox89)
        Me.Panel22.Controls.Add(Me.Label111)
        Me.Panel22.Controls.Add(Me.ComboBox18)
        Me.Panel22.Controls.Add(Me.Label112)
        Me.Panel22.Enabled = False
        Me.Panel22.Location = New System.Drawing.Point(4, 28)
        Me.Panel22.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(360, 102)
        Me.Panel22.TabIndex = 84
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(32, 70)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(297, 28)
        Me.Button1.TabIndex = 94
        Me.Button1.Text = "Aggiungi Sconto/Maggiorazione"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox88
        '
        Me.TextBox88.Location = New System.Drawing.Point(59, 38)
        Me.TextBox88.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(296, 22)
        Me.TextBox88.TabIndex = 71
        Me.TextBox88.Text = "0.00"
        Me.TextBox88.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(3, 43)
        Me.Label110.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(55, 17)
        Me.Label110.TabIndex = 70
        Me.Label110.Text = "Importo"
        '
        'TextBox89
        '
        Me.TextBox89.Location = New System.Drawing.Point(240, 6)
        Me.TextBox89.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(115, 22)
        Me.TextBox89.TabIndex = 69
        Me.TextBox89.Text = "0.00"
        Me.TextBox89.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(132, 10)
        Me.Label111.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(100, 17)
        Me.Label111.TabIndex = 68
        Me.Label111.Text = "Percentuale %"
        '
        'ComboBox18
        '
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Location = New System.Drawing.Point(59, 6)
        Me.ComboBox18.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(60, 24)
        Me.ComboBox18.TabIndex = 67
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(13, 10)
        Me.Label112.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(36, 17)
        Me.Label112.TabIndex = 66
        Me.Label112.Text = "Tipo"
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox11.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox11.Location = New System.Drawing.Point(1, 7)
        Me.CheckBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox11.TabIndex = 85
        Me.CheckBox11.Text = "Sconto / Maggiorazione"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'Panel43
        '
        Me.Panel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel43.Controls.Add(Me.TextBox339)
        Me.Panel43.Controls.Add(Me.TextBox75)
        Me.Panel43.Controls.Add(Me.DateTimePicker1)
        Me.Panel43.Controls.Add(Me.Panel20)
        Me.Panel43.Controls.Add(Me.TextBox92)
        Me.Panel43.Controls.Add(Me.Button15)
        Me.Panel43.Controls.Add(Me.Label109)
        Me.Panel43.Controls.Add(Me.CheckBox9)
        Me.Panel43.Controls.Add(Me.CheckBox12)
        Me.Panel43.Controls.Add(Me.CheckBox2)
        Me.Panel43.Controls.Add(Me.TextBox87)
        Me.Panel43.Controls.Add(Me.TextBox91)
        Me.Panel43.Controls.Add(Me.Label99)
        Me.Panel43.Controls.Add(Me.Label113)
        Me.Panel43.Controls.Add(Me.TextBox122)
        Me.Panel43.Controls.Add(Me.ComboBox11)
        Me.Panel43.Controls.Add(Me.Label114)
        Me.Panel43.Controls.Add(Me.TextBox79)
        Me.Panel43.Controls.Add(Me.TextBox90)
        Me.Panel43.Controls.Add(Me.TextBox80)
        Me.Panel43.Controls.Add(Me.Label91)
        Me.Panel43.Controls.Add(Me.Label92)
        Me.Panel43.Controls.Add(Me.ComboBox12)
        Me.Panel43.Controls.Add(Me.TextBox73)
        Me.Panel43.Controls.Add(Me.Label93)
        Me.Panel43.Controls.Add(Me.TextBox74)
        Me.Panel43.Controls.Add(Me.Label94)
        Me.Panel43.Location = New System.Drawing.Point(4, 4)
        Me.Panel43.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(350, 430)
        Me.Panel43.TabIndex = 44
        '
        'TextBox339
        '
        Me.TextBox339.Enabled = False
        Me.TextBox339.Location = New System.Drawing.Point(320, 71)
        Me.TextBox339.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox339.Name = "TextBox339"
        Me.TextBox339.Size = New System.Drawing.Size(23, 22)
        Me.TextBox339.TabIndex = 129
        Me.TextBox339.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox75
        '
        Me.TextBox75.Enabled = False
        Me.TextBox75.Location = New System.Drawing.Point(243, 71)
        Me.TextBox75.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(68, 22)
        Me.TextBox75.TabIndex = 70
        Me.TextBox75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(163, 70)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker1.TabIndex = 128
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.TextBox78)
        Me.Panel20.Controls.Add(Me.ComboBox14)
        Me.Panel20.Controls.Add(Me.Label98)
        Me.Panel20.Controls.Add(Me.TextBox77)
        Me.Panel20.Controls.Add(Me.Label97)
        Me.Panel20.Controls.Add(Me.TextBox76)
        Me.Panel20.Controls.Add(Me.Label96)
        Me.Panel20.Controls.Add(Me.ComboBox13)
        Me.Panel20.Controls.Add(Me.Label95)
        Me.Panel20.Controls.Add(Me.TextBox104)
        Me.Panel20.Enabled = False
        Me.Panel20.Location = New System.Drawing.Point(5, 119)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(337, 108)
        Me.Panel20.TabIndex = 71
        '
        'TextBox78
        '
        Me.TextBox78.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox78.Location = New System.Drawing.Point(125, 73)
        Me.TextBox78.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox78.Multiline = True
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.ReadOnly = True
        Me.TextBox78.Size = New System.Drawing.Size(207, 29)
        Me.TextBox78.TabIndex = 74
        '
        'ComboBox14
        '
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Location = New System.Drawing.Point(59, 75)
        Me.ComboBox14.Margin = New System.Windows.Forms.Padding(4)
    End Sub

End Class
