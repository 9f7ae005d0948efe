Partial Class zFatturePA
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentAnteprimaGriglie()
        Me.TabPage28.SuspendLayout()
        Me.Panel115.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel64.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.TabControl9.SuspendLayout()
        Me.TabPage43.SuspendLayout()
        Me.TabControl10.SuspendLayout()
        Me.TabPage49.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabPage46.SuspendLayout()
        Me.TabControl5.SuspendLayout()
        Me.TabPage24.SuspendLayout()
        Me.TabPage25.SuspendLayout()
        Me.TabPage34.SuspendLayout()
        Me.TabPage35.SuspendLayout()
        Me.TabPage44.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.TabPage18.SuspendLayout()
        Me.TabPage19.SuspendLayout()
        Me.TabPage20.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage45.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage21.SuspendLayout()
        Me.TabPage22.SuspendLayout()
        Me.TabPage23.SuspendLayout()
        Me.TabPage47.SuspendLayout()
        Me.TabPage48.SuspendLayout()
        Me.Panel113.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.TabControl8.SuspendLayout()
        Me.TabPage32.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel108.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.TabPage33.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel109.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel110.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.Panel111.SuspendLayout()
        Me.TabPage42.SuspendLayout()
        Me.Panel118.SuspendLayout()
        Me.Panel117.SuspendLayout()
        Me.TabPage29.SuspendLayout()
        Me.Panel116.SuspendLayout()
        Me.Panel112.SuspendLayout()
        Me.Panel114.SuspendLayout()
        Me.Panel61.SuspendLayout()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(1445, 8)
        Me.Label196.Name = "Label196"
        Me.Label196.TabIndex = 0
        Me.Label196.Text = "secondi"
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(8, 8)
        Me.Label197.Name = "Label197"
        Me.Label197.TabIndex = 1
        Me.Label197.Text = "Anteprima (chiaro / XML)"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(180, 4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Multiline = True
        Me.TextBox2.Size = New System.Drawing.Size(390, 50)
        Me.TextBox2.TabIndex = 2
        '
        'TextBox172
        '
        Me.TextBox172.Location = New System.Drawing.Point(580, 4)
        Me.TextBox172.Name = "TextBox172"
        Me.TextBox172.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox172.ReadOnly = True
        Me.TextBox172.Multiline = True
        Me.TextBox172.Size = New System.Drawing.Size(390, 50)
        Me.TextBox172.TabIndex = 3
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(1390, 6)
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDown4.TabIndex = 4
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New System.Drawing.Point(1150, 8)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(235, 20)
        Me.CheckBox24.TabIndex = 5
        Me.CheckBox24.Text = "Aggiorna automaticamente ogni"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(980, 4)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(160, 26)
        Me.Button13.TabIndex = 6
        Me.Button13.Text = "Aggiorna Anteprime"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(8, 4)
        Me.Button33.Name = "Button33"
        Me.Button33.Visible = False
        Me.Button33.Size = New System.Drawing.Size(140, 23)
        Me.Button33.TabIndex = 0
        Me.Button33.Text = "Button33"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Label248
        '
        Me.Label248.AutoSize = True
        Me.Label248.Location = New System.Drawing.Point(8, 8)
        Me.Label248.Name = "Label248"
        Me.Label248.TabIndex = 0
        Me.Label248.Text = "Documenti salvati (doppio clic per caricarne uno)"
        '
        'Label249
        '
        Me.Label249.AutoSize = True
        Me.Label249.Location = New System.Drawing.Point(158, 4)
        Me.Label249.Name = "Label249"
        Me.Label249.Visible = False
        Me.Label249.TabIndex = 1
        Me.Label249.Text = "Label249"
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(308, 4)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Visible = False
        Me.TextBox72.Size = New System.Drawing.Size(140, 20)
        Me.TextBox72.TabIndex = 2
        '
        'TextBox208
        '
        Me.TextBox208.Location = New System.Drawing.Point(458, 4)
        Me.TextBox208.Name = "TextBox208"
        Me.TextBox208.Visible = False
        Me.TextBox208.Size = New System.Drawing.Size(140, 20)
        Me.TextBox208.TabIndex = 3
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(608, 4)
        Me.Button30.Name = "Button30"
        Me.Button30.Visible = False
        Me.Button30.Size = New System.Drawing.Size(140, 23)
        Me.Button30.TabIndex = 4
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'DataGridView20
        '
        Me.DataGridView20.Location = New System.Drawing.Point(8, 35)
        Me.DataGridView20.Name = "DataGridView20"
        Me.DataGridView20.Size = New System.Drawing.Size(1613, 150)
        Me.DataGridView20.TabIndex = 5
        Me.DataGridView20.AllowUserToAddRows = False
        '
        'Panel63
        '
        Me.Panel63.Location = New System.Drawing.Point(8, 4)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(1629, 201)
        Me.Panel63.TabIndex = 0
        '
        'Panel64
        '
        Me.Panel64.Location = New System.Drawing.Point(8, 213)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Visible = False
        Me.Panel64.Size = New System.Drawing.Size(1629, 43)
        Me.Panel64.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.AllowUserToAddRows = False
        '
        'TabPage49
        '
        Me.TabPage49.Location = New System.Drawing.Point(4, 22)
        Me.TabPage49.Name = "TabPage49"
        Me.TabPage49.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage49.Text = "Dati Generali"
        Me.TabPage49.UseVisualStyleBackColor = True
        Me.TabPage49.Padding = New System.Windows.Forms.Padding(3)
        '
        'DataGridView6
        '
        Me.DataGridView6.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView6.TabIndex = 0
        Me.DataGridView6.AllowUserToAddRows = False
        '
        'TabPage14
        '
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage14.Text = "Sconti/Maggiorazioni"
        Me.TabPage14.UseVisualStyleBackColor = True
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        '
        'DataGridView5
        '
        Me.DataGridView5.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView5.TabIndex = 0
        Me.DataGridView5.AllowUserToAddRows = False
        '
        'TabPage13
        '
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage13.Text = "Cassa Previdenziale"
        Me.TabPage13.UseVisualStyleBackColor = True
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabControl10
        '
        Me.TabControl10.Location = New System.Drawing.Point(8, 4)
        Me.TabControl10.Name = "TabControl10"
        Me.TabControl10.Size = New System.Drawing.Size(1597, 200)
        Me.TabControl10.TabIndex = 0
        '
        'TabPage43
        '
        Me.TabPage43.Location = New System.Drawing.Point(4, 22)
        Me.TabPage43.Name = "TabPage43"
        Me.TabPage43.Size = New System.Drawing.Size(1621, 220)
        Me.TabPage43.Text = "Dati Generali"
        Me.TabPage43.UseVisualStyleBackColor = True
        Me.TabPage43.Padding = New System.Windows.Forms.Padding(3)
        '
        'DataGridView2
        '
        Me.DataGridView2.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView2.TabIndex = 0
        Me.DataGridView2.AllowUserToAddRows = False
        '
        'TabPage24
        '
        Me.TabPage24.Location = New System.Drawing.Point(4, 22)
        Me.TabPage24.Name = "TabPage24"
        Me.TabPage24.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage24.Text = "Dettaglio Linee"
        Me.TabPage24.UseVisualStyleBackColor = True
        Me.TabPage24.Padding = New System.Windows.Forms.Padding(3)
        '
        'DataGridView3
        '
        Me.DataGridView3.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView3.TabIndex = 0
        Me.DataGridView3.AllowUserToAddRows = False
        '
        'TabPage25
        '
        Me.TabPage25.Location = New System.Drawing.Point(4, 22)
        Me.TabPage25.Name = "TabPage25"
        Me.TabPage25.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage25.Text = "Codici Articolo"
        Me.TabPage25.UseVisualStyleBackColor = True
        Me.TabPage25.Padding = New System.Windows.Forms.Padding(3)
        '
        'DataGridView16
        '
        Me.DataGridView16.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView16.Name = "DataGridView16"
        Me.DataGridView16.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView16.TabIndex = 0
        Me.DataGridView16.AllowUserToAddRows = False
        '
        'TabPage34
        '
        Me.TabPage34.Location = New System.Drawing.Point(4, 22)
        Me.TabPage34.Name = "TabPage34"
        Me.TabPage34.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage34.Text = "Sconti/Maggiorazioni Linea"
        Me.TabPage34.UseVisualStyleBackColor = True
        Me.TabPage34.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabControl5
        '
        Me.TabControl5.Location = New System.Drawing.Point(8, 4)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.Size = New System.Drawing.Size(1597, 232)
        Me.TabControl5.TabIndex = 0
        '
        'TabPage46
        '
        Me.TabPage46.Location = New System.Drawing.Point(4, 22)
        Me.TabPage46.Name = "TabPage46"
        Me.TabPage46.Size = New System.Drawing.Size(1621, 252)
        Me.TabPage46.Text = "Beni/Servizi"
        Me.TabPage46.UseVisualStyleBackColor = True
        Me.TabPage46.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabControl9
        '
        Me.TabControl9.Location = New System.Drawing.Point(8, 4)
        Me.TabControl9.Name = "TabControl9"
        Me.TabControl9.Size = New System.Drawing.Size(1629, 282)
        Me.TabControl9.TabIndex = 0
        '
        'Panel23
        '
        Me.Panel23.Location = New System.Drawing.Point(8, 667)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1653, 302)
        Me.Panel23.TabIndex = 0
        '
        'Panel62
        '
        Me.Panel62.Location = New System.Drawing.Point(8, 977)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(1653, 272)
        Me.Panel62.TabIndex = 1
        '
        'Panel115
        '
        Me.Panel115.Location = New System.Drawing.Point(8, 1257)
        Me.Panel115.Name = "Panel115"
        Me.Panel115.Size = New System.Drawing.Size(1653, 60)
        Me.Panel115.TabIndex = 2
        '
        'TabPage28
        '
        Me.TabPage28.Location = New System.Drawing.Point(4, 22)
        Me.TabPage28.Name = "TabPage28"
        Me.TabPage28.Size = New System.Drawing.Size(1677, 1316)
        Me.TabPage28.Text = "F A T T U R A   E L E T T R O N I C A"
        Me.TabPage28.UseVisualStyleBackColor = True
        Me.TabPage28.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabControl6
        '
        Me.TabControl6.Location = New System.Drawing.Point(8, 4)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.Size = New System.Drawing.Size(1685, 1346)
        Me.TabControl6.TabIndex = 0
        '
        'DataGridViewTextBoxColumn97
        '
        Me.DataGridViewTextBoxColumn97.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn97.Name = "DataGridViewTextBoxColumn97"
        '
        'Column60
        '
        Me.Column60.HeaderText = "Numero"
        Me.Column60.Name = "Column60"
        '
        'DataGridViewTextBoxColumn98
        '
        Me.DataGridViewTextBoxColumn98.HeaderText = "Anno"
        Me.DataGridViewTextBoxColumn98.Name = "DataGridViewTextBoxColumn98"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Fattura"
        Me.Column2.Name = "Column2"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Tipo Doc."
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Divisa"
        Me.Column1.Name = "Column1"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Numero"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'Column92
        '
        Me.Column92.HeaderText = "Numerazione"
        Me.Column92.Name = "Column92"
        '
        'Column15
        '
        Me.Column15.HeaderText = "Tipo Ritenuta"
        Me.Column15.Name = "Column15"
        '
        'Column16
        '
        Me.Column16.HeaderText = "Importo Ritenuta"
        Me.Column16.Name = "Column16"
        '
        'Column17
        '
        Me.Column17.HeaderText = "Aliquota Ritenuta"
        Me.Column17.Name = "Column17"
        '
        'Column18
        '
        Me.Column18.HeaderText = "Causale Pagamento"
        Me.Column18.Name = "Column18"
        '
        'Column14
        '
        Me.Column14.HeaderText = "Importo Bollo"
        Me.Column14.Name = "Column14"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Importo Tot. Doc."
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Arrotondamento"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Causale"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Art. 73"
        Me.Column6.Name = "Column6"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Fattura"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "Percentuale"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Importo"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'Column7
        '
        Me.Column7.HeaderText = "Fattura"
        Me.Column7.Name = "Column7"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Tipo Cassa"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Importo Contributo"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        '
        'Column8
        '
        Me.Column8.HeaderText = "Aliquota Cassa"
        Me.Column8.Name = "Column8"
        '
        'Column13
        '
        Me.Column13.HeaderText = "Imponibile Cassa"
        Me.Column13.Name = "Column13"
        '
        'Column19
        '
        Me.Column19.HeaderText = "Aliquota IVA"
        Me.Column19.Name = "Column19"
        '
        'Column20
        '
        Me.Column20.HeaderText = "Ritenuta"
        Me.Column20.Name = "Column20"
        '
        'Column21
        '
        Me.Column21.HeaderText = "Natura"
        Me.Column21.Name = "Column21"
        '
        'Column22
        '
        Me.Column22.HeaderText = "Rif. Amministrazione"
        Me.Column22.Name = "Column22"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Fattura"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "ID Riga"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "N° Linea"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'Column9
        '
        Me.Column9.HeaderText = "Descrizione"
        Me.Column9.Name = "Column9"
        '
        'Column10
        '
        Me.Column10.HeaderText = "Quantità"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "U.M."
        Me.Column11.Name = "Column11"
        '
        'Column12
        '
        Me.Column12.HeaderText = "Inizio Periodo"
        Me.Column12.Name = "Column12"
        '
        'Column53
        '
        Me.Column53.HeaderText = "Fine Periodo"
        Me.Column53.Name = "Column53"
        '
        'Column67
        '
        Me.Column67.HeaderText = "Prezzo Unitario"
        Me.Column67.Name = "Column67"
        '
        'Column68
        '
        Me.Column68.HeaderText = "Prezzo Totale"
        Me.Column68.Name = "Column68"
        '
        'Column54
        '
        Me.Column54.HeaderText = "Aliquota IVA"
        Me.Column54.Name = "Column54"
        '
        'Column55
        '
        Me.Column55.HeaderText = "Ritenuta"
        Me.Column55.Name = "Column55"
        '
        'Column56
        '
        Me.Column56.HeaderText = "Natura"
        Me.Column56.Name = "Column56"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Rif. Amministrazione"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'Column69
        '
        Me.Column69.HeaderText = "Riep. Aliquota"
        Me.Column69.Name = "Column69"
        '
        'Column70
        '
        Me.Column70.HeaderText = "Riep. Natura"
        Me.Column70.Name = "Column70"
        '
        'Column61
        '
        Me.Column61.HeaderText = "Spese Accessorie"
        Me.Column61.Name = "Column61"
        '
        'Column62
        '
        Me.Column62.HeaderText = "Arrotondamento"
        Me.Column62.Name = "Column62"
        '
        'Column65
        '
        Me.Column65.HeaderText = "Imponibile"
        Me.Column65.Name = "Column65"
        '
        'Column66
        '
        Me.Column66.HeaderText = "Imposta"
        Me.Column66.Name = "Column66"
        '
        'Column63
        '
        Me.Column63.HeaderText = "Esigibilità IVA"
        Me.Column63.Name = "Column63"
        '
        'Column64
        '
        Me.Column64.HeaderText = "Rif. Normativo"
        Me.Column64.Name = "Column64"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn73
        '
        Me.DataGridViewTextBoxColumn73.HeaderText = "Fattura"
        Me.DataGridViewTextBoxColumn73.Name = "DataGridViewTextBoxColumn73"
        '
        'DataGridViewTextBoxColumn74
        '
        Me.DataGridViewTextBoxColumn74.HeaderText = "Linea"
        Me.DataGridViewTextBoxColumn74.Name = "DataGridViewTextBoxColumn74"
        '
        'DataGridViewTextBoxColumn75
        '
        Me.DataGridViewTextBoxColumn75.HeaderText = "Tipo Codice"
        Me.DataGridViewTextBoxColumn75.Name = "DataGridViewTextBoxColumn75"
        '
        'DataGridViewTextBoxColumn77
        '
        Me.DataGridViewTextBoxColumn77.HeaderText = "Valore Codice"
        Me.DataGridViewTextBoxColumn77.Name = "DataGridViewTextBoxColumn77"
        Me.Panel115.Controls.Add(Me.NumericUpDown4)
        Me.Panel115.Controls.Add(Me.Label196)
        Me.Panel115.Controls.Add(Me.CheckBox24)
        Me.Panel115.Controls.Add(Me.Button13)
        Me.Panel115.Controls.Add(Me.TextBox172)
        Me.Panel115.Controls.Add(Me.Label197)
        Me.Panel115.Controls.Add(Me.TextBox2)
        Me.Panel64.Controls.Add(Me.Button33)
        Me.Panel63.Controls.Add(Me.TextBox72)
        Me.Panel63.Controls.Add(Me.Button30)
        Me.Panel63.Controls.Add(Me.TextBox208)
        Me.Panel63.Controls.Add(Me.Label249)
        Me.Panel63.Controls.Add(Me.Label248)
        Me.Panel63.Controls.Add(Me.DataGridView20)
        Me.Panel62.Controls.Add(Me.Panel64)
        Me.Panel62.Controls.Add(Me.Panel63)
        Me.TabPage49.Controls.Add(Me.DataGridView1)
        Me.TabControl10.Controls.Add(Me.TabPage49)
        Me.TabPage14.Controls.Add(Me.DataGridView6)
        Me.TabControl10.Controls.Add(Me.TabPage14)
        Me.TabPage13.Controls.Add(Me.DataGridView5)
        Me.TabControl10.Controls.Add(Me.TabPage13)
        Me.TabPage43.Controls.Add(Me.TabControl10)
        Me.TabControl9.Controls.Add(Me.TabPage43)
        Me.TabPage24.Controls.Add(Me.DataGridView2)
        Me.TabControl5.Controls.Add(Me.TabPage24)
        Me.TabPage25.Controls.Add(Me.DataGridView3)
        Me.TabControl5.Controls.Add(Me.TabPage25)
        Me.TabPage34.Controls.Add(Me.DataGridView16)
        Me.TabControl5.Controls.Add(Me.TabPage34)
        Me.TabPage46.Controls.Add(Me.TabControl5)
        Me.TabControl9.Controls.Add(Me.TabPage46)
        Me.Panel23.Controls.Add(Me.TabControl9)
        Me.TabPage28.Controls.Add(Me.Panel115)
        Me.TabPage28.Controls.Add(Me.Panel62)
        Me.TabPage28.Controls.Add(Me.Panel23)
        Me.TabControl6.Controls.Add(Me.TabPage28)
        Me.TabControl5.Controls.Add(Me.TabPage35)
        Me.TabControl9.Controls.Add(Me.TabPage44)
        Me.TabControl9.Controls.Add(Me.TabPage45)
        Me.TabControl9.Controls.Add(Me.TabPage47)
        Me.TabControl9.Controls.Add(Me.TabPage48)
        Me.TabPage28.Controls.Add(Me.Panel113)
        Me.TabPage28.Controls.Add(Me.Panel40)
        Me.TabPage28.Controls.Add(Me.TabControl8)
        Me.TabControl6.Controls.Add(Me.TabPage29)
        Me.DataGridView20.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn97, Me.Column60, Me.DataGridViewTextBoxColumn98})
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Column2, Me.DataGridViewTextBoxColumn2, Me.Column1, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn3, Me.Column92, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column14, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn20})
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn14, Me.Column7, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn17, Me.Column8, Me.Column13, Me.Column19, Me.Column20, Me.Column21, Me.Column22})
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column53, Me.Column67, Me.Column68, Me.Column54, Me.Column55, Me.Column56, Me.DataGridViewTextBoxColumn10, Me.Column69, Me.Column70, Me.Column61, Me.Column62, Me.Column65, Me.Column66, Me.Column63, Me.Column64})
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn73, Me.DataGridViewTextBoxColumn74, Me.DataGridViewTextBoxColumn75, Me.DataGridViewTextBoxColumn77})
        Me.DataGridView16.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn78, Me.DataGridViewTextBoxColumn79, Me.Column57, Me.DataGridViewTextBoxColumn80, Me.DataGridViewTextBoxColumn81, Me.DataGridViewTextBoxColumn82})
    End Sub

End Class
