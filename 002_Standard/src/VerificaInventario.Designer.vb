<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VerificaInventario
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.BaseColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BaseColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.ControlloColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ControlloColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.MancantiColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MancantiColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.InPiuColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InPiuColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.TextBoxIDElenco = New System.Windows.Forms.TextBox()
        Me.TextBoxIDControllo = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Elenco Base"
        Me.Label3.Location = New System.Drawing.Point(12, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 0
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(110, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(350, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.Location = New System.Drawing.Point(466, 12)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox8.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Text = "Nome"
        Me.Label5.Location = New System.Drawing.Point(12, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 3
        '
        'TextBox1
        '
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Location = New System.Drawing.Point(110, 40)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(150, 20)
        Me.TextBox1.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Text = "Data (N°)"
        Me.Label7.Location = New System.Drawing.Point(270, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 5
        '
        'TextBox2
        '
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Location = New System.Drawing.Point(336, 40)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(150, 20)
        Me.TextBox2.TabIndex = 6
        '
        'Button1
        '
        Me.Button1.Text = "Elimina Elenco Base"
        Me.Button1.Location = New System.Drawing.Point(12, 66)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(160, 26)
        Me.Button1.TabIndex = 7
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(186, 69)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(300, 20)
        Me.ProgressBar1.TabIndex = 8
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BaseColumn1, Me.BaseColumn2, Me.BaseColumn3, Me.BaseColumn4, Me.BaseColumn5, Me.BaseColumn6, Me.BaseColumn7, Me.BaseColumn8, Me.BaseColumn9, Me.BaseColumn10, Me.BaseColumn11, Me.BaseColumn12, Me.BaseColumn13, Me.BaseColumn14, Me.BaseColumn15, Me.BaseColumn16})
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Location = New System.Drawing.Point(12, 100)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(478, 250)
        Me.DataGridView1.TabIndex = 9
        '
        'BaseColumn1
        '
        Me.BaseColumn1.HeaderText = "ID"
        Me.BaseColumn1.Name = "BaseColumn1"
        Me.BaseColumn1.ReadOnly = True
        Me.BaseColumn1.Visible = False
        '
        'BaseColumn2
        '
        Me.BaseColumn2.HeaderText = "Q.tà"
        Me.BaseColumn2.Name = "BaseColumn2"
        Me.BaseColumn2.ReadOnly = True
        '
        'BaseColumn3
        '
        Me.BaseColumn3.HeaderText = "Codice a Barre"
        Me.BaseColumn3.Name = "BaseColumn3"
        Me.BaseColumn3.ReadOnly = True
        '
        'BaseColumn4
        '
        Me.BaseColumn4.HeaderText = "Cod. Interno"
        Me.BaseColumn4.Name = "BaseColumn4"
        Me.BaseColumn4.ReadOnly = True
        '
        'BaseColumn5
        '
        Me.BaseColumn5.HeaderText = "Descrizione"
        Me.BaseColumn5.Name = "BaseColumn5"
        Me.BaseColumn5.ReadOnly = True
        '
        'BaseColumn6
        '
        Me.BaseColumn6.HeaderText = "Prezzo A"
        Me.BaseColumn6.Name = "BaseColumn6"
        Me.BaseColumn6.ReadOnly = True
        '
        'BaseColumn7
        '
        Me.BaseColumn7.HeaderText = "Calibro"
        Me.BaseColumn7.Name = "BaseColumn7"
        Me.BaseColumn7.ReadOnly = True
        '
        'BaseColumn8
        '
        Me.BaseColumn8.HeaderText = "Asta"
        Me.BaseColumn8.Name = "BaseColumn8"
        Me.BaseColumn8.ReadOnly = True
        '
        'BaseColumn9
        '
        Me.BaseColumn9.HeaderText = "Linea"
        Me.BaseColumn9.Name = "BaseColumn9"
        Me.BaseColumn9.ReadOnly = True
        '
        'BaseColumn10
        '
        Me.BaseColumn10.HeaderText = "Cod. Esterno"
        Me.BaseColumn10.Name = "BaseColumn10"
        Me.BaseColumn10.ReadOnly = True
        '
        'BaseColumn11
        '
        Me.BaseColumn11.HeaderText = "Prezzo V"
        Me.BaseColumn11.Name = "BaseColumn11"
        Me.BaseColumn11.ReadOnly = True
        '
        'BaseColumn12
        '
        Me.BaseColumn12.HeaderText = "Ponte"
        Me.BaseColumn12.Name = "BaseColumn12"
        Me.BaseColumn12.ReadOnly = True
        '
        'BaseColumn13
        '
        Me.BaseColumn13.HeaderText = "Colore"
        Me.BaseColumn13.Name = "BaseColumn13"
        Me.BaseColumn13.ReadOnly = True
        '
        'BaseColumn14
        '
        Me.BaseColumn14.HeaderText = "Tipologia"
        Me.BaseColumn14.Name = "BaseColumn14"
        Me.BaseColumn14.ReadOnly = True
        '
        'BaseColumn15
        '
        Me.BaseColumn15.HeaderText = "Note"
        Me.BaseColumn15.Name = "BaseColumn15"
        Me.BaseColumn15.ReadOnly = True
        '
        'BaseColumn16
        '
        Me.BaseColumn16.HeaderText = "Fornitore"
        Me.BaseColumn16.Name = "BaseColumn16"
        Me.BaseColumn16.ReadOnly = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Text = "Elenco di Controllo"
        Me.Label8.Location = New System.Drawing.Point(510, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 10
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(620, 12)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(368, 21)
        Me.ComboBox2.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Text = "Nome"
        Me.Label9.Location = New System.Drawing.Point(510, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 12
        '
        'TextBox6
        '
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Location = New System.Drawing.Point(620, 40)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(150, 20)
        Me.TextBox6.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Text = "Data (N°)"
        Me.Label6.Location = New System.Drawing.Point(776, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 14
        '
        'TextBox5
        '
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Location = New System.Drawing.Point(838, 40)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(150, 20)
        Me.TextBox5.TabIndex = 15
        '
        'Button3
        '
        Me.Button3.Text = "Elimina Elenco di Controllo"
        Me.Button3.Location = New System.Drawing.Point(510, 66)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(170, 26)
        Me.Button3.TabIndex = 16
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(688, 69)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(300, 20)
        Me.ProgressBar2.TabIndex = 17
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ControlloColumn1, Me.ControlloColumn2, Me.ControlloColumn3, Me.ControlloColumn4, Me.ControlloColumn5, Me.ControlloColumn6, Me.ControlloColumn7, Me.ControlloColumn8, Me.ControlloColumn9, Me.ControlloColumn10, Me.ControlloColumn11, Me.ControlloColumn12, Me.ControlloColumn13, Me.ControlloColumn14, Me.ControlloColumn15, Me.ControlloColumn16})
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Location = New System.Drawing.Point(510, 100)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(478, 250)
        Me.DataGridView2.TabIndex = 18
        '
        'ControlloColumn1
        '
        Me.ControlloColumn1.HeaderText = "ID"
        Me.ControlloColumn1.Name = "ControlloColumn1"
        Me.ControlloColumn1.ReadOnly = True
        Me.ControlloColumn1.Visible = False
        '
        'ControlloColumn2
        '
        Me.ControlloColumn2.HeaderText = "Q.tà"
        Me.ControlloColumn2.Name = "ControlloColumn2"
        Me.ControlloColumn2.ReadOnly = True
        '
        'ControlloColumn3
        '
        Me.ControlloColumn3.HeaderText = "Codice a Barre"
        Me.ControlloColumn3.Name = "ControlloColumn3"
        Me.ControlloColumn3.ReadOnly = True
        '
        'ControlloColumn4
        '
        Me.ControlloColumn4.HeaderText = "Cod. Interno"
        Me.ControlloColumn4.Name = "ControlloColumn4"
        Me.ControlloColumn4.ReadOnly = True
        '
        'ControlloColumn5
        '
        Me.ControlloColumn5.HeaderText = "Descrizione"
        Me.ControlloColumn5.Name = "ControlloColumn5"
        Me.ControlloColumn5.ReadOnly = True
        '
        'ControlloColumn6
        '
        Me.ControlloColumn6.HeaderText = "Prezzo A"
        Me.ControlloColumn6.Name = "ControlloColumn6"
        Me.ControlloColumn6.ReadOnly = True
        '
        'ControlloColumn7
        '
        Me.ControlloColumn7.HeaderText = "Calibro"
        Me.ControlloColumn7.Name = "ControlloColumn7"
        Me.ControlloColumn7.ReadOnly = True
        '
        'ControlloColumn8
        '
        Me.ControlloColumn8.HeaderText = "Asta"
        Me.ControlloColumn8.Name = "ControlloColumn8"
        Me.ControlloColumn8.ReadOnly = True
        '
        'ControlloColumn9
        '
        Me.ControlloColumn9.HeaderText = "Linea"
        Me.ControlloColumn9.Name = "ControlloColumn9"
        Me.ControlloColumn9.ReadOnly = True
        '
        'ControlloColumn10
        '
        Me.ControlloColumn10.HeaderText = "Cod. Esterno"
        Me.ControlloColumn10.Name = "ControlloColumn10"
        Me.ControlloColumn10.ReadOnly = True
        '
        'ControlloColumn11
        '
        Me.ControlloColumn11.HeaderText = "Prezzo V"
        Me.ControlloColumn11.Name = "ControlloColumn11"
        Me.ControlloColumn11.ReadOnly = True
        '
        'ControlloColumn12
        '
        Me.ControlloColumn12.HeaderText = "Ponte"
        Me.ControlloColumn12.Name = "ControlloColumn12"
        Me.ControlloColumn12.ReadOnly = True
        '
        'ControlloColumn13
        '
        Me.ControlloColumn13.HeaderText = "Colore"
        Me.ControlloColumn13.Name = "ControlloColumn13"
        Me.ControlloColumn13.ReadOnly = True
        '
        'ControlloColumn14
        '
        Me.ControlloColumn14.HeaderText = "Tipologia"
        Me.ControlloColumn14.Name = "ControlloColumn14"
        Me.ControlloColumn14.ReadOnly = True
        '
        'ControlloColumn15
        '
        Me.ControlloColumn15.HeaderText = "Note"
        Me.ControlloColumn15.Name = "ControlloColumn15"
        Me.ControlloColumn15.ReadOnly = True
        '
        'ControlloColumn16
        '
        Me.ControlloColumn16.HeaderText = "Fornitore"
        Me.ControlloColumn16.Name = "ControlloColumn16"
        Me.ControlloColumn16.ReadOnly = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.TextBox3)
        Me.Panel3.Controls.Add(Me.Button5)
        Me.Panel3.Controls.Add(Me.PictureBox2)
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Controls.Add(Me.PictureBox3)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.TextBox4)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Controls.Add(Me.TextBox8)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.NumericUpDown1)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.PictureBox5)
        Me.Panel3.Controls.Add(Me.CheckBox1)
        Me.Panel3.Controls.Add(Me.PictureBox4)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(12, 360)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(976, 72)
        Me.Panel3.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Text = "Nuovo elenco di controllo"
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 13)
        Me.Label1.TabIndex = 20
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(150, 8)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(180, 20)
        Me.TextBox3.TabIndex = 21
        '
        'Button5
        '
        Me.Button5.Text = "Crea Elenco Vuoto"
        Me.Button5.Location = New System.Drawing.Point(340, 5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(150, 26)
        Me.Button5.TabIndex = 22
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.Location = New System.Drawing.Point(494, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.TabIndex = 23
        '
        'Button4
        '
        Me.Button4.Text = "Crea dall'Elenco di Controllo"
        Me.Button4.Location = New System.Drawing.Point(524, 5)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(200, 26)
        Me.Button4.TabIndex = 24
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.Location = New System.Drawing.Point(728, 8)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox3.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Text = "Codice a Barre"
        Me.Label10.Location = New System.Drawing.Point(8, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 26
        '
        'TextBox4
        '
        Me.TextBox4.MaxLength = 13
        Me.TextBox4.Location = New System.Drawing.Point(100, 40)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(130, 20)
        Me.TextBox4.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Text = "Descrizione"
        Me.Label11.Location = New System.Drawing.Point(240, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 13)
        Me.Label11.TabIndex = 28
        '
        'TextBox8
        '
        Me.TextBox8.ReadOnly = True
        Me.TextBox8.Location = New System.Drawing.Point(310, 40)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(220, 20)
        Me.TextBox8.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Text = "Q.tà"
        Me.Label2.Location = New System.Drawing.Point(540, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 30
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Minimum = 1
        Me.NumericUpDown1.Maximum = 10000
        Me.NumericUpDown1.Value = 1
        Me.NumericUpDown1.Location = New System.Drawing.Point(575, 40)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown1.TabIndex = 31
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.LimeGreen
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(645, 38)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.TabIndex = 32
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Text = "Aggiungi"
        Me.Label12.Location = New System.Drawing.Point(672, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 33
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.Location = New System.Drawing.Point(728, 40)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox5.TabIndex = 34
        '
        'CheckBox1
        '
        Me.CheckBox1.Text = "Aggiungi subito con Q.tà 1"
        Me.CheckBox1.Location = New System.Drawing.Point(760, 42)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(180, 17)
        Me.CheckBox1.TabIndex = 35
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.Location = New System.Drawing.Point(944, 40)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox4.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Text = "Mancanti nell'Elenco di Controllo"
        Me.Label4.Location = New System.Drawing.Point(12, 442)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(250, 13)
        Me.Label4.TabIndex = 37
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MancantiColumn1, Me.MancantiColumn2, Me.MancantiColumn3, Me.MancantiColumn4, Me.MancantiColumn5, Me.MancantiColumn6, Me.MancantiColumn7, Me.MancantiColumn8, Me.MancantiColumn9, Me.MancantiColumn10, Me.MancantiColumn11, Me.MancantiColumn12, Me.MancantiColumn13, Me.MancantiColumn14, Me.MancantiColumn15, Me.MancantiColumn16})
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView3.Location = New System.Drawing.Point(12, 460)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(478, 200)
        Me.DataGridView3.TabIndex = 38
        '
        'MancantiColumn1
        '
        Me.MancantiColumn1.HeaderText = "ID"
        Me.MancantiColumn1.Name = "MancantiColumn1"
        Me.MancantiColumn1.ReadOnly = True
        Me.MancantiColumn1.Visible = False
        '
        'MancantiColumn2
        '
        Me.MancantiColumn2.HeaderText = "Q.tà"
        Me.MancantiColumn2.Name = "MancantiColumn2"
        Me.MancantiColumn2.ReadOnly = True
        '
        'MancantiColumn3
        '
        Me.MancantiColumn3.HeaderText = "Codice a Barre"
        Me.MancantiColumn3.Name = "MancantiColumn3"
        Me.MancantiColumn3.ReadOnly = True
        '
        'MancantiColumn4
        '
        Me.MancantiColumn4.HeaderText = "Cod. Interno"
        Me.MancantiColumn4.Name = "MancantiColumn4"
        Me.MancantiColumn4.ReadOnly = True
        '
        'MancantiColumn5
        '
        Me.MancantiColumn5.HeaderText = "Descrizione"
        Me.MancantiColumn5.Name = "MancantiColumn5"
        Me.MancantiColumn5.ReadOnly = True
        '
        'MancantiColumn6
        '
        Me.MancantiColumn6.HeaderText = "Prezzo A"
        Me.MancantiColumn6.Name = "MancantiColumn6"
        Me.MancantiColumn6.ReadOnly = True
        '
        'MancantiColumn7
        '
        Me.MancantiColumn7.HeaderText = "Calibro"
        Me.MancantiColumn7.Name = "MancantiColumn7"
        Me.MancantiColumn7.ReadOnly = True
        '
        'MancantiColumn8
        '
        Me.MancantiColumn8.HeaderText = "Asta"
        Me.MancantiColumn8.Name = "MancantiColumn8"
        Me.MancantiColumn8.ReadOnly = True
        '
        'MancantiColumn9
        '
        Me.MancantiColumn9.HeaderText = "Linea"
        Me.MancantiColumn9.Name = "MancantiColumn9"
        Me.MancantiColumn9.ReadOnly = True
        '
        'MancantiColumn10
        '
        Me.MancantiColumn10.HeaderText = "Cod. Esterno"
        Me.MancantiColumn10.Name = "MancantiColumn10"
        Me.MancantiColumn10.ReadOnly = True
        '
        'MancantiColumn11
        '
        Me.MancantiColumn11.HeaderText = "Prezzo V"
        Me.MancantiColumn11.Name = "MancantiColumn11"
        Me.MancantiColumn11.ReadOnly = True
        '
        'MancantiColumn12
        '
        Me.MancantiColumn12.HeaderText = "Ponte"
        Me.MancantiColumn12.Name = "MancantiColumn12"
        Me.MancantiColumn12.ReadOnly = True
        '
        'MancantiColumn13
        '
        Me.MancantiColumn13.HeaderText = "Colore"
        Me.MancantiColumn13.Name = "MancantiColumn13"
        Me.MancantiColumn13.ReadOnly = True
        '
        'MancantiColumn14
        '
        Me.MancantiColumn14.HeaderText = "Tipologia"
        Me.MancantiColumn14.Name = "MancantiColumn14"
        Me.MancantiColumn14.ReadOnly = True
        '
        'MancantiColumn15
        '
        Me.MancantiColumn15.HeaderText = "Note"
        Me.MancantiColumn15.Name = "MancantiColumn15"
        Me.MancantiColumn15.ReadOnly = True
        '
        'MancantiColumn16
        '
        Me.MancantiColumn16.HeaderText = "Fornitore"
        Me.MancantiColumn16.Name = "MancantiColumn16"
        Me.MancantiColumn16.ReadOnly = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Text = "In più nell'Elenco di Controllo"
        Me.Label13.Location = New System.Drawing.Point(510, 442)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(250, 13)
        Me.Label13.TabIndex = 39
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.InPiuColumn1, Me.InPiuColumn2, Me.InPiuColumn3, Me.InPiuColumn4, Me.InPiuColumn5, Me.InPiuColumn6, Me.InPiuColumn7, Me.InPiuColumn8, Me.InPiuColumn9, Me.InPiuColumn10, Me.InPiuColumn11, Me.InPiuColumn12, Me.InPiuColumn13, Me.InPiuColumn14, Me.InPiuColumn15, Me.InPiuColumn16})
        Me.DataGridView4.ReadOnly = True
        Me.DataGridView4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView4.Location = New System.Drawing.Point(510, 460)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(478, 200)
        Me.DataGridView4.TabIndex = 40
        '
        'InPiuColumn1
        '
        Me.InPiuColumn1.HeaderText = "ID"
        Me.InPiuColumn1.Name = "InPiuColumn1"
        Me.InPiuColumn1.ReadOnly = True
        Me.InPiuColumn1.Visible = False
        '
        'InPiuColumn2
        '
        Me.InPiuColumn2.HeaderText = "Q.tà"
        Me.InPiuColumn2.Name = "InPiuColumn2"
        Me.InPiuColumn2.ReadOnly = True
        '
        'InPiuColumn3
        '
        Me.InPiuColumn3.HeaderText = "Codice a Barre"
        Me.InPiuColumn3.Name = "InPiuColumn3"
        Me.InPiuColumn3.ReadOnly = True
        '
        'InPiuColumn4
        '
        Me.InPiuColumn4.HeaderText = "Cod. Interno"
        Me.InPiuColumn4.Name = "InPiuColumn4"
        Me.InPiuColumn4.ReadOnly = True
        '
        'InPiuColumn5
        '
        Me.InPiuColumn5.HeaderText = "Descrizione"
        Me.InPiuColumn5.Name = "InPiuColumn5"
        Me.InPiuColumn5.ReadOnly = True
        '
        'InPiuColumn6
        '
        Me.InPiuColumn6.HeaderText = "Prezzo A"
        Me.InPiuColumn6.Name = "InPiuColumn6"
        Me.InPiuColumn6.ReadOnly = True
        '
        'InPiuColumn7
        '
        Me.InPiuColumn7.HeaderText = "Calibro"
        Me.InPiuColumn7.Name = "InPiuColumn7"
        Me.InPiuColumn7.ReadOnly = True
        '
        'InPiuColumn8
        '
        Me.InPiuColumn8.HeaderText = "Asta"
        Me.InPiuColumn8.Name = "InPiuColumn8"
        Me.InPiuColumn8.ReadOnly = True
        '
        'InPiuColumn9
        '
        Me.InPiuColumn9.HeaderText = "Linea"
        Me.InPiuColumn9.Name = "InPiuColumn9"
        Me.InPiuColumn9.ReadOnly = True
        '
        'InPiuColumn10
        '
        Me.InPiuColumn10.HeaderText = "Cod. Esterno"
        Me.InPiuColumn10.Name = "InPiuColumn10"
        Me.InPiuColumn10.ReadOnly = True
        '
        'InPiuColumn11
        '
        Me.InPiuColumn11.HeaderText = "Prezzo V"
        Me.InPiuColumn11.Name = "InPiuColumn11"
        Me.InPiuColumn11.ReadOnly = True
        '
        'InPiuColumn12
        '
        Me.InPiuColumn12.HeaderText = "Ponte"
        Me.InPiuColumn12.Name = "InPiuColumn12"
        Me.InPiuColumn12.ReadOnly = True
        '
        'InPiuColumn13
        '
        Me.InPiuColumn13.HeaderText = "Colore"
        Me.InPiuColumn13.Name = "InPiuColumn13"
        Me.InPiuColumn13.ReadOnly = True
        '
        'InPiuColumn14
        '
        Me.InPiuColumn14.HeaderText = "Tipologia"
        Me.InPiuColumn14.Name = "InPiuColumn14"
        Me.InPiuColumn14.ReadOnly = True
        '
        'InPiuColumn15
        '
        Me.InPiuColumn15.HeaderText = "Note"
        Me.InPiuColumn15.Name = "InPiuColumn15"
        Me.InPiuColumn15.ReadOnly = True
        '
        'InPiuColumn16
        '
        Me.InPiuColumn16.HeaderText = "Fornitore"
        Me.InPiuColumn16.Name = "InPiuColumn16"
        Me.InPiuColumn16.ReadOnly = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Text = ""
        Me.Label24.Location = New System.Drawing.Point(12, 672)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 13)
        Me.Label24.TabIndex = 41
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.Location = New System.Drawing.Point(140, 668)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox6.TabIndex = 42
        '
        'TextBoxIDElenco
        '
        Me.TextBoxIDElenco.Visible = False
        Me.TextBoxIDElenco.Location = New System.Drawing.Point(900, 670)
        Me.TextBoxIDElenco.Name = "TextBoxIDElenco"
        Me.TextBoxIDElenco.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxIDElenco.TabIndex = 43
        '
        'TextBoxIDControllo
        '
        Me.TextBoxIDControllo.Visible = False
        Me.TextBoxIDControllo.Location = New System.Drawing.Point(945, 670)
        Me.TextBoxIDControllo.Name = "TextBoxIDControllo"
        Me.TextBoxIDControllo.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxIDControllo.TabIndex = 44
        '
        'VerificaInventario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.DataGridView4)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.TextBoxIDElenco)
        Me.Controls.Add(Me.TextBoxIDControllo)
        Me.Name = "VerificaInventario"
        Me.Text = "Verifica Inventario"
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BaseColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BaseColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ControlloColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ControlloColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MancantiColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MancantiColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents InPiuColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InPiuColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
