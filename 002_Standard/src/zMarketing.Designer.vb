<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zMarketing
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
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Location = New System.Drawing.Point(50, 213)
        Me.TextBox1.Size = New System.Drawing.Size(50, 20)
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Location = New System.Drawing.Point(165, 213)
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Location = New System.Drawing.Point(320, 213)
        Me.TextBox3.Size = New System.Drawing.Size(80, 20)
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 3
        Me.TextBox4.Location = New System.Drawing.Point(105, 250)
        Me.TextBox4.Size = New System.Drawing.Size(70, 20)
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 4
        Me.TextBox5.Location = New System.Drawing.Point(265, 250)
        Me.TextBox5.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 5
        Me.TextBox6.Location = New System.Drawing.Point(445, 250)
        Me.TextBox6.Size = New System.Drawing.Size(90, 20)
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 6
        Me.TextBox7.Location = New System.Drawing.Point(50, 213)
        Me.TextBox7.Size = New System.Drawing.Size(60, 20)
        '
        'TextBox8
        '
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.TabIndex = 7
        Me.TextBox8.Location = New System.Drawing.Point(185, 213)
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox9
        '
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.TabIndex = 8
        Me.TextBox9.Location = New System.Drawing.Point(370, 213)
        Me.TextBox9.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox10
        '
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.TabIndex = 9
        Me.TextBox10.Location = New System.Drawing.Point(565, 198)
        Me.TextBox10.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox11
        '
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.TabIndex = 10
        Me.TextBox11.Location = New System.Drawing.Point(350, 198)
        Me.TextBox11.Size = New System.Drawing.Size(100, 20)
        '
        'TextBox12
        '
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.TabIndex = 11
        Me.TextBox12.Location = New System.Drawing.Point(115, 198)
        Me.TextBox12.Size = New System.Drawing.Size(100, 20)
        '
        'ComboBox1
        '
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 12
        Me.ComboBox1.Location = New System.Drawing.Point(70, 10)
        Me.ComboBox1.Size = New System.Drawing.Size(220, 21)
        '
        'ComboBox2
        '
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabIndex = 13
        Me.ComboBox2.Location = New System.Drawing.Point(55, 20)
        Me.ComboBox2.Size = New System.Drawing.Size(180, 21)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.TabIndex = 14
        Me.DateTimePicker1.Location = New System.Drawing.Point(100, 50)
        Me.DateTimePicker1.Size = New System.Drawing.Size(95, 20)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.TabIndex = 15
        Me.DateTimePicker2.Location = New System.Drawing.Point(220, 50)
        Me.DateTimePicker2.Size = New System.Drawing.Size(90, 20)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.TabIndex = 16
        Me.DateTimePicker3.Location = New System.Drawing.Point(435, 20)
        Me.DateTimePicker3.Size = New System.Drawing.Size(200, 20)
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.TabIndex = 17
        Me.DateTimePicker4.Location = New System.Drawing.Point(205, 20)
        Me.DateTimePicker4.Size = New System.Drawing.Size(200, 20)
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 18
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 52)
        Me.CheckBox1.Text = "Periodo dal"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 19
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Location = New System.Drawing.Point(90, 22)
        Me.CheckBox2.Text = "Scarichi"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 20
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Location = New System.Drawing.Point(10, 22)
        Me.CheckBox3.Text = "Carichi"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 21
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Location = New System.Drawing.Point(260, 21)
        Me.RadioButton1.Text = "Vendite"
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 22
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Location = New System.Drawing.Point(10, 210)
        Me.Button1.Size = New System.Drawing.Size(150, 25)
        Me.Button1.Text = "Aggiorna Clienti"
        '
        'Button2
        '
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 23
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(405, 211)
        Me.Button2.Size = New System.Drawing.Size(65, 25)
        Me.Button2.Text = "Aggiorna"
        '
        'Button3
        '
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 24
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(10, 276)
        Me.Button3.Size = New System.Drawing.Size(150, 25)
        Me.Button3.Text = "Modifica Merce"
        '
        'Button4
        '
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 25
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Location = New System.Drawing.Point(650, 18)
        Me.Button4.Size = New System.Drawing.Size(220, 25)
        Me.Button4.Text = "Calcola Situazione Fornitori"
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(960, 10)
        Me.PictureBox1.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabIndex = 27
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(961, 10)
        Me.PictureBox2.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabIndex = 28
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Location = New System.Drawing.Point(962, 10)
        Me.PictureBox3.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox3.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabIndex = 29
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Location = New System.Drawing.Point(963, 10)
        Me.PictureBox5.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox5.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.TabIndex = 30
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column10})
        Me.DataGridView1.Location = New System.Drawing.Point(10, 20)
        Me.DataGridView1.Size = New System.Drawing.Size(460, 185)
        '
        'DataGridView2
        '
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.TabIndex = 31
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column11, Me.Column12, Me.Column13})
        Me.DataGridView2.ColumnCount = 6
        Me.DataGridView2.Location = New System.Drawing.Point(10, 20)
        Me.DataGridView2.Size = New System.Drawing.Size(460, 185)
        Me.DataGridView2.Columns(0).HeaderText = "N°"
        Me.DataGridView2.Columns(1).HeaderText = "Fornitore"
        Me.DataGridView2.Columns(2).HeaderText = "Linea"
        Me.DataGridView2.Columns(3).HeaderText = "Pezzi"
        Me.DataGridView2.Columns(4).HeaderText = "Valore €"
        Me.DataGridView2.Columns(5).HeaderText = "Margine €"
        '
        'DataGridView3
        '
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.TabIndex = 32
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.Location = New System.Drawing.Point(10, 78)
        Me.DataGridView3.Size = New System.Drawing.Size(956, 162)
        Me.DataGridView3.ColumnCount = 10
        Me.DataGridView3.Columns(0).HeaderText = "Codice"
        Me.DataGridView3.Columns(1).HeaderText = "BarCode"
        Me.DataGridView3.Columns(2).HeaderText = "Modello"
        Me.DataGridView3.Columns(3).HeaderText = "Carico"
        Me.DataGridView3.Columns(4).HeaderText = "Giacenza"
        Me.DataGridView3.Columns(5).HeaderText = "Magazzino"
        Me.DataGridView3.Columns(6).HeaderText = "Scarico"
        Me.DataGridView3.Columns(7).HeaderText = "(%)Scarico"
        Me.DataGridView3.Columns(8).HeaderText = "Valore €"
        Me.DataGridView3.Columns(9).HeaderText = "Prezzo €"
        '
        'DataGridView4
        '
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.TabIndex = 33
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.ColumnCount = 6
        Me.DataGridView4.Location = New System.Drawing.Point(10, 20)
        Me.DataGridView4.Size = New System.Drawing.Size(468, 185)
        Me.DataGridView4.Columns(0).HeaderText = "N°"
        Me.DataGridView4.Columns(1).HeaderText = "Prezzo €"
        Me.DataGridView4.Columns(2).HeaderText = "Fornitore"
        Me.DataGridView4.Columns(3).HeaderText = "Pezzi"
        Me.DataGridView4.Columns(4).HeaderText = "Valore €"
        Me.DataGridView4.Columns(5).HeaderText = "Margine €"
        '
        'DataGridView6
        '
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.TabIndex = 34
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.ColumnCount = 8
        Me.DataGridView6.Location = New System.Drawing.Point(10, 50)
        Me.DataGridView6.Size = New System.Drawing.Size(956, 140)
        Me.DataGridView6.Columns(0).HeaderText = "ID"
        Me.DataGridView6.Columns(1).HeaderText = "Fornitore"
        Me.DataGridView6.Columns(2).HeaderText = "Caricati"
        Me.DataGridView6.Columns(3).HeaderText = "Valore Carico €"
        Me.DataGridView6.Columns(4).HeaderText = "Scaricati"
        Me.DataGridView6.Columns(5).HeaderText = "Valore Scarico €"
        Me.DataGridView6.Columns(6).HeaderText = "Rimanenza"
        Me.DataGridView6.Columns(7).HeaderText = "Differenza €"
        '
        'Column1
        '
        Me.Column1.HeaderText = "N°"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Età"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Uomini"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "% Uomini"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Donne"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "% Donne"
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        Me.Column7.HeaderText = "% Aziende"
        Me.Column7.Name = "Column7"
        '
        'Column10
        '
        Me.Column10.HeaderText = "% Totale"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "N°"
        Me.Column11.Name = "Column11"
        '
        'Column12
        '
        Me.Column12.HeaderText = "Fornitore"
        Me.Column12.Name = "Column12"
        '
        'Column13
        '
        Me.Column13.HeaderText = "Linea"
        Me.Column13.Name = "Column13"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Text = "Fornitore:"
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 40)
        Me.GroupBox1.Size = New System.Drawing.Size(480, 245)
        Me.GroupBox1.Text = "Clienti per Età"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(500, 40)
        Me.GroupBox2.Size = New System.Drawing.Size(488, 245)
        Me.GroupBox2.Text = "Fasce di Prezzo del Fornitore"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Controls.Add(Me.DataGridView4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBox7)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TextBox8)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TextBox9)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 216)
        Me.Label2.Text = "Pezzi"
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(125, 216)
        Me.Label3.Text = "Valore €"
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(300, 216)
        Me.Label4.Text = "Margine €"
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 290)
        Me.GroupBox3.Size = New System.Drawing.Size(480, 245)
        Me.GroupBox3.Text = "Situazione per Fornitore e Linea"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Controls.Add(Me.TextBox1)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.TextBox3)
        Me.GroupBox3.Controls.Add(Me.Button2)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 216)
        Me.Label5.Text = "Pezzi"
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(110, 216)
        Me.Label6.Text = "Valore €"
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(255, 216)
        Me.Label7.Text = "Margine €"
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(500, 290)
        Me.GroupBox4.Size = New System.Drawing.Size(488, 245)
        Me.GroupBox4.Text = "Famiglie del Fornitore"
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Controls.Add(Me.DataGridView5)
        '
        'DataGridView5
        '
        Me.DataGridView5.Location = New System.Drawing.Point(10, 20)
        Me.DataGridView5.Size = New System.Drawing.Size(468, 215)
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.ColumnCount = 6
        Me.DataGridView5.Columns(0).HeaderText = "N°"
        Me.DataGridView5.Columns(1).HeaderText = "Fornitore"
        Me.DataGridView5.Columns(2).HeaderText = "Famiglia"
        Me.DataGridView5.Columns(3).HeaderText = "Pezzi"
        Me.DataGridView5.Columns(4).HeaderText = "Valore €"
        Me.DataGridView5.Columns(5).HeaderText = "Margine €"
        Me.DataGridView5.Name = "DataGridView5"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(12, 540)
        Me.GroupBox5.Size = New System.Drawing.Size(976, 308)
        Me.GroupBox5.Text = "Situazione Merce"
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.ComboBox2)
        Me.GroupBox5.Controls.Add(Me.RadioButton1)
        Me.GroupBox5.Controls.Add(Me.RadioButton2)
        Me.GroupBox5.Controls.Add(Me.CheckBox1)
        Me.GroupBox5.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox5.Controls.Add(Me.DataGridView3)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.TextBox4)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.TextBox5)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.TextBox6)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.TextBox13)
        Me.GroupBox5.Controls.Add(Me.Button3)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 23)
        Me.Label8.Text = "Linea:"
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(370, 21)
        Me.RadioButton2.Text = "Scarichi"
        Me.RadioButton2.Name = "RadioButton2"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(200, 53)
        Me.Label9.Text = "al"
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 253)
        Me.Label10.Text = "Totale Giacenza"
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(185, 253)
        Me.Label11.Text = "Totale Valore"
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(365, 253)
        Me.Label12.Text = "Totale Prezzo"
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(545, 253)
        Me.Label13.Text = "Totale Uscite"
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(630, 250)
        Me.TextBox13.Size = New System.Drawing.Size(70, 20)
        Me.TextBox13.Name = "TextBox13"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(12, 854)
        Me.GroupBox6.Size = New System.Drawing.Size(976, 228)
        Me.GroupBox6.Text = "Situazione Fornitori"
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Controls.Add(Me.CheckBox3)
        Me.GroupBox6.Controls.Add(Me.CheckBox2)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.DateTimePicker4)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.DateTimePicker3)
        Me.GroupBox6.Controls.Add(Me.Button4)
        Me.GroupBox6.Controls.Add(Me.DataGridView6)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.TextBox12)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.TextBox11)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.TextBox10)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(180, 24)
        Me.Label14.Text = "dal"
        Me.Label14.AutoSize = True
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(415, 24)
        Me.Label15.Text = "al"
        Me.Label15.AutoSize = True
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 201)
        Me.Label16.Text = "Totale Carico €"
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(240, 201)
        Me.Label17.Text = "Totale Scarico €"
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(480, 201)
        Me.Label18.Text = "Differenza €"
        Me.Label18.AutoSize = True
        Me.Label18.Name = "Label18"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 1090)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox5)
        Me.AutoScroll = True
        Me.Name = "zMarketing"
        Me.Text = "Marketing"
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView5 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
