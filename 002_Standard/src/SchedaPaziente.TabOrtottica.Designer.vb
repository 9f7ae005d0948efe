Partial Class SchedaPaziente
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentTabOrtottica()
        '
        'Button44
        '
        Me.Button44.Size = New System.Drawing.Size(28, 23)
        Me.Button44.TabIndex = 641
        Me.Button44.Text = "-"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button43.Location = New System.Drawing.Point(1168, 61)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(77, 42)
        Me.Button43.TabIndex = 640
        Me.Button43.Text = "Elimina"
        Me.Button43.UseVisualStyleBackColor = False
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(615, 4)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(28, 23)
        Me.Button34.TabIndex = 639
        Me.Button34.Text = "+"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(410, 4)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(28, 23)
        Me.Button33.TabIndex = 638
        Me.Button33.Text = "+"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(569, 10)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(32, 17)
        Me.Label86.TabIndex = 637
        Me.Label86.Text = "Ora"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(366, 10)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(32, 17)
        Me.Label83.TabIndex = 633
        Me.Label83.Text = "Ora"
        '
        'DataGridViewCurva_tonometrica_OD
        '
        Me.DataGridViewCurva_tonometrica_OD.AllowUserToResizeRows = False
        Me.DataGridViewCurva_tonometrica_OD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewCurva_tonometrica_OD.Location = New System.Drawing.Point(11, 10)
        Me.DataGridViewCurva_tonometrica_OD.Name = "DataGridViewCurva_tonometrica_OD"
        Me.DataGridViewCurva_tonometrica_OD.RowHeadersVisible = False
        Me.DataGridViewCurva_tonometrica_OD.RowTemplate.Height = 24
        Me.DataGridViewCurva_tonometrica_OD.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.DataGridViewCurva_tonometrica_OD.Size = New System.Drawing.Size(350, 93)
        Me.DataGridViewCurva_tonometrica_OD.TabIndex = 624
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button16.Location = New System.Drawing.Point(1073, 61)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(89, 42)
        Me.Button16.TabIndex = 629
        Me.Button16.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'ComboBoxCurvaTonometrica
        '
        Me.ComboBoxCurvaTonometrica.FormattingEnabled = True
        Me.ComboBoxCurvaTonometrica.Location = New System.Drawing.Point(1014, 3)
        Me.ComboBoxCurvaTonometrica.Name = "ComboBoxCurvaTonometrica"
        Me.ComboBoxCurvaTonometrica.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxCurvaTonometrica.TabIndex = 587
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button15.Location = New System.Drawing.Point(1004, 61)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(63, 42)
        Me.Button15.TabIndex = 628
        Me.Button15.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'ComboBoxCurvaTonometricaID
        '
        Me.ComboBoxCurvaTonometricaID.FormattingEnabled = True
        Me.ComboBoxCurvaTonometricaID.Location = New System.Drawing.Point(1068, 13)
        Me.ComboBoxCurvaTonometricaID.Name = "ComboBoxCurvaTonometricaID"
        Me.ComboBoxCurvaTonometricaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxCurvaTonometricaID.TabIndex = 588
        Me.ComboBoxCurvaTonometricaID.Visible = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.White
        Me.Button14.Location = New System.Drawing.Point(466, 61)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(76, 42)
        Me.Button14.TabIndex = 627
        Me.Button14.Text = "Nuovo"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'DataGridViewCurva_tonometrica_OS
        '
        Me.DataGridViewCurva_tonometrica_OS.AllowUserToResizeRows = False
        Me.DataGridViewCurva_tonometrica_OS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewCurva_tonometrica_OS.Location = New System.Drawing.Point(649, 10)
        Me.DataGridViewCurva_tonometrica_OS.Name = "DataGridViewCurva_tonometrica_OS"
        Me.DataGridViewCurva_tonometrica_OS.RowHeadersVisible = False
        Me.DataGridViewCurva_tonometrica_OS.RowTemplate.Height = 24
        Me.DataGridViewCurva_tonometrica_OS.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.DataGridViewCurva_tonometrica_OS.Size = New System.Drawing.Size(349, 93)
        Me.DataGridViewCurva_tonometrica_OS.TabIndex = 625
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(464, 3)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(82, 34)
        Me.Label70.TabIndex = 626
        Me.Label70.Text = "Curva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tonometrica"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateTimePickerCurvaTonometrica
        '
        Me.DateTimePickerCurvaTonometrica.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCurvaTonometrica.Location = New System.Drawing.Point(1055, 33)
        Me.DateTimePickerCurvaTonometrica.Name = "DateTimePickerCurvaTonometrica"
        Me.DateTimePickerCurvaTonometrica.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerCurvaTonometrica.TabIndex = 586
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(1011, 38)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(38, 17)
        Me.Label79.TabIndex = 589
        Me.Label79.Text = "Data"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(666, 9)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(28, 17)
        Me.Label77.TabIndex = 591
        Me.Label77.Text = "OS"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(352, 9)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(29, 17)
        Me.Label78.TabIndex = 590
        Me.Label78.Text = "OD"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.AliceBlue
        Me.TabPage5.Controls.Add(Me.ComboBoxOrtotticaID)
        Me.TabPage5.Controls.Add(Me.ComboBoxOrtottica)
        Me.TabPage5.Controls.Add(Me.Label157)
        Me.TabPage5.Controls.Add(Me.ButtonResetOrtottica)
        Me.TabPage5.Controls.Add(Me.ButtonEliminaOrtottica)
        Me.TabPage5.Controls.Add(Me.ButtonModificaOrtottica)
        Me.TabPage5.Controls.Add(Me.ButtonSalvaOrtottica)
        Me.TabPage5.Controls.Add(Me.ButtonNuovaOrtottica)
        Me.TabPage5.Controls.Add(Me.Label138)
        Me.TabPage5.Controls.Add(Me.DateTimePickerOrtottica)
        Me.TabPage5.Controls.Add(Me.Panel42)
        Me.TabPage5.Controls.Add(Me.Panel32)
        Me.TabPage5.Controls.Add(Me.Button104)
        Me.TabPage5.Controls.Add(Me.Label145)
        Me.TabPage5.Controls.Add(Me.ComboBoxPatologiaVO)
        Me.TabPage5.Controls.Add(Me.Panel20)
        Me.TabPage5.Controls.Add(Me.Panel19)
        Me.TabPage5.Controls.Add(Me.Panel18)
        Me.TabPage5.Controls.Add(Me.Panel16)
        Me.TabPage5.Controls.Add(Me.Panel17)
        Me.TabPage5.Controls.Add(Me.Panel15)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1276, 800)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "VISITA ORTOTTICA/MOTILITA'"
        '
        'ComboBoxOrtotticaID
        '
        Me.ComboBoxOrtotticaID.FormattingEnabled = True
        Me.ComboBoxOrtotticaID.Location = New System.Drawing.Point(166, 26)
        Me.ComboBoxOrtotticaID.Name = "ComboBoxOrtotticaID"
        Me.ComboBoxOrtotticaID.Size = New System.Drawing.Size(220, 24)
        Me.ComboBoxOrtotticaID.TabIndex = 656
        Me.ComboBoxOrtotticaID.Visible = False
        '
        'ComboBoxOrtottica
        '
        Me.ComboBoxOrtottica.FormattingEnabled = True
        Me.ComboBoxOrtottica.Location = New System.Drawing.Point(154, 18)
        Me.ComboBoxOrtottica.Name = "ComboBoxOrtottica"
        Me.ComboBoxOrtottica.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxOrtottica.TabIndex = 655
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(14, 23)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(134, 17)
        Me.Label157.TabIndex = 654
        Me.Label157.Text = "VISITA ORTOTTICA"
        '
        'ButtonResetOrtottica
        '
        Me.ButtonResetOrtottica.BackColor = System.Drawing.Color.Silver
        Me.ButtonResetOrtottica.Location = New System.Drawing.Point(1116, 76)
        Me.ButtonResetOrtottica.Name = "ButtonResetOrtottica"
        Me.ButtonResetOrtottica.Size = New System.Drawing.Size(130, 27)
        Me.ButtonResetOrtottica.TabIndex = 653
        Me.ButtonResetOrtottica.Text = "Reset"
        Me.ButtonResetOrtottica.UseVisualStyleBackColor = False
        '
        'ButtonEliminaOrtottica
        '
        Me.ButtonEliminaOrtottica.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonEliminaOrtottica.Location = New System.Drawing.Point(1116, 326)
        Me.ButtonEliminaOrtottica.Name = "ButtonEliminaOrtottica"
        Me.ButtonEliminaOrtottica.Size = New System.Drawing.Size(130, 65)
        Me.ButtonEliminaOrtottica.TabIndex = 652
        Me.ButtonEliminaOrtottica.Text = "Elimina"
        Me.ButtonEliminaOrtottica.UseVisualStyleBackColor = False
        '
        'ButtonModificaOrtottica
        '
        Me.ButtonModificaOrtottica.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonModificaOrtottica.Location = New System.Drawing.Point(1116, 255)
        Me.ButtonModificaOrtottica.Name = "ButtonModificaOrtottica"
        Me.ButtonModificaOrtottica.Size = New System.Drawing.Size(130, 65)
        Me.ButtonModificaOrtottica.TabIndex = 651
        Me.ButtonModificaOrtottica.Text = "Salva Modifiche"
        Me.ButtonModificaOrtottica.UseVisualStyleBackColor = False
        '
        'ButtonSalvaOrtottica
        '
        Me.ButtonSalvaOrtottica.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ButtonSalvaOrtottica.Location = New System.Drawing.Point(1116, 184)
        Me.ButtonSalvaOrtottica.Name = "ButtonSalvaOrtottica"
        Me.ButtonSalvaOrtottica.Size = New System.Drawing.Size(130, 65)
        Me.ButtonSalvaOrtottica.TabIndex = 650
        Me.ButtonSalvaOrtottica.Text = "Salva Nuova Visita Ortottica"
        Me.ButtonSalvaOrtottica.UseVisualStyleBackColor = False
        '
        'ButtonNuovaOrtottica
        '
        Me.ButtonNuovaOrtottica.BackColor = System.Drawing.Color.White
        Me.ButtonNuovaOrtottica.Location = New System.Drawing.Point(1116, 114)
        Me.ButtonNuovaOrtottica.Name = "ButtonNuovaOrtottica"
        Me.ButtonNuovaOrtottica.Size = New System.Drawing.Size(130, 65)
        Me.ButtonNuovaOrtottica.TabIndex = 649
        Me.ButtonNuovaOrtottica.Text = "Nuova Visita Ortottica"
        Me.ButtonNuovaOrtottica.UseVisualStyleBackColor = False
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(525, 20)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(38, 17)
        Me.Label138.TabIndex = 648
        Me.Label138.Text = "Data"
        '
        'DateTimePickerOrtottica
        '
        Me.DateTimePickerOrtottica.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerOrtottica.Location = New System.Drawing.Point(570, 18)
        Me.DateTimePickerOrtottica.Name = "DateTimePickerOrtottica"
        Me.DateTimePickerOrtottica.Size = New System.Drawing.Size(136, 22)
        Me.DateTimePickerOrtottica.TabIndex = 647
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.Button66)
        Me.Panel42.Controls.Add(Me.Button62)
        Me.Panel42.Controls.Add(Me.Button67)
        Me.Panel42.Controls.Add(Me.Button58)
        Me.Panel42.Controls.Add(Me.Button68)
        Me.Panel42.Controls.Add(Me.Button63)
        Me.Panel42.Controls.Add(Me.Button69)
        Me.Panel42.Controls.Add(Me.Button50)
        Me.Panel42.Controls.Add(Me.ComboBoxNoteOrtottica)
        Me.Panel42.Controls.Add(Me.ComboBoxNoteOrtotticaID)
        Me.Panel42.Controls.Add(Me.Button64)
        Me.Panel42.Controls.Add(Me.Button59)
        Me.Panel42.Controls.Add(Me.DateTimePickerNoteOrtottica)
        Me.Panel42.Controls.Add(Me.Button65)
        Me.Panel42.Controls.Add(Me.Label96)
        Me.Panel42.Controls.Add(Me.Button54)
        Me.Panel42.Controls.Add(Me.ComboBoxTestIshihara)
        Me.Panel42.Controls.Add(Me.ComboBoxTestIshiharaID)
        Me.Panel42.Controls.Add(Me.Button60)
        Me.Panel42.Controls.Add(Me.Button51)
        Me.Panel42.Controls.Add(Me.DateTimePickerTestIshihara)
        Me.Panel42.Controls.Add(Me.Button61)
        Me.Panel42.Controls.Add(Me.Label94)
        Me.Panel42.Controls.Add(Me.Button108)
        Me.Panel42.Controls.Add(Me.ComboBoxLangII)
        Me.Panel42.Controls.Add(Me.Button52)
        Me.Panel42.Controls.Add(Me.ComboBoxLangIIID)
        Me.Panel42.Controls.Add(Me.Button55)
        Me.Panel42.Controls.Add(Me.Button53)
        Me.Panel42.Controls.Add(Me.DateTimePickerLangII)
        Me.Panel42.Controls.Add(Me.Button46)
        Me.Panel42.Controls.Add(Me.Label92)
        Me.Panel42.Controls.Add(Me.ComboBoxPuntoProssimoConvergenza)
        Me.Panel42.Controls.Add(Me.Button56)
        Me.Panel42.Controls.Add(Me.ComboBoxPuntoProssimoConvergenzaID)
        Me.Panel42.Controls.Add(Me.Button109)
        Me.Panel42.Controls.Add(Me.Button57)
        Me.Panel42.Controls.Add(Me.DateTimePickerPuntoProssimoConvergenza)
        Me.Panel42.Controls.Add(Me.Label88)
        Me.Panel42.Controls.Add(Me.ComboBoxCoverTest)
        Me.Panel42.Controls.Add(Me.ComboBoxMotilitàOculoEstrinseca)
        Me.Panel42.Controls.Add(Me.ComboBoxMotilitàOculoEstrinsecaID)
        Me.Panel42.Controls.Add(Me.Button110)
        Me.Panel42.Controls.Add(Me.Button49)
        Me.Panel42.Controls.Add(Me.DateTimePickerMotilitàOculoEstrinseca)
        Me.Panel42.Controls.Add(Me.Button111)
        Me.Panel42.Controls.Add(Me.Label90)
        Me.Panel42.Controls.Add(Me.ComboBoxCoverTestID)
        Me.Panel42.Controls.Add(Me.ComboBoxCoverTest2)
        Me.Panel42.Controls.Add(Me.ComboBoxCoverTestID2)
        Me.Panel42.Controls.Add(Me.Button47)
        Me.Panel42.Controls.Add(Me.Label85)
        Me.Panel42.Controls.Add(Me.DateTimePickerCoverTest2)
        Me.Panel42.Controls.Add(Me.Button48)
        Me.Panel42.Controls.Add(Me.Label152)
        Me.Panel42.Controls.Add(Me.DateTimePickerCoverTest)
        Me.Panel42.Location = New System.Drawing.Point(10, 6)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(34, 20)
        Me.Panel42.TabIndex = 646
        Me.Panel42.Visible = False
        '
        'Button66
        '
        Me.Button66.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button66.Location = New System.Drawing.Point(1162, 370)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(77, 61)
        Me.Button66.TabIndex = 638
        Me.Button66.Text = "Elimina"
        Me.Button66.UseVisualStyleBackColor = False
        '
        'Button62
        '
        Me.Button62.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button62.Location = New System.Drawing.Point(1110, 330)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(77, 61)
        Me.Button62.TabIndex = 638
        Me.Button62.Text = "Elimina"
        Me.Button62.UseVisualStyleBackColor = False
        '
        'Button67
        '
        Me.Button67.BackColor = System.Drawing.Color.White
        Me.Button67.Location = New System.Drawing.Point(880, 370)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(86, 61)
        Me.Button67.TabIndex = 635
        Me.Button67.Text = "Nuovo"
        Me.Button67.UseVisualStyleBackColor = False
        '
        'Button58
        '
        Me.Button58.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button58.Location = New System.Drawing.Point(1144, 290)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(77, 61)
        Me.Button58.TabIndex = 638
        Me.Button58.Text = "Elimina"
        Me.Button58.UseVisualStyleBackColor = False
        '
        'Button68
        '
        Me.Button68.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button68.Location = New System.Drawing.Point(1066, 370)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(90, 61)
        Me.Button68.TabIndex = 637
        Me.Button68.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button68.UseVisualStyleBackColor = False
        '
        'Button63
        '
        Me.Button63.BackColor = System.Drawing.Color.White
        Me.Button63.Location = New System.Drawing.Point(828, 330)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(86, 61)
        Me.Button63.TabIndex = 635
        Me.Button63.Text = "Nuovo"
        Me.Button63.UseVisualStyleBackColor = False
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button69.Location = New System.Drawing.Point(972, 370)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(88, 61)
        Me.Button69.TabIndex = 636
        Me.Button69.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button69.UseVisualStyleBackColor = False
        '
        'Button50
        '
        Me.Button50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button50.Location = New System.Drawing.Point(1145, 250)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(77, 61)
        Me.Button50.TabIndex = 638
        Me.Button50.Text = "Elimina"
        Me.Button50.UseVisualStyleBackColor = False
        '
        'ComboBoxNoteOrtottica
        '
        Me.ComboBoxNoteOrtottica.FormattingEnabled = True
        Me.ComboBoxNoteOrtottica.Location = New System.Drawing.Point(51, 342)
        Me.ComboBoxNoteOrtottica.Name = "ComboBoxNoteOrtottica"
        Me.ComboBoxNoteOrtottica.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxNoteOrtottica.TabIndex = 587
        '
        'ComboBoxNoteOrtotticaID
        '
        Me.ComboBoxNoteOrtotticaID.FormattingEnabled = True
        Me.ComboBoxNoteOrtotticaID.Location = New System.Drawing.Point(105, 352)
        Me.ComboBoxNoteOrtotticaID.Name = "ComboBoxNoteOrtotticaID"
        Me.ComboBoxNoteOrtotticaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxNoteOrtotticaID.TabIndex = 588
        Me.ComboBoxNoteOrtotticaID.Visible = False
        '
        'Button64
        '
        Me.Button64.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button64.Location = New System.Drawing.Point(1014, 330)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(90, 61)
        Me.Button64.TabIndex = 637
        Me.Button64.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button64.UseVisualStyleBackColor = False
        '
        'Button59
        '
        Me.Button59.BackColor = System.Drawing.Color.White
        Me.Button59.Location = New System.Drawing.Point(862, 290)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(86, 61)
        Me.Button59.TabIndex = 635
        Me.Button59.Text = "Nuovo"
        Me.Button59.UseVisualStyleBackColor = False
        '
        'DateTimePickerNoteOrtottica
        '
        Me.DateTimePickerNoteOrtottica.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerNoteOrtottica.Location = New System.Drawing.Point(697, 342)
        Me.DateTimePickerNoteOrtottica.Name = "DateTimePickerNoteOrtottica"
        Me.DateTimePickerNoteOrtottica.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerNoteOrtottica.TabIndex = 586
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button65.Location = New System.Drawing.Point(920, 330)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(88, 61)
        Me.Button65.TabIndex = 636
        Me.Button65.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button65.UseVisualStyleBackColor = False
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(653, 347)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(38, 17)
        Me.Label96.TabIndex = 589
        Me.Label96.Text = "Data"
        '
        'Button54
        '
        Me.Button54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button54.Location = New System.Drawing.Point(1145, 157)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(77, 61)
        Me.Button54.TabIndex = 638
        Me.Button54.Text = "Elimina"
        Me.Button54.UseVisualStyleBackColor = False
        '
        'ComboBoxTestIshihara
        '
        Me.ComboBoxTestIshihara.FormattingEnabled = True
        Me.ComboBoxTestIshihara.Location = New System.Drawing.Point(51, 302)
        Me.ComboBoxTestIshihara.Name = "ComboBoxTestIshihara"
        Me.ComboBoxTestIshihara.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxTestIshihara.TabIndex = 587
        '
        'ComboBoxTestIshiharaID
        '
        Me.ComboBoxTestIshiharaID.FormattingEnabled = True
        Me.ComboBoxTestIshiharaID.Location = New System.Drawing.Point(105, 312)
        Me.ComboBoxTestIshiharaID.Name = "ComboBoxTestIshiharaID"
        Me.ComboBoxTestIshiharaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxTestIshiharaID.TabIndex = 588
        Me.ComboBoxTestIshiharaID.Visible = False
        '
        'Button60
        '
        Me.Button60.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button60.Location = New System.Drawing.Point(1048, 290)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(90, 61)
        Me.Button60.TabIndex = 637
        Me.Button60.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button60.UseVisualStyleBackColor = False
        '
        'Button51
        '
        Me.Button51.BackColor = System.Drawing.Color.White
        Me.Button51.Location = New System.Drawing.Point(863, 250)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(86, 61)
        Me.Button51.TabIndex = 635
        Me.Button51.Text = "Nuovo"
        Me.Button51.UseVisualStyleBackColor = False
        '
        'DateTimePickerTestIshihara
        '
        Me.DateTimePickerTestIshihara.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerTestIshihara.Location = New System.Drawing.Point(645, 302)
        Me.DateTimePickerTestIshihara.Name = "DateTimePickerTestIshihara"
        Me.DateTimePickerTestIshihara.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerTestIshihara.TabIndex = 586
        '
        'Button61
        '
        Me.Button61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button61.Location = New System.Drawing.Point(954, 290)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(88, 61)
        Me.Button61.TabIndex = 636
        Me.Button61.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button61.UseVisualStyleBackColor = False
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(601, 307)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(38, 17)
        Me.Label94.TabIndex = 589
        Me.Label94.Text = "Data"
        '
        'Button108
        '
        Me.Button108.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button108.Location = New System.Drawing.Point(938, 95)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(85, 24)
        Me.Button108.TabIndex = 638
        Me.Button108.Text = "Elimina"
        Me.Button108.UseVisualStyleBackColor = False
        '
        'ComboBoxLangII
        '
        Me.ComboBoxLangII.FormattingEnabled = True
        Me.ComboBoxLangII.Location = New System.Drawing.Point(51, 262)
        Me.ComboBoxLangII.Name = "ComboBoxLangII"
        Me.ComboBoxLangII.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxLangII.TabIndex = 587
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button52.Location = New System.Drawing.Point(1049, 250)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(90, 61)
        Me.Button52.TabIndex = 637
        Me.Button52.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button52.UseVisualStyleBackColor = False
        '
        'ComboBoxLangIIID
        '
        Me.ComboBoxLangIIID.FormattingEnabled = True
        Me.ComboBoxLangIIID.Location = New System.Drawing.Point(105, 272)
        Me.ComboBoxLangIIID.Name = "ComboBoxLangIIID"
        Me.ComboBoxLangIIID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxLangIIID.TabIndex = 588
        Me.ComboBoxLangIIID.Visible = False
        '
        'Button55
        '
        Me.Button55.BackColor = System.Drawing.Color.White
        Me.Button55.Location = New System.Drawing.Point(863, 157)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(86, 61)
        Me.Button55.TabIndex = 635
        Me.Button55.Text = "Nuovo"
        Me.Button55.UseVisualStyleBackColor = False
        '
        'Button53
        '
        Me.Button53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button53.Location = New System.Drawing.Point(955, 250)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(88, 61)
        Me.Button53.TabIndex = 636
        Me.Button53.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button53.UseVisualStyleBackColor = False
        '
        'DateTimePickerLangII
        '
        Me.DateTimePickerLangII.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerLangII.Location = New System.Drawing.Point(679, 262)
        Me.DateTimePickerLangII.Name = "DateTimePickerLangII"
        Me.DateTimePickerLangII.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerLangII.TabIndex = 586
        '
        'Button46
        '
        Me.Button46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button46.Location = New System.Drawing.Point(437, 97)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(85, 24)
        Me.Button46.TabIndex = 638
        Me.Button46.Text = "Elimina"
        Me.Button46.UseVisualStyleBackColor = False
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(635, 267)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(38, 17)
        Me.Label92.TabIndex = 589
        Me.Label92.Text = "Data"
        '
        'ComboBoxPuntoProssimoConvergenza
        '
        Me.ComboBoxPuntoProssimoConvergenza.FormattingEnabled = True
        Me.ComboBoxPuntoProssimoConvergenza.Location = New System.Drawing.Point(203, 222)
        Me.ComboBoxPuntoProssimoConvergenza.Name = "ComboBoxPuntoProssimoConvergenza"
        Me.ComboBoxPuntoProssimoConvergenza.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxPuntoProssimoConvergenza.TabIndex = 587
        '
        'Button56
        '
        Me.Button56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button56.Location = New System.Drawing.Point(1049, 157)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(90, 61)
        Me.Button56.TabIndex = 637
        Me.Button56.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Modifiche"
        Me.Button56.UseVisualStyleBackColor = False
        '
        'ComboBoxPuntoProssimoConvergenzaID
        '
        Me.ComboBoxPuntoProssimoConvergenzaID.FormattingEnabled = True
        Me.ComboBoxPuntoProssimoConvergenzaID.Location = New System.Drawing.Point(257, 232)
        Me.ComboBoxPuntoProssimoConvergenzaID.Name = "ComboBoxPuntoProssimoConvergenzaID"
        Me.ComboBoxPuntoProssimoConvergenzaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxPuntoProssimoConvergenzaID.TabIndex = 588
        Me.ComboBoxPuntoProssimoConvergenzaID.Visible = False
        '
        'Button109
        '
        Me.Button109.BackColor = System.Drawing.Color.White
        Me.Button109.Location = New System.Drawing.Point(937, 7)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(86, 24)
        Me.Button109.TabIndex = 635
        Me.Button109.Text = "Nuovo"
        Me.Button109.UseVisualStyleBackColor = False
        '
        'Button57
        '
        Me.Button57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button57.Location = New System.Drawing.Point(955, 157)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(88, 61)
        Me.Button57.TabIndex = 636
        Me.Button57.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Nuovo"
        Me.Button57.UseVisualStyleBackColor = False
        '
        'DateTimePickerPuntoProssimoConvergenza
        '
        Me.DateTimePickerPuntoProssimoConvergenza.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerPuntoProssimoConvergenza.Location = New System.Drawing.Point(680, 222)
        Me.DateTimePickerPuntoProssimoConvergenza.Name = "DateTimePickerPuntoProssimoConvergenza"
        Me.DateTimePickerPuntoProssimoConvergenza.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerPuntoProssimoConvergenza.TabIndex = 586
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(636, 227)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(38, 17)
        Me.Label88.TabIndex = 589
        Me.Label88.Text = "Data"
        '
        'ComboBoxCoverTest
        '
        Me.ComboBoxCoverTest.FormattingEnabled = True
        Me.ComboBoxCoverTest.Location = New System.Drawing.Point(16, 9)
        Me.ComboBoxCoverTest.Name = "ComboBoxCoverTest"
        Me.ComboBoxCoverTest.Size = New System.Drawing.Size(210, 24)
        Me.ComboBoxCoverTest.TabIndex = 587
        '
        'ComboBoxMotilitàOculoEstrinseca
        '
        Me.ComboBoxMotilitàOculoEstrinseca.FormattingEnabled = True
        Me.ComboBoxMotilitàOculoEstrinseca.Location = New System.Drawing.Point(155, 129)
        Me.ComboBoxMotilitàOculoEstrinseca.Name = "ComboBoxMotilitàOculoEstrinseca"
        Me.ComboBoxMotilitàOculoEstrinseca.Size = New System.Drawing.Size(217, 24)
        Me.ComboBoxMotilitàOculoEstrinseca.TabIndex = 587
        '
        'ComboBoxMotilitàOculoEstrinsecaID
        '
        Me.ComboBoxMotilitàOculoEstrinsecaID.FormattingEnabled = True
        Me.ComboBoxMotilitàOculoEstrinsecaID.Location = New System.Drawing.Point(209, 139)
        Me.ComboBoxMotilitàOculoEstrinsecaID.Name = "ComboBoxMotilitàOculoEstrinsecaID"
        Me.ComboBoxMotilitàOculoEstrinsecaID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxMotilitàOculoEstrinsecaID.TabIndex = 588
        Me.ComboBoxMotilitàOculoEstrinsecaID.Visible = False
        '
        'Button110
        '
        Me.Button110.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button110.Location = New System.Drawing.Point(938, 65)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(85, 24)
        Me.Button110.TabIndex = 637
        Me.Button110.Text = "Modifica"
        Me.Button110.UseVisualStyleBackColor = False
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.White
        Me.Button49.Location = New System.Drawing.Point(436, 9)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(86, 24)
        Me.Button49.TabIndex = 635
        Me.Button49.Text = "Nuovo"
        Me.Button49.UseVisualStyleBackColor = False
        '
        'DateTimePickerMotilitàOculoEstrinseca
        '
        Me.DateTimePickerMotilitàOculoEstrinseca.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerMotilitàOculoEstrinseca.Location = New System.Drawing.Point(680, 129)
        Me.DateTimePickerMotilitàOculoEstrinseca.Name = "DateTimePickerMotilitàOculoEstrinseca"
        Me.DateTimePickerMotilitàOculoEstrinseca.Size = New System.Drawing.Size(176, 22)
        Me.DateTimePickerMotilitàOculoEstrinseca.TabIndex = 586
        '
        'Button111
        '
        Me.Button111.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button111.Location = New System.Drawing.Point(938, 35)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(85, 24)
        Me.Button111.TabIndex = 636
        Me.Button111.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13)
        Me.Button111.UseVisualStyleBackColor = False
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(636, 134)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(38, 17)
        Me.Label90.TabIndex = 589
        Me.Label90.Text = "Data"
        '
        'ComboBoxCoverTestID
        '
        Me.ComboBoxCoverTestID.FormattingEnabled = True
        Me.ComboBoxCoverTestID.Location = New System.Drawing.Point(16, 19)
        Me.ComboBoxCoverTestID.Name = "ComboBoxCoverTestID"
        Me.ComboBoxCoverTestID.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxCoverTestID.TabIndex = 588
        Me.ComboBoxCoverTestID.Visible = False
        '
        'ComboBoxCoverTest2
        '
        Me.ComboBoxCoverTest2.FormattingEnabled = True
        Me.ComboBoxCoverTest2.Location = New System.Drawing.Point(543, 7)
        Me.ComboBoxCoverTest2.Name = "ComboBoxCoverTest2"
        Me.ComboBoxCoverTest2.Size = New System.Drawing.Size(212, 24)
        Me.ComboBoxCoverTest2.TabIndex = 587
        '
        'ComboBoxCoverTestID2
        '
        Me.ComboBoxCoverTestID2.FormattingEnabled = True
        Me.ComboBoxCoverTestID2.Location = New System.Drawing.Point(543, 17)
        Me.ComboBoxCoverTestID2.Name = "ComboBoxCoverTestID2"
        Me.ComboBoxCoverTestID2.Size = New System.Drawing.Size(132, 24)
        Me.ComboBoxCoverTestID2.TabIndex = 588
        Me.ComboBoxCoverTestID2.Visible = False
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button47.Location = New System.Drawing.Point(437, 67)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(85, 24)
        Me.Button47.TabIndex = 637
        Me.Button47.Text = "Modifica"
        Me.Button47.UseVisualStyleBackColor = False
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(260, 12)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(38, 17)
        Me.Label85.TabIndex = 589
        Me.Label85.Text = "Data"
        '
        'DateTimePickerCoverTest2
        '
        Me.DateTimePickerCoverTest2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCoverTest2.Location = New System.Drawing.Point(805, 7)
        Me.DateTimePickerCoverTest2.Name = "DateTimePickerCoverTest2"
        Me.DateTimePickerCoverTest2.Size = New System.Drawing.Size(126, 22)
        Me.DateTimePickerCoverTest2.TabIndex = 586
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button48.Location = New System.Drawing.Point(437, 37)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(85, 24)
        Me.Button48.TabIndex = 636
        Me.Button48.Text = "Salva" & Global.Microsoft.VisualBasic.ChrW(13)
        Me.Button48.UseVisualStyleBackColor = False
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(761, 10)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(38, 17)
        Me.Label152.TabIndex = 589
        Me.Label152.Text = "Data"
        '
        'DateTimePickerCoverTest
        '
        Me.DateTimePickerCoverTest.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePickerCoverTest.Location = New System.Drawing.Point(304, 9)
        Me.DateTimePickerCoverTest.Name = "DateTimePickerCoverTest"
        Me.DateTimePickerCoverTest.Size = New System.Drawing.Size(126, 22)
        Me.DateTimePickerCoverTest.TabIndex = 586
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.Lavender
        Me.Panel32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel32.Controls.Add(Me.Label151)
        Me.Panel32.Controls.Add(Me.TextBoxCoverTest2)
        Me.Panel32.Location = New System.Drawing.Point(568, 76)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(541, 127)
        Me.Panel32.TabIndex = 645
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(3, 11)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(114, 17)
        Me.Label151.TabIndex = 626
        Me.Label151.Text = "Cover test Vicino"
        Me.Label151.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxCoverTest2
        '
        Me.TextBoxCoverTest2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCoverTest2.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxCoverTest2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxCoverTest2.MaxLength = 1000
        Me.TextBoxCoverTest2.Multiline = True
        Me.TextBoxCoverTest2.Name = "TextBoxCoverTest2"
        Me.TextBoxCoverTest2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCoverTest2.Size = New System.Drawing.Size(519, 83)
        Me.TextBoxCoverTest2.TabIndex = 601
        '
        'Button104
        '
        Me.Button104.BackColor = System.Drawing.Color.Gold
        Me.Button104.Location = New System.Drawing.Point(1114, 3)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(132, 28)
        Me.Button104.TabIndex = 644
        Me.Button104.Text = "Applica"
        Me.Button104.UseVisualStyleBackColor = False
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(838, 9)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(67, 17)
        Me.Label145.TabIndex = 643
        Me.Label145.Text = "Patologie"
        '
        'ComboBoxPatologiaVO
        '
        Me.ComboBoxPatologiaVO.FormattingEnabled = True
        Me.ComboBoxPatologiaVO.Location = New System.Drawing.Point(911, 4)
        Me.ComboBoxPatologiaVO.Name = "ComboBoxPatologiaVO"
        Me.ComboBoxPatologiaVO.Size = New System.Drawing.Size(197, 24)
        Me.ComboBoxPatologiaVO.TabIndex = 642
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.Lavender
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel20.Controls.Add(Me.Label95)
        Me.Panel20.Controls.Add(Me.TextBoxNoteOrtottica)
        Me.Panel20.Location = New System.Drawing.Point(11, 465)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1098, 121)
        Me.Panel20.TabIndex = 639
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(3, 11)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(38, 17)
        Me.Label95.TabIndex = 626
        Me.Label95.Text = "Note"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxNoteOrtottica
        '
        Me.TextBoxNoteOrtottica.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNoteOrtottica.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxNoteOrtottica.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxNoteOrtottica.MaxLength = 1000
        Me.TextBoxNoteOrtottica.Multiline = True
        Me.TextBoxNoteOrtottica.Name = "TextBoxNoteOrtottica"
        Me.TextBoxNoteOrtottica.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxNoteOrtottica.Size = New System.Drawing.Size(1076, 77)
        Me.TextBoxNoteOrtottica.TabIndex = 606
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.Lavender
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel19.Controls.Add(Me.Label93)
        Me.Panel19.Controls.Add(Me.TextBoxTestIshihara)
        Me.Panel19.Location = New System.Drawing.Point(568, 337)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(541, 121)
        Me.Panel19.TabIndex = 639
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(3, 11)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(90, 17)
        Me.Label93.TabIndex = 626
        Me.Label93.Text = "Test ishihara"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxTestIshihara
        '
        Me.TextBoxTestIshihara.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTestIshihara.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxTestIshihara.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxTestIshihara.MaxLength = 1000
        Me.TextBoxTestIshihara.Multiline = True
        Me.TextBoxTestIshihara.Name = "TextBoxTestIshihara"
        Me.TextBoxTestIshihara.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxTestIshihara.Size = New System.Drawing.Size(519, 77)
        Me.TextBoxTestIshihara.TabIndex = 605
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.Lavender
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel18.Controls.Add(Me.Label91)
        Me.Panel18.Controls.Add(Me.TextBoxLangII)
        Me.Panel18.Location = New System.Drawing.Point(11, 338)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(541, 121)
        Me.Panel18.TabIndex = 636
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(3, 11)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(56, 17)
        Me.Label91.TabIndex = 626
        Me.Label91.Text = "LANG II"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxLangII
        '
        Me.TextBoxLangII.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxLangII.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxLangII.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxLangII.MaxLength = 1000
        Me.TextBoxLangII.Multiline = True
        Me.TextBoxLangII.Name = "TextBoxLangII"
        Me.TextBoxLangII.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxLangII.Size = New System.Drawing.Size(519, 77)
        Me.TextBoxLangII.TabIndex = 604
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.Lavender
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel16.Controls.Add(Me.Label87)
        Me.Panel16.Controls.Add(Me.TextBoxPuntoProssimoConvergenza)
        Me.Panel16.Location = New System.Drawing.Point(568, 209)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(541, 121)
        Me.Panel16.TabIndex = 635
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(3, 11)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(207, 17)
        Me.Label87.TabIndex = 626
        Me.Label87.Text = "Punto prossimo di convergenza"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBoxPuntoProssimoConvergenza
        '
        Me.TextBoxPuntoProssimoConvergenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxPuntoProssimoConvergenza.Location = New System.Drawing.Point(4, 36)
        Me.TextBoxPuntoProssimoConvergenza.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxPuntoProssimoConvergenza.MaxLength = 1000
        Me.TextBoxPuntoProssimoConvergenza.Multiline = True
        Me.TextBoxPuntoProssimoConvergenza.Name = "TextBoxPuntoProssimoConvergenza"
        Me.TextBoxPuntoProssimoConvergenza.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPuntoProssimoConvergenza.Size = New System.Drawing.Size(519, 77)
        Me.TextBoxPuntoProssimoConvergenza.TabIndex = 603
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.Lavender
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel17.Controls.Add(Me.Label89)
        Me.Panel17.Controls.Add(Me.TextBoxMotilitàOculoEstrinseca)
        Me.Panel17.Location = New System.Drawing.Point(11, 211)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(541, 121)
        Me.Panel17.TabIndex = 634
        '
        'Label89
        '
        Me.Label89.AutoSize = True

    End Sub
End Class
