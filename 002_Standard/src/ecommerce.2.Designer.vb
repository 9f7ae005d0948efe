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
        Me.Label16.Location = New System.Drawing.Point(12, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Label16"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(162, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Label17"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(312, 12)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(462, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Label25"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(612, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(762, 12)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "Label27"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(12, 37)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Label28"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(162, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(312, 37)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(462, 37)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(612, 37)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "Label32"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(762, 37)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 11
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(12, 62)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 12
        Me.Label34.Text = "Label34"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(162, 62)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(140, 20)
        Me.TextBox1.TabIndex = 13
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(312, 62)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(140, 20)
        Me.TextBox2.TabIndex = 14
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(462, 62)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(140, 20)
        Me.TextBox3.TabIndex = 15
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(612, 62)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(140, 20)
        Me.TextBox4.TabIndex = 16
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(762, 62)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(140, 20)
        Me.TextBox5.TabIndex = 17
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 90)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(140, 20)
        Me.TextBox6.TabIndex = 18
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(162, 90)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(140, 20)
        Me.TextBox7.TabIndex = 19
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(312, 90)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(140, 20)
        Me.TextBox8.TabIndex = 20
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(462, 90)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(140, 20)
        Me.TextBox14.TabIndex = 21
        '
        'TextBoxDBHost
        '
        Me.TextBoxDBHost.Location = New System.Drawing.Point(612, 90)
        Me.TextBoxDBHost.Name = "TextBoxDBHost"
        Me.TextBoxDBHost.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxDBHost.TabIndex = 22
        '
        'TextBoxDBName
        '
        Me.TextBoxDBName.Location = New System.Drawing.Point(762, 90)
        Me.TextBoxDBName.Name = "TextBoxDBName"
        Me.TextBoxDBName.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxDBName.TabIndex = 23
        '
        'TextBoxDBPass
        '
        Me.TextBoxDBPass.Location = New System.Drawing.Point(12, 118)
        Me.TextBoxDBPass.Name = "TextBoxDBPass"
        Me.TextBoxDBPass.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxDBPass.TabIndex = 24
        '
        'TextBoxDBUser
        '
        Me.TextBoxDBUser.Location = New System.Drawing.Point(162, 118)
        Me.TextBoxDBUser.Name = "TextBoxDBUser"
        Me.TextBoxDBUser.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxDBUser.TabIndex = 25
        '
        'TextBoxDescFiltro
        '
        Me.TextBoxDescFiltro.Location = New System.Drawing.Point(312, 118)
        Me.TextBoxDescFiltro.Name = "TextBoxDescFiltro"
        Me.TextBoxDescFiltro.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxDescFiltro.TabIndex = 26
        '
        'TextBoxFTPhost
        '
        Me.TextBoxFTPhost.Location = New System.Drawing.Point(462, 118)
        Me.TextBoxFTPhost.Name = "TextBoxFTPhost"
        Me.TextBoxFTPhost.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxFTPhost.TabIndex = 27
        '
        'TextBoxFTPpass
        '
        Me.TextBoxFTPpass.Location = New System.Drawing.Point(612, 118)
        Me.TextBoxFTPpass.Name = "TextBoxFTPpass"
        Me.TextBoxFTPpass.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxFTPpass.TabIndex = 28
        '
        'TextBoxFTPporta
        '
        Me.TextBoxFTPporta.Location = New System.Drawing.Point(762, 118)
        Me.TextBoxFTPporta.Name = "TextBoxFTPporta"
        Me.TextBoxFTPporta.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxFTPporta.TabIndex = 29
        '
        'TextBoxFTPuser
        '
        Me.TextBoxFTPuser.Location = New System.Drawing.Point(12, 146)
        Me.TextBoxFTPuser.Name = "TextBoxFTPuser"
        Me.TextBoxFTPuser.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxFTPuser.TabIndex = 30
        '
        'TextBoxIDmagazzino
        '
        Me.TextBoxIDmagazzino.Location = New System.Drawing.Point(162, 146)
        Me.TextBoxIDmagazzino.Name = "TextBoxIDmagazzino"
        Me.TextBoxIDmagazzino.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxIDmagazzino.TabIndex = 31
        '
        'TextBoxIkaShopTab
        '
        Me.TextBoxIkaShopTab.Location = New System.Drawing.Point(312, 146)
        Me.TextBoxIkaShopTab.Name = "TextBoxIkaShopTab"
        Me.TextBoxIkaShopTab.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxIkaShopTab.TabIndex = 32
        '
        'TextBoxNomeImmagine
        '
        Me.TextBoxNomeImmagine.Location = New System.Drawing.Point(462, 146)
        Me.TextBoxNomeImmagine.Name = "TextBoxNomeImmagine"
        Me.TextBoxNomeImmagine.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxNomeImmagine.TabIndex = 33
        '
        'TextBoxNomeMagazzino
        '
        Me.TextBoxNomeMagazzino.Location = New System.Drawing.Point(612, 146)
        Me.TextBoxNomeMagazzino.Name = "TextBoxNomeMagazzino"
        Me.TextBoxNomeMagazzino.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxNomeMagazzino.TabIndex = 34
        '
        'TextBoxNomeProdotto
        '
        Me.TextBoxNomeProdotto.Location = New System.Drawing.Point(762, 146)
        Me.TextBoxNomeProdotto.Name = "TextBoxNomeProdotto"
        Me.TextBoxNomeProdotto.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxNomeProdotto.TabIndex = 35
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Location = New System.Drawing.Point(12, 174)
        Me.TextBoxPassword.Name = "TextBoxPassword"
        Me.TextBoxPassword.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxPassword.TabIndex = 36
        '
        'TextBoxPercorsoImmagine
        '
        Me.TextBoxPercorsoImmagine.Location = New System.Drawing.Point(162, 174)
        Me.TextBoxPercorsoImmagine.Name = "TextBoxPercorsoImmagine"
        Me.TextBoxPercorsoImmagine.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxPercorsoImmagine.TabIndex = 37
        '
        'TextBoxUsername
        '
        Me.TextBoxUsername.Location = New System.Drawing.Point(312, 174)
        Me.TextBoxUsername.Name = "TextBoxUsername"
        Me.TextBoxUsername.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxUsername.TabIndex = 38
        '
        'TextBoxWebAdmin
        '
        Me.TextBoxWebAdmin.Location = New System.Drawing.Point(462, 174)
        Me.TextBoxWebAdmin.Name = "TextBoxWebAdmin"
        Me.TextBoxWebAdmin.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxWebAdmin.TabIndex = 39
        '
        'TextBoxWebClient
        '
        Me.TextBoxWebClient.Location = New System.Drawing.Point(612, 174)
        Me.TextBoxWebClient.Name = "TextBoxWebClient"
        Me.TextBoxWebClient.Size = New System.Drawing.Size(140, 20)
        Me.TextBoxWebClient.TabIndex = 40
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(762, 174)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox1.TabIndex = 41
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(12, 203)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox2.TabIndex = 42
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(162, 203)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox3.TabIndex = 43
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(312, 203)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox4.TabIndex = 44
        '
        'ComboBoxCatFiltroID
        '
        Me.ComboBoxCatFiltroID.Location = New System.Drawing.Point(462, 203)
        Me.ComboBoxCatFiltroID.Name = "ComboBoxCatFiltroID"
        Me.ComboBoxCatFiltroID.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCatFiltroID.TabIndex = 45
        '
        'ComboBoxCatFiltroNome
        '
        Me.ComboBoxCatFiltroNome.Location = New System.Drawing.Point(612, 203)
        Me.ComboBoxCatFiltroNome.Name = "ComboBoxCatFiltroNome"
        Me.ComboBoxCatFiltroNome.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCatFiltroNome.TabIndex = 46
        '
        'ComboBoxCategoriaID1
        '
        Me.ComboBoxCategoriaID1.Location = New System.Drawing.Point(762, 203)
        Me.ComboBoxCategoriaID1.Name = "ComboBoxCategoriaID1"
        Me.ComboBoxCategoriaID1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCategoriaID1.TabIndex = 47
        '
        'ComboBoxCategoriaID2
        '
        Me.ComboBoxCategoriaID2.Location = New System.Drawing.Point(12, 232)
        Me.ComboBoxCategoriaID2.Name = "ComboBoxCategoriaID2"
        Me.ComboBoxCategoriaID2.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCategoriaID2.TabIndex = 48
        '
        'ComboBoxCategoriaNome1
        '
        Me.ComboBoxCategoriaNome1.Location = New System.Drawing.Point(162, 232)
        Me.ComboBoxCategoriaNome1.Name = "ComboBoxCategoriaNome1"
        Me.ComboBoxCategoriaNome1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCategoriaNome1.TabIndex = 49
        '
        'ComboBoxCategoriaNome2
        '
        Me.ComboBoxCategoriaNome2.Location = New System.Drawing.Point(312, 232)
        Me.ComboBoxCategoriaNome2.Name = "ComboBoxCategoriaNome2"
        Me.ComboBoxCategoriaNome2.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxCategoriaNome2.TabIndex = 50
        '
        'ComboBoxForFiltroID
        '
        Me.ComboBoxForFiltroID.Location = New System.Drawing.Point(462, 232)
        Me.ComboBoxForFiltroID.Name = "ComboBoxForFiltroID"
        Me.ComboBoxForFiltroID.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxForFiltroID.TabIndex = 51
        '
        'ComboBoxForFiltroNome
        '
        Me.ComboBoxForFiltroNome.Location = New System.Drawing.Point(612, 232)
        Me.ComboBoxForFiltroNome.Name = "ComboBoxForFiltroNome"
        Me.ComboBoxForFiltroNome.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxForFiltroNome.TabIndex = 52
        '
        'ComboBoxIDImmagine
        '
        Me.ComboBoxIDImmagine.Location = New System.Drawing.Point(762, 232)
        Me.ComboBoxIDImmagine.Name = "ComboBoxIDImmagine"
        Me.ComboBoxIDImmagine.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxIDImmagine.TabIndex = 53
        '
        'ComboBoxIDMag
        '
        Me.ComboBoxIDMag.Location = New System.Drawing.Point(12, 261)
        Me.ComboBoxIDMag.Name = "ComboBoxIDMag"
        Me.ComboBoxIDMag.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxIDMag.TabIndex = 54
        '
        'ComboBoxNomeImmagine
        '
        Me.ComboBoxNomeImmagine.Location = New System.Drawing.Point(162, 261)
        Me.ComboBoxNomeImmagine.Name = "ComboBoxNomeImmagine"
        Me.ComboBoxNomeImmagine.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxNomeImmagine.TabIndex = 55
        '
        'ComboBoxNomeMag
        '
        Me.ComboBoxNomeMag.Location = New System.Drawing.Point(312, 261)
        Me.ComboBoxNomeMag.Name = "ComboBoxNomeMag"
        Me.ComboBoxNomeMag.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxNomeMag.TabIndex = 56
        '
        'ComboBoxUrlImmagine
        '
        Me.ComboBoxUrlImmagine.Location = New System.Drawing.Point(462, 261)
        Me.ComboBoxUrlImmagine.Name = "ComboBoxUrlImmagine"
        Me.ComboBoxUrlImmagine.Size = New System.Drawing.Size(140, 21)
        Me.ComboBoxUrlImmagine.TabIndex = 57
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(612, 261)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown1.TabIndex = 58
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(762, 261)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown2.TabIndex = 59
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(12, 290)
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown3.TabIndex = 60
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Location = New System.Drawing.Point(162, 290)
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown4.TabIndex = 61
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Location = New System.Drawing.Point(312, 290)
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown5.TabIndex = 62
        '
        'NumericUpDownKg
        '
        Me.NumericUpDownKg.Location = New System.Drawing.Point(462, 290)
        Me.NumericUpDownKg.Name = "NumericUpDownKg"
        Me.NumericUpDownKg.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDownKg.TabIndex = 63
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(612, 290)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 64
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(762, 290)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 65
        Me.CheckBox2.Text = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(12, 318)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 66
        Me.CheckBox3.Text = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(162, 318)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 67
        Me.CheckBox4.Text = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(312, 318)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 68
        Me.CheckBox5.Text = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(462, 318)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 69
        Me.CheckBox6.Text = "CheckBox6"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(612, 318)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 70
        Me.CheckBox7.Text = "CheckBox7"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(762, 318)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.TabIndex = 71
        Me.CheckBox16.Text = "CheckBox16"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 343)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 72
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(162, 343)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 73
        Me.RadioButton4.Text = "RadioButton4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(312, 343)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 74
        Me.RadioButton5.Text = "RadioButton5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(462, 343)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 75
        Me.RadioButton6.Text = "RadioButton6"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(612, 343)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 23)
        Me.Button1.TabIndex = 76
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(762, 343)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 23)
        Me.Button2.TabIndex = 77
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 374)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(140, 23)
        Me.Button3.TabIndex = 78
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(162, 374)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 23)
        Me.Button4.TabIndex = 79
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(312, 374)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(140, 23)
        Me.Button5.TabIndex = 80
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(462, 374)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(140, 23)
        Me.Button6.TabIndex = 81
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(612, 374)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(140, 23)
        Me.Button7.TabIndex = 82
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(762, 374)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 23)
        Me.Button8.TabIndex = 83
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'ButtonLogIn
        '
        Me.ButtonLogIn.Location = New System.Drawing.Point(12, 405)
        Me.ButtonLogIn.Name = "ButtonLogIn"
        Me.ButtonLogIn.Size = New System.Drawing.Size(140, 23)
        Me.ButtonLogIn.TabIndex = 84
        Me.ButtonLogIn.Text = "ButtonLogIn"
        Me.ButtonLogIn.UseVisualStyleBackColor = True
        '
        'ButtonWebAdmin
        '
        Me.ButtonWebAdmin.Location = New System.Drawing.Point(162, 405)
        Me.ButtonWebAdmin.Name = "ButtonWebAdmin"
        Me.ButtonWebAdmin.Size = New System.Drawing.Size(140, 23)
        Me.ButtonWebAdmin.TabIndex = 85
        Me.ButtonWebAdmin.Text = "ButtonWebAdmin"
        Me.ButtonWebAdmin.UseVisualStyleBackColor = True
        '
        'ButtonWebClient
        '
        Me.ButtonWebClient.Location = New System.Drawing.Point(312, 405)
        Me.ButtonWebClient.Name = "ButtonWebClient"
        Me.ButtonWebClient.Size = New System.Drawing.Size(140, 23)
        Me.ButtonWebClient.TabIndex = 86
        Me.ButtonWebClient.Text = "ButtonWebClient"
        Me.ButtonWebClient.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(462, 405)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 87
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(612, 405)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.TabIndex = 88
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(762, 405)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.TabIndex = 89
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(12, 445)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.TabIndex = 90
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(162, 445)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.TabIndex = 91
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(312, 445)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox7.TabIndex = 92
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(462, 445)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox8.TabIndex = 93
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(612, 445)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox9.TabIndex = 94
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBoxCollegamento
        '
        Me.PictureBoxCollegamento.Location = New System.Drawing.Point(762, 445)
        Me.PictureBoxCollegamento.Name = "PictureBoxCollegamento"
        Me.PictureBoxCollegamento.Size = New System.Drawing.Size(32, 32)
        Me.PictureBoxCollegamento.TabIndex = 95
        Me.PictureBoxCollegamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBoxTemp
        '
        Me.PictureBoxTemp.Location = New System.Drawing.Point(12, 485)
        Me.PictureBoxTemp.Name = "PictureBoxTemp"
        Me.PictureBoxTemp.Size = New System.Drawing.Size(32, 32)
        Me.PictureBoxTemp.TabIndex = 96
        Me.PictureBoxTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(162, 485)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar1.TabIndex = 97
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(312, 485)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar2.TabIndex = 98
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(462, 485)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar3.TabIndex = 99
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(612, 485)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar4.TabIndex = 100
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(762, 485)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(140, 40)
        Me.Panel8.TabIndex = 101
        '
        'Panel9
        '
        Me.Panel9.Location = New System.Drawing.Point(12, 533)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(140, 40)
        Me.Panel9.TabIndex = 102
        '
        'Panel10
        '
        Me.Panel10.Location = New System.Drawing.Point(162, 533)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(140, 40)
        Me.Panel10.TabIndex = 103
        '
        'Panel11
        '
        Me.Panel11.Location = New System.Drawing.Point(312, 533)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(140, 40)
        Me.Panel11.TabIndex = 104
        '
        'Panel12
        '
        Me.Panel12.Location = New System.Drawing.Point(462, 533)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(140, 40)
        Me.Panel12.TabIndex = 105
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(612, 533)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(140, 40)
        Me.Panel13.TabIndex = 106
        '
        'DataGridViewMagazzino
        '
        Me.DataGridViewMagazzino.Location = New System.Drawing.Point(12, 581)
        Me.DataGridViewMagazzino.Name = "DataGridViewMagazzino"
        Me.DataGridViewMagazzino.Size = New System.Drawing.Size(976, 150)
        Me.DataGridViewMagazzino.TabIndex = 107
        Me.DataGridViewMagazzino.AllowUserToAddRows = False
        Me.DataGridViewMagazzino.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column18, Me.Column19, Me.Column20, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn17})
        Me.DataGridViewMagazzino.ColumnCount = 16
        '
        'DataGridViewOnline
        '
        Me.DataGridViewOnline.Location = New System.Drawing.Point(12, 739)
        Me.DataGridViewOnline.Name = "DataGridViewOnline"
        Me.DataGridViewOnline.Size = New System.Drawing.Size(976, 150)
        Me.DataGridViewOnline.TabIndex = 108
        Me.DataGridViewOnline.AllowUserToAddRows = False
        Me.DataGridViewOnline.ColumnCount = 10
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Column18
        '
        Me.Column18.HeaderText = "Column18"
        Me.Column18.Name = "Column18"
        '
        'Column19
        '
        Me.Column19.HeaderText = "Column19"
        Me.Column19.Name = "Column19"
        '
        'Column20
        '
        Me.Column20.HeaderText = "Column20"
        Me.Column20.Name = "Column20"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.ComboBoxNomeMag)
        Me.Controls.Add(Me.PictureBoxCollegamento)
        Me.Controls.Add(Me.TextBoxPassword)
        Me.Controls.Add(Me.TextBoxUsername)
        Me.Controls.Add(Me.TextBoxDBPass)
        Me.Controls.Add(Me.TextBoxDBName)
        Me.Controls.Add(Me.TextBoxDBHost)
        Me.Controls.Add(Me.ComboBoxIDMag)
        Me.Controls.Add(Me.DataGridViewOnline)
        Me.Controls.Add(Me.DataGridViewMagazzino)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TextBoxDBUser)
        Me.Controls.Add(Me.TextBoxWebAdmin)
        Me.Controls.Add(Me.TextBoxWebClient)
        Me.Controls.Add(Me.TextBoxIkaShopTab)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.NumericUpDown3)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TextBoxIDmagazzino)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBoxNomeProdotto)
        Me.Controls.Add(Me.NumericUpDownKg)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.NumericUpDown2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.NumericUpDown5)
        Me.Controls.Add(Me.NumericUpDown4)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.ProgressBar3)
        Me.Controls.Add(Me.TextBoxFTPpass)
        Me.Controls.Add(Me.TextBoxFTPuser)
        Me.Controls.Add(Me.TextBoxFTPporta)
        Me.Controls.Add(Me.TextBoxFTPhost)
        Me.Controls.Add(Me.PictureBoxTemp)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.TextBoxPercorsoImmagine)
        Me.Controls.Add(Me.TextBoxNomeImmagine)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.ComboBoxIDImmagine)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.ComboBoxUrlImmagine)
        Me.Controls.Add(Me.ComboBoxNomeImmagine)
        Me.Controls.Add(Me.ComboBoxCategoriaID2)
        Me.Controls.Add(Me.ComboBoxCategoriaNome2)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.ComboBoxCategoriaID1)
        Me.Controls.Add(Me.ComboBoxCategoriaNome1)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.RadioButton6)
        Me.Controls.Add(Me.CheckBox16)
        Me.Controls.Add(Me.RadioButton5)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ProgressBar4)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.ComboBoxCatFiltroID)
        Me.Controls.Add(Me.ComboBoxCatFiltroNome)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.ComboBoxForFiltroNome)
        Me.Controls.Add(Me.TextBoxDescFiltro)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.ComboBoxForFiltroID)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.ButtonLogIn)
        Me.Controls.Add(Me.ButtonWebAdmin)
        Me.Controls.Add(Me.ButtonWebClient)
        Me.Controls.Add(Me.TextBoxNomeMagazzino)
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
End Class
