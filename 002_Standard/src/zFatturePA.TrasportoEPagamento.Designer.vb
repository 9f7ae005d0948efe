Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTrasportoEPagamento()
        '
        'CheckBox49
        '
        Me.CheckBox49.UseVisualStyleBackColor = True
        '
        'Panel109
        '
        Me.Panel109.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel109.Controls.Add(Me.ComboBox65)
        Me.Panel109.Controls.Add(Me.TextBox151)
        Me.Panel109.Controls.Add(Me.Label170)
        Me.Panel109.Controls.Add(Me.TextBox152)
        Me.Panel109.Controls.Add(Me.Label169)
        Me.Panel109.Controls.Add(Me.Label168)
        Me.Panel109.Controls.Add(Me.TextBox150)
        Me.Panel109.Controls.Add(Me.Label167)
        Me.Panel109.Controls.Add(Me.TextBox149)
        Me.Panel109.Controls.Add(Me.Label166)
        Me.Panel109.Controls.Add(Me.Label165)
        Me.Panel109.Controls.Add(Me.TextBox148)
        Me.Panel109.Controls.Add(Me.TextBox145)
        Me.Panel109.Controls.Add(Me.Label163)
        Me.Panel109.Enabled = False
        Me.Panel109.Location = New System.Drawing.Point(4, 194)
        Me.Panel109.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel109.Name = "Panel109"
        Me.Panel109.Size = New System.Drawing.Size(347, 128)
        Me.Panel109.TabIndex = 101
        '
        'ComboBox65
        '
        Me.ComboBox65.FormattingEnabled = True
        Me.ComboBox65.Location = New System.Drawing.Point(273, 98)
        Me.ComboBox65.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox65.Name = "ComboBox65"
        Me.ComboBox65.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox65.TabIndex = 95
        '
        'TextBox151
        '
        Me.TextBox151.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox151.Location = New System.Drawing.Point(292, 34)
        Me.TextBox151.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox151.Name = "TextBox151"
        Me.TextBox151.Size = New System.Drawing.Size(51, 22)
        Me.TextBox151.TabIndex = 87
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(1, 38)
        Me.Label170.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(60, 17)
        Me.Label170.TabIndex = 84
        Me.Label170.Text = "Indirizzo"
        '
        'TextBox152
        '
        Me.TextBox152.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox152.Location = New System.Drawing.Point(68, 34)
        Me.TextBox152.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox152.Name = "TextBox152"
        Me.TextBox152.Size = New System.Drawing.Size(193, 22)
        Me.TextBox152.TabIndex = 86
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(263, 39)
        Me.Label169.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(24, 17)
        Me.Label169.TabIndex = 85
        Me.Label169.Text = "N°"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(23, 70)
        Me.Label168.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(35, 17)
        Me.Label168.TabIndex = 88
        Me.Label168.Text = "CAP"
        '
        'TextBox150
        '
        Me.TextBox150.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox150.Location = New System.Drawing.Point(68, 66)
        Me.TextBox150.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox150.Name = "TextBox150"
        Me.TextBox150.Size = New System.Drawing.Size(56, 22)
        Me.TextBox150.TabIndex = 89
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(124, 70)
        Me.Label167.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(60, 17)
        Me.Label167.TabIndex = 90
        Me.Label167.Text = "Comune"
        '
        'TextBox149
        '
        Me.TextBox149.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox149.Location = New System.Drawing.Point(185, 66)
        Me.TextBox149.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox149.Name = "TextBox149"
        Me.TextBox149.Size = New System.Drawing.Size(157, 22)
        Me.TextBox149.TabIndex = 91
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(1, 102)
        Me.Label166.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(66, 17)
        Me.Label166.TabIndex = 92
        Me.Label166.Text = "Provincia"
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(205, 102)
        Me.Label165.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(60, 17)
        Me.Label165.TabIndex = 94
        Me.Label165.Text = "Nazione"
        '
        'TextBox148
        '
        Me.TextBox148.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox148.Location = New System.Drawing.Point(69, 98)
        Me.TextBox148.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox148.Name = "TextBox148"
        Me.TextBox148.Size = New System.Drawing.Size(56, 22)
        Me.TextBox148.TabIndex = 93
        '
        'TextBox145
        '
        Me.TextBox145.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox145.Location = New System.Drawing.Point(83, 6)
        Me.TextBox145.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox145.MaxLength = 3
        Me.TextBox145.Name = "TextBox145"
        Me.TextBox145.Size = New System.Drawing.Size(33, 22)
        Me.TextBox145.TabIndex = 81
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(4, 11)
        Me.Label163.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(73, 17)
        Me.Label163.TabIndex = 80
        Me.Label163.Text = "Resa Tipo"
        '
        'ComboBox25
        '
        Me.ComboBox25.FormattingEnabled = True
        Me.ComboBox25.Location = New System.Drawing.Point(265, 357)
        Me.ComboBox25.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox25.Name = "ComboBox25"
        Me.ComboBox25.Size = New System.Drawing.Size(81, 24)
        Me.ComboBox25.TabIndex = 100
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(185, 362)
        Me.Label206.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(73, 17)
        Me.Label206.TabIndex = 99
        Me.Label206.Text = "al DDT_ID"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(5, 357)
        Me.Button18.Margin = New System.Windows.Forms.Padding(4)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(173, 28)
        Me.Button18.TabIndex = 98
        Me.Button18.Text = "Aggiungi Dati Trasporto"
        Me.Button18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button18.UseVisualStyleBackColor = True
        '
        'TextBox142
        '
        Me.TextBox142.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox142.Location = New System.Drawing.Point(307, 73)
        Me.TextBox142.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox142.MaxLength = 50
        Me.TextBox142.Name = "TextBox142"
        Me.TextBox142.Size = New System.Drawing.Size(40, 22)
        Me.TextBox142.TabIndex = 58
        '
        'TextBox146
        '
        Me.TextBox146.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox146.Location = New System.Drawing.Point(137, 326)
        Me.TextBox146.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox146.Name = "TextBox146"
        Me.TextBox146.Size = New System.Drawing.Size(183, 22)
        Me.TextBox146.TabIndex = 97
        Me.TextBox146.Text = "AAAA-MM-GGTHH:MM:SS"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(3, 329)
        Me.Label164.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(134, 17)
        Me.Label164.TabIndex = 96
        Me.Label164.Text = "Data Ora Consegna"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(261, 76)
        Me.Label160.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(42, 17)
        Me.Label160.TabIndex = 57
        Me.Label160.Text = "Netto"
        '
        'TextBox141
        '
        Me.TextBox141.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox141.Location = New System.Drawing.Point(209, 73)
        Me.TextBox141.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox141.MaxLength = 50
        Me.TextBox141.Name = "TextBox141"
        Me.TextBox141.Size = New System.Drawing.Size(40, 22)
        Me.TextBox141.TabIndex = 56
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(165, 76)
        Me.Label159.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(45, 17)
        Me.Label159.TabIndex = 55
        Me.Label159.Text = "Lordo"
        '
        'TextBox140
        '
        Me.TextBox140.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox140.Location = New System.Drawing.Point(116, 74)
        Me.TextBox140.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox140.MaxLength = 50
        Me.TextBox140.Name = "TextBox140"
        Me.TextBox140.Size = New System.Drawing.Size(40, 22)
        Me.TextBox140.TabIndex = 54
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(4, 76)
        Me.Label158.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(106, 17)
        Me.Label158.TabIndex = 53
        Me.Label158.Text = "Peso un.misura"
        '
        'TextBox139
        '
        Me.TextBox139.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox139.Location = New System.Drawing.Point(171, 42)
        Me.TextBox139.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox139.MaxLength = 255
        Me.TextBox139.Name = "TextBox139"
        Me.TextBox139.Size = New System.Drawing.Size(176, 22)
        Me.TextBox139.TabIndex = 52
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(129, 46)
        Me.Label157.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(40, 17)
        Me.Label157.TabIndex = 51
        Me.Label157.Text = "Desc"
        '
        'TextBox138
        '
        Me.TextBox138.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox138.Location = New System.Drawing.Point(80, 42)
        Me.TextBox138.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox138.MaxLength = 4
        Me.TextBox138.Name = "TextBox138"
        Me.TextBox138.Size = New System.Drawing.Size(40, 22)
        Me.TextBox138.TabIndex = 50
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(4, 12)
        Me.Label155.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(125, 17)
        Me.Label155.TabIndex = 47
        Me.Label155.Text = "Causale Trasporto"
        '
        'TextBox144
        '
        Me.TextBox144.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox144.Location = New System.Drawing.Point(152, 138)
        Me.TextBox144.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox144.Name = "TextBox144"
        Me.TextBox144.Size = New System.Drawing.Size(97, 22)
        Me.TextBox144.TabIndex = 79
        Me.TextBox144.Text = "AAAA-MM-GG"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(4, 44)
        Me.Label156.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(67, 17)
        Me.Label156.TabIndex = 49
        Me.Label156.Text = "Num Colli"
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(4, 142)
        Me.Label162.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(140, 17)
        Me.Label162.TabIndex = 78
        Me.Label162.Text = "Data Inizio Trasporto"
        '
        'TextBox137
        '
        Me.TextBox137.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox137.Location = New System.Drawing.Point(136, 10)
        Me.TextBox137.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox137.MaxLength = 255
        Me.TextBox137.Name = "TextBox137"
        Me.TextBox137.Size = New System.Drawing.Size(211, 22)
        Me.TextBox137.TabIndex = 48
        '
        'TextBox143
        '
        Me.TextBox143.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox143.Location = New System.Drawing.Point(116, 106)
        Me.TextBox143.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox143.Name = "TextBox143"
        Me.TextBox143.Size = New System.Drawing.Size(188, 22)
        Me.TextBox143.TabIndex = 77
        Me.TextBox143.Text = "AAAA-MM-GGTHH:MM:SS"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(4, 110)
        Me.Label161.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(103, 17)
        Me.Label161.TabIndex = 76
        Me.Label161.Text = "Data Ora Ritiro"
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage9.Controls.Add(Me.Panel46)
        Me.TabPage9.Controls.Add(Me.Panel56)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(740, 563)
        Me.TabPage9.TabIndex = 3
        Me.TabPage9.Text = "Dati Pagamanto"
        '
        'Panel46
        '
        Me.Panel46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel46.Controls.Add(Me.Panel57)
        Me.Panel46.Controls.Add(Me.CheckBox27)
        Me.Panel46.Location = New System.Drawing.Point(4, 4)
        Me.Panel46.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(359, 551)
        Me.Panel46.TabIndex = 9
        '
        'Panel57
        '
        Me.Panel57.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel57.Controls.Add(Me.Panel110)
        Me.Panel57.Controls.Add(Me.DateTimePicker18)
        Me.Panel57.Controls.Add(Me.DateTimePicker17)
        Me.Panel57.Controls.Add(Me.TextBox199)
        Me.Panel57.Controls.Add(Me.Label236)
        Me.Panel57.Controls.Add(Me.TextBox125)
        Me.Panel57.Controls.Add(Me.TextBox198)
        Me.Panel57.Controls.Add(Me.Label235)
        Me.Panel57.Controls.Add(Me.TextBox197)
        Me.Panel57.Controls.Add(Me.Label234)
        Me.Panel57.Controls.Add(Me.TextBox196)
        Me.Panel57.Controls.Add(Me.Label233)
        Me.Panel57.Controls.Add(Me.TextBox195)
        Me.Panel57.Controls.Add(Me.Label232)
        Me.Panel57.Controls.Add(Me.TextBox93)
        Me.Panel57.Controls.Add(Me.Label227)
        Me.Panel57.Controls.Add(Me.TextBox190)
        Me.Panel57.Controls.Add(Me.TextBox189)
        Me.Panel57.Controls.Add(Me.Label226)
        Me.Panel57.Controls.Add(Me.NumericUpDown2)
        Me.Panel57.Controls.Add(Me.Label225)
        Me.Panel57.Controls.Add(Me.TextBox186)
        Me.Panel57.Controls.Add(Me.Label224)
        Me.Panel57.Controls.Add(Me.ComboBox31)
        Me.Panel57.Controls.Add(Me.TextBox188)
        Me.Panel57.Controls.Add(Me.Label223)
        Me.Panel57.Controls.Add(Me.Label222)
        Me.Panel57.Controls.Add(Me.TextBox184)
        Me.Panel57.Controls.Add(Me.Label221)
        Me.Panel57.Controls.Add(Me.Label219)
        Me.Panel57.Controls.Add(Me.ComboBox30)
        Me.Panel57.Controls.Add(Me.Label217)
        Me.Panel57.Enabled = False
        Me.Panel57.Location = New System.Drawing.Point(4, 23)
        Me.Panel57.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(349, 518)
        Me.Panel57.TabIndex = 98
        '
        'Panel110
        '
        Me.Panel110.Controls.Add(Me.TextBox191)
        Me.Panel110.Controls.Add(Me.Label228)
        Me.Panel110.Controls.Add(Me.Label229)
        Me.Panel110.Controls.Add(Me.TextBox192)
        Me.Panel110.Controls.Add(Me.Label230)
        Me.Panel110.Controls.Add(Me.TextBox193)
        Me.Panel110.Controls.Add(Me.Label231)
        Me.Panel110.Controls.Add(Me.TextBox194)
        Me.Panel110.Enabled = False
        Me.Panel110.Location = New System.Drawing.Point(4, 283)
        Me.Panel110.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel110.Name = "Panel110"
        Me.Panel110.Size = New System.Drawing.Size(345, 130)
        Me.Panel110.TabIndex = 138
        '
        'TextBox191
        '
        Me.TextBox191.Location = New System.Drawing.Point(144, 5)
        Me.TextBox191.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox191.Name = "TextBox191"
        Me.TextBox191.Size = New System.Drawing.Size(196, 22)
        Me.TextBox191.TabIndex = 116
        '
        'Label228
        '
        Me.Label228.AutoSize = True
        Me.Label228.Location = New System.Drawing.Point(1, 9)
        Me.Label228.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(137, 17)
        Me.Label228.TabIndex = 115
        Me.Label228.Text = "Cognome Quietanze"
        '
        'Label229
        '
        Me.Label229.AutoSize = True
        Me.Label229.Location = New System.Drawing.Point(21, 41)
        Me.Label229.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(114, 17)
        Me.Label229.TabIndex = 117
        Me.Label229.Text = "Nome Quietanze"
        '
        'TextBox192
        '
        Me.TextBox192.Location = New System.Drawing.Point(144, 37)
        Me.TextBox192.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox192.Name = "TextBox192"
        Me.TextBox192.Size = New System.Drawing.Size(196, 22)
        Me.TextBox192.TabIndex = 118
        '
        'Label230
        '
        Me.Label230.AutoSize = True
        Me.Label230.Location = New System.Drawing.Point(45, 73)
        Me.Label230.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(90, 17)
        Me.Label230.TabIndex = 119
        Me.Label230.Text = "CFQuietanze"
        '
        'TextBox193
        '
        Me.TextBox193.Location = New System.Drawing.Point(144, 69)
        Me.TextBox193.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox193.Name = "TextBox193"
        Me.TextBox193.Size = New System.Drawing.Size(196, 22)
        Me.TextBox193.TabIndex = 120
        '
        'Label231
        '
        Me.Label231.AutoSize = True
        Me.Label231.Location = New System.Drawing.Point(4, 105)
        Me.Label231.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(132, 17)
        Me.Label231.TabIndex = 121
        Me.Label231.Text = "Titolo Quietanzante"
        '
        'TextBox194
        '
        Me.TextBox194.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox194.Location = New System.Drawing.Point(144, 101)
        Me.TextBox194.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox194.Name = "TextBox194"
        Me.TextBox194.Size = New System.Drawing.Size(196, 22)
        Me.TextBox194.TabIndex = 122
        '
        'DateTimePicker18
        '
        Me.DateTimePicker18.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker18.Location = New System.Drawing.Point(317, 192)
        Me.DateTimePicker18.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker18.Name = "DateTimePicker18"
        Me.DateTimePicker18.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker18.TabIndex = 137
        '
        'DateTimePicker17
        '
        Me.DateTimePicker17.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker17.Location = New System.Drawing.Point(317, 128)
        Me.DateTimePicker17.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker17.Name = "DateTimePicker17"
        Me.DateTimePicker17.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker17.TabIndex = 136
        '
        'TextBox199
        '
        Me.TextBox199.Location = New System.Drawing.Point(248, 480)
        Me.TextBox199.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox199.MaxLength = 11
        Me.TextBox199.Name = "TextBox199"
        Me.TextBox199.Size = New System.Drawing.Size(96, 22)
        Me.TextBox199.TabIndex = 132
        '
        'Label236
        '
        Me.Label236.AutoSize = True
        Me.Label236.Location = New System.Drawing.Point(216, 484)
        Me.Label236.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(29, 17)
        Me.Label236.TabIndex = 131
        Me.Label236.Text = "BIC"
        '
        'TextBox125
        '
        Me.TextBox125.Location = New System.Drawing.Point(141, 95)
        Me.TextBox125.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox125.Name = "TextBox125"
        Me.TextBox125.Size = New System.Drawing.Size(52, 22)
        Me.TextBox125.TabIndex = 79
        Me.TextBox125.Visible = False
        '
        'TextBox198
        '
        Me.TextBox198.Location = New System.Drawing.Point(156, 480)
        Me.TextBox198.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox198.MaxLength = 5
        Me.TextBox198.Name = "TextBox198"
        Me.TextBox198.Size = New System.Drawing.Size(51, 22)
        Me.TextBox198.TabIndex = 130
        '
        'Label235
        '
        Me.Label235.AutoSize = True
        Me.Label235.Location = New System.Drawing.Point(120, 484)
        Me.Label235.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(35, 17)
        Me.Label235.TabIndex = 129
        Me.Label235.Text = "CAB"
        '
        'TextBox197
        '
        Me.TextBox197.Location = New System.Drawing.Point(59, 480)
        Me.TextBox197.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox197.MaxLength = 5
        Me.TextBox197.Name = "TextBox197"
        Me.TextBox197.Size = New System.Drawing.Size(51, 22)
        Me.TextBox197.TabIndex = 128
        '
        'Label234
        '
        Me.Label234.AutoSize = True
        Me.Label234.Location = New System.Drawing.Point(28, 484)
        Me.Label234.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(29, 17)
        Me.Label234.TabIndex = 127
        Me.Label234.Text = "ABI"
        '
        'TextBox196
        '
        Me.TextBox196.Location = New System.Drawing.Point(59, 448)
        Me.TextBox196.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox196.Name = "TextBox196"
        Me.TextBox196.Size = New System.Drawing.Size(285, 22)
        Me.TextBox196.TabIndex = 126
        '
        'Label233
        '
        Me.Label233.AutoSize = True
        Me.Label233.Location = New System.Drawing.Point(8, 452)
        Me.Label233.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(39, 17)
        Me.Label233.TabIndex = 125
        Me.Label233.Text = "IBAN"
        '
        'TextBox195
        '
        Me.TextBox195.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox195.Location = New System.Drawing.Point(148, 416)
        Me.TextBox195.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox195.Name = "TextBox195"
        Me.TextBox195.Size = New System.Drawing.Size(196, 22)
        Me.TextBox195.TabIndex = 124
        '
        'Label232
        '
        Me.Label232.AutoSize = True
        Me.Label232.Location = New System.Drawing.Point(15, 420)
        Me.Label232.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(122, 17)
        Me.Label232.TabIndex = 123
        Me.Label232.Text = "Istituto Finanziario"
        '
        'TextBox93
        '
        Me.TextBox93.Location = New System.Drawing.Point(239, 9)
        Me.TextBox93.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox93.Name = "TextBox93"
        Me.TextBox93.ReadOnly = True
        Me.TextBox93.Size = New System.Drawing.Size(105, 22)
        Me.TextBox93.TabIndex = 70
        '
        'Label227
        '
        Me.Label227.AutoSize = True
        Me.Label227.Location = New System.Drawing.Point(8, 228)
        Me.Label227.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(131, 17)
        Me.Label227.TabIndex = 114
        Me.Label227.Text = "Importo Pagamento"
        '
        'TextBox190
        '
        Me.TextBox190.Location = New System.Drawing.Point(148, 224)
        Me.TextBox190.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox190.Name = "TextBox190"
        Me.TextBox190.Size = New System.Drawing.Size(196, 22)
        Me.TextBox190.TabIndex = 113
        Me.TextBox190.Text = "0.00"
        Me.TextBox190.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox189
        '
        Me.TextBox189.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox189.Location = New System.Drawing.Point(207, 192)
        Me.TextBox189.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox189.Name = "TextBox189"
        Me.TextBox189.Size = New System.Drawing.Size(101, 22)
        Me.TextBox189.TabIndex = 112
        Me.TextBox189.Text = "AAAA-MM-GG"
        '
        'Label226
        '
        Me.Label226.AutoSize = True
        Me.Label226.Location = New System.Drawing.Point(15, 196)
        Me.Label226.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(181, 17)
        Me.Label226.TabIndex = 111
        Me.Label226.Text = "Data Scadenza Pagamento"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NumericUpDown2.Location = New System.Drawing.Point(207, 160)
        Me.NumericUpDown2.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(139, 22)
        Me.NumericUpDown2.TabIndex = 110
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label225
        '
        Me.Label225.AutoSize = True
        Me.Label225.Location = New System.Drawing.Point(28, 162)
        Me.Label225.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(173, 17)
        Me.Label225.TabIndex = 109
        Me.Label225.Text = "Giorni Termini Pagamento"
        '
        'TextBox186
        '
        Me.TextBox186.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox186.Location = New System.Drawing.Point(207, 128)
        Me.TextBox186.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox186.Name = "TextBox186"
        Me.TextBox186.Size = New System.Drawing.Size(101, 22)
        Me.TextBox186.TabIndex = 108
        Me.TextBox186.Text = "AAAA-MM-GG"
        '
        'Label224
        '
        Me.Label224.AutoSize = True
        Me.Label224.Location = New System.Drawing.Point(8, 132)
        Me.Label224.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(190, 17)
        Me.Label224.TabIndex = 107
        Me.Label224.Text = "Data Rif. Termini Pagamento"
        '
        'ComboBox31
        '
        Me.ComboBox31.FormattingEnabled = True
        Me.ComboBox31.Location = New System.Drawing.Point(141, 95)
        Me.ComboBox31.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox31.Name = "ComboBox31"
        Me.ComboBox31.Size = New System.Drawing.Size(203, 24)
        Me.ComboBox31.TabIndex = 106
        '
        'TextBox188
        '
        Me.TextBox188.Location = New System.Drawing.Point(148, 256)
        Me.TextBox188.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox188.Name = "TextBox188"
        Me.TextBox188.Size = New System.Drawing.Size(196, 22)
        Me.TextBox188.TabIndex = 105
        '
        'Label223
        '
        Me.Label223.AutoSize = True
        Me.Label223.Location = New System.Drawing.Point(8, 260)
        Me.Label223.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(131, 17)
        Me.Label223.TabIndex = 104
        Me.Label223.Text = "Cod. Ufficio Postale"
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.Location = New System.Drawing.Point(3, 98)
        Me.Label222.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(137, 17)
        Me.Label222.TabIndex = 102
        Me.Label222.Text = "Modalità Pagamento"
        '
        'TextBox184
        '
        Me.TextBox184.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox184.Location = New System.Drawing.Point(99, 63)
        Me.TextBox184.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox184.Name = "TextBox184"
        Me.TextBox184.Size = New System.Drawing.Size(245, 22)
        Me.TextBox184.TabIndex = 101
        '
        'Label221
        '
        Me.Label221.AutoSize = True
        Me.Label221.Location = New System.Drawing.Point(8, 66)
        Me.Label221.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(82, 17)
        Me.Label221.TabIndex = 100
        Me.Label221.Text = "Beneficiario"
        '
        'Label219
        '
        Me.Label219.AutoSize = True
        Me.Label219.ForeColor = System.Drawing.Color.Blue
        Me.Label219.Location = New System.Drawing.Point(4, 39)
        Me.Label219.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(140, 17)
        Me.Label219.TabIndex = 99
        Me.Label219.Text = "Dettaglio Pagamento"
        '
        'ComboBox30
        '
        Me.ComboBox30.FormattingEnabled = True
        Me.ComboBox30.Location = New System.Drawing.Point(161, 9)
        Me.ComboBox30.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox30.Name = "ComboBox30"
        Me.ComboBox30.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox30.TabIndex = 98
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(4, 12)
        Me.Label217.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(149, 17)
        Me.Label217.TabIndex = 97
        Me.Label217.Text = "Condizioni Pagamento"
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox27.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox27.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox27.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(131, 21)
        Me.CheckBox27.TabIndex = 97
        Me.CheckBox27.Text = "Dati Pagamento"
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'Panel56
        '
        Me.Panel56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel56.Controls.Add(Me.Panel58)
        Me.Panel56.Location = New System.Drawing.Point(363, 4)
        Me.Panel56.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(370, 273)
        Me.Panel56.TabIndex = 10
        '
        'Panel58
        '
        Me.Panel58.Controls.Add(Me.DateTimePicker20)
        Me.Panel58.Controls.Add(Me.DateTimePicker19)
        Me.Panel58.Controls.Add(Me.TextBox204)
        Me.Panel58.Controls.Add(Me.Label241)
        Me.Panel58.Controls.Add(Me.TextBox203)
        Me.Panel58.Controls.Add(Me.Label240)
        Me.Panel58.Controls.Add(Me.TextBox202)
        Me.Panel58.Controls.Add(Me.Label239)
        Me.Panel58.Controls.Add(Me.TextBox201)
        Me.Panel58.Controls.Add(Me.Label238)
        Me.Panel58.Controls.Add(Me.TextBox200)
        Me.Panel58.Controls.Add(Me.Label237)
        Me.Panel58.Controls.Add(Me.Button21)
        Me.Panel58.Enabled = False
        Me.Panel58.Location = New System.Drawing.Point(3, 23)
        Me.Panel58.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(361, 244)
        Me.Panel58.TabIndex = 117
        '
        'DateTimePicker20
        '
        Me.DateTimePicker20.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker20.Location = New System.Drawing.Point(333, 103)
        Me.DateTimePicker20.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker20.Name = "DateTimePicker20"
        Me.DateTimePicker20.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker20.TabIndex = 137
        '
        'DateTimePicker19
        '
        Me.DateTimePicker19.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker19.Location = New System.Drawing.Point(333, 39)
        Me.DateTimePicker19.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker19.Name = "DateTimePicker19"
        Me.DateTimePicker19.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker19.TabIndex = 136
        '
        'TextBox204
        '
        Me.TextBox204.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox204.Location = New System.Drawing.Point(61, 159)
        Me.TextBox204.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox204.MaxLength = 60
        Me.TextBox204.Multiline = True
        Me.TextBox204.Name = "TextBox204"
        Me.TextBox204.Size = New System.Drawing.Size(248, 40)
        Me.TextBox204.TabIndex = 124
        '
        'Label241
        '
        Me.Label241.AutoSize = True
        Me.Label241.Location = New System.Drawing.Point(57, 140)
        Me.Label241.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(127, 17)
        Me.Label241.TabIndex = 123
        Me.Label241.Text = "Codice Pagamento"
        '
        'TextBox203
        '
        Me.TextBox203.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox203.Location = New System.Drawing.Point(225, 103)
        Me.TextBox203.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox203.Name = "TextBox203"
        Me.TextBox203.Size = New System.Drawing.Size(100, 22)
        Me.TextBox203.TabIndex = 122
        Me.TextBox203.Text = "AAAA-MM-GG"
        '
        'Label240
        '
        Me.Label240.AutoSize = True
        Me.Label240.Location = New System.Drawing.Point(59, 107)
        Me.Label240.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(164, 17)
        Me.Label240.TabIndex = 121
        Me.Label240.Text = "Data Decorrenza Penale"
        '
        'TextBox202
        '
        Me.TextBox202.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox202.Location = New System.Drawing.Point(225, 71)
        Me.TextBox202.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox202.Name = "TextBox202"
        Me.TextBox202.Size = New System.Drawing.Size(131, 22)
        Me.TextBox202.TabIndex = 119
        Me.TextBox202.Text = "0.00"
        Me.TextBox202.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label239
        '
        Me.Label239.AutoSize = True
        Me.Label239.Location = New System.Drawing.Point(37, 75)
        Me.Label239.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(187, 17)
        Me.Label239.TabIndex = 120
        Me.Label239.Text = "Penalità Pagamenti Ritardati"
        '
        'TextBox201
        '
        Me.TextBox201.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox201.Location = New System.Drawing.Point(225, 39)
        Me.TextBox201.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox201.Name = "TextBox201"
        Me.TextBox201.Size = New System.Drawing.Size(100, 22)
        Me.TextBox201.TabIndex = 118
        Me.TextBox201.Text = "AAAA-MM-GG"
        '
        'Label238
        '
        Me.Label238.AutoSize = True
        Me.Label238.Location = New System.Drawing.Point(1, 43)
        Me.Label238.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(221, 17)
        Me.Label238.TabIndex = 117
        Me.Label238.Text = "Data Limite Pagamento Anticipato"
        '
        'TextBox200
        '
        Me.TextBox200.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox200.Location = New System.Drawing.Point(225, 10)
        Me.TextBox200.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox200.Name = "TextBox200"
        Me.TextBox200.Size = New System.Drawing.Size(131, 22)
        Me.TextBox200.TabIndex = 115
        Me.TextBox200.Text = "0.00"
        Me.TextBox200.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label237
        '
        Me.Label237.AutoSize = True
        Me.Label237.Location = New System.Drawing.Point(27, 14)
        Me.Label237.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(194, 17)
        Me.Label237.TabIndex = 116
        Me.Label237.Text = "Sconto Pagamento Anticipato"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(25, 212)
        Me.Button21.Margin = New System.Windows.Forms.Padding(4)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(308, 28)
        Me.Button21.TabIndex = 96
        Me.Button21.Text = "Aggiungi Dati Pagamento"
        Me.Button21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage10.Controls.Add(Me.Panel59)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(740, 563)
        Me.TabPage10.TabIndex = 4
        Me.TabPage10.Text = "Allegati"
        '
        'Panel59
        '
        Me.Panel59.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel59.Controls.Add(Me.CheckBox28)
        Me.Panel59.Controls.Add(Me.Panel60)
        Me.Panel59.Location = New System.Drawing.Point(4, 4)
        Me.Panel59.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(729, 317)
        Me.Panel59.TabIndex = 11
        '
        'CheckBox28
        '
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox28.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox28.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox28.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(76, 21)
        Me.CheckBox28.TabIndex = 118
        Me.CheckBox28.Text = "Allegati"
        Me.CheckBox28.UseVisualStyleBackColor = True
        '
        'Panel60
        '
        Me.Panel60.Controls.Add(Me.Panel111)
        Me.Panel60.Controls.Add(Me.Button23)
        Me.Panel60.Controls.Add(Me.TextBox207)
        Me.Panel60.Controls.Add(Me.Label246)
        Me.Panel60.Controls.Add(Me.Button22)
        Me.Panel60.Enabled = False
        Me.Panel60.Location = New System.Drawing.Point(3, 25)
        Me.Panel60.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(720, 278)
        Me.Panel60.TabIndex = 117
        '
        'Panel111
        '
        Me.Panel111.Controls.Add(Me.TextBox205)
        Me.Panel111.Controls.Add(Me.Label242)
        Me.Panel111.Controls.Add(Me.Label243)
        Me.Panel111.Controls.Add(Me.TextBox206)
        Me.Panel111.Controls.Add(Me.ComboBox32)
        Me.Panel111.Controls.Add(Me.Label245)
        Me.Panel111.Controls.Add(Me.Label244)
        Me.Panel111.Controls.Add(Me.ComboBox33)
        Me.Panel111.Location = New System.Drawing.Point(4, 69)
        Me.Panel111.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel111.Name = "Panel111"
        Me.Panel111.Size = New System.Drawing.Size(716, 174)
        Me.Panel111.TabIndex = 117
        '
        'TextBox205
        '
        Me.TextBox205.Location = New System.Drawing.Point(163, 4)
        Me.TextBox205.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox205.Name = "TextBox205"
        Me.TextBox205.Size = New System.Drawing.Size(243, 22)
        Me.TextBox205.TabIndex = 107
        '
        'Label242
        '
        Me.Label242.AutoSize = True
        Me.Label242.Location = New System.Drawing.Point(36, 9)
        Me.Label242.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label242.Name = "Label242"
    End Sub
End Class
