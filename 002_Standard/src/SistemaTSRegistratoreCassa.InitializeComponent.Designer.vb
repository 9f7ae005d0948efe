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
        Me.components = New System.ComponentModel.Container()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.RadioButton38 = New System.Windows.Forms.RadioButton()
        Me.RadioButton42 = New System.Windows.Forms.RadioButton()
        Me.RadioButton30 = New System.Windows.Forms.RadioButton()
        Me.RadioButton24 = New System.Windows.Forms.RadioButton()
        Me.RadioButton31 = New System.Windows.Forms.RadioButton()
        Me.RadioButton25 = New System.Windows.Forms.RadioButton()
        Me.RadioButton50 = New System.Windows.Forms.RadioButton()
        Me.RadioButton64 = New System.Windows.Forms.RadioButton()
        Me.RadioButton62 = New System.Windows.Forms.RadioButton()
        Me.RadioButton27 = New System.Windows.Forms.RadioButton()
        Me.RadioButton34 = New System.Windows.Forms.RadioButton()
        Me.RadioButton28 = New System.Windows.Forms.RadioButton()
        Me.RadioButton29 = New System.Windows.Forms.RadioButton()
        Me.RadioButton60 = New System.Windows.Forms.RadioButton()
        Me.RadioButton59 = New System.Windows.Forms.RadioButton()
        Me.RadioButton66 = New System.Windows.Forms.RadioButton()
        Me.RadioButton52 = New System.Windows.Forms.RadioButton()
        Me.RadioButton61 = New System.Windows.Forms.RadioButton()
        Me.RadioButton36 = New System.Windows.Forms.RadioButton()
        Me.RadioButton32 = New System.Windows.Forms.RadioButton()
        Me.RadioButton37 = New System.Windows.Forms.RadioButton()
        Me.RadioButton40 = New System.Windows.Forms.RadioButton()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton41 = New System.Windows.Forms.RadioButton()
        Me.RadioButton48 = New System.Windows.Forms.RadioButton()
        Me.RadioButton39 = New System.Windows.Forms.RadioButton()
        Me.RadioButton51 = New System.Windows.Forms.RadioButton()
        Me.RadioButton57 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton63 = New System.Windows.Forms.RadioButton()
        Me.RadioButton33 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton65 = New System.Windows.Forms.RadioButton()
        Me.RadioButton49 = New System.Windows.Forms.RadioButton()
        Me.RadioButton35 = New System.Windows.Forms.RadioButton()
        Me.RadioButton26 = New System.Windows.Forms.RadioButton()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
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
        Me.PictureBox60 = New System.Windows.Forms.PictureBox()
        Me.PictureBox74 = New System.Windows.Forms.PictureBox()
        Me.PictureBox75 = New System.Windows.Forms.PictureBox()
        Me.PictureBox76 = New System.Windows.Forms.PictureBox()
        Me.PictureBox78 = New System.Windows.Forms.PictureBox()
        Me.PictureBox81 = New System.Windows.Forms.PictureBox()
        Me.PictureBox82 = New System.Windows.Forms.PictureBox()
        Me.PictureBox83 = New System.Windows.Forms.PictureBox()
        Me.PictureBox84 = New System.Windows.Forms.PictureBox()
        Me.PictureBox85 = New System.Windows.Forms.PictureBox()
        Me.PictureBox63 = New System.Windows.Forms.PictureBox()
        Me.PictureBox64 = New System.Windows.Forms.PictureBox()
        Me.PictureBox65 = New System.Windows.Forms.PictureBox()
        Me.PictureBox66 = New System.Windows.Forms.PictureBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.CheckBox42 = New System.Windows.Forms.CheckBox()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.CheckBox43 = New System.Windows.Forms.CheckBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RadioButton22 = New System.Windows.Forms.RadioButton()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.PictureBox52 = New System.Windows.Forms.PictureBox()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.PictureBox77 = New System.Windows.Forms.PictureBox()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.PictureBox53 = New System.Windows.Forms.PictureBox()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox87 = New System.Windows.Forms.PictureBox()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.PictureBox89 = New System.Windows.Forms.PictureBox()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.PictureBox88 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2STS = New System.ComponentModel.BackgroundWorker()
        Me.TabControl4.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel33.SuspendLayout()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage14)
        Me.TabControl4.Controls.Add(Me.TabPage12)
        Me.TabControl4.Controls.Add(Me.TabPage13)
        Me.TabControl4.Location = New System.Drawing.Point(0, 0)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.Size = New System.Drawing.Size(1262, 760)
        Me.TabControl4.TabIndex = 0
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.Label106)
        Me.TabPage14.Controls.Add(Me.ComboBox4)
        Me.TabPage14.Controls.Add(Me.Panel23)
        Me.TabPage14.Controls.Add(Me.CheckBox18)
        Me.TabPage14.Controls.Add(Me.PictureBox8)
        Me.TabPage14.Controls.Add(Me.Button31)
        Me.TabPage14.Controls.Add(Me.Button40)
        Me.TabPage14.Controls.Add(Me.Label56)
        Me.TabPage14.Controls.Add(Me.Label58)
        Me.TabPage14.Controls.Add(Me.Label57)
        Me.TabPage14.Controls.Add(Me.TextBox50)
        Me.TabPage14.Controls.Add(Me.Button22)
        Me.TabPage14.Controls.Add(Me.Button24)
        Me.TabPage14.Controls.Add(Me.ProgressBar1)
        Me.TabPage14.Controls.Add(Me.Panel19)
        Me.TabPage14.Controls.Add(Me.Panel18)
        Me.TabPage14.Controls.Add(Me.Panel17)
        Me.TabPage14.Controls.Add(Me.Panel16)
        Me.TabPage14.Controls.Add(Me.Button25)
        Me.TabPage14.Controls.Add(Me.DataGridView6)
        Me.TabPage14.Controls.Add(Me.Panel31)
        Me.TabPage14.Controls.Add(Me.Panel30)
        Me.TabPage14.Controls.Add(Me.Panel39)
        Me.TabPage14.Controls.Add(Me.Panel50)
        Me.TabPage14.Controls.Add(Me.Panel42)
        Me.TabPage14.Controls.Add(Me.Panel40)
        Me.TabPage14.Controls.Add(Me.Panel20)
        Me.TabPage14.Controls.Add(Me.Panel32)
        Me.TabPage14.Controls.Add(Me.Panel33)
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(1254, 734)
        Me.TabPage14.TabIndex = 0
        Me.TabPage14.Text = "Invio da Registratore di Cassa"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.TextBox51)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(1254, 734)
        Me.TabPage12.TabIndex = 1
        Me.TabPage12.Text = "Scontrino"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.TextBox53)
        Me.TabPage13.Controls.Add(Me.Button26)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(1254, 734)
        Me.TabPage13.TabIndex = 2
        Me.TabPage13.Text = "File XML"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(6, 8)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 0
        Me.Label106.Text = "Registratore di Cassa"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(6, 26)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(290, 21)
        Me.ComboBox4.TabIndex = 1
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.RadioButton20)
        Me.Panel23.Controls.Add(Me.RadioButton38)
        Me.Panel23.Controls.Add(Me.RadioButton42)
        Me.Panel23.Controls.Add(Me.RadioButton30)
        Me.Panel23.Controls.Add(Me.RadioButton24)
        Me.Panel23.Controls.Add(Me.RadioButton31)
        Me.Panel23.Controls.Add(Me.RadioButton25)
        Me.Panel23.Controls.Add(Me.RadioButton50)
        Me.Panel23.Controls.Add(Me.RadioButton64)
        Me.Panel23.Controls.Add(Me.RadioButton62)
        Me.Panel23.Controls.Add(Me.RadioButton27)
        Me.Panel23.Controls.Add(Me.RadioButton34)
        Me.Panel23.Controls.Add(Me.RadioButton28)
        Me.Panel23.Controls.Add(Me.RadioButton29)
        Me.Panel23.Controls.Add(Me.RadioButton60)
        Me.Panel23.Controls.Add(Me.RadioButton59)
        Me.Panel23.Controls.Add(Me.RadioButton66)
        Me.Panel23.Controls.Add(Me.RadioButton52)
        Me.Panel23.Controls.Add(Me.RadioButton61)
        Me.Panel23.Controls.Add(Me.RadioButton36)
        Me.Panel23.Controls.Add(Me.RadioButton32)
        Me.Panel23.Controls.Add(Me.RadioButton37)
        Me.Panel23.Controls.Add(Me.RadioButton40)
        Me.Panel23.Controls.Add(Me.RadioButton21)
        Me.Panel23.Controls.Add(Me.RadioButton41)
        Me.Panel23.Controls.Add(Me.RadioButton48)
        Me.Panel23.Controls.Add(Me.RadioButton39)
        Me.Panel23.Controls.Add(Me.RadioButton51)
        Me.Panel23.Controls.Add(Me.RadioButton57)
        Me.Panel23.Controls.Add(Me.RadioButton15)
        Me.Panel23.Controls.Add(Me.RadioButton63)
        Me.Panel23.Controls.Add(Me.RadioButton33)
        Me.Panel23.Controls.Add(Me.RadioButton16)
        Me.Panel23.Controls.Add(Me.RadioButton65)
        Me.Panel23.Controls.Add(Me.RadioButton49)
        Me.Panel23.Controls.Add(Me.RadioButton35)
        Me.Panel23.Controls.Add(Me.RadioButton26)
        Me.Panel23.Controls.Add(Me.PictureBox10)
        Me.Panel23.Controls.Add(Me.PictureBox11)
        Me.Panel23.Controls.Add(Me.PictureBox12)
        Me.Panel23.Controls.Add(Me.PictureBox15)
        Me.Panel23.Controls.Add(Me.PictureBox17)
        Me.Panel23.Controls.Add(Me.PictureBox18)
        Me.Panel23.Controls.Add(Me.PictureBox19)
        Me.Panel23.Controls.Add(Me.PictureBox20)
        Me.Panel23.Controls.Add(Me.PictureBox21)
        Me.Panel23.Controls.Add(Me.PictureBox22)
        Me.Panel23.Controls.Add(Me.PictureBox23)
        Me.Panel23.Controls.Add(Me.PictureBox16)
        Me.Panel23.Controls.Add(Me.PictureBox25)
        Me.Panel23.Controls.Add(Me.PictureBox26)
        Me.Panel23.Controls.Add(Me.PictureBox27)
        Me.Panel23.Controls.Add(Me.PictureBox28)
        Me.Panel23.Controls.Add(Me.PictureBox29)
        Me.Panel23.Controls.Add(Me.PictureBox30)
        Me.Panel23.Controls.Add(Me.PictureBox31)
        Me.Panel23.Controls.Add(Me.PictureBox32)
        Me.Panel23.Controls.Add(Me.PictureBox33)
        Me.Panel23.Controls.Add(Me.PictureBox34)
        Me.Panel23.Controls.Add(Me.PictureBox35)
        Me.Panel23.Controls.Add(Me.PictureBox60)
        Me.Panel23.Controls.Add(Me.PictureBox74)
        Me.Panel23.Controls.Add(Me.PictureBox75)
        Me.Panel23.Controls.Add(Me.PictureBox76)
        Me.Panel23.Controls.Add(Me.PictureBox78)
        Me.Panel23.Controls.Add(Me.PictureBox81)
        Me.Panel23.Controls.Add(Me.PictureBox82)
        Me.Panel23.Controls.Add(Me.PictureBox83)
        Me.Panel23.Controls.Add(Me.PictureBox84)
        Me.Panel23.Controls.Add(Me.PictureBox85)
        Me.Panel23.Controls.Add(Me.PictureBox63)
        Me.Panel23.Controls.Add(Me.PictureBox64)
        Me.Panel23.Controls.Add(Me.PictureBox65)
        Me.Panel23.Controls.Add(Me.PictureBox66)
        Me.Panel23.Location = New System.Drawing.Point(6, 52)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(290, 330)
        Me.Panel23.TabIndex = 2
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel23.AutoScroll = True
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(4, 4)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.TabIndex = 0
        Me.RadioButton20.Text = "Big 2 Touch"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'RadioButton38
        '
        Me.RadioButton38.AutoSize = True
        Me.RadioButton38.Location = New System.Drawing.Point(4, 26)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.TabIndex = 1
        Me.RadioButton38.Text = "Chicago 3i"
        Me.RadioButton38.UseVisualStyleBackColor = True
        '
        'RadioButton42
        '
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(4, 48)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.TabIndex = 2
        Me.RadioButton42.Text = "Coris Tech zero5"
        Me.RadioButton42.UseVisualStyleBackColor = True
        '
        'RadioButton30
        '
        Me.RadioButton30.AutoSize = True
        Me.RadioButton30.Location = New System.Drawing.Point(4, 70)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.TabIndex = 3
        Me.RadioButton30.Text = "Ditron MI320EJ"
        Me.RadioButton30.UseVisualStyleBackColor = True
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(4, 92)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.TabIndex = 4
        Me.RadioButton24.Text = "Ditron Nesso"
        Me.RadioButton24.UseVisualStyleBackColor = True
        '
        'RadioButton31
        '
        Me.RadioButton31.AutoSize = True
        Me.RadioButton31.Location = New System.Drawing.Point(4, 114)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.TabIndex = 5
        Me.RadioButton31.Text = "Ditron Progress"
        Me.RadioButton31.UseVisualStyleBackColor = True
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Location = New System.Drawing.Point(4, 136)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.TabIndex = 6
        Me.RadioButton25.Text = "Ditron Quadra"
        Me.RadioButton25.UseVisualStyleBackColor = True
        '
        'RadioButton50
        '
        Me.RadioButton50.AutoSize = True
        Me.RadioButton50.Location = New System.Drawing.Point(4, 158)
        Me.RadioButton50.Name = "RadioButton50"
        Me.RadioButton50.TabIndex = 7
        Me.RadioButton50.Text = "Ditron RS40EJ"
        Me.RadioButton50.UseVisualStyleBackColor = True
        '
        'RadioButton64
        '
        Me.RadioButton64.AutoSize = True
        Me.RadioButton64.Location = New System.Drawing.Point(4, 180)
        Me.RadioButton64.Name = "RadioButton64"
        Me.RadioButton64.TabIndex = 8
        Me.RadioButton64.Text = "Edit EPM"
        Me.RadioButton64.UseVisualStyleBackColor = True
        '
        'RadioButton62
        '
        Me.RadioButton62.AutoSize = True
        Me.RadioButton62.Location = New System.Drawing.Point(4, 202)
        Me.RadioButton62.Name = "RadioButton62"
        Me.RadioButton62.TabIndex = 9
        Me.RadioButton62.Text = "Emotiq Note"
        Me.RadioButton62.UseVisualStyleBackColor = True
        '
        'RadioButton27
        '
        Me.RadioButton27.AutoSize = True
        Me.RadioButton27.Location = New System.Drawing.Point(4, 224)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.TabIndex = 10
        Me.RadioButton27.Text = "Fatture XLS"
        Me.RadioButton27.UseVisualStyleBackColor = True
        '
        'RadioButton34
        '
        Me.RadioButton34.AutoSize = True
        Me.RadioButton34.Location = New System.Drawing.Point(4, 246)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.TabIndex = 11
        Me.RadioButton34.Text = "Honda RCH"
        Me.RadioButton34.UseVisualStyleBackColor = True
        '
        'RadioButton28
        '
        Me.RadioButton28.AutoSize = True
        Me.RadioButton28.Location = New System.Drawing.Point(4, 268)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.TabIndex = 12
        Me.RadioButton28.Text = "KUBE F"
        Me.RadioButton28.UseVisualStyleBackColor = True
        '
        'RadioButton29
        '
        Me.RadioButton29.AutoSize = True
        Me.RadioButton29.Location = New System.Drawing.Point(4, 290)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.TabIndex = 13
        Me.RadioButton29.Text = "MCT Over Globe"
        Me.RadioButton29.UseVisualStyleBackColor = True
        '
        'RadioButton60
        '
        Me.RadioButton60.AutoSize = True
        Me.RadioButton60.Location = New System.Drawing.Point(4, 312)
        Me.RadioButton60.Name = "RadioButton60"
        Me.RadioButton60.TabIndex = 14
        Me.RadioButton60.Text = "MCT Over Touch"
        Me.RadioButton60.UseVisualStyleBackColor = True
        '
        'RadioButton59
        '
        Me.RadioButton59.AutoSize = True
        Me.RadioButton59.Location = New System.Drawing.Point(4, 334)
        Me.RadioButton59.Name = "RadioButton59"
        Me.RadioButton59.TabIndex = 15
        Me.RadioButton59.Text = "MIAMI ecr 3i"
        Me.RadioButton59.UseVisualStyleBackColor = True
        '
        'RadioButton66
        '
        Me.RadioButton66.AutoSize = True
        Me.RadioButton66.Location = New System.Drawing.Point(4, 356)
        Me.RadioButton66.Name = "RadioButton66"
        Me.RadioButton66.TabIndex = 16
        Me.RadioButton66.Text = "Micrelec Edoplus"
        Me.RadioButton66.UseVisualStyleBackColor = True
        '
        'RadioButton52
        '
        Me.RadioButton52.AutoSize = True
        Me.RadioButton52.Location = New System.Drawing.Point(4, 378)
        Me.RadioButton52.Name = "RadioButton52"
        Me.RadioButton52.TabIndex = 17
        Me.RadioButton52.Text = "Micrelec M110"
        Me.RadioButton52.UseVisualStyleBackColor = True
        '
        'RadioButton61
        '
        Me.RadioButton61.AutoSize = True
        Me.RadioButton61.Location = New System.Drawing.Point(4, 400)
        Me.RadioButton61.Name = "RadioButton61"
        Me.RadioButton61.TabIndex = 18
        Me.RadioButton61.Text = "Micrelec Mi310"
        Me.RadioButton61.UseVisualStyleBackColor = True
        '
        'RadioButton36
        '
        Me.RadioButton36.AutoSize = True
        Me.RadioButton36.Location = New System.Drawing.Point(4, 422)
        Me.RadioButton36.Name = "RadioButton36"
        Me.RadioButton36.TabIndex = 19
        Me.RadioButton36.Text = "Nettuna 250"
        Me.RadioButton36.UseVisualStyleBackColor = True
        '
        'RadioButton32
        '
        Me.RadioButton32.AutoSize = True
        Me.RadioButton32.Location = New System.Drawing.Point(4, 444)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.TabIndex = 20
        Me.RadioButton32.Text = "Nettuna 300"
        Me.RadioButton32.UseVisualStyleBackColor = True
        '
        'RadioButton37
        '
        Me.RadioButton37.AutoSize = True
        Me.RadioButton37.Location = New System.Drawing.Point(4, 466)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.TabIndex = 21
        Me.RadioButton37.Text = "Nettuna 3000"
        Me.RadioButton37.UseVisualStyleBackColor = True
        '
        'RadioButton40
        '
        Me.RadioButton40.AutoSize = True
        Me.RadioButton40.Location = New System.Drawing.Point(4, 488)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.TabIndex = 22
        Me.RadioButton40.Text = "Nettuna 600"
        Me.RadioButton40.UseVisualStyleBackColor = True
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(4, 510)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.TabIndex = 23
        Me.RadioButton21.Text = "Nettuna 700"
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'RadioButton41
        '
        Me.RadioButton41.AutoSize = True
        Me.RadioButton41.Location = New System.Drawing.Point(4, 532)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.TabIndex = 24
        Me.RadioButton41.Text = "Nettuna 7000"
        Me.RadioButton41.UseVisualStyleBackColor = True
        '
        'RadioButton48
        '
        Me.RadioButton48.AutoSize = True
        Me.RadioButton48.Location = New System.Drawing.Point(4, 554)
        Me.RadioButton48.Name = "RadioButton48"
        Me.RadioButton48.TabIndex = 25
        Me.RadioButton48.Text = "Nettuna 7000 Plus"
        Me.RadioButton48.UseVisualStyleBackColor = True
        '
        'RadioButton39
        '
        Me.RadioButton39.AutoSize = True
        Me.RadioButton39.Location = New System.Drawing.Point(4, 576)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.TabIndex = 26
        Me.RadioButton39.Text = "Nettuna Jet"
        Me.RadioButton39.UseVisualStyleBackColor = True
        '
        'RadioButton51
        '
        Me.RadioButton51.AutoSize = True
        Me.RadioButton51.Location = New System.Drawing.Point(4, 598)
        Me.RadioButton51.Name = "RadioButton51"
        Me.RadioButton51.TabIndex = 27
        Me.RadioButton51.Text = "RCH Globe"
        Me.RadioButton51.UseVisualStyleBackColor = True
        '
        'RadioButton57
        '
        Me.RadioButton57.AutoSize = True
        Me.RadioButton57.Location = New System.Drawing.Point(4, 620)
        Me.RadioButton57.Name = "RadioButton57"
        Me.RadioButton57.TabIndex = 28
        Me.RadioButton57.Text = "RCH TILL"
        Me.RadioButton57.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(4, 642)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.TabIndex = 29
        Me.RadioButton15.Text = "RCH Touch Me"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton63
        '
        Me.RadioButton63.AutoSize = True
        Me.RadioButton63.Location = New System.Drawing.Point(4, 664)
        Me.RadioButton63.Name = "RadioButton63"
        Me.RadioButton63.TabIndex = 30
        Me.RadioButton63.Text = "SAREMA XTX"
        Me.RadioButton63.UseVisualStyleBackColor = True
        '
        'RadioButton33
        '
        Me.RadioButton33.AutoSize = True
        Me.RadioButton33.Location = New System.Drawing.Point(4, 686)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.TabIndex = 31
        Me.RadioButton33.Text = "Scontrini XLS"
        Me.RadioButton33.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(4, 708)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.TabIndex = 32
        Me.RadioButton16.Text = "Smarty EPM"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton65
        '
        Me.RadioButton65.AutoSize = True
        Me.RadioButton65.Location = New System.Drawing.Point(4, 730)
        Me.RadioButton65.Name = "RadioButton65"
        Me.RadioButton65.TabIndex = 33
        Me.RadioButton65.Text = "Smarty Top"
        Me.RadioButton65.UseVisualStyleBackColor = True
        '
        'RadioButton49
        '
        Me.RadioButton49.AutoSize = True
        Me.RadioButton49.Location = New System.Drawing.Point(4, 752)
        Me.RadioButton49.Name = "RadioButton49"
        Me.RadioButton49.TabIndex = 34
        Me.RadioButton49.Text = "System Connection Elegance Plus 8V"
        Me.RadioButton49.UseVisualStyleBackColor = True
        '
        'RadioButton35
        '
        Me.RadioButton35.AutoSize = True
        Me.RadioButton35.Location = New System.Drawing.Point(4, 774)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.TabIndex = 35
        Me.RadioButton35.Text = "WINCOR NIXDORF LINK"
        Me.RadioButton35.UseVisualStyleBackColor = True
        '
        'RadioButton26
        '
        Me.RadioButton26.AutoSize = True
        Me.RadioButton26.Location = New System.Drawing.Point(4, 796)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.TabIndex = 36
        Me.RadioButton26.Text = "XML Multiplo"
        Me.RadioButton26.UseVisualStyleBackColor = True
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox10.TabIndex = 37
        Me.PictureBox10.Visible = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox11.TabIndex = 38
        Me.PictureBox11.Visible = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox12.TabIndex = 39
        Me.PictureBox12.Visible = False
        '
        'PictureBox15
        '
        Me.PictureBox15.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox15.TabIndex = 40
        Me.PictureBox15.Visible = False
        '
        'PictureBox17
        '
        Me.PictureBox17.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox17.TabIndex = 41
        Me.PictureBox17.Visible = False
        '
        'PictureBox18
        '
        Me.PictureBox18.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox18.TabIndex = 42
        Me.PictureBox18.Visible = False
        '
        'PictureBox19
        '
        Me.PictureBox19.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox19.TabIndex = 43
        Me.PictureBox19.Visible = False
        '
        'PictureBox20
        '
        Me.PictureBox20.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox20.TabIndex = 44
        Me.PictureBox20.Visible = False
        '
        'PictureBox21
        '
        Me.PictureBox21.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox21.TabIndex = 45
        Me.PictureBox21.Visible = False
        '
        'PictureBox22
        '
        Me.PictureBox22.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox22.TabIndex = 46
        Me.PictureBox22.Visible = False
        '
        'PictureBox23
        '
        Me.PictureBox23.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox23.TabIndex = 47
        Me.PictureBox23.Visible = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox16.TabIndex = 48
        Me.PictureBox16.Visible = False
        '
        'PictureBox25
        '
        Me.PictureBox25.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox25.Name = "PictureBox25"
        Me.PictureBox25.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox25.TabIndex = 49
        Me.PictureBox25.Visible = False
        '
        'PictureBox26
        '
        Me.PictureBox26.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox26.Name = "PictureBox26"
        Me.PictureBox26.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox26.TabIndex = 50
        Me.PictureBox26.Visible = False
        '
        'PictureBox27
        '
        Me.PictureBox27.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox27.Name = "PictureBox27"
        Me.PictureBox27.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox27.TabIndex = 51
        Me.PictureBox27.Visible = False
        '
        'PictureBox28
        '
        Me.PictureBox28.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox28.Name = "PictureBox28"
        Me.PictureBox28.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox28.TabIndex = 52
        Me.PictureBox28.Visible = False
        '
        'PictureBox29
        '
        Me.PictureBox29.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox29.Name = "PictureBox29"
        Me.PictureBox29.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox29.TabIndex = 53
        Me.PictureBox29.Visible = False
        '
        'PictureBox30
        '
        Me.PictureBox30.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox30.Name = "PictureBox30"
        Me.PictureBox30.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox30.TabIndex = 54
        Me.PictureBox30.Visible = False
        '
        'PictureBox31
        '
        Me.PictureBox31.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox31.Name = "PictureBox31"
        Me.PictureBox31.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox31.TabIndex = 55
        Me.PictureBox31.Visible = False
        '
        'PictureBox32
        '
        Me.PictureBox32.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox32.Name = "PictureBox32"
        Me.PictureBox32.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox32.TabIndex = 56
        Me.PictureBox32.Visible = False
        '
        'PictureBox33
        '
        Me.PictureBox33.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox33.Name = "PictureBox33"
        Me.PictureBox33.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox33.TabIndex = 57
        Me.PictureBox33.Visible = False
        '
        'PictureBox34
        '
        Me.PictureBox34.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox34.Name = "PictureBox34"
        Me.PictureBox34.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox34.TabIndex = 58
        Me.PictureBox34.Visible = False
        '
        'PictureBox35
        '
        Me.PictureBox35.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox35.Name = "PictureBox35"
        Me.PictureBox35.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox35.TabIndex = 59
        Me.PictureBox35.Visible = False
        '
        'PictureBox60
        '
        Me.PictureBox60.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox60.Name = "PictureBox60"
        Me.PictureBox60.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox60.TabIndex = 60
        Me.PictureBox60.Visible = False
        '
        'PictureBox74
        '
        Me.PictureBox74.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox74.Name = "PictureBox74"
        Me.PictureBox74.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox74.TabIndex = 61
        Me.PictureBox74.Visible = False
        '
        'PictureBox75
        '
        Me.PictureBox75.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox75.Name = "PictureBox75"
        Me.PictureBox75.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox75.TabIndex = 62
        Me.PictureBox75.Visible = False
        '
        'PictureBox76
        '
        Me.PictureBox76.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox76.Name = "PictureBox76"
        Me.PictureBox76.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox76.TabIndex = 63
        Me.PictureBox76.Visible = False
        '
        'PictureBox78
        '
        Me.PictureBox78.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox78.Name = "PictureBox78"
        Me.PictureBox78.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox78.TabIndex = 64
        Me.PictureBox78.Visible = False
        '
        'PictureBox81
        '
        Me.PictureBox81.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox81.Name = "PictureBox81"
        Me.PictureBox81.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox81.TabIndex = 65
        Me.PictureBox81.Visible = False
        '
        'PictureBox82
        '
        Me.PictureBox82.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox82.Name = "PictureBox82"
        Me.PictureBox82.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox82.TabIndex = 66
        Me.PictureBox82.Visible = False
        '
        'PictureBox83
        '
        Me.PictureBox83.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox83.Name = "PictureBox83"
        Me.PictureBox83.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox83.TabIndex = 67
        Me.PictureBox83.Visible = False
        '
        'PictureBox84
        '
        Me.PictureBox84.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox84.Name = "PictureBox84"
        Me.PictureBox84.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox84.TabIndex = 68
        Me.PictureBox84.Visible = False
        '
        'PictureBox85
        '
        Me.PictureBox85.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox85.Name = "PictureBox85"
        Me.PictureBox85.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox85.TabIndex = 69
        Me.PictureBox85.Visible = False
        '
        'PictureBox63
        '
        Me.PictureBox63.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox63.Name = "PictureBox63"
        Me.PictureBox63.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox63.TabIndex = 70
        Me.PictureBox63.Visible = False
        '
        'PictureBox64
        '
        Me.PictureBox64.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox64.Name = "PictureBox64"
        Me.PictureBox64.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox64.TabIndex = 71
        Me.PictureBox64.Visible = False
        '
        'PictureBox65
        '
        Me.PictureBox65.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox65.Name = "PictureBox65"
        Me.PictureBox65.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox65.TabIndex = 72
        Me.PictureBox65.Visible = False
        '
        'PictureBox66
        '
        Me.PictureBox66.Location = New System.Drawing.Point(250, 4)
        Me.PictureBox66.Name = "PictureBox66"
        Me.PictureBox66.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox66.TabIndex = 73
        Me.PictureBox66.Visible = False
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(6, 386)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.TabIndex = 3
        Me.CheckBox18.Text = ""
        Me.CheckBox18.Visible = False
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(6, 390)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox8.TabIndex = 4
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(60, 390)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(236, 26)
        Me.Button31.TabIndex = 5
        Me.Button31.Text = "IMPOSTA COME CASSA BASE"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(60, 420)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(236, 26)
        Me.Button40.TabIndex = 6
        Me.Button40.Text = "ISTRUZIONI"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(6, 452)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(290, 60)
        Me.Label56.TabIndex = 7
        Me.Label56.Text = ""
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(6, 514)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(290, 150)
        Me.Label58.TabIndex = 8
        Me.Label58.Text = ""
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(310, 10)
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 9
        Me.Label57.Text = "File esportato dal registratore di cassa"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(310, 28)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(560, 20)
        Me.TextBox50.TabIndex = 10
        Me.TextBox50.ReadOnly = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(875, 26)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(170, 24)
        Me.Button22.TabIndex = 11
        Me.Button22.Text = "SELEZIONA FILE"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(1050, 26)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(196, 24)
        Me.Button24.TabIndex = 12
        Me.Button24.Text = "IMPORTA I DATI DAL FILE"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(310, 54)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(936, 12)
        Me.ProgressBar1.TabIndex = 13
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.Label59)
        Me.Panel19.Controls.Add(Me.RadioButton12)
        Me.Panel19.Controls.Add(Me.DateTimePicker4)
        Me.Panel19.Controls.Add(Me.Label61)
        Me.Panel19.Controls.Add(Me.DateTimePicker7)
        Me.Panel19.Controls.Add(Me.RadioButton13)
        Me.Panel19.Controls.Add(Me.NumericUpDown4)
        Me.Panel19.Controls.Add(Me.RadioButton14)
        Me.Panel19.Location = New System.Drawing.Point(310, 72)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(300, 76)
        Me.Panel19.TabIndex = 14
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(4, 4)
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Periodo"
        '
        'RadioButton12
        '
        Me.RadioButton12.Location = New System.Drawing.Point(4, 26)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(62, 20)
        Me.RadioButton12.TabIndex = 1
        Me.RadioButton12.Text = "Dal"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(70, 24)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(95, 20)
        Me.DateTimePicker4.TabIndex = 2
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(172, 28)
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 3
        Me.Label61.Text = "al"
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Location = New System.Drawing.Point(196, 24)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(95, 20)
        Me.DateTimePicker7.TabIndex = 4
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'RadioButton13
        '
        Me.RadioButton13.Location = New System.Drawing.Point(4, 50)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(74, 20)
        Me.RadioButton13.TabIndex = 5
        Me.RadioButton13.Text = "Anno"
        Me.RadioButton13.Checked = True
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(80, 48)
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(70, 20)
        Me.NumericUpDown4.TabIndex = 6
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown4.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'RadioButton14
        '
        Me.RadioButton14.Location = New System.Drawing.Point(180, 50)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton14.TabIndex = 7
        Me.RadioButton14.Text = "Tutti"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.CheckBox42)
        Me.Panel18.Controls.Add(Me.RadioButton10)
        Me.Panel18.Controls.Add(Me.TextBox52)
        Me.Panel18.Controls.Add(Me.RadioButton11)
        Me.Panel18.Controls.Add(Me.CheckBox43)
        Me.Panel18.Location = New System.Drawing.Point(615, 72)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(250, 76)
        Me.Panel18.TabIndex = 15
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.TabIndex = 0
        Me.CheckBox42.Text = "Filtra per Codice Fiscale"
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.Location = New System.Drawing.Point(4, 26)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(70, 20)
        Me.RadioButton10.TabIndex = 1
        Me.RadioButton10.Text = "C.F."
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(80, 24)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(160, 20)
        Me.TextBox52.TabIndex = 2
        Me.TextBox52.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'RadioButton11
        '
        Me.RadioButton11.Location = New System.Drawing.Point(4, 50)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(90, 20)
        Me.RadioButton11.TabIndex = 3
        Me.RadioButton11.Text = "Tutti"
        Me.RadioButton11.Checked = True
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Location = New System.Drawing.Point(110, 50)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.TabIndex = 4
        Me.CheckBox43.Text = "Solo C.F. errati"
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Label1)
        Me.Panel17.Controls.Add(Me.CheckBox11)
        Me.Panel17.Controls.Add(Me.CheckBox14)
        Me.Panel17.Location = New System.Drawing.Point(870, 72)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(180, 76)
        Me.Panel17.TabIndex = 16
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Documenti"
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(4, 26)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 1
        Me.CheckBox11.Text = "Inoltrati"
        Me.CheckBox11.Checked = True
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(4, 50)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.TabIndex = 2
        Me.CheckBox14.Text = "Da Inoltrare"
        Me.CheckBox14.Checked = True
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.CheckBox19)
        Me.Panel16.Controls.Add(Me.TextBox64)
        Me.Panel16.Controls.Add(Me.CheckBox20)
        Me.Panel16.Controls.Add(Me.TextBox67)
        Me.Panel16.Controls.Add(Me.CheckBox33)
        Me.Panel16.Controls.Add(Me.NumericUpDown7)
        Me.Panel16.Location = New System.Drawing.Point(1055, 72)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(191, 76)
        Me.Panel16.TabIndex = 17
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.TabIndex = 0
        Me.CheckBox19.Text = "N° Doc."
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(90, 2)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(95, 20)
        Me.TextBox64.TabIndex = 1
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(4, 28)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.TabIndex = 2
        Me.CheckBox20.Text = "Dispositivo"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(90, 26)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(95, 20)
        Me.TextBox67.TabIndex = 3
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(4, 52)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.TabIndex = 4
        Me.CheckBox33.Text = "Importo"
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.Location = New System.Drawing.Point(90, 50)
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(95, 20)
        Me.NumericUpDown7.TabIndex = 5
        Me.NumericUpDown7.DecimalPlaces = 2
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(310, 152)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(220, 26)
        Me.Button25.TabIndex = 18
        Me.Button25.Text = "CERCA / AGGIORNA ELENCO"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'DataGridView6
        '
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.Column9, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.Column16, Me.DataGridViewTextBoxColumn30})
        Me.DataGridView6.Location = New System.Drawing.Point(310, 182)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.Size = New System.Drawing.Size(936, 250)
        Me.DataGridView6.TabIndex = 19
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.AllowUserToDeleteRows = False
        Me.DataGridView6.ReadOnly = True
        Me.DataGridView6.RowHeadersVisible = False
        Me.DataGridView6.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView6.BackgroundColor = System.Drawing.Color.White
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn21.Width = 40
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.HeaderText = "Codice Fiscale"
        Me.DataGridViewTextBoxColumn22.Width = 130
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn23.Width = 80
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.HeaderText = "N° Documento"
        Me.DataGridViewTextBoxColumn24.Width = 90
        '
        'Column9
        '
        Me.Column9.Name = "Column9"
        Me.Column9.HeaderText = "Dispositivo"
        Me.Column9.Width = 70
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.HeaderText = "Importo"
        Me.DataGridViewTextBoxColumn28.Width = 70
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.HeaderText = "Stato"
        Me.DataGridViewTextBoxColumn25.Width = 90
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.HeaderText = "Data Invio"
        Me.DataGridViewTextBoxColumn26.Width = 80
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.HeaderText = "Protocollo"
        Me.DataGridViewTextBoxColumn27.Width = 130
        '
        'Column16
        '
        Me.Column16.Name = "Column16"
        Me.Column16.HeaderText = "Esito"
        Me.Column16.Width = 120
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.HeaderText = ""
        Me.DataGridViewTextBoxColumn30.Width = 20
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.Label2)
        Me.Panel31.Controls.Add(Me.TextBox55)
        Me.Panel31.Controls.Add(Me.TextBox56)
        Me.Panel31.Controls.Add(Me.Label74)
        Me.Panel31.Controls.Add(Me.TextBox63)
        Me.Panel31.Controls.Add(Me.Button39)
        Me.Panel31.Controls.Add(Me.Label75)
        Me.Panel31.Controls.Add(Me.DateTimePicker6)
        Me.Panel31.Controls.Add(Me.Label76)
        Me.Panel31.Controls.Add(Me.TextBox65)
        Me.Panel31.Controls.Add(Me.Label77)
        Me.Panel31.Controls.Add(Me.TextBox66)
        Me.Panel31.Controls.Add(Me.Label78)
        Me.Panel31.Controls.Add(Me.NumericUpDown6)
        Me.Panel31.Controls.Add(Me.Button37)
        Me.Panel31.Controls.Add(Me.Button38)
        Me.Panel31.Location = New System.Drawing.Point(310, 438)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(620, 92)
        Me.Panel31.TabIndex = 20
        Me.Panel31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ID"
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(30, 4)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(50, 20)
        Me.TextBox55.TabIndex = 1
        Me.TextBox55.ReadOnly = True
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(86, 4)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(526, 20)
        Me.TextBox56.TabIndex = 2
        Me.TextBox56.ReadOnly = True
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(4, 33)
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 3
        Me.Label74.Text = "Codice Fiscale"
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(96, 30)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(150, 20)
        Me.TextBox63.TabIndex = 4
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(250, 28)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(110, 24)
        Me.Button39.TabIndex = 5
        Me.Button39.Text = "VERIFICA C.F."
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(370, 33)
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 6
        Me.Label75.Text = "Data"
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Location = New System.Drawing.Point(406, 30)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker6.TabIndex = 7
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(4, 63)
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 8
        Me.Label76.Text = "N° Documento"
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(96, 60)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(80, 20)
        Me.TextBox65.TabIndex = 9
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(182, 63)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 10
        Me.Label77.Text = "Dispositivo"
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(250, 60)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(50, 20)
        Me.TextBox66.TabIndex = 11
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(306, 63)
        Me.Label78.Name = "Label78"
        Me.Label78.TabIndex = 12
        Me.Label78.Text = "Importo €"
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.Location = New System.Drawing.Point(370, 60)
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(90, 20)
        Me.NumericUpDown6.TabIndex = 13
        Me.NumericUpDown6.DecimalPlaces = 2
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(522, 28)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(90, 24)
        Me.Button37.TabIndex = 14
        Me.Button37.Text = "MODIFICA"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(522, 58)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(90, 24)
        Me.Button38.TabIndex = 15
        Me.Button38.Text = "ELIMINA"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.Label3)
        Me.Panel30.Controls.Add(Me.RadioButton22)
        Me.Panel30.Controls.Add(Me.RadioButton23)
        Me.Panel30.Controls.Add(Me.Button29)
        Me.Panel30.Location = New System.Drawing.Point(935, 438)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(311, 92)
        Me.Panel30.TabIndex = 21
        Me.Panel30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Stato del documento selezionato"
        '
        'RadioButton22
        '
        Me.RadioButton22.Location = New System.Drawing.Point(4, 28)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton22.TabIndex = 1
        Me.RadioButton22.Text = "Inoltrato"
        Me.RadioButton22.UseVisualStyleBackColor = True
        '
        'RadioButton23
        '
        Me.RadioButton23.Location = New System.Drawing.Point(110, 28)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(110, 20)
        Me.RadioButton23.TabIndex = 2
        Me.RadioButton23.Text = "Da Inoltrare"
        Me.RadioButton23.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(4, 56)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(140, 26)
        Me.Button29.TabIndex = 3
        Me.Button29.Text = "SALVA STATO"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.Label92)
        Me.Panel39.Controls.Add(Me.TextBox75)
        Me.Panel39.Controls.Add(Me.Button50)
        Me.Panel39.Controls.Add(Me.PictureBox52)
        Me.Panel39.Location = New System.Drawing.Point(310, 536)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(300, 62)
        Me.Panel39.TabIndex = 22
        Me.Panel39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(4, 4)
        Me.Label92.Name = "Label92"
        Me.Label92.TabIndex = 0
        Me.Label92.Text = "Dispositivo per tutti i documenti da inoltrare"
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(4, 30)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(60, 20)
        Me.TextBox75.TabIndex = 1
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(70, 28)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(180, 24)
        Me.Button50.TabIndex = 2
        Me.Button50.Text = "IMPOSTA DISPOSITIVO"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'PictureBox52
        '
        Me.PictureBox52.Location = New System.Drawing.Point(256, 30)
        Me.PictureBox52.Name = "PictureBox52"
        Me.PictureBox52.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox52.TabIndex = 3
        Me.PictureBox52.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox52.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel50
        '
        Me.Panel50.Controls.Add(Me.Label105)
        Me.Panel50.Controls.Add(Me.TextBox82)
        Me.Panel50.Controls.Add(Me.Button63)
        Me.Panel50.Controls.Add(Me.Button65)
        Me.Panel50.Controls.Add(Me.Button66)
        Me.Panel50.Controls.Add(Me.PictureBox77)
        Me.Panel50.Location = New System.Drawing.Point(615, 536)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(380, 62)
        Me.Panel50.TabIndex = 23
        Me.Panel50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(4, 4)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 0
        Me.Label105.Text = "Testo da aggiungere o togliere ai N° Documento"
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(4, 30)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(70, 20)
        Me.TextBox82.TabIndex = 1
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(80, 28)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(90, 24)
        Me.Button63.TabIndex = 2
        Me.Button63.Text = "PREFISSO"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(174, 28)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(90, 24)
        Me.Button65.TabIndex = 3
        Me.Button65.Text = "SUFFISSO"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(268, 28)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(80, 24)
        Me.Button66.TabIndex = 4
        Me.Button66.Text = "RIMUOVI"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'PictureBox77
        '
        Me.PictureBox77.Location = New System.Drawing.Point(352, 30)
        Me.PictureBox77.Name = "PictureBox77"
        Me.PictureBox77.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox77.TabIndex = 5
        Me.PictureBox77.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox77.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel42
        '
        Me.Panel42.Controls.Add(Me.Button51)
        Me.Panel42.Controls.Add(Me.PictureBox53)
        Me.Panel42.Location = New System.Drawing.Point(1000, 536)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(246, 62)
        Me.Panel42.TabIndex = 24
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(4, 16)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(210, 28)
        Me.Button51.TabIndex = 0
        Me.Button51.Text = "ELIMINA TUTTI DA INOLTRARE"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'PictureBox53
        '
        Me.PictureBox53.Location = New System.Drawing.Point(218, 20)
        Me.PictureBox53.Name = "PictureBox53"
        Me.PictureBox53.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox53.TabIndex = 1
        Me.PictureBox53.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox53.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.Button47)
        Me.Panel40.Controls.Add(Me.Button1)
        Me.Panel40.Controls.Add(Me.PictureBox1)
        Me.Panel40.Controls.Add(Me.Button2)
        Me.Panel40.Controls.Add(Me.PictureBox87)
        Me.Panel40.Controls.Add(Me.Button52)
        Me.Panel40.Location = New System.Drawing.Point(310, 604)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(636, 62)
        Me.Panel40.TabIndex = 25
        Me.Panel40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(4, 16)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(160, 28)
        Me.Button47.TabIndex = 0
        Me.Button47.Text = "ESPORTA ELENCO XLS"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(172, 16)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(200, 28)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "SEGNA TUTTI COME INOLTRATI"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(376, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(402, 16)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(200, 28)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "SEGNA TUTTI DA INOLTRARE"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox87
        '
        Me.PictureBox87.Location = New System.Drawing.Point(606, 20)
        Me.PictureBox87.Name = "PictureBox87"
        Me.PictureBox87.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox87.TabIndex = 4
        Me.PictureBox87.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox87.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(0, 0)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(10, 10)
        Me.Button52.TabIndex = 5
        Me.Button52.Visible = False
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Label62)
        Me.Panel20.Controls.Add(Me.TextBox54)
        Me.Panel20.Controls.Add(Me.Label67)
        Me.Panel20.Controls.Add(Me.TextBox58)
        Me.Panel20.Controls.Add(Me.Label66)
        Me.Panel20.Controls.Add(Me.TextBox57)
        Me.Panel20.Controls.Add(Me.Button30)
        Me.Panel20.Controls.Add(Me.Button27)
        Me.Panel20.Location = New System.Drawing.Point(950, 604)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(296, 126)
        Me.Panel20.TabIndex = 26
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(4, 7)
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 0
        Me.Label62.Text = "Protocollo"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(70, 4)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(220, 20)
        Me.TextBox54.TabIndex = 1
        Me.TextBox54.ReadOnly = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(4, 35)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 2
        Me.Label67.Text = "Esito"
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(70, 32)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(220, 20)
        Me.TextBox58.TabIndex = 3
        Me.TextBox58.ReadOnly = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(0, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 4
        Me.Label66.Text = ""
        Me.Label66.Visible = False
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(0, 0)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(10, 10)
        Me.TextBox57.TabIndex = 5
        Me.TextBox57.Visible = False
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(4, 60)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(286, 28)
        Me.Button30.TabIndex = 6
        Me.Button30.Text = "RICHIEDI ESITO"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(4, 92)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(286, 28)
        Me.Button27.TabIndex = 7
        Me.Button27.Text = "RICHIEDI RICEVUTA PDF"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.Button23)
        Me.Panel32.Controls.Add(Me.ProgressBar2)
        Me.Panel32.Location = New System.Drawing.Point(310, 670)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(300, 60)
        Me.Panel32.TabIndex = 27
        Me.Panel32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(4, 4)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(290, 34)
        Me.Button23.TabIndex = 0
        Me.Button23.Text = "INVIA TUTTI I DOCUMENTI DA INOLTRARE"
        Me.Button23.BackColor = System.Drawing.Color.Yellow
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(4, 42)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(290, 12)
        Me.ProgressBar2.TabIndex = 1
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.Button67)
        Me.Panel33.Controls.Add(Me.PictureBox89)
        Me.Panel33.Controls.Add(Me.Button68)
        Me.Panel33.Controls.Add(Me.PictureBox88)
        Me.Panel33.Controls.Add(Me.ProgressBar7)
        Me.Panel33.Location = New System.Drawing.Point(615, 670)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(331, 60)
        Me.Panel33.TabIndex = 28
        Me.Panel33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(4, 4)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(140, 28)
        Me.Button67.TabIndex = 0
        Me.Button67.Text = "SCARICA TUTTI I PDF"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'PictureBox89
        '
        Me.PictureBox89.Location = New System.Drawing.Point(148, 8)
        Me.PictureBox89.Name = "PictureBox89"
        Me.PictureBox89.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox89.TabIndex = 1
        Me.PictureBox89.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox89.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(174, 4)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(126, 28)
        Me.Button68.TabIndex = 2
        Me.Button68.Text = "RICHIEDI ESITI"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'PictureBox88
        '
        Me.PictureBox88.Location = New System.Drawing.Point(304, 8)
        Me.PictureBox88.Name = "PictureBox88"
        Me.PictureBox88.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox88.TabIndex = 3
        Me.PictureBox88.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox88.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(4, 40)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(320, 12)
        Me.ProgressBar7.TabIndex = 4
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(10, 10)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(420, 700)
        Me.TextBox51.TabIndex = 0
        Me.TextBox51.Multiline = True
        Me.TextBox51.ReadOnly = True
        Me.TextBox51.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox51.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.TextBox51.BackColor = System.Drawing.Color.White
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(10, 10)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(800, 700)
        Me.TextBox53.TabIndex = 0
        Me.TextBox53.Multiline = True
        Me.TextBox53.ReadOnly = True
        Me.TextBox53.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox53.WordWrap = False
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(820, 10)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(200, 40)
        Me.Button26.TabIndex = 1
        Me.Button26.Text = "ESPORTA FILE XML"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'OpenFileDialog3
        '
        '
        'FolderBrowserDialog1
        '
        '
        'FolderBrowserDialog2
        '
        '
        'Timer3
        '
        '
        'Timer4
        '
        '
        'BackgroundWorker1
        '
        '
        'BackgroundWorker2STS
        '
        '
        'SistemaTSRegistratoreCassa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1262, 760)
        Me.Controls.Add(Me.TabControl4)
        Me.Name = "SistemaTSRegistratoreCassa"
        Me.Text = "Sistema TS - Invio da Registratore di Cassa"
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel50.ResumeLayout(False)
        Me.Panel50.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        Me.TabControl4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
