<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ecommerce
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
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.ButtonLogIn = New System.Windows.Forms.Button()
        Me.ButtonWebAdmin = New System.Windows.Forms.Button()
        Me.ButtonWebClient = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCatFiltroID = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCatFiltroNome = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCategoriaID1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCategoriaID2 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCategoriaNome1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxCategoriaNome2 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxForFiltroID = New System.Windows.Forms.ComboBox()
        Me.ComboBoxForFiltroNome = New System.Windows.Forms.ComboBox()
        Me.ComboBoxIDImmagine = New System.Windows.Forms.ComboBox()
        Me.ComboBoxIDMag = New System.Windows.Forms.ComboBox()
        Me.ComboBoxNomeImmagine = New System.Windows.Forms.ComboBox()
        Me.ComboBoxNomeMag = New System.Windows.Forms.ComboBox()
        Me.ComboBoxUrlImmagine = New System.Windows.Forms.ComboBox()
        Me.DataGridViewMagazzino = New System.Windows.Forms.DataGridView()
        Me.DataGridViewOnline = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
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
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownKg = New System.Windows.Forms.NumericUpDown()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxCollegamento = New System.Windows.Forms.PictureBox()
        Me.PictureBoxTemp = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBoxDBHost = New System.Windows.Forms.TextBox()
        Me.TextBoxDBName = New System.Windows.Forms.TextBox()
        Me.TextBoxDBPass = New System.Windows.Forms.TextBox()
        Me.TextBoxDBUser = New System.Windows.Forms.TextBox()
        Me.TextBoxDescFiltro = New System.Windows.Forms.TextBox()
        Me.TextBoxFTPhost = New System.Windows.Forms.TextBox()
        Me.TextBoxFTPpass = New System.Windows.Forms.TextBox()
        Me.TextBoxFTPporta = New System.Windows.Forms.TextBox()
        Me.TextBoxFTPuser = New System.Windows.Forms.TextBox()
        Me.TextBoxIDmagazzino = New System.Windows.Forms.TextBox()
        Me.TextBoxIkaShopTab = New System.Windows.Forms.TextBox()
        Me.TextBoxNomeImmagine = New System.Windows.Forms.TextBox()
        Me.TextBoxNomeMagazzino = New System.Windows.Forms.TextBox()
        Me.TextBoxNomeProdotto = New System.Windows.Forms.TextBox()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.TextBoxPercorsoImmagine = New System.Windows.Forms.TextBox()
        Me.TextBoxUsername = New System.Windows.Forms.TextBox()
        Me.TextBoxWebAdmin = New System.Windows.Forms.TextBox()
        Me.TextBoxWebClient = New System.Windows.Forms.TextBox()
        CType(Me.DataGridViewMagazzino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewOnline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 0
        Me.Label16.Location = New System.Drawing.Point(10, 52)
        Me.Label16.Text = "Q.tà : "
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 1
        Me.Label17.Location = New System.Drawing.Point(600, 51)
        Me.Label17.Text = "Q.tà : "
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Label24"
        Me.Label24.Location = New System.Drawing.Point(0, 0)
        Me.Label24.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 3
        Me.Label25.Location = New System.Drawing.Point(0, 3)
        Me.Label25.Text = "Numero di Immagini : 0"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 4
        Me.Label26.Location = New System.Drawing.Point(430, 255)
        Me.Label26.Text = "Categoria:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 5
        Me.Label27.Location = New System.Drawing.Point(10, 265)
        Me.Label27.Text = "Categoria:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 6
        Me.Label28.Location = New System.Drawing.Point(0, 28)
        Me.Label28.Text = "Nome:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 7
        Me.Label29.Location = New System.Drawing.Point(0, 3)
        Me.Label29.Text = "Nuova categoria del negozio"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 8
        Me.Label30.Location = New System.Drawing.Point(0, 58)
        Me.Label30.Text = "Descrizione:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Label31"
        Me.Label31.Location = New System.Drawing.Point(0, 0)
        Me.Label31.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 10
        Me.Label32.Location = New System.Drawing.Point(750, 23)
        Me.Label32.Text = "Testo:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 11
        Me.Label33.Location = New System.Drawing.Point(530, 23)
        Me.Label33.Text = "NON connesso"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 12
        Me.Label34.Location = New System.Drawing.Point(480, 143)
        Me.Label34.Text = ""
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 13
        Me.TextBox1.Location = New System.Drawing.Point(70, 232)
        Me.TextBox1.Size = New System.Drawing.Size(110, 20)
        Me.TextBox1.ReadOnly = True
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Location = New System.Drawing.Point(590, 222)
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.ReadOnly = True
        '
        'TextBox3
        '
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 15
        Me.TextBox3.Location = New System.Drawing.Point(350, 262)
        Me.TextBox3.Size = New System.Drawing.Size(440, 60)
        Me.TextBox3.Multiline = True
        '
        'TextBox4
        '
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 16
        Me.TextBox4.Location = New System.Drawing.Point(230, 222)
        Me.TextBox4.Size = New System.Drawing.Size(250, 20)
        '
        'TextBox5
        '
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 17
        Me.TextBox5.Location = New System.Drawing.Point(90, 282)
        Me.TextBox5.Size = New System.Drawing.Size(590, 40)
        Me.TextBox5.Multiline = True
        '
        'TextBox6
        '
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.TabIndex = 18
        Me.TextBox6.Location = New System.Drawing.Point(65, 222)
        Me.TextBox6.Size = New System.Drawing.Size(110, 20)
        Me.TextBox6.ReadOnly = True
        '
        'TextBox7
        '
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.TabIndex = 19
        Me.TextBox7.Location = New System.Drawing.Point(80, 25)
        Me.TextBox7.Size = New System.Drawing.Size(200, 20)
        '
        'TextBox8
        '
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.TabIndex = 20
        Me.TextBox8.Location = New System.Drawing.Point(80, 55)
        Me.TextBox8.Size = New System.Drawing.Size(200, 20)
        '
        'TextBox14
        '
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.TabIndex = 21
        Me.TextBox14.Location = New System.Drawing.Point(795, 20)
        Me.TextBox14.Size = New System.Drawing.Size(90, 20)
        '
        'TextBoxDBHost
        '
        Me.TextBoxDBHost.Name = "TextBoxDBHost"
        Me.TextBoxDBHost.TabIndex = 22
        Me.TextBoxDBHost.Location = New System.Drawing.Point(85, 50)
        Me.TextBoxDBHost.Size = New System.Drawing.Size(150, 20)
        '
        'TextBoxDBName
        '
        Me.TextBoxDBName.Name = "TextBoxDBName"
        Me.TextBoxDBName.TabIndex = 23
        Me.TextBoxDBName.Location = New System.Drawing.Point(310, 50)
        Me.TextBoxDBName.Size = New System.Drawing.Size(120, 20)
        '
        'TextBoxDBPass
        '
        Me.TextBoxDBPass.Name = "TextBoxDBPass"
        Me.TextBoxDBPass.TabIndex = 24
        Me.TextBoxDBPass.Location = New System.Drawing.Point(700, 50)
        Me.TextBoxDBPass.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxDBPass.PasswordChar = "*"c
        '
        'TextBoxDBUser
        '
        Me.TextBoxDBUser.Name = "TextBoxDBUser"
        Me.TextBoxDBUser.TabIndex = 25
        Me.TextBoxDBUser.Location = New System.Drawing.Point(510, 50)
        Me.TextBoxDBUser.Size = New System.Drawing.Size(100, 20)
        '
        'TextBoxDescFiltro
        '
        Me.TextBoxDescFiltro.Name = "TextBoxDescFiltro"
        Me.TextBoxDescFiltro.TabIndex = 26
        Me.TextBoxDescFiltro.Location = New System.Drawing.Point(615, 2)
        Me.TextBoxDescFiltro.Size = New System.Drawing.Size(150, 20)
        '
        'TextBoxFTPhost
        '
        Me.TextBoxFTPhost.Name = "TextBoxFTPhost"
        Me.TextBoxFTPhost.TabIndex = 27
        Me.TextBoxFTPhost.Location = New System.Drawing.Point(85, 110)
        Me.TextBoxFTPhost.Size = New System.Drawing.Size(150, 20)
        '
        'TextBoxFTPpass
        '
        Me.TextBoxFTPpass.Name = "TextBoxFTPpass"
        Me.TextBoxFTPpass.TabIndex = 28
        Me.TextBoxFTPpass.Location = New System.Drawing.Point(625, 110)
        Me.TextBoxFTPpass.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxFTPpass.PasswordChar = "*"c
        '
        'TextBoxFTPporta
        '
        Me.TextBoxFTPporta.Name = "TextBoxFTPporta"
        Me.TextBoxFTPporta.TabIndex = 29
        Me.TextBoxFTPporta.Location = New System.Drawing.Point(290, 110)
        Me.TextBoxFTPporta.Size = New System.Drawing.Size(50, 20)
        '
        'TextBoxFTPuser
        '
        Me.TextBoxFTPuser.Name = "TextBoxFTPuser"
        Me.TextBoxFTPuser.TabIndex = 30
        Me.TextBoxFTPuser.Location = New System.Drawing.Point(425, 110)
        Me.TextBoxFTPuser.Size = New System.Drawing.Size(100, 20)
        '
        'TextBoxIDmagazzino
        '
        Me.TextBoxIDmagazzino.Name = "TextBoxIDmagazzino"
        Me.TextBoxIDmagazzino.TabIndex = 31
        Me.TextBoxIDmagazzino.Location = New System.Drawing.Point(275, 140)
        Me.TextBoxIDmagazzino.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxIDmagazzino.ReadOnly = True
        '
        'TextBoxIkaShopTab
        '
        Me.TextBoxIkaShopTab.Name = "TextBoxIkaShopTab"
        Me.TextBoxIkaShopTab.TabIndex = 32
        Me.TextBoxIkaShopTab.Location = New System.Drawing.Point(870, 50)
        Me.TextBoxIkaShopTab.Size = New System.Drawing.Size(90, 20)
        '
        'TextBoxNomeImmagine
        '
        Me.TextBoxNomeImmagine.Name = "TextBoxNomeImmagine"
        Me.TextBoxNomeImmagine.TabIndex = 33
        Me.TextBoxNomeImmagine.Location = New System.Drawing.Point(110, 30)
        Me.TextBoxNomeImmagine.Size = New System.Drawing.Size(250, 20)
        '
        'TextBoxNomeMagazzino
        '
        Me.TextBoxNomeMagazzino.Name = "TextBoxNomeMagazzino"
        Me.TextBoxNomeMagazzino.TabIndex = 34
        Me.TextBoxNomeMagazzino.Location = New System.Drawing.Point(150, 140)
        Me.TextBoxNomeMagazzino.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxNomeMagazzino.ReadOnly = True
        '
        'TextBoxNomeProdotto
        '
        Me.TextBoxNomeProdotto.Name = "TextBoxNomeProdotto"
        Me.TextBoxNomeProdotto.TabIndex = 35
        Me.TextBoxNomeProdotto.Location = New System.Drawing.Point(235, 232)
        Me.TextBoxNomeProdotto.Size = New System.Drawing.Size(200, 20)
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.TabIndex = 36
        Me.TextBoxPassword.Location = New System.Drawing.Point(265, 20)
        Me.TextBoxPassword.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxPassword.PasswordChar = "*"c
        '
        'TextBoxPercorsoImmagine
        '
        Me.TextBoxPercorsoImmagine.Name = "TextBoxPercorsoImmagine"
        Me.TextBoxPercorsoImmagine.TabIndex = 37
        Me.TextBoxPercorsoImmagine.Location = New System.Drawing.Point(110, 2)
        Me.TextBoxPercorsoImmagine.Size = New System.Drawing.Size(250, 20)
        Me.TextBoxPercorsoImmagine.ReadOnly = True
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.TabIndex = 38
        Me.TextBoxUsername.Location = New System.Drawing.Point(70, 20)
        Me.TextBoxUsername.Size = New System.Drawing.Size(120, 20)
        '
        'TextBoxWebAdmin
        '
        Me.TextBoxWebAdmin.Name = "TextBoxWebAdmin"
        Me.TextBoxWebAdmin.TabIndex = 39
        Me.TextBoxWebAdmin.Location = New System.Drawing.Point(640, 80)
        Me.TextBoxWebAdmin.Size = New System.Drawing.Size(200, 20)
        '
        'TextBoxWebClient
        '
        Me.TextBoxWebClient.Name = "TextBoxWebClient"
        Me.TextBoxWebClient.TabIndex = 40
        Me.TextBoxWebClient.Location = New System.Drawing.Point(85, 80)
        Me.TextBoxWebClient.Size = New System.Drawing.Size(300, 20)
        '
        'ComboBox1
        '
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 41
        Me.ComboBox1.Location = New System.Drawing.Point(745, 232)
        Me.ComboBox1.Size = New System.Drawing.Size(55, 21)
        '
        'ComboBox2
        '
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.TabIndex = 42
        Me.ComboBox2.Location = New System.Drawing.Point(915, 232)
        Me.ComboBox2.Size = New System.Drawing.Size(50, 21)
        '
        'ComboBox3
        '
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.TabIndex = 43
        Me.ComboBox3.Location = New System.Drawing.Point(370, 252)
        Me.ComboBox3.Size = New System.Drawing.Size(50, 21)
        '
        'ComboBox4
        '
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.TabIndex = 44
        Me.ComboBox4.Location = New System.Drawing.Point(200, 252)
        Me.ComboBox4.Size = New System.Drawing.Size(55, 21)
        '
        'ComboBoxCatFiltroID
        '
        Me.ComboBoxCatFiltroID.Name = "ComboBoxCatFiltroID"
        Me.ComboBoxCatFiltroID.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCatFiltroID.TabIndex = 45
        Me.ComboBoxCatFiltroID.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxCatFiltroID.Visible = False
        '
        'ComboBoxCatFiltroNome
        '
        Me.ComboBoxCatFiltroNome.Name = "ComboBoxCatFiltroNome"
        Me.ComboBoxCatFiltroNome.TabIndex = 46
        Me.ComboBoxCatFiltroNome.Location = New System.Drawing.Point(90, 2)
        Me.ComboBoxCatFiltroNome.Size = New System.Drawing.Size(150, 21)
        '
        'ComboBoxCategoriaID1
        '
        Me.ComboBoxCategoriaID1.Name = "ComboBoxCategoriaID1"
        Me.ComboBoxCategoriaID1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCategoriaID1.TabIndex = 47
        Me.ComboBoxCategoriaID1.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxCategoriaID1.Visible = False
        '
        'ComboBoxCategoriaID2
        '
        Me.ComboBoxCategoriaID2.Name = "ComboBoxCategoriaID2"
        Me.ComboBoxCategoriaID2.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCategoriaID2.TabIndex = 48
        Me.ComboBoxCategoriaID2.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxCategoriaID2.Visible = False
        '
        'ComboBoxCategoriaNome1
        '
        Me.ComboBoxCategoriaNome1.Name = "ComboBoxCategoriaNome1"
        Me.ComboBoxCategoriaNome1.TabIndex = 49
        Me.ComboBoxCategoriaNome1.Location = New System.Drawing.Point(80, 262)
        Me.ComboBoxCategoriaNome1.Size = New System.Drawing.Size(180, 21)
        '
        'ComboBoxCategoriaNome2
        '
        Me.ComboBoxCategoriaNome2.Name = "ComboBoxCategoriaNome2"
        Me.ComboBoxCategoriaNome2.TabIndex = 50
        Me.ComboBoxCategoriaNome2.Location = New System.Drawing.Point(500, 252)
        Me.ComboBoxCategoriaNome2.Size = New System.Drawing.Size(180, 21)
        '
        'ComboBoxForFiltroID
        '
        Me.ComboBoxForFiltroID.Name = "ComboBoxForFiltroID"
        Me.ComboBoxForFiltroID.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxForFiltroID.TabIndex = 51
        Me.ComboBoxForFiltroID.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxForFiltroID.Visible = False
        '
        'ComboBoxForFiltroNome
        '
        Me.ComboBoxForFiltroNome.Name = "ComboBoxForFiltroNome"
        Me.ComboBoxForFiltroNome.TabIndex = 52
        Me.ComboBoxForFiltroNome.Location = New System.Drawing.Point(350, 2)
        Me.ComboBoxForFiltroNome.Size = New System.Drawing.Size(150, 21)
        '
        'ComboBoxIDImmagine
        '
        Me.ComboBoxIDImmagine.Name = "ComboBoxIDImmagine"
        Me.ComboBoxIDImmagine.TabIndex = 53
        Me.ComboBoxIDImmagine.Location = New System.Drawing.Point(250, 25)
        Me.ComboBoxIDImmagine.Size = New System.Drawing.Size(60, 21)
        '
        'ComboBoxIDMag
        '
        Me.ComboBoxIDMag.Name = "ComboBoxIDMag"
        Me.ComboBoxIDMag.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxIDMag.TabIndex = 54
        Me.ComboBoxIDMag.Location = New System.Drawing.Point(0, 0)
        Me.ComboBoxIDMag.Visible = False
        '
        'ComboBoxNomeImmagine
        '
        Me.ComboBoxNomeImmagine.Name = "ComboBoxNomeImmagine"
        Me.ComboBoxNomeImmagine.TabIndex = 55
        Me.ComboBoxNomeImmagine.Location = New System.Drawing.Point(0, 25)
        Me.ComboBoxNomeImmagine.Size = New System.Drawing.Size(240, 21)
        '
        'ComboBoxNomeMag
        '
        Me.ComboBoxNomeMag.Name = "ComboBoxNomeMag"
        Me.ComboBoxNomeMag.TabIndex = 56
        Me.ComboBoxNomeMag.Location = New System.Drawing.Point(85, 20)
        Me.ComboBoxNomeMag.Size = New System.Drawing.Size(200, 21)
        '
        'ComboBoxUrlImmagine
        '
        Me.ComboBoxUrlImmagine.Name = "ComboBoxUrlImmagine"
        Me.ComboBoxUrlImmagine.TabIndex = 57
        Me.ComboBoxUrlImmagine.Location = New System.Drawing.Point(0, 55)
        Me.ComboBoxUrlImmagine.Size = New System.Drawing.Size(460, 21)
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.TabIndex = 58
        Me.NumericUpDown1.Location = New System.Drawing.Point(480, 232)
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown1.Maximum = 100000
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.TabIndex = 59
        Me.NumericUpDown2.Location = New System.Drawing.Point(695, 222)
        Me.NumericUpDown2.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown2.Maximum = 100000
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.TabIndex = 60
        Me.NumericUpDown3.Location = New System.Drawing.Point(610, 232)
        Me.NumericUpDown3.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDown3.Maximum = 1000000
        Me.NumericUpDown3.DecimalPlaces = 2
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.TabIndex = 61
        Me.NumericUpDown4.Location = New System.Drawing.Point(305, 252)
        Me.NumericUpDown4.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown4.Maximum = 100000
        Me.NumericUpDown4.DecimalPlaces = 3
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.TabIndex = 62
        Me.NumericUpDown5.Location = New System.Drawing.Point(65, 252)
        Me.NumericUpDown5.Size = New System.Drawing.Size(80, 20)
        Me.NumericUpDown5.Maximum = 1000000
        Me.NumericUpDown5.DecimalPlaces = 2
        '
        'NumericUpDownKg
        '
        Me.NumericUpDownKg.Name = "NumericUpDownKg"
        Me.NumericUpDownKg.TabIndex = 63
        Me.NumericUpDownKg.Location = New System.Drawing.Point(850, 232)
        Me.NumericUpDownKg.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownKg.Maximum = 100000
        Me.NumericUpDownKg.DecimalPlaces = 3
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 64
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Location = New System.Drawing.Point(250, 50)
        Me.CheckBox1.Text = "Descrizione con i dati dell'anagrafica merce"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 65
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 50)
        Me.CheckBox2.Text = "Anche i prodotti esauriti"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 66
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Location = New System.Drawing.Point(0, 4)
        Me.CheckBox3.Text = "Categoria"
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 67
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Location = New System.Drawing.Point(255, 4)
        Me.CheckBox4.Text = "Produttore"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 68
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.Location = New System.Drawing.Point(515, 4)
        Me.CheckBox5.Text = "Descrizione"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 69
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.Location = New System.Drawing.Point(780, 4)
        Me.CheckBox6.Text = "Anche esauriti"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 70
        Me.CheckBox7.Text = "CheckBox7"
        Me.CheckBox7.UseVisualStyleBackColor = True
        Me.CheckBox7.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox7.Visible = False
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.TabIndex = 71
        Me.CheckBox16.UseVisualStyleBackColor = True
        Me.CheckBox16.Location = New System.Drawing.Point(300, 22)
        Me.CheckBox16.Text = "Filtra per"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 72
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Location = New System.Drawing.Point(270, 4)
        Me.RadioButton1.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton1.Text = "BarCode"
        Me.RadioButton1.AutoSize = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 73
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.RadioButton4.Location = New System.Drawing.Point(0, 4)
        Me.RadioButton4.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton4.Text = "Tipologia"
        Me.RadioButton4.AutoSize = False
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 74
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.RadioButton5.Location = New System.Drawing.Point(90, 4)
        Me.RadioButton5.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton5.Text = "Modello"
        Me.RadioButton5.AutoSize = False
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 75
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.RadioButton6.Location = New System.Drawing.Point(180, 4)
        Me.RadioButton6.Size = New System.Drawing.Size(85, 20)
        Me.RadioButton6.Text = "Linea"
        Me.RadioButton6.AutoSize = False
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 76
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Location = New System.Drawing.Point(800, 262)
        Me.Button1.Size = New System.Drawing.Size(166, 25)
        Me.Button1.Text = "Sposta in ecommerce"
        '
        'Button2
        '
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 77
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(765, 220)
        Me.Button2.Size = New System.Drawing.Size(200, 25)
        Me.Button2.Text = "Togli dal negozio online"
        '
        'Button3
        '
        Me.Button3.Name = "Button3"
        Me.Button3.TabIndex = 78
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(640, 138)
        Me.Button3.Size = New System.Drawing.Size(200, 25)
        Me.Button3.Text = "Sincronizza Vendite Online"
        '
        'Button4
        '
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 79
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Location = New System.Drawing.Point(765, 282)
        Me.Button4.Size = New System.Drawing.Size(200, 25)
        Me.Button4.Text = "Salva Modifiche"
        '
        'Button5
        '
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 80
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Location = New System.Drawing.Point(0, 0)
        Me.Button5.Size = New System.Drawing.Size(100, 25)
        Me.Button5.Text = "Sfoglia..."
        '
        'Button6
        '
        Me.Button6.Name = "Button6"
        Me.Button6.TabIndex = 81
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Location = New System.Drawing.Point(0, 28)
        Me.Button6.Size = New System.Drawing.Size(100, 25)
        Me.Button6.Text = "Carica Immagine"
        '
        'Button7
        '
        Me.Button7.Name = "Button7"
        Me.Button7.TabIndex = 82
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Location = New System.Drawing.Point(290, 23)
        Me.Button7.Size = New System.Drawing.Size(150, 25)
        Me.Button7.Text = "Aggiungi Categoria"
        '
        'Button8
        '
        Me.Button8.Name = "Button8"
        Me.Button8.TabIndex = 83
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Location = New System.Drawing.Point(890, 18)
        Me.Button8.Size = New System.Drawing.Size(76, 25)
        Me.Button8.Text = "Aggiorna"
        '
        'ButtonLogIn
        '
        Me.ButtonLogIn.Name = "ButtonLogIn"
        Me.ButtonLogIn.TabIndex = 84
        Me.ButtonLogIn.UseVisualStyleBackColor = True
        Me.ButtonLogIn.Location = New System.Drawing.Point(395, 18)
        Me.ButtonLogIn.Size = New System.Drawing.Size(100, 25)
        Me.ButtonLogIn.Text = "Collegati"
        '
        'ButtonWebAdmin
        '
        Me.ButtonWebAdmin.Name = "ButtonWebAdmin"
        Me.ButtonWebAdmin.TabIndex = 85
        Me.ButtonWebAdmin.UseVisualStyleBackColor = True
        Me.ButtonWebAdmin.Location = New System.Drawing.Point(850, 78)
        Me.ButtonWebAdmin.Size = New System.Drawing.Size(110, 25)
        Me.ButtonWebAdmin.Text = "Apri"
        '
        'ButtonWebClient
        '
        Me.ButtonWebClient.Name = "ButtonWebClient"
        Me.ButtonWebClient.TabIndex = 86
        Me.ButtonWebClient.UseVisualStyleBackColor = True
        Me.ButtonWebClient.Location = New System.Drawing.Point(395, 78)
        Me.ButtonWebClient.Size = New System.Drawing.Size(130, 25)
        Me.ButtonWebClient.Text = "Apri Negozio"
        '
        'PictureBox1
        '
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabIndex = 87
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(0, 85)
        Me.PictureBox1.Size = New System.Drawing.Size(140, 105)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'PictureBox3
        '
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabIndex = 88
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox3.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabIndex = 89
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox4.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabIndex = 90
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox5.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox5.Visible = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.TabIndex = 91
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox6.Visible = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.TabIndex = 92
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox7.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox7.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox7.Visible = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.TabIndex = 93
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox8.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox8.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox8.Visible = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.TabIndex = 94
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox9.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox9.Size = New System.Drawing.Size(1, 1)
        Me.PictureBox9.Visible = False
        '
        'PictureBoxCollegamento
        '
        Me.PictureBoxCollegamento.Name = "PictureBoxCollegamento"
        Me.PictureBoxCollegamento.TabIndex = 95
        Me.PictureBoxCollegamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxCollegamento.Location = New System.Drawing.Point(505, 20)
        Me.PictureBoxCollegamento.Size = New System.Drawing.Size(20, 20)
        '
        'PictureBoxTemp
        '
        Me.PictureBoxTemp.Name = "PictureBoxTemp"
        Me.PictureBoxTemp.TabIndex = 96
        Me.PictureBoxTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBoxTemp.Location = New System.Drawing.Point(370, 0)
        Me.PictureBoxTemp.Size = New System.Drawing.Size(100, 90)
        Me.PictureBoxTemp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.TabIndex = 97
        Me.ProgressBar1.Location = New System.Drawing.Point(700, 48)
        Me.ProgressBar1.Size = New System.Drawing.Size(266, 18)
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.TabIndex = 98
        Me.ProgressBar2.Location = New System.Drawing.Point(100, 50)
        Me.ProgressBar2.Size = New System.Drawing.Size(200, 18)
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.TabIndex = 99
        Me.ProgressBar3.Location = New System.Drawing.Point(10, 170)
        Me.ProgressBar3.Size = New System.Drawing.Size(956, 18)
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.TabIndex = 100
        Me.ProgressBar4.Location = New System.Drawing.Point(640, 20)
        Me.ProgressBar4.Size = New System.Drawing.Size(200, 20)
        '
        'Panel8
        '
        Me.Panel8.Name = "Panel8"
        Me.Panel8.TabIndex = 101
        Me.Panel8.Location = New System.Drawing.Point(490, 20)
        Me.Panel8.Size = New System.Drawing.Size(476, 95)
        Me.Panel8.Controls.Add(Me.Button5)
        Me.Panel8.Controls.Add(Me.TextBoxPercorsoImmagine)
        Me.Panel8.Controls.Add(Me.TextBoxNomeImmagine)
        Me.Panel8.Controls.Add(Me.Button6)
        Me.Panel8.Controls.Add(Me.PictureBoxTemp)
        '
        'Panel9
        '
        Me.Panel9.Name = "Panel9"
        Me.Panel9.TabIndex = 102
        Me.Panel9.Location = New System.Drawing.Point(10, 20)
        Me.Panel9.Size = New System.Drawing.Size(470, 200)
        Me.Panel9.Controls.Add(Me.Label25)
        Me.Panel9.Controls.Add(Me.ComboBoxNomeImmagine)
        Me.Panel9.Controls.Add(Me.ComboBoxIDImmagine)
        Me.Panel9.Controls.Add(Me.ComboBoxUrlImmagine)
        Me.Panel9.Controls.Add(Me.PictureBox1)
        '
        'Panel10
        '
        Me.Panel10.Name = "Panel10"
        Me.Panel10.TabIndex = 103
        Me.Panel10.Location = New System.Drawing.Point(490, 120)
        Me.Panel10.Size = New System.Drawing.Size(476, 100)
        Me.Panel10.Controls.Add(Me.Label29)
        Me.Panel10.Controls.Add(Me.Label28)
        Me.Panel10.Controls.Add(Me.TextBox7)
        Me.Panel10.Controls.Add(Me.Label30)
        Me.Panel10.Controls.Add(Me.TextBox8)
        Me.Panel10.Controls.Add(Me.Button7)
        '
        'Panel11
        '
        Me.Panel11.Name = "Panel11"
        Me.Panel11.TabIndex = 104
        Me.Panel11.Location = New System.Drawing.Point(385, 15)
        Me.Panel11.Size = New System.Drawing.Size(360, 28)
        Me.Panel11.Controls.Add(Me.RadioButton4)
        Me.Panel11.Controls.Add(Me.RadioButton5)
        Me.Panel11.Controls.Add(Me.RadioButton6)
        Me.Panel11.Controls.Add(Me.RadioButton1)
        '
        'Panel12
        '
        Me.Panel12.Name = "Panel12"
        Me.Panel12.TabIndex = 105
        Me.Panel12.Location = New System.Drawing.Point(10, 18)
        Me.Panel12.Size = New System.Drawing.Size(956, 28)
        Me.Panel12.Controls.Add(Me.CheckBox3)
        Me.Panel12.Controls.Add(Me.ComboBoxCatFiltroNome)
        Me.Panel12.Controls.Add(Me.CheckBox4)
        Me.Panel12.Controls.Add(Me.ComboBoxForFiltroNome)
        Me.Panel12.Controls.Add(Me.CheckBox5)
        Me.Panel12.Controls.Add(Me.TextBoxDescFiltro)
        Me.Panel12.Controls.Add(Me.CheckBox6)
        '
        'Panel13
        '
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(140, 40)
        Me.Panel13.TabIndex = 106
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Visible = False
        '
        'DataGridViewMagazzino
        '
        Me.DataGridViewMagazzino.Name = "DataGridViewMagazzino"
        Me.DataGridViewMagazzino.TabIndex = 107
        Me.DataGridViewMagazzino.AllowUserToAddRows = False
        Me.DataGridViewMagazzino.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column18, Me.Column19, Me.Column20, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn17})
        Me.DataGridViewMagazzino.ColumnCount = 16
        Me.DataGridViewMagazzino.Location = New System.Drawing.Point(10, 75)
        Me.DataGridViewMagazzino.Size = New System.Drawing.Size(956, 150)
        Me.DataGridViewMagazzino.Columns(0).HeaderText = "ID"
        Me.DataGridViewMagazzino.Columns(1).HeaderText = "Q.tà"
        Me.DataGridViewMagazzino.Columns(2).HeaderText = "BarCode"
        Me.DataGridViewMagazzino.Columns(3).HeaderText = "Descrizione"
        Me.DataGridViewMagazzino.Columns(4).HeaderText = "Modello"
        Me.DataGridViewMagazzino.Columns(5).HeaderText = "Prezzo A €"
        Me.DataGridViewMagazzino.Columns(6).HeaderText = "Dato 1"
        Me.DataGridViewMagazzino.Columns(7).HeaderText = "Dato 2"
        Me.DataGridViewMagazzino.Columns(8).HeaderText = "Linea"
        Me.DataGridViewMagazzino.Columns(9).HeaderText = "Campo A7"
        Me.DataGridViewMagazzino.Columns(10).HeaderText = "Prezzo V €"
        Me.DataGridViewMagazzino.Columns(11).HeaderText = "Dato 3"
        Me.DataGridViewMagazzino.Columns(12).HeaderText = "Dato 4"
        Me.DataGridViewMagazzino.Columns(13).HeaderText = "Tipologia"
        Me.DataGridViewMagazzino.Columns(14).HeaderText = "Note"
        Me.DataGridViewMagazzino.Columns(15).HeaderText = "Fornitore"
        '
        'DataGridViewOnline
        '
        Me.DataGridViewOnline.Name = "DataGridViewOnline"
        Me.DataGridViewOnline.TabIndex = 108
        Me.DataGridViewOnline.AllowUserToAddRows = False
        Me.DataGridViewOnline.ColumnCount = 10
        Me.DataGridViewOnline.Location = New System.Drawing.Point(10, 75)
        Me.DataGridViewOnline.Size = New System.Drawing.Size(956, 140)
        Me.DataGridViewOnline.Columns(0).HeaderText = "ID"
        Me.DataGridViewOnline.Columns(1).HeaderText = "Q.tà"
        Me.DataGridViewOnline.Columns(2).HeaderText = "Codice"
        Me.DataGridViewOnline.Columns(3).HeaderText = "Nome"
        Me.DataGridViewOnline.Columns(4).HeaderText = "Descrizione"
        Me.DataGridViewOnline.Columns(5).HeaderText = "Categoria"
        Me.DataGridViewOnline.Columns(6).HeaderText = "Prezzo €"
        Me.DataGridViewOnline.Columns(7).HeaderText = "Peso"
        Me.DataGridViewOnline.Columns(8).HeaderText = "Unità"
        Me.DataGridViewOnline.Columns(9).HeaderText = "Creato"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Column18
        '
        Me.Column18.HeaderText = "ID"
        Me.Column18.Name = "Column18"
        '
        'Column19
        '
        Me.Column19.HeaderText = "Q.tà"
        Me.Column19.Name = "Column19"
        '
        'Column20
        '
        Me.Column20.HeaderText = "BarCode"
        Me.Column20.Name = "Column20"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Descrizione"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Modello"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Prezzo A €"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Dato 1"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Dato 2"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Linea"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Campo A7"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Prezzo V €"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Size = New System.Drawing.Size(976, 200)
        Me.GroupBox1.Text = "Collegamento al negozio online"
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.TextBoxUsername)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.TextBoxPassword)
        Me.GroupBox1.Controls.Add(Me.ButtonLogIn)
        Me.GroupBox1.Controls.Add(Me.PictureBoxCollegamento)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.ProgressBar4)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.TextBoxDBHost)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.TextBoxDBName)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.TextBoxDBUser)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.TextBoxDBPass)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.TextBoxIkaShopTab)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.TextBoxWebClient)
        Me.GroupBox1.Controls.Add(Me.ButtonWebClient)
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Controls.Add(Me.TextBoxWebAdmin)
        Me.GroupBox1.Controls.Add(Me.ButtonWebAdmin)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.TextBoxFTPhost)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.TextBoxFTPporta)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.TextBoxFTPuser)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.TextBoxFTPpass)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.TextBoxNomeMagazzino)
        Me.GroupBox1.Controls.Add(Me.TextBoxIDmagazzino)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.ProgressBar3)
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 23)
        Me.Label40.Text = "Utente:"
        Me.Label40.AutoSize = True
        Me.Label40.Name = "Label40"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(200, 23)
        Me.Label41.Text = "Password:"
        Me.Label41.AutoSize = True
        Me.Label41.Name = "Label41"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(10, 53)
        Me.Label42.Text = "Server DB:"
        Me.Label42.AutoSize = True
        Me.Label42.Name = "Label42"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(245, 53)
        Me.Label43.Text = "Database:"
        Me.Label43.AutoSize = True
        Me.Label43.Name = "Label43"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(440, 53)
        Me.Label44.Text = "Utente DB:"
        Me.Label44.AutoSize = True
        Me.Label44.Name = "Label44"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(620, 53)
        Me.Label45.Text = "Password DB:"
        Me.Label45.AutoSize = True
        Me.Label45.Name = "Label45"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(810, 53)
        Me.Label46.Text = "Prefisso:"
        Me.Label46.AutoSize = True
        Me.Label46.Name = "Label46"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 83)
        Me.Label47.Text = "Negozio:"
        Me.Label47.AutoSize = True
        Me.Label47.Name = "Label47"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(535, 83)
        Me.Label48.Text = "Amministrazione:"
        Me.Label48.AutoSize = True
        Me.Label48.Name = "Label48"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 113)
        Me.Label49.Text = "Server FTP:"
        Me.Label49.AutoSize = True
        Me.Label49.Name = "Label49"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(245, 113)
        Me.Label50.Text = "Porta:"
        Me.Label50.AutoSize = True
        Me.Label50.Name = "Label50"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(350, 113)
        Me.Label51.Text = "Utente FTP:"
        Me.Label51.AutoSize = True
        Me.Label51.Name = "Label51"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(535, 113)
        Me.Label52.Text = "Password FTP:"
        Me.Label52.AutoSize = True
        Me.Label52.Name = "Label52"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(10, 143)
        Me.Label53.Text = "Magazzino e-commerce:"
        Me.Label53.AutoSize = True
        Me.Label53.Name = "Label53"
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(330, 143)
        Me.Label54.Text = "Ultima sincronizzazione:"
        Me.Label54.AutoSize = True
        Me.Label54.Name = "Label54"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 210)
        Me.GroupBox2.Size = New System.Drawing.Size(976, 330)
        Me.GroupBox2.Text = "Magazzino locale"
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.ComboBoxNomeMag)
        Me.GroupBox2.Controls.Add(Me.CheckBox16)
        Me.GroupBox2.Controls.Add(Me.Panel11)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.TextBox14)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.ProgressBar1)
        Me.GroupBox2.Controls.Add(Me.DataGridViewMagazzino)
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label57)
        Me.GroupBox2.Controls.Add(Me.TextBoxNomeProdotto)
        Me.GroupBox2.Controls.Add(Me.Label58)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label59)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox2.Controls.Add(Me.Label60)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.Label61)
        Me.GroupBox2.Controls.Add(Me.NumericUpDownKg)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.ComboBoxCategoriaNome1)
        Me.GroupBox2.Controls.Add(Me.Label62)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.Button1)
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(10, 23)
        Me.Label55.Text = "Magazzino:"
        Me.Label55.AutoSize = True
        Me.Label55.Name = "Label55"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(10, 235)
        Me.Label56.Text = "BarCode:"
        Me.Label56.AutoSize = True
        Me.Label56.Name = "Label56"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(190, 235)
        Me.Label57.Text = "Nome:"
        Me.Label57.AutoSize = True
        Me.Label57.Name = "Label57"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(445, 235)
        Me.Label58.Text = "Q.tà:"
        Me.Label58.AutoSize = True
        Me.Label58.Name = "Label58"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(550, 235)
        Me.Label59.Text = "Prezzo €:"
        Me.Label59.AutoSize = True
        Me.Label59.Name = "Label59"
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(700, 235)
        Me.Label60.Text = "IVA %:"
        Me.Label60.AutoSize = True
        Me.Label60.Name = "Label60"
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(810, 235)
        Me.Label61.Text = "Peso:"
        Me.Label61.AutoSize = True
        Me.Label61.Name = "Label61"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(270, 265)
        Me.Label62.Text = "Descrizione:"
        Me.Label62.AutoSize = True
        Me.Label62.Name = "Label62"
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(12, 545)
        Me.GroupBox3.Size = New System.Drawing.Size(976, 330)
        Me.GroupBox3.Text = "Negozio online"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Controls.Add(Me.Panel12)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.ProgressBar2)
        Me.GroupBox3.Controls.Add(Me.DataGridViewOnline)
        Me.GroupBox3.Controls.Add(Me.Label63)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.Label64)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Controls.Add(Me.Label65)
        Me.GroupBox3.Controls.Add(Me.TextBox2)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Label66)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown5)
        Me.GroupBox3.Controls.Add(Me.Label67)
        Me.GroupBox3.Controls.Add(Me.ComboBox4)
        Me.GroupBox3.Controls.Add(Me.Label68)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox3.Controls.Add(Me.ComboBox3)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.ComboBoxCategoriaNome2)
        Me.GroupBox3.Controls.Add(Me.Label69)
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.GroupBox3.Controls.Add(Me.Button4)
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(10, 225)
        Me.Label63.Text = "Codice:"
        Me.Label63.AutoSize = True
        Me.Label63.Name = "Label63"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(185, 225)
        Me.Label64.Text = "Nome:"
        Me.Label64.AutoSize = True
        Me.Label64.Name = "Label64"
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(490, 225)
        Me.Label65.Text = "Q.tà da togliere:"
        Me.Label65.AutoSize = True
        Me.Label65.Name = "Label65"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(10, 255)
        Me.Label66.Text = "Prezzo €:"
        Me.Label66.AutoSize = True
        Me.Label66.Name = "Label66"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(155, 255)
        Me.Label67.Text = "IVA %:"
        Me.Label67.AutoSize = True
        Me.Label67.Name = "Label67"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(265, 255)
        Me.Label68.Text = "Peso:"
        Me.Label68.AutoSize = True
        Me.Label68.Name = "Label68"
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(10, 285)
        Me.Label69.Text = "Descrizione:"
        Me.Label69.AutoSize = True
        Me.Label69.Name = "Label69"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(12, 880)
        Me.GroupBox4.Size = New System.Drawing.Size(976, 230)
        Me.GroupBox4.Text = "Immagini e categorie"
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Controls.Add(Me.Panel9)
        Me.GroupBox4.Controls.Add(Me.Panel8)
        Me.GroupBox4.Controls.Add(Me.Panel10)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 1120)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.ComboBoxIDMag)
        Me.Controls.Add(Me.ComboBoxCategoriaID1)
        Me.Controls.Add(Me.ComboBoxCategoriaID2)
        Me.Controls.Add(Me.ComboBoxCatFiltroID)
        Me.Controls.Add(Me.ComboBoxForFiltroID)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox9)
        Me.AutoScroll = True
        Me.Name = "ecommerce"
        Me.Text = "E-commerce"
        CType(Me.DataGridViewOnline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewMagazzino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ButtonLogIn As System.Windows.Forms.Button
    Friend WithEvents ButtonWebAdmin As System.Windows.Forms.Button
    Friend WithEvents ButtonWebClient As System.Windows.Forms.Button
    Friend WithEvents TextBoxNomeMagazzino As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
End Class
