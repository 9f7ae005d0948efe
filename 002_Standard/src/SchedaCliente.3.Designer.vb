Partial Class SchedaCliente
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim PanelGruppo1 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Dim PanelGruppo2 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Dim PanelGruppo3 As System.Windows.Forms.Panel = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button5s = New System.Windows.Forms.Button()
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
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker8 = New System.Windows.Forms.DateTimePicker()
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
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument3 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument4 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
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
        Me.TextBox84 = New System.Windows.Forms.TextBox()
        Me.TextBox85 = New System.Windows.Forms.TextBox()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.TextBox88 = New System.Windows.Forms.TextBox()
        Me.TextBox89 = New System.Windows.Forms.TextBox()
        Me.TextBox90 = New System.Windows.Forms.TextBox()
        Me.TextBox91 = New System.Windows.Forms.TextBox()
        Me.TextBox92 = New System.Windows.Forms.TextBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(4, 4)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(154, 4)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "RadioButton2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(4, 4)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "RadioButton3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(154, 4)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.Text = "RadioButton4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(4, 4)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.Text = "RadioButton5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(154, 4)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "RadioButton6"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(304, 4)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 2
        Me.RadioButton7.Text = "RadioButton7"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(454, 4)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 3
        Me.RadioButton8.Text = "RadioButton8"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(162, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(312, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(462, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(612, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(762, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(162, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(312, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Label9"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(462, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Label10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(612, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Label11"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(762, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Label12"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 62)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Label13"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(162, 62)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Label14"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(312, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Label15"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(462, 62)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Label16"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(612, 62)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Label17"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(762, 62)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Label18"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 87)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "Label19"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(162, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "Label20"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(312, 87)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Label21"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(462, 87)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 21
        Me.Label22.Text = "Label22"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(612, 87)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "Label23"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(762, 87)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 23
        Me.Label24.Text = "Label24"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "Label25"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(162, 112)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 25
        Me.Label26.Text = "Label26"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(312, 112)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "Label27"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(462, 112)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 27
        Me.Label28.Text = "Label28"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(612, 112)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 28
        Me.Label29.Text = "Label29"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(762, 112)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 29
        Me.Label30.Text = "Label30"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 137)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 30
        Me.Label31.Text = "Label31"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(162, 137)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 31
        Me.Label32.Text = "Label32"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(312, 137)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 32
        Me.Label33.Text = "Label33"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(462, 137)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 33
        Me.Label34.Text = "Label34"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(612, 137)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 34
        Me.Label35.Text = "Label35"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(762, 137)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 35
        Me.Label36.Text = "Label36"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(12, 162)
        Me.Label37.Name = "Label37"
        Me.Label37.TabIndex = 36
        Me.Label37.Text = "Label37"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(162, 162)
        Me.Label38.Name = "Label38"
        Me.Label38.TabIndex = 37
        Me.Label38.Text = "Label38"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(312, 162)
        Me.Label39.Name = "Label39"
        Me.Label39.TabIndex = 38
        Me.Label39.Text = "Label39"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(462, 162)
        Me.Label40.Name = "Label40"
        Me.Label40.TabIndex = 39
        Me.Label40.Text = "Label40"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(612, 162)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 40
        Me.Label41.Text = "Label41"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(762, 162)
        Me.Label42.Name = "Label42"
        Me.Label42.TabIndex = 41
        Me.Label42.Text = "Label42"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 187)
        Me.Label43.Name = "Label43"
        Me.Label43.TabIndex = 42
        Me.Label43.Text = "Label43"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(162, 187)
        Me.Label44.Name = "Label44"
        Me.Label44.TabIndex = 43
        Me.Label44.Text = "Label44"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(312, 187)
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 44
        Me.Label45.Text = "Label45"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(462, 187)
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 45
        Me.Label46.Text = "Label46"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(612, 187)
        Me.Label47.Name = "Label47"
        Me.Label47.TabIndex = 46
        Me.Label47.Text = "Label47"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(762, 187)
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 47
        Me.Label48.Text = "Label48"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 212)
        Me.Label49.Name = "Label49"
        Me.Label49.TabIndex = 48
        Me.Label49.Text = "Label49"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(162, 212)
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 49
        Me.Label50.Text = "Label50"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(312, 212)
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 50
        Me.Label51.Text = "Label51"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(462, 212)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 51
        Me.Label52.Text = "Label52"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(612, 212)
        Me.Label53.Name = "Label53"
        Me.Label53.TabIndex = 52
        Me.Label53.Text = "Label53"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(762, 212)
        Me.Label54.Name = "Label54"
        Me.Label54.TabIndex = 53
        Me.Label54.Text = "Label54"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(12, 237)
        Me.Label55.Name = "Label55"
        Me.Label55.TabIndex = 54
        Me.Label55.Text = "Label55"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(162, 237)
        Me.Label56.Name = "Label56"
        Me.Label56.TabIndex = 55
        Me.Label56.Text = "Label56"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(312, 237)
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 56
        Me.Label57.Text = "Label57"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(462, 237)
        Me.Label58.Name = "Label58"
        Me.Label58.TabIndex = 57
        Me.Label58.Text = "Label58"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(612, 237)
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 58
        Me.Label59.Text = "Label59"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(762, 237)
        Me.Label60.Name = "Label60"
        Me.Label60.TabIndex = 59
        Me.Label60.Text = "Label60"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(12, 262)
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 60
        Me.Label61.Text = "Label61"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(162, 262)
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 61
        Me.Label62.Text = "Label62"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(312, 262)
        Me.Label63.Name = "Label63"
        Me.Label63.TabIndex = 62
        Me.Label63.Text = "Label63"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(462, 262)
        Me.Label64.Name = "Label64"
        Me.Label64.TabIndex = 63
        Me.Label64.Text = "Label64"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(612, 262)
        Me.Label65.Name = "Label65"
        Me.Label65.TabIndex = 64
        Me.Label65.Text = "Label65"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(762, 262)
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 65
        Me.Label66.Text = "Label66"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(12, 287)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 66
        Me.Label67.Text = "Label67"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(162, 287)
        Me.Label68.Name = "Label68"
        Me.Label68.TabIndex = 67
        Me.Label68.Text = "Label68"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(312, 287)
        Me.Label69.Name = "Label69"
        Me.Label69.TabIndex = 68
        Me.Label69.Text = "Label69"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(462, 287)
        Me.Label70.Name = "Label70"
        Me.Label70.TabIndex = 69
        Me.Label70.Text = "Label70"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(612, 287)
        Me.Label71.Name = "Label71"
        Me.Label71.TabIndex = 70
        Me.Label71.Text = "Label71"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(762, 287)
        Me.Label72.Name = "Label72"
        Me.Label72.TabIndex = 71
        Me.Label72.Text = "Label72"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(12, 312)
        Me.Label73.Name = "Label73"
        Me.Label73.TabIndex = 72
        Me.Label73.Text = "Label73"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(162, 312)
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 73
        Me.Label74.Text = "Label74"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(312, 312)
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 74
        Me.Label75.Text = "Label75"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(462, 312)
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 75
        Me.Label76.Text = "Label76"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(612, 312)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 76
        Me.Label77.Text = "Label77"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(762, 312)
        Me.Label78.Name = "Label78"
        Me.Label78.TabIndex = 77
        Me.Label78.Text = "Label78"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(12, 337)
        Me.Label79.Name = "Label79"
        Me.Label79.TabIndex = 78
        Me.Label79.Text = "Label79"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(162, 337)
        Me.Label80.Name = "Label80"
        Me.Label80.TabIndex = 79
        Me.Label80.Text = "Label80"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(312, 337)
        Me.Label81.Name = "Label81"
        Me.Label81.TabIndex = 80
        Me.Label81.Text = "Label81"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(462, 337)
        Me.Label82.Name = "Label82"
        Me.Label82.TabIndex = 81
        Me.Label82.Text = "Label82"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(612, 337)
        Me.Label83.Name = "Label83"
        Me.Label83.TabIndex = 82
        Me.Label83.Text = "Label83"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(762, 337)
        Me.Label84.Name = "Label84"
        Me.Label84.TabIndex = 83
        Me.Label84.Text = "Label84"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(12, 362)
        Me.Label85.Name = "Label85"
        Me.Label85.TabIndex = 84
        Me.Label85.Text = "Label85"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(162, 362)
        Me.Label86.Name = "Label86"
        Me.Label86.TabIndex = 85
        Me.Label86.Text = "Label86"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(312, 362)
        Me.Label87.Name = "Label87"
        Me.Label87.TabIndex = 86
        Me.Label87.Text = "Label87"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(462, 362)
        Me.Label88.Name = "Label88"
        Me.Label88.TabIndex = 87
        Me.Label88.Text = "Label88"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(612, 362)
        Me.Label89.Name = "Label89"
        Me.Label89.TabIndex = 88
        Me.Label89.Text = "Label89"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(762, 362)
        Me.Label90.Name = "Label90"
        Me.Label90.TabIndex = 89
        Me.Label90.Text = "Label90"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(12, 387)
        Me.Label91.Name = "Label91"
        Me.Label91.TabIndex = 90
        Me.Label91.Text = "Label91"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(162, 387)
        Me.Label92.Name = "Label92"
        Me.Label92.TabIndex = 91
        Me.Label92.Text = "Label92"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(312, 387)
        Me.Label93.Name = "Label93"
        Me.Label93.TabIndex = 92
        Me.Label93.Text = "Label93"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(462, 387)
        Me.Label94.Name = "Label94"
        Me.Label94.TabIndex = 93
        Me.Label94.Text = "Label94"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(612, 387)
        Me.Label95.Name = "Label95"
        Me.Label95.TabIndex = 94
        Me.Label95.Text = "Label95"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(762, 387)
        Me.Label96.Name = "Label96"
        Me.Label96.TabIndex = 95
        Me.Label96.Text = "Label96"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(12, 412)
        Me.Label97.Name = "Label97"
        Me.Label97.TabIndex = 96
        Me.Label97.Text = "Label97"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(162, 412)
        Me.Label98.Name = "Label98"
        Me.Label98.TabIndex = 97
        Me.Label98.Text = "Label98"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(312, 412)
        Me.Label99.Name = "Label99"
        Me.Label99.TabIndex = 98
        Me.Label99.Text = "Label99"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(462, 412)
        Me.Label100.Name = "Label100"
        Me.Label100.TabIndex = 99
        Me.Label100.Text = "Label100"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(612, 412)
        Me.Label101.Name = "Label101"
        Me.Label101.TabIndex = 100
        Me.Label101.Text = "Label101"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(762, 412)
        Me.Label102.Name = "Label102"
        Me.Label102.TabIndex = 101
        Me.Label102.Text = "Label102"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(12, 437)
        Me.Label103.Name = "Label103"
        Me.Label103.TabIndex = 102
        Me.Label103.Text = "Label103"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(162, 437)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 103
        Me.Label104.Text = "Label104"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(312, 437)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 104
        Me.Label105.Text = "Label105"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(462, 437)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 105
        Me.Label106.Text = "Label106"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(612, 437)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(140, 20)
        Me.TextBox1.TabIndex = 106
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(762, 437)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(140, 20)
        Me.TextBox2.TabIndex = 107
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 465)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(140, 20)
        Me.TextBox3.TabIndex = 108
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(162, 465)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(140, 20)
        Me.TextBox4.TabIndex = 109
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(312, 465)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(140, 20)
        Me.TextBox5.TabIndex = 110
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(462, 465)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(140, 20)
        Me.TextBox6.TabIndex = 111
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(612, 465)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(140, 20)
        Me.TextBox7.TabIndex = 112
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(762, 465)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(140, 20)
        Me.TextBox8.TabIndex = 113
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 493)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(140, 20)
        Me.TextBox9.TabIndex = 114
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(162, 493)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(140, 20)
        Me.TextBox10.TabIndex = 115
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(312, 493)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(140, 20)
        Me.TextBox11.TabIndex = 116
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(462, 493)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(140, 20)
        Me.TextBox12.TabIndex = 117
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(612, 493)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(140, 20)
        Me.TextBox13.TabIndex = 118
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(762, 493)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(140, 20)
        Me.TextBox14.TabIndex = 119
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(12, 521)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(140, 20)
        Me.TextBox15.TabIndex = 120
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(162, 521)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(140, 20)
        Me.TextBox16.TabIndex = 121
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(312, 521)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(140, 20)
        Me.TextBox17.TabIndex = 122
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(462, 521)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(140, 20)
        Me.TextBox18.TabIndex = 123
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(612, 521)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(140, 20)
        Me.TextBox19.TabIndex = 124
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(762, 521)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(140, 20)
        Me.TextBox20.TabIndex = 125
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(12, 549)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(140, 20)
        Me.TextBox21.TabIndex = 126
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(162, 549)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(140, 20)
        Me.TextBox22.TabIndex = 127
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(312, 549)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(140, 20)
        Me.TextBox23.TabIndex = 128
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(462, 549)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(140, 20)
        Me.TextBox24.TabIndex = 129
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(612, 549)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(140, 20)
        Me.TextBox25.TabIndex = 130
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(762, 549)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(140, 20)
        Me.TextBox26.TabIndex = 131
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(12, 577)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(140, 20)
        Me.TextBox27.TabIndex = 132
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(162, 577)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(140, 20)
        Me.TextBox28.TabIndex = 133
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(312, 577)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(140, 20)
        Me.TextBox29.TabIndex = 134
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(462, 577)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(140, 20)
        Me.TextBox30.TabIndex = 135
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(612, 577)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(140, 20)
        Me.TextBox31.TabIndex = 136
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(762, 577)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(140, 20)
        Me.TextBox32.TabIndex = 137
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(12, 605)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(140, 20)
        Me.TextBox33.TabIndex = 138
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(162, 605)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(140, 20)
        Me.TextBox34.TabIndex = 139
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(312, 605)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(140, 20)
        Me.TextBox35.TabIndex = 140
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(462, 605)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(140, 20)
        Me.TextBox36.TabIndex = 141
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(612, 605)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(140, 20)
        Me.TextBox37.TabIndex = 142
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(762, 605)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(140, 20)
        Me.TextBox38.TabIndex = 143
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(12, 633)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(140, 20)
        Me.TextBox39.TabIndex = 144
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(162, 633)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(140, 20)
        Me.TextBox40.TabIndex = 145
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(312, 633)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(140, 20)
        Me.TextBox41.TabIndex = 146
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(462, 633)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(140, 20)
        Me.TextBox42.TabIndex = 147
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(612, 633)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(140, 20)
        Me.TextBox43.TabIndex = 148
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(762, 633)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(140, 20)
        Me.TextBox44.TabIndex = 149
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(12, 661)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(140, 20)
        Me.TextBox45.TabIndex = 150
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(162, 661)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(140, 20)
        Me.TextBox46.TabIndex = 151
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(312, 661)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(140, 20)
        Me.TextBox47.TabIndex = 152
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(462, 661)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(140, 20)
        Me.TextBox48.TabIndex = 153
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(612, 661)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(140, 20)
        Me.TextBox49.TabIndex = 154
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(762, 661)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(140, 20)
        Me.TextBox50.TabIndex = 155
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(12, 689)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(140, 20)
        Me.TextBox51.TabIndex = 156
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(162, 689)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(140, 20)
        Me.TextBox52.TabIndex = 157
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(312, 689)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(140, 20)
        Me.TextBox53.TabIndex = 158
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(462, 689)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(140, 20)
        Me.TextBox54.TabIndex = 159
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(612, 689)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(140, 20)
        Me.TextBox55.TabIndex = 160
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(762, 689)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(140, 20)
        Me.TextBox56.TabIndex = 161
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(12, 717)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(140, 20)
        Me.TextBox57.TabIndex = 162
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(162, 717)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(140, 20)
        Me.TextBox58.TabIndex = 163
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(312, 717)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(140, 20)
        Me.TextBox59.TabIndex = 164
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(462, 717)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(140, 20)
        Me.TextBox60.TabIndex = 165
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(612, 717)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(140, 20)
        Me.TextBox61.TabIndex = 166
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(762, 717)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(140, 20)
        Me.TextBox62.TabIndex = 167
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(12, 745)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(140, 20)
        Me.TextBox63.TabIndex = 168
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(162, 745)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(140, 20)
        Me.TextBox64.TabIndex = 169
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(312, 745)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(140, 20)
        Me.TextBox65.TabIndex = 170
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(462, 745)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(140, 20)
        Me.TextBox66.TabIndex = 171
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(612, 745)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(140, 20)
        Me.TextBox67.TabIndex = 172
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(762, 745)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(140, 20)
        Me.TextBox68.TabIndex = 173
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(12, 773)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(140, 20)
        Me.TextBox69.TabIndex = 174
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(162, 773)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(140, 20)
        Me.TextBox70.TabIndex = 175
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(312, 773)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(140, 20)
        Me.TextBox71.TabIndex = 176
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(462, 773)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(140, 20)
        Me.TextBox72.TabIndex = 177
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(612, 773)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(140, 20)
        Me.TextBox73.TabIndex = 178
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(762, 773)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(140, 20)
        Me.TextBox74.TabIndex = 179
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(12, 801)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(140, 20)
        Me.TextBox75.TabIndex = 180
        '
        'TextBox76
        '
        Me.TextBox76.Location = New System.Drawing.Point(162, 801)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(140, 20)
        Me.TextBox76.TabIndex = 181
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(312, 801)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(140, 20)
        Me.TextBox77.TabIndex = 182
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(462, 801)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(140, 20)
        Me.TextBox78.TabIndex = 183
        '
        'TextBox79
        '
        Me.TextBox79.Location = New System.Drawing.Point(612, 801)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(140, 20)
        Me.TextBox79.TabIndex = 184
        '
        'TextBox80
        '
        Me.TextBox80.Location = New System.Drawing.Point(762, 801)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.Size = New System.Drawing.Size(140, 20)
        Me.TextBox80.TabIndex = 185
        '
        'TextBox81
        '
        Me.TextBox81.Location = New System.Drawing.Point(12, 829)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(140, 20)
        Me.TextBox81.TabIndex = 186
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(162, 829)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(140, 20)
        Me.TextBox82.TabIndex = 187
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(312, 829)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(140, 20)
        Me.TextBox83.TabIndex = 188
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(462, 829)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(140, 20)
        Me.TextBox84.TabIndex = 189
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(612, 829)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(140, 20)
        Me.TextBox85.TabIndex = 190
        '
        'TextBox86
        '
        Me.TextBox86.Location = New System.Drawing.Point(762, 829)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(140, 20)
        Me.TextBox86.TabIndex = 191
        '
        'TextBox87
        '
        Me.TextBox87.Location = New System.Drawing.Point(12, 857)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(140, 20)
        Me.TextBox87.TabIndex = 192
        '
        'TextBox88
        '
        Me.TextBox88.Location = New System.Drawing.Point(162, 857)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(140, 20)
        Me.TextBox88.TabIndex = 193
        '
        'TextBox89
        '
        Me.TextBox89.Location = New System.Drawing.Point(312, 857)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(140, 20)
        Me.TextBox89.TabIndex = 194
        '
        'TextBox90
        '
        Me.TextBox90.Location = New System.Drawing.Point(462, 857)
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.Size = New System.Drawing.Size(140, 20)
        Me.TextBox90.TabIndex = 195
        '
        'TextBox91
        '
        Me.TextBox91.Location = New System.Drawing.Point(612, 857)
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Size = New System.Drawing.Size(140, 20)
        Me.TextBox91.TabIndex = 196
        '
        'TextBox92
        '
        Me.TextBox92.Location = New System.Drawing.Point(762, 857)
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.Size = New System.Drawing.Size(140, 20)
        Me.TextBox92.TabIndex = 197
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 885)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox1.TabIndex = 198
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(162, 885)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox2.TabIndex = 199
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(312, 885)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox3.TabIndex = 200
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(462, 885)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox4.TabIndex = 201
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(612, 885)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox5.TabIndex = 202
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(762, 885)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox6.TabIndex = 203
        '
        'ComboBox7
        '
        Me.ComboBox7.Location = New System.Drawing.Point(12, 914)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox7.TabIndex = 204
        '
        'ComboBox8
        '
        Me.ComboBox8.Location = New System.Drawing.Point(162, 914)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox8.TabIndex = 205
        '
        'ComboBox9
        '
        Me.ComboBox9.Location = New System.Drawing.Point(312, 914)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox9.TabIndex = 206
        '
        'ComboBox10
        '
        Me.ComboBox10.Location = New System.Drawing.Point(462, 914)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox10.TabIndex = 207
        '
        'ComboBox11
        '
        Me.ComboBox11.Location = New System.Drawing.Point(612, 914)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox11.TabIndex = 208
        '
        'ComboBox12
        '
        Me.ComboBox12.Location = New System.Drawing.Point(762, 914)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox12.TabIndex = 209
        '
        'ComboBox13
        '
        Me.ComboBox13.Location = New System.Drawing.Point(12, 943)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox13.TabIndex = 210
        '
        'ComboBox14
        '
        Me.ComboBox14.Location = New System.Drawing.Point(162, 943)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox14.TabIndex = 211
        '
        'ComboBox15
        '
        Me.ComboBox15.Location = New System.Drawing.Point(312, 943)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox15.TabIndex = 212
        '
        'ComboBox16
        '
        Me.ComboBox16.Location = New System.Drawing.Point(462, 943)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox16.TabIndex = 213
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(612, 943)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker1.TabIndex = 214
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(762, 943)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker2.TabIndex = 215
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Location = New System.Drawing.Point(12, 972)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker3.TabIndex = 216
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(162, 972)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker4.TabIndex = 217
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Location = New System.Drawing.Point(312, 972)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker5.TabIndex = 218
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Location = New System.Drawing.Point(462, 972)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker6.TabIndex = 219
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Location = New System.Drawing.Point(612, 972)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker7.TabIndex = 220
        '
        'DateTimePicker8
        '
        Me.DateTimePicker8.Location = New System.Drawing.Point(762, 972)
        Me.DateTimePicker8.Name = "DateTimePicker8"
        Me.DateTimePicker8.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePicker8.TabIndex = 221
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(12, 1000)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 222
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(162, 1000)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 223
        Me.CheckBox2.Text = "CheckBox2"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(312, 1000)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 224
        Me.CheckBox3.Text = "CheckBox3"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(462, 1000)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 225
        Me.CheckBox4.Text = "CheckBox4"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(612, 1000)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 226
        Me.CheckBox5.Text = "CheckBox5"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(762, 1000)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 227
        Me.CheckBox6.Text = "CheckBox6"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(12, 1025)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 228
        Me.CheckBox7.Text = "CheckBox7"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(162, 1025)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.TabIndex = 229
        Me.CheckBox8.Text = "CheckBox8"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(312, 1025)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.TabIndex = 230
        Me.CheckBox9.Text = "CheckBox9"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(462, 1025)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.TabIndex = 231
        Me.CheckBox10.Text = "CheckBox10"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(612, 1025)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 232
        Me.CheckBox11.Text = "CheckBox11"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(762, 1025)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.TabIndex = 233
        Me.CheckBox12.Text = "CheckBox12"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(12, 1050)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.TabIndex = 234
        Me.CheckBox13.Text = "CheckBox13"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(162, 1050)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.TabIndex = 235
        Me.CheckBox14.Text = "CheckBox14"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(312, 1050)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.TabIndex = 236
        Me.CheckBox15.Text = "CheckBox15"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(462, 1050)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.TabIndex = 237
        Me.CheckBox16.Text = "CheckBox16"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Location = New System.Drawing.Point(612, 1050)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.TabIndex = 238
        Me.CheckBox17.Text = "CheckBox17"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(762, 1050)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.TabIndex = 239
        Me.CheckBox18.Text = "CheckBox18"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(12, 1075)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.TabIndex = 240
        Me.CheckBox19.Text = "CheckBox19"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(162, 1075)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.TabIndex = 241
        Me.CheckBox20.Text = "CheckBox20"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Location = New System.Drawing.Point(312, 1075)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.TabIndex = 242
        Me.CheckBox21.Text = "CheckBox21"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Location = New System.Drawing.Point(462, 1075)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.TabIndex = 243
        Me.CheckBox22.Text = "CheckBox22"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Location = New System.Drawing.Point(612, 1075)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.TabIndex = 244
        Me.CheckBox23.Text = "CheckBox23"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(762, 1075)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 23)
        Me.Button1.TabIndex = 245
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 1106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 23)
        Me.Button2.TabIndex = 246
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(162, 1106)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(140, 23)
        Me.Button3.TabIndex = 247
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(312, 1106)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 23)
        Me.Button4.TabIndex = 248
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(462, 1106)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(140, 23)
        Me.Button5.TabIndex = 249
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button5s
        '
        Me.Button5s.Location = New System.Drawing.Point(612, 1106)
        Me.Button5s.Name = "Button5s"
        Me.Button5s.Size = New System.Drawing.Size(140, 23)
        Me.Button5s.TabIndex = 250
        Me.Button5s.Text = "Button5s"
        Me.Button5s.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(762, 1106)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(140, 23)
        Me.Button6.TabIndex = 251
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 1137)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(140, 23)
        Me.Button7.TabIndex = 252
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(162, 1137)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(140, 23)
        Me.Button8.TabIndex = 253
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(312, 1137)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(140, 23)
        Me.Button9.TabIndex = 254
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(462, 1137)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(140, 23)
        Me.Button10.TabIndex = 255
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(612, 1137)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(140, 23)
        Me.Button11.TabIndex = 256
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(762, 1137)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(140, 23)
        Me.Button12.TabIndex = 257
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(12, 1168)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(140, 23)
        Me.Button13.TabIndex = 258
        Me.Button13.Text = "Button13"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(162, 1168)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(140, 23)
        Me.Button14.TabIndex = 259
        Me.Button14.Text = "Button14"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(312, 1168)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(140, 23)
        Me.Button15.TabIndex = 260
        Me.Button15.Text = "Button15"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(462, 1168)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(140, 23)
        Me.Button16.TabIndex = 261
        Me.Button16.Text = "Button16"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(612, 1168)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(140, 23)
        Me.Button17.TabIndex = 262
        Me.Button17.Text = "Button17"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(762, 1168)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(140, 23)
        Me.Button18.TabIndex = 263
        Me.Button18.Text = "Button18"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(12, 1199)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(140, 23)
        Me.Button19.TabIndex = 264
        Me.Button19.Text = "Button19"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(162, 1199)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(140, 23)
        Me.Button20.TabIndex = 265
        Me.Button20.Text = "Button20"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(312, 1199)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(140, 23)
        Me.Button21.TabIndex = 266
        Me.Button21.Text = "Button21"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(462, 1199)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(140, 23)
        Me.Button22.TabIndex = 267
        Me.Button22.Text = "Button22"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(612, 1199)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(140, 23)
        Me.Button23.TabIndex = 268
        Me.Button23.Text = "Button23"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(762, 1199)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(140, 23)
        Me.Button24.TabIndex = 269
        Me.Button24.Text = "Button24"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(12, 1230)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(140, 23)
        Me.Button25.TabIndex = 270
        Me.Button25.Text = "Button25"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(162, 1230)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(140, 23)
        Me.Button26.TabIndex = 271
        Me.Button26.Text = "Button26"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(312, 1230)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(140, 23)
        Me.Button27.TabIndex = 272
        Me.Button27.Text = "Button27"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(462, 1230)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(140, 23)
        Me.Button28.TabIndex = 273
        Me.Button28.Text = "Button28"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(612, 1230)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(140, 23)
        Me.Button29.TabIndex = 274
        Me.Button29.Text = "Button29"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(762, 1230)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(140, 23)
        Me.Button30.TabIndex = 275
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(12, 1261)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(140, 23)
        Me.Button31.TabIndex = 276
        Me.Button31.Text = "Button31"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(162, 1261)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(140, 23)
        Me.Button32.TabIndex = 277
        Me.Button32.Text = "Button32"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(312, 1261)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(140, 23)
        Me.Button33.TabIndex = 278
        Me.Button33.Text = "Button33"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(462, 1261)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(140, 23)
        Me.Button34.TabIndex = 279
        Me.Button34.Text = "Button34"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(612, 1261)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(140, 23)
        Me.Button35.TabIndex = 280
        Me.Button35.Text = "Button35"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(762, 1261)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(140, 23)
        Me.Button36.TabIndex = 281
        Me.Button36.Text = "Button36"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(12, 1292)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(140, 23)
        Me.Button37.TabIndex = 282
        Me.Button37.Text = "Button37"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(162, 1292)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(140, 23)
        Me.Button38.TabIndex = 283
        Me.Button38.Text = "Button38"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(312, 1292)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(140, 23)
        Me.Button39.TabIndex = 284
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(462, 1292)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(140, 23)
        Me.Button40.TabIndex = 285
        Me.Button40.Text = "Button40"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(612, 1292)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(140, 23)
        Me.Button41.TabIndex = 286
        Me.Button41.Text = "Button41"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(762, 1292)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(140, 23)
        Me.Button42.TabIndex = 287
        Me.Button42.Text = "Button42"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(12, 1323)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(140, 23)
        Me.Button43.TabIndex = 288
        Me.Button43.Text = "Button43"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(162, 1323)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(140, 23)
        Me.Button44.TabIndex = 289
        Me.Button44.Text = "Button44"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(312, 1323)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(140, 23)
        Me.Button45.TabIndex = 290
        Me.Button45.Text = "Button45"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(462, 1323)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(140, 23)
        Me.Button46.TabIndex = 291
        Me.Button46.Text = "Button46"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(612, 1323)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(140, 23)
        Me.Button47.TabIndex = 292
        Me.Button47.Text = "Button47"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(762, 1323)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(140, 23)
        Me.Button48.TabIndex = 293
        Me.Button48.Text = "Button48"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(12, 1354)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(140, 23)
        Me.Button49.TabIndex = 294
        Me.Button49.Text = "Button49"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(162, 1354)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(140, 23)
        Me.Button50.TabIndex = 295
        Me.Button50.Text = "Button50"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(312, 1354)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(140, 23)
        Me.Button51.TabIndex = 296
        Me.Button51.Text = "Button51"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(462, 1354)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(140, 23)
        Me.Button52.TabIndex = 297
        Me.Button52.Text = "Button52"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(612, 1354)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(140, 23)
        Me.Button53.TabIndex = 298
        Me.Button53.Text = "Button53"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(762, 1354)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(140, 23)
        Me.Button54.TabIndex = 299
        Me.Button54.Text = "Button54"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 1385)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 300
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(162, 1385)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabIndex = 301
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(312, 1385)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.TabIndex = 302
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(462, 1385)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox7.TabIndex = 303
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(612, 1385)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox8.TabIndex = 304
        Me.PictureBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(762, 1385)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox9.TabIndex = 305
        Me.PictureBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(12, 1425)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox10.TabIndex = 306
        Me.PictureBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(162, 1425)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox11.TabIndex = 307
        Me.PictureBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(312, 1425)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox12.TabIndex = 308
        Me.PictureBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox13
        '
        Me.PictureBox13.Location = New System.Drawing.Point(462, 1425)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox13.TabIndex = 309
        Me.PictureBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox15
        '
        Me.PictureBox15.Location = New System.Drawing.Point(612, 1425)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox15.TabIndex = 310
        Me.PictureBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox16
        '
        Me.PictureBox16.Location = New System.Drawing.Point(762, 1425)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox16.TabIndex = 311
        Me.PictureBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox19
        '
        Me.PictureBox19.Location = New System.Drawing.Point(12, 1465)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox19.TabIndex = 312
        Me.PictureBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(162, 1465)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(140, 40)
        Me.Panel1.TabIndex = 313
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(312, 1465)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(140, 40)
        Me.Panel2.TabIndex = 314
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(462, 1465)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(140, 40)
        Me.Panel3.TabIndex = 315
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(612, 1465)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(140, 40)
        Me.Panel4.TabIndex = 316
        '
        'Panel5
        '
        Me.Panel5.Location = New System.Drawing.Point(762, 1465)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(140, 40)
        Me.Panel5.TabIndex = 317
        '
        'Panel6
        '
        Me.Panel6.Location = New System.Drawing.Point(12, 1513)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(140, 40)
        Me.Panel6.TabIndex = 318
        '
        'Panel7
        '
        Me.Panel7.Location = New System.Drawing.Point(162, 1513)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(140, 40)
        Me.Panel7.TabIndex = 319
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(312, 1513)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(140, 40)
        Me.Panel8.TabIndex = 320
        '
        'Panel9
        '
        Me.Panel9.Location = New System.Drawing.Point(462, 1513)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(140, 40)
        Me.Panel9.TabIndex = 321
        '
        'Panel10
        '
        Me.Panel10.Location = New System.Drawing.Point(612, 1513)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(140, 40)
        Me.Panel10.TabIndex = 322
        '
        'Panel11
        '
        Me.Panel11.Location = New System.Drawing.Point(762, 1513)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(140, 40)
        Me.Panel11.TabIndex = 323
        '
        'Panel12
        '
        Me.Panel12.Location = New System.Drawing.Point(12, 1561)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(140, 40)
        Me.Panel12.TabIndex = 324
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(162, 1561)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(140, 40)
        Me.Panel13.TabIndex = 325
        '
        'Panel14
        '
        Me.Panel14.Location = New System.Drawing.Point(312, 1561)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(140, 40)
        Me.Panel14.TabIndex = 326
        '
        'Panel15
        '
        Me.Panel15.Location = New System.Drawing.Point(462, 1561)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(140, 40)
        Me.Panel15.TabIndex = 327
        '
        'Panel16
        '
        Me.Panel16.Location = New System.Drawing.Point(612, 1561)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(140, 40)
        Me.Panel16.TabIndex = 328
        '
        'Panel17
        '
        Me.Panel17.Location = New System.Drawing.Point(762, 1561)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(140, 40)
        Me.Panel17.TabIndex = 329
        '
        'Panel18
        '
        Me.Panel18.Location = New System.Drawing.Point(12, 1609)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(140, 40)
        Me.Panel18.TabIndex = 330
        '
        'Panel19
        '
        Me.Panel19.Location = New System.Drawing.Point(162, 1609)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(140, 40)
        Me.Panel19.TabIndex = 331
        '
        'Panel20
        '
        Me.Panel20.Location = New System.Drawing.Point(312, 1609)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(140, 40)
        Me.Panel20.TabIndex = 332
        '
        'PanelGruppo1
        '
        PanelGruppo1.Location = New System.Drawing.Point(12, 1657)
        PanelGruppo1.Name = "PanelGruppo1"
        PanelGruppo1.Size = New System.Drawing.Size(308, 33)
        PanelGruppo1.TabIndex = 333
        '
        'PanelGruppo2
        '
        PanelGruppo2.Location = New System.Drawing.Point(12, 1698)
        PanelGruppo2.Name = "PanelGruppo2"
        PanelGruppo2.Size = New System.Drawing.Size(308, 33)
        PanelGruppo2.TabIndex = 334
        '
        'PanelGruppo3
        '
        PanelGruppo3.Location = New System.Drawing.Point(12, 1739)
        PanelGruppo3.Name = "PanelGruppo3"
        PanelGruppo3.Size = New System.Drawing.Size(608, 33)
        PanelGruppo3.TabIndex = 335
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 1780)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(976, 150)
        Me.DataGridView1.TabIndex = 336
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        '
        'DataGridView2
        '
        Me.DataGridView2.Location = New System.Drawing.Point(12, 1938)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(976, 150)
        Me.DataGridView2.TabIndex = 337
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        PanelGruppo1.Controls.Add(Me.RadioButton1)
        PanelGruppo1.Controls.Add(Me.RadioButton2)
        PanelGruppo2.Controls.Add(Me.RadioButton3)
        PanelGruppo2.Controls.Add(Me.RadioButton4)
        PanelGruppo3.Controls.Add(Me.RadioButton5)
        PanelGruppo3.Controls.Add(Me.RadioButton6)
        PanelGruppo3.Controls.Add(Me.RadioButton7)
        PanelGruppo3.Controls.Add(Me.RadioButton8)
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
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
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
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.TextBox42)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.TextBox39)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.TextBox40)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.TextBox41)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.TextBox38)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.TextBox37)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TextBox36)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.TextBox35)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.TextBox34)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.TextBox31)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.TextBox30)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.TextBox29)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.TextBox26)
        Me.Controls.Add(Me.TextBox27)
        Me.Controls.Add(Me.TextBox28)
        Me.Controls.Add(Me.TextBox25)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.TextBox79)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label69)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(PanelGruppo1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.DataGridView2)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.PictureBox11)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.DateTimePicker3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox43)
        Me.Controls.Add(Me.TextBox44)
        Me.Controls.Add(Me.TextBox45)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.TextBox46)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.TextBox47)
        Me.Controls.Add(Me.TextBox48)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button29)
        Me.Controls.Add(Me.Button30)
        Me.Controls.Add(Me.CheckBox12)
        Me.Controls.Add(Me.Button5s)
        Me.Controls.Add(Me.TextBox49)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.Button31)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.TextBox50)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.ComboBox6)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button36)
        Me.Controls.Add(PanelGruppo2)
        Me.Controls.Add(Me.CheckBox13)
        Me.Controls.Add(Me.Button34)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.TextBox51)
        Me.Controls.Add(Me.TextBox54)
        Me.Controls.Add(Me.Label66)
        Me.Controls.Add(Me.Button38)
        Me.Controls.Add(Me.PictureBox15)
        Me.Controls.Add(Me.PictureBox16)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.CheckBox14)
        Me.Controls.Add(Me.CheckBox15)
        Me.Controls.Add(Me.CheckBox16)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Label95)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Label96)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.ComboBox12)
        Me.Controls.Add(Me.Label97)
        Me.Controls.Add(Me.Panel18)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.CheckBox20)
        Me.Controls.Add(Me.TextBox89)
        Me.Controls.Add(Me.Label98)
        Me.Controls.Add(Me.ComboBox13)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.Label100)
        Me.Controls.Add(Me.TextBox90)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.DateTimePicker5)
        Me.Controls.Add(Me.Label102)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.ComboBox14)
        Me.Controls.Add(Me.ComboBox15)
        Me.Controls.Add(Me.CheckBox21)
        Me.Controls.Add(Me.TextBox92)
        Me.Controls.Add(Me.Label103)
        Me.Controls.Add(Me.TextBox91)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.Button45)
        Me.Controls.Add(Me.Button46)
        Me.Controls.Add(Me.CheckBox22)
        Me.Controls.Add(Me.Button47)
        Me.Controls.Add(Me.ComboBox16)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.DateTimePicker6)
        Me.Controls.Add(Me.CheckBox23)
        Me.Controls.Add(Me.Button48)
        Me.Controls.Add(Me.Button49)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.DateTimePicker7)
        Me.Controls.Add(Me.Label105)
        Me.Controls.Add(Me.DateTimePicker8)
        Me.Controls.Add(Me.Button51)
        Me.Controls.Add(Me.Button50)
        Me.Controls.Add(Me.Button52)
        Me.Controls.Add(Me.Button53)
        Me.Controls.Add(Me.Button54)
        Me.Controls.Add(PanelGruppo3)
        Me.Controls.Add(Me.Label106)
        Me.Controls.Add(Me.Panel20)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.CheckBox9)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.TextBox33)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.TextBox32)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.PictureBox13)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label67)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.TextBox73)
        Me.Controls.Add(Me.TextBox52)
        Me.Controls.Add(Me.TextBox53)
        Me.Controls.Add(Me.TextBox56)
        Me.Controls.Add(Me.TextBox57)
        Me.Controls.Add(Me.TextBox58)
        Me.Controls.Add(Me.TextBox60)
        Me.Controls.Add(Me.TextBox61)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.TextBox63)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.TextBox64)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.TextBox67)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.TextBox68)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.TextBox69)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.TextBox71)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.TextBox72)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.CheckBox17)
        Me.Controls.Add(Me.CheckBox18)
        Me.Controls.Add(Me.CheckBox19)
        Me.Controls.Add(Me.Label70)
        Me.Controls.Add(Me.PictureBox19)
        Me.Controls.Add(Me.Label71)
        Me.Controls.Add(Me.TextBox55)
        Me.Controls.Add(Me.Label72)
        Me.Controls.Add(Me.TextBox59)
        Me.Controls.Add(Me.Label73)
        Me.Controls.Add(Me.TextBox62)
        Me.Controls.Add(Me.Label74)
        Me.Controls.Add(Me.TextBox65)
        Me.Controls.Add(Me.Label75)
        Me.Controls.Add(Me.TextBox66)
        Me.Controls.Add(Me.Label76)
        Me.Controls.Add(Me.TextBox70)
        Me.Controls.Add(Me.TextBox74)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.TextBox75)
        Me.Controls.Add(Me.Label78)
        Me.Controls.Add(Me.Button39)
        Me.Controls.Add(Me.TextBox76)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.TextBox77)
        Me.Controls.Add(Me.TextBox78)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.TextBox80)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.TextBox81)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.TextBox82)
        Me.Controls.Add(Me.Label83)
        Me.Controls.Add(Me.TextBox83)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.Label86)
        Me.Controls.Add(Me.ComboBox8)
        Me.Controls.Add(Me.Label87)
        Me.Controls.Add(Me.ComboBox9)
        Me.Controls.Add(Me.Label88)
        Me.Controls.Add(Me.ComboBox10)
        Me.Controls.Add(Me.Label89)
        Me.Controls.Add(Me.ComboBox11)
        Me.Controls.Add(Me.TextBox84)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.TextBox85)
        Me.Controls.Add(Me.TextBox86)
        Me.Controls.Add(Me.TextBox87)
        Me.Controls.Add(Me.TextBox88)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.DateTimePicker4)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.Button41)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Label94)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Name = "SchedaCliente"
        Me.Text = "Scheda Cliente"
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
