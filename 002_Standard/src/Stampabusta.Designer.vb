<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Stampabusta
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

        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Didascalia1 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Didascalia2 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Didascalia3 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Didascalia4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Didascalia5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Didascalia6 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Didascalia7 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Didascalia8 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Didascalia9 = New System.Windows.Forms.Label()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Didascalia10 = New System.Windows.Forms.Label()
        Me.Didascalia11 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Didascalia12 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Didascalia13 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Didascalia14 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Didascalia15 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Didascalia16 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Didascalia17 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Didascalia18 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Didascalia19 = New System.Windows.Forms.Label()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Didascalia20 = New System.Windows.Forms.Label()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.Didascalia1)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.Didascalia2)
        Me.GroupBox2.Controls.Add(Me.TextBox13)
        Me.GroupBox2.Controls.Add(Me.Didascalia3)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Didascalia4)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Didascalia5)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Didascalia6)
        Me.GroupBox2.Controls.Add(Me.TextBox12)
        Me.GroupBox2.Controls.Add(Me.Didascalia7)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.Didascalia8)
        Me.GroupBox2.Controls.Add(Me.TextBox5)
        Me.GroupBox2.Controls.Add(Me.Didascalia9)
        Me.GroupBox2.Controls.Add(Me.CheckBox7)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox2.Controls.Add(Me.CheckBox8)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox2.Controls.Add(Me.CheckBox9)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker3)
        Me.GroupBox2.Controls.Add(Me.CheckBox10)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(470, 300)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.Text = "BUSTA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Cliente"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(90, 22)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(360, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'Didascalia1
        '
        Me.Didascalia1.AutoSize = True
        Me.Didascalia1.Location = New System.Drawing.Point(10, 53)
        Me.Didascalia1.Name = "Didascalia1"
        Me.Didascalia1.TabIndex = 2
        Me.Didascalia1.Text = "N° busta"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(90, 50)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 3
        '
        'Didascalia2
        '
        Me.Didascalia2.AutoSize = True
        Me.Didascalia2.Location = New System.Drawing.Point(160, 53)
        Me.Didascalia2.Name = "Didascalia2"
        Me.Didascalia2.TabIndex = 4
        Me.Didascalia2.Text = "N° annuale"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(230, 50)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(80, 20)
        Me.TextBox13.TabIndex = 5
        '
        'Didascalia3
        '
        Me.Didascalia3.AutoSize = True
        Me.Didascalia3.Location = New System.Drawing.Point(320, 53)
        Me.Didascalia3.Name = "Didascalia3"
        Me.Didascalia3.TabIndex = 6
        Me.Didascalia3.Text = "Anno"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(360, 50)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(70, 20)
        Me.NumericUpDown1.TabIndex = 7
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'Didascalia4
        '
        Me.Didascalia4.AutoSize = True
        Me.Didascalia4.Location = New System.Drawing.Point(10, 81)
        Me.Didascalia4.Name = "Didascalia4"
        Me.Didascalia4.TabIndex = 8
        Me.Didascalia4.Text = "Cliente N°"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(85, 78)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.TabIndex = 9
        Me.TextBox1.ReadOnly = True
        '
        'Didascalia5
        '
        Me.Didascalia5.AutoSize = True
        Me.Didascalia5.Location = New System.Drawing.Point(160, 81)
        Me.Didascalia5.Name = "Didascalia5"
        Me.Didascalia5.TabIndex = 10
        Me.Didascalia5.Text = "Visita N°"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(235, 78)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 20)
        Me.TextBox2.TabIndex = 11
        Me.TextBox2.ReadOnly = True
        '
        'Didascalia6
        '
        Me.Didascalia6.AutoSize = True
        Me.Didascalia6.Location = New System.Drawing.Point(310, 81)
        Me.Didascalia6.Name = "Didascalia6"
        Me.Didascalia6.TabIndex = 12
        Me.Didascalia6.Text = "Occhiale N°"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(385, 78)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(60, 20)
        Me.TextBox12.TabIndex = 13
        Me.TextBox12.ReadOnly = True
        '
        'Didascalia7
        '
        Me.Didascalia7.AutoSize = True
        Me.Didascalia7.Location = New System.Drawing.Point(10, 107)
        Me.Didascalia7.Name = "Didascalia7"
        Me.Didascalia7.TabIndex = 14
        Me.Didascalia7.Text = "Lente DX N°"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(85, 104)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(60, 20)
        Me.TextBox4.TabIndex = 15
        Me.TextBox4.ReadOnly = True
        '
        'Didascalia8
        '
        Me.Didascalia8.AutoSize = True
        Me.Didascalia8.Location = New System.Drawing.Point(160, 107)
        Me.Didascalia8.Name = "Didascalia8"
        Me.Didascalia8.TabIndex = 16
        Me.Didascalia8.Text = "Lente SX N°"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(235, 104)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 20)
        Me.TextBox5.TabIndex = 17
        Me.TextBox5.ReadOnly = True
        '
        'Didascalia9
        '
        Me.Didascalia9.AutoSize = True
        Me.Didascalia9.Location = New System.Drawing.Point(10, 136)
        Me.Didascalia9.Name = "Didascalia9"
        Me.Didascalia9.TabIndex = 18
        Me.Didascalia9.Text = "Stato della lavorazione"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(10, 158)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 19
        Me.CheckBox7.Text = "Compilata"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(110, 156)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker1.TabIndex = 20
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Visible = False
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(10, 183)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.TabIndex = 21
        Me.CheckBox8.Text = "Inviata"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(110, 181)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker2.TabIndex = 22
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker2.Visible = False
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(10, 208)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.TabIndex = 23
        Me.CheckBox9.Text = "Rientrata"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Location = New System.Drawing.Point(110, 206)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker3.TabIndex = 24
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker3.Visible = False
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(10, 233)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.TabIndex = 25
        Me.CheckBox10.Text = "Ritirata"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(110, 231)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker4.TabIndex = 26
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker4.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Didascalia10)
        Me.Panel1.Controls.Add(Me.Didascalia11)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Didascalia12)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.Didascalia13)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.Didascalia14)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Didascalia15)
        Me.Panel1.Controls.Add(Me.TextBox10)
        Me.Panel1.Controls.Add(Me.Didascalia16)
        Me.Panel1.Controls.Add(Me.TextBox11)
        Me.Panel1.Location = New System.Drawing.Point(495, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 190)
        Me.Panel1.TabIndex = 1
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Didascalia10
        '
        Me.Didascalia10.AutoSize = True
        Me.Didascalia10.Location = New System.Drawing.Point(8, 6)
        Me.Didascalia10.Name = "Didascalia10"
        Me.Didascalia10.TabIndex = 0
        Me.Didascalia10.Text = "PREVENTIVO (€)"
        '
        'Didascalia11
        '
        Me.Didascalia11.AutoSize = True
        Me.Didascalia11.Location = New System.Drawing.Point(8, 31)
        Me.Didascalia11.Name = "Didascalia11"
        Me.Didascalia11.TabIndex = 1
        Me.Didascalia11.Text = "Montatura"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(100, 28)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(110, 20)
        Me.TextBox6.TabIndex = 2
        Me.TextBox6.Text = "0,00"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia12
        '
        Me.Didascalia12.AutoSize = True
        Me.Didascalia12.Location = New System.Drawing.Point(8, 57)
        Me.Didascalia12.Name = "Didascalia12"
        Me.Didascalia12.TabIndex = 3
        Me.Didascalia12.Text = "Lente DX"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(100, 54)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(110, 20)
        Me.TextBox7.TabIndex = 4
        Me.TextBox7.Text = "0,00"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia13
        '
        Me.Didascalia13.AutoSize = True
        Me.Didascalia13.Location = New System.Drawing.Point(8, 83)
        Me.Didascalia13.Name = "Didascalia13"
        Me.Didascalia13.TabIndex = 5
        Me.Didascalia13.Text = "Lente SX"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(100, 80)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(110, 20)
        Me.TextBox8.TabIndex = 6
        Me.TextBox8.Text = "0,00"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia14
        '
        Me.Didascalia14.AutoSize = True
        Me.Didascalia14.Location = New System.Drawing.Point(8, 109)
        Me.Didascalia14.Name = "Didascalia14"
        Me.Didascalia14.TabIndex = 7
        Me.Didascalia14.Text = "Trattamento"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(100, 106)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(110, 20)
        Me.TextBox9.TabIndex = 8
        Me.TextBox9.Text = "0,00"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia15
        '
        Me.Didascalia15.AutoSize = True
        Me.Didascalia15.Location = New System.Drawing.Point(8, 135)
        Me.Didascalia15.Name = "Didascalia15"
        Me.Didascalia15.TabIndex = 9
        Me.Didascalia15.Text = "Lavorazione"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(100, 132)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(110, 20)
        Me.TextBox10.TabIndex = 10
        Me.TextBox10.Text = "0,00"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia16
        '
        Me.Didascalia16.AutoSize = True
        Me.Didascalia16.Location = New System.Drawing.Point(8, 161)
        Me.Didascalia16.Name = "Didascalia16"
        Me.Didascalia16.TabIndex = 11
        Me.Didascalia16.Text = "Acconto"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(100, 158)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(110, 20)
        Me.TextBox11.TabIndex = 12
        Me.TextBox11.Text = "0,00"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Didascalia17)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Controls.Add(Me.CheckBox2)
        Me.Panel2.Controls.Add(Me.CheckBox4)
        Me.Panel2.Controls.Add(Me.CheckBox5)
        Me.Panel2.Controls.Add(Me.CheckBox6)
        Me.Panel2.Controls.Add(Me.CheckBox3)
        Me.Panel2.Controls.Add(Me.CheckBox11)
        Me.Panel2.Controls.Add(Me.CheckBox12)
        Me.Panel2.Controls.Add(Me.PictureBox8)
        Me.Panel2.Location = New System.Drawing.Point(740, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(248, 190)
        Me.Panel2.TabIndex = 2
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Didascalia17
        '
        Me.Didascalia17.AutoSize = True
        Me.Didascalia17.Location = New System.Drawing.Point(8, 6)
        Me.Didascalia17.Name = "Didascalia17"
        Me.Didascalia17.TabIndex = 0
        Me.Didascalia17.Text = "DA STAMPARE"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 26)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "Dati del cliente"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Checked = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 48)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "Prescrizione"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Checked = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(10, 70)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "Lente DX"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Checked = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(10, 92)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 4
        Me.CheckBox5.Text = "Lente SX"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.Checked = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(10, 114)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 5
        Me.CheckBox6.Text = "Montatura"
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.Checked = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(10, 136)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Text = "Preventivo"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Checked = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(120, 48)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 7
        Me.CheckBox11.Text = "Visita disponibile"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.CheckBox11.AutoCheck = False
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(120, 26)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.TabIndex = 8
        Me.CheckBox12.Text = "Solo ID (GDPR)"
        Me.CheckBox12.UseVisualStyleBackColor = True
        Me.CheckBox12.Checked = True
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(225, 24)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox8.TabIndex = 9
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox8.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Didascalia18)
        Me.Panel3.Controls.Add(Me.RadioButton1)
        Me.Panel3.Controls.Add(Me.RadioButton2)
        Me.Panel3.Controls.Add(Me.RadioButton3)
        Me.Panel3.Location = New System.Drawing.Point(495, 205)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(120, 100)
        Me.Panel3.TabIndex = 3
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Didascalia18
        '
        Me.Didascalia18.AutoSize = True
        Me.Didascalia18.Location = New System.Drawing.Point(6, 4)
        Me.Didascalia18.Name = "Didascalia18"
        Me.Didascalia18.TabIndex = 0
        Me.Didascalia18.Text = "N° stampato"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 24)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "N° busta"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(8, 46)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "N° annuale"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(8, 68)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.Text = "Nessuno"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Didascalia19)
        Me.Panel4.Controls.Add(Me.RadioButton6)
        Me.Panel4.Controls.Add(Me.RadioButton7)
        Me.Panel4.Controls.Add(Me.RadioButton8)
        Me.Panel4.Location = New System.Drawing.Point(620, 205)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(135, 100)
        Me.Panel4.TabIndex = 4
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Didascalia19
        '
        Me.Didascalia19.AutoSize = True
        Me.Didascalia19.Location = New System.Drawing.Point(6, 4)
        Me.Didascalia19.Name = "Didascalia19"
        Me.Didascalia19.TabIndex = 0
        Me.Didascalia19.Text = "Sistema assi"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(8, 24)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "TABO"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(8, 46)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 2
        Me.RadioButton7.Text = "Internazionale"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(8, 68)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 3
        Me.RadioButton8.Text = "Non indicato"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Didascalia20)
        Me.Panel5.Controls.Add(Me.RadioButton4)
        Me.Panel5.Controls.Add(Me.RadioButton5)
        Me.Panel5.Location = New System.Drawing.Point(760, 205)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(120, 100)
        Me.Panel5.TabIndex = 5
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Didascalia20
        '
        Me.Didascalia20.AutoSize = True
        Me.Didascalia20.Location = New System.Drawing.Point(6, 4)
        Me.Didascalia20.Name = "Didascalia20"
        Me.Didascalia20.TabIndex = 0
        Me.Didascalia20.Text = "Formato"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(8, 24)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.Text = "Verticale"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(8, 46)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.Text = "Orizzontale"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 312)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(150, 34)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "MOSTRA TUTTE"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(170, 312)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(150, 34)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "SALVA BUSTA"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(328, 312)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 34)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "SALVA MODIFICHE"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(486, 312)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(150, 34)
        Me.Button5.TabIndex = 9
        Me.Button5.Text = "ELIMINA BUSTA"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(830, 312)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(150, 34)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "STAMPA BUSTA"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 355)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(976, 250)
        Me.DataGridView1.TabIndex = 11
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column19, Me.Column20, Me.Column21, Me.Column22, Me.Column23, Me.Column24, Me.Column25, Me.Column26, Me.Column27, Me.Column28, Me.Column29, Me.Column30, Me.Column31, Me.Column32, Me.Column33, Me.Column34, Me.Column35, Me.Column36})
        '
        'Column1
        '
        Me.Column1.Name = "Column1"
        Me.Column1.HeaderText = "ID"
        '
        'Column2
        '
        Me.Column2.Name = "Column2"
        Me.Column2.HeaderText = "N° busta"
        '
        'Column3
        '
        Me.Column3.Name = "Column3"
        Me.Column3.HeaderText = "N° annuale"
        '
        'Column4
        '
        Me.Column4.Name = "Column4"
        Me.Column4.HeaderText = "Compilata il"
        '
        'Column5
        '
        Me.Column5.Name = "Column5"
        Me.Column5.HeaderText = "Cliente N°"
        '
        'Column6
        '
        Me.Column6.Name = "Column6"
        Me.Column6.HeaderText = "Cliente"
        '
        'Column7
        '
        Me.Column7.Name = "Column7"
        Me.Column7.HeaderText = "Visita N°"
        '
        'Column8
        '
        Me.Column8.Name = "Column8"
        Me.Column8.HeaderText = "Occhiale N°"
        '
        'Column9
        '
        Me.Column9.Name = "Column9"
        Me.Column9.HeaderText = "Montatura"
        '
        'Column10
        '
        Me.Column10.Name = "Column10"
        Me.Column10.HeaderText = "Lente DX N°"
        '
        'Column11
        '
        Me.Column11.Name = "Column11"
        Me.Column11.HeaderText = "Lente DX"
        '
        'Column12
        '
        Me.Column12.Name = "Column12"
        Me.Column12.HeaderText = "Lente SX N°"
        '
        'Column13
        '
        Me.Column13.Name = "Column13"
        Me.Column13.HeaderText = "Lente SX"
        '
        'Column14
        '
        Me.Column14.Name = "Column14"
        Me.Column14.HeaderText = "Totale"
        '
        'Column15
        '
        Me.Column15.Name = "Column15"
        Me.Column15.HeaderText = "Saldo"
        '
        'Column16
        '
        Me.Column16.Name = "Column16"
        Me.Column16.HeaderText = "Stato"
        '
        'Column17
        '
        Me.Column17.Name = "Column17"
        Me.Column17.HeaderText = "Stampa cliente"
        '
        'Column18
        '
        Me.Column18.Name = "Column18"
        Me.Column18.HeaderText = "Stampa prescrizione"
        '
        'Column19
        '
        Me.Column19.Name = "Column19"
        Me.Column19.HeaderText = "Stampa lente DX"
        '
        'Column20
        '
        Me.Column20.Name = "Column20"
        Me.Column20.HeaderText = "Stampa lente SX"
        '
        'Column21
        '
        Me.Column21.Name = "Column21"
        Me.Column21.HeaderText = "Stampa montatura"
        '
        'Column22
        '
        Me.Column22.Name = "Column22"
        Me.Column22.HeaderText = "Stampa preventivo"
        '
        'Column23
        '
        Me.Column23.Name = "Column23"
        Me.Column23.HeaderText = "Montatura €"
        '
        'Column24
        '
        Me.Column24.Name = "Column24"
        Me.Column24.HeaderText = "Lente DX €"
        '
        'Column25
        '
        Me.Column25.Name = "Column25"
        Me.Column25.HeaderText = "Lente SX €"
        '
        'Column26
        '
        Me.Column26.Name = "Column26"
        Me.Column26.HeaderText = "Trattamento €"
        '
        'Column27
        '
        Me.Column27.Name = "Column27"
        Me.Column27.HeaderText = "Lavorazione €"
        '
        'Column28
        '
        Me.Column28.Name = "Column28"
        Me.Column28.HeaderText = "Acconto €"
        '
        'Column29
        '
        Me.Column29.Name = "Column29"
        Me.Column29.HeaderText = "Compilata"
        '
        'Column30
        '
        Me.Column30.Name = "Column30"
        Me.Column30.HeaderText = "Inviata"
        '
        'Column31
        '
        Me.Column31.Name = "Column31"
        Me.Column31.HeaderText = "Rientrata"
        '
        'Column32
        '
        Me.Column32.Name = "Column32"
        Me.Column32.HeaderText = "Ritirata"
        '
        'Column33
        '
        Me.Column33.Name = "Column33"
        Me.Column33.HeaderText = "Inviata il"
        '
        'Column34
        '
        Me.Column34.Name = "Column34"
        Me.Column34.HeaderText = "Rientrata il"
        '
        'Column35
        '
        Me.Column35.Name = "Column35"
        Me.Column35.HeaderText = "Ritirata il"
        '
        'Column36
        '
        Me.Column36.Name = "Column36"
        Me.Column36.HeaderText = "N° stampato"
        '
        'PrintDocument1
        '
        '
        'PrintDocument2
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Stampabusta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 615)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DataGridView1)
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.AutoScroll = True
        Me.Name = "Stampabusta"
        Me.Text = "Stampa Busta"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Didascalia1 As System.Windows.Forms.Label
    Friend WithEvents Didascalia2 As System.Windows.Forms.Label
    Friend WithEvents Didascalia3 As System.Windows.Forms.Label
    Friend WithEvents Didascalia4 As System.Windows.Forms.Label
    Friend WithEvents Didascalia5 As System.Windows.Forms.Label
    Friend WithEvents Didascalia6 As System.Windows.Forms.Label
    Friend WithEvents Didascalia7 As System.Windows.Forms.Label
    Friend WithEvents Didascalia8 As System.Windows.Forms.Label
    Friend WithEvents Didascalia9 As System.Windows.Forms.Label
    Friend WithEvents Didascalia10 As System.Windows.Forms.Label
    Friend WithEvents Didascalia11 As System.Windows.Forms.Label
    Friend WithEvents Didascalia12 As System.Windows.Forms.Label
    Friend WithEvents Didascalia13 As System.Windows.Forms.Label
    Friend WithEvents Didascalia14 As System.Windows.Forms.Label
    Friend WithEvents Didascalia15 As System.Windows.Forms.Label
    Friend WithEvents Didascalia16 As System.Windows.Forms.Label
    Friend WithEvents Didascalia17 As System.Windows.Forms.Label
    Friend WithEvents Didascalia18 As System.Windows.Forms.Label
    Friend WithEvents Didascalia19 As System.Windows.Forms.Label
    Friend WithEvents Didascalia20 As System.Windows.Forms.Label
End Class
