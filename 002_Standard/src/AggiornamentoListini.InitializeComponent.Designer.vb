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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage18 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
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
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage20 = New System.Windows.Forms.TabPage()
        Me.TabPage21 = New System.Windows.Forms.TabPage()
        Me.TabPage22 = New System.Windows.Forms.TabPage()
        Me.TabPage23 = New System.Windows.Forms.TabPage()
        Me.TabPage24 = New System.Windows.Forms.TabPage()
        Me.TabPage25 = New System.Windows.Forms.TabPage()
        Me.TabPage19 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button103 = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.WebBrowser3 = New System.Windows.Forms.WebBrowser()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.Button96 = New System.Windows.Forms.Button()
        Me.Button97 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button98 = New System.Windows.Forms.Button()
        Me.WebBrowser4 = New System.Windows.Forms.WebBrowser()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.WebBrowser18 = New System.Windows.Forms.WebBrowser()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.WebBrowser6 = New System.Windows.Forms.WebBrowser()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.WebBrowser5 = New System.Windows.Forms.WebBrowser()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.WebBrowser8 = New System.Windows.Forms.WebBrowser()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.WebBrowser9 = New System.Windows.Forms.WebBrowser()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.WebBrowser10 = New System.Windows.Forms.WebBrowser()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Button88 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.WebBrowser11 = New System.Windows.Forms.WebBrowser()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.WebBrowser12 = New System.Windows.Forms.WebBrowser()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Button90 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.WebBrowser13 = New System.Windows.Forms.WebBrowser()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Button91 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.WebBrowser14 = New System.Windows.Forms.WebBrowser()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Button92 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.WebBrowser15 = New System.Windows.Forms.WebBrowser()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Button93 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.WebBrowser16 = New System.Windows.Forms.WebBrowser()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Button94 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.WebBrowser17 = New System.Windows.Forms.WebBrowser()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.WebBrowser7 = New System.Windows.Forms.WebBrowser()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.Button74 = New System.Windows.Forms.Button()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Button95 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.WebBrowser19 = New System.Windows.Forms.WebBrowser()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.Button100 = New System.Windows.Forms.Button()
        Me.Button101 = New System.Windows.Forms.Button()
        Me.Button99 = New System.Windows.Forms.Button()
        Me.Button102 = New System.Windows.Forms.Button()
        Me.WebBrowser20 = New System.Windows.Forms.WebBrowser()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.Button105 = New System.Windows.Forms.Button()
        Me.Button106 = New System.Windows.Forms.Button()
        Me.Button104 = New System.Windows.Forms.Button()
        Me.Button107 = New System.Windows.Forms.Button()
        Me.WebBrowser21 = New System.Windows.Forms.WebBrowser()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Button109 = New System.Windows.Forms.Button()
        Me.Button110 = New System.Windows.Forms.Button()
        Me.Button108 = New System.Windows.Forms.Button()
        Me.Button111 = New System.Windows.Forms.Button()
        Me.WebBrowser22 = New System.Windows.Forms.WebBrowser()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Button112 = New System.Windows.Forms.Button()
        Me.Button115 = New System.Windows.Forms.Button()
        Me.WebBrowser23 = New System.Windows.Forms.WebBrowser()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Button116 = New System.Windows.Forms.Button()
        Me.Button119 = New System.Windows.Forms.Button()
        Me.WebBrowser24 = New System.Windows.Forms.WebBrowser()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage18.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage20.SuspendLayout()
        Me.TabPage21.SuspendLayout()
        Me.TabPage22.SuspendLayout()
        Me.TabPage23.SuspendLayout()
        Me.TabPage24.SuspendLayout()
        Me.TabPage25.SuspendLayout()
        Me.TabPage19.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Ultimo aggiornamento del listino:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(200, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "(Mai)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Utente del portale:"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(200, 40)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(180, 20)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(400, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Password:"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(470, 40)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(180, 20)
        Me.TextBox4.UseSystemPasswordChar = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(670, 38)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(180, 24)
        Me.Button2.Text = "Salva Utente e Password"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Archivio zip scaricato:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(200, 70)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(450, 20)
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(670, 68)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(130, 24)
        Me.Button33.Text = "Scegli Zip..."
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(810, 68)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(130, 24)
        Me.Button4.Text = "Apri Zip"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "File del listino (.dat):"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(200, 100)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(450, 20)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(670, 98)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 24)
        Me.Button3.Text = "Scegli File..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(810, 98)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 24)
        Me.Button1.Text = "Importa Listino"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button77
        '
        Me.Button77.Location = New System.Drawing.Point(12, 128)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(180, 24)
        Me.Button77.Text = "Elimina Listino Caricato"
        Me.Button77.UseVisualStyleBackColor = True
        '
        'Button103
        '
        Me.Button103.Location = New System.Drawing.Point(202, 128)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(180, 24)
        Me.Button103.Text = "Apri il Sito nel Browser"
        Me.Button103.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(12, 160)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(968, 388)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Ultimo aggiornamento del listino:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(200, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "(Mai)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Utente del portale:"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(200, 40)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(180, 20)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(400, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Password:"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(470, 40)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(180, 20)
        Me.TextBox6.UseSystemPasswordChar = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(670, 38)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(180, 24)
        Me.Button5.Text = "Salva Utente e Password"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Archivio zip scaricato:"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(200, 70)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(450, 20)
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(670, 68)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(130, 24)
        Me.Button9.Text = "Scegli Zip..."
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(810, 68)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(130, 24)
        Me.Button8.Text = "Apri Zip"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 103)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "File del listino (.saf):"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(200, 100)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(450, 20)
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(670, 98)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(130, 24)
        Me.Button6.Text = "Scegli File..."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(810, 98)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(130, 24)
        Me.Button7.Text = "Importa Listino"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button78
        '
        Me.Button78.Location = New System.Drawing.Point(12, 128)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(180, 24)
        Me.Button78.Text = "Elimina Listino Caricato"
        Me.Button78.UseVisualStyleBackColor = True
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser2.Location = New System.Drawing.Point(12, 160)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.Size = New System.Drawing.Size(968, 388)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Ultimo aggiornamento del listino:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(200, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "(Mai)"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 43)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Utente del portale:"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(200, 40)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(180, 20)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(400, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Password:"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(470, 40)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(180, 20)
        Me.TextBox12.UseSystemPasswordChar = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(670, 38)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(180, 24)
        Me.Button12.Text = "Salva Utente e Password"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 73)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Archivio zip scaricato:"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(200, 70)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(450, 20)
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(670, 68)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(130, 24)
        Me.Button14.Text = "Scegli Zip..."
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(810, 68)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(130, 24)
        Me.Button10.Text = "Apri Zip"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 103)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "File del listino (.txt):"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(200, 100)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(450, 20)
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(670, 98)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(130, 24)
        Me.Button11.Text = "Scegli File..."
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(810, 98)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(130, 24)
        Me.Button13.Text = "Importa Listino"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(12, 128)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(180, 24)
        Me.Button79.Text = "Elimina Listino Caricato"
        Me.Button79.UseVisualStyleBackColor = True
        '
        'WebBrowser3
        '
        Me.WebBrowser3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser3.Location = New System.Drawing.Point(12, 160)
        Me.WebBrowser3.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.Size = New System.Drawing.Size(968, 388)
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Ultimo aggiornamento del listino:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(200, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "(Mai)"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(12, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "File del listino (.mdb):"
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(200, 40)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(450, 20)
        '
        'Button96
        '
        Me.Button96.Location = New System.Drawing.Point(670, 38)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(130, 24)
        Me.Button96.Text = "Scegli File..."
        Me.Button96.UseVisualStyleBackColor = True
        '
        'Button97
        '
        Me.Button97.Location = New System.Drawing.Point(810, 38)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(130, 24)
        Me.Button97.Text = "Importa Listino"
        Me.Button97.UseVisualStyleBackColor = True
        '
        'Button80
        '
        Me.Button80.Location = New System.Drawing.Point(12, 68)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(180, 24)
        Me.Button80.Text = "Elimina Listino Caricato"
        Me.Button80.UseVisualStyleBackColor = True
        '
        'Button98
        '
        Me.Button98.Location = New System.Drawing.Point(202, 68)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(230, 24)
        Me.Button98.Text = "Scarica il Listino in una Cartella..."
        Me.Button98.UseVisualStyleBackColor = True
        '
        'WebBrowser4
        '
        Me.WebBrowser4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser4.Location = New System.Drawing.Point(12, 100)
        Me.WebBrowser4.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser4.Name = "WebBrowser4"
        Me.WebBrowser4.Size = New System.Drawing.Size(968, 448)
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Ultimo aggiornamento del listino:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(200, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "(Mai)"
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(12, 38)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(180, 24)
        Me.Button81.Text = "Elimina Listino Caricato"
        Me.Button81.UseVisualStyleBackColor = True
        '
        'Button68
        '
        Me.Button68.Location = New System.Drawing.Point(202, 38)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(180, 24)
        Me.Button68.Text = "Apri il Sito nel Browser"
        Me.Button68.UseVisualStyleBackColor = True
        '
        'WebBrowser18
        '
        Me.WebBrowser18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser18.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser18.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser18.Name = "WebBrowser18"
        Me.WebBrowser18.Size = New System.Drawing.Size(968, 478)
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 12)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Ultimo aggiornamento del listino:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(200, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "(Mai)"
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(12, 38)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(180, 24)
        Me.Button82.Text = "Elimina Listino Caricato"
        Me.Button82.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(202, 38)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(180, 24)
        Me.Button40.Text = "Apri il Sito nel Browser"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'WebBrowser6
        '
        Me.WebBrowser6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser6.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser6.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser6.Name = "WebBrowser6"
        Me.WebBrowser6.Size = New System.Drawing.Size(968, 478)
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 12)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "Ultimo aggiornamento del listino:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(200, 12)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "(Mai)"
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(12, 38)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(180, 24)
        Me.Button84.Text = "Elimina Listino Caricato"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(202, 38)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(180, 24)
        Me.Button22.Text = "Apri il Sito nel Browser"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'WebBrowser5
        '
        Me.WebBrowser5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser5.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser5.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser5.Name = "WebBrowser5"
        Me.WebBrowser5.Size = New System.Drawing.Size(968, 478)
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 12)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "Ultimo aggiornamento del listino:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(200, 12)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "(Mai)"
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(12, 38)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(180, 24)
        Me.Button85.Text = "Elimina Listino Caricato"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(202, 38)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(180, 24)
        Me.Button42.Text = "Apri il Sito nel Browser"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'WebBrowser8
        '
        Me.WebBrowser8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser8.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser8.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser8.Name = "WebBrowser8"
        Me.WebBrowser8.Size = New System.Drawing.Size(968, 478)
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(12, 12)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "Ultimo aggiornamento del listino:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(200, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "(Mai)"
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(12, 38)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(180, 24)
        Me.Button86.Text = "Elimina Listino Caricato"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(202, 38)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(180, 24)
        Me.Button43.Text = "Apri il Sito nel Browser"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'WebBrowser9
        '
        Me.WebBrowser9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser9.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser9.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser9.Name = "WebBrowser9"
        Me.WebBrowser9.Size = New System.Drawing.Size(968, 478)
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(12, 12)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "Ultimo aggiornamento del listino:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(200, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "(Mai)"
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(12, 38)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(180, 24)
        Me.Button87.Text = "Elimina Listino Caricato"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(202, 38)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(180, 24)
        Me.Button44.Text = "Apri il Sito nel Browser"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'WebBrowser10
        '
        Me.WebBrowser10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser10.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser10.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser10.Name = "WebBrowser10"
        Me.WebBrowser10.Size = New System.Drawing.Size(968, 478)
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(12, 12)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "Ultimo aggiornamento del listino:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(200, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Text = "(Mai)"
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(12, 38)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(180, 24)
        Me.Button88.Text = "Elimina Listino Caricato"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(202, 38)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(180, 24)
        Me.Button45.Text = "Apri il Sito nel Browser"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'WebBrowser11
        '
        Me.WebBrowser11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser11.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser11.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser11.Name = "WebBrowser11"
        Me.WebBrowser11.Size = New System.Drawing.Size(968, 478)
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(12, 12)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "Ultimo aggiornamento del listino:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(200, 12)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "(Mai)"
        '
        'Button89
        '
        Me.Button89.Location = New System.Drawing.Point(12, 38)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(180, 24)
        Me.Button89.Text = "Elimina Listino Caricato"
        Me.Button89.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(202, 38)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(180, 24)
        Me.Button46.Text = "Apri il Sito nel Browser"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'WebBrowser12
        '
        Me.WebBrowser12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser12.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser12.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser12.Name = "WebBrowser12"
        Me.WebBrowser12.Size = New System.Drawing.Size(968, 478)
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 12)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Ultimo aggiornamento del listino:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(200, 12)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "(Mai)"
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(12, 38)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(180, 24)
        Me.Button90.Text = "Elimina Listino Caricato"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(202, 38)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(180, 24)
        Me.Button47.Text = "Apri il Sito nel Browser"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'WebBrowser13
        '
        Me.WebBrowser13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser13.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser13.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser13.Name = "WebBrowser13"
        Me.WebBrowser13.Size = New System.Drawing.Size(968, 478)
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(12, 12)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "Ultimo aggiornamento del listino:"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(200, 12)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "(Mai)"
        '
        'Button91
        '
        Me.Button91.Location = New System.Drawing.Point(12, 38)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(180, 24)
        Me.Button91.Text = "Elimina Listino Caricato"
        Me.Button91.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(202, 38)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(180, 24)
        Me.Button48.Text = "Apri il Sito nel Browser"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'WebBrowser14
        '
        Me.WebBrowser14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser14.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser14.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser14.Name = "WebBrowser14"
        Me.WebBrowser14.Size = New System.Drawing.Size(968, 478)
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(12, 12)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Ultimo aggiornamento del listino:"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(200, 12)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "(Mai)"
        '
        'Button92
        '
        Me.Button92.Location = New System.Drawing.Point(12, 38)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(180, 24)
        Me.Button92.Text = "Elimina Listino Caricato"
        Me.Button92.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(202, 38)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(180, 24)
        Me.Button49.Text = "Apri il Sito nel Browser"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'WebBrowser15
        '
        Me.WebBrowser15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser15.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser15.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser15.Name = "WebBrowser15"
        Me.WebBrowser15.Size = New System.Drawing.Size(968, 478)
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(12, 12)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Ultimo aggiornamento del listino:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(200, 12)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "(Mai)"
        '
        'Button93
        '
        Me.Button93.Location = New System.Drawing.Point(12, 38)
        Me.Button93.Name = "Button93"
        Me.Button93.Size = New System.Drawing.Size(180, 24)
        Me.Button93.Text = "Elimina Listino Caricato"
        Me.Button93.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(202, 38)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(180, 24)
        Me.Button50.Text = "Apri il Sito nel Browser"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'WebBrowser16
        '
        Me.WebBrowser16.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser16.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser16.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser16.Name = "WebBrowser16"
        Me.WebBrowser16.Size = New System.Drawing.Size(968, 478)
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(12, 12)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "Ultimo aggiornamento del listino:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(200, 12)
        Me.Label63.Name = "Label63"
        Me.Label63.Text = "(Mai)"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(12, 43)
        Me.Label48.Name = "Label48"
        Me.Label48.Text = "File del listino (.csv):"
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(200, 40)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(450, 20)
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(670, 38)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(130, 24)
        Me.Button71.Text = "Scegli File..."
        Me.Button71.UseVisualStyleBackColor = True
        '
        'Button72
        '
        Me.Button72.Location = New System.Drawing.Point(810, 38)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(130, 24)
        Me.Button72.Text = "Importa Listino"
        Me.Button72.UseVisualStyleBackColor = True
        '
        'Button94
        '
        Me.Button94.Location = New System.Drawing.Point(12, 68)
        Me.Button94.Name = "Button94"
        Me.Button94.Size = New System.Drawing.Size(180, 24)
        Me.Button94.Text = "Elimina Listino Caricato"
        Me.Button94.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(202, 68)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(180, 24)
        Me.Button51.Text = "Apri il Sito nel Browser"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'WebBrowser17
        '
        Me.WebBrowser17.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser17.Location = New System.Drawing.Point(12, 100)
        Me.WebBrowser17.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser17.Name = "WebBrowser17"
        Me.WebBrowser17.Size = New System.Drawing.Size(968, 448)
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 12)
        Me.Label49.Name = "Label49"
        Me.Label49.Text = "Ultimo aggiornamento del listino:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(200, 12)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "(Mai)"
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(12, 38)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(180, 24)
        Me.Button83.Text = "Elimina Listino Caricato"
        Me.Button83.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(202, 38)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(180, 24)
        Me.Button41.Text = "Apri il Sito nel Browser"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'WebBrowser7
        '
        Me.WebBrowser7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser7.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser7.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser7.Name = "WebBrowser7"
        Me.WebBrowser7.Size = New System.Drawing.Size(968, 478)
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(12, 12)
        Me.Label50.Name = "Label50"
        Me.Label50.Text = "Ultimo aggiornamento del listino:"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(200, 12)
        Me.Label82.Name = "Label82"
        Me.Label82.Text = "(Mai)"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(12, 43)
        Me.Label51.Name = "Label51"
        Me.Label51.Text = "File del listino (.dat):"
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(200, 40)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(450, 20)
        '
        'Button74
        '
        Me.Button74.Location = New System.Drawing.Point(670, 38)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(130, 24)
        Me.Button74.Text = "Scegli File..."
        Me.Button74.UseVisualStyleBackColor = True
        '
        'Button75
        '
        Me.Button75.Location = New System.Drawing.Point(810, 38)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(130, 24)
        Me.Button75.Text = "Importa Listino"
        Me.Button75.UseVisualStyleBackColor = True
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(12, 68)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(180, 24)
        Me.Button95.Text = "Elimina Listino Caricato"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button76
        '
        Me.Button76.Location = New System.Drawing.Point(202, 68)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(180, 24)
        Me.Button76.Text = "Apri il Sito nel Browser"
        Me.Button76.UseVisualStyleBackColor = True
        '
        'WebBrowser19
        '
        Me.WebBrowser19.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser19.Location = New System.Drawing.Point(12, 100)
        Me.WebBrowser19.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser19.Name = "WebBrowser19"
        Me.WebBrowser19.Size = New System.Drawing.Size(968, 448)
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(12, 12)
        Me.Label52.Name = "Label52"
        Me.Label52.Text = "Ultimo aggiornamento del listino:"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(200, 12)
        Me.Label74.Name = "Label74"
        Me.Label74.Text = "(Mai)"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(12, 43)
        Me.Label53.Name = "Label53"
        Me.Label53.Text = "File del listino (.txt):"
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(200, 40)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(450, 20)
        '
        'Button100
        '
        Me.Button100.Location = New System.Drawing.Point(670, 38)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(130, 24)
        Me.Button100.Text = "Scegli File..."
        Me.Button100.UseVisualStyleBackColor = True
        '
        'Button101
        '
        Me.Button101.Location = New System.Drawing.Point(810, 38)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(130, 24)
        Me.Button101.Text = "Importa Listino"
        Me.Button101.UseVisualStyleBackColor = True
        '
        'Button99
        '
        Me.Button99.Location = New System.Drawing.Point(12, 68)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(180, 24)
        Me.Button99.Text = "Elimina Listino Caricato"
        Me.Button99.UseVisualStyleBackColor = True
        '
        'Button102
        '
        Me.Button102.Location = New System.Drawing.Point(202, 68)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(180, 24)
        Me.Button102.Text = "Apri il Sito nel Browser"
        Me.Button102.UseVisualStyleBackColor = True
        '
        'WebBrowser20
        '
        Me.WebBrowser20.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser20.Location = New System.Drawing.Point(12, 100)
        Me.WebBrowser20.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser20.Name = "WebBrowser20"
        Me.WebBrowser20.Size = New System.Drawing.Size(968, 448)
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(12, 12)
        Me.Label54.Name = "Label54"
        Me.Label54.Text = "Ultimo aggiornamento del listino:"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(200, 12)
        Me.Label77.Name = "Label77"
        Me.Label77.Text = "(Mai)"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(12, 43)
        Me.Label55.Name = "Label55"
        Me.Label55.Text = "File del listino (.xls):"
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(200, 40)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(450, 20)
        '
        'Button105
        '
        Me.Button105.Location = New System.Drawing.Point(670, 38)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(130, 24)
        Me.Button105.Text = "Scegli File..."
        Me.Button105.UseVisualStyleBackColor = True
        '
        'Button106
        '
        Me.Button106.Location = New System.Drawing.Point(810, 38)
        Me.Button106.Name = "Button106"
        Me.Button106.Size = New System.Drawing.Size(130, 24)
        Me.Button106.Text = "Importa Listino"
        Me.Button106.UseVisualStyleBackColor = True
        '
        'Button104
        '
        Me.Button104.Location = New System.Drawing.Point(12, 68)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(180, 24)
        Me.Button104.Text = "Elimina Listino Caricato"
        Me.Button104.UseVisualStyleBackColor = True
        '
        'Button107
        '
        Me.Button107.Location = New System.Drawing.Point(202, 68)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(180, 24)
        Me.Button107.Text = "Apri il Sito nel Browser"
        Me.Button107.UseVisualStyleBackColor = True
        '
        'WebBrowser21
        '
        Me.WebBrowser21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser21.Location = New System.Drawing.Point(12, 100)
        Me.WebBrowser21.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser21.Name = "WebBrowser21"
        Me.WebBrowser21.Size = New System.Drawing.Size(968, 448)
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(12, 12)
        Me.Label56.Name = "Label56"
        Me.Label56.Text = "Ultimo aggiornamento del listino:"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(200, 12)
        Me.Label80.Name = "Label80"
        Me.Label80.Text = "(Mai)"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(12, 43)
        Me.Label57.Name = "Label57"
        Me.Label57.Text = "File del listino (.xlsx):"
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(200, 40)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(450, 20)
        '
        'Button109
        '
        Me.Button109.Location = New System.Drawing.Point(670, 38)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(130, 24)
        Me.Button109.Text = "Scegli File..."
        Me.Button109.UseVisualStyleBackColor = True
        '
        'Button110
        '
        Me.Button110.Location = New System.Drawing.Point(810, 38)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(130, 24)
        Me.Button110.Text = "Importa Listino"
        Me.Button110.UseVisualStyleBackColor = True
        '
        'Button108
        '
        Me.Button108.Location = New System.Drawing.Point(12, 68)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(180, 24)
        Me.Button108.Text = "Elimina Listino Caricato"
        Me.Button108.UseVisualStyleBackColor = True
        '
        'Button111
        '
        Me.Button111.Location = New System.Drawing.Point(202, 68)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(180, 24)
        Me.Button111.Text = "Apri il Sito nel Browser"
        Me.Button111.UseVisualStyleBackColor = True
        '
        'WebBrowser22
        '
        Me.WebBrowser22.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser22.Location = New System.Drawing.Point(12, 100)
        Me.WebBrowser22.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser22.Name = "WebBrowser22"
        Me.WebBrowser22.Size = New System.Drawing.Size(968, 448)
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(12, 12)
        Me.Label58.Name = "Label58"
        Me.Label58.Text = "Ultimo aggiornamento del listino:"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(200, 12)
        Me.Label84.Name = "Label84"
        Me.Label84.Text = "(Mai)"
        '
        'Button112
        '
        Me.Button112.Location = New System.Drawing.Point(12, 38)
        Me.Button112.Name = "Button112"
        Me.Button112.Size = New System.Drawing.Size(180, 24)
        Me.Button112.Text = "Elimina Listino Caricato"
        Me.Button112.UseVisualStyleBackColor = True
        '
        'Button115
        '
        Me.Button115.Location = New System.Drawing.Point(202, 38)
        Me.Button115.Name = "Button115"
        Me.Button115.Size = New System.Drawing.Size(180, 24)
        Me.Button115.Text = "Apri il Sito nel Browser"
        Me.Button115.UseVisualStyleBackColor = True
        '
        'WebBrowser23
        '
        Me.WebBrowser23.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser23.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser23.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser23.Name = "WebBrowser23"
        Me.WebBrowser23.Size = New System.Drawing.Size(968, 478)
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(12, 12)
        Me.Label59.Name = "Label59"
        Me.Label59.Text = "Ultimo aggiornamento del listino:"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(200, 12)
        Me.Label88.Name = "Label88"
        Me.Label88.Text = "(Mai)"
        '
        'Button116
        '
        Me.Button116.Location = New System.Drawing.Point(12, 38)
        Me.Button116.Name = "Button116"
        Me.Button116.Size = New System.Drawing.Size(180, 24)
        Me.Button116.Text = "Elimina Listino Caricato"
        Me.Button116.UseVisualStyleBackColor = True
        '
        'Button119
        '
        Me.Button119.Location = New System.Drawing.Point(202, 38)
        Me.Button119.Name = "Button119"
        Me.Button119.Size = New System.Drawing.Size(180, 24)
        Me.Button119.Text = "Apri il Sito nel Browser"
        Me.Button119.UseVisualStyleBackColor = True
        '
        'WebBrowser24
        '
        Me.WebBrowser24.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser24.Location = New System.Drawing.Point(12, 70)
        Me.WebBrowser24.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser24.Name = "WebBrowser24"
        Me.WebBrowser24.Size = New System.Drawing.Size(968, 478)
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(12, 15)
        Me.Label60.Name = "Label60"
        Me.Label60.Text = "Cancella i listini di tutti i fornitori caricati e ne azzera le date di aggiornamento."
        '
        'Button73
        '
        Me.Button73.Location = New System.Drawing.Point(12, 40)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(230, 24)
        Me.Button73.Text = "Cancella Tutti i Listini"
        Me.Button73.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage18)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage5)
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
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage20)
        Me.TabControl1.Controls.Add(Me.TabPage21)
        Me.TabControl1.Controls.Add(Me.TabPage22)
        Me.TabControl1.Controls.Add(Me.TabPage23)
        Me.TabControl1.Controls.Add(Me.TabPage24)
        Me.TabControl1.Controls.Add(Me.TabPage25)
        Me.TabControl1.Controls.Add(Me.TabPage19)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.Size = New System.Drawing.Size(1000, 640)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Button33)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.Button77)
        Me.TabPage1.Controls.Add(Me.Button103)
        Me.TabPage1.Controls.Add(Me.WebBrowser1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(992, 560)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "LuxOttica"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.TextBox7)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.TextBox6)
        Me.TabPage3.Controls.Add(Me.Button5)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.TextBox10)
        Me.TabPage3.Controls.Add(Me.Button9)
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.TextBox9)
        Me.TabPage3.Controls.Add(Me.Button6)
        Me.TabPage3.Controls.Add(Me.Button7)
        Me.TabPage3.Controls.Add(Me.Button78)
        Me.TabPage3.Controls.Add(Me.WebBrowser2)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(992, 560)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Safilo"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.TextBox13)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.TextBox12)
        Me.TabPage2.Controls.Add(Me.Button12)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.TextBox15)
        Me.TabPage2.Controls.Add(Me.Button14)
        Me.TabPage2.Controls.Add(Me.Button10)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.TextBox11)
        Me.TabPage2.Controls.Add(Me.Button11)
        Me.TabPage2.Controls.Add(Me.Button13)
        Me.TabPage2.Controls.Add(Me.Button79)
        Me.TabPage2.Controls.Add(Me.WebBrowser3)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(992, 560)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "Marcolin"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.TextBox52)
        Me.TabPage4.Controls.Add(Me.Button96)
        Me.TabPage4.Controls.Add(Me.Button97)
        Me.TabPage4.Controls.Add(Me.Button80)
        Me.TabPage4.Controls.Add(Me.Button98)
        Me.TabPage4.Controls.Add(Me.WebBrowser4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(992, 560)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Marchon"
        '
        'TabPage18
        '
        Me.TabPage18.Controls.Add(Me.Label27)
        Me.TabPage18.Controls.Add(Me.Label12)
        Me.TabPage18.Controls.Add(Me.Button81)
        Me.TabPage18.Controls.Add(Me.Button68)
        Me.TabPage18.Controls.Add(Me.WebBrowser18)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage18.Size = New System.Drawing.Size(992, 560)
        Me.TabPage18.TabIndex = 4
        Me.TabPage18.Text = "Sover"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label29)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.Button82)
        Me.TabPage6.Controls.Add(Me.Button40)
        Me.TabPage6.Controls.Add(Me.WebBrowser6)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(992, 560)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "De Rigo"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label31)
        Me.TabPage5.Controls.Add(Me.Label28)
        Me.TabPage5.Controls.Add(Me.Button84)
        Me.TabPage5.Controls.Add(Me.Button22)
        Me.TabPage5.Controls.Add(Me.WebBrowser5)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(992, 560)
        Me.TabPage5.TabIndex = 6
        Me.TabPage5.Text = "Polar"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Label33)
        Me.TabPage8.Controls.Add(Me.Label24)
        Me.TabPage8.Controls.Add(Me.Button85)
        Me.TabPage8.Controls.Add(Me.Button42)
        Me.TabPage8.Controls.Add(Me.WebBrowser8)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(992, 560)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Visibilia"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.Label35)
        Me.TabPage9.Controls.Add(Me.Label22)
        Me.TabPage9.Controls.Add(Me.Button86)
        Me.TabPage9.Controls.Add(Me.Button43)
        Me.TabPage9.Controls.Add(Me.WebBrowser9)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(992, 560)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Allison"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.Label37)
        Me.TabPage10.Controls.Add(Me.Label20)
        Me.TabPage10.Controls.Add(Me.Button87)
        Me.TabPage10.Controls.Add(Me.Button44)
        Me.TabPage10.Controls.Add(Me.WebBrowser10)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(992, 560)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "Ciba Vision"
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.Label39)
        Me.TabPage11.Controls.Add(Me.Label42)
        Me.TabPage11.Controls.Add(Me.Button88)
        Me.TabPage11.Controls.Add(Me.Button45)
        Me.TabPage11.Controls.Add(Me.WebBrowser11)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(992, 560)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "Italia Independent"
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.Label41)
        Me.TabPage12.Controls.Add(Me.Label40)
        Me.TabPage12.Controls.Add(Me.Button89)
        Me.TabPage12.Controls.Add(Me.Button46)
        Me.TabPage12.Controls.Add(Me.WebBrowser12)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(992, 560)
        Me.TabPage12.TabIndex = 11
        Me.TabPage12.Text = "Inottica"
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.Label43)
        Me.TabPage13.Controls.Add(Me.Label38)
        Me.TabPage13.Controls.Add(Me.Button90)
        Me.TabPage13.Controls.Add(Me.Button47)
        Me.TabPage13.Controls.Add(Me.WebBrowser13)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(992, 560)
        Me.TabPage13.TabIndex = 12
        Me.TabPage13.Text = "Polaroid"
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.Label44)
        Me.TabPage14.Controls.Add(Me.Label36)
        Me.TabPage14.Controls.Add(Me.Button91)
        Me.TabPage14.Controls.Add(Me.Button48)
        Me.TabPage14.Controls.Add(Me.WebBrowser14)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(992, 560)
        Me.TabPage14.TabIndex = 13
        Me.TabPage14.Text = "Silhouette"
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.Label45)
        Me.TabPage15.Controls.Add(Me.Label34)
        Me.TabPage15.Controls.Add(Me.Button92)
        Me.TabPage15.Controls.Add(Me.Button49)
        Me.TabPage15.Controls.Add(Me.WebBrowser15)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(992, 560)
        Me.TabPage15.TabIndex = 14
        Me.TabPage15.Text = "Vega"
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.Label46)
        Me.TabPage16.Controls.Add(Me.Label32)
        Me.TabPage16.Controls.Add(Me.Button93)
        Me.TabPage16.Controls.Add(Me.Button50)
        Me.TabPage16.Controls.Add(Me.WebBrowser16)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(992, 560)
        Me.TabPage16.TabIndex = 15
        Me.TabPage16.Text = "Muller 32"
        '
        'TabPage17
        '
        Me.TabPage17.Controls.Add(Me.Label47)
        Me.TabPage17.Controls.Add(Me.Label63)
        Me.TabPage17.Controls.Add(Me.Label48)
        Me.TabPage17.Controls.Add(Me.TextBox49)
        Me.TabPage17.Controls.Add(Me.Button71)
        Me.TabPage17.Controls.Add(Me.Button72)
        Me.TabPage17.Controls.Add(Me.Button94)
        Me.TabPage17.Controls.Add(Me.Button51)
        Me.TabPage17.Controls.Add(Me.WebBrowser17)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(992, 560)
        Me.TabPage17.TabIndex = 16
        Me.TabPage17.Text = "Diesse"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label49)
        Me.TabPage7.Controls.Add(Me.Label30)
        Me.TabPage7.Controls.Add(Me.Button83)
        Me.TabPage7.Controls.Add(Me.Button41)
        Me.TabPage7.Controls.Add(Me.WebBrowser7)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(992, 560)
        Me.TabPage7.TabIndex = 17
        Me.TabPage7.Text = "Froman Group"
        '
        'TabPage20
        '
        Me.TabPage20.Controls.Add(Me.Label50)
        Me.TabPage20.Controls.Add(Me.Label82)
        Me.TabPage20.Controls.Add(Me.Label51)
        Me.TabPage20.Controls.Add(Me.TextBox51)
        Me.TabPage20.Controls.Add(Me.Button74)
        Me.TabPage20.Controls.Add(Me.Button75)
        Me.TabPage20.Controls.Add(Me.Button95)
        Me.TabPage20.Controls.Add(Me.Button76)
        Me.TabPage20.Controls.Add(Me.WebBrowser19)
        Me.TabPage20.Name = "TabPage20"
        Me.TabPage20.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage20.Size = New System.Drawing.Size(992, 560)
        Me.TabPage20.TabIndex = 18
        Me.TabPage20.Text = "Oakley"
        '
        'TabPage21
        '
        Me.TabPage21.Controls.Add(Me.Label52)
        Me.TabPage21.Controls.Add(Me.Label74)
        Me.TabPage21.Controls.Add(Me.Label53)
        Me.TabPage21.Controls.Add(Me.TextBox55)
        Me.TabPage21.Controls.Add(Me.Button100)
        Me.TabPage21.Controls.Add(Me.Button101)
        Me.TabPage21.Controls.Add(Me.Button99)
        Me.TabPage21.Controls.Add(Me.Button102)
        Me.TabPage21.Controls.Add(Me.WebBrowser20)
        Me.TabPage21.Name = "TabPage21"
        Me.TabPage21.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage21.Size = New System.Drawing.Size(992, 560)
        Me.TabPage21.TabIndex = 19
        Me.TabPage21.Text = "Look Occhiali"
        '
        'TabPage22
        '
        Me.TabPage22.Controls.Add(Me.Label54)
        Me.TabPage22.Controls.Add(Me.Label77)
        Me.TabPage22.Controls.Add(Me.Label55)
        Me.TabPage22.Controls.Add(Me.TextBox57)
        Me.TabPage22.Controls.Add(Me.Button105)
        Me.TabPage22.Controls.Add(Me.Button106)
        Me.TabPage22.Controls.Add(Me.Button104)
        Me.TabPage22.Controls.Add(Me.Button107)
        Me.TabPage22.Controls.Add(Me.WebBrowser21)
        Me.TabPage22.Name = "TabPage22"
        Me.TabPage22.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage22.Size = New System.Drawing.Size(992, 560)
        Me.TabPage22.TabIndex = 20
        Me.TabPage22.Text = "Snob Milano"
        '
        'TabPage23
        '
        Me.TabPage23.Controls.Add(Me.Label56)
        Me.TabPage23.Controls.Add(Me.Label80)
        Me.TabPage23.Controls.Add(Me.Label57)
        Me.TabPage23.Controls.Add(Me.TextBox59)
        Me.TabPage23.Controls.Add(Me.Button109)
        Me.TabPage23.Controls.Add(Me.Button110)
        Me.TabPage23.Controls.Add(Me.Button108)
        Me.TabPage23.Controls.Add(Me.Button111)
        Me.TabPage23.Controls.Add(Me.WebBrowser22)
        Me.TabPage23.Name = "TabPage23"
        Me.TabPage23.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage23.Size = New System.Drawing.Size(992, 560)
        Me.TabPage23.TabIndex = 21
        Me.TabPage23.Text = "Kering"
        '
        'TabPage24
        '
        Me.TabPage24.Controls.Add(Me.Label58)
        Me.TabPage24.Controls.Add(Me.Label84)
        Me.TabPage24.Controls.Add(Me.Button112)
        Me.TabPage24.Controls.Add(Me.Button115)
        Me.TabPage24.Controls.Add(Me.WebBrowser23)
        Me.TabPage24.Name = "TabPage24"
        Me.TabPage24.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage24.Size = New System.Drawing.Size(992, 560)
        Me.TabPage24.TabIndex = 22
        Me.TabPage24.Text = "Vespa"
        '
        'TabPage25
        '
        Me.TabPage25.Controls.Add(Me.Label59)
        Me.TabPage25.Controls.Add(Me.Label88)
        Me.TabPage25.Controls.Add(Me.Button116)
        Me.TabPage25.Controls.Add(Me.Button119)
        Me.TabPage25.Controls.Add(Me.WebBrowser24)
        Me.TabPage25.Name = "TabPage25"
        Me.TabPage25.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage25.Size = New System.Drawing.Size(992, 560)
        Me.TabPage25.TabIndex = 23
        Me.TabPage25.Text = "Trevi Coliseum"
        '
        'TabPage19
        '
        Me.TabPage19.Controls.Add(Me.Label60)
        Me.TabPage19.Controls.Add(Me.Button73)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage19.Size = New System.Drawing.Size(992, 560)
        Me.TabPage19.TabIndex = 24
        Me.TabPage19.Text = "Tutti i Listini"
        '
        'AggiornamentoListini
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 640)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "AggiornamentoListini"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Aggiornamento Listini"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage18.ResumeLayout(False)
        Me.TabPage18.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage15.PerformLayout()
        Me.TabPage16.ResumeLayout(False)
        Me.TabPage16.PerformLayout()
        Me.TabPage17.ResumeLayout(False)
        Me.TabPage17.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage20.ResumeLayout(False)
        Me.TabPage20.PerformLayout()
        Me.TabPage21.ResumeLayout(False)
        Me.TabPage21.PerformLayout()
        Me.TabPage22.ResumeLayout(False)
        Me.TabPage22.PerformLayout()
        Me.TabPage23.ResumeLayout(False)
        Me.TabPage23.PerformLayout()
        Me.TabPage24.ResumeLayout(False)
        Me.TabPage24.PerformLayout()
        Me.TabPage25.ResumeLayout(False)
        Me.TabPage25.PerformLayout()
        Me.TabPage19.ResumeLayout(False)
        Me.TabPage19.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
