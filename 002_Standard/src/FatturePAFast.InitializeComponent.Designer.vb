<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FatturePAFast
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label301 = New System.Windows.Forms.Label()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.Label302 = New System.Windows.Forms.Label()
        Me.TextBox147 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label303 = New System.Windows.Forms.Label()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.Label304 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label305 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.Label306 = New System.Windows.Forms.Label()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.Label307 = New System.Windows.Forms.Label()
        Me.TextBox156 = New System.Windows.Forms.TextBox()
        Me.Label308 = New System.Windows.Forms.Label()
        Me.TextBox157 = New System.Windows.Forms.TextBox()
        Me.Label309 = New System.Windows.Forms.Label()
        Me.TextBox158 = New System.Windows.Forms.TextBox()
        Me.Label310 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label311 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.TextBox166 = New System.Windows.Forms.TextBox()
        Me.Label312 = New System.Windows.Forms.Label()
        Me.TextBox162 = New System.Windows.Forms.TextBox()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.ComboBox63 = New System.Windows.Forms.ComboBox()
        Me.TextBox168 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column201 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column202 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column203 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column204 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column205 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column206 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column207 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column208 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column209 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column210 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column211 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label313 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Column212 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column213 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column214 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column215 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label314 = New System.Windows.Forms.Label()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.Column216 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column217 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label315 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label316 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.Label317 = New System.Windows.Forms.Label()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.Label318 = New System.Windows.Forms.Label()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.Label319 = New System.Windows.Forms.Label()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.Label320 = New System.Windows.Forms.Label()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.Label321 = New System.Windows.Forms.Label()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.Label322 = New System.Windows.Forms.Label()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.Label323 = New System.Windows.Forms.Label()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Label324 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label325 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label326 = New System.Windows.Forms.Label()
        Me.TextBox209 = New System.Windows.Forms.TextBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label327 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.Label328 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label329 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label330 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label331 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label332 = New System.Windows.Forms.Label()
        Me.ComboBox61 = New System.Windows.Forms.ComboBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label333 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label334 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label335 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label336 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label337 = New System.Windows.Forms.Label()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label338 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label339 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label340 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label341 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label342 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label343 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.TextBox104 = New System.Windows.Forms.TextBox()
        Me.Label344 = New System.Windows.Forms.Label()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.Label345 = New System.Windows.Forms.Label()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.Label346 = New System.Windows.Forms.Label()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.Label347 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.Label348 = New System.Windows.Forms.Label()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.Label349 = New System.Windows.Forms.Label()
        Me.TextBox81 = New System.Windows.Forms.TextBox()
        Me.Label350 = New System.Windows.Forms.Label()
        Me.TextBox83 = New System.Windows.Forms.TextBox()
        Me.Label351 = New System.Windows.Forms.Label()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.TextBox84 = New System.Windows.Forms.TextBox()
        Me.Label352 = New System.Windows.Forms.Label()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.Label353 = New System.Windows.Forms.Label()
        Me.ComboBox62 = New System.Windows.Forms.ComboBox()
        Me.TextBox85 = New System.Windows.Forms.TextBox()
        Me.Label354 = New System.Windows.Forms.Label()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.Label355 = New System.Windows.Forms.Label()
        Me.TextBox196 = New System.Windows.Forms.TextBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Label356 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.Column218 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column219 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column220 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column221 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column222 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column223 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column224 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column225 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column226 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label357 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TextBox172 = New System.Windows.Forms.TextBox()
        Me.Label358 = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label359 = New System.Windows.Forms.Label()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(1264, 760)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage1.Text = "Fattura"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage2.Text = "Destinatario"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage3.Text = "Intestazione"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage5.Text = "Ritenuta e Cassa"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage6.Text = "Pagamento"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage7.Text = "Elenco Documenti"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage8.Text = "Anteprima XML"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(1256, 734)
        Me.TabPage4.Text = "Verifica SdI"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 10)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(260, 20)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "Fattura a Pubblica Amministrazione (PA)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(290, 10)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(200, 20)
        Me.RadioButton2.TabIndex = 2
        Me.RadioButton2.Text = "Fattura a Privato (PR)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label301
        '
        Me.Label301.Location = New System.Drawing.Point(10, 43)
        Me.Label301.Name = "Label301"
        Me.Label301.Size = New System.Drawing.Size(90, 13)
        Me.Label301.Text = "Documento N°"
        Me.Label301.AutoSize = True
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(100, 40)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(60, 20)
        Me.TextBox57.TabIndex = 3
        Me.TextBox57.ReadOnly = True
        '
        'Label302
        '
        Me.Label302.Location = New System.Drawing.Point(170, 43)
        Me.Label302.Name = "Label302"
        Me.Label302.Size = New System.Drawing.Size(40, 13)
        Me.Label302.Text = "Anno"
        Me.Label302.AutoSize = True
        '
        'TextBox147
        '
        Me.TextBox147.Location = New System.Drawing.Point(210, 40)
        Me.TextBox147.Name = "TextBox147"
        Me.TextBox147.Size = New System.Drawing.Size(50, 20)
        Me.TextBox147.TabIndex = 4
        Me.TextBox147.ReadOnly = True
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(270, 40)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(30, 20)
        Me.TextBox9.TabIndex = 5
        Me.TextBox9.Text = "0"
        Me.TextBox9.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(320, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(170, 26)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Nuovo Documento"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(500, 36)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(200, 26)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Nuovo Numero Fattura"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label303
        '
        Me.Label303.Location = New System.Drawing.Point(10, 75)
        Me.Label303.Name = "Label303"
        Me.Label303.Size = New System.Drawing.Size(90, 13)
        Me.Label303.Text = "Tipo Documento"
        Me.Label303.AutoSize = True
        '
        'ComboBox9
        '
        Me.ComboBox9.Location = New System.Drawing.Point(100, 72)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox9.TabIndex = 8
        '
        'PictureBox14
        '
        Me.PictureBox14.Location = New System.Drawing.Point(304, 74)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox14.TabIndex = 9
        Me.PictureBox14.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox14.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label304
        '
        Me.Label304.Location = New System.Drawing.Point(330, 75)
        Me.Label304.Name = "Label304"
        Me.Label304.Size = New System.Drawing.Size(80, 13)
        Me.Label304.Text = "Numerazione"
        Me.Label304.AutoSize = True
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(410, 72)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox6.TabIndex = 10
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(474, 74)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabIndex = 11
        Me.PictureBox2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Help
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(500, 72)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.TextBox1.TabIndex = 12
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Visible = False
        '
        'Label305
        '
        Me.Label305.Location = New System.Drawing.Point(500, 75)
        Me.Label305.Name = "Label305"
        Me.Label305.Size = New System.Drawing.Size(40, 13)
        Me.Label305.Text = "Data"
        Me.Label305.AutoSize = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(540, 72)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(120, 20)
        Me.DateTimePicker1.TabIndex = 13
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(665, 72)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(80, 20)
        Me.TextBox74.TabIndex = 14
        Me.TextBox74.ReadOnly = True
        Me.TextBox74.Text = "AAAA-MM-GG"
        '
        'Label306
        '
        Me.Label306.Location = New System.Drawing.Point(760, 75)
        Me.Label306.Name = "Label306"
        Me.Label306.Size = New System.Drawing.Size(100, 13)
        Me.Label306.Text = "Numero Fattura"
        Me.Label306.AutoSize = True
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(860, 72)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(60, 20)
        Me.TextBox75.TabIndex = 15
        '
        'Label307
        '
        Me.Label307.Location = New System.Drawing.Point(10, 113)
        Me.Label307.Name = "Label307"
        Me.Label307.Size = New System.Drawing.Size(90, 13)
        Me.Label307.Text = "Descrizione"
        Me.Label307.AutoSize = True
        '
        'TextBox156
        '
        Me.TextBox156.Location = New System.Drawing.Point(100, 110)
        Me.TextBox156.Name = "TextBox156"
        Me.TextBox156.Size = New System.Drawing.Size(500, 20)
        Me.TextBox156.TabIndex = 16
        '
        'Label308
        '
        Me.Label308.Location = New System.Drawing.Point(610, 113)
        Me.Label308.Name = "Label308"
        Me.Label308.Size = New System.Drawing.Size(60, 13)
        Me.Label308.Text = "Quantità"
        Me.Label308.AutoSize = True
        '
        'TextBox157
        '
        Me.TextBox157.Location = New System.Drawing.Point(670, 110)
        Me.TextBox157.Name = "TextBox157"
        Me.TextBox157.Size = New System.Drawing.Size(60, 20)
        Me.TextBox157.TabIndex = 17
        Me.TextBox157.Text = "0,00"
        '
        'Label309
        '
        Me.Label309.Location = New System.Drawing.Point(740, 113)
        Me.Label309.Name = "Label309"
        Me.Label309.Size = New System.Drawing.Size(40, 13)
        Me.Label309.Text = "U.M."
        Me.Label309.AutoSize = True
        '
        'TextBox158
        '
        Me.TextBox158.Location = New System.Drawing.Point(780, 110)
        Me.TextBox158.Name = "TextBox158"
        Me.TextBox158.Size = New System.Drawing.Size(50, 20)
        Me.TextBox158.TabIndex = 18
        Me.TextBox158.Text = "n"
        '
        'Label310
        '
        Me.Label310.Location = New System.Drawing.Point(10, 143)
        Me.Label310.Name = "Label310"
        Me.Label310.Size = New System.Drawing.Size(90, 13)
        Me.Label310.Text = "Prezzo"
        Me.Label310.AutoSize = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(100, 140)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(80, 20)
        Me.TextBox5.TabIndex = 19
        Me.TextBox5.Text = "0,00"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(190, 140)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox1.TabIndex = 20
        Me.CheckBox1.Text = "IVA inclusa"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label311
        '
        Me.Label311.Location = New System.Drawing.Point(310, 143)
        Me.Label311.Name = "Label311"
        Me.Label311.Size = New System.Drawing.Size(80, 13)
        Me.Label311.Text = "Aliquota IVA"
        Me.Label311.AutoSize = True
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(390, 140)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox4.TabIndex = 21
        '
        'TextBox166
        '
        Me.TextBox166.Location = New System.Drawing.Point(460, 140)
        Me.TextBox166.Name = "TextBox166"
        Me.TextBox166.Size = New System.Drawing.Size(50, 20)
        Me.TextBox166.TabIndex = 22
        Me.TextBox166.Visible = False
        Me.TextBox166.Text = "0.00"
        '
        'Label312
        '
        Me.Label312.Location = New System.Drawing.Point(460, 143)
        Me.Label312.Name = "Label312"
        Me.Label312.Size = New System.Drawing.Size(80, 13)
        Me.Label312.Text = "Prezzo netto"
        Me.Label312.AutoSize = True
        '
        'TextBox162
        '
        Me.TextBox162.Location = New System.Drawing.Point(540, 140)
        Me.TextBox162.Name = "TextBox162"
        Me.TextBox162.Size = New System.Drawing.Size(80, 20)
        Me.TextBox162.TabIndex = 23
        Me.TextBox162.Text = "0,00"
        '
        'Label190
        '
        Me.Label190.Location = New System.Drawing.Point(630, 143)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(45, 13)
        Me.Label190.Text = "Natura"
        Me.Label190.AutoSize = True
        '
        'ComboBox63
        '
        Me.ComboBox63.Location = New System.Drawing.Point(680, 140)
        Me.ComboBox63.Name = "ComboBox63"
        Me.ComboBox63.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox63.TabIndex = 24
        '
        'TextBox168
        '
        Me.TextBox168.Location = New System.Drawing.Point(890, 140)
        Me.TextBox168.Name = "TextBox168"
        Me.TextBox168.Size = New System.Drawing.Size(30, 20)
        Me.TextBox168.TabIndex = 25
        Me.TextBox168.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(930, 136)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(150, 26)
        Me.Button4.TabIndex = 26
        Me.Button4.Text = "Scorpora IVA"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(10, 170)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(180, 28)
        Me.Button5.TabIndex = 27
        Me.Button5.Text = "Inserisci Riga"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(200, 170)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(180, 28)
        Me.Button10.TabIndex = 28
        Me.Button10.Text = "Modifica Riga Selezionata"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column201, Me.Column202, Me.Column203, Me.Column204, Me.Column205, Me.Column206, Me.Column207, Me.Column208, Me.Column209, Me.Column210, Me.Column211})
        Me.DataGridView1.Location = New System.Drawing.Point(10, 206)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1230, 270)
        Me.DataGridView1.TabIndex = 29
        '
        'Label313
        '
        Me.Label313.Location = New System.Drawing.Point(10, 487)
        Me.Label313.Name = "Label313"
        Me.Label313.Size = New System.Drawing.Size(138, 13)
        Me.Label313.Text = "Riepilogo per aliquota"
        Me.Label313.AutoSize = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column212, Me.Column213, Me.Column214, Me.Column215})
        Me.DataGridView2.Location = New System.Drawing.Point(10, 502)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(620, 120)
        Me.DataGridView2.TabIndex = 30
        '
        'Label314
        '
        Me.Label314.Location = New System.Drawing.Point(650, 487)
        Me.Label314.Name = "Label314"
        Me.Label314.Size = New System.Drawing.Size(42, 13)
        Me.Label314.Text = "Totali"
        Me.Label314.AutoSize = True
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column216, Me.Column217})
        Me.DataGridView3.Location = New System.Drawing.Point(650, 502)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(300, 52)
        Me.DataGridView3.TabIndex = 31
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(10, 634)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(220, 36)
        Me.Button51.TabIndex = 32
        Me.Button51.Text = "SALVA DOCUMENTO"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(240, 634)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(220, 36)
        Me.Button52.TabIndex = 33
        Me.Button52.Text = "GENERA FILE XML"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(470, 634)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(220, 36)
        Me.Button7.TabIndex = 34
        Me.Button7.Text = "ANTEPRIMA / STAMPA"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label315
        '
        Me.Label315.Location = New System.Drawing.Point(10, 13)
        Me.Label315.Name = "Label315"
        Me.Label315.Size = New System.Drawing.Size(150, 13)
        Me.Label315.Text = "Cliente (Anagrafica)"
        Me.Label315.AutoSize = True
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(160, 10)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(400, 21)
        Me.ComboBox2.TabIndex = 35
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(570, 10)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox3.TabIndex = 36
        Me.ComboBox3.Visible = False
        '
        'Label316
        '
        Me.Label316.Location = New System.Drawing.Point(10, 43)
        Me.Label316.Name = "Label316"
        Me.Label316.Size = New System.Drawing.Size(150, 13)
        Me.Label316.Text = "ID Paese"
        Me.Label316.AutoSize = True
        '
        'ComboBox7
        '
        Me.ComboBox7.Location = New System.Drawing.Point(160, 40)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox7.TabIndex = 37
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(230, 40)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(200, 20)
        Me.TextBox58.TabIndex = 38
        Me.TextBox58.ReadOnly = True
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(440, 42)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox10.TabIndex = 39
        Me.PictureBox10.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox10.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label317
        '
        Me.Label317.Location = New System.Drawing.Point(10, 73)
        Me.Label317.Name = "Label317"
        Me.Label317.Size = New System.Drawing.Size(150, 13)
        Me.Label317.Text = "P.IVA / Codice Fiscale"
        Me.Label317.AutoSize = True
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(160, 70)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(200, 20)
        Me.TextBox56.TabIndex = 40
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(370, 72)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox11.TabIndex = 41
        Me.PictureBox11.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox11.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label318
        '
        Me.Label318.Location = New System.Drawing.Point(10, 103)
        Me.Label318.Name = "Label318"
        Me.Label318.Size = New System.Drawing.Size(150, 13)
        Me.Label318.Text = "Denominazione"
        Me.Label318.AutoSize = True
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(160, 100)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(400, 20)
        Me.TextBox54.TabIndex = 42
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(570, 102)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox12.TabIndex = 43
        Me.PictureBox12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox12.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label319
        '
        Me.Label319.Location = New System.Drawing.Point(10, 133)
        Me.Label319.Name = "Label319"
        Me.Label319.Size = New System.Drawing.Size(150, 13)
        Me.Label319.Text = "Indirizzo"
        Me.Label319.AutoSize = True
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(160, 130)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(400, 20)
        Me.TextBox63.TabIndex = 44
        '
        'Label320
        '
        Me.Label320.Location = New System.Drawing.Point(570, 133)
        Me.Label320.Name = "Label320"
        Me.Label320.Size = New System.Drawing.Size(30, 13)
        Me.Label320.Text = "N°"
        Me.Label320.AutoSize = True
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(600, 130)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(60, 20)
        Me.TextBox62.TabIndex = 45
        '
        'Label321
        '
        Me.Label321.Location = New System.Drawing.Point(10, 163)
        Me.Label321.Name = "Label321"
        Me.Label321.Size = New System.Drawing.Size(150, 13)
        Me.Label321.Text = "CAP"
        Me.Label321.AutoSize = True
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(160, 160)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(80, 20)
        Me.TextBox61.TabIndex = 46
        '
        'Label322
        '
        Me.Label322.Location = New System.Drawing.Point(250, 163)
        Me.Label322.Name = "Label322"
        Me.Label322.Size = New System.Drawing.Size(60, 13)
        Me.Label322.Text = "Comune"
        Me.Label322.AutoSize = True
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(310, 160)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(200, 20)
        Me.TextBox60.TabIndex = 47
        '
        'Label323
        '
        Me.Label323.Location = New System.Drawing.Point(520, 163)
        Me.Label323.Name = "Label323"
        Me.Label323.Size = New System.Drawing.Size(70, 13)
        Me.Label323.Text = "Provincia"
        Me.Label323.AutoSize = True
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(590, 160)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(40, 20)
        Me.TextBox59.TabIndex = 48
        '
        'Label324
        '
        Me.Label324.Location = New System.Drawing.Point(640, 163)
        Me.Label324.Name = "Label324"
        Me.Label324.Size = New System.Drawing.Size(60, 13)
        Me.Label324.Text = "Nazione"
        Me.Label324.AutoSize = True
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(700, 160)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(40, 20)
        Me.TextBox8.TabIndex = 49
        '
        'Label325
        '
        Me.Label325.Location = New System.Drawing.Point(10, 193)
        Me.Label325.Name = "Label325"
        Me.Label325.Size = New System.Drawing.Size(150, 13)
        Me.Label325.Text = "Codice Destinatario"
        Me.Label325.AutoSize = True
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(160, 190)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 50
        Me.TextBox6.Text = "999999"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(270, 192)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 51
        Me.PictureBox1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label326
        '
        Me.Label326.Location = New System.Drawing.Point(10, 223)
        Me.Label326.Name = "Label326"
        Me.Label326.Size = New System.Drawing.Size(150, 13)
        Me.Label326.Text = "PEC Destinatario"
        Me.Label326.AutoSize = True
        '
        'TextBox209
        '
        Me.TextBox209.Location = New System.Drawing.Point(160, 220)
        Me.TextBox209.Name = "TextBox209"
        Me.TextBox209.Size = New System.Drawing.Size(300, 20)
        Me.TextBox209.TabIndex = 52
        '
        'PictureBox13
        '
        Me.PictureBox13.Location = New System.Drawing.Point(470, 222)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox13.TabIndex = 53
        Me.PictureBox13.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox13.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1256, 734)
        Me.Panel3.TabIndex = 54
        '
        'Label327
        '
        Me.Label327.Location = New System.Drawing.Point(10, 13)
        Me.Label327.Name = "Label327"
        Me.Label327.Size = New System.Drawing.Size(170, 13)
        Me.Label327.Text = "ID Paese"
        Me.Label327.AutoSize = True
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(180, 10)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox1.TabIndex = 55
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(250, 10)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(200, 20)
        Me.TextBox2.TabIndex = 56
        Me.TextBox2.ReadOnly = True
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(460, 12)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox9.TabIndex = 57
        Me.PictureBox9.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox9.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label328
        '
        Me.Label328.Location = New System.Drawing.Point(10, 43)
        Me.Label328.Name = "Label328"
        Me.Label328.Size = New System.Drawing.Size(170, 13)
        Me.Label328.Text = "ID Codice Trasmittente"
        Me.Label328.AutoSize = True
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(180, 40)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(200, 20)
        Me.TextBox14.TabIndex = 58
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(390, 42)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.TabIndex = 59
        Me.PictureBox3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label329
        '
        Me.Label329.Location = New System.Drawing.Point(10, 73)
        Me.Label329.Name = "Label329"
        Me.Label329.Size = New System.Drawing.Size(170, 13)
        Me.Label329.Text = "Progressivo Invio"
        Me.Label329.AutoSize = True
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(180, 70)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 60
        Me.TextBox4.Text = "NNNNN"
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(290, 72)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox8.TabIndex = 61
        Me.PictureBox8.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox8.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label330
        '
        Me.Label330.Location = New System.Drawing.Point(10, 103)
        Me.Label330.Name = "Label330"
        Me.Label330.Size = New System.Drawing.Size(170, 13)
        Me.Label330.Text = "Partita IVA Cedente"
        Me.Label330.AutoSize = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(180, 100)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(200, 20)
        Me.TextBox3.TabIndex = 62
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(390, 102)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.TabIndex = 63
        Me.PictureBox4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label331
        '
        Me.Label331.Location = New System.Drawing.Point(10, 133)
        Me.Label331.Name = "Label331"
        Me.Label331.Size = New System.Drawing.Size(170, 13)
        Me.Label331.Text = "Denominazione"
        Me.Label331.AutoSize = True
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(180, 130)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(400, 20)
        Me.TextBox13.TabIndex = 64
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(590, 132)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.TabIndex = 65
        Me.PictureBox5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label332
        '
        Me.Label332.Location = New System.Drawing.Point(10, 163)
        Me.Label332.Name = "Label332"
        Me.Label332.Size = New System.Drawing.Size(170, 13)
        Me.Label332.Text = "Regime Fiscale"
        Me.Label332.AutoSize = True
        '
        'ComboBox61
        '
        Me.ComboBox61.Location = New System.Drawing.Point(180, 160)
        Me.ComboBox61.Name = "ComboBox61"
        Me.ComboBox61.Size = New System.Drawing.Size(400, 21)
        Me.ComboBox61.TabIndex = 66
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(590, 160)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(50, 20)
        Me.TextBox22.TabIndex = 67
        Me.TextBox22.ReadOnly = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(650, 162)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.TabIndex = 68
        Me.PictureBox6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Label333
        '
        Me.Label333.Location = New System.Drawing.Point(10, 193)
        Me.Label333.Name = "Label333"
        Me.Label333.Size = New System.Drawing.Size(170, 13)
        Me.Label333.Text = "Indirizzo"
        Me.Label333.AutoSize = True
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(180, 190)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(400, 20)
        Me.TextBox23.TabIndex = 69
        '
        'Label334
        '
        Me.Label334.Location = New System.Drawing.Point(590, 193)
        Me.Label334.Name = "Label334"
        Me.Label334.Size = New System.Drawing.Size(30, 13)
        Me.Label334.Text = "N°"
        Me.Label334.AutoSize = True
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(620, 190)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(60, 20)
        Me.TextBox24.TabIndex = 70
        '
        'Label335
        '
        Me.Label335.Location = New System.Drawing.Point(10, 223)
        Me.Label335.Name = "Label335"
        Me.Label335.Size = New System.Drawing.Size(170, 13)
        Me.Label335.Text = "CAP"
        Me.Label335.AutoSize = True
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(180, 220)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(80, 20)
        Me.TextBox25.TabIndex = 71
        '
        'Label336
        '
        Me.Label336.Location = New System.Drawing.Point(270, 223)
        Me.Label336.Name = "Label336"
        Me.Label336.Size = New System.Drawing.Size(60, 13)
        Me.Label336.Text = "Comune"
        Me.Label336.AutoSize = True
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(330, 220)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(200, 20)
        Me.TextBox26.TabIndex = 72
        '
        'Label337
        '
        Me.Label337.Location = New System.Drawing.Point(540, 223)
        Me.Label337.Name = "Label337"
        Me.Label337.Size = New System.Drawing.Size(70, 13)
        Me.Label337.Text = "Provincia"
        Me.Label337.AutoSize = True
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(610, 220)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(50, 20)
        Me.TextBox27.TabIndex = 73
        '
        'Label338
        '
        Me.Label338.Location = New System.Drawing.Point(670, 223)
        Me.Label338.Name = "Label338"
        Me.Label338.Size = New System.Drawing.Size(60, 13)
        Me.Label338.Text = "Nazione"
        Me.Label338.AutoSize = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(730, 220)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(40, 20)
        Me.TextBox7.TabIndex = 74
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(10, 252)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(200, 20)
        Me.CheckBox3.TabIndex = 75
        Me.CheckBox3.Text = "Iscrizione REA"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label339
        '
        Me.Label339.Location = New System.Drawing.Point(10, 283)
        Me.Label339.Name = "Label339"
        Me.Label339.Size = New System.Drawing.Size(170, 13)
        Me.Label339.Text = "Ufficio REA"
        Me.Label339.AutoSize = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(180, 280)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(50, 20)
        Me.TextBox11.TabIndex = 76
        '
        'Label340
        '
        Me.Label340.Location = New System.Drawing.Point(240, 283)
        Me.Label340.Name = "Label340"
        Me.Label340.Size = New System.Drawing.Size(90, 13)
        Me.Label340.Text = "Numero REA"
        Me.Label340.AutoSize = True
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(330, 280)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 20)
        Me.TextBox12.TabIndex = 77
        '
        'Label341
        '
        Me.Label341.Location = New System.Drawing.Point(460, 283)
        Me.Label341.Name = "Label341"
        Me.Label341.Size = New System.Drawing.Size(120, 13)
        Me.Label341.Text = "Stato Liquidazione"
        Me.Label341.AutoSize = True
        '
        'ComboBox8
        '
        Me.ComboBox8.Location = New System.Drawing.Point(580, 280)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox8.TabIndex = 78
        '
        'Label342
        '
        Me.Label342.Location = New System.Drawing.Point(10, 313)
        Me.Label342.Name = "Label342"
        Me.Label342.Size = New System.Drawing.Size(170, 13)
        Me.Label342.Text = "Tipo Spesa (Sistema TS)"
        Me.Label342.AutoSize = True
        '
        'ComboBox10
        '
        Me.ComboBox10.Location = New System.Drawing.Point(180, 310)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox10.TabIndex = 79
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(260, 20)
        Me.CheckBox2.TabIndex = 80
        Me.CheckBox2.Text = "Ritenuta (acconto/definitivo)"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Label343
        '
        Me.Label343.Location = New System.Drawing.Point(10, 43)
        Me.Label343.Name = "Label343"
        Me.Label343.Size = New System.Drawing.Size(150, 13)
        Me.Label343.Text = "Tipo Ritenuta"
        Me.Label343.AutoSize = True
        '
        'ComboBox13
        '
        Me.ComboBox13.Location = New System.Drawing.Point(160, 40)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox13.TabIndex = 81
        '
        'TextBox104
        '
        Me.TextBox104.Location = New System.Drawing.Point(250, 40)
        Me.TextBox104.Name = "TextBox104"
        Me.TextBox104.Size = New System.Drawing.Size(200, 20)
        Me.TextBox104.TabIndex = 82
        Me.TextBox104.ReadOnly = True
        '
        'Label344
        '
        Me.Label344.Location = New System.Drawing.Point(10, 73)
        Me.Label344.Name = "Label344"
        Me.Label344.Size = New System.Drawing.Size(150, 13)
        Me.Label344.Text = "Aliquota Ritenuta %"
        Me.Label344.AutoSize = True
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(160, 70)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(80, 20)
        Me.TextBox77.TabIndex = 83
        Me.TextBox77.Text = "0,00"
        '
        'Label345
        '
        Me.Label345.Location = New System.Drawing.Point(260, 73)
        Me.Label345.Name = "Label345"
        Me.Label345.Size = New System.Drawing.Size(110, 13)
        Me.Label345.Text = "Importo Ritenuta"
        Me.Label345.AutoSize = True
        '
        'TextBox76
        '
        Me.TextBox76.Location = New System.Drawing.Point(370, 70)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(80, 20)
        Me.TextBox76.TabIndex = 84
        Me.TextBox76.Text = "0,00"
        '
        'Label346
        '
        Me.Label346.Location = New System.Drawing.Point(10, 103)
        Me.Label346.Name = "Label346"
        Me.Label346.Size = New System.Drawing.Size(150, 13)
        Me.Label346.Text = "Causale Pagamento"
        Me.Label346.AutoSize = True
        '
        'ComboBox14
        '
        Me.ComboBox14.Location = New System.Drawing.Point(160, 100)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox14.TabIndex = 85
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(250, 100)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(500, 40)
        Me.TextBox78.TabIndex = 86
        Me.TextBox78.ReadOnly = True
        Me.TextBox78.Multiline = True
        '
        'CheckBox10
        '
        Me.CheckBox10.Location = New System.Drawing.Point(10, 160)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(260, 20)
        Me.CheckBox10.TabIndex = 87
        Me.CheckBox10.Text = "Cassa Previdenziale"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'Label347
        '
        Me.Label347.Location = New System.Drawing.Point(10, 193)
        Me.Label347.Name = "Label347"
        Me.Label347.Size = New System.Drawing.Size(150, 13)
        Me.Label347.Text = "Tipo Cassa"
        Me.Label347.AutoSize = True
        '
        'ComboBox16
        '
        Me.ComboBox16.Location = New System.Drawing.Point(160, 190)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(400, 21)
        Me.ComboBox16.TabIndex = 88
        '
        'Label348
        '
        Me.Label348.Location = New System.Drawing.Point(10, 223)
        Me.Label348.Name = "Label348"
        Me.Label348.Size = New System.Drawing.Size(150, 13)
        Me.Label348.Text = "Aliquota Cassa %"
        Me.Label348.AutoSize = True
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(160, 220)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(80, 20)
        Me.TextBox82.TabIndex = 89
        Me.TextBox82.Text = "0,00"
        '
        'Label349
        '
        Me.Label349.Location = New System.Drawing.Point(260, 223)
        Me.Label349.Name = "Label349"
        Me.Label349.Size = New System.Drawing.Size(110, 13)
        Me.Label349.Text = "Imponibile Cassa"
        Me.Label349.AutoSize = True
        '
        'TextBox81
        '
        Me.TextBox81.Location = New System.Drawing.Point(370, 220)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(80, 20)
        Me.TextBox81.TabIndex = 90
        Me.TextBox81.Text = "0,00"
        '
        'Label350
        '
        Me.Label350.Location = New System.Drawing.Point(470, 223)
        Me.Label350.Name = "Label350"
        Me.Label350.Size = New System.Drawing.Size(80, 13)
        Me.Label350.Text = "Contributo"
        Me.Label350.AutoSize = True
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(550, 220)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(80, 20)
        Me.TextBox83.TabIndex = 91
        Me.TextBox83.Text = "0,00"
        '
        'Label351
        '
        Me.Label351.Location = New System.Drawing.Point(10, 253)
        Me.Label351.Name = "Label351"
        Me.Label351.Size = New System.Drawing.Size(150, 13)
        Me.Label351.Text = "Aliquota IVA Cassa"
        Me.Label351.AutoSize = True
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(160, 250)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox5.TabIndex = 92
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(230, 250)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(60, 20)
        Me.TextBox84.TabIndex = 93
        Me.TextBox84.ReadOnly = True
        Me.TextBox84.Text = "0,00"
        '
        'Label352
        '
        Me.Label352.Location = New System.Drawing.Point(10, 283)
        Me.Label352.Name = "Label352"
        Me.Label352.Size = New System.Drawing.Size(150, 13)
        Me.Label352.Text = "Ritenuta sulla Cassa"
        Me.Label352.AutoSize = True
        '
        'ComboBox15
        '
        Me.ComboBox15.Location = New System.Drawing.Point(160, 280)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox15.TabIndex = 94
        '
        'Label353
        '
        Me.Label353.Location = New System.Drawing.Point(10, 313)
        Me.Label353.Name = "Label353"
        Me.Label353.Size = New System.Drawing.Size(150, 13)
        Me.Label353.Text = "Natura (IVA 0)"
        Me.Label353.AutoSize = True
        '
        'ComboBox62
        '
        Me.ComboBox62.Location = New System.Drawing.Point(160, 310)
        Me.ComboBox62.Name = "ComboBox62"
        Me.ComboBox62.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox62.TabIndex = 95
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(470, 310)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(40, 20)
        Me.TextBox85.TabIndex = 96
        Me.TextBox85.Visible = False
        '
        'Label354
        '
        Me.Label354.Location = New System.Drawing.Point(10, 343)
        Me.Label354.Name = "Label354"
        Me.Label354.Size = New System.Drawing.Size(150, 13)
        Me.Label354.Text = "Rif. Amministrazione"
        Me.Label354.AutoSize = True
        '
        'TextBox86
        '
        Me.TextBox86.Location = New System.Drawing.Point(160, 340)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(200, 20)
        Me.TextBox86.TabIndex = 97
        '
        'Panel29
        '
        Me.Panel29.Location = New System.Drawing.Point(10, 10)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(500, 90)
        Me.Panel29.TabIndex = 98
        Me.Panel29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'RadioButton15
        '
        Me.RadioButton15.Location = New System.Drawing.Point(10, 8)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton15.TabIndex = 99
        Me.RadioButton15.Text = "Pagamento a rate (TP01)"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.Location = New System.Drawing.Point(10, 32)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton17.TabIndex = 100
        Me.RadioButton17.Text = "Pagamento completo (TP02)"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.Location = New System.Drawing.Point(10, 56)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton16.TabIndex = 101
        Me.RadioButton16.Text = "Anticipo (TP03)"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'Panel22
        '
        Me.Panel22.Location = New System.Drawing.Point(10, 110)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(500, 60)
        Me.Panel22.TabIndex = 102
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(10, 8)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton5.TabIndex = 103
        Me.RadioButton5.Text = "Bonifico (MP05)"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(10, 32)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton6.TabIndex = 104
        Me.RadioButton6.Text = "Carta di pagamento (MP08)"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Label355
        '
        Me.Label355.Location = New System.Drawing.Point(10, 187)
        Me.Label355.Name = "Label355"
        Me.Label355.Size = New System.Drawing.Size(60, 13)
        Me.Label355.Text = "IBAN"
        Me.Label355.AutoSize = True
        '
        'TextBox196
        '
        Me.TextBox196.Location = New System.Drawing.Point(70, 184)
        Me.TextBox196.Name = "TextBox196"
        Me.TextBox196.Size = New System.Drawing.Size(260, 20)
        Me.TextBox196.TabIndex = 105
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(334, 186)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox7.TabIndex = 106
        Me.PictureBox7.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox7.Cursor = System.Windows.Forms.Cursors.Help
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(360, 180)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(150, 26)
        Me.Button11.TabIndex = 107
        Me.Button11.Text = "Salva IBAN"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Panel27
        '
        Me.Panel27.Location = New System.Drawing.Point(10, 10)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(330, 30)
        Me.Panel27.TabIndex = 108
        Me.Panel27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(8, 5)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton4.TabIndex = 109
        Me.RadioButton4.Text = "PA v1.2"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(170, 5)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(150, 20)
        Me.RadioButton3.TabIndex = 110
        Me.RadioButton3.Text = "Privati v1.2"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Label356
        '
        Me.Label356.Location = New System.Drawing.Point(360, 17)
        Me.Label356.Name = "Label356"
        Me.Label356.Size = New System.Drawing.Size(40, 13)
        Me.Label356.Text = "Anno"
        Me.Label356.AutoSize = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown1.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(400, 14)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(70, 20)
        Me.NumericUpDown1.TabIndex = 111
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(480, 10)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 28)
        Me.Button3.TabIndex = 112
        Me.Button3.Text = "Aggiorna Elenco"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column218, Me.Column219, Me.Column220, Me.Column221, Me.Column222, Me.Column223, Me.Column224, Me.Column225, Me.Column226})
        Me.DataGridView4.ReadOnly = True
        Me.DataGridView4.Location = New System.Drawing.Point(10, 50)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(1230, 360)
        Me.DataGridView4.TabIndex = 113
        '
        'Label357
        '
        Me.Label357.Location = New System.Drawing.Point(10, 423)
        Me.Label357.Name = "Label357"
        Me.Label357.Size = New System.Drawing.Size(180, 13)
        Me.Label357.Text = "XML del documento selezionato"
        Me.Label357.AutoSize = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(10, 440)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(1230, 220)
        Me.TextBox10.TabIndex = 114
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Multiline = True
        Me.TextBox10.ScrollBars = System.Windows.Forms.ScrollBars.Both
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(10, 668)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(220, 32)
        Me.Button6.TabIndex = 115
        Me.Button6.Text = "GENERA FILE XML"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(240, 668)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(260, 32)
        Me.Button12.TabIndex = 116
        Me.Button12.Text = "ELIMINA FATTURA ELETTRONICA"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'TextBox172
        '
        Me.TextBox172.Location = New System.Drawing.Point(4, 4)
        Me.TextBox172.Name = "TextBox172"
        Me.TextBox172.Size = New System.Drawing.Size(1244, 722)
        Me.TextBox172.TabIndex = 117
        Me.TextBox172.ReadOnly = True
        Me.TextBox172.Multiline = True
        Me.TextBox172.ScrollBars = System.Windows.Forms.ScrollBars.Both
        '
        'Label358
        '
        Me.Label358.Location = New System.Drawing.Point(10, 9)
        Me.Label358.Name = "Label358"
        Me.Label358.Size = New System.Drawing.Size(108, 13)
        Me.Label358.Text = "Controlla Fattura"
        Me.Label358.AutoSize = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(10, 24)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(1230, 330)
        Me.WebBrowser1.TabIndex = 118
        '
        'Label359
        '
        Me.Label359.Location = New System.Drawing.Point(10, 365)
        Me.Label359.Name = "Label359"
        Me.Label359.Size = New System.Drawing.Size(96, 13)
        Me.Label359.Text = "Visualizza File"
        Me.Label359.AutoSize = True
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Location = New System.Drawing.Point(10, 380)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(1230, 330)
        Me.WebBrowser2.TabIndex = 119
        '
        'Column201
        '
        Me.Column201.HeaderText = "U.M."
        Me.Column201.Name = "Column201"
        '
        'Column202
        '
        Me.Column202.HeaderText = "Quantità"
        Me.Column202.Name = "Column202"
        '
        'Column203
        '
        Me.Column203.HeaderText = "Codice"
        Me.Column203.Name = "Column203"
        '
        'Column204
        '
        Me.Column204.HeaderText = "Descrizione"
        Me.Column204.Name = "Column204"
        '
        'Column205
        '
        Me.Column205.HeaderText = "Prezzo Unitario"
        Me.Column205.Name = "Column205"
        '
        'Column206
        '
        Me.Column206.HeaderText = "Prezzo Totale"
        Me.Column206.Name = "Column206"
        '
        'Column207
        '
        Me.Column207.HeaderText = "Aliquota IVA"
        Me.Column207.Name = "Column207"
        '
        'Column208
        '
        Me.Column208.HeaderText = "Sconto"
        Me.Column208.Name = "Column208"
        '
        'Column209
        '
        Me.Column209.HeaderText = "Totale IVA Inclusa"
        Me.Column209.Name = "Column209"
        '
        'Column210
        '
        Me.Column210.HeaderText = "IVA"
        Me.Column210.Name = "Column210"
        '
        'Column211
        '
        Me.Column211.HeaderText = "Natura"
        Me.Column211.Name = "Column211"
        '
        'Column212
        '
        Me.Column212.HeaderText = "Imponibile"
        Me.Column212.Name = "Column212"
        '
        'Column213
        '
        Me.Column213.HeaderText = "Aliquota"
        Me.Column213.Name = "Column213"
        '
        'Column214
        '
        Me.Column214.HeaderText = "Sconti"
        Me.Column214.Name = "Column214"
        '
        'Column215
        '
        Me.Column215.HeaderText = "Totale"
        Me.Column215.Name = "Column215"
        '
        'Column216
        '
        Me.Column216.HeaderText = "Sconti"
        Me.Column216.Name = "Column216"
        '
        'Column217
        '
        Me.Column217.HeaderText = "Totale Documento"
        Me.Column217.Name = "Column217"
        '
        'Column218
        '
        Me.Column218.HeaderText = "ID Documento"
        Me.Column218.Name = "Column218"
        '
        'Column219
        '
        Me.Column219.HeaderText = "Anno"
        Me.Column219.Name = "Column219"
        '
        'Column220
        '
        Me.Column220.HeaderText = "Documento N°"
        Me.Column220.Name = "Column220"
        '
        'Column221
        '
        Me.Column221.HeaderText = "ID Fattura"
        Me.Column221.Name = "Column221"
        '
        'Column222
        '
        Me.Column222.HeaderText = "Numero"
        Me.Column222.Name = "Column222"
        '
        'Column223
        '
        Me.Column223.HeaderText = "Data"
        Me.Column223.Name = "Column223"
        '
        'Column224
        '
        Me.Column224.HeaderText = "Cliente"
        Me.Column224.Name = "Column224"
        '
        'Column225
        '
        Me.Column225.HeaderText = "XML"
        Me.Column225.Name = "Column225"
        '
        'Column226
        '
        Me.Column226.HeaderText = "Nome File"
        Me.Column226.Name = "Column226"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabPage1.Controls.Add(Me.RadioButton1)
        Me.TabPage1.Controls.Add(Me.RadioButton2)
        Me.TabPage1.Controls.Add(Me.Label301)
        Me.TabPage1.Controls.Add(Me.TextBox57)
        Me.TabPage1.Controls.Add(Me.Label302)
        Me.TabPage1.Controls.Add(Me.TextBox147)
        Me.TabPage1.Controls.Add(Me.TextBox9)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Label303)
        Me.TabPage1.Controls.Add(Me.ComboBox9)
        Me.TabPage1.Controls.Add(Me.PictureBox14)
        Me.TabPage1.Controls.Add(Me.Label304)
        Me.TabPage1.Controls.Add(Me.ComboBox6)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label305)
        Me.TabPage1.Controls.Add(Me.DateTimePicker1)
        Me.TabPage1.Controls.Add(Me.TextBox74)
        Me.TabPage1.Controls.Add(Me.Label306)
        Me.TabPage1.Controls.Add(Me.TextBox75)
        Me.TabPage1.Controls.Add(Me.Label307)
        Me.TabPage1.Controls.Add(Me.TextBox156)
        Me.TabPage1.Controls.Add(Me.Label308)
        Me.TabPage1.Controls.Add(Me.TextBox157)
        Me.TabPage1.Controls.Add(Me.Label309)
        Me.TabPage1.Controls.Add(Me.TextBox158)
        Me.TabPage1.Controls.Add(Me.Label310)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.Label311)
        Me.TabPage1.Controls.Add(Me.ComboBox4)
        Me.TabPage1.Controls.Add(Me.TextBox166)
        Me.TabPage1.Controls.Add(Me.Label312)
        Me.TabPage1.Controls.Add(Me.TextBox162)
        Me.TabPage1.Controls.Add(Me.Label190)
        Me.TabPage1.Controls.Add(Me.ComboBox63)
        Me.TabPage1.Controls.Add(Me.TextBox168)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Button5)
        Me.TabPage1.Controls.Add(Me.Button10)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.Label313)
        Me.TabPage1.Controls.Add(Me.DataGridView2)
        Me.TabPage1.Controls.Add(Me.Label314)
        Me.TabPage1.Controls.Add(Me.DataGridView3)
        Me.TabPage1.Controls.Add(Me.Button51)
        Me.TabPage1.Controls.Add(Me.Button52)
        Me.TabPage1.Controls.Add(Me.Button7)
        Me.TabPage2.Controls.Add(Me.Label315)
        Me.TabPage2.Controls.Add(Me.ComboBox2)
        Me.TabPage2.Controls.Add(Me.ComboBox3)
        Me.TabPage2.Controls.Add(Me.Label316)
        Me.TabPage2.Controls.Add(Me.ComboBox7)
        Me.TabPage2.Controls.Add(Me.TextBox58)
        Me.TabPage2.Controls.Add(Me.PictureBox10)
        Me.TabPage2.Controls.Add(Me.Label317)
        Me.TabPage2.Controls.Add(Me.TextBox56)
        Me.TabPage2.Controls.Add(Me.PictureBox11)
        Me.TabPage2.Controls.Add(Me.Label318)
        Me.TabPage2.Controls.Add(Me.TextBox54)
        Me.TabPage2.Controls.Add(Me.PictureBox12)
        Me.TabPage2.Controls.Add(Me.Label319)
        Me.TabPage2.Controls.Add(Me.TextBox63)
        Me.TabPage2.Controls.Add(Me.Label320)
        Me.TabPage2.Controls.Add(Me.TextBox62)
        Me.TabPage2.Controls.Add(Me.Label321)
        Me.TabPage2.Controls.Add(Me.TextBox61)
        Me.TabPage2.Controls.Add(Me.Label322)
        Me.TabPage2.Controls.Add(Me.TextBox60)
        Me.TabPage2.Controls.Add(Me.Label323)
        Me.TabPage2.Controls.Add(Me.TextBox59)
        Me.TabPage2.Controls.Add(Me.Label324)
        Me.TabPage2.Controls.Add(Me.TextBox8)
        Me.TabPage2.Controls.Add(Me.Label325)
        Me.TabPage2.Controls.Add(Me.TextBox6)
        Me.TabPage2.Controls.Add(Me.PictureBox1)
        Me.TabPage2.Controls.Add(Me.Label326)
        Me.TabPage2.Controls.Add(Me.TextBox209)
        Me.TabPage2.Controls.Add(Me.PictureBox13)
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.Panel3.Controls.Add(Me.Label327)
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Controls.Add(Me.TextBox2)
        Me.Panel3.Controls.Add(Me.PictureBox9)
        Me.Panel3.Controls.Add(Me.Label328)
        Me.Panel3.Controls.Add(Me.TextBox14)
        Me.Panel3.Controls.Add(Me.PictureBox3)
        Me.Panel3.Controls.Add(Me.Label329)
        Me.Panel3.Controls.Add(Me.TextBox4)
        Me.Panel3.Controls.Add(Me.PictureBox8)
        Me.Panel3.Controls.Add(Me.Label330)
        Me.Panel3.Controls.Add(Me.TextBox3)
        Me.Panel3.Controls.Add(Me.PictureBox4)
        Me.Panel3.Controls.Add(Me.Label331)
        Me.Panel3.Controls.Add(Me.TextBox13)
        Me.Panel3.Controls.Add(Me.PictureBox5)
        Me.Panel3.Controls.Add(Me.Label332)
        Me.Panel3.Controls.Add(Me.ComboBox61)
        Me.Panel3.Controls.Add(Me.TextBox22)
        Me.Panel3.Controls.Add(Me.PictureBox6)
        Me.Panel3.Controls.Add(Me.Label333)
        Me.Panel3.Controls.Add(Me.TextBox23)
        Me.Panel3.Controls.Add(Me.Label334)
        Me.Panel3.Controls.Add(Me.TextBox24)
        Me.Panel3.Controls.Add(Me.Label335)
        Me.Panel3.Controls.Add(Me.TextBox25)
        Me.Panel3.Controls.Add(Me.Label336)
        Me.Panel3.Controls.Add(Me.TextBox26)
        Me.Panel3.Controls.Add(Me.Label337)
        Me.Panel3.Controls.Add(Me.TextBox27)
        Me.Panel3.Controls.Add(Me.Label338)
        Me.Panel3.Controls.Add(Me.TextBox7)
        Me.Panel3.Controls.Add(Me.CheckBox3)
        Me.Panel3.Controls.Add(Me.Label339)
        Me.Panel3.Controls.Add(Me.TextBox11)
        Me.Panel3.Controls.Add(Me.Label340)
        Me.Panel3.Controls.Add(Me.TextBox12)
        Me.Panel3.Controls.Add(Me.Label341)
        Me.Panel3.Controls.Add(Me.ComboBox8)
        Me.Panel3.Controls.Add(Me.Label342)
        Me.Panel3.Controls.Add(Me.ComboBox10)
        Me.TabPage5.Controls.Add(Me.CheckBox2)
        Me.TabPage5.Controls.Add(Me.Label343)
        Me.TabPage5.Controls.Add(Me.ComboBox13)
        Me.TabPage5.Controls.Add(Me.TextBox104)
        Me.TabPage5.Controls.Add(Me.Label344)
        Me.TabPage5.Controls.Add(Me.TextBox77)
        Me.TabPage5.Controls.Add(Me.Label345)
        Me.TabPage5.Controls.Add(Me.TextBox76)
        Me.TabPage5.Controls.Add(Me.Label346)
        Me.TabPage5.Controls.Add(Me.ComboBox14)
        Me.TabPage5.Controls.Add(Me.TextBox78)
        Me.TabPage5.Controls.Add(Me.CheckBox10)
        Me.TabPage5.Controls.Add(Me.Label347)
        Me.TabPage5.Controls.Add(Me.ComboBox16)
        Me.TabPage5.Controls.Add(Me.Label348)
        Me.TabPage5.Controls.Add(Me.TextBox82)
        Me.TabPage5.Controls.Add(Me.Label349)
        Me.TabPage5.Controls.Add(Me.TextBox81)
        Me.TabPage5.Controls.Add(Me.Label350)
        Me.TabPage5.Controls.Add(Me.TextBox83)
        Me.TabPage5.Controls.Add(Me.Label351)
        Me.TabPage5.Controls.Add(Me.ComboBox5)
        Me.TabPage5.Controls.Add(Me.TextBox84)
        Me.TabPage5.Controls.Add(Me.Label352)
        Me.TabPage5.Controls.Add(Me.ComboBox15)
        Me.TabPage5.Controls.Add(Me.Label353)
        Me.TabPage5.Controls.Add(Me.ComboBox62)
        Me.TabPage5.Controls.Add(Me.TextBox85)
        Me.TabPage5.Controls.Add(Me.Label354)
        Me.TabPage5.Controls.Add(Me.TextBox86)
        Me.TabPage6.Controls.Add(Me.Panel29)
        Me.Panel29.Controls.Add(Me.RadioButton15)
        Me.Panel29.Controls.Add(Me.RadioButton17)
        Me.Panel29.Controls.Add(Me.RadioButton16)
        Me.TabPage6.Controls.Add(Me.Panel22)
        Me.Panel22.Controls.Add(Me.RadioButton5)
        Me.Panel22.Controls.Add(Me.RadioButton6)
        Me.TabPage6.Controls.Add(Me.Label355)
        Me.TabPage6.Controls.Add(Me.TextBox196)
        Me.TabPage6.Controls.Add(Me.PictureBox7)
        Me.TabPage6.Controls.Add(Me.Button11)
        Me.TabPage7.Controls.Add(Me.Panel27)
        Me.Panel27.Controls.Add(Me.RadioButton4)
        Me.Panel27.Controls.Add(Me.RadioButton3)
        Me.TabPage7.Controls.Add(Me.Label356)
        Me.TabPage7.Controls.Add(Me.NumericUpDown1)
        Me.TabPage7.Controls.Add(Me.Button3)
        Me.TabPage7.Controls.Add(Me.DataGridView4)
        Me.TabPage7.Controls.Add(Me.Label357)
        Me.TabPage7.Controls.Add(Me.TextBox10)
        Me.TabPage7.Controls.Add(Me.Button6)
        Me.TabPage7.Controls.Add(Me.Button12)
        Me.TabPage8.Controls.Add(Me.TextBox172)
        Me.TabPage4.Controls.Add(Me.Label358)
        Me.TabPage4.Controls.Add(Me.WebBrowser1)
        Me.TabPage4.Controls.Add(Me.Label359)
        Me.TabPage4.Controls.Add(Me.WebBrowser2)
        '
        'FatturePAFast
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1280, 776)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "FatturePAFast"
        Me.Text = "Fatturazione Elettronica Rapida v1.2"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        ' The kinds chosen last: their handlers number the document and fill the list.
        Me.RadioButton17.Checked = True
        Me.RadioButton5.Checked = True
        Me.RadioButton4.Checked = True
        Me.RadioButton1.Checked = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents Label301 As System.Windows.Forms.Label
    Friend WithEvents Label302 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label303 As System.Windows.Forms.Label
    Friend WithEvents Label304 As System.Windows.Forms.Label
    Friend WithEvents Label305 As System.Windows.Forms.Label
    Friend WithEvents Label306 As System.Windows.Forms.Label
    Friend WithEvents Label307 As System.Windows.Forms.Label
    Friend WithEvents Label308 As System.Windows.Forms.Label
    Friend WithEvents Label309 As System.Windows.Forms.Label
    Friend WithEvents Label310 As System.Windows.Forms.Label
    Friend WithEvents Label311 As System.Windows.Forms.Label
    Friend WithEvents Label312 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label313 As System.Windows.Forms.Label
    Friend WithEvents Label314 As System.Windows.Forms.Label
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Label315 As System.Windows.Forms.Label
    Friend WithEvents Label316 As System.Windows.Forms.Label
    Friend WithEvents Label317 As System.Windows.Forms.Label
    Friend WithEvents Label318 As System.Windows.Forms.Label
    Friend WithEvents Label319 As System.Windows.Forms.Label
    Friend WithEvents Label320 As System.Windows.Forms.Label
    Friend WithEvents Label321 As System.Windows.Forms.Label
    Friend WithEvents Label322 As System.Windows.Forms.Label
    Friend WithEvents Label323 As System.Windows.Forms.Label
    Friend WithEvents Label324 As System.Windows.Forms.Label
    Friend WithEvents Label325 As System.Windows.Forms.Label
    Friend WithEvents Label326 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label327 As System.Windows.Forms.Label
    Friend WithEvents Label328 As System.Windows.Forms.Label
    Friend WithEvents Label329 As System.Windows.Forms.Label
    Friend WithEvents Label330 As System.Windows.Forms.Label
    Friend WithEvents Label331 As System.Windows.Forms.Label
    Friend WithEvents Label332 As System.Windows.Forms.Label
    Friend WithEvents Label333 As System.Windows.Forms.Label
    Friend WithEvents Label334 As System.Windows.Forms.Label
    Friend WithEvents Label335 As System.Windows.Forms.Label
    Friend WithEvents Label336 As System.Windows.Forms.Label
    Friend WithEvents Label337 As System.Windows.Forms.Label
    Friend WithEvents Label338 As System.Windows.Forms.Label
    Friend WithEvents Label339 As System.Windows.Forms.Label
    Friend WithEvents Label340 As System.Windows.Forms.Label
    Friend WithEvents Label341 As System.Windows.Forms.Label
    Friend WithEvents Label342 As System.Windows.Forms.Label
    Friend WithEvents Label343 As System.Windows.Forms.Label
    Friend WithEvents Label344 As System.Windows.Forms.Label
    Friend WithEvents Label345 As System.Windows.Forms.Label
    Friend WithEvents Label346 As System.Windows.Forms.Label
    Friend WithEvents Label347 As System.Windows.Forms.Label
    Friend WithEvents Label348 As System.Windows.Forms.Label
    Friend WithEvents Label349 As System.Windows.Forms.Label
    Friend WithEvents Label350 As System.Windows.Forms.Label
    Friend WithEvents Label351 As System.Windows.Forms.Label
    Friend WithEvents Label352 As System.Windows.Forms.Label
    Friend WithEvents Label353 As System.Windows.Forms.Label
    Friend WithEvents Label354 As System.Windows.Forms.Label
    Friend WithEvents Label355 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label356 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label357 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label358 As System.Windows.Forms.Label
    Friend WithEvents Label359 As System.Windows.Forms.Label
    Friend WithEvents Column201 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column202 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column203 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column204 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column205 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column206 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column207 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column208 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column209 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column210 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column211 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column212 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column213 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column214 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column215 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column216 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column217 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column218 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column219 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column220 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column221 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column222 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column223 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column224 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column225 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column226 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
