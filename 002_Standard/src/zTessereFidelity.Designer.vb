<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zTessereFidelity
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(115, 45)
        Me.Label22.Text = "0"
        Me.Label22.AutoSize = True
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 20)
        Me.Label23.Text = ""
        Me.Label23.AutoSize = True
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(100, 12)
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 2
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(130, 46)
        Me.TextBox2.Size = New System.Drawing.Size(50, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 3
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(130, 76)
        Me.TextBox3.Size = New System.Drawing.Size(50, 20)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 4
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(130, 106)
        Me.TextBox4.Size = New System.Drawing.Size(50, 20)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 5
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(310, 46)
        Me.TextBox5.Size = New System.Drawing.Size(50, 20)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 6
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(310, 76)
        Me.TextBox6.Size = New System.Drawing.Size(50, 20)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 7
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(310, 106)
        Me.TextBox7.Size = New System.Drawing.Size(50, 20)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 8
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(490, 46)
        Me.TextBox8.Size = New System.Drawing.Size(50, 20)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.TabIndex = 9
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(490, 76)
        Me.TextBox10.Size = New System.Drawing.Size(50, 20)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.TabIndex = 10
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(490, 106)
        Me.TextBox11.Size = New System.Drawing.Size(50, 20)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.TabIndex = 11
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(130, 141)
        Me.TextBox12.Size = New System.Drawing.Size(50, 20)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.TabIndex = 12
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(10, 192)
        Me.TextBox13.Size = New System.Drawing.Size(718, 88)
        Me.TextBox13.Multiline = True
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.TabIndex = 13
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(670, 46)
        Me.TextBox14.Size = New System.Drawing.Size(50, 20)
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.TabIndex = 14
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(670, 76)
        Me.TextBox15.Size = New System.Drawing.Size(50, 20)
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.TabIndex = 15
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(670, 106)
        Me.TextBox16.Size = New System.Drawing.Size(50, 20)
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.TabIndex = 16
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(85, 370)
        Me.ComboBox1.Size = New System.Drawing.Size(110, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 17
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(270, 370)
        Me.ComboBox2.Size = New System.Drawing.Size(100, 21)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabIndex = 18
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(455, 370)
        Me.ComboBox3.Size = New System.Drawing.Size(110, 21)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.TabIndex = 19
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(290, 12)
        Me.ComboBox4.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.TabIndex = 20
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(480, 12)
        Me.ComboBox5.Size = New System.Drawing.Size(260, 21)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.TabIndex = 21
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(580, 368)
        Me.Button1.Size = New System.Drawing.Size(170, 25)
        Me.Button1.Text = "Esegui sulla tessera"
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 22
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 45)
        Me.Button2.Size = New System.Drawing.Size(115, 23)
        Me.Button2.Text = "Prodotti GOLD"
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 23
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(10, 75)
        Me.Button3.Size = New System.Drawing.Size(115, 23)
        Me.Button3.Text = "Prodotti SILVER"
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 24
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(10, 105)
        Me.Button4.Size = New System.Drawing.Size(115, 23)
        Me.Button4.Text = "Prodotti IVORY"
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 25
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(190, 45)
        Me.Button5.Size = New System.Drawing.Size(115, 23)
        Me.Button5.Text = "Servizi GOLD"
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 26
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(190, 75)
        Me.Button6.Size = New System.Drawing.Size(115, 23)
        Me.Button6.Text = "Servizi SILVER"
        Me.Button6.Name = "Button6"
        Me.Button6.TabIndex = 27
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(190, 105)
        Me.Button7.Size = New System.Drawing.Size(115, 23)
        Me.Button7.Text = "Servizi IVORY"
        Me.Button7.Name = "Button7"
        Me.Button7.TabIndex = 28
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(370, 45)
        Me.Button8.Size = New System.Drawing.Size(115, 23)
        Me.Button8.Text = "Bonus GOLD"
        Me.Button8.Name = "Button8"
        Me.Button8.TabIndex = 29
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(370, 75)
        Me.Button9.Size = New System.Drawing.Size(115, 23)
        Me.Button9.Text = "Bonus SILVER"
        Me.Button9.Name = "Button9"
        Me.Button9.TabIndex = 30
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(370, 105)
        Me.Button10.Size = New System.Drawing.Size(115, 23)
        Me.Button10.Text = "Bonus IVORY"
        Me.Button10.Name = "Button10"
        Me.Button10.TabIndex = 31
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(10, 140)
        Me.Button11.Size = New System.Drawing.Size(115, 23)
        Me.Button11.Text = "STAR"
        Me.Button11.Name = "Button11"
        Me.Button11.TabIndex = 32
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(550, 45)
        Me.Button12.Size = New System.Drawing.Size(115, 23)
        Me.Button12.Text = "Totale GOLD"
        Me.Button12.Name = "Button12"
        Me.Button12.TabIndex = 33
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(550, 105)
        Me.Button13.Size = New System.Drawing.Size(115, 23)
        Me.Button13.Text = "Totale IVORY"
        Me.Button13.Name = "Button13"
        Me.Button13.TabIndex = 34
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(550, 75)
        Me.Button14.Size = New System.Drawing.Size(115, 23)
        Me.Button14.Text = "Totale SILVER"
        Me.Button14.Name = "Button14"
        Me.Button14.TabIndex = 35
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(126, 145)
        Me.Button15.Size = New System.Drawing.Size(228, 25)
        Me.Button15.Text = "Tutti i punti"
        Me.Button15.Name = "Button15"
        Me.Button15.TabIndex = 36
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(126, 145)
        Me.Button16.Size = New System.Drawing.Size(228, 25)
        Me.Button16.Text = "Tutti i punti"
        Me.Button16.Name = "Button16"
        Me.Button16.TabIndex = 37
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(8, 145)
        Me.Button17.Size = New System.Drawing.Size(110, 25)
        Me.Button17.Text = "Star"
        Me.Button17.Name = "Button17"
        Me.Button17.TabIndex = 38
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(8, 20)
        Me.Button18.Size = New System.Drawing.Size(94, 23)
        Me.Button18.Text = "Gold"
        Me.Button18.Name = "Button18"
        Me.Button18.TabIndex = 39
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(8, 49)
        Me.Button19.Size = New System.Drawing.Size(94, 23)
        Me.Button19.Text = "Silver"
        Me.Button19.Name = "Button19"
        Me.Button19.TabIndex = 40
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(8, 78)
        Me.Button20.Size = New System.Drawing.Size(94, 23)
        Me.Button20.Text = "Ivory"
        Me.Button20.Name = "Button20"
        Me.Button20.TabIndex = 41
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(8, 78)
        Me.Button21.Size = New System.Drawing.Size(94, 23)
        Me.Button21.Text = "Ivory"
        Me.Button21.Name = "Button21"
        Me.Button21.TabIndex = 42
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(8, 49)
        Me.Button22.Size = New System.Drawing.Size(94, 23)
        Me.Button22.Text = "Silver"
        Me.Button22.Name = "Button22"
        Me.Button22.TabIndex = 43
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(8, 20)
        Me.Button23.Size = New System.Drawing.Size(94, 23)
        Me.Button23.Text = "Gold"
        Me.Button23.Name = "Button23"
        Me.Button23.TabIndex = 44
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(8, 78)
        Me.Button24.Size = New System.Drawing.Size(94, 23)
        Me.Button24.Text = "Ivory"
        Me.Button24.Name = "Button24"
        Me.Button24.TabIndex = 45
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(8, 49)
        Me.Button25.Size = New System.Drawing.Size(94, 23)
        Me.Button25.Text = "Silver"
        Me.Button25.Name = "Button25"
        Me.Button25.TabIndex = 46
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(8, 20)
        Me.Button26.Size = New System.Drawing.Size(94, 23)
        Me.Button26.Text = "Gold"
        Me.Button26.Name = "Button26"
        Me.Button26.TabIndex = 47
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(8, 78)
        Me.Button27.Size = New System.Drawing.Size(94, 23)
        Me.Button27.Text = "Ivory"
        Me.Button27.Name = "Button27"
        Me.Button27.TabIndex = 48
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(8, 20)
        Me.Button28.Size = New System.Drawing.Size(94, 23)
        Me.Button28.Text = "Gold"
        Me.Button28.Name = "Button28"
        Me.Button28.TabIndex = 49
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(8, 49)
        Me.Button29.Size = New System.Drawing.Size(94, 23)
        Me.Button29.Text = "Silver"
        Me.Button29.Name = "Button29"
        Me.Button29.TabIndex = 50
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(8, 145)
        Me.Button30.Size = New System.Drawing.Size(110, 25)
        Me.Button30.Text = "Star"
        Me.Button30.Name = "Button30"
        Me.Button30.TabIndex = 51
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(8, 78)
        Me.Button31.Size = New System.Drawing.Size(94, 23)
        Me.Button31.Text = "Ivory"
        Me.Button31.Name = "Button31"
        Me.Button31.TabIndex = 52
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(8, 49)
        Me.Button32.Size = New System.Drawing.Size(94, 23)
        Me.Button32.Text = "Silver"
        Me.Button32.Name = "Button32"
        Me.Button32.TabIndex = 53
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(8, 20)
        Me.Button33.Size = New System.Drawing.Size(94, 23)
        Me.Button33.Text = "Gold"
        Me.Button33.Name = "Button33"
        Me.Button33.TabIndex = 54
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(8, 78)
        Me.Button34.Size = New System.Drawing.Size(94, 23)
        Me.Button34.Text = "Ivory"
        Me.Button34.Name = "Button34"
        Me.Button34.TabIndex = 55
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(8, 49)
        Me.Button35.Size = New System.Drawing.Size(94, 23)
        Me.Button35.Text = "Silver"
        Me.Button35.Name = "Button35"
        Me.Button35.TabIndex = 56
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(8, 20)
        Me.Button36.Size = New System.Drawing.Size(94, 23)
        Me.Button36.Text = "Gold"
        Me.Button36.Name = "Button36"
        Me.Button36.TabIndex = 57
        Me.Button36.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 70)
        Me.GroupBox1.Size = New System.Drawing.Size(738, 290)
        Me.GroupBox1.Text = "Tessera"
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.TextBox10)
        Me.GroupBox1.Controls.Add(Me.Button10)
        Me.GroupBox1.Controls.Add(Me.TextBox11)
        Me.GroupBox1.Controls.Add(Me.Button12)
        Me.GroupBox1.Controls.Add(Me.TextBox14)
        Me.GroupBox1.Controls.Add(Me.Button14)
        Me.GroupBox1.Controls.Add(Me.TextBox15)
        Me.GroupBox1.Controls.Add(Me.Button13)
        Me.GroupBox1.Controls.Add(Me.TextBox16)
        Me.GroupBox1.Controls.Add(Me.Button11)
        Me.GroupBox1.Controls.Add(Me.TextBox12)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TextBox13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabIndex = 58
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 15)
        Me.Label16.Text = "Codice tessera:"
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(235, 15)
        Me.Label17.Text = "Tessera:"
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(425, 15)
        Me.Label18.Text = "Titolare:"
        Me.Label18.AutoSize = True
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(12, 45)
        Me.Label19.Text = "Tessere registrate:"
        Me.Label19.AutoSize = True
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 175)
        Me.Label20.Text = "Regola dei punti (clic sulla voce):"
        Me.Label20.AutoSize = True
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(12, 373)
        Me.Label21.Text = "Riferimento:"
        Me.Label21.AutoSize = True
        Me.Label21.Name = "Label21"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(210, 373)
        Me.Label24.Text = "Tipologia:"
        Me.Label24.AutoSize = True
        Me.Label24.Name = "Label24"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(385, 373)
        Me.Label25.Text = "Operazione:"
        Me.Label25.AutoSize = True
        Me.Label25.Name = "Label25"
        '
        'GroupBox9
        '
        Me.GroupBox9.Location = New System.Drawing.Point(12, 405)
        Me.GroupBox9.Size = New System.Drawing.Size(362, 185)
        Me.GroupBox9.Text = "Azzera i punti della tessera"
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.GroupBox11)
        Me.GroupBox9.Controls.Add(Me.GroupBox12)
        Me.GroupBox9.Controls.Add(Me.Button17)
        Me.GroupBox9.Controls.Add(Me.Button16)
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(8, 20)
        Me.GroupBox10.Size = New System.Drawing.Size(110, 112)
        Me.GroupBox10.Text = "Prodotti"
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Controls.Add(Me.Button18)
        Me.GroupBox10.Controls.Add(Me.Button19)
        Me.GroupBox10.Controls.Add(Me.Button20)
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(126, 20)
        Me.GroupBox11.Size = New System.Drawing.Size(110, 112)
        Me.GroupBox11.Text = "Servizi"
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Controls.Add(Me.Button23)
        Me.GroupBox11.Controls.Add(Me.Button22)
        Me.GroupBox11.Controls.Add(Me.Button21)
        '
        'GroupBox12
        '
        Me.GroupBox12.Location = New System.Drawing.Point(244, 20)
        Me.GroupBox12.Size = New System.Drawing.Size(110, 112)
        Me.GroupBox12.Text = "Bonus"
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Controls.Add(Me.Button26)
        Me.GroupBox12.Controls.Add(Me.Button25)
        Me.GroupBox12.Controls.Add(Me.Button24)
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(388, 405)
        Me.GroupBox8.Size = New System.Drawing.Size(362, 185)
        Me.GroupBox8.Text = "Azzera i punti di tutte le tessere"
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Controls.Add(Me.GroupBox15)
        Me.GroupBox8.Controls.Add(Me.GroupBox14)
        Me.GroupBox8.Controls.Add(Me.GroupBox13)
        Me.GroupBox8.Controls.Add(Me.Button30)
        Me.GroupBox8.Controls.Add(Me.Button15)
        '
        'GroupBox15
        '
        Me.GroupBox15.Location = New System.Drawing.Point(8, 20)
        Me.GroupBox15.Size = New System.Drawing.Size(110, 112)
        Me.GroupBox15.Text = "Prodotti"
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Controls.Add(Me.Button36)
        Me.GroupBox15.Controls.Add(Me.Button35)
        Me.GroupBox15.Controls.Add(Me.Button34)
        '
        'GroupBox14
        '
        Me.GroupBox14.Location = New System.Drawing.Point(126, 20)
        Me.GroupBox14.Size = New System.Drawing.Size(110, 112)
        Me.GroupBox14.Text = "Servizi"
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Controls.Add(Me.Button33)
        Me.GroupBox14.Controls.Add(Me.Button32)
        Me.GroupBox14.Controls.Add(Me.Button31)
        '
        'GroupBox13
        '
        Me.GroupBox13.Location = New System.Drawing.Point(244, 20)
        Me.GroupBox13.Size = New System.Drawing.Size(110, 112)
        Me.GroupBox13.Text = "Bonus"
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Controls.Add(Me.Button28)
        Me.GroupBox13.Controls.Add(Me.Button29)
        Me.GroupBox13.Controls.Add(Me.Button27)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 600)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Name = "zTessereFidelity"
        Me.Text = "Tessere Fidelity"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents Button25 As System.Windows.Forms.Button
    Friend WithEvents Button26 As System.Windows.Forms.Button
    Friend WithEvents Button27 As System.Windows.Forms.Button
    Friend WithEvents Button28 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button30 As System.Windows.Forms.Button
    Friend WithEvents Button31 As System.Windows.Forms.Button
    Friend WithEvents Button32 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
End Class
