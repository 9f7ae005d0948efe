Partial Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker5 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker6 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker7 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker8 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker9 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker10 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker11 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker12 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker13 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker14 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker15 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker16 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker17 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker18 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker19 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker20 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker21 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker22 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker23 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker24 = New System.ComponentModel.BackgroundWorker()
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
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Button74 = New System.Windows.Forms.Button()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button88 = New System.Windows.Forms.Button()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button90 = New System.Windows.Forms.Button()
        Me.Button91 = New System.Windows.Forms.Button()
        Me.Button92 = New System.Windows.Forms.Button()
        Me.Button93 = New System.Windows.Forms.Button()
        Me.Button94 = New System.Windows.Forms.Button()
        Me.Button95 = New System.Windows.Forms.Button()
        Me.Button96 = New System.Windows.Forms.Button()
        Me.Button97 = New System.Windows.Forms.Button()
        Me.Button98 = New System.Windows.Forms.Button()
        Me.Button99 = New System.Windows.Forms.Button()
        Me.Button100 = New System.Windows.Forms.Button()
        Me.Button101 = New System.Windows.Forms.Button()
        Me.Button102 = New System.Windows.Forms.Button()
        Me.Button103 = New System.Windows.Forms.Button()
        Me.Button104 = New System.Windows.Forms.Button()
        Me.Button105 = New System.Windows.Forms.Button()
        Me.Button106 = New System.Windows.Forms.Button()
        Me.Button107 = New System.Windows.Forms.Button()
        Me.Button108 = New System.Windows.Forms.Button()
        Me.Button109 = New System.Windows.Forms.Button()
        Me.Button110 = New System.Windows.Forms.Button()
        Me.Button111 = New System.Windows.Forms.Button()
        Me.Button112 = New System.Windows.Forms.Button()
        Me.Button113 = New System.Windows.Forms.Button()
        Me.Button114 = New System.Windows.Forms.Button()
        Me.Button115 = New System.Windows.Forms.Button()
        Me.Button116 = New System.Windows.Forms.Button()
        Me.Button117 = New System.Windows.Forms.Button()
        Me.Button118 = New System.Windows.Forms.Button()
        Me.Button119 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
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
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.TabPage17 = New System.Windows.Forms.TabPage()
        Me.TabPage18 = New System.Windows.Forms.TabPage()
        Me.TabPage19 = New System.Windows.Forms.TabPage()
        Me.TabPage20 = New System.Windows.Forms.TabPage()
        Me.TabPage21 = New System.Windows.Forms.TabPage()
        Me.TabPage22 = New System.Windows.Forms.TabPage()
        Me.TabPage23 = New System.Windows.Forms.TabPage()
        Me.TabPage24 = New System.Windows.Forms.TabPage()
        Me.TabPage25 = New System.Windows.Forms.TabPage()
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
        Me.TextBox13 = New System.Windows.Forms.TextBox()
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
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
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
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser3 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser4 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser5 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser6 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser7 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser8 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser9 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser10 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser11 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser12 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser13 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser14 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser15 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser16 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser17 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser18 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser19 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser20 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser21 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser22 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser23 = New System.Windows.Forms.WebBrowser()
        Me.WebBrowser24 = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(968, 60)
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(158, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(308, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(458, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(608, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(758, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(158, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Label9"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(308, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(458, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Label11"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(608, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Label12"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(758, 31)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Label13"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Label14"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(158, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Label15"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(308, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Label16"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(458, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Label17"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(608, 56)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Label18"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(758, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Label20"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 81)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Label21"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(158, 81)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(308, 81)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Label23"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(458, 81)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 21
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(608, 81)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "Label25"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(758, 81)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 23
        Me.Label28.Text = "Label28"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(8, 106)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 24
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(158, 106)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 25
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(308, 106)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 26
        Me.Label31.Text = "Label31"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(458, 106)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(140, 20)
        Me.TextBox1.TabIndex = 27
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(608, 106)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(140, 20)
        Me.TextBox2.TabIndex = 28
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(758, 106)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(140, 20)
        Me.TextBox3.TabIndex = 29
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(8, 134)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(140, 20)
        Me.TextBox4.TabIndex = 30
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(158, 134)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(140, 20)
        Me.TextBox5.TabIndex = 31
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(308, 134)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 23)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(458, 134)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 23)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(608, 134)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(140, 23)
        Me.Button3.TabIndex = 34
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(758, 134)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 23)
        Me.Button4.TabIndex = 35
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(8, 165)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(140, 23)
        Me.Button33.TabIndex = 36
        Me.Button33.Text = "Button33"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(158, 165)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(140, 40)
        Me.Panel1.TabIndex = 37
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(308, 165)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(140, 40)
        Me.Panel2.TabIndex = 38
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(458, 165)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(140, 40)
        Me.Panel4.TabIndex = 39
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(8, 213)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser1.TabIndex = 40
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(968, 383)
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Label19"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(158, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.TabIndex = 42
        Me.Label44.Text = "Label44"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(308, 6)
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 43
        Me.Label45.Text = "Label45"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(458, 6)
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 44
        Me.Label46.Text = "Label46"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(608, 6)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(140, 20)
        Me.TextBox6.TabIndex = 45
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(758, 6)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(140, 20)
        Me.TextBox7.TabIndex = 46
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(8, 34)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(140, 20)
        Me.TextBox8.TabIndex = 47
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(158, 34)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(140, 20)
        Me.TextBox9.TabIndex = 48
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(308, 34)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(140, 20)
        Me.TextBox10.TabIndex = 49
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(458, 34)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(140, 23)
        Me.Button5.TabIndex = 50
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(608, 34)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(140, 23)
        Me.Button6.TabIndex = 51
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(758, 34)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(140, 23)
        Me.Button7.TabIndex = 52
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(8, 65)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 23)
        Me.Button8.TabIndex = 53
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(158, 65)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(140, 23)
        Me.Button9.TabIndex = 54
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(308, 65)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(140, 40)
        Me.Panel5.TabIndex = 55
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Location = New System.Drawing.Point(8, 113)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser2.TabIndex = 56
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(968, 283)
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(8, 6)
        Me.Label47.Name = "Label47"
        Me.Label47.TabIndex = 57
        Me.Label47.Text = "Label47"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(158, 6)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(140, 20)
        Me.TextBox11.TabIndex = 58
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(308, 6)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(140, 23)
        Me.Button10.TabIndex = 59
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(458, 6)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(140, 23)
        Me.Button11.TabIndex = 60
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(608, 6)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(140, 40)
        Me.Panel6.TabIndex = 61
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(968, 66)
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(8, 6)
        Me.Label71.Name = "Label71"
        Me.Label71.TabIndex = 62
        Me.Label71.Text = "Label71"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(158, 6)
        Me.Label72.Name = "Label72"
        Me.Label72.TabIndex = 63
        Me.Label72.Text = "Label72"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(308, 6)
        Me.Label82.Name = "Label82"
        Me.Label82.TabIndex = 64
        Me.Label82.Text = "Label82"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(458, 6)
        Me.Label83.Name = "Label83"
        Me.Label83.TabIndex = 65
        Me.Label83.Text = "Label83"
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(608, 6)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(140, 20)
        Me.TextBox50.TabIndex = 66
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(758, 6)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(140, 20)
        Me.TextBox51.TabIndex = 67
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(8, 34)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(140, 20)
        Me.TextBox52.TabIndex = 68
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(158, 34)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(140, 20)
        Me.TextBox53.TabIndex = 69
        '
        'Button74
        '
        Me.Button74.Location = New System.Drawing.Point(308, 34)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(140, 23)
        Me.Button74.TabIndex = 70
        Me.Button74.Text = "Button74"
        Me.Button74.UseVisualStyleBackColor = True
        '
        'Button75
        '
        Me.Button75.Location = New System.Drawing.Point(458, 34)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(140, 23)
        Me.Button75.TabIndex = 71
        Me.Button75.Text = "Button75"
        Me.Button75.UseVisualStyleBackColor = True
        '
        'Button76
        '
        Me.Button76.Location = New System.Drawing.Point(608, 34)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(140, 23)
        Me.Button76.TabIndex = 72
        Me.Button76.Text = "Button76"
        Me.Button76.UseVisualStyleBackColor = True
        '
        'Button77
        '
        Me.Button77.Location = New System.Drawing.Point(758, 34)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(140, 23)
        Me.Button77.TabIndex = 73
        Me.Button77.Text = "Button77"
        Me.Button77.UseVisualStyleBackColor = True
        '
        'Button78
        '
        Me.Button78.Location = New System.Drawing.Point(8, 65)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(140, 23)
        Me.Button78.TabIndex = 74
        Me.Button78.Text = "Button78"
        Me.Button78.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(158, 65)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(140, 23)
        Me.Button79.TabIndex = 75
        Me.Button79.Text = "Button79"
        Me.Button79.UseVisualStyleBackColor = True
        '
        'Button80
        '
        Me.Button80.Location = New System.Drawing.Point(308, 65)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(140, 23)
        Me.Button80.TabIndex = 76
        Me.Button80.Text = "Button80"
        Me.Button80.UseVisualStyleBackColor = True
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(458, 65)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(140, 23)
        Me.Button81.TabIndex = 77
        Me.Button81.Text = "Button81"
        Me.Button81.UseVisualStyleBackColor = True
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(608, 65)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(140, 23)
        Me.Button82.TabIndex = 78
        Me.Button82.Text = "Button82"
        Me.Button82.UseVisualStyleBackColor = True
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(758, 65)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(140, 23)
        Me.Button83.TabIndex = 79
        Me.Button83.Text = "Button83"
        Me.Button83.UseVisualStyleBackColor = True
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(8, 96)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(140, 23)
        Me.Button84.TabIndex = 80
        Me.Button84.Text = "Button84"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(158, 96)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(140, 23)
        Me.Button85.TabIndex = 81
        Me.Button85.Text = "Button85"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(308, 96)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(140, 23)
        Me.Button86.TabIndex = 82
        Me.Button86.Text = "Button86"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(458, 96)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(140, 23)
        Me.Button87.TabIndex = 83
        Me.Button87.Text = "Button87"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(608, 96)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(140, 23)
        Me.Button88.TabIndex = 84
        Me.Button88.Text = "Button88"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'Button89
        '
        Me.Button89.Location = New System.Drawing.Point(758, 96)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(140, 23)
        Me.Button89.TabIndex = 85
        Me.Button89.Text = "Button89"
        Me.Button89.UseVisualStyleBackColor = True
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(8, 127)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(140, 23)
        Me.Button90.TabIndex = 86
        Me.Button90.Text = "Button90"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button91
        '
        Me.Button91.Location = New System.Drawing.Point(158, 127)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(140, 23)
        Me.Button91.TabIndex = 87
        Me.Button91.Text = "Button91"
        Me.Button91.UseVisualStyleBackColor = True
        '
        'Button92
        '
        Me.Button92.Location = New System.Drawing.Point(308, 127)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(140, 23)
        Me.Button92.TabIndex = 88
        Me.Button92.Text = "Button92"
        Me.Button92.UseVisualStyleBackColor = True
        '
        'Button93
        '
        Me.Button93.Location = New System.Drawing.Point(458, 127)
        Me.Button93.Name = "Button93"
        Me.Button93.Size = New System.Drawing.Size(140, 23)
        Me.Button93.TabIndex = 89
        Me.Button93.Text = "Button93"
        Me.Button93.UseVisualStyleBackColor = True
        '
        'Button94
        '
        Me.Button94.Location = New System.Drawing.Point(608, 127)
        Me.Button94.Name = "Button94"
        Me.Button94.Size = New System.Drawing.Size(140, 23)
        Me.Button94.TabIndex = 90
        Me.Button94.Text = "Button94"
        Me.Button94.UseVisualStyleBackColor = True
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(758, 127)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(140, 23)
        Me.Button95.TabIndex = 91
        Me.Button95.Text = "Button95"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button96
        '
        Me.Button96.Location = New System.Drawing.Point(8, 158)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(140, 23)
        Me.Button96.TabIndex = 92
        Me.Button96.Text = "Button96"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'Button97
        '
        Me.Button97.Location = New System.Drawing.Point(158, 158)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(140, 23)
        Me.Button97.TabIndex = 93
        Me.Button97.Text = "Button97"
        Me.Button97.UseVisualStyleBackColor = True
        '
        'Button98
        '
        Me.Button98.Location = New System.Drawing.Point(308, 158)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(140, 23)
        Me.Button98.TabIndex = 94
        Me.Button98.Text = "Button98"
        Me.Button98.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(458, 158)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(140, 40)
        Me.Panel8.TabIndex = 95
        '
        'WebBrowser19
        '
        Me.WebBrowser19.Location = New System.Drawing.Point(8, 206)
        Me.WebBrowser19.Name = "WebBrowser19"
        Me.WebBrowser19.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser19.TabIndex = 96
        Me.WebBrowser19.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage20
        '
        Me.TabPage20.Location = New System.Drawing.Point(4, 22)
        Me.TabPage20.Name = "TabPage20"
        Me.TabPage20.Size = New System.Drawing.Size(968, 376)
        Me.TabPage20.Text = "TabPage20"
        Me.TabPage20.UseVisualStyleBackColor = True
        Me.TabPage20.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(8, 6)
        Me.Label73.Name = "Label73"
        Me.Label73.TabIndex = 97
        Me.Label73.Text = "Label73"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(158, 6)
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 98
        Me.Label74.Text = "Label74"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(308, 6)
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 99
        Me.Label75.Text = "Label75"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(458, 6)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(140, 20)
        Me.TextBox54.TabIndex = 100
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(608, 6)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(140, 20)
        Me.TextBox55.TabIndex = 101
        '
        'Button99
        '
        Me.Button99.Location = New System.Drawing.Point(758, 6)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(140, 23)
        Me.Button99.TabIndex = 102
        Me.Button99.Text = "Button99"
        Me.Button99.UseVisualStyleBackColor = True
        '
        'Button100
        '
        Me.Button100.Location = New System.Drawing.Point(8, 37)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(140, 23)
        Me.Button100.TabIndex = 103
        Me.Button100.Text = "Button100"
        Me.Button100.UseVisualStyleBackColor = True
        '
        'Button101
        '
        Me.Button101.Location = New System.Drawing.Point(158, 37)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(140, 23)
        Me.Button101.TabIndex = 104
        Me.Button101.Text = "Button101"
        Me.Button101.UseVisualStyleBackColor = True
        '
        'Button102
        '
        Me.Button102.Location = New System.Drawing.Point(308, 37)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(140, 23)
        Me.Button102.TabIndex = 105
        Me.Button102.Text = "Button102"
        Me.Button102.UseVisualStyleBackColor = True
        '
        'Button103
        '
        Me.Button103.Location = New System.Drawing.Point(458, 37)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(140, 23)
        Me.Button103.TabIndex = 106
        Me.Button103.Text = "Button103"
        Me.Button103.UseVisualStyleBackColor = True
        '
        'WebBrowser20
        '
        Me.WebBrowser20.Location = New System.Drawing.Point(8, 68)
        Me.WebBrowser20.Name = "WebBrowser20"
        Me.WebBrowser20.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser20.TabIndex = 107
        Me.WebBrowser20.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage21
        '
        Me.TabPage21.Location = New System.Drawing.Point(4, 22)
        Me.TabPage21.Name = "TabPage21"
        Me.TabPage21.Size = New System.Drawing.Size(968, 238)
        Me.TabPage21.Text = "TabPage21"
        Me.TabPage21.UseVisualStyleBackColor = True
        Me.TabPage21.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(8, 6)
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 108
        Me.Label76.Text = "Label76"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(158, 6)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 109
        Me.Label77.Text = "Label77"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(308, 6)
        Me.Label78.Name = "Label78"
        Me.Label78.TabIndex = 110
        Me.Label78.Text = "Label78"
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(458, 6)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(140, 20)
        Me.TextBox56.TabIndex = 111
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(608, 6)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(140, 20)
        Me.TextBox57.TabIndex = 112
        '
        'Button104
        '
        Me.Button104.Location = New System.Drawing.Point(758, 6)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(140, 23)
        Me.Button104.TabIndex = 113
        Me.Button104.Text = "Button104"
        Me.Button104.UseVisualStyleBackColor = True
        '
        'Button105
        '
        Me.Button105.Location = New System.Drawing.Point(8, 37)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(140, 23)
        Me.Button105.TabIndex = 114
        Me.Button105.Text = "Button105"
        Me.Button105.UseVisualStyleBackColor = True
        '
        'Button106
        '
        Me.Button106.Location = New System.Drawing.Point(158, 37)
        Me.Button106.Name = "Button106"
        Me.Button106.Size = New System.Drawing.Size(140, 23)
        Me.Button106.TabIndex = 115
        Me.Button106.Text = "Button106"
        Me.Button106.UseVisualStyleBackColor = True
        '
        'Button107
        '
        Me.Button107.Location = New System.Drawing.Point(308, 37)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(140, 23)
        Me.Button107.TabIndex = 116
        Me.Button107.Text = "Button107"
        Me.Button107.UseVisualStyleBackColor = True
        '
        'WebBrowser21
        '
        Me.WebBrowser21.Location = New System.Drawing.Point(8, 68)
        Me.WebBrowser21.Name = "WebBrowser21"
        Me.WebBrowser21.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser21.TabIndex = 117
        Me.WebBrowser21.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage22
        '
        Me.TabPage22.Location = New System.Drawing.Point(4, 22)
        Me.TabPage22.Name = "TabPage22"
        Me.TabPage22.Size = New System.Drawing.Size(968, 238)
        Me.TabPage22.Text = "TabPage22"
        Me.TabPage22.UseVisualStyleBackColor = True
        Me.TabPage22.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(8, 6)
        Me.Label79.Name = "Label79"
        Me.Label79.TabIndex = 118
        Me.Label79.Text = "Label79"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(158, 6)
        Me.Label80.Name = "Label80"
        Me.Label80.TabIndex = 119
        Me.Label80.Text = "Label80"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(308, 6)
        Me.Label81.Name = "Label81"
        Me.Label81.TabIndex = 120
        Me.Label81.Text = "Label81"
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(458, 6)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(140, 20)
        Me.TextBox58.TabIndex = 121
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(608, 6)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(140, 20)
        Me.TextBox59.TabIndex = 122
        '
        'Button108
        '
        Me.Button108.Location = New System.Drawing.Point(758, 6)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(140, 23)
        Me.Button108.TabIndex = 123
        Me.Button108.Text = "Button108"
        Me.Button108.UseVisualStyleBackColor = True
        '
        'Button109
        '
        Me.Button109.Location = New System.Drawing.Point(8, 37)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(140, 23)
        Me.Button109.TabIndex = 124
        Me.Button109.Text = "Button109"
        Me.Button109.UseVisualStyleBackColor = True
        '
        'Button110
        '
        Me.Button110.Location = New System.Drawing.Point(158, 37)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(140, 23)
        Me.Button110.TabIndex = 125
        Me.Button110.Text = "Button110"
        Me.Button110.UseVisualStyleBackColor = True
        '
        'Button111
        '
        Me.Button111.Location = New System.Drawing.Point(308, 37)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(140, 23)
        Me.Button111.TabIndex = 126
        Me.Button111.Text = "Button111"
        Me.Button111.UseVisualStyleBackColor = True
        '
        'WebBrowser22
        '
        Me.WebBrowser22.Location = New System.Drawing.Point(8, 68)
        Me.WebBrowser22.Name = "WebBrowser22"
        Me.WebBrowser22.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser22.TabIndex = 127
        Me.WebBrowser22.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage23
        '
        Me.TabPage23.Location = New System.Drawing.Point(4, 22)
        Me.TabPage23.Name = "TabPage23"
        Me.TabPage23.Size = New System.Drawing.Size(968, 238)
        Me.TabPage23.Text = "TabPage23"
        Me.TabPage23.UseVisualStyleBackColor = True
        Me.TabPage23.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(8, 6)
        Me.Label84.Name = "Label84"
        Me.Label84.TabIndex = 128
        Me.Label84.Text = "Label84"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(158, 6)
        Me.Label85.Name = "Label85"
        Me.Label85.TabIndex = 129
        Me.Label85.Text = "Label85"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(308, 6)
        Me.Label86.Name = "Label86"
        Me.Label86.TabIndex = 130
        Me.Label86.Text = "Label86"
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(458, 6)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(140, 20)
        Me.TextBox60.TabIndex = 131
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(608, 6)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(140, 20)
        Me.TextBox61.TabIndex = 132
        '
        'Button112
        '
        Me.Button112.Location = New System.Drawing.Point(758, 6)
        Me.Button112.Name = "Button112"
        Me.Button112.Size = New System.Drawing.Size(140, 23)
        Me.Button112.TabIndex = 133
        Me.Button112.Text = "Button112"
        Me.Button112.UseVisualStyleBackColor = True
        '
        'Button113
        '
        Me.Button113.Location = New System.Drawing.Point(8, 37)
        Me.Button113.Name = "Button113"
        Me.Button113.Size = New System.Drawing.Size(140, 23)
        Me.Button113.TabIndex = 134
        Me.Button113.Text = "Button113"
        Me.Button113.UseVisualStyleBackColor = True
        '
        'Button114
        '
        Me.Button114.Location = New System.Drawing.Point(158, 37)
        Me.Button114.Name = "Button114"
        Me.Button114.Size = New System.Drawing.Size(140, 23)
        Me.Button114.TabIndex = 135
        Me.Button114.Text = "Button114"
        Me.Button114.UseVisualStyleBackColor = True
        '
        'Button115
        '
        Me.Button115.Location = New System.Drawing.Point(308, 37)
        Me.Button115.Name = "Button115"
        Me.Button115.Size = New System.Drawing.Size(140, 23)
        Me.Button115.TabIndex = 136
        Me.Button115.Text = "Button115"
        Me.Button115.UseVisualStyleBackColor = True
        '
        'WebBrowser23
        '
        Me.WebBrowser23.Location = New System.Drawing.Point(8, 68)
        Me.WebBrowser23.Name = "WebBrowser23"
        Me.WebBrowser23.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser23.TabIndex = 137
        Me.WebBrowser23.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage24
        '
        Me.TabPage24.Location = New System.Drawing.Point(4, 22)
        Me.TabPage24.Name = "TabPage24"
        Me.TabPage24.Size = New System.Drawing.Size(968, 238)
        Me.TabPage24.Text = "TabPage24"
        Me.TabPage24.UseVisualStyleBackColor = True
        Me.TabPage24.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(8, 6)
        Me.Label87.Name = "Label87"
        Me.Label87.TabIndex = 138
        Me.Label87.Text = "Label87"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(158, 6)
        Me.Label88.Name = "Label88"
        Me.Label88.TabIndex = 139
        Me.Label88.Text = "Label88"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(308, 6)
        Me.Label89.Name = "Label89"
        Me.Label89.TabIndex = 140
        Me.Label89.Text = "Label89"
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(458, 6)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(140, 20)
        Me.TextBox62.TabIndex = 141
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(608, 6)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(140, 20)
        Me.TextBox63.TabIndex = 142
        '
        'Button116
        '
        Me.Button116.Location = New System.Drawing.Point(758, 6)
        Me.Button116.Name = "Button116"
        Me.Button116.Size = New System.Drawing.Size(140, 23)
        Me.Button116.TabIndex = 143
        Me.Button116.Text = "Button116"
        Me.Button116.UseVisualStyleBackColor = True
        '
        'Button117
        '
        Me.Button117.Location = New System.Drawing.Point(8, 37)
        Me.Button117.Name = "Button117"
        Me.Button117.Size = New System.Drawing.Size(140, 23)
        Me.Button117.TabIndex = 144
        Me.Button117.Text = "Button117"
        Me.Button117.UseVisualStyleBackColor = True
        '
        'Button118
        '
        Me.Button118.Location = New System.Drawing.Point(158, 37)
        Me.Button118.Name = "Button118"
        Me.Button118.Size = New System.Drawing.Size(140, 23)
        Me.Button118.TabIndex = 145
        Me.Button118.Text = "Button118"
        Me.Button118.UseVisualStyleBackColor = True
        '
        'Button119
        '
        Me.Button119.Location = New System.Drawing.Point(308, 37)
        Me.Button119.Name = "Button119"
        Me.Button119.Size = New System.Drawing.Size(140, 23)
        Me.Button119.TabIndex = 146
        Me.Button119.Text = "Button119"
        Me.Button119.UseVisualStyleBackColor = True
        '
        'WebBrowser24
        '
        Me.WebBrowser24.Location = New System.Drawing.Point(8, 68)
        Me.WebBrowser24.Name = "WebBrowser24"
        Me.WebBrowser24.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser24.TabIndex = 147
        Me.WebBrowser24.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage25
        '
        Me.TabPage25.Location = New System.Drawing.Point(4, 22)
        Me.TabPage25.Name = "TabPage25"
        Me.TabPage25.Size = New System.Drawing.Size(968, 238)
        Me.TabPage25.Text = "TabPage25"
        Me.TabPage25.UseVisualStyleBackColor = True
        Me.TabPage25.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage6
        '
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(968, 60)
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 6)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 148
        Me.Label32.Text = "Label32"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(158, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 149
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(308, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 150
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(458, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 151
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(608, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 152
        Me.Label36.Text = "Label36"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(758, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.TabIndex = 153
        Me.Label37.Text = "Label37"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(8, 31)
        Me.Label38.Name = "Label38"
        Me.Label38.TabIndex = 154
        Me.Label38.Text = "Label38"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(158, 31)
        Me.Label39.Name = "Label39"
        Me.Label39.TabIndex = 155
        Me.Label39.Text = "Label39"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(308, 31)
        Me.Label40.Name = "Label40"
        Me.Label40.TabIndex = 156
        Me.Label40.Text = "Label40"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(458, 31)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 157
        Me.Label41.Text = "Label41"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(608, 31)
        Me.Label42.Name = "Label42"
        Me.Label42.TabIndex = 158
        Me.Label42.Text = "Label42"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(758, 31)
        Me.Label43.Name = "Label43"
        Me.Label43.TabIndex = 159
        Me.Label43.Text = "Label43"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(8, 56)
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 160
        Me.Label51.Text = "Label51"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(158, 56)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 161
        Me.Label52.Text = "Label52"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(308, 56)
        Me.Label63.Name = "Label63"
        Me.Label63.TabIndex = 162
        Me.Label63.Text = "Label63"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(458, 56)
        Me.Label64.Name = "Label64"
        Me.Label64.TabIndex = 163
        Me.Label64.Text = "Label64"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(608, 56)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(140, 20)
        Me.TextBox16.TabIndex = 164
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(758, 56)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(140, 20)
        Me.TextBox17.TabIndex = 165
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(8, 84)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(140, 20)
        Me.TextBox18.TabIndex = 166
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(158, 84)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(140, 20)
        Me.TextBox20.TabIndex = 167
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(308, 84)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(140, 23)
        Me.Button15.TabIndex = 168
        Me.Button15.Text = "Button15"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(458, 84)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(140, 23)
        Me.Button16.TabIndex = 169
        Me.Button16.Text = "Button16"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(608, 84)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(140, 23)
        Me.Button19.TabIndex = 170
        Me.Button19.Text = "Button19"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(758, 84)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(140, 23)
        Me.Button20.TabIndex = 171
        Me.Button20.Text = "Button20"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(8, 115)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(140, 40)
        Me.Panel3.TabIndex = 172
        '
        'TabPage5
        '
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(968, 175)
        Me.TabPage5.Text = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage7
        '
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(968, 60)
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage8
        '
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(968, 60)
        Me.TabPage8.Text = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage9
        '
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(968, 60)
        Me.TabPage9.Text = "TabPage9"
        Me.TabPage9.UseVisualStyleBackColor = True
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage10
        '
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(968, 60)
        Me.TabPage10.Text = "TabPage10"
        Me.TabPage10.UseVisualStyleBackColor = True
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage11
        '
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(968, 60)
        Me.TabPage11.Text = "TabPage11"
        Me.TabPage11.UseVisualStyleBackColor = True
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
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
        'TabPage13
        '
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(968, 60)
        Me.TabPage13.Text = "TabPage13"
        Me.TabPage13.UseVisualStyleBackColor = True
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage14
        '
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(968, 60)
        Me.TabPage14.Text = "TabPage14"
        Me.TabPage14.UseVisualStyleBackColor = True
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage15
        '
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(968, 60)
        Me.TabPage15.Text = "TabPage15"
        Me.TabPage15.UseVisualStyleBackColor = True
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage16
        '
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Size = New System.Drawing.Size(968, 60)
        Me.TabPage16.Text = "TabPage16"
        Me.TabPage16.UseVisualStyleBackColor = True
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        '
        'TabPage17
        '
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Size = New System.Drawing.Size(968, 60)
        Me.TabPage17.Text = "TabPage17"
        Me.TabPage17.UseVisualStyleBackColor = True
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 173
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(158, 6)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 174
        Me.Label27.Text = "Label27"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(308, 6)
        Me.Label53.Name = "Label53"
        Me.Label53.TabIndex = 175
        Me.Label53.Text = "Label53"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(458, 6)
        Me.Label54.Name = "Label54"
        Me.Label54.TabIndex = 176
        Me.Label54.Text = "Label54"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(608, 6)
        Me.Label55.Name = "Label55"
        Me.Label55.TabIndex = 177
        Me.Label55.Text = "Label55"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(758, 6)
        Me.Label56.Name = "Label56"
        Me.Label56.TabIndex = 178
        Me.Label56.Text = "Label56"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(8, 31)
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 179
        Me.Label57.Text = "Label57"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(158, 31)
        Me.Label58.Name = "Label58"
        Me.Label58.TabIndex = 180
        Me.Label58.Text = "Label58"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(308, 31)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(140, 20)
        Me.TextBox22.TabIndex = 181
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(458, 31)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(140, 20)
        Me.TextBox23.TabIndex = 182
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(608, 31)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(140, 20)
        Me.TextBox24.TabIndex = 183
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(758, 31)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(140, 20)
        Me.TextBox25.TabIndex = 184
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(8, 59)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(140, 20)
        Me.TextBox26.TabIndex = 185
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(158, 59)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(140, 20)
        Me.TextBox27.TabIndex = 186
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(308, 59)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(140, 20)
        Me.TextBox28.TabIndex = 187
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(458, 59)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(140, 20)
        Me.TextBox29.TabIndex = 188
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(608, 59)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(140, 20)
        Me.TextBox30.TabIndex = 189
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(758, 59)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(140, 20)
        Me.TextBox31.TabIndex = 190
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(8, 87)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(140, 20)
        Me.TextBox32.TabIndex = 191
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(158, 87)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(140, 20)
        Me.TextBox33.TabIndex = 192
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(308, 87)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(140, 23)
        Me.Button22.TabIndex = 193
        Me.Button22.Text = "Button22"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(458, 87)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(140, 23)
        Me.Button23.TabIndex = 194
        Me.Button23.Text = "Button23"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(608, 87)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(140, 23)
        Me.Button24.TabIndex = 195
        Me.Button24.Text = "Button24"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(758, 87)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(140, 23)
        Me.Button25.TabIndex = 196
        Me.Button25.Text = "Button25"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(8, 118)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(140, 23)
        Me.Button26.TabIndex = 197
        Me.Button26.Text = "Button26"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(158, 118)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(140, 23)
        Me.Button27.TabIndex = 198
        Me.Button27.Text = "Button27"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(308, 118)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(140, 23)
        Me.Button28.TabIndex = 199
        Me.Button28.Text = "Button28"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(458, 118)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(140, 23)
        Me.Button29.TabIndex = 200
        Me.Button29.Text = "Button29"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(608, 118)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(140, 23)
        Me.Button30.TabIndex = 201
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(758, 118)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(140, 23)
        Me.Button31.TabIndex = 202
        Me.Button31.Text = "Button31"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(8, 149)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(140, 23)
        Me.Button32.TabIndex = 203
        Me.Button32.Text = "Button32"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(158, 149)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(140, 23)
        Me.Button34.TabIndex = 204
        Me.Button34.Text = "Button34"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(308, 149)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(140, 23)
        Me.Button35.TabIndex = 205
        Me.Button35.Text = "Button35"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(458, 149)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(140, 23)
        Me.Button36.TabIndex = 206
        Me.Button36.Text = "Button36"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(608, 149)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(140, 23)
        Me.Button37.TabIndex = 207
        Me.Button37.Text = "Button37"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(758, 149)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(140, 23)
        Me.Button38.TabIndex = 208
        Me.Button38.Text = "Button38"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(8, 180)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(140, 23)
        Me.Button39.TabIndex = 209
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(158, 180)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(140, 23)
        Me.Button40.TabIndex = 210
        Me.Button40.Text = "Button40"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(308, 180)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(140, 23)
        Me.Button41.TabIndex = 211
        Me.Button41.Text = "Button41"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(458, 180)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(140, 23)
        Me.Button42.TabIndex = 212
        Me.Button42.Text = "Button42"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(608, 180)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(140, 23)
        Me.Button43.TabIndex = 213
        Me.Button43.Text = "Button43"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(758, 180)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(140, 23)
        Me.Button44.TabIndex = 214
        Me.Button44.Text = "Button44"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(8, 211)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(140, 23)
        Me.Button45.TabIndex = 215
        Me.Button45.Text = "Button45"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'WebBrowser5
        '
        Me.WebBrowser5.Location = New System.Drawing.Point(8, 242)
        Me.WebBrowser5.Name = "WebBrowser5"
        Me.WebBrowser5.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser5.TabIndex = 216
        Me.WebBrowser5.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser6
        '
        Me.WebBrowser6.Location = New System.Drawing.Point(488, 242)
        Me.WebBrowser6.Name = "WebBrowser6"
        Me.WebBrowser6.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser6.TabIndex = 217
        Me.WebBrowser6.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser7
        '
        Me.WebBrowser7.Location = New System.Drawing.Point(8, 400)
        Me.WebBrowser7.Name = "WebBrowser7"
        Me.WebBrowser7.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser7.TabIndex = 218
        Me.WebBrowser7.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser8
        '
        Me.WebBrowser8.Location = New System.Drawing.Point(488, 400)
        Me.WebBrowser8.Name = "WebBrowser8"
        Me.WebBrowser8.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser8.TabIndex = 219
        Me.WebBrowser8.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser9
        '
        Me.WebBrowser9.Location = New System.Drawing.Point(8, 558)
        Me.WebBrowser9.Name = "WebBrowser9"
        Me.WebBrowser9.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser9.TabIndex = 220
        Me.WebBrowser9.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser10
        '
        Me.WebBrowser10.Location = New System.Drawing.Point(488, 558)
        Me.WebBrowser10.Name = "WebBrowser10"
        Me.WebBrowser10.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser10.TabIndex = 221
        Me.WebBrowser10.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser11
        '
        Me.WebBrowser11.Location = New System.Drawing.Point(8, 716)
        Me.WebBrowser11.Name = "WebBrowser11"
        Me.WebBrowser11.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser11.TabIndex = 222
        Me.WebBrowser11.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage18
        '
        Me.TabPage18.Location = New System.Drawing.Point(4, 22)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Size = New System.Drawing.Size(968, 886)
        Me.TabPage18.Text = "TabPage18"
        Me.TabPage18.UseVisualStyleBackColor = True
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(8, 6)
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 223
        Me.Label59.Text = "Label59"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(158, 6)
        Me.Label60.Name = "Label60"
        Me.Label60.TabIndex = 224
        Me.Label60.Text = "Label60"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(308, 6)
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 225
        Me.Label61.Text = "Label61"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(458, 6)
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 226
        Me.Label62.Text = "Label62"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(608, 6)
        Me.Label65.Name = "Label65"
        Me.Label65.TabIndex = 227
        Me.Label65.Text = "Label65"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(758, 6)
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 228
        Me.Label66.Text = "Label66"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(8, 31)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 229
        Me.Label67.Text = "Label67"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(158, 31)
        Me.Label68.Name = "Label68"
        Me.Label68.TabIndex = 230
        Me.Label68.Text = "Label68"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(308, 31)
        Me.Label69.Name = "Label69"
        Me.Label69.TabIndex = 231
        Me.Label69.Text = "Label69"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(458, 31)
        Me.Label70.Name = "Label70"
        Me.Label70.TabIndex = 232
        Me.Label70.Text = "Label70"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(608, 31)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabIndex = 233
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(758, 31)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(140, 20)
        Me.TextBox21.TabIndex = 234
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(8, 59)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(140, 20)
        Me.TextBox34.TabIndex = 235
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(158, 59)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(140, 20)
        Me.TextBox35.TabIndex = 236
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(308, 59)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(140, 20)
        Me.TextBox36.TabIndex = 237
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(458, 59)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(140, 20)
        Me.TextBox37.TabIndex = 238
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(608, 59)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(140, 20)
        Me.TextBox38.TabIndex = 239
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(758, 59)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(140, 20)
        Me.TextBox39.TabIndex = 240
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(8, 87)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(140, 20)
        Me.TextBox40.TabIndex = 241
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(158, 87)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(140, 20)
        Me.TextBox41.TabIndex = 242
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(308, 87)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(140, 20)
        Me.TextBox42.TabIndex = 243
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(458, 87)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(140, 20)
        Me.TextBox43.TabIndex = 244
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(608, 87)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(140, 20)
        Me.TextBox44.TabIndex = 245
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(758, 87)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(140, 20)
        Me.TextBox45.TabIndex = 246
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(8, 115)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(140, 20)
        Me.TextBox46.TabIndex = 247
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(158, 115)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(140, 20)
        Me.TextBox47.TabIndex = 248
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(308, 115)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(140, 20)
        Me.TextBox48.TabIndex = 249
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(458, 115)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(140, 20)
        Me.TextBox49.TabIndex = 250
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(608, 115)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(140, 23)
        Me.Button21.TabIndex = 251
        Me.Button21.Text = "Button21"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(758, 115)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(140, 23)
        Me.Button46.TabIndex = 252
        Me.Button46.Text = "Button46"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(8, 146)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(140, 23)
        Me.Button47.TabIndex = 253
        Me.Button47.Text = "Button47"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(158, 146)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(140, 23)
        Me.Button48.TabIndex = 254
        Me.Button48.Text = "Button48"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(308, 146)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(140, 23)
        Me.Button49.TabIndex = 255
        Me.Button49.Text = "Button49"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(458, 146)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(140, 23)
        Me.Button50.TabIndex = 256
        Me.Button50.Text = "Button50"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(608, 146)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(140, 23)
        Me.Button51.TabIndex = 257
        Me.Button51.Text = "Button51"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(758, 146)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(140, 23)
        Me.Button52.TabIndex = 258
        Me.Button52.Text = "Button52"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(8, 177)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(140, 23)
        Me.Button53.TabIndex = 259
        Me.Button53.Text = "Button53"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(158, 177)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(140, 23)
        Me.Button54.TabIndex = 260
        Me.Button54.Text = "Button54"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(308, 177)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(140, 23)
        Me.Button55.TabIndex = 261
        Me.Button55.Text = "Button55"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(458, 177)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(140, 23)
        Me.Button56.TabIndex = 262
        Me.Button56.Text = "Button56"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(608, 177)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(140, 23)
        Me.Button57.TabIndex = 263
        Me.Button57.Text = "Button57"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(758, 177)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(140, 23)
        Me.Button58.TabIndex = 264
        Me.Button58.Text = "Button58"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(8, 208)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(140, 23)
        Me.Button59.TabIndex = 265
        Me.Button59.Text = "Button59"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button60
        '
        Me.Button60.Location = New System.Drawing.Point(158, 208)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(140, 23)
        Me.Button60.TabIndex = 266
        Me.Button60.Text = "Button60"
        Me.Button60.UseVisualStyleBackColor = True
        '
        'Button61
        '
        Me.Button61.Location = New System.Drawing.Point(308, 208)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(140, 23)
        Me.Button61.TabIndex = 267
        Me.Button61.Text = "Button61"
        Me.Button61.UseVisualStyleBackColor = True
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(458, 208)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(140, 23)
        Me.Button62.TabIndex = 268
        Me.Button62.Text = "Button62"
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Button63
        '
        Me.Button63.Location = New System.Drawing.Point(608, 208)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(140, 23)
        Me.Button63.TabIndex = 269
        Me.Button63.Text = "Button63"
        Me.Button63.UseVisualStyleBackColor = True
        '
        'Button64
        '
        Me.Button64.Location = New System.Drawing.Point(758, 208)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(140, 23)
        Me.Button64.TabIndex = 270
        Me.Button64.Text = "Button64"
        Me.Button64.UseVisualStyleBackColor = True
        '
        'Button65
        '
        Me.Button65.Location = New System.Drawing.Point(8, 239)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(140, 23)
        Me.Button65.TabIndex = 271
        Me.Button65.Text = "Button65"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Button66
        '
        Me.Button66.Location = New System.Drawing.Point(158, 239)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(140, 23)
        Me.Button66.TabIndex = 272
        Me.Button66.Text = "Button66"
        Me.Button66.UseVisualStyleBackColor = True
        '
        'Button67
        '
        Me.Button67.Location = New System.Drawing.Point(308, 239)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(140, 23)
        Me.Button67.TabIndex = 273
        Me.Button67.Text = "Button67"
        Me.Button67.UseVisualStyleBackColor = True
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(458, 239)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(140, 23)
        Me.Button68.TabIndex = 274
        Me.Button68.Text = "Button68"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'Button69
        '
        Me.Button69.Location = New System.Drawing.Point(608, 239)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(140, 23)
        Me.Button69.TabIndex = 275
        Me.Button69.Text = "Button69"
        Me.Button69.UseVisualStyleBackColor = True
        '
        'Button70
        '
        Me.Button70.Location = New System.Drawing.Point(758, 239)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(140, 23)
        Me.Button70.TabIndex = 276
        Me.Button70.Text = "Button70"
        Me.Button70.UseVisualStyleBackColor = True
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(8, 270)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(140, 23)
        Me.Button71.TabIndex = 277
        Me.Button71.Text = "Button71"
        Me.Button71.UseVisualStyleBackColor = True
        '
        'Button72
        '
        Me.Button72.Location = New System.Drawing.Point(158, 270)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(140, 23)
        Me.Button72.TabIndex = 278
        Me.Button72.Text = "Button72"
        Me.Button72.UseVisualStyleBackColor = True
        '
        'Button73
        '
        Me.Button73.Location = New System.Drawing.Point(308, 270)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(140, 23)
        Me.Button73.TabIndex = 279
        Me.Button73.Text = "Button73"
        Me.Button73.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Location = New System.Drawing.Point(458, 270)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(140, 40)
        Me.Panel7.TabIndex = 280
        '
        'WebBrowser12
        '
        Me.WebBrowser12.Location = New System.Drawing.Point(8, 318)
        Me.WebBrowser12.Name = "WebBrowser12"
        Me.WebBrowser12.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser12.TabIndex = 281
        Me.WebBrowser12.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser13
        '
        Me.WebBrowser13.Location = New System.Drawing.Point(488, 318)
        Me.WebBrowser13.Name = "WebBrowser13"
        Me.WebBrowser13.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser13.TabIndex = 282
        Me.WebBrowser13.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser14
        '
        Me.WebBrowser14.Location = New System.Drawing.Point(8, 476)
        Me.WebBrowser14.Name = "WebBrowser14"
        Me.WebBrowser14.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser14.TabIndex = 283
        Me.WebBrowser14.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser15
        '
        Me.WebBrowser15.Location = New System.Drawing.Point(488, 476)
        Me.WebBrowser15.Name = "WebBrowser15"
        Me.WebBrowser15.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser15.TabIndex = 284
        Me.WebBrowser15.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser16
        '
        Me.WebBrowser16.Location = New System.Drawing.Point(8, 634)
        Me.WebBrowser16.Name = "WebBrowser16"
        Me.WebBrowser16.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser16.TabIndex = 285
        Me.WebBrowser16.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser17
        '
        Me.WebBrowser17.Location = New System.Drawing.Point(488, 634)
        Me.WebBrowser17.Name = "WebBrowser17"
        Me.WebBrowser17.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser17.TabIndex = 286
        Me.WebBrowser17.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser18
        '
        Me.WebBrowser18.Location = New System.Drawing.Point(8, 792)
        Me.WebBrowser18.Name = "WebBrowser18"
        Me.WebBrowser18.Size = New System.Drawing.Size(472, 150)
        Me.WebBrowser18.TabIndex = 287
        Me.WebBrowser18.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabPage19
        '
        Me.TabPage19.Location = New System.Drawing.Point(4, 22)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Size = New System.Drawing.Size(968, 962)
        Me.TabPage19.Text = "TabPage19"
        Me.TabPage19.UseVisualStyleBackColor = True
        Me.TabPage19.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 288
        Me.Label2.Text = "Label2"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(162, 12)
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 289
        Me.Label48.Text = "Label48"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(312, 12)
        Me.Label49.Name = "Label49"
        Me.Label49.TabIndex = 290
        Me.Label49.Text = "Label49"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(462, 12)
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 291
        Me.Label50.Text = "Label50"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(612, 12)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(140, 20)
        Me.TextBox12.TabIndex = 292
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(762, 12)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(140, 20)
        Me.TextBox13.TabIndex = 293
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 40)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(140, 20)
        Me.TextBox14.TabIndex = 294
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(162, 40)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(140, 20)
        Me.TextBox15.TabIndex = 295
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(312, 40)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(140, 20)
        Me.TextBox19.TabIndex = 296
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(462, 40)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(140, 23)
        Me.Button12.TabIndex = 297
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(612, 40)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(140, 23)
        Me.Button13.TabIndex = 298
        Me.Button13.Text = "Button13"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(762, 40)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(140, 23)
        Me.Button14.TabIndex = 299
        Me.Button14.Text = "Button14"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(12, 71)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(140, 23)
        Me.Button17.TabIndex = 300
        Me.Button17.Text = "Button17"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(162, 71)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(140, 23)
        Me.Button18.TabIndex = 301
        Me.Button18.Text = "Button18"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'WebBrowser3
        '
        Me.WebBrowser3.Location = New System.Drawing.Point(12, 102)
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.Size = New System.Drawing.Size(484, 150)
        Me.WebBrowser3.TabIndex = 302
        Me.WebBrowser3.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'WebBrowser4
        '
        Me.WebBrowser4.Location = New System.Drawing.Point(504, 102)
        Me.WebBrowser4.Name = "WebBrowser4"
        Me.WebBrowser4.Size = New System.Drawing.Size(484, 150)
        Me.WebBrowser4.TabIndex = 303
        Me.WebBrowser4.MinimumSize = New System.Drawing.Size(20, 20)
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(12, 260)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(976, 992)
        Me.TabControl1.TabIndex = 304
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.WebBrowser3)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.WebBrowser4)
        Me.Controls.Add(Me.Button17)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabPage2.Controls.Add(Me.WebBrowser1)
        Me.TabPage2.Controls.Add(Me.Button33)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label30)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.TextBox4)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.TextBox3)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.TextBox5)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabPage3.Controls.Add(Me.Button6)
        Me.TabPage3.Controls.Add(Me.TextBox9)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.Button7)
        Me.TabPage3.Controls.Add(Me.TextBox8)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Controls.Add(Me.Button5)
        Me.TabPage3.Controls.Add(Me.TextBox6)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Controls.Add(Me.TextBox7)
        Me.TabPage3.Controls.Add(Me.Label44)
        Me.TabPage3.Controls.Add(Me.WebBrowser2)
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.Button9)
        Me.TabPage3.Controls.Add(Me.TextBox10)
        Me.TabPage3.Controls.Add(Me.Label46)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabPage4.Controls.Add(Me.Button10)
        Me.TabPage4.Controls.Add(Me.Button11)
        Me.TabPage4.Controls.Add(Me.TextBox11)
        Me.TabPage4.Controls.Add(Me.Label47)
        Me.TabPage4.Controls.Add(Me.Panel6)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabPage20.Controls.Add(Me.TextBox50)
        Me.TabPage20.Controls.Add(Me.Button74)
        Me.TabPage20.Controls.Add(Me.TextBox51)
        Me.TabPage20.Controls.Add(Me.Label71)
        Me.TabPage20.Controls.Add(Me.Button75)
        Me.TabPage20.Controls.Add(Me.Button76)
        Me.TabPage20.Controls.Add(Me.WebBrowser19)
        Me.TabPage20.Controls.Add(Me.Panel8)
        Me.TabPage20.Controls.Add(Me.Label82)
        Me.TabPage20.Controls.Add(Me.Label83)
        Me.TabPage20.Controls.Add(Me.Button77)
        Me.TabPage20.Controls.Add(Me.Button78)
        Me.TabPage20.Controls.Add(Me.Button79)
        Me.TabPage20.Controls.Add(Me.Button80)
        Me.TabPage20.Controls.Add(Me.Button81)
        Me.TabPage20.Controls.Add(Me.Button82)
        Me.TabPage20.Controls.Add(Me.Button83)
        Me.TabPage20.Controls.Add(Me.Button84)
        Me.TabPage20.Controls.Add(Me.Button85)
        Me.TabPage20.Controls.Add(Me.Button86)
        Me.TabPage20.Controls.Add(Me.Button87)
        Me.TabPage20.Controls.Add(Me.Button88)
        Me.TabPage20.Controls.Add(Me.Button89)
        Me.TabPage20.Controls.Add(Me.Button90)
        Me.TabPage20.Controls.Add(Me.Button91)
        Me.TabPage20.Controls.Add(Me.Button92)
        Me.TabPage20.Controls.Add(Me.Button93)
        Me.TabPage20.Controls.Add(Me.Button94)
        Me.TabPage20.Controls.Add(Me.Button95)
        Me.TabPage20.Controls.Add(Me.Button98)
        Me.TabPage20.Controls.Add(Me.TextBox53)
        Me.TabPage20.Controls.Add(Me.Button96)
        Me.TabPage20.Controls.Add(Me.TextBox52)
        Me.TabPage20.Controls.Add(Me.Label72)
        Me.TabPage20.Controls.Add(Me.Button97)
        Me.TabControl1.Controls.Add(Me.TabPage20)
        Me.TabPage21.Controls.Add(Me.Button99)
        Me.TabPage21.Controls.Add(Me.TextBox54)
        Me.TabPage21.Controls.Add(Me.Button100)
        Me.TabPage21.Controls.Add(Me.TextBox55)
        Me.TabPage21.Controls.Add(Me.Label73)
        Me.TabPage21.Controls.Add(Me.Button101)
        Me.TabPage21.Controls.Add(Me.Button102)
        Me.TabPage21.Controls.Add(Me.WebBrowser20)
        Me.TabPage21.Controls.Add(Me.Label74)
        Me.TabPage21.Controls.Add(Me.Label75)
        Me.TabPage21.Controls.Add(Me.Button103)
        Me.TabControl1.Controls.Add(Me.TabPage21)
        Me.TabPage22.Controls.Add(Me.Button104)
        Me.TabPage22.Controls.Add(Me.TextBox56)
        Me.TabPage22.Controls.Add(Me.Button105)
        Me.TabPage22.Controls.Add(Me.TextBox57)
        Me.TabPage22.Controls.Add(Me.Label76)
        Me.TabPage22.Controls.Add(Me.Button106)
        Me.TabPage22.Controls.Add(Me.Button107)
        Me.TabPage22.Controls.Add(Me.WebBrowser21)
        Me.TabPage22.Controls.Add(Me.Label77)
        Me.TabPage22.Controls.Add(Me.Label78)
        Me.TabControl1.Controls.Add(Me.TabPage22)
        Me.TabPage23.Controls.Add(Me.Button108)
        Me.TabPage23.Controls.Add(Me.TextBox58)
        Me.TabPage23.Controls.Add(Me.Button109)
        Me.TabPage23.Controls.Add(Me.TextBox59)
        Me.TabPage23.Controls.Add(Me.Label79)
        Me.TabPage23.Controls.Add(Me.Button110)
        Me.TabPage23.Controls.Add(Me.Button111)
        Me.TabPage23.Controls.Add(Me.WebBrowser22)
        Me.TabPage23.Controls.Add(Me.Label80)
        Me.TabPage23.Controls.Add(Me.Label81)
        Me.TabControl1.Controls.Add(Me.TabPage23)
        Me.TabPage24.Controls.Add(Me.Label84)
        Me.TabPage24.Controls.Add(Me.Label85)
        Me.TabPage24.Controls.Add(Me.Button112)
        Me.TabPage24.Controls.Add(Me.TextBox60)
        Me.TabPage24.Controls.Add(Me.Button113)
        Me.TabPage24.Controls.Add(Me.TextBox61)
        Me.TabPage24.Controls.Add(Me.Label86)
        Me.TabPage24.Controls.Add(Me.Button114)
        Me.TabPage24.Controls.Add(Me.Button115)
        Me.TabPage24.Controls.Add(Me.WebBrowser23)
        Me.TabControl1.Controls.Add(Me.TabPage24)
        Me.TabPage25.Controls.Add(Me.Button116)
        Me.TabPage25.Controls.Add(Me.TextBox62)
        Me.TabPage25.Controls.Add(Me.Button117)
        Me.TabPage25.Controls.Add(Me.TextBox63)
        Me.TabPage25.Controls.Add(Me.Label87)
        Me.TabPage25.Controls.Add(Me.Button118)
        Me.TabPage25.Controls.Add(Me.Button119)
        Me.TabPage25.Controls.Add(Me.WebBrowser24)
        Me.TabPage25.Controls.Add(Me.Label88)
        Me.TabPage25.Controls.Add(Me.Label89)
        Me.TabControl1.Controls.Add(Me.TabPage25)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabPage5.Controls.Add(Me.TextBox17)
        Me.TabPage5.Controls.Add(Me.Button15)
        Me.TabPage5.Controls.Add(Me.TextBox16)
        Me.TabPage5.Controls.Add(Me.Label51)
        Me.TabPage5.Controls.Add(Me.Button16)
        Me.TabPage5.Controls.Add(Me.TextBox18)
        Me.TabPage5.Controls.Add(Me.Button19)
        Me.TabPage5.Controls.Add(Me.TextBox20)
        Me.TabPage5.Controls.Add(Me.Label52)
        Me.TabPage5.Controls.Add(Me.Button20)
        Me.TabPage5.Controls.Add(Me.Panel3)
        Me.TabPage5.Controls.Add(Me.Label32)
        Me.TabPage5.Controls.Add(Me.Label33)
        Me.TabPage5.Controls.Add(Me.Label34)
        Me.TabPage5.Controls.Add(Me.Label35)
        Me.TabPage5.Controls.Add(Me.Label36)
        Me.TabPage5.Controls.Add(Me.Label37)
        Me.TabPage5.Controls.Add(Me.Label38)
        Me.TabPage5.Controls.Add(Me.Label39)
        Me.TabPage5.Controls.Add(Me.Label40)
        Me.TabPage5.Controls.Add(Me.Label41)
        Me.TabPage5.Controls.Add(Me.Label42)
        Me.TabPage5.Controls.Add(Me.Label43)
        Me.TabPage5.Controls.Add(Me.Label63)
        Me.TabPage5.Controls.Add(Me.Label64)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage12)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Controls.Add(Me.TabPage14)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Controls.Add(Me.TabPage16)
        Me.TabControl1.Controls.Add(Me.TabPage17)
        Me.TabPage18.Controls.Add(Me.Button22)
        Me.TabPage18.Controls.Add(Me.WebBrowser5)
        Me.TabPage18.Controls.Add(Me.Button27)
        Me.TabPage18.Controls.Add(Me.Button28)
        Me.TabPage18.Controls.Add(Me.TextBox26)
        Me.TabPage18.Controls.Add(Me.Label53)
        Me.TabPage18.Controls.Add(Me.TextBox24)
        Me.TabPage18.Controls.Add(Me.Button25)
        Me.TabPage18.Controls.Add(Me.TextBox25)
        Me.TabPage18.Controls.Add(Me.Label27)
        Me.TabPage18.Controls.Add(Me.Button26)
        Me.TabPage18.Controls.Add(Me.Button23)
        Me.TabPage18.Controls.Add(Me.Button24)
        Me.TabPage18.Controls.Add(Me.TextBox22)
        Me.TabPage18.Controls.Add(Me.Label26)
        Me.TabPage18.Controls.Add(Me.TextBox23)
        Me.TabPage18.Controls.Add(Me.Button29)
        Me.TabPage18.Controls.Add(Me.TextBox27)
        Me.TabPage18.Controls.Add(Me.Label54)
        Me.TabPage18.Controls.Add(Me.Button30)
        Me.TabPage18.Controls.Add(Me.Button31)
        Me.TabPage18.Controls.Add(Me.Button32)
        Me.TabPage18.Controls.Add(Me.Button34)
        Me.TabPage18.Controls.Add(Me.TextBox28)
        Me.TabPage18.Controls.Add(Me.Label55)
        Me.TabPage18.Controls.Add(Me.TextBox29)
        Me.TabPage18.Controls.Add(Me.Button35)
        Me.TabPage18.Controls.Add(Me.TextBox30)
        Me.TabPage18.Controls.Add(Me.Label56)
        Me.TabPage18.Controls.Add(Me.Button36)
        Me.TabPage18.Controls.Add(Me.Button37)
        Me.TabPage18.Controls.Add(Me.Button38)
        Me.TabPage18.Controls.Add(Me.TextBox31)
        Me.TabPage18.Controls.Add(Me.Label57)
        Me.TabPage18.Controls.Add(Me.TextBox32)
        Me.TabPage18.Controls.Add(Me.Button39)
        Me.TabPage18.Controls.Add(Me.TextBox33)
        Me.TabPage18.Controls.Add(Me.Label58)
        Me.TabPage18.Controls.Add(Me.Button40)
        Me.TabPage18.Controls.Add(Me.WebBrowser6)
        Me.TabPage18.Controls.Add(Me.Button41)
        Me.TabPage18.Controls.Add(Me.WebBrowser7)
        Me.TabPage18.Controls.Add(Me.Button42)
        Me.TabPage18.Controls.Add(Me.WebBrowser8)
        Me.TabPage18.Controls.Add(Me.Button43)
        Me.TabPage18.Controls.Add(Me.WebBrowser9)
        Me.TabPage18.Controls.Add(Me.Button44)
        Me.TabPage18.Controls.Add(Me.WebBrowser10)
        Me.TabPage18.Controls.Add(Me.Button45)
        Me.TabPage18.Controls.Add(Me.WebBrowser11)
        Me.TabControl1.Controls.Add(Me.TabPage18)
        Me.TabPage19.Controls.Add(Me.Button46)
        Me.TabPage19.Controls.Add(Me.WebBrowser12)
        Me.TabPage19.Controls.Add(Me.Button47)
        Me.TabPage19.Controls.Add(Me.WebBrowser13)
        Me.TabPage19.Controls.Add(Me.Button48)
        Me.TabPage19.Controls.Add(Me.WebBrowser14)
        Me.TabPage19.Controls.Add(Me.Button49)
        Me.TabPage19.Controls.Add(Me.WebBrowser15)
        Me.TabPage19.Controls.Add(Me.Button50)
        Me.TabPage19.Controls.Add(Me.WebBrowser16)
        Me.TabPage19.Controls.Add(Me.Button51)
        Me.TabPage19.Controls.Add(Me.WebBrowser17)
        Me.TabPage19.Controls.Add(Me.Panel7)
        Me.TabPage19.Controls.Add(Me.Label59)
        Me.TabPage19.Controls.Add(Me.LinkLabel1)
        Me.TabPage19.Controls.Add(Me.TextBox34)
        Me.TabPage19.Controls.Add(Me.Button52)
        Me.TabPage19.Controls.Add(Me.TextBox35)
        Me.TabPage19.Controls.Add(Me.Label60)
        Me.TabPage19.Controls.Add(Me.Button53)
        Me.TabPage19.Controls.Add(Me.TextBox36)
        Me.TabPage19.Controls.Add(Me.Button54)
        Me.TabPage19.Controls.Add(Me.TextBox37)
        Me.TabPage19.Controls.Add(Me.Label61)
        Me.TabPage19.Controls.Add(Me.Button55)
        Me.TabPage19.Controls.Add(Me.TextBox38)
        Me.TabPage19.Controls.Add(Me.Button56)
        Me.TabPage19.Controls.Add(Me.TextBox39)
        Me.TabPage19.Controls.Add(Me.Label62)
        Me.TabPage19.Controls.Add(Me.Button57)
        Me.TabPage19.Controls.Add(Me.Button58)
        Me.TabPage19.Controls.Add(Me.Button59)
        Me.TabPage19.Controls.Add(Me.Button60)
        Me.TabPage19.Controls.Add(Me.TextBox40)
        Me.TabPage19.Controls.Add(Me.Button61)
        Me.TabPage19.Controls.Add(Me.TextBox41)
        Me.TabPage19.Controls.Add(Me.Label65)
        Me.TabPage19.Controls.Add(Me.Button62)
        Me.TabPage19.Controls.Add(Me.TextBox21)
        Me.TabPage19.Controls.Add(Me.Button21)
        Me.TabPage19.Controls.Add(Me.TextBox42)
        Me.TabPage19.Controls.Add(Me.Label66)
        Me.TabPage19.Controls.Add(Me.Button63)
        Me.TabPage19.Controls.Add(Me.Button64)
        Me.TabPage19.Controls.Add(Me.Button65)
        Me.TabPage19.Controls.Add(Me.TextBox43)
        Me.TabPage19.Controls.Add(Me.Label67)
        Me.TabPage19.Controls.Add(Me.TextBox44)
        Me.TabPage19.Controls.Add(Me.Button66)
        Me.TabPage19.Controls.Add(Me.Button67)
        Me.TabPage19.Controls.Add(Me.TextBox45)
        Me.TabPage19.Controls.Add(Me.Label68)
        Me.TabPage19.Controls.Add(Me.Button68)
        Me.TabPage19.Controls.Add(Me.WebBrowser18)
        Me.TabPage19.Controls.Add(Me.TextBox46)
        Me.TabPage19.Controls.Add(Me.Button69)
        Me.TabPage19.Controls.Add(Me.TextBox47)
        Me.TabPage19.Controls.Add(Me.Label69)
        Me.TabPage19.Controls.Add(Me.Button70)
        Me.TabPage19.Controls.Add(Me.TextBox48)
        Me.TabPage19.Controls.Add(Me.Button71)
        Me.TabPage19.Controls.Add(Me.TextBox49)
        Me.TabPage19.Controls.Add(Me.Label70)
        Me.TabPage19.Controls.Add(Me.Button72)
        Me.TabPage19.Controls.Add(Me.Button73)
        Me.TabControl1.Controls.Add(Me.TabPage19)
        Me.Name = "AggiornamentoListini"
        Me.Text = "Aggiornamento Listini"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
