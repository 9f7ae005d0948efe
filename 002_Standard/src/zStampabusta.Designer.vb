<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zStampabusta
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
        Dim PanelSistema As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()

        Me.Didascalia1 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Didascalia2 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Didascalia3 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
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
        Me.Didascalia17 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.Didascalia90 = New System.Windows.Forms.Label()
        Me.Didascalia91 = New System.Windows.Forms.Label()
        Me.Didascalia92 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Didascalia1
        '
        Me.Didascalia1.AutoSize = True
        Me.Didascalia1.Location = New System.Drawing.Point(22, 33)
        Me.Didascalia1.Name = "Didascalia1"
        Me.Didascalia1.TabIndex = 0
        Me.Didascalia1.Text = "Cliente"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(102, 30)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(360, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'Didascalia2
        '
        Me.Didascalia2.AutoSize = True
        Me.Didascalia2.Location = New System.Drawing.Point(22, 61)
        Me.Didascalia2.Name = "Didascalia2"
        Me.Didascalia2.TabIndex = 2
        Me.Didascalia2.Text = "N° busta"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(102, 58)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(60, 20)
        Me.TextBox3.TabIndex = 3
        '
        'Didascalia3
        '
        Me.Didascalia3.AutoSize = True
        Me.Didascalia3.Location = New System.Drawing.Point(172, 61)
        Me.Didascalia3.Name = "Didascalia3"
        Me.Didascalia3.TabIndex = 4
        Me.Didascalia3.Text = "N° annuale"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(242, 58)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(80, 20)
        Me.TextBox13.TabIndex = 5
        '
        'Didascalia4
        '
        Me.Didascalia4.AutoSize = True
        Me.Didascalia4.Location = New System.Drawing.Point(22, 89)
        Me.Didascalia4.Name = "Didascalia4"
        Me.Didascalia4.TabIndex = 6
        Me.Didascalia4.Text = "Cliente N°"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(97, 86)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(60, 20)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.ReadOnly = True
        '
        'Didascalia5
        '
        Me.Didascalia5.AutoSize = True
        Me.Didascalia5.Location = New System.Drawing.Point(172, 89)
        Me.Didascalia5.Name = "Didascalia5"
        Me.Didascalia5.TabIndex = 8
        Me.Didascalia5.Text = "Visita N°"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(247, 86)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 20)
        Me.TextBox2.TabIndex = 9
        Me.TextBox2.ReadOnly = True
        '
        'Didascalia6
        '
        Me.Didascalia6.AutoSize = True
        Me.Didascalia6.Location = New System.Drawing.Point(322, 89)
        Me.Didascalia6.Name = "Didascalia6"
        Me.Didascalia6.TabIndex = 10
        Me.Didascalia6.Text = "Occhiale N°"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(397, 86)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(60, 20)
        Me.TextBox12.TabIndex = 11
        Me.TextBox12.ReadOnly = True
        '
        'Didascalia7
        '
        Me.Didascalia7.AutoSize = True
        Me.Didascalia7.Location = New System.Drawing.Point(22, 115)
        Me.Didascalia7.Name = "Didascalia7"
        Me.Didascalia7.TabIndex = 12
        Me.Didascalia7.Text = "Lente DX N°"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(97, 112)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(60, 20)
        Me.TextBox4.TabIndex = 13
        Me.TextBox4.ReadOnly = True
        '
        'Didascalia8
        '
        Me.Didascalia8.AutoSize = True
        Me.Didascalia8.Location = New System.Drawing.Point(172, 115)
        Me.Didascalia8.Name = "Didascalia8"
        Me.Didascalia8.TabIndex = 14
        Me.Didascalia8.Text = "Lente SX N°"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(247, 112)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(60, 20)
        Me.TextBox5.TabIndex = 15
        Me.TextBox5.ReadOnly = True
        '
        'Didascalia9
        '
        Me.Didascalia9.AutoSize = True
        Me.Didascalia9.Location = New System.Drawing.Point(22, 144)
        Me.Didascalia9.Name = "Didascalia9"
        Me.Didascalia9.TabIndex = 16
        Me.Didascalia9.Text = "Stato della lavorazione"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(22, 166)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 17
        Me.CheckBox7.Text = "Compilata"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(122, 164)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker1.TabIndex = 18
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Visible = False
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(22, 191)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.TabIndex = 19
        Me.CheckBox8.Text = "Inviata"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(122, 189)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker2.TabIndex = 20
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker2.Visible = False
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(22, 216)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.TabIndex = 21
        Me.CheckBox9.Text = "Rientrata"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Location = New System.Drawing.Point(122, 214)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker3.TabIndex = 22
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker3.Visible = False
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(22, 241)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.TabIndex = 23
        Me.CheckBox10.Text = "Ritirata"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(122, 239)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker4.TabIndex = 24
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker4.Visible = False
        '
        'Didascalia10
        '
        Me.Didascalia10.AutoSize = True
        Me.Didascalia10.Location = New System.Drawing.Point(503, 14)
        Me.Didascalia10.Name = "Didascalia10"
        Me.Didascalia10.TabIndex = 25
        Me.Didascalia10.Text = "PREVENTIVO (€)"
        '
        'Didascalia11
        '
        Me.Didascalia11.AutoSize = True
        Me.Didascalia11.Location = New System.Drawing.Point(503, 39)
        Me.Didascalia11.Name = "Didascalia11"
        Me.Didascalia11.TabIndex = 26
        Me.Didascalia11.Text = "Montatura"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(595, 36)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(110, 20)
        Me.TextBox6.TabIndex = 27
        Me.TextBox6.Text = "0,00"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia12
        '
        Me.Didascalia12.AutoSize = True
        Me.Didascalia12.Location = New System.Drawing.Point(503, 65)
        Me.Didascalia12.Name = "Didascalia12"
        Me.Didascalia12.TabIndex = 28
        Me.Didascalia12.Text = "Lente DX"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(595, 62)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(110, 20)
        Me.TextBox7.TabIndex = 29
        Me.TextBox7.Text = "0,00"
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia13
        '
        Me.Didascalia13.AutoSize = True
        Me.Didascalia13.Location = New System.Drawing.Point(503, 91)
        Me.Didascalia13.Name = "Didascalia13"
        Me.Didascalia13.TabIndex = 30
        Me.Didascalia13.Text = "Lente SX"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(595, 88)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(110, 20)
        Me.TextBox8.TabIndex = 31
        Me.TextBox8.Text = "0,00"
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia14
        '
        Me.Didascalia14.AutoSize = True
        Me.Didascalia14.Location = New System.Drawing.Point(503, 117)
        Me.Didascalia14.Name = "Didascalia14"
        Me.Didascalia14.TabIndex = 32
        Me.Didascalia14.Text = "Trattamento"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(595, 114)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(110, 20)
        Me.TextBox9.TabIndex = 33
        Me.TextBox9.Text = "0,00"
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia15
        '
        Me.Didascalia15.AutoSize = True
        Me.Didascalia15.Location = New System.Drawing.Point(503, 143)
        Me.Didascalia15.Name = "Didascalia15"
        Me.Didascalia15.TabIndex = 34
        Me.Didascalia15.Text = "Lavorazione"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(595, 140)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(110, 20)
        Me.TextBox10.TabIndex = 35
        Me.TextBox10.Text = "0,00"
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia16
        '
        Me.Didascalia16.AutoSize = True
        Me.Didascalia16.Location = New System.Drawing.Point(503, 169)
        Me.Didascalia16.Name = "Didascalia16"
        Me.Didascalia16.TabIndex = 36
        Me.Didascalia16.Text = "Acconto"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(595, 166)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(110, 20)
        Me.TextBox11.TabIndex = 37
        Me.TextBox11.Text = "0,00"
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Didascalia17
        '
        Me.Didascalia17.AutoSize = True
        Me.Didascalia17.Location = New System.Drawing.Point(748, 14)
        Me.Didascalia17.Name = "Didascalia17"
        Me.Didascalia17.TabIndex = 38
        Me.Didascalia17.Text = "DA STAMPARE"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(750, 34)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 39
        Me.CheckBox1.Text = "Dati del cliente"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Checked = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(750, 56)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 40
        Me.CheckBox2.Text = "Prescrizione"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Checked = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(750, 78)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 41
        Me.CheckBox4.Text = "Lente DX"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Checked = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(750, 100)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 42
        Me.CheckBox5.Text = "Lente SX"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.Checked = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(750, 122)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 43
        Me.CheckBox6.Text = "Montatura"
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.Checked = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(750, 144)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 44
        Me.CheckBox3.Text = "Preventivo"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Checked = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(860, 56)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 45
        Me.CheckBox11.Text = "Visita disponibile"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.CheckBox11.AutoCheck = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 312)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(150, 34)
        Me.Button6.TabIndex = 46
        Me.Button6.Text = "MOSTRA TUTTE"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(170, 312)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(150, 34)
        Me.Button4.TabIndex = 47
        Me.Button4.Text = "SALVA BUSTA"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(328, 312)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 34)
        Me.Button3.TabIndex = 48
        Me.Button3.Text = "SALVA MODIFICHE"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(486, 312)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(150, 34)
        Me.Button5.TabIndex = 49
        Me.Button5.Text = "ELIMINA BUSTA"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(830, 312)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(150, 34)
        Me.Button1.TabIndex = 50
        Me.Button1.Text = "STAMPA BUSTA"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 355)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(976, 250)
        Me.DataGridView1.TabIndex = 51
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column36})
        Me.DataGridView1.ColumnCount = 36
        Me.DataGridView1.Columns(0).HeaderText = "ID"
        Me.DataGridView1.Columns(1).HeaderText = "N° busta"
        Me.DataGridView1.Columns(2).HeaderText = "N° annuale"
        Me.DataGridView1.Columns(3).HeaderText = "Compilata il"
        Me.DataGridView1.Columns(4).HeaderText = "Cliente N°"
        Me.DataGridView1.Columns(5).HeaderText = "Cliente"
        Me.DataGridView1.Columns(6).HeaderText = "Visita N°"
        Me.DataGridView1.Columns(7).HeaderText = "Occhiale N°"
        Me.DataGridView1.Columns(8).HeaderText = "Montatura"
        Me.DataGridView1.Columns(9).HeaderText = "Lente DX N°"
        Me.DataGridView1.Columns(10).HeaderText = "Lente DX"
        Me.DataGridView1.Columns(11).HeaderText = "Lente SX N°"
        Me.DataGridView1.Columns(12).HeaderText = "Lente SX"
        Me.DataGridView1.Columns(13).HeaderText = "Totale"
        Me.DataGridView1.Columns(14).HeaderText = "Saldo"
        Me.DataGridView1.Columns(15).HeaderText = "Stato"
        Me.DataGridView1.Columns(16).HeaderText = "Stampa cliente"
        Me.DataGridView1.Columns(17).HeaderText = "Stampa prescrizione"
        Me.DataGridView1.Columns(18).HeaderText = "Stampa lente DX"
        Me.DataGridView1.Columns(19).HeaderText = "Stampa lente SX"
        Me.DataGridView1.Columns(20).HeaderText = "Stampa montatura"
        Me.DataGridView1.Columns(21).HeaderText = "Stampa preventivo"
        Me.DataGridView1.Columns(22).HeaderText = "Montatura €"
        Me.DataGridView1.Columns(23).HeaderText = "Lente DX €"
        Me.DataGridView1.Columns(24).HeaderText = "Lente SX €"
        Me.DataGridView1.Columns(25).HeaderText = "Trattamento €"
        Me.DataGridView1.Columns(26).HeaderText = "Lavorazione €"
        Me.DataGridView1.Columns(27).HeaderText = "Acconto €"
        Me.DataGridView1.Columns(28).HeaderText = "Compilata"
        Me.DataGridView1.Columns(29).HeaderText = "Inviata"
        Me.DataGridView1.Columns(30).HeaderText = "Rientrata"
        Me.DataGridView1.Columns(31).HeaderText = "Ritirata"
        Me.DataGridView1.Columns(32).HeaderText = "Inviata il"
        Me.DataGridView1.Columns(33).HeaderText = "Rientrata il"
        Me.DataGridView1.Columns(34).HeaderText = "Ritirata il"
        Me.DataGridView1.Columns(35).HeaderText = "N° stampato"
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
        'Didascalia90
        '
        Me.Didascalia90.AutoSize = True
        Me.Didascalia90.Location = New System.Drawing.Point(495, 208)
        Me.Didascalia90.Name = "Didascalia90"
        Me.Didascalia90.TabIndex = 52
        Me.Didascalia90.Text = "N° stampato"
        '
        'Didascalia91
        '
        Me.Didascalia91.AutoSize = True
        Me.Didascalia91.Location = New System.Drawing.Point(620, 208)
        Me.Didascalia91.Name = "Didascalia91"
        Me.Didascalia91.TabIndex = 53
        Me.Didascalia91.Text = "Sistema assi"
        '
        'Didascalia92
        '
        Me.Didascalia92.AutoSize = True
        Me.Didascalia92.Location = New System.Drawing.Point(760, 208)
        Me.Didascalia92.Name = "Didascalia92"
        Me.Didascalia92.TabIndex = 54
        Me.Didascalia92.Text = "Formato"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(495, 228)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 55
        Me.RadioButton1.Text = "N° busta"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(495, 250)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 56
        Me.RadioButton2.Text = "N° annuale"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(495, 272)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 57
        Me.RadioButton3.Text = "Nessuno"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(760, 228)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 58
        Me.RadioButton4.Text = "Verticale"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 59
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 60
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 61
        Me.Label3.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 62
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 63
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 64
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 65
        Me.Label7.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabIndex = 66
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabIndex = 67
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabIndex = 68
        Me.PictureBox3.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabIndex = 69
        Me.PictureBox4.Visible = False
        '
        'PrintDialog1
        '
        '
        'zStampabusta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 615)
        Me.Controls.Add(Me.Didascalia1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Didascalia2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Didascalia3)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Didascalia4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Didascalia5)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Didascalia6)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Didascalia7)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Didascalia8)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Didascalia9)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.DateTimePicker3)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.DateTimePicker4)
        Me.Controls.Add(Me.Didascalia10)
        Me.Controls.Add(Me.Didascalia11)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Didascalia12)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Didascalia13)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Didascalia14)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Didascalia15)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Didascalia16)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Didascalia17)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Didascalia90)
        Me.Controls.Add(Me.Didascalia91)
        Me.Controls.Add(Me.Didascalia92)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox4)
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.AutoScroll = True
        PanelSistema.Location = New System.Drawing.Point(620, 226)
        PanelSistema.Size = New System.Drawing.Size(130, 70)
        Me.RadioButton6.Location = New System.Drawing.Point(0, 2)
        Me.RadioButton6.Text = "TABO"
        Me.RadioButton6.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(0, 24)
        Me.RadioButton7.Text = "Internazionale"
        Me.RadioButton7.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(0, 46)
        Me.RadioButton8.Text = "Non indicato"
        Me.RadioButton8.AutoSize = True
        PanelSistema.Controls.Add(Me.RadioButton6)
        PanelSistema.Controls.Add(Me.RadioButton7)
        PanelSistema.Controls.Add(Me.RadioButton8)
        Me.Controls.Add(PanelSistema)
        Me.Name = "zStampabusta"
        Me.Text = "Stampa Busta"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents Didascalia90 As System.Windows.Forms.Label
    Friend WithEvents Didascalia91 As System.Windows.Forms.Label
    Friend WithEvents Didascalia92 As System.Windows.Forms.Label
End Class
