<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SistemaTSUtility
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
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.PictureBox56 = New System.Windows.Forms.PictureBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.PictureBox55 = New System.Windows.Forms.PictureBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.PictureBox63 = New System.Windows.Forms.PictureBox()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.RadioButton43 = New System.Windows.Forms.RadioButton()
        Me.RadioButton44 = New System.Windows.Forms.RadioButton()
        Me.RadioButton45 = New System.Windows.Forms.RadioButton()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.PictureBox57 = New System.Windows.Forms.PictureBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.RadioButton46 = New System.Windows.Forms.RadioButton()
        Me.PictureBox58 = New System.Windows.Forms.PictureBox()
        Me.RadioButton47 = New System.Windows.Forms.RadioButton()
        Me.PictureBox59 = New System.Windows.Forms.PictureBox()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.PictureBox69 = New System.Windows.Forms.PictureBox()
        Me.PictureBox70 = New System.Windows.Forms.PictureBox()
        Me.PictureBox71 = New System.Windows.Forms.PictureBox()
        Me.PictureBox72 = New System.Windows.Forms.PictureBox()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.PictureBox61 = New System.Windows.Forms.PictureBox()
        Me.PictureBox62 = New System.Windows.Forms.PictureBox()
        Me.PictureBox64 = New System.Windows.Forms.PictureBox()
        Me.PictureBox65 = New System.Windows.Forms.PictureBox()
        Me.PictureBox66 = New System.Windows.Forms.PictureBox()
        Me.PictureBox67 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar5 = New System.Windows.Forms.ProgressBar()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.RadioButton53 = New System.Windows.Forms.RadioButton()
        Me.RadioButton54 = New System.Windows.Forms.RadioButton()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.RadioButton55 = New System.Windows.Forms.RadioButton()
        Me.RadioButton56 = New System.Windows.Forms.RadioButton()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.PictureBox79 = New System.Windows.Forms.PictureBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Panel34.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel55.SuspendLayout()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.Label79)
        Me.Panel34.Controls.Add(Me.TextBox68)
        Me.Panel34.Controls.Add(Me.Button41)
        Me.Panel34.Controls.Add(Me.PictureBox24)
        Me.Panel34.Controls.Add(Me.Label80)
        Me.Panel34.Controls.Add(Me.Label82)
        Me.Panel34.Controls.Add(Me.TextBox70)
        Me.Panel34.Controls.Add(Me.Label83)
        Me.Panel34.Controls.Add(Me.TextBox71)
        Me.Panel34.Controls.Add(Me.Label84)
        Me.Panel34.Controls.Add(Me.TextBox72)
        Me.Panel34.Controls.Add(Me.Label85)
        Me.Panel34.Controls.Add(Me.TextBox73)
        Me.Panel34.Controls.Add(Me.Label86)
        Me.Panel34.Controls.Add(Me.TextBox74)
        Me.Panel34.Controls.Add(Me.Label87)
        Me.Panel34.Controls.Add(Me.ComboBox1)
        Me.Panel34.Controls.Add(Me.Button44)
        Me.Panel34.Controls.Add(Me.Label88)
        Me.Panel34.Controls.Add(Me.Button42)
        Me.Panel34.Controls.Add(Me.Button43)
        Me.Panel34.Controls.Add(Me.Label90)
        Me.Panel34.Controls.Add(Me.TextBox69)
        Me.Panel34.Controls.Add(Me.Label91)
        Me.Panel34.Controls.Add(Me.Button46)
        Me.Panel34.Controls.Add(Me.Label81)
        Me.Panel34.Controls.Add(Me.ProgressBar4)
        Me.Panel34.Location = New System.Drawing.Point(8, 8)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(480, 436)
        Me.Panel34.TabIndex = 0
        Me.Panel34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(6, 6)
        Me.Label79.Name = "Label79"
        Me.Label79.TabIndex = 0
        Me.Label79.Text = "File Excel con i documenti (un documento per riga)"
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(6, 24)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(370, 20)
        Me.TextBox68.TabIndex = 1
        Me.TextBox68.ReadOnly = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(382, 22)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(90, 24)
        Me.Button41.TabIndex = 2
        Me.Button41.Text = "SFOGLIA..."
        Me.Button41.UseVisualStyleBackColor = True
        '
        'PictureBox24
        '
        Me.PictureBox24.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox24.TabIndex = 3
        Me.PictureBox24.Visible = False
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(6, 54)
        Me.Label80.Name = "Label80"
        Me.Label80.TabIndex = 4
        Me.Label80.Text = "Colonne del foglio (lettera: A ... Z, AA ... AZ)"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(6, 81)
        Me.Label82.Name = "Label82"
        Me.Label82.TabIndex = 5
        Me.Label82.Text = "Codice Fiscale del cittadino"
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(250, 78)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(50, 20)
        Me.TextBox70.TabIndex = 6
        Me.TextBox70.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(6, 107)
        Me.Label83.Name = "Label83"
        Me.Label83.TabIndex = 7
        Me.Label83.Text = "Numero documento"
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(250, 104)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(50, 20)
        Me.TextBox71.TabIndex = 8
        Me.TextBox71.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(6, 133)
        Me.Label84.Name = "Label84"
        Me.Label84.TabIndex = 9
        Me.Label84.Text = "Data documento"
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(250, 130)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(50, 20)
        Me.TextBox72.TabIndex = 10
        Me.TextBox72.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(6, 159)
        Me.Label85.Name = "Label85"
        Me.Label85.TabIndex = 11
        Me.Label85.Text = "Importo"
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(250, 156)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(50, 20)
        Me.TextBox73.TabIndex = 12
        Me.TextBox73.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(6, 185)
        Me.Label86.Name = "Label86"
        Me.Label86.TabIndex = 13
        Me.Label86.Text = "Importo aggiuntivo (facoltativo)"
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(250, 182)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(50, 20)
        Me.TextBox74.TabIndex = 14
        Me.TextBox74.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(6, 211)
        Me.Label87.Name = "Label87"
        Me.Label87.TabIndex = 15
        Me.Label87.Text = "Formato della data"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(250, 208)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox1.TabIndex = 16
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(310, 76)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(160, 24)
        Me.Button44.TabIndex = 17
        Me.Button44.Text = "SCHEMA PREDEFINITO"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(6, 244)
        Me.Label88.Name = "Label88"
        Me.Label88.TabIndex = 18
        Me.Label88.Text = "Fatture e Ricevute Fiscali (Dispositivo 1):"
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(6, 262)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(200, 28)
        Me.Button42.TabIndex = 19
        Me.Button42.Text = "CREA FILE XLS"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(212, 262)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(200, 28)
        Me.Button43.TabIndex = 20
        Me.Button43.Text = "CREA FILE XML"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(6, 302)
        Me.Label90.Name = "Label90"
        Me.Label90.TabIndex = 21
        Me.Label90.Text = "Scontrini: Dispositivo (numero della cassa)"
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(250, 299)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(50, 20)
        Me.TextBox69.TabIndex = 22
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(306, 302)
        Me.Label91.Name = "Label91"
        Me.Label91.TabIndex = 23
        Me.Label91.Text = "(diverso da 0 e da 1)"
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(6, 324)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(200, 28)
        Me.Button46.TabIndex = 24
        Me.Button46.Text = "CREA FILE XLS (SCONTRINI)"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(6, 362)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(466, 44)
        Me.Label81.TabIndex = 25
        Me.Label81.Text = "I file creati si importano da Invio da Registratore di Cassa" & vbCrLf & "(Fatture XLS, Scontrini XLS, XML Multiplo)."
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(6, 412)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(466, 14)
        Me.ProgressBar4.TabIndex = 26
        '
        'Panel44
        '
        Me.Panel44.Controls.Add(Me.Label95)
        Me.Panel44.Controls.Add(Me.PictureBox56)
        Me.Panel44.Controls.Add(Me.Label97)
        Me.Panel44.Controls.Add(Me.Button55)
        Me.Panel44.Controls.Add(Me.PictureBox55)
        Me.Panel44.Controls.Add(Me.Label96)
        Me.Panel44.Controls.Add(Me.Button53)
        Me.Panel44.Controls.Add(Me.Label104)
        Me.Panel44.Controls.Add(Me.Button62)
        Me.Panel44.Controls.Add(Me.PictureBox63)
        Me.Panel44.Location = New System.Drawing.Point(8, 452)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(480, 146)
        Me.Panel44.TabIndex = 1
        Me.Panel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(6, 6)
        Me.Label95.Name = "Label95"
        Me.Label95.TabIndex = 0
        Me.Label95.Text = "Stampa Moduli"
        '
        'PictureBox56
        '
        Me.PictureBox56.Location = New System.Drawing.Point(6, 26)
        Me.PictureBox56.Name = "PictureBox56"
        Me.PictureBox56.Size = New System.Drawing.Size(80, 112)
        Me.PictureBox56.TabIndex = 1
        Me.PictureBox56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox56.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(92, 26)
        Me.Label97.Name = "Label97"
        Me.Label97.TabIndex = 2
        Me.Label97.Text = "Modulo 1"
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(92, 46)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(130, 28)
        Me.Button55.TabIndex = 3
        Me.Button55.Text = "STAMPA MODULO 1"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'PictureBox55
        '
        Me.PictureBox55.Location = New System.Drawing.Point(240, 26)
        Me.PictureBox55.Name = "PictureBox55"
        Me.PictureBox55.Size = New System.Drawing.Size(80, 112)
        Me.PictureBox55.TabIndex = 4
        Me.PictureBox55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox55.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(326, 26)
        Me.Label96.Name = "Label96"
        Me.Label96.TabIndex = 5
        Me.Label96.Text = "Modulo 2"
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(326, 46)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(130, 28)
        Me.Button53.TabIndex = 6
        Me.Button53.Text = "STAMPA MODULO 2"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(92, 88)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 7
        Me.Label104.Text = "Stampante"
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(92, 106)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(130, 28)
        Me.Button62.TabIndex = 8
        Me.Button62.Text = "SCEGLI STAMPANTE"
        Me.Button62.UseVisualStyleBackColor = True
        '
        'PictureBox63
        '
        Me.PictureBox63.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox63.Name = "PictureBox63"
        Me.PictureBox63.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox63.TabIndex = 9
        Me.PictureBox63.Visible = False
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.Label1)
        Me.Panel45.Controls.Add(Me.Panel46)
        Me.Panel45.Controls.Add(Me.Label99)
        Me.Panel45.Controls.Add(Me.NumericUpDown8)
        Me.Panel45.Controls.Add(Me.Button56)
        Me.Panel45.Controls.Add(Me.PictureBox57)
        Me.Panel45.Controls.Add(Me.Label98)
        Me.Panel45.Controls.Add(Me.TextBox77)
        Me.Panel45.Controls.Add(Me.DataGridView5)
        Me.Panel45.Controls.Add(Me.Panel12)
        Me.Panel45.Controls.Add(Me.Panel47)
        Me.Panel45.Controls.Add(Me.ProgressBar3)
        Me.Panel45.Controls.Add(Me.PictureBox69)
        Me.Panel45.Controls.Add(Me.PictureBox70)
        Me.Panel45.Controls.Add(Me.PictureBox71)
        Me.Panel45.Controls.Add(Me.PictureBox72)
        Me.Panel45.Location = New System.Drawing.Point(496, 8)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(496, 620)
        Me.Panel45.TabIndex = 2
        Me.Panel45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Crea file dai documenti del programma"
        '
        'Panel46
        '
        Me.Panel46.Controls.Add(Me.RadioButton43)
        Me.Panel46.Controls.Add(Me.RadioButton44)
        Me.Panel46.Controls.Add(Me.RadioButton45)
        Me.Panel46.Location = New System.Drawing.Point(6, 26)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(356, 30)
        Me.Panel46.TabIndex = 1
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'RadioButton43
        '
        Me.RadioButton43.Location = New System.Drawing.Point(4, 5)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton43.TabIndex = 0
        Me.RadioButton43.Text = "Scontrini"
        Me.RadioButton43.Checked = True
        Me.RadioButton43.UseVisualStyleBackColor = True
        '
        'RadioButton44
        '
        Me.RadioButton44.Location = New System.Drawing.Point(112, 5)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(90, 20)
        Me.RadioButton44.TabIndex = 1
        Me.RadioButton44.Text = "Fatture"
        Me.RadioButton44.UseVisualStyleBackColor = True
        '
        'RadioButton45
        '
        Me.RadioButton45.Location = New System.Drawing.Point(214, 5)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(136, 20)
        Me.RadioButton45.TabIndex = 2
        Me.RadioButton45.Text = "Ricevute Fiscali"
        Me.RadioButton45.UseVisualStyleBackColor = True
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(372, 33)
        Me.Label99.Name = "Label99"
        Me.Label99.TabIndex = 2
        Me.Label99.Text = "Anno"
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.Location = New System.Drawing.Point(414, 30)
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDown8.TabIndex = 3
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {2015, 0, 0, 0})
        Me.NumericUpDown8.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(6, 62)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(200, 28)
        Me.Button56.TabIndex = 4
        Me.Button56.Text = "CERCA DOCUMENTI"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'PictureBox57
        '
        Me.PictureBox57.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox57.Name = "PictureBox57"
        Me.PictureBox57.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox57.TabIndex = 5
        Me.PictureBox57.Visible = False
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(220, 69)
        Me.Label98.Name = "Label98"
        Me.Label98.TabIndex = 6
        Me.Label98.Text = "Documenti trovati:"
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(330, 66)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(60, 20)
        Me.TextBox77.TabIndex = 7
        Me.TextBox77.ReadOnly = True
        '
        'DataGridView5
        '
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn34})
        Me.DataGridView5.Location = New System.Drawing.Point(6, 96)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.Size = New System.Drawing.Size(484, 380)
        Me.DataGridView5.TabIndex = 8
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.AllowUserToDeleteRows = False
        Me.DataGridView5.ReadOnly = True
        Me.DataGridView5.RowHeadersVisible = False
        Me.DataGridView5.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Numero"
        Me.DataGridViewTextBoxColumn14.Width = 90
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn15.Width = 90
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Importo"
        Me.DataGridViewTextBoxColumn16.Width = 90
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.HeaderText = "Codice Fiscale"
        Me.DataGridViewTextBoxColumn34.Width = 180
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label52)
        Me.Panel12.Controls.Add(Me.TextBox44)
        Me.Panel12.Controls.Add(Me.Button16)
        Me.Panel12.Location = New System.Drawing.Point(6, 482)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(484, 54)
        Me.Panel12.TabIndex = 9
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(4, 4)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 0
        Me.Label52.Text = "Cartella dove salvare il file"
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(4, 24)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(326, 20)
        Me.TextBox44.TabIndex = 1
        Me.TextBox44.ReadOnly = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(336, 22)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(142, 24)
        Me.Button16.TabIndex = 2
        Me.Button16.Text = "SCEGLI CARTELLA"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.RadioButton46)
        Me.Panel47.Controls.Add(Me.PictureBox58)
        Me.Panel47.Controls.Add(Me.RadioButton47)
        Me.Panel47.Controls.Add(Me.PictureBox59)
        Me.Panel47.Controls.Add(Me.Button57)
        Me.Panel47.Location = New System.Drawing.Point(6, 542)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(484, 40)
        Me.Panel47.TabIndex = 10
        Me.Panel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'RadioButton46
        '
        Me.RadioButton46.Location = New System.Drawing.Point(4, 9)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.Size = New System.Drawing.Size(90, 20)
        Me.RadioButton46.TabIndex = 0
        Me.RadioButton46.Text = "File XLS"
        Me.RadioButton46.Checked = True
        Me.RadioButton46.UseVisualStyleBackColor = True
        '
        'PictureBox58
        '
        Me.PictureBox58.Location = New System.Drawing.Point(100, 8)
        Me.PictureBox58.Name = "PictureBox58"
        Me.PictureBox58.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox58.TabIndex = 1
        Me.PictureBox58.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox58.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'RadioButton47
        '
        Me.RadioButton47.Location = New System.Drawing.Point(140, 9)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.Size = New System.Drawing.Size(90, 20)
        Me.RadioButton47.TabIndex = 2
        Me.RadioButton47.Text = "File XML"
        Me.RadioButton47.UseVisualStyleBackColor = True
        '
        'PictureBox59
        '
        Me.PictureBox59.Location = New System.Drawing.Point(236, 8)
        Me.PictureBox59.Name = "PictureBox59"
        Me.PictureBox59.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox59.TabIndex = 3
        Me.PictureBox59.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        Me.PictureBox59.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(280, 4)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(198, 30)
        Me.Button57.TabIndex = 4
        Me.Button57.Text = "CREA FILE XLS"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(6, 590)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(484, 14)
        Me.ProgressBar3.TabIndex = 11
        '
        'PictureBox69
        '
        Me.PictureBox69.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox69.Name = "PictureBox69"
        Me.PictureBox69.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox69.TabIndex = 12
        Me.PictureBox69.Visible = False
        '
        'PictureBox70
        '
        Me.PictureBox70.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox70.Name = "PictureBox70"
        Me.PictureBox70.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox70.TabIndex = 13
        Me.PictureBox70.Visible = False
        '
        'PictureBox71
        '
        Me.PictureBox71.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox71.Name = "PictureBox71"
        Me.PictureBox71.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox71.TabIndex = 14
        Me.PictureBox71.Visible = False
        '
        'PictureBox72
        '
        Me.PictureBox72.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox72.Name = "PictureBox72"
        Me.PictureBox72.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox72.TabIndex = 15
        Me.PictureBox72.Visible = False
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.PictureBox61)
        Me.Panel48.Controls.Add(Me.PictureBox62)
        Me.Panel48.Controls.Add(Me.PictureBox64)
        Me.Panel48.Controls.Add(Me.PictureBox65)
        Me.Panel48.Controls.Add(Me.PictureBox66)
        Me.Panel48.Controls.Add(Me.PictureBox67)
        Me.Panel48.Controls.Add(Me.ProgressBar5)
        Me.Panel48.Controls.Add(Me.Button58)
        Me.Panel48.Controls.Add(Me.Button59)
        Me.Panel48.Location = New System.Drawing.Point(0, 0)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(10, 10)
        Me.Panel48.TabIndex = 3
        Me.Panel48.Visible = False
        '
        'PictureBox61
        '
        Me.PictureBox61.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox61.Name = "PictureBox61"
        Me.PictureBox61.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox61.TabIndex = 0
        '
        'PictureBox62
        '
        Me.PictureBox62.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox62.Name = "PictureBox62"
        Me.PictureBox62.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox62.TabIndex = 1
        '
        'PictureBox64
        '
        Me.PictureBox64.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox64.Name = "PictureBox64"
        Me.PictureBox64.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox64.TabIndex = 2
        '
        'PictureBox65
        '
        Me.PictureBox65.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox65.Name = "PictureBox65"
        Me.PictureBox65.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox65.TabIndex = 3
        '
        'PictureBox66
        '
        Me.PictureBox66.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox66.Name = "PictureBox66"
        Me.PictureBox66.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox66.TabIndex = 4
        '
        'PictureBox67
        '
        Me.PictureBox67.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox67.Name = "PictureBox67"
        Me.PictureBox67.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox67.TabIndex = 5
        '
        'ProgressBar5
        '
        Me.ProgressBar5.Location = New System.Drawing.Point(0, 0)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(10, 10)
        Me.ProgressBar5.TabIndex = 6
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(0, 0)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(10, 10)
        Me.Button58.TabIndex = 7
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(0, 0)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(10, 10)
        Me.Button59.TabIndex = 8
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.RadioButton53)
        Me.Panel51.Controls.Add(Me.RadioButton54)
        Me.Panel51.Location = New System.Drawing.Point(0, 0)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(10, 10)
        Me.Panel51.TabIndex = 4
        Me.Panel51.Visible = False
        '
        'RadioButton53
        '
        Me.RadioButton53.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.Size = New System.Drawing.Size(10, 10)
        Me.RadioButton53.TabIndex = 0
        Me.RadioButton53.UseVisualStyleBackColor = True
        '
        'RadioButton54
        '
        Me.RadioButton54.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton54.Name = "RadioButton54"
        Me.RadioButton54.Size = New System.Drawing.Size(10, 10)
        Me.RadioButton54.TabIndex = 1
        Me.RadioButton54.UseVisualStyleBackColor = True
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.RadioButton55)
        Me.Panel52.Controls.Add(Me.RadioButton56)
        Me.Panel52.Location = New System.Drawing.Point(0, 0)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(10, 10)
        Me.Panel52.TabIndex = 5
        Me.Panel52.Visible = False
        '
        'RadioButton55
        '
        Me.RadioButton55.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton55.Name = "RadioButton55"
        Me.RadioButton55.Size = New System.Drawing.Size(10, 10)
        Me.RadioButton55.TabIndex = 0
        Me.RadioButton55.UseVisualStyleBackColor = True
        '
        'RadioButton56
        '
        Me.RadioButton56.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton56.Name = "RadioButton56"
        Me.RadioButton56.Size = New System.Drawing.Size(10, 10)
        Me.RadioButton56.TabIndex = 1
        Me.RadioButton56.UseVisualStyleBackColor = True
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.Label109)
        Me.Panel55.Controls.Add(Me.Button71)
        Me.Panel55.Location = New System.Drawing.Point(0, 0)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(10, 10)
        Me.Panel55.TabIndex = 6
        Me.Panel55.Visible = False
        '
        'Label109
        '
        Me.Label109.Location = New System.Drawing.Point(0, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(10, 10)
        Me.Label109.TabIndex = 0
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(0, 0)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(10, 10)
        Me.Button71.TabIndex = 1
        Me.Button71.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(0, 0)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(10, 10)
        Me.RadioButton1.TabIndex = 7
        Me.RadioButton1.Visible = False
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'PictureBox79
        '
        Me.PictureBox79.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox79.Name = "PictureBox79"
        Me.PictureBox79.Size = New System.Drawing.Size(10, 10)
        Me.PictureBox79.TabIndex = 8
        Me.PictureBox79.Visible = False
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(0, 0)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(10, 10)
        Me.TextBox78.TabIndex = 9
        Me.TextBox78.Visible = False
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(0, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(10, 10)
        Me.Label93.TabIndex = 10
        Me.Label93.Visible = False
        '
        'OpenFileDialog1
        '
        '
        'FolderBrowserDialog1
        '
        '
        'FolderBrowserDialog2
        '
        '
        'PrintDocument1
        '
        '
        'PrintDocument2
        '
        '
        'PrintPreviewDialog1
        '
        '
        'PrintDialog1
        '
        '
        'SistemaTSUtility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 636)
        Me.Controls.Add(Me.Panel34)
        Me.Controls.Add(Me.Panel44)
        Me.Controls.Add(Me.Panel45)
        Me.Controls.Add(Me.Panel48)
        Me.Controls.Add(Me.Panel51)
        Me.Controls.Add(Me.Panel52)
        Me.Controls.Add(Me.Panel55)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.PictureBox79)
        Me.Controls.Add(Me.TextBox78)
        Me.Controls.Add(Me.Label93)
        Me.Name = "SistemaTSUtility"
        Me.Text = "Sistema TS - Utility File"
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel55.ResumeLayout(False)
        Me.Panel55.PerformLayout()
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
        Me.Panel51.ResumeLayout(False)
        Me.Panel51.PerformLayout()
        Me.Panel48.ResumeLayout(False)
        Me.Panel48.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        Me.Panel44.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
