<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SistemaTSRegistratoreCassa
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
        Dim PanelGruppo1 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Dim PanelGruppo2 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Me.components = New System.ComponentModel.Container()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2STS = New System.ComponentModel.BackgroundWorker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox42 = New System.Windows.Forms.CheckBox()
        Me.CheckBox43 = New System.Windows.Forms.CheckBox()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.PictureBox25 = New System.Windows.Forms.PictureBox()
        Me.PictureBox26 = New System.Windows.Forms.PictureBox()
        Me.PictureBox27 = New System.Windows.Forms.PictureBox()
        Me.PictureBox28 = New System.Windows.Forms.PictureBox()
        Me.PictureBox29 = New System.Windows.Forms.PictureBox()
        Me.PictureBox30 = New System.Windows.Forms.PictureBox()
        Me.PictureBox31 = New System.Windows.Forms.PictureBox()
        Me.PictureBox32 = New System.Windows.Forms.PictureBox()
        Me.PictureBox33 = New System.Windows.Forms.PictureBox()
        Me.PictureBox34 = New System.Windows.Forms.PictureBox()
        Me.PictureBox35 = New System.Windows.Forms.PictureBox()
        Me.PictureBox52 = New System.Windows.Forms.PictureBox()
        Me.PictureBox53 = New System.Windows.Forms.PictureBox()
        Me.PictureBox60 = New System.Windows.Forms.PictureBox()
        Me.PictureBox63 = New System.Windows.Forms.PictureBox()
        Me.PictureBox64 = New System.Windows.Forms.PictureBox()
        Me.PictureBox65 = New System.Windows.Forms.PictureBox()
        Me.PictureBox66 = New System.Windows.Forms.PictureBox()
        Me.PictureBox74 = New System.Windows.Forms.PictureBox()
        Me.PictureBox75 = New System.Windows.Forms.PictureBox()
        Me.PictureBox76 = New System.Windows.Forms.PictureBox()
        Me.PictureBox77 = New System.Windows.Forms.PictureBox()
        Me.PictureBox78 = New System.Windows.Forms.PictureBox()
        Me.PictureBox81 = New System.Windows.Forms.PictureBox()
        Me.PictureBox82 = New System.Windows.Forms.PictureBox()
        Me.PictureBox83 = New System.Windows.Forms.PictureBox()
        Me.PictureBox84 = New System.Windows.Forms.PictureBox()
        Me.PictureBox85 = New System.Windows.Forms.PictureBox()
        Me.PictureBox87 = New System.Windows.Forms.PictureBox()
        Me.PictureBox88 = New System.Windows.Forms.PictureBox()
        Me.PictureBox89 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton22 = New System.Windows.Forms.RadioButton()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.RadioButton24 = New System.Windows.Forms.RadioButton()
        Me.RadioButton25 = New System.Windows.Forms.RadioButton()
        Me.RadioButton26 = New System.Windows.Forms.RadioButton()
        Me.RadioButton27 = New System.Windows.Forms.RadioButton()
        Me.RadioButton28 = New System.Windows.Forms.RadioButton()
        Me.RadioButton29 = New System.Windows.Forms.RadioButton()
        Me.RadioButton30 = New System.Windows.Forms.RadioButton()
        Me.RadioButton31 = New System.Windows.Forms.RadioButton()
        Me.RadioButton32 = New System.Windows.Forms.RadioButton()
        Me.RadioButton33 = New System.Windows.Forms.RadioButton()
        Me.RadioButton34 = New System.Windows.Forms.RadioButton()
        Me.RadioButton35 = New System.Windows.Forms.RadioButton()
        Me.RadioButton36 = New System.Windows.Forms.RadioButton()
        Me.RadioButton37 = New System.Windows.Forms.RadioButton()
        Me.RadioButton38 = New System.Windows.Forms.RadioButton()
        Me.RadioButton39 = New System.Windows.Forms.RadioButton()
        Me.RadioButton40 = New System.Windows.Forms.RadioButton()
        Me.RadioButton41 = New System.Windows.Forms.RadioButton()
        Me.RadioButton42 = New System.Windows.Forms.RadioButton()
        Me.RadioButton48 = New System.Windows.Forms.RadioButton()
        Me.RadioButton49 = New System.Windows.Forms.RadioButton()
        Me.RadioButton50 = New System.Windows.Forms.RadioButton()
        Me.RadioButton51 = New System.Windows.Forms.RadioButton()
        Me.RadioButton52 = New System.Windows.Forms.RadioButton()
        Me.RadioButton57 = New System.Windows.Forms.RadioButton()
        Me.RadioButton59 = New System.Windows.Forms.RadioButton()
        Me.RadioButton60 = New System.Windows.Forms.RadioButton()
        Me.RadioButton61 = New System.Windows.Forms.RadioButton()
        Me.RadioButton62 = New System.Windows.Forms.RadioButton()
        Me.RadioButton63 = New System.Windows.Forms.RadioButton()
        Me.RadioButton64 = New System.Windows.Forms.RadioButton()
        Me.RadioButton65 = New System.Windows.Forms.RadioButton()
        Me.RadioButton66 = New System.Windows.Forms.RadioButton()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(4, 4)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.TabIndex = 0
        Me.RadioButton10.Text = "RadioButton10"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(154, 4)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.TabIndex = 1
        Me.RadioButton11.Text = "RadioButton11"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(4, 4)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.TabIndex = 0
        Me.RadioButton12.Text = "RadioButton12"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(154, 4)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.TabIndex = 1
        Me.RadioButton13.Text = "RadioButton13"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(304, 4)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.TabIndex = 2
        Me.RadioButton14.Text = "RadioButton14"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(8, 6)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(140, 20)
        Me.TextBox51.TabIndex = 0
        '
        'TabPage12
        '
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(968, 60)
        Me.TabPage12.Text = "TabPage12"
        Me.TabPage12.UseVisualStyleBackColor = True
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(8, 6)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(140, 20)
        Me.TextBox53.TabIndex = 1
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(158, 6)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(140, 23)
        Me.Button26.TabIndex = 2
        Me.Button26.Text = "Button26"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(968, 60)
        Me.TabPage13.Text = "TabPage13"
        Me.TabPage13.UseVisualStyleBackColor = True
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(8, 6)
        Me.Label56.Name = "Label56"
        Me.Label56.TabIndex = 3
        Me.Label56.Text = "Label56"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(158, 6)
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 4
        Me.Label57.Text = "Label57"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(308, 6)
        Me.Label58.Name = "Label58"
        Me.Label58.TabIndex = 5
        Me.Label58.Text = "Label58"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(458, 6)
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 6
        Me.Label59.Text = "Label59"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(608, 6)
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 7
        Me.Label61.Text = "Label61"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(758, 6)
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 8
        Me.Label62.Text = "Label62"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(8, 31)
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 9
        Me.Label66.Text = "Label66"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(158, 31)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 10
        Me.Label67.Text = "Label67"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(308, 31)
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 11
        Me.Label74.Text = "Label74"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(458, 31)
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 12
        Me.Label75.Text = "Label75"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(608, 31)
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 13
        Me.Label76.Text = "Label76"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(758, 31)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 14
        Me.Label77.Text = "Label77"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(8, 56)
        Me.Label78.Name = "Label78"
        Me.Label78.TabIndex = 15
        Me.Label78.Text = "Label78"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(158, 56)
        Me.Label92.Name = "Label92"
        Me.Label92.TabIndex = 16
        Me.Label92.Text = "Label92"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(308, 56)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 17
        Me.Label106.Text = "Label106"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(458, 56)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(140, 20)
        Me.TextBox50.TabIndex = 18
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(608, 56)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(140, 20)
        Me.TextBox52.TabIndex = 19
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(758, 56)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(140, 20)
        Me.TextBox54.TabIndex = 20
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(8, 84)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(140, 20)
        Me.TextBox55.TabIndex = 21
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(158, 84)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(140, 20)
        Me.TextBox56.TabIndex = 22
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(308, 84)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(140, 20)
        Me.TextBox57.TabIndex = 23
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(458, 84)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(140, 20)
        Me.TextBox58.TabIndex = 24
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(608, 84)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(140, 20)
        Me.TextBox63.TabIndex = 25
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(758, 84)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(140, 20)
        Me.TextBox64.TabIndex = 26
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(8, 112)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(140, 20)
        Me.TextBox65.TabIndex = 27
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(158, 112)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(140, 20)
        Me.TextBox66.TabIndex = 28
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(308, 112)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(140, 20)
        Me.TextBox67.TabIndex = 29
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(458, 112)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(140, 20)
        Me.TextBox75.TabIndex = 30
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(608, 112)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox4.TabIndex = 31
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(758, 112)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker4.TabIndex = 32
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Location = New System.Drawing.Point(8, 141)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker6.TabIndex = 33
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Location = New System.Drawing.Point(158, 141)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker7.TabIndex = 34
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(308, 141)
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown4.TabIndex = 35
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.Location = New System.Drawing.Point(458, 141)
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown6.TabIndex = 36
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(608, 141)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 37
        Me.CheckBox11.Text = "CheckBox11"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(758, 141)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.TabIndex = 38
        Me.CheckBox14.Text = "CheckBox14"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(8, 169)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.TabIndex = 39
        Me.CheckBox18.Text = "CheckBox18"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(158, 169)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.TabIndex = 40
        Me.CheckBox19.Text = "CheckBox19"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(308, 169)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.TabIndex = 41
        Me.CheckBox20.Text = "CheckBox20"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(458, 169)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.TabIndex = 42
        Me.RadioButton15.Text = "RadioButton15"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(608, 169)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.TabIndex = 43
        Me.RadioButton16.Text = "RadioButton16"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(758, 169)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.TabIndex = 44
        Me.RadioButton20.Text = "RadioButton20"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(8, 194)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.TabIndex = 45
        Me.RadioButton21.Text = "RadioButton21"
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'RadioButton22
        '
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.Location = New System.Drawing.Point(158, 194)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.TabIndex = 46
        Me.RadioButton22.Text = "RadioButton22"
        Me.RadioButton22.UseVisualStyleBackColor = True
        '
        'RadioButton23
        '
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.Location = New System.Drawing.Point(308, 194)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.TabIndex = 47
        Me.RadioButton23.Text = "RadioButton23"
        Me.RadioButton23.UseVisualStyleBackColor = True
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(458, 194)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.TabIndex = 48
        Me.RadioButton24.Text = "RadioButton24"
        Me.RadioButton24.UseVisualStyleBackColor = True
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Location = New System.Drawing.Point(608, 194)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.TabIndex = 49
        Me.RadioButton25.Text = "RadioButton25"
        Me.RadioButton25.UseVisualStyleBackColor = True
        '
        'RadioButton26
        '
        Me.RadioButton26.AutoSize = True
        Me.RadioButton26.Location = New System.Drawing.Point(758, 194)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.TabIndex = 50
        Me.RadioButton26.Text = "RadioButton26"
        Me.RadioButton26.UseVisualStyleBackColor = True
        '
        'RadioButton27
        '
        Me.RadioButton27.AutoSize = True
        Me.RadioButton27.Location = New System.Drawing.Point(8, 219)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.TabIndex = 51
        Me.RadioButton27.Text = "RadioButton27"
        Me.RadioButton27.UseVisualStyleBackColor = True
        '
        'RadioButton28
        '
        Me.RadioButton28.AutoSize = True
        Me.RadioButton28.Location = New System.Drawing.Point(158, 219)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.TabIndex = 52
        Me.RadioButton28.Text = "RadioButton28"
        Me.RadioButton28.UseVisualStyleBackColor = True
        '
        'RadioButton29
        '
        Me.RadioButton29.AutoSize = True
        Me.RadioButton29.Location = New System.Drawing.Point(308, 219)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.TabIndex = 53
        Me.RadioButton29.Text = "RadioButton29"
        Me.RadioButton29.UseVisualStyleBackColor = True
        '
        'RadioButton30
        '
        Me.RadioButton30.AutoSize = True
        Me.RadioButton30.Location = New System.Drawing.Point(458, 219)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.TabIndex = 54
        Me.RadioButton30.Text = "RadioButton30"
        Me.RadioButton30.UseVisualStyleBackColor = True
        '
        'RadioButton31
        '
        Me.RadioButton31.AutoSize = True
        Me.RadioButton31.Location = New System.Drawing.Point(608, 219)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.TabIndex = 55
        Me.RadioButton31.Text = "RadioButton31"
        Me.RadioButton31.UseVisualStyleBackColor = True
        '
        'RadioButton32
        '
        Me.RadioButton32.AutoSize = True
        Me.RadioButton32.Location = New System.Drawing.Point(758, 219)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.TabIndex = 56
        Me.RadioButton32.Text = "RadioButton32"
        Me.RadioButton32.UseVisualStyleBackColor = True
        '
        'RadioButton33
        '
        Me.RadioButton33.AutoSize = True
        Me.RadioButton33.Location = New System.Drawing.Point(8, 244)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.TabIndex = 57
        Me.RadioButton33.Text = "RadioButton33"
        Me.RadioButton33.UseVisualStyleBackColor = True
        '
        'RadioButton34
        '
        Me.RadioButton34.AutoSize = True
        Me.RadioButton34.Location = New System.Drawing.Point(158, 244)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.TabIndex = 58
        Me.RadioButton34.Text = "RadioButton34"
        Me.RadioButton34.UseVisualStyleBackColor = True
        '
        'RadioButton35
        '
        Me.RadioButton35.AutoSize = True
        Me.RadioButton35.Location = New System.Drawing.Point(308, 244)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.TabIndex = 59
        Me.RadioButton35.Text = "RadioButton35"
        Me.RadioButton35.UseVisualStyleBackColor = True
        '
        'RadioButton36
        '
        Me.RadioButton36.AutoSize = True
        Me.RadioButton36.Location = New System.Drawing.Point(458, 244)
        Me.RadioButton36.Name = "RadioButton36"
        Me.RadioButton36.TabIndex = 60
        Me.RadioButton36.Text = "RadioButton36"
        Me.RadioButton36.UseVisualStyleBackColor = True
        '
        'RadioButton37
        '
        Me.RadioButton37.AutoSize = True
        Me.RadioButton37.Location = New System.Drawing.Point(608, 244)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.TabIndex = 61
        Me.RadioButton37.Text = "RadioButton37"
        Me.RadioButton37.UseVisualStyleBackColor = True
        '
        'RadioButton38
        '
        Me.RadioButton38.AutoSize = True
        Me.RadioButton38.Location = New System.Drawing.Point(758, 244)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.TabIndex = 62
        Me.RadioButton38.Text = "RadioButton38"
        Me.RadioButton38.UseVisualStyleBackColor = True
        '
        'RadioButton39
        '
        Me.RadioButton39.AutoSize = True
        Me.RadioButton39.Location = New System.Drawing.Point(8, 269)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.TabIndex = 63
        Me.RadioButton39.Text = "RadioButton39"
        Me.RadioButton39.UseVisualStyleBackColor = True
        '
        'RadioButton40
        '
        Me.RadioButton40.AutoSize = True
        Me.RadioButton40.Location = New System.Drawing.Point(158, 269)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.TabIndex = 64
        Me.RadioButton40.Text = "RadioButton40"
        Me.RadioButton40.UseVisualStyleBackColor = True
        '
        'RadioButton41
        '
        Me.RadioButton41.AutoSize = True
        Me.RadioButton41.Location = New System.Drawing.Point(308, 269)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.TabIndex = 65
        Me.RadioButton41.Text = "RadioButton41"
        Me.RadioButton41.UseVisualStyleBackColor = True
        '
        'RadioButton42
        '
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(458, 269)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.TabIndex = 66
        Me.RadioButton42.Text = "RadioButton42"
        Me.RadioButton42.UseVisualStyleBackColor = True
        '
        'RadioButton48
        '
        Me.RadioButton48.AutoSize = True
        Me.RadioButton48.Location = New System.Drawing.Point(608, 269)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.TabIndex = 67
        Me.RadioButton48.Text = "RadioButton48"
        Me.RadioButton48.UseVisualStyleBackColor = True
        '
        'RadioButton50
        '
        Me.RadioButton50.AutoSize = True
        Me.RadioButton50.Location = New System.Drawing.Point(758, 269)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.TabIndex = 68
        Me.RadioButton50.Text = "RadioButton50"
        Me.RadioButton50.UseVisualStyleBackColor = True
        '
        'RadioButton51
        '
        Me.RadioButton51.AutoSize = True
        Me.RadioButton51.Location = New System.Drawing.Point(8, 294)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.TabIndex = 69
        Me.RadioButton51.Text = "RadioButton51"
        Me.RadioButton51.UseVisualStyleBackColor = True
        '
        'RadioButton57
        '
        Me.RadioButton57.AutoSize = True
        Me.RadioButton57.Location = New System.Drawing.Point(158, 294)
        Me.RadioButton57.Name = "RadioButton57"
        Me.RadioButton57.TabIndex = 70
        Me.RadioButton57.Text = "RadioButton57"
        Me.RadioButton57.UseVisualStyleBackColor = True
        '
        'RadioButton59
        '
        Me.RadioButton59.AutoSize = True
        Me.RadioButton59.Location = New System.Drawing.Point(308, 294)
        Me.RadioButton59.Name = "RadioButton59"
        Me.RadioButton59.TabIndex = 71
        Me.RadioButton59.Text = "RadioButton59"
        Me.RadioButton59.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(458, 294)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(140, 23)
        Me.Button22.TabIndex = 72
        Me.Button22.Text = "Button22"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(608, 294)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(140, 23)
        Me.Button23.TabIndex = 73
        Me.Button23.Text = "Button23"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(758, 294)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(140, 23)
        Me.Button24.TabIndex = 74
        Me.Button24.Text = "Button24"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(8, 325)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(140, 23)
        Me.Button25.TabIndex = 75
        Me.Button25.Text = "Button25"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(158, 325)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(140, 23)
        Me.Button27.TabIndex = 76
        Me.Button27.Text = "Button27"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(308, 325)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(140, 23)
        Me.Button29.TabIndex = 77
        Me.Button29.Text = "Button29"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(458, 325)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(140, 23)
        Me.Button30.TabIndex = 78
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(608, 325)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(140, 23)
        Me.Button31.TabIndex = 79
        Me.Button31.Text = "Button31"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(758, 325)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(140, 23)
        Me.Button37.TabIndex = 80
        Me.Button37.Text = "Button37"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(8, 356)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(140, 23)
        Me.Button38.TabIndex = 81
        Me.Button38.Text = "Button38"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(158, 356)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(140, 23)
        Me.Button39.TabIndex = 82
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(308, 356)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(140, 23)
        Me.Button40.TabIndex = 83
        Me.Button40.Text = "Button40"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(458, 356)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(140, 23)
        Me.Button47.TabIndex = 84
        Me.Button47.Text = "Button47"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(608, 356)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(140, 23)
        Me.Button50.TabIndex = 85
        Me.Button50.Text = "Button50"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(758, 356)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(140, 23)
        Me.Button51.TabIndex = 86
        Me.Button51.Text = "Button51"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(8, 387)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(140, 23)
        Me.Button52.TabIndex = 87
        Me.Button52.Text = "Button52"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(158, 387)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox8.TabIndex = 88
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(308, 387)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.TabIndex = 89
        Me.PictureBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(458, 387)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox11.TabIndex = 90
        Me.PictureBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(608, 387)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox12.TabIndex = 91
        Me.PictureBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox15
        '
        Me.PictureBox15.Location = New System.Drawing.Point(758, 387)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox15.TabIndex = 92
        Me.PictureBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox16
        '
        Me.PictureBox16.Location = New System.Drawing.Point(8, 427)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox16.TabIndex = 93
        Me.PictureBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox17
        '
        Me.PictureBox17.Location = New System.Drawing.Point(158, 427)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox17.TabIndex = 94
        Me.PictureBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox18
        '
        Me.PictureBox18.Location = New System.Drawing.Point(308, 427)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox18.TabIndex = 95
        Me.PictureBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox19
        '
        Me.PictureBox19.Location = New System.Drawing.Point(458, 427)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox19.TabIndex = 96
        Me.PictureBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox20
        '
        Me.PictureBox20.Location = New System.Drawing.Point(608, 427)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox20.TabIndex = 97
        Me.PictureBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox21
        '
        Me.PictureBox21.Location = New System.Drawing.Point(758, 427)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox21.TabIndex = 98
        Me.PictureBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox22
        '
        Me.PictureBox22.Location = New System.Drawing.Point(8, 467)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox22.TabIndex = 99
        Me.PictureBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox23
        '
        Me.PictureBox23.Location = New System.Drawing.Point(158, 467)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox23.TabIndex = 100
        Me.PictureBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox25
        '
        Me.PictureBox25.Location = New System.Drawing.Point(308, 467)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox25.TabIndex = 101
        Me.PictureBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox26
        '
        Me.PictureBox26.Location = New System.Drawing.Point(458, 467)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox26.TabIndex = 102
        Me.PictureBox26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox27
        '
        Me.PictureBox27.Location = New System.Drawing.Point(608, 467)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox27.TabIndex = 103
        Me.PictureBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox28
        '
        Me.PictureBox28.Location = New System.Drawing.Point(758, 467)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox28.TabIndex = 104
        Me.PictureBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox29
        '
        Me.PictureBox29.Location = New System.Drawing.Point(8, 507)
        Me.PictureBox29.Name = "PictureBox29"
        Me.PictureBox29.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox29.TabIndex = 105
        Me.PictureBox29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox30
        '
        Me.PictureBox30.Location = New System.Drawing.Point(158, 507)
        Me.PictureBox30.Name = "PictureBox30"
        Me.PictureBox30.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox30.TabIndex = 106
        Me.PictureBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox31
        '
        Me.PictureBox31.Location = New System.Drawing.Point(308, 507)
        Me.PictureBox31.Name = "PictureBox31"
        Me.PictureBox31.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox31.TabIndex = 107
        Me.PictureBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox32
        '
        Me.PictureBox32.Location = New System.Drawing.Point(458, 507)
        Me.PictureBox32.Name = "PictureBox32"
        Me.PictureBox32.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox32.TabIndex = 108
        Me.PictureBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox33
        '
        Me.PictureBox33.Location = New System.Drawing.Point(608, 507)
        Me.PictureBox33.Name = "PictureBox33"
        Me.PictureBox33.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox33.TabIndex = 109
        Me.PictureBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox34
        '
        Me.PictureBox34.Location = New System.Drawing.Point(758, 507)
        Me.PictureBox34.Name = "PictureBox34"
        Me.PictureBox34.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox34.TabIndex = 110
        Me.PictureBox34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox35
        '
        Me.PictureBox35.Location = New System.Drawing.Point(8, 547)
        Me.PictureBox35.Name = "PictureBox35"
        Me.PictureBox35.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox35.TabIndex = 111
        Me.PictureBox35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox52
        '
        Me.PictureBox52.Location = New System.Drawing.Point(158, 547)
        Me.PictureBox52.Name = "PictureBox52"
        Me.PictureBox52.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox52.TabIndex = 112
        Me.PictureBox52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox53
        '
        Me.PictureBox53.Location = New System.Drawing.Point(308, 547)
        Me.PictureBox53.Name = "PictureBox53"
        Me.PictureBox53.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox53.TabIndex = 113
        Me.PictureBox53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox60
        '
        Me.PictureBox60.Location = New System.Drawing.Point(458, 547)
        Me.PictureBox60.Name = "PictureBox60"
        Me.PictureBox60.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox60.TabIndex = 114
        Me.PictureBox60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox76
        '
        Me.PictureBox76.Location = New System.Drawing.Point(608, 547)
        Me.PictureBox76.Name = "PictureBox76"
        Me.PictureBox76.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox76.TabIndex = 115
        Me.PictureBox76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox81
        '
        Me.PictureBox81.Location = New System.Drawing.Point(758, 547)
        Me.PictureBox81.Name = "PictureBox81"
        Me.PictureBox81.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox81.TabIndex = 116
        Me.PictureBox81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox82
        '
        Me.PictureBox82.Location = New System.Drawing.Point(8, 587)
        Me.PictureBox82.Name = "PictureBox82"
        Me.PictureBox82.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox82.TabIndex = 117
        Me.PictureBox82.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(158, 587)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar2.TabIndex = 118
        '
        'Panel16
        '
        Me.Panel16.Location = New System.Drawing.Point(308, 587)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(140, 40)
        Me.Panel16.TabIndex = 119
        '
        'Panel17
        '
        Me.Panel17.Location = New System.Drawing.Point(458, 587)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(140, 40)
        Me.Panel17.TabIndex = 120
        '
        'Panel18
        '
        Me.Panel18.Location = New System.Drawing.Point(608, 587)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(140, 40)
        Me.Panel18.TabIndex = 121
        '
        'Panel19
        '
        Me.Panel19.Location = New System.Drawing.Point(758, 587)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(140, 40)
        Me.Panel19.TabIndex = 122
        '
        'Panel20
        '
        Me.Panel20.Location = New System.Drawing.Point(8, 635)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(140, 40)
        Me.Panel20.TabIndex = 123
        '
        'Panel23
        '
        Me.Panel23.Location = New System.Drawing.Point(158, 635)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(140, 40)
        Me.Panel23.TabIndex = 124
        '
        'Panel30
        '
        Me.Panel30.Location = New System.Drawing.Point(308, 635)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(140, 40)
        Me.Panel30.TabIndex = 125
        '
        'Panel31
        '
        Me.Panel31.Location = New System.Drawing.Point(458, 635)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(140, 40)
        Me.Panel31.TabIndex = 126
        '
        'Panel32
        '
        Me.Panel32.Location = New System.Drawing.Point(608, 635)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(140, 40)
        Me.Panel32.TabIndex = 127
        '
        'Panel33
        '
        Me.Panel33.Location = New System.Drawing.Point(758, 635)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(140, 40)
        Me.Panel33.TabIndex = 128
        '
        'Panel39
        '
        Me.Panel39.Location = New System.Drawing.Point(8, 683)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(140, 40)
        Me.Panel39.TabIndex = 129
        '
        'Panel40
        '
        Me.Panel40.Location = New System.Drawing.Point(158, 683)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(140, 40)
        Me.Panel40.TabIndex = 130
        '
        'Panel42
        '
        Me.Panel42.Location = New System.Drawing.Point(308, 683)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(140, 40)
        Me.Panel42.TabIndex = 131
        '
        'PanelGruppo1
        '
        PanelGruppo1.Location = New System.Drawing.Point(8, 731)
        PanelGruppo1.Name = "PanelGruppo1"
        PanelGruppo1.Size = New System.Drawing.Size(308, 33)
        PanelGruppo1.TabIndex = 132
        '
        'PanelGruppo2
        '
        PanelGruppo2.Location = New System.Drawing.Point(8, 772)
        PanelGruppo2.Name = "PanelGruppo2"
        PanelGruppo2.Size = New System.Drawing.Size(458, 33)
        PanelGruppo2.TabIndex = 133
        '
        'DataGridView6
        '
        Me.DataGridView6.Location = New System.Drawing.Point(8, 813)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.Size = New System.Drawing.Size(952, 150)
        Me.DataGridView6.TabIndex = 134
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column9, Me.Column16, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn30})
        '
        'TabPage14
        '
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(968, 983)
        Me.TabPage14.Text = "TabPage14"
        Me.TabPage14.UseVisualStyleBackColor = True
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(12, 12)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 135
        Me.Label105.Text = "Label105"
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(162, 12)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(140, 20)
        Me.TextBox82.TabIndex = 136
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.Location = New System.Drawing.Point(312, 12)
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown7.TabIndex = 137
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(462, 12)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.TabIndex = 138
        Me.CheckBox33.Text = "CheckBox33"
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Location = New System.Drawing.Point(612, 12)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.TabIndex = 139
        Me.CheckBox42.Text = "CheckBox42"
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Location = New System.Drawing.Point(762, 12)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.TabIndex = 140
        Me.CheckBox43.Text = "CheckBox43"
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'RadioButton49
        '
        Me.RadioButton49.AutoSize = True
        Me.RadioButton49.Location = New System.Drawing.Point(12, 40)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.TabIndex = 141
        Me.RadioButton49.Text = "RadioButton49"
        Me.RadioButton49.UseVisualStyleBackColor = True
        '
        'RadioButton52
        '
        Me.RadioButton52.AutoSize = True
        Me.RadioButton52.Location = New System.Drawing.Point(162, 40)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.TabIndex = 142
        Me.RadioButton52.Text = "RadioButton52"
        Me.RadioButton52.UseVisualStyleBackColor = True
        '
        'RadioButton60
        '
        Me.RadioButton60.AutoSize = True
        Me.RadioButton60.Location = New System.Drawing.Point(312, 40)
        Me.RadioButton60.Name = "RadioButton60"
        Me.RadioButton60.TabIndex = 143
        Me.RadioButton60.Text = "RadioButton60"
        Me.RadioButton60.UseVisualStyleBackColor = True
        '
        'RadioButton61
        '
        Me.RadioButton61.AutoSize = True
        Me.RadioButton61.Location = New System.Drawing.Point(462, 40)
        Me.RadioButton61.Name = "RadioButton61"
        Me.RadioButton61.TabIndex = 144
        Me.RadioButton61.Text = "RadioButton61"
        Me.RadioButton61.UseVisualStyleBackColor = True
        '
        'RadioButton62
        '
        Me.RadioButton62.AutoSize = True
        Me.RadioButton62.Location = New System.Drawing.Point(612, 40)
        Me.RadioButton62.Name = "RadioButton62"
        Me.RadioButton62.TabIndex = 145
        Me.RadioButton62.Text = "RadioButton62"
        Me.RadioButton62.UseVisualStyleBackColor = True
        '
        'RadioButton63
        '
        Me.RadioButton63.AutoSize = True
        Me.RadioButton63.Location = New System.Drawing.Point(762, 40)
        Me.RadioButton63.Name = "RadioButton63"
        Me.RadioButton63.TabIndex = 146
        Me.RadioButton63.Text = "RadioButton63"
        Me.RadioButton63.UseVisualStyleBackColor = True
        '
        'RadioButton64
        '
        Me.RadioButton64.AutoSize = True
        Me.RadioButton64.Location = New System.Drawing.Point(12, 65)
        Me.RadioButton64.Name = "RadioButton64"
        Me.RadioButton64.TabIndex = 147
        Me.RadioButton64.Text = "RadioButton64"
        Me.RadioButton64.UseVisualStyleBackColor = True
        '
        'RadioButton65
        '
        Me.RadioButton65.AutoSize = True
        Me.RadioButton65.Location = New System.Drawing.Point(162, 65)
        Me.RadioButton65.Name = "RadioButton65"
        Me.RadioButton65.TabIndex = 148
        Me.RadioButton65.Text = "RadioButton65"
        Me.RadioButton65.UseVisualStyleBackColor = True
        '
        'RadioButton66
        '
        Me.RadioButton66.AutoSize = True
        Me.RadioButton66.Location = New System.Drawing.Point(312, 65)
        Me.RadioButton66.Name = "RadioButton66"
        Me.RadioButton66.TabIndex = 149
        Me.RadioButton66.Text = "RadioButton66"
        Me.RadioButton66.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(462, 65)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 23)
        Me.Button1.TabIndex = 150
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(612, 65)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 23)
        Me.Button2.TabIndex = 151
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(762, 65)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(140, 23)
        Me.Button63.TabIndex = 152
        Me.Button63.Text = "Button63"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(12, 96)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(140, 23)
        Me.Button65.TabIndex = 153
        Me.Button65.Text = "Button65"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(162, 96)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(140, 23)
        Me.Button66.TabIndex = 154
        Me.Button66.Text = "Button66"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(312, 96)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(140, 23)
        Me.Button67.TabIndex = 155
        Me.Button67.Text = "Button67"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(462, 96)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(140, 23)
        Me.Button68.TabIndex = 156
        Me.Button68.Text = "Button68"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(612, 96)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 157
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox63
        '
        Me.PictureBox63.Location = New System.Drawing.Point(762, 96)
        Me.PictureBox63.Name = "PictureBox63"
        Me.PictureBox63.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox63.TabIndex = 158
        Me.PictureBox63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox64
        '
        Me.PictureBox64.Location = New System.Drawing.Point(12, 136)
        Me.PictureBox64.Name = "PictureBox64"
        Me.PictureBox64.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox64.TabIndex = 159
        Me.PictureBox64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox65
        '
        Me.PictureBox65.Location = New System.Drawing.Point(162, 136)
        Me.PictureBox65.Name = "PictureBox65"
        Me.PictureBox65.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox65.TabIndex = 160
        Me.PictureBox65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox66
        '
        Me.PictureBox66.Location = New System.Drawing.Point(312, 136)
        Me.PictureBox66.Name = "PictureBox66"
        Me.PictureBox66.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox66.TabIndex = 161
        Me.PictureBox66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox74
        '
        Me.PictureBox74.Location = New System.Drawing.Point(462, 136)
        Me.PictureBox74.Name = "PictureBox74"
        Me.PictureBox74.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox74.TabIndex = 162
        Me.PictureBox74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox75
        '
        Me.PictureBox75.Location = New System.Drawing.Point(612, 136)
        Me.PictureBox75.Name = "PictureBox75"
        Me.PictureBox75.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox75.TabIndex = 163
        Me.PictureBox75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox77
        '
        Me.PictureBox77.Location = New System.Drawing.Point(762, 136)
        Me.PictureBox77.Name = "PictureBox77"
        Me.PictureBox77.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox77.TabIndex = 164
        Me.PictureBox77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox78
        '
        Me.PictureBox78.Location = New System.Drawing.Point(12, 176)
        Me.PictureBox78.Name = "PictureBox78"
        Me.PictureBox78.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox78.TabIndex = 165
        Me.PictureBox78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox83
        '
        Me.PictureBox83.Location = New System.Drawing.Point(162, 176)
        Me.PictureBox83.Name = "PictureBox83"
        Me.PictureBox83.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox83.TabIndex = 166
        Me.PictureBox83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox84
        '
        Me.PictureBox84.Location = New System.Drawing.Point(312, 176)
        Me.PictureBox84.Name = "PictureBox84"
        Me.PictureBox84.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox84.TabIndex = 167
        Me.PictureBox84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox85
        '
        Me.PictureBox85.Location = New System.Drawing.Point(462, 176)
        Me.PictureBox85.Name = "PictureBox85"
        Me.PictureBox85.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox85.TabIndex = 168
        Me.PictureBox85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox87
        '
        Me.PictureBox87.Location = New System.Drawing.Point(612, 176)
        Me.PictureBox87.Name = "PictureBox87"
        Me.PictureBox87.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox87.TabIndex = 169
        Me.PictureBox87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox88
        '
        Me.PictureBox88.Location = New System.Drawing.Point(762, 176)
        Me.PictureBox88.Name = "PictureBox88"
        Me.PictureBox88.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox88.TabIndex = 170
        Me.PictureBox88.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox89
        '
        Me.PictureBox89.Location = New System.Drawing.Point(12, 216)
        Me.PictureBox89.Name = "PictureBox89"
        Me.PictureBox89.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox89.TabIndex = 171
        Me.PictureBox89.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(162, 216)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar1.TabIndex = 172
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(312, 216)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar7.TabIndex = 173
        '
        'Panel50
        '
        Me.Panel50.Location = New System.Drawing.Point(462, 216)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(140, 40)
        Me.Panel50.TabIndex = 174
        '
        'TabControl4
        '
        Me.TabControl4.Location = New System.Drawing.Point(12, 264)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.Size = New System.Drawing.Size(976, 1013)
        Me.TabControl4.TabIndex = 175
        PanelGruppo1.Controls.Add(Me.RadioButton10)
        PanelGruppo1.Controls.Add(Me.RadioButton11)
        PanelGruppo2.Controls.Add(Me.RadioButton12)
        PanelGruppo2.Controls.Add(Me.RadioButton13)
        PanelGruppo2.Controls.Add(Me.RadioButton14)
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.FileName = "OpenFileDialog3"
        '
        'Column9
        '
        Me.Column9.HeaderText = "Column9"
        Me.Column9.Name = "Column9"
        '
        'Column16
        '
        Me.Column16.HeaderText = "Column16"
        Me.Column16.Name = "Column16"
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.HeaderText = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.HeaderText = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.HeaderText = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.HeaderText = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.HeaderText = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.HeaderText = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.PictureBox75)
        Me.Controls.Add(Me.RadioButton49)
        Me.Controls.Add(Me.PictureBox74)
        Me.Controls.Add(Me.RadioButton52)
        Me.Controls.Add(Me.PictureBox78)
        Me.Controls.Add(Me.Panel50)
        Me.Controls.Add(Me.Button66)
        Me.Controls.Add(Me.Button65)
        Me.Controls.Add(Me.Label105)
        Me.Controls.Add(Me.PictureBox77)
        Me.Controls.Add(Me.Button63)
        Me.Controls.Add(Me.TextBox82)
        Me.Controls.Add(Me.CheckBox33)
        Me.Controls.Add(Me.NumericUpDown7)
        Me.Controls.Add(Me.PictureBox83)
        Me.Controls.Add(Me.RadioButton60)
        Me.Controls.Add(Me.RadioButton61)
        Me.Controls.Add(Me.PictureBox84)
        Me.Controls.Add(Me.PictureBox85)
        Me.Controls.Add(Me.RadioButton62)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RadioButton63)
        Me.Controls.Add(Me.PictureBox63)
        Me.Controls.Add(Me.RadioButton64)
        Me.Controls.Add(Me.PictureBox64)
        Me.Controls.Add(Me.RadioButton65)
        Me.Controls.Add(Me.PictureBox65)
        Me.Controls.Add(Me.RadioButton66)
        Me.Controls.Add(Me.PictureBox66)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox87)
        Me.Controls.Add(Me.Button68)
        Me.Controls.Add(Me.Button67)
        Me.Controls.Add(Me.PictureBox89)
        Me.Controls.Add(Me.PictureBox88)
        Me.Controls.Add(Me.ProgressBar7)
        Me.Controls.Add(Me.CheckBox42)
        Me.Controls.Add(Me.CheckBox43)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TabControl4)
        Me.TabPage12.Controls.Add(Me.TextBox51)
        Me.TabControl4.Controls.Add(Me.TabPage12)
        Me.TabPage13.Controls.Add(Me.Button26)
        Me.TabPage13.Controls.Add(Me.TextBox53)
        Me.TabControl4.Controls.Add(Me.TabPage13)
        Me.TabPage14.Controls.Add(Me.Panel20)
        Me.TabPage14.Controls.Add(Me.Button30)
        Me.TabPage14.Controls.Add(Me.TextBox57)
        Me.TabPage14.Controls.Add(Me.Label66)
        Me.TabPage14.Controls.Add(Me.TextBox58)
        Me.TabPage14.Controls.Add(Me.Label67)
        Me.TabPage14.Controls.Add(Me.TextBox54)
        Me.TabPage14.Controls.Add(Me.Label62)
        Me.TabPage14.Controls.Add(Me.Button27)
        Me.TabPage14.Controls.Add(Me.Panel16)
        Me.TabPage14.Controls.Add(Me.Panel17)
        Me.TabPage14.Controls.Add(Me.CheckBox11)
        Me.TabPage14.Controls.Add(Me.CheckBox14)
        Me.TabPage14.Controls.Add(Me.Panel18)
        Me.TabPage14.Controls.Add(Me.TextBox52)
        Me.TabPage14.Controls.Add(PanelGruppo1)
        Me.TabPage14.Controls.Add(Me.Button25)
        Me.TabPage14.Controls.Add(Me.Button24)
        Me.TabPage14.Controls.Add(Me.DataGridView6)
        Me.TabPage14.Controls.Add(Me.Label57)
        Me.TabPage14.Controls.Add(Me.TextBox50)
        Me.TabPage14.Controls.Add(Me.Button22)
        Me.TabPage14.Controls.Add(Me.TextBox56)
        Me.TabPage14.Controls.Add(Me.TextBox55)
        Me.TabPage14.Controls.Add(Me.ProgressBar2)
        Me.TabPage14.Controls.Add(Me.Button23)
        Me.TabPage14.Controls.Add(Me.Button39)
        Me.TabPage14.Controls.Add(Me.Panel30)
        Me.TabPage14.Controls.Add(Me.RadioButton22)
        Me.TabPage14.Controls.Add(Me.RadioButton23)
        Me.TabPage14.Controls.Add(Me.Button29)
        Me.TabPage14.Controls.Add(Me.Button38)
        Me.TabPage14.Controls.Add(Me.Button37)
        Me.TabPage14.Controls.Add(Me.Label78)
        Me.TabPage14.Controls.Add(Me.NumericUpDown6)
        Me.TabPage14.Controls.Add(Me.Label77)
        Me.TabPage14.Controls.Add(Me.Label76)
        Me.TabPage14.Controls.Add(Me.DateTimePicker6)
        Me.TabPage14.Controls.Add(Me.Label75)
        Me.TabPage14.Controls.Add(Me.Label74)
        Me.TabPage14.Controls.Add(Me.TextBox66)
        Me.TabPage14.Controls.Add(Me.TextBox65)
        Me.TabPage14.Controls.Add(Me.TextBox63)
        Me.TabPage14.Controls.Add(Me.Panel32)
        Me.TabPage14.Controls.Add(Me.Panel31)
        Me.TabPage14.Controls.Add(Me.Label56)
        Me.TabPage14.Controls.Add(Me.Label58)
        Me.TabPage14.Controls.Add(Me.Button40)
        Me.TabPage14.Controls.Add(Me.Button31)
        Me.TabPage14.Controls.Add(Me.PictureBox8)
        Me.TabPage14.Controls.Add(Me.Panel19)
        Me.TabPage14.Controls.Add(Me.Label59)
        Me.TabPage14.Controls.Add(Me.DateTimePicker7)
        Me.TabPage14.Controls.Add(Me.Label61)
        Me.TabPage14.Controls.Add(Me.DateTimePicker4)
        Me.TabPage14.Controls.Add(PanelGruppo2)
        Me.TabPage14.Controls.Add(Me.NumericUpDown4)
        Me.TabPage14.Controls.Add(Me.Panel33)
        Me.TabPage14.Controls.Add(Me.TextBox67)
        Me.TabPage14.Controls.Add(Me.TextBox64)
        Me.TabPage14.Controls.Add(Me.CheckBox20)
        Me.TabPage14.Controls.Add(Me.CheckBox19)
        Me.TabPage14.Controls.Add(Me.Panel23)
        Me.TabPage14.Controls.Add(Me.RadioButton48)
        Me.TabPage14.Controls.Add(Me.PictureBox60)
        Me.TabPage14.Controls.Add(Me.RadioButton42)
        Me.TabPage14.Controls.Add(Me.PictureBox35)
        Me.TabPage14.Controls.Add(Me.RadioButton41)
        Me.TabPage14.Controls.Add(Me.PictureBox34)
        Me.TabPage14.Controls.Add(Me.RadioButton40)
        Me.TabPage14.Controls.Add(Me.PictureBox33)
        Me.TabPage14.Controls.Add(Me.PictureBox32)
        Me.TabPage14.Controls.Add(Me.RadioButton39)
        Me.TabPage14.Controls.Add(Me.RadioButton38)
        Me.TabPage14.Controls.Add(Me.PictureBox31)
        Me.TabPage14.Controls.Add(Me.PictureBox30)
        Me.TabPage14.Controls.Add(Me.RadioButton37)
        Me.TabPage14.Controls.Add(Me.RadioButton36)
        Me.TabPage14.Controls.Add(Me.PictureBox29)
        Me.TabPage14.Controls.Add(Me.RadioButton35)
        Me.TabPage14.Controls.Add(Me.PictureBox28)
        Me.TabPage14.Controls.Add(Me.RadioButton34)
        Me.TabPage14.Controls.Add(Me.PictureBox27)
        Me.TabPage14.Controls.Add(Me.RadioButton33)
        Me.TabPage14.Controls.Add(Me.PictureBox26)
        Me.TabPage14.Controls.Add(Me.RadioButton32)
        Me.TabPage14.Controls.Add(Me.RadioButton27)
        Me.TabPage14.Controls.Add(Me.RadioButton31)
        Me.TabPage14.Controls.Add(Me.PictureBox23)
        Me.TabPage14.Controls.Add(Me.PictureBox16)
        Me.TabPage14.Controls.Add(Me.PictureBox25)
        Me.TabPage14.Controls.Add(Me.CheckBox18)
        Me.TabPage14.Controls.Add(Me.PictureBox22)
        Me.TabPage14.Controls.Add(Me.PictureBox19)
        Me.TabPage14.Controls.Add(Me.RadioButton30)
        Me.TabPage14.Controls.Add(Me.RadioButton26)
        Me.TabPage14.Controls.Add(Me.PictureBox21)
        Me.TabPage14.Controls.Add(Me.RadioButton29)
        Me.TabPage14.Controls.Add(Me.PictureBox15)
        Me.TabPage14.Controls.Add(Me.RadioButton25)
        Me.TabPage14.Controls.Add(Me.RadioButton15)
        Me.TabPage14.Controls.Add(Me.RadioButton16)
        Me.TabPage14.Controls.Add(Me.PictureBox17)
        Me.TabPage14.Controls.Add(Me.PictureBox12)
        Me.TabPage14.Controls.Add(Me.RadioButton28)
        Me.TabPage14.Controls.Add(Me.PictureBox11)
        Me.TabPage14.Controls.Add(Me.RadioButton21)
        Me.TabPage14.Controls.Add(Me.PictureBox18)
        Me.TabPage14.Controls.Add(Me.PictureBox10)
        Me.TabPage14.Controls.Add(Me.RadioButton20)
        Me.TabPage14.Controls.Add(Me.RadioButton24)
        Me.TabPage14.Controls.Add(Me.PictureBox20)
        Me.TabPage14.Controls.Add(Me.Button47)
        Me.TabPage14.Controls.Add(Me.Panel40)
        Me.TabPage14.Controls.Add(Me.Button52)
        Me.TabPage14.Controls.Add(Me.Panel42)
        Me.TabPage14.Controls.Add(Me.PictureBox53)
        Me.TabPage14.Controls.Add(Me.Button51)
        Me.TabPage14.Controls.Add(Me.Panel39)
        Me.TabPage14.Controls.Add(Me.Label92)
        Me.TabPage14.Controls.Add(Me.PictureBox52)
        Me.TabPage14.Controls.Add(Me.Button50)
        Me.TabPage14.Controls.Add(Me.TextBox75)
        Me.TabPage14.Controls.Add(Me.Label106)
        Me.TabPage14.Controls.Add(Me.ComboBox4)
        Me.TabPage14.Controls.Add(Me.RadioButton59)
        Me.TabPage14.Controls.Add(Me.PictureBox82)
        Me.TabPage14.Controls.Add(Me.RadioButton51)
        Me.TabPage14.Controls.Add(Me.PictureBox76)
        Me.TabPage14.Controls.Add(Me.RadioButton57)
        Me.TabPage14.Controls.Add(Me.PictureBox81)
        Me.TabPage14.Controls.Add(Me.RadioButton50)
        Me.TabControl4.Controls.Add(Me.TabPage14)
        Me.Name = "SistemaTSRegistratoreCassa"
        Me.Text = "Sistema TS - Registratore di Cassa"
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
