Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentDatiRiferimento()
        Label215.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label215.Name = "Label215"
        Label215.Size = New System.Drawing.Size(92, 17)
        Label215.TabIndex = 130
        Label215.Text = "Esigibilità IVA"
        '
        'ComboBox29
        '
        ComboBox29.FormattingEnabled = True
        ComboBox29.Location = New System.Drawing.Point(104, 100)
        ComboBox29.Margin = New System.Windows.Forms.Padding(4)
        ComboBox29.Name = "ComboBox29"
        ComboBox29.Size = New System.Drawing.Size(47, 24)
        ComboBox29.TabIndex = 131
        '
        'TextBox182
        '
        TextBox182.Location = New System.Drawing.Point(256, 68)
        TextBox182.Margin = New System.Windows.Forms.Padding(4)
        TextBox182.Name = "TextBox182"
        TextBox182.ReadOnly = True
        TextBox182.Size = New System.Drawing.Size(73, 22)
        TextBox182.TabIndex = 129
        TextBox182.Text = "0.00"
        TextBox182.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label214
        '
        Label214.AutoSize = True
        Label214.Location = New System.Drawing.Point(195, 71)
        Label214.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label214.Name = "Label214"
        Label214.Size = New System.Drawing.Size(57, 17)
        Label214.TabIndex = 128
        Label214.Text = "Imposta"
        '
        'TextBox181
        '
        TextBox181.Enabled = False
        TextBox181.Location = New System.Drawing.Point(85, 68)
        TextBox181.Margin = New System.Windows.Forms.Padding(4)
        TextBox181.Name = "TextBox181"
        TextBox181.Size = New System.Drawing.Size(84, 22)
        TextBox181.TabIndex = 127
        TextBox181.Text = "0.00"
        TextBox181.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label213
        '
        Label213.AutoSize = True
        Label213.Location = New System.Drawing.Point(5, 71)
        Label213.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label213.Name = "Label213"
        Label213.Size = New System.Drawing.Size(71, 17)
        Label213.TabIndex = 126
        Label213.Text = "Imponibile"
        '
        'TextBox180
        '
        TextBox180.Location = New System.Drawing.Point(256, 36)
        TextBox180.Margin = New System.Windows.Forms.Padding(4)
        TextBox180.Name = "TextBox180"
        TextBox180.Size = New System.Drawing.Size(73, 22)
        TextBox180.TabIndex = 125
        TextBox180.Text = "0.00"
        TextBox180.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label212
        '
        Label212.AutoSize = True
        Label212.Location = New System.Drawing.Point(183, 39)
        Label212.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label212.Name = "Label212"
        Label212.Size = New System.Drawing.Size(71, 17)
        Label212.TabIndex = 124
        Label212.Text = "Arrottond."
        '
        'TextBox178
        '
        TextBox178.Location = New System.Drawing.Point(205, 4)
        TextBox178.Margin = New System.Windows.Forms.Padding(4)
        TextBox178.Name = "TextBox178"
        TextBox178.ReadOnly = True
        TextBox178.Size = New System.Drawing.Size(124, 22)
        TextBox178.TabIndex = 123
        '
        'Label210
        '
        Label210.AutoSize = True
        Label210.Location = New System.Drawing.Point(145, 7)
        Label210.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label210.Name = "Label210"
        Label210.Size = New System.Drawing.Size(51, 17)
        Label210.TabIndex = 122
        Label210.Text = "Natura"
        '
        'TextBox179
        '
        TextBox179.Location = New System.Drawing.Point(85, 4)
        TextBox179.Margin = New System.Windows.Forms.Padding(4)
        TextBox179.Name = "TextBox179"
        TextBox179.ReadOnly = True
        TextBox179.Size = New System.Drawing.Size(47, 22)
        TextBox179.TabIndex = 119
        TextBox179.Text = "0.00"
        TextBox179.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label211
        '
        Label211.AutoSize = True
        Label211.Location = New System.Drawing.Point(15, 7)
        Label211.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label211.Name = "Label211"
        Label211.Size = New System.Drawing.Size(60, 17)
        Label211.TabIndex = 118
        Label211.Text = "Aliq. IVA"
        '
        'TextBox177
        '
        TextBox177.Enabled = False
        TextBox177.Location = New System.Drawing.Point(85, 36)
        TextBox177.Margin = New System.Windows.Forms.Padding(4)
        TextBox177.Name = "TextBox177"
        TextBox177.Size = New System.Drawing.Size(84, 22)
        TextBox177.TabIndex = 71
        TextBox177.Text = "0.00"
        TextBox177.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label209
        '
        Label209.AutoSize = True
        Label209.Location = New System.Drawing.Point(3, 39)
        Label209.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label209.Name = "Label209"
        Label209.Size = New System.Drawing.Size(79, 17)
        Label209.TabIndex = 70
        Label209.Text = "Spese Acc."
        '
        'Label208
        '
        Label208.AutoSize = True
        Label208.ForeColor = System.Drawing.Color.Blue
        Label208.Location = New System.Drawing.Point(3, 358)
        Label208.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label208.Name = "Label208"
        Label208.Size = New System.Drawing.Size(111, 17)
        Label208.TabIndex = 127
        Label208.Text = "Dati di Riepilogo"
        '
        'Button12
        '
        Button12.Location = New System.Drawing.Point(11, 514)
        Button12.Margin = New System.Windows.Forms.Padding(4)
        Button12.Name = "Button12"
        Button12.Size = New System.Drawing.Size(297, 28)
        Button12.TabIndex = 126
        Button12.Text = "Aggiungi Dettaglio Linea"
        Button12.UseVisualStyleBackColor = True
        '
        'TextBox167
        '
        TextBox167.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox167.Location = New System.Drawing.Point(185, 334)
        TextBox167.Margin = New System.Windows.Forms.Padding(4)
        TextBox167.Name = "TextBox167"
        TextBox167.Size = New System.Drawing.Size(152, 22)
        TextBox167.TabIndex = 123
        '
        'Label179
        '
        Label179.AutoSize = True
        Label179.ForeColor = System.Drawing.Color.Blue
        Label179.Location = New System.Drawing.Point(5, 5)
        Label179.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label179.Name = "Label179"
        Label179.Size = New System.Drawing.Size(103, 17)
        Label179.TabIndex = 16
        Label179.Text = "Dettaglio Linee"
        '
        'Label178
        '
        Label178.AutoSize = True
        Label178.Location = New System.Drawing.Point(3, 27)
        Label178.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label178.Name = "Label178"
        Label178.Size = New System.Drawing.Size(76, 17)
        Label178.TabIndex = 71
        Label178.Text = "Num Linea"
        '
        'Label189
        '
        Label189.AutoSize = True
        Label189.Location = New System.Drawing.Point(3, 337)
        Label189.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label189.Name = "Label189"
        Label189.Size = New System.Drawing.Size(187, 17)
        Label189.TabIndex = 122
        Label189.Text = "Riferimento Amministrazione"
        '
        'Label182
        '
        Label182.AutoSize = True
        Label182.Location = New System.Drawing.Point(8, 186)
        Label182.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label182.Name = "Label182"
        Label182.Size = New System.Drawing.Size(122, 17)
        Label182.TabIndex = 108
        Label182.Text = "Data Fine Periodo"
        '
        'TextBox160
        '
        TextBox160.Location = New System.Drawing.Point(93, 25)
        TextBox160.Margin = New System.Windows.Forms.Padding(4)
        TextBox160.Name = "TextBox160"
        TextBox160.ReadOnly = True
        TextBox160.Size = New System.Drawing.Size(47, 22)
        TextBox160.TabIndex = 70
        '
        'TextBox161
        '
        TextBox161.BackColor = System.Drawing.SystemColors.Window
        TextBox161.Location = New System.Drawing.Point(144, 182)
        TextBox161.Margin = New System.Windows.Forms.Padding(4)
        TextBox161.Name = "TextBox161"
        TextBox161.Size = New System.Drawing.Size(97, 22)
        TextBox161.TabIndex = 109
        TextBox161.Text = "AAAA-MM-GG"
        '
        'TextBox159
        '
        TextBox159.BackColor = System.Drawing.SystemColors.Window
        TextBox159.Location = New System.Drawing.Point(144, 150)
        TextBox159.Margin = New System.Windows.Forms.Padding(4)
        TextBox159.Name = "TextBox159"
        TextBox159.Size = New System.Drawing.Size(97, 22)
        TextBox159.TabIndex = 107
        TextBox159.Text = "AAAA-MM-GG"
        '
        'TextBox110
        '
        TextBox110.Location = New System.Drawing.Point(237, 54)
        TextBox110.Margin = New System.Windows.Forms.Padding(4)
        TextBox110.Name = "TextBox110"
        TextBox110.ReadOnly = True
        TextBox110.Size = New System.Drawing.Size(100, 22)
        TextBox110.TabIndex = 70
        '
        'Label173
        '
        Label173.AutoSize = True
        Label173.Location = New System.Drawing.Point(1, 58)
        Label173.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label173.Name = "Label173"
        Label173.Size = New System.Drawing.Size(177, 17)
        Label173.TabIndex = 96
        Label173.Text = "Tipo Cessione Prestazione"
        '
        'Label183
        '
        Label183.AutoSize = True
        Label183.Location = New System.Drawing.Point(7, 218)
        Label183.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label183.Name = "Label183"
        Label183.Size = New System.Drawing.Size(105, 17)
        Label183.TabIndex = 110
        Label183.Text = "Prezzo Unitario"
        '
        'Label190
        '
        Label190.AutoSize = True
        Label190.Location = New System.Drawing.Point(153, 283)
        Label190.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label190.Name = "Label190"
        Label190.Size = New System.Drawing.Size(51, 17)
        Label190.TabIndex = 120
        Label190.Text = "Natura"
        '
        'Label181
        '
        Label181.AutoSize = True
        Label181.Location = New System.Drawing.Point(8, 154)
        Label181.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label181.Name = "Label181"
        Label181.Size = New System.Drawing.Size(127, 17)
        Label181.TabIndex = 106
        Label181.Text = "Data Inizio Periodo"
        '
        'ComboBox19
        '
        ComboBox19.FormattingEnabled = True
        ComboBox19.Location = New System.Drawing.Point(179, 54)
        ComboBox19.Margin = New System.Windows.Forms.Padding(4)
        ComboBox19.Name = "ComboBox19"
        ComboBox19.Size = New System.Drawing.Size(49, 24)
        ComboBox19.TabIndex = 97
        '
        'TextBox162
        '
        TextBox162.Location = New System.Drawing.Point(117, 214)
        TextBox162.Margin = New System.Windows.Forms.Padding(4)
        TextBox162.Name = "TextBox162"
        TextBox162.Size = New System.Drawing.Size(220, 22)
        TextBox162.TabIndex = 111
        TextBox162.Text = "0.00"
        TextBox162.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBox22
        '
        ComboBox22.FormattingEnabled = True
        ComboBox22.Location = New System.Drawing.Point(73, 308)
        ComboBox22.Margin = New System.Windows.Forms.Padding(4)
        ComboBox22.Name = "ComboBox22"
        ComboBox22.Size = New System.Drawing.Size(67, 24)
        ComboBox22.TabIndex = 119
        '
        'TextBox158
        '
        TextBox158.Enabled = False
        TextBox158.Location = New System.Drawing.Point(213, 118)
        TextBox158.Margin = New System.Windows.Forms.Padding(4)
        TextBox158.Name = "TextBox158"
        TextBox158.Size = New System.Drawing.Size(124, 22)
        TextBox158.TabIndex = 105
        '
        'Label191
        '
        Label191.AutoSize = True
        Label191.Location = New System.Drawing.Point(5, 313)
        Label191.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label191.Name = "Label191"
        Label191.Size = New System.Drawing.Size(61, 17)
        Label191.TabIndex = 118
        Label191.Text = "Ritenuta"
        '
        'Label177
        '
        Label177.AutoSize = True
        Label177.Location = New System.Drawing.Point(129, 122)
        Label177.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label177.Name = "Label177"
        Label177.Size = New System.Drawing.Size(76, 17)
        Label177.TabIndex = 104
        Label177.Text = "Un. misura"
        '
        'TextBox166
        '
        TextBox166.Location = New System.Drawing.Point(75, 278)
        TextBox166.Margin = New System.Windows.Forms.Padding(4)
        TextBox166.Name = "TextBox166"
        TextBox166.Size = New System.Drawing.Size(65, 22)
        TextBox166.TabIndex = 117
        TextBox166.Text = "0.00"
        TextBox166.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox157
        '
        TextBox157.Location = New System.Drawing.Point(52, 118)
        TextBox157.Margin = New System.Windows.Forms.Padding(4)
        TextBox157.Name = "TextBox157"
        TextBox157.Size = New System.Drawing.Size(68, 22)
        TextBox157.TabIndex = 103
        TextBox157.Text = "0.00"
        TextBox157.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label175
        '
        Label175.AutoSize = True
        Label175.Location = New System.Drawing.Point(4, 90)
        Label175.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label175.Name = "Label175"
        Label175.Size = New System.Drawing.Size(82, 17)
        Label175.TabIndex = 100
        Label175.Text = "Descrizione"
        '
        'Label187
        '
        Label187.AutoSize = True
        Label187.Location = New System.Drawing.Point(7, 250)
        Label187.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label187.Name = "Label187"
        Label187.Size = New System.Drawing.Size(96, 17)
        Label187.TabIndex = 114
        Label187.Text = "Prezzo Totale"
        '
        'Label188
        '
        Label188.AutoSize = True
        Label188.Location = New System.Drawing.Point(4, 282)
        Label188.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label188.Name = "Label188"
        Label188.Size = New System.Drawing.Size(60, 17)
        Label188.TabIndex = 116
        Label188.Text = "Aliq. IVA"
        '
        'Label176
        '
        Label176.AutoSize = True
        Label176.Location = New System.Drawing.Point(3, 122)
        Label176.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label176.Name = "Label176"
        Label176.Size = New System.Drawing.Size(35, 17)
        Label176.TabIndex = 102
        Label176.Text = "Q.tà"
        '
        'TextBox156
        '
        TextBox156.Location = New System.Drawing.Point(99, 86)
        TextBox156.Margin = New System.Windows.Forms.Padding(4)
        TextBox156.Name = "TextBox156"
        TextBox156.Size = New System.Drawing.Size(239, 22)
        TextBox156.TabIndex = 101
        '
        'TextBox165
        '
        TextBox165.Location = New System.Drawing.Point(117, 246)
        TextBox165.Margin = New System.Windows.Forms.Padding(4)
        TextBox165.Name = "TextBox165"
        TextBox165.ReadOnly = True
        TextBox165.Size = New System.Drawing.Size(220, 22)
        TextBox165.TabIndex = 115
        TextBox165.Text = "0.00"
        TextBox165.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage12
        '
        TabPage12.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        TabPage12.Controls.Add(Panel50)
        TabPage12.Controls.Add(Panel24)
        TabPage12.Controls.Add(Panel19)
        TabPage12.Controls.Add(Panel49)
        TabPage12.Controls.Add(Panel48)
        TabPage12.Controls.Add(Panel47)
        TabPage12.Controls.Add(Panel39)
        TabPage12.Location = New System.Drawing.Point(4, 25)
        TabPage12.Margin = New System.Windows.Forms.Padding(4)
        TabPage12.Name = "TabPage12"
        TabPage12.Size = New System.Drawing.Size(740, 563)
        TabPage12.TabIndex = 6
        TabPage12.Text = "Dati Riferimento"
        '
        'Panel50
        '
        Panel50.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel50.Controls.Add(Panel7)
        Panel50.Controls.Add(CheckBox18)
        Panel50.Location = New System.Drawing.Point(376, 345)
        Panel50.Margin = New System.Windows.Forms.Padding(4)
        Panel50.Name = "Panel50"
        Panel50.Size = New System.Drawing.Size(357, 100)
        Panel50.TabIndex = 46
        '
        'Panel7
        '
        Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel7.Controls.Add(Button7)
        Panel7.Controls.Add(TextBox123)
        Panel7.Controls.Add(Label1)
        Panel7.Enabled = False
        Panel7.Location = New System.Drawing.Point(4, 25)
        Panel7.Margin = New System.Windows.Forms.Padding(4)
        Panel7.Name = "Panel7"
        Panel7.Size = New System.Drawing.Size(347, 69)
        Panel7.TabIndex = 83
        '
        'Button7
        '
        Button7.Location = New System.Drawing.Point(7, 33)
        Button7.Margin = New System.Windows.Forms.Padding(4)
        Button7.Name = "Button7"
        Button7.Size = New System.Drawing.Size(336, 28)
        Button7.TabIndex = 95
        Button7.Text = "Aggiungi Dati SAL"
        Button7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button7.UseVisualStyleBackColor = True
        '
        'TextBox123
        '
        TextBox123.Location = New System.Drawing.Point(136, 4)
        TextBox123.Margin = New System.Windows.Forms.Padding(4)
        TextBox123.Name = "TextBox123"
        TextBox123.Size = New System.Drawing.Size(205, 22)
        TextBox123.TabIndex = 81
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(13, 7)
        Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(115, 17)
        Label1.TabIndex = 80
        Label1.Text = "Riferimento Fase"
        '
        'CheckBox18
        '
        CheckBox18.AutoSize = True
        CheckBox18.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        CheckBox18.ForeColor = System.Drawing.Color.Blue
        CheckBox18.Location = New System.Drawing.Point(4, 4)
        CheckBox18.Margin = New System.Windows.Forms.Padding(4)
        CheckBox18.Name = "CheckBox18"
        CheckBox18.Size = New System.Drawing.Size(85, 21)
        CheckBox18.TabIndex = 82
        CheckBox18.Text = "Dati SAL"
        CheckBox18.UseVisualStyleBackColor = True
        '
        'Panel24
        '
        Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel24.Controls.Add(Panel29)
        Panel24.Controls.Add(CheckBox17)
        Panel24.Location = New System.Drawing.Point(376, 174)
        Panel24.Margin = New System.Windows.Forms.Padding(4)
        Panel24.Name = "Panel24"
        Panel24.Size = New System.Drawing.Size(357, 163)
        Panel24.TabIndex = 10
        '
        'Panel29
        '
        Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel29.Controls.Add(DateTimePicker10)
        Panel29.Controls.Add(ComboBox59)
        Panel29.Controls.Add(Button6)
        Panel29.Controls.Add(TextBox117)
        Panel29.Controls.Add(Label139)
        Panel29.Controls.Add(TextBox118)
        Panel29.Controls.Add(Label140)
        Panel29.Controls.Add(TextBox119)
        Panel29.Controls.Add(Label141)
        Panel29.Controls.Add(TextBox120)
        Panel29.Controls.Add(Label142)
        Panel29.Controls.Add(TextBox121)
        Panel29.Controls.Add(Label143)
        Panel29.Controls.Add(Label144)
        Panel29.Enabled = False
        Panel29.Location = New System.Drawing.Point(4, 25)
        Panel29.Margin = New System.Windows.Forms.Padding(4)
        Panel29.Name = "Panel29"
        Panel29.Size = New System.Drawing.Size(347, 132)
        Panel29.TabIndex = 12
        '
        'DateTimePicker10
        '
        DateTimePicker10.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        DateTimePicker10.Location = New System.Drawing.Point(152, 39)
        DateTimePicker10.Margin = New System.Windows.Forms.Padding(4)
        DateTimePicker10.Name = "DateTimePicker10"
        DateTimePicker10.Size = New System.Drawing.Size(23, 22)
        DateTimePicker10.TabIndex = 134
        '
        'ComboBox59
        '
        ComboBox59.FormattingEnabled = True
        ComboBox59.Location = New System.Drawing.Point(79, 6)
        ComboBox59.Margin = New System.Windows.Forms.Padding(4)
        ComboBox59.Name = "ComboBox59"
        ComboBox59.Size = New System.Drawing.Size(64, 24)
        ComboBox59.TabIndex = 98
        '
        'Button6
        '
        Button6.Location = New System.Drawing.Point(4, 98)
        Button6.Margin = New System.Windows.Forms.Padding(4)
        Button6.Name = "Button6"
        Button6.Size = New System.Drawing.Size(339, 28)
        Button6.TabIndex = 95
        Button6.Text = "Aggiungi Dati Fatture Collegate"
        Button6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button6.UseVisualStyleBackColor = True
        '
        'TextBox117
        '
        TextBox117.Location = New System.Drawing.Point(257, 68)
        TextBox117.Margin = New System.Windows.Forms.Padding(4)
        TextBox117.Name = "TextBox117"
        TextBox117.Size = New System.Drawing.Size(84, 22)
        TextBox117.TabIndex = 81
        '
        'Label139
        '
        Label139.AutoSize = True
        Label139.Location = New System.Drawing.Point(193, 71)
        Label139.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label139.Name = "Label139"
        Label139.Size = New System.Drawing.Size(60, 17)
        Label139.TabIndex = 80
        Label139.Text = "Cod CIG"
        '
        'TextBox118
        '
        TextBox118.Location = New System.Drawing.Point(71, 69)
        TextBox118.Margin = New System.Windows.Forms.Padding(4)
        TextBox118.Name = "TextBox118"
        TextBox118.Size = New System.Drawing.Size(72, 22)
        TextBox118.TabIndex = 79
        '
        'Label140
        '
        Label140.AutoSize = True
        Label140.Location = New System.Drawing.Point(3, 71)
        Label140.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label140.Name = "Label140"
        Label140.Size = New System.Drawing.Size(65, 17)
        Label140.TabIndex = 78
        Label140.Text = "Cod CUP"
        '
        'TextBox119
        '
        TextBox119.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox119.Location = New System.Drawing.Point(257, 36)
        TextBox119.Margin = New System.Windows.Forms.Padding(4)
        TextBox119.Name = "TextBox119"
        TextBox119.Size = New System.Drawing.Size(84, 22)
        TextBox119.TabIndex = 77
        '
        'Label141
        '
        Label141.AutoSize = True
        Label141.Location = New System.Drawing.Point(191, 39)
        Label141.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label141.Name = "Label141"
        Label141.Size = New System.Drawing.Size(67, 17)
        Label141.TabIndex = 76
        Label141.Text = "Num Item"
        '
        'TextBox120
        '
        TextBox120.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox120.Location = New System.Drawing.Point(45, 38)
        TextBox120.Margin = New System.Windows.Forms.Padding(4)
        TextBox120.Name = "TextBox120"
        TextBox120.Size = New System.Drawing.Size(97, 22)
        TextBox120.TabIndex = 75
        TextBox120.Text = "AAAA-MM-GG"
        '
        'Label142
        '
        Label142.AutoSize = True
        Label142.Location = New System.Drawing.Point(4, 41)
        Label142.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label142.Name = "Label142"
        Label142.Size = New System.Drawing.Size(38, 17)
        Label142.TabIndex = 74
        Label142.Text = "Data"
        '
        'TextBox121
        '
        TextBox121.Location = New System.Drawing.Point(257, 4)
        TextBox121.Margin = New System.Windows.Forms.Padding(4)
        TextBox121.Name = "TextBox121"
        TextBox121.Size = New System.Drawing.Size(84, 22)
        TextBox121.TabIndex = 73
        TextBox121.Text = "AAAA-NN"
        '
        'Label143
        '
        Label143.AutoSize = True
        Label143.Location = New System.Drawing.Point(200, 7)
        Label143.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label143.Name = "Label143"
        Label143.Size = New System.Drawing.Size(50, 17)
        Label143.TabIndex = 72
        Label143.Text = "ID Doc"
        '
        'Label144
        '
        Label144.AutoSize = True
        Label144.Location = New System.Drawing.Point(4, 7)
        Label144.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label144.Name = "Label144"
        Label144.Size = New System.Drawing.Size(76, 17)
        Label144.TabIndex = 71
        Label144.Text = "Num Linea"
        '
        'CheckBox17
        '
        CheckBox17.AutoSize = True
        CheckBox17.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        CheckBox17.ForeColor = System.Drawing.Color.Blue
        CheckBox17.Location = New System.Drawing.Point(4, 6)
        CheckBox17.Margin = New System.Windows.Forms.Padding(4)
        CheckBox17.Name = "CheckBox17"
        CheckBox17.Size = New System.Drawing.Size(167, 21)
        CheckBox17.TabIndex = 11
        CheckBox17.Text = "Dati Fatture Collegate"
        CheckBox17.UseVisualStyleBackColor = True
        '
        'Panel19
        '
        Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel19.Controls.Add(Panel55)
        Panel19.Controls.Add(CheckBox26)
        Panel19.Location = New System.Drawing.Point(376, 453)
        Panel19.Margin = New System.Windows.Forms.Padding(4)
        Panel19.Name = "Panel19"
        Panel19.Size = New System.Drawing.Size(358, 104)
        Panel19.TabIndex = 8
        '
        'Panel55
        '
        Panel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel55.Controls.Add(DateTimePicker11)
        Panel55.Controls.Add(Button19)
        Panel55.Controls.Add(TextBox185)
        Panel55.Controls.Add(Label218)
        Panel55.Controls.Add(TextBox187)
        Panel55.Controls.Add(Label220)
        Panel55.Enabled = False
        Panel55.Location = New System.Drawing.Point(4, 23)
        Panel55.Margin = New System.Windows.Forms.Padding(4)
        Panel55.Name = "Panel55"
        Panel55.Size = New System.Drawing.Size(347, 74)
        Panel55.TabIndex = 6
        '
        'DateTimePicker11
        '
        DateTimePicker11.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        DateTimePicker11.Location = New System.Drawing.Point(147, 9)
        DateTimePicker11.Margin = New System.Windows.Forms.Padding(4)
        DateTimePicker11.Name = "DateTimePicker11"
        DateTimePicker11.Size = New System.Drawing.Size(23, 22)
        DateTimePicker11.TabIndex = 134
        '
        'Button19
        '
        Button19.Location = New System.Drawing.Point(5, 41)
        Button19.Margin = New System.Windows.Forms.Padding(4)
        Button19.Name = "Button19"
        Button19.Size = New System.Drawing.Size(337, 28)
        Button19.TabIndex = 95
        Button19.Text = "Aggiungi Dati Veicoli"
        Button19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button19.UseVisualStyleBackColor = True
        '
        'TextBox185
        '
        TextBox185.Location = New System.Drawing.Point(272, 9)
        TextBox185.Margin = New System.Windows.Forms.Padding(4)
        TextBox185.Name = "TextBox185"
        TextBox185.Size = New System.Drawing.Size(69, 22)
        TextBox185.TabIndex = 79
        '
        'Label218
        '
        Label218.AutoSize = True
        Label218.Location = New System.Drawing.Point(177, 12)
        Label218.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label218.Name = "Label218"
        Label218.Size = New System.Drawing.Size(94, 17)
        Label218.TabIndex = 78
        Label218.Text = "Tot. Percorso"
        '
        'TextBox187
        '
        TextBox187.BackColor = System.Drawing.SystemColors.Window
        TextBox187.Location = New System.Drawing.Point(40, 9)
        TextBox187.Margin = New System.Windows.Forms.Padding(4)
        TextBox187.Name = "TextBox187"
        TextBox187.Size = New System.Drawing.Size(97, 22)
        TextBox187.TabIndex = 75
        TextBox187.Text = "AAAA-MM-GG"
        '
        'Label220
        '
        Label220.AutoSize = True
        Label220.Location = New System.Drawing.Point(1, 12)
        Label220.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label220.Name = "Label220"
        Label220.Size = New System.Drawing.Size(38, 17)
        Label220.TabIndex = 74
        Label220.Text = "Data"
        '
        'CheckBox26
        '
        CheckBox26.AutoSize = True
        CheckBox26.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        CheckBox26.ForeColor = System.Drawing.Color.Blue
        CheckBox26.Location = New System.Drawing.Point(4, 4)
        CheckBox26.Margin = New System.Windows.Forms.Padding(4)
        CheckBox26.Name = "CheckBox26"
        CheckBox26.Size = New System.Drawing.Size(100, 21)
        CheckBox26.TabIndex = 5
        CheckBox26.Text = "Dati Veicoli"
        CheckBox26.UseVisualStyleBackColor = True
        '
        'Panel49
        '
        Panel49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel49.Controls.Add(Panel27)
        Panel49.Controls.Add(CheckBox15)
        Panel49.Location = New System.Drawing.Point(4, 345)
        Panel49.Margin = New System.Windows.Forms.Padding(4)
        Panel49.Name = "Panel49"
        Panel49.Size = New System.Drawing.Size(363, 161)
        Panel49.TabIndex = 46
        '
        'Panel27
        '
        Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel27.Controls.Add(DateTimePicker8)
        Panel27.Controls.Add(ComboBox60)
        Panel27.Controls.Add(Button4)
        Panel27.Controls.Add(TextBox105)
        Panel27.Controls.Add(Label127)
        Panel27.Controls.Add(TextBox106)
        Panel27.Controls.Add(Label128)
        Panel27.Controls.Add(TextBox107)
        Panel27.Controls.Add(Label129)
        Panel27.Controls.Add(TextBox108)
        Panel27.Controls.Add(Label130)
        Panel27.Controls.Add(TextBox109)
        Panel27.Controls.Add(Label131)
        Panel27.Controls.Add(Label132)
        Panel27.Enabled = False
        Panel27.Location = New System.Drawing.Point(4, 22)
        Panel27.Margin = New System.Windows.Forms.Padding(4)
        Panel27.Name = "Panel27"
        Panel27.Size = New System.Drawing.Size(353, 132)
        Panel27.TabIndex = 8
        '
        'DateTimePicker8
        '
        DateTimePicker8.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        DateTimePicker8.Location = New System.Drawing.Point(152, 38)
        DateTimePicker8.Margin = New System.Windows.Forms.Padding(4)
        DateTimePicker8.Name = "DateTimePicker8"
        DateTimePicker8.Size = New System.Drawing.Size(23, 22)
        DateTimePicker8.TabIndex = 133
        '
        'ComboBox60
        '
        ComboBox60.FormattingEnabled = True
        ComboBox60.Location = New System.Drawing.Point(79, 6)
        ComboBox60.Margin = New System.Windows.Forms.Padding(4)
        ComboBox60.Name = "ComboBox60"
        ComboBox60.Size = New System.Drawing.Size(64, 24)
        ComboBox60.TabIndex = 97
        '
        'Button4
        '
        Button4.Location = New System.Drawing.Point(4, 98)
        Button4.Margin = New System.Windows.Forms.Padding(4)
        Button4.Name = "Button4"
        Button4.Size = New System.Drawing.Size(345, 28)
        Button4.TabIndex = 95
        Button4.Text = "Aggiungi Dati Convenzione"
        Button4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button4.UseVisualStyleBackColor = True
        '
        'TextBox105
        '
        TextBox105.Location = New System.Drawing.Point(264, 70)
        TextBox105.Margin = New System.Windows.Forms.Padding(4)
        TextBox105.Name = "TextBox105"
        TextBox105.Size = New System.Drawing.Size(84, 22)
        TextBox105.TabIndex = 81
        '
        'Label127
        '
        Label127.AutoSize = True
        Label127.Location = New System.Drawing.Point(200, 74)
        Label127.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(60, 17)
        Label127.TabIndex = 80
        Label127.Text = "Cod CIG"
        '
        'TextBox106
        '
        TextBox106.Location = New System.Drawing.Point(68, 69)
        TextBox106.Margin = New System.Windows.Forms.Padding(4)
        TextBox106.Name = "TextBox106"
        TextBox106.Size = New System.Drawing.Size(75, 22)
        TextBox106.TabIndex = 79
        '
        'Label128
        '
        Label128.AutoSize = True
        Label128.Location = New System.Drawing.Point(1, 74)
        Label128.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label128.Name = "Label128"
        Label128.Size = New System.Drawing.Size(65, 17)
        Label128.TabIndex = 78
        Label128.Text = "Cod CUP"
        '
        'TextBox107
        '
        TextBox107.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox107.Location = New System.Drawing.Point(264, 37)
        TextBox107.Margin = New System.Windows.Forms.Padding(4)
        TextBox107.Name = "TextBox107"
        TextBox107.Size = New System.Drawing.Size(84, 22)
        TextBox107.TabIndex = 77
        '
        'Label129
        '
        Label129.AutoSize = True
        Label129.Location = New System.Drawing.Point(197, 41)
        Label129.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label129.Name = "Label129"
        Label129.Size = New System.Drawing.Size(67, 17)
        Label129.TabIndex = 76
        Label129.Text = "Num Item"
        '
        'TextBox108
        '
        TextBox108.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox108.Location = New System.Drawing.Point(45, 38)
        TextBox108.Margin = New System.Windows.Forms.Padding(4)
        TextBox108.Name = "TextBox108"
        TextBox108.Size = New System.Drawing.Size(97, 22)
        TextBox108.TabIndex = 75
        TextBox108.Text = "AAAA-MM-GG"
        '
        'Label130
        '
        Label130.AutoSize = True
        Label130.Location = New System.Drawing.Point(3, 43)
        Label130.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label130.Name = "Label130"
        Label130.Size = New System.Drawing.Size(38, 17)
        Label130.TabIndex = 74
        Label130.Text = "Data"
        '
        'TextBox109
        '
        TextBox109.Location = New System.Drawing.Point(264, 5)
        TextBox109.Margin = New System.Windows.Forms.Padding(4)
        TextBox109.Name = "TextBox109"
        TextBox109.Size = New System.Drawing.Size(84, 22)
        TextBox109.TabIndex = 73
        TextBox109.Text = "AAAA-NN"
        '
        'Label131
        '
        Label131.AutoSize = True
        Label131.Location = New System.Drawing.Point(207, 9)
        Label131.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label131.Name = "Label131"
        Label131.Size = New System.Drawing.Size(50, 17)
        Label131.TabIndex = 72
        Label131.Text = "ID Doc"
        '
        'Label132
        '
        Label132.AutoSize = True
        Label132.Location = New System.Drawing.Point(3, 10)
        Label132.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label132.Name = "Label132"
        Label132.Size = New System.Drawing.Size(76, 17)
        Label132.TabIndex = 71
        Label132.Text = "Num Linea"
        '
        'CheckBox15
        '
        CheckBox15.AutoSize = True
        CheckBox15.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        CheckBox15.ForeColor = System.Drawing.Color.Blue
        CheckBox15.Location = New System.Drawing.Point(4, 4)
        CheckBox15.Margin = New System.Windows.Forms.Padding(4)
        CheckBox15.Name = "CheckBox15"
        CheckBox15.Size = New System.Drawing.Size(141, 21)
        CheckBox15.TabIndex = 7
        CheckBox15.Text = "Dati Convenzione"
        CheckBox15.UseVisualStyleBackColor = True
        '
        'Panel48
        '
        Panel48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel48.Controls.Add(Panel28)
        Panel48.Controls.Add(CheckBox16)
        Panel48.Location = New System.Drawing.Point(376, 4)
        Panel48.Margin = New System.Windows.Forms.Padding(4)
        Panel48.Name = "Panel48"
        Panel48.Size = New System.Drawing.Size(357, 162)
        Panel48.TabIndex = 45
        '
        'Panel28
        '
        Panel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Panel28.Controls.Add(DateTimePicker9)
        Panel28.Controls.Add(ComboBox57)
        Panel28.Controls.Add(Button5)
        Panel28.Controls.Add(TextBox111)
        Panel28.Controls.Add(Label133)
        Panel28.Controls.Add(TextBox112)
        Panel28.Controls.Add(Label134)
        Panel28.Controls.Add(TextBox113)
        Panel28.Controls.Add(Label135)
        Panel28.Controls.Add(TextBox114)
        Panel28.Controls.Add(Label136)
        Panel28.Controls.Add(TextBox115)
        Panel28.Controls.Add(Label137)
        Panel28.Controls.Add(Label138)
        Panel28.Enabled = False
        Panel28.Location = New System.Drawing.Point(4, 20)
        Panel28.Margin = New System.Windows.Forms.Padding(4)
        Panel28.Name = "Panel28"
        Panel28.Size = New System.Drawing.Size(347, 132)
        Panel28.TabIndex = 10
        '
        'DateTimePicker9
        '
        DateTimePicker9.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        DateTimePicker9.Location = New System.Drawing.Point(152, 38)
        DateTimePicker9.Margin = New System.Windows.Forms.Padding(4)
        DateTimePicker9.Name = "DateTimePicker9"
        DateTimePicker9.Size = New System.Drawing.Size(23, 22)
        DateTimePicker9.TabIndex = 134
        '
        'ComboBox57
        '
        ComboBox57.FormattingEnabled = True
        ComboBox57.Location = New System.Drawing.Point(79, 5)
        ComboBox57.Margin = New System.Windows.Forms.Padding(4)
        ComboBox57.Name = "ComboBox57"
        ComboBox57.Size = New System.Drawing.Size(64, 24)
        ComboBox57.TabIndex = 97
        '
        'Button5
        '
        Button5.Location = New System.Drawing.Point(4, 98)
        Button5.Margin = New System.Windows.Forms.Padding(4)
        Button5.Name = "Button5"
        Button5.Size = New System.Drawing.Size(339, 28)
        Button5.TabIndex = 95
        Button5.Text = "Aggiungi Dati Ricezione"
        Button5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Button5.UseVisualStyleBackColor = True
        '
        'TextBox111
        '
        TextBox111.Location = New System.Drawing.Point(257, 69)
        TextBox111.Margin = New System.Windows.Forms.Padding(4)
        TextBox111.Name = "TextBox111"
        TextBox111.Size = New System.Drawing.Size(84, 22)
        TextBox111.TabIndex = 81
        '
        'Label133
        '
        Label133.AutoSize = True
        Label133.Location = New System.Drawing.Point(193, 73)
        Label133.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label133.Name = "Label133"
        Label133.Size = New System.Drawing.Size(60, 17)
        Label133.TabIndex = 80
        Label133.Text = "Cod CIG"
        '
        'TextBox112
        '
        TextBox112.Location = New System.Drawing.Point(71, 69)
        TextBox112.Margin = New System.Windows.Forms.Padding(4)
        TextBox112.Name = "TextBox112"
        TextBox112.Size = New System.Drawing.Size(72, 22)
        TextBox112.TabIndex = 79
        '
        'Label134
        '
        Label134.AutoSize = True
        Label134.Location = New System.Drawing.Point(3, 71)
        Label134.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label134.Name = "Label134"
        Label134.Size = New System.Drawing.Size(65, 17)
        Label134.TabIndex = 78
        Label134.Text = "Cod CUP"
        '
        'TextBox113
        '
        TextBox113.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox113.Location = New System.Drawing.Point(257, 37)
        TextBox113.Margin = New System.Windows.Forms.Padding(4)
        TextBox113.Name = "TextBox113"
        TextBox113.Size = New System.Drawing.Size(84, 22)
        TextBox113.TabIndex = 77
        '
        'Label135
        '
        Label135.AutoSize = True
        Label135.Location = New System.Drawing.Point(191, 41)
        Label135.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Label135.Name = "Label135"
        Label135.Size = New System.Drawing.Size(67, 17)
        Label135.TabIndex = 76
        Label135.Text = "Num Item"
        '
        'TextBox114
        '
        TextBox114.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox114.Location = New System.Drawing.Point(45, 38)
    End Sub

End Class
