Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabProntuario()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SchedaPaziente))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        '
        'Button89
        '
        Me.Button89.Size = New System.Drawing.Size(93, 49)
        Me.Button89.TabIndex = 27
        Me.Button89.Text = "CERCA"
        Me.Button89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button89.UseVisualStyleBackColor = False
        '
        'DataGridViewPatologie
        '
        Me.DataGridViewPatologie.AllowUserToAddRows = False
        Me.DataGridViewPatologie.AllowUserToDeleteRows = False
        Me.DataGridViewPatologie.AllowUserToResizeColumns = False
        Me.DataGridViewPatologie.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewPatologie.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPatologie.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewPatologie.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewPatologie.Location = New System.Drawing.Point(28, 72)
        Me.DataGridViewPatologie.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewPatologie.Name = "DataGridViewPatologie"
        Me.DataGridViewPatologie.RowHeadersVisible = False
        Me.DataGridViewPatologie.RowTemplate.Height = 24
        Me.DataGridViewPatologie.Size = New System.Drawing.Size(303, 513)
        Me.DataGridViewPatologie.TabIndex = 26
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn7.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn8.HeaderText = "Patologia"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 96
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn9.HeaderText = ""
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.LightGray
        Me.TabPage11.Controls.Add(Me.Label141)
        Me.TabPage11.Controls.Add(Me.Button98)
        Me.TabPage11.Controls.Add(Me.Button99)
        Me.TabPage11.Controls.Add(Me.Button100)
        Me.TabPage11.Controls.Add(Me.Label143)
        Me.TabPage11.Controls.Add(Me.TextBoxIDProntuario)
        Me.TabPage11.Controls.Add(Me.TextBoxProntuario)
        Me.TabPage11.Controls.Add(Me.TextBoxRicercaProntuario)
        Me.TabPage11.Controls.Add(Me.CheckBoxRicercaProntuario)
        Me.TabPage11.Controls.Add(Me.Button97)
        Me.TabPage11.Controls.Add(Me.DataGridViewProntuario)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(1243, 741)
        Me.TabPage11.TabIndex = 2
        Me.TabPage11.Text = "PRONTUARIO"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(563, 57)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(21, 17)
        Me.Label141.TabIndex = 46
        Me.Label141.Text = "ID"
        '
        'Button98
        '
        Me.Button98.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button98.Location = New System.Drawing.Point(1028, 203)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(75, 44)
        Me.Button98.TabIndex = 41
        Me.Button98.Text = "Elimina"
        Me.Button98.UseVisualStyleBackColor = False
        '
        'Button99
        '
        Me.Button99.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button99.Location = New System.Drawing.Point(683, 203)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(75, 44)
        Me.Button99.TabIndex = 43
        Me.Button99.Text = "Modifica"
        Me.Button99.UseVisualStyleBackColor = False
        '
        'Button100
        '
        Me.Button100.BackColor = System.Drawing.Color.White
        Me.Button100.Location = New System.Drawing.Point(599, 203)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(75, 44)
        Me.Button100.TabIndex = 40
        Me.Button100.Text = "Inserisci"
        Me.Button100.UseVisualStyleBackColor = False
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(547, 85)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(44, 17)
        Me.Label143.TabIndex = 38
        Me.Label143.Text = "Testo"
        '
        'TextBoxIDProntuario
        '
        Me.TextBoxIDProntuario.Location = New System.Drawing.Point(599, 54)
        Me.TextBoxIDProntuario.Name = "TextBoxIDProntuario"
        Me.TextBoxIDProntuario.ReadOnly = True
        Me.TextBoxIDProntuario.Size = New System.Drawing.Size(75, 22)
        Me.TextBoxIDProntuario.TabIndex = 42
        Me.TextBoxIDProntuario.Text = "0"
        '
        'TextBoxProntuario
        '
        Me.TextBoxProntuario.Location = New System.Drawing.Point(599, 82)
        Me.TextBoxProntuario.Multiline = True
        Me.TextBoxProntuario.Name = "TextBoxProntuario"
        Me.TextBoxProntuario.Size = New System.Drawing.Size(504, 115)
        Me.TextBoxProntuario.TabIndex = 39
        '
        'TextBoxRicercaProntuario
        '
        Me.TextBoxRicercaProntuario.Location = New System.Drawing.Point(121, 15)
        Me.TextBoxRicercaProntuario.Name = "TextBoxRicercaProntuario"
        Me.TextBoxRicercaProntuario.Size = New System.Drawing.Size(292, 22)
        Me.TextBoxRicercaProntuario.TabIndex = 33
        '
        'CheckBoxRicercaProntuario
        '
        Me.CheckBoxRicercaProntuario.AutoSize = True
        Me.CheckBoxRicercaProntuario.Location = New System.Drawing.Point(12, 16)
        Me.CheckBoxRicercaProntuario.Name = "CheckBoxRicercaProntuario"
        Me.CheckBoxRicercaProntuario.Size = New System.Drawing.Size(104, 21)
        Me.CheckBoxRicercaProntuario.TabIndex = 32
        Me.CheckBoxRicercaProntuario.Text = "Descrizione"
        Me.CheckBoxRicercaProntuario.UseVisualStyleBackColor = True
        '
        'Button97
        '
        Me.Button97.BackColor = System.Drawing.SystemColors.Control
        Me.Button97.Image = CType(resources.GetObject("Button97.Image"), System.Drawing.Image)
        Me.Button97.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button97.Location = New System.Drawing.Point(420, 15)
        Me.Button97.Margin = New System.Windows.Forms.Padding(4)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(93, 31)
        Me.Button97.TabIndex = 31
        Me.Button97.Text = "CERCA"
        Me.Button97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button97.UseVisualStyleBackColor = False
        '
        'DataGridViewProntuario
        '
        Me.DataGridViewProntuario.AllowUserToAddRows = False
        Me.DataGridViewProntuario.AllowUserToDeleteRows = False
        Me.DataGridViewProntuario.AllowUserToResizeColumns = False
        Me.DataGridViewProntuario.BackgroundColor = System.Drawing.Color.White
        Me.DataGridViewProntuario.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProntuario.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewProntuario.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewProntuario.Location = New System.Drawing.Point(12, 54)
        Me.DataGridViewProntuario.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridViewProntuario.Name = "DataGridViewProntuario"
        Me.DataGridViewProntuario.RowHeadersVisible = False
        Me.DataGridViewProntuario.RowTemplate.Height = 24
        Me.DataGridViewProntuario.Size = New System.Drawing.Size(501, 536)
        Me.DataGridViewProntuario.TabIndex = 30
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Farmaco"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 92
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'TabPage12
        '
        Me.TabPage12.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.TabPage12.Controls.Add(Me.Button115)
        Me.TabPage12.Controls.Add(Me.Panel36)
        Me.TabPage12.Controls.Add(Me.Panel35)
        Me.TabPage12.Controls.Add(Me.Panel34)
        Me.TabPage12.Controls.Add(Me.Panel33)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(1243, 741)
        Me.TabPage12.TabIndex = 3
        Me.TabPage12.Text = "TIMBRI"
        '
        'Button115
        '
        Me.Button115.Location = New System.Drawing.Point(149, 6)
        Me.Button115.Name = "Button115"
        Me.Button115.Size = New System.Drawing.Size(150, 27)
        Me.Button115.TabIndex = 673
        Me.Button115.Text = "Copia su tutti"
        Me.Button115.UseVisualStyleBackColor = True
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.Color.Ivory
        Me.Panel36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel36.Controls.Add(Me.Label156)
        Me.Panel36.Controls.Add(Me.CheckBoxStampaTimbro4)
        Me.Panel36.Controls.Add(Me.Button114)
        Me.Panel36.Controls.Add(Me.TextBoxStampaTimbro4)
        Me.Panel36.Location = New System.Drawing.Point(867, 39)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(275, 221)
        Me.Panel36.TabIndex = 672
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(8, 11)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(194, 17)
        Me.Label156.TabIndex = 670
        Me.Label156.Text = "STAMPA VISITA ORTOTTICA"
        '
        'CheckBoxStampaTimbro4
        '
        Me.CheckBoxStampaTimbro4.AutoSize = True
        Me.CheckBoxStampaTimbro4.Checked = True
        Me.CheckBoxStampaTimbro4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStampaTimbro4.Location = New System.Drawing.Point(8, 42)
        Me.CheckBoxStampaTimbro4.Name = "CheckBoxStampaTimbro4"
        Me.CheckBoxStampaTimbro4.Size = New System.Drawing.Size(158, 21)
        Me.CheckBoxStampaTimbro4.TabIndex = 1
        Me.CheckBoxStampaTimbro4.Text = "Timbro Prestampato"
        Me.CheckBoxStampaTimbro4.UseVisualStyleBackColor = True
        '
        'Button114
        '
        Me.Button114.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button114.Location = New System.Drawing.Point(105, 147)
        Me.Button114.Name = "Button114"
        Me.Button114.Size = New System.Drawing.Size(155, 60)
        Me.Button114.TabIndex = 669
        Me.Button114.Text = "Salva Timbro"
        Me.Button114.UseVisualStyleBackColor = False
        '
        'TextBoxStampaTimbro4
        '
        Me.TextBoxStampaTimbro4.Location = New System.Drawing.Point(8, 69)
        Me.TextBoxStampaTimbro4.Multiline = True
        Me.TextBoxStampaTimbro4.Name = "TextBoxStampaTimbro4"
        Me.TextBoxStampaTimbro4.Size = New System.Drawing.Size(252, 72)
        Me.TextBoxStampaTimbro4.TabIndex = 2
        Me.TextBoxStampaTimbro4.Text = "                  Dott. Mario Bianchi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           Medico Chirurgo Speciali" & _
            "sta in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          Oftalmologia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           O.M. X" & _
            "X n°0000 P.I. xxxxxxxxxxx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.Ivory
        Me.Panel35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel35.Controls.Add(Me.Label155)
        Me.Panel35.Controls.Add(Me.CheckBoxStampaTimbro3)
        Me.Panel35.Controls.Add(Me.Button113)
        Me.Panel35.Controls.Add(Me.TextBoxStampaTimbro3)
        Me.Panel35.Location = New System.Drawing.Point(586, 39)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(275, 221)
        Me.Panel35.TabIndex = 672
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(8, 11)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(169, 17)
        Me.Label155.TabIndex = 670
        Me.Label155.Text = "STAMPA PRESCRIZIONE"
        '
        'CheckBoxStampaTimbro3
        '
        Me.CheckBoxStampaTimbro3.AutoSize = True
        Me.CheckBoxStampaTimbro3.Checked = True
        Me.CheckBoxStampaTimbro3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStampaTimbro3.Location = New System.Drawing.Point(8, 42)
        Me.CheckBoxStampaTimbro3.Name = "CheckBoxStampaTimbro3"
        Me.CheckBoxStampaTimbro3.Size = New System.Drawing.Size(158, 21)
        Me.CheckBoxStampaTimbro3.TabIndex = 1
        Me.CheckBoxStampaTimbro3.Text = "Timbro Prestampato"
        Me.CheckBoxStampaTimbro3.UseVisualStyleBackColor = True
        '
        'Button113
        '
        Me.Button113.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button113.Location = New System.Drawing.Point(105, 147)
        Me.Button113.Name = "Button113"
        Me.Button113.Size = New System.Drawing.Size(155, 60)
        Me.Button113.TabIndex = 669
        Me.Button113.Text = "Salva Timbro"
        Me.Button113.UseVisualStyleBackColor = False
        '
        'TextBoxStampaTimbro3
        '
        Me.TextBoxStampaTimbro3.Location = New System.Drawing.Point(8, 69)
        Me.TextBoxStampaTimbro3.Multiline = True
        Me.TextBoxStampaTimbro3.Name = "TextBoxStampaTimbro3"
        Me.TextBoxStampaTimbro3.Size = New System.Drawing.Size(252, 72)
        Me.TextBoxStampaTimbro3.TabIndex = 2
        Me.TextBoxStampaTimbro3.Text = "                  Dott. Mario Bianchi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           Medico Chirurgo Speciali" & _
            "sta in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          Oftalmologia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           O.M. X" & _
            "X n°0000 P.I. xxxxxxxxxxx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.Ivory
        Me.Panel34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel34.Controls.Add(Me.Label154)
        Me.Panel34.Controls.Add(Me.CheckBoxStampaTimbro2)
        Me.Panel34.Controls.Add(Me.Button112)
        Me.Panel34.Controls.Add(Me.TextBoxStampaTimbro2)
        Me.Panel34.Location = New System.Drawing.Point(305, 39)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(275, 221)
        Me.Panel34.TabIndex = 672
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(8, 11)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(192, 17)
        Me.Label154.TabIndex = 670
        Me.Label154.Text = "STAMPA ESAME OBIETTIVO"
        '
        'CheckBoxStampaTimbro2
        '
        Me.CheckBoxStampaTimbro2.AutoSize = True
        Me.CheckBoxStampaTimbro2.Checked = True
        Me.CheckBoxStampaTimbro2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStampaTimbro2.Location = New System.Drawing.Point(8, 42)
        Me.CheckBoxStampaTimbro2.Name = "CheckBoxStampaTimbro2"
        Me.CheckBoxStampaTimbro2.Size = New System.Drawing.Size(158, 21)
        Me.CheckBoxStampaTimbro2.TabIndex = 1
        Me.CheckBoxStampaTimbro2.Text = "Timbro Prestampato"
        Me.CheckBoxStampaTimbro2.UseVisualStyleBackColor = True
        '
        'Button112
        '
        Me.Button112.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button112.Location = New System.Drawing.Point(105, 147)
        Me.Button112.Name = "Button112"
        Me.Button112.Size = New System.Drawing.Size(155, 60)
        Me.Button112.TabIndex = 669
        Me.Button112.Text = "Salva Timbro"
        Me.Button112.UseVisualStyleBackColor = False
        '
        'TextBoxStampaTimbro2
        '
        Me.TextBoxStampaTimbro2.Location = New System.Drawing.Point(8, 69)
        Me.TextBoxStampaTimbro2.Multiline = True
        Me.TextBoxStampaTimbro2.Name = "TextBoxStampaTimbro2"
        Me.TextBoxStampaTimbro2.Size = New System.Drawing.Size(252, 72)
        Me.TextBoxStampaTimbro2.TabIndex = 2
        Me.TextBoxStampaTimbro2.Text = "                  Dott. Mario Bianchi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           Medico Chirurgo Speciali" & _
            "sta in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          Oftalmologia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           O.M. X" & _
            "X n°0000 P.I. xxxxxxxxxxx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.Ivory
        Me.Panel33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel33.Controls.Add(Me.Label153)
        Me.Panel33.Controls.Add(Me.CheckBoxStampaTimbro)
        Me.Panel33.Controls.Add(Me.Button107)
        Me.Panel33.Controls.Add(Me.TextBoxStampaTimbro)
        Me.Panel33.Location = New System.Drawing.Point(24, 39)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(275, 221)
        Me.Panel33.TabIndex = 671
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(8, 11)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(156, 17)
        Me.Label153.TabIndex = 670
        Me.Label153.Text = "STAMPA REFRAZIONE"
        '
        'CheckBoxStampaTimbro
        '
        Me.CheckBoxStampaTimbro.AutoSize = True
        Me.CheckBoxStampaTimbro.Checked = True
        Me.CheckBoxStampaTimbro.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxStampaTimbro.Location = New System.Drawing.Point(8, 42)
        Me.CheckBoxStampaTimbro.Name = "CheckBoxStampaTimbro"
        Me.CheckBoxStampaTimbro.Size = New System.Drawing.Size(158, 21)
        Me.CheckBoxStampaTimbro.TabIndex = 1
        Me.CheckBoxStampaTimbro.Text = "Timbro Prestampato"
        Me.CheckBoxStampaTimbro.UseVisualStyleBackColor = True
        '
        'Button107
        '
        Me.Button107.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button107.Location = New System.Drawing.Point(105, 147)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(155, 60)
        Me.Button107.TabIndex = 669
        Me.Button107.Text = "Salva Timbro"
        Me.Button107.UseVisualStyleBackColor = False
        '
        'TextBoxStampaTimbro
        '
        Me.TextBoxStampaTimbro.Location = New System.Drawing.Point(8, 69)
        Me.TextBoxStampaTimbro.Multiline = True
        Me.TextBoxStampaTimbro.Name = "TextBoxStampaTimbro"
        Me.TextBoxStampaTimbro.Size = New System.Drawing.Size(252, 72)
        Me.TextBoxStampaTimbro.TabIndex = 2
        Me.TextBoxStampaTimbro.Text = "                  Dott. Mario Bianchi" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           Medico Chirurgo Speciali" & _
            "sta in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                          Oftalmologia" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           O.M. X" & _
            "X n°0000 P.I. xxxxxxxxxxx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPage13
        '
        Me.TabPage13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage13.Controls.Add(Me.Button121)
        Me.TabPage13.Controls.Add(Me.Panel41)
        Me.TabPage13.Location = New System.Drawing.Point(4, 25)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(1243, 741)
        Me.TabPage13.TabIndex = 4
        Me.TabPage13.Text = "OPZIONI SISTEMA"
        '
        'Button121
        '
        Me.Button121.Location = New System.Drawing.Point(1097, 19)
        Me.Button121.Name = "Button121"
        Me.Button121.Size = New System.Drawing.Size(120, 98)
        Me.Button121.TabIndex = 1
        Me.Button121.Text = "SALVA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OPZIONI"
        Me.Button121.UseVisualStyleBackColor = True
        '
        'Panel41
        '
        Me.Panel41.BackColor = System.Drawing.Color.White
        Me.Panel41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel41.Controls.Add(Me.RadioButton12)
        Me.Panel41.Controls.Add(Me.RadioButton11)
        Me.Panel41.Controls.Add(Me.Label131)
        Me.Panel41.Location = New System.Drawing.Point(14, 19)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(670, 44)
        Me.Panel41.TabIndex = 0
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(557, 11)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(50, 21)
        Me.RadioButton12.TabIndex = 2
        Me.RadioButton12.Text = "NO"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Checked = True
        Me.RadioButton11.Location = New System.Drawing.Point(456, 11)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(41, 21)
        Me.RadioButton11.TabIndex = 1
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "SI"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(14, 11)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(319, 17)
        Me.Label131.TabIndex = 0
        Me.Label131.Text = "Si desidera visualizzare il Visus delle lenti in uso?"
        '
        'Button101
        '
        Me.Button101.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button101.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button101.Image = CType(resources.GetObject("Button101.Image"), System.Drawing.Image)
        Me.Button101.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button101.Location = New System.Drawing.Point(1051, 5)
        Me.Button101.Margin = New System.Windows.Forms.Padding(4)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(225, 117)
        Me.Button101.TabIndex = 656
        Me.Button101.Text = "Stampa" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Refrazione - Esame Obiettivo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "Altri Esami - Visita Ortitticca" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Prescrizione"
        Me.Button101.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button101.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button101)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.CheckBox11)
        Me.Panel1.Controls.Add(Me.Button25)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.TextBox51)
        Me.Panel1.Controls.Add(Me.TextBox54)
        Me.Panel1.Controls.Add(Me.Label66)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label65)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TextBoxIDCliente)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1284, 132)
        Me.Panel1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(749, 95)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(291, 29)
        Me.Button2.TabIndex = 556
        Me.Button2.Text = "Salva Modifiche Anagrafica"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.UseVisualStyleBackColor = False
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox11.Enabled = False
        Me.CheckBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox11.Location = New System.Drawing.Point(749, 66)
        Me.CheckBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(83, 21)
        Me.CheckBox11.TabIndex = 555
        Me.CheckBox11.Text = "Privacy"
        Me.CheckBox11.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.Image = CType(resources.GetObject("Button25.Image"), System.Drawing.Image)
        Me.Button25.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button25.Location = New System.Drawing.Point(840, 63)
        Me.Button25.Margin = New System.Windows.Forms.Padding(4)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(200, 27)
        Me.Button25.TabIndex = 554
        Me.Button25.Text = "Stampa Privacy"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(738, 4)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 17)
        Me.Label10.TabIndex = 553
        Me.Label10.Text = "Note"
        '
        'TextBox9
        '
        Me.TextBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(784, 4)
        Me.TextBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox9.MaxLength = 1000
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox9.Size = New System.Drawing.Size(256, 54)
        Me.TextBox9.TabIndex = 552
        Me.TextBox9.Tag = "10"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(114, 4)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.MaxLength = 100
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(245, 22)
        Me.TextBox1.TabIndex = 529
        Me.TextBox1.Tag = "1"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(469, 5)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.MaxLength = 100
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(251, 22)
        Me.TextBox2.TabIndex = 530
        Me.TextBox2.Tag = "2"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(114, 36)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.MaxLength = 100
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(245, 22)
        Me.TextBox3.TabIndex = 531
        Me.TextBox3.Tag = "3"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(114, 68)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox5.MaxLength = 50
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(245, 22)
        Me.TextBox5.TabIndex = 533
        Me.TextBox5.Tag = "6"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(469, 67)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox6.MaxLength = 50
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(251, 22)
        Me.TextBox6.TabIndex = 534
        Me.TextBox6.Tag = "7"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(114, 100)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox7.MaxLength = 50
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(245, 22)
        Me.TextBox7.TabIndex = 535
        Me.TextBox7.Tag = "8"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(469, 98)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(251, 22)
        Me.DateTimePicker1.TabIndex = 532
        Me.DateTimePicker1.Tag = "9"
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(469, 35)
        Me.TextBox51.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox51.MaxLength = 50
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(168, 22)
        Me.TextBox51.TabIndex = 549
        Me.TextBox51.Tag = "4"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(671, 35)
        Me.TextBox54.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox54.MaxLength = 50
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(48, 22)
        Me.TextBox54.TabIndex = 550
        Me.TextBox54.Tag = "5"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label66.Location = New System.Drawing.Point(646, 39)
        Me.Label66.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(24, 17)
        Me.Label66.TabIndex = 551
        Me.Label66.Text = "N°"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(416, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 17)
        Me.Label2.TabIndex = 539
        Me.Label2.Text = "Nome"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(400, 71)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 17)
        Me.Label6.TabIndex = 543
        Me.Label6.Text = "Cellulare"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(433, 39)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(28, 17)
        Me.Label65.TabIndex = 548
        Me.Label65.Text = "Via"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(44, 8)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 17)
        Me.Label9.TabIndex = 538
        Me.Label9.Text = "Cognome"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(367, 102)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 17)
        Me.Label4.TabIndex = 541
        Me.Label4.Text = "Data di nascita"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(50, 72)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 17)
        Me.Label5.TabIndex = 542
        Me.Label5.Text = "Telefono"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(44, 105)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 17)
        Me.Label7.TabIndex = 544
        Me.Label7.Text = "Cod. Fisc."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(9, 39)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 17)
        Me.Label3.TabIndex = 540
        Me.Label3.Text = "Città (domicilio)"
        '
        'TextBoxIDCliente
        '
        Me.TextBoxIDCliente.Location = New System.Drawing.Point(13, 8)
        Me.TextBoxIDCliente.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxIDCliente.Name = "TextBoxIDCliente"
        Me.TextBoxIDCliente.Size = New System.Drawing.Size(42, 22)
        Me.TextBoxIDCliente.TabIndex = 547
        Me.TextBoxIDCliente.Visible = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SchedaPaziente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1308, 1033)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SchedaPaziente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Scheda Paziente"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.DataGridViewCurva_tonometrica_OD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewCurva_tonometrica_OS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        CType(Me.NumericUpDownGiorni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownVolte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownGocce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        CType(Me.PictureBoxINSAllegato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxAllegato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewAllegati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        CType(Me.NumericUpDownGiorniCampoPrecompilato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownVolteCampoPrecompilato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownGocceCampoPrecompilato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewPrecompilati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage10.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        CType(Me.NumericUpDownGiorniPatologia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownVoltePatologia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownGoccePatologia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        CType(Me.DataGridViewPatologie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        CType(Me.DataGridViewProntuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage12.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
