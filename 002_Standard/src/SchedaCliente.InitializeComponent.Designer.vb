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

        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.Button5s = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.TextBox80 = New System.Windows.Forms.TextBox()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.TextBox81 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.TextBox83 = New System.Windows.Forms.TextBox()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.TextBox89 = New System.Windows.Forms.TextBox()
        Me.TextBox90 = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox79 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.DateTimePicker8 = New System.Windows.Forms.DateTimePicker()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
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
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBox88 = New System.Windows.Forms.TextBox()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox85 = New System.Windows.Forms.TextBox()
        Me.TextBox91 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.TextBox92 = New System.Windows.Forms.TextBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextBox84 = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument3 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument4 = New System.Drawing.Printing.PrintDocument()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TextBox35)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TextBox8)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TextBox51)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.TextBox54)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TextBox34)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.TextBox9)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button4)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(452, 330)
        Me.Panel1.TabIndex = 0
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "DATI CLIENTE"
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Cod. Cliente"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(88, 24)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(70, 20)
        Me.TextBox35.TabIndex = 2
        Me.TextBox35.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Cognome"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(88, 50)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(350, 20)
        Me.TextBox1.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Nome"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(88, 75)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(350, 20)
        Me.TextBox2.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Data Nascita"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(88, 100)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(130, 20)
        Me.DateTimePicker1.TabIndex = 8
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Cod. Fiscale"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(298, 100)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(140, 20)
        Me.TextBox7.TabIndex = 10
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "P. IVA"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(88, 125)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(130, 20)
        Me.TextBox8.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 153)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Città"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(88, 150)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(350, 20)
        Me.TextBox3.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 178)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Via"
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(88, 175)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(250, 20)
        Me.TextBox51.TabIndex = 16
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(345, 178)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "N°"
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(370, 175)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(70, 20)
        Me.TextBox54.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 203)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Telefono"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(88, 200)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(130, 20)
        Me.TextBox5.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(228, 203)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Cellulare"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(298, 200)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(140, 20)
        Me.TextBox6.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 228)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "E-Mail"
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(88, 225)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(350, 20)
        Me.TextBox34.TabIndex = 24
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 253)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Note"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(88, 250)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(350, 40)
        Me.TextBox9.TabIndex = 26
        Me.TextBox9.Multiline = True
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(88, 295)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(170, 28)
        Me.Button2.TabIndex = 27
        Me.Button2.Text = "SALVA DATI CLIENTE"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(268, 295)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(170, 28)
        Me.Button4.TabIndex = 28
        Me.Button4.Text = "NUOVO CLIENTE"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label64)
        Me.Panel5.Controls.Add(Me.TextBox49)
        Me.Panel5.Controls.Add(Me.Button5s)
        Me.Panel5.Location = New System.Drawing.Point(4, 338)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(452, 34)
        Me.Panel5.TabIndex = 1
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(4, 9)
        Me.Label64.Name = "Label64"
        Me.Label64.TabIndex = 0
        Me.Label64.Text = "Tessera Fidelity"
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(110, 6)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(150, 20)
        Me.TextBox49.TabIndex = 1
        Me.TextBox49.ReadOnly = True
        '
        'Button5s
        '
        Me.Button5s.Location = New System.Drawing.Point(270, 4)
        Me.Button5s.Name = "Button5s"
        Me.Button5s.Size = New System.Drawing.Size(170, 24)
        Me.Button5s.TabIndex = 2
        Me.Button5s.Text = "STAMPA TESSERA"
        Me.Button5s.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.CheckBox4)
        Me.Panel2.Controls.Add(Me.CheckBox5)
        Me.Panel2.Controls.Add(Me.CheckBox6)
        Me.Panel2.Controls.Add(Me.CheckBox3)
        Me.Panel2.Controls.Add(Me.CheckBox8)
        Me.Panel2.Controls.Add(Me.CheckBox7)
        Me.Panel2.Controls.Add(Me.Button27)
        Me.Panel2.Controls.Add(Me.Button26)
        Me.Panel2.Location = New System.Drawing.Point(4, 376)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(452, 112)
        Me.Panel2.TabIndex = 2
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(4, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "SITUAZIONE"
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(8, 24)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.TabIndex = 1
        Me.CheckBox4.Text = "Acconti aperti"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.AutoCheck = False
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(150, 24)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.TabIndex = 2
        Me.CheckBox5.Text = "Rate aperte"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.AutoCheck = False
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(290, 24)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.TabIndex = 3
        Me.CheckBox6.Text = "Rate scadute"
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.AutoCheck = False
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(8, 48)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.TabIndex = 4
        Me.CheckBox3.Text = "Ordinazioni aperte"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.AutoCheck = False
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(150, 48)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.TabIndex = 5
        Me.CheckBox8.Text = "Lavorazioni aperte"
        Me.CheckBox8.UseVisualStyleBackColor = True
        Me.CheckBox8.AutoCheck = False
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(290, 48)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.TabIndex = 6
        Me.CheckBox7.Text = "Aggiorna"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(8, 74)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(210, 30)
        Me.Button27.TabIndex = 7
        Me.Button27.Text = "SITUAZIONE PAGAMENTI"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(228, 74)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(210, 30)
        Me.Button26.TabIndex = 8
        Me.Button26.Text = "LAVORAZIONI E ORDINAZIONI"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.CheckBox11)
        Me.Panel3.Controls.Add(Me.Button25)
        Me.Panel3.Controls.Add(Me.Button22)
        Me.Panel3.Controls.Add(Me.Button19)
        Me.Panel3.Controls.Add(Me.Button36)
        Me.Panel3.Controls.Add(Me.Button37)
        Me.Panel3.Controls.Add(Me.Button54)
        Me.Panel3.Controls.Add(Me.Button9)
        Me.Panel3.Controls.Add(Me.Button31)
        Me.Panel3.Controls.Add(Me.Button53)
        Me.Panel3.Controls.Add(Me.Button38)
        Me.Panel3.Location = New System.Drawing.Point(4, 492)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(452, 150)
        Me.Panel3.TabIndex = 3
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "STAMPE E ALTRE FUNZIONI"
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(8, 26)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.TabIndex = 1
        Me.CheckBox11.Text = "Consenso privacy"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.CheckBox11.AutoCheck = False
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(150, 22)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(140, 26)
        Me.Button25.TabIndex = 2
        Me.Button25.Text = "STAMPA PRIVACY"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(298, 22)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(140, 26)
        Me.Button22.TabIndex = 3
        Me.Button22.Text = "STAMPA SCHEDA"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(8, 52)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(140, 26)
        Me.Button19.TabIndex = 4
        Me.Button19.Text = "SCRIVI E-MAIL"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(150, 52)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(140, 26)
        Me.Button36.TabIndex = 5
        Me.Button36.Text = "LETTERA"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(298, 52)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(140, 26)
        Me.Button37.TabIndex = 6
        Me.Button37.Text = "BUSTA LAVORO"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button54
        '
        Me.Button54.Location = New System.Drawing.Point(8, 82)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(140, 26)
        Me.Button54.TabIndex = 7
        Me.Button54.Text = "DOCUMENTI E FIRMA"
        Me.Button54.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(150, 82)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(140, 26)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "IMMAGINI CLIENTE"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(298, 82)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(140, 26)
        Me.Button31.TabIndex = 9
        Me.Button31.Text = "ESAME 21 PUNTI"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button53
        '
        Me.Button53.Location = New System.Drawing.Point(8, 112)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(140, 26)
        Me.Button53.TabIndex = 10
        Me.Button53.Text = "SINCRONIZZA"
        Me.Button53.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(150, 112)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(288, 26)
        Me.Button38.TabIndex = 11
        Me.Button38.Text = "FATTURA"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label68)
        Me.Panel4.Controls.Add(Me.Label71)
        Me.Panel4.Controls.Add(Me.Label72)
        Me.Panel4.Controls.Add(Me.Label73)
        Me.Panel4.Controls.Add(Me.CheckBox14)
        Me.Panel4.Controls.Add(Me.TextBox77)
        Me.Panel4.Controls.Add(Me.TextBox55)
        Me.Panel4.Controls.Add(Me.Label74)
        Me.Panel4.Controls.Add(Me.ComboBox7)
        Me.Panel4.Controls.Add(Me.Label83)
        Me.Panel4.Controls.Add(Me.CheckBox15)
        Me.Panel4.Controls.Add(Me.TextBox78)
        Me.Panel4.Controls.Add(Me.TextBox59)
        Me.Panel4.Controls.Add(Me.Label75)
        Me.Panel4.Controls.Add(Me.ComboBox8)
        Me.Panel4.Controls.Add(Me.Label84)
        Me.Panel4.Controls.Add(Me.CheckBox16)
        Me.Panel4.Controls.Add(Me.TextBox80)
        Me.Panel4.Controls.Add(Me.TextBox62)
        Me.Panel4.Controls.Add(Me.Label76)
        Me.Panel4.Controls.Add(Me.ComboBox9)
        Me.Panel4.Controls.Add(Me.Label85)
        Me.Panel4.Controls.Add(Me.CheckBox17)
        Me.Panel4.Controls.Add(Me.TextBox81)
        Me.Panel4.Controls.Add(Me.TextBox65)
        Me.Panel4.Controls.Add(Me.Label79)
        Me.Panel4.Controls.Add(Me.ComboBox10)
        Me.Panel4.Controls.Add(Me.Label86)
        Me.Panel4.Controls.Add(Me.CheckBox18)
        Me.Panel4.Controls.Add(Me.TextBox82)
        Me.Panel4.Controls.Add(Me.TextBox66)
        Me.Panel4.Controls.Add(Me.Label80)
        Me.Panel4.Controls.Add(Me.ComboBox11)
        Me.Panel4.Controls.Add(Me.Label87)
        Me.Panel4.Controls.Add(Me.CheckBox19)
        Me.Panel4.Controls.Add(Me.TextBox83)
        Me.Panel4.Controls.Add(Me.TextBox70)
        Me.Panel4.Controls.Add(Me.Label81)
        Me.Panel4.Controls.Add(Me.ComboBox12)
        Me.Panel4.Controls.Add(Me.Label88)
        Me.Panel4.Controls.Add(Me.CheckBox20)
        Me.Panel4.Controls.Add(Me.TextBox89)
        Me.Panel4.Controls.Add(Me.TextBox90)
        Me.Panel4.Controls.Add(Me.Label82)
        Me.Panel4.Controls.Add(Me.ComboBox13)
        Me.Panel4.Controls.Add(Me.Label89)
        Me.Panel4.Controls.Add(Me.Label98)
        Me.Panel4.Controls.Add(Me.Label99)
        Me.Panel4.Controls.Add(Me.Label100)
        Me.Panel4.Location = New System.Drawing.Point(4, 646)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(452, 262)
        Me.Panel4.TabIndex = 4
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(4, 3)
        Me.Label68.Name = "Label68"
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "FATTURAZIONE RAPIDA"
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(120, 22)
        Me.Label71.Name = "Label71"
        Me.Label71.TabIndex = 1
        Me.Label71.Text = "Codice"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(245, 22)
        Me.Label72.Name = "Label72"
        Me.Label72.TabIndex = 2
        Me.Label72.Text = "Prezzo (IVA compresa)"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(375, 22)
        Me.Label73.Name = "Label73"
        Me.Label73.TabIndex = 3
        Me.Label73.Text = "IVA"
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(8, 42)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.TabIndex = 4
        Me.CheckBox14.Text = "Montatura"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(120, 40)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(115, 20)
        Me.TextBox77.TabIndex = 5
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(245, 40)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(90, 20)
        Me.TextBox55.TabIndex = 6
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(338, 43)
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 7
        Me.Label74.Text = "€"
        '
        'ComboBox7
        '
        Me.ComboBox7.Location = New System.Drawing.Point(375, 40)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox7.TabIndex = 8
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(428, 43)
        Me.Label83.Name = "Label83"
        Me.Label83.TabIndex = 9
        Me.Label83.Text = "%"
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(8, 68)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.TabIndex = 10
        Me.CheckBox15.Text = "Lente DX"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(120, 66)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(115, 20)
        Me.TextBox78.TabIndex = 11
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(245, 66)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(90, 20)
        Me.TextBox59.TabIndex = 12
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(338, 69)
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 13
        Me.Label75.Text = "€"
        '
        'ComboBox8
        '
        Me.ComboBox8.Location = New System.Drawing.Point(375, 66)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox8.TabIndex = 14
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(428, 69)
        Me.Label84.Name = "Label84"
        Me.Label84.TabIndex = 15
        Me.Label84.Text = "%"
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(8, 94)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.TabIndex = 16
        Me.CheckBox16.Text = "Lente SX"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'TextBox80
        '
        Me.TextBox80.Location = New System.Drawing.Point(120, 92)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.Size = New System.Drawing.Size(115, 20)
        Me.TextBox80.TabIndex = 17
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(245, 92)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(90, 20)
        Me.TextBox62.TabIndex = 18
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(338, 95)
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 19
        Me.Label76.Text = "€"
        '
        'ComboBox9
        '
        Me.ComboBox9.Location = New System.Drawing.Point(375, 92)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox9.TabIndex = 20
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(428, 95)
        Me.Label85.Name = "Label85"
        Me.Label85.TabIndex = 21
        Me.Label85.Text = "%"
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Location = New System.Drawing.Point(8, 120)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.TabIndex = 22
        Me.CheckBox17.Text = "LAC DX"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'TextBox81
        '
        Me.TextBox81.Location = New System.Drawing.Point(120, 118)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(115, 20)
        Me.TextBox81.TabIndex = 23
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(245, 118)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(90, 20)
        Me.TextBox65.TabIndex = 24
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(338, 121)
        Me.Label79.Name = "Label79"
        Me.Label79.TabIndex = 25
        Me.Label79.Text = "€"
        '
        'ComboBox10
        '
        Me.ComboBox10.Location = New System.Drawing.Point(375, 118)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox10.TabIndex = 26
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(428, 121)
        Me.Label86.Name = "Label86"
        Me.Label86.TabIndex = 27
        Me.Label86.Text = "%"
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(8, 146)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.TabIndex = 28
        Me.CheckBox18.Text = "LAC SX"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(120, 144)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(115, 20)
        Me.TextBox82.TabIndex = 29
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(245, 144)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(90, 20)
        Me.TextBox66.TabIndex = 30
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(338, 147)
        Me.Label80.Name = "Label80"
        Me.Label80.TabIndex = 31
        Me.Label80.Text = "€"
        '
        'ComboBox11
        '
        Me.ComboBox11.Location = New System.Drawing.Point(375, 144)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox11.TabIndex = 32
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(428, 147)
        Me.Label87.Name = "Label87"
        Me.Label87.TabIndex = 33
        Me.Label87.Text = "%"
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(8, 172)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.TabIndex = 34
        Me.CheckBox19.Text = "Soluzione LAC"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(120, 170)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(115, 20)
        Me.TextBox83.TabIndex = 35
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(245, 170)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(90, 20)
        Me.TextBox70.TabIndex = 36
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(338, 173)
        Me.Label81.Name = "Label81"
        Me.Label81.TabIndex = 37
        Me.Label81.Text = "€"
        '
        'ComboBox12
        '
        Me.ComboBox12.Location = New System.Drawing.Point(375, 170)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox12.TabIndex = 38
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(428, 173)
        Me.Label88.Name = "Label88"
        Me.Label88.TabIndex = 39
        Me.Label88.Text = "%"
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(8, 198)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.TabIndex = 40
        Me.CheckBox20.Text = "Visita"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'TextBox89
        '
        Me.TextBox89.Location = New System.Drawing.Point(120, 196)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(115, 20)
        Me.TextBox89.TabIndex = 41
        '
        'TextBox90
        '
        Me.TextBox90.Location = New System.Drawing.Point(245, 196)
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.Size = New System.Drawing.Size(90, 20)
        Me.TextBox90.TabIndex = 42
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(338, 199)
        Me.Label82.Name = "Label82"
        Me.Label82.TabIndex = 43
        Me.Label82.Text = "€"
        '
        'ComboBox13
        '
        Me.ComboBox13.Location = New System.Drawing.Point(375, 196)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox13.TabIndex = 44
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(428, 199)
        Me.Label89.Name = "Label89"
        Me.Label89.TabIndex = 45
        Me.Label89.Text = "%"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(8, 226)
        Me.Label98.Name = "Label98"
        Me.Label98.TabIndex = 46
        Me.Label98.Text = "Spuntare le voci da riportare nella fattura."
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(8, 242)
        Me.Label99.Name = "Label99"
        Me.Label99.TabIndex = 47
        Me.Label99.Text = "I prezzi sono IVA compresa."
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(250, 242)
        Me.Label100.Name = "Label100"
        Me.Label100.TabIndex = 48
        Me.Label100.Text = ""
        '
        'PictureBox15
        '
        Me.PictureBox15.Location = New System.Drawing.Point(458, 4)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(5, 904)
        Me.PictureBox15.TabIndex = 5
        Me.PictureBox15.BackColor = System.Drawing.Color.SteelBlue
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Label101)
        Me.Panel20.Controls.Add(Me.ComboBox2)
        Me.Panel20.Controls.Add(Me.Button11)
        Me.Panel20.Controls.Add(Me.Button3)
        Me.Panel20.Controls.Add(Me.Button1)
        Me.Panel20.Controls.Add(Me.Button18)
        Me.Panel20.Controls.Add(Me.Button21)
        Me.Panel20.Controls.Add(Me.Label17)
        Me.Panel20.Controls.Add(Me.TextBox42)
        Me.Panel20.Location = New System.Drawing.Point(466, 4)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(918, 34)
        Me.Panel20.TabIndex = 6
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(4, 9)
        Me.Label101.Name = "Label101"
        Me.Label101.TabIndex = 0
        Me.Label101.Text = "VISITE"
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(60, 5)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox2.TabIndex = 1
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(190, 4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(110, 25)
        Me.Button11.TabIndex = 2
        Me.Button11.Text = "NUOVA VISITA"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(305, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 25)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "SALVA NUOVA VISITA"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Enabled = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(430, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 25)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "SALVA MODIFICHE"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Enabled = False
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(565, 4)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(110, 25)
        Me.Button18.TabIndex = 5
        Me.Button18.Text = "ELIMINA VISITA"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(680, 4)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(110, 25)
        Me.Button21.TabIndex = 6
        Me.Button21.Text = "STAMPA VISITA"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(795, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "N°"
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(820, 5)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(85, 20)
        Me.TextBox42.TabIndex = 8
        Me.TextBox42.ReadOnly = True
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.Label18)
        Me.Panel19.Controls.Add(Me.DateTimePicker5)
        Me.Panel19.Controls.Add(Me.Label19)
        Me.Panel19.Controls.Add(Me.DateTimePicker4)
        Me.Panel19.Controls.Add(Me.CheckBox1)
        Me.Panel19.Controls.Add(Me.Label20)
        Me.Panel19.Controls.Add(Me.TextBox79)
        Me.Panel19.Controls.Add(Me.Label21)
        Me.Panel19.Controls.Add(Me.DataGridView1)
        Me.Panel19.Controls.Add(Me.PictureBox6)
        Me.Panel19.Controls.Add(Me.Label22)
        Me.Panel19.Controls.Add(Me.DataGridView2)
        Me.Panel19.Controls.Add(Me.PictureBox7)
        Me.Panel19.Controls.Add(Me.CheckBox9)
        Me.Panel19.Controls.Add(Me.CheckBox10)
        Me.Panel19.Controls.Add(Me.Panel10)
        Me.Panel19.Controls.Add(Me.CheckBox12)
        Me.Panel19.Controls.Add(Me.CheckBox13)
        Me.Panel19.Controls.Add(Me.Button10)
        Me.Panel19.Controls.Add(Me.Button34)
        Me.Panel19.Controls.Add(Me.Label23)
        Me.Panel19.Controls.Add(Me.TextBox23)
        Me.Panel19.Controls.Add(Me.TextBox24)
        Me.Panel19.Controls.Add(Me.TextBox25)
        Me.Panel19.Controls.Add(Me.Label24)
        Me.Panel19.Controls.Add(Me.TextBox28)
        Me.Panel19.Controls.Add(Me.TextBox27)
        Me.Panel19.Controls.Add(Me.TextBox26)
        Me.Panel19.Controls.Add(Me.Label25)
        Me.Panel19.Controls.Add(Me.TextBox36)
        Me.Panel19.Controls.Add(Me.TextBox37)
        Me.Panel19.Controls.Add(Me.TextBox38)
        Me.Panel19.Controls.Add(Me.Button50)
        Me.Panel19.Controls.Add(Me.Label26)
        Me.Panel19.Controls.Add(Me.TextBox41)
        Me.Panel19.Controls.Add(Me.TextBox40)
        Me.Panel19.Controls.Add(Me.TextBox39)
        Me.Panel19.Controls.Add(Me.Button51)
        Me.Panel19.Controls.Add(Me.Label27)
        Me.Panel19.Controls.Add(Me.TextBox29)
        Me.Panel19.Controls.Add(Me.Label28)
        Me.Panel19.Controls.Add(Me.TextBox30)
        Me.Panel19.Controls.Add(Me.Label29)
        Me.Panel19.Controls.Add(Me.TextBox31)
        Me.Panel19.Controls.Add(Me.CheckBox21)
        Me.Panel19.Controls.Add(Me.Panel9)
        Me.Panel19.Controls.Add(Me.Label30)
        Me.Panel19.Controls.Add(Me.TextBox10)
        Me.Panel19.Controls.Add(Me.TextBox4)
        Me.Panel19.Controls.Add(Me.TextBox45)
        Me.Panel19.Controls.Add(Me.TextBox43)
        Me.Panel19.Controls.Add(Me.TextBox44)
        Me.Panel19.Location = New System.Drawing.Point(466, 40)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(918, 330)
        Me.Panel19.TabIndex = 7
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Enabled = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(4, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Data visita"
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Location = New System.Drawing.Point(72, 5)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker5.TabIndex = 1
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(192, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Prossimo controllo"
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(296, 5)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker4.TabIndex = 3
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(420, 7)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Prescrizione oculista"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(570, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Dottore"
        '
        'TextBox79
        '
        Me.TextBox79.Location = New System.Drawing.Point(620, 5)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(270, 20)
        Me.TextBox79.TabIndex = 6
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(4, 32)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "OCCHIO DESTRO (righe: Lontano, Medio, Vicino)"
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(4, 50)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(282, 94)
        Me.DataGridView1.TabIndex = 8
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.RowHeadersWidth = 30
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ColumnHeadersHeight = 22
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        '
        'Column1
        '
        Me.Column1.Name = "Column1"
        Me.Column1.HeaderText = "Sfera"
        Me.Column1.Width = 50
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.Name = "Column2"
        Me.Column2.HeaderText = "Cilindro"
        Me.Column2.Width = 50
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.Name = "Column3"
        Me.Column3.HeaderText = "Asse"
        Me.Column3.Width = 50
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.Name = "Column4"
        Me.Column4.HeaderText = "Prisma"
        Me.Column4.Width = 50
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.Name = "Column5"
        Me.Column5.HeaderText = "Base"
        Me.Column5.Width = 50
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PictureBox6
        '
        Me.PictureBox6.Location = New System.Drawing.Point(288, 50)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(167, 92)
        Me.PictureBox6.TabIndex = 9
        Me.PictureBox6.BackColor = System.Drawing.Color.White
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.InitialImage = New System.Drawing.Bitmap(167, 92)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(460, 32)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "OCCHIO SINISTRO (righe: Lontano, Medio, Vicino)"
        '
        'DataGridView2
        '
        Me.DataGridView2.Location = New System.Drawing.Point(460, 50)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(282, 94)
        Me.DataGridView2.TabIndex = 11
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.RowHeadersWidth = 30
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView2.ColumnHeadersHeight = 22
        Me.DataGridView2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Sfera"
        Me.DataGridViewTextBoxColumn1.Width = 50
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Cilindro"
        Me.DataGridViewTextBoxColumn2.Width = 50
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Asse"
        Me.DataGridViewTextBoxColumn3.Width = 50
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Prisma"
        Me.DataGridViewTextBoxColumn4.Width = 50
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Base"
        Me.DataGridViewTextBoxColumn5.Width = 50
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PictureBox7
        '
        Me.PictureBox7.Location = New System.Drawing.Point(744, 50)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(167, 92)
        Me.PictureBox7.TabIndex = 12
        Me.PictureBox7.BackColor = System.Drawing.Color.White
        Me.PictureBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox7.InitialImage = New System.Drawing.Bitmap(167, 92)
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(288, 146)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.TabIndex = 13
        Me.CheckBox9.Text = "Asse dal grafico OD"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(744, 146)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.TabIndex = 14
        Me.CheckBox10.Text = "Asse dal grafico OS"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.RadioButton4)
        Me.Panel10.Controls.Add(Me.RadioButton3)
        Me.Panel10.Location = New System.Drawing.Point(4, 146)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(230, 24)
        Me.Panel10.TabIndex = 15
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(2, 2)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Sistema TABO"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(110, 2)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.Text = "Internazionale"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(460, 148)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.TabIndex = 16
        Me.CheckBox12.Text = "Assi uguali"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(560, 148)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.TabIndex = 17
        Me.CheckBox13.Text = "Assi diversi"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(240, 172)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(170, 24)
        Me.Button10.TabIndex = 18
        Me.Button10.Text = "COPIA OD IN OS"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(415, 172)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(100, 24)
        Me.Button34.TabIndex = 19
        Me.Button34.Text = "TRASPOSTA ?"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(4, 205)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Visus OD  L / M / V"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(130, 202)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(45, 20)
        Me.TextBox23.TabIndex = 21
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(180, 202)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(45, 20)
        Me.TextBox24.TabIndex = 22
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(230, 202)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(45, 20)
        Me.TextBox25.TabIndex = 23
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(4, 230)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 24
        Me.Label24.Text = "Visus OS  L / M / V"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(130, 227)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(45, 20)
        Me.TextBox28.TabIndex = 25
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(180, 227)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(45, 20)
        Me.TextBox27.TabIndex = 26
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(230, 227)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(45, 20)
        Me.TextBox26.TabIndex = 27
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(290, 205)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "D.I. OD  L / M / ADD"
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(420, 202)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(45, 20)
        Me.TextBox36.TabIndex = 29
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(470, 202)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(45, 20)
        Me.TextBox37.TabIndex = 30
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(520, 202)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(45, 20)
        Me.TextBox38.TabIndex = 31
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(570, 201)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(90, 23)
        Me.Button50.TabIndex = 32
        Me.Button50.Text = "APPLICA ADD"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(290, 230)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "D.I. OS  L / M / ADD"
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(420, 227)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(45, 20)
        Me.TextBox41.TabIndex = 34
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(470, 227)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(45, 20)
        Me.TextBox40.TabIndex = 35
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(520, 227)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(45, 20)
        Me.TextBox39.TabIndex = 36
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(570, 226)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(90, 23)
        Me.Button51.TabIndex = 37
        Me.Button51.Text = "APPLICA ADD"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(675, 205)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 38
        Me.Label27.Text = "Lang"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(737, 202)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(170, 20)
        Me.TextBox29.TabIndex = 39
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(675, 230)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 40
        Me.Label28.Text = "Ishihara"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(737, 227)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(170, 20)
        Me.TextBox30.TabIndex = 41
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(4, 258)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 42
        Me.Label29.Text = "Convergenza"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(94, 255)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(150, 20)
        Me.TextBox31.TabIndex = 43
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Location = New System.Drawing.Point(290, 257)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.TabIndex = 44
        Me.CheckBox21.Text = "Occhio dominante:"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.RadioButton1)
        Me.Panel9.Controls.Add(Me.RadioButton2)
        Me.Panel9.Location = New System.Drawing.Point(420, 253)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(150, 24)
        Me.Panel9.TabIndex = 45
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(2, 2)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Destro"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(85, 2)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Sinistro"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(4, 283)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 46
        Me.Label30.Text = "Note visita"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(94, 280)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(818, 44)
        Me.TextBox10.TabIndex = 47
        Me.TextBox10.Multiline = True
        Me.TextBox10.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(0, 0)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(10, 20)
        Me.TextBox4.TabIndex = 48
        Me.TextBox4.Visible = False
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(0, 0)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(10, 20)
        Me.TextBox45.TabIndex = 49
        Me.TextBox45.Visible = False
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(0, 0)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(10, 20)
        Me.TextBox43.TabIndex = 50
        Me.TextBox43.Visible = False
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(0, 0)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(10, 20)
        Me.TextBox44.TabIndex = 51
        Me.TextBox44.Visible = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label31)
        Me.Panel6.Controls.Add(Me.ComboBox1)
        Me.Panel6.Controls.Add(Me.Label32)
        Me.Panel6.Controls.Add(Me.DateTimePicker6)
        Me.Panel6.Controls.Add(Me.CheckBox23)
        Me.Panel6.Controls.Add(Me.Button12)
        Me.Panel6.Controls.Add(Me.Button13)
        Me.Panel6.Controls.Add(Me.Button14)
        Me.Panel6.Controls.Add(Me.Label33)
        Me.Panel6.Controls.Add(Me.TextBox19)
        Me.Panel6.Controls.Add(Me.Panel11)
        Me.Panel6.Controls.Add(Me.Panel12)
        Me.Panel6.Controls.Add(Me.Label34)
        Me.Panel6.Controls.Add(Me.TextBox11)
        Me.Panel6.Controls.Add(Me.Label35)
        Me.Panel6.Controls.Add(Me.TextBox12)
        Me.Panel6.Controls.Add(Me.Label36)
        Me.Panel6.Controls.Add(Me.TextBox13)
        Me.Panel6.Controls.Add(Me.Label37)
        Me.Panel6.Controls.Add(Me.TextBox16)
        Me.Panel6.Controls.Add(Me.Label38)
        Me.Panel6.Controls.Add(Me.TextBox14)
        Me.Panel6.Controls.Add(Me.Label39)
        Me.Panel6.Controls.Add(Me.TextBox15)
        Me.Panel6.Controls.Add(Me.Label40)
        Me.Panel6.Controls.Add(Me.TextBox17)
        Me.Panel6.Controls.Add(Me.Label41)
        Me.Panel6.Controls.Add(Me.TextBox20)
        Me.Panel6.Controls.Add(Me.Label42)
        Me.Panel6.Controls.Add(Me.TextBox46)
        Me.Panel6.Controls.Add(Me.Button29)
        Me.Panel6.Controls.Add(Me.Button16)
        Me.Panel6.Controls.Add(Me.Button23)
        Me.Panel6.Controls.Add(Me.Label43)
        Me.Panel6.Controls.Add(Me.ComboBox3)
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Controls.Add(Me.DateTimePicker7)
        Me.Panel6.Controls.Add(Me.Label45)
        Me.Panel6.Controls.Add(Me.TextBox47)
        Me.Panel6.Controls.Add(Me.Button15)
        Me.Panel6.Controls.Add(Me.Button17)
        Me.Panel6.Controls.Add(Me.Button48)
        Me.Panel6.Controls.Add(Me.Label46)
        Me.Panel6.Controls.Add(Me.TextBox21)
        Me.Panel6.Controls.Add(Me.Button8)
        Me.Panel6.Controls.Add(Me.Label47)
        Me.Panel6.Controls.Add(Me.ComboBox4)
        Me.Panel6.Controls.Add(Me.Label48)
        Me.Panel6.Controls.Add(Me.DateTimePicker8)
        Me.Panel6.Controls.Add(Me.Label49)
        Me.Panel6.Controls.Add(Me.TextBox48)
        Me.Panel6.Controls.Add(Me.Button20)
        Me.Panel6.Controls.Add(Me.Button24)
        Me.Panel6.Controls.Add(Me.Button49)
        Me.Panel6.Controls.Add(Me.Label50)
        Me.Panel6.Controls.Add(Me.TextBox32)
        Me.Panel6.Controls.Add(Me.Button28)
        Me.Panel6.Location = New System.Drawing.Point(466, 374)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(918, 262)
        Me.Panel6.TabIndex = 8
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(4, 3)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "OCCHIALI"
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(80, 4)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(258, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Data"
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Location = New System.Drawing.Point(292, 4)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker6.TabIndex = 3
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Location = New System.Drawing.Point(410, 6)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.TabIndex = 4
        Me.CheckBox23.Text = "Venduto"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(480, 3)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(140, 24)
        Me.Button12.TabIndex = 5
        Me.Button12.Text = "NUOVO OCCHIALE"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(625, 3)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(140, 24)
        Me.Button13.TabIndex = 6
        Me.Button13.Text = "SALVA OCCHIALE"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(770, 3)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(140, 24)
        Me.Button14.TabIndex = 7
        Me.Button14.Text = "ELIMINA OCCHIALE"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(4, 36)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 8
        Me.Label33.Text = "Cod. barre"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(69, 33)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(140, 20)
        Me.TextBox19.TabIndex = 9
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.RadioButton5)
        Me.Panel11.Controls.Add(Me.RadioButton6)
        Me.Panel11.Location = New System.Drawing.Point(214, 31)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(200, 24)
        Me.Panel11.TabIndex = 10
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(2, 3)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.TabIndex = 0
        Me.RadioButton5.Text = "Cod. a barre"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(100, 3)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.TabIndex = 1
        Me.RadioButton6.Text = "Cod. interno"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.RadioButton8)
        Me.Panel12.Controls.Add(Me.RadioButton7)
        Me.Panel12.Location = New System.Drawing.Point(420, 31)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(210, 24)
        Me.Panel12.TabIndex = 11
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(2, 3)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.TabIndex = 0
        Me.RadioButton8.Text = "Da magazzino"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(105, 3)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.TabIndex = 1
        Me.RadioButton7.Text = "Da listini"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(4, 63)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 12
        Me.Label34.Text = "Fornitore"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(69, 60)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(140, 20)
        Me.TextBox11.TabIndex = 13
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(214, 63)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 14
        Me.Label35.Text = "Linea"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(264, 60)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(140, 20)
        Me.TextBox12.TabIndex = 15
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(408, 63)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 16
        Me.Label36.Text = "Modello"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(463, 60)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(140, 20)
        Me.TextBox13.TabIndex = 17
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(610, 63)
        Me.Label37.Name = "Label37"
        Me.Label37.TabIndex = 18
        Me.Label37.Text = "Colore"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(655, 60)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(120, 20)
        Me.TextBox16.TabIndex = 19
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(4, 88)
        Me.Label38.Name = "Label38"
        Me.Label38.TabIndex = 20
        Me.Label38.Text = "Calibro"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(69, 85)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(60, 20)
        Me.TextBox14.TabIndex = 21
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(134, 88)
        Me.Label39.Name = "Label39"
        Me.Label39.TabIndex = 22
        Me.Label39.Text = "Ponte"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(179, 85)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(60, 20)
        Me.TextBox15.TabIndex = 23
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(244, 88)
        Me.Label40.Name = "Label40"
        Me.Label40.TabIndex = 24
        Me.Label40.Text = "Asta"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(284, 85)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(60, 20)
        Me.TextBox17.TabIndex = 25
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(350, 88)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 26
        Me.Label41.Text = "Note"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(390, 85)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(420, 20)
        Me.TextBox20.TabIndex = 27
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(4, 113)
        Me.Label42.Name = "Label42"
        Me.Label42.TabIndex = 28
        Me.Label42.Text = "N° occhiale"
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(69, 110)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(60, 20)
        Me.TextBox46.TabIndex = 29
        Me.TextBox46.ReadOnly = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(150, 109)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(180, 24)
        Me.Button29.TabIndex = 30
        Me.Button29.Text = "DETTAGLI MONTATURA"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(335, 109)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(180, 24)
        Me.Button16.TabIndex = 31
        Me.Button16.Text = "CONDIZIONI DI VENDITA"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(520, 109)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(180, 24)
        Me.Button23.TabIndex = 32
        Me.Button23.Text = "CONFORMITÀ 93/42"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(4, 143)
        Me.Label43.Name = "Label43"
        Me.Label43.TabIndex = 33
        Me.Label43.Text = "LENTE DX"
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(70, 140)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox3.TabIndex = 34
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(238, 143)
        Me.Label44.Name = "Label44"
        Me.Label44.TabIndex = 35
        Me.Label44.Text = "Data"
        '
        'DateTimePicker7
        '
        Me.DateTimePicker7.Location = New System.Drawing.Point(272, 140)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker7.TabIndex = 36
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(390, 143)
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 37
        Me.Label45.Text = "N°"
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(412, 140)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(50, 20)
        Me.TextBox47.TabIndex = 38
        Me.TextBox47.ReadOnly = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(470, 139)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(140, 24)
        Me.Button15.TabIndex = 39
        Me.Button15.Text = "NUOVA LENTE DX"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(615, 139)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(140, 24)
        Me.Button17.TabIndex = 40
        Me.Button17.Text = "SALVA LENTE DX"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(760, 139)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(150, 24)
        Me.Button48.TabIndex = 41
        Me.Button48.Text = "ELIMINA LENTE DX"
        Me.Button48.UseVisualStyleBackColor = True
        Me.Button48.Enabled = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(4, 170)
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 42
        Me.Label46.Text = "Note"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(69, 167)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(560, 20)
        Me.TextBox21.TabIndex = 43
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(640, 165)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(270, 24)
        Me.Button8.TabIndex = 44
        Me.Button8.Text = "DETTAGLI LENTE DX"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(4, 201)
        Me.Label47.Name = "Label47"
        Me.Label47.TabIndex = 45
        Me.Label47.Text = "LENTE SX"
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(70, 198)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox4.TabIndex = 46
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(238, 201)
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 47
        Me.Label48.Text = "Data"
        '
        'DateTimePicker8
        '
        Me.DateTimePicker8.Location = New System.Drawing.Point(272, 198)
        Me.DateTimePicker8.Name = "DateTimePicker8"
        Me.DateTimePicker8.Size = New System.Drawing.Size(110, 20)
        Me.DateTimePicker8.TabIndex = 48
        Me.DateTimePicker8.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(390, 201)
        Me.Label49.Name = "Label49"
        Me.Label49.TabIndex = 49
        Me.Label49.Text = "N°"
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(412, 198)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(50, 20)
        Me.TextBox48.TabIndex = 50
        Me.TextBox48.ReadOnly = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(470, 197)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(140, 24)
        Me.Button20.TabIndex = 51
        Me.Button20.Text = "NUOVA LENTE SX"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(615, 197)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(140, 24)
        Me.Button24.TabIndex = 52
        Me.Button24.Text = "SALVA LENTE SX"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(760, 197)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(150, 24)
        Me.Button49.TabIndex = 53
        Me.Button49.Text = "ELIMINA LENTE SX"
        Me.Button49.UseVisualStyleBackColor = True
        Me.Button49.Enabled = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(4, 228)
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 54
        Me.Label50.Text = "Note"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(69, 225)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(560, 20)
        Me.TextBox32.TabIndex = 55
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(640, 223)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(270, 24)
        Me.Button28.TabIndex = 56
        Me.Button28.Text = "DETTAGLI LENTE SX"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label51)
        Me.Panel7.Controls.Add(Me.ComboBox6)
        Me.Panel7.Controls.Add(Me.ComboBox5)
        Me.Panel7.Controls.Add(Me.TextBox50)
        Me.Panel7.Controls.Add(Me.Label52)
        Me.Panel7.Controls.Add(Me.DateTimePicker2)
        Me.Panel7.Controls.Add(Me.Label53)
        Me.Panel7.Controls.Add(Me.DateTimePicker3)
        Me.Panel7.Controls.Add(Me.Button7)
        Me.Panel7.Controls.Add(Me.Button32)
        Me.Panel7.Controls.Add(Me.Button6)
        Me.Panel7.Controls.Add(Me.Button35)
        Me.Panel7.Controls.Add(Me.Label54)
        Me.Panel7.Controls.Add(Me.Label55)
        Me.Panel7.Controls.Add(Me.Label56)
        Me.Panel7.Controls.Add(Me.Label57)
        Me.Panel7.Controls.Add(Me.Label58)
        Me.Panel7.Controls.Add(Me.Label59)
        Me.Panel7.Controls.Add(Me.Label60)
        Me.Panel7.Controls.Add(Me.Label61)
        Me.Panel7.Controls.Add(Me.Label62)
        Me.Panel7.Controls.Add(Me.Label63)
        Me.Panel7.Controls.Add(Me.Label65)
        Me.Panel7.Controls.Add(Me.TextBox88)
        Me.Panel7.Controls.Add(Me.TextBox72)
        Me.Panel7.Controls.Add(Me.TextBox71)
        Me.Panel7.Controls.Add(Me.TextBox69)
        Me.Panel7.Controls.Add(Me.TextBox68)
        Me.Panel7.Controls.Add(Me.TextBox67)
        Me.Panel7.Controls.Add(Me.TextBox64)
        Me.Panel7.Controls.Add(Me.TextBox63)
        Me.Panel7.Controls.Add(Me.TextBox85)
        Me.Panel7.Controls.Add(Me.TextBox91)
        Me.Panel7.Controls.Add(Me.Label66)
        Me.Panel7.Controls.Add(Me.TextBox87)
        Me.Panel7.Controls.Add(Me.TextBox61)
        Me.Panel7.Controls.Add(Me.TextBox60)
        Me.Panel7.Controls.Add(Me.TextBox58)
        Me.Panel7.Controls.Add(Me.TextBox57)
        Me.Panel7.Controls.Add(Me.TextBox56)
        Me.Panel7.Controls.Add(Me.TextBox53)
        Me.Panel7.Controls.Add(Me.TextBox52)
        Me.Panel7.Controls.Add(Me.TextBox86)
        Me.Panel7.Controls.Add(Me.TextBox92)
        Me.Panel7.Controls.Add(Me.Button30)
        Me.Panel7.Controls.Add(Me.Label67)
        Me.Panel7.Controls.Add(Me.TextBox73)
        Me.Panel7.Controls.Add(Me.Button33)
        Me.Panel7.Controls.Add(Me.Button46)
        Me.Panel7.Controls.Add(Me.Button45)
        Me.Panel7.Controls.Add(Me.Button52)
        Me.Panel7.Controls.Add(Me.Label69)
        Me.Panel7.Controls.Add(Me.ComboBox16)
        Me.Panel7.Controls.Add(Me.Label70)
        Me.Panel7.Controls.Add(Me.TextBox84)
        Me.Panel7.Controls.Add(Me.Label77)
        Me.Panel7.Controls.Add(Me.TextBox74)
        Me.Panel7.Controls.Add(Me.Label78)
        Me.Panel7.Controls.Add(Me.TextBox75)
        Me.Panel7.Controls.Add(Me.Button39)
        Me.Panel7.Controls.Add(Me.Button47)
        Me.Panel7.Controls.Add(Me.TextBox76)
        Me.Panel7.Location = New System.Drawing.Point(466, 640)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(918, 210)
        Me.Panel7.TabIndex = 9
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(4, 3)
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 0
        Me.Label51.Text = "LENTI A CONTATTO"
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(120, 4)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(70, 21)
        Me.ComboBox6.TabIndex = 1
        Me.ComboBox6.Enabled = False
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(0, 0)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(10, 21)
        Me.ComboBox5.TabIndex = 2
        Me.ComboBox5.Visible = False
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(0, 0)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(10, 20)
        Me.TextBox50.TabIndex = 3
        Me.TextBox50.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(196, 7)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 4
        Me.Label52.Text = "Acquisto"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(246, 4)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker2.TabIndex = 5
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(352, 7)
        Me.Label53.Name = "Label53"
        Me.Label53.TabIndex = 6
        Me.Label53.Text = "Scadenza"
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Location = New System.Drawing.Point(406, 4)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker3.TabIndex = 7
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(512, 3)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(95, 24)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "NUOVA LAC"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(610, 3)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(110, 24)
        Me.Button32.TabIndex = 9
        Me.Button32.Text = "SALVA NUOVA LAC"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(723, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(95, 24)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "SALVA LAC"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Enabled = False
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(821, 3)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(92, 24)
        Me.Button35.TabIndex = 11
        Me.Button35.Text = "ELIMINA LAC"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(40, 32)
        Me.Label54.Name = "Label54"
        Me.Label54.TabIndex = 12
        Me.Label54.Text = "Cod. barre"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(139, 32)
        Me.Label55.Name = "Label55"
        Me.Label55.TabIndex = 13
        Me.Label55.Text = "Produttore"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(238, 32)
        Me.Label56.Name = "Label56"
        Me.Label56.TabIndex = 14
        Me.Label56.Text = "Modello"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(337, 32)
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 15
        Me.Label57.Text = "Sfera"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(391, 32)
        Me.Label58.Name = "Label58"
        Me.Label58.TabIndex = 16
        Me.Label58.Text = "Cilindro"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(445, 32)
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 17
        Me.Label59.Text = "Asse"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(494, 32)
        Me.Label60.Name = "Label60"
        Me.Label60.TabIndex = 18
        Me.Label60.Text = "R. Base"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(548, 32)
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 19
        Me.Label61.Text = "Diametro"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(602, 32)
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 20
        Me.Label62.Text = "Materiale"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(686, 32)
        Me.Label63.Name = "Label63"
        Me.Label63.TabIndex = 21
        Me.Label63.Text = "ADD"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(4, 51)
        Me.Label65.Name = "Label65"
        Me.Label65.TabIndex = 22
        Me.Label65.Text = "DX"
        '
        'TextBox88
        '
        Me.TextBox88.Location = New System.Drawing.Point(40, 48)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(95, 20)
        Me.TextBox88.TabIndex = 23
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(139, 48)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(95, 20)
        Me.TextBox72.TabIndex = 24
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(238, 48)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(95, 20)
        Me.TextBox71.TabIndex = 25
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(337, 48)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(50, 20)
        Me.TextBox69.TabIndex = 26
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(391, 48)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(50, 20)
        Me.TextBox68.TabIndex = 27
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(445, 48)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(45, 20)
        Me.TextBox67.TabIndex = 28
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(494, 48)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(50, 20)
        Me.TextBox64.TabIndex = 29
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(548, 48)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(50, 20)
        Me.TextBox63.TabIndex = 30
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(602, 48)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(80, 20)
        Me.TextBox85.TabIndex = 31
        '
        'TextBox91
        '
        Me.TextBox91.Location = New System.Drawing.Point(686, 48)
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Size = New System.Drawing.Size(45, 20)
        Me.TextBox91.TabIndex = 32
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(4, 76)
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 33
        Me.Label66.Text = "SX"
        '
        'TextBox87
        '
        Me.TextBox87.Location = New System.Drawing.Point(40, 73)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(95, 20)
        Me.TextBox87.TabIndex = 34
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(139, 73)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(95, 20)
        Me.TextBox61.TabIndex = 35
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(238, 73)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(95, 20)
        Me.TextBox60.TabIndex = 36
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(337, 73)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(50, 20)
        Me.TextBox58.TabIndex = 37
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(391, 73)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(50, 20)
        Me.TextBox57.TabIndex = 38
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(445, 73)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(45, 20)
        Me.TextBox56.TabIndex = 39
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(494, 73)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(50, 20)
        Me.TextBox53.TabIndex = 40
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(548, 73)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(50, 20)
        Me.TextBox52.TabIndex = 41
        '
        'TextBox86
        '
        Me.TextBox86.Location = New System.Drawing.Point(602, 73)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(80, 20)
        Me.TextBox86.TabIndex = 42
        '
        'TextBox92
        '
        Me.TextBox92.Location = New System.Drawing.Point(686, 73)
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.Size = New System.Drawing.Size(45, 20)
        Me.TextBox92.TabIndex = 43
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(739, 47)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(90, 47)
        Me.Button30.TabIndex = 44
        Me.Button30.Text = "COPIA DX IN SX"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(4, 103)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 45
        Me.Label67.Text = "Note"
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(40, 100)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(700, 40)
        Me.TextBox73.TabIndex = 46
        Me.TextBox73.Multiline = True
        Me.TextBox73.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(745, 100)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(60, 40)
        Me.Button33.TabIndex = 47
        Me.Button33.Text = "ZOOM NOTE"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(4, 148)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(150, 26)
        Me.Button46.TabIndex = 48
        Me.Button46.Text = "PROVE LAC"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(160, 148)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(150, 26)
        Me.Button45.TabIndex = 49
        Me.Button45.Text = "STAMPA SCHEDA LAC"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(316, 148)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(170, 26)
        Me.Button52.TabIndex = 50
        Me.Button52.Text = "CONFORMITÀ LAC"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(4, 182)
        Me.Label69.Name = "Label69"
        Me.Label69.TabIndex = 51
        Me.Label69.Text = "Soluzione"
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        '
        'ComboBox16
        '
        Me.ComboBox16.Location = New System.Drawing.Point(70, 179)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(170, 21)
        Me.ComboBox16.TabIndex = 52
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.Items.AddRange(New Object() {"SOLUZIONE PER LAC ", "SOLUZIONE DISINFETTANTE", "LIQUIDO CONSERVAZIONE", "LIQUIDO DETERGENTE", "LIQUIDO RISCIACQUANTE", "ENZIMI"})
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(246, 182)
        Me.Label70.Name = "Label70"
        Me.Label70.TabIndex = 53
        Me.Label70.Text = "Cod. barre"
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(306, 179)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(95, 20)
        Me.TextBox84.TabIndex = 54
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(406, 182)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 55
        Me.Label77.Text = "Prodotto"
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(458, 179)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(130, 20)
        Me.TextBox74.TabIndex = 56
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(594, 182)
        Me.Label78.Name = "Label78"
        Me.Label78.TabIndex = 57
        Me.Label78.Text = "Tipo"
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(626, 179)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(90, 20)
        Me.TextBox75.TabIndex = 58
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(720, 177)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(95, 24)
        Me.Button39.TabIndex = 59
        Me.Button39.Text = "SALVA"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(818, 177)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(95, 24)
        Me.Button47.TabIndex = 60
        Me.Button47.Text = "LIQUIDI LAC"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'TextBox76
        '
        Me.TextBox76.Location = New System.Drawing.Point(0, 0)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(10, 20)
        Me.TextBox76.TabIndex = 61
        Me.TextBox76.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(0, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 10
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(0, 0)
        Me.Button40.Name = "Button40"
        Me.Button40.TabIndex = 11
        Me.Button40.UseVisualStyleBackColor = True
        Me.Button40.Visible = False
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(0, 0)
        Me.Button41.Name = "Button41"
        Me.Button41.TabIndex = 12
        Me.Button41.UseVisualStyleBackColor = True
        Me.Button41.Visible = False
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(0, 0)
        Me.Button42.Name = "Button42"
        Me.Button42.TabIndex = 13
        Me.Button42.UseVisualStyleBackColor = True
        Me.Button42.Visible = False
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(0, 0)
        Me.Button43.Name = "Button43"
        Me.Button43.TabIndex = 14
        Me.Button43.UseVisualStyleBackColor = True
        Me.Button43.Visible = False
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(0, 0)
        Me.Button44.Name = "Button44"
        Me.Button44.TabIndex = 15
        Me.Button44.UseVisualStyleBackColor = True
        Me.Button44.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 16
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Location = New System.Drawing.Point(0, 0)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.TabIndex = 17
        Me.CheckBox22.UseVisualStyleBackColor = True
        Me.CheckBox22.Visible = False
        '
        'ComboBox14
        '
        Me.ComboBox14.Location = New System.Drawing.Point(0, 0)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.TabIndex = 18
        Me.ComboBox14.Visible = False
        '
        'ComboBox15
        '
        Me.ComboBox15.Location = New System.Drawing.Point(0, 0)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.TabIndex = 19
        Me.ComboBox15.Visible = False
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(0, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.TabIndex = 20
        Me.Label90.Visible = False
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(0, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.TabIndex = 21
        Me.Label91.Visible = False
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(0, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.TabIndex = 22
        Me.Label92.Visible = False
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(0, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.TabIndex = 23
        Me.Label93.Visible = False
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(0, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.TabIndex = 24
        Me.Label94.Visible = False
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(0, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.TabIndex = 25
        Me.Label95.Visible = False
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(0, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.TabIndex = 26
        Me.Label96.Visible = False
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(0, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.TabIndex = 27
        Me.Label97.Visible = False
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(0, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.TabIndex = 28
        Me.Label102.Visible = False
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(0, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.TabIndex = 29
        Me.Label103.Visible = False
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(0, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.TabIndex = 30
        Me.Label104.Visible = False
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(0, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.TabIndex = 31
        Me.Label105.Visible = False
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(0, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.TabIndex = 32
        Me.Label106.Visible = False
        '
        'Panel8
        '
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.TabIndex = 33
        Me.Panel8.Visible = False
        '
        'Panel13
        '
        Me.Panel13.Location = New System.Drawing.Point(0, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.TabIndex = 34
        Me.Panel13.Visible = False
        '
        'Panel14
        '
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.TabIndex = 35
        Me.Panel14.Visible = False
        '
        'Panel15
        '
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.TabIndex = 36
        Me.Panel15.Visible = False
        '
        'Panel16
        '
        Me.Panel16.Location = New System.Drawing.Point(0, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.TabIndex = 37
        Me.Panel16.Visible = False
        '
        'Panel17
        '
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.TabIndex = 38
        Me.Panel17.Visible = False
        '
        'Panel18
        '
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.TabIndex = 39
        Me.Panel18.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabIndex = 41
        Me.PictureBox2.Visible = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.TabIndex = 42
        Me.PictureBox8.Visible = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.TabIndex = 43
        Me.PictureBox9.Visible = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.TabIndex = 44
        Me.PictureBox10.Visible = False
        '
        'PictureBox11
        '
        Me.PictureBox11.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.TabIndex = 45
        Me.PictureBox11.Visible = False
        '
        'PictureBox12
        '
        Me.PictureBox12.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.TabIndex = 46
        Me.PictureBox12.Visible = False
        '
        'PictureBox13
        '
        Me.PictureBox13.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.TabIndex = 47
        Me.PictureBox13.Visible = False
        '
        'PictureBox16
        '
        Me.PictureBox16.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.TabIndex = 48
        Me.PictureBox16.Visible = False
        '
        'PictureBox19
        '
        Me.PictureBox19.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.TabIndex = 49
        Me.PictureBox19.Visible = False
        '
        'PrintDocument1
        '
        '
        'PrintDocument2
        '
        '
        'PrintDocument3
        '
        '
        'PrintDocument4
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(0, 0)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.TabIndex = 50
        Me.TextBox18.Visible = False
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(0, 0)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.TabIndex = 51
        Me.TextBox22.Visible = False
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(0, 0)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.TabIndex = 52
        Me.TextBox33.Visible = False
        '
        'SchedaCliente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1390, 912)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.PictureBox15)
        Me.Controls.Add(Me.Panel20)
        Me.Controls.Add(Me.Panel19)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.Button41)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox22)
        Me.Controls.Add(Me.ComboBox14)
        Me.Controls.Add(Me.ComboBox15)
        Me.Controls.Add(Me.Label90)
        Me.Controls.Add(Me.Label91)
        Me.Controls.Add(Me.Label92)
        Me.Controls.Add(Me.Label93)
        Me.Controls.Add(Me.Label94)
        Me.Controls.Add(Me.Label95)
        Me.Controls.Add(Me.Label96)
        Me.Controls.Add(Me.Label97)
        Me.Controls.Add(Me.Label102)
        Me.Controls.Add(Me.Label103)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.Label105)
        Me.Controls.Add(Me.Label106)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.Panel18)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.PictureBox9)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox11)
        Me.Controls.Add(Me.PictureBox12)
        Me.Controls.Add(Me.PictureBox13)
        Me.Controls.Add(Me.PictureBox16)
        Me.Controls.Add(Me.PictureBox19)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox33)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "SchedaCliente"
        Me.Text = "Scheda Cliente"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
