Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentDatiDDT()
        Me.TextBox114.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox114.Name = "TextBox114"
        Me.TextBox114.Size = New System.Drawing.Size(97, 22)
        Me.TextBox114.TabIndex = 75
        Me.TextBox114.Text = "AAAA-MM-GG"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(4, 41)
        Me.Label136.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(38, 17)
        Me.Label136.TabIndex = 74
        Me.Label136.Text = "Data"
        '
        'TextBox115
        '
        Me.TextBox115.Location = New System.Drawing.Point(257, 5)
        Me.TextBox115.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox115.Name = "TextBox115"
        Me.TextBox115.Size = New System.Drawing.Size(84, 22)
        Me.TextBox115.TabIndex = 73
        Me.TextBox115.Text = "AAAA-NN"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(200, 9)
        Me.Label137.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(50, 17)
        Me.Label137.TabIndex = 72
        Me.Label137.Text = "ID Doc"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(4, 7)
        Me.Label138.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(76, 17)
        Me.Label138.TabIndex = 71
        Me.Label138.Text = "Num Linea"
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox16.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox16.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox16.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(121, 21)
        Me.CheckBox16.TabIndex = 9
        Me.CheckBox16.Text = "Dati Ricezione"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'Panel47
        '
        Me.Panel47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel47.Controls.Add(Me.Panel26)
        Me.Panel47.Controls.Add(Me.CheckBox14)
        Me.Panel47.Location = New System.Drawing.Point(4, 174)
        Me.Panel47.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(363, 163)
        Me.Panel47.TabIndex = 44
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel26.Controls.Add(Me.DateTimePicker7)
        Me.Panel26.Controls.Add(Me.ComboBox58)
        Me.Panel26.Controls.Add(Me.Button3)
        Me.Panel26.Controls.Add(Me.TextBox99)
        Me.Panel26.Controls.Add(Me.Label121)
        Me.Panel26.Controls.Add(Me.TextBox100)
        Me.Panel26.Controls.Add(Me.Label122)
        Me.Panel26.Controls.Add(Me.TextBox101)
        Me.Panel26.Controls.Add(Me.Label123)
        Me.Panel26.Controls.Add(Me.TextBox102)
        Me.Panel26.Controls.Add(Me.Label124)
        Me.Panel26.Controls.Add(Me.TextBox103)
        Me.Panel26.Controls.Add(Me.Label125)
        Me.Panel26.Controls.Add(Me.Label126)
        Me.Panel26.Enabled = False
        Me.Panel26.Location = New System.Drawing.Point(4, 22)
        Me.Panel26.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(353, 132)
        Me.Panel26.TabIndex = 6
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker7.Location = New System.Drawing.Point(152, 38)
        Me.DateTimePicker7.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker7.TabIndex = 132
        '
        'ComboBox58
        '
        Me.ComboBox58.FormattingEnabled = True
        Me.ComboBox58.Location = New System.Drawing.Point(79, 6)
        Me.ComboBox58.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox58.Name = "ComboBox58"
        Me.ComboBox58.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox58.TabIndex = 97
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(4, 98)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(345, 28)
        Me.Button3.TabIndex = 95
        Me.Button3.Text = "Aggiungi Dati Contratto"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TextBox99
        '
        Me.TextBox99.Location = New System.Drawing.Point(264, 71)
        Me.TextBox99.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox99.Name = "TextBox99"
        Me.TextBox99.Size = New System.Drawing.Size(84, 22)
        Me.TextBox99.TabIndex = 81
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(200, 75)
        Me.Label121.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(60, 17)
        Me.Label121.TabIndex = 80
        Me.Label121.Text = "Cod CIG"
        '
        'TextBox100
        '
        Me.TextBox100.Location = New System.Drawing.Point(68, 69)
        Me.TextBox100.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox100.Name = "TextBox100"
        Me.TextBox100.Size = New System.Drawing.Size(75, 22)
        Me.TextBox100.TabIndex = 79
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(1, 75)
        Me.Label122.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(65, 17)
        Me.Label122.TabIndex = 78
        Me.Label122.Text = "Cod CUP"
        '
        'TextBox101
        '
        Me.TextBox101.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox101.Location = New System.Drawing.Point(264, 38)
        Me.TextBox101.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox101.Name = "TextBox101"
        Me.TextBox101.Size = New System.Drawing.Size(84, 22)
        Me.TextBox101.TabIndex = 77
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(197, 42)
        Me.Label123.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(67, 17)
        Me.Label123.TabIndex = 76
        Me.Label123.Text = "Num Item"
        '
        'TextBox102
        '
        Me.TextBox102.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox102.Location = New System.Drawing.Point(45, 38)
        Me.TextBox102.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox102.Name = "TextBox102"
        Me.TextBox102.Size = New System.Drawing.Size(97, 22)
        Me.TextBox102.TabIndex = 75
        Me.TextBox102.Text = "AAAA-MM-GG"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(3, 44)
        Me.Label124.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(38, 17)
        Me.Label124.TabIndex = 74
        Me.Label124.Text = "Data"
        '
        'TextBox103
        '
        Me.TextBox103.Location = New System.Drawing.Point(264, 6)
        Me.TextBox103.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox103.Name = "TextBox103"
        Me.TextBox103.Size = New System.Drawing.Size(84, 22)
        Me.TextBox103.TabIndex = 73
        Me.TextBox103.Text = "AAAA-NN"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(207, 10)
        Me.Label125.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(50, 17)
        Me.Label125.TabIndex = 72
        Me.Label125.Text = "ID Doc"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(3, 11)
        Me.Label126.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(76, 17)
        Me.Label126.TabIndex = 71
        Me.Label126.Text = "Num Linea"
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox14.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox14.Location = New System.Drawing.Point(4, 2)
        Me.CheckBox14.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(117, 21)
        Me.CheckBox14.TabIndex = 5
        Me.CheckBox14.Text = "Dati Contratto"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'Panel39
        '
        Me.Panel39.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel39.Controls.Add(Me.Panel25)
        Me.Panel39.Controls.Add(Me.CheckBox13)
        Me.Panel39.Location = New System.Drawing.Point(4, 4)
        Me.Panel39.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(363, 162)
        Me.Panel39.TabIndex = 21
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel25.Controls.Add(Me.DateTimePicker6)
        Me.Panel25.Controls.Add(Me.ComboBox56)
        Me.Panel25.Controls.Add(Me.Button2)
        Me.Panel25.Controls.Add(Me.TextBox98)
        Me.Panel25.Controls.Add(Me.Label120)
        Me.Panel25.Controls.Add(Me.TextBox97)
        Me.Panel25.Controls.Add(Me.Label119)
        Me.Panel25.Controls.Add(Me.TextBox96)
        Me.Panel25.Controls.Add(Me.Label118)
        Me.Panel25.Controls.Add(Me.TextBox95)
        Me.Panel25.Controls.Add(Me.Label117)
        Me.Panel25.Controls.Add(Me.TextBox94)
        Me.Panel25.Controls.Add(Me.Label116)
        Me.Panel25.Controls.Add(Me.Label115)
        Me.Panel25.Enabled = False
        Me.Panel25.Location = New System.Drawing.Point(4, 25)
        Me.Panel25.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(353, 132)
        Me.Panel25.TabIndex = 4
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker6.Location = New System.Drawing.Point(152, 38)
        Me.DateTimePicker6.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker6.TabIndex = 131
        '
        'ComboBox56
        '
        Me.ComboBox56.FormattingEnabled = True
        Me.ComboBox56.Location = New System.Drawing.Point(79, 5)
        Me.ComboBox56.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox56.Name = "ComboBox56"
        Me.ComboBox56.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox56.TabIndex = 96
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(4, 98)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(345, 28)
        Me.Button2.TabIndex = 95
        Me.Button2.Text = "Aggiungi Dati Ordine Acquisto"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox98
        '
        Me.TextBox98.Location = New System.Drawing.Point(264, 70)
        Me.TextBox98.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox98.Name = "TextBox98"
        Me.TextBox98.Size = New System.Drawing.Size(84, 22)
        Me.TextBox98.TabIndex = 81
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(200, 74)
        Me.Label120.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(60, 17)
        Me.Label120.TabIndex = 80
        Me.Label120.Text = "Cod CIG"
        '
        'TextBox97
        '
        Me.TextBox97.Location = New System.Drawing.Point(68, 69)
        Me.TextBox97.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox97.Name = "TextBox97"
        Me.TextBox97.Size = New System.Drawing.Size(75, 22)
        Me.TextBox97.TabIndex = 79
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(3, 73)
        Me.Label119.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(65, 17)
        Me.Label119.TabIndex = 78
        Me.Label119.Text = "Cod CUP"
        '
        'TextBox96
        '
        Me.TextBox96.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox96.Location = New System.Drawing.Point(264, 37)
        Me.TextBox96.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox96.Name = "TextBox96"
        Me.TextBox96.Size = New System.Drawing.Size(84, 22)
        Me.TextBox96.TabIndex = 77
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(197, 41)
        Me.Label118.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(67, 17)
        Me.Label118.TabIndex = 76
        Me.Label118.Text = "Num Item"
        '
        'TextBox95
        '
        Me.TextBox95.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox95.Location = New System.Drawing.Point(45, 38)
        Me.TextBox95.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox95.Name = "TextBox95"
        Me.TextBox95.Size = New System.Drawing.Size(97, 22)
        Me.TextBox95.TabIndex = 75
        Me.TextBox95.Text = "AAAA-MM-GG"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(4, 42)
        Me.Label117.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(38, 17)
        Me.Label117.TabIndex = 74
        Me.Label117.Text = "Data"
        '
        'TextBox94
        '
        Me.TextBox94.Location = New System.Drawing.Point(264, 5)
        Me.TextBox94.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Size = New System.Drawing.Size(84, 22)
        Me.TextBox94.TabIndex = 73
        Me.TextBox94.Text = "AAAA-NN"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(207, 9)
        Me.Label116.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(50, 17)
        Me.Label116.TabIndex = 72
        Me.Label116.Text = "ID Doc"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(1, 9)
        Me.Label115.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(76, 17)
        Me.Label115.TabIndex = 71
        Me.Label115.Text = "Num Linea"
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox13.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox13.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(160, 21)
        Me.CheckBox13.TabIndex = 3
        Me.CheckBox13.Text = "Dati Ordine Acquisto"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage11.Controls.Add(Me.Panel8)
        Me.TabPage11.Controls.Add(Me.Panel52)
        Me.TabPage11.Controls.Add(Me.Panel51)
        Me.TabPage11.Controls.Add(Me.Panel1)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage11.Size = New System.Drawing.Size(740, 563)
        Me.TabPage11.TabIndex = 5
        Me.TabPage11.Text = "Dati DDT"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Panel33)
        Me.Panel8.Controls.Add(Me.CheckBox21)
        Me.Panel8.Location = New System.Drawing.Point(369, 4)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(359, 141)
        Me.Panel8.TabIndex = 11
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel33.Controls.Add(Me.DateTimePicker13)
        Me.Panel33.Controls.Add(Me.Button20)
        Me.Panel33.Controls.Add(Me.TextBox154)
        Me.Panel33.Controls.Add(Me.Label172)
        Me.Panel33.Controls.Add(Me.TextBox153)
        Me.Panel33.Controls.Add(Me.Label171)
        Me.Panel33.Enabled = False
        Me.Panel33.Location = New System.Drawing.Point(4, 30)
        Me.Panel33.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(349, 106)
        Me.Panel33.TabIndex = 86
        '
        'DateTimePicker13
        '
        Me.DateTimePicker13.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker13.Location = New System.Drawing.Point(317, 4)
        Me.DateTimePicker13.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker13.Name = "DateTimePicker13"
        Me.DateTimePicker13.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker13.TabIndex = 136
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(9, 70)
        Me.Button20.Margin = New System.Windows.Forms.Padding(4)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(333, 28)
        Me.Button20.TabIndex = 97
        Me.Button20.Text = "Inserisci Dati Fattura Principale"
        Me.Button20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button20.UseVisualStyleBackColor = True
        '
        'TextBox154
        '
        Me.TextBox154.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox154.Location = New System.Drawing.Point(208, 4)
        Me.TextBox154.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox154.Name = "TextBox154"
        Me.TextBox154.Size = New System.Drawing.Size(100, 22)
        Me.TextBox154.TabIndex = 83
        Me.TextBox154.Text = "AAAA-MM-GG"
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(160, 7)
        Me.Label172.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(38, 17)
        Me.Label172.TabIndex = 82
        Me.Label172.Text = "Data"
        '
        'TextBox153
        '
        Me.TextBox153.Location = New System.Drawing.Point(55, 4)
        Me.TextBox153.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox153.Name = "TextBox153"
        Me.TextBox153.Size = New System.Drawing.Size(76, 22)
        Me.TextBox153.TabIndex = 81
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(4, 7)
        Me.Label171.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(41, 17)
        Me.Label171.TabIndex = 80
        Me.Label171.Text = "Num."
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox21.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox21.Location = New System.Drawing.Point(88, 4)
        Me.CheckBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(141, 21)
        Me.CheckBox21.TabIndex = 85
        Me.CheckBox21.Text = "Fattura Principale"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'Panel52
        '
        Me.Panel52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel52.Controls.Add(Me.Panel30)
        Me.Panel52.Controls.Add(Me.CheckBox20)
        Me.Panel52.Location = New System.Drawing.Point(4, 149)
        Me.Panel52.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(362, 403)
        Me.Panel52.TabIndex = 46
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.TextBox126)
        Me.Panel30.Controls.Add(Me.Label3)
        Me.Panel30.Controls.Add(Me.TextBox128)
        Me.Panel30.Controls.Add(Me.Label100)
        Me.Panel30.Controls.Add(Me.TextBox130)
        Me.Panel30.Controls.Add(Me.Label146)
        Me.Panel30.Controls.Add(Me.TextBox131)
        Me.Panel30.Controls.Add(Me.Label147)
        Me.Panel30.Controls.Add(Me.Panel31)
        Me.Panel30.Controls.Add(Me.Label148)
        Me.Panel30.Controls.Add(Me.TextBox132)
        Me.Panel30.Controls.Add(Me.Label2)
        Me.Panel30.Controls.Add(Me.Label149)
        Me.Panel30.Controls.Add(Me.TextBox133)
        Me.Panel30.Controls.Add(Me.Label150)
        Me.Panel30.Controls.Add(Me.TextBox134)
        Me.Panel30.Controls.Add(Me.Label153)
        Me.Panel30.Controls.Add(Me.TextBox124)
        Me.Panel30.Controls.Add(Me.Label151)
        Me.Panel30.Controls.Add(Me.ComboBox17)
        Me.Panel30.Controls.Add(Me.Label152)
        Me.Panel30.Controls.Add(Me.TextBox135)
        Me.Panel30.Controls.Add(Me.Label154)
        Me.Panel30.Controls.Add(Me.TextBox136)
        Me.Panel30.Enabled = False
        Me.Panel30.Location = New System.Drawing.Point(4, 22)
        Me.Panel30.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(356, 378)
        Me.Panel30.TabIndex = 87
        '
        'TextBox126
        '
        Me.TextBox126.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox126.Location = New System.Drawing.Point(84, 254)
        Me.TextBox126.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox126.Name = "TextBox126"
        Me.TextBox126.Size = New System.Drawing.Size(267, 22)
        Me.TextBox126.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 257)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 17)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Titolo"
        '
        'TextBox128
        '
        Me.TextBox128.Enabled = False
        Me.TextBox128.Location = New System.Drawing.Point(84, 222)
        Me.TextBox128.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox128.Name = "TextBox128"
        Me.TextBox128.Size = New System.Drawing.Size(267, 22)
        Me.TextBox128.TabIndex = 38
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(8, 225)
        Me.Label100.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(68, 17)
        Me.Label100.TabIndex = 37
        Me.Label100.Text = "Cognome"
        '
        'TextBox130
        '
        Me.TextBox130.Enabled = False
        Me.TextBox130.Location = New System.Drawing.Point(84, 190)
        Me.TextBox130.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox130.Name = "TextBox130"
        Me.TextBox130.Size = New System.Drawing.Size(267, 22)
        Me.TextBox130.TabIndex = 36
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(29, 193)
        Me.Label146.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(45, 17)
        Me.Label146.TabIndex = 35
        Me.Label146.Text = "Nome"
        '
        'TextBox131
        '
        Me.TextBox131.Location = New System.Drawing.Point(117, 158)
        Me.TextBox131.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox131.Name = "TextBox131"
        Me.TextBox131.Size = New System.Drawing.Size(233, 22)
        Me.TextBox131.TabIndex = 34
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(8, 161)
        Me.Label147.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(106, 17)
        Me.Label147.TabIndex = 33
        Me.Label147.Text = "Denominazione"
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.RadioButton9)
        Me.Panel31.Controls.Add(Me.RadioButton10)
        Me.Panel31.Location = New System.Drawing.Point(85, 121)
        Me.Panel31.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(227, 30)
        Me.Panel31.TabIndex = 32
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Checked = True
        Me.RadioButton9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton9.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton9.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton9.TabIndex = 26
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Persona Giuridica"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton10.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton10.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton10.TabIndex = 27
        Me.RadioButton10.Text = "Persona Fisica"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.ForeColor = System.Drawing.Color.Blue
        Me.Label148.Location = New System.Drawing.Point(5, 126)
        Me.Label148.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(76, 17)
        Me.Label148.TabIndex = 31
        Me.Label148.Text = "Anagrafica"
        '
        'TextBox132
        '
        Me.TextBox132.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox132.Location = New System.Drawing.Point(117, 89)
        Me.TextBox132.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox132.MaxLength = 16
        Me.TextBox132.Name = "TextBox132"
        Me.TextBox132.Size = New System.Drawing.Size(233, 22)
        Me.TextBox132.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 289)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 17)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Cod EORI"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(8, 92)
        Me.Label149.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(99, 17)
        Me.Label149.TabIndex = 28
        Me.Label149.Text = "Codice Fiscale"
        '
        'TextBox133
        '
        Me.TextBox133.Location = New System.Drawing.Point(84, 57)
        Me.TextBox133.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox133.Name = "TextBox133"
        Me.TextBox133.Size = New System.Drawing.Size(267, 22)
        Me.TextBox133.TabIndex = 27
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(8, 60)
        Me.Label150.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(68, 17)
        Me.Label150.TabIndex = 26
        Me.Label150.Text = "ID Codice"
        '
        'TextBox134
        '
        Me.TextBox134.Location = New System.Drawing.Point(144, 25)
        Me.TextBox134.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox134.Name = "TextBox134"
        Me.TextBox134.ReadOnly = True
        Me.TextBox134.Size = New System.Drawing.Size(207, 22)
        Me.TextBox134.TabIndex = 25
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(8, 321)
        Me.Label153.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(132, 17)
        Me.Label153.TabIndex = 43
        Me.Label153.Text = "Num Licenza Guida"
        '
        'TextBox124
        '
        Me.TextBox124.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox124.Location = New System.Drawing.Point(84, 286)
        Me.TextBox124.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox124.MaxLength = 255
        Me.TextBox124.Name = "TextBox124"
        Me.TextBox124.Size = New System.Drawing.Size(267, 22)
        Me.TextBox124.TabIndex = 42
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(8, 28)
        Me.Label151.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(65, 17)
        Me.Label151.TabIndex = 22
        Me.Label151.Text = "ID Paese"
        '
        'ComboBox17
        '
        Me.ComboBox17.FormattingEnabled = True
        Me.ComboBox17.Location = New System.Drawing.Point(84, 25)
        Me.ComboBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox17.TabIndex = 23
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.ForeColor = System.Drawing.Color.Blue
        Me.Label152.Location = New System.Drawing.Point(1, 2)
        Me.Label152.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(94, 17)
        Me.Label152.TabIndex = 21
        Me.Label152.Text = "ID FIscale IVA"
        '
        'TextBox135
        '
        Me.TextBox135.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox135.Location = New System.Drawing.Point(144, 318)
        Me.TextBox135.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox135.MaxLength = 255
        Me.TextBox135.Name = "TextBox135"
        Me.TextBox135.Size = New System.Drawing.Size(207, 22)
        Me.TextBox135.TabIndex = 44
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(21, 353)
        Me.Label154.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(115, 17)
        Me.Label154.TabIndex = 45
        Me.Label154.Text = "Mezzo Trasporto"
        '
        'TextBox136
        '
        Me.TextBox136.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox136.Location = New System.Drawing.Point(144, 350)
        Me.TextBox136.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox136.MaxLength = 255
        Me.TextBox136.Name = "TextBox136"
        Me.TextBox136.Size = New System.Drawing.Size(207, 22)
        Me.TextBox136.TabIndex = 46
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox20.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox20.Location = New System.Drawing.Point(76, 1)
        Me.CheckBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(181, 21)
        Me.CheckBox20.TabIndex = 86
        Me.CheckBox20.Text = "Dati Trasporto (Vettore)"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'Panel51
        '
        Me.Panel51.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel51.Controls.Add(Me.Panel18)
        Me.Panel51.Controls.Add(Me.CheckBox19)
        Me.Panel51.Location = New System.Drawing.Point(4, 4)
        Me.Panel51.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(357, 141)
        Me.Panel51.TabIndex = 46
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel18.Controls.Add(Me.Button54)
        Me.Panel18.Controls.Add(Me.DateTimePicker12)
        Me.Panel18.Controls.Add(Me.ComboBox64)
        Me.Panel18.Controls.Add(Me.Button8)
        Me.Panel18.Controls.Add(Me.Label61)
        Me.Panel18.Controls.Add(Me.TextBox127)
        Me.Panel18.Controls.Add(Me.Label90)
        Me.Panel18.Controls.Add(Me.Label145)
        Me.Panel18.Controls.Add(Me.TextBox129)
        Me.Panel18.Enabled = False
        Me.Panel18.Location = New System.Drawing.Point(4, 30)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(347, 105)
        Me.Panel18.TabIndex = 85
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(175, 38)
        Me.Button54.Margin = New System.Windows.Forms.Padding(4)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(168, 28)
        Me.Button54.TabIndex = 136
        Me.Button54.Text = "<-   Rif. tutte le linee"
        Me.Button54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button54.UseVisualStyleBackColor = True
        '
        'DateTimePicker12
        '
        Me.DateTimePicker12.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker12.Location = New System.Drawing.Point(319, 5)
        Me.DateTimePicker12.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker12.Name = "DateTimePicker12"
        Me.DateTimePicker12.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker12.TabIndex = 135
        '
        'ComboBox64
        '
        Me.ComboBox64.FormattingEnabled = True
        Me.ComboBox64.Location = New System.Drawing.Point(107, 38)
        Me.ComboBox64.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox64.Name = "ComboBox64"
        Me.ComboBox64.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox64.TabIndex = 103
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(12, 70)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(331, 28)
        Me.Button8.TabIndex = 96
        Me.Button8.Text = "Aggiungi Dati DDT"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(5, 42)
        Me.Label61.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(97, 17)
        Me.Label61.TabIndex = 76
        Me.Label61.Text = "Rif Num Linea"
        '
        'TextBox127
        '
        Me.TextBox127.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox127.Location = New System.Drawing.Point(213, 5)
        Me.TextBox127.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox127.Name = "TextBox127"
        Me.TextBox127.Size = New System.Drawing.Size(97, 22)
        Me.TextBox127.TabIndex = 75
        Me.TextBox127.Text = "AAAA-MM-GG"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(175, 9)
        Me.Label90.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(38, 17)
        Me.Label90.TabIndex = 74
        Me.Label90.Text = "Data"
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(5, 9)
        Me.Label145.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(70, 17)
        Me.Label145.TabIndex = 71
        Me.Label145.Text = "Num DDT"
        '
        'TextBox129
        '
        Me.TextBox129.Location = New System.Drawing.Point(84, 5)
        Me.TextBox129.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox129.Name = "TextBox129"
        Me.TextBox129.Size = New System.Drawing.Size(81, 22)
        Me.TextBox129.TabIndex = 70
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox19.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox19.Location = New System.Drawing.Point(112, 4)
        Me.CheckBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(88, 21)
        Me.CheckBox19.TabIndex = 84
        Me.CheckBox19.Text = "Dati DDT"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel32)
        Me.Panel1.Location = New System.Drawing.Point(352, 149)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(377, 403)
        Me.Panel1.TabIndex = 12
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel32.Controls.Add(Me.DateTimePicker16)
        Me.Panel32.Controls.Add(Me.DateTimePicker15)
        Me.Panel32.Controls.Add(Me.DateTimePicker14)
        Me.Panel32.Controls.Add(Me.CheckBox49)
        Me.Panel32.Controls.Add(Me.Panel109)
        Me.Panel32.Controls.Add(Me.ComboBox25)
        Me.Panel32.Controls.Add(Me.Label206)
        Me.Panel32.Controls.Add(Me.Button18)
        Me.Panel32.Controls.Add(Me.TextBox142)
        Me.Panel32.Controls.Add(Me.TextBox146)
        Me.Panel32.Controls.Add(Me.Label164)
        Me.Panel32.Controls.Add(Me.Label160)
        Me.Panel32.Controls.Add(Me.TextBox141)
        Me.Panel32.Controls.Add(Me.Label159)
        Me.Panel32.Controls.Add(Me.TextBox140)
        Me.Panel32.Controls.Add(Me.Label158)
        Me.Panel32.Controls.Add(Me.TextBox139)
        Me.Panel32.Controls.Add(Me.Label157)
        Me.Panel32.Controls.Add(Me.TextBox138)
        Me.Panel32.Controls.Add(Me.Label155)
        Me.Panel32.Controls.Add(Me.TextBox144)
        Me.Panel32.Controls.Add(Me.Label156)
        Me.Panel32.Controls.Add(Me.Label162)
        Me.Panel32.Controls.Add(Me.TextBox137)
        Me.Panel32.Controls.Add(Me.TextBox143)
        Me.Panel32.Controls.Add(Me.Label161)
        Me.Panel32.Enabled = False
        Me.Panel32.Location = New System.Drawing.Point(16, 6)
        Me.Panel32.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(355, 391)
        Me.Panel32.TabIndex = 84
        '
        'DateTimePicker16
        '
        Me.DateTimePicker16.CustomFormat = "yyyy-MM-ddTHH:mm:ss"
        Me.DateTimePicker16.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker16.Location = New System.Drawing.Point(324, 326)
        Me.DateTimePicker16.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker16.Name = "DateTimePicker16"
        Me.DateTimePicker16.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker16.TabIndex = 138
        '
        'DateTimePicker15
        '
        Me.DateTimePicker15.CustomFormat = "yyyy-MM-ddTHH:mm:ss"
        Me.DateTimePicker15.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker15.Location = New System.Drawing.Point(313, 106)
        Me.DateTimePicker15.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker15.Name = "DateTimePicker15"
        Me.DateTimePicker15.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker15.TabIndex = 137
        '
        'DateTimePicker14
        '
        Me.DateTimePicker14.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker14.Location = New System.Drawing.Point(259, 138)
        Me.DateTimePicker14.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker14.Name = "DateTimePicker14"
        Me.DateTimePicker14.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker14.TabIndex = 136
        '
        'CheckBox49
        '
        Me.CheckBox49.AutoSize = True
        Me.CheckBox49.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox49.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox49.Location = New System.Drawing.Point(5, 169)
        Me.CheckBox49.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Size = New System.Drawing.Size(63, 21)
        Me.CheckBox49.TabIndex = 102
        Me.CheckBox49.Text = "Resa"
    End Sub
End Class
