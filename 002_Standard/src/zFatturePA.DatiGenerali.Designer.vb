Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentDatiGenerali()
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(47, 24)
        Me.ComboBox14.TabIndex = 73
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(3, 79)
        Me.Label98.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(59, 17)
        Me.Label98.TabIndex = 72
        Me.Label98.Text = "Causale"
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(272, 39)
        Me.TextBox77.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(60, 22)
        Me.TextBox77.TabIndex = 71
        Me.TextBox77.Text = "0.00"
        Me.TextBox77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(204, 43)
        Me.Label97.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(59, 17)
        Me.Label97.TabIndex = 70
        Me.Label97.Text = "Aliquota"
        '
        'TextBox76
        '
        Me.TextBox76.Location = New System.Drawing.Point(59, 39)
        Me.TextBox76.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(92, 22)
        Me.TextBox76.TabIndex = 69
        Me.TextBox76.Text = "0.00"
        Me.TextBox76.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(3, 43)
        Me.Label96.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(55, 17)
        Me.Label96.TabIndex = 68
        Me.Label96.Text = "Importo"
        '
        'ComboBox13
        '
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Location = New System.Drawing.Point(59, 6)
        Me.ComboBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(71, 24)
        Me.ComboBox13.TabIndex = 67
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(13, 10)
        Me.Label95.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(36, 17)
        Me.Label95.TabIndex = 66
        Me.Label95.Text = "Tipo"
        '
        'TextBox104
        '
        Me.TextBox104.Location = New System.Drawing.Point(139, 6)
        Me.TextBox104.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox104.Name = "TextBox104"
        Me.TextBox104.ReadOnly = True
        Me.TextBox104.Size = New System.Drawing.Size(193, 22)
        Me.TextBox104.TabIndex = 70
        '
        'TextBox92
        '
        Me.TextBox92.Location = New System.Drawing.Point(88, 362)
        Me.TextBox92.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.ReadOnly = True
        Me.TextBox92.Size = New System.Drawing.Size(47, 22)
        Me.TextBox92.TabIndex = 93
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(12, 394)
        Me.Button15.Margin = New System.Windows.Forms.Padding(4)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(297, 28)
        Me.Button15.TabIndex = 96
        Me.Button15.Text = "Inserisci Dati Generali"
        Me.Button15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(8, 271)
        Me.Label109.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(109, 17)
        Me.Label109.TabIndex = 86
        Me.Label109.Text = "Importo Tot Doc"
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox9.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox9.Location = New System.Drawing.Point(8, 238)
        Me.CheckBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(61, 21)
        Me.CheckBox9.TabIndex = 80
        Me.CheckBox9.Text = "Bollo"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox12.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox12.Location = New System.Drawing.Point(11, 366)
        Me.CheckBox12.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(68, 21)
        Me.CheckBox12.TabIndex = 92
        Me.CheckBox12.Text = "Art 73"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox2.Location = New System.Drawing.Point(5, 101)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(207, 21)
        Me.CheckBox2.TabIndex = 76
        Me.CheckBox2.Text = "Ritenuta (acconto/definitivo)"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox87
        '
        Me.TextBox87.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox87.Location = New System.Drawing.Point(125, 267)
        Me.TextBox87.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(212, 22)
        Me.TextBox87.TabIndex = 87
        Me.TextBox87.Text = "0.00"
        Me.TextBox87.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox91
        '
        Me.TextBox91.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox91.Location = New System.Drawing.Point(71, 331)
        Me.TextBox91.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Size = New System.Drawing.Size(267, 22)
        Me.TextBox91.TabIndex = 91
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(132, 239)
        Me.Label99.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(55, 17)
        Me.Label99.TabIndex = 78
        Me.Label99.Text = "Importo"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(8, 303)
        Me.Label113.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(110, 17)
        Me.Label113.TabIndex = 88
        Me.Label113.Text = "Arrotondamento"
        '
        'TextBox122
        '
        Me.TextBox122.Location = New System.Drawing.Point(156, 5)
        Me.TextBox122.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox122.Name = "TextBox122"
        Me.TextBox122.ReadOnly = True
        Me.TextBox122.Size = New System.Drawing.Size(187, 22)
        Me.TextBox122.TabIndex = 70
        '
        'ComboBox11
        '
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Location = New System.Drawing.Point(76, 4)
        Me.ComboBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(71, 24)
        Me.ComboBox11.TabIndex = 65
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(8, 335)
        Me.Label114.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(59, 17)
        Me.Label114.TabIndex = 90
        Me.Label114.Text = "Causale"
        '
        'TextBox79
        '
        Me.TextBox79.Enabled = False
        Me.TextBox79.Location = New System.Drawing.Point(196, 235)
        Me.TextBox79.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(141, 22)
        Me.TextBox79.TabIndex = 79
        Me.TextBox79.Text = "0.00"
        Me.TextBox79.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox90
        '
        Me.TextBox90.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox90.Location = New System.Drawing.Point(125, 299)
        Me.TextBox90.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.Size = New System.Drawing.Size(212, 22)
        Me.TextBox90.TabIndex = 89
        Me.TextBox90.Text = "0.00"
        Me.TextBox90.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox80
        '
        Me.TextBox80.Location = New System.Drawing.Point(85, 235)
        Me.TextBox80.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.ReadOnly = True
        Me.TextBox80.Size = New System.Drawing.Size(36, 22)
        Me.TextBox80.TabIndex = 81
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(1, 7)
        Me.Label91.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(69, 17)
        Me.Label91.TabIndex = 64
        Me.Label91.Text = "Tipo Doc."
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(1, 41)
        Me.Label92.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(46, 17)
        Me.Label92.TabIndex = 66
        Me.Label92.Text = "Divisa"
        '
        'ComboBox12
        '
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Location = New System.Drawing.Point(49, 37)
        Me.ComboBox12.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(75, 24)
        Me.ComboBox12.TabIndex = 67
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(132, 37)
        Me.TextBox73.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.ReadOnly = True
        Me.TextBox73.Size = New System.Drawing.Size(211, 22)
        Me.TextBox73.TabIndex = 68
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(1, 74)
        Me.Label93.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(38, 17)
        Me.Label93.TabIndex = 53
        Me.Label93.Text = "Data"
        '
        'TextBox74
        '
        Me.TextBox74.Enabled = False
        Me.TextBox74.Location = New System.Drawing.Point(49, 70)
        Me.TextBox74.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(107, 22)
        Me.TextBox74.TabIndex = 54
        Me.TextBox74.Text = "AAAA-MM-GG"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(187, 76)
        Me.Label94.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(58, 17)
        Me.Label94.TabIndex = 69
        Me.Label94.Text = "Numero"
        '
        'Panel44
        '
        Me.Panel44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel44.Controls.Add(Me.Panel21)
        Me.Panel44.Controls.Add(Me.CheckBox10)
        Me.Panel44.Location = New System.Drawing.Point(363, 4)
        Me.Panel44.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(370, 222)
        Me.Panel44.TabIndex = 44
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.TextBox85)
        Me.Panel21.Controls.Add(Me.ComboBox62)
        Me.Panel21.Controls.Add(Me.Button14)
        Me.Panel21.Controls.Add(Me.TextBox86)
        Me.Panel21.Controls.Add(Me.Label108)
        Me.Panel21.Controls.Add(Me.Label107)
        Me.Panel21.Controls.Add(Me.ComboBox15)
        Me.Panel21.Controls.Add(Me.Label106)
        Me.Panel21.Controls.Add(Me.TextBox84)
        Me.Panel21.Controls.Add(Me.Label105)
        Me.Panel21.Controls.Add(Me.TextBox81)
        Me.Panel21.Controls.Add(Me.Label101)
        Me.Panel21.Controls.Add(Me.TextBox82)
        Me.Panel21.Controls.Add(Me.Label102)
        Me.Panel21.Controls.Add(Me.TextBox83)
        Me.Panel21.Controls.Add(Me.Label103)
        Me.Panel21.Controls.Add(Me.ComboBox16)
        Me.Panel21.Controls.Add(Me.Label104)
        Me.Panel21.Enabled = False
        Me.Panel21.Location = New System.Drawing.Point(4, 26)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(360, 193)
        Me.Panel21.TabIndex = 82
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(195, 102)
        Me.TextBox85.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(41, 22)
        Me.TextBox85.TabIndex = 79
        Me.TextBox85.Visible = False
        '
        'ComboBox62
        '
        Me.ComboBox62.FormattingEnabled = True
        Me.ComboBox62.Location = New System.Drawing.Point(195, 101)
        Me.ComboBox62.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox62.Name = "ComboBox62"
        Me.ComboBox62.Size = New System.Drawing.Size(160, 24)
        Me.ComboBox62.TabIndex = 96
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(32, 162)
        Me.Button14.Margin = New System.Windows.Forms.Padding(4)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(297, 28)
        Me.Button14.TabIndex = 95
        Me.Button14.Text = "Aggiungi Cassa Previdenziale"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button14.UseVisualStyleBackColor = True
        '
        'TextBox86
        '
        Me.TextBox86.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox86.Location = New System.Drawing.Point(195, 133)
        Me.TextBox86.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(160, 22)
        Me.TextBox86.TabIndex = 81
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(5, 137)
        Me.Label108.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(187, 17)
        Me.Label108.TabIndex = 80
        Me.Label108.Text = "Riferimento Amministrazione"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(137, 106)
        Me.Label107.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(51, 17)
        Me.Label107.TabIndex = 78
        Me.Label107.Text = "Natura"
        '
        'ComboBox15
        '
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Location = New System.Drawing.Point(73, 103)
        Me.ComboBox15.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(56, 24)
        Me.ComboBox15.TabIndex = 77
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(5, 108)
        Me.Label106.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(61, 17)
        Me.Label106.TabIndex = 76
        Me.Label106.Text = "Ritenuta"
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(292, 70)
        Me.TextBox84.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(63, 22)
        Me.TextBox84.TabIndex = 75
        Me.TextBox84.Text = "0.00"
        Me.TextBox84.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(221, 74)
        Me.Label105.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(60, 17)
        Me.Label105.TabIndex = 74
        Me.Label105.Text = "Aliq. IVA"
        '
        'TextBox81
        '
        Me.TextBox81.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox81.Location = New System.Drawing.Point(73, 71)
        Me.TextBox81.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(120, 22)
        Me.TextBox81.TabIndex = 73
        Me.TextBox81.Text = "0.00"
        Me.TextBox81.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(3, 75)
        Me.Label101.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(71, 17)
        Me.Label101.TabIndex = 72
        Me.Label101.Text = "Imponibile"
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(292, 38)
        Me.TextBox82.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(63, 22)
        Me.TextBox82.TabIndex = 71
        Me.TextBox82.Text = "0.00"
        Me.TextBox82.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(209, 43)
        Me.Label102.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(75, 17)
        Me.Label102.TabIndex = 70
        Me.Label102.Text = "Aliquota %"
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(73, 38)
        Me.TextBox83.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(120, 22)
        Me.TextBox83.TabIndex = 69
        Me.TextBox83.Text = "0.00"
        Me.TextBox83.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(9, 43)
        Me.Label103.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(55, 17)
        Me.Label103.TabIndex = 68
        Me.Label103.Text = "Importo"
        '
        'ComboBox16
        '
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Location = New System.Drawing.Point(43, 6)
        Me.ComboBox16.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox16.MaxDropDownItems = 22
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(312, 24)
        Me.ComboBox16.TabIndex = 67
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(4, 12)
        Me.Label104.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(36, 17)
        Me.Label104.TabIndex = 66
        Me.Label104.Text = "Tipo"
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox10.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox10.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(158, 21)
        Me.CheckBox10.TabIndex = 83
        Me.CheckBox10.Text = "Cassa Previdenziale"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage7.Controls.Add(Me.Panel53)
        Me.TabPage7.Controls.Add(Me.Panel42)
        Me.TabPage7.Controls.Add(Me.Panel35)
        Me.TabPage7.Controls.Add(Me.Panel34)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage7.Size = New System.Drawing.Size(740, 563)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Dati Beni Servizi"
        '
        'Panel53
        '
        Me.Panel53.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel53.Controls.Add(Me.Panel38)
        Me.Panel53.Controls.Add(Me.CheckBox22)
        Me.Panel53.Location = New System.Drawing.Point(364, 149)
        Me.Panel53.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(365, 155)
        Me.Panel53.TabIndex = 16
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.ComboBox27)
        Me.Panel38.Controls.Add(Me.Label200)
        Me.Panel38.Controls.Add(Me.Button10)
        Me.Panel38.Controls.Add(Me.TextBox163)
        Me.Panel38.Controls.Add(Me.Label184)
        Me.Panel38.Controls.Add(Me.TextBox164)
        Me.Panel38.Controls.Add(Me.Label185)
        Me.Panel38.Controls.Add(Me.ComboBox21)
        Me.Panel38.Controls.Add(Me.Label186)
        Me.Panel38.Enabled = False
        Me.Panel38.Location = New System.Drawing.Point(3, 26)
        Me.Panel38.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(356, 123)
        Me.Panel38.TabIndex = 112
        '
        'ComboBox27
        '
        Me.ComboBox27.FormattingEnabled = True
        Me.ComboBox27.Location = New System.Drawing.Point(244, 94)
        Me.ComboBox27.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox27.Name = "ComboBox27"
        Me.ComboBox27.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox27.TabIndex = 104
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.Location = New System.Drawing.Point(193, 97)
        Me.Label200.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(43, 17)
        Me.Label200.TabIndex = 103
        Me.Label200.Text = "Linea"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(7, 70)
        Me.Button10.Margin = New System.Windows.Forms.Padding(4)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(180, 52)
        Me.Button10.TabIndex = 94
        Me.Button10.Text = "Aggiungi Sconto/Maggiorazione"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox163
        '
        Me.TextBox163.Location = New System.Drawing.Point(65, 39)
        Me.TextBox163.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox163.Name = "TextBox163"
        Me.TextBox163.Size = New System.Drawing.Size(285, 22)
        Me.TextBox163.TabIndex = 71
        Me.TextBox163.Text = "0.00"
        Me.TextBox163.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(3, 43)
        Me.Label184.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(55, 17)
        Me.Label184.TabIndex = 70
        Me.Label184.Text = "Importo"
        '
        'TextBox164
        '
        Me.TextBox164.Location = New System.Drawing.Point(257, 7)
        Me.TextBox164.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox164.Name = "TextBox164"
        Me.TextBox164.Size = New System.Drawing.Size(93, 22)
        Me.TextBox164.TabIndex = 69
        Me.TextBox164.Text = "0.00"
        Me.TextBox164.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(164, 11)
        Me.Label185.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(84, 17)
        Me.Label185.TabIndex = 68
        Me.Label185.Text = "Percentuale"
        '
        'ComboBox21
        '
        Me.ComboBox21.FormattingEnabled = True
        Me.ComboBox21.Location = New System.Drawing.Point(65, 6)
        Me.ComboBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(63, 24)
        Me.ComboBox21.TabIndex = 67
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Location = New System.Drawing.Point(20, 10)
        Me.Label186.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(36, 17)
        Me.Label186.TabIndex = 66
        Me.Label186.Text = "Tipo"
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox22.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox22.Location = New System.Drawing.Point(3, 4)
        Me.CheckBox22.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox22.TabIndex = 113
        Me.CheckBox22.Text = "Sconto / Maggiorazione"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'Panel42
        '
        Me.Panel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel42.Controls.Add(Me.CheckBox25)
        Me.Panel42.Controls.Add(Me.Panel37)
        Me.Panel42.Location = New System.Drawing.Point(364, 4)
        Me.Panel42.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(365, 136)
        Me.Panel42.TabIndex = 15
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox25.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox25.Location = New System.Drawing.Point(3, 4)
        Me.CheckBox25.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(124, 21)
        Me.CheckBox25.TabIndex = 99
        Me.CheckBox25.Text = "Codice Articolo"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.ComboBox26)
        Me.Panel37.Controls.Add(Me.Label199)
        Me.Panel37.Controls.Add(Me.TextBox155)
        Me.Panel37.Controls.Add(Me.Label174)
        Me.Panel37.Controls.Add(Me.ComboBox20)
        Me.Panel37.Controls.Add(Me.Label180)
        Me.Panel37.Controls.Add(Me.Button9)
        Me.Panel37.Enabled = False
        Me.Panel37.Location = New System.Drawing.Point(3, 32)
        Me.Panel37.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(356, 98)
        Me.Panel37.TabIndex = 98
        '
        'ComboBox26
        '
        Me.ComboBox26.FormattingEnabled = True
        Me.ComboBox26.Location = New System.Drawing.Point(245, 70)
        Me.ComboBox26.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox26.Name = "ComboBox26"
        Me.ComboBox26.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox26.TabIndex = 102
        '
        'Label199
        '
        Me.Label199.AutoSize = True
        Me.Label199.Location = New System.Drawing.Point(195, 74)
        Me.Label199.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(43, 17)
        Me.Label199.TabIndex = 101
        Me.Label199.Text = "Linea"
        '
        'TextBox155
        '
        Me.TextBox155.Location = New System.Drawing.Point(61, 37)
        Me.TextBox155.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox155.Name = "TextBox155"
        Me.TextBox155.Size = New System.Drawing.Size(289, 22)
        Me.TextBox155.TabIndex = 100
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(4, 41)
        Me.Label174.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(49, 17)
        Me.Label174.TabIndex = 99
        Me.Label174.Text = "Valore"
        '
        'ComboBox20
        '
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.Location = New System.Drawing.Point(61, 4)
        Me.ComboBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(289, 24)
        Me.ComboBox20.TabIndex = 98
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Location = New System.Drawing.Point(16, 7)
        Me.Label180.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(36, 17)
        Me.Label180.TabIndex = 77
        Me.Label180.Text = "Tipo"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(8, 69)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(179, 28)
        Me.Button9.TabIndex = 95
        Me.Button9.Text = "Aggiungi Codice Articolo"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel35.Controls.Add(Me.Panel36)
        Me.Panel35.Controls.Add(Me.CheckBox23)
        Me.Panel35.Location = New System.Drawing.Point(364, 311)
        Me.Panel35.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(365, 188)
        Me.Panel35.TabIndex = 14
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.DateTimePicker5)
        Me.Panel36.Controls.Add(Me.ComboBox28)
        Me.Panel36.Controls.Add(Me.Label207)
        Me.Panel36.Controls.Add(Me.TextBox171)
        Me.Panel36.Controls.Add(Me.Label195)
        Me.Panel36.Controls.Add(Me.Button11)
        Me.Panel36.Controls.Add(Me.TextBox169)
        Me.Panel36.Controls.Add(Me.Label192)
        Me.Panel36.Controls.Add(Me.TextBox170)
        Me.Panel36.Controls.Add(Me.Label193)
        Me.Panel36.Controls.Add(Me.ComboBox23)
        Me.Panel36.Controls.Add(Me.Label194)
        Me.Panel36.Enabled = False
        Me.Panel36.Location = New System.Drawing.Point(4, 28)
        Me.Panel36.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(356, 149)
        Me.Panel36.TabIndex = 124
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker5.Location = New System.Drawing.Point(180, 70)
        Me.DateTimePicker5.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker5.TabIndex = 131
        '
        'ComboBox28
        '
        Me.ComboBox28.FormattingEnabled = True
        Me.ComboBox28.Location = New System.Drawing.Point(244, 121)
        Me.ComboBox28.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox28.Name = "ComboBox28"
        Me.ComboBox28.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox28.TabIndex = 111
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(193, 124)
        Me.Label207.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(43, 17)
        Me.Label207.TabIndex = 110
        Me.Label207.Text = "Linea"
        '
        'TextBox171
        '
        Me.TextBox171.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox171.Location = New System.Drawing.Point(73, 71)
        Me.TextBox171.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox171.Name = "TextBox171"
        Me.TextBox171.Size = New System.Drawing.Size(97, 22)
        Me.TextBox171.TabIndex = 109
        Me.TextBox171.Text = "AAAA-MM-GG"
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.Location = New System.Drawing.Point(8, 75)
        Me.Label195.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(63, 17)
        Me.Label195.TabIndex = 108
        Me.Label195.Text = "Rif. Data"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(7, 103)
        Me.Button11.Margin = New System.Windows.Forms.Padding(4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(179, 46)
        Me.Button11.TabIndex = 94
        Me.Button11.Text = "Aggiungi Altri Dati Gestionali"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'TextBox169
        '
        Me.TextBox169.Location = New System.Drawing.Point(256, 39)
        Me.TextBox169.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox169.Name = "TextBox169"
        Me.TextBox169.Size = New System.Drawing.Size(93, 22)
        Me.TextBox169.TabIndex = 71
        Me.TextBox169.Text = "0.00"
        Me.TextBox169.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(171, 44)
        Me.Label192.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(83, 17)
        Me.Label192.TabIndex = 70
        Me.Label192.Text = "Rif. Numero"
        '
        'TextBox170
        '
        Me.TextBox170.Location = New System.Drawing.Point(73, 39)
        Me.TextBox170.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox170.Name = "TextBox170"
        Me.TextBox170.Size = New System.Drawing.Size(88, 22)
        Me.TextBox170.TabIndex = 69
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(3, 42)
        Me.Label193.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(69, 17)
        Me.Label193.TabIndex = 68
        Me.Label193.Text = "Rif. Testo"
        '
        'ComboBox23
        '
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Location = New System.Drawing.Point(73, 7)
        Me.ComboBox23.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(276, 24)
        Me.ComboBox23.TabIndex = 67
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(36, 11)
        Me.Label194.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(36, 17)
        Me.Label194.TabIndex = 66
        Me.Label194.Text = "Tipo"
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox23.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox23.Location = New System.Drawing.Point(4, 6)
        Me.CheckBox23.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(150, 21)
        Me.CheckBox23.TabIndex = 125
        Me.CheckBox23.Text = "Altri Dati Gestionali"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel34.Controls.Add(Me.TextBox168)
        Me.Panel34.Controls.Add(Me.ComboBox63)
        Me.Panel34.Controls.Add(Me.DateTimePicker4)
        Me.Panel34.Controls.Add(Me.DateTimePicker3)
        Me.Panel34.Controls.Add(Me.Panel54)
        Me.Panel34.Controls.Add(Me.Label208)
        Me.Panel34.Controls.Add(Me.Button12)
        Me.Panel34.Controls.Add(Me.TextBox167)
        Me.Panel34.Controls.Add(Me.Label179)
        Me.Panel34.Controls.Add(Me.Label178)
        Me.Panel34.Controls.Add(Me.Label189)
        Me.Panel34.Controls.Add(Me.Label182)
        Me.Panel34.Controls.Add(Me.TextBox160)
        Me.Panel34.Controls.Add(Me.TextBox161)
        Me.Panel34.Controls.Add(Me.TextBox159)
        Me.Panel34.Controls.Add(Me.TextBox110)
        Me.Panel34.Controls.Add(Me.Label173)
        Me.Panel34.Controls.Add(Me.Label183)
        Me.Panel34.Controls.Add(Me.Label190)
        Me.Panel34.Controls.Add(Me.Label181)
        Me.Panel34.Controls.Add(Me.ComboBox19)
        Me.Panel34.Controls.Add(Me.TextBox162)
        Me.Panel34.Controls.Add(Me.ComboBox22)
        Me.Panel34.Controls.Add(Me.TextBox158)
        Me.Panel34.Controls.Add(Me.Label191)
        Me.Panel34.Controls.Add(Me.Label177)
        Me.Panel34.Controls.Add(Me.TextBox166)
        Me.Panel34.Controls.Add(Me.TextBox157)
        Me.Panel34.Controls.Add(Me.Label175)
        Me.Panel34.Controls.Add(Me.Label187)
        Me.Panel34.Controls.Add(Me.Label188)
        Me.Panel34.Controls.Add(Me.Label176)
        Me.Panel34.Controls.Add(Me.TextBox156)
        Me.Panel34.Controls.Add(Me.TextBox165)
        Me.Panel34.Location = New System.Drawing.Point(4, 4)
        Me.Panel34.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(351, 552)
        Me.Panel34.TabIndex = 13
        '
        'TextBox168
        '
        Me.TextBox168.Location = New System.Drawing.Point(208, 279)
        Me.TextBox168.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox168.Name = "TextBox168"
        Me.TextBox168.Size = New System.Drawing.Size(53, 22)
        Me.TextBox168.TabIndex = 121
        Me.TextBox168.Visible = False
        '
        'ComboBox63
        '
        Me.ComboBox63.FormattingEnabled = True
        Me.ComboBox63.Location = New System.Drawing.Point(207, 279)
        Me.ComboBox63.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox63.Name = "ComboBox63"
        Me.ComboBox63.Size = New System.Drawing.Size(132, 24)
        Me.ComboBox63.TabIndex = 132
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker4.Location = New System.Drawing.Point(251, 182)
        Me.DateTimePicker4.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker4.TabIndex = 131
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker3.Location = New System.Drawing.Point(251, 150)
        Me.DateTimePicker3.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker3.TabIndex = 130
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.TextBox183)
        Me.Panel54.Controls.Add(Me.Label216)
        Me.Panel54.Controls.Add(Me.Label215)
        Me.Panel54.Controls.Add(Me.ComboBox29)
        Me.Panel54.Controls.Add(Me.TextBox182)
        Me.Panel54.Controls.Add(Me.Label214)
        Me.Panel54.Controls.Add(Me.TextBox181)
        Me.Panel54.Controls.Add(Me.Label213)
        Me.Panel54.Controls.Add(Me.TextBox180)
        Me.Panel54.Controls.Add(Me.Label212)
        Me.Panel54.Controls.Add(Me.TextBox178)
        Me.Panel54.Controls.Add(Me.Label210)
        Me.Panel54.Controls.Add(Me.TextBox179)
        Me.Panel54.Controls.Add(Me.Label211)
        Me.Panel54.Controls.Add(Me.TextBox177)
        Me.Panel54.Controls.Add(Me.Label209)
        Me.Panel54.Enabled = False
        Me.Panel54.Location = New System.Drawing.Point(8, 377)
        Me.Panel54.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(337, 130)
        Me.Panel54.TabIndex = 112
        '
        'TextBox183
        '
        Me.TextBox183.Location = New System.Drawing.Point(256, 101)
        Me.TextBox183.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox183.Name = "TextBox183"
        Me.TextBox183.Size = New System.Drawing.Size(73, 22)
        Me.TextBox183.TabIndex = 133
        '
        'Label216
        '
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(155, 105)
        Me.Label216.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(97, 17)
        Me.Label216.TabIndex = 132
        Me.Label216.Text = "Rif. Normativo"
        '
        'Label215
        '
        Me.Label215.AutoSize = True
        Me.Label215.Location = New System.Drawing.Point(4, 103)
    End Sub

End Class
