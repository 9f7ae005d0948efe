<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModificaUtente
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModificaUtente))
		Me.TextBox8 = New System.Windows.Forms.TextBox
		Me.TextBox7 = New System.Windows.Forms.TextBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.Button1 = New System.Windows.Forms.Button
		Me.ComboBox1 = New System.Windows.Forms.ComboBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.TextBox6 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.TextBox5 = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.TextBox4 = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.TextBox9 = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Button2 = New System.Windows.Forms.Button
		Me.ComboBox2 = New System.Windows.Forms.ComboBox
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.TextBox10 = New System.Windows.Forms.TextBox
		DirectCast(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'TextBox8
		'
		Me.TextBox8.BackColor = System.Drawing.SystemColors.Control
		Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextBox8.Location = New System.Drawing.Point(28, 277)
		Me.TextBox8.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox8.Name = "TextBox8"
		Me.TextBox8.ReadOnly = True
		Me.TextBox8.Size = New System.Drawing.Size(505, 19)
		Me.TextBox8.TabIndex = 35
		'
		'TextBox7
		'
		Me.TextBox7.Enabled = False
		Me.TextBox7.Location = New System.Drawing.Point(493, 154)
		Me.TextBox7.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox7.Name = "TextBox7"
		Me.TextBox7.Size = New System.Drawing.Size(179, 22)
		Me.TextBox7.TabIndex = 34
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Location = New System.Drawing.Point(428, 190)
		Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(62, 17)
		Me.Label8.TabIndex = 33
		Me.Label8.Text = "Ruolo : *"
		'
		'Button1
		'
		Me.Button1.Enabled = False
		Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button1.Location = New System.Drawing.Point(548, 267)
		Me.Button1.Margin = New System.Windows.Forms.Padding(4)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(123, 44)
		Me.Button1.TabIndex = 32
		Me.Button1.Text = "SALVA"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'ComboBox1
		'
		Me.ComboBox1.Enabled = False
		Me.ComboBox1.FormattingEnabled = True
		Me.ComboBox1.Location = New System.Drawing.Point(493, 186)
		Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboBox1.Name = "ComboBox1"
		Me.ComboBox1.Size = New System.Drawing.Size(179, 24)
		Me.ComboBox1.TabIndex = 31
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Location = New System.Drawing.Point(412, 158)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(71, 17)
		Me.Label7.TabIndex = 30
		Me.Label7.Text = "Cellulare :"
		'
		'TextBox6
		'
		Me.TextBox6.Enabled = False
		Me.TextBox6.Location = New System.Drawing.Point(493, 122)
		Me.TextBox6.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox6.Name = "TextBox6"
		Me.TextBox6.Size = New System.Drawing.Size(179, 22)
		Me.TextBox6.TabIndex = 29
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Location = New System.Drawing.Point(409, 126)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(72, 17)
		Me.Label6.TabIndex = 28
		Me.Label6.Text = "Telefono :"
		'
		'TextBox5
		'
		Me.TextBox5.Enabled = False
		Me.TextBox5.Location = New System.Drawing.Point(175, 218)
		Me.TextBox5.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox5.MaxLength = 200
		Me.TextBox5.Name = "TextBox5"
		Me.TextBox5.Size = New System.Drawing.Size(497, 22)
		Me.TextBox5.TabIndex = 27
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Location = New System.Drawing.Point(99, 222)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(68, 17)
		Me.Label5.TabIndex = 26
		Me.Label5.Text = "Indirizzo :"
		'
		'TextBox4
		'
		Me.TextBox4.Enabled = False
		Me.TextBox4.Location = New System.Drawing.Point(175, 186)
		Me.TextBox4.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.Size = New System.Drawing.Size(200, 22)
		Me.TextBox4.TabIndex = 25
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Location = New System.Drawing.Point(48, 190)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(126, 17)
		Me.Label4.TabIndex = 24
		Me.Label4.Text = "Ripeti Password : *"
		'
		'TextBox3
		'
		Me.TextBox3.Enabled = False
		Me.TextBox3.Location = New System.Drawing.Point(175, 154)
		Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(200, 22)
		Me.TextBox3.TabIndex = 23
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Location = New System.Drawing.Point(88, 158)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(86, 17)
		Me.Label3.TabIndex = 22
		Me.Label3.Text = "Password : *"
		'
		'TextBox2
		'
		Me.TextBox2.Enabled = False
		Me.TextBox2.Location = New System.Drawing.Point(175, 79)
		Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(200, 22)
		Me.TextBox2.TabIndex = 21
		Me.TextBox2.Visible = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Location = New System.Drawing.Point(89, 82)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(76, 17)
		Me.Label2.TabIndex = 20
		Me.Label2.Text = "Cognome :"
		Me.Label2.Visible = False
		'
		'TextBox1
		'
		Me.TextBox1.Enabled = False
		Me.TextBox1.Location = New System.Drawing.Point(175, 122)
		Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(200, 22)
		Me.TextBox1.TabIndex = 19
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Location = New System.Drawing.Point(103, 126)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(71, 17)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Utente  : *"
		'
		'TextBox9
		'
		Me.TextBox9.Location = New System.Drawing.Point(397, 15)
		Me.TextBox9.Margin = New System.Windows.Forms.Padding(4)
		Me.TextBox9.Name = "TextBox9"
		Me.TextBox9.Size = New System.Drawing.Size(200, 22)
		Me.TextBox9.TabIndex = 39
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(312, 18)
		Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(77, 17)
		Me.Label9.TabIndex = 38
		Me.Label9.Text = "Password :"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Location = New System.Drawing.Point(9, 18)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(85, 17)
		Me.Label10.TabIndex = 36
		Me.Label10.Text = "Username : "
		'
		'Button2
		'
		Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button2.Location = New System.Drawing.Point(607, 11)
		Me.Button2.Margin = New System.Windows.Forms.Padding(4)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(80, 31)
		Me.Button2.TabIndex = 40
		Me.Button2.Text = "Accedi"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'ComboBox2
		'
		Me.ComboBox2.FormattingEnabled = True
		Me.ComboBox2.Location = New System.Drawing.Point(97, 16)
		Me.ComboBox2.Margin = New System.Windows.Forms.Padding(4)
		Me.ComboBox2.Name = "ComboBox2"
		Me.ComboBox2.Size = New System.Drawing.Size(200, 24)
		Me.ComboBox2.TabIndex = 42
		'
		'PictureBox1
		'
		Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
		Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PictureBox1.Location = New System.Drawing.Point(9, 38)
		Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(676, 287)
		Me.PictureBox1.TabIndex = 43
		Me.PictureBox1.TabStop = False
		'
		'TextBox10
		'
		Me.TextBox10.Location = New System.Drawing.Point(641, 60)
		Me.TextBox10.Name = "TextBox10"
		Me.TextBox10.Size = New System.Drawing.Size(30, 22)
		Me.TextBox10.TabIndex = 44
		Me.TextBox10.Visible = False
		'
		'ModificaUtente
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScroll = True
		Me.AutoSize = True
		Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
		Me.ClientSize = New System.Drawing.Size(713, 352)
		Me.Controls.Add(Me.TextBox10)
		Me.Controls.Add(Me.ComboBox2)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.TextBox9)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.TextBox8)
		Me.Controls.Add(Me.TextBox7)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.ComboBox1)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.TextBox6)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.TextBox5)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.TextBox4)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.PictureBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.Name = "ModificaUtente"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Modifica Utente"
		DirectCast(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
