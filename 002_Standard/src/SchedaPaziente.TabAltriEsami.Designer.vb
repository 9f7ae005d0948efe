Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabAltriEsami()
        'TextBoxIride_OS
        '
        Me.TextBoxIride_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxIride_OS.TabIndex = 562
        '
        'TextBoxIride_OD
        '
        Me.TextBoxIride_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxIride_OD.Location = New System.Drawing.Point(4, 332)
        Me.TextBoxIride_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxIride_OD.MaxLength = 1000
        Me.TextBoxIride_OD.Multiline = True
        Me.TextBoxIride_OD.Name = "TextBoxIride_OD"
        Me.TextBoxIride_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxIride_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxIride_OD.TabIndex = 561
        '
        'TextBoxCamera_anteriore_OS
        '
        Me.TextBoxCamera_anteriore_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCamera_anteriore_OS.Location = New System.Drawing.Point(543, 250)
        Me.TextBoxCamera_anteriore_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCamera_anteriore_OS.MaxLength = 1000
        Me.TextBoxCamera_anteriore_OS.Multiline = True
        Me.TextBoxCamera_anteriore_OS.Name = "TextBoxCamera_anteriore_OS"
        Me.TextBoxCamera_anteriore_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCamera_anteriore_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCamera_anteriore_OS.TabIndex = 560
        '
        'TextBoxCamera_anteriore_OD
        '
        Me.TextBoxCamera_anteriore_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCamera_anteriore_OD.Location = New System.Drawing.Point(4, 250)
        Me.TextBoxCamera_anteriore_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCamera_anteriore_OD.MaxLength = 1000
        Me.TextBoxCamera_anteriore_OD.Multiline = True
        Me.TextBoxCamera_anteriore_OD.Name = "TextBoxCamera_anteriore_OD"
        Me.TextBoxCamera_anteriore_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCamera_anteriore_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCamera_anteriore_OD.TabIndex = 559
        '
        'TextBoxCornea_OS
        '
        Me.TextBoxCornea_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCornea_OS.Location = New System.Drawing.Point(543, 168)
        Me.TextBoxCornea_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCornea_OS.MaxLength = 1000
        Me.TextBoxCornea_OS.Multiline = True
        Me.TextBoxCornea_OS.Name = "TextBoxCornea_OS"
        Me.TextBoxCornea_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCornea_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCornea_OS.TabIndex = 558
        '
        'TextBoxCornea_OD
        '
        Me.TextBoxCornea_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCornea_OD.Location = New System.Drawing.Point(4, 168)
        Me.TextBoxCornea_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCornea_OD.MaxLength = 1000
        Me.TextBoxCornea_OD.Multiline = True
        Me.TextBoxCornea_OD.Name = "TextBoxCornea_OD"
        Me.TextBoxCornea_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCornea_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCornea_OD.TabIndex = 557
        '
        'TextBoxCongiuntiva_OS
        '
        Me.TextBoxCongiuntiva_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCongiuntiva_OS.Location = New System.Drawing.Point(543, 86)
        Me.TextBoxCongiuntiva_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCongiuntiva_OS.MaxLength = 1000
        Me.TextBoxCongiuntiva_OS.Multiline = True
        Me.TextBoxCongiuntiva_OS.Name = "TextBoxCongiuntiva_OS"
        Me.TextBoxCongiuntiva_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCongiuntiva_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCongiuntiva_OS.TabIndex = 556
        '
        'TextBoxCongiuntiva_OD
        '
        Me.TextBoxCongiuntiva_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCongiuntiva_OD.Location = New System.Drawing.Point(4, 86)
        Me.TextBoxCongiuntiva_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCongiuntiva_OD.MaxLength = 1000
        Me.TextBoxCongiuntiva_OD.Multiline = True
        Me.TextBoxCongiuntiva_OD.Name = "TextBoxCongiuntiva_OD"
        Me.TextBoxCongiuntiva_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCongiuntiva_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxCongiuntiva_OD.TabIndex = 555
        '
        'TextBoxAnnesi_OS
        '
        Me.TextBoxAnnesi_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAnnesi_OS.Location = New System.Drawing.Point(543, 4)
        Me.TextBoxAnnesi_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAnnesi_OS.MaxLength = 1000
        Me.TextBoxAnnesi_OS.Multiline = True
        Me.TextBoxAnnesi_OS.Name = "TextBoxAnnesi_OS"
        Me.TextBoxAnnesi_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAnnesi_OS.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxAnnesi_OS.TabIndex = 554
        '
        'TextBoxAnnesi_OD
        '
        Me.TextBoxAnnesi_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxAnnesi_OD.Location = New System.Drawing.Point(4, 4)
        Me.TextBoxAnnesi_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxAnnesi_OD.MaxLength = 1000
        Me.TextBoxAnnesi_OD.Multiline = True
        Me.TextBoxAnnesi_OD.Name = "TextBoxAnnesi_OD"
        Me.TextBoxAnnesi_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAnnesi_OD.Size = New System.Drawing.Size(448, 70)
        Me.TextBoxAnnesi_OD.TabIndex = 553
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(551, 59)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(28, 17)
        Me.Label45.TabIndex = 20
        Me.Label45.Text = "OS"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(432, 59)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(29, 17)
        Me.Label46.TabIndex = 19
        Me.Label46.Text = "OD"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(105, 51)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(38, 17)
        Me.Label47.TabIndex = 18
        Me.Label47.Text = "Data"
        '
        'ComboBoxEsameObiettivoID
        '
        Me.ComboBoxEsameObiettivoID.FormattingEnabled = True
        Me.ComboBoxEsameObiettivoID.Location = New System.Drawing.Point(162, 17)
        Me.ComboBoxEsameObiettivoID.Name = "ComboBoxEsameObiettivoID"
        Me.ComboBoxEsameObiettivoID.Size = New System.Drawing.Size(220, 24)
        Me.ComboBoxEsameObiettivoID.TabIndex = 17
        Me.ComboBoxEsameObiettivoID.Visible = False
        '
        'ComboBoxEsameObiettivo
        '
        Me.ComboBoxEsameObiettivo.FormattingEnabled = True
        Me.ComboBoxEsameObiettivo.Location = New System.Drawing.Point(150, 9)
        Me.ComboBoxEsameObiettivo.Name = "ComboBoxEsameObiettivo"
        Me.ComboBoxEsameObiettivo.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxEsameObiettivo.TabIndex = 16
        '
        'DateTimePickerEsameObiettivo
        '
        Me.DateTimePickerEsameObiettivo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerEsameObiettivo.Location = New System.Drawing.Point(150, 49)
        Me.DateTimePickerEsameObiettivo.Name = "DateTimePickerEsameObiettivo"
        Me.DateTimePickerEsameObiettivo.Size = New System.Drawing.Size(136, 22)
        Me.DateTimePickerEsameObiettivo.TabIndex = 15
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(12, 13)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(132, 17)
        Me.Label48.TabIndex = 14
        Me.Label48.Text = "ESAME OBIETTIVO"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage4.Controls.Add(Me.Button102)
        Me.TabPage4.Controls.Add(Me.Label142)
        Me.TabPage4.Controls.Add(Me.ComboBoxPatologiaAE)
        Me.TabPage4.Controls.Add(Me.Panel14)
        Me.TabPage4.Controls.Add(Me.Panel13)
        Me.TabPage4.Controls.Add(Me.Panel12)
        Me.TabPage4.Controls.Add(Me.Panel11)
        Me.TabPage4.Controls.Add(Me.Panel10)
        Me.TabPage4.Controls.Add(Me.Panel9)
        Me.TabPage4.Controls.Add(Me.Panel8)
        Me.TabPage4.Controls.Add(Me.Label77)
        Me.TabPage4.Controls.Add(Me.Label78)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "ALTRI ESAMI"
        '
        'Button102
        '
        Me.Button102.BackColor = System.Drawing.Color.Gold
        Me.Button102.Location = New System.Drawing.Point(1114, 3)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(132, 28)
        Me.Button102.TabIndex = 641
        Me.Button102.Text = "Applica"
        Me.Button102.UseVisualStyleBackColor = False
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(838, 9)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(67, 17)
        Me.Label142.TabIndex = 640
        Me.Label142.Text = "Patologie"
        '
        'ComboBoxPatologiaAE
        '
        Me.ComboBoxPatologiaAE.FormattingEnabled = True
        Me.ComboBoxPatologiaAE.Location = New System.Drawing.Point(911, 4)
        Me.ComboBoxPatologiaAE.Name = "ComboBoxPatologiaAE"
        Me.ComboBoxPatologiaAE.Size = New System.Drawing.Size(197, 24)
        Me.ComboBoxPatologiaAE.TabIndex = 639
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Lavender
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel14.Controls.Add(Me.Button41)
        Me.Panel14.Controls.Add(Me.Button30)
        Me.Panel14.Controls.Add(Me.Button31)
        Me.Panel14.Controls.Add(Me.Button32)
        Me.Panel14.Controls.Add(Me.TextBoxTopografia_OS)
        Me.Panel14.Controls.Add(Me.ComboBoxTopografia)
        Me.Panel14.Controls.Add(Me.ComboBoxTopografiaID)
        Me.Panel14.Controls.Add(Me.Label81)
        Me.Panel14.Controls.Add(Me.DateTimePickerTopografia)
        Me.Panel14.Controls.Add(Me.Label82)
        Me.Panel14.Controls.Add(Me.TextBoxTopografia_OD)
        Me.Panel14.Location = New System.Drawing.Point(15, 684)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1252, 112)
        Me.Panel14.TabIndex = 638
        '
        'Button41
        '
        Me.Button41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button41.Location = New System.Drawing.Point(1168, 62)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(77, 42)
        Me.Button41.TabIndex = 639
        Me.Button41.Text = "Elimina"
        Me.Button41.UseVisualStyleBackColor = False
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button30.Location = New System.Drawing.Point(1073, 63)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(89, 42)
        Me.Button30.TabIndex = 637
        Me.Button30.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button30.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button31.Location = New System.Drawing.Point(1004, 62)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(63, 42)
        Me.Button31.TabIndex = 636
        Me.Button31.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.White
        Me.Button32.Location = New System.Drawing.Point(465, 62)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(77, 42)
        Me.Button32.TabIndex = 635
        Me.Button32.Text = "Nuovo"
        Me.Button32.UseVisualStyleBackColor = False
        '
        'TextBoxTopografia_OS
        '
        Me.TextBoxTopografia_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTopografia_OS.Location = New System.Drawing.Point(550, 4)
        Me.TextBoxTopografia_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxTopografia_OS.MaxLength = 1000
        Me.TextBoxTopografia_OS.Multiline = True
        Me.TextBoxTopografia_OS.Name = "TextBoxTopografia_OS"
        Me.TextBoxTopografia_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxTopografia_OS.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxTopografia_OS.TabIndex = 630
        '
        'ComboBoxTopografia
        '
        Me.ComboBoxTopografia.FormattingEnabled = True
        Me.ComboBoxTopografia.Location = New System.Drawing.Point(1014, 4)
        Me.ComboBoxTopografia.Name = "ComboBoxTopografia"
        Me.ComboBoxTopografia.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxTopografia.TabIndex = 587
        '
        'ComboBoxTopografiaID
        '
        Me.ComboBoxTopografiaID.FormattingEnabled = True
        Me.ComboBoxTopografiaID.Location = New System.Drawing.Point(1068, 14)
        Me.ComboBoxTopografiaID.Name = "ComboBoxTopografiaID"
        Me.ComboBoxTopografiaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxTopografiaID.TabIndex = 588
        Me.ComboBoxTopografiaID.Visible = False
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(465, 4)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(77, 17)
        Me.Label81.TabIndex = 626
        Me.Label81.Text = "Topografia"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerTopografia
        '
        Me.DateTimePickerTopografia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerTopografia.Location = New System.Drawing.Point(1055, 34)
        Me.DateTimePickerTopografia.Name = "DateTimePickerTopografia"
        Me.DateTimePickerTopografia.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerTopografia.TabIndex = 586
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(1011, 39)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(38, 17)
        Me.Label82.TabIndex = 589
        Me.Label82.Text = "Data"
        '
        'TextBoxTopografia_OD
        '
        Me.TextBoxTopografia_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTopografia_OD.Location = New System.Drawing.Point(11, 4)
        Me.TextBoxTopografia_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxTopografia_OD.MaxLength = 1000
        Me.TextBoxTopografia_OD.Multiline = True
        Me.TextBoxTopografia_OD.Name = "TextBoxTopografia_OD"
        Me.TextBoxTopografia_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxTopografia_OD.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxTopografia_OD.TabIndex = 600
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.Lavender
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel13.Controls.Add(Me.Button40)
        Me.Panel13.Controls.Add(Me.Button27)
        Me.Panel13.Controls.Add(Me.Button28)
        Me.Panel13.Controls.Add(Me.Button29)
        Me.Panel13.Controls.Add(Me.TextBoxCampoVisivo_OS)
        Me.Panel13.Controls.Add(Me.ComboBoxCampoVisivo)
        Me.Panel13.Controls.Add(Me.ComboBoxCampoVisivoID)
        Me.Panel13.Controls.Add(Me.Label74)
        Me.Panel13.Controls.Add(Me.DateTimePickerCampoVisivo)
        Me.Panel13.Controls.Add(Me.Label80)
        Me.Panel13.Controls.Add(Me.TextBoxCampoVisivo_OD)
        Me.Panel13.Location = New System.Drawing.Point(15, 566)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1252, 112)
        Me.Panel13.TabIndex = 635
        '
        'Button40
        '
        Me.Button40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button40.Location = New System.Drawing.Point(1168, 62)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(77, 42)
        Me.Button40.TabIndex = 639
        Me.Button40.Text = "Elimina"
        Me.Button40.UseVisualStyleBackColor = False
        '
        'Button27
        '
        Me.Button27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button27.Location = New System.Drawing.Point(1073, 62)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(89, 42)
        Me.Button27.TabIndex = 637
        Me.Button27.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button27.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button28.Location = New System.Drawing.Point(1004, 62)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(63, 42)
        Me.Button28.TabIndex = 636
        Me.Button28.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.BackColor = System.Drawing.Color.White
        Me.Button29.Location = New System.Drawing.Point(466, 62)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(76, 42)
        Me.Button29.TabIndex = 635
        Me.Button29.Text = "Nuovo"
        Me.Button29.UseVisualStyleBackColor = False
        '
        'TextBoxCampoVisivo_OS
        '
        Me.TextBoxCampoVisivo_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCampoVisivo_OS.Location = New System.Drawing.Point(550, 4)
        Me.TextBoxCampoVisivo_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCampoVisivo_OS.MaxLength = 1000
        Me.TextBoxCampoVisivo_OS.Multiline = True
        Me.TextBoxCampoVisivo_OS.Name = "TextBoxCampoVisivo_OS"
        Me.TextBoxCampoVisivo_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCampoVisivo_OS.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxCampoVisivo_OS.TabIndex = 630
        '
        'ComboBoxCampoVisivo
        '
        Me.ComboBoxCampoVisivo.FormattingEnabled = True
        Me.ComboBoxCampoVisivo.Location = New System.Drawing.Point(1014, 4)
        Me.ComboBoxCampoVisivo.Name = "ComboBoxCampoVisivo"
        Me.ComboBoxCampoVisivo.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxCampoVisivo.TabIndex = 587
        '
        'ComboBoxCampoVisivoID
        '
        Me.ComboBoxCampoVisivoID.FormattingEnabled = True
        Me.ComboBoxCampoVisivoID.Location = New System.Drawing.Point(1068, 14)
        Me.ComboBoxCampoVisivoID.Name = "ComboBoxCampoVisivoID"
        Me.ComboBoxCampoVisivoID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxCampoVisivoID.TabIndex = 588
        Me.ComboBoxCampoVisivoID.Visible = False
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(479, 4)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(52, 34)
        Me.Label74.TabIndex = 626
        Me.Label74.Text = "Campo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "visivo"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerCampoVisivo
        '
        Me.DateTimePickerCampoVisivo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCampoVisivo.Location = New System.Drawing.Point(1055, 34)
        Me.DateTimePickerCampoVisivo.Name = "DateTimePickerCampoVisivo"
        Me.DateTimePickerCampoVisivo.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerCampoVisivo.TabIndex = 586
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(1011, 39)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(38, 17)
        Me.Label80.TabIndex = 589
        Me.Label80.Text = "Data"
        '
        'TextBoxCampoVisivo_OD
        '
        Me.TextBoxCampoVisivo_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCampoVisivo_OD.Location = New System.Drawing.Point(11, 4)
        Me.TextBoxCampoVisivo_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCampoVisivo_OD.MaxLength = 1000
        Me.TextBoxCampoVisivo_OD.Multiline = True
        Me.TextBoxCampoVisivo_OD.Name = "TextBoxCampoVisivo_OD"
        Me.TextBoxCampoVisivo_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCampoVisivo_OD.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxCampoVisivo_OD.TabIndex = 600
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.Lavender
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel12.Controls.Add(Me.Button39)
        Me.Panel12.Controls.Add(Me.Button23)
        Me.Panel12.Controls.Add(Me.Button24)
        Me.Panel12.Controls.Add(Me.Button26)
        Me.Panel12.Controls.Add(Me.TextBoxOCT_OS)
        Me.Panel12.Controls.Add(Me.ComboBoxOCT)
        Me.Panel12.Controls.Add(Me.ComboBoxOCTID)
        Me.Panel12.Controls.Add(Me.Label72)
        Me.Panel12.Controls.Add(Me.DateTimePickerOCT)
        Me.Panel12.Controls.Add(Me.Label73)
        Me.Panel12.Controls.Add(Me.TextBoxOCT_OD)
        Me.Panel12.Location = New System.Drawing.Point(15, 448)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1252, 112)
        Me.Panel12.TabIndex = 634
        '
        'Button39
        '
        Me.Button39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button39.Location = New System.Drawing.Point(1168, 62)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(77, 42)
        Me.Button39.TabIndex = 639
        Me.Button39.Text = "Elimina"
        Me.Button39.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button23.Location = New System.Drawing.Point(1073, 62)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(89, 42)
        Me.Button23.TabIndex = 637
        Me.Button23.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button24.Location = New System.Drawing.Point(1004, 63)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(63, 42)
        Me.Button24.TabIndex = 636
        Me.Button24.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.White
        Me.Button26.Location = New System.Drawing.Point(467, 62)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(75, 42)
        Me.Button26.TabIndex = 635
        Me.Button26.Text = "Nuovo"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'TextBoxOCT_OS
        '
        Me.TextBoxOCT_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxOCT_OS.Location = New System.Drawing.Point(550, 4)
        Me.TextBoxOCT_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxOCT_OS.MaxLength = 1000
        Me.TextBoxOCT_OS.Multiline = True
        Me.TextBoxOCT_OS.Name = "TextBoxOCT_OS"
        Me.TextBoxOCT_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxOCT_OS.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxOCT_OS.TabIndex = 630
        '
        'ComboBoxOCT
        '
        Me.ComboBoxOCT.FormattingEnabled = True
        Me.ComboBoxOCT.Location = New System.Drawing.Point(1014, 4)
        Me.ComboBoxOCT.Name = "ComboBoxOCT"
        Me.ComboBoxOCT.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxOCT.TabIndex = 587
        '
        'ComboBoxOCTID
        '
        Me.ComboBoxOCTID.FormattingEnabled = True
        Me.ComboBoxOCTID.Location = New System.Drawing.Point(1068, 14)
        Me.ComboBoxOCTID.Name = "ComboBoxOCTID"
        Me.ComboBoxOCTID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxOCTID.TabIndex = 588
        Me.ComboBoxOCTID.Visible = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(486, 4)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(37, 17)
        Me.Label72.TabIndex = 626
        Me.Label72.Text = "OCT"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerOCT
        '
        Me.DateTimePickerOCT.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerOCT.Location = New System.Drawing.Point(1055, 34)
        Me.DateTimePickerOCT.Name = "DateTimePickerOCT"
        Me.DateTimePickerOCT.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerOCT.TabIndex = 586
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(1011, 39)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(38, 17)
        Me.Label73.TabIndex = 589
        Me.Label73.Text = "Data"
        '
        'TextBoxOCT_OD
        '
        Me.TextBoxOCT_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxOCT_OD.Location = New System.Drawing.Point(11, 4)
        Me.TextBoxOCT_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxOCT_OD.MaxLength = 1000
        Me.TextBoxOCT_OD.Multiline = True
        Me.TextBoxOCT_OD.Name = "TextBoxOCT_OD"
        Me.TextBoxOCT_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxOCT_OD.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxOCT_OD.TabIndex = 600
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.Lavender
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel11.Controls.Add(Me.Button38)
        Me.Panel11.Controls.Add(Me.Button20)
        Me.Panel11.Controls.Add(Me.Button21)
        Me.Panel11.Controls.Add(Me.Button22)
        Me.Panel11.Controls.Add(Me.TextBoxTestHessLancaster_OS)
        Me.Panel11.Controls.Add(Me.ComboBoxTestHessLancaster)
        Me.Panel11.Controls.Add(Me.ComboBoxTestHessLancasterID)
        Me.Panel11.Controls.Add(Me.Label69)
        Me.Panel11.Controls.Add(Me.DateTimePickerTestHessLancaster)
        Me.Panel11.Controls.Add(Me.Label71)
        Me.Panel11.Controls.Add(Me.TextBoxTestHessLancaster_OD)
        Me.Panel11.Location = New System.Drawing.Point(15, 330)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1252, 112)
        Me.Panel11.TabIndex = 633
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button38.Location = New System.Drawing.Point(1168, 62)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(77, 42)
        Me.Button38.TabIndex = 639
        Me.Button38.Text = "Elimina"
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button20.Location = New System.Drawing.Point(1073, 62)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(89, 42)
        Me.Button20.TabIndex = 637
        Me.Button20.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button21.Location = New System.Drawing.Point(1004, 63)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(63, 42)
        Me.Button21.TabIndex = 636
        Me.Button21.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.White
        Me.Button22.Location = New System.Drawing.Point(466, 62)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(76, 42)
        Me.Button22.TabIndex = 635
        Me.Button22.Text = "Nuovo"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'TextBoxTestHessLancaster_OS
        '
        Me.TextBoxTestHessLancaster_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTestHessLancaster_OS.Location = New System.Drawing.Point(550, 4)
        Me.TextBoxTestHessLancaster_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxTestHessLancaster_OS.MaxLength = 1000
        Me.TextBoxTestHessLancaster_OS.Multiline = True
        Me.TextBoxTestHessLancaster_OS.Name = "TextBoxTestHessLancaster_OS"
        Me.TextBoxTestHessLancaster_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxTestHessLancaster_OS.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxTestHessLancaster_OS.TabIndex = 630
        '
        'ComboBoxTestHessLancaster
        '
        Me.ComboBoxTestHessLancaster.FormattingEnabled = True
        Me.ComboBoxTestHessLancaster.Location = New System.Drawing.Point(1014, 4)
        Me.ComboBoxTestHessLancaster.Name = "ComboBoxTestHessLancaster"
        Me.ComboBoxTestHessLancaster.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxTestHessLancaster.TabIndex = 587
        '
        'ComboBoxTestHessLancasterID
        '
        Me.ComboBoxTestHessLancasterID.FormattingEnabled = True
        Me.ComboBoxTestHessLancasterID.Location = New System.Drawing.Point(1068, 14)
        Me.ComboBoxTestHessLancasterID.Name = "ComboBoxTestHessLancasterID"
        Me.ComboBoxTestHessLancasterID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxTestHessLancasterID.TabIndex = 588
        Me.ComboBoxTestHessLancasterID.Visible = False
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(468, 5)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(71, 51)
        Me.Label69.TabIndex = 626
        Me.Label69.Text = "Test di" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Hess" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lancaster"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerTestHessLancaster
        '
        Me.DateTimePickerTestHessLancaster.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerTestHessLancaster.Location = New System.Drawing.Point(1055, 34)
        Me.DateTimePickerTestHessLancaster.Name = "DateTimePickerTestHessLancaster"
        Me.DateTimePickerTestHessLancaster.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerTestHessLancaster.TabIndex = 586
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(1011, 39)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(38, 17)
        Me.Label71.TabIndex = 589
        Me.Label71.Text = "Data"
        '
        'TextBoxTestHessLancaster_OD
        '
        Me.TextBoxTestHessLancaster_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTestHessLancaster_OD.Location = New System.Drawing.Point(11, 4)
        Me.TextBoxTestHessLancaster_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxTestHessLancaster_OD.MaxLength = 1000
        Me.TextBoxTestHessLancaster_OD.Multiline = True
        Me.TextBoxTestHessLancaster_OD.Name = "TextBoxTestHessLancaster_OD"
        Me.TextBoxTestHessLancaster_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxTestHessLancaster_OD.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxTestHessLancaster_OD.TabIndex = 600
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Lavender
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel10.Controls.Add(Me.Button42)
        Me.Panel10.Controls.Add(Me.Button11)
        Me.Panel10.Controls.Add(Me.Button12)
        Me.Panel10.Controls.Add(Me.Button13)
        Me.Panel10.Controls.Add(Me.TextBoxPachimetria_OS)
        Me.Panel10.Controls.Add(Me.TextBoxPachimetria_OD)
        Me.Panel10.Controls.Add(Me.ComboBoxPachimetria)
        Me.Panel10.Controls.Add(Me.ComboBoxPachimetriaID)
        Me.Panel10.Controls.Add(Me.Label61)
        Me.Panel10.Controls.Add(Me.DateTimePickerPachimetria)
        Me.Panel10.Controls.Add(Me.Label68)
        Me.Panel10.Location = New System.Drawing.Point(15, 152)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1252, 54)
        Me.Panel10.TabIndex = 632
        '
        'Button42
        '
        Me.Button42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button42.Location = New System.Drawing.Point(1168, 5)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(77, 42)
        Me.Button42.TabIndex = 639
        Me.Button42.Text = "Elimina"
        Me.Button42.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button11.Location = New System.Drawing.Point(1073, 5)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(89, 42)
        Me.Button11.TabIndex = 634
        Me.Button11.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button12.Location = New System.Drawing.Point(1004, 5)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(63, 42)
        Me.Button12.TabIndex = 633
        Me.Button12.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.White
        Me.Button13.Location = New System.Drawing.Point(465, 22)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(77, 27)
        Me.Button13.TabIndex = 632
        Me.Button13.Text = "Nuovo"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'TextBoxPachimetria_OS
        '
        Me.TextBoxPachimetria_OS.Location = New System.Drawing.Point(566, 15)
        Me.TextBoxPachimetria_OS.Name = "TextBoxPachimetria_OS"
        Me.TextBoxPachimetria_OS.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxPachimetria_OS.TabIndex = 631
        '
        'TextBoxPachimetria_OD
        '
        Me.TextBoxPachimetria_OD.Location = New System.Drawing.Point(338, 15)
        Me.TextBoxPachimetria_OD.Name = "TextBoxPachimetria_OD"
        Me.TextBoxPachimetria_OD.Size = New System.Drawing.Size(100, 22)
        Me.TextBoxPachimetria_OD.TabIndex = 630
        '
        'ComboBoxPachimetria
        '
        Me.ComboBoxPachimetria.FormattingEnabled = True
        Me.ComboBoxPachimetria.Location = New System.Drawing.Point(11, 8)
        Me.ComboBoxPachimetria.Name = "ComboBoxPachimetria"
        Me.ComboBoxPachimetria.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxPachimetria.TabIndex = 587
        '
        'ComboBoxPachimetriaID
        '
        Me.ComboBoxPachimetriaID.FormattingEnabled = True
        Me.ComboBoxPachimetriaID.Location = New System.Drawing.Point(65, 18)
        Me.ComboBoxPachimetriaID.Name = "ComboBoxPachimetriaID"
        Me.ComboBoxPachimetriaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxPachimetriaID.TabIndex = 588
        Me.ComboBoxPachimetriaID.Visible = False
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(461, 4)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(82, 17)
        Me.Label61.TabIndex = 626
        Me.Label61.Text = "Pachimetria"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerPachimetria
        '
        Me.DateTimePickerPachimetria.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerPachimetria.Location = New System.Drawing.Point(822, 6)
        Me.DateTimePickerPachimetria.Name = "DateTimePickerPachimetria"
        Me.DateTimePickerPachimetria.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerPachimetria.TabIndex = 586
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(778, 11)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(38, 17)
        Me.Label68.TabIndex = 589
        Me.Label68.Text = "Data"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Lavender
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel9.Controls.Add(Me.Button37)
        Me.Panel9.Controls.Add(Me.Button17)
        Me.Panel9.Controls.Add(Me.Button18)
        Me.Panel9.Controls.Add(Me.Button19)
        Me.Panel9.Controls.Add(Me.TextBoxGonioscopia_OS)
        Me.Panel9.Controls.Add(Me.ComboBoxGonioscopia)
        Me.Panel9.Controls.Add(Me.ComboBoxGonioscopiaID)
        Me.Panel9.Controls.Add(Me.Label75)
        Me.Panel9.Controls.Add(Me.DateTimePickerGonioscopia)
        Me.Panel9.Controls.Add(Me.Label76)
        Me.Panel9.Controls.Add(Me.TextBoxGonioscopia_OD)
        Me.Panel9.Location = New System.Drawing.Point(15, 212)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1252, 112)
        Me.Panel9.TabIndex = 631
        '
        'Button37
        '
        Me.Button37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button37.Location = New System.Drawing.Point(1168, 62)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(77, 42)
        Me.Button37.TabIndex = 638
        Me.Button37.Text = "Elimina"
        Me.Button37.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button17.Location = New System.Drawing.Point(1073, 62)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(89, 42)
        Me.Button17.TabIndex = 637
        Me.Button17.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button18.Location = New System.Drawing.Point(1004, 63)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(63, 42)
        Me.Button18.TabIndex = 636
        Me.Button18.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.White
        Me.Button19.Location = New System.Drawing.Point(466, 62)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(76, 42)
        Me.Button19.TabIndex = 635
        Me.Button19.Text = "Nuovo"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'TextBoxGonioscopia_OS
        '
        Me.TextBoxGonioscopia_OS.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxGonioscopia_OS.Location = New System.Drawing.Point(550, 4)
        Me.TextBoxGonioscopia_OS.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxGonioscopia_OS.MaxLength = 1000
        Me.TextBoxGonioscopia_OS.Multiline = True
        Me.TextBoxGonioscopia_OS.Name = "TextBoxGonioscopia_OS"
        Me.TextBoxGonioscopia_OS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxGonioscopia_OS.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxGonioscopia_OS.TabIndex = 630
        '
        'ComboBoxGonioscopia
        '
        Me.ComboBoxGonioscopia.FormattingEnabled = True
        Me.ComboBoxGonioscopia.Location = New System.Drawing.Point(1014, 4)
        Me.ComboBoxGonioscopia.Name = "ComboBoxGonioscopia"
        Me.ComboBoxGonioscopia.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxGonioscopia.TabIndex = 587
        '
        'ComboBoxGonioscopiaID
        '
        Me.ComboBoxGonioscopiaID.FormattingEnabled = True
        Me.ComboBoxGonioscopiaID.Location = New System.Drawing.Point(1068, 14)
        Me.ComboBoxGonioscopiaID.Name = "ComboBoxGonioscopiaID"
        Me.ComboBoxGonioscopiaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxGonioscopiaID.TabIndex = 588
        Me.ComboBoxGonioscopiaID.Visible = False
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(462, 4)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(87, 17)
        Me.Label75.TabIndex = 626
        Me.Label75.Text = "Gonioscopia"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerGonioscopia
        '
        Me.DateTimePickerGonioscopia.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerGonioscopia.Location = New System.Drawing.Point(1055, 34)
        Me.DateTimePickerGonioscopia.Name = "DateTimePickerGonioscopia"
        Me.DateTimePickerGonioscopia.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerGonioscopia.TabIndex = 586
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(1011, 39)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(38, 17)
        Me.Label76.TabIndex = 589
        Me.Label76.Text = "Data"
        '
        'TextBoxGonioscopia_OD
        '
        Me.TextBoxGonioscopia_OD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxGonioscopia_OD.Location = New System.Drawing.Point(11, 4)
        Me.TextBoxGonioscopia_OD.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxGonioscopia_OD.MaxLength = 1000
        Me.TextBoxGonioscopia_OD.Multiline = True
        Me.TextBoxGonioscopia_OD.Name = "TextBoxGonioscopia_OD"
        Me.TextBoxGonioscopia_OD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxGonioscopia_OD.Size = New System.Drawing.Size(448, 100)
        Me.TextBoxGonioscopia_OD.TabIndex = 600
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Lavender
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.ComboBox16)
        Me.Panel8.Controls.Add(Me.ComboBox15)
        Me.Panel8.Controls.Add(Me.Button45)
        Me.Panel8.Controls.Add(Me.Button44)
        Me.Panel8.Controls.Add(Me.Button43)
        Me.Panel8.Controls.Add(Me.Button34)
        Me.Panel8.Controls.Add(Me.Button33)
        Me.Panel8.Controls.Add(Me.Label86)
        Me.Panel8.Controls.Add(Me.Label83)
        Me.Panel8.Controls.Add(Me.DataGridViewCurva_tonometrica_OD)
        Me.Panel8.Controls.Add(Me.Button16)
        Me.Panel8.Controls.Add(Me.ComboBoxCurvaTonometrica)
        Me.Panel8.Controls.Add(Me.Button15)
        Me.Panel8.Controls.Add(Me.ComboBoxCurvaTonometricaID)
        Me.Panel8.Controls.Add(Me.Button14)
        Me.Panel8.Controls.Add(Me.DataGridViewCurva_tonometrica_OS)
        Me.Panel8.Controls.Add(Me.Label70)
        Me.Panel8.Controls.Add(Me.DateTimePickerCurvaTonometrica)
        Me.Panel8.Controls.Add(Me.Label79)
        Me.Panel8.Location = New System.Drawing.Point(15, 32)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1252, 114)
        Me.Panel8.TabIndex = 630
        '
        'ComboBox16
        '
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Location = New System.Drawing.Point(574, 33)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(69, 24)
        Me.ComboBox16.TabIndex = 644
        '
        'ComboBox15
        '
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Location = New System.Drawing.Point(369, 33)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(69, 24)
        Me.ComboBox15.TabIndex = 643
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(615, 63)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(28, 23)
        Me.Button45.TabIndex = 642
        Me.Button45.Text = "-"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(410, 63)
        Me.Button44.Name = "Button44"
    End Sub

End Class
