<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CaclocaCodFisc
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CaclocaCodFisc))
        Me.txtCF = New System.Windows.Forms.TextBox
        Me.txtCognome = New System.Windows.Forms.TextBox
        Me.txtNome = New System.Windows.Forms.TextBox
        Me.txtDataNascita = New System.Windows.Forms.TextBox
        Me.txtCodCatastale = New System.Windows.Forms.TextBox
        Me.opzF = New System.Windows.Forms.RadioButton
        Me.opzM = New System.Windows.Forms.RadioButton
        Me.cmdCalcolaCF = New System.Windows.Forms.Button
        Me.cmdAzzeraDati = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtCF
        '
        Me.txtCF.BackColor = System.Drawing.Color.DimGray
        Me.txtCF.Enabled = False
        Me.txtCF.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCF.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.txtCF.Location = New System.Drawing.Point(170, 247)
        Me.txtCF.Name = "txtCF"
        Me.txtCF.ReadOnly = True
        Me.txtCF.Size = New System.Drawing.Size(604, 53)
        Me.txtCF.TabIndex = 13
        Me.txtCF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCognome
        '
        Me.txtCognome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCognome.Location = New System.Drawing.Point(84, 8)
        Me.txtCognome.Name = "txtCognome"
        Me.txtCognome.Size = New System.Drawing.Size(334, 26)
        Me.txtCognome.TabIndex = 1
        '
        'txtNome
        '
        Me.txtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNome.Location = New System.Drawing.Point(500, 8)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(274, 26)
        Me.txtNome.TabIndex = 2
        '
        'txtDataNascita
        '
        Me.txtDataNascita.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataNascita.Location = New System.Drawing.Point(133, 123)
        Me.txtDataNascita.Name = "txtDataNascita"
        Me.txtDataNascita.Size = New System.Drawing.Size(203, 26)
        Me.txtDataNascita.TabIndex = 12
        Me.txtDataNascita.Visible = False
        '
        'txtCodCatastale
        '
        Me.txtCodCatastale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodCatastale.Location = New System.Drawing.Point(18, 123)
        Me.txtCodCatastale.Name = "txtCodCatastale"
        Me.txtCodCatastale.Size = New System.Drawing.Size(106, 26)
        Me.txtCodCatastale.TabIndex = 11
        Me.txtCodCatastale.Visible = False
        '
        'opzF
        '
        Me.opzF.BackColor = System.Drawing.Color.LimeGreen
        Me.opzF.Location = New System.Drawing.Point(111, 97)
        Me.opzF.Name = "opzF"
        Me.opzF.Size = New System.Drawing.Size(38, 19)
        Me.opzF.TabIndex = 8
        Me.opzF.TabStop = True
        Me.opzF.Text = "F"
        Me.opzF.UseVisualStyleBackColor = False
        '
        'opzM
        '
        Me.opzM.BackColor = System.Drawing.Color.LimeGreen
        Me.opzM.Location = New System.Drawing.Point(65, 97)
        Me.opzM.Name = "opzM"
        Me.opzM.Size = New System.Drawing.Size(39, 19)
        Me.opzM.TabIndex = 7
        Me.opzM.TabStop = True
        Me.opzM.Text = "M"
        Me.opzM.UseVisualStyleBackColor = False
        '
        'cmdCalcolaCF
        '
        Me.cmdCalcolaCF.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCalcolaCF.Location = New System.Drawing.Point(406, 177)
        Me.cmdCalcolaCF.Name = "cmdCalcolaCF"
        Me.cmdCalcolaCF.Size = New System.Drawing.Size(173, 46)
        Me.cmdCalcolaCF.TabIndex = 9
        Me.cmdCalcolaCF.Text = "Calcola Codice Fiscale"
        Me.cmdCalcolaCF.UseVisualStyleBackColor = False
        '
        'cmdAzzeraDati
        '
        Me.cmdAzzeraDati.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAzzeraDati.Location = New System.Drawing.Point(246, 177)
        Me.cmdAzzeraDati.Name = "cmdAzzeraDati"
        Me.cmdAzzeraDati.Size = New System.Drawing.Size(115, 46)
        Me.cmdAzzeraDati.TabIndex = 10
        Me.cmdAzzeraDati.Text = "Cancella"
        Me.cmdAzzeraDati.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.LimeGreen
        Me.Label1.Location = New System.Drawing.Point(14, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Cognome"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.LimeGreen
        Me.Label2.Location = New System.Drawing.Point(451, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Nome"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.LimeGreen
        Me.Label3.Location = New System.Drawing.Point(14, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Data di Nascita"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(124, 54)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(48, 24)
        Me.ComboBox1.TabIndex = 3
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(193, 54)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(48, 24)
        Me.ComboBox2.TabIndex = 4
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(265, 54)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(48, 24)
        Me.ComboBox3.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(179, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 17)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "-"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(248, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 17)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "-"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.LimeGreen
        Me.Label5.Location = New System.Drawing.Point(15, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 17)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Sesso"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.LimeGreen
        Me.Label6.Location = New System.Drawing.Point(341, 99)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 17)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Comune di Nascita"
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(469, 96)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(295, 24)
        Me.ComboBox4.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.LimeGreen
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(26, 266)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 25)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "COD. FISC."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.LightGreen
        Me.Label9.Location = New System.Drawing.Point(365, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 17)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Cerca Comune"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(467, 52)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(297, 26)
        Me.TextBox1.TabIndex = 6
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LightGreen
        Me.PictureBox1.Location = New System.Drawing.Point(344, 45)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(430, 42)
        Me.PictureBox1.TabIndex = 27
        Me.PictureBox1.TabStop = False
        '
        'CaclocaCodFisc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.LimeGreen
        Me.ClientSize = New System.Drawing.Size(797, 336)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdAzzeraDati)
        Me.Controls.Add(Me.cmdCalcolaCF)
        Me.Controls.Add(Me.txtCodCatastale)
        Me.Controls.Add(Me.txtDataNascita)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.txtCognome)
        Me.Controls.Add(Me.txtCF)
        Me.Controls.Add(Me.opzF)
        Me.Controls.Add(Me.opzM)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CaclocaCodFisc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generazione Codice Fiscale"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
