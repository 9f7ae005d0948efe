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
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label52 = New System.Windows.Forms.Label()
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
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.PictureBox24 = New System.Windows.Forms.PictureBox()
        Me.PictureBox55 = New System.Windows.Forms.PictureBox()
        Me.PictureBox56 = New System.Windows.Forms.PictureBox()
        Me.PictureBox57 = New System.Windows.Forms.PictureBox()
        Me.PictureBox58 = New System.Windows.Forms.PictureBox()
        Me.PictureBox59 = New System.Windows.Forms.PictureBox()
        Me.PictureBox61 = New System.Windows.Forms.PictureBox()
        Me.PictureBox62 = New System.Windows.Forms.PictureBox()
        Me.PictureBox63 = New System.Windows.Forms.PictureBox()
        Me.PictureBox64 = New System.Windows.Forms.PictureBox()
        Me.PictureBox65 = New System.Windows.Forms.PictureBox()
        Me.PictureBox66 = New System.Windows.Forms.PictureBox()
        Me.PictureBox67 = New System.Windows.Forms.PictureBox()
        Me.PictureBox69 = New System.Windows.Forms.PictureBox()
        Me.PictureBox70 = New System.Windows.Forms.PictureBox()
        Me.PictureBox71 = New System.Windows.Forms.PictureBox()
        Me.PictureBox72 = New System.Windows.Forms.PictureBox()
        Me.PictureBox79 = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar5 = New System.Windows.Forms.ProgressBar()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton43 = New System.Windows.Forms.RadioButton()
        Me.RadioButton44 = New System.Windows.Forms.RadioButton()
        Me.RadioButton45 = New System.Windows.Forms.RadioButton()
        Me.RadioButton46 = New System.Windows.Forms.RadioButton()
        Me.RadioButton47 = New System.Windows.Forms.RadioButton()
        Me.RadioButton53 = New System.Windows.Forms.RadioButton()
        Me.RadioButton54 = New System.Windows.Forms.RadioButton()
        Me.RadioButton55 = New System.Windows.Forms.RadioButton()
        Me.RadioButton56 = New System.Windows.Forms.RadioButton()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(12, 12)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 0
        Me.Label52.Text = "Label52"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(162, 12)
        Me.Label79.Name = "Label79"
        Me.Label79.TabIndex = 1
        Me.Label79.Text = "Label79"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(312, 12)
        Me.Label80.Name = "Label80"
        Me.Label80.TabIndex = 2
        Me.Label80.Text = "Label80"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(462, 12)
        Me.Label81.Name = "Label81"
        Me.Label81.TabIndex = 3
        Me.Label81.Text = "Label81"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(612, 12)
        Me.Label82.Name = "Label82"
        Me.Label82.TabIndex = 4
        Me.Label82.Text = "Label82"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(762, 12)
        Me.Label83.Name = "Label83"
        Me.Label83.TabIndex = 5
        Me.Label83.Text = "Label83"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(12, 37)
        Me.Label84.Name = "Label84"
        Me.Label84.TabIndex = 6
        Me.Label84.Text = "Label84"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(162, 37)
        Me.Label85.Name = "Label85"
        Me.Label85.TabIndex = 7
        Me.Label85.Text = "Label85"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(312, 37)
        Me.Label86.Name = "Label86"
        Me.Label86.TabIndex = 8
        Me.Label86.Text = "Label86"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(462, 37)
        Me.Label87.Name = "Label87"
        Me.Label87.TabIndex = 9
        Me.Label87.Text = "Label87"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(612, 37)
        Me.Label88.Name = "Label88"
        Me.Label88.TabIndex = 10
        Me.Label88.Text = "Label88"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(762, 37)
        Me.Label90.Name = "Label90"
        Me.Label90.TabIndex = 11
        Me.Label90.Text = "Label90"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(12, 62)
        Me.Label91.Name = "Label91"
        Me.Label91.TabIndex = 12
        Me.Label91.Text = "Label91"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(162, 62)
        Me.Label93.Name = "Label93"
        Me.Label93.TabIndex = 13
        Me.Label93.Text = "Label93"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(312, 62)
        Me.Label95.Name = "Label95"
        Me.Label95.TabIndex = 14
        Me.Label95.Text = "Label95"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(462, 62)
        Me.Label96.Name = "Label96"
        Me.Label96.TabIndex = 15
        Me.Label96.Text = "Label96"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(612, 62)
        Me.Label97.Name = "Label97"
        Me.Label97.TabIndex = 16
        Me.Label97.Text = "Label97"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(762, 62)
        Me.Label98.Name = "Label98"
        Me.Label98.TabIndex = 17
        Me.Label98.Text = "Label98"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(12, 87)
        Me.Label99.Name = "Label99"
        Me.Label99.TabIndex = 18
        Me.Label99.Text = "Label99"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(162, 87)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 19
        Me.Label104.Text = "Label104"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(312, 87)
        Me.Label109.Name = "Label109"
        Me.Label109.TabIndex = 20
        Me.Label109.Text = "Label109"
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(462, 87)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(140, 20)
        Me.TextBox44.TabIndex = 21
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(612, 87)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(140, 20)
        Me.TextBox68.TabIndex = 22
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(762, 87)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(140, 20)
        Me.TextBox69.TabIndex = 23
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(12, 115)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(140, 20)
        Me.TextBox70.TabIndex = 24
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(162, 115)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(140, 20)
        Me.TextBox71.TabIndex = 25
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(312, 115)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(140, 20)
        Me.TextBox72.TabIndex = 26
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(462, 115)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(140, 20)
        Me.TextBox73.TabIndex = 27
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(612, 115)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(140, 20)
        Me.TextBox74.TabIndex = 28
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(762, 115)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(140, 20)
        Me.TextBox77.TabIndex = 29
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(12, 143)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(140, 20)
        Me.TextBox78.TabIndex = 30
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(162, 143)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox1.TabIndex = 31
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.Location = New System.Drawing.Point(312, 143)
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown8.TabIndex = 32
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(462, 143)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 33
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton43
        '
        Me.RadioButton43.AutoSize = True
        Me.RadioButton43.Location = New System.Drawing.Point(612, 143)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.TabIndex = 34
        Me.RadioButton43.Text = "RadioButton43"
        Me.RadioButton43.UseVisualStyleBackColor = True
        '
        'RadioButton44
        '
        Me.RadioButton44.AutoSize = True
        Me.RadioButton44.Location = New System.Drawing.Point(762, 143)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.TabIndex = 35
        Me.RadioButton44.Text = "RadioButton44"
        Me.RadioButton44.UseVisualStyleBackColor = True
        '
        'RadioButton45
        '
        Me.RadioButton45.AutoSize = True
        Me.RadioButton45.Location = New System.Drawing.Point(12, 172)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.TabIndex = 36
        Me.RadioButton45.Text = "RadioButton45"
        Me.RadioButton45.UseVisualStyleBackColor = True
        '
        'RadioButton46
        '
        Me.RadioButton46.AutoSize = True
        Me.RadioButton46.Location = New System.Drawing.Point(162, 172)
        Me.RadioButton46.Name = "RadioButton46"
        Me.RadioButton46.TabIndex = 37
        Me.RadioButton46.Text = "RadioButton46"
        Me.RadioButton46.UseVisualStyleBackColor = True
        '
        'RadioButton47
        '
        Me.RadioButton47.AutoSize = True
        Me.RadioButton47.Location = New System.Drawing.Point(312, 172)
        Me.RadioButton47.Name = "RadioButton47"
        Me.RadioButton47.TabIndex = 38
        Me.RadioButton47.Text = "RadioButton47"
        Me.RadioButton47.UseVisualStyleBackColor = True
        '
        'RadioButton53
        '
        Me.RadioButton53.AutoSize = True
        Me.RadioButton53.Location = New System.Drawing.Point(462, 172)
        Me.RadioButton53.Name = "RadioButton53"
        Me.RadioButton53.TabIndex = 39
        Me.RadioButton53.Text = "RadioButton53"
        Me.RadioButton53.UseVisualStyleBackColor = True
        '
        'RadioButton54
        '
        Me.RadioButton54.AutoSize = True
        Me.RadioButton54.Location = New System.Drawing.Point(612, 172)
        Me.RadioButton54.Name = "RadioButton54"
        Me.RadioButton54.TabIndex = 40
        Me.RadioButton54.Text = "RadioButton54"
        Me.RadioButton54.UseVisualStyleBackColor = True
        '
        'RadioButton55
        '
        Me.RadioButton55.AutoSize = True
        Me.RadioButton55.Location = New System.Drawing.Point(762, 172)
        Me.RadioButton55.Name = "RadioButton55"
        Me.RadioButton55.TabIndex = 41
        Me.RadioButton55.Text = "RadioButton55"
        Me.RadioButton55.UseVisualStyleBackColor = True
        '
        'RadioButton56
        '
        Me.RadioButton56.AutoSize = True
        Me.RadioButton56.Location = New System.Drawing.Point(12, 197)
        Me.RadioButton56.Name = "RadioButton56"
        Me.RadioButton56.TabIndex = 42
        Me.RadioButton56.Text = "RadioButton56"
        Me.RadioButton56.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(162, 197)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(140, 23)
        Me.Button16.TabIndex = 43
        Me.Button16.Text = "Button16"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(312, 197)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(140, 23)
        Me.Button41.TabIndex = 44
        Me.Button41.Text = "Button41"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(462, 197)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(140, 23)
        Me.Button42.TabIndex = 45
        Me.Button42.Text = "Button42"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(612, 197)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(140, 23)
        Me.Button43.TabIndex = 46
        Me.Button43.Text = "Button43"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(762, 197)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(140, 23)
        Me.Button44.TabIndex = 47
        Me.Button44.Text = "Button44"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(12, 228)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(140, 23)
        Me.Button46.TabIndex = 48
        Me.Button46.Text = "Button46"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(162, 228)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(140, 23)
        Me.Button53.TabIndex = 49
        Me.Button53.Text = "Button53"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button55
        '
        Me.Button55.Location = New System.Drawing.Point(312, 228)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(140, 23)
        Me.Button55.TabIndex = 50
        Me.Button55.Text = "Button55"
        Me.Button55.UseVisualStyleBackColor = True
        '
        'Button56
        '
        Me.Button56.Location = New System.Drawing.Point(462, 228)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(140, 23)
        Me.Button56.TabIndex = 51
        Me.Button56.Text = "Button56"
        Me.Button56.UseVisualStyleBackColor = True
        '
        'Button57
        '
        Me.Button57.Location = New System.Drawing.Point(612, 228)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(140, 23)
        Me.Button57.TabIndex = 52
        Me.Button57.Text = "Button57"
        Me.Button57.UseVisualStyleBackColor = True
        '
        'Button58
        '
        Me.Button58.Location = New System.Drawing.Point(762, 228)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(140, 23)
        Me.Button58.TabIndex = 53
        Me.Button58.Text = "Button58"
        Me.Button58.UseVisualStyleBackColor = True
        '
        'Button59
        '
        Me.Button59.Location = New System.Drawing.Point(12, 259)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(140, 23)
        Me.Button59.TabIndex = 54
        Me.Button59.Text = "Button59"
        Me.Button59.UseVisualStyleBackColor = True
        '
        'Button62
        '
        Me.Button62.Location = New System.Drawing.Point(162, 259)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(140, 23)
        Me.Button62.TabIndex = 55
        Me.Button62.Text = "Button62"
        Me.Button62.UseVisualStyleBackColor = True
        '
        'Button71
        '
        Me.Button71.Location = New System.Drawing.Point(312, 259)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(140, 23)
        Me.Button71.TabIndex = 56
        Me.Button71.Text = "Button71"
        Me.Button71.UseVisualStyleBackColor = True
        '
        'PictureBox24
        '
        Me.PictureBox24.Location = New System.Drawing.Point(462, 259)
        Me.PictureBox24.Name = "PictureBox24"
        Me.PictureBox24.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox24.TabIndex = 57
        Me.PictureBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox55
        '
        Me.PictureBox55.Location = New System.Drawing.Point(612, 259)
        Me.PictureBox55.Name = "PictureBox55"
        Me.PictureBox55.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox55.TabIndex = 58
        Me.PictureBox55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox56
        '
        Me.PictureBox56.Location = New System.Drawing.Point(762, 259)
        Me.PictureBox56.Name = "PictureBox56"
        Me.PictureBox56.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox56.TabIndex = 59
        Me.PictureBox56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox57
        '
        Me.PictureBox57.Location = New System.Drawing.Point(12, 299)
        Me.PictureBox57.Name = "PictureBox57"
        Me.PictureBox57.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox57.TabIndex = 60
        Me.PictureBox57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox58
        '
        Me.PictureBox58.Location = New System.Drawing.Point(162, 299)
        Me.PictureBox58.Name = "PictureBox58"
        Me.PictureBox58.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox58.TabIndex = 61
        Me.PictureBox58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox59
        '
        Me.PictureBox59.Location = New System.Drawing.Point(312, 299)
        Me.PictureBox59.Name = "PictureBox59"
        Me.PictureBox59.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox59.TabIndex = 62
        Me.PictureBox59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox61
        '
        Me.PictureBox61.Location = New System.Drawing.Point(462, 299)
        Me.PictureBox61.Name = "PictureBox61"
        Me.PictureBox61.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox61.TabIndex = 63
        Me.PictureBox61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox62
        '
        Me.PictureBox62.Location = New System.Drawing.Point(612, 299)
        Me.PictureBox62.Name = "PictureBox62"
        Me.PictureBox62.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox62.TabIndex = 64
        Me.PictureBox62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox63
        '
        Me.PictureBox63.Location = New System.Drawing.Point(762, 299)
        Me.PictureBox63.Name = "PictureBox63"
        Me.PictureBox63.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox63.TabIndex = 65
        Me.PictureBox63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox64
        '
        Me.PictureBox64.Location = New System.Drawing.Point(12, 339)
        Me.PictureBox64.Name = "PictureBox64"
        Me.PictureBox64.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox64.TabIndex = 66
        Me.PictureBox64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox65
        '
        Me.PictureBox65.Location = New System.Drawing.Point(162, 339)
        Me.PictureBox65.Name = "PictureBox65"
        Me.PictureBox65.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox65.TabIndex = 67
        Me.PictureBox65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox66
        '
        Me.PictureBox66.Location = New System.Drawing.Point(312, 339)
        Me.PictureBox66.Name = "PictureBox66"
        Me.PictureBox66.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox66.TabIndex = 68
        Me.PictureBox66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox67
        '
        Me.PictureBox67.Location = New System.Drawing.Point(462, 339)
        Me.PictureBox67.Name = "PictureBox67"
        Me.PictureBox67.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox67.TabIndex = 69
        Me.PictureBox67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox69
        '
        Me.PictureBox69.Location = New System.Drawing.Point(612, 339)
        Me.PictureBox69.Name = "PictureBox69"
        Me.PictureBox69.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox69.TabIndex = 70
        Me.PictureBox69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox70
        '
        Me.PictureBox70.Location = New System.Drawing.Point(762, 339)
        Me.PictureBox70.Name = "PictureBox70"
        Me.PictureBox70.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox70.TabIndex = 71
        Me.PictureBox70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox71
        '
        Me.PictureBox71.Location = New System.Drawing.Point(12, 379)
        Me.PictureBox71.Name = "PictureBox71"
        Me.PictureBox71.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox71.TabIndex = 72
        Me.PictureBox71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox72
        '
        Me.PictureBox72.Location = New System.Drawing.Point(162, 379)
        Me.PictureBox72.Name = "PictureBox72"
        Me.PictureBox72.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox72.TabIndex = 73
        Me.PictureBox72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox79
        '
        Me.PictureBox79.Location = New System.Drawing.Point(312, 379)
        Me.PictureBox79.Name = "PictureBox79"
        Me.PictureBox79.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox79.TabIndex = 74
        Me.PictureBox79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(462, 379)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar3.TabIndex = 75
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(612, 379)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar4.TabIndex = 76
        '
        'ProgressBar5
        '
        Me.ProgressBar5.Location = New System.Drawing.Point(762, 379)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(140, 20)
        Me.ProgressBar5.TabIndex = 77
        '
        'Panel12
        '
        Me.Panel12.Location = New System.Drawing.Point(12, 419)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(140, 40)
        Me.Panel12.TabIndex = 78
        '
        'Panel34
        '
        Me.Panel34.Location = New System.Drawing.Point(162, 419)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(140, 40)
        Me.Panel34.TabIndex = 79
        '
        'Panel44
        '
        Me.Panel44.Location = New System.Drawing.Point(312, 419)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(140, 40)
        Me.Panel44.TabIndex = 80
        '
        'Panel45
        '
        Me.Panel45.Location = New System.Drawing.Point(462, 419)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(140, 40)
        Me.Panel45.TabIndex = 81
        '
        'Panel46
        '
        Me.Panel46.Location = New System.Drawing.Point(612, 419)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(140, 40)
        Me.Panel46.TabIndex = 82
        '
        'Panel47
        '
        Me.Panel47.Location = New System.Drawing.Point(762, 419)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(140, 40)
        Me.Panel47.TabIndex = 83
        '
        'Panel48
        '
        Me.Panel48.Location = New System.Drawing.Point(12, 467)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(140, 40)
        Me.Panel48.TabIndex = 84
        '
        'Panel51
        '
        Me.Panel51.Location = New System.Drawing.Point(162, 467)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(140, 40)
        Me.Panel51.TabIndex = 85
        '
        'Panel52
        '
        Me.Panel52.Location = New System.Drawing.Point(312, 467)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(140, 40)
        Me.Panel52.TabIndex = 86
        '
        'Panel55
        '
        Me.Panel55.Location = New System.Drawing.Point(462, 467)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(140, 40)
        Me.Panel55.TabIndex = 87
        '
        'DataGridView5
        '
        Me.DataGridView5.Location = New System.Drawing.Point(12, 515)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.Size = New System.Drawing.Size(976, 150)
        Me.DataGridView5.TabIndex = 88
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn34})
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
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
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.HeaderText = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 677)
        Me.Controls.Add(Me.TextBox78)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.PictureBox79)
        Me.Controls.Add(Me.Panel52)
        Me.Controls.Add(Me.RadioButton56)
        Me.Controls.Add(Me.RadioButton55)
        Me.Controls.Add(Me.Panel51)
        Me.Controls.Add(Me.RadioButton54)
        Me.Controls.Add(Me.RadioButton53)
        Me.Controls.Add(Me.Panel55)
        Me.Controls.Add(Me.Label109)
        Me.Controls.Add(Me.Button71)
        Me.Controls.Add(Me.Panel34)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.TextBox69)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.Button46)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label87)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Label86)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.TextBox74)
        Me.Controls.Add(Me.TextBox73)
        Me.Controls.Add(Me.TextBox72)
        Me.Controls.Add(Me.TextBox71)
        Me.Controls.Add(Me.TextBox70)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.Button41)
        Me.Controls.Add(Me.PictureBox24)
        Me.Controls.Add(Me.TextBox68)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.TextBox44)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.ProgressBar4)
        Me.Controls.Add(Me.Panel44)
        Me.Controls.Add(Me.Button62)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.PictureBox63)
        Me.Controls.Add(Me.Label97)
        Me.Controls.Add(Me.Button55)
        Me.Controls.Add(Me.PictureBox56)
        Me.Controls.Add(Me.Button53)
        Me.Controls.Add(Me.Label96)
        Me.Controls.Add(Me.PictureBox55)
        Me.Controls.Add(Me.Label95)
        Me.Controls.Add(Me.Panel45)
        Me.Controls.Add(Me.PictureBox72)
        Me.Controls.Add(Me.PictureBox71)
        Me.Controls.Add(Me.PictureBox70)
        Me.Controls.Add(Me.PictureBox69)
        Me.Controls.Add(Me.ProgressBar3)
        Me.Controls.Add(Me.Panel47)
        Me.Controls.Add(Me.PictureBox59)
        Me.Controls.Add(Me.RadioButton47)
        Me.Controls.Add(Me.RadioButton46)
        Me.Controls.Add(Me.PictureBox58)
        Me.Controls.Add(Me.Button57)
        Me.Controls.Add(Me.Panel46)
        Me.Controls.Add(Me.RadioButton45)
        Me.Controls.Add(Me.RadioButton44)
        Me.Controls.Add(Me.RadioButton43)
        Me.Controls.Add(Me.NumericUpDown8)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.DataGridView5)
        Me.Controls.Add(Me.Button56)
        Me.Controls.Add(Me.PictureBox57)
        Me.Controls.Add(Me.TextBox77)
        Me.Controls.Add(Me.Label98)
        Me.Controls.Add(Me.Panel48)
        Me.Controls.Add(Me.PictureBox67)
        Me.Controls.Add(Me.PictureBox66)
        Me.Controls.Add(Me.PictureBox65)
        Me.Controls.Add(Me.PictureBox64)
        Me.Controls.Add(Me.ProgressBar5)
        Me.Controls.Add(Me.PictureBox62)
        Me.Controls.Add(Me.Button59)
        Me.Controls.Add(Me.Button58)
        Me.Controls.Add(Me.PictureBox61)
        Me.Name = "SistemaTSUtility"
        Me.Text = "Sistema TS - Utility"
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
