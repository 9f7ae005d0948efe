<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SistemaTSGestione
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ColonnaElenco0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaElenco10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.ColonnaRighe0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaRighe1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaRighe2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaRighe3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaRighe4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColonnaRighe5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.PictureBox89 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.DateTimePicker0 = New System.Windows.Forms.DateTimePicker()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Anno"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(50, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(70, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(130, 10)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Scontrini"
        Me.CheckBox1.Checked = True
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(220, 10)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "Fatture"
        Me.CheckBox2.Checked = True
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(300, 10)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 4
        Me.CheckBox3.Text = "Ricevute Fiscali"
        Me.CheckBox3.Checked = True
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(420, 10)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.TabIndex = 5
        Me.CheckBox10.Text = "Fatture Elettroniche"
        Me.CheckBox10.Checked = True
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(570, 6)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 24)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "AGGIORNA ELENCO"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(715, 9)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(105, 18)
        Me.ProgressBar1.TabIndex = 7
        '
        'DataGridView1
        '
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColonnaElenco0, Me.ColonnaElenco1, Me.ColonnaElenco2, Me.ColonnaElenco3, Me.ColonnaElenco4, Me.ColonnaElenco5, Me.ColonnaElenco6, Me.ColonnaElenco7, Me.ColonnaElenco8, Me.ColonnaElenco9, Me.ColonnaElenco10})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 36)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(808, 262)
        Me.DataGridView1.TabIndex = 8
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        '
        'ColonnaElenco0
        '
        Me.ColonnaElenco0.Name = "ColonnaElenco0"
        Me.ColonnaElenco0.HeaderText = "N°"
        Me.ColonnaElenco0.Width = 35
        '
        'ColonnaElenco1
        '
        Me.ColonnaElenco1.Name = "ColonnaElenco1"
        Me.ColonnaElenco1.HeaderText = "ID"
        Me.ColonnaElenco1.Width = 40
        '
        'ColonnaElenco2
        '
        Me.ColonnaElenco2.Name = "ColonnaElenco2"
        Me.ColonnaElenco2.HeaderText = "Tessera Sanitaria"
        Me.ColonnaElenco2.Width = 130
        '
        'ColonnaElenco3
        '
        Me.ColonnaElenco3.Name = "ColonnaElenco3"
        Me.ColonnaElenco3.HeaderText = "Tipo Documento"
        Me.ColonnaElenco3.Width = 110
        '
        'ColonnaElenco4
        '
        Me.ColonnaElenco4.Name = "ColonnaElenco4"
        Me.ColonnaElenco4.HeaderText = "Numero"
        Me.ColonnaElenco4.Width = 60
        '
        'ColonnaElenco5
        '
        Me.ColonnaElenco5.Name = "ColonnaElenco5"
        Me.ColonnaElenco5.HeaderText = "Data"
        Me.ColonnaElenco5.Width = 75
        '
        'ColonnaElenco6
        '
        Me.ColonnaElenco6.Name = "ColonnaElenco6"
        Me.ColonnaElenco6.HeaderText = "N° Scontrino"
        Me.ColonnaElenco6.Width = 75
        '
        'ColonnaElenco7
        '
        Me.ColonnaElenco7.Name = "ColonnaElenco7"
        Me.ColonnaElenco7.HeaderText = "Ultima Operazione"
        Me.ColonnaElenco7.Width = 95
        '
        'ColonnaElenco8
        '
        Me.ColonnaElenco8.Name = "ColonnaElenco8"
        Me.ColonnaElenco8.HeaderText = "N° Cassa"
        Me.ColonnaElenco8.Width = 55
        '
        'ColonnaElenco9
        '
        Me.ColonnaElenco9.Name = "ColonnaElenco9"
        Me.ColonnaElenco9.HeaderText = "ID Operazione"
        Me.ColonnaElenco9.Width = 60
        '
        'ColonnaElenco10
        '
        Me.ColonnaElenco10.Name = "ColonnaElenco10"
        Me.ColonnaElenco10.HeaderText = "Protocollo"
        Me.ColonnaElenco10.Width = 120
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 309)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Documento"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(110, 306)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 20)
        Me.TextBox2.TabIndex = 10
        Me.TextBox2.ReadOnly = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(235, 306)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(200, 20)
        Me.TextBox3.TabIndex = 11
        Me.TextBox3.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(440, 309)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "ID"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(460, 306)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(50, 20)
        Me.TextBox6.TabIndex = 13
        Me.TextBox6.ReadOnly = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(520, 309)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Ultima operazione"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(625, 306)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 15
        Me.TextBox4.ReadOnly = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 337)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Tessera Sanitaria"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(110, 334)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(150, 20)
        Me.TextBox20.TabIndex = 17
        Me.TextBox20.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(265, 332)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(150, 24)
        Me.Button6.TabIndex = 18
        Me.Button6.Text = "INSERISCI TESSERA"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(420, 332)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(150, 24)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "SALVA TESSERA"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 365)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "N° Scontrino"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(110, 362)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(80, 20)
        Me.TextBox23.TabIndex = 21
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(195, 360)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 24)
        Me.Button3.TabIndex = 22
        Me.Button3.Text = "SALVA N° SCONTRINO"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(355, 365)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "N° Cassa"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(420, 362)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(50, 20)
        Me.TextBox21.TabIndex = 24
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(475, 360)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(130, 24)
        Me.Button12.TabIndex = 25
        Me.Button12.Text = "SALVA N° CASSA"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(610, 360)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox3.TabIndex = 26
        Me.PictureBox3.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 393)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Data Documento"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(110, 390)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 28
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(315, 388)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(120, 24)
        Me.Button14.TabIndex = 29
        Me.Button14.Text = "SALVA DATA"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(445, 391)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.TabIndex = 30
        Me.CheckBox9.Text = "Pagamento anticipato, pagato il:"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(650, 390)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker2.TabIndex = 31
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker2.Visible = False
        '
        'DataGridView2
        '
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColonnaRighe0, Me.ColonnaRighe1, Me.ColonnaRighe2, Me.ColonnaRighe3, Me.ColonnaRighe4, Me.ColonnaRighe5})
        Me.DataGridView2.Location = New System.Drawing.Point(12, 420)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(620, 150)
        Me.DataGridView2.TabIndex = 32
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.White
        '
        'ColonnaRighe0
        '
        Me.ColonnaRighe0.Name = "ColonnaRighe0"
        Me.ColonnaRighe0.HeaderText = "ID"
        Me.ColonnaRighe0.Width = 40
        '
        'ColonnaRighe1
        '
        Me.ColonnaRighe1.Name = "ColonnaRighe1"
        Me.ColonnaRighe1.HeaderText = "Descrizione"
        Me.ColonnaRighe1.Width = 230
        '
        'ColonnaRighe2
        '
        Me.ColonnaRighe2.Name = "ColonnaRighe2"
        Me.ColonnaRighe2.HeaderText = "Quantità"
        Me.ColonnaRighe2.Width = 60
        '
        'ColonnaRighe3
        '
        Me.ColonnaRighe3.Name = "ColonnaRighe3"
        Me.ColonnaRighe3.HeaderText = "Prezzo €"
        Me.ColonnaRighe3.Width = 80
        '
        'ColonnaRighe4
        '
        Me.ColonnaRighe4.Name = "ColonnaRighe4"
        Me.ColonnaRighe4.HeaderText = "Tipo Spesa"
        Me.ColonnaRighe4.Width = 70
        '
        'ColonnaRighe5
        '
        Me.ColonnaRighe5.Name = "ColonnaRighe5"
        Me.ColonnaRighe5.HeaderText = "Cod. Merce"
        Me.ColonnaRighe5.Width = 70
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(640, 420)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "Descrizione Spesa"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(640, 436)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(180, 20)
        Me.TextBox1.TabIndex = 34
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(640, 462)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Quantità"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(640, 478)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown1.TabIndex = 36
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(710, 462)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Prezzo €"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(710, 478)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(110, 20)
        Me.NumericUpDown2.TabIndex = 38
        Me.NumericUpDown2.DecimalPlaces = 2
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(640, 504)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Tipo di Spesa"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(640, 520)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox2.TabIndex = 40
        Me.ComboBox2.Items.AddRange(New Object() {"  ", "AA", "TK", "FC", "FV", "SV", "SP", "AD", "AS", "SR", "CT", "PI", "IC"})
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(705, 518)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(24, 24)
        Me.Button13.TabIndex = 41
        Me.Button13.Text = "?"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(12, 576)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(200, 24)
        Me.Button11.TabIndex = 42
        Me.Button11.Text = "IMPOSTA DOCUMENTO DA RIMBORSARE"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(220, 580)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "P.Iva"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(255, 577)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(100, 20)
        Me.TextBox11.TabIndex = 44
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(360, 580)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "Data"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(392, 577)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(80, 20)
        Me.TextBox12.TabIndex = 46
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(477, 580)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "N° Doc."
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(525, 577)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(60, 20)
        Me.TextBox13.TabIndex = 48
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(590, 580)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "N° Cassa"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(645, 577)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(40, 20)
        Me.TextBox14.TabIndex = 50
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 609)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 51
        Me.Label17.Text = "Protocollo"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(80, 606)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(130, 20)
        Me.TextBox28.TabIndex = 52
        Me.TextBox28.ReadOnly = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(215, 609)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 53
        Me.Label18.Text = "Esito"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(255, 606)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(200, 20)
        Me.TextBox30.TabIndex = 54
        Me.TextBox30.ReadOnly = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(460, 609)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 55
        Me.Label19.Text = "Data"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(492, 606)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(130, 20)
        Me.TextBox31.TabIndex = 56
        Me.TextBox31.ReadOnly = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(630, 609)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "Cod. Esito"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(690, 606)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(40, 20)
        Me.TextBox29.TabIndex = 58
        Me.TextBox29.ReadOnly = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 637)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 59
        Me.Label21.Text = "Cod. Errore"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(80, 634)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(130, 20)
        Me.TextBox32.TabIndex = 60
        Me.TextBox32.ReadOnly = True
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(215, 634)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(200, 20)
        Me.TextBox35.TabIndex = 61
        Me.TextBox35.ReadOnly = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(420, 632)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(200, 26)
        Me.Button17.TabIndex = 62
        Me.Button17.Text = "RICHIEDI RICEVUTA PDF"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 665)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 63
        Me.Label22.Text = "Descrizione Errore"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(120, 662)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(500, 40)
        Me.TextBox33.TabIndex = 64
        Me.TextBox33.Multiline = True
        Me.TextBox33.ReadOnly = True
        Me.TextBox33.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(830, 36)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(200, 30)
        Me.Button18.TabIndex = 65
        Me.Button18.Text = "ESPORTA SCONTRINI XLS"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(830, 70)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(200, 30)
        Me.Button42.TabIndex = 66
        Me.Button42.Text = "ESPORTA FATTURE XLS"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(830, 104)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(200, 30)
        Me.Button43.TabIndex = 67
        Me.Button43.Text = "ESPORTA FATTURE XML"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(830, 138)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(170, 30)
        Me.Button67.TabIndex = 68
        Me.Button67.Text = "SCARICA TUTTI I PDF"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'PictureBox89
        '
        Me.PictureBox89.Location = New System.Drawing.Point(1005, 141)
        Me.PictureBox89.Name = "PictureBox89"
        Me.PictureBox89.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox89.TabIndex = 69
        Me.PictureBox89.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox89.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(830, 172)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBar7.TabIndex = 70
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(830, 200)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(210, 420)
        Me.TextBox10.TabIndex = 71
        Me.TextBox10.Multiline = True
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox10.Font = New System.Drawing.Font("Courier New", 7.0!)
        Me.TextBox10.BackColor = System.Drawing.Color.White
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(1045, 200)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(205, 420)
        Me.TextBox27.TabIndex = 72
        Me.TextBox27.Multiline = True
        Me.TextBox27.ReadOnly = True
        Me.TextBox27.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox27.WordWrap = False
        Me.TextBox27.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(830, 630)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.TabIndex = 73
        Me.PictureBox6.Image = System.Drawing.SystemIcons.Warning.ToBitmap()
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(870, 630)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(190, 60)
        Me.Button10.TabIndex = 74
        Me.Button10.Text = "(INVIO TRAMITE DELEGATO)" & vbCrLf & "ESPORTA FILE <XML>" & vbCrLf & "PER DELEGATO"
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1065, 630)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(185, 28)
        Me.Button5.TabIndex = 75
        Me.Button5.Text = "INVIA AL SISTEMA TS"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(1065, 662)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(185, 28)
        Me.Button7.TabIndex = 76
        Me.Button7.Text = "INVIO MULTIPLO"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(0, 0)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(20, 20)
        Me.TextBox5.TabIndex = 77
        Me.TextBox5.Visible = False
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(0, 0)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(20, 20)
        Me.TextBox8.TabIndex = 78
        Me.TextBox8.Visible = False
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(0, 0)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(20, 20)
        Me.TextBox15.TabIndex = 79
        Me.TextBox15.Visible = False
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(0, 0)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(20, 20)
        Me.TextBox16.TabIndex = 80
        Me.TextBox16.Visible = False
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(0, 0)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(20, 20)
        Me.TextBox17.TabIndex = 81
        Me.TextBox17.Visible = False
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(0, 0)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(20, 20)
        Me.TextBox18.TabIndex = 82
        Me.TextBox18.Visible = False
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(0, 0)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(20, 20)
        Me.Button16.TabIndex = 83
        Me.Button16.Visible = False
        Me.Button16.UseVisualStyleBackColor = True
        '
        'DateTimePicker0
        '
        Me.DateTimePicker0.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker0.Name = "DateTimePicker0"
        Me.DateTimePicker0.Size = New System.Drawing.Size(20, 20)
        Me.DateTimePicker0.TabIndex = 84
        Me.DateTimePicker0.Visible = False
        '
        'FolderBrowserDialog1
        '
        '
        'FolderBrowserDialog2
        '
        '
        'SistemaTSGestione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1262, 712)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBox31)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox32)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBox33)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Button67)
        Me.Controls.Add(Me.PictureBox89)
        Me.Controls.Add(Me.ProgressBar7)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.DateTimePicker0)
        Me.Name = "SistemaTSGestione"
        Me.Text = "Sistema TS - Gestione Trasmissione Dati"
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Friend WithEvents Button43 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox89 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ColonnaElenco0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaElenco10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaRighe0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaRighe1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaRighe2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaRighe3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaRighe4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColonnaRighe5 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
