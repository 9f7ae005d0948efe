<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NuovoVolantino
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Dim PanelGruppo1 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Dim PanelGruppo2 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DataGridView7 = New System.Windows.Forms.DataGridView()
        Me.DataGridView8 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn46 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn55 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn78 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn79 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn117 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn118 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn119 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn120 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn121 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn122 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn123 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn124 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn125 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn126 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn127 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn128 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn129 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn130 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn131 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn132 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn133 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn134 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn135 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn136 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn137 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn138 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker8 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker9 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker11 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker12 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker13 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker14 = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument3 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument4 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintPreviewDialog2 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintPreviewDialog3 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintPreviewDialog4 = New System.Windows.Forms.PrintPreviewDialog()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.TextBox79 = New System.Windows.Forms.TextBox()
        Me.TextBox80 = New System.Windows.Forms.TextBox()
        Me.TextBox81 = New System.Windows.Forms.TextBox()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.TextBox83 = New System.Windows.Forms.TextBox()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.TextBox90 = New System.Windows.Forms.TextBox()
        Me.TextBox92 = New System.Windows.Forms.TextBox()
        Me.TextBox93 = New System.Windows.Forms.TextBox()
        Me.TextBox94 = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Location = New System.Drawing.Point(0, 4)
        Me.RadioButton1.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton1.Text = "3 per pagina"
        Me.RadioButton1.AutoSize = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Location = New System.Drawing.Point(0, 60)
        Me.RadioButton2.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton2.Text = "10 per pagina, orizzontale"
        Me.RadioButton2.AutoSize = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton3.Location = New System.Drawing.Point(0, 32)
        Me.RadioButton3.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton3.Text = "8 per pagina"
        Me.RadioButton3.AutoSize = False
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.TabIndex = 3
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.RadioButton9.Location = New System.Drawing.Point(0, 88)
        Me.RadioButton9.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton9.Text = "1 per pagina, orizzontale"
        Me.RadioButton9.AutoSize = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.RadioButton4.Location = New System.Drawing.Point(0, 4)
        Me.RadioButton4.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton4.Text = "Sfondo 1"
        Me.RadioButton4.AutoSize = False
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 1
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.RadioButton5.Location = New System.Drawing.Point(0, 32)
        Me.RadioButton5.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton5.Text = "Sfondo 2"
        Me.RadioButton5.AutoSize = False
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 2
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.RadioButton6.Location = New System.Drawing.Point(0, 60)
        Me.RadioButton6.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton6.Text = "Sfondo 3"
        Me.RadioButton6.AutoSize = False
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 3
        Me.RadioButton7.UseVisualStyleBackColor = True
        Me.RadioButton7.Location = New System.Drawing.Point(0, 88)
        Me.RadioButton7.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton7.Text = "Sfondo 4"
        Me.RadioButton7.AutoSize = False
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 4
        Me.RadioButton8.UseVisualStyleBackColor = True
        Me.RadioButton8.Location = New System.Drawing.Point(0, 116)
        Me.RadioButton8.Size = New System.Drawing.Size(200, 22)
        Me.RadioButton8.Text = "Sfondo personalizzato"
        Me.RadioButton8.AutoSize = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 0
        Me.Label10.Location = New System.Drawing.Point(10, 13)
        Me.Label10.Text = "Cerca offerta:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 1
        Me.Label11.Location = New System.Drawing.Point(10, 23)
        Me.Label11.Text = "Protocollo:"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 2
        Me.Label50.Location = New System.Drawing.Point(10, 50)
        Me.Label50.Text = "Nome:"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 3
        Me.Label51.Location = New System.Drawing.Point(10, 77)
        Me.Label51.Text = "Codice:"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 4
        Me.Label52.Location = New System.Drawing.Point(10, 104)
        Me.Label52.Text = "Titolo:"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Name = "Label53"
        Me.Label53.TabIndex = 5
        Me.Label53.Location = New System.Drawing.Point(10, 131)
        Me.Label53.Text = "Data:"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Name = "Label54"
        Me.Label54.TabIndex = 6
        Me.Label54.Location = New System.Drawing.Point(220, 131)
        Me.Label54.Text = "Valido fino al:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Name = "Label55"
        Me.Label55.TabIndex = 7
        Me.Label55.Location = New System.Drawing.Point(10, 158)
        Me.Label55.Text = "Note:"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Name = "Label56"
        Me.Label56.TabIndex = 8
        Me.Label56.Location = New System.Drawing.Point(10, 26)
        Me.Label56.Text = "Titolo:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 9
        Me.Label57.Location = New System.Drawing.Point(10, 55)
        Me.Label57.Text = "Descrizione:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Name = "Label58"
        Me.Label58.TabIndex = 10
        Me.Label58.Location = New System.Drawing.Point(10, 84)
        Me.Label58.Text = "Codice:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 11
        Me.Label59.Location = New System.Drawing.Point(10, 113)
        Me.Label59.Text = "Marca:"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Name = "Label60"
        Me.Label60.TabIndex = 12
        Me.Label60.Location = New System.Drawing.Point(10, 142)
        Me.Label60.Text = "Dimensioni:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 13
        Me.Label61.Location = New System.Drawing.Point(10, 171)
        Me.Label61.Text = "Confezione:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 14
        Me.Label62.Location = New System.Drawing.Point(10, 200)
        Me.Label62.Text = "Prezzo:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Name = "Label63"
        Me.Label63.TabIndex = 15
        Me.Label63.Location = New System.Drawing.Point(265, 26)
        Me.Label63.Text = "Descrizione 2:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Name = "Label64"
        Me.Label64.TabIndex = 16
        Me.Label64.Location = New System.Drawing.Point(265, 55)
        Me.Label64.Text = "Codice 2:"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Name = "Label65"
        Me.Label65.TabIndex = 17
        Me.Label65.Location = New System.Drawing.Point(265, 84)
        Me.Label65.Text = "Marca 2:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 18
        Me.Label66.Location = New System.Drawing.Point(265, 113)
        Me.Label66.Text = "Dimensioni 2:"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 19
        Me.Label67.Location = New System.Drawing.Point(265, 142)
        Me.Label67.Text = "Confezione 2:"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Name = "Label68"
        Me.Label68.TabIndex = 20
        Me.Label68.Location = New System.Drawing.Point(265, 171)
        Me.Label68.Text = "Prezzo 2:"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Name = "Label69"
        Me.Label69.TabIndex = 21
        Me.Label69.Location = New System.Drawing.Point(265, 200)
        Me.Label69.Text = "Immagine:"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Name = "Label70"
        Me.Label70.TabIndex = 22
        Me.Label70.Location = New System.Drawing.Point(520, 26)
        Me.Label70.Text = "Descrizione 3:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Name = "Label71"
        Me.Label71.TabIndex = 23
        Me.Label71.Location = New System.Drawing.Point(520, 55)
        Me.Label71.Text = "Codice 3:"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Name = "Label72"
        Me.Label72.TabIndex = 24
        Me.Label72.Location = New System.Drawing.Point(520, 84)
        Me.Label72.Text = "Marca 3:"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Name = "Label73"
        Me.Label73.TabIndex = 25
        Me.Label73.Location = New System.Drawing.Point(520, 113)
        Me.Label73.Text = "Dimensioni 3:"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 26
        Me.Label74.Location = New System.Drawing.Point(520, 142)
        Me.Label74.Text = "Confezione 3:"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 27
        Me.Label75.Location = New System.Drawing.Point(520, 171)
        Me.Label75.Text = "Prezzo 3:"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 28
        Me.Label76.Location = New System.Drawing.Point(520, 200)
        Me.Label76.Text = "Note:"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 29
        Me.Label77.Location = New System.Drawing.Point(10, 23)
        Me.Label77.Text = "ID:"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Name = "Label78"
        Me.Label78.TabIndex = 30
        Me.Label78.Location = New System.Drawing.Point(10, 51)
        Me.Label78.Text = "Protocollo:"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Name = "Label79"
        Me.Label79.TabIndex = 31
        Me.Label79.Location = New System.Drawing.Point(10, 79)
        Me.Label79.Text = "Nome:"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Name = "Label80"
        Me.Label80.TabIndex = 32
        Me.Label80.Location = New System.Drawing.Point(10, 107)
        Me.Label80.Text = "Codice:"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Name = "Label81"
        Me.Label81.TabIndex = 33
        Me.Label81.Location = New System.Drawing.Point(10, 135)
        Me.Label81.Text = "Titolo:"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Name = "Label82"
        Me.Label82.TabIndex = 34
        Me.Label82.Location = New System.Drawing.Point(10, 163)
        Me.Label82.Text = "Data:"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Name = "Label83"
        Me.Label83.TabIndex = 35
        Me.Label83.Location = New System.Drawing.Point(10, 191)
        Me.Label83.Text = "Valido fino al:"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Name = "Label84"
        Me.Label84.TabIndex = 36
        Me.Label84.Location = New System.Drawing.Point(10, 219)
        Me.Label84.Text = "Note:"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Name = "Label85"
        Me.Label85.TabIndex = 37
        Me.Label85.Location = New System.Drawing.Point(420, 13)
        Me.Label85.Text = "Valido fino al:"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Name = "Label86"
        Me.Label86.TabIndex = 38
        Me.Label86.Location = New System.Drawing.Point(420, 45)
        Me.Label86.Text = "Impaginazione:"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Name = "Label87"
        Me.Label87.TabIndex = 39
        Me.Label87.Location = New System.Drawing.Point(420, 175)
        Me.Label87.Text = "Sfondo (1 per pagina):"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Name = "Label88"
        Me.Label88.TabIndex = 40
        Me.Label88.Text = "Label88"
        Me.Label88.Location = New System.Drawing.Point(0, 0)
        Me.Label88.Visible = False
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Name = "Label89"
        Me.Label89.TabIndex = 41
        Me.Label89.Text = "Label89"
        Me.Label89.Location = New System.Drawing.Point(0, 0)
        Me.Label89.Visible = False
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Name = "Label90"
        Me.Label90.TabIndex = 42
        Me.Label90.Text = "Label90"
        Me.Label90.Location = New System.Drawing.Point(0, 0)
        Me.Label90.Visible = False
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Name = "Label91"
        Me.Label91.TabIndex = 43
        Me.Label91.Text = "Label91"
        Me.Label91.Location = New System.Drawing.Point(0, 0)
        Me.Label91.Visible = False
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Name = "Label92"
        Me.Label92.TabIndex = 44
        Me.Label92.Text = "Label92"
        Me.Label92.Location = New System.Drawing.Point(0, 0)
        Me.Label92.Visible = False
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Name = "Label109"
        Me.Label109.TabIndex = 45
        Me.Label109.Text = "Label109"
        Me.Label109.Location = New System.Drawing.Point(0, 0)
        Me.Label109.Visible = False
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Name = "Label110"
        Me.Label110.TabIndex = 46
        Me.Label110.Text = "Label110"
        Me.Label110.Location = New System.Drawing.Point(0, 0)
        Me.Label110.Visible = False
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Name = "Label111"
        Me.Label111.TabIndex = 47
        Me.Label111.Text = "Label111"
        Me.Label111.Location = New System.Drawing.Point(0, 0)
        Me.Label111.Visible = False
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Name = "Label112"
        Me.Label112.TabIndex = 48
        Me.Label112.Text = "Label112"
        Me.Label112.Location = New System.Drawing.Point(0, 0)
        Me.Label112.Visible = False
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Name = "Label113"
        Me.Label113.TabIndex = 49
        Me.Label113.Text = "Label113"
        Me.Label113.Location = New System.Drawing.Point(0, 0)
        Me.Label113.Visible = False
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Name = "Label114"
        Me.Label114.TabIndex = 50
        Me.Label114.Text = "Label114"
        Me.Label114.Location = New System.Drawing.Point(0, 0)
        Me.Label114.Visible = False
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Name = "Label115"
        Me.Label115.TabIndex = 51
        Me.Label115.Text = "Label115"
        Me.Label115.Location = New System.Drawing.Point(0, 0)
        Me.Label115.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 52
        Me.TextBox1.Location = New System.Drawing.Point(100, 10)
        Me.TextBox1.Size = New System.Drawing.Size(190, 20)
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 53
        Me.TextBox2.Location = New System.Drawing.Point(100, 20)
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.ReadOnly = True
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 54
        Me.TextBox3.Location = New System.Drawing.Point(100, 47)
        Me.TextBox3.Size = New System.Drawing.Size(310, 20)
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 55
        Me.TextBox4.Location = New System.Drawing.Point(100, 74)
        Me.TextBox4.Size = New System.Drawing.Size(150, 20)
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 56
        Me.TextBox5.Location = New System.Drawing.Point(100, 155)
        Me.TextBox5.Size = New System.Drawing.Size(310, 30)
        Me.TextBox5.Multiline = True
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 57
        Me.TextBox6.Location = New System.Drawing.Point(95, 23)
        Me.TextBox6.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 58
        Me.TextBox7.Location = New System.Drawing.Point(95, 52)
        Me.TextBox7.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox8
        '
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(140, 20)
        Me.TextBox8.TabIndex = 59
        Me.TextBox8.Location = New System.Drawing.Point(0, 0)
        Me.TextBox8.Visible = False
        '
        'TextBox14
        '
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.TabIndex = 60
        Me.TextBox14.Location = New System.Drawing.Point(100, 101)
        Me.TextBox14.Size = New System.Drawing.Size(310, 20)
        '
        'TextBox15
        '
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.TabIndex = 61
        Me.TextBox15.Location = New System.Drawing.Point(95, 81)
        Me.TextBox15.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox16
        '
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.TabIndex = 62
        Me.TextBox16.Location = New System.Drawing.Point(95, 110)
        Me.TextBox16.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox17
        '
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.TabIndex = 63
        Me.TextBox17.Location = New System.Drawing.Point(95, 139)
        Me.TextBox17.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox18
        '
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.TabIndex = 64
        Me.TextBox18.Location = New System.Drawing.Point(95, 168)
        Me.TextBox18.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox19
        '
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.TabIndex = 65
        Me.TextBox19.Location = New System.Drawing.Point(95, 197)
        Me.TextBox19.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox20
        '
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.TabIndex = 66
        Me.TextBox20.Location = New System.Drawing.Point(350, 168)
        Me.TextBox20.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox21
        '
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.TabIndex = 67
        Me.TextBox21.Location = New System.Drawing.Point(350, 139)
        Me.TextBox21.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox22
        '
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.TabIndex = 68
        Me.TextBox22.Location = New System.Drawing.Point(350, 110)
        Me.TextBox22.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox23
        '
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.TabIndex = 69
        Me.TextBox23.Location = New System.Drawing.Point(350, 81)
        Me.TextBox23.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox24
        '
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.TabIndex = 70
        Me.TextBox24.Location = New System.Drawing.Point(350, 52)
        Me.TextBox24.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox25
        '
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.TabIndex = 71
        Me.TextBox25.Location = New System.Drawing.Point(350, 23)
        Me.TextBox25.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox26
        '
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.TabIndex = 72
        Me.TextBox26.Location = New System.Drawing.Point(605, 168)
        Me.TextBox26.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox27
        '
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.TabIndex = 73
        Me.TextBox27.Location = New System.Drawing.Point(605, 139)
        Me.TextBox27.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox28
        '
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.TabIndex = 74
        Me.TextBox28.Location = New System.Drawing.Point(605, 110)
        Me.TextBox28.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox29
        '
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.TabIndex = 75
        Me.TextBox29.Location = New System.Drawing.Point(605, 81)
        Me.TextBox29.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox30
        '
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.TabIndex = 76
        Me.TextBox30.Location = New System.Drawing.Point(605, 52)
        Me.TextBox30.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox31
        '
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.TabIndex = 77
        Me.TextBox31.Location = New System.Drawing.Point(605, 23)
        Me.TextBox31.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox44
        '
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(140, 20)
        Me.TextBox44.TabIndex = 78
        Me.TextBox44.Location = New System.Drawing.Point(0, 0)
        Me.TextBox44.Visible = False
        '
        'TextBox45
        '
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(140, 20)
        Me.TextBox45.TabIndex = 79
        Me.TextBox45.Location = New System.Drawing.Point(0, 0)
        Me.TextBox45.Visible = False
        '
        'TextBox46
        '
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(140, 20)
        Me.TextBox46.TabIndex = 80
        Me.TextBox46.Location = New System.Drawing.Point(0, 0)
        Me.TextBox46.Visible = False
        '
        'TextBox47
        '
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(140, 20)
        Me.TextBox47.TabIndex = 81
        Me.TextBox47.Location = New System.Drawing.Point(0, 0)
        Me.TextBox47.Visible = False
        '
        'TextBox48
        '
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(140, 20)
        Me.TextBox48.TabIndex = 82
        Me.TextBox48.Location = New System.Drawing.Point(0, 0)
        Me.TextBox48.Visible = False
        '
        'TextBox49
        '
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(140, 20)
        Me.TextBox49.TabIndex = 83
        Me.TextBox49.Location = New System.Drawing.Point(0, 0)
        Me.TextBox49.Visible = False
        '
        'TextBox50
        '
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(140, 20)
        Me.TextBox50.TabIndex = 84
        Me.TextBox50.Location = New System.Drawing.Point(0, 0)
        Me.TextBox50.Visible = False
        '
        'TextBox51
        '
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(140, 20)
        Me.TextBox51.TabIndex = 85
        Me.TextBox51.Location = New System.Drawing.Point(0, 0)
        Me.TextBox51.Visible = False
        '
        'TextBox52
        '
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(140, 20)
        Me.TextBox52.TabIndex = 86
        Me.TextBox52.Location = New System.Drawing.Point(0, 0)
        Me.TextBox52.Visible = False
        '
        'TextBox53
        '
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(140, 20)
        Me.TextBox53.TabIndex = 87
        Me.TextBox53.Location = New System.Drawing.Point(0, 0)
        Me.TextBox53.Visible = False
        '
        'TextBox54
        '
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(140, 20)
        Me.TextBox54.TabIndex = 88
        Me.TextBox54.Location = New System.Drawing.Point(0, 0)
        Me.TextBox54.Visible = False
        '
        'TextBox55
        '
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(140, 20)
        Me.TextBox55.TabIndex = 89
        Me.TextBox55.Location = New System.Drawing.Point(0, 0)
        Me.TextBox55.Visible = False
        '
        'TextBox56
        '
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(140, 20)
        Me.TextBox56.TabIndex = 90
        Me.TextBox56.Location = New System.Drawing.Point(0, 0)
        Me.TextBox56.Visible = False
        '
        'TextBox57
        '
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(140, 20)
        Me.TextBox57.TabIndex = 91
        Me.TextBox57.Location = New System.Drawing.Point(0, 0)
        Me.TextBox57.Visible = False
        '
        'TextBox58
        '
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(140, 20)
        Me.TextBox58.TabIndex = 92
        Me.TextBox58.Location = New System.Drawing.Point(0, 0)
        Me.TextBox58.Visible = False
        '
        'TextBox59
        '
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(140, 20)
        Me.TextBox59.TabIndex = 93
        Me.TextBox59.Location = New System.Drawing.Point(0, 0)
        Me.TextBox59.Visible = False
        '
        'TextBox60
        '
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(140, 20)
        Me.TextBox60.TabIndex = 94
        Me.TextBox60.Location = New System.Drawing.Point(0, 0)
        Me.TextBox60.Visible = False
        '
        'TextBox61
        '
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(140, 20)
        Me.TextBox61.TabIndex = 95
        Me.TextBox61.Location = New System.Drawing.Point(0, 0)
        Me.TextBox61.Visible = False
        '
        'TextBox62
        '
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(140, 20)
        Me.TextBox62.TabIndex = 96
        Me.TextBox62.Location = New System.Drawing.Point(0, 0)
        Me.TextBox62.Visible = False
        '
        'TextBox63
        '
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(140, 20)
        Me.TextBox63.TabIndex = 97
        Me.TextBox63.Location = New System.Drawing.Point(0, 0)
        Me.TextBox63.Visible = False
        '
        'TextBox64
        '
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(140, 20)
        Me.TextBox64.TabIndex = 98
        Me.TextBox64.Location = New System.Drawing.Point(0, 0)
        Me.TextBox64.Visible = False
        '
        'TextBox65
        '
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(140, 20)
        Me.TextBox65.TabIndex = 99
        Me.TextBox65.Location = New System.Drawing.Point(0, 0)
        Me.TextBox65.Visible = False
        '
        'TextBox66
        '
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(140, 20)
        Me.TextBox66.TabIndex = 100
        Me.TextBox66.Location = New System.Drawing.Point(0, 0)
        Me.TextBox66.Visible = False
        '
        'TextBox67
        '
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(140, 20)
        Me.TextBox67.TabIndex = 101
        Me.TextBox67.Location = New System.Drawing.Point(0, 0)
        Me.TextBox67.Visible = False
        '
        'TextBox68
        '
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(140, 20)
        Me.TextBox68.TabIndex = 102
        Me.TextBox68.Location = New System.Drawing.Point(0, 0)
        Me.TextBox68.Visible = False
        '
        'TextBox69
        '
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(140, 20)
        Me.TextBox69.TabIndex = 103
        Me.TextBox69.Location = New System.Drawing.Point(0, 0)
        Me.TextBox69.Visible = False
        '
        'TextBox70
        '
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(140, 20)
        Me.TextBox70.TabIndex = 104
        Me.TextBox70.Location = New System.Drawing.Point(0, 0)
        Me.TextBox70.Visible = False
        '
        'TextBox71
        '
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(140, 20)
        Me.TextBox71.TabIndex = 105
        Me.TextBox71.Location = New System.Drawing.Point(0, 0)
        Me.TextBox71.Visible = False
        '
        'TextBox72
        '
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(140, 20)
        Me.TextBox72.TabIndex = 106
        Me.TextBox72.Location = New System.Drawing.Point(0, 0)
        Me.TextBox72.Visible = False
        '
        'TextBox73
        '
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(140, 20)
        Me.TextBox73.TabIndex = 107
        Me.TextBox73.Location = New System.Drawing.Point(0, 0)
        Me.TextBox73.Visible = False
        '
        'TextBox74
        '
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(140, 20)
        Me.TextBox74.TabIndex = 108
        Me.TextBox74.Location = New System.Drawing.Point(0, 0)
        Me.TextBox74.Visible = False
        '
        'TextBox75
        '
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(140, 20)
        Me.TextBox75.TabIndex = 109
        Me.TextBox75.Location = New System.Drawing.Point(0, 0)
        Me.TextBox75.Visible = False
        '
        'TextBox76
        '
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.TabIndex = 110
        Me.TextBox76.Location = New System.Drawing.Point(350, 197)
        Me.TextBox76.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox77
        '
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(140, 20)
        Me.TextBox77.TabIndex = 111
        Me.TextBox77.Location = New System.Drawing.Point(0, 0)
        Me.TextBox77.Visible = False
        '
        'TextBox78
        '
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(140, 20)
        Me.TextBox78.TabIndex = 112
        Me.TextBox78.Location = New System.Drawing.Point(0, 0)
        Me.TextBox78.Visible = False
        '
        'TextBox79
        '
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.TabIndex = 113
        Me.TextBox79.Location = New System.Drawing.Point(110, 132)
        Me.TextBox79.Size = New System.Drawing.Size(300, 20)
        '
        'TextBox80
        '
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.TabIndex = 114
        Me.TextBox80.Location = New System.Drawing.Point(110, 216)
        Me.TextBox80.Size = New System.Drawing.Size(400, 20)
        '
        'TextBox81
        '
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.TabIndex = 115
        Me.TextBox81.Location = New System.Drawing.Point(110, 104)
        Me.TextBox81.Size = New System.Drawing.Size(150, 20)
        '
        'TextBox82
        '
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.TabIndex = 116
        Me.TextBox82.Location = New System.Drawing.Point(110, 76)
        Me.TextBox82.Size = New System.Drawing.Size(300, 20)
        '
        'TextBox83
        '
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.TabIndex = 117
        Me.TextBox83.Location = New System.Drawing.Point(110, 48)
        Me.TextBox83.Size = New System.Drawing.Size(120, 20)
        '
        'TextBox87
        '
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.TabIndex = 118
        Me.TextBox87.Location = New System.Drawing.Point(605, 197)
        Me.TextBox87.Size = New System.Drawing.Size(160, 20)
        '
        'TextBox90
        '
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.TabIndex = 119
        Me.TextBox90.Location = New System.Drawing.Point(110, 20)
        Me.TextBox90.Size = New System.Drawing.Size(80, 20)
        '
        'TextBox92
        '
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.Size = New System.Drawing.Size(140, 20)
        Me.TextBox92.TabIndex = 120
        Me.TextBox92.Location = New System.Drawing.Point(0, 0)
        Me.TextBox92.Visible = False
        '
        'TextBox93
        '
        Me.TextBox93.Name = "TextBox93"
        Me.TextBox93.Size = New System.Drawing.Size(140, 20)
        Me.TextBox93.TabIndex = 121
        Me.TextBox93.Location = New System.Drawing.Point(0, 0)
        Me.TextBox93.Visible = False
        '
        'TextBox94
        '
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Size = New System.Drawing.Size(140, 20)
        Me.TextBox94.TabIndex = 122
        Me.TextBox94.Location = New System.Drawing.Point(0, 0)
        Me.TextBox94.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.TabIndex = 123
        Me.DateTimePicker1.Location = New System.Drawing.Point(100, 128)
        Me.DateTimePicker1.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.TabIndex = 124
        Me.DateTimePicker2.Location = New System.Drawing.Point(310, 128)
        Me.DateTimePicker2.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker3.TabIndex = 125
        Me.DateTimePicker3.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker3.Visible = False
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker4.TabIndex = 126
        Me.DateTimePicker4.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker4.Visible = False
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker5.TabIndex = 127
        Me.DateTimePicker5.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker5.Visible = False
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker6.TabIndex = 128
        Me.DateTimePicker6.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker6.Visible = False
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.TabIndex = 129
        Me.DateTimePicker7.Location = New System.Drawing.Point(110, 188)
        Me.DateTimePicker7.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker8
        '
        Me.DateTimePicker8.Name = "DateTimePicker8"
        Me.DateTimePicker8.TabIndex = 130
        Me.DateTimePicker8.Location = New System.Drawing.Point(110, 160)
        Me.DateTimePicker8.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker8.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker9
        '
        Me.DateTimePicker9.Name = "DateTimePicker9"
        Me.DateTimePicker9.TabIndex = 131
        Me.DateTimePicker9.Location = New System.Drawing.Point(520, 10)
        Me.DateTimePicker9.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker9.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'DateTimePicker11
        '
        Me.DateTimePicker11.Name = "DateTimePicker11"
        Me.DateTimePicker11.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker11.TabIndex = 132
        Me.DateTimePicker11.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker11.Visible = False
        '
        'DateTimePicker12
        '
        Me.DateTimePicker12.Name = "DateTimePicker12"
        Me.DateTimePicker12.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker12.TabIndex = 133
        Me.DateTimePicker12.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker12.Visible = False
        '
        'DateTimePicker13
        '
        Me.DateTimePicker13.Name = "DateTimePicker13"
        Me.DateTimePicker13.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker13.TabIndex = 134
        Me.DateTimePicker13.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker13.Visible = False
        '
        'DateTimePicker14
        '
        Me.DateTimePicker14.Name = "DateTimePicker14"
        Me.DateTimePicker14.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker14.TabIndex = 135
        Me.DateTimePicker14.Location = New System.Drawing.Point(0, 0)
        Me.DateTimePicker14.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 136
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox1.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 137
        Me.CheckBox2.Text = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox2.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 138
        Me.CheckBox3.Text = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox3.Visible = False
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 139
        Me.CheckBox4.Text = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox4.Visible = False
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 140
        Me.CheckBox5.Text = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox5.Visible = False
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 141
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Location = New System.Drawing.Point(280, 192)
        Me.Button1.Size = New System.Drawing.Size(130, 25)
        Me.Button1.Text = "Salva Volantino"
        '
        'Button2
        '
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 142
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(385, 185)
        Me.Button2.Size = New System.Drawing.Size(140, 25)
        Me.Button2.Text = "Aggiungi al volantino"
        '
        'Button3
        '
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 143
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(880, 240)
        Me.Button3.Size = New System.Drawing.Size(90, 25)
        Me.Button3.Text = "Rimuovi"
        '
        'Button4
        '
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 144
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Location = New System.Drawing.Point(295, 8)
        Me.Button4.Size = New System.Drawing.Size(80, 25)
        Me.Button4.Text = "Cerca"
        '
        'Button5
        '
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(140, 23)
        Me.Button5.TabIndex = 145
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Location = New System.Drawing.Point(0, 0)
        Me.Button5.Visible = False
        '
        'Button6
        '
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(140, 23)
        Me.Button6.TabIndex = 146
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Location = New System.Drawing.Point(0, 0)
        Me.Button6.Visible = False
        '
        'Button7
        '
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(140, 23)
        Me.Button7.TabIndex = 147
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Location = New System.Drawing.Point(0, 0)
        Me.Button7.Visible = False
        '
        'Button8
        '
        Me.Button8.Name = "Button8"
        Me.Button8.TabIndex = 148
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Location = New System.Drawing.Point(880, 270)
        Me.Button8.Size = New System.Drawing.Size(90, 25)
        Me.Button8.Text = "Su"
        '
        'Button9
        '
        Me.Button9.Name = "Button9"
        Me.Button9.TabIndex = 149
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Location = New System.Drawing.Point(880, 300)
        Me.Button9.Size = New System.Drawing.Size(90, 25)
        Me.Button9.Text = "Giù"
        '
        'Button10
        '
        Me.Button10.Name = "Button10"
        Me.Button10.TabIndex = 150
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Location = New System.Drawing.Point(10, 590)
        Me.Button10.Size = New System.Drawing.Size(150, 25)
        Me.Button10.Text = "Stampa"
        '
        'Button11
        '
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(140, 23)
        Me.Button11.TabIndex = 151
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Location = New System.Drawing.Point(0, 0)
        Me.Button11.Visible = False
        '
        'Button12
        '
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(140, 23)
        Me.Button12.TabIndex = 152
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Location = New System.Drawing.Point(0, 0)
        Me.Button12.Visible = False
        '
        'Button13
        '
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(140, 23)
        Me.Button13.TabIndex = 153
        Me.Button13.Text = "Button13"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Location = New System.Drawing.Point(0, 0)
        Me.Button13.Visible = False
        '
        'Button14
        '
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(140, 23)
        Me.Button14.TabIndex = 154
        Me.Button14.Text = "Button14"
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Location = New System.Drawing.Point(0, 0)
        Me.Button14.Visible = False
        '
        'Button15
        '
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(140, 23)
        Me.Button15.TabIndex = 155
        Me.Button15.Text = "Button15"
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Location = New System.Drawing.Point(0, 0)
        Me.Button15.Visible = False
        '
        'Button16
        '
        Me.Button16.Name = "Button16"
        Me.Button16.TabIndex = 156
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Location = New System.Drawing.Point(880, 300)
        Me.Button16.Size = New System.Drawing.Size(90, 25)
        Me.Button16.Text = "Giù"
        '
        'Button17
        '
        Me.Button17.Name = "Button17"
        Me.Button17.TabIndex = 157
        Me.Button17.UseVisualStyleBackColor = True
        Me.Button17.Location = New System.Drawing.Point(880, 270)
        Me.Button17.Size = New System.Drawing.Size(90, 25)
        Me.Button17.Text = "Su"
        '
        'Button22
        '
        Me.Button22.Name = "Button22"
        Me.Button22.TabIndex = 158
        Me.Button22.UseVisualStyleBackColor = True
        Me.Button22.Location = New System.Drawing.Point(170, 590)
        Me.Button22.Size = New System.Drawing.Size(220, 25)
        Me.Button22.Text = "Copia le e-mail dei clienti"
        '
        'Button23
        '
        Me.Button23.Name = "Button23"
        Me.Button23.TabIndex = 159
        Me.Button23.UseVisualStyleBackColor = True
        Me.Button23.Location = New System.Drawing.Point(385, 213)
        Me.Button23.Size = New System.Drawing.Size(140, 25)
        Me.Button23.Text = "Riquadro vuoto"
        '
        'Button24
        '
        Me.Button24.Name = "Button24"
        Me.Button24.TabIndex = 160
        Me.Button24.UseVisualStyleBackColor = True
        Me.Button24.Location = New System.Drawing.Point(880, 330)
        Me.Button24.Size = New System.Drawing.Size(90, 25)
        Me.Button24.Text = "Riquadro vuoto"
        '
        'Button25
        '
        Me.Button25.Name = "Button25"
        Me.Button25.TabIndex = 161
        Me.Button25.UseVisualStyleBackColor = True
        Me.Button25.Location = New System.Drawing.Point(640, 245)
        Me.Button25.Size = New System.Drawing.Size(200, 25)
        Me.Button25.Text = "Scegli sfondo personalizzato..."
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabIndex = 162
        Me.PictureBox1.Location = New System.Drawing.Point(780, 20)
        Me.PictureBox1.Size = New System.Drawing.Size(170, 170)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox2
        '
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabIndex = 163
        Me.PictureBox2.Location = New System.Drawing.Point(640, 40)
        Me.PictureBox2.Size = New System.Drawing.Size(78, 78)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox3
        '
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabIndex = 164
        Me.PictureBox3.Location = New System.Drawing.Point(804, 40)
        Me.PictureBox3.Size = New System.Drawing.Size(78, 78)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox4
        '
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabIndex = 165
        Me.PictureBox4.Location = New System.Drawing.Point(722, 40)
        Me.PictureBox4.Size = New System.Drawing.Size(78, 78)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox5
        '
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabIndex = 166
        Me.PictureBox5.Location = New System.Drawing.Point(640, 175)
        Me.PictureBox5.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox6
        '
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.TabIndex = 167
        Me.PictureBox6.Location = New System.Drawing.Point(706, 175)
        Me.PictureBox6.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox7
        '
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.TabIndex = 168
        Me.PictureBox7.Location = New System.Drawing.Point(772, 175)
        Me.PictureBox7.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox8
        '
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.TabIndex = 169
        Me.PictureBox8.Location = New System.Drawing.Point(838, 175)
        Me.PictureBox8.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox9
        '
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.TabIndex = 170
        Me.PictureBox9.Location = New System.Drawing.Point(886, 40)
        Me.PictureBox9.Size = New System.Drawing.Size(78, 78)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox10
        '
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.TabIndex = 171
        Me.PictureBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox10.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox10.Visible = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.TabIndex = 172
        Me.PictureBox11.Location = New System.Drawing.Point(385, 40)
        Me.PictureBox11.Size = New System.Drawing.Size(140, 140)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox12
        '
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox12.TabIndex = 173
        Me.PictureBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox12.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox12.Visible = False
        '
        'PictureBox13
        '
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox13.TabIndex = 174
        Me.PictureBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox13.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox13.Visible = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.TabIndex = 175
        Me.PictureBox16.Location = New System.Drawing.Point(904, 175)
        Me.PictureBox16.Size = New System.Drawing.Size(62, 62)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Panel1
        '
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(140, 40)
        Me.Panel1.TabIndex = 176
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(140, 40)
        Me.Panel4.TabIndex = 177
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(140, 40)
        Me.Panel5.TabIndex = 178
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(140, 40)
        Me.Panel7.TabIndex = 179
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Visible = False
        '
        'Panel8
        '
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(140, 40)
        Me.Panel8.TabIndex = 180
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Visible = False
        '
        'Panel9
        '
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(140, 40)
        Me.Panel9.TabIndex = 181
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Visible = False
        '
        'Panel10
        '
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(140, 40)
        Me.Panel10.TabIndex = 182
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Visible = False
        '
        'Panel13
        '
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(140, 40)
        Me.Panel13.TabIndex = 183
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Visible = False
        '
        'Panel14
        '
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(140, 40)
        Me.Panel14.TabIndex = 184
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Visible = False
        '
        'Panel15
        '
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(140, 40)
        Me.Panel15.TabIndex = 185
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Visible = False
        '
        'PanelGruppo1
        '
        PanelGruppo1.Location = New System.Drawing.Point(420, 62)
        PanelGruppo1.Name = "PanelGruppo1"
        PanelGruppo1.Size = New System.Drawing.Size(210, 115)
        PanelGruppo1.TabIndex = 186
        '
        'PanelGruppo2
        '
        PanelGruppo2.Location = New System.Drawing.Point(420, 192)
        PanelGruppo2.Name = "PanelGruppo2"
        PanelGruppo2.Size = New System.Drawing.Size(210, 145)
        PanelGruppo2.TabIndex = 187
        '
        'DataGridView1
        '
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.TabIndex = 188
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.Location = New System.Drawing.Point(10, 40)
        Me.DataGridView1.Size = New System.Drawing.Size(365, 190)
        Me.DataGridView1.Columns(0).HeaderText = "ID"
        Me.DataGridView1.Columns(1).HeaderText = "Codice"
        Me.DataGridView1.Columns(2).HeaderText = "Titolo"
        '
        'DataGridView2
        '
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.TabIndex = 189
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column19, Me.Column20, Me.Column21, Me.Column22, Me.Column23, Me.Column24, Me.Column25, Me.Column26, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DataGridView2.Location = New System.Drawing.Point(10, 240)
        Me.DataGridView2.Size = New System.Drawing.Size(860, 170)
        Me.DataGridView2.Columns(0).HeaderText = "ID"
        Me.DataGridView2.Columns(1).HeaderText = "Pos."
        Me.DataGridView2.Columns(2).HeaderText = "Codice Offerta"
        Me.DataGridView2.Columns(3).HeaderText = "Titolo"
        Me.DataGridView2.Columns(4).HeaderText = "Titolo"
        Me.DataGridView2.Columns(5).HeaderText = "Descrizione"
        Me.DataGridView2.Columns(6).HeaderText = "Codice"
        Me.DataGridView2.Columns(7).HeaderText = "Marca"
        Me.DataGridView2.Columns(8).HeaderText = "Dimensioni"
        Me.DataGridView2.Columns(9).HeaderText = "Confezione"
        Me.DataGridView2.Columns(10).HeaderText = "Prezzo"
        Me.DataGridView2.Columns(11).HeaderText = "Prezzo 2"
        Me.DataGridView2.Columns(12).HeaderText = "Confezione 2"
        Me.DataGridView2.Columns(13).HeaderText = "Dimensioni 2"
        Me.DataGridView2.Columns(14).HeaderText = "Marca 2"
        Me.DataGridView2.Columns(15).HeaderText = "Codice 2"
        Me.DataGridView2.Columns(16).HeaderText = "Descrizione 2"
        Me.DataGridView2.Columns(17).HeaderText = "Prezzo 3"
        Me.DataGridView2.Columns(18).HeaderText = "Confezione 3"
        Me.DataGridView2.Columns(19).HeaderText = "Dimensioni 3"
        Me.DataGridView2.Columns(20).HeaderText = "Marca 3"
        Me.DataGridView2.Columns(21).HeaderText = "Codice 3"
        Me.DataGridView2.Columns(22).HeaderText = "Descrizione 3"
        Me.DataGridView2.Columns(23).HeaderText = "Immagine"
        Me.DataGridView2.Columns(24).HeaderText = "Note"
        '
        'DataGridView3
        '
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(976, 150)
        Me.DataGridView3.TabIndex = 190
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView3.Visible = False
        '
        'DataGridView4
        '
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(976, 150)
        Me.DataGridView4.TabIndex = 191
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView4.Visible = False
        '
        'DataGridView5
        '
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.TabIndex = 192
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27})
        Me.DataGridView5.Location = New System.Drawing.Point(10, 270)
        Me.DataGridView5.Size = New System.Drawing.Size(860, 300)
        Me.DataGridView5.Columns(0).HeaderText = "ID"
        Me.DataGridView5.Columns(1).HeaderText = "Pos."
        Me.DataGridView5.Columns(2).HeaderText = "Codice Offerta"
        Me.DataGridView5.Columns(3).HeaderText = "Titolo"
        Me.DataGridView5.Columns(4).HeaderText = "Titolo"
        Me.DataGridView5.Columns(5).HeaderText = "Descrizione"
        Me.DataGridView5.Columns(6).HeaderText = "Codice"
        Me.DataGridView5.Columns(7).HeaderText = "Marca"
        Me.DataGridView5.Columns(8).HeaderText = "Dimensioni"
        Me.DataGridView5.Columns(9).HeaderText = "Confezione"
        Me.DataGridView5.Columns(10).HeaderText = "Prezzo"
        Me.DataGridView5.Columns(11).HeaderText = "Prezzo 2"
        Me.DataGridView5.Columns(12).HeaderText = "Confezione 2"
        Me.DataGridView5.Columns(13).HeaderText = "Dimensioni 2"
        Me.DataGridView5.Columns(14).HeaderText = "Marca 2"
        Me.DataGridView5.Columns(15).HeaderText = "Codice 2"
        Me.DataGridView5.Columns(16).HeaderText = "Descrizione 2"
        Me.DataGridView5.Columns(17).HeaderText = "Prezzo 3"
        Me.DataGridView5.Columns(18).HeaderText = "Confezione 3"
        Me.DataGridView5.Columns(19).HeaderText = "Dimensioni 3"
        Me.DataGridView5.Columns(20).HeaderText = "Marca 3"
        Me.DataGridView5.Columns(21).HeaderText = "Codice 3"
        Me.DataGridView5.Columns(22).HeaderText = "Descrizione 3"
        Me.DataGridView5.Columns(23).HeaderText = "Immagine"
        Me.DataGridView5.Columns(24).HeaderText = "Note"
        '
        'DataGridView6
        '
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.TabIndex = 193
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31})
        Me.DataGridView6.Location = New System.Drawing.Point(10, 10)
        Me.DataGridView6.Size = New System.Drawing.Size(400, 250)
        Me.DataGridView6.Columns(0).HeaderText = "ID"
        Me.DataGridView6.Columns(1).HeaderText = "Titolo"
        Me.DataGridView6.Columns(2).HeaderText = "Protocollo"
        Me.DataGridView6.Columns(3).HeaderText = "Data"
        '
        'DataGridView7
        '
        Me.DataGridView7.Name = "DataGridView7"
        Me.DataGridView7.TabIndex = 194
        Me.DataGridView7.AllowUserToAddRows = False
        Me.DataGridView7.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35, Me.DataGridViewTextBoxColumn36, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.DataGridViewTextBoxColumn41, Me.DataGridViewTextBoxColumn42, Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn44, Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn46, Me.DataGridViewTextBoxColumn47, Me.DataGridViewTextBoxColumn48, Me.DataGridViewTextBoxColumn49, Me.DataGridViewTextBoxColumn50, Me.DataGridViewTextBoxColumn51, Me.DataGridViewTextBoxColumn52, Me.DataGridViewTextBoxColumn53, Me.DataGridViewTextBoxColumn54, Me.DataGridViewTextBoxColumn55})
        Me.DataGridView7.Location = New System.Drawing.Point(10, 380)
        Me.DataGridView7.Size = New System.Drawing.Size(960, 200)
        Me.DataGridView7.Columns(0).HeaderText = "ID"
        Me.DataGridView7.Columns(1).HeaderText = "Pos."
        Me.DataGridView7.Columns(2).HeaderText = "Codice Offerta"
        Me.DataGridView7.Columns(3).HeaderText = "Titolo"
        Me.DataGridView7.Columns(4).HeaderText = "Titolo"
        Me.DataGridView7.Columns(5).HeaderText = "Descrizione"
        Me.DataGridView7.Columns(6).HeaderText = "Codice"
        Me.DataGridView7.Columns(7).HeaderText = "Marca"
        Me.DataGridView7.Columns(8).HeaderText = "Dimensioni"
        Me.DataGridView7.Columns(9).HeaderText = "Confezione"
        Me.DataGridView7.Columns(10).HeaderText = "Prezzo"
        Me.DataGridView7.Columns(11).HeaderText = "Prezzo 2"
        Me.DataGridView7.Columns(12).HeaderText = "Confezione 2"
        Me.DataGridView7.Columns(13).HeaderText = "Dimensioni 2"
        Me.DataGridView7.Columns(14).HeaderText = "Marca 2"
        Me.DataGridView7.Columns(15).HeaderText = "Codice 2"
        Me.DataGridView7.Columns(16).HeaderText = "Descrizione 2"
        Me.DataGridView7.Columns(17).HeaderText = "Prezzo 3"
        Me.DataGridView7.Columns(18).HeaderText = "Confezione 3"
        Me.DataGridView7.Columns(19).HeaderText = "Dimensioni 3"
        Me.DataGridView7.Columns(20).HeaderText = "Marca 3"
        Me.DataGridView7.Columns(21).HeaderText = "Codice 3"
        Me.DataGridView7.Columns(22).HeaderText = "Descrizione 3"
        Me.DataGridView7.Columns(23).HeaderText = "Immagine"
        '
        'DataGridView8
        '
        Me.DataGridView8.Name = "DataGridView8"
        Me.DataGridView8.TabIndex = 195
        Me.DataGridView8.AllowUserToAddRows = False
        Me.DataGridView8.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn78, Me.DataGridViewTextBoxColumn79, Me.DataGridViewTextBoxColumn117, Me.DataGridViewTextBoxColumn118, Me.DataGridViewTextBoxColumn119, Me.DataGridViewTextBoxColumn120, Me.DataGridViewTextBoxColumn121, Me.DataGridViewTextBoxColumn122, Me.DataGridViewTextBoxColumn123, Me.DataGridViewTextBoxColumn124, Me.DataGridViewTextBoxColumn125, Me.DataGridViewTextBoxColumn126, Me.DataGridViewTextBoxColumn127, Me.DataGridViewTextBoxColumn128, Me.DataGridViewTextBoxColumn129, Me.DataGridViewTextBoxColumn130, Me.DataGridViewTextBoxColumn131, Me.DataGridViewTextBoxColumn132, Me.DataGridViewTextBoxColumn133, Me.DataGridViewTextBoxColumn134, Me.DataGridViewTextBoxColumn135, Me.DataGridViewTextBoxColumn136, Me.DataGridViewTextBoxColumn137, Me.DataGridViewTextBoxColumn138})
        Me.DataGridView8.Location = New System.Drawing.Point(10, 10)
        Me.DataGridView8.Size = New System.Drawing.Size(400, 250)
        Me.DataGridView8.Columns(0).HeaderText = "ID"
        Me.DataGridView8.Columns(1).HeaderText = "Titolo"
        Me.DataGridView8.Columns(2).HeaderText = "Protocollo"
        Me.DataGridView8.Columns(3).HeaderText = "Data"
        PanelGruppo1.Controls.Add(Me.RadioButton1)
        PanelGruppo1.Controls.Add(Me.RadioButton2)
        PanelGruppo1.Controls.Add(Me.RadioButton3)
        PanelGruppo1.Controls.Add(Me.RadioButton9)
        PanelGruppo2.Controls.Add(Me.RadioButton4)
        PanelGruppo2.Controls.Add(Me.RadioButton5)
        PanelGruppo2.Controls.Add(Me.RadioButton6)
        PanelGruppo2.Controls.Add(Me.RadioButton7)
        PanelGruppo2.Controls.Add(Me.RadioButton8)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintPreviewDialog2
        '
        Me.PrintPreviewDialog2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog2.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog2.Enabled = True
        Me.PrintPreviewDialog2.Name = "PrintPreviewDialog2"
        Me.PrintPreviewDialog2.Visible = False
        '
        'PrintPreviewDialog3
        '
        Me.PrintPreviewDialog3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog3.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog3.Enabled = True
        Me.PrintPreviewDialog3.Name = "PrintPreviewDialog3"
        Me.PrintPreviewDialog3.Visible = False
        '
        'PrintPreviewDialog4
        '
        Me.PrintPreviewDialog4.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog4.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog4.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog4.Enabled = True
        Me.PrintPreviewDialog4.Name = "PrintPreviewDialog4"
        Me.PrintPreviewDialog4.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "ID"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Codice"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Titolo"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "ID"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Pos."
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Codice Offerta"
        Me.Column6.Name = "Column6"
        '
        'Column7
        '
        Me.Column7.HeaderText = "Titolo"
        Me.Column7.Name = "Column7"
        '
        'Column8
        '
        Me.Column8.HeaderText = "Titolo"
        Me.Column8.Name = "Column8"
        '
        'Column9
        '
        Me.Column9.HeaderText = "Descrizione"
        Me.Column9.Name = "Column9"
        '
        'Column10
        '
        Me.Column10.HeaderText = "Codice"
        Me.Column10.Name = "Column10"
        '
        'Column11
        '
        Me.Column11.HeaderText = "Marca"
        Me.Column11.Name = "Column11"
        '
        'Column12
        '
        Me.Column12.HeaderText = "Dimensioni"
        Me.Column12.Name = "Column12"
        '
        'Column13
        '
        Me.Column13.HeaderText = "Confezione"
        Me.Column13.Name = "Column13"
        '
        'Column14
        '
        Me.Column14.HeaderText = "Prezzo"
        Me.Column14.Name = "Column14"
        '
        'Column15
        '
        Me.Column15.HeaderText = "Prezzo 2"
        Me.Column15.Name = "Column15"
        '
        'Column16
        '
        Me.Column16.HeaderText = "Confezione 2"
        Me.Column16.Name = "Column16"
        '
        'Column17
        '
        Me.Column17.HeaderText = "Dimensioni 2"
        Me.Column17.Name = "Column17"
        '
        'Column18
        '
        Me.Column18.HeaderText = "Marca 2"
        Me.Column18.Name = "Column18"
        '
        'Column19
        '
        Me.Column19.HeaderText = "Codice 2"
        Me.Column19.Name = "Column19"
        '
        'Column20
        '
        Me.Column20.HeaderText = "Descrizione 2"
        Me.Column20.Name = "Column20"
        '
        'Column21
        '
        Me.Column21.HeaderText = "Prezzo 3"
        Me.Column21.Name = "Column21"
        '
        'Column22
        '
        Me.Column22.HeaderText = "Confezione 3"
        Me.Column22.Name = "Column22"
        '
        'Column23
        '
        Me.Column23.HeaderText = "Dimensioni 3"
        Me.Column23.Name = "Column23"
        '
        'Column24
        '
        Me.Column24.HeaderText = "Marca 3"
        Me.Column24.Name = "Column24"
        '
        'Column25
        '
        Me.Column25.HeaderText = "Codice 3"
        Me.Column25.Name = "Column25"
        '
        'Column26
        '
        Me.Column26.HeaderText = "Descrizione 3"
        Me.Column26.Name = "Column26"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Immagine"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Note"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Pos."
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Codice Offerta"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Titolo"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Titolo"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Descrizione"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Codice"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Marca"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Dimensioni"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Confezione"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Prezzo"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Prezzo 2"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Confezione 2"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Dimensioni 2"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Marca 2"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Codice 2"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Descrizione 2"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Prezzo 3"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "Confezione 3"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.HeaderText = "Dimensioni 3"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "Marca 3"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.HeaderText = "Codice 3"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.HeaderText = "Descrizione 3"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "Immagine"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.HeaderText = "Note"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.HeaderText = "Titolo"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.HeaderText = "Protocollo"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.HeaderText = "Pos."
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.HeaderText = "Codice Offerta"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.HeaderText = "Titolo"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.HeaderText = "Titolo"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.HeaderText = "Descrizione"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.HeaderText = "Codice"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.HeaderText = "Marca"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        '
        'DataGridViewTextBoxColumn40
        '
        Me.DataGridViewTextBoxColumn40.HeaderText = "Dimensioni"
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.HeaderText = "Confezione"
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.HeaderText = "Prezzo"
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        '
        'DataGridViewTextBoxColumn43
        '
        Me.DataGridViewTextBoxColumn43.HeaderText = "Prezzo 2"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        '
        'DataGridViewTextBoxColumn44
        '
        Me.DataGridViewTextBoxColumn44.HeaderText = "Confezione 2"
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        '
        'DataGridViewTextBoxColumn45
        '
        Me.DataGridViewTextBoxColumn45.HeaderText = "Dimensioni 2"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        '
        'DataGridViewTextBoxColumn46
        '
        Me.DataGridViewTextBoxColumn46.HeaderText = "Marca 2"
        Me.DataGridViewTextBoxColumn46.Name = "DataGridViewTextBoxColumn46"
        '
        'DataGridViewTextBoxColumn47
        '
        Me.DataGridViewTextBoxColumn47.HeaderText = "Codice 2"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        '
        'DataGridViewTextBoxColumn48
        '
        Me.DataGridViewTextBoxColumn48.HeaderText = "Descrizione 2"
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        '
        'DataGridViewTextBoxColumn49
        '
        Me.DataGridViewTextBoxColumn49.HeaderText = "Prezzo 3"
        Me.DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        '
        'DataGridViewTextBoxColumn50
        '
        Me.DataGridViewTextBoxColumn50.HeaderText = "Confezione 3"
        Me.DataGridViewTextBoxColumn50.Name = "DataGridViewTextBoxColumn50"
        '
        'DataGridViewTextBoxColumn51
        '
        Me.DataGridViewTextBoxColumn51.HeaderText = "Dimensioni 3"
        Me.DataGridViewTextBoxColumn51.Name = "DataGridViewTextBoxColumn51"
        '
        'DataGridViewTextBoxColumn52
        '
        Me.DataGridViewTextBoxColumn52.HeaderText = "Marca 3"
        Me.DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        '
        'DataGridViewTextBoxColumn53
        '
        Me.DataGridViewTextBoxColumn53.HeaderText = "Codice 3"
        Me.DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        '
        'DataGridViewTextBoxColumn54
        '
        Me.DataGridViewTextBoxColumn54.HeaderText = "Descrizione 3"
        Me.DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        '
        'DataGridViewTextBoxColumn55
        '
        Me.DataGridViewTextBoxColumn55.HeaderText = "Immagine"
        Me.DataGridViewTextBoxColumn55.Name = "DataGridViewTextBoxColumn55"
        '
        'DataGridViewTextBoxColumn78
        '
        Me.DataGridViewTextBoxColumn78.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn78.Name = "DataGridViewTextBoxColumn78"
        '
        'DataGridViewTextBoxColumn79
        '
        Me.DataGridViewTextBoxColumn79.HeaderText = "Titolo"
        Me.DataGridViewTextBoxColumn79.Name = "DataGridViewTextBoxColumn79"
        '
        'DataGridViewTextBoxColumn117
        '
        Me.DataGridViewTextBoxColumn117.HeaderText = "Protocollo"
        Me.DataGridViewTextBoxColumn117.Name = "DataGridViewTextBoxColumn117"
        '
        'DataGridViewTextBoxColumn118
        '
        Me.DataGridViewTextBoxColumn118.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn118.Name = "DataGridViewTextBoxColumn118"
        '
        'DataGridViewTextBoxColumn119
        '
        Me.DataGridViewTextBoxColumn119.HeaderText = "DataGridViewTextBoxColumn119"
        Me.DataGridViewTextBoxColumn119.Name = "DataGridViewTextBoxColumn119"
        '
        'DataGridViewTextBoxColumn120
        '
        Me.DataGridViewTextBoxColumn120.HeaderText = "DataGridViewTextBoxColumn120"
        Me.DataGridViewTextBoxColumn120.Name = "DataGridViewTextBoxColumn120"
        '
        'DataGridViewTextBoxColumn121
        '
        Me.DataGridViewTextBoxColumn121.HeaderText = "DataGridViewTextBoxColumn121"
        Me.DataGridViewTextBoxColumn121.Name = "DataGridViewTextBoxColumn121"
        '
        'DataGridViewTextBoxColumn122
        '
        Me.DataGridViewTextBoxColumn122.HeaderText = "DataGridViewTextBoxColumn122"
        Me.DataGridViewTextBoxColumn122.Name = "DataGridViewTextBoxColumn122"
        '
        'DataGridViewTextBoxColumn123
        '
        Me.DataGridViewTextBoxColumn123.HeaderText = "DataGridViewTextBoxColumn123"
        Me.DataGridViewTextBoxColumn123.Name = "DataGridViewTextBoxColumn123"
        '
        'DataGridViewTextBoxColumn124
        '
        Me.DataGridViewTextBoxColumn124.HeaderText = "DataGridViewTextBoxColumn124"
        Me.DataGridViewTextBoxColumn124.Name = "DataGridViewTextBoxColumn124"
        '
        'DataGridViewTextBoxColumn125
        '
        Me.DataGridViewTextBoxColumn125.HeaderText = "DataGridViewTextBoxColumn125"
        Me.DataGridViewTextBoxColumn125.Name = "DataGridViewTextBoxColumn125"
        '
        'DataGridViewTextBoxColumn126
        '
        Me.DataGridViewTextBoxColumn126.HeaderText = "DataGridViewTextBoxColumn126"
        Me.DataGridViewTextBoxColumn126.Name = "DataGridViewTextBoxColumn126"
        '
        'DataGridViewTextBoxColumn127
        '
        Me.DataGridViewTextBoxColumn127.HeaderText = "DataGridViewTextBoxColumn127"
        Me.DataGridViewTextBoxColumn127.Name = "DataGridViewTextBoxColumn127"
        '
        'DataGridViewTextBoxColumn128
        '
        Me.DataGridViewTextBoxColumn128.HeaderText = "DataGridViewTextBoxColumn128"
        Me.DataGridViewTextBoxColumn128.Name = "DataGridViewTextBoxColumn128"
        '
        'DataGridViewTextBoxColumn129
        '
        Me.DataGridViewTextBoxColumn129.HeaderText = "DataGridViewTextBoxColumn129"
        Me.DataGridViewTextBoxColumn129.Name = "DataGridViewTextBoxColumn129"
        '
        'DataGridViewTextBoxColumn130
        '
        Me.DataGridViewTextBoxColumn130.HeaderText = "DataGridViewTextBoxColumn130"
        Me.DataGridViewTextBoxColumn130.Name = "DataGridViewTextBoxColumn130"
        '
        'DataGridViewTextBoxColumn131
        '
        Me.DataGridViewTextBoxColumn131.HeaderText = "DataGridViewTextBoxColumn131"
        Me.DataGridViewTextBoxColumn131.Name = "DataGridViewTextBoxColumn131"
        '
        'DataGridViewTextBoxColumn132
        '
        Me.DataGridViewTextBoxColumn132.HeaderText = "DataGridViewTextBoxColumn132"
        Me.DataGridViewTextBoxColumn132.Name = "DataGridViewTextBoxColumn132"
        '
        'DataGridViewTextBoxColumn133
        '
        Me.DataGridViewTextBoxColumn133.HeaderText = "DataGridViewTextBoxColumn133"
        Me.DataGridViewTextBoxColumn133.Name = "DataGridViewTextBoxColumn133"
        '
        'DataGridViewTextBoxColumn134
        '
        Me.DataGridViewTextBoxColumn134.HeaderText = "DataGridViewTextBoxColumn134"
        Me.DataGridViewTextBoxColumn134.Name = "DataGridViewTextBoxColumn134"
        '
        'DataGridViewTextBoxColumn135
        '
        Me.DataGridViewTextBoxColumn135.HeaderText = "DataGridViewTextBoxColumn135"
        Me.DataGridViewTextBoxColumn135.Name = "DataGridViewTextBoxColumn135"
        '
        'DataGridViewTextBoxColumn136
        '
        Me.DataGridViewTextBoxColumn136.HeaderText = "DataGridViewTextBoxColumn136"
        Me.DataGridViewTextBoxColumn136.Name = "DataGridViewTextBoxColumn136"
        '
        'DataGridViewTextBoxColumn137
        '
        Me.DataGridViewTextBoxColumn137.HeaderText = "DataGridViewTextBoxColumn137"
        Me.DataGridViewTextBoxColumn137.Name = "DataGridViewTextBoxColumn137"
        '
        'DataGridViewTextBoxColumn138
        '
        Me.DataGridViewTextBoxColumn138.HeaderText = "DataGridViewTextBoxColumn138"
        Me.DataGridViewTextBoxColumn138.Name = "DataGridViewTextBoxColumn138"
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Size = New System.Drawing.Size(988, 688)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Size = New System.Drawing.Size(980, 662)
        Me.TabPage1.Text = "Nuovo Volantino"
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.PictureBox11)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button23)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.DataGridView2)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button8)
        Me.TabPage1.Controls.Add(Me.Button9)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Size = New System.Drawing.Size(980, 662)
        Me.TabPage2.Text = "Modifica Volantini"
        Me.TabPage2.Controls.Add(Me.DataGridView6)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.DataGridView5)
        Me.TabPage2.Controls.Add(Me.Button17)
        Me.TabPage2.Controls.Add(Me.Button16)
        Me.TabPage2.Controls.Add(Me.Button24)
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Size = New System.Drawing.Size(980, 662)
        Me.TabPage3.Text = "Stampa"
        Me.TabPage3.Controls.Add(Me.DataGridView8)
        Me.TabPage3.Controls.Add(Me.Label85)
        Me.TabPage3.Controls.Add(Me.DateTimePicker9)
        Me.TabPage3.Controls.Add(Me.Label86)
        Me.TabPage3.Controls.Add(Me.PictureBox2)
        Me.TabPage3.Controls.Add(Me.PictureBox4)
        Me.TabPage3.Controls.Add(Me.PictureBox3)
        Me.TabPage3.Controls.Add(Me.PictureBox9)
        Me.TabPage3.Controls.Add(Me.Label87)
        Me.TabPage3.Controls.Add(Me.PictureBox5)
        Me.TabPage3.Controls.Add(Me.PictureBox6)
        Me.TabPage3.Controls.Add(Me.PictureBox7)
        Me.TabPage3.Controls.Add(Me.PictureBox8)
        Me.TabPage3.Controls.Add(Me.PictureBox16)
        Me.TabPage3.Controls.Add(Me.Button25)
        Me.TabPage3.Controls.Add(Me.DataGridView7)
        Me.TabPage3.Controls.Add(Me.Button10)
        Me.TabPage3.Controls.Add(Me.Button22)
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(540, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(430, 225)
        Me.GroupBox1.Text = "Volantino"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.TextBox14)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.Button1)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(10, 415)
        Me.GroupBox2.Size = New System.Drawing.Size(960, 240)
        Me.GroupBox2.Text = "Riquadro scelto (doppio clic nel volantino)"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Controls.Add(Me.TextBox6)
        Me.GroupBox2.Controls.Add(Me.Label57)
        Me.GroupBox2.Controls.Add(Me.TextBox7)
        Me.GroupBox2.Controls.Add(Me.Label58)
        Me.GroupBox2.Controls.Add(Me.TextBox15)
        Me.GroupBox2.Controls.Add(Me.Label59)
        Me.GroupBox2.Controls.Add(Me.TextBox16)
        Me.GroupBox2.Controls.Add(Me.Label60)
        Me.GroupBox2.Controls.Add(Me.TextBox17)
        Me.GroupBox2.Controls.Add(Me.Label61)
        Me.GroupBox2.Controls.Add(Me.TextBox18)
        Me.GroupBox2.Controls.Add(Me.Label62)
        Me.GroupBox2.Controls.Add(Me.TextBox19)
        Me.GroupBox2.Controls.Add(Me.Label63)
        Me.GroupBox2.Controls.Add(Me.TextBox25)
        Me.GroupBox2.Controls.Add(Me.Label64)
        Me.GroupBox2.Controls.Add(Me.TextBox24)
        Me.GroupBox2.Controls.Add(Me.Label65)
        Me.GroupBox2.Controls.Add(Me.TextBox23)
        Me.GroupBox2.Controls.Add(Me.Label66)
        Me.GroupBox2.Controls.Add(Me.TextBox22)
        Me.GroupBox2.Controls.Add(Me.Label67)
        Me.GroupBox2.Controls.Add(Me.TextBox21)
        Me.GroupBox2.Controls.Add(Me.Label68)
        Me.GroupBox2.Controls.Add(Me.TextBox20)
        Me.GroupBox2.Controls.Add(Me.Label69)
        Me.GroupBox2.Controls.Add(Me.TextBox76)
        Me.GroupBox2.Controls.Add(Me.Label70)
        Me.GroupBox2.Controls.Add(Me.TextBox31)
        Me.GroupBox2.Controls.Add(Me.Label71)
        Me.GroupBox2.Controls.Add(Me.TextBox30)
        Me.GroupBox2.Controls.Add(Me.Label72)
        Me.GroupBox2.Controls.Add(Me.TextBox29)
        Me.GroupBox2.Controls.Add(Me.Label73)
        Me.GroupBox2.Controls.Add(Me.TextBox28)
        Me.GroupBox2.Controls.Add(Me.Label74)
        Me.GroupBox2.Controls.Add(Me.TextBox27)
        Me.GroupBox2.Controls.Add(Me.Label75)
        Me.GroupBox2.Controls.Add(Me.TextBox26)
        Me.GroupBox2.Controls.Add(Me.Label76)
        Me.GroupBox2.Controls.Add(Me.TextBox87)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(420, 5)
        Me.GroupBox3.Size = New System.Drawing.Size(550, 255)
        Me.GroupBox3.Text = "Volantino scelto (doppio clic)"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Controls.Add(Me.Label77)
        Me.GroupBox3.Controls.Add(Me.TextBox90)
        Me.GroupBox3.Controls.Add(Me.Label78)
        Me.GroupBox3.Controls.Add(Me.TextBox83)
        Me.GroupBox3.Controls.Add(Me.Label79)
        Me.GroupBox3.Controls.Add(Me.TextBox82)
        Me.GroupBox3.Controls.Add(Me.Label80)
        Me.GroupBox3.Controls.Add(Me.TextBox81)
        Me.GroupBox3.Controls.Add(Me.Label81)
        Me.GroupBox3.Controls.Add(Me.TextBox79)
        Me.GroupBox3.Controls.Add(Me.Label82)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker8)
        Me.GroupBox3.Controls.Add(Me.Label83)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker7)
        Me.GroupBox3.Controls.Add(Me.Label84)
        Me.GroupBox3.Controls.Add(Me.TextBox80)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.DataGridView3)
        Me.Controls.Add(Me.DataGridView4)
        Me.Controls.Add(Me.DateTimePicker3)
        Me.Controls.Add(Me.DateTimePicker4)
        Me.Controls.Add(Me.DateTimePicker5)
        Me.Controls.Add(Me.DateTimePicker6)
        Me.Controls.Add(Me.DateTimePicker11)
        Me.Controls.Add(Me.DateTimePicker12)
        Me.Controls.Add(Me.DateTimePicker13)
        Me.Controls.Add(Me.DateTimePicker14)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.PictureBox13)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox92)
        Me.Controls.Add(Me.TextBox93)
        Me.Controls.Add(Me.TextBox94)
        Me.Controls.Add(Me.TextBox77)
        Me.Controls.Add(Me.TextBox78)
        Me.Controls.Add(Me.TextBox44)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.TextBox46)
        Me.Controls.Add(Me.TextBox47)
        Me.Controls.Add(Me.TextBox48)
        Me.Controls.Add(Me.TextBox49)
        Me.Controls.Add(Me.TextBox50)
        Me.Controls.Add(Me.TextBox51)
        Me.Controls.Add(Me.TextBox52)
        Me.Controls.Add(Me.TextBox53)
        Me.Controls.Add(Me.TextBox54)
        Me.Controls.Add(Me.TextBox55)
        Me.Controls.Add(Me.TextBox56)
        Me.Controls.Add(Me.TextBox57)
        Me.Controls.Add(Me.TextBox58)
        Me.Controls.Add(Me.TextBox59)
        Me.Controls.Add(Me.TextBox60)
        Me.Controls.Add(Me.TextBox61)
        Me.Controls.Add(Me.TextBox62)
        Me.Controls.Add(Me.TextBox63)
        Me.Controls.Add(Me.TextBox64)
        Me.Controls.Add(Me.TextBox65)
        Me.Controls.Add(Me.TextBox66)
        Me.Controls.Add(Me.TextBox67)
        Me.Controls.Add(Me.TextBox68)
        Me.Controls.Add(Me.TextBox69)
        Me.Controls.Add(Me.TextBox70)
        Me.Controls.Add(Me.TextBox71)
        Me.Controls.Add(Me.TextBox72)
        Me.Controls.Add(Me.TextBox73)
        Me.Controls.Add(Me.TextBox74)
        Me.Controls.Add(Me.TextBox75)
        Me.Controls.Add(Me.Label109)
        Me.Controls.Add(Me.Label110)
        Me.Controls.Add(Me.Label111)
        Me.Controls.Add(Me.Label112)
        Me.Controls.Add(Me.Label113)
        Me.Controls.Add(Me.Label114)
        Me.Controls.Add(Me.Label115)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.Label89)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.Label92)
        Me.TabPage3.Controls.Add(PanelGruppo2)
        Me.TabPage3.Controls.Add(PanelGruppo1)
        Me.Name = "NuovoVolantino"
        Me.Text = "Volantini"
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents DateTimePicker7 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker8 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox80 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox81 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox82 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox83 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox90 As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
End Class
