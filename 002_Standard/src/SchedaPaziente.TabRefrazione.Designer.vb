Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabRefrazione()
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ComboBoxRefrazione)
        Me.TabPage2.Controls.Add(Me.DateTimePickerDataRefrazione)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "REFRAZIONE"
        '
        'Button93
        '
        Me.Button93.BackColor = System.Drawing.Color.Silver
        Me.Button93.Location = New System.Drawing.Point(1028, 45)
        Me.Button93.Name = "Button93"
        Me.Button93.Size = New System.Drawing.Size(130, 27)
        Me.Button93.TabIndex = 585
        Me.Button93.Text = "Reset"
        Me.Button93.UseVisualStyleBackColor = False
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(8, 710)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(38, 17)
        Me.Label130.TabIndex = 584
        Me.Label130.Text = "Note"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.RadioButtonCicloplegia)
        Me.Panel25.Controls.Add(Me.RadioButtonMiosi)
        Me.Panel25.Location = New System.Drawing.Point(1162, 459)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(102, 60)
        Me.Panel25.TabIndex = 583
        '
        'RadioButtonCicloplegia
        '
        Me.RadioButtonCicloplegia.AutoSize = True
        Me.RadioButtonCicloplegia.Location = New System.Drawing.Point(2, 32)
        Me.RadioButtonCicloplegia.Name = "RadioButtonCicloplegia"
        Me.RadioButtonCicloplegia.Size = New System.Drawing.Size(97, 21)
        Me.RadioButtonCicloplegia.TabIndex = 1
        Me.RadioButtonCicloplegia.Text = "Cicloplegia"
        Me.RadioButtonCicloplegia.UseVisualStyleBackColor = True
        '
        'RadioButtonMiosi
        '
        Me.RadioButtonMiosi.AutoSize = True
        Me.RadioButtonMiosi.Checked = True
        Me.RadioButtonMiosi.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonMiosi.Name = "RadioButtonMiosi"
        Me.RadioButtonMiosi.Size = New System.Drawing.Size(61, 21)
        Me.RadioButtonMiosi.TabIndex = 0
        Me.RadioButtonMiosi.TabStop = True
        Me.RadioButtonMiosi.Text = "Miosi"
        Me.RadioButtonMiosi.UseVisualStyleBackColor = True
        '
        'TextBoxNote_Refrazione
        '
        Me.TextBoxNote_Refrazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNote_Refrazione.Location = New System.Drawing.Point(51, 710)
        Me.TextBoxNote_Refrazione.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNote_Refrazione.MaxLength = 1000
        Me.TextBoxNote_Refrazione.Multiline = True
        Me.TextBoxNote_Refrazione.Name = "TextBoxNote_Refrazione"
        Me.TextBoxNote_Refrazione.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxNote_Refrazione.Size = New System.Drawing.Size(953, 69)
        Me.TextBoxNote_Refrazione.TabIndex = 109
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button35.Location = New System.Drawing.Point(1028, 308)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(130, 65)
        Me.Button35.TabIndex = 16
        Me.Button35.Text = "Elimina"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.White
        Me.Button7.Location = New System.Drawing.Point(1028, 459)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(130, 60)
        Me.Button7.TabIndex = 15
        Me.Button7.Text = "Copia da" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Autorefrattometria"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(1028, 393)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(130, 60)
        Me.Button6.TabIndex = 14
        Me.Button6.Text = "Copia da" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Refrazione"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(976, 16)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(28, 17)
        Me.Label50.TabIndex = 13
        Me.Label50.Text = "OS"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 16)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(29, 17)
        Me.Label49.TabIndex = 12
        Me.Label49.Text = "OD"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Lavender
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.TextBoxCHE_K2_OS)
        Me.Panel6.Controls.Add(Me.TextBoxCHE_K1_OS)
        Me.Panel6.Controls.Add(Me.Label51)
        Me.Panel6.Controls.Add(Me.Label52)
        Me.Panel6.Controls.Add(Me.Label36)
        Me.Panel6.Controls.Add(Me.TextBoxCHE_K2_OD)
        Me.Panel6.Controls.Add(Me.TextBoxCHE_K1_OD)
        Me.Panel6.Controls.Add(Me.Label43)
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Location = New System.Drawing.Point(6, 629)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(999, 66)
        Me.Panel6.TabIndex = 11
        '
        'TextBoxCHE_K2_OS
        '
        Me.TextBoxCHE_K2_OS.Location = New System.Drawing.Point(768, 35)
        Me.TextBoxCHE_K2_OS.Name = "TextBoxCHE_K2_OS"
        Me.TextBoxCHE_K2_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxCHE_K2_OS.TabIndex = 108
        Me.TextBoxCHE_K2_OS.Text = "0.00"
        Me.TextBoxCHE_K2_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxCHE_K1_OS
        '
        Me.TextBoxCHE_K1_OS.Location = New System.Drawing.Point(662, 35)
        Me.TextBoxCHE_K1_OS.Name = "TextBoxCHE_K1_OS"
        Me.TextBoxCHE_K1_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxCHE_K1_OS.TabIndex = 107
        Me.TextBoxCHE_K1_OS.Text = "0.00"
        Me.TextBoxCHE_K1_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(811, 15)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(25, 17)
        Me.Label51.TabIndex = 34
        Me.Label51.Text = "K2"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(698, 15)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(25, 17)
        Me.Label52.TabIndex = 33
        Me.Label52.Text = "K1"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 4)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(126, 17)
        Me.Label36.TabIndex = 30
        Me.Label36.Text = "CHERATOMETRIA"
        '
        'TextBoxCHE_K2_OD
        '
        Me.TextBoxCHE_K2_OD.Location = New System.Drawing.Point(327, 32)
        Me.TextBoxCHE_K2_OD.Name = "TextBoxCHE_K2_OD"
        Me.TextBoxCHE_K2_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxCHE_K2_OD.TabIndex = 106
        Me.TextBoxCHE_K2_OD.Text = "0.00"
        Me.TextBoxCHE_K2_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxCHE_K1_OD
        '
        Me.TextBoxCHE_K1_OD.Location = New System.Drawing.Point(221, 32)
        Me.TextBoxCHE_K1_OD.Name = "TextBoxCHE_K1_OD"
        Me.TextBoxCHE_K1_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxCHE_K1_OD.TabIndex = 105
        Me.TextBoxCHE_K1_OD.Text = "0.00"
        Me.TextBoxCHE_K1_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(370, 12)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(25, 17)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "K2"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(257, 12)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(25, 17)
        Me.Label44.TabIndex = 2
        Me.Label44.Text = "K1"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Lavender
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.Label124)
        Me.Panel5.Controls.Add(Me.Label125)
        Me.Panel5.Controls.Add(Me.Label126)
        Me.Panel5.Controls.Add(Me.Label127)
        Me.Panel5.Controls.Add(Me.Label128)
        Me.Panel5.Controls.Add(Me.Label129)
        Me.Panel5.Controls.Add(Me.Button83)
        Me.Panel5.Controls.Add(Me.Label35)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Asse_Cicloplegia_OD)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Asse_Miosi_OD)
        Me.Panel5.Controls.Add(Me.Label37)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Sfera_Cicloplegia_OD)
        Me.Panel5.Controls.Add(Me.Label38)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Cilindro_Cicloplegia_OD)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Cilindro_Miosi_OD)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Sfera_Miosi_OD)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Asse_Cicloplegia_OS)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Asse_Miosi_OS)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Sfera_Cicloplegia_OS)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Cilindro_Cicloplegia_OS)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Cilindro_Miosi_OS)
        Me.Panel5.Controls.Add(Me.TextBoxAUT_Sfera_Miosi_OS)
        Me.Panel5.Location = New System.Drawing.Point(6, 525)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(999, 98)
        Me.Panel5.TabIndex = 10
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(903, 22)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(39, 17)
        Me.Label124.TabIndex = 61
        Me.Label124.Text = "Asse"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(797, 22)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(55, 17)
        Me.Label125.TabIndex = 60
        Me.Label125.Text = "Cilindro"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(691, 22)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(42, 17)
        Me.Label126.TabIndex = 59
        Me.Label126.Text = "Sfera"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(356, 22)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(39, 17)
        Me.Label127.TabIndex = 58
        Me.Label127.Text = "Asse"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(250, 22)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(55, 17)
        Me.Label128.TabIndex = 57
        Me.Label128.Text = "Cilindro"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(144, 22)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(42, 17)
        Me.Label129.TabIndex = 56
        Me.Label129.Text = "Sfera"
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(426, 5)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(130, 30)
        Me.Button83.TabIndex = 48
        Me.Button83.Text = ">>> Copia >>>"
        Me.Button83.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 3)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(173, 17)
        Me.Label35.TabIndex = 30
        Me.Label35.Text = "AUTOREFRATTOMETRIA"
        '
        'TextBoxAUT_Asse_Cicloplegia_OD
        '
        Me.TextBoxAUT_Asse_Cicloplegia_OD.Location = New System.Drawing.Point(327, 69)
        Me.TextBoxAUT_Asse_Cicloplegia_OD.Name = "TextBoxAUT_Asse_Cicloplegia_OD"
        Me.TextBoxAUT_Asse_Cicloplegia_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Asse_Cicloplegia_OD.TabIndex = 101
        Me.TextBoxAUT_Asse_Cicloplegia_OD.Text = "0"
        Me.TextBoxAUT_Asse_Cicloplegia_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Asse_Miosi_OD
        '
        Me.TextBoxAUT_Asse_Miosi_OD.Location = New System.Drawing.Point(327, 41)
        Me.TextBoxAUT_Asse_Miosi_OD.Name = "TextBoxAUT_Asse_Miosi_OD"
        Me.TextBoxAUT_Asse_Miosi_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Asse_Miosi_OD.TabIndex = 95
        Me.TextBoxAUT_Asse_Miosi_OD.Text = "0"
        Me.TextBoxAUT_Asse_Miosi_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(456, 72)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(76, 17)
        Me.Label37.TabIndex = 3
        Me.Label37.Text = "Cicloplegia"
        '
        'TextBoxAUT_Sfera_Cicloplegia_OD
        '
        Me.TextBoxAUT_Sfera_Cicloplegia_OD.Location = New System.Drawing.Point(115, 69)
        Me.TextBoxAUT_Sfera_Cicloplegia_OD.Name = "TextBoxAUT_Sfera_Cicloplegia_OD"
        Me.TextBoxAUT_Sfera_Cicloplegia_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Sfera_Cicloplegia_OD.TabIndex = 99
        Me.TextBoxAUT_Sfera_Cicloplegia_OD.Text = "0.00"
        Me.TextBoxAUT_Sfera_Cicloplegia_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(472, 44)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(40, 17)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "Miosi"
        '
        'TextBoxAUT_Cilindro_Cicloplegia_OD
        '
        Me.TextBoxAUT_Cilindro_Cicloplegia_OD.Location = New System.Drawing.Point(221, 69)
        Me.TextBoxAUT_Cilindro_Cicloplegia_OD.Name = "TextBoxAUT_Cilindro_Cicloplegia_OD"
        Me.TextBoxAUT_Cilindro_Cicloplegia_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Cilindro_Cicloplegia_OD.TabIndex = 100
        Me.TextBoxAUT_Cilindro_Cicloplegia_OD.Text = "0.00"
        Me.TextBoxAUT_Cilindro_Cicloplegia_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Cilindro_Miosi_OD
        '
        Me.TextBoxAUT_Cilindro_Miosi_OD.Location = New System.Drawing.Point(221, 41)
        Me.TextBoxAUT_Cilindro_Miosi_OD.Name = "TextBoxAUT_Cilindro_Miosi_OD"
        Me.TextBoxAUT_Cilindro_Miosi_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Cilindro_Miosi_OD.TabIndex = 94
        Me.TextBoxAUT_Cilindro_Miosi_OD.Text = "0.00"
        Me.TextBoxAUT_Cilindro_Miosi_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Sfera_Miosi_OD
        '
        Me.TextBoxAUT_Sfera_Miosi_OD.Location = New System.Drawing.Point(115, 41)
        Me.TextBoxAUT_Sfera_Miosi_OD.Name = "TextBoxAUT_Sfera_Miosi_OD"
        Me.TextBoxAUT_Sfera_Miosi_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Sfera_Miosi_OD.TabIndex = 93
        Me.TextBoxAUT_Sfera_Miosi_OD.Text = "0.00"
        Me.TextBoxAUT_Sfera_Miosi_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Asse_Cicloplegia_OS
        '
        Me.TextBoxAUT_Asse_Cicloplegia_OS.Location = New System.Drawing.Point(874, 69)
        Me.TextBoxAUT_Asse_Cicloplegia_OS.Name = "TextBoxAUT_Asse_Cicloplegia_OS"
        Me.TextBoxAUT_Asse_Cicloplegia_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Asse_Cicloplegia_OS.TabIndex = 104
        Me.TextBoxAUT_Asse_Cicloplegia_OS.Text = "0"
        Me.TextBoxAUT_Asse_Cicloplegia_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Asse_Miosi_OS
        '
        Me.TextBoxAUT_Asse_Miosi_OS.Location = New System.Drawing.Point(874, 41)
        Me.TextBoxAUT_Asse_Miosi_OS.Name = "TextBoxAUT_Asse_Miosi_OS"
        Me.TextBoxAUT_Asse_Miosi_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Asse_Miosi_OS.TabIndex = 98
        Me.TextBoxAUT_Asse_Miosi_OS.Text = "0"
        Me.TextBoxAUT_Asse_Miosi_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Sfera_Cicloplegia_OS
        '
        Me.TextBoxAUT_Sfera_Cicloplegia_OS.Location = New System.Drawing.Point(662, 69)
        Me.TextBoxAUT_Sfera_Cicloplegia_OS.Name = "TextBoxAUT_Sfera_Cicloplegia_OS"
        Me.TextBoxAUT_Sfera_Cicloplegia_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Sfera_Cicloplegia_OS.TabIndex = 102
        Me.TextBoxAUT_Sfera_Cicloplegia_OS.Text = "0.00"
        Me.TextBoxAUT_Sfera_Cicloplegia_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Cilindro_Cicloplegia_OS
        '
        Me.TextBoxAUT_Cilindro_Cicloplegia_OS.Location = New System.Drawing.Point(768, 69)
        Me.TextBoxAUT_Cilindro_Cicloplegia_OS.Name = "TextBoxAUT_Cilindro_Cicloplegia_OS"
        Me.TextBoxAUT_Cilindro_Cicloplegia_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Cilindro_Cicloplegia_OS.TabIndex = 103
        Me.TextBoxAUT_Cilindro_Cicloplegia_OS.Text = "0.00"
        Me.TextBoxAUT_Cilindro_Cicloplegia_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Cilindro_Miosi_OS
        '
        Me.TextBoxAUT_Cilindro_Miosi_OS.Location = New System.Drawing.Point(768, 41)
        Me.TextBoxAUT_Cilindro_Miosi_OS.Name = "TextBoxAUT_Cilindro_Miosi_OS"
        Me.TextBoxAUT_Cilindro_Miosi_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Cilindro_Miosi_OS.TabIndex = 97
        Me.TextBoxAUT_Cilindro_Miosi_OS.Text = "0.00"
        Me.TextBoxAUT_Cilindro_Miosi_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxAUT_Sfera_Miosi_OS
        '
        Me.TextBoxAUT_Sfera_Miosi_OS.Location = New System.Drawing.Point(662, 41)
        Me.TextBoxAUT_Sfera_Miosi_OS.Name = "TextBoxAUT_Sfera_Miosi_OS"
        Me.TextBoxAUT_Sfera_Miosi_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxAUT_Sfera_Miosi_OS.TabIndex = 96
        Me.TextBoxAUT_Sfera_Miosi_OS.Text = "0.00"
        Me.TextBoxAUT_Sfera_Miosi_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lavender
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Label118)
        Me.Panel4.Controls.Add(Me.Label119)
        Me.Panel4.Controls.Add(Me.Label120)
        Me.Panel4.Controls.Add(Me.Label121)
        Me.Panel4.Controls.Add(Me.Label122)
        Me.Panel4.Controls.Add(Me.Label123)
        Me.Panel4.Controls.Add(Me.Button82)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Asse_V_OD)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Asse_M_OD)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Asse_L_OD)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Cilindro_V_OD)
        Me.Panel4.Controls.Add(Me.Label33)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Sfera_V_OD)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Sfera_M_OD)
        Me.Panel4.Controls.Add(Me.Label34)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Cilindro_M_OD)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Cilindro_L_OD)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Sfera_L_OD)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Asse_V_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Asse_M_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Asse_L_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Cilindro_V_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Sfera_V_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Sfera_M_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Cilindro_M_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Cilindro_L_OS)
        Me.Panel4.Controls.Add(Me.TextBoxLPR_Sfera_L_OS)
        Me.Panel4.Location = New System.Drawing.Point(6, 393)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(999, 126)
        Me.Panel4.TabIndex = 9
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(903, 22)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(39, 17)
        Me.Label118.TabIndex = 61
        Me.Label118.Text = "Asse"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(797, 22)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(55, 17)
        Me.Label119.TabIndex = 60
        Me.Label119.Text = "Cilindro"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(691, 22)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(42, 17)
        Me.Label120.TabIndex = 59
        Me.Label120.Text = "Sfera"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(356, 22)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(39, 17)
        Me.Label121.TabIndex = 58
        Me.Label121.Text = "Asse"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(250, 22)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(55, 17)
        Me.Label122.TabIndex = 57
        Me.Label122.Text = "Cilindro"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(144, 22)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(42, 17)
        Me.Label123.TabIndex = 56
        Me.Label123.Text = "Sfera"
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(426, 5)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(130, 30)
        Me.Button82.TabIndex = 48
        Me.Button82.Text = ">>> Copia >>>"
        Me.Button82.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(137, 17)
        Me.Label31.TabIndex = 30
        Me.Label31.Text = "LENTI PRESCRITTE"
        '
        'TextBoxLPR_Asse_V_OD
        '
        Me.TextBoxLPR_Asse_V_OD.Location = New System.Drawing.Point(327, 97)
        Me.TextBoxLPR_Asse_V_OD.Name = "TextBoxLPR_Asse_V_OD"
        Me.TextBoxLPR_Asse_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Asse_V_OD.TabIndex = 89
        Me.TextBoxLPR_Asse_V_OD.Text = "0"
        Me.TextBoxLPR_Asse_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Asse_M_OD
        '
        Me.TextBoxLPR_Asse_M_OD.Location = New System.Drawing.Point(327, 69)
        Me.TextBoxLPR_Asse_M_OD.Name = "TextBoxLPR_Asse_M_OD"
        Me.TextBoxLPR_Asse_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Asse_M_OD.TabIndex = 83
        Me.TextBoxLPR_Asse_M_OD.Text = "0"
        Me.TextBoxLPR_Asse_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(466, 100)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(46, 17)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Vicino"
        '
        'TextBoxLPR_Asse_L_OD
        '
        Me.TextBoxLPR_Asse_L_OD.Location = New System.Drawing.Point(327, 41)
        Me.TextBoxLPR_Asse_L_OD.Name = "TextBoxLPR_Asse_L_OD"
        Me.TextBoxLPR_Asse_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Asse_L_OD.TabIndex = 77
        Me.TextBoxLPR_Asse_L_OD.Text = "0"
        Me.TextBoxLPR_Asse_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Cilindro_V_OD
        '
        Me.TextBoxLPR_Cilindro_V_OD.Location = New System.Drawing.Point(221, 97)
        Me.TextBoxLPR_Cilindro_V_OD.Name = "TextBoxLPR_Cilindro_V_OD"
        Me.TextBoxLPR_Cilindro_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Cilindro_V_OD.TabIndex = 88
        Me.TextBoxLPR_Cilindro_V_OD.Text = "0.00"
        Me.TextBoxLPR_Cilindro_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(466, 72)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(46, 17)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Medio"
        '
        'TextBoxLPR_Sfera_V_OD
        '
        Me.TextBoxLPR_Sfera_V_OD.Location = New System.Drawing.Point(115, 97)
        Me.TextBoxLPR_Sfera_V_OD.Name = "TextBoxLPR_Sfera_V_OD"
        Me.TextBoxLPR_Sfera_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Sfera_V_OD.TabIndex = 87
        Me.TextBoxLPR_Sfera_V_OD.Text = "0.00"
        Me.TextBoxLPR_Sfera_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Sfera_M_OD
        '
        Me.TextBoxLPR_Sfera_M_OD.Location = New System.Drawing.Point(115, 69)
        Me.TextBoxLPR_Sfera_M_OD.Name = "TextBoxLPR_Sfera_M_OD"
        Me.TextBoxLPR_Sfera_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Sfera_M_OD.TabIndex = 81
        Me.TextBoxLPR_Sfera_M_OD.Text = "0.00"
        Me.TextBoxLPR_Sfera_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(460, 44)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 17)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "Lontano"
        '
        'TextBoxLPR_Cilindro_M_OD
        '
        Me.TextBoxLPR_Cilindro_M_OD.Location = New System.Drawing.Point(221, 69)
        Me.TextBoxLPR_Cilindro_M_OD.Name = "TextBoxLPR_Cilindro_M_OD"
        Me.TextBoxLPR_Cilindro_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Cilindro_M_OD.TabIndex = 82
        Me.TextBoxLPR_Cilindro_M_OD.Text = "0.00"
        Me.TextBoxLPR_Cilindro_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Cilindro_L_OD
        '
        Me.TextBoxLPR_Cilindro_L_OD.Location = New System.Drawing.Point(221, 41)
        Me.TextBoxLPR_Cilindro_L_OD.Name = "TextBoxLPR_Cilindro_L_OD"
        Me.TextBoxLPR_Cilindro_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Cilindro_L_OD.TabIndex = 76
        Me.TextBoxLPR_Cilindro_L_OD.Text = "0.00"
        Me.TextBoxLPR_Cilindro_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Sfera_L_OD
        '
        Me.TextBoxLPR_Sfera_L_OD.Location = New System.Drawing.Point(115, 41)
        Me.TextBoxLPR_Sfera_L_OD.Name = "TextBoxLPR_Sfera_L_OD"
        Me.TextBoxLPR_Sfera_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Sfera_L_OD.TabIndex = 75
        Me.TextBoxLPR_Sfera_L_OD.Text = "0.00"
        Me.TextBoxLPR_Sfera_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Asse_V_OS
        '
        Me.TextBoxLPR_Asse_V_OS.Location = New System.Drawing.Point(874, 97)
        Me.TextBoxLPR_Asse_V_OS.Name = "TextBoxLPR_Asse_V_OS"
        Me.TextBoxLPR_Asse_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Asse_V_OS.TabIndex = 92
        Me.TextBoxLPR_Asse_V_OS.Text = "0"
        Me.TextBoxLPR_Asse_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Asse_M_OS
        '
        Me.TextBoxLPR_Asse_M_OS.Location = New System.Drawing.Point(874, 69)
        Me.TextBoxLPR_Asse_M_OS.Name = "TextBoxLPR_Asse_M_OS"
        Me.TextBoxLPR_Asse_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Asse_M_OS.TabIndex = 86
        Me.TextBoxLPR_Asse_M_OS.Text = "0"
        Me.TextBoxLPR_Asse_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Asse_L_OS
        '
        Me.TextBoxLPR_Asse_L_OS.Location = New System.Drawing.Point(874, 41)
        Me.TextBoxLPR_Asse_L_OS.Name = "TextBoxLPR_Asse_L_OS"
        Me.TextBoxLPR_Asse_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Asse_L_OS.TabIndex = 80
        Me.TextBoxLPR_Asse_L_OS.Text = "0"
        Me.TextBoxLPR_Asse_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Cilindro_V_OS
        '
        Me.TextBoxLPR_Cilindro_V_OS.Location = New System.Drawing.Point(768, 97)
        Me.TextBoxLPR_Cilindro_V_OS.Name = "TextBoxLPR_Cilindro_V_OS"
        Me.TextBoxLPR_Cilindro_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Cilindro_V_OS.TabIndex = 91
        Me.TextBoxLPR_Cilindro_V_OS.Text = "0.00"
        Me.TextBoxLPR_Cilindro_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Sfera_V_OS
        '
        Me.TextBoxLPR_Sfera_V_OS.Location = New System.Drawing.Point(662, 97)
        Me.TextBoxLPR_Sfera_V_OS.Name = "TextBoxLPR_Sfera_V_OS"
        Me.TextBoxLPR_Sfera_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Sfera_V_OS.TabIndex = 90
        Me.TextBoxLPR_Sfera_V_OS.Text = "0.00"
        Me.TextBoxLPR_Sfera_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Sfera_M_OS
        '
        Me.TextBoxLPR_Sfera_M_OS.Location = New System.Drawing.Point(662, 69)
        Me.TextBoxLPR_Sfera_M_OS.Name = "TextBoxLPR_Sfera_M_OS"
        Me.TextBoxLPR_Sfera_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Sfera_M_OS.TabIndex = 84
        Me.TextBoxLPR_Sfera_M_OS.Text = "0.00"
        Me.TextBoxLPR_Sfera_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Cilindro_M_OS
        '
        Me.TextBoxLPR_Cilindro_M_OS.Location = New System.Drawing.Point(768, 69)
        Me.TextBoxLPR_Cilindro_M_OS.Name = "TextBoxLPR_Cilindro_M_OS"
        Me.TextBoxLPR_Cilindro_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Cilindro_M_OS.TabIndex = 85
        Me.TextBoxLPR_Cilindro_M_OS.Text = "0.00"
        Me.TextBoxLPR_Cilindro_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Cilindro_L_OS
        '
        Me.TextBoxLPR_Cilindro_L_OS.Location = New System.Drawing.Point(768, 41)
        Me.TextBoxLPR_Cilindro_L_OS.Name = "TextBoxLPR_Cilindro_L_OS"
        Me.TextBoxLPR_Cilindro_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Cilindro_L_OS.TabIndex = 79
        Me.TextBoxLPR_Cilindro_L_OS.Text = "0.00"
        Me.TextBoxLPR_Cilindro_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLPR_Sfera_L_OS
        '
        Me.TextBoxLPR_Sfera_L_OS.Location = New System.Drawing.Point(662, 41)
        Me.TextBoxLPR_Sfera_L_OS.Name = "TextBoxLPR_Sfera_L_OS"
        Me.TextBoxLPR_Sfera_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLPR_Sfera_L_OS.TabIndex = 78
        Me.TextBoxLPR_Sfera_L_OS.Text = "0.00"
        Me.TextBoxLPR_Sfera_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lavender
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Label110)
        Me.Panel3.Controls.Add(Me.Label111)
        Me.Panel3.Controls.Add(Me.Label112)
        Me.Panel3.Controls.Add(Me.Label113)
        Me.Panel3.Controls.Add(Me.Label114)
        Me.Panel3.Controls.Add(Me.Label115)
        Me.Panel3.Controls.Add(Me.Label116)
        Me.Panel3.Controls.Add(Me.Label117)
        Me.Panel3.Controls.Add(Me.Button81)
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Asse_V_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Asse_M_OD)
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Asse_L_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Cilindro_V_OD)
        Me.Panel3.Controls.Add(Me.Label40)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Sfera_V_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Sfera_M_OD)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Cilindro_M_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Cilindro_L_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Sfera_L_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Visus_V_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Visus_M_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Visus_L_OD)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Asse_V_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Asse_M_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Asse_L_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Cilindro_V_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Sfera_V_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Sfera_M_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Cilindro_M_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Cilindro_L_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Sfera_L_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Visus_V_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Visus_M_OS)
        Me.Panel3.Controls.Add(Me.TextBoxLIU_Visus_L_OS)
        Me.Panel3.Location = New System.Drawing.Point(6, 260)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(999, 127)
        Me.Panel3.TabIndex = 8
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(585, 21)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(42, 17)
        Me.Label110.TabIndex = 56
        Me.Label110.Text = "Visus"
        Me.Label110.Visible = False
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(903, 21)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(39, 17)
        Me.Label111.TabIndex = 55
        Me.Label111.Text = "Asse"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(797, 21)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(55, 17)
        Me.Label112.TabIndex = 54
        Me.Label112.Text = "Cilindro"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(691, 21)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(42, 17)
        Me.Label113.TabIndex = 53
        Me.Label113.Text = "Sfera"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(38, 21)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(42, 17)
        Me.Label114.TabIndex = 52
        Me.Label114.Text = "Visus"
        Me.Label114.Visible = False
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(356, 21)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(39, 17)
        Me.Label115.TabIndex = 51
        Me.Label115.Text = "Asse"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(250, 21)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(55, 17)
        Me.Label116.TabIndex = 50
        Me.Label116.Text = "Cilindro"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(144, 21)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(42, 17)
        Me.Label117.TabIndex = 49
        Me.Label117.Text = "Sfera"
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(426, 5)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(130, 30)
        Me.Button81.TabIndex = 48
        Me.Button81.Text = ">>> Copia >>>"
        Me.Button81.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(10, 2)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(98, 17)
        Me.Label30.TabIndex = 30
        Me.Label30.Text = "LENTI IN USO"
        '
        'TextBoxLIU_Asse_V_OD
        '
        Me.TextBoxLIU_Asse_V_OD.Location = New System.Drawing.Point(327, 97)
        Me.TextBoxLIU_Asse_V_OD.Name = "TextBoxLIU_Asse_V_OD"
        Me.TextBoxLIU_Asse_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Asse_V_OD.TabIndex = 70
        Me.TextBoxLIU_Asse_V_OD.Text = "0"
        Me.TextBoxLIU_Asse_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Asse_M_OD
        '
        Me.TextBoxLIU_Asse_M_OD.Location = New System.Drawing.Point(327, 69)
        Me.TextBoxLIU_Asse_M_OD.Name = "TextBoxLIU_Asse_M_OD"
        Me.TextBoxLIU_Asse_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Asse_M_OD.TabIndex = 62
        Me.TextBoxLIU_Asse_M_OD.Text = "0"
        Me.TextBoxLIU_Asse_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(466, 100)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(46, 17)
        Me.Label39.TabIndex = 4
        Me.Label39.Text = "Vicino"
        '
        'TextBoxLIU_Asse_L_OD
        '
        Me.TextBoxLIU_Asse_L_OD.Location = New System.Drawing.Point(327, 41)
        Me.TextBoxLIU_Asse_L_OD.Name = "TextBoxLIU_Asse_L_OD"
        Me.TextBoxLIU_Asse_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Asse_L_OD.TabIndex = 54
        Me.TextBoxLIU_Asse_L_OD.Text = "0"
        Me.TextBoxLIU_Asse_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Cilindro_V_OD
        '
        Me.TextBoxLIU_Cilindro_V_OD.Location = New System.Drawing.Point(221, 97)
        Me.TextBoxLIU_Cilindro_V_OD.Name = "TextBoxLIU_Cilindro_V_OD"
        Me.TextBoxLIU_Cilindro_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Cilindro_V_OD.TabIndex = 69
        Me.TextBoxLIU_Cilindro_V_OD.Text = "0.00"
        Me.TextBoxLIU_Cilindro_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(466, 72)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(46, 17)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "Medio"
        '
        'TextBoxLIU_Sfera_V_OD
        '
        Me.TextBoxLIU_Sfera_V_OD.Location = New System.Drawing.Point(115, 97)
        Me.TextBoxLIU_Sfera_V_OD.Name = "TextBoxLIU_Sfera_V_OD"
        Me.TextBoxLIU_Sfera_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Sfera_V_OD.TabIndex = 68
        Me.TextBoxLIU_Sfera_V_OD.Text = "0.00"
        Me.TextBoxLIU_Sfera_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Sfera_M_OD
        '
        Me.TextBoxLIU_Sfera_M_OD.Location = New System.Drawing.Point(115, 69)
        Me.TextBoxLIU_Sfera_M_OD.Name = "TextBoxLIU_Sfera_M_OD"
        Me.TextBoxLIU_Sfera_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Sfera_M_OD.TabIndex = 60
        Me.TextBoxLIU_Sfera_M_OD.Text = "0.00"
        Me.TextBoxLIU_Sfera_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(460, 44)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(60, 17)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "Lontano"
        '
        'TextBoxLIU_Cilindro_M_OD
        '
        Me.TextBoxLIU_Cilindro_M_OD.Location = New System.Drawing.Point(221, 69)
        Me.TextBoxLIU_Cilindro_M_OD.Name = "TextBoxLIU_Cilindro_M_OD"
        Me.TextBoxLIU_Cilindro_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Cilindro_M_OD.TabIndex = 61
        Me.TextBoxLIU_Cilindro_M_OD.Text = "0.00"
        Me.TextBoxLIU_Cilindro_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Cilindro_L_OD
        '
        Me.TextBoxLIU_Cilindro_L_OD.Location = New System.Drawing.Point(221, 41)
        Me.TextBoxLIU_Cilindro_L_OD.Name = "TextBoxLIU_Cilindro_L_OD"
        Me.TextBoxLIU_Cilindro_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Cilindro_L_OD.TabIndex = 53
        Me.TextBoxLIU_Cilindro_L_OD.Text = "0.00"
        Me.TextBoxLIU_Cilindro_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Sfera_L_OD
        '
        Me.TextBoxLIU_Sfera_L_OD.Location = New System.Drawing.Point(115, 41)
        Me.TextBoxLIU_Sfera_L_OD.Name = "TextBoxLIU_Sfera_L_OD"
        Me.TextBoxLIU_Sfera_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Sfera_L_OD.TabIndex = 52
        Me.TextBoxLIU_Sfera_L_OD.Text = "0.00"
        Me.TextBoxLIU_Sfera_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Visus_V_OD
        '
        Me.TextBoxLIU_Visus_V_OD.Location = New System.Drawing.Point(9, 97)
        Me.TextBoxLIU_Visus_V_OD.Name = "TextBoxLIU_Visus_V_OD"
        Me.TextBoxLIU_Visus_V_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Visus_V_OD.TabIndex = 67
        Me.TextBoxLIU_Visus_V_OD.Text = "/10"
        Me.TextBoxLIU_Visus_V_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxLIU_Visus_V_OD.Visible = False
        '
        'TextBoxLIU_Visus_M_OD
        '
        Me.TextBoxLIU_Visus_M_OD.Location = New System.Drawing.Point(9, 69)
        Me.TextBoxLIU_Visus_M_OD.Name = "TextBoxLIU_Visus_M_OD"
        Me.TextBoxLIU_Visus_M_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Visus_M_OD.TabIndex = 59
        Me.TextBoxLIU_Visus_M_OD.Text = "/10"
        Me.TextBoxLIU_Visus_M_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxLIU_Visus_M_OD.Visible = False
        '
        'TextBoxLIU_Visus_L_OD
        '
        Me.TextBoxLIU_Visus_L_OD.Location = New System.Drawing.Point(9, 41)
        Me.TextBoxLIU_Visus_L_OD.Name = "TextBoxLIU_Visus_L_OD"
        Me.TextBoxLIU_Visus_L_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Visus_L_OD.TabIndex = 51
        Me.TextBoxLIU_Visus_L_OD.Text = "/10"
        Me.TextBoxLIU_Visus_L_OD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBoxLIU_Visus_L_OD.Visible = False
        '
        'TextBoxLIU_Asse_V_OS
        '
        Me.TextBoxLIU_Asse_V_OS.Location = New System.Drawing.Point(874, 97)
        Me.TextBoxLIU_Asse_V_OS.Name = "TextBoxLIU_Asse_V_OS"
        Me.TextBoxLIU_Asse_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Asse_V_OS.TabIndex = 74
        Me.TextBoxLIU_Asse_V_OS.Text = "0"
        Me.TextBoxLIU_Asse_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Asse_M_OS
        '
        Me.TextBoxLIU_Asse_M_OS.Location = New System.Drawing.Point(874, 69)
        Me.TextBoxLIU_Asse_M_OS.Name = "TextBoxLIU_Asse_M_OS"
        Me.TextBoxLIU_Asse_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Asse_M_OS.TabIndex = 66
        Me.TextBoxLIU_Asse_M_OS.Text = "0"
        Me.TextBoxLIU_Asse_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Asse_L_OS
        '
        Me.TextBoxLIU_Asse_L_OS.Location = New System.Drawing.Point(874, 41)
        Me.TextBoxLIU_Asse_L_OS.Name = "TextBoxLIU_Asse_L_OS"
        Me.TextBoxLIU_Asse_L_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Asse_L_OS.TabIndex = 58
        Me.TextBoxLIU_Asse_L_OS.Text = "0"
        Me.TextBoxLIU_Asse_L_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Cilindro_V_OS
        '
        Me.TextBoxLIU_Cilindro_V_OS.Location = New System.Drawing.Point(768, 97)
        Me.TextBoxLIU_Cilindro_V_OS.Name = "TextBoxLIU_Cilindro_V_OS"
        Me.TextBoxLIU_Cilindro_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Cilindro_V_OS.TabIndex = 73
        Me.TextBoxLIU_Cilindro_V_OS.Text = "0.00"
        Me.TextBoxLIU_Cilindro_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Sfera_V_OS
        '
        Me.TextBoxLIU_Sfera_V_OS.Location = New System.Drawing.Point(662, 97)
        Me.TextBoxLIU_Sfera_V_OS.Name = "TextBoxLIU_Sfera_V_OS"
        Me.TextBoxLIU_Sfera_V_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Sfera_V_OS.TabIndex = 72
        Me.TextBoxLIU_Sfera_V_OS.Text = "0.00"
        Me.TextBoxLIU_Sfera_V_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Sfera_M_OS
        '
        Me.TextBoxLIU_Sfera_M_OS.Location = New System.Drawing.Point(662, 69)
        Me.TextBoxLIU_Sfera_M_OS.Name = "TextBoxLIU_Sfera_M_OS"
        Me.TextBoxLIU_Sfera_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Sfera_M_OS.TabIndex = 64
        Me.TextBoxLIU_Sfera_M_OS.Text = "0.00"
        Me.TextBoxLIU_Sfera_M_OS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBoxLIU_Cilindro_M_OS
        '
        Me.TextBoxLIU_Cilindro_M_OS.Location = New System.Drawing.Point(768, 69)
        Me.TextBoxLIU_Cilindro_M_OS.Name = "TextBoxLIU_Cilindro_M_OS"
        Me.TextBoxLIU_Cilindro_M_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxLIU_Cilindro_M_OS.TabIndex = 65
        Me.TextBoxLIU_Cilindro_M_OS.Text = "0.00"
    End Sub

End Class
