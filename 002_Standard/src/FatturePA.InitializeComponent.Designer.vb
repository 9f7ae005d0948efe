<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FatturePA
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
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl6 = New System.Windows.Forms.TabControl()
        Me.TabPage28 = New System.Windows.Forms.TabPage()
        Me.Panel115 = New System.Windows.Forms.Panel()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox172 = New System.Windows.Forms.TextBox()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Panel62 = New System.Windows.Forms.Panel()
        Me.Panel64 = New System.Windows.Forms.Panel()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Panel63 = New System.Windows.Forms.Panel()
        Me.TextBox72 = New System.Windows.Forms.TextBox()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.TextBox208 = New System.Windows.Forms.TextBox()
        Me.Label249 = New System.Windows.Forms.Label()
        Me.Label248 = New System.Windows.Forms.Label()
        Me.DataGridView20 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn97 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column60 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn98 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.TabControl9 = New System.Windows.Forms.TabControl()
        Me.TabPage43 = New System.Windows.Forms.TabPage()
        Me.TabControl10 = New System.Windows.Forms.TabControl()
        Me.TabPage49 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column92 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.DataGridView5 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage46 = New System.Windows.Forms.TabPage()
        Me.TabControl5 = New System.Windows.Forms.TabControl()
        Me.TabPage24 = New System.Windows.Forms.TabPage()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column67 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column68 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column55 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column56 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column69 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column70 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column61 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column62 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column65 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column66 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column63 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column64 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage25 = New System.Windows.Forms.TabPage()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn73 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn74 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn77 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage34 = New System.Windows.Forms.TabPage()
        Me.DataGridView16 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn78 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn79 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column57 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn80 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn81 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn82 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage35 = New System.Windows.Forms.TabPage()
        Me.DataGridView18 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn88 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn89 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn90 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn91 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn92 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column58 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn93 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage44 = New System.Windows.Forms.TabPage()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.DataGridView7 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.DataGridView8 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage17 = New System.Windows.Forms.TabPage()
        Me.DataGridView9 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage18 = New System.Windows.Forms.TabPage()
        Me.DataGridView10 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn46 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage19 = New System.Windows.Forms.TabPage()
        Me.DataGridView11 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn53 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn54 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn55 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn56 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn57 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn58 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage20 = New System.Windows.Forms.TabPage()
        Me.DataGridView12 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn59 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn60 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn61 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.DataGridView19 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn94 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn95 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column59 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn96 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage45 = New System.Windows.Forms.TabPage()
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.TabPage21 = New System.Windows.Forms.TabPage()
        Me.DataGridView13 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn62 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn63 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn64 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn66 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn67 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage22 = New System.Windows.Forms.TabPage()
        Me.DataGridView14 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn65 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn68 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn69 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column40 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column42 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column44 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column45 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column46 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column49 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column51 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn72 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage23 = New System.Windows.Forms.TabPage()
        Me.DataGridView15 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn70 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn71 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column52 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn76 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage47 = New System.Windows.Forms.TabPage()
        Me.DataGridView21 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn99 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn100 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn101 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn102 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column71 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column72 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column73 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column74 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column76 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column77 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column78 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column79 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column80 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column81 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column82 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column83 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column84 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column85 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column86 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column87 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column88 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column89 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column90 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage48 = New System.Windows.Forms.TabPage()
        Me.DataGridView22 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn103 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn104 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn105 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn106 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn107 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn108 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn109 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel113 = New System.Windows.Forms.Panel()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox147 = New System.Windows.Forms.TextBox()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.ComboBox66 = New System.Windows.Forms.ComboBox()
        Me.Label406 = New System.Windows.Forms.Label()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.TextBox340 = New System.Windows.Forms.TextBox()
        Me.Label407 = New System.Windows.Forms.Label()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column91 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.TextBox176 = New System.Windows.Forms.TextBox()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.Label205 = New System.Windows.Forms.Label()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.TabControl8 = New System.Windows.Forms.TabControl()
        Me.TabPage32 = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.ComboBox67 = New System.Windows.Forms.ComboBox()
        Me.CheckBox50 = New System.Windows.Forms.CheckBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel108 = New System.Windows.Forms.Panel()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.ComboBox61 = New System.Windows.Forms.ComboBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TextBox116 = New System.Windows.Forms.TextBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.TextBox174 = New System.Windows.Forms.TextBox()
        Me.TextBox173 = New System.Windows.Forms.TextBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ComboBox68 = New System.Windows.Forms.ComboBox()
        Me.CheckBox51 = New System.Windows.Forms.CheckBox()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.TextBox175 = New System.Windows.Forms.TextBox()
        Me.ComboBox10 = New System.Windows.Forms.ComboBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.TextBox67 = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.TextBox68 = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.TextBox69 = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.TextBox70 = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TextBox71 = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.TabPage33 = New System.Windows.Forms.TabPage()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox88 = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.TextBox89 = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.ComboBox18 = New System.Windows.Forms.ComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.TextBox339 = New System.Windows.Forms.TextBox()
        Me.TextBox75 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.TextBox78 = New System.Windows.Forms.TextBox()
        Me.ComboBox14 = New System.Windows.Forms.ComboBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.TextBox77 = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.TextBox76 = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.TextBox104 = New System.Windows.Forms.TextBox()
        Me.TextBox92 = New System.Windows.Forms.TextBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextBox87 = New System.Windows.Forms.TextBox()
        Me.TextBox91 = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.TextBox122 = New System.Windows.Forms.TextBox()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.TextBox79 = New System.Windows.Forms.TextBox()
        Me.TextBox90 = New System.Windows.Forms.TextBox()
        Me.TextBox80 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.TextBox73 = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.TextBox74 = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.TextBox85 = New System.Windows.Forms.TextBox()
        Me.ComboBox62 = New System.Windows.Forms.ComboBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.TextBox86 = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.ComboBox15 = New System.Windows.Forms.ComboBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.TextBox84 = New System.Windows.Forms.TextBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.TextBox81 = New System.Windows.Forms.TextBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.TextBox82 = New System.Windows.Forms.TextBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.TextBox83 = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.ComboBox16 = New System.Windows.Forms.ComboBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.ComboBox27 = New System.Windows.Forms.ComboBox()
        Me.Label200 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox163 = New System.Windows.Forms.TextBox()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.TextBox164 = New System.Windows.Forms.TextBox()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.ComboBox21 = New System.Windows.Forms.ComboBox()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.ComboBox26 = New System.Windows.Forms.ComboBox()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.TextBox155 = New System.Windows.Forms.TextBox()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.ComboBox20 = New System.Windows.Forms.ComboBox()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox28 = New System.Windows.Forms.ComboBox()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.TextBox171 = New System.Windows.Forms.TextBox()
        Me.Label195 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.TextBox169 = New System.Windows.Forms.TextBox()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.TextBox170 = New System.Windows.Forms.TextBox()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.ComboBox23 = New System.Windows.Forms.ComboBox()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.TextBox168 = New System.Windows.Forms.TextBox()
        Me.ComboBox63 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.TextBox183 = New System.Windows.Forms.TextBox()
        Me.Label216 = New System.Windows.Forms.Label()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.ComboBox29 = New System.Windows.Forms.ComboBox()
        Me.TextBox182 = New System.Windows.Forms.TextBox()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.TextBox181 = New System.Windows.Forms.TextBox()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.TextBox180 = New System.Windows.Forms.TextBox()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.TextBox178 = New System.Windows.Forms.TextBox()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.TextBox179 = New System.Windows.Forms.TextBox()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.TextBox177 = New System.Windows.Forms.TextBox()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.TextBox167 = New System.Windows.Forms.TextBox()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.TextBox160 = New System.Windows.Forms.TextBox()
        Me.TextBox161 = New System.Windows.Forms.TextBox()
        Me.TextBox159 = New System.Windows.Forms.TextBox()
        Me.TextBox110 = New System.Windows.Forms.TextBox()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.ComboBox19 = New System.Windows.Forms.ComboBox()
        Me.TextBox162 = New System.Windows.Forms.TextBox()
        Me.ComboBox22 = New System.Windows.Forms.ComboBox()
        Me.TextBox158 = New System.Windows.Forms.TextBox()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.TextBox166 = New System.Windows.Forms.TextBox()
        Me.TextBox157 = New System.Windows.Forms.TextBox()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.TextBox156 = New System.Windows.Forms.TextBox()
        Me.TextBox165 = New System.Windows.Forms.TextBox()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBox123 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.DateTimePicker10 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox59 = New System.Windows.Forms.ComboBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TextBox117 = New System.Windows.Forms.TextBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.TextBox118 = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.TextBox119 = New System.Windows.Forms.TextBox()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.TextBox120 = New System.Windows.Forms.TextBox()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.TextBox121 = New System.Windows.Forms.TextBox()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.DateTimePicker11 = New System.Windows.Forms.DateTimePicker()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.TextBox185 = New System.Windows.Forms.TextBox()
        Me.Label218 = New System.Windows.Forms.Label()
        Me.TextBox187 = New System.Windows.Forms.TextBox()
        Me.Label220 = New System.Windows.Forms.Label()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.DateTimePicker8 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox60 = New System.Windows.Forms.ComboBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TextBox105 = New System.Windows.Forms.TextBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.TextBox106 = New System.Windows.Forms.TextBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.TextBox107 = New System.Windows.Forms.TextBox()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.TextBox108 = New System.Windows.Forms.TextBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.TextBox109 = New System.Windows.Forms.TextBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.DateTimePicker9 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox57 = New System.Windows.Forms.ComboBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TextBox111 = New System.Windows.Forms.TextBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.TextBox112 = New System.Windows.Forms.TextBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.TextBox113 = New System.Windows.Forms.TextBox()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.TextBox114 = New System.Windows.Forms.TextBox()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.TextBox115 = New System.Windows.Forms.TextBox()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.DateTimePicker7 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox58 = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox99 = New System.Windows.Forms.TextBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.TextBox100 = New System.Windows.Forms.TextBox()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.TextBox101 = New System.Windows.Forms.TextBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.TextBox102 = New System.Windows.Forms.TextBox()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.TextBox103 = New System.Windows.Forms.TextBox()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox56 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox98 = New System.Windows.Forms.TextBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.TextBox97 = New System.Windows.Forms.TextBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.TextBox96 = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.TextBox95 = New System.Windows.Forms.TextBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.TextBox94 = New System.Windows.Forms.TextBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.DateTimePicker13 = New System.Windows.Forms.DateTimePicker()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.TextBox154 = New System.Windows.Forms.TextBox()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.TextBox153 = New System.Windows.Forms.TextBox()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.TextBox126 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox128 = New System.Windows.Forms.TextBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.TextBox130 = New System.Windows.Forms.TextBox()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.TextBox131 = New System.Windows.Forms.TextBox()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.TextBox132 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.TextBox133 = New System.Windows.Forms.TextBox()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.TextBox134 = New System.Windows.Forms.TextBox()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.TextBox124 = New System.Windows.Forms.TextBox()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.ComboBox17 = New System.Windows.Forms.ComboBox()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.TextBox135 = New System.Windows.Forms.TextBox()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.TextBox136 = New System.Windows.Forms.TextBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.DateTimePicker12 = New System.Windows.Forms.DateTimePicker()
        Me.ComboBox64 = New System.Windows.Forms.ComboBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TextBox127 = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.TextBox129 = New System.Windows.Forms.TextBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.DateTimePicker16 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker15 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker14 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox49 = New System.Windows.Forms.CheckBox()
        Me.Panel109 = New System.Windows.Forms.Panel()
        Me.ComboBox65 = New System.Windows.Forms.ComboBox()
        Me.TextBox151 = New System.Windows.Forms.TextBox()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.TextBox152 = New System.Windows.Forms.TextBox()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.TextBox150 = New System.Windows.Forms.TextBox()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.TextBox149 = New System.Windows.Forms.TextBox()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.TextBox148 = New System.Windows.Forms.TextBox()
        Me.TextBox145 = New System.Windows.Forms.TextBox()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.ComboBox25 = New System.Windows.Forms.ComboBox()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.TextBox142 = New System.Windows.Forms.TextBox()
        Me.TextBox146 = New System.Windows.Forms.TextBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.TextBox141 = New System.Windows.Forms.TextBox()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.TextBox140 = New System.Windows.Forms.TextBox()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.TextBox139 = New System.Windows.Forms.TextBox()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.TextBox138 = New System.Windows.Forms.TextBox()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.TextBox144 = New System.Windows.Forms.TextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.TextBox137 = New System.Windows.Forms.TextBox()
        Me.TextBox143 = New System.Windows.Forms.TextBox()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.Panel110 = New System.Windows.Forms.Panel()
        Me.TextBox191 = New System.Windows.Forms.TextBox()
        Me.Label228 = New System.Windows.Forms.Label()
        Me.Label229 = New System.Windows.Forms.Label()
        Me.TextBox192 = New System.Windows.Forms.TextBox()
        Me.Label230 = New System.Windows.Forms.Label()
        Me.TextBox193 = New System.Windows.Forms.TextBox()
        Me.Label231 = New System.Windows.Forms.Label()
        Me.TextBox194 = New System.Windows.Forms.TextBox()
        Me.DateTimePicker18 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker17 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox199 = New System.Windows.Forms.TextBox()
        Me.Label236 = New System.Windows.Forms.Label()
        Me.TextBox125 = New System.Windows.Forms.TextBox()
        Me.TextBox198 = New System.Windows.Forms.TextBox()
        Me.Label235 = New System.Windows.Forms.Label()
        Me.TextBox197 = New System.Windows.Forms.TextBox()
        Me.Label234 = New System.Windows.Forms.Label()
        Me.TextBox196 = New System.Windows.Forms.TextBox()
        Me.Label233 = New System.Windows.Forms.Label()
        Me.TextBox195 = New System.Windows.Forms.TextBox()
        Me.Label232 = New System.Windows.Forms.Label()
        Me.TextBox93 = New System.Windows.Forms.TextBox()
        Me.Label227 = New System.Windows.Forms.Label()
        Me.TextBox190 = New System.Windows.Forms.TextBox()
        Me.TextBox189 = New System.Windows.Forms.TextBox()
        Me.Label226 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label225 = New System.Windows.Forms.Label()
        Me.TextBox186 = New System.Windows.Forms.TextBox()
        Me.Label224 = New System.Windows.Forms.Label()
        Me.ComboBox31 = New System.Windows.Forms.ComboBox()
        Me.TextBox188 = New System.Windows.Forms.TextBox()
        Me.Label223 = New System.Windows.Forms.Label()
        Me.Label222 = New System.Windows.Forms.Label()
        Me.TextBox184 = New System.Windows.Forms.TextBox()
        Me.Label221 = New System.Windows.Forms.Label()
        Me.Label219 = New System.Windows.Forms.Label()
        Me.ComboBox30 = New System.Windows.Forms.ComboBox()
        Me.Label217 = New System.Windows.Forms.Label()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.DateTimePicker20 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker19 = New System.Windows.Forms.DateTimePicker()
        Me.TextBox204 = New System.Windows.Forms.TextBox()
        Me.Label241 = New System.Windows.Forms.Label()
        Me.TextBox203 = New System.Windows.Forms.TextBox()
        Me.Label240 = New System.Windows.Forms.Label()
        Me.TextBox202 = New System.Windows.Forms.TextBox()
        Me.Label239 = New System.Windows.Forms.Label()
        Me.TextBox201 = New System.Windows.Forms.TextBox()
        Me.Label238 = New System.Windows.Forms.Label()
        Me.TextBox200 = New System.Windows.Forms.TextBox()
        Me.Label237 = New System.Windows.Forms.Label()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.Panel111 = New System.Windows.Forms.Panel()
        Me.TextBox205 = New System.Windows.Forms.TextBox()
        Me.Label242 = New System.Windows.Forms.Label()
        Me.Label243 = New System.Windows.Forms.Label()
        Me.TextBox206 = New System.Windows.Forms.TextBox()
        Me.ComboBox32 = New System.Windows.Forms.ComboBox()
        Me.Label245 = New System.Windows.Forms.Label()
        Me.Label244 = New System.Windows.Forms.Label()
        Me.ComboBox33 = New System.Windows.Forms.ComboBox()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.TextBox207 = New System.Windows.Forms.TextBox()
        Me.Label246 = New System.Windows.Forms.Label()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.ComboBox24 = New System.Windows.Forms.ComboBox()
        Me.TabPage42 = New System.Windows.Forms.TabPage()
        Me.Panel118 = New System.Windows.Forms.Panel()
        Me.Label420 = New System.Windows.Forms.Label()
        Me.Label419 = New System.Windows.Forms.Label()
        Me.Label418 = New System.Windows.Forms.Label()
        Me.TextBox352 = New System.Windows.Forms.TextBox()
        Me.TextBox351 = New System.Windows.Forms.TextBox()
        Me.TextBox350 = New System.Windows.Forms.TextBox()
        Me.Label417 = New System.Windows.Forms.Label()
        Me.Panel117 = New System.Windows.Forms.Panel()
        Me.Label416 = New System.Windows.Forms.Label()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.TabPage29 = New System.Windows.Forms.TabPage()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Panel116 = New System.Windows.Forms.Panel()
        Me.TextBox346 = New System.Windows.Forms.TextBox()
        Me.TextBox345 = New System.Windows.Forms.TextBox()
        Me.TextBox344 = New System.Windows.Forms.TextBox()
        Me.Label412 = New System.Windows.Forms.Label()
        Me.Label411 = New System.Windows.Forms.Label()
        Me.Label410 = New System.Windows.Forms.Label()
        Me.Label409 = New System.Windows.Forms.Label()
        Me.Panel112 = New System.Windows.Forms.Panel()
        Me.Label415 = New System.Windows.Forms.Label()
        Me.TextBox349 = New System.Windows.Forms.TextBox()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Label414 = New System.Windows.Forms.Label()
        Me.TextBox348 = New System.Windows.Forms.TextBox()
        Me.Label413 = New System.Windows.Forms.Label()
        Me.TextBox347 = New System.Windows.Forms.TextBox()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.CheckBox54 = New System.Windows.Forms.CheckBox()
        Me.Label405 = New System.Windows.Forms.Label()
        Me.TextBox343 = New System.Windows.Forms.TextBox()
        Me.Label404 = New System.Windows.Forms.Label()
        Me.TextBox342 = New System.Windows.Forms.TextBox()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.Label403 = New System.Windows.Forms.Label()
        Me.TextBox341 = New System.Windows.Forms.TextBox()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Panel114 = New System.Windows.Forms.Panel()
        Me.Label247 = New System.Windows.Forms.Label()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.Label408 = New System.Windows.Forms.Label()
        Me.CheckBox53 = New System.Windows.Forms.CheckBox()
        Me.ComboBox69 = New System.Windows.Forms.ComboBox()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.ComboBox70 = New System.Windows.Forms.ComboBox()
        Me.CheckBox52 = New System.Windows.Forms.CheckBox()
        Me.DataGridView23 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn110 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn111 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column93 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column94 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column95 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column101 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column96 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column97 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column98 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column102 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column99 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column100 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column103 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column104 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column105 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column106 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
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
        Me.Button74 = New System.Windows.Forms.Button()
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
        Me.CheckBox29 = New System.Windows.Forms.CheckBox()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.CheckBox38 = New System.Windows.Forms.CheckBox()
        Me.CheckBox39 = New System.Windows.Forms.CheckBox()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.CheckBox41 = New System.Windows.Forms.CheckBox()
        Me.CheckBox42 = New System.Windows.Forms.CheckBox()
        Me.CheckBox43 = New System.Windows.Forms.CheckBox()
        Me.CheckBox44 = New System.Windows.Forms.CheckBox()
        Me.CheckBox45 = New System.Windows.Forms.CheckBox()
        Me.CheckBox46 = New System.Windows.Forms.CheckBox()
        Me.CheckBox47 = New System.Windows.Forms.CheckBox()
        Me.CheckBox48 = New System.Windows.Forms.CheckBox()
        Me.CheckBox55 = New System.Windows.Forms.CheckBox()
        Me.CheckBox56 = New System.Windows.Forms.CheckBox()
        Me.CheckBox57 = New System.Windows.Forms.CheckBox()
        Me.CheckBox58 = New System.Windows.Forms.CheckBox()
        Me.CheckBox59 = New System.Windows.Forms.CheckBox()
        Me.CheckBox60 = New System.Windows.Forms.CheckBox()
        Me.CheckBox61 = New System.Windows.Forms.CheckBox()
        Me.CheckBox62 = New System.Windows.Forms.CheckBox()
        Me.CheckBox63 = New System.Windows.Forms.CheckBox()
        Me.CheckBox64 = New System.Windows.Forms.CheckBox()
        Me.CheckBox65 = New System.Windows.Forms.CheckBox()
        Me.CheckBox66 = New System.Windows.Forms.CheckBox()
        Me.CheckBox67 = New System.Windows.Forms.CheckBox()
        Me.CheckBox68 = New System.Windows.Forms.CheckBox()
        Me.CheckBox69 = New System.Windows.Forms.CheckBox()
        Me.CheckBox70 = New System.Windows.Forms.CheckBox()
        Me.CheckBox71 = New System.Windows.Forms.CheckBox()
        Me.CheckBox72 = New System.Windows.Forms.CheckBox()
        Me.Column107 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column108 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column109 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column110 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column111 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column112 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboBox34 = New System.Windows.Forms.ComboBox()
        Me.ComboBox35 = New System.Windows.Forms.ComboBox()
        Me.ComboBox36 = New System.Windows.Forms.ComboBox()
        Me.ComboBox37 = New System.Windows.Forms.ComboBox()
        Me.ComboBox38 = New System.Windows.Forms.ComboBox()
        Me.ComboBox39 = New System.Windows.Forms.ComboBox()
        Me.ComboBox40 = New System.Windows.Forms.ComboBox()
        Me.ComboBox41 = New System.Windows.Forms.ComboBox()
        Me.ComboBox42 = New System.Windows.Forms.ComboBox()
        Me.ComboBox43 = New System.Windows.Forms.ComboBox()
        Me.ComboBox44 = New System.Windows.Forms.ComboBox()
        Me.ComboBox45 = New System.Windows.Forms.ComboBox()
        Me.ComboBox46 = New System.Windows.Forms.ComboBox()
        Me.ComboBox47 = New System.Windows.Forms.ComboBox()
        Me.ComboBox48 = New System.Windows.Forms.ComboBox()
        Me.ComboBox49 = New System.Windows.Forms.ComboBox()
        Me.ComboBox50 = New System.Windows.Forms.ComboBox()
        Me.ComboBox51 = New System.Windows.Forms.ComboBox()
        Me.ComboBox52 = New System.Windows.Forms.ComboBox()
        Me.ComboBox53 = New System.Windows.Forms.ComboBox()
        Me.ComboBox54 = New System.Windows.Forms.ComboBox()
        Me.ComboBox55 = New System.Windows.Forms.ComboBox()
        Me.ComboBox71 = New System.Windows.Forms.ComboBox()
        Me.DataGridView24 = New System.Windows.Forms.DataGridView()
        Me.DataGridView25 = New System.Windows.Forms.DataGridView()
        Me.DataGridView26 = New System.Windows.Forms.DataGridView()
        Me.DataGridView27 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn112 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn113 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn114 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn115 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn116 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn117 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn118 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn119 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn120 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn121 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn122 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateTimePicker21 = New System.Windows.Forms.DateTimePicker()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog3 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label250 = New System.Windows.Forms.Label()
        Me.Label251 = New System.Windows.Forms.Label()
        Me.Label252 = New System.Windows.Forms.Label()
        Me.Label253 = New System.Windows.Forms.Label()
        Me.Label254 = New System.Windows.Forms.Label()
        Me.Label255 = New System.Windows.Forms.Label()
        Me.Label256 = New System.Windows.Forms.Label()
        Me.Label257 = New System.Windows.Forms.Label()
        Me.Label258 = New System.Windows.Forms.Label()
        Me.Label259 = New System.Windows.Forms.Label()
        Me.Label260 = New System.Windows.Forms.Label()
        Me.Label261 = New System.Windows.Forms.Label()
        Me.Label262 = New System.Windows.Forms.Label()
        Me.Label263 = New System.Windows.Forms.Label()
        Me.Label264 = New System.Windows.Forms.Label()
        Me.Label265 = New System.Windows.Forms.Label()
        Me.Label266 = New System.Windows.Forms.Label()
        Me.Label267 = New System.Windows.Forms.Label()
        Me.Label268 = New System.Windows.Forms.Label()
        Me.Label269 = New System.Windows.Forms.Label()
        Me.Label270 = New System.Windows.Forms.Label()
        Me.Label271 = New System.Windows.Forms.Label()
        Me.Label272 = New System.Windows.Forms.Label()
        Me.Label273 = New System.Windows.Forms.Label()
        Me.Label274 = New System.Windows.Forms.Label()
        Me.Label275 = New System.Windows.Forms.Label()
        Me.Label276 = New System.Windows.Forms.Label()
        Me.Label277 = New System.Windows.Forms.Label()
        Me.Label278 = New System.Windows.Forms.Label()
        Me.Label279 = New System.Windows.Forms.Label()
        Me.Label280 = New System.Windows.Forms.Label()
        Me.Label281 = New System.Windows.Forms.Label()
        Me.Label282 = New System.Windows.Forms.Label()
        Me.Label283 = New System.Windows.Forms.Label()
        Me.Label284 = New System.Windows.Forms.Label()
        Me.Label285 = New System.Windows.Forms.Label()
        Me.Label286 = New System.Windows.Forms.Label()
        Me.Label287 = New System.Windows.Forms.Label()
        Me.Label288 = New System.Windows.Forms.Label()
        Me.Label289 = New System.Windows.Forms.Label()
        Me.Label290 = New System.Windows.Forms.Label()
        Me.Label291 = New System.Windows.Forms.Label()
        Me.Label292 = New System.Windows.Forms.Label()
        Me.Label293 = New System.Windows.Forms.Label()
        Me.Label294 = New System.Windows.Forms.Label()
        Me.Label295 = New System.Windows.Forms.Label()
        Me.Label296 = New System.Windows.Forms.Label()
        Me.Label297 = New System.Windows.Forms.Label()
        Me.Label298 = New System.Windows.Forms.Label()
        Me.Label299 = New System.Windows.Forms.Label()
        Me.Label300 = New System.Windows.Forms.Label()
        Me.Label301 = New System.Windows.Forms.Label()
        Me.Label302 = New System.Windows.Forms.Label()
        Me.Label303 = New System.Windows.Forms.Label()
        Me.Label304 = New System.Windows.Forms.Label()
        Me.Label305 = New System.Windows.Forms.Label()
        Me.Label306 = New System.Windows.Forms.Label()
        Me.Label307 = New System.Windows.Forms.Label()
        Me.Label308 = New System.Windows.Forms.Label()
        Me.Label309 = New System.Windows.Forms.Label()
        Me.Label310 = New System.Windows.Forms.Label()
        Me.Label311 = New System.Windows.Forms.Label()
        Me.Label312 = New System.Windows.Forms.Label()
        Me.Label313 = New System.Windows.Forms.Label()
        Me.Label314 = New System.Windows.Forms.Label()
        Me.Label315 = New System.Windows.Forms.Label()
        Me.Label316 = New System.Windows.Forms.Label()
        Me.Label317 = New System.Windows.Forms.Label()
        Me.Label318 = New System.Windows.Forms.Label()
        Me.Label319 = New System.Windows.Forms.Label()
        Me.Label320 = New System.Windows.Forms.Label()
        Me.Label321 = New System.Windows.Forms.Label()
        Me.Label322 = New System.Windows.Forms.Label()
        Me.Label323 = New System.Windows.Forms.Label()
        Me.Label324 = New System.Windows.Forms.Label()
        Me.Label325 = New System.Windows.Forms.Label()
        Me.Label326 = New System.Windows.Forms.Label()
        Me.Label327 = New System.Windows.Forms.Label()
        Me.Label328 = New System.Windows.Forms.Label()
        Me.Label329 = New System.Windows.Forms.Label()
        Me.Label330 = New System.Windows.Forms.Label()
        Me.Label331 = New System.Windows.Forms.Label()
        Me.Label332 = New System.Windows.Forms.Label()
        Me.Label333 = New System.Windows.Forms.Label()
        Me.Label334 = New System.Windows.Forms.Label()
        Me.Label335 = New System.Windows.Forms.Label()
        Me.Label336 = New System.Windows.Forms.Label()
        Me.Label337 = New System.Windows.Forms.Label()
        Me.Label338 = New System.Windows.Forms.Label()
        Me.Label339 = New System.Windows.Forms.Label()
        Me.Label340 = New System.Windows.Forms.Label()
        Me.Label341 = New System.Windows.Forms.Label()
        Me.Label342 = New System.Windows.Forms.Label()
        Me.Label343 = New System.Windows.Forms.Label()
        Me.Label344 = New System.Windows.Forms.Label()
        Me.Label345 = New System.Windows.Forms.Label()
        Me.Label346 = New System.Windows.Forms.Label()
        Me.Label347 = New System.Windows.Forms.Label()
        Me.Label348 = New System.Windows.Forms.Label()
        Me.Label349 = New System.Windows.Forms.Label()
        Me.Label350 = New System.Windows.Forms.Label()
        Me.Label351 = New System.Windows.Forms.Label()
        Me.Label352 = New System.Windows.Forms.Label()
        Me.Label353 = New System.Windows.Forms.Label()
        Me.Label354 = New System.Windows.Forms.Label()
        Me.Label355 = New System.Windows.Forms.Label()
        Me.Label356 = New System.Windows.Forms.Label()
        Me.Label357 = New System.Windows.Forms.Label()
        Me.Label358 = New System.Windows.Forms.Label()
        Me.Label359 = New System.Windows.Forms.Label()
        Me.Label360 = New System.Windows.Forms.Label()
        Me.Label361 = New System.Windows.Forms.Label()
        Me.Label362 = New System.Windows.Forms.Label()
        Me.Label363 = New System.Windows.Forms.Label()
        Me.Label364 = New System.Windows.Forms.Label()
        Me.Label365 = New System.Windows.Forms.Label()
        Me.Label366 = New System.Windows.Forms.Label()
        Me.Label367 = New System.Windows.Forms.Label()
        Me.Label368 = New System.Windows.Forms.Label()
        Me.Label369 = New System.Windows.Forms.Label()
        Me.Label370 = New System.Windows.Forms.Label()
        Me.Label371 = New System.Windows.Forms.Label()
        Me.Label372 = New System.Windows.Forms.Label()
        Me.Label373 = New System.Windows.Forms.Label()
        Me.Label374 = New System.Windows.Forms.Label()
        Me.Label375 = New System.Windows.Forms.Label()
        Me.Label376 = New System.Windows.Forms.Label()
        Me.Label377 = New System.Windows.Forms.Label()
        Me.Label378 = New System.Windows.Forms.Label()
        Me.Label379 = New System.Windows.Forms.Label()
        Me.Label380 = New System.Windows.Forms.Label()
        Me.Label381 = New System.Windows.Forms.Label()
        Me.Label382 = New System.Windows.Forms.Label()
        Me.Label383 = New System.Windows.Forms.Label()
        Me.Label384 = New System.Windows.Forms.Label()
        Me.Label385 = New System.Windows.Forms.Label()
        Me.Label386 = New System.Windows.Forms.Label()
        Me.Label387 = New System.Windows.Forms.Label()
        Me.Label388 = New System.Windows.Forms.Label()
        Me.Label389 = New System.Windows.Forms.Label()
        Me.Label390 = New System.Windows.Forms.Label()
        Me.Label391 = New System.Windows.Forms.Label()
        Me.Label392 = New System.Windows.Forms.Label()
        Me.Label393 = New System.Windows.Forms.Label()
        Me.Label394 = New System.Windows.Forms.Label()
        Me.Label395 = New System.Windows.Forms.Label()
        Me.Label396 = New System.Windows.Forms.Label()
        Me.Label397 = New System.Windows.Forms.Label()
        Me.Label398 = New System.Windows.Forms.Label()
        Me.Label399 = New System.Windows.Forms.Label()
        Me.Label400 = New System.Windows.Forms.Label()
        Me.Label401 = New System.Windows.Forms.Label()
        Me.Label402 = New System.Windows.Forms.Label()
        Me.Label421 = New System.Windows.Forms.Label()
        Me.Label422 = New System.Windows.Forms.Label()
        Me.Label423 = New System.Windows.Forms.Label()
        Me.Label424 = New System.Windows.Forms.Label()
        Me.Label425 = New System.Windows.Forms.Label()
        Me.Label426 = New System.Windows.Forms.Label()
        Me.Label427 = New System.Windows.Forms.Label()
        Me.Label428 = New System.Windows.Forms.Label()
        Me.Label429 = New System.Windows.Forms.Label()
        Me.Label430 = New System.Windows.Forms.Label()
        Me.Label431 = New System.Windows.Forms.Label()
        Me.Label432 = New System.Windows.Forms.Label()
        Me.Label433 = New System.Windows.Forms.Label()
        Me.Label434 = New System.Windows.Forms.Label()
        Me.Label435 = New System.Windows.Forms.Label()
        Me.Label436 = New System.Windows.Forms.Label()
        Me.Label437 = New System.Windows.Forms.Label()
        Me.Label438 = New System.Windows.Forms.Label()
        Me.Label439 = New System.Windows.Forms.Label()
        Me.Label440 = New System.Windows.Forms.Label()
        Me.Label441 = New System.Windows.Forms.Label()
        Me.Label442 = New System.Windows.Forms.Label()
        Me.Label443 = New System.Windows.Forms.Label()
        Me.Label444 = New System.Windows.Forms.Label()
        Me.Label445 = New System.Windows.Forms.Label()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel65 = New System.Windows.Forms.Panel()
        Me.Panel66 = New System.Windows.Forms.Panel()
        Me.Panel67 = New System.Windows.Forms.Panel()
        Me.Panel68 = New System.Windows.Forms.Panel()
        Me.Panel69 = New System.Windows.Forms.Panel()
        Me.Panel70 = New System.Windows.Forms.Panel()
        Me.Panel71 = New System.Windows.Forms.Panel()
        Me.Panel72 = New System.Windows.Forms.Panel()
        Me.Panel73 = New System.Windows.Forms.Panel()
        Me.Panel74 = New System.Windows.Forms.Panel()
        Me.Panel75 = New System.Windows.Forms.Panel()
        Me.Panel76 = New System.Windows.Forms.Panel()
        Me.Panel77 = New System.Windows.Forms.Panel()
        Me.Panel78 = New System.Windows.Forms.Panel()
        Me.Panel79 = New System.Windows.Forms.Panel()
        Me.Panel80 = New System.Windows.Forms.Panel()
        Me.Panel81 = New System.Windows.Forms.Panel()
        Me.Panel82 = New System.Windows.Forms.Panel()
        Me.Panel83 = New System.Windows.Forms.Panel()
        Me.Panel84 = New System.Windows.Forms.Panel()
        Me.Panel85 = New System.Windows.Forms.Panel()
        Me.Panel86 = New System.Windows.Forms.Panel()
        Me.Panel87 = New System.Windows.Forms.Panel()
        Me.Panel88 = New System.Windows.Forms.Panel()
        Me.Panel89 = New System.Windows.Forms.Panel()
        Me.Panel90 = New System.Windows.Forms.Panel()
        Me.Panel91 = New System.Windows.Forms.Panel()
        Me.Panel92 = New System.Windows.Forms.Panel()
        Me.Panel93 = New System.Windows.Forms.Panel()
        Me.Panel94 = New System.Windows.Forms.Panel()
        Me.Panel95 = New System.Windows.Forms.Panel()
        Me.Panel96 = New System.Windows.Forms.Panel()
        Me.Panel97 = New System.Windows.Forms.Panel()
        Me.Panel98 = New System.Windows.Forms.Panel()
        Me.Panel99 = New System.Windows.Forms.Panel()
        Me.Panel100 = New System.Windows.Forms.Panel()
        Me.Panel101 = New System.Windows.Forms.Panel()
        Me.Panel102 = New System.Windows.Forms.Panel()
        Me.Panel103 = New System.Windows.Forms.Panel()
        Me.Panel104 = New System.Windows.Forms.Panel()
        Me.Panel105 = New System.Windows.Forms.Panel()
        Me.Panel106 = New System.Windows.Forms.Panel()
        Me.Panel107 = New System.Windows.Forms.Panel()
        Me.Panel119 = New System.Windows.Forms.Panel()
        Me.Panel120 = New System.Windows.Forms.Panel()
        Me.Panel121 = New System.Windows.Forms.Panel()
        Me.Panel122 = New System.Windows.Forms.Panel()
        Me.Panel123 = New System.Windows.Forms.Panel()
        Me.Panel124 = New System.Windows.Forms.Panel()
        Me.Panel125 = New System.Windows.Forms.Panel()
        Me.Panel126 = New System.Windows.Forms.Panel()
        Me.Panel127 = New System.Windows.Forms.Panel()
        Me.Panel128 = New System.Windows.Forms.Panel()
        Me.Panel129 = New System.Windows.Forms.Panel()
        Me.Panel130 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PrintPreviewDialog2 = New System.Windows.Forms.PrintPreviewDialog()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.TabPage30 = New System.Windows.Forms.TabPage()
        Me.TabPage31 = New System.Windows.Forms.TabPage()
        Me.TabPage36 = New System.Windows.Forms.TabPage()
        Me.TabPage37 = New System.Windows.Forms.TabPage()
        Me.TabPage38 = New System.Windows.Forms.TabPage()
        Me.TabPage39 = New System.Windows.Forms.TabPage()
        Me.TabPage40 = New System.Windows.Forms.TabPage()
        Me.TabPage41 = New System.Windows.Forms.TabPage()
        Me.TextBox209 = New System.Windows.Forms.TextBox()
        Me.TextBox210 = New System.Windows.Forms.TextBox()
        Me.TextBox211 = New System.Windows.Forms.TextBox()
        Me.TextBox212 = New System.Windows.Forms.TextBox()
        Me.TextBox213 = New System.Windows.Forms.TextBox()
        Me.TextBox214 = New System.Windows.Forms.TextBox()
        Me.TextBox215 = New System.Windows.Forms.TextBox()
        Me.TextBox216 = New System.Windows.Forms.TextBox()
        Me.TextBox217 = New System.Windows.Forms.TextBox()
        Me.TextBox218 = New System.Windows.Forms.TextBox()
        Me.TextBox219 = New System.Windows.Forms.TextBox()
        Me.TextBox220 = New System.Windows.Forms.TextBox()
        Me.TextBox221 = New System.Windows.Forms.TextBox()
        Me.TextBox222 = New System.Windows.Forms.TextBox()
        Me.TextBox223 = New System.Windows.Forms.TextBox()
        Me.TextBox224 = New System.Windows.Forms.TextBox()
        Me.TextBox225 = New System.Windows.Forms.TextBox()
        Me.TextBox226 = New System.Windows.Forms.TextBox()
        Me.TextBox227 = New System.Windows.Forms.TextBox()
        Me.TextBox228 = New System.Windows.Forms.TextBox()
        Me.TextBox229 = New System.Windows.Forms.TextBox()
        Me.TextBox230 = New System.Windows.Forms.TextBox()
        Me.TextBox231 = New System.Windows.Forms.TextBox()
        Me.TextBox232 = New System.Windows.Forms.TextBox()
        Me.TextBox233 = New System.Windows.Forms.TextBox()
        Me.TextBox234 = New System.Windows.Forms.TextBox()
        Me.TextBox235 = New System.Windows.Forms.TextBox()
        Me.TextBox236 = New System.Windows.Forms.TextBox()
        Me.TextBox237 = New System.Windows.Forms.TextBox()
        Me.TextBox238 = New System.Windows.Forms.TextBox()
        Me.TextBox239 = New System.Windows.Forms.TextBox()
        Me.TextBox240 = New System.Windows.Forms.TextBox()
        Me.TextBox241 = New System.Windows.Forms.TextBox()
        Me.TextBox242 = New System.Windows.Forms.TextBox()
        Me.TextBox243 = New System.Windows.Forms.TextBox()
        Me.TextBox244 = New System.Windows.Forms.TextBox()
        Me.TextBox245 = New System.Windows.Forms.TextBox()
        Me.TextBox246 = New System.Windows.Forms.TextBox()
        Me.TextBox247 = New System.Windows.Forms.TextBox()
        Me.TextBox248 = New System.Windows.Forms.TextBox()
        Me.TextBox249 = New System.Windows.Forms.TextBox()
        Me.TextBox250 = New System.Windows.Forms.TextBox()
        Me.TextBox251 = New System.Windows.Forms.TextBox()
        Me.TextBox252 = New System.Windows.Forms.TextBox()
        Me.TextBox253 = New System.Windows.Forms.TextBox()
        Me.TextBox254 = New System.Windows.Forms.TextBox()
        Me.TextBox255 = New System.Windows.Forms.TextBox()
        Me.TextBox256 = New System.Windows.Forms.TextBox()
        Me.TextBox257 = New System.Windows.Forms.TextBox()
        Me.TextBox258 = New System.Windows.Forms.TextBox()
        Me.TextBox259 = New System.Windows.Forms.TextBox()
        Me.TextBox260 = New System.Windows.Forms.TextBox()
        Me.TextBox261 = New System.Windows.Forms.TextBox()
        Me.TextBox262 = New System.Windows.Forms.TextBox()
        Me.TextBox263 = New System.Windows.Forms.TextBox()
        Me.TextBox264 = New System.Windows.Forms.TextBox()
        Me.TextBox265 = New System.Windows.Forms.TextBox()
        Me.TextBox266 = New System.Windows.Forms.TextBox()
        Me.TextBox267 = New System.Windows.Forms.TextBox()
        Me.TextBox268 = New System.Windows.Forms.TextBox()
        Me.TextBox269 = New System.Windows.Forms.TextBox()
        Me.TextBox270 = New System.Windows.Forms.TextBox()
        Me.TextBox271 = New System.Windows.Forms.TextBox()
        Me.TextBox272 = New System.Windows.Forms.TextBox()
        Me.TextBox273 = New System.Windows.Forms.TextBox()
        Me.TextBox274 = New System.Windows.Forms.TextBox()
        Me.TextBox275 = New System.Windows.Forms.TextBox()
        Me.TextBox276 = New System.Windows.Forms.TextBox()
        Me.TextBox277 = New System.Windows.Forms.TextBox()
        Me.TextBox278 = New System.Windows.Forms.TextBox()
        Me.TextBox279 = New System.Windows.Forms.TextBox()
        Me.TextBox280 = New System.Windows.Forms.TextBox()
        Me.TextBox281 = New System.Windows.Forms.TextBox()
        Me.TextBox282 = New System.Windows.Forms.TextBox()
        Me.TextBox283 = New System.Windows.Forms.TextBox()
        Me.TextBox284 = New System.Windows.Forms.TextBox()
        Me.TextBox285 = New System.Windows.Forms.TextBox()
        Me.TextBox286 = New System.Windows.Forms.TextBox()
        Me.TextBox287 = New System.Windows.Forms.TextBox()
        Me.TextBox288 = New System.Windows.Forms.TextBox()
        Me.TextBox289 = New System.Windows.Forms.TextBox()
        Me.TextBox290 = New System.Windows.Forms.TextBox()
        Me.TextBox291 = New System.Windows.Forms.TextBox()
        Me.TextBox292 = New System.Windows.Forms.TextBox()
        Me.TextBox293 = New System.Windows.Forms.TextBox()
        Me.TextBox294 = New System.Windows.Forms.TextBox()
        Me.TextBox295 = New System.Windows.Forms.TextBox()
        Me.TextBox296 = New System.Windows.Forms.TextBox()
        Me.TextBox297 = New System.Windows.Forms.TextBox()
        Me.TextBox298 = New System.Windows.Forms.TextBox()
        Me.TextBox299 = New System.Windows.Forms.TextBox()
        Me.TextBox300 = New System.Windows.Forms.TextBox()
        Me.TextBox301 = New System.Windows.Forms.TextBox()
        Me.TextBox302 = New System.Windows.Forms.TextBox()
        Me.TextBox303 = New System.Windows.Forms.TextBox()
        Me.TextBox304 = New System.Windows.Forms.TextBox()
        Me.TextBox305 = New System.Windows.Forms.TextBox()
        Me.TextBox306 = New System.Windows.Forms.TextBox()
        Me.TextBox307 = New System.Windows.Forms.TextBox()
        Me.TextBox308 = New System.Windows.Forms.TextBox()
        Me.TextBox309 = New System.Windows.Forms.TextBox()
        Me.TextBox310 = New System.Windows.Forms.TextBox()
        Me.TextBox311 = New System.Windows.Forms.TextBox()
        Me.TextBox312 = New System.Windows.Forms.TextBox()
        Me.TextBox313 = New System.Windows.Forms.TextBox()
        Me.TextBox314 = New System.Windows.Forms.TextBox()
        Me.TextBox315 = New System.Windows.Forms.TextBox()
        Me.TextBox316 = New System.Windows.Forms.TextBox()
        Me.TextBox317 = New System.Windows.Forms.TextBox()
        Me.TextBox318 = New System.Windows.Forms.TextBox()
        Me.TextBox319 = New System.Windows.Forms.TextBox()
        Me.TextBox320 = New System.Windows.Forms.TextBox()
        Me.TextBox321 = New System.Windows.Forms.TextBox()
        Me.TextBox322 = New System.Windows.Forms.TextBox()
        Me.TextBox323 = New System.Windows.Forms.TextBox()
        Me.TextBox324 = New System.Windows.Forms.TextBox()
        Me.TextBox325 = New System.Windows.Forms.TextBox()
        Me.TextBox326 = New System.Windows.Forms.TextBox()
        Me.TextBox327 = New System.Windows.Forms.TextBox()
        Me.TextBox328 = New System.Windows.Forms.TextBox()
        Me.TextBox329 = New System.Windows.Forms.TextBox()
        Me.TextBox330 = New System.Windows.Forms.TextBox()
        Me.TextBox331 = New System.Windows.Forms.TextBox()
        Me.TextBox332 = New System.Windows.Forms.TextBox()
        Me.TextBox333 = New System.Windows.Forms.TextBox()
        Me.TextBox334 = New System.Windows.Forms.TextBox()
        Me.TextBox335 = New System.Windows.Forms.TextBox()
        Me.TextBox336 = New System.Windows.Forms.TextBox()
        Me.TextBox337 = New System.Windows.Forms.TextBox()
        Me.TextBox338 = New System.Windows.Forms.TextBox()
        Me.TextBox353 = New System.Windows.Forms.TextBox()
        Me.TextBox354 = New System.Windows.Forms.TextBox()
        Me.TextBox355 = New System.Windows.Forms.TextBox()
        Me.TextBox356 = New System.Windows.Forms.TextBox()
        Me.TextBox357 = New System.Windows.Forms.TextBox()
        Me.TextBox358 = New System.Windows.Forms.TextBox()
        Me.TextBox359 = New System.Windows.Forms.TextBox()
        Me.TextBox360 = New System.Windows.Forms.TextBox()
        Me.TextBox361 = New System.Windows.Forms.TextBox()
        Me.TextBox362 = New System.Windows.Forms.TextBox()
        Me.TextBox363 = New System.Windows.Forms.TextBox()
        Me.TextBox364 = New System.Windows.Forms.TextBox()
        Me.TextBox365 = New System.Windows.Forms.TextBox()
        Me.TextBox366 = New System.Windows.Forms.TextBox()
        Me.TextBox367 = New System.Windows.Forms.TextBox()
        Me.TextBox368 = New System.Windows.Forms.TextBox()
        Me.TextBox369 = New System.Windows.Forms.TextBox()
        Me.TextBox370 = New System.Windows.Forms.TextBox()
        Me.TextBox371 = New System.Windows.Forms.TextBox()
        Me.TextBox372 = New System.Windows.Forms.TextBox()
        Me.TextBox373 = New System.Windows.Forms.TextBox()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl6.SuspendLayout()
        Me.TabPage28.SuspendLayout()
        Me.Panel115.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel64.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.TabControl9.SuspendLayout()
        Me.TabPage43.SuspendLayout()
        Me.TabControl10.SuspendLayout()
        Me.TabPage49.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabPage46.SuspendLayout()
        Me.TabControl5.SuspendLayout()
        Me.TabPage24.SuspendLayout()
        Me.TabPage25.SuspendLayout()
        Me.TabPage34.SuspendLayout()
        Me.TabPage35.SuspendLayout()
        Me.TabPage44.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.TabPage18.SuspendLayout()
        Me.TabPage19.SuspendLayout()
        Me.TabPage20.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage45.SuspendLayout()
        Me.TabControl4.SuspendLayout()
        Me.TabPage21.SuspendLayout()
        Me.TabPage22.SuspendLayout()
        Me.TabPage23.SuspendLayout()
        Me.TabPage47.SuspendLayout()
        Me.TabPage48.SuspendLayout()
        Me.Panel113.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.TabControl8.SuspendLayout()
        Me.TabPage32.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel108.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.TabPage33.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel109.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel110.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.Panel111.SuspendLayout()
        Me.TabPage42.SuspendLayout()
        Me.Panel118.SuspendLayout()
        Me.Panel117.SuspendLayout()
        Me.TabPage29.SuspendLayout()
        Me.Panel116.SuspendLayout()
        Me.Panel112.SuspendLayout()
        Me.Panel114.SuspendLayout()
        Me.Panel61.SuspendLayout()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView27, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(1445, 8)
        Me.Label196.Name = "Label196"
        Me.Label196.TabIndex = 0
        Me.Label196.Text = "secondi"
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(8, 8)
        Me.Label197.Name = "Label197"
        Me.Label197.TabIndex = 1
        Me.Label197.Text = "Anteprima (chiaro / XML)"
        Me.TextBox2.Location = New System.Drawing.Point(180, 4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Multiline = True
        Me.TextBox2.Size = New System.Drawing.Size(390, 50)
        Me.TextBox2.TabIndex = 2
        Me.TextBox172.Location = New System.Drawing.Point(580, 4)
        Me.TextBox172.Name = "TextBox172"
        Me.TextBox172.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox172.ReadOnly = True
        Me.TextBox172.Multiline = True
        Me.TextBox172.Size = New System.Drawing.Size(390, 50)
        Me.TextBox172.TabIndex = 3
        Me.NumericUpDown4.Location = New System.Drawing.Point(1390, 6)
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDown4.TabIndex = 4
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New System.Drawing.Point(1150, 8)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(235, 20)
        Me.CheckBox24.TabIndex = 5
        Me.CheckBox24.Text = "Aggiorna automaticamente ogni"
        Me.CheckBox24.UseVisualStyleBackColor = True
        Me.Button13.Location = New System.Drawing.Point(980, 4)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(160, 26)
        Me.Button13.TabIndex = 6
        Me.Button13.Text = "Aggiorna Anteprime"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button33.Location = New System.Drawing.Point(8, 4)
        Me.Button33.Name = "Button33"
        Me.Button33.Visible = False
        Me.Button33.Size = New System.Drawing.Size(140, 23)
        Me.Button33.TabIndex = 0
        Me.Button33.Text = "Button33"
        Me.Button33.UseVisualStyleBackColor = True
        Me.Label248.AutoSize = True
        Me.Label248.Location = New System.Drawing.Point(8, 8)
        Me.Label248.Name = "Label248"
        Me.Label248.TabIndex = 0
        Me.Label248.Text = "Documenti salvati (doppio clic per caricarne uno)"
        Me.Label249.AutoSize = True
        Me.Label249.Location = New System.Drawing.Point(158, 4)
        Me.Label249.Name = "Label249"
        Me.Label249.Visible = False
        Me.Label249.TabIndex = 1
        Me.Label249.Text = "Label249"
        Me.TextBox72.Location = New System.Drawing.Point(308, 4)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Visible = False
        Me.TextBox72.Size = New System.Drawing.Size(140, 20)
        Me.TextBox72.TabIndex = 2
        Me.TextBox208.Location = New System.Drawing.Point(458, 4)
        Me.TextBox208.Name = "TextBox208"
        Me.TextBox208.Visible = False
        Me.TextBox208.Size = New System.Drawing.Size(140, 20)
        Me.TextBox208.TabIndex = 3
        Me.Button30.Location = New System.Drawing.Point(608, 4)
        Me.Button30.Name = "Button30"
        Me.Button30.Visible = False
        Me.Button30.Size = New System.Drawing.Size(140, 23)
        Me.Button30.TabIndex = 4
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        Me.DataGridView20.Location = New System.Drawing.Point(8, 35)
        Me.DataGridView20.Name = "DataGridView20"
        Me.DataGridView20.Size = New System.Drawing.Size(1613, 150)
        Me.DataGridView20.TabIndex = 5
        Me.DataGridView20.AllowUserToAddRows = False
        Me.Panel63.Location = New System.Drawing.Point(8, 4)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(1629, 201)
        Me.Panel63.TabIndex = 0
        Me.Panel64.Location = New System.Drawing.Point(8, 213)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Visible = False
        Me.Panel64.Size = New System.Drawing.Size(1629, 43)
        Me.Panel64.TabIndex = 1
        Me.DataGridView1.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.AllowUserToAddRows = False
        Me.TabPage49.Location = New System.Drawing.Point(4, 22)
        Me.TabPage49.Name = "TabPage49"
        Me.TabPage49.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage49.Text = "Dati Generali"
        Me.TabPage49.UseVisualStyleBackColor = True
        Me.TabPage49.Padding = New System.Windows.Forms.Padding(3)
        Me.DataGridView6.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView6.TabIndex = 0
        Me.DataGridView6.AllowUserToAddRows = False
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage14.Text = "Sconti/Maggiorazioni"
        Me.TabPage14.UseVisualStyleBackColor = True
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.DataGridView5.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView5.TabIndex = 0
        Me.DataGridView5.AllowUserToAddRows = False
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage13.Text = "Cassa Previdenziale"
        Me.TabPage13.UseVisualStyleBackColor = True
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabControl10.Location = New System.Drawing.Point(8, 4)
        Me.TabControl10.Name = "TabControl10"
        Me.TabControl10.Size = New System.Drawing.Size(1597, 200)
        Me.TabControl10.TabIndex = 0
        Me.TabPage43.Location = New System.Drawing.Point(4, 22)
        Me.TabPage43.Name = "TabPage43"
        Me.TabPage43.Size = New System.Drawing.Size(1621, 220)
        Me.TabPage43.Text = "Dati Generali"
        Me.TabPage43.UseVisualStyleBackColor = True
        Me.TabPage43.Padding = New System.Windows.Forms.Padding(3)
        Me.DataGridView2.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView2.TabIndex = 0
        Me.DataGridView2.AllowUserToAddRows = False
        Me.TabPage24.Location = New System.Drawing.Point(4, 22)
        Me.TabPage24.Name = "TabPage24"
        Me.TabPage24.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage24.Text = "Dettaglio Linee"
        Me.TabPage24.UseVisualStyleBackColor = True
        Me.TabPage24.Padding = New System.Windows.Forms.Padding(3)
        Me.DataGridView3.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView3.TabIndex = 0
        Me.DataGridView3.AllowUserToAddRows = False
        Me.TabPage25.Location = New System.Drawing.Point(4, 22)
        Me.TabPage25.Name = "TabPage25"
        Me.TabPage25.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage25.Text = "Codici Articolo"
        Me.TabPage25.UseVisualStyleBackColor = True
        Me.TabPage25.Padding = New System.Windows.Forms.Padding(3)
        Me.DataGridView16.Location = New System.Drawing.Point(8, 4)
        Me.DataGridView16.Name = "DataGridView16"
        Me.DataGridView16.Size = New System.Drawing.Size(1573, 150)
        Me.DataGridView16.TabIndex = 0
        Me.DataGridView16.AllowUserToAddRows = False
        Me.TabPage34.Location = New System.Drawing.Point(4, 22)
        Me.TabPage34.Name = "TabPage34"
        Me.TabPage34.Size = New System.Drawing.Size(1589, 170)
        Me.TabPage34.Text = "Sconti/Maggiorazioni Linea"
        Me.TabPage34.UseVisualStyleBackColor = True
        Me.TabPage34.Padding = New System.Windows.Forms.Padding(3)
        Me.TabControl5.Location = New System.Drawing.Point(8, 4)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.Size = New System.Drawing.Size(1597, 232)
        Me.TabControl5.TabIndex = 0
        Me.TabPage46.Location = New System.Drawing.Point(4, 22)
        Me.TabPage46.Name = "TabPage46"
        Me.TabPage46.Size = New System.Drawing.Size(1621, 252)
        Me.TabPage46.Text = "Beni/Servizi"
        Me.TabPage46.UseVisualStyleBackColor = True
        Me.TabPage46.Padding = New System.Windows.Forms.Padding(3)
        Me.TabControl9.Location = New System.Drawing.Point(8, 4)
        Me.TabControl9.Name = "TabControl9"
        Me.TabControl9.Size = New System.Drawing.Size(1629, 282)
        Me.TabControl9.TabIndex = 0
        Me.Panel23.Location = New System.Drawing.Point(8, 667)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1653, 302)
        Me.Panel23.TabIndex = 0
        Me.Panel62.Location = New System.Drawing.Point(8, 977)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(1653, 272)
        Me.Panel62.TabIndex = 1
        Me.Panel115.Location = New System.Drawing.Point(8, 1257)
        Me.Panel115.Name = "Panel115"
        Me.Panel115.Size = New System.Drawing.Size(1653, 60)
        Me.Panel115.TabIndex = 2
        Me.TabPage28.Location = New System.Drawing.Point(4, 22)
        Me.TabPage28.Name = "TabPage28"
        Me.TabPage28.Size = New System.Drawing.Size(1677, 1316)
        Me.TabPage28.Text = "F A T T U R A   E L E T T R O N I C A"
        Me.TabPage28.UseVisualStyleBackColor = True
        Me.TabPage28.Padding = New System.Windows.Forms.Padding(3)
        Me.TabControl6.Location = New System.Drawing.Point(8, 4)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.Size = New System.Drawing.Size(1685, 1346)
        Me.TabControl6.TabIndex = 0
        Me.DataGridViewTextBoxColumn97.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn97.Name = "DataGridViewTextBoxColumn97"
        Me.Column60.HeaderText = "Numero"
        Me.Column60.Name = "Column60"
        Me.DataGridViewTextBoxColumn98.HeaderText = "Anno"
        Me.DataGridViewTextBoxColumn98.Name = "DataGridViewTextBoxColumn98"
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.Column2.HeaderText = "Fattura"
        Me.Column2.Name = "Column2"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Tipo Doc."
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.Column1.HeaderText = "Divisa"
        Me.Column1.Name = "Column1"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Numero"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.Column92.HeaderText = "Numerazione"
        Me.Column92.Name = "Column92"
        Me.Column15.HeaderText = "Tipo Ritenuta"
        Me.Column15.Name = "Column15"
        Me.Column16.HeaderText = "Importo Ritenuta"
        Me.Column16.Name = "Column16"
        Me.Column17.HeaderText = "Aliquota Ritenuta"
        Me.Column17.Name = "Column17"
        Me.Column18.HeaderText = "Causale Pagamento"
        Me.Column18.Name = "Column18"
        Me.Column14.HeaderText = "Importo Bollo"
        Me.Column14.Name = "Column14"
        Me.Column3.HeaderText = "Importo Tot. Doc."
        Me.Column3.Name = "Column3"
        Me.Column4.HeaderText = "Arrotondamento"
        Me.Column4.Name = "Column4"
        Me.Column5.HeaderText = "Causale"
        Me.Column5.Name = "Column5"
        Me.Column6.HeaderText = "Art. 73"
        Me.Column6.Name = "Column6"
        Me.DataGridViewTextBoxColumn16.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Fattura"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn21.HeaderText = "Percentuale"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Importo"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn14.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.Column7.HeaderText = "Fattura"
        Me.Column7.Name = "Column7"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Tipo Cassa"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Importo Contributo"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.Column8.HeaderText = "Aliquota Cassa"
        Me.Column8.Name = "Column8"
        Me.Column13.HeaderText = "Imponibile Cassa"
        Me.Column13.Name = "Column13"
        Me.Column19.HeaderText = "Aliquota IVA"
        Me.Column19.Name = "Column19"
        Me.Column20.HeaderText = "Ritenuta"
        Me.Column20.Name = "Column20"
        Me.Column21.HeaderText = "Natura"
        Me.Column21.Name = "Column21"
        Me.Column22.HeaderText = "Rif. Amministrazione"
        Me.Column22.Name = "Column22"
        Me.DataGridViewTextBoxColumn5.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Fattura"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn7.HeaderText = "ID Riga"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn8.HeaderText = "N° Linea"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.Column9.HeaderText = "Descrizione"
        Me.Column9.Name = "Column9"
        Me.Column10.HeaderText = "Quantità"
        Me.Column10.Name = "Column10"
        Me.Column11.HeaderText = "U.M."
        Me.Column11.Name = "Column11"
        Me.Column12.HeaderText = "Inizio Periodo"
        Me.Column12.Name = "Column12"
        Me.Column53.HeaderText = "Fine Periodo"
        Me.Column53.Name = "Column53"
        Me.Column67.HeaderText = "Prezzo Unitario"
        Me.Column67.Name = "Column67"
        Me.Column68.HeaderText = "Prezzo Totale"
        Me.Column68.Name = "Column68"
        Me.Column54.HeaderText = "Aliquota IVA"
        Me.Column54.Name = "Column54"
        Me.Column55.HeaderText = "Ritenuta"
        Me.Column55.Name = "Column55"
        Me.Column56.HeaderText = "Natura"
        Me.Column56.Name = "Column56"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Rif. Amministrazione"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.Column69.HeaderText = "Riep. Aliquota"
        Me.Column69.Name = "Column69"
        Me.Column70.HeaderText = "Riep. Natura"
        Me.Column70.Name = "Column70"
        Me.Column61.HeaderText = "Spese Accessorie"
        Me.Column61.Name = "Column61"
        Me.Column62.HeaderText = "Arrotondamento"
        Me.Column62.Name = "Column62"
        Me.Column65.HeaderText = "Imponibile"
        Me.Column65.Name = "Column65"
        Me.Column66.HeaderText = "Imposta"
        Me.Column66.Name = "Column66"
        Me.Column63.HeaderText = "Esigibilità IVA"
        Me.Column63.Name = "Column63"
        Me.Column64.HeaderText = "Rif. Normativo"
        Me.Column64.Name = "Column64"
        Me.DataGridViewTextBoxColumn11.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn73.HeaderText = "Fattura"
        Me.DataGridViewTextBoxColumn73.Name = "DataGridViewTextBoxColumn73"
        Me.DataGridViewTextBoxColumn74.HeaderText = "Linea"
        Me.DataGridViewTextBoxColumn74.Name = "DataGridViewTextBoxColumn74"
        Me.DataGridViewTextBoxColumn75.HeaderText = "Tipo Codice"
        Me.DataGridViewTextBoxColumn75.Name = "DataGridViewTextBoxColumn75"
        Me.DataGridViewTextBoxColumn77.HeaderText = "Valore Codice"
        Me.DataGridViewTextBoxColumn77.Name = "DataGridViewTextBoxColumn77"
        Me.Panel115.Controls.Add(Me.NumericUpDown4)
        Me.Panel115.Controls.Add(Me.Label196)
        Me.Panel115.Controls.Add(Me.CheckBox24)
        Me.Panel115.Controls.Add(Me.Button13)
        Me.Panel115.Controls.Add(Me.TextBox172)
        Me.Panel115.Controls.Add(Me.Label197)
        Me.Panel115.Controls.Add(Me.TextBox2)
        Me.Panel64.Controls.Add(Me.Button33)
        Me.Panel63.Controls.Add(Me.TextBox72)
        Me.Panel63.Controls.Add(Me.Button30)
        Me.Panel63.Controls.Add(Me.TextBox208)
        Me.Panel63.Controls.Add(Me.Label249)
        Me.Panel63.Controls.Add(Me.Label248)
        Me.Panel63.Controls.Add(Me.DataGridView20)
        Me.Panel62.Controls.Add(Me.Panel64)
        Me.Panel62.Controls.Add(Me.Panel63)
        Me.TabPage49.Controls.Add(Me.DataGridView1)
        Me.TabControl10.Controls.Add(Me.TabPage49)
        Me.TabPage14.Controls.Add(Me.DataGridView6)
        Me.TabControl10.Controls.Add(Me.TabPage14)
        Me.TabPage13.Controls.Add(Me.DataGridView5)
        Me.TabControl10.Controls.Add(Me.TabPage13)
        Me.TabPage43.Controls.Add(Me.TabControl10)
        Me.TabControl9.Controls.Add(Me.TabPage43)
        Me.TabPage24.Controls.Add(Me.DataGridView2)
        Me.TabControl5.Controls.Add(Me.TabPage24)
        Me.TabPage25.Controls.Add(Me.DataGridView3)
        Me.TabControl5.Controls.Add(Me.TabPage25)
        Me.TabPage34.Controls.Add(Me.DataGridView16)
        Me.TabControl5.Controls.Add(Me.TabPage34)
        Me.TabPage46.Controls.Add(Me.TabControl5)
        Me.TabControl9.Controls.Add(Me.TabPage46)
        Me.Panel23.Controls.Add(Me.TabControl9)
        Me.TabPage28.Controls.Add(Me.Panel115)
        Me.TabPage28.Controls.Add(Me.Panel62)
        Me.TabPage28.Controls.Add(Me.Panel23)
        Me.TabControl6.Controls.Add(Me.TabPage28)
        Me.TabControl5.Controls.Add(Me.TabPage35)
        Me.TabControl9.Controls.Add(Me.TabPage44)
        Me.TabControl9.Controls.Add(Me.TabPage45)
        Me.TabControl9.Controls.Add(Me.TabPage47)
        Me.TabControl9.Controls.Add(Me.TabPage48)
        Me.TabPage28.Controls.Add(Me.Panel113)
        Me.TabPage28.Controls.Add(Me.Panel40)
        Me.TabPage28.Controls.Add(Me.TabControl8)
        Me.TabControl6.Controls.Add(Me.TabPage29)
        Me.DataGridView20.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn97, Me.Column60, Me.DataGridViewTextBoxColumn98})
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Column2, Me.DataGridViewTextBoxColumn2, Me.Column1, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn3, Me.Column92, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column14, Me.Column3, Me.Column4, Me.Column5, Me.Column6})
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn20})
        Me.DataGridView5.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn14, Me.Column7, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn17, Me.Column8, Me.Column13, Me.Column19, Me.Column20, Me.Column21, Me.Column22})
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column53, Me.Column67, Me.Column68, Me.Column54, Me.Column55, Me.Column56, Me.DataGridViewTextBoxColumn10, Me.Column69, Me.Column70, Me.Column61, Me.Column62, Me.Column65, Me.Column66, Me.Column63, Me.Column64})
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn73, Me.DataGridViewTextBoxColumn74, Me.DataGridViewTextBoxColumn75, Me.DataGridViewTextBoxColumn77})
        Me.DataGridView16.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn78, Me.DataGridViewTextBoxColumn79, Me.Column57, Me.DataGridViewTextBoxColumn80, Me.DataGridViewTextBoxColumn81, Me.DataGridViewTextBoxColumn82})
        Me.DataGridView16.ReadOnly = True
        Me.DataGridView16.RowHeadersVisible = False
        Me.DataGridView16.RowTemplate.Height = 19
        Me.DataGridView16.RowTemplate.ReadOnly = True
        Me.DataGridView16.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView16.TabIndex = 116
        Me.DataGridViewTextBoxColumn78.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn78.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn78.Name = "DataGridViewTextBoxColumn78"
        Me.DataGridViewTextBoxColumn78.ReadOnly = True
        Me.DataGridViewTextBoxColumn78.Width = 83
        Me.DataGridViewTextBoxColumn79.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn79.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn79.Name = "DataGridViewTextBoxColumn79"
        Me.DataGridViewTextBoxColumn79.ReadOnly = True
        Me.DataGridViewTextBoxColumn79.Width = 99
        Me.Column57.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column57.HeaderText = "Linea"
        Me.Column57.Name = "Column57"
        Me.Column57.ReadOnly = True
        Me.Column57.Width = 68
        Me.DataGridViewTextBoxColumn80.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn80.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn80.Name = "DataGridViewTextBoxColumn80"
        Me.DataGridViewTextBoxColumn80.ReadOnly = True
        Me.DataGridViewTextBoxColumn80.Width = 61
        Me.DataGridViewTextBoxColumn81.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn81.HeaderText = "Percentuale"
        Me.DataGridViewTextBoxColumn81.Name = "DataGridViewTextBoxColumn81"
        Me.DataGridViewTextBoxColumn81.ReadOnly = True
        Me.DataGridViewTextBoxColumn81.Width = 109
        Me.DataGridViewTextBoxColumn82.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn82.HeaderText = "Importo"
        Me.DataGridViewTextBoxColumn82.Name = "DataGridViewTextBoxColumn82"
        Me.DataGridViewTextBoxColumn82.ReadOnly = True
        Me.TabPage35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage35.Controls.Add(Me.DataGridView18)
        Me.TabPage35.Location = New System.Drawing.Point(4, 25)
        Me.TabPage35.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage35.Name = "TabPage35"
        Me.TabPage35.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage35.TabIndex = 3
        Me.TabPage35.Text = "Altri Dati Gestionali"
        Me.DataGridView18.AllowUserToAddRows = False
        Me.DataGridView18.AllowUserToDeleteRows = False
        Me.DataGridView18.AllowUserToResizeColumns = False
        Me.DataGridView18.AllowUserToResizeRows = False
        Me.DataGridView18.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView18.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn88, Me.DataGridViewTextBoxColumn89, Me.DataGridViewTextBoxColumn90, Me.DataGridViewTextBoxColumn91, Me.DataGridViewTextBoxColumn92, Me.Column58, Me.DataGridViewTextBoxColumn93})
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView18.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridView18.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView18.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView18.Name = "DataGridView18"
        Me.DataGridView18.ReadOnly = True
        Me.DataGridView18.RowHeadersVisible = False
        Me.DataGridView18.RowTemplate.Height = 19
        Me.DataGridView18.RowTemplate.ReadOnly = True
        Me.DataGridView18.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView18.TabIndex = 117
        Me.DataGridViewTextBoxColumn88.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn88.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn88.Name = "DataGridViewTextBoxColumn88"
        Me.DataGridViewTextBoxColumn88.ReadOnly = True
        Me.DataGridViewTextBoxColumn88.Width = 83
        Me.DataGridViewTextBoxColumn89.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn89.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn89.Name = "DataGridViewTextBoxColumn89"
        Me.DataGridViewTextBoxColumn89.ReadOnly = True
        Me.DataGridViewTextBoxColumn89.Width = 99
        Me.DataGridViewTextBoxColumn90.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn90.HeaderText = "Linea"
        Me.DataGridViewTextBoxColumn90.Name = "DataGridViewTextBoxColumn90"
        Me.DataGridViewTextBoxColumn90.ReadOnly = True
        Me.DataGridViewTextBoxColumn90.Width = 68
        Me.DataGridViewTextBoxColumn91.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn91.HeaderText = "Tipo"
        Me.DataGridViewTextBoxColumn91.Name = "DataGridViewTextBoxColumn91"
        Me.DataGridViewTextBoxColumn91.ReadOnly = True
        Me.DataGridViewTextBoxColumn91.Width = 61
        Me.DataGridViewTextBoxColumn92.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn92.HeaderText = "Rif.Testo"
        Me.DataGridViewTextBoxColumn92.Name = "DataGridViewTextBoxColumn92"
        Me.DataGridViewTextBoxColumn92.ReadOnly = True
        Me.DataGridViewTextBoxColumn92.Width = 90
        Me.Column58.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column58.HeaderText = "Rif.Numero"
        Me.Column58.Name = "Column58"
        Me.Column58.ReadOnly = True
        Me.Column58.Width = 104
        Me.DataGridViewTextBoxColumn93.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn93.HeaderText = "Rif.Data"
        Me.DataGridViewTextBoxColumn93.Name = "DataGridViewTextBoxColumn93"
        Me.DataGridViewTextBoxColumn93.ReadOnly = True
        Me.TabPage44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage44.Controls.Add(Me.TabControl3)
        Me.TabPage44.Location = New System.Drawing.Point(4, 25)
        Me.TabPage44.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage44.Name = "TabPage44"
        Me.TabPage44.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage44.Size = New System.Drawing.Size(1137, 242)
        Me.TabPage44.TabIndex = 1
        Me.TabPage44.Text = "Dati Riferimento"
        Me.TabControl3.Controls.Add(Me.TabPage15)
        Me.TabControl3.Controls.Add(Me.TabPage16)
        Me.TabControl3.Controls.Add(Me.TabPage17)
        Me.TabControl3.Controls.Add(Me.TabPage18)
        Me.TabControl3.Controls.Add(Me.TabPage19)
        Me.TabControl3.Controls.Add(Me.TabPage20)
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Location = New System.Drawing.Point(4, 5)
        Me.TabControl3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(1127, 231)
        Me.TabControl3.TabIndex = 127
        Me.TabPage15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage15.Controls.Add(Me.DataGridView7)
        Me.TabPage15.Location = New System.Drawing.Point(4, 25)
        Me.TabPage15.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage15.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage15.TabIndex = 2
        Me.TabPage15.Text = "Dati Ordine Acquisto"
        Me.DataGridView7.AllowUserToAddRows = False
        Me.DataGridView7.AllowUserToDeleteRows = False
        Me.DataGridView7.AllowUserToResizeColumns = False
        Me.DataGridView7.AllowUserToResizeRows = False
        Me.DataGridView7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView7.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.Column23, Me.Column24, Me.Column25, Me.DataGridViewTextBoxColumn26})
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView7.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridView7.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView7.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView7.Name = "DataGridView7"
        Me.DataGridView7.ReadOnly = True
        Me.DataGridView7.RowHeadersVisible = False
        Me.DataGridView7.RowTemplate.Height = 19
        Me.DataGridView7.RowTemplate.ReadOnly = True
        Me.DataGridView7.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView7.TabIndex = 118
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn22.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Width = 83
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn23.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 99
        Me.DataGridViewTextBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn24.HeaderText = "Num_Linea"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Width = 105
        Me.DataGridViewTextBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn25.HeaderText = "ID_Doc"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Width = 79
        Me.Column23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column23.HeaderText = "Data"
        Me.Column23.Name = "Column23"
        Me.Column23.ReadOnly = True
        Me.Column23.Width = 63
        Me.Column24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column24.HeaderText = "Num_Item"
        Me.Column24.Name = "Column24"
        Me.Column24.ReadOnly = True
        Me.Column24.Width = 96
        Me.Column25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column25.HeaderText = "Cod_CUP"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        Me.Column25.Width = 94
        Me.DataGridViewTextBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn26.HeaderText = "Cod_CIG"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.TabPage16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage16.Controls.Add(Me.DataGridView8)
        Me.TabPage16.Location = New System.Drawing.Point(4, 25)
        Me.TabPage16.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage16.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage16.TabIndex = 3
        Me.TabPage16.Text = "Dati Contratto"
        Me.DataGridView8.AllowUserToAddRows = False
        Me.DataGridView8.AllowUserToDeleteRows = False
        Me.DataGridView8.AllowUserToResizeColumns = False
        Me.DataGridView8.AllowUserToResizeRows = False
        Me.DataGridView8.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView8.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34})
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView8.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridView8.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView8.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView8.Name = "DataGridView8"
        Me.DataGridView8.ReadOnly = True
        Me.DataGridView8.RowHeadersVisible = False
        Me.DataGridView8.RowTemplate.Height = 19
        Me.DataGridView8.RowTemplate.ReadOnly = True
        Me.DataGridView8.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView8.TabIndex = 120
        Me.DataGridViewTextBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn27.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.ReadOnly = True
        Me.DataGridViewTextBoxColumn27.Width = 83
        Me.DataGridViewTextBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn28.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        Me.DataGridViewTextBoxColumn28.ReadOnly = True
        Me.DataGridViewTextBoxColumn28.Width = 99
        Me.DataGridViewTextBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn29.HeaderText = "Num_Linea"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.ReadOnly = True
        Me.DataGridViewTextBoxColumn29.Width = 105
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn30.HeaderText = "ID_Doc"
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        Me.DataGridViewTextBoxColumn30.ReadOnly = True
        Me.DataGridViewTextBoxColumn30.Width = 79
        Me.DataGridViewTextBoxColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn31.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.ReadOnly = True
        Me.DataGridViewTextBoxColumn31.Width = 63
        Me.DataGridViewTextBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn32.HeaderText = "Num_Item"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        Me.DataGridViewTextBoxColumn32.ReadOnly = True
        Me.DataGridViewTextBoxColumn32.Width = 96
        Me.DataGridViewTextBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn33.HeaderText = "Cod_CUP"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.ReadOnly = True
        Me.DataGridViewTextBoxColumn33.Width = 94
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn34.HeaderText = "Cod_CIG"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        Me.DataGridViewTextBoxColumn34.ReadOnly = True
        Me.TabPage17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage17.Controls.Add(Me.DataGridView9)
        Me.TabPage17.Location = New System.Drawing.Point(4, 25)
        Me.TabPage17.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage17.TabIndex = 4
        Me.TabPage17.Text = "Dati Convenzione"
        Me.DataGridView9.AllowUserToAddRows = False
        Me.DataGridView9.AllowUserToDeleteRows = False
        Me.DataGridView9.AllowUserToResizeColumns = False
        Me.DataGridView9.AllowUserToResizeRows = False
        Me.DataGridView9.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView9.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn35, Me.DataGridViewTextBoxColumn36, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.DataGridViewTextBoxColumn41, Me.DataGridViewTextBoxColumn42})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView9.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridView9.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView9.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView9.Name = "DataGridView9"
        Me.DataGridView9.ReadOnly = True
        Me.DataGridView9.RowHeadersVisible = False
        Me.DataGridView9.RowTemplate.Height = 19
        Me.DataGridView9.RowTemplate.ReadOnly = True
        Me.DataGridView9.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView9.TabIndex = 121
        Me.DataGridViewTextBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn35.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.ReadOnly = True
        Me.DataGridViewTextBoxColumn35.Width = 83
        Me.DataGridViewTextBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn36.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.ReadOnly = True
        Me.DataGridViewTextBoxColumn36.Width = 99
        Me.DataGridViewTextBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn37.HeaderText = "Num_Linea"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        Me.DataGridViewTextBoxColumn37.ReadOnly = True
        Me.DataGridViewTextBoxColumn37.Width = 105
        Me.DataGridViewTextBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn38.HeaderText = "ID_Doc"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        Me.DataGridViewTextBoxColumn38.ReadOnly = True
        Me.DataGridViewTextBoxColumn38.Width = 79
        Me.DataGridViewTextBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn39.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        Me.DataGridViewTextBoxColumn39.ReadOnly = True
        Me.DataGridViewTextBoxColumn39.Width = 63
        Me.DataGridViewTextBoxColumn40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn40.HeaderText = "Num_Item"
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        Me.DataGridViewTextBoxColumn40.ReadOnly = True
        Me.DataGridViewTextBoxColumn40.Width = 96
        Me.DataGridViewTextBoxColumn41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn41.HeaderText = "Cod_CUP"
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.ReadOnly = True
        Me.DataGridViewTextBoxColumn41.Width = 94
        Me.DataGridViewTextBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn42.HeaderText = "Cod_CIG"
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        Me.DataGridViewTextBoxColumn42.ReadOnly = True
        Me.TabPage18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage18.Controls.Add(Me.DataGridView10)
        Me.TabPage18.Location = New System.Drawing.Point(4, 25)
        Me.TabPage18.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage18.TabIndex = 5
        Me.TabPage18.Text = "Dati Ricezione"
        Me.DataGridView10.AllowUserToAddRows = False
        Me.DataGridView10.AllowUserToDeleteRows = False
        Me.DataGridView10.AllowUserToResizeColumns = False
        Me.DataGridView10.AllowUserToResizeRows = False
        Me.DataGridView10.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView10.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn44, Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn46, Me.DataGridViewTextBoxColumn47, Me.DataGridViewTextBoxColumn48, Me.DataGridViewTextBoxColumn49, Me.DataGridViewTextBoxColumn50})
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView10.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView10.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView10.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView10.Name = "DataGridView10"
        Me.DataGridView10.ReadOnly = True
        Me.DataGridView10.RowHeadersVisible = False
        Me.DataGridView10.RowTemplate.Height = 19
        Me.DataGridView10.RowTemplate.ReadOnly = True
        Me.DataGridView10.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView10.TabIndex = 121
        Me.DataGridViewTextBoxColumn43.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn43.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.ReadOnly = True
        Me.DataGridViewTextBoxColumn43.Width = 83
        Me.DataGridViewTextBoxColumn44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn44.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        Me.DataGridViewTextBoxColumn44.ReadOnly = True
        Me.DataGridViewTextBoxColumn44.Width = 99
        Me.DataGridViewTextBoxColumn45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn45.HeaderText = "Num_Linea"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        Me.DataGridViewTextBoxColumn45.ReadOnly = True
        Me.DataGridViewTextBoxColumn45.Width = 105
        Me.DataGridViewTextBoxColumn46.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn46.HeaderText = "ID_Doc"
        Me.DataGridViewTextBoxColumn46.Name = "DataGridViewTextBoxColumn46"
        Me.DataGridViewTextBoxColumn46.ReadOnly = True
        Me.DataGridViewTextBoxColumn46.Width = 79
        Me.DataGridViewTextBoxColumn47.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn47.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.ReadOnly = True
        Me.DataGridViewTextBoxColumn47.Width = 63
        Me.DataGridViewTextBoxColumn48.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn48.HeaderText = "Num_Item"
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        Me.DataGridViewTextBoxColumn48.ReadOnly = True
        Me.DataGridViewTextBoxColumn48.Width = 96
        Me.DataGridViewTextBoxColumn49.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn49.HeaderText = "Cod_CUP"
        Me.DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        Me.DataGridViewTextBoxColumn49.ReadOnly = True
        Me.DataGridViewTextBoxColumn49.Width = 94
        Me.DataGridViewTextBoxColumn50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn50.HeaderText = "Cod_CIG"
        Me.DataGridViewTextBoxColumn50.Name = "DataGridViewTextBoxColumn50"
        Me.DataGridViewTextBoxColumn50.ReadOnly = True
        Me.TabPage19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage19.Controls.Add(Me.DataGridView11)
        Me.TabPage19.Location = New System.Drawing.Point(4, 25)
        Me.TabPage19.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage19.TabIndex = 6
        Me.TabPage19.Text = "Dati Fatture Collegate"
        Me.DataGridView11.AllowUserToAddRows = False
        Me.DataGridView11.AllowUserToDeleteRows = False
        Me.DataGridView11.AllowUserToResizeColumns = False
        Me.DataGridView11.AllowUserToResizeRows = False
        Me.DataGridView11.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView11.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn51, Me.DataGridViewTextBoxColumn52, Me.DataGridViewTextBoxColumn53, Me.DataGridViewTextBoxColumn54, Me.DataGridViewTextBoxColumn55, Me.DataGridViewTextBoxColumn56, Me.DataGridViewTextBoxColumn57, Me.DataGridViewTextBoxColumn58})
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView11.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridView11.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView11.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView11.Name = "DataGridView11"
        Me.DataGridView11.ReadOnly = True
        Me.DataGridView11.RowHeadersVisible = False
        Me.DataGridView11.RowTemplate.Height = 19
        Me.DataGridView11.RowTemplate.ReadOnly = True
        Me.DataGridView11.Size = New System.Drawing.Size(1108, 193)
        Me.DataGridView11.TabIndex = 121
        Me.DataGridViewTextBoxColumn51.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn51.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn51.Name = "DataGridViewTextBoxColumn51"
        Me.DataGridViewTextBoxColumn51.ReadOnly = True
        Me.DataGridViewTextBoxColumn51.Width = 83
        Me.DataGridViewTextBoxColumn52.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn52.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        Me.DataGridViewTextBoxColumn52.ReadOnly = True
        Me.DataGridViewTextBoxColumn52.Width = 99
        Me.DataGridViewTextBoxColumn53.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn53.HeaderText = "Num_Linea"
        Me.DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        Me.DataGridViewTextBoxColumn53.ReadOnly = True
        Me.DataGridViewTextBoxColumn53.Width = 105
        Me.DataGridViewTextBoxColumn54.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn54.HeaderText = "ID_Doc"
        Me.DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        Me.DataGridViewTextBoxColumn54.ReadOnly = True
        Me.DataGridViewTextBoxColumn54.Width = 79
        Me.DataGridViewTextBoxColumn55.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn55.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn55.Name = "DataGridViewTextBoxColumn55"
        Me.DataGridViewTextBoxColumn55.ReadOnly = True
        Me.DataGridViewTextBoxColumn55.Width = 63
        Me.DataGridViewTextBoxColumn56.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn56.HeaderText = "Num_Item"
        Me.DataGridViewTextBoxColumn56.Name = "DataGridViewTextBoxColumn56"
        Me.DataGridViewTextBoxColumn56.ReadOnly = True
        Me.DataGridViewTextBoxColumn56.Width = 96
        Me.DataGridViewTextBoxColumn57.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn57.HeaderText = "Cod_CUP"
        Me.DataGridViewTextBoxColumn57.Name = "DataGridViewTextBoxColumn57"
        Me.DataGridViewTextBoxColumn57.ReadOnly = True
        Me.DataGridViewTextBoxColumn57.Width = 94
        Me.DataGridViewTextBoxColumn58.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn58.HeaderText = "Cod_CIG"
        Me.DataGridViewTextBoxColumn58.Name = "DataGridViewTextBoxColumn58"
        Me.DataGridViewTextBoxColumn58.ReadOnly = True
        Me.TabPage20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage20.Controls.Add(Me.DataGridView12)
        Me.TabPage20.Location = New System.Drawing.Point(4, 25)
        Me.TabPage20.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage20.Name = "TabPage20"
        Me.TabPage20.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage20.TabIndex = 7
        Me.TabPage20.Text = "Dati SAL"
        Me.DataGridView12.AllowUserToAddRows = False
        Me.DataGridView12.AllowUserToDeleteRows = False
        Me.DataGridView12.AllowUserToResizeColumns = False
        Me.DataGridView12.AllowUserToResizeRows = False
        Me.DataGridView12.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView12.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn59, Me.DataGridViewTextBoxColumn60, Me.DataGridViewTextBoxColumn61})
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView12.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridView12.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView12.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView12.Name = "DataGridView12"
        Me.DataGridView12.ReadOnly = True
        Me.DataGridView12.RowHeadersVisible = False
        Me.DataGridView12.RowTemplate.Height = 19
        Me.DataGridView12.RowTemplate.ReadOnly = True
        Me.DataGridView12.Size = New System.Drawing.Size(1108, 192)
        Me.DataGridView12.TabIndex = 127
        Me.DataGridViewTextBoxColumn59.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn59.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn59.Name = "DataGridViewTextBoxColumn59"
        Me.DataGridViewTextBoxColumn59.ReadOnly = True
        Me.DataGridViewTextBoxColumn59.Width = 83
        Me.DataGridViewTextBoxColumn60.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn60.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn60.Name = "DataGridViewTextBoxColumn60"
        Me.DataGridViewTextBoxColumn60.ReadOnly = True
        Me.DataGridViewTextBoxColumn60.Width = 99
        Me.DataGridViewTextBoxColumn61.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn61.HeaderText = "Riferimento_Fase"
        Me.DataGridViewTextBoxColumn61.Name = "DataGridViewTextBoxColumn61"
        Me.DataGridViewTextBoxColumn61.ReadOnly = True
        Me.TabPage8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage8.Controls.Add(Me.DataGridView19)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(1119, 202)
        Me.TabPage8.TabIndex = 8
        Me.TabPage8.Text = "Dati Veicoli"
        Me.DataGridView19.AllowUserToAddRows = False
        Me.DataGridView19.AllowUserToDeleteRows = False
        Me.DataGridView19.AllowUserToResizeColumns = False
        Me.DataGridView19.AllowUserToResizeRows = False
        Me.DataGridView19.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView19.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn94, Me.DataGridViewTextBoxColumn95, Me.Column59, Me.DataGridViewTextBoxColumn96})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView19.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridView19.Location = New System.Drawing.Point(3, 4)
        Me.DataGridView19.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView19.Name = "DataGridView19"
        Me.DataGridView19.ReadOnly = True
        Me.DataGridView19.RowHeadersVisible = False
        Me.DataGridView19.RowTemplate.Height = 19
        Me.DataGridView19.RowTemplate.ReadOnly = True
        Me.DataGridView19.Size = New System.Drawing.Size(1109, 192)
        Me.DataGridView19.TabIndex = 128
        Me.DataGridViewTextBoxColumn94.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn94.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn94.Name = "DataGridViewTextBoxColumn94"
        Me.DataGridViewTextBoxColumn94.ReadOnly = True
        Me.DataGridViewTextBoxColumn94.Width = 83
        Me.DataGridViewTextBoxColumn95.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn95.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn95.Name = "DataGridViewTextBoxColumn95"
        Me.DataGridViewTextBoxColumn95.ReadOnly = True
        Me.DataGridViewTextBoxColumn95.Width = 99
        Me.Column59.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column59.HeaderText = "Data"
        Me.Column59.Name = "Column59"
        Me.Column59.ReadOnly = True
        Me.Column59.Width = 63
        Me.DataGridViewTextBoxColumn96.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn96.HeaderText = "Tot.Percorso"
        Me.DataGridViewTextBoxColumn96.Name = "DataGridViewTextBoxColumn96"
        Me.DataGridViewTextBoxColumn96.ReadOnly = True
        Me.TabPage45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage45.Controls.Add(Me.TabControl4)
        Me.TabPage45.Location = New System.Drawing.Point(4, 25)
        Me.TabPage45.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage45.Name = "TabPage45"
        Me.TabPage45.Size = New System.Drawing.Size(1137, 242)
        Me.TabPage45.TabIndex = 2
        Me.TabPage45.Text = "Dati DDT"
        Me.TabControl4.Controls.Add(Me.TabPage21)
        Me.TabControl4.Controls.Add(Me.TabPage22)
        Me.TabControl4.Controls.Add(Me.TabPage23)
        Me.TabControl4.Location = New System.Drawing.Point(4, 4)
        Me.TabControl4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(1131, 234)
        Me.TabControl4.TabIndex = 128
        Me.TabPage21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage21.Controls.Add(Me.DataGridView13)
        Me.TabPage21.Location = New System.Drawing.Point(4, 25)
        Me.TabPage21.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage21.Name = "TabPage21"
        Me.TabPage21.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage21.Size = New System.Drawing.Size(1123, 205)
        Me.TabPage21.TabIndex = 0
        Me.TabPage21.Text = "Dati DDT"
        Me.DataGridView13.AllowUserToAddRows = False
        Me.DataGridView13.AllowUserToDeleteRows = False
        Me.DataGridView13.AllowUserToResizeColumns = False
        Me.DataGridView13.AllowUserToResizeRows = False
        Me.DataGridView13.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView13.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn62, Me.DataGridViewTextBoxColumn63, Me.Column26, Me.DataGridViewTextBoxColumn64, Me.DataGridViewTextBoxColumn66, Me.DataGridViewTextBoxColumn67})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView13.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView13.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView13.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView13.Name = "DataGridView13"
        Me.DataGridView13.ReadOnly = True
        Me.DataGridView13.RowHeadersVisible = False
        Me.DataGridView13.RowTemplate.Height = 19
        Me.DataGridView13.RowTemplate.ReadOnly = True
        Me.DataGridView13.Size = New System.Drawing.Size(1112, 196)
        Me.DataGridView13.TabIndex = 119
        Me.DataGridViewTextBoxColumn62.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn62.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn62.Name = "DataGridViewTextBoxColumn62"
        Me.DataGridViewTextBoxColumn62.ReadOnly = True
        Me.DataGridViewTextBoxColumn62.Width = 83
        Me.DataGridViewTextBoxColumn63.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn63.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn63.Name = "DataGridViewTextBoxColumn63"
        Me.DataGridViewTextBoxColumn63.ReadOnly = True
        Me.DataGridViewTextBoxColumn63.Width = 99
        Me.Column26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column26.HeaderText = "DDT_ID"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        Me.Column26.Width = 83
        Me.DataGridViewTextBoxColumn64.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn64.HeaderText = "Num_DDT"
        Me.DataGridViewTextBoxColumn64.Name = "DataGridViewTextBoxColumn64"
        Me.DataGridViewTextBoxColumn64.ReadOnly = True
        Me.DataGridViewTextBoxColumn64.Width = 99
        Me.DataGridViewTextBoxColumn66.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn66.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn66.Name = "DataGridViewTextBoxColumn66"
        Me.DataGridViewTextBoxColumn66.ReadOnly = True
        Me.DataGridViewTextBoxColumn66.Width = 63
        Me.DataGridViewTextBoxColumn67.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn67.HeaderText = "Rif.Num_Linea"
        Me.DataGridViewTextBoxColumn67.Name = "DataGridViewTextBoxColumn67"
        Me.DataGridViewTextBoxColumn67.ReadOnly = True
        Me.TabPage22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage22.Controls.Add(Me.DataGridView14)
        Me.TabPage22.Location = New System.Drawing.Point(4, 25)
        Me.TabPage22.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage22.Name = "TabPage22"
        Me.TabPage22.Size = New System.Drawing.Size(1123, 205)
        Me.TabPage22.TabIndex = 1
        Me.TabPage22.Text = "Dati Trasporto"
        Me.DataGridView14.AllowUserToAddRows = False
        Me.DataGridView14.AllowUserToDeleteRows = False
        Me.DataGridView14.AllowUserToResizeColumns = False
        Me.DataGridView14.AllowUserToResizeRows = False
        Me.DataGridView14.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView14.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn65, Me.DataGridViewTextBoxColumn68, Me.DataGridViewTextBoxColumn69, Me.Column27, Me.Column28, Me.Column29, Me.Column30, Me.Column31, Me.Column32, Me.Column33, Me.Column34, Me.Column35, Me.Column36, Me.Column37, Me.Column38, Me.Column39, Me.Column40, Me.Column41, Me.Column42, Me.Column43, Me.Column44, Me.Column45, Me.Column46, Me.Column47, Me.Column48, Me.Column49, Me.Column50, Me.Column51, Me.DataGridViewTextBoxColumn72})
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView14.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridView14.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView14.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView14.Name = "DataGridView14"
        Me.DataGridView14.ReadOnly = True
        Me.DataGridView14.RowHeadersVisible = False
        Me.DataGridView14.RowTemplate.Height = 19
        Me.DataGridView14.RowTemplate.ReadOnly = True
        Me.DataGridView14.Size = New System.Drawing.Size(1112, 196)
        Me.DataGridView14.TabIndex = 120
        Me.DataGridViewTextBoxColumn65.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn65.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn65.Name = "DataGridViewTextBoxColumn65"
        Me.DataGridViewTextBoxColumn65.ReadOnly = True
        Me.DataGridViewTextBoxColumn65.Width = 83
        Me.DataGridViewTextBoxColumn68.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn68.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn68.Name = "DataGridViewTextBoxColumn68"
        Me.DataGridViewTextBoxColumn68.ReadOnly = True
        Me.DataGridViewTextBoxColumn68.Width = 99
        Me.DataGridViewTextBoxColumn69.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn69.HeaderText = "ID_DDT"
        Me.DataGridViewTextBoxColumn69.Name = "DataGridViewTextBoxColumn69"
        Me.DataGridViewTextBoxColumn69.ReadOnly = True
        Me.DataGridViewTextBoxColumn69.Width = 83
        Me.Column27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column27.HeaderText = "ID_Paese"
        Me.Column27.Name = "Column27"
        Me.Column27.ReadOnly = True
        Me.Column27.Width = 94
        Me.Column28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column28.HeaderText = "ID_Codice"
        Me.Column28.Name = "Column28"
        Me.Column28.ReadOnly = True
        Me.Column28.Width = 97
        Me.Column29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column29.HeaderText = "Codice_Fiscale"
        Me.Column29.Name = "Column29"
        Me.Column29.ReadOnly = True
        Me.Column29.Width = 128
        Me.Column30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column30.HeaderText = "Denominazione"
        Me.Column30.Name = "Column30"
        Me.Column30.ReadOnly = True
        Me.Column30.Width = 131
        Me.Column31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column31.HeaderText = "Nome"
        Me.Column31.Name = "Column31"
        Me.Column31.ReadOnly = True
        Me.Column31.Width = 70
        Me.Column32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column32.HeaderText = "Cognome"
        Me.Column32.Name = "Column32"
        Me.Column32.ReadOnly = True
        Me.Column32.Width = 93
        Me.Column33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column33.HeaderText = "Titolo"
        Me.Column33.Name = "Column33"
        Me.Column33.ReadOnly = True
        Me.Column33.Width = 68
        Me.Column34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column34.HeaderText = "Cod_EORI"
        Me.Column34.Name = "Column34"
        Me.Column34.ReadOnly = True
        Me.Column34.Width = 99
        Me.Column35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column35.HeaderText = "Num_Licenza_Guida"
        Me.Column35.Name = "Column35"
        Me.Column35.ReadOnly = True
        Me.Column35.Width = 165
        Me.Column36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column36.HeaderText = "Mezzo_Trasporto"
        Me.Column36.Name = "Column36"
        Me.Column36.ReadOnly = True
        Me.Column36.Width = 144
        Me.Column37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column37.HeaderText = "Causale_Trasporto"
        Me.Column37.Name = "Column37"
        Me.Column37.ReadOnly = True
        Me.Column37.Width = 154
        Me.Column38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column38.HeaderText = "Num_Colli"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        Me.Column38.Width = 96
        Me.Column39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column39.HeaderText = "Desc"
        Me.Column39.Name = "Column39"
        Me.Column39.ReadOnly = True
        Me.Column39.Width = 65
        Me.Column40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column40.HeaderText = "Peso_u.m."
        Me.Column40.Name = "Column40"
        Me.Column40.ReadOnly = True
        Me.Column41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column41.HeaderText = "Peso_Lordo"
        Me.Column41.Name = "Column41"
        Me.Column41.ReadOnly = True
        Me.Column41.Width = 110
        Me.Column42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column42.HeaderText = "Peso_Netto"
        Me.Column42.Name = "Column42"
        Me.Column42.ReadOnly = True
        Me.Column42.Width = 107
        Me.Column43.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column43.HeaderText = "Data_Ora_Ritiro"
        Me.Column43.Name = "Column43"
        Me.Column43.ReadOnly = True
        Me.Column43.Width = 136
        Me.Column44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column44.HeaderText = "Data_Inizio_Trasporto"
        Me.Column44.Name = "Column44"
        Me.Column44.ReadOnly = True
        Me.Column44.Width = 173
        Me.Column45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column45.HeaderText = "Resa"
        Me.Column45.Name = "Column45"
        Me.Column45.ReadOnly = True
        Me.Column45.Width = 66
        Me.Column46.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column46.HeaderText = "Indirizzo"
        Me.Column46.Name = "Column46"
        Me.Column46.ReadOnly = True
        Me.Column46.Width = 85
        Me.Column47.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column47.HeaderText = "Civico"
        Me.Column47.Name = "Column47"
        Me.Column47.ReadOnly = True
        Me.Column47.Width = 70
        Me.Column48.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column48.HeaderText = "CAP"
        Me.Column48.Name = "Column48"
        Me.Column48.ReadOnly = True
        Me.Column48.Width = 60
        Me.Column49.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column49.HeaderText = "Comune"
        Me.Column49.Name = "Column49"
        Me.Column49.ReadOnly = True
        Me.Column49.Width = 85
        Me.Column50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column50.HeaderText = "Provincia"
        Me.Column50.Name = "Column50"
        Me.Column50.ReadOnly = True
        Me.Column50.Width = 91
        Me.Column51.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column51.HeaderText = "Nazione"
        Me.Column51.Name = "Column51"
        Me.Column51.ReadOnly = True
        Me.Column51.Width = 85
        Me.DataGridViewTextBoxColumn72.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn72.HeaderText = "Data_Ora_Consegna"
        Me.DataGridViewTextBoxColumn72.Name = "DataGridViewTextBoxColumn72"
        Me.DataGridViewTextBoxColumn72.ReadOnly = True
        Me.TabPage23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage23.Controls.Add(Me.DataGridView15)
        Me.TabPage23.Location = New System.Drawing.Point(4, 25)
        Me.TabPage23.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage23.Name = "TabPage23"
        Me.TabPage23.Size = New System.Drawing.Size(1123, 205)
        Me.TabPage23.TabIndex = 2
        Me.TabPage23.Text = "Dati Fattura Principale"
        Me.DataGridView15.AllowUserToAddRows = False
        Me.DataGridView15.AllowUserToDeleteRows = False
        Me.DataGridView15.AllowUserToResizeColumns = False
        Me.DataGridView15.AllowUserToResizeRows = False
        Me.DataGridView15.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView15.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn70, Me.DataGridViewTextBoxColumn71, Me.Column52, Me.DataGridViewTextBoxColumn76})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView15.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView15.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView15.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView15.Name = "DataGridView15"
        Me.DataGridView15.ReadOnly = True
        Me.DataGridView15.RowHeadersVisible = False
        Me.DataGridView15.RowTemplate.Height = 19
        Me.DataGridView15.RowTemplate.ReadOnly = True
        Me.DataGridView15.Size = New System.Drawing.Size(1112, 196)
        Me.DataGridView15.TabIndex = 120
        Me.DataGridViewTextBoxColumn70.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn70.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn70.Name = "DataGridViewTextBoxColumn70"
        Me.DataGridViewTextBoxColumn70.ReadOnly = True
        Me.DataGridViewTextBoxColumn70.Width = 83
        Me.DataGridViewTextBoxColumn71.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn71.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn71.Name = "DataGridViewTextBoxColumn71"
        Me.DataGridViewTextBoxColumn71.ReadOnly = True
        Me.DataGridViewTextBoxColumn71.Width = 99
        Me.Column52.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column52.HeaderText = "Num"
        Me.Column52.Name = "Column52"
        Me.Column52.ReadOnly = True
        Me.Column52.Width = 62
        Me.DataGridViewTextBoxColumn76.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn76.HeaderText = "Data"
        Me.DataGridViewTextBoxColumn76.Name = "DataGridViewTextBoxColumn76"
        Me.DataGridViewTextBoxColumn76.ReadOnly = True
        Me.TabPage47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage47.Controls.Add(Me.DataGridView21)
        Me.TabPage47.Location = New System.Drawing.Point(4, 25)
        Me.TabPage47.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage47.Name = "TabPage47"
        Me.TabPage47.Size = New System.Drawing.Size(1137, 242)
        Me.TabPage47.TabIndex = 4
        Me.TabPage47.Text = "Dati Pagamento"
        Me.DataGridView21.AllowUserToAddRows = False
        Me.DataGridView21.AllowUserToDeleteRows = False
        Me.DataGridView21.AllowUserToResizeColumns = False
        Me.DataGridView21.AllowUserToResizeRows = False
        Me.DataGridView21.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView21.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn99, Me.DataGridViewTextBoxColumn100, Me.DataGridViewTextBoxColumn101, Me.DataGridViewTextBoxColumn102, Me.Column71, Me.Column72, Me.Column73, Me.Column74, Me.Column75, Me.Column76, Me.Column77, Me.Column78, Me.Column79, Me.Column80, Me.Column81, Me.Column82, Me.Column83, Me.Column84, Me.Column85, Me.Column86, Me.Column87, Me.Column88, Me.Column89, Me.Column90})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView21.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView21.Location = New System.Drawing.Point(4, 2)
        Me.DataGridView21.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView21.Name = "DataGridView21"
        Me.DataGridView21.ReadOnly = True
        Me.DataGridView21.RowHeadersVisible = False
        Me.DataGridView21.RowTemplate.Height = 19
        Me.DataGridView21.RowTemplate.ReadOnly = True
        Me.DataGridView21.Size = New System.Drawing.Size(1127, 233)
        Me.DataGridView21.TabIndex = 121
        Me.DataGridViewTextBoxColumn99.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn99.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn99.Name = "DataGridViewTextBoxColumn99"
        Me.DataGridViewTextBoxColumn99.ReadOnly = True
        Me.DataGridViewTextBoxColumn99.Width = 83
        Me.DataGridViewTextBoxColumn100.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn100.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn100.Name = "DataGridViewTextBoxColumn100"
        Me.DataGridViewTextBoxColumn100.ReadOnly = True
        Me.DataGridViewTextBoxColumn100.Width = 99
        Me.DataGridViewTextBoxColumn101.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn101.HeaderText = "Condizioni_Pagamento"
        Me.DataGridViewTextBoxColumn101.Name = "DataGridViewTextBoxColumn101"
        Me.DataGridViewTextBoxColumn101.ReadOnly = True
        Me.DataGridViewTextBoxColumn101.Width = 178
        Me.DataGridViewTextBoxColumn102.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn102.HeaderText = "Beneficiario"
        Me.DataGridViewTextBoxColumn102.Name = "DataGridViewTextBoxColumn102"
        Me.DataGridViewTextBoxColumn102.ReadOnly = True
        Me.DataGridViewTextBoxColumn102.Width = 107
        Me.Column71.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column71.HeaderText = "Modalità_Pagamento"
        Me.Column71.Name = "Column71"
        Me.Column71.ReadOnly = True
        Me.Column71.Width = 166
        Me.Column72.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column72.HeaderText = "Data_Rif.Termini_Pagamento"
        Me.Column72.Name = "Column72"
        Me.Column72.ReadOnly = True
        Me.Column72.Width = 219
        Me.Column73.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column73.HeaderText = "Giorni_Termini_Pagamento"
        Me.Column73.Name = "Column73"
        Me.Column73.ReadOnly = True
        Me.Column73.Width = 206
        Me.Column74.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column74.HeaderText = "Data_Scadenza_Pagamento"
        Me.Column74.Name = "Column74"
        Me.Column74.ReadOnly = True
        Me.Column74.Width = 214
        Me.Column75.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column75.HeaderText = "Importo_Pagamento"
        Me.Column75.Name = "Column75"
        Me.Column75.ReadOnly = True
        Me.Column75.Width = 160
        Me.Column76.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column76.HeaderText = "Cod.Ufficio_Postale"
        Me.Column76.Name = "Column76"
        Me.Column76.ReadOnly = True
        Me.Column76.Width = 156
        Me.Column77.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column77.HeaderText = "Cognome_Quietanza"
        Me.Column77.Name = "Column77"
        Me.Column77.ReadOnly = True
        Me.Column77.Width = 166
        Me.Column78.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column78.HeaderText = "Nome_Quietanza"
        Me.Column78.Name = "Column78"
        Me.Column78.ReadOnly = True
        Me.Column78.Width = 143
        Me.Column79.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column79.HeaderText = "CFQuietanza"
        Me.Column79.Name = "Column79"
        Me.Column79.ReadOnly = True
        Me.Column79.Width = 115
        Me.Column80.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column80.HeaderText = "Titolo_Quietanza"
        Me.Column80.Name = "Column80"
        Me.Column80.ReadOnly = True
        Me.Column80.Width = 141
        Me.Column81.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column81.HeaderText = "Istituto_Finanziario"
        Me.Column81.Name = "Column81"
        Me.Column81.ReadOnly = True
        Me.Column81.Width = 151
        Me.Column82.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column82.HeaderText = "IBAN"
        Me.Column82.Name = "Column82"
        Me.Column82.ReadOnly = True
        Me.Column82.Width = 64
        Me.Column83.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column83.HeaderText = "ABI"
        Me.Column83.Name = "Column83"
        Me.Column83.ReadOnly = True
        Me.Column83.Width = 54
        Me.Column84.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column84.HeaderText = "CAB"
        Me.Column84.Name = "Column84"
        Me.Column84.ReadOnly = True
        Me.Column84.Width = 60
        Me.Column85.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column85.HeaderText = "BIC"
        Me.Column85.Name = "Column85"
        Me.Column85.ReadOnly = True
        Me.Column85.Width = 54
        Me.Column86.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column86.HeaderText = "Sconto_Pagamento_Anticipato"
        Me.Column86.Name = "Column86"
        Me.Column86.ReadOnly = True
        Me.Column86.Width = 227
        Me.Column87.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column87.HeaderText = "Data_Limite_Pagamento_Anticipato"
        Me.Column87.Name = "Column87"
        Me.Column87.ReadOnly = True
        Me.Column87.Width = 258
        Me.Column88.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column88.HeaderText = "Penalità_Pagamenti_Ritardati"
        Me.Column88.Name = "Column88"
        Me.Column88.ReadOnly = True
        Me.Column88.Width = 220
        Me.Column89.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column89.HeaderText = "Data_Decorrenza_Penale"
        Me.Column89.Name = "Column89"
        Me.Column89.ReadOnly = True
        Me.Column89.Width = 197
        Me.Column90.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column90.HeaderText = "Codice_Pagamento"
        Me.Column90.Name = "Column90"
        Me.Column90.ReadOnly = True
        Me.TabPage48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage48.Controls.Add(Me.DataGridView22)
        Me.TabPage48.Location = New System.Drawing.Point(4, 25)
        Me.TabPage48.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage48.Name = "TabPage48"
        Me.TabPage48.Size = New System.Drawing.Size(1137, 242)
        Me.TabPage48.TabIndex = 5
        Me.TabPage48.Text = "Allegati"
        Me.DataGridView22.AllowUserToAddRows = False
        Me.DataGridView22.AllowUserToDeleteRows = False
        Me.DataGridView22.AllowUserToResizeColumns = False
        Me.DataGridView22.AllowUserToResizeRows = False
        Me.DataGridView22.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView22.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn103, Me.DataGridViewTextBoxColumn104, Me.DataGridViewTextBoxColumn105, Me.DataGridViewTextBoxColumn106, Me.DataGridViewTextBoxColumn107, Me.DataGridViewTextBoxColumn108, Me.DataGridViewTextBoxColumn109})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView22.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView22.Location = New System.Drawing.Point(4, 4)
        Me.DataGridView22.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView22.Name = "DataGridView22"
        Me.DataGridView22.ReadOnly = True
        Me.DataGridView22.RowHeadersVisible = False
        Me.DataGridView22.RowTemplate.Height = 19
        Me.DataGridView22.RowTemplate.ReadOnly = True
        Me.DataGridView22.Size = New System.Drawing.Size(1127, 233)
        Me.DataGridView22.TabIndex = 122
        Me.DataGridViewTextBoxColumn103.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn103.HeaderText = "ID_Riga"
        Me.DataGridViewTextBoxColumn103.Name = "DataGridViewTextBoxColumn103"
        Me.DataGridViewTextBoxColumn103.ReadOnly = True
        Me.DataGridViewTextBoxColumn103.Width = 83
        Me.DataGridViewTextBoxColumn104.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn104.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn104.Name = "DataGridViewTextBoxColumn104"
        Me.DataGridViewTextBoxColumn104.ReadOnly = True
        Me.DataGridViewTextBoxColumn104.Width = 99
        Me.DataGridViewTextBoxColumn105.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn105.HeaderText = "Attachment"
        Me.DataGridViewTextBoxColumn105.Name = "DataGridViewTextBoxColumn105"
        Me.DataGridViewTextBoxColumn105.ReadOnly = True
        Me.DataGridViewTextBoxColumn105.Width = 104
        Me.DataGridViewTextBoxColumn106.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn106.HeaderText = "Nome_Attachment"
        Me.DataGridViewTextBoxColumn106.Name = "DataGridViewTextBoxColumn106"
        Me.DataGridViewTextBoxColumn106.ReadOnly = True
        Me.DataGridViewTextBoxColumn106.Width = 149
        Me.DataGridViewTextBoxColumn107.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn107.HeaderText = "Algoritmo_di_Compressione"
        Me.DataGridViewTextBoxColumn107.Name = "DataGridViewTextBoxColumn107"
        Me.DataGridViewTextBoxColumn107.ReadOnly = True
        Me.DataGridViewTextBoxColumn107.Width = 209
        Me.DataGridViewTextBoxColumn108.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn108.HeaderText = "Formato_Attachment"
        Me.DataGridViewTextBoxColumn108.Name = "DataGridViewTextBoxColumn108"
        Me.DataGridViewTextBoxColumn108.ReadOnly = True
        Me.DataGridViewTextBoxColumn108.Width = 164
        Me.DataGridViewTextBoxColumn109.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn109.HeaderText = "Descrizione_Attchment"
        Me.DataGridViewTextBoxColumn109.Name = "DataGridViewTextBoxColumn109"
        Me.DataGridViewTextBoxColumn109.ReadOnly = True
        Me.Panel113.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel113.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel113.Controls.Add(Me.Label204)
        Me.Panel113.Controls.Add(Me.Label198)
        Me.Panel113.Controls.Add(Me.TextBox57)
        Me.Panel113.Controls.Add(Me.TextBox9)
        Me.Panel113.Controls.Add(Me.TextBox147)
        Me.Panel113.Location = New System.Drawing.Point(195, 4)
        Me.Panel113.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel113.Name = "Panel113"
        Me.Panel113.Size = New System.Drawing.Size(201, 82)
        Me.Panel113.TabIndex = 98
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(71, 49)
        Me.Label204.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(48, 17)
        Me.Label204.TabIndex = 121
        Me.Label204.Text = "ANNO"
        Me.Label198.AutoSize = True
        Me.Label198.Location = New System.Drawing.Point(4, 11)
        Me.Label198.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(118, 17)
        Me.Label198.TabIndex = 120
        Me.Label198.Text = "DOCUMENTO N°"
        Me.TextBox57.BackColor = System.Drawing.Color.White
        Me.TextBox57.Location = New System.Drawing.Point(129, 6)
        Me.TextBox57.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.ReadOnly = True
        Me.TextBox57.Size = New System.Drawing.Size(64, 22)
        Me.TextBox57.TabIndex = 43
        Me.TextBox9.Location = New System.Drawing.Point(8, 43)
        Me.TextBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(35, 22)
        Me.TextBox9.TabIndex = 20
        Me.TextBox9.Text = "0"
        Me.TextBox9.Visible = False
        Me.TextBox147.BackColor = System.Drawing.Color.White
        Me.TextBox147.Location = New System.Drawing.Point(128, 46)
        Me.TextBox147.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox147.Name = "TextBox147"
        Me.TextBox147.ReadOnly = True
        Me.TextBox147.Size = New System.Drawing.Size(65, 22)
        Me.TextBox147.TabIndex = 95
        Me.Panel40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel40.Controls.Add(Me.ComboBox66)
        Me.Panel40.Controls.Add(Me.Label406)
        Me.Panel40.Controls.Add(Me.Panel41)
        Me.Panel40.Controls.Add(Me.Label205)
        Me.Panel40.Controls.Add(Me.RadioButton12)
        Me.Panel40.Controls.Add(Me.RadioButton11)
        Me.Panel40.Location = New System.Drawing.Point(195, 90)
        Me.Panel40.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(201, 567)
        Me.Panel40.TabIndex = 30
        Me.ComboBox66.FormattingEnabled = True
        Me.ComboBox66.Location = New System.Drawing.Point(113, 84)
        Me.ComboBox66.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox66.Name = "ComboBox66"
        Me.ComboBox66.Size = New System.Drawing.Size(71, 24)
        Me.ComboBox66.TabIndex = 116
        Me.Label406.AutoSize = True
        Me.Label406.Location = New System.Drawing.Point(15, 87)
        Me.Label406.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label406.Name = "Label406"
        Me.Label406.Size = New System.Drawing.Size(96, 17)
        Me.Label406.TabIndex = 115
        Me.Label406.Text = "Numerazione:"
        Me.Panel41.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Panel41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel41.Controls.Add(Me.TextBox340)
        Me.Panel41.Controls.Add(Me.Label407)
        Me.Panel41.Controls.Add(Me.Label201)
        Me.Panel41.Controls.Add(Me.NumericUpDown1)
        Me.Panel41.Controls.Add(Me.Button16)
        Me.Panel41.Controls.Add(Me.DataGridView4)
        Me.Panel41.Controls.Add(Me.Button17)
        Me.Panel41.Controls.Add(Me.TextBox176)
        Me.Panel41.Controls.Add(Me.Label202)
        Me.Panel41.Location = New System.Drawing.Point(3, 121)
        Me.Panel41.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(193, 440)
        Me.Panel41.TabIndex = 119
        Me.TextBox340.BackColor = System.Drawing.Color.White
        Me.TextBox340.Location = New System.Drawing.Point(109, 91)
        Me.TextBox340.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox340.Name = "TextBox340"
        Me.TextBox340.ReadOnly = True
        Me.TextBox340.Size = New System.Drawing.Size(71, 22)
        Me.TextBox340.TabIndex = 117
        Me.Label407.AutoSize = True
        Me.Label407.Location = New System.Drawing.Point(11, 95)
        Me.Label407.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label407.Name = "Label407"
        Me.Label407.Size = New System.Drawing.Size(96, 17)
        Me.Label407.TabIndex = 116
        Me.Label407.Text = "Numerazione:"
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(0, 7)
        Me.Label201.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(107, 17)
        Me.Label201.TabIndex = 0
        Me.Label201.Text = "Fatture Inserite:"
        Me.NumericUpDown1.Enabled = False
        Me.NumericUpDown1.Location = New System.Drawing.Point(109, 5)
        Me.NumericUpDown1.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.ReadOnly = True
        Me.NumericUpDown1.Size = New System.Drawing.Size(73, 22)
        Me.NumericUpDown1.TabIndex = 1
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Button16.Location = New System.Drawing.Point(9, 37)
        Me.Button16.Margin = New System.Windows.Forms.Padding(4)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(173, 48)
        Me.Button16.TabIndex = 2
        Me.Button16.Text = "Aggiungi Fattura" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "al Documento"
        Me.Button16.UseVisualStyleBackColor = True
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.AllowUserToResizeColumns = False
        Me.DataGridView4.AllowUserToResizeRows = False
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.Column91})
        Me.DataGridView4.Location = New System.Drawing.Point(8, 119)
        Me.DataGridView4.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.ReadOnly = True
        Me.DataGridView4.RowHeadersVisible = False
        Me.DataGridView4.RowTemplate.Height = 19
        Me.DataGridView4.RowTemplate.ReadOnly = True
        Me.DataGridView4.Size = New System.Drawing.Size(173, 196)
        Me.DataGridView4.TabIndex = 111
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn12.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn13.HeaderText = "Fatt.ID"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 74
        Me.Column91.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column91.HeaderText = "Fatt.N°"
        Me.Column91.Name = "Column91"
        Me.Column91.ReadOnly = True
        Me.Button17.ForeColor = System.Drawing.Color.Red
        Me.Button17.Location = New System.Drawing.Point(8, 370)
        Me.Button17.Margin = New System.Windows.Forms.Padding(4)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(173, 59)
        Me.Button17.TabIndex = 114
        Me.Button17.Text = "Rimuovi Fattura Selezionata"
        Me.Button17.UseVisualStyleBackColor = True
        Me.TextBox176.Location = New System.Drawing.Point(8, 336)
        Me.TextBox176.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox176.Name = "TextBox176"
        Me.TextBox176.ReadOnly = True
        Me.TextBox176.Size = New System.Drawing.Size(172, 22)
        Me.TextBox176.TabIndex = 113
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(7, 318)
        Me.Label202.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(131, 17)
        Me.Label202.TabIndex = 112
        Me.Label202.Text = "Fattura Selezionata"
        Me.Label205.AutoSize = True
        Me.Label205.Location = New System.Drawing.Point(19, 2)
        Me.Label205.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(167, 17)
        Me.Label205.TabIndex = 118
        Me.Label205.Text = "Tipologia del documento:"
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(23, 54)
        Me.RadioButton12.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(148, 21)
        Me.RadioButton12.TabIndex = 117
        Me.RadioButton12.Text = "Lotto di più Fatture"
        Me.RadioButton12.UseVisualStyleBackColor = True
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Checked = True
        Me.RadioButton11.Location = New System.Drawing.Point(23, 27)
        Me.RadioButton11.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(125, 21)
        Me.RadioButton11.TabIndex = 116
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "Singola Fattura"
        Me.RadioButton11.UseVisualStyleBackColor = True
        Me.TabControl8.Controls.Add(Me.TabPage32)
        Me.TabControl8.Controls.Add(Me.TabPage33)
        Me.TabControl8.Controls.Add(Me.TabPage42)
        Me.TabControl8.Location = New System.Drawing.Point(399, 4)
        Me.TabControl8.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl8.Name = "TabControl8"
        Me.TabControl8.SelectedIndex = 0
        Me.TabControl8.Size = New System.Drawing.Size(764, 657)
        Me.TabControl8.TabIndex = 44
        Me.TabControl8.Visible = False
        Me.TabPage32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage32.Controls.Add(Me.TabControl1)
        Me.TabPage32.Location = New System.Drawing.Point(4, 25)
        Me.TabPage32.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage32.Name = "TabPage32"
        Me.TabPage32.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage32.Size = New System.Drawing.Size(756, 628)
        Me.TabPage32.TabIndex = 0
        Me.TabPage32.Text = "I N T E S T A Z I O N E"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(748, 615)
        Me.TabControl1.TabIndex = 10
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(740, 586)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dati Trasmissione"
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Button29)
        Me.Panel2.Controls.Add(Me.ComboBox67)
        Me.Panel2.Controls.Add(Me.CheckBox50)
        Me.Panel2.Controls.Add(Me.TextBox8)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.TextBox7)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.TextBox6)
        Me.Panel2.Controls.Add(Me.TextBox5)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.TextBox4)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.TextBox3)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.ComboBox1)
        Me.Panel2.Location = New System.Drawing.Point(4, 4)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(725, 572)
        Me.Panel2.TabIndex = 1
        Me.Button29.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button29.Location = New System.Drawing.Point(295, 6)
        Me.Button29.Margin = New System.Windows.Forms.Padding(4)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(77, 34)
        Me.Button29.TabIndex = 22
        Me.Button29.Text = "Help"
        Me.Button29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button29.UseVisualStyleBackColor = True
        Me.ComboBox67.FormattingEnabled = True
        Me.ComboBox67.Location = New System.Drawing.Point(7, 64)
        Me.ComboBox67.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox67.Name = "ComboBox67"
        Me.ComboBox67.Size = New System.Drawing.Size(364, 24)
        Me.ComboBox67.TabIndex = 21
        Me.ComboBox67.Text = "Seleziona dall'Anagrafica..."
        Me.CheckBox50.AutoSize = True
        Me.CheckBox50.Location = New System.Drawing.Point(7, 36)
        Me.CheckBox50.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Size = New System.Drawing.Size(180, 21)
        Me.CheckBox50.TabIndex = 20
        Me.CheckBox50.Text = "Richiama da Anagrafica"
        Me.CheckBox50.UseVisualStyleBackColor = True
        Me.TextBox8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox8.Location = New System.Drawing.Point(84, 318)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(287, 22)
        Me.TextBox8.TabIndex = 17
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(28, 321)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(47, 17)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "E-Mail"
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(15, 260)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(139, 17)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Contatti Trasmittente"
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 15)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 17)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "ID Trasmittente"
        Me.TextBox7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox7.Location = New System.Drawing.Point(85, 286)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(285, 22)
        Me.TextBox7.TabIndex = 13
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 289)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 17)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Telefono"
        Me.TextBox6.Location = New System.Drawing.Point(164, 225)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox6.MaxLength = 6
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(141, 22)
        Me.TextBox6.TabIndex = 11
        Me.TextBox6.Text = "999999"
        Me.TextBox5.Location = New System.Drawing.Point(165, 193)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(140, 22)
        Me.TextBox5.TabIndex = 11
        Me.TextBox5.Text = "SDI11"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 229)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(131, 17)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Codice Destinatario"
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 197)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(148, 17)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Formato Trasmissione"
        Me.TextBox4.Location = New System.Drawing.Point(165, 161)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox4.MaxLength = 5
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(140, 22)
        Me.TextBox4.TabIndex = 9
        Me.TextBox4.Text = "NNNNN"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(31, 165)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 17)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Progressiovo Invio"
        Me.TextBox3.Location = New System.Drawing.Point(79, 129)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(292, 22)
        Me.TextBox3.TabIndex = 7
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 133)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "ID Codice"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 101)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "ID Paese"
        Me.TextBox1.Location = New System.Drawing.Point(139, 97)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(232, 22)
        Me.TextBox1.TabIndex = 4
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(79, 97)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox1.MaxLength = 2
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox1.TabIndex = 3
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage2.Size = New System.Drawing.Size(740, 586)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Cedente Prestatore"
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel108)
        Me.Panel3.Controls.Add(Me.Button55)
        Me.Panel3.Controls.Add(Me.TextBox22)
        Me.Panel3.Controls.Add(Me.ComboBox61)
        Me.Panel3.Controls.Add(Me.CheckBox4)
        Me.Panel3.Controls.Add(Me.TextBox40)
        Me.Panel3.Controls.Add(Me.Label50)
        Me.Panel3.Controls.Add(Me.TextBox39)
        Me.Panel3.Controls.Add(Me.Label49)
        Me.Panel3.Controls.Add(Me.TextBox38)
        Me.Panel3.Controls.Add(Me.Label48)
        Me.Panel3.Controls.Add(Me.TextBox37)
        Me.Panel3.Controls.Add(Me.Label47)
        Me.Panel3.Controls.Add(Me.Label46)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.TextBox116)
        Me.Panel3.Controls.Add(Me.Panel12)
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.CheckBox5)
        Me.Panel3.Controls.Add(Me.ComboBox3)
        Me.Panel3.Controls.Add(Me.Label34)
        Me.Panel3.Controls.Add(Me.TextBox27)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.TextBox26)
        Me.Panel3.Controls.Add(Me.Label32)
        Me.Panel3.Controls.Add(Me.TextBox25)
        Me.Panel3.Controls.Add(Me.Label31)
        Me.Panel3.Controls.Add(Me.TextBox24)
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.TextBox23)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Controls.Add(Me.Label28)
        Me.Panel3.Controls.Add(Me.Label27)
        Me.Panel3.Controls.Add(Me.Panel10)
        Me.Panel3.Controls.Add(Me.TextBox17)
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.TextBox16)
        Me.Panel3.Controls.Add(Me.Label21)
        Me.Panel3.Controls.Add(Me.TextBox15)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.TextBox14)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.TextBox13)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.Panel9)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.TextBox12)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.TextBox11)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.TextBox10)
        Me.Panel3.Controls.Add(Me.ComboBox2)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Location = New System.Drawing.Point(4, 4)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(725, 576)
        Me.Panel3.TabIndex = 2
        Me.Panel108.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel108.Controls.Add(Me.Button25)
        Me.Panel108.Controls.Add(Me.Button24)
        Me.Panel108.Controls.Add(Me.Button27)
        Me.Panel108.Controls.Add(Me.Button26)
        Me.Panel108.Location = New System.Drawing.Point(371, 507)
        Me.Panel108.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel108.Name = "Panel108"
        Me.Panel108.Size = New System.Drawing.Size(343, 59)
        Me.Panel108.TabIndex = 79
        Me.Button25.BackColor = System.Drawing.Color.Cyan
        Me.Button25.Location = New System.Drawing.Point(7, 10)
        Me.Button25.Margin = New System.Windows.Forms.Padding(4)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(73, 34)
        Me.Button25.TabIndex = 13
        Me.Button25.Text = "Carica"
        Me.Button25.UseVisualStyleBackColor = False
        Me.Button24.BackColor = System.Drawing.Color.Yellow
        Me.Button24.Location = New System.Drawing.Point(88, 11)
        Me.Button24.Margin = New System.Windows.Forms.Padding(4)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(71, 33)
        Me.Button24.TabIndex = 12
        Me.Button24.Text = "Salva"
        Me.Button24.UseVisualStyleBackColor = False
        Me.Button27.BackColor = System.Drawing.Color.Red
        Me.Button27.Location = New System.Drawing.Point(249, 12)
        Me.Button27.Margin = New System.Windows.Forms.Padding(4)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(83, 32)
        Me.Button27.TabIndex = 15
        Me.Button27.Text = "Elimina"
        Me.Button27.UseVisualStyleBackColor = False
        Me.Button26.BackColor = System.Drawing.Color.Silver
        Me.Button26.Location = New System.Drawing.Point(167, 11)
        Me.Button26.Margin = New System.Windows.Forms.Padding(4)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(75, 33)
        Me.Button26.TabIndex = 14
        Me.Button26.Text = "Svuota"
        Me.Button26.UseVisualStyleBackColor = False
        Me.Button55.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button55.Location = New System.Drawing.Point(276, 4)
        Me.Button55.Margin = New System.Windows.Forms.Padding(4)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(77, 34)
        Me.Button55.TabIndex = 78
        Me.Button55.Text = "Help"
        Me.Button55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button55.UseVisualStyleBackColor = True
        Me.TextBox22.Location = New System.Drawing.Point(85, 405)
        Me.TextBox22.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(53, 22)
        Me.TextBox22.TabIndex = 49
        Me.TextBox22.Visible = False
        Me.ComboBox61.FormattingEnabled = True
        Me.ComboBox61.Location = New System.Drawing.Point(85, 404)
        Me.ComboBox61.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox61.Name = "ComboBox61"
        Me.ComboBox61.Size = New System.Drawing.Size(267, 24)
        Me.ComboBox61.TabIndex = 77
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox4.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox4.Location = New System.Drawing.Point(371, 21)
        Me.CheckBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(176, 21)
        Me.CheckBox4.TabIndex = 76
        Me.CheckBox4.Text = "Stabile Organizzazione"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.TextBox40.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox40.Location = New System.Drawing.Point(528, 474)
        Me.TextBox40.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(185, 22)
        Me.TextBox40.TabIndex = 76
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(376, 478)
        Me.Label50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(149, 17)
        Me.Label50.TabIndex = 75
        Me.Label50.Text = "Rifer. Amministrazione"
        Me.TextBox39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox39.Location = New System.Drawing.Point(449, 437)
        Me.TextBox39.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(264, 22)
        Me.TextBox39.TabIndex = 74
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(393, 441)
        Me.Label49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(47, 17)
        Me.Label49.TabIndex = 73
        Me.Label49.Text = "E-Mail"
        Me.TextBox38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox38.Location = New System.Drawing.Point(449, 405)
        Me.TextBox38.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(264, 22)
        Me.TextBox38.TabIndex = 72
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(409, 409)
        Me.Label48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(30, 17)
        Me.Label48.TabIndex = 71
        Me.Label48.Text = "Fax"
        Me.TextBox37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox37.Location = New System.Drawing.Point(449, 370)
        Me.TextBox37.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(264, 22)
        Me.TextBox37.TabIndex = 70
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(376, 374)
        Me.Label47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(64, 17)
        Me.Label47.TabIndex = 69
        Me.Label47.Text = "Telefono"
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(369, 351)
        Me.Label46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(56, 17)
        Me.Label46.TabIndex = 68
        Me.Label46.Text = "Contatti"
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(361, 21)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1, 554)
        Me.PictureBox1.TabIndex = 67
        Me.PictureBox1.TabStop = False
        Me.TextBox116.Location = New System.Drawing.Point(9, 433)
        Me.TextBox116.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox116.Name = "TextBox116"
        Me.TextBox116.ReadOnly = True
        Me.TextBox116.Size = New System.Drawing.Size(343, 22)
        Me.TextBox116.TabIndex = 70
        Me.Panel12.Controls.Add(Me.TextBox174)
        Me.Panel12.Controls.Add(Me.TextBox173)
        Me.Panel12.Controls.Add(Me.ComboBox5)
        Me.Panel12.Controls.Add(Me.Label45)
        Me.Panel12.Controls.Add(Me.ComboBox4)
        Me.Panel12.Controls.Add(Me.Label44)
        Me.Panel12.Controls.Add(Me.TextBox36)
        Me.Panel12.Controls.Add(Me.Label43)
        Me.Panel12.Controls.Add(Me.CheckBox8)
        Me.Panel12.Controls.Add(Me.CheckBox7)
        Me.Panel12.Controls.Add(Me.CheckBox6)
        Me.Panel12.Controls.Add(Me.TextBox35)
        Me.Panel12.Controls.Add(Me.Label42)
        Me.Panel12.Controls.Add(Me.TextBox34)
        Me.Panel12.Controls.Add(Me.Label35)
        Me.Panel12.Enabled = False
        Me.Panel12.Location = New System.Drawing.Point(372, 180)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(347, 161)
        Me.Panel12.TabIndex = 66
        Me.TextBox174.Location = New System.Drawing.Point(152, 129)
        Me.TextBox174.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox174.Name = "TextBox174"
        Me.TextBox174.ReadOnly = True
        Me.TextBox174.Size = New System.Drawing.Size(189, 22)
        Me.TextBox174.TabIndex = 91
        Me.TextBox173.Location = New System.Drawing.Point(152, 96)
        Me.TextBox173.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox173.Name = "TextBox173"
        Me.TextBox173.ReadOnly = True
        Me.TextBox173.Size = New System.Drawing.Size(189, 22)
        Me.TextBox173.TabIndex = 90
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(93, 129)
        Me.ComboBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(49, 24)
        Me.ComboBox5.TabIndex = 89
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(8, 133)
        Me.Label45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(87, 17)
        Me.Label45.TabIndex = 88
        Me.Label45.Text = "Stato Liquid."
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(93, 96)
        Me.ComboBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(49, 24)
        Me.ComboBox4.TabIndex = 87
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(4, 100)
        Me.Label44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 17)
        Me.Label44.TabIndex = 86
        Me.Label44.Text = "Socio Unico"
        Me.TextBox36.Enabled = False
        Me.TextBox36.Location = New System.Drawing.Point(152, 64)
        Me.TextBox36.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(189, 22)
        Me.TextBox36.TabIndex = 85
        Me.TextBox36.Text = "0.00"
        Me.TextBox36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(33, 69)
        Me.Label43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(109, 17)
        Me.Label43.TabIndex = 84
        Me.Label43.Text = "Capitale Sociale"
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(156, 36)
        Me.CheckBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(47, 21)
        Me.CheckBox8.TabIndex = 83
        Me.CheckBox8.Text = "Srl"
        Me.CheckBox8.UseVisualStyleBackColor = True
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(77, 36)
        Me.CheckBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(65, 21)
        Me.CheckBox7.TabIndex = 82
        Me.CheckBox7.Text = "SApA"
        Me.CheckBox7.UseVisualStyleBackColor = True
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(8, 36)
        Me.CheckBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(56, 21)
        Me.CheckBox6.TabIndex = 81
        Me.CheckBox6.Text = "SpA"
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.TextBox35.Location = New System.Drawing.Point(243, 4)
        Me.TextBox35.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(99, 22)
        Me.TextBox35.TabIndex = 80
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(221, 7)
        Me.Label42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(24, 17)
        Me.Label42.TabIndex = 79
        Me.Label42.Text = "N°"
        Me.TextBox34.Location = New System.Drawing.Point(68, 4)
        Me.TextBox34.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(144, 22)
        Me.TextBox34.TabIndex = 78
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(4, 7)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 17)
        Me.Label35.TabIndex = 77
        Me.Label35.Text = "Ufficio"
        Me.Panel11.Controls.Add(Me.TextBox33)
        Me.Panel11.Controls.Add(Me.Label41)
        Me.Panel11.Controls.Add(Me.TextBox32)
        Me.Panel11.Controls.Add(Me.Label40)
        Me.Panel11.Controls.Add(Me.TextBox31)
        Me.Panel11.Controls.Add(Me.Label39)
        Me.Panel11.Controls.Add(Me.TextBox30)
        Me.Panel11.Controls.Add(Me.Label38)
        Me.Panel11.Controls.Add(Me.TextBox29)
        Me.Panel11.Controls.Add(Me.Label37)
        Me.Panel11.Controls.Add(Me.TextBox28)
        Me.Panel11.Controls.Add(Me.Label36)
        Me.Panel11.Enabled = False
        Me.Panel11.Location = New System.Drawing.Point(372, 43)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(347, 100)
        Me.Panel11.TabIndex = 65
        Me.TextBox33.Location = New System.Drawing.Point(291, 68)
        Me.TextBox33.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.ReadOnly = True
        Me.TextBox33.Size = New System.Drawing.Size(51, 22)
        Me.TextBox33.TabIndex = 75
        Me.TextBox33.Text = "IT"
        Me.TextBox33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(221, 71)
        Me.Label41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(60, 17)
        Me.Label41.TabIndex = 74
        Me.Label41.Text = "Nazione"
        Me.TextBox32.Location = New System.Drawing.Point(80, 68)
        Me.TextBox32.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(51, 22)
        Me.TextBox32.TabIndex = 73
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(4, 71)
        Me.Label40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(66, 17)
        Me.Label40.TabIndex = 72
        Me.Label40.Text = "Provincia"
        Me.TextBox31.Location = New System.Drawing.Point(172, 36)
        Me.TextBox31.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(169, 22)
        Me.TextBox31.TabIndex = 71
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(112, 39)
        Me.Label39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(60, 17)
        Me.Label39.TabIndex = 70
        Me.Label39.Text = "Comune"
        Me.TextBox30.Location = New System.Drawing.Point(49, 36)
        Me.TextBox30.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(56, 22)
        Me.TextBox30.TabIndex = 69
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(4, 39)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(35, 17)
        Me.Label38.TabIndex = 68
        Me.Label38.Text = "CAP"
        Me.TextBox29.Location = New System.Drawing.Point(292, 4)
        Me.TextBox29.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(49, 22)
        Me.TextBox29.TabIndex = 67
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(269, 7)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(24, 17)
        Me.Label37.TabIndex = 66
        Me.Label37.Text = "N°"
        Me.TextBox28.Location = New System.Drawing.Point(72, 4)
        Me.TextBox28.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(196, 22)
        Me.TextBox28.TabIndex = 66
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(4, 7)
        Me.Label36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 17)
        Me.Label36.TabIndex = 65
        Me.Label36.Text = "Indirizzo"
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox5.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox5.Location = New System.Drawing.Point(372, 151)
        Me.CheckBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(121, 21)
        Me.CheckBox5.TabIndex = 76
        Me.CheckBox5.Text = "Iscrizione REA"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(284, 544)
        Me.ComboBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox3.MaxLength = 2
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox3.TabIndex = 63
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(215, 551)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 17)
        Me.Label34.TabIndex = 61
        Me.Label34.Text = "Nazione"
        Me.TextBox27.Location = New System.Drawing.Point(63, 545)
        Me.TextBox27.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(56, 22)
        Me.TextBox27.TabIndex = 60
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(16, 549)
        Me.Label33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(41, 17)
        Me.Label33.TabIndex = 59
        Me.Label33.Text = "Prov."
        Me.TextBox26.Location = New System.Drawing.Point(185, 512)
        Me.TextBox26.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(167, 22)
        Me.TextBox26.TabIndex = 58
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(125, 516)
        Me.Label32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(60, 17)
        Me.Label32.TabIndex = 57
        Me.Label32.Text = "Comune"
        Me.TextBox25.Location = New System.Drawing.Point(63, 512)
        Me.TextBox25.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(56, 22)
        Me.TextBox25.TabIndex = 56
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(21, 517)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 17)
        Me.Label31.TabIndex = 55
        Me.Label31.Text = "CAP"
        Me.TextBox24.Location = New System.Drawing.Point(303, 480)
        Me.TextBox24.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(49, 22)
        Me.TextBox24.TabIndex = 54
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(280, 484)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(24, 17)
        Me.Label30.TabIndex = 53
        Me.Label30.Text = "N°"
        Me.TextBox23.Location = New System.Drawing.Point(63, 480)
        Me.TextBox23.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(212, 22)
        Me.TextBox23.TabIndex = 52
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(3, 485)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(60, 17)
        Me.Label29.TabIndex = 51
        Me.Label29.Text = "Indirizzo"
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(11, 463)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(41, 17)
        Me.Label28.TabIndex = 50
        Me.Label28.Text = "Sede"
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(4, 409)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(82, 17)
        Me.Label27.TabIndex = 48
        Me.Label27.Text = "Reg.Fiscale"
        Me.Panel10.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.TextBox21)
        Me.Panel10.Controls.Add(Me.DateTimePicker2)
        Me.Panel10.Controls.Add(Me.TextBox19)
        Me.Panel10.Controls.Add(Me.Label23)
        Me.Panel10.Controls.Add(Me.Label26)
        Me.Panel10.Controls.Add(Me.TextBox18)
        Me.Panel10.Controls.Add(Me.TextBox20)
        Me.Panel10.Controls.Add(Me.Label24)
        Me.Panel10.Controls.Add(Me.Label25)
        Me.Panel10.Location = New System.Drawing.Point(4, 334)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(354, 64)
        Me.Panel10.TabIndex = 47
        Me.TextBox21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox21.Location = New System.Drawing.Point(224, 36)
        Me.TextBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(97, 22)
        Me.TextBox21.TabIndex = 46
        Me.TextBox21.Text = "AAAA-MM-GG"
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(324, 36)
        Me.DateTimePicker2.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker2.TabIndex = 129
        Me.TextBox19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox19.Location = New System.Drawing.Point(312, 4)
        Me.TextBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox19.MaxLength = 2
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(35, 22)
        Me.TextBox19.TabIndex = 42
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(1, 7)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 17)
        Me.Label23.TabIndex = 39
        Me.Label23.Text = "Albo Prof."
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(185, 39)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(38, 17)
        Me.Label26.TabIndex = 45
        Me.Label26.Text = "Data"
        Me.TextBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox18.Location = New System.Drawing.Point(80, 4)
        Me.TextBox18.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(180, 22)
        Me.TextBox18.TabIndex = 40
        Me.TextBox20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox20.Location = New System.Drawing.Point(80, 36)
        Me.TextBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(99, 22)
        Me.TextBox20.TabIndex = 44
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(264, 9)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 17)
        Me.Label24.TabIndex = 41
        Me.Label24.Text = "Prov."
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(16, 39)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(54, 17)
        Me.Label25.TabIndex = 43
        Me.Label25.Text = "N° iscr."
        Me.TextBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox17.Location = New System.Drawing.Point(88, 304)
        Me.TextBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox17.MaxLength = 17
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(264, 22)
        Me.TextBox17.TabIndex = 38
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(12, 308)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 17)
        Me.Label22.TabIndex = 37
        Me.Label22.Text = "Cod EORI"
        Me.TextBox16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox16.Location = New System.Drawing.Point(88, 272)
        Me.TextBox16.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(264, 22)
        Me.TextBox16.TabIndex = 36
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(35, 276)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 17)
        Me.Label21.TabIndex = 35
        Me.Label21.Text = "Titolo"
        Me.TextBox15.Enabled = False
        Me.TextBox15.Location = New System.Drawing.Point(88, 240)
        Me.TextBox15.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(264, 22)
        Me.TextBox15.TabIndex = 34
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 244)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 17)
        Me.Label20.TabIndex = 33
        Me.Label20.Text = "Cognome"
        Me.TextBox14.Enabled = False
        Me.TextBox14.Location = New System.Drawing.Point(88, 208)
        Me.TextBox14.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(264, 22)
        Me.TextBox14.TabIndex = 32
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(32, 212)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 17)
        Me.Label19.TabIndex = 31
        Me.Label19.Text = "Nome"
        Me.TextBox13.Location = New System.Drawing.Point(121, 176)
        Me.TextBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(231, 22)
        Me.TextBox13.TabIndex = 30
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 180)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(106, 17)
        Me.Label18.TabIndex = 29
        Me.Label18.Text = "Denominazione"
        Me.Panel9.Controls.Add(Me.RadioButton1)
        Me.Panel9.Controls.Add(Me.RadioButton2)
        Me.Panel9.Location = New System.Drawing.Point(85, 139)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(227, 30)
        Me.Panel9.TabIndex = 28
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton1.TabIndex = 26
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Persona Giuridica"
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton2.TabIndex = 27
        Me.RadioButton2.Text = "Persona Fisica"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(5, 144)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 17)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "Anagrafica"
        Me.TextBox12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox12.Location = New System.Drawing.Point(121, 107)
        Me.TextBox12.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(231, 22)
        Me.TextBox12.TabIndex = 24
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 111)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(99, 17)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "Codice Fiscale"
        Me.TextBox11.Location = New System.Drawing.Point(88, 75)
        Me.TextBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(264, 22)
        Me.TextBox11.TabIndex = 22
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 79)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 17)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "ID Codice"
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 47)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 17)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "ID Paese"
        Me.TextBox10.Location = New System.Drawing.Point(148, 43)
        Me.TextBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.Size = New System.Drawing.Size(204, 22)
        Me.TextBox10.TabIndex = 19
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(88, 43)
        Me.ComboBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox2.MaxLength = 2
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox2.TabIndex = 18
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(5, 21)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 17)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "ID FIscale IVA"
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.Panel4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Size = New System.Drawing.Size(740, 586)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Rappresentante Fiscale"
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Button56)
        Me.Panel4.Controls.Add(Me.Panel13)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Location = New System.Drawing.Point(4, 4)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(725, 576)
        Me.Panel4.TabIndex = 3
        Me.Button56.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button56.Location = New System.Drawing.Point(376, 2)
        Me.Button56.Margin = New System.Windows.Forms.Padding(4)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(77, 34)
        Me.Button56.TabIndex = 23
        Me.Button56.Text = "Help"
        Me.Button56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button56.UseVisualStyleBackColor = True
        Me.Panel13.Controls.Add(Me.TextBox49)
        Me.Panel13.Controls.Add(Me.Label60)
        Me.Panel13.Controls.Add(Me.TextBox48)
        Me.Panel13.Controls.Add(Me.Label59)
        Me.Panel13.Controls.Add(Me.TextBox47)
        Me.Panel13.Controls.Add(Me.Label58)
        Me.Panel13.Controls.Add(Me.TextBox46)
        Me.Panel13.Controls.Add(Me.Label57)
        Me.Panel13.Controls.Add(Me.TextBox45)
        Me.Panel13.Controls.Add(Me.Label55)
        Me.Panel13.Controls.Add(Me.Panel14)
        Me.Panel13.Controls.Add(Me.Label56)
        Me.Panel13.Controls.Add(Me.TextBox44)
        Me.Panel13.Controls.Add(Me.Label54)
        Me.Panel13.Controls.Add(Me.TextBox43)
        Me.Panel13.Controls.Add(Me.Label53)
        Me.Panel13.Controls.Add(Me.TextBox42)
        Me.Panel13.Controls.Add(Me.Label51)
        Me.Panel13.Controls.Add(Me.ComboBox6)
        Me.Panel13.Controls.Add(Me.Label52)
        Me.Panel13.Enabled = False
        Me.Panel13.Location = New System.Drawing.Point(4, 34)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(463, 318)
        Me.Panel13.TabIndex = 1
        Me.TextBox49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox49.Location = New System.Drawing.Point(121, 286)
        Me.TextBox49.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox49.MaxLength = 17
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(327, 22)
        Me.TextBox49.TabIndex = 42
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(29, 289)
        Me.Label60.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(70, 17)
        Me.Label60.TabIndex = 41
        Me.Label60.Text = "Cod EORI"
        Me.TextBox48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox48.Location = New System.Drawing.Point(121, 254)
        Me.TextBox48.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(327, 22)
        Me.TextBox48.TabIndex = 40
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(63, 257)
        Me.Label59.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(43, 17)
        Me.Label59.TabIndex = 39
        Me.Label59.Text = "Titolo"
        Me.TextBox47.Enabled = False
        Me.TextBox47.Location = New System.Drawing.Point(121, 222)
        Me.TextBox47.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(327, 22)
        Me.TextBox47.TabIndex = 38
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(40, 225)
        Me.Label58.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(68, 17)
        Me.Label58.TabIndex = 37
        Me.Label58.Text = "Cognome"
        Me.TextBox46.Enabled = False
        Me.TextBox46.Location = New System.Drawing.Point(121, 190)
        Me.TextBox46.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(327, 22)
        Me.TextBox46.TabIndex = 36
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(63, 193)
        Me.Label57.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(45, 17)
        Me.Label57.TabIndex = 35
        Me.Label57.Text = "Nome"
        Me.TextBox45.Location = New System.Drawing.Point(121, 158)
        Me.TextBox45.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(327, 22)
        Me.TextBox45.TabIndex = 34
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(7, 161)
        Me.Label55.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(106, 17)
        Me.Label55.TabIndex = 33
        Me.Label55.Text = "Denominazione"
        Me.Panel14.Controls.Add(Me.RadioButton3)
        Me.Panel14.Controls.Add(Me.RadioButton4)
        Me.Panel14.Location = New System.Drawing.Point(85, 121)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(227, 30)
        Me.Panel14.TabIndex = 32
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton3.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton3.TabIndex = 26
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Persona Giuridica"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton4.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton4.TabIndex = 27
        Me.RadioButton4.Text = "Persona Fisica"
        Me.RadioButton4.UseVisualStyleBackColor = True
        Me.Label56.AutoSize = True
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(5, 126)
        Me.Label56.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(76, 17)
        Me.Label56.TabIndex = 31
        Me.Label56.Text = "Anagrafica"
        Me.TextBox44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox44.Location = New System.Drawing.Point(117, 89)
        Me.TextBox44.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(331, 22)
        Me.TextBox44.TabIndex = 29
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(8, 92)
        Me.Label54.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(99, 17)
        Me.Label54.TabIndex = 28
        Me.Label54.Text = "Codice Fiscale"
        Me.TextBox43.Location = New System.Drawing.Point(84, 57)
        Me.TextBox43.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(364, 22)
        Me.TextBox43.TabIndex = 27
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(8, 60)
        Me.Label53.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(68, 17)
        Me.Label53.TabIndex = 26
        Me.Label53.Text = "ID Codice"
        Me.TextBox42.Location = New System.Drawing.Point(144, 25)
        Me.TextBox42.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.ReadOnly = True
        Me.TextBox42.Size = New System.Drawing.Size(304, 22)
        Me.TextBox42.TabIndex = 25
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(8, 28)
        Me.Label51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(65, 17)
        Me.Label51.TabIndex = 22
        Me.Label51.Text = "ID Paese"
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(84, 25)
        Me.ComboBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox6.MaxLength = 2
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox6.TabIndex = 23
        Me.Label52.AutoSize = True
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(1, 2)
        Me.Label52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(94, 17)
        Me.Label52.TabIndex = 21
        Me.Label52.Text = "ID FIscale IVA"
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.Location = New System.Drawing.Point(8, 6)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(300, 21)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Ci si avvale di un ""Rappresentante Fiscale"""
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.TabPage4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage4.Controls.Add(Me.Panel5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage4.Size = New System.Drawing.Size(740, 586)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Cessionario Committente"
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.ComboBox68)
        Me.Panel5.Controls.Add(Me.CheckBox51)
        Me.Panel5.Controls.Add(Me.Button57)
        Me.Panel5.Controls.Add(Me.ComboBox8)
        Me.Panel5.Controls.Add(Me.Label72)
        Me.Panel5.Controls.Add(Me.TextBox59)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Controls.Add(Me.TextBox60)
        Me.Panel5.Controls.Add(Me.Label74)
        Me.Panel5.Controls.Add(Me.TextBox61)
        Me.Panel5.Controls.Add(Me.Label75)
        Me.Panel5.Controls.Add(Me.TextBox62)
        Me.Panel5.Controls.Add(Me.Label76)
        Me.Panel5.Controls.Add(Me.TextBox63)
        Me.Panel5.Controls.Add(Me.Label77)
        Me.Panel5.Controls.Add(Me.Label78)
        Me.Panel5.Controls.Add(Me.TextBox50)
        Me.Panel5.Controls.Add(Me.Label62)
        Me.Panel5.Controls.Add(Me.TextBox51)
        Me.Panel5.Controls.Add(Me.Label63)
        Me.Panel5.Controls.Add(Me.TextBox52)
        Me.Panel5.Controls.Add(Me.Label64)
        Me.Panel5.Controls.Add(Me.TextBox53)
        Me.Panel5.Controls.Add(Me.Label65)
        Me.Panel5.Controls.Add(Me.TextBox54)
        Me.Panel5.Controls.Add(Me.Label66)
        Me.Panel5.Controls.Add(Me.Panel15)
        Me.Panel5.Controls.Add(Me.Label67)
        Me.Panel5.Controls.Add(Me.TextBox55)
        Me.Panel5.Controls.Add(Me.Label68)
        Me.Panel5.Controls.Add(Me.TextBox56)
        Me.Panel5.Controls.Add(Me.Label69)
        Me.Panel5.Controls.Add(Me.Label70)
        Me.Panel5.Controls.Add(Me.TextBox58)
        Me.Panel5.Controls.Add(Me.ComboBox7)
        Me.Panel5.Controls.Add(Me.Label71)
        Me.Panel5.Location = New System.Drawing.Point(4, 4)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(725, 576)
        Me.Panel5.TabIndex = 4
        Me.ComboBox68.FormattingEnabled = True
        Me.ComboBox68.Location = New System.Drawing.Point(89, 62)
        Me.ComboBox68.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox68.Name = "ComboBox68"
        Me.ComboBox68.Size = New System.Drawing.Size(364, 24)
        Me.ComboBox68.TabIndex = 79
        Me.ComboBox68.Text = "Seleziona dall'Anagrafica..."
        Me.CheckBox51.AutoSize = True
        Me.CheckBox51.Location = New System.Drawing.Point(89, 33)
        Me.CheckBox51.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox51.Name = "CheckBox51"
        Me.CheckBox51.Size = New System.Drawing.Size(180, 21)
        Me.CheckBox51.TabIndex = 78
        Me.CheckBox51.Text = "Richiama da Anagrafica"
        Me.CheckBox51.UseVisualStyleBackColor = True
        Me.Button57.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button57.Location = New System.Drawing.Point(377, 5)
        Me.Button57.Margin = New System.Windows.Forms.Padding(4)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(77, 34)
        Me.Button57.TabIndex = 77
        Me.Button57.Text = "Help"
        Me.Button57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button57.UseVisualStyleBackColor = True
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(209, 470)
        Me.ComboBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox8.MaxLength = 2
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox8.TabIndex = 76
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(145, 474)
        Me.Label72.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(60, 17)
        Me.Label72.TabIndex = 75
        Me.Label72.Text = "Nazione"
        Me.TextBox59.Location = New System.Drawing.Point(81, 470)
        Me.TextBox59.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(56, 22)
        Me.TextBox59.TabIndex = 74
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(5, 474)
        Me.Label73.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(66, 17)
        Me.Label73.TabIndex = 73
        Me.Label73.Text = "Provincia"
        Me.TextBox60.Location = New System.Drawing.Point(209, 438)
        Me.TextBox60.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(244, 22)
        Me.TextBox60.TabIndex = 72
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(140, 442)
        Me.Label74.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(60, 17)
        Me.Label74.TabIndex = 71
        Me.Label74.Text = "Comune"
        Me.TextBox61.Location = New System.Drawing.Point(81, 438)
        Me.TextBox61.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(56, 22)
        Me.TextBox61.TabIndex = 70
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(36, 442)
        Me.Label75.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(35, 17)
        Me.Label75.TabIndex = 69
        Me.Label75.Text = "CAP"
        Me.TextBox62.Location = New System.Drawing.Point(404, 406)
        Me.TextBox62.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(49, 22)
        Me.TextBox62.TabIndex = 68
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(381, 410)
        Me.Label76.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(24, 17)
        Me.Label76.TabIndex = 67
        Me.Label76.Text = "N°"
        Me.TextBox63.Location = New System.Drawing.Point(81, 406)
        Me.TextBox63.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(291, 22)
        Me.TextBox63.TabIndex = 66
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(13, 410)
        Me.Label77.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(60, 17)
        Me.Label77.TabIndex = 65
        Me.Label77.Text = "Indirizzo"
        Me.Label78.AutoSize = True
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(7, 385)
        Me.Label78.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(41, 17)
        Me.Label78.TabIndex = 64
        Me.Label78.Text = "Sede"
        Me.TextBox50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox50.Location = New System.Drawing.Point(123, 356)
        Me.TextBox50.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox50.MaxLength = 17
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(331, 22)
        Me.TextBox50.TabIndex = 59
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(41, 359)
        Me.Label62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(70, 17)
        Me.Label62.TabIndex = 58
        Me.Label62.Text = "Cod EORI"
        Me.TextBox51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox51.Location = New System.Drawing.Point(123, 324)
        Me.TextBox51.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(331, 22)
        Me.TextBox51.TabIndex = 57
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(71, 327)
        Me.Label63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(43, 17)
        Me.Label63.TabIndex = 56
        Me.Label63.Text = "Titolo"
        Me.TextBox52.Enabled = False
        Me.TextBox52.Location = New System.Drawing.Point(125, 292)
        Me.TextBox52.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(328, 22)
        Me.TextBox52.TabIndex = 55
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(47, 295)
        Me.Label64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(68, 17)
        Me.Label64.TabIndex = 54
        Me.Label64.Text = "Cognome"
        Me.TextBox53.Enabled = False
        Me.TextBox53.Location = New System.Drawing.Point(125, 260)
        Me.TextBox53.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(328, 22)
        Me.TextBox53.TabIndex = 53
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(68, 263)
        Me.Label65.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(45, 17)
        Me.Label65.TabIndex = 52
        Me.Label65.Text = "Nome"
        Me.TextBox54.Location = New System.Drawing.Point(123, 228)
        Me.TextBox54.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(331, 22)
        Me.TextBox54.TabIndex = 51
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(13, 231)
        Me.Label66.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(106, 17)
        Me.Label66.TabIndex = 50
        Me.Label66.Text = "Denominazione"
        Me.Panel15.Controls.Add(Me.RadioButton5)
        Me.Panel15.Controls.Add(Me.RadioButton6)
        Me.Panel15.Location = New System.Drawing.Point(87, 191)
        Me.Panel15.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(227, 30)
        Me.Panel15.TabIndex = 49
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton5.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton5.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton5.TabIndex = 26
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Persona Giuridica"
        Me.RadioButton5.UseVisualStyleBackColor = True
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton6.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton6.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton6.TabIndex = 27
        Me.RadioButton6.Text = "Persona Fisica"
        Me.RadioButton6.UseVisualStyleBackColor = True
        Me.Label67.AutoSize = True
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(7, 196)
        Me.Label67.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(76, 17)
        Me.Label67.TabIndex = 48
        Me.Label67.Text = "Anagrafica"
        Me.TextBox55.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox55.Location = New System.Drawing.Point(123, 159)
        Me.TextBox55.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(331, 22)
        Me.TextBox55.TabIndex = 47
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(13, 162)
        Me.Label68.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(99, 17)
        Me.Label68.TabIndex = 46
        Me.Label68.Text = "Codice Fiscale"
        Me.TextBox56.Location = New System.Drawing.Point(89, 127)
        Me.TextBox56.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(364, 22)
        Me.TextBox56.TabIndex = 45
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(13, 130)
        Me.Label69.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(68, 17)
        Me.Label69.TabIndex = 44
        Me.Label69.Text = "ID Codice"
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(13, 98)
        Me.Label70.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(65, 17)
        Me.Label70.TabIndex = 40
        Me.Label70.Text = "ID Paese"
        Me.TextBox58.Location = New System.Drawing.Point(149, 95)
        Me.TextBox58.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.ReadOnly = True
        Me.TextBox58.Size = New System.Drawing.Size(304, 22)
        Me.TextBox58.TabIndex = 42
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(89, 95)
        Me.ComboBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox7.MaxLength = 2
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox7.TabIndex = 41
        Me.Label71.AutoSize = True
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(5, 11)
        Me.Label71.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(94, 17)
        Me.Label71.TabIndex = 39
        Me.Label71.Text = "ID FIscale IVA"
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage5.Controls.Add(Me.Panel6)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage5.Size = New System.Drawing.Size(740, 586)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Terzo Intermediario"
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Button58)
        Me.Panel6.Controls.Add(Me.Panel16)
        Me.Panel6.Controls.Add(Me.CheckBox3)
        Me.Panel6.Location = New System.Drawing.Point(4, 4)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(725, 576)
        Me.Panel6.TabIndex = 5
        Me.Button58.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button58.Location = New System.Drawing.Point(431, 1)
        Me.Button58.Margin = New System.Windows.Forms.Padding(4)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(77, 34)
        Me.Button58.TabIndex = 23
        Me.Button58.Text = "Help"
        Me.Button58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button58.UseVisualStyleBackColor = True
        Me.Panel16.Controls.Add(Me.TextBox175)
        Me.Panel16.Controls.Add(Me.ComboBox10)
        Me.Panel16.Controls.Add(Me.Label89)
        Me.Panel16.Controls.Add(Me.TextBox64)
        Me.Panel16.Controls.Add(Me.Label79)
        Me.Panel16.Controls.Add(Me.TextBox65)
        Me.Panel16.Controls.Add(Me.Label80)
        Me.Panel16.Controls.Add(Me.TextBox66)
        Me.Panel16.Controls.Add(Me.Label81)
        Me.Panel16.Controls.Add(Me.TextBox67)
        Me.Panel16.Controls.Add(Me.Label82)
        Me.Panel16.Controls.Add(Me.TextBox68)
        Me.Panel16.Controls.Add(Me.Label83)
        Me.Panel16.Controls.Add(Me.Panel17)
        Me.Panel16.Controls.Add(Me.Label84)
        Me.Panel16.Controls.Add(Me.TextBox69)
        Me.Panel16.Controls.Add(Me.Label85)
        Me.Panel16.Controls.Add(Me.TextBox70)
        Me.Panel16.Controls.Add(Me.Label86)
        Me.Panel16.Controls.Add(Me.TextBox71)
        Me.Panel16.Controls.Add(Me.Label87)
        Me.Panel16.Controls.Add(Me.ComboBox9)
        Me.Panel16.Controls.Add(Me.Label88)
        Me.Panel16.Enabled = False
        Me.Panel16.Location = New System.Drawing.Point(4, 32)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(532, 418)
        Me.Panel16.TabIndex = 2
        Me.TextBox175.Location = New System.Drawing.Point(216, 341)
        Me.TextBox175.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox175.Name = "TextBox175"
        Me.TextBox175.ReadOnly = True
        Me.TextBox175.Size = New System.Drawing.Size(287, 22)
        Me.TextBox175.TabIndex = 79
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(151, 341)
        Me.ComboBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(56, 24)
        Me.ComboBox10.TabIndex = 78
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(13, 348)
        Me.Label89.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(128, 17)
        Me.Label89.TabIndex = 77
        Me.Label89.Text = "Soggetto Emittente"
        Me.TextBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox64.Location = New System.Drawing.Point(123, 292)
        Me.TextBox64.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox64.MaxLength = 17
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(380, 22)
        Me.TextBox64.TabIndex = 42
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(41, 295)
        Me.Label79.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(70, 17)
        Me.Label79.TabIndex = 41
        Me.Label79.Text = "Cod EORI"
        Me.TextBox65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox65.Location = New System.Drawing.Point(123, 260)
        Me.TextBox65.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(380, 22)
        Me.TextBox65.TabIndex = 40
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(71, 263)
        Me.Label80.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(43, 17)
        Me.Label80.TabIndex = 39
        Me.Label80.Text = "Titolo"
        Me.TextBox66.Enabled = False
        Me.TextBox66.Location = New System.Drawing.Point(123, 228)
        Me.TextBox66.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(380, 22)
        Me.TextBox66.TabIndex = 38
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(45, 231)
        Me.Label81.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(68, 17)
        Me.Label81.TabIndex = 37
        Me.Label81.Text = "Cognome"
        Me.TextBox67.Enabled = False
        Me.TextBox67.Location = New System.Drawing.Point(123, 196)
        Me.TextBox67.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(380, 22)
        Me.TextBox67.TabIndex = 36
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(68, 199)
        Me.Label82.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(45, 17)
        Me.Label82.TabIndex = 35
        Me.Label82.Text = "Nome"
        Me.TextBox68.Location = New System.Drawing.Point(123, 164)
        Me.TextBox68.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(380, 22)
        Me.TextBox68.TabIndex = 34
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(13, 167)
        Me.Label83.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(106, 17)
        Me.Label83.TabIndex = 33
        Me.Label83.Text = "Denominazione"
        Me.Panel17.Controls.Add(Me.RadioButton7)
        Me.Panel17.Controls.Add(Me.RadioButton8)
        Me.Panel17.Location = New System.Drawing.Point(87, 127)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(227, 30)
        Me.Panel17.TabIndex = 32
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Checked = True
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton7.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton7.TabIndex = 26
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Persona Giuridica"
        Me.RadioButton7.UseVisualStyleBackColor = True
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton8.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton8.TabIndex = 27
        Me.RadioButton8.Text = "Persona Fisica"
        Me.RadioButton8.UseVisualStyleBackColor = True
        Me.Label84.AutoSize = True
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(7, 132)
        Me.Label84.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(76, 17)
        Me.Label84.TabIndex = 31
        Me.Label84.Text = "Anagrafica"
        Me.TextBox69.Location = New System.Drawing.Point(119, 90)
        Me.TextBox69.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(384, 22)
        Me.TextBox69.TabIndex = 29
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(9, 94)
        Me.Label85.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(99, 17)
        Me.Label85.TabIndex = 28
        Me.Label85.Text = "Codice Fiscale"
        Me.TextBox70.Location = New System.Drawing.Point(119, 59)
        Me.TextBox70.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(384, 22)
        Me.TextBox70.TabIndex = 27
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(43, 63)
        Me.Label86.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(68, 17)
        Me.Label86.TabIndex = 26
        Me.Label86.Text = "ID Codice"
        Me.TextBox71.Location = New System.Drawing.Point(179, 27)
        Me.TextBox71.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.ReadOnly = True
        Me.TextBox71.Size = New System.Drawing.Size(324, 22)
        Me.TextBox71.TabIndex = 25
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(43, 31)
        Me.Label87.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(65, 17)
        Me.Label87.TabIndex = 22
        Me.Label87.Text = "ID Paese"
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(119, 27)
        Me.ComboBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox9.MaxLength = 2
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox9.TabIndex = 23
        Me.Label88.AutoSize = True
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(11, 6)
        Me.Label88.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(94, 17)
        Me.Label88.TabIndex = 21
        Me.Label88.Text = "ID FIscale IVA"
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox3.Location = New System.Drawing.Point(11, 4)
        Me.CheckBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(277, 21)
        Me.CheckBox3.TabIndex = 0
        Me.CheckBox3.Text = "Terzo Intermediario/Soggetto Emittente"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.TabPage33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage33.Controls.Add(Me.TextBox41)
        Me.TabPage33.Controls.Add(Me.Label203)
        Me.TabPage33.Controls.Add(Me.TabControl2)
        Me.TabPage33.Controls.Add(Me.ComboBox24)
        Me.TabPage33.Location = New System.Drawing.Point(4, 25)
        Me.TabPage33.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage33.Name = "TabPage33"
        Me.TabPage33.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage33.Size = New System.Drawing.Size(756, 628)
        Me.TabPage33.TabIndex = 1
        Me.TabPage33.Text = "C O R P O"
        Me.TextBox41.Enabled = False
        Me.TextBox41.Location = New System.Drawing.Point(275, 7)
        Me.TextBox41.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(35, 22)
        Me.TextBox41.TabIndex = 24
        Me.TextBox41.Visible = False
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(3, 10)
        Me.Label203.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(136, 17)
        Me.Label203.TabIndex = 113
        Me.Label203.Text = "Seleziona Fattura ID"
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage12)
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.TabControl2.Controls.Add(Me.TabPage9)
        Me.TabControl2.Controls.Add(Me.TabPage10)
        Me.TabControl2.Location = New System.Drawing.Point(4, 36)
        Me.TabControl2.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(748, 592)
        Me.TabControl2.TabIndex = 11
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.Panel45)
        Me.TabPage6.Controls.Add(Me.Panel43)
        Me.TabPage6.Controls.Add(Me.Panel44)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage6.Size = New System.Drawing.Size(740, 563)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "Dati Generali"
        Me.Panel45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel45.Controls.Add(Me.Panel22)
        Me.Panel45.Controls.Add(Me.CheckBox11)
        Me.Panel45.Location = New System.Drawing.Point(363, 234)
        Me.Panel45.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(370, 137)
        Me.Panel45.TabIndex = 44
        Me.Panel22.Controls.Add(Me.Button1)
        Me.Panel22.Controls.Add(Me.TextBox88)
        Me.Panel22.Controls.Add(Me.Label110)
        Me.Panel22.Controls.Add(Me.TextBox89)
        Me.Panel22.Controls.Add(Me.Label111)
        Me.Panel22.Controls.Add(Me.ComboBox18)
        Me.Panel22.Controls.Add(Me.Label112)
        Me.Panel22.Enabled = False
        Me.Panel22.Location = New System.Drawing.Point(4, 28)
        Me.Panel22.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(360, 102)
        Me.Panel22.TabIndex = 84
        Me.Button1.Location = New System.Drawing.Point(32, 70)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(297, 28)
        Me.Button1.TabIndex = 94
        Me.Button1.Text = "Aggiungi Sconto/Maggiorazione"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseVisualStyleBackColor = True
        Me.TextBox88.Location = New System.Drawing.Point(59, 38)
        Me.TextBox88.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(296, 22)
        Me.TextBox88.TabIndex = 71
        Me.TextBox88.Text = "0.00"
        Me.TextBox88.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(3, 43)
        Me.Label110.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(55, 17)
        Me.Label110.TabIndex = 70
        Me.Label110.Text = "Importo"
        Me.TextBox89.Location = New System.Drawing.Point(240, 6)
        Me.TextBox89.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(115, 22)
        Me.TextBox89.TabIndex = 69
        Me.TextBox89.Text = "0.00"
        Me.TextBox89.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(132, 10)
        Me.Label111.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(100, 17)
        Me.Label111.TabIndex = 68
        Me.Label111.Text = "Percentuale %"
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.Location = New System.Drawing.Point(59, 6)
        Me.ComboBox18.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(60, 24)
        Me.ComboBox18.TabIndex = 67
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(13, 10)
        Me.Label112.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(36, 17)
        Me.Label112.TabIndex = 66
        Me.Label112.Text = "Tipo"
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox11.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox11.Location = New System.Drawing.Point(1, 7)
        Me.CheckBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox11.TabIndex = 85
        Me.CheckBox11.Text = "Sconto / Maggiorazione"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.Panel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel43.Controls.Add(Me.TextBox339)
        Me.Panel43.Controls.Add(Me.TextBox75)
        Me.Panel43.Controls.Add(Me.DateTimePicker1)
        Me.Panel43.Controls.Add(Me.Panel20)
        Me.Panel43.Controls.Add(Me.TextBox92)
        Me.Panel43.Controls.Add(Me.Button15)
        Me.Panel43.Controls.Add(Me.Label109)
        Me.Panel43.Controls.Add(Me.CheckBox9)
        Me.Panel43.Controls.Add(Me.CheckBox12)
        Me.Panel43.Controls.Add(Me.CheckBox2)
        Me.Panel43.Controls.Add(Me.TextBox87)
        Me.Panel43.Controls.Add(Me.TextBox91)
        Me.Panel43.Controls.Add(Me.Label99)
        Me.Panel43.Controls.Add(Me.Label113)
        Me.Panel43.Controls.Add(Me.TextBox122)
        Me.Panel43.Controls.Add(Me.ComboBox11)
        Me.Panel43.Controls.Add(Me.Label114)
        Me.Panel43.Controls.Add(Me.TextBox79)
        Me.Panel43.Controls.Add(Me.TextBox90)
        Me.Panel43.Controls.Add(Me.TextBox80)
        Me.Panel43.Controls.Add(Me.Label91)
        Me.Panel43.Controls.Add(Me.Label92)
        Me.Panel43.Controls.Add(Me.ComboBox12)
        Me.Panel43.Controls.Add(Me.TextBox73)
        Me.Panel43.Controls.Add(Me.Label93)
        Me.Panel43.Controls.Add(Me.TextBox74)
        Me.Panel43.Controls.Add(Me.Label94)
        Me.Panel43.Location = New System.Drawing.Point(4, 4)
        Me.Panel43.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(350, 430)
        Me.Panel43.TabIndex = 44
        Me.TextBox339.Enabled = False
        Me.TextBox339.Location = New System.Drawing.Point(320, 71)
        Me.TextBox339.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox339.Name = "TextBox339"
        Me.TextBox339.Size = New System.Drawing.Size(23, 22)
        Me.TextBox339.TabIndex = 129
        Me.TextBox339.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox75.Enabled = False
        Me.TextBox75.Location = New System.Drawing.Point(243, 71)
        Me.TextBox75.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(68, 22)
        Me.TextBox75.TabIndex = 70
        Me.TextBox75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(163, 70)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker1.TabIndex = 128
        Me.Panel20.Controls.Add(Me.TextBox78)
        Me.Panel20.Controls.Add(Me.ComboBox14)
        Me.Panel20.Controls.Add(Me.Label98)
        Me.Panel20.Controls.Add(Me.TextBox77)
        Me.Panel20.Controls.Add(Me.Label97)
        Me.Panel20.Controls.Add(Me.TextBox76)
        Me.Panel20.Controls.Add(Me.Label96)
        Me.Panel20.Controls.Add(Me.ComboBox13)
        Me.Panel20.Controls.Add(Me.Label95)
        Me.Panel20.Controls.Add(Me.TextBox104)
        Me.Panel20.Enabled = False
        Me.Panel20.Location = New System.Drawing.Point(5, 119)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(337, 108)
        Me.Panel20.TabIndex = 71
        Me.TextBox78.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox78.Location = New System.Drawing.Point(125, 73)
        Me.TextBox78.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox78.Multiline = True
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.ReadOnly = True
        Me.TextBox78.Size = New System.Drawing.Size(207, 29)
        Me.TextBox78.TabIndex = 74
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.Location = New System.Drawing.Point(59, 75)
        Me.ComboBox14.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(47, 24)
        Me.ComboBox14.TabIndex = 73
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(3, 79)
        Me.Label98.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(59, 17)
        Me.Label98.TabIndex = 72
        Me.Label98.Text = "Causale"
        Me.TextBox77.Location = New System.Drawing.Point(272, 39)
        Me.TextBox77.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(60, 22)
        Me.TextBox77.TabIndex = 71
        Me.TextBox77.Text = "0.00"
        Me.TextBox77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(204, 43)
        Me.Label97.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(59, 17)
        Me.Label97.TabIndex = 70
        Me.Label97.Text = "Aliquota"
        Me.TextBox76.Location = New System.Drawing.Point(59, 39)
        Me.TextBox76.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(92, 22)
        Me.TextBox76.TabIndex = 69
        Me.TextBox76.Text = "0.00"
        Me.TextBox76.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(3, 43)
        Me.Label96.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(55, 17)
        Me.Label96.TabIndex = 68
        Me.Label96.Text = "Importo"
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Location = New System.Drawing.Point(59, 6)
        Me.ComboBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(71, 24)
        Me.ComboBox13.TabIndex = 67
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(13, 10)
        Me.Label95.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(36, 17)
        Me.Label95.TabIndex = 66
        Me.Label95.Text = "Tipo"
        Me.TextBox104.Location = New System.Drawing.Point(139, 6)
        Me.TextBox104.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox104.Name = "TextBox104"
        Me.TextBox104.ReadOnly = True
        Me.TextBox104.Size = New System.Drawing.Size(193, 22)
        Me.TextBox104.TabIndex = 70
        Me.TextBox92.Location = New System.Drawing.Point(88, 362)
        Me.TextBox92.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.ReadOnly = True
        Me.TextBox92.Size = New System.Drawing.Size(47, 22)
        Me.TextBox92.TabIndex = 93
        Me.Button15.Location = New System.Drawing.Point(12, 394)
        Me.Button15.Margin = New System.Windows.Forms.Padding(4)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(297, 28)
        Me.Button15.TabIndex = 96
        Me.Button15.Text = "Inserisci Dati Generali"
        Me.Button15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button15.UseVisualStyleBackColor = True
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(8, 271)
        Me.Label109.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(109, 17)
        Me.Label109.TabIndex = 86
        Me.Label109.Text = "Importo Tot Doc"
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox9.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox9.Location = New System.Drawing.Point(8, 238)
        Me.CheckBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(61, 21)
        Me.CheckBox9.TabIndex = 80
        Me.CheckBox9.Text = "Bollo"
        Me.CheckBox9.UseVisualStyleBackColor = True
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox12.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox12.Location = New System.Drawing.Point(11, 366)
        Me.CheckBox12.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(68, 21)
        Me.CheckBox12.TabIndex = 92
        Me.CheckBox12.Text = "Art 73"
        Me.CheckBox12.UseVisualStyleBackColor = True
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox2.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox2.Location = New System.Drawing.Point(5, 101)
        Me.CheckBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(207, 21)
        Me.CheckBox2.TabIndex = 76
        Me.CheckBox2.Text = "Ritenuta (acconto/definitivo)"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.TextBox87.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox87.Location = New System.Drawing.Point(125, 267)
        Me.TextBox87.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(212, 22)
        Me.TextBox87.TabIndex = 87
        Me.TextBox87.Text = "0.00"
        Me.TextBox87.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox91.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox91.Location = New System.Drawing.Point(71, 331)
        Me.TextBox91.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Size = New System.Drawing.Size(267, 22)
        Me.TextBox91.TabIndex = 91
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(132, 239)
        Me.Label99.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(55, 17)
        Me.Label99.TabIndex = 78
        Me.Label99.Text = "Importo"
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(8, 303)
        Me.Label113.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(110, 17)
        Me.Label113.TabIndex = 88
        Me.Label113.Text = "Arrotondamento"
        Me.TextBox122.Location = New System.Drawing.Point(156, 5)
        Me.TextBox122.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox122.Name = "TextBox122"
        Me.TextBox122.ReadOnly = True
        Me.TextBox122.Size = New System.Drawing.Size(187, 22)
        Me.TextBox122.TabIndex = 70
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.Location = New System.Drawing.Point(76, 4)
        Me.ComboBox11.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(71, 24)
        Me.ComboBox11.TabIndex = 65
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(8, 335)
        Me.Label114.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(59, 17)
        Me.Label114.TabIndex = 90
        Me.Label114.Text = "Causale"
        Me.TextBox79.Enabled = False
        Me.TextBox79.Location = New System.Drawing.Point(196, 235)
        Me.TextBox79.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(141, 22)
        Me.TextBox79.TabIndex = 79
        Me.TextBox79.Text = "0.00"
        Me.TextBox79.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox90.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox90.Location = New System.Drawing.Point(125, 299)
        Me.TextBox90.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.Size = New System.Drawing.Size(212, 22)
        Me.TextBox90.TabIndex = 89
        Me.TextBox90.Text = "0.00"
        Me.TextBox90.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox80.Location = New System.Drawing.Point(85, 235)
        Me.TextBox80.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.ReadOnly = True
        Me.TextBox80.Size = New System.Drawing.Size(36, 22)
        Me.TextBox80.TabIndex = 81
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(1, 7)
        Me.Label91.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(69, 17)
        Me.Label91.TabIndex = 64
        Me.Label91.Text = "Tipo Doc."
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(1, 41)
        Me.Label92.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(46, 17)
        Me.Label92.TabIndex = 66
        Me.Label92.Text = "Divisa"
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.Location = New System.Drawing.Point(49, 37)
        Me.ComboBox12.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(75, 24)
        Me.ComboBox12.TabIndex = 67
        Me.TextBox73.Location = New System.Drawing.Point(132, 37)
        Me.TextBox73.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.ReadOnly = True
        Me.TextBox73.Size = New System.Drawing.Size(211, 22)
        Me.TextBox73.TabIndex = 68
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(1, 74)
        Me.Label93.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(38, 17)
        Me.Label93.TabIndex = 53
        Me.Label93.Text = "Data"
        Me.TextBox74.Enabled = False
        Me.TextBox74.Location = New System.Drawing.Point(49, 70)
        Me.TextBox74.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(107, 22)
        Me.TextBox74.TabIndex = 54
        Me.TextBox74.Text = "AAAA-MM-GG"
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(187, 76)
        Me.Label94.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(58, 17)
        Me.Label94.TabIndex = 69
        Me.Label94.Text = "Numero"
        Me.Panel44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel44.Controls.Add(Me.Panel21)
        Me.Panel44.Controls.Add(Me.CheckBox10)
        Me.Panel44.Location = New System.Drawing.Point(363, 4)
        Me.Panel44.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(370, 222)
        Me.Panel44.TabIndex = 44
        Me.Panel21.Controls.Add(Me.TextBox85)
        Me.Panel21.Controls.Add(Me.ComboBox62)
        Me.Panel21.Controls.Add(Me.Button14)
        Me.Panel21.Controls.Add(Me.TextBox86)
        Me.Panel21.Controls.Add(Me.Label108)
        Me.Panel21.Controls.Add(Me.Label107)
        Me.Panel21.Controls.Add(Me.ComboBox15)
        Me.Panel21.Controls.Add(Me.Label106)
        Me.Panel21.Controls.Add(Me.TextBox84)
        Me.Panel21.Controls.Add(Me.Label105)
        Me.Panel21.Controls.Add(Me.TextBox81)
        Me.Panel21.Controls.Add(Me.Label101)
        Me.Panel21.Controls.Add(Me.TextBox82)
        Me.Panel21.Controls.Add(Me.Label102)
        Me.Panel21.Controls.Add(Me.TextBox83)
        Me.Panel21.Controls.Add(Me.Label103)
        Me.Panel21.Controls.Add(Me.ComboBox16)
        Me.Panel21.Controls.Add(Me.Label104)
        Me.Panel21.Enabled = False
        Me.Panel21.Location = New System.Drawing.Point(4, 26)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(360, 193)
        Me.Panel21.TabIndex = 82
        Me.TextBox85.Location = New System.Drawing.Point(195, 102)
        Me.TextBox85.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(41, 22)
        Me.TextBox85.TabIndex = 79
        Me.TextBox85.Visible = False
        Me.ComboBox62.FormattingEnabled = True
        Me.ComboBox62.Location = New System.Drawing.Point(195, 101)
        Me.ComboBox62.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox62.Name = "ComboBox62"
        Me.ComboBox62.Size = New System.Drawing.Size(160, 24)
        Me.ComboBox62.TabIndex = 96
        Me.Button14.Location = New System.Drawing.Point(32, 162)
        Me.Button14.Margin = New System.Windows.Forms.Padding(4)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(297, 28)
        Me.Button14.TabIndex = 95
        Me.Button14.Text = "Aggiungi Cassa Previdenziale"
        Me.Button14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button14.UseVisualStyleBackColor = True
        Me.TextBox86.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox86.Location = New System.Drawing.Point(195, 133)
        Me.TextBox86.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(160, 22)
        Me.TextBox86.TabIndex = 81
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(5, 137)
        Me.Label108.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(187, 17)
        Me.Label108.TabIndex = 80
        Me.Label108.Text = "Riferimento Amministrazione"
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(137, 106)
        Me.Label107.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(51, 17)
        Me.Label107.TabIndex = 78
        Me.Label107.Text = "Natura"
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Location = New System.Drawing.Point(73, 103)
        Me.ComboBox15.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(56, 24)
        Me.ComboBox15.TabIndex = 77
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(5, 108)
        Me.Label106.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(61, 17)
        Me.Label106.TabIndex = 76
        Me.Label106.Text = "Ritenuta"
        Me.TextBox84.Location = New System.Drawing.Point(292, 70)
        Me.TextBox84.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(63, 22)
        Me.TextBox84.TabIndex = 75
        Me.TextBox84.Text = "0.00"
        Me.TextBox84.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(221, 74)
        Me.Label105.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(60, 17)
        Me.Label105.TabIndex = 74
        Me.Label105.Text = "Aliq. IVA"
        Me.TextBox81.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox81.Location = New System.Drawing.Point(73, 71)
        Me.TextBox81.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(120, 22)
        Me.TextBox81.TabIndex = 73
        Me.TextBox81.Text = "0.00"
        Me.TextBox81.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(3, 75)
        Me.Label101.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(71, 17)
        Me.Label101.TabIndex = 72
        Me.Label101.Text = "Imponibile"
        Me.TextBox82.Location = New System.Drawing.Point(292, 38)
        Me.TextBox82.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(63, 22)
        Me.TextBox82.TabIndex = 71
        Me.TextBox82.Text = "0.00"
        Me.TextBox82.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(209, 43)
        Me.Label102.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(75, 17)
        Me.Label102.TabIndex = 70
        Me.Label102.Text = "Aliquota %"
        Me.TextBox83.Location = New System.Drawing.Point(73, 38)
        Me.TextBox83.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(120, 22)
        Me.TextBox83.TabIndex = 69
        Me.TextBox83.Text = "0.00"
        Me.TextBox83.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(9, 43)
        Me.Label103.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(55, 17)
        Me.Label103.TabIndex = 68
        Me.Label103.Text = "Importo"
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.Location = New System.Drawing.Point(43, 6)
        Me.ComboBox16.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox16.MaxDropDownItems = 22
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(312, 24)
        Me.ComboBox16.TabIndex = 67
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(4, 12)
        Me.Label104.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(36, 17)
        Me.Label104.TabIndex = 66
        Me.Label104.Text = "Tipo"
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox10.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox10.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(158, 21)
        Me.CheckBox10.TabIndex = 83
        Me.CheckBox10.Text = "Cassa Previdenziale"
        Me.CheckBox10.UseVisualStyleBackColor = True
        Me.TabPage7.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage7.Controls.Add(Me.Panel53)
        Me.TabPage7.Controls.Add(Me.Panel42)
        Me.TabPage7.Controls.Add(Me.Panel35)
        Me.TabPage7.Controls.Add(Me.Panel34)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage7.Size = New System.Drawing.Size(740, 563)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Dati Beni Servizi"
        Me.Panel53.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel53.Controls.Add(Me.Panel38)
        Me.Panel53.Controls.Add(Me.CheckBox22)
        Me.Panel53.Location = New System.Drawing.Point(364, 149)
        Me.Panel53.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(365, 155)
        Me.Panel53.TabIndex = 16
        Me.Panel38.Controls.Add(Me.ComboBox27)
        Me.Panel38.Controls.Add(Me.Label200)
        Me.Panel38.Controls.Add(Me.Button10)
        Me.Panel38.Controls.Add(Me.TextBox163)
        Me.Panel38.Controls.Add(Me.Label184)
        Me.Panel38.Controls.Add(Me.TextBox164)
        Me.Panel38.Controls.Add(Me.Label185)
        Me.Panel38.Controls.Add(Me.ComboBox21)
        Me.Panel38.Controls.Add(Me.Label186)
        Me.Panel38.Enabled = False
        Me.Panel38.Location = New System.Drawing.Point(3, 26)
        Me.Panel38.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(356, 123)
        Me.Panel38.TabIndex = 112
        Me.ComboBox27.FormattingEnabled = True
        Me.ComboBox27.Location = New System.Drawing.Point(244, 94)
        Me.ComboBox27.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox27.Name = "ComboBox27"
        Me.ComboBox27.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox27.TabIndex = 104
        Me.Label200.AutoSize = True
        Me.Label200.Location = New System.Drawing.Point(193, 97)
        Me.Label200.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(43, 17)
        Me.Label200.TabIndex = 103
        Me.Label200.Text = "Linea"
        Me.Button10.Location = New System.Drawing.Point(7, 70)
        Me.Button10.Margin = New System.Windows.Forms.Padding(4)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(180, 52)
        Me.Button10.TabIndex = 94
        Me.Button10.Text = "Aggiungi Sconto/Maggiorazione"
        Me.Button10.UseVisualStyleBackColor = True
        Me.TextBox163.Location = New System.Drawing.Point(65, 39)
        Me.TextBox163.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox163.Name = "TextBox163"
        Me.TextBox163.Size = New System.Drawing.Size(285, 22)
        Me.TextBox163.TabIndex = 71
        Me.TextBox163.Text = "0.00"
        Me.TextBox163.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label184.AutoSize = True
        Me.Label184.Location = New System.Drawing.Point(3, 43)
        Me.Label184.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(55, 17)
        Me.Label184.TabIndex = 70
        Me.Label184.Text = "Importo"
        Me.TextBox164.Location = New System.Drawing.Point(257, 7)
        Me.TextBox164.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox164.Name = "TextBox164"
        Me.TextBox164.Size = New System.Drawing.Size(93, 22)
        Me.TextBox164.TabIndex = 69
        Me.TextBox164.Text = "0.00"
        Me.TextBox164.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label185.AutoSize = True
        Me.Label185.Location = New System.Drawing.Point(164, 11)
        Me.Label185.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(84, 17)
        Me.Label185.TabIndex = 68
        Me.Label185.Text = "Percentuale"
        Me.ComboBox21.FormattingEnabled = True
        Me.ComboBox21.Location = New System.Drawing.Point(65, 6)
        Me.ComboBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.Size = New System.Drawing.Size(63, 24)
        Me.ComboBox21.TabIndex = 67
        Me.Label186.AutoSize = True
        Me.Label186.Location = New System.Drawing.Point(20, 10)
        Me.Label186.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(36, 17)
        Me.Label186.TabIndex = 66
        Me.Label186.Text = "Tipo"
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox22.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox22.Location = New System.Drawing.Point(3, 4)
        Me.CheckBox22.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(179, 21)
        Me.CheckBox22.TabIndex = 113
        Me.CheckBox22.Text = "Sconto / Maggiorazione"
        Me.CheckBox22.UseVisualStyleBackColor = True
        Me.Panel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel42.Controls.Add(Me.CheckBox25)
        Me.Panel42.Controls.Add(Me.Panel37)
        Me.Panel42.Location = New System.Drawing.Point(364, 4)
        Me.Panel42.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(365, 136)
        Me.Panel42.TabIndex = 15
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox25.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox25.Location = New System.Drawing.Point(3, 4)
        Me.CheckBox25.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(124, 21)
        Me.CheckBox25.TabIndex = 99
        Me.CheckBox25.Text = "Codice Articolo"
        Me.CheckBox25.UseVisualStyleBackColor = True
        Me.Panel37.Controls.Add(Me.ComboBox26)
        Me.Panel37.Controls.Add(Me.Label199)
        Me.Panel37.Controls.Add(Me.TextBox155)
        Me.Panel37.Controls.Add(Me.Label174)
        Me.Panel37.Controls.Add(Me.ComboBox20)
        Me.Panel37.Controls.Add(Me.Label180)
        Me.Panel37.Controls.Add(Me.Button9)
        Me.Panel37.Enabled = False
        Me.Panel37.Location = New System.Drawing.Point(3, 32)
        Me.Panel37.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(356, 98)
        Me.Panel37.TabIndex = 98
        Me.ComboBox26.FormattingEnabled = True
        Me.ComboBox26.Location = New System.Drawing.Point(245, 70)
        Me.ComboBox26.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox26.Name = "ComboBox26"
        Me.ComboBox26.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox26.TabIndex = 102
        Me.Label199.AutoSize = True
        Me.Label199.Location = New System.Drawing.Point(195, 74)
        Me.Label199.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(43, 17)
        Me.Label199.TabIndex = 101
        Me.Label199.Text = "Linea"
        Me.TextBox155.Location = New System.Drawing.Point(61, 37)
        Me.TextBox155.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox155.Name = "TextBox155"
        Me.TextBox155.Size = New System.Drawing.Size(289, 22)
        Me.TextBox155.TabIndex = 100
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(4, 41)
        Me.Label174.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(49, 17)
        Me.Label174.TabIndex = 99
        Me.Label174.Text = "Valore"
        Me.ComboBox20.FormattingEnabled = True
        Me.ComboBox20.Location = New System.Drawing.Point(61, 4)
        Me.ComboBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox20.Name = "ComboBox20"
        Me.ComboBox20.Size = New System.Drawing.Size(289, 24)
        Me.ComboBox20.TabIndex = 98
        Me.Label180.AutoSize = True
        Me.Label180.Location = New System.Drawing.Point(16, 7)
        Me.Label180.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(36, 17)
        Me.Label180.TabIndex = 77
        Me.Label180.Text = "Tipo"
        Me.Button9.Location = New System.Drawing.Point(8, 69)
        Me.Button9.Margin = New System.Windows.Forms.Padding(4)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(179, 28)
        Me.Button9.TabIndex = 95
        Me.Button9.Text = "Aggiungi Codice Articolo"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Panel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel35.Controls.Add(Me.Panel36)
        Me.Panel35.Controls.Add(Me.CheckBox23)
        Me.Panel35.Location = New System.Drawing.Point(364, 311)
        Me.Panel35.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(365, 188)
        Me.Panel35.TabIndex = 14
        Me.Panel36.Controls.Add(Me.DateTimePicker5)
        Me.Panel36.Controls.Add(Me.ComboBox28)
        Me.Panel36.Controls.Add(Me.Label207)
        Me.Panel36.Controls.Add(Me.TextBox171)
        Me.Panel36.Controls.Add(Me.Label195)
        Me.Panel36.Controls.Add(Me.Button11)
        Me.Panel36.Controls.Add(Me.TextBox169)
        Me.Panel36.Controls.Add(Me.Label192)
        Me.Panel36.Controls.Add(Me.TextBox170)
        Me.Panel36.Controls.Add(Me.Label193)
        Me.Panel36.Controls.Add(Me.ComboBox23)
        Me.Panel36.Controls.Add(Me.Label194)
        Me.Panel36.Enabled = False
        Me.Panel36.Location = New System.Drawing.Point(4, 28)
        Me.Panel36.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(356, 149)
        Me.Panel36.TabIndex = 124
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker5.Location = New System.Drawing.Point(180, 70)
        Me.DateTimePicker5.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker5.TabIndex = 131
        Me.ComboBox28.FormattingEnabled = True
        Me.ComboBox28.Location = New System.Drawing.Point(244, 121)
        Me.ComboBox28.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox28.Name = "ComboBox28"
        Me.ComboBox28.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox28.TabIndex = 111
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(193, 124)
        Me.Label207.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(43, 17)
        Me.Label207.TabIndex = 110
        Me.Label207.Text = "Linea"
        Me.TextBox171.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox171.Location = New System.Drawing.Point(73, 71)
        Me.TextBox171.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox171.Name = "TextBox171"
        Me.TextBox171.Size = New System.Drawing.Size(97, 22)
        Me.TextBox171.TabIndex = 109
        Me.TextBox171.Text = "AAAA-MM-GG"
        Me.Label195.AutoSize = True
        Me.Label195.Location = New System.Drawing.Point(8, 75)
        Me.Label195.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(63, 17)
        Me.Label195.TabIndex = 108
        Me.Label195.Text = "Rif. Data"
        Me.Button11.Location = New System.Drawing.Point(7, 103)
        Me.Button11.Margin = New System.Windows.Forms.Padding(4)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(179, 46)
        Me.Button11.TabIndex = 94
        Me.Button11.Text = "Aggiungi Altri Dati Gestionali"
        Me.Button11.UseVisualStyleBackColor = True
        Me.TextBox169.Location = New System.Drawing.Point(256, 39)
        Me.TextBox169.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox169.Name = "TextBox169"
        Me.TextBox169.Size = New System.Drawing.Size(93, 22)
        Me.TextBox169.TabIndex = 71
        Me.TextBox169.Text = "0.00"
        Me.TextBox169.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(171, 44)
        Me.Label192.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(83, 17)
        Me.Label192.TabIndex = 70
        Me.Label192.Text = "Rif. Numero"
        Me.TextBox170.Location = New System.Drawing.Point(73, 39)
        Me.TextBox170.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox170.Name = "TextBox170"
        Me.TextBox170.Size = New System.Drawing.Size(88, 22)
        Me.TextBox170.TabIndex = 69
        Me.Label193.AutoSize = True
        Me.Label193.Location = New System.Drawing.Point(3, 42)
        Me.Label193.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(69, 17)
        Me.Label193.TabIndex = 68
        Me.Label193.Text = "Rif. Testo"
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Location = New System.Drawing.Point(73, 7)
        Me.ComboBox23.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(276, 24)
        Me.ComboBox23.TabIndex = 67
        Me.Label194.AutoSize = True
        Me.Label194.Location = New System.Drawing.Point(36, 11)
        Me.Label194.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(36, 17)
        Me.Label194.TabIndex = 66
        Me.Label194.Text = "Tipo"
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox23.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox23.Location = New System.Drawing.Point(4, 6)
        Me.CheckBox23.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(150, 21)
        Me.CheckBox23.TabIndex = 125
        Me.CheckBox23.Text = "Altri Dati Gestionali"
        Me.CheckBox23.UseVisualStyleBackColor = True
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel34.Controls.Add(Me.TextBox168)
        Me.Panel34.Controls.Add(Me.ComboBox63)
        Me.Panel34.Controls.Add(Me.DateTimePicker4)
        Me.Panel34.Controls.Add(Me.DateTimePicker3)
        Me.Panel34.Controls.Add(Me.Panel54)
        Me.Panel34.Controls.Add(Me.Label208)
        Me.Panel34.Controls.Add(Me.Button12)
        Me.Panel34.Controls.Add(Me.TextBox167)
        Me.Panel34.Controls.Add(Me.Label179)
        Me.Panel34.Controls.Add(Me.Label178)
        Me.Panel34.Controls.Add(Me.Label189)
        Me.Panel34.Controls.Add(Me.Label182)
        Me.Panel34.Controls.Add(Me.TextBox160)
        Me.Panel34.Controls.Add(Me.TextBox161)
        Me.Panel34.Controls.Add(Me.TextBox159)
        Me.Panel34.Controls.Add(Me.TextBox110)
        Me.Panel34.Controls.Add(Me.Label173)
        Me.Panel34.Controls.Add(Me.Label183)
        Me.Panel34.Controls.Add(Me.Label190)
        Me.Panel34.Controls.Add(Me.Label181)
        Me.Panel34.Controls.Add(Me.ComboBox19)
        Me.Panel34.Controls.Add(Me.TextBox162)
        Me.Panel34.Controls.Add(Me.ComboBox22)
        Me.Panel34.Controls.Add(Me.TextBox158)
        Me.Panel34.Controls.Add(Me.Label191)
        Me.Panel34.Controls.Add(Me.Label177)
        Me.Panel34.Controls.Add(Me.TextBox166)
        Me.Panel34.Controls.Add(Me.TextBox157)
        Me.Panel34.Controls.Add(Me.Label175)
        Me.Panel34.Controls.Add(Me.Label187)
        Me.Panel34.Controls.Add(Me.Label188)
        Me.Panel34.Controls.Add(Me.Label176)
        Me.Panel34.Controls.Add(Me.TextBox156)
        Me.Panel34.Controls.Add(Me.TextBox165)
        Me.Panel34.Location = New System.Drawing.Point(4, 4)
        Me.Panel34.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(351, 552)
        Me.Panel34.TabIndex = 13
        Me.TextBox168.Location = New System.Drawing.Point(208, 279)
        Me.TextBox168.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox168.Name = "TextBox168"
        Me.TextBox168.Size = New System.Drawing.Size(53, 22)
        Me.TextBox168.TabIndex = 121
        Me.TextBox168.Visible = False
        Me.ComboBox63.FormattingEnabled = True
        Me.ComboBox63.Location = New System.Drawing.Point(207, 279)
        Me.ComboBox63.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox63.Name = "ComboBox63"
        Me.ComboBox63.Size = New System.Drawing.Size(132, 24)
        Me.ComboBox63.TabIndex = 132
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker4.Location = New System.Drawing.Point(251, 182)
        Me.DateTimePicker4.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker4.TabIndex = 131
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker3.Location = New System.Drawing.Point(251, 150)
        Me.DateTimePicker3.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker3.TabIndex = 130
        Me.Panel54.Controls.Add(Me.TextBox183)
        Me.Panel54.Controls.Add(Me.Label216)
        Me.Panel54.Controls.Add(Me.Label215)
        Me.Panel54.Controls.Add(Me.ComboBox29)
        Me.Panel54.Controls.Add(Me.TextBox182)
        Me.Panel54.Controls.Add(Me.Label214)
        Me.Panel54.Controls.Add(Me.TextBox181)
        Me.Panel54.Controls.Add(Me.Label213)
        Me.Panel54.Controls.Add(Me.TextBox180)
        Me.Panel54.Controls.Add(Me.Label212)
        Me.Panel54.Controls.Add(Me.TextBox178)
        Me.Panel54.Controls.Add(Me.Label210)
        Me.Panel54.Controls.Add(Me.TextBox179)
        Me.Panel54.Controls.Add(Me.Label211)
        Me.Panel54.Controls.Add(Me.TextBox177)
        Me.Panel54.Controls.Add(Me.Label209)
        Me.Panel54.Enabled = False
        Me.Panel54.Location = New System.Drawing.Point(8, 377)
        Me.Panel54.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(337, 130)
        Me.Panel54.TabIndex = 112
        Me.TextBox183.Location = New System.Drawing.Point(256, 101)
        Me.TextBox183.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox183.Name = "TextBox183"
        Me.TextBox183.Size = New System.Drawing.Size(73, 22)
        Me.TextBox183.TabIndex = 133
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(155, 105)
        Me.Label216.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(97, 17)
        Me.Label216.TabIndex = 132
        Me.Label216.Text = "Rif. Normativo"
        Me.Label215.AutoSize = True
        Me.Label215.Location = New System.Drawing.Point(4, 103)
        Me.Label215.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(92, 17)
        Me.Label215.TabIndex = 130
        Me.Label215.Text = "Esigibilità IVA"
        Me.ComboBox29.FormattingEnabled = True
        Me.ComboBox29.Location = New System.Drawing.Point(104, 100)
        Me.ComboBox29.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox29.Name = "ComboBox29"
        Me.ComboBox29.Size = New System.Drawing.Size(47, 24)
        Me.ComboBox29.TabIndex = 131
        Me.TextBox182.Location = New System.Drawing.Point(256, 68)
        Me.TextBox182.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox182.Name = "TextBox182"
        Me.TextBox182.ReadOnly = True
        Me.TextBox182.Size = New System.Drawing.Size(73, 22)
        Me.TextBox182.TabIndex = 129
        Me.TextBox182.Text = "0.00"
        Me.TextBox182.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label214.AutoSize = True
        Me.Label214.Location = New System.Drawing.Point(195, 71)
        Me.Label214.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(57, 17)
        Me.Label214.TabIndex = 128
        Me.Label214.Text = "Imposta"
        Me.TextBox181.Enabled = False
        Me.TextBox181.Location = New System.Drawing.Point(85, 68)
        Me.TextBox181.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox181.Name = "TextBox181"
        Me.TextBox181.Size = New System.Drawing.Size(84, 22)
        Me.TextBox181.TabIndex = 127
        Me.TextBox181.Text = "0.00"
        Me.TextBox181.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label213.AutoSize = True
        Me.Label213.Location = New System.Drawing.Point(5, 71)
        Me.Label213.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(71, 17)
        Me.Label213.TabIndex = 126
        Me.Label213.Text = "Imponibile"
        Me.TextBox180.Location = New System.Drawing.Point(256, 36)
        Me.TextBox180.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox180.Name = "TextBox180"
        Me.TextBox180.Size = New System.Drawing.Size(73, 22)
        Me.TextBox180.TabIndex = 125
        Me.TextBox180.Text = "0.00"
        Me.TextBox180.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label212.AutoSize = True
        Me.Label212.Location = New System.Drawing.Point(183, 39)
        Me.Label212.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(71, 17)
        Me.Label212.TabIndex = 124
        Me.Label212.Text = "Arrottond."
        Me.TextBox178.Location = New System.Drawing.Point(205, 4)
        Me.TextBox178.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox178.Name = "TextBox178"
        Me.TextBox178.ReadOnly = True
        Me.TextBox178.Size = New System.Drawing.Size(124, 22)
        Me.TextBox178.TabIndex = 123
        Me.Label210.AutoSize = True
        Me.Label210.Location = New System.Drawing.Point(145, 7)
        Me.Label210.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(51, 17)
        Me.Label210.TabIndex = 122
        Me.Label210.Text = "Natura"
        Me.TextBox179.Location = New System.Drawing.Point(85, 4)
        Me.TextBox179.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox179.Name = "TextBox179"
        Me.TextBox179.ReadOnly = True
        Me.TextBox179.Size = New System.Drawing.Size(47, 22)
        Me.TextBox179.TabIndex = 119
        Me.TextBox179.Text = "0.00"
        Me.TextBox179.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label211.AutoSize = True
        Me.Label211.Location = New System.Drawing.Point(15, 7)
        Me.Label211.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(60, 17)
        Me.Label211.TabIndex = 118
        Me.Label211.Text = "Aliq. IVA"
        Me.TextBox177.Enabled = False
        Me.TextBox177.Location = New System.Drawing.Point(85, 36)
        Me.TextBox177.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox177.Name = "TextBox177"
        Me.TextBox177.Size = New System.Drawing.Size(84, 22)
        Me.TextBox177.TabIndex = 71
        Me.TextBox177.Text = "0.00"
        Me.TextBox177.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(3, 39)
        Me.Label209.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(79, 17)
        Me.Label209.TabIndex = 70
        Me.Label209.Text = "Spese Acc."
        Me.Label208.AutoSize = True
        Me.Label208.ForeColor = System.Drawing.Color.Blue
        Me.Label208.Location = New System.Drawing.Point(3, 358)
        Me.Label208.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(111, 17)
        Me.Label208.TabIndex = 127
        Me.Label208.Text = "Dati di Riepilogo"
        Me.Button12.Location = New System.Drawing.Point(11, 514)
        Me.Button12.Margin = New System.Windows.Forms.Padding(4)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(297, 28)
        Me.Button12.TabIndex = 126
        Me.Button12.Text = "Aggiungi Dettaglio Linea"
        Me.Button12.UseVisualStyleBackColor = True
        Me.TextBox167.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox167.Location = New System.Drawing.Point(185, 334)
        Me.TextBox167.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox167.Name = "TextBox167"
        Me.TextBox167.Size = New System.Drawing.Size(152, 22)
        Me.TextBox167.TabIndex = 123
        Me.Label179.AutoSize = True
        Me.Label179.ForeColor = System.Drawing.Color.Blue
        Me.Label179.Location = New System.Drawing.Point(5, 5)
        Me.Label179.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(103, 17)
        Me.Label179.TabIndex = 16
        Me.Label179.Text = "Dettaglio Linee"
        Me.Label178.AutoSize = True
        Me.Label178.Location = New System.Drawing.Point(3, 27)
        Me.Label178.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(76, 17)
        Me.Label178.TabIndex = 71
        Me.Label178.Text = "Num Linea"
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(3, 337)
        Me.Label189.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(187, 17)
        Me.Label189.TabIndex = 122
        Me.Label189.Text = "Riferimento Amministrazione"
        Me.Label182.AutoSize = True
        Me.Label182.Location = New System.Drawing.Point(8, 186)
        Me.Label182.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(122, 17)
        Me.Label182.TabIndex = 108
        Me.Label182.Text = "Data Fine Periodo"
        Me.TextBox160.Location = New System.Drawing.Point(93, 25)
        Me.TextBox160.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox160.Name = "TextBox160"
        Me.TextBox160.ReadOnly = True
        Me.TextBox160.Size = New System.Drawing.Size(47, 22)
        Me.TextBox160.TabIndex = 70
        Me.TextBox161.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox161.Location = New System.Drawing.Point(144, 182)
        Me.TextBox161.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox161.Name = "TextBox161"
        Me.TextBox161.Size = New System.Drawing.Size(97, 22)
        Me.TextBox161.TabIndex = 109
        Me.TextBox161.Text = "AAAA-MM-GG"
        Me.TextBox159.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox159.Location = New System.Drawing.Point(144, 150)
        Me.TextBox159.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox159.Name = "TextBox159"
        Me.TextBox159.Size = New System.Drawing.Size(97, 22)
        Me.TextBox159.TabIndex = 107
        Me.TextBox159.Text = "AAAA-MM-GG"
        Me.TextBox110.Location = New System.Drawing.Point(237, 54)
        Me.TextBox110.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox110.Name = "TextBox110"
        Me.TextBox110.ReadOnly = True
        Me.TextBox110.Size = New System.Drawing.Size(100, 22)
        Me.TextBox110.TabIndex = 70
        Me.Label173.AutoSize = True
        Me.Label173.Location = New System.Drawing.Point(1, 58)
        Me.Label173.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(177, 17)
        Me.Label173.TabIndex = 96
        Me.Label173.Text = "Tipo Cessione Prestazione"
        Me.Label183.AutoSize = True
        Me.Label183.Location = New System.Drawing.Point(7, 218)
        Me.Label183.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(105, 17)
        Me.Label183.TabIndex = 110
        Me.Label183.Text = "Prezzo Unitario"
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(153, 283)
        Me.Label190.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(51, 17)
        Me.Label190.TabIndex = 120
        Me.Label190.Text = "Natura"
        Me.Label181.AutoSize = True
        Me.Label181.Location = New System.Drawing.Point(8, 154)
        Me.Label181.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(127, 17)
        Me.Label181.TabIndex = 106
        Me.Label181.Text = "Data Inizio Periodo"
        Me.ComboBox19.FormattingEnabled = True
        Me.ComboBox19.Location = New System.Drawing.Point(179, 54)
        Me.ComboBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox19.Name = "ComboBox19"
        Me.ComboBox19.Size = New System.Drawing.Size(49, 24)
        Me.ComboBox19.TabIndex = 97
        Me.TextBox162.Location = New System.Drawing.Point(117, 214)
        Me.TextBox162.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox162.Name = "TextBox162"
        Me.TextBox162.Size = New System.Drawing.Size(220, 22)
        Me.TextBox162.TabIndex = 111
        Me.TextBox162.Text = "0.00"
        Me.TextBox162.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ComboBox22.FormattingEnabled = True
        Me.ComboBox22.Location = New System.Drawing.Point(73, 308)
        Me.ComboBox22.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.Size = New System.Drawing.Size(67, 24)
        Me.ComboBox22.TabIndex = 119
        Me.TextBox158.Enabled = False
        Me.TextBox158.Location = New System.Drawing.Point(213, 118)
        Me.TextBox158.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox158.Name = "TextBox158"
        Me.TextBox158.Size = New System.Drawing.Size(124, 22)
        Me.TextBox158.TabIndex = 105
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(5, 313)
        Me.Label191.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(61, 17)
        Me.Label191.TabIndex = 118
        Me.Label191.Text = "Ritenuta"
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(129, 122)
        Me.Label177.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(76, 17)
        Me.Label177.TabIndex = 104
        Me.Label177.Text = "Un. misura"
        Me.TextBox166.Location = New System.Drawing.Point(75, 278)
        Me.TextBox166.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox166.Name = "TextBox166"
        Me.TextBox166.Size = New System.Drawing.Size(65, 22)
        Me.TextBox166.TabIndex = 117
        Me.TextBox166.Text = "0.00"
        Me.TextBox166.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox157.Location = New System.Drawing.Point(52, 118)
        Me.TextBox157.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox157.Name = "TextBox157"
        Me.TextBox157.Size = New System.Drawing.Size(68, 22)
        Me.TextBox157.TabIndex = 103
        Me.TextBox157.Text = "0.00"
        Me.TextBox157.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label175.AutoSize = True
        Me.Label175.Location = New System.Drawing.Point(4, 90)
        Me.Label175.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(82, 17)
        Me.Label175.TabIndex = 100
        Me.Label175.Text = "Descrizione"
        Me.Label187.AutoSize = True
        Me.Label187.Location = New System.Drawing.Point(7, 250)
        Me.Label187.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(96, 17)
        Me.Label187.TabIndex = 114
        Me.Label187.Text = "Prezzo Totale"
        Me.Label188.AutoSize = True
        Me.Label188.Location = New System.Drawing.Point(4, 282)
        Me.Label188.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(60, 17)
        Me.Label188.TabIndex = 116
        Me.Label188.Text = "Aliq. IVA"
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(3, 122)
        Me.Label176.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(35, 17)
        Me.Label176.TabIndex = 102
        Me.Label176.Text = "Q.tà"
        Me.TextBox156.Location = New System.Drawing.Point(99, 86)
        Me.TextBox156.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox156.Name = "TextBox156"
        Me.TextBox156.Size = New System.Drawing.Size(239, 22)
        Me.TextBox156.TabIndex = 101
        Me.TextBox165.Location = New System.Drawing.Point(117, 246)
        Me.TextBox165.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox165.Name = "TextBox165"
        Me.TextBox165.ReadOnly = True
        Me.TextBox165.Size = New System.Drawing.Size(220, 22)
        Me.TextBox165.TabIndex = 115
        Me.TextBox165.Text = "0.00"
        Me.TextBox165.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TabPage12.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage12.Controls.Add(Me.Panel50)
        Me.TabPage12.Controls.Add(Me.Panel24)
        Me.TabPage12.Controls.Add(Me.Panel19)
        Me.TabPage12.Controls.Add(Me.Panel49)
        Me.TabPage12.Controls.Add(Me.Panel48)
        Me.TabPage12.Controls.Add(Me.Panel47)
        Me.TabPage12.Controls.Add(Me.Panel39)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(740, 563)
        Me.TabPage12.TabIndex = 6
        Me.TabPage12.Text = "Dati Riferimento"
        Me.Panel50.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel50.Controls.Add(Me.Panel7)
        Me.Panel50.Controls.Add(Me.CheckBox18)
        Me.Panel50.Location = New System.Drawing.Point(376, 345)
        Me.Panel50.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(357, 100)
        Me.Panel50.TabIndex = 46
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Button7)
        Me.Panel7.Controls.Add(Me.TextBox123)
        Me.Panel7.Controls.Add(Me.Label1)
        Me.Panel7.Enabled = False
        Me.Panel7.Location = New System.Drawing.Point(4, 25)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(347, 69)
        Me.Panel7.TabIndex = 83
        Me.Button7.Location = New System.Drawing.Point(7, 33)
        Me.Button7.Margin = New System.Windows.Forms.Padding(4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(336, 28)
        Me.Button7.TabIndex = 95
        Me.Button7.Text = "Aggiungi Dati SAL"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button7.UseVisualStyleBackColor = True
        Me.TextBox123.Location = New System.Drawing.Point(136, 4)
        Me.TextBox123.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox123.Name = "TextBox123"
        Me.TextBox123.Size = New System.Drawing.Size(205, 22)
        Me.TextBox123.TabIndex = 81
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 17)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Riferimento Fase"
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox18.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox18.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox18.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(85, 21)
        Me.CheckBox18.TabIndex = 82
        Me.CheckBox18.Text = "Dati SAL"
        Me.CheckBox18.UseVisualStyleBackColor = True
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel24.Controls.Add(Me.Panel29)
        Me.Panel24.Controls.Add(Me.CheckBox17)
        Me.Panel24.Location = New System.Drawing.Point(376, 174)
        Me.Panel24.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(357, 163)
        Me.Panel24.TabIndex = 10
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel29.Controls.Add(Me.DateTimePicker10)
        Me.Panel29.Controls.Add(Me.ComboBox59)
        Me.Panel29.Controls.Add(Me.Button6)
        Me.Panel29.Controls.Add(Me.TextBox117)
        Me.Panel29.Controls.Add(Me.Label139)
        Me.Panel29.Controls.Add(Me.TextBox118)
        Me.Panel29.Controls.Add(Me.Label140)
        Me.Panel29.Controls.Add(Me.TextBox119)
        Me.Panel29.Controls.Add(Me.Label141)
        Me.Panel29.Controls.Add(Me.TextBox120)
        Me.Panel29.Controls.Add(Me.Label142)
        Me.Panel29.Controls.Add(Me.TextBox121)
        Me.Panel29.Controls.Add(Me.Label143)
        Me.Panel29.Controls.Add(Me.Label144)
        Me.Panel29.Enabled = False
        Me.Panel29.Location = New System.Drawing.Point(4, 25)
        Me.Panel29.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(347, 132)
        Me.Panel29.TabIndex = 12
        Me.DateTimePicker10.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker10.Location = New System.Drawing.Point(152, 39)
        Me.DateTimePicker10.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker10.Name = "DateTimePicker10"
        Me.DateTimePicker10.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker10.TabIndex = 134
        Me.ComboBox59.FormattingEnabled = True
        Me.ComboBox59.Location = New System.Drawing.Point(79, 6)
        Me.ComboBox59.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox59.Name = "ComboBox59"
        Me.ComboBox59.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox59.TabIndex = 98
        Me.Button6.Location = New System.Drawing.Point(4, 98)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(339, 28)
        Me.Button6.TabIndex = 95
        Me.Button6.Text = "Aggiungi Dati Fatture Collegate"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button6.UseVisualStyleBackColor = True
        Me.TextBox117.Location = New System.Drawing.Point(257, 68)
        Me.TextBox117.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox117.Name = "TextBox117"
        Me.TextBox117.Size = New System.Drawing.Size(84, 22)
        Me.TextBox117.TabIndex = 81
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(193, 71)
        Me.Label139.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(60, 17)
        Me.Label139.TabIndex = 80
        Me.Label139.Text = "Cod CIG"
        Me.TextBox118.Location = New System.Drawing.Point(71, 69)
        Me.TextBox118.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox118.Name = "TextBox118"
        Me.TextBox118.Size = New System.Drawing.Size(72, 22)
        Me.TextBox118.TabIndex = 79
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(3, 71)
        Me.Label140.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(65, 17)
        Me.Label140.TabIndex = 78
        Me.Label140.Text = "Cod CUP"
        Me.TextBox119.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox119.Location = New System.Drawing.Point(257, 36)
        Me.TextBox119.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox119.Name = "TextBox119"
        Me.TextBox119.Size = New System.Drawing.Size(84, 22)
        Me.TextBox119.TabIndex = 77
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(191, 39)
        Me.Label141.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(67, 17)
        Me.Label141.TabIndex = 76
        Me.Label141.Text = "Num Item"
        Me.TextBox120.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox120.Location = New System.Drawing.Point(45, 38)
        Me.TextBox120.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox120.Name = "TextBox120"
        Me.TextBox120.Size = New System.Drawing.Size(97, 22)
        Me.TextBox120.TabIndex = 75
        Me.TextBox120.Text = "AAAA-MM-GG"
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(4, 41)
        Me.Label142.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(38, 17)
        Me.Label142.TabIndex = 74
        Me.Label142.Text = "Data"
        Me.TextBox121.Location = New System.Drawing.Point(257, 4)
        Me.TextBox121.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox121.Name = "TextBox121"
        Me.TextBox121.Size = New System.Drawing.Size(84, 22)
        Me.TextBox121.TabIndex = 73
        Me.TextBox121.Text = "AAAA-NN"
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(200, 7)
        Me.Label143.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(50, 17)
        Me.Label143.TabIndex = 72
        Me.Label143.Text = "ID Doc"
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(4, 7)
        Me.Label144.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(76, 17)
        Me.Label144.TabIndex = 71
        Me.Label144.Text = "Num Linea"
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox17.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox17.Location = New System.Drawing.Point(4, 6)
        Me.CheckBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(167, 21)
        Me.CheckBox17.TabIndex = 11
        Me.CheckBox17.Text = "Dati Fatture Collegate"
        Me.CheckBox17.UseVisualStyleBackColor = True
        Me.Panel19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.Panel55)
        Me.Panel19.Controls.Add(Me.CheckBox26)
        Me.Panel19.Location = New System.Drawing.Point(376, 453)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(358, 104)
        Me.Panel19.TabIndex = 8
        Me.Panel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel55.Controls.Add(Me.DateTimePicker11)
        Me.Panel55.Controls.Add(Me.Button19)
        Me.Panel55.Controls.Add(Me.TextBox185)
        Me.Panel55.Controls.Add(Me.Label218)
        Me.Panel55.Controls.Add(Me.TextBox187)
        Me.Panel55.Controls.Add(Me.Label220)
        Me.Panel55.Enabled = False
        Me.Panel55.Location = New System.Drawing.Point(4, 23)
        Me.Panel55.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(347, 74)
        Me.Panel55.TabIndex = 6
        Me.DateTimePicker11.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker11.Location = New System.Drawing.Point(147, 9)
        Me.DateTimePicker11.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker11.Name = "DateTimePicker11"
        Me.DateTimePicker11.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker11.TabIndex = 134
        Me.Button19.Location = New System.Drawing.Point(5, 41)
        Me.Button19.Margin = New System.Windows.Forms.Padding(4)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(337, 28)
        Me.Button19.TabIndex = 95
        Me.Button19.Text = "Aggiungi Dati Veicoli"
        Me.Button19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button19.UseVisualStyleBackColor = True
        Me.TextBox185.Location = New System.Drawing.Point(272, 9)
        Me.TextBox185.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox185.Name = "TextBox185"
        Me.TextBox185.Size = New System.Drawing.Size(69, 22)
        Me.TextBox185.TabIndex = 79
        Me.Label218.AutoSize = True
        Me.Label218.Location = New System.Drawing.Point(177, 12)
        Me.Label218.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(94, 17)
        Me.Label218.TabIndex = 78
        Me.Label218.Text = "Tot. Percorso"
        Me.TextBox187.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox187.Location = New System.Drawing.Point(40, 9)
        Me.TextBox187.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox187.Name = "TextBox187"
        Me.TextBox187.Size = New System.Drawing.Size(97, 22)
        Me.TextBox187.TabIndex = 75
        Me.TextBox187.Text = "AAAA-MM-GG"
        Me.Label220.AutoSize = True
        Me.Label220.Location = New System.Drawing.Point(1, 12)
        Me.Label220.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label220.Name = "Label220"
        Me.Label220.Size = New System.Drawing.Size(38, 17)
        Me.Label220.TabIndex = 74
        Me.Label220.Text = "Data"
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox26.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox26.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox26.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(100, 21)
        Me.CheckBox26.TabIndex = 5
        Me.CheckBox26.Text = "Dati Veicoli"
        Me.CheckBox26.UseVisualStyleBackColor = True
        Me.Panel49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel49.Controls.Add(Me.Panel27)
        Me.Panel49.Controls.Add(Me.CheckBox15)
        Me.Panel49.Location = New System.Drawing.Point(4, 345)
        Me.Panel49.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(363, 161)
        Me.Panel49.TabIndex = 46
        Me.Panel27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel27.Controls.Add(Me.DateTimePicker8)
        Me.Panel27.Controls.Add(Me.ComboBox60)
        Me.Panel27.Controls.Add(Me.Button4)
        Me.Panel27.Controls.Add(Me.TextBox105)
        Me.Panel27.Controls.Add(Me.Label127)
        Me.Panel27.Controls.Add(Me.TextBox106)
        Me.Panel27.Controls.Add(Me.Label128)
        Me.Panel27.Controls.Add(Me.TextBox107)
        Me.Panel27.Controls.Add(Me.Label129)
        Me.Panel27.Controls.Add(Me.TextBox108)
        Me.Panel27.Controls.Add(Me.Label130)
        Me.Panel27.Controls.Add(Me.TextBox109)
        Me.Panel27.Controls.Add(Me.Label131)
        Me.Panel27.Controls.Add(Me.Label132)
        Me.Panel27.Enabled = False
        Me.Panel27.Location = New System.Drawing.Point(4, 22)
        Me.Panel27.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(353, 132)
        Me.Panel27.TabIndex = 8
        Me.DateTimePicker8.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker8.Location = New System.Drawing.Point(152, 38)
        Me.DateTimePicker8.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker8.Name = "DateTimePicker8"
        Me.DateTimePicker8.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker8.TabIndex = 133
        Me.ComboBox60.FormattingEnabled = True
        Me.ComboBox60.Location = New System.Drawing.Point(79, 6)
        Me.ComboBox60.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox60.Name = "ComboBox60"
        Me.ComboBox60.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox60.TabIndex = 97
        Me.Button4.Location = New System.Drawing.Point(4, 98)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(345, 28)
        Me.Button4.TabIndex = 95
        Me.Button4.Text = "Aggiungi Dati Convenzione"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.UseVisualStyleBackColor = True
        Me.TextBox105.Location = New System.Drawing.Point(264, 70)
        Me.TextBox105.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox105.Name = "TextBox105"
        Me.TextBox105.Size = New System.Drawing.Size(84, 22)
        Me.TextBox105.TabIndex = 81
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(200, 74)
        Me.Label127.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(60, 17)
        Me.Label127.TabIndex = 80
        Me.Label127.Text = "Cod CIG"
        Me.TextBox106.Location = New System.Drawing.Point(68, 69)
        Me.TextBox106.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox106.Name = "TextBox106"
        Me.TextBox106.Size = New System.Drawing.Size(75, 22)
        Me.TextBox106.TabIndex = 79
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(1, 74)
        Me.Label128.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(65, 17)
        Me.Label128.TabIndex = 78
        Me.Label128.Text = "Cod CUP"
        Me.TextBox107.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox107.Location = New System.Drawing.Point(264, 37)
        Me.TextBox107.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox107.Name = "TextBox107"
        Me.TextBox107.Size = New System.Drawing.Size(84, 22)
        Me.TextBox107.TabIndex = 77
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(197, 41)
        Me.Label129.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(67, 17)
        Me.Label129.TabIndex = 76
        Me.Label129.Text = "Num Item"
        Me.TextBox108.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox108.Location = New System.Drawing.Point(45, 38)
        Me.TextBox108.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox108.Name = "TextBox108"
        Me.TextBox108.Size = New System.Drawing.Size(97, 22)
        Me.TextBox108.TabIndex = 75
        Me.TextBox108.Text = "AAAA-MM-GG"
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(3, 43)
        Me.Label130.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(38, 17)
        Me.Label130.TabIndex = 74
        Me.Label130.Text = "Data"
        Me.TextBox109.Location = New System.Drawing.Point(264, 5)
        Me.TextBox109.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox109.Name = "TextBox109"
        Me.TextBox109.Size = New System.Drawing.Size(84, 22)
        Me.TextBox109.TabIndex = 73
        Me.TextBox109.Text = "AAAA-NN"
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(207, 9)
        Me.Label131.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(50, 17)
        Me.Label131.TabIndex = 72
        Me.Label131.Text = "ID Doc"
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(3, 10)
        Me.Label132.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(76, 17)
        Me.Label132.TabIndex = 71
        Me.Label132.Text = "Num Linea"
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox15.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox15.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox15.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(141, 21)
        Me.CheckBox15.TabIndex = 7
        Me.CheckBox15.Text = "Dati Convenzione"
        Me.CheckBox15.UseVisualStyleBackColor = True
        Me.Panel48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel48.Controls.Add(Me.Panel28)
        Me.Panel48.Controls.Add(Me.CheckBox16)
        Me.Panel48.Location = New System.Drawing.Point(376, 4)
        Me.Panel48.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(357, 162)
        Me.Panel48.TabIndex = 45
        Me.Panel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel28.Controls.Add(Me.DateTimePicker9)
        Me.Panel28.Controls.Add(Me.ComboBox57)
        Me.Panel28.Controls.Add(Me.Button5)
        Me.Panel28.Controls.Add(Me.TextBox111)
        Me.Panel28.Controls.Add(Me.Label133)
        Me.Panel28.Controls.Add(Me.TextBox112)
        Me.Panel28.Controls.Add(Me.Label134)
        Me.Panel28.Controls.Add(Me.TextBox113)
        Me.Panel28.Controls.Add(Me.Label135)
        Me.Panel28.Controls.Add(Me.TextBox114)
        Me.Panel28.Controls.Add(Me.Label136)
        Me.Panel28.Controls.Add(Me.TextBox115)
        Me.Panel28.Controls.Add(Me.Label137)
        Me.Panel28.Controls.Add(Me.Label138)
        Me.Panel28.Enabled = False
        Me.Panel28.Location = New System.Drawing.Point(4, 20)
        Me.Panel28.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(347, 132)
        Me.Panel28.TabIndex = 10
        Me.DateTimePicker9.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker9.Location = New System.Drawing.Point(152, 38)
        Me.DateTimePicker9.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker9.Name = "DateTimePicker9"
        Me.DateTimePicker9.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker9.TabIndex = 134
        Me.ComboBox57.FormattingEnabled = True
        Me.ComboBox57.Location = New System.Drawing.Point(79, 5)
        Me.ComboBox57.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox57.Name = "ComboBox57"
        Me.ComboBox57.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox57.TabIndex = 97
        Me.Button5.Location = New System.Drawing.Point(4, 98)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(339, 28)
        Me.Button5.TabIndex = 95
        Me.Button5.Text = "Aggiungi Dati Ricezione"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.UseVisualStyleBackColor = True
        Me.TextBox111.Location = New System.Drawing.Point(257, 69)
        Me.TextBox111.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox111.Name = "TextBox111"
        Me.TextBox111.Size = New System.Drawing.Size(84, 22)
        Me.TextBox111.TabIndex = 81
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(193, 73)
        Me.Label133.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(60, 17)
        Me.Label133.TabIndex = 80
        Me.Label133.Text = "Cod CIG"
        Me.TextBox112.Location = New System.Drawing.Point(71, 69)
        Me.TextBox112.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox112.Name = "TextBox112"
        Me.TextBox112.Size = New System.Drawing.Size(72, 22)
        Me.TextBox112.TabIndex = 79
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(3, 71)
        Me.Label134.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(65, 17)
        Me.Label134.TabIndex = 78
        Me.Label134.Text = "Cod CUP"
        Me.TextBox113.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox113.Location = New System.Drawing.Point(257, 37)
        Me.TextBox113.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox113.Name = "TextBox113"
        Me.TextBox113.Size = New System.Drawing.Size(84, 22)
        Me.TextBox113.TabIndex = 77
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(191, 41)
        Me.Label135.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(67, 17)
        Me.Label135.TabIndex = 76
        Me.Label135.Text = "Num Item"
        Me.TextBox114.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox114.Location = New System.Drawing.Point(45, 38)
        Me.TextBox114.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox114.Name = "TextBox114"
        Me.TextBox114.Size = New System.Drawing.Size(97, 22)
        Me.TextBox114.TabIndex = 75
        Me.TextBox114.Text = "AAAA-MM-GG"
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(4, 41)
        Me.Label136.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(38, 17)
        Me.Label136.TabIndex = 74
        Me.Label136.Text = "Data"
        Me.TextBox115.Location = New System.Drawing.Point(257, 5)
        Me.TextBox115.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox115.Name = "TextBox115"
        Me.TextBox115.Size = New System.Drawing.Size(84, 22)
        Me.TextBox115.TabIndex = 73
        Me.TextBox115.Text = "AAAA-NN"
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(200, 9)
        Me.Label137.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(50, 17)
        Me.Label137.TabIndex = 72
        Me.Label137.Text = "ID Doc"
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(4, 7)
        Me.Label138.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(76, 17)
        Me.Label138.TabIndex = 71
        Me.Label138.Text = "Num Linea"
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox16.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox16.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox16.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(121, 21)
        Me.CheckBox16.TabIndex = 9
        Me.CheckBox16.Text = "Dati Ricezione"
        Me.CheckBox16.UseVisualStyleBackColor = True
        Me.Panel47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel47.Controls.Add(Me.Panel26)
        Me.Panel47.Controls.Add(Me.CheckBox14)
        Me.Panel47.Location = New System.Drawing.Point(4, 174)
        Me.Panel47.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(363, 163)
        Me.Panel47.TabIndex = 44
        Me.Panel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel26.Controls.Add(Me.DateTimePicker7)
        Me.Panel26.Controls.Add(Me.ComboBox58)
        Me.Panel26.Controls.Add(Me.Button3)
        Me.Panel26.Controls.Add(Me.TextBox99)
        Me.Panel26.Controls.Add(Me.Label121)
        Me.Panel26.Controls.Add(Me.TextBox100)
        Me.Panel26.Controls.Add(Me.Label122)
        Me.Panel26.Controls.Add(Me.TextBox101)
        Me.Panel26.Controls.Add(Me.Label123)
        Me.Panel26.Controls.Add(Me.TextBox102)
        Me.Panel26.Controls.Add(Me.Label124)
        Me.Panel26.Controls.Add(Me.TextBox103)
        Me.Panel26.Controls.Add(Me.Label125)
        Me.Panel26.Controls.Add(Me.Label126)
        Me.Panel26.Enabled = False
        Me.Panel26.Location = New System.Drawing.Point(4, 22)
        Me.Panel26.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(353, 132)
        Me.Panel26.TabIndex = 6
        Me.DateTimePicker7.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker7.Location = New System.Drawing.Point(152, 38)
        Me.DateTimePicker7.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker7.Name = "DateTimePicker7"
        Me.DateTimePicker7.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker7.TabIndex = 132
        Me.ComboBox58.FormattingEnabled = True
        Me.ComboBox58.Location = New System.Drawing.Point(79, 6)
        Me.ComboBox58.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox58.Name = "ComboBox58"
        Me.ComboBox58.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox58.TabIndex = 97
        Me.Button3.Location = New System.Drawing.Point(4, 98)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(345, 28)
        Me.Button3.TabIndex = 95
        Me.Button3.Text = "Aggiungi Dati Contratto"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.UseVisualStyleBackColor = True
        Me.TextBox99.Location = New System.Drawing.Point(264, 71)
        Me.TextBox99.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox99.Name = "TextBox99"
        Me.TextBox99.Size = New System.Drawing.Size(84, 22)
        Me.TextBox99.TabIndex = 81
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(200, 75)
        Me.Label121.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(60, 17)
        Me.Label121.TabIndex = 80
        Me.Label121.Text = "Cod CIG"
        Me.TextBox100.Location = New System.Drawing.Point(68, 69)
        Me.TextBox100.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox100.Name = "TextBox100"
        Me.TextBox100.Size = New System.Drawing.Size(75, 22)
        Me.TextBox100.TabIndex = 79
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(1, 75)
        Me.Label122.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(65, 17)
        Me.Label122.TabIndex = 78
        Me.Label122.Text = "Cod CUP"
        Me.TextBox101.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox101.Location = New System.Drawing.Point(264, 38)
        Me.TextBox101.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox101.Name = "TextBox101"
        Me.TextBox101.Size = New System.Drawing.Size(84, 22)
        Me.TextBox101.TabIndex = 77
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(197, 42)
        Me.Label123.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(67, 17)
        Me.Label123.TabIndex = 76
        Me.Label123.Text = "Num Item"
        Me.TextBox102.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox102.Location = New System.Drawing.Point(45, 38)
        Me.TextBox102.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox102.Name = "TextBox102"
        Me.TextBox102.Size = New System.Drawing.Size(97, 22)
        Me.TextBox102.TabIndex = 75
        Me.TextBox102.Text = "AAAA-MM-GG"
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(3, 44)
        Me.Label124.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(38, 17)
        Me.Label124.TabIndex = 74
        Me.Label124.Text = "Data"
        Me.TextBox103.Location = New System.Drawing.Point(264, 6)
        Me.TextBox103.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox103.Name = "TextBox103"
        Me.TextBox103.Size = New System.Drawing.Size(84, 22)
        Me.TextBox103.TabIndex = 73
        Me.TextBox103.Text = "AAAA-NN"
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(207, 10)
        Me.Label125.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(50, 17)
        Me.Label125.TabIndex = 72
        Me.Label125.Text = "ID Doc"
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(3, 11)
        Me.Label126.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(76, 17)
        Me.Label126.TabIndex = 71
        Me.Label126.Text = "Num Linea"
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox14.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox14.Location = New System.Drawing.Point(4, 2)
        Me.CheckBox14.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(117, 21)
        Me.CheckBox14.TabIndex = 5
        Me.CheckBox14.Text = "Dati Contratto"
        Me.CheckBox14.UseVisualStyleBackColor = True
        Me.Panel39.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel39.Controls.Add(Me.Panel25)
        Me.Panel39.Controls.Add(Me.CheckBox13)
        Me.Panel39.Location = New System.Drawing.Point(4, 4)
        Me.Panel39.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(363, 162)
        Me.Panel39.TabIndex = 21
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel25.Controls.Add(Me.DateTimePicker6)
        Me.Panel25.Controls.Add(Me.ComboBox56)
        Me.Panel25.Controls.Add(Me.Button2)
        Me.Panel25.Controls.Add(Me.TextBox98)
        Me.Panel25.Controls.Add(Me.Label120)
        Me.Panel25.Controls.Add(Me.TextBox97)
        Me.Panel25.Controls.Add(Me.Label119)
        Me.Panel25.Controls.Add(Me.TextBox96)
        Me.Panel25.Controls.Add(Me.Label118)
        Me.Panel25.Controls.Add(Me.TextBox95)
        Me.Panel25.Controls.Add(Me.Label117)
        Me.Panel25.Controls.Add(Me.TextBox94)
        Me.Panel25.Controls.Add(Me.Label116)
        Me.Panel25.Controls.Add(Me.Label115)
        Me.Panel25.Enabled = False
        Me.Panel25.Location = New System.Drawing.Point(4, 25)
        Me.Panel25.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(353, 132)
        Me.Panel25.TabIndex = 4
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker6.Location = New System.Drawing.Point(152, 38)
        Me.DateTimePicker6.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker6.TabIndex = 131
        Me.ComboBox56.FormattingEnabled = True
        Me.ComboBox56.Location = New System.Drawing.Point(79, 5)
        Me.ComboBox56.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox56.Name = "ComboBox56"
        Me.ComboBox56.Size = New System.Drawing.Size(64, 24)
        Me.ComboBox56.TabIndex = 96
        Me.Button2.Location = New System.Drawing.Point(4, 98)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(345, 28)
        Me.Button2.TabIndex = 95
        Me.Button2.Text = "Aggiungi Dati Ordine Acquisto"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.UseVisualStyleBackColor = True
        Me.TextBox98.Location = New System.Drawing.Point(264, 70)
        Me.TextBox98.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox98.Name = "TextBox98"
        Me.TextBox98.Size = New System.Drawing.Size(84, 22)
        Me.TextBox98.TabIndex = 81
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(200, 74)
        Me.Label120.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(60, 17)
        Me.Label120.TabIndex = 80
        Me.Label120.Text = "Cod CIG"
        Me.TextBox97.Location = New System.Drawing.Point(68, 69)
        Me.TextBox97.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox97.Name = "TextBox97"
        Me.TextBox97.Size = New System.Drawing.Size(75, 22)
        Me.TextBox97.TabIndex = 79
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(3, 73)
        Me.Label119.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(65, 17)
        Me.Label119.TabIndex = 78
        Me.Label119.Text = "Cod CUP"
        Me.TextBox96.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox96.Location = New System.Drawing.Point(264, 37)
        Me.TextBox96.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox96.Name = "TextBox96"
        Me.TextBox96.Size = New System.Drawing.Size(84, 22)
        Me.TextBox96.TabIndex = 77
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(197, 41)
        Me.Label118.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(67, 17)
        Me.Label118.TabIndex = 76
        Me.Label118.Text = "Num Item"
        Me.TextBox95.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox95.Location = New System.Drawing.Point(45, 38)
        Me.TextBox95.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox95.Name = "TextBox95"
        Me.TextBox95.Size = New System.Drawing.Size(97, 22)
        Me.TextBox95.TabIndex = 75
        Me.TextBox95.Text = "AAAA-MM-GG"
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(4, 42)
        Me.Label117.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(38, 17)
        Me.Label117.TabIndex = 74
        Me.Label117.Text = "Data"
        Me.TextBox94.Location = New System.Drawing.Point(264, 5)
        Me.TextBox94.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Size = New System.Drawing.Size(84, 22)
        Me.TextBox94.TabIndex = 73
        Me.TextBox94.Text = "AAAA-NN"
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(207, 9)
        Me.Label116.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(50, 17)
        Me.Label116.TabIndex = 72
        Me.Label116.Text = "ID Doc"
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(1, 9)
        Me.Label115.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(76, 17)
        Me.Label115.TabIndex = 71
        Me.Label115.Text = "Num Linea"
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox13.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox13.Location = New System.Drawing.Point(4, 5)
        Me.CheckBox13.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(160, 21)
        Me.CheckBox13.TabIndex = 3
        Me.CheckBox13.Text = "Dati Ordine Acquisto"
        Me.CheckBox13.UseVisualStyleBackColor = True
        Me.TabPage11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage11.Controls.Add(Me.Panel8)
        Me.TabPage11.Controls.Add(Me.Panel52)
        Me.TabPage11.Controls.Add(Me.Panel51)
        Me.TabPage11.Controls.Add(Me.Panel1)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage11.Size = New System.Drawing.Size(740, 563)
        Me.TabPage11.TabIndex = 5
        Me.TabPage11.Text = "Dati DDT"
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.Panel33)
        Me.Panel8.Controls.Add(Me.CheckBox21)
        Me.Panel8.Location = New System.Drawing.Point(369, 4)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(359, 141)
        Me.Panel8.TabIndex = 11
        Me.Panel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel33.Controls.Add(Me.DateTimePicker13)
        Me.Panel33.Controls.Add(Me.Button20)
        Me.Panel33.Controls.Add(Me.TextBox154)
        Me.Panel33.Controls.Add(Me.Label172)
        Me.Panel33.Controls.Add(Me.TextBox153)
        Me.Panel33.Controls.Add(Me.Label171)
        Me.Panel33.Enabled = False
        Me.Panel33.Location = New System.Drawing.Point(4, 30)
        Me.Panel33.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(349, 106)
        Me.Panel33.TabIndex = 86
        Me.DateTimePicker13.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker13.Location = New System.Drawing.Point(317, 4)
        Me.DateTimePicker13.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker13.Name = "DateTimePicker13"
        Me.DateTimePicker13.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker13.TabIndex = 136
        Me.Button20.Location = New System.Drawing.Point(9, 70)
        Me.Button20.Margin = New System.Windows.Forms.Padding(4)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(333, 28)
        Me.Button20.TabIndex = 97
        Me.Button20.Text = "Inserisci Dati Fattura Principale"
        Me.Button20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button20.UseVisualStyleBackColor = True
        Me.TextBox154.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox154.Location = New System.Drawing.Point(208, 4)
        Me.TextBox154.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox154.Name = "TextBox154"
        Me.TextBox154.Size = New System.Drawing.Size(100, 22)
        Me.TextBox154.TabIndex = 83
        Me.TextBox154.Text = "AAAA-MM-GG"
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(160, 7)
        Me.Label172.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(38, 17)
        Me.Label172.TabIndex = 82
        Me.Label172.Text = "Data"
        Me.TextBox153.Location = New System.Drawing.Point(55, 4)
        Me.TextBox153.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox153.Name = "TextBox153"
        Me.TextBox153.Size = New System.Drawing.Size(76, 22)
        Me.TextBox153.TabIndex = 81
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(4, 7)
        Me.Label171.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(41, 17)
        Me.Label171.TabIndex = 80
        Me.Label171.Text = "Num."
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox21.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox21.Location = New System.Drawing.Point(88, 4)
        Me.CheckBox21.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(141, 21)
        Me.CheckBox21.TabIndex = 85
        Me.CheckBox21.Text = "Fattura Principale"
        Me.CheckBox21.UseVisualStyleBackColor = True
        Me.Panel52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel52.Controls.Add(Me.Panel30)
        Me.Panel52.Controls.Add(Me.CheckBox20)
        Me.Panel52.Location = New System.Drawing.Point(4, 149)
        Me.Panel52.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(362, 403)
        Me.Panel52.TabIndex = 46
        Me.Panel30.Controls.Add(Me.TextBox126)
        Me.Panel30.Controls.Add(Me.Label3)
        Me.Panel30.Controls.Add(Me.TextBox128)
        Me.Panel30.Controls.Add(Me.Label100)
        Me.Panel30.Controls.Add(Me.TextBox130)
        Me.Panel30.Controls.Add(Me.Label146)
        Me.Panel30.Controls.Add(Me.TextBox131)
        Me.Panel30.Controls.Add(Me.Label147)
        Me.Panel30.Controls.Add(Me.Panel31)
        Me.Panel30.Controls.Add(Me.Label148)
        Me.Panel30.Controls.Add(Me.TextBox132)
        Me.Panel30.Controls.Add(Me.Label2)
        Me.Panel30.Controls.Add(Me.Label149)
        Me.Panel30.Controls.Add(Me.TextBox133)
        Me.Panel30.Controls.Add(Me.Label150)
        Me.Panel30.Controls.Add(Me.TextBox134)
        Me.Panel30.Controls.Add(Me.Label153)
        Me.Panel30.Controls.Add(Me.TextBox124)
        Me.Panel30.Controls.Add(Me.Label151)
        Me.Panel30.Controls.Add(Me.ComboBox17)
        Me.Panel30.Controls.Add(Me.Label152)
        Me.Panel30.Controls.Add(Me.TextBox135)
        Me.Panel30.Controls.Add(Me.Label154)
        Me.Panel30.Controls.Add(Me.TextBox136)
        Me.Panel30.Enabled = False
        Me.Panel30.Location = New System.Drawing.Point(4, 22)
        Me.Panel30.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(356, 378)
        Me.Panel30.TabIndex = 87
        Me.TextBox126.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox126.Location = New System.Drawing.Point(84, 254)
        Me.TextBox126.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox126.Name = "TextBox126"
        Me.TextBox126.Size = New System.Drawing.Size(267, 22)
        Me.TextBox126.TabIndex = 40
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 257)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 17)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Titolo"
        Me.TextBox128.Enabled = False
        Me.TextBox128.Location = New System.Drawing.Point(84, 222)
        Me.TextBox128.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox128.Name = "TextBox128"
        Me.TextBox128.Size = New System.Drawing.Size(267, 22)
        Me.TextBox128.TabIndex = 38
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(8, 225)
        Me.Label100.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(68, 17)
        Me.Label100.TabIndex = 37
        Me.Label100.Text = "Cognome"
        Me.TextBox130.Enabled = False
        Me.TextBox130.Location = New System.Drawing.Point(84, 190)
        Me.TextBox130.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox130.Name = "TextBox130"
        Me.TextBox130.Size = New System.Drawing.Size(267, 22)
        Me.TextBox130.TabIndex = 36
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(29, 193)
        Me.Label146.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(45, 17)
        Me.Label146.TabIndex = 35
        Me.Label146.Text = "Nome"
        Me.TextBox131.Location = New System.Drawing.Point(117, 158)
        Me.TextBox131.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox131.Name = "TextBox131"
        Me.TextBox131.Size = New System.Drawing.Size(233, 22)
        Me.TextBox131.TabIndex = 34
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(8, 161)
        Me.Label147.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(106, 17)
        Me.Label147.TabIndex = 33
        Me.Label147.Text = "Denominazione"
        Me.Panel31.Controls.Add(Me.RadioButton9)
        Me.Panel31.Controls.Add(Me.RadioButton10)
        Me.Panel31.Location = New System.Drawing.Point(85, 121)
        Me.Panel31.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(227, 30)
        Me.Panel31.TabIndex = 32
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Checked = True
        Me.RadioButton9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton9.Location = New System.Drawing.Point(3, 7)
        Me.RadioButton9.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton9.TabIndex = 26
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "Persona Giuridica"
        Me.RadioButton9.UseVisualStyleBackColor = True
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton10.Location = New System.Drawing.Point(123, 7)
        Me.RadioButton10.Margin = New System.Windows.Forms.Padding(4)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(96, 17)
        Me.RadioButton10.TabIndex = 27
        Me.RadioButton10.Text = "Persona Fisica"
        Me.RadioButton10.UseVisualStyleBackColor = True
        Me.Label148.AutoSize = True
        Me.Label148.ForeColor = System.Drawing.Color.Blue
        Me.Label148.Location = New System.Drawing.Point(5, 126)
        Me.Label148.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(76, 17)
        Me.Label148.TabIndex = 31
        Me.Label148.Text = "Anagrafica"
        Me.TextBox132.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox132.Location = New System.Drawing.Point(117, 89)
        Me.TextBox132.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox132.MaxLength = 16
        Me.TextBox132.Name = "TextBox132"
        Me.TextBox132.Size = New System.Drawing.Size(233, 22)
        Me.TextBox132.TabIndex = 29
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 289)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 17)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Cod EORI"
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(8, 92)
        Me.Label149.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(99, 17)
        Me.Label149.TabIndex = 28
        Me.Label149.Text = "Codice Fiscale"
        Me.TextBox133.Location = New System.Drawing.Point(84, 57)
        Me.TextBox133.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox133.Name = "TextBox133"
        Me.TextBox133.Size = New System.Drawing.Size(267, 22)
        Me.TextBox133.TabIndex = 27
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(8, 60)
        Me.Label150.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(68, 17)
        Me.Label150.TabIndex = 26
        Me.Label150.Text = "ID Codice"
        Me.TextBox134.Location = New System.Drawing.Point(144, 25)
        Me.TextBox134.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox134.Name = "TextBox134"
        Me.TextBox134.ReadOnly = True
        Me.TextBox134.Size = New System.Drawing.Size(207, 22)
        Me.TextBox134.TabIndex = 25
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(8, 321)
        Me.Label153.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(132, 17)
        Me.Label153.TabIndex = 43
        Me.Label153.Text = "Num Licenza Guida"
        Me.TextBox124.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox124.Location = New System.Drawing.Point(84, 286)
        Me.TextBox124.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox124.MaxLength = 255
        Me.TextBox124.Name = "TextBox124"
        Me.TextBox124.Size = New System.Drawing.Size(267, 22)
        Me.TextBox124.TabIndex = 42
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(8, 28)
        Me.Label151.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(65, 17)
        Me.Label151.TabIndex = 22
        Me.Label151.Text = "ID Paese"
        Me.ComboBox17.FormattingEnabled = True
        Me.ComboBox17.Location = New System.Drawing.Point(84, 25)
        Me.ComboBox17.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox17.Name = "ComboBox17"
        Me.ComboBox17.Size = New System.Drawing.Size(51, 24)
        Me.ComboBox17.TabIndex = 23
        Me.Label152.AutoSize = True
        Me.Label152.ForeColor = System.Drawing.Color.Blue
        Me.Label152.Location = New System.Drawing.Point(1, 2)
        Me.Label152.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(94, 17)
        Me.Label152.TabIndex = 21
        Me.Label152.Text = "ID FIscale IVA"
        Me.TextBox135.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox135.Location = New System.Drawing.Point(144, 318)
        Me.TextBox135.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox135.MaxLength = 255
        Me.TextBox135.Name = "TextBox135"
        Me.TextBox135.Size = New System.Drawing.Size(207, 22)
        Me.TextBox135.TabIndex = 44
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(21, 353)
        Me.Label154.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(115, 17)
        Me.Label154.TabIndex = 45
        Me.Label154.Text = "Mezzo Trasporto"
        Me.TextBox136.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox136.Location = New System.Drawing.Point(144, 350)
        Me.TextBox136.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox136.MaxLength = 255
        Me.TextBox136.Name = "TextBox136"
        Me.TextBox136.Size = New System.Drawing.Size(207, 22)
        Me.TextBox136.TabIndex = 46
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox20.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox20.Location = New System.Drawing.Point(76, 1)
        Me.CheckBox20.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(181, 21)
        Me.CheckBox20.TabIndex = 86
        Me.CheckBox20.Text = "Dati Trasporto (Vettore)"
        Me.CheckBox20.UseVisualStyleBackColor = True
        Me.Panel51.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel51.Controls.Add(Me.Panel18)
        Me.Panel51.Controls.Add(Me.CheckBox19)
        Me.Panel51.Location = New System.Drawing.Point(4, 4)
        Me.Panel51.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(357, 141)
        Me.Panel51.TabIndex = 46
        Me.Panel18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel18.Controls.Add(Me.Button54)
        Me.Panel18.Controls.Add(Me.DateTimePicker12)
        Me.Panel18.Controls.Add(Me.ComboBox64)
        Me.Panel18.Controls.Add(Me.Button8)
        Me.Panel18.Controls.Add(Me.Label61)
        Me.Panel18.Controls.Add(Me.TextBox127)
        Me.Panel18.Controls.Add(Me.Label90)
        Me.Panel18.Controls.Add(Me.Label145)
        Me.Panel18.Controls.Add(Me.TextBox129)
        Me.Panel18.Enabled = False
        Me.Panel18.Location = New System.Drawing.Point(4, 30)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(347, 105)
        Me.Panel18.TabIndex = 85
        Me.Button54.Location = New System.Drawing.Point(175, 38)
        Me.Button54.Margin = New System.Windows.Forms.Padding(4)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(168, 28)
        Me.Button54.TabIndex = 136
        Me.Button54.Text = "<-   Rif. tutte le linee"
        Me.Button54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button54.UseVisualStyleBackColor = True
        Me.DateTimePicker12.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker12.Location = New System.Drawing.Point(319, 5)
        Me.DateTimePicker12.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker12.Name = "DateTimePicker12"
        Me.DateTimePicker12.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker12.TabIndex = 135
        Me.ComboBox64.FormattingEnabled = True
        Me.ComboBox64.Location = New System.Drawing.Point(107, 38)
        Me.ComboBox64.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox64.Name = "ComboBox64"
        Me.ComboBox64.Size = New System.Drawing.Size(59, 24)
        Me.ComboBox64.TabIndex = 103
        Me.Button8.Location = New System.Drawing.Point(12, 70)
        Me.Button8.Margin = New System.Windows.Forms.Padding(4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(331, 28)
        Me.Button8.TabIndex = 96
        Me.Button8.Text = "Aggiungi Dati DDT"
        Me.Button8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button8.UseVisualStyleBackColor = True
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(5, 42)
        Me.Label61.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(97, 17)
        Me.Label61.TabIndex = 76
        Me.Label61.Text = "Rif Num Linea"
        Me.TextBox127.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox127.Location = New System.Drawing.Point(213, 5)
        Me.TextBox127.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox127.Name = "TextBox127"
        Me.TextBox127.Size = New System.Drawing.Size(97, 22)
        Me.TextBox127.TabIndex = 75
        Me.TextBox127.Text = "AAAA-MM-GG"
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(175, 9)
        Me.Label90.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(38, 17)
        Me.Label90.TabIndex = 74
        Me.Label90.Text = "Data"
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(5, 9)
        Me.Label145.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(70, 17)
        Me.Label145.TabIndex = 71
        Me.Label145.Text = "Num DDT"
        Me.TextBox129.Location = New System.Drawing.Point(84, 5)
        Me.TextBox129.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox129.Name = "TextBox129"
        Me.TextBox129.Size = New System.Drawing.Size(81, 22)
        Me.TextBox129.TabIndex = 70
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox19.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox19.Location = New System.Drawing.Point(112, 4)
        Me.CheckBox19.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(88, 21)
        Me.CheckBox19.TabIndex = 84
        Me.CheckBox19.Text = "Dati DDT"
        Me.CheckBox19.UseVisualStyleBackColor = True
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel32)
        Me.Panel1.Location = New System.Drawing.Point(352, 149)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(377, 403)
        Me.Panel1.TabIndex = 12
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel32.Controls.Add(Me.DateTimePicker16)
        Me.Panel32.Controls.Add(Me.DateTimePicker15)
        Me.Panel32.Controls.Add(Me.DateTimePicker14)
        Me.Panel32.Controls.Add(Me.CheckBox49)
        Me.Panel32.Controls.Add(Me.Panel109)
        Me.Panel32.Controls.Add(Me.ComboBox25)
        Me.Panel32.Controls.Add(Me.Label206)
        Me.Panel32.Controls.Add(Me.Button18)
        Me.Panel32.Controls.Add(Me.TextBox142)
        Me.Panel32.Controls.Add(Me.TextBox146)
        Me.Panel32.Controls.Add(Me.Label164)
        Me.Panel32.Controls.Add(Me.Label160)
        Me.Panel32.Controls.Add(Me.TextBox141)
        Me.Panel32.Controls.Add(Me.Label159)
        Me.Panel32.Controls.Add(Me.TextBox140)
        Me.Panel32.Controls.Add(Me.Label158)
        Me.Panel32.Controls.Add(Me.TextBox139)
        Me.Panel32.Controls.Add(Me.Label157)
        Me.Panel32.Controls.Add(Me.TextBox138)
        Me.Panel32.Controls.Add(Me.Label155)
        Me.Panel32.Controls.Add(Me.TextBox144)
        Me.Panel32.Controls.Add(Me.Label156)
        Me.Panel32.Controls.Add(Me.Label162)
        Me.Panel32.Controls.Add(Me.TextBox137)
        Me.Panel32.Controls.Add(Me.TextBox143)
        Me.Panel32.Controls.Add(Me.Label161)
        Me.Panel32.Enabled = False
        Me.Panel32.Location = New System.Drawing.Point(16, 6)
        Me.Panel32.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(355, 391)
        Me.Panel32.TabIndex = 84
        Me.DateTimePicker16.CustomFormat = "yyyy-MM-ddTHH:mm:ss"
        Me.DateTimePicker16.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker16.Location = New System.Drawing.Point(324, 326)
        Me.DateTimePicker16.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker16.Name = "DateTimePicker16"
        Me.DateTimePicker16.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker16.TabIndex = 138
        Me.DateTimePicker15.CustomFormat = "yyyy-MM-ddTHH:mm:ss"
        Me.DateTimePicker15.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker15.Location = New System.Drawing.Point(313, 106)
        Me.DateTimePicker15.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker15.Name = "DateTimePicker15"
        Me.DateTimePicker15.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker15.TabIndex = 137
        Me.DateTimePicker14.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker14.Location = New System.Drawing.Point(259, 138)
        Me.DateTimePicker14.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker14.Name = "DateTimePicker14"
        Me.DateTimePicker14.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker14.TabIndex = 136
        Me.CheckBox49.AutoSize = True
        Me.CheckBox49.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox49.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox49.Location = New System.Drawing.Point(5, 169)
        Me.CheckBox49.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Size = New System.Drawing.Size(63, 21)
        Me.CheckBox49.TabIndex = 102
        Me.CheckBox49.Text = "Resa"
        Me.CheckBox49.UseVisualStyleBackColor = True
        Me.Panel109.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel109.Controls.Add(Me.ComboBox65)
        Me.Panel109.Controls.Add(Me.TextBox151)
        Me.Panel109.Controls.Add(Me.Label170)
        Me.Panel109.Controls.Add(Me.TextBox152)
        Me.Panel109.Controls.Add(Me.Label169)
        Me.Panel109.Controls.Add(Me.Label168)
        Me.Panel109.Controls.Add(Me.TextBox150)
        Me.Panel109.Controls.Add(Me.Label167)
        Me.Panel109.Controls.Add(Me.TextBox149)
        Me.Panel109.Controls.Add(Me.Label166)
        Me.Panel109.Controls.Add(Me.Label165)
        Me.Panel109.Controls.Add(Me.TextBox148)
        Me.Panel109.Controls.Add(Me.TextBox145)
        Me.Panel109.Controls.Add(Me.Label163)
        Me.Panel109.Enabled = False
        Me.Panel109.Location = New System.Drawing.Point(4, 194)
        Me.Panel109.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel109.Name = "Panel109"
        Me.Panel109.Size = New System.Drawing.Size(347, 128)
        Me.Panel109.TabIndex = 101
        Me.ComboBox65.FormattingEnabled = True
        Me.ComboBox65.Location = New System.Drawing.Point(273, 98)
        Me.ComboBox65.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox65.Name = "ComboBox65"
        Me.ComboBox65.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox65.TabIndex = 95
        Me.TextBox151.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox151.Location = New System.Drawing.Point(292, 34)
        Me.TextBox151.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox151.Name = "TextBox151"
        Me.TextBox151.Size = New System.Drawing.Size(51, 22)
        Me.TextBox151.TabIndex = 87
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(1, 38)
        Me.Label170.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(60, 17)
        Me.Label170.TabIndex = 84
        Me.Label170.Text = "Indirizzo"
        Me.TextBox152.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox152.Location = New System.Drawing.Point(68, 34)
        Me.TextBox152.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox152.Name = "TextBox152"
        Me.TextBox152.Size = New System.Drawing.Size(193, 22)
        Me.TextBox152.TabIndex = 86
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(263, 39)
        Me.Label169.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(24, 17)
        Me.Label169.TabIndex = 85
        Me.Label169.Text = "N°"
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(23, 70)
        Me.Label168.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(35, 17)
        Me.Label168.TabIndex = 88
        Me.Label168.Text = "CAP"
        Me.TextBox150.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox150.Location = New System.Drawing.Point(68, 66)
        Me.TextBox150.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox150.Name = "TextBox150"
        Me.TextBox150.Size = New System.Drawing.Size(56, 22)
        Me.TextBox150.TabIndex = 89
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(124, 70)
        Me.Label167.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(60, 17)
        Me.Label167.TabIndex = 90
        Me.Label167.Text = "Comune"
        Me.TextBox149.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox149.Location = New System.Drawing.Point(185, 66)
        Me.TextBox149.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox149.Name = "TextBox149"
        Me.TextBox149.Size = New System.Drawing.Size(157, 22)
        Me.TextBox149.TabIndex = 91
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(1, 102)
        Me.Label166.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(66, 17)
        Me.Label166.TabIndex = 92
        Me.Label166.Text = "Provincia"
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(205, 102)
        Me.Label165.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(60, 17)
        Me.Label165.TabIndex = 94
        Me.Label165.Text = "Nazione"
        Me.TextBox148.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox148.Location = New System.Drawing.Point(69, 98)
        Me.TextBox148.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox148.Name = "TextBox148"
        Me.TextBox148.Size = New System.Drawing.Size(56, 22)
        Me.TextBox148.TabIndex = 93
        Me.TextBox145.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox145.Location = New System.Drawing.Point(83, 6)
        Me.TextBox145.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox145.MaxLength = 3
        Me.TextBox145.Name = "TextBox145"
        Me.TextBox145.Size = New System.Drawing.Size(33, 22)
        Me.TextBox145.TabIndex = 81
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(4, 11)
        Me.Label163.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(73, 17)
        Me.Label163.TabIndex = 80
        Me.Label163.Text = "Resa Tipo"
        Me.ComboBox25.FormattingEnabled = True
        Me.ComboBox25.Location = New System.Drawing.Point(265, 357)
        Me.ComboBox25.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox25.Name = "ComboBox25"
        Me.ComboBox25.Size = New System.Drawing.Size(81, 24)
        Me.ComboBox25.TabIndex = 100
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(185, 362)
        Me.Label206.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(73, 17)
        Me.Label206.TabIndex = 99
        Me.Label206.Text = "al DDT_ID"
        Me.Button18.Location = New System.Drawing.Point(5, 357)
        Me.Button18.Margin = New System.Windows.Forms.Padding(4)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(173, 28)
        Me.Button18.TabIndex = 98
        Me.Button18.Text = "Aggiungi Dati Trasporto"
        Me.Button18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button18.UseVisualStyleBackColor = True
        Me.TextBox142.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox142.Location = New System.Drawing.Point(307, 73)
        Me.TextBox142.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox142.MaxLength = 50
        Me.TextBox142.Name = "TextBox142"
        Me.TextBox142.Size = New System.Drawing.Size(40, 22)
        Me.TextBox142.TabIndex = 58
        Me.TextBox146.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox146.Location = New System.Drawing.Point(137, 326)
        Me.TextBox146.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox146.Name = "TextBox146"
        Me.TextBox146.Size = New System.Drawing.Size(183, 22)
        Me.TextBox146.TabIndex = 97
        Me.TextBox146.Text = "AAAA-MM-GGTHH:MM:SS"
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(3, 329)
        Me.Label164.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(134, 17)
        Me.Label164.TabIndex = 96
        Me.Label164.Text = "Data Ora Consegna"
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(261, 76)
        Me.Label160.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(42, 17)
        Me.Label160.TabIndex = 57
        Me.Label160.Text = "Netto"
        Me.TextBox141.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox141.Location = New System.Drawing.Point(209, 73)
        Me.TextBox141.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox141.MaxLength = 50
        Me.TextBox141.Name = "TextBox141"
        Me.TextBox141.Size = New System.Drawing.Size(40, 22)
        Me.TextBox141.TabIndex = 56
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(165, 76)
        Me.Label159.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(45, 17)
        Me.Label159.TabIndex = 55
        Me.Label159.Text = "Lordo"
        Me.TextBox140.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox140.Location = New System.Drawing.Point(116, 74)
        Me.TextBox140.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox140.MaxLength = 50
        Me.TextBox140.Name = "TextBox140"
        Me.TextBox140.Size = New System.Drawing.Size(40, 22)
        Me.TextBox140.TabIndex = 54
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(4, 76)
        Me.Label158.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(106, 17)
        Me.Label158.TabIndex = 53
        Me.Label158.Text = "Peso un.misura"
        Me.TextBox139.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox139.Location = New System.Drawing.Point(171, 42)
        Me.TextBox139.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox139.MaxLength = 255
        Me.TextBox139.Name = "TextBox139"
        Me.TextBox139.Size = New System.Drawing.Size(176, 22)
        Me.TextBox139.TabIndex = 52
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(129, 46)
        Me.Label157.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(40, 17)
        Me.Label157.TabIndex = 51
        Me.Label157.Text = "Desc"
        Me.TextBox138.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox138.Location = New System.Drawing.Point(80, 42)
        Me.TextBox138.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox138.MaxLength = 4
        Me.TextBox138.Name = "TextBox138"
        Me.TextBox138.Size = New System.Drawing.Size(40, 22)
        Me.TextBox138.TabIndex = 50
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(4, 12)
        Me.Label155.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(125, 17)
        Me.Label155.TabIndex = 47
        Me.Label155.Text = "Causale Trasporto"
        Me.TextBox144.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox144.Location = New System.Drawing.Point(152, 138)
        Me.TextBox144.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox144.Name = "TextBox144"
        Me.TextBox144.Size = New System.Drawing.Size(97, 22)
        Me.TextBox144.TabIndex = 79
        Me.TextBox144.Text = "AAAA-MM-GG"
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(4, 44)
        Me.Label156.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(67, 17)
        Me.Label156.TabIndex = 49
        Me.Label156.Text = "Num Colli"
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(4, 142)
        Me.Label162.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(140, 17)
        Me.Label162.TabIndex = 78
        Me.Label162.Text = "Data Inizio Trasporto"
        Me.TextBox137.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox137.Location = New System.Drawing.Point(136, 10)
        Me.TextBox137.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox137.MaxLength = 255
        Me.TextBox137.Name = "TextBox137"
        Me.TextBox137.Size = New System.Drawing.Size(211, 22)
        Me.TextBox137.TabIndex = 48
        Me.TextBox143.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox143.Location = New System.Drawing.Point(116, 106)
        Me.TextBox143.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox143.Name = "TextBox143"
        Me.TextBox143.Size = New System.Drawing.Size(188, 22)
        Me.TextBox143.TabIndex = 77
        Me.TextBox143.Text = "AAAA-MM-GGTHH:MM:SS"
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(4, 110)
        Me.Label161.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(103, 17)
        Me.Label161.TabIndex = 76
        Me.Label161.Text = "Data Ora Ritiro"
        Me.TabPage9.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage9.Controls.Add(Me.Panel46)
        Me.TabPage9.Controls.Add(Me.Panel56)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(740, 563)
        Me.TabPage9.TabIndex = 3
        Me.TabPage9.Text = "Dati Pagamanto"
        Me.Panel46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel46.Controls.Add(Me.Panel57)
        Me.Panel46.Controls.Add(Me.CheckBox27)
        Me.Panel46.Location = New System.Drawing.Point(4, 4)
        Me.Panel46.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(359, 551)
        Me.Panel46.TabIndex = 9
        Me.Panel57.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel57.Controls.Add(Me.Panel110)
        Me.Panel57.Controls.Add(Me.DateTimePicker18)
        Me.Panel57.Controls.Add(Me.DateTimePicker17)
        Me.Panel57.Controls.Add(Me.TextBox199)
        Me.Panel57.Controls.Add(Me.Label236)
        Me.Panel57.Controls.Add(Me.TextBox125)
        Me.Panel57.Controls.Add(Me.TextBox198)
        Me.Panel57.Controls.Add(Me.Label235)
        Me.Panel57.Controls.Add(Me.TextBox197)
        Me.Panel57.Controls.Add(Me.Label234)
        Me.Panel57.Controls.Add(Me.TextBox196)
        Me.Panel57.Controls.Add(Me.Label233)
        Me.Panel57.Controls.Add(Me.TextBox195)
        Me.Panel57.Controls.Add(Me.Label232)
        Me.Panel57.Controls.Add(Me.TextBox93)
        Me.Panel57.Controls.Add(Me.Label227)
        Me.Panel57.Controls.Add(Me.TextBox190)
        Me.Panel57.Controls.Add(Me.TextBox189)
        Me.Panel57.Controls.Add(Me.Label226)
        Me.Panel57.Controls.Add(Me.NumericUpDown2)
        Me.Panel57.Controls.Add(Me.Label225)
        Me.Panel57.Controls.Add(Me.TextBox186)
        Me.Panel57.Controls.Add(Me.Label224)
        Me.Panel57.Controls.Add(Me.ComboBox31)
        Me.Panel57.Controls.Add(Me.TextBox188)
        Me.Panel57.Controls.Add(Me.Label223)
        Me.Panel57.Controls.Add(Me.Label222)
        Me.Panel57.Controls.Add(Me.TextBox184)
        Me.Panel57.Controls.Add(Me.Label221)
        Me.Panel57.Controls.Add(Me.Label219)
        Me.Panel57.Controls.Add(Me.ComboBox30)
        Me.Panel57.Controls.Add(Me.Label217)
        Me.Panel57.Enabled = False
        Me.Panel57.Location = New System.Drawing.Point(4, 23)
        Me.Panel57.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(349, 518)
        Me.Panel57.TabIndex = 98
        Me.Panel110.Controls.Add(Me.TextBox191)
        Me.Panel110.Controls.Add(Me.Label228)
        Me.Panel110.Controls.Add(Me.Label229)
        Me.Panel110.Controls.Add(Me.TextBox192)
        Me.Panel110.Controls.Add(Me.Label230)
        Me.Panel110.Controls.Add(Me.TextBox193)
        Me.Panel110.Controls.Add(Me.Label231)
        Me.Panel110.Controls.Add(Me.TextBox194)
        Me.Panel110.Enabled = False
        Me.Panel110.Location = New System.Drawing.Point(4, 283)
        Me.Panel110.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel110.Name = "Panel110"
        Me.Panel110.Size = New System.Drawing.Size(345, 130)
        Me.Panel110.TabIndex = 138
        Me.TextBox191.Location = New System.Drawing.Point(144, 5)
        Me.TextBox191.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox191.Name = "TextBox191"
        Me.TextBox191.Size = New System.Drawing.Size(196, 22)
        Me.TextBox191.TabIndex = 116
        Me.Label228.AutoSize = True
        Me.Label228.Location = New System.Drawing.Point(1, 9)
        Me.Label228.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(137, 17)
        Me.Label228.TabIndex = 115
        Me.Label228.Text = "Cognome Quietanze"
        Me.Label229.AutoSize = True
        Me.Label229.Location = New System.Drawing.Point(21, 41)
        Me.Label229.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(114, 17)
        Me.Label229.TabIndex = 117
        Me.Label229.Text = "Nome Quietanze"
        Me.TextBox192.Location = New System.Drawing.Point(144, 37)
        Me.TextBox192.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox192.Name = "TextBox192"
        Me.TextBox192.Size = New System.Drawing.Size(196, 22)
        Me.TextBox192.TabIndex = 118
        Me.Label230.AutoSize = True
        Me.Label230.Location = New System.Drawing.Point(45, 73)
        Me.Label230.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(90, 17)
        Me.Label230.TabIndex = 119
        Me.Label230.Text = "CFQuietanze"
        Me.TextBox193.Location = New System.Drawing.Point(144, 69)
        Me.TextBox193.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox193.Name = "TextBox193"
        Me.TextBox193.Size = New System.Drawing.Size(196, 22)
        Me.TextBox193.TabIndex = 120
        Me.Label231.AutoSize = True
        Me.Label231.Location = New System.Drawing.Point(4, 105)
        Me.Label231.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(132, 17)
        Me.Label231.TabIndex = 121
        Me.Label231.Text = "Titolo Quietanzante"
        Me.TextBox194.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox194.Location = New System.Drawing.Point(144, 101)
        Me.TextBox194.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox194.Name = "TextBox194"
        Me.TextBox194.Size = New System.Drawing.Size(196, 22)
        Me.TextBox194.TabIndex = 122
        Me.DateTimePicker18.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker18.Location = New System.Drawing.Point(317, 192)
        Me.DateTimePicker18.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker18.Name = "DateTimePicker18"
        Me.DateTimePicker18.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker18.TabIndex = 137
        Me.DateTimePicker17.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker17.Location = New System.Drawing.Point(317, 128)
        Me.DateTimePicker17.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker17.Name = "DateTimePicker17"
        Me.DateTimePicker17.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker17.TabIndex = 136
        Me.TextBox199.Location = New System.Drawing.Point(248, 480)
        Me.TextBox199.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox199.MaxLength = 11
        Me.TextBox199.Name = "TextBox199"
        Me.TextBox199.Size = New System.Drawing.Size(96, 22)
        Me.TextBox199.TabIndex = 132
        Me.Label236.AutoSize = True
        Me.Label236.Location = New System.Drawing.Point(216, 484)
        Me.Label236.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(29, 17)
        Me.Label236.TabIndex = 131
        Me.Label236.Text = "BIC"
        Me.TextBox125.Location = New System.Drawing.Point(141, 95)
        Me.TextBox125.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox125.Name = "TextBox125"
        Me.TextBox125.Size = New System.Drawing.Size(52, 22)
        Me.TextBox125.TabIndex = 79
        Me.TextBox125.Visible = False
        Me.TextBox198.Location = New System.Drawing.Point(156, 480)
        Me.TextBox198.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox198.MaxLength = 5
        Me.TextBox198.Name = "TextBox198"
        Me.TextBox198.Size = New System.Drawing.Size(51, 22)
        Me.TextBox198.TabIndex = 130
        Me.Label235.AutoSize = True
        Me.Label235.Location = New System.Drawing.Point(120, 484)
        Me.Label235.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(35, 17)
        Me.Label235.TabIndex = 129
        Me.Label235.Text = "CAB"
        Me.TextBox197.Location = New System.Drawing.Point(59, 480)
        Me.TextBox197.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox197.MaxLength = 5
        Me.TextBox197.Name = "TextBox197"
        Me.TextBox197.Size = New System.Drawing.Size(51, 22)
        Me.TextBox197.TabIndex = 128
        Me.Label234.AutoSize = True
        Me.Label234.Location = New System.Drawing.Point(28, 484)
        Me.Label234.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(29, 17)
        Me.Label234.TabIndex = 127
        Me.Label234.Text = "ABI"
        Me.TextBox196.Location = New System.Drawing.Point(59, 448)
        Me.TextBox196.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox196.Name = "TextBox196"
        Me.TextBox196.Size = New System.Drawing.Size(285, 22)
        Me.TextBox196.TabIndex = 126
        Me.Label233.AutoSize = True
        Me.Label233.Location = New System.Drawing.Point(8, 452)
        Me.Label233.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(39, 17)
        Me.Label233.TabIndex = 125
        Me.Label233.Text = "IBAN"
        Me.TextBox195.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox195.Location = New System.Drawing.Point(148, 416)
        Me.TextBox195.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox195.Name = "TextBox195"
        Me.TextBox195.Size = New System.Drawing.Size(196, 22)
        Me.TextBox195.TabIndex = 124
        Me.Label232.AutoSize = True
        Me.Label232.Location = New System.Drawing.Point(15, 420)
        Me.Label232.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(122, 17)
        Me.Label232.TabIndex = 123
        Me.Label232.Text = "Istituto Finanziario"
        Me.TextBox93.Location = New System.Drawing.Point(239, 9)
        Me.TextBox93.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox93.Name = "TextBox93"
        Me.TextBox93.ReadOnly = True
        Me.TextBox93.Size = New System.Drawing.Size(105, 22)
        Me.TextBox93.TabIndex = 70
        Me.Label227.AutoSize = True
        Me.Label227.Location = New System.Drawing.Point(8, 228)
        Me.Label227.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(131, 17)
        Me.Label227.TabIndex = 114
        Me.Label227.Text = "Importo Pagamento"
        Me.TextBox190.Location = New System.Drawing.Point(148, 224)
        Me.TextBox190.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox190.Name = "TextBox190"
        Me.TextBox190.Size = New System.Drawing.Size(196, 22)
        Me.TextBox190.TabIndex = 113
        Me.TextBox190.Text = "0.00"
        Me.TextBox190.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox189.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox189.Location = New System.Drawing.Point(207, 192)
        Me.TextBox189.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox189.Name = "TextBox189"
        Me.TextBox189.Size = New System.Drawing.Size(101, 22)
        Me.TextBox189.TabIndex = 112
        Me.TextBox189.Text = "AAAA-MM-GG"
        Me.Label226.AutoSize = True
        Me.Label226.Location = New System.Drawing.Point(15, 196)
        Me.Label226.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(181, 17)
        Me.Label226.TabIndex = 111
        Me.Label226.Text = "Data Scadenza Pagamento"
        Me.NumericUpDown2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NumericUpDown2.Location = New System.Drawing.Point(207, 160)
        Me.NumericUpDown2.Margin = New System.Windows.Forms.Padding(4)
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(139, 22)
        Me.NumericUpDown2.TabIndex = 110
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label225.AutoSize = True
        Me.Label225.Location = New System.Drawing.Point(28, 162)
        Me.Label225.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(173, 17)
        Me.Label225.TabIndex = 109
        Me.Label225.Text = "Giorni Termini Pagamento"
        Me.TextBox186.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox186.Location = New System.Drawing.Point(207, 128)
        Me.TextBox186.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox186.Name = "TextBox186"
        Me.TextBox186.Size = New System.Drawing.Size(101, 22)
        Me.TextBox186.TabIndex = 108
        Me.TextBox186.Text = "AAAA-MM-GG"
        Me.Label224.AutoSize = True
        Me.Label224.Location = New System.Drawing.Point(8, 132)
        Me.Label224.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(190, 17)
        Me.Label224.TabIndex = 107
        Me.Label224.Text = "Data Rif. Termini Pagamento"
        Me.ComboBox31.FormattingEnabled = True
        Me.ComboBox31.Location = New System.Drawing.Point(141, 95)
        Me.ComboBox31.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox31.Name = "ComboBox31"
        Me.ComboBox31.Size = New System.Drawing.Size(203, 24)
        Me.ComboBox31.TabIndex = 106
        Me.TextBox188.Location = New System.Drawing.Point(148, 256)
        Me.TextBox188.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox188.Name = "TextBox188"
        Me.TextBox188.Size = New System.Drawing.Size(196, 22)
        Me.TextBox188.TabIndex = 105
        Me.Label223.AutoSize = True
        Me.Label223.Location = New System.Drawing.Point(8, 260)
        Me.Label223.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(131, 17)
        Me.Label223.TabIndex = 104
        Me.Label223.Text = "Cod. Ufficio Postale"
        Me.Label222.AutoSize = True
        Me.Label222.Location = New System.Drawing.Point(3, 98)
        Me.Label222.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(137, 17)
        Me.Label222.TabIndex = 102
        Me.Label222.Text = "Modalità Pagamento"
        Me.TextBox184.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox184.Location = New System.Drawing.Point(99, 63)
        Me.TextBox184.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox184.Name = "TextBox184"
        Me.TextBox184.Size = New System.Drawing.Size(245, 22)
        Me.TextBox184.TabIndex = 101
        Me.Label221.AutoSize = True
        Me.Label221.Location = New System.Drawing.Point(8, 66)
        Me.Label221.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label221.Name = "Label221"
        Me.Label221.Size = New System.Drawing.Size(82, 17)
        Me.Label221.TabIndex = 100
        Me.Label221.Text = "Beneficiario"
        Me.Label219.AutoSize = True
        Me.Label219.ForeColor = System.Drawing.Color.Blue
        Me.Label219.Location = New System.Drawing.Point(4, 39)
        Me.Label219.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(140, 17)
        Me.Label219.TabIndex = 99
        Me.Label219.Text = "Dettaglio Pagamento"
        Me.ComboBox30.FormattingEnabled = True
        Me.ComboBox30.Location = New System.Drawing.Point(161, 9)
        Me.ComboBox30.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox30.Name = "ComboBox30"
        Me.ComboBox30.Size = New System.Drawing.Size(68, 24)
        Me.ComboBox30.TabIndex = 98
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(4, 12)
        Me.Label217.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(149, 17)
        Me.Label217.TabIndex = 97
        Me.Label217.Text = "Condizioni Pagamento"
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox27.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox27.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox27.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(131, 21)
        Me.CheckBox27.TabIndex = 97
        Me.CheckBox27.Text = "Dati Pagamento"
        Me.CheckBox27.UseVisualStyleBackColor = True
        Me.Panel56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel56.Controls.Add(Me.Panel58)
        Me.Panel56.Location = New System.Drawing.Point(363, 4)
        Me.Panel56.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(370, 273)
        Me.Panel56.TabIndex = 10
        Me.Panel58.Controls.Add(Me.DateTimePicker20)
        Me.Panel58.Controls.Add(Me.DateTimePicker19)
        Me.Panel58.Controls.Add(Me.TextBox204)
        Me.Panel58.Controls.Add(Me.Label241)
        Me.Panel58.Controls.Add(Me.TextBox203)
        Me.Panel58.Controls.Add(Me.Label240)
        Me.Panel58.Controls.Add(Me.TextBox202)
        Me.Panel58.Controls.Add(Me.Label239)
        Me.Panel58.Controls.Add(Me.TextBox201)
        Me.Panel58.Controls.Add(Me.Label238)
        Me.Panel58.Controls.Add(Me.TextBox200)
        Me.Panel58.Controls.Add(Me.Label237)
        Me.Panel58.Controls.Add(Me.Button21)
        Me.Panel58.Enabled = False
        Me.Panel58.Location = New System.Drawing.Point(3, 23)
        Me.Panel58.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(361, 244)
        Me.Panel58.TabIndex = 117
        Me.DateTimePicker20.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker20.Location = New System.Drawing.Point(333, 103)
        Me.DateTimePicker20.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker20.Name = "DateTimePicker20"
        Me.DateTimePicker20.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker20.TabIndex = 137
        Me.DateTimePicker19.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker19.Location = New System.Drawing.Point(333, 39)
        Me.DateTimePicker19.Margin = New System.Windows.Forms.Padding(4)
        Me.DateTimePicker19.Name = "DateTimePicker19"
        Me.DateTimePicker19.Size = New System.Drawing.Size(23, 22)
        Me.DateTimePicker19.TabIndex = 136
        Me.TextBox204.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox204.Location = New System.Drawing.Point(61, 159)
        Me.TextBox204.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox204.MaxLength = 60
        Me.TextBox204.Multiline = True
        Me.TextBox204.Name = "TextBox204"
        Me.TextBox204.Size = New System.Drawing.Size(248, 40)
        Me.TextBox204.TabIndex = 124
        Me.Label241.AutoSize = True
        Me.Label241.Location = New System.Drawing.Point(57, 140)
        Me.Label241.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label241.Name = "Label241"
        Me.Label241.Size = New System.Drawing.Size(127, 17)
        Me.Label241.TabIndex = 123
        Me.Label241.Text = "Codice Pagamento"
        Me.TextBox203.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox203.Location = New System.Drawing.Point(225, 103)
        Me.TextBox203.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox203.Name = "TextBox203"
        Me.TextBox203.Size = New System.Drawing.Size(100, 22)
        Me.TextBox203.TabIndex = 122
        Me.TextBox203.Text = "AAAA-MM-GG"
        Me.Label240.AutoSize = True
        Me.Label240.Location = New System.Drawing.Point(59, 107)
        Me.Label240.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label240.Name = "Label240"
        Me.Label240.Size = New System.Drawing.Size(164, 17)
        Me.Label240.TabIndex = 121
        Me.Label240.Text = "Data Decorrenza Penale"
        Me.TextBox202.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox202.Location = New System.Drawing.Point(225, 71)
        Me.TextBox202.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox202.Name = "TextBox202"
        Me.TextBox202.Size = New System.Drawing.Size(131, 22)
        Me.TextBox202.TabIndex = 119
        Me.TextBox202.Text = "0.00"
        Me.TextBox202.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label239.AutoSize = True
        Me.Label239.Location = New System.Drawing.Point(37, 75)
        Me.Label239.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label239.Name = "Label239"
        Me.Label239.Size = New System.Drawing.Size(187, 17)
        Me.Label239.TabIndex = 120
        Me.Label239.Text = "Penalità Pagamenti Ritardati"
        Me.TextBox201.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox201.Location = New System.Drawing.Point(225, 39)
        Me.TextBox201.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox201.Name = "TextBox201"
        Me.TextBox201.Size = New System.Drawing.Size(100, 22)
        Me.TextBox201.TabIndex = 118
        Me.TextBox201.Text = "AAAA-MM-GG"
        Me.Label238.AutoSize = True
        Me.Label238.Location = New System.Drawing.Point(1, 43)
        Me.Label238.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label238.Name = "Label238"
        Me.Label238.Size = New System.Drawing.Size(221, 17)
        Me.Label238.TabIndex = 117
        Me.Label238.Text = "Data Limite Pagamento Anticipato"
        Me.TextBox200.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox200.Location = New System.Drawing.Point(225, 10)
        Me.TextBox200.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox200.Name = "TextBox200"
        Me.TextBox200.Size = New System.Drawing.Size(131, 22)
        Me.TextBox200.TabIndex = 115
        Me.TextBox200.Text = "0.00"
        Me.TextBox200.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label237.AutoSize = True
        Me.Label237.Location = New System.Drawing.Point(27, 14)
        Me.Label237.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(194, 17)
        Me.Label237.TabIndex = 116
        Me.Label237.Text = "Sconto Pagamento Anticipato"
        Me.Button21.Location = New System.Drawing.Point(25, 212)
        Me.Button21.Margin = New System.Windows.Forms.Padding(4)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(308, 28)
        Me.Button21.TabIndex = 96
        Me.Button21.Text = "Aggiungi Dati Pagamento"
        Me.Button21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button21.UseVisualStyleBackColor = True
        Me.TabPage10.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage10.Controls.Add(Me.Panel59)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(740, 563)
        Me.TabPage10.TabIndex = 4
        Me.TabPage10.Text = "Allegati"
        Me.Panel59.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel59.Controls.Add(Me.CheckBox28)
        Me.Panel59.Controls.Add(Me.Panel60)
        Me.Panel59.Location = New System.Drawing.Point(4, 4)
        Me.Panel59.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(729, 317)
        Me.Panel59.TabIndex = 11
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox28.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox28.Location = New System.Drawing.Point(4, 4)
        Me.CheckBox28.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(76, 21)
        Me.CheckBox28.TabIndex = 118
        Me.CheckBox28.Text = "Allegati"
        Me.CheckBox28.UseVisualStyleBackColor = True
        Me.Panel60.Controls.Add(Me.Panel111)
        Me.Panel60.Controls.Add(Me.Button23)
        Me.Panel60.Controls.Add(Me.TextBox207)
        Me.Panel60.Controls.Add(Me.Label246)
        Me.Panel60.Controls.Add(Me.Button22)
        Me.Panel60.Enabled = False
        Me.Panel60.Location = New System.Drawing.Point(3, 25)
        Me.Panel60.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(720, 278)
        Me.Panel60.TabIndex = 117
        Me.Panel111.Controls.Add(Me.TextBox205)
        Me.Panel111.Controls.Add(Me.Label242)
        Me.Panel111.Controls.Add(Me.Label243)
        Me.Panel111.Controls.Add(Me.TextBox206)
        Me.Panel111.Controls.Add(Me.ComboBox32)
        Me.Panel111.Controls.Add(Me.Label245)
        Me.Panel111.Controls.Add(Me.Label244)
        Me.Panel111.Controls.Add(Me.ComboBox33)
        Me.Panel111.Location = New System.Drawing.Point(4, 69)
        Me.Panel111.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel111.Name = "Panel111"
        Me.Panel111.Size = New System.Drawing.Size(716, 174)
        Me.Panel111.TabIndex = 117
        Me.TextBox205.Location = New System.Drawing.Point(163, 4)
        Me.TextBox205.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox205.Name = "TextBox205"
        Me.TextBox205.Size = New System.Drawing.Size(243, 22)
        Me.TextBox205.TabIndex = 107
        Me.Label242.AutoSize = True
        Me.Label242.Location = New System.Drawing.Point(36, 9)
        Me.Label242.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(120, 17)
        Me.Label242.TabIndex = 106
        Me.Label242.Text = "Nome Attachment"
        Me.Label243.AutoSize = True
        Me.Label243.Location = New System.Drawing.Point(433, 7)
        Me.Label243.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(161, 17)
        Me.Label243.TabIndex = 108
        Me.Label243.Text = "Algoritmo Compressione"
        Me.TextBox206.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox206.Location = New System.Drawing.Point(163, 71)
        Me.TextBox206.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox206.Multiline = True
        Me.TextBox206.Name = "TextBox206"
        Me.TextBox206.Size = New System.Drawing.Size(545, 91)
        Me.TextBox206.TabIndex = 113
        Me.ComboBox32.FormattingEnabled = True
        Me.ComboBox32.Location = New System.Drawing.Point(600, 4)
        Me.ComboBox32.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox32.Name = "ComboBox32"
        Me.ComboBox32.Size = New System.Drawing.Size(109, 24)
        Me.ComboBox32.TabIndex = 109
        Me.Label245.AutoSize = True
        Me.Label245.Location = New System.Drawing.Point(1, 76)
        Me.Label245.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(157, 17)
        Me.Label245.TabIndex = 112
        Me.Label245.Text = "Descrizione Attachment"
        Me.Label244.AutoSize = True
        Me.Label244.Location = New System.Drawing.Point(23, 41)
        Me.Label244.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(135, 17)
        Me.Label244.TabIndex = 110
        Me.Label244.Text = "Formato Attachment"
        Me.ComboBox33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ComboBox33.FormattingEnabled = True
        Me.ComboBox33.Location = New System.Drawing.Point(163, 37)
        Me.ComboBox33.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox33.Name = "ComboBox33"
        Me.ComboBox33.Size = New System.Drawing.Size(109, 24)
        Me.ComboBox33.TabIndex = 111
        Me.Button23.Location = New System.Drawing.Point(91, 6)
        Me.Button23.Margin = New System.Windows.Forms.Padding(4)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(83, 25)
        Me.Button23.TabIndex = 116
        Me.Button23.Text = "Seleziona"
        Me.Button23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button23.UseVisualStyleBackColor = True
        Me.TextBox207.Location = New System.Drawing.Point(8, 38)
        Me.TextBox207.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox207.Name = "TextBox207"
        Me.TextBox207.ReadOnly = True
        Me.TextBox207.Size = New System.Drawing.Size(707, 22)
        Me.TextBox207.TabIndex = 115
        Me.Label246.AutoSize = True
        Me.Label246.Location = New System.Drawing.Point(4, 11)
        Me.Label246.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label246.Name = "Label246"
        Me.Label246.Size = New System.Drawing.Size(79, 17)
        Me.Label246.TabIndex = 114
        Me.Label246.Text = "Attachment"
        Me.Button22.Location = New System.Drawing.Point(197, 249)
        Me.Button22.Margin = New System.Windows.Forms.Padding(4)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(308, 28)
        Me.Button22.TabIndex = 97
        Me.Button22.Text = "Aggiungi Dati Allegato"
        Me.Button22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button22.UseVisualStyleBackColor = True
        Me.ComboBox24.FormattingEnabled = True
        Me.ComboBox24.Location = New System.Drawing.Point(148, 6)
        Me.ComboBox24.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox24.Name = "ComboBox24"
        Me.ComboBox24.Size = New System.Drawing.Size(113, 24)
        Me.ComboBox24.TabIndex = 0
        Me.TabPage42.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage42.Controls.Add(Me.Panel118)
        Me.TabPage42.Controls.Add(Me.Panel117)
        Me.TabPage42.Location = New System.Drawing.Point(4, 25)
        Me.TabPage42.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage42.Name = "TabPage42"
        Me.TabPage42.Size = New System.Drawing.Size(756, 628)
        Me.TabPage42.TabIndex = 8
        Me.TabPage42.Text = "U T I L I T Y / L E G E N D A"
        Me.Panel118.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel118.Controls.Add(Me.Label420)
        Me.Panel118.Controls.Add(Me.Label419)
        Me.Panel118.Controls.Add(Me.Label418)
        Me.Panel118.Controls.Add(Me.TextBox352)
        Me.Panel118.Controls.Add(Me.TextBox351)
        Me.Panel118.Controls.Add(Me.TextBox350)
        Me.Panel118.Controls.Add(Me.Label417)
        Me.Panel118.Location = New System.Drawing.Point(5, 433)
        Me.Panel118.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel118.Name = "Panel118"
        Me.Panel118.Size = New System.Drawing.Size(741, 188)
        Me.Panel118.TabIndex = 116
        Me.Label420.AutoSize = True
        Me.Label420.Location = New System.Drawing.Point(289, 143)
        Me.Label420.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label420.Name = "Label420"
        Me.Label420.Size = New System.Drawing.Size(325, 17)
        Me.Label420.TabIndex = 128
        Me.Label420.Text = "No. (Questi campi possono anche essere ignorati)"
        Me.Label419.AutoSize = True
        Me.Label419.Location = New System.Drawing.Point(289, 94)
        Me.Label419.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label419.Name = "Label419"
        Me.Label419.Size = New System.Drawing.Size(353, 17)
        Me.Label419.TabIndex = 127
        Me.Label419.Text = "Consigliati (Se il blocco di appartenenza è selezionato)"
        Me.Label418.AutoSize = True
        Me.Label418.Location = New System.Drawing.Point(289, 50)
        Me.Label418.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label418.Name = "Label418"
        Me.Label418.Size = New System.Drawing.Size(356, 17)
        Me.Label418.TabIndex = 126
        Me.Label418.Text = "Si, sempre (Se il blocco di appartenenza è selezionato)"
        Me.TextBox352.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox352.Location = New System.Drawing.Point(95, 139)
        Me.TextBox352.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox352.Name = "TextBox352"
        Me.TextBox352.ReadOnly = True
        Me.TextBox352.Size = New System.Drawing.Size(175, 22)
        Me.TextBox352.TabIndex = 125
        Me.TextBox351.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox351.Location = New System.Drawing.Point(95, 90)
        Me.TextBox351.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox351.Name = "TextBox351"
        Me.TextBox351.ReadOnly = True
        Me.TextBox351.Size = New System.Drawing.Size(175, 22)
        Me.TextBox351.TabIndex = 124
        Me.TextBox350.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox350.Location = New System.Drawing.Point(95, 47)
        Me.TextBox350.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox350.Name = "TextBox350"
        Me.TextBox350.ReadOnly = True
        Me.TextBox350.Size = New System.Drawing.Size(173, 22)
        Me.TextBox350.TabIndex = 123
        Me.Label417.AutoSize = True
        Me.Label417.Location = New System.Drawing.Point(8, 7)
        Me.Label417.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label417.Name = "Label417"
        Me.Label417.Size = New System.Drawing.Size(98, 17)
        Me.Label417.TabIndex = 122
        Me.Label417.Text = "L E G E N D A"
        Me.Panel117.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel117.Controls.Add(Me.Label416)
        Me.Panel117.Controls.Add(Me.Button51)
        Me.Panel117.Controls.Add(Me.Button52)
        Me.Panel117.Location = New System.Drawing.Point(5, 5)
        Me.Panel117.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel117.Name = "Panel117"
        Me.Panel117.Size = New System.Drawing.Size(741, 420)
        Me.Panel117.TabIndex = 115
        Me.Label416.AutoSize = True
        Me.Label416.Location = New System.Drawing.Point(4, 7)
        Me.Label416.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label416.Name = "Label416"
        Me.Label416.Size = New System.Drawing.Size(83, 17)
        Me.Label416.TabIndex = 121
        Me.Label416.Text = "U T I L I T Y"
        Me.Button51.BackColor = System.Drawing.Color.Yellow
        Me.Button51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button51.Location = New System.Drawing.Point(71, 63)
        Me.Button51.Margin = New System.Windows.Forms.Padding(4)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(241, 113)
        Me.Button51.TabIndex = 113
        Me.Button51.Text = "SALVA DOCUMENTO"
        Me.Button51.UseVisualStyleBackColor = False
        Me.Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button52.Location = New System.Drawing.Point(72, 210)
        Me.Button52.Margin = New System.Windows.Forms.Padding(4)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(237, 113)
        Me.Button52.TabIndex = 114
        Me.Button52.Text = "GENERA FILE <XML>"
        Me.Button52.UseVisualStyleBackColor = False
        Me.TabPage29.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage29.Controls.Add(Me.Button75)
        Me.TabPage29.Controls.Add(Me.Button71)
        Me.TabPage29.Controls.Add(Me.Button70)
        Me.TabPage29.Controls.Add(Me.Panel116)
        Me.TabPage29.Controls.Add(Me.Panel112)
        Me.TabPage29.Controls.Add(Me.Panel114)
        Me.TabPage29.Controls.Add(Me.Panel61)
        Me.TabPage29.Controls.Add(Me.DataGridView23)
        Me.TabPage29.Location = New System.Drawing.Point(4, 25)
        Me.TabPage29.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage29.Name = "TabPage29"
        Me.TabPage29.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage29.Size = New System.Drawing.Size(1892, 958)
        Me.TabPage29.TabIndex = 1
        Me.TabPage29.Text = "E L E N C O   F A T T U R E   E L E T T R O N I C H E"
        Me.Button75.Location = New System.Drawing.Point(781, 845)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(116, 88)
        Me.Button75.TabIndex = 254
        Me.Button75.Text = "TEST FILE XML" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(non firmato)"
        Me.Button75.UseVisualStyleBackColor = True
        Me.Button71.BackColor = System.Drawing.Color.Blue
        Me.Button71.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button71.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button71.Location = New System.Drawing.Point(13, 845)
        Me.Button71.Margin = New System.Windows.Forms.Padding(4)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(271, 31)
        Me.Button71.TabIndex = 251
        Me.Button71.Text = "ANTEPRIMA FATTURA (CHIARO)"
        Me.Button71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button71.UseVisualStyleBackColor = False
        Me.Button70.BackColor = System.Drawing.Color.Red
        Me.Button70.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Button70.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button70.Location = New System.Drawing.Point(13, 880)
        Me.Button70.Margin = New System.Windows.Forms.Padding(4)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(271, 31)
        Me.Button70.TabIndex = 250
        Me.Button70.Text = "ANTEPRIMA FATTURA (XML)"
        Me.Button70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button70.UseVisualStyleBackColor = False
        Me.Panel116.BackColor = System.Drawing.Color.Yellow
        Me.Panel116.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel116.Controls.Add(Me.TextBox346)
        Me.Panel116.Controls.Add(Me.TextBox345)
        Me.Panel116.Controls.Add(Me.TextBox344)
        Me.Panel116.Controls.Add(Me.Label412)
        Me.Panel116.Controls.Add(Me.Label411)
        Me.Panel116.Controls.Add(Me.Label410)
        Me.Panel116.Controls.Add(Me.Label409)
        Me.Panel116.Location = New System.Drawing.Point(404, 9)
        Me.Panel116.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel116.Name = "Panel116"
        Me.Panel116.Size = New System.Drawing.Size(255, 122)
        Me.Panel116.TabIndex = 126
        Me.TextBox346.Location = New System.Drawing.Point(96, 89)
        Me.TextBox346.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox346.Name = "TextBox346"
        Me.TextBox346.ReadOnly = True
        Me.TextBox346.Size = New System.Drawing.Size(141, 22)
        Me.TextBox346.TabIndex = 519
        Me.TextBox346.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox345.Location = New System.Drawing.Point(96, 59)
        Me.TextBox345.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox345.Name = "TextBox345"
        Me.TextBox345.ReadOnly = True
        Me.TextBox345.Size = New System.Drawing.Size(141, 22)
        Me.TextBox345.TabIndex = 518
        Me.TextBox345.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox344.Location = New System.Drawing.Point(96, 30)
        Me.TextBox344.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox344.Name = "TextBox344"
        Me.TextBox344.ReadOnly = True
        Me.TextBox344.Size = New System.Drawing.Size(141, 22)
        Me.TextBox344.TabIndex = 517
        Me.TextBox344.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label412.AutoSize = True
        Me.Label412.Location = New System.Drawing.Point(48, 92)
        Me.Label412.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label412.Name = "Label412"
        Me.Label412.Size = New System.Drawing.Size(38, 17)
        Me.Label412.TabIndex = 516
        Me.Label412.Text = "Data"
        Me.Label411.AutoSize = True
        Me.Label411.Location = New System.Drawing.Point(29, 63)
        Me.Label411.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label411.Name = "Label411"
        Me.Label411.Size = New System.Drawing.Size(58, 17)
        Me.Label411.TabIndex = 515
        Me.Label411.Text = "Numero"
        Me.Label410.AutoSize = True
        Me.Label410.Location = New System.Drawing.Point(16, 33)
        Me.Label410.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label410.Name = "Label410"
        Me.Label410.Size = New System.Drawing.Size(70, 17)
        Me.Label410.TabIndex = 514
        Me.Label410.Text = "ID Fattura"
        Me.Label409.AutoSize = True
        Me.Label409.Location = New System.Drawing.Point(36, 7)
        Me.Label409.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label409.Name = "Label409"
        Me.Label409.Size = New System.Drawing.Size(171, 17)
        Me.Label409.TabIndex = 513
        Me.Label409.Text = "FATTURA SELEZIONATA"
        Me.Label409.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Panel112.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel112.Controls.Add(Me.Label415)
        Me.Panel112.Controls.Add(Me.TextBox349)
        Me.Panel112.Controls.Add(Me.Button73)
        Me.Panel112.Controls.Add(Me.Button72)
        Me.Panel112.Controls.Add(Me.Label414)
        Me.Panel112.Controls.Add(Me.TextBox348)
        Me.Panel112.Controls.Add(Me.Label413)
        Me.Panel112.Controls.Add(Me.TextBox347)
        Me.Panel112.Controls.Add(Me.Button69)
        Me.Panel112.Controls.Add(Me.CheckBox54)
        Me.Panel112.Controls.Add(Me.Label405)
        Me.Panel112.Controls.Add(Me.TextBox343)
        Me.Panel112.Controls.Add(Me.Label404)
        Me.Panel112.Controls.Add(Me.TextBox342)
        Me.Panel112.Controls.Add(Me.Button68)
        Me.Panel112.Controls.Add(Me.Label403)
        Me.Panel112.Controls.Add(Me.TextBox341)
        Me.Panel112.Controls.Add(Me.Button53)
        Me.Panel112.Location = New System.Drawing.Point(671, 10)
        Me.Panel112.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel112.Name = "Panel112"
        Me.Panel112.Size = New System.Drawing.Size(927, 117)
        Me.Panel112.TabIndex = 125
        Me.Label415.AutoSize = True
        Me.Label415.Location = New System.Drawing.Point(16, 85)
        Me.Label415.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label415.Name = "Label415"
        Me.Label415.Size = New System.Drawing.Size(42, 17)
        Me.Label415.TabIndex = 321
        Me.Label415.Text = "Porta"
        Me.Label415.Visible = False
        Me.TextBox349.Location = New System.Drawing.Point(65, 80)
        Me.TextBox349.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox349.Name = "TextBox349"
        Me.TextBox349.Size = New System.Drawing.Size(44, 22)
        Me.TextBox349.TabIndex = 320
        Me.TextBox349.Text = "465"
        Me.TextBox349.Visible = False
        Me.Button73.BackColor = System.Drawing.Color.Yellow
        Me.Button73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button73.Location = New System.Drawing.Point(140, 44)
        Me.Button73.Margin = New System.Windows.Forms.Padding(4)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(140, 27)
        Me.Button73.TabIndex = 319
        Me.Button73.Text = "Salva Impostazioni"
        Me.Button73.UseVisualStyleBackColor = False
        Me.Button72.Location = New System.Drawing.Point(140, 78)
        Me.Button72.Margin = New System.Windows.Forms.Padding(4)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(140, 28)
        Me.Button72.TabIndex = 318
        Me.Button72.Text = "Reset Impostazioni"
        Me.Button72.UseVisualStyleBackColor = True
        Me.Label414.AutoSize = True
        Me.Label414.Location = New System.Drawing.Point(16, 50)
        Me.Label414.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label414.Name = "Label414"
        Me.Label414.Size = New System.Drawing.Size(42, 17)
        Me.Label414.TabIndex = 317
        Me.Label414.Text = "Porta"
        Me.TextBox348.Location = New System.Drawing.Point(65, 46)
        Me.TextBox348.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox348.Name = "TextBox348"
        Me.TextBox348.Size = New System.Drawing.Size(44, 22)
        Me.TextBox348.TabIndex = 316
        Me.TextBox348.Text = "465"
        Me.Label413.AutoSize = True
        Me.Label413.Location = New System.Drawing.Point(9, 18)
        Me.Label413.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label413.Name = "Label413"
        Me.Label413.Size = New System.Drawing.Size(46, 17)
        Me.Label413.TabIndex = 315
        Me.Label413.Text = "SMTP"
        Me.TextBox347.Location = New System.Drawing.Point(65, 14)
        Me.TextBox347.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox347.Name = "TextBox347"
        Me.TextBox347.Size = New System.Drawing.Size(213, 22)
        Me.TextBox347.TabIndex = 314
        Me.TextBox347.Text = "smtps.pec.aruba.it"
        Me.Button69.BackColor = System.Drawing.Color.Yellow
        Me.Button69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button69.Location = New System.Drawing.Point(629, 11)
        Me.Button69.Margin = New System.Windows.Forms.Padding(4)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(140, 27)
        Me.Button69.TabIndex = 313
        Me.Button69.Text = "Salva Credenziali"
        Me.Button69.UseVisualStyleBackColor = False
        Me.CheckBox54.AutoSize = True
        Me.CheckBox54.Location = New System.Drawing.Point(629, 46)
        Me.CheckBox54.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox54.Name = "CheckBox54"
        Me.CheckBox54.Size = New System.Drawing.Size(138, 21)
        Me.CheckBox54.TabIndex = 131
        Me.CheckBox54.Text = "Mostra Password"
        Me.CheckBox54.UseVisualStyleBackColor = True
        Me.Label405.AutoSize = True
        Me.Label405.Location = New System.Drawing.Point(320, 48)
        Me.Label405.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label405.Name = "Label405"
        Me.Label405.Size = New System.Drawing.Size(69, 17)
        Me.Label405.TabIndex = 130
        Me.Label405.Text = "Password"
        Me.TextBox343.Location = New System.Drawing.Point(407, 43)
        Me.TextBox343.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox343.Name = "TextBox343"
        Me.TextBox343.Size = New System.Drawing.Size(213, 22)
        Me.TextBox343.TabIndex = 129
        Me.TextBox343.Text = "tua password pec"
        Me.TextBox343.UseSystemPasswordChar = True
        Me.Label404.AutoSize = True
        Me.Label404.Location = New System.Drawing.Point(320, 17)
        Me.Label404.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label404.Name = "Label404"
        Me.Label404.Size = New System.Drawing.Size(73, 17)
        Me.Label404.TabIndex = 128
        Me.Label404.Text = "Username"
        Me.TextBox342.Location = New System.Drawing.Point(407, 12)
        Me.TextBox342.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox342.Name = "TextBox342"
        Me.TextBox342.Size = New System.Drawing.Size(213, 22)
        Me.TextBox342.TabIndex = 127
        Me.TextBox342.Text = "tuo indirizzo pec"
        Me.Button68.Location = New System.Drawing.Point(629, 73)
        Me.Button68.Margin = New System.Windows.Forms.Padding(4)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(140, 28)
        Me.Button68.TabIndex = 126
        Me.Button68.Text = "Reset (primo invio)"
        Me.Button68.UseVisualStyleBackColor = True
        Me.Label403.AutoSize = True
        Me.Label403.Location = New System.Drawing.Point(320, 80)
        Me.Label403.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label403.Name = "Label403"
        Me.Label403.Size = New System.Drawing.Size(84, 17)
        Me.Label403.TabIndex = 125
        Me.Label403.Text = "Destinatario"
        Me.TextBox341.Location = New System.Drawing.Point(407, 75)
        Me.TextBox341.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox341.Name = "TextBox341"
        Me.TextBox341.Size = New System.Drawing.Size(213, 22)
        Me.TextBox341.TabIndex = 124
        Me.TextBox341.Text = "sdi01@pec.fatturapa.it"
        Me.Button53.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button53.Location = New System.Drawing.Point(791, 18)
        Me.Button53.Margin = New System.Windows.Forms.Padding(4)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(116, 75)
        Me.Button53.TabIndex = 123
        Me.Button53.Text = "INVIA TRAMITE PEC"
        Me.Button53.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button53.UseVisualStyleBackColor = True
        Me.Panel114.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel114.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel114.Controls.Add(Me.Label247)
        Me.Panel114.Controls.Add(Me.Button60)
        Me.Panel114.Controls.Add(Me.Button67)
        Me.Panel114.Controls.Add(Me.Button61)
        Me.Panel114.Controls.Add(Me.Button66)
        Me.Panel114.Controls.Add(Me.Button62)
        Me.Panel114.Controls.Add(Me.Button65)
        Me.Panel114.Controls.Add(Me.Button63)
        Me.Panel114.Controls.Add(Me.Button64)
        Me.Panel114.Location = New System.Drawing.Point(917, 838)
        Me.Panel114.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel114.Name = "Panel114"
        Me.Panel114.Size = New System.Drawing.Size(963, 110)
        Me.Panel114.TabIndex = 122
        Me.Label247.AutoSize = True
        Me.Label247.Location = New System.Drawing.Point(7, 5)
        Me.Label247.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label247.Name = "Label247"
        Me.Label247.Size = New System.Drawing.Size(260, 17)
        Me.Label247.TabIndex = 122
        Me.Label247.Text = "PANNELLO DI GESTIONE SITUAZIONE"
        Me.Label247.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button60.Location = New System.Drawing.Point(11, 28)
        Me.Button60.Margin = New System.Windows.Forms.Padding(4)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(199, 28)
        Me.Button60.TabIndex = 114
        Me.Button60.Text = "SET GENERATA"
        Me.Button60.UseVisualStyleBackColor = False
        Me.Button67.Location = New System.Drawing.Point(701, 63)
        Me.Button67.Margin = New System.Windows.Forms.Padding(4)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(231, 28)
        Me.Button67.TabIndex = 121
        Me.Button67.Text = "SET NON ARCHIVIATA"
        Me.Button67.UseVisualStyleBackColor = True
        Me.Button61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button61.Location = New System.Drawing.Point(11, 62)
        Me.Button61.Margin = New System.Windows.Forms.Padding(4)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(197, 28)
        Me.Button61.TabIndex = 115
        Me.Button61.Text = "SET NON GENERATA"
        Me.Button61.UseVisualStyleBackColor = False
        Me.Button66.Location = New System.Drawing.Point(701, 31)
        Me.Button66.Margin = New System.Windows.Forms.Padding(4)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(231, 28)
        Me.Button66.TabIndex = 120
        Me.Button66.Text = "SET ARCHIVIATA"
        Me.Button66.UseVisualStyleBackColor = True
        Me.Button62.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button62.Location = New System.Drawing.Point(228, 28)
        Me.Button62.Margin = New System.Windows.Forms.Padding(4)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(209, 28)
        Me.Button62.TabIndex = 116
        Me.Button62.Text = "SET FIRMATA"
        Me.Button62.UseVisualStyleBackColor = False
        Me.Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button65.Location = New System.Drawing.Point(459, 63)
        Me.Button65.Margin = New System.Windows.Forms.Padding(4)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(220, 28)
        Me.Button65.TabIndex = 119
        Me.Button65.Text = "SET NON TRASMESSA"
        Me.Button65.UseVisualStyleBackColor = False
        Me.Button63.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button63.Location = New System.Drawing.Point(228, 63)
        Me.Button63.Margin = New System.Windows.Forms.Padding(4)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(209, 28)
        Me.Button63.TabIndex = 117
        Me.Button63.Text = "SET NON FIRMATA"
        Me.Button63.UseVisualStyleBackColor = False
        Me.Button64.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button64.Location = New System.Drawing.Point(459, 30)
        Me.Button64.Margin = New System.Windows.Forms.Padding(4)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(220, 28)
        Me.Button64.TabIndex = 118
        Me.Button64.Text = "SET TRASMESSA"
        Me.Button64.UseVisualStyleBackColor = False
        Me.Panel61.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel61.Controls.Add(Me.Label408)
        Me.Panel61.Controls.Add(Me.CheckBox53)
        Me.Panel61.Controls.Add(Me.ComboBox69)
        Me.Panel61.Controls.Add(Me.Button59)
        Me.Panel61.Controls.Add(Me.ComboBox70)
        Me.Panel61.Controls.Add(Me.CheckBox52)
        Me.Panel61.Location = New System.Drawing.Point(13, 9)
        Me.Panel61.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(377, 118)
        Me.Panel61.TabIndex = 113
        Me.Label408.AutoSize = True
        Me.Label408.Location = New System.Drawing.Point(12, 10)
        Me.Label408.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label408.Name = "Label408"
        Me.Label408.Size = New System.Drawing.Size(129, 17)
        Me.Label408.TabIndex = 512
        Me.Label408.Text = "FILTRI DI RICERCA"
        Me.Label408.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox53.AutoSize = True
        Me.CheckBox53.Location = New System.Drawing.Point(17, 74)
        Me.CheckBox53.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox53.Name = "CheckBox53"
        Me.CheckBox53.Size = New System.Drawing.Size(114, 21)
        Me.CheckBox53.TabIndex = 511
        Me.CheckBox53.Text = "Numerazione"
        Me.CheckBox53.UseVisualStyleBackColor = True
        Me.ComboBox69.FormattingEnabled = True
        Me.ComboBox69.Location = New System.Drawing.Point(139, 71)
        Me.ComboBox69.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox69.Name = "ComboBox69"
        Me.ComboBox69.Size = New System.Drawing.Size(63, 24)
        Me.ComboBox69.TabIndex = 510
        Me.Button59.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button59.Location = New System.Drawing.Point(259, 43)
        Me.Button59.Margin = New System.Windows.Forms.Padding(4)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(93, 49)
        Me.Button59.TabIndex = 112
        Me.Button59.Text = "CERCA"
        Me.Button59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button59.UseVisualStyleBackColor = True
        Me.ComboBox70.FormattingEnabled = True
        Me.ComboBox70.Location = New System.Drawing.Point(80, 39)
        Me.ComboBox70.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox70.Name = "ComboBox70"
        Me.ComboBox70.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox70.TabIndex = 509
        Me.CheckBox52.AutoSize = True
        Me.CheckBox52.Location = New System.Drawing.Point(17, 42)
        Me.CheckBox52.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox52.Name = "CheckBox52"
        Me.CheckBox52.Size = New System.Drawing.Size(63, 21)
        Me.CheckBox52.TabIndex = 0
        Me.CheckBox52.Text = "Anno"
        Me.CheckBox52.UseVisualStyleBackColor = True
        Me.DataGridView23.AllowUserToAddRows = False
        Me.DataGridView23.AllowUserToDeleteRows = False
        Me.DataGridView23.AllowUserToResizeColumns = False
        Me.DataGridView23.AllowUserToResizeRows = False
        Me.DataGridView23.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView23.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn110, Me.DataGridViewTextBoxColumn111, Me.Column93, Me.Column94, Me.Column95, Me.Column101, Me.Column96, Me.Column97, Me.Column98, Me.Column102, Me.Column99, Me.Column100, Me.Column103, Me.Column104, Me.Column105, Me.Column106})
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView23.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridView23.Location = New System.Drawing.Point(13, 143)
        Me.DataGridView23.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView23.Name = "DataGridView23"
        Me.DataGridView23.ReadOnly = True
        Me.DataGridView23.RowHeadersVisible = False
        Me.DataGridView23.RowTemplate.Height = 19
        Me.DataGridView23.RowTemplate.ReadOnly = True
        Me.DataGridView23.Size = New System.Drawing.Size(1650, 520)
        Me.DataGridView23.TabIndex = 111
        Me.DataGridView23.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column107, Me.Column108, Me.Column109, Me.DataGridViewTextBoxColumn112, Me.DataGridViewTextBoxColumn113, Me.DataGridViewTextBoxColumn114})
        Me.DataGridViewTextBoxColumn110.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn110.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn110.Name = "DataGridViewTextBoxColumn110"
        Me.DataGridViewTextBoxColumn110.ReadOnly = True
        Me.DataGridViewTextBoxColumn110.Visible = False
        Me.DataGridViewTextBoxColumn111.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn111.HeaderText = "ID_Fattura"
        Me.DataGridViewTextBoxColumn111.Name = "DataGridViewTextBoxColumn111"
        Me.DataGridViewTextBoxColumn111.ReadOnly = True
        Me.DataGridViewTextBoxColumn111.Width = 99
        Me.Column93.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column93.HeaderText = "Numero"
        Me.Column93.Name = "Column93"
        Me.Column93.ReadOnly = True
        Me.Column93.Width = 83
        Me.Column94.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column94.HeaderText = "Data"
        Me.Column94.Name = "Column94"
        Me.Column94.ReadOnly = True
        Me.Column94.Width = 63
        Me.Column95.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.Column95.HeaderText = "Numerazione"
        Me.Column95.Name = "Column95"
        Me.Column95.ReadOnly = True
        Me.Column95.Width = 5
        Me.Column101.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column101.HeaderText = "Destinatario"
        Me.Column101.Name = "Column101"
        Me.Column101.ReadOnly = True
        Me.Column101.Width = 109
        Me.Column96.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column96.HeaderText = "Documento"
        Me.Column96.Name = "Column96"
        Me.Column96.ReadOnly = True
        Me.Column96.Width = 105
        Me.Column97.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column97.HeaderText = "File_Generato"
        Me.Column97.Name = "Column97"
        Me.Column97.ReadOnly = True
        Me.Column97.Width = 123
        Me.Column98.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column98.HeaderText = "Firma_Digitale"
        Me.Column98.Name = "Column98"
        Me.Column98.ReadOnly = True
        Me.Column98.Width = 123
        Me.Column102.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column102.HeaderText = "Trasmittente"
        Me.Column102.Name = "Column102"
        Me.Column102.ReadOnly = True
        Me.Column102.Width = 112
        Me.Column99.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column99.HeaderText = "Trasmessa"
        Me.Column99.Name = "Column99"
        Me.Column99.ReadOnly = True
        Me.Column99.Width = 103
        Me.Column100.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column100.HeaderText = "Archiviata"
        Me.Column100.Name = "Column100"
        Me.Column100.ReadOnly = True
        Me.Column100.Width = 95
        Me.Column103.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column103.HeaderText = "Chiaro"
        Me.Column103.Name = "Column103"
        Me.Column103.ReadOnly = True
        Me.Column103.Visible = False
        Me.Column104.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column104.HeaderText = "XML"
        Me.Column104.Name = "Column104"
        Me.Column104.ReadOnly = True
        Me.Column104.Visible = False
        Me.Column105.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Column105.HeaderText = "NomeFile"
        Me.Column105.Name = "Column105"
        Me.Column105.ReadOnly = True
        Me.Column105.Visible = False
        Me.Column106.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column106.HeaderText = "FileFirmato"
        Me.Column106.Name = "Column106"
        Me.Column106.ReadOnly = True
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label250
        '
        Me.Label250.AutoSize = True
        Me.Label250.Location = New System.Drawing.Point(8, 6)
        Me.Label250.Name = "Label250"
        Me.Label250.TabIndex = 900
        Me.Label250.Text = "Label250"
        '
        'Label251
        '
        Me.Label251.AutoSize = True
        Me.Label251.Location = New System.Drawing.Point(158, 6)
        Me.Label251.Name = "Label251"
        Me.Label251.TabIndex = 901
        Me.Label251.Text = "Label251"
        '
        'Label252
        '
        Me.Label252.AutoSize = True
        Me.Label252.Location = New System.Drawing.Point(308, 6)
        Me.Label252.Name = "Label252"
        Me.Label252.TabIndex = 902
        Me.Label252.Text = "Label252"
        '
        'Label253
        '
        Me.Label253.AutoSize = True
        Me.Label253.Location = New System.Drawing.Point(458, 6)
        Me.Label253.Name = "Label253"
        Me.Label253.TabIndex = 903
        Me.Label253.Text = "Label253"
        '
        'Label254
        '
        Me.Label254.AutoSize = True
        Me.Label254.Location = New System.Drawing.Point(608, 6)
        Me.Label254.Name = "Label254"
        Me.Label254.TabIndex = 904
        Me.Label254.Text = "Label254"
        '
        'Label255
        '
        Me.Label255.AutoSize = True
        Me.Label255.Location = New System.Drawing.Point(758, 6)
        Me.Label255.Name = "Label255"
        Me.Label255.TabIndex = 905
        Me.Label255.Text = "Label255"
        '
        'Label256
        '
        Me.Label256.AutoSize = True
        Me.Label256.Location = New System.Drawing.Point(908, 6)
        Me.Label256.Name = "Label256"
        Me.Label256.TabIndex = 906
        Me.Label256.Text = "Label256"
        '
        'Label257
        '
        Me.Label257.AutoSize = True
        Me.Label257.Location = New System.Drawing.Point(1058, 6)
        Me.Label257.Name = "Label257"
        Me.Label257.TabIndex = 907
        Me.Label257.Text = "Label257"
        '
        'Label258
        '
        Me.Label258.AutoSize = True
        Me.Label258.Location = New System.Drawing.Point(1208, 6)
        Me.Label258.Name = "Label258"
        Me.Label258.TabIndex = 908
        Me.Label258.Text = "Label258"
        '
        'Label259
        '
        Me.Label259.AutoSize = True
        Me.Label259.Location = New System.Drawing.Point(1358, 6)
        Me.Label259.Name = "Label259"
        Me.Label259.TabIndex = 909
        Me.Label259.Text = "Label259"
        '
        'Label260
        '
        Me.Label260.AutoSize = True
        Me.Label260.Location = New System.Drawing.Point(1508, 6)
        Me.Label260.Name = "Label260"
        Me.Label260.TabIndex = 910
        Me.Label260.Text = "Label260"
        '
        'Label261
        '
        Me.Label261.AutoSize = True
        Me.Label261.Location = New System.Drawing.Point(8, 31)
        Me.Label261.Name = "Label261"
        Me.Label261.TabIndex = 911
        Me.Label261.Text = "Label261"
        '
        'Label262
        '
        Me.Label262.AutoSize = True
        Me.Label262.Location = New System.Drawing.Point(158, 31)
        Me.Label262.Name = "Label262"
        Me.Label262.TabIndex = 912
        Me.Label262.Text = "Label262"
        '
        'Label263
        '
        Me.Label263.AutoSize = True
        Me.Label263.Location = New System.Drawing.Point(308, 31)
        Me.Label263.Name = "Label263"
        Me.Label263.TabIndex = 913
        Me.Label263.Text = "Label263"
        '
        'Label264
        '
        Me.Label264.AutoSize = True
        Me.Label264.Location = New System.Drawing.Point(458, 31)
        Me.Label264.Name = "Label264"
        Me.Label264.TabIndex = 914
        Me.Label264.Text = "Label264"
        '
        'Label265
        '
        Me.Label265.AutoSize = True
        Me.Label265.Location = New System.Drawing.Point(608, 31)
        Me.Label265.Name = "Label265"
        Me.Label265.TabIndex = 915
        Me.Label265.Text = "Label265"
        '
        'Label266
        '
        Me.Label266.AutoSize = True
        Me.Label266.Location = New System.Drawing.Point(758, 31)
        Me.Label266.Name = "Label266"
        Me.Label266.TabIndex = 916
        Me.Label266.Text = "Label266"
        '
        'Label267
        '
        Me.Label267.AutoSize = True
        Me.Label267.Location = New System.Drawing.Point(908, 31)
        Me.Label267.Name = "Label267"
        Me.Label267.TabIndex = 917
        Me.Label267.Text = "Label267"
        '
        'Label268
        '
        Me.Label268.AutoSize = True
        Me.Label268.Location = New System.Drawing.Point(1058, 31)
        Me.Label268.Name = "Label268"
        Me.Label268.TabIndex = 918
        Me.Label268.Text = "Label268"
        '
        'Label269
        '
        Me.Label269.AutoSize = True
        Me.Label269.Location = New System.Drawing.Point(1208, 31)
        Me.Label269.Name = "Label269"
        Me.Label269.TabIndex = 919
        Me.Label269.Text = "Label269"
        '
        'Label270
        '
        Me.Label270.AutoSize = True
        Me.Label270.Location = New System.Drawing.Point(1358, 31)
        Me.Label270.Name = "Label270"
        Me.Label270.TabIndex = 920
        Me.Label270.Text = "Label270"
        '
        'Label271
        '
        Me.Label271.AutoSize = True
        Me.Label271.Location = New System.Drawing.Point(1508, 31)
        Me.Label271.Name = "Label271"
        Me.Label271.TabIndex = 921
        Me.Label271.Text = "Label271"
        '
        'Label272
        '
        Me.Label272.AutoSize = True
        Me.Label272.Location = New System.Drawing.Point(8, 56)
        Me.Label272.Name = "Label272"
        Me.Label272.TabIndex = 922
        Me.Label272.Text = "Label272"
        '
        'TextBox209
        '
        Me.TextBox209.Location = New System.Drawing.Point(158, 56)
        Me.TextBox209.Name = "TextBox209"
        Me.TextBox209.Size = New System.Drawing.Size(140, 20)
        Me.TextBox209.TabIndex = 923
        '
        'TextBox210
        '
        Me.TextBox210.Location = New System.Drawing.Point(308, 56)
        Me.TextBox210.Name = "TextBox210"
        Me.TextBox210.Size = New System.Drawing.Size(140, 20)
        Me.TextBox210.TabIndex = 924
        '
        'TextBox211
        '
        Me.TextBox211.Location = New System.Drawing.Point(458, 56)
        Me.TextBox211.Name = "TextBox211"
        Me.TextBox211.Size = New System.Drawing.Size(140, 20)
        Me.TextBox211.TabIndex = 925
        '
        'TextBox212
        '
        Me.TextBox212.Location = New System.Drawing.Point(608, 56)
        Me.TextBox212.Name = "TextBox212"
        Me.TextBox212.Size = New System.Drawing.Size(140, 20)
        Me.TextBox212.TabIndex = 926
        '
        'TextBox213
        '
        Me.TextBox213.Location = New System.Drawing.Point(758, 56)
        Me.TextBox213.Name = "TextBox213"
        Me.TextBox213.Size = New System.Drawing.Size(140, 20)
        Me.TextBox213.TabIndex = 927
        '
        'TextBox214
        '
        Me.TextBox214.Location = New System.Drawing.Point(908, 56)
        Me.TextBox214.Name = "TextBox214"
        Me.TextBox214.Size = New System.Drawing.Size(140, 20)
        Me.TextBox214.TabIndex = 928
        '
        'TextBox215
        '
        Me.TextBox215.Location = New System.Drawing.Point(1058, 56)
        Me.TextBox215.Name = "TextBox215"
        Me.TextBox215.Size = New System.Drawing.Size(140, 20)
        Me.TextBox215.TabIndex = 929
        '
        'TextBox216
        '
        Me.TextBox216.Location = New System.Drawing.Point(1208, 56)
        Me.TextBox216.Name = "TextBox216"
        Me.TextBox216.Size = New System.Drawing.Size(140, 20)
        Me.TextBox216.TabIndex = 930
        '
        'TextBox217
        '
        Me.TextBox217.Location = New System.Drawing.Point(1358, 56)
        Me.TextBox217.Name = "TextBox217"
        Me.TextBox217.Size = New System.Drawing.Size(140, 20)
        Me.TextBox217.TabIndex = 931
        '
        'TextBox218
        '
        Me.TextBox218.Location = New System.Drawing.Point(1508, 56)
        Me.TextBox218.Name = "TextBox218"
        Me.TextBox218.Size = New System.Drawing.Size(140, 20)
        Me.TextBox218.TabIndex = 932
        '
        'TextBox219
        '
        Me.TextBox219.Location = New System.Drawing.Point(8, 84)
        Me.TextBox219.Name = "TextBox219"
        Me.TextBox219.Size = New System.Drawing.Size(140, 20)
        Me.TextBox219.TabIndex = 933
        '
        'TextBox220
        '
        Me.TextBox220.Location = New System.Drawing.Point(158, 84)
        Me.TextBox220.Name = "TextBox220"
        Me.TextBox220.Size = New System.Drawing.Size(140, 20)
        Me.TextBox220.TabIndex = 934
        '
        'TextBox221
        '
        Me.TextBox221.Location = New System.Drawing.Point(308, 84)
        Me.TextBox221.Name = "TextBox221"
        Me.TextBox221.Size = New System.Drawing.Size(140, 20)
        Me.TextBox221.TabIndex = 935
        '
        'TextBox222
        '
        Me.TextBox222.Location = New System.Drawing.Point(458, 84)
        Me.TextBox222.Name = "TextBox222"
        Me.TextBox222.Size = New System.Drawing.Size(140, 20)
        Me.TextBox222.TabIndex = 936
        '
        'TextBox223
        '
        Me.TextBox223.Location = New System.Drawing.Point(608, 84)
        Me.TextBox223.Name = "TextBox223"
        Me.TextBox223.Size = New System.Drawing.Size(140, 20)
        Me.TextBox223.TabIndex = 937
        '
        'TextBox224
        '
        Me.TextBox224.Location = New System.Drawing.Point(758, 84)
        Me.TextBox224.Name = "TextBox224"
        Me.TextBox224.Size = New System.Drawing.Size(140, 20)
        Me.TextBox224.TabIndex = 938
        '
        'TextBox225
        '
        Me.TextBox225.Location = New System.Drawing.Point(908, 84)
        Me.TextBox225.Name = "TextBox225"
        Me.TextBox225.Size = New System.Drawing.Size(140, 20)
        Me.TextBox225.TabIndex = 939
        '
        'TextBox226
        '
        Me.TextBox226.Location = New System.Drawing.Point(1058, 84)
        Me.TextBox226.Name = "TextBox226"
        Me.TextBox226.Size = New System.Drawing.Size(140, 20)
        Me.TextBox226.TabIndex = 940
        '
        'TextBox227
        '
        Me.TextBox227.Location = New System.Drawing.Point(1208, 84)
        Me.TextBox227.Name = "TextBox227"
        Me.TextBox227.Size = New System.Drawing.Size(140, 20)
        Me.TextBox227.TabIndex = 941
        '
        'TextBox228
        '
        Me.TextBox228.Location = New System.Drawing.Point(1358, 84)
        Me.TextBox228.Name = "TextBox228"
        Me.TextBox228.Size = New System.Drawing.Size(140, 20)
        Me.TextBox228.TabIndex = 942
        '
        'ComboBox34
        '
        Me.ComboBox34.Location = New System.Drawing.Point(1508, 84)
        Me.ComboBox34.Name = "ComboBox34"
        Me.ComboBox34.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox34.TabIndex = 943
        '
        'ComboBox35
        '
        Me.ComboBox35.Location = New System.Drawing.Point(8, 113)
        Me.ComboBox35.Name = "ComboBox35"
        Me.ComboBox35.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox35.TabIndex = 944
        '
        'ComboBox36
        '
        Me.ComboBox36.Location = New System.Drawing.Point(158, 113)
        Me.ComboBox36.Name = "ComboBox36"
        Me.ComboBox36.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox36.TabIndex = 945
        '
        'ComboBox37
        '
        Me.ComboBox37.Location = New System.Drawing.Point(308, 113)
        Me.ComboBox37.Name = "ComboBox37"
        Me.ComboBox37.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox37.TabIndex = 946
        '
        'ComboBox38
        '
        Me.ComboBox38.Location = New System.Drawing.Point(458, 113)
        Me.ComboBox38.Name = "ComboBox38"
        Me.ComboBox38.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox38.TabIndex = 947
        '
        'ComboBox39
        '
        Me.ComboBox39.Location = New System.Drawing.Point(608, 113)
        Me.ComboBox39.Name = "ComboBox39"
        Me.ComboBox39.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox39.TabIndex = 948
        '
        'ComboBox40
        '
        Me.ComboBox40.Location = New System.Drawing.Point(758, 113)
        Me.ComboBox40.Name = "ComboBox40"
        Me.ComboBox40.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox40.TabIndex = 949
        '
        'CheckBox29
        '
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.Location = New System.Drawing.Point(908, 113)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.TabIndex = 950
        Me.CheckBox29.Text = "CheckBox29"
        Me.CheckBox29.UseVisualStyleBackColor = True
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Location = New System.Drawing.Point(1058, 113)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.TabIndex = 951
        Me.CheckBox30.Text = "CheckBox30"
        Me.CheckBox30.UseVisualStyleBackColor = True
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Location = New System.Drawing.Point(1208, 113)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.TabIndex = 952
        Me.CheckBox31.Text = "CheckBox31"
        Me.CheckBox31.UseVisualStyleBackColor = True
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Location = New System.Drawing.Point(1358, 113)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.TabIndex = 953
        Me.CheckBox32.Text = "CheckBox32"
        Me.CheckBox32.UseVisualStyleBackColor = True
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(1508, 113)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.TabIndex = 954
        Me.CheckBox33.Text = "CheckBox33"
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(8, 142)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(140, 23)
        Me.Button28.TabIndex = 955
        Me.Button28.Text = "Button28"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(158, 142)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(140, 23)
        Me.Button31.TabIndex = 956
        Me.Button31.Text = "Button31"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(308, 142)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(140, 23)
        Me.Button32.TabIndex = 957
        Me.Button32.Text = "Button32"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Panel65
        '
        Me.Panel65.Location = New System.Drawing.Point(458, 142)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(140, 40)
        Me.Panel65.TabIndex = 958
        '
        'Panel66
        '
        Me.Panel66.Location = New System.Drawing.Point(608, 142)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(140, 40)
        Me.Panel66.TabIndex = 959
        '
        'Panel67
        '
        Me.Panel67.Location = New System.Drawing.Point(758, 142)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(140, 40)
        Me.Panel67.TabIndex = 960
        '
        'Panel68
        '
        Me.Panel68.Location = New System.Drawing.Point(908, 142)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(140, 40)
        Me.Panel68.TabIndex = 961
        '
        'Panel69
        '
        Me.Panel69.Location = New System.Drawing.Point(1058, 142)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(140, 40)
        Me.Panel69.TabIndex = 962
        '
        'Panel70
        '
        Me.Panel70.Location = New System.Drawing.Point(1208, 142)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(140, 40)
        Me.Panel70.TabIndex = 963
        '
        'TabPage36
        '
        Me.TabPage36.Location = New System.Drawing.Point(4, 22)
        Me.TabPage36.Name = "TabPage36"
        Me.TabPage36.Size = New System.Drawing.Size(1677, 202)
        Me.TabPage36.Text = "TabPage36"
        Me.TabPage36.UseVisualStyleBackColor = True
        Me.TabPage36.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label273
        '
        Me.Label273.AutoSize = True
        Me.Label273.Location = New System.Drawing.Point(8, 6)
        Me.Label273.Name = "Label273"
        Me.Label273.TabIndex = 964
        Me.Label273.Text = "Label273"
        '
        'Label274
        '
        Me.Label274.AutoSize = True
        Me.Label274.Location = New System.Drawing.Point(158, 6)
        Me.Label274.Name = "Label274"
        Me.Label274.TabIndex = 965
        Me.Label274.Text = "Label274"
        '
        'Label275
        '
        Me.Label275.AutoSize = True
        Me.Label275.Location = New System.Drawing.Point(308, 6)
        Me.Label275.Name = "Label275"
        Me.Label275.TabIndex = 966
        Me.Label275.Text = "Label275"
        '
        'Label276
        '
        Me.Label276.AutoSize = True
        Me.Label276.Location = New System.Drawing.Point(458, 6)
        Me.Label276.Name = "Label276"
        Me.Label276.TabIndex = 967
        Me.Label276.Text = "Label276"
        '
        'Label277
        '
        Me.Label277.AutoSize = True
        Me.Label277.Location = New System.Drawing.Point(608, 6)
        Me.Label277.Name = "Label277"
        Me.Label277.TabIndex = 968
        Me.Label277.Text = "Label277"
        '
        'Label278
        '
        Me.Label278.AutoSize = True
        Me.Label278.Location = New System.Drawing.Point(758, 6)
        Me.Label278.Name = "Label278"
        Me.Label278.TabIndex = 969
        Me.Label278.Text = "Label278"
        '
        'Label279
        '
        Me.Label279.AutoSize = True
        Me.Label279.Location = New System.Drawing.Point(908, 6)
        Me.Label279.Name = "Label279"
        Me.Label279.TabIndex = 970
        Me.Label279.Text = "Label279"
        '
        'Label280
        '
        Me.Label280.AutoSize = True
        Me.Label280.Location = New System.Drawing.Point(1058, 6)
        Me.Label280.Name = "Label280"
        Me.Label280.TabIndex = 971
        Me.Label280.Text = "Label280"
        '
        'Label281
        '
        Me.Label281.AutoSize = True
        Me.Label281.Location = New System.Drawing.Point(1208, 6)
        Me.Label281.Name = "Label281"
        Me.Label281.TabIndex = 972
        Me.Label281.Text = "Label281"
        '
        'Label282
        '
        Me.Label282.AutoSize = True
        Me.Label282.Location = New System.Drawing.Point(1358, 6)
        Me.Label282.Name = "Label282"
        Me.Label282.TabIndex = 973
        Me.Label282.Text = "Label282"
        '
        'Label283
        '
        Me.Label283.AutoSize = True
        Me.Label283.Location = New System.Drawing.Point(1508, 6)
        Me.Label283.Name = "Label283"
        Me.Label283.TabIndex = 974
        Me.Label283.Text = "Label283"
        '
        'Label284
        '
        Me.Label284.AutoSize = True
        Me.Label284.Location = New System.Drawing.Point(8, 31)
        Me.Label284.Name = "Label284"
        Me.Label284.TabIndex = 975
        Me.Label284.Text = "Label284"
        '
        'Label285
        '
        Me.Label285.AutoSize = True
        Me.Label285.Location = New System.Drawing.Point(158, 31)
        Me.Label285.Name = "Label285"
        Me.Label285.TabIndex = 976
        Me.Label285.Text = "Label285"
        '
        'Label286
        '
        Me.Label286.AutoSize = True
        Me.Label286.Location = New System.Drawing.Point(308, 31)
        Me.Label286.Name = "Label286"
        Me.Label286.TabIndex = 977
        Me.Label286.Text = "Label286"
        '
        'Label287
        '
        Me.Label287.AutoSize = True
        Me.Label287.Location = New System.Drawing.Point(458, 31)
        Me.Label287.Name = "Label287"
        Me.Label287.TabIndex = 978
        Me.Label287.Text = "Label287"
        '
        'Label288
        '
        Me.Label288.AutoSize = True
        Me.Label288.Location = New System.Drawing.Point(608, 31)
        Me.Label288.Name = "Label288"
        Me.Label288.TabIndex = 979
        Me.Label288.Text = "Label288"
        '
        'Label289
        '
        Me.Label289.AutoSize = True
        Me.Label289.Location = New System.Drawing.Point(758, 31)
        Me.Label289.Name = "Label289"
        Me.Label289.TabIndex = 980
        Me.Label289.Text = "Label289"
        '
        'Label290
        '
        Me.Label290.AutoSize = True
        Me.Label290.Location = New System.Drawing.Point(908, 31)
        Me.Label290.Name = "Label290"
        Me.Label290.TabIndex = 981
        Me.Label290.Text = "Label290"
        '
        'Label291
        '
        Me.Label291.AutoSize = True
        Me.Label291.Location = New System.Drawing.Point(1058, 31)
        Me.Label291.Name = "Label291"
        Me.Label291.TabIndex = 982
        Me.Label291.Text = "Label291"
        '
        'Label292
        '
        Me.Label292.AutoSize = True
        Me.Label292.Location = New System.Drawing.Point(1208, 31)
        Me.Label292.Name = "Label292"
        Me.Label292.TabIndex = 983
        Me.Label292.Text = "Label292"
        '
        'Label293
        '
        Me.Label293.AutoSize = True
        Me.Label293.Location = New System.Drawing.Point(1358, 31)
        Me.Label293.Name = "Label293"
        Me.Label293.TabIndex = 984
        Me.Label293.Text = "Label293"
        '
        'Label294
        '
        Me.Label294.AutoSize = True
        Me.Label294.Location = New System.Drawing.Point(1508, 31)
        Me.Label294.Name = "Label294"
        Me.Label294.TabIndex = 985
        Me.Label294.Text = "Label294"
        '
        'Label295
        '
        Me.Label295.AutoSize = True
        Me.Label295.Location = New System.Drawing.Point(8, 56)
        Me.Label295.Name = "Label295"
        Me.Label295.TabIndex = 986
        Me.Label295.Text = "Label295"
        '
        'Label296
        '
        Me.Label296.AutoSize = True
        Me.Label296.Location = New System.Drawing.Point(158, 56)
        Me.Label296.Name = "Label296"
        Me.Label296.TabIndex = 987
        Me.Label296.Text = "Label296"
        '
        'Label297
        '
        Me.Label297.AutoSize = True
        Me.Label297.Location = New System.Drawing.Point(308, 56)
        Me.Label297.Name = "Label297"
        Me.Label297.TabIndex = 988
        Me.Label297.Text = "Label297"
        '
        'Label298
        '
        Me.Label298.AutoSize = True
        Me.Label298.Location = New System.Drawing.Point(458, 56)
        Me.Label298.Name = "Label298"
        Me.Label298.TabIndex = 989
        Me.Label298.Text = "Label298"
        '
        'Label299
        '
        Me.Label299.AutoSize = True
        Me.Label299.Location = New System.Drawing.Point(608, 56)
        Me.Label299.Name = "Label299"
        Me.Label299.TabIndex = 990
        Me.Label299.Text = "Label299"
        '
        'Label300
        '
        Me.Label300.AutoSize = True
        Me.Label300.Location = New System.Drawing.Point(758, 56)
        Me.Label300.Name = "Label300"
        Me.Label300.TabIndex = 991
        Me.Label300.Text = "Label300"
        '
        'Label301
        '
        Me.Label301.AutoSize = True
        Me.Label301.Location = New System.Drawing.Point(908, 56)
        Me.Label301.Name = "Label301"
        Me.Label301.TabIndex = 992
        Me.Label301.Text = "Label301"
        '
        'Label302
        '
        Me.Label302.AutoSize = True
        Me.Label302.Location = New System.Drawing.Point(1058, 56)
        Me.Label302.Name = "Label302"
        Me.Label302.TabIndex = 993
        Me.Label302.Text = "Label302"
        '
        'Label303
        '
        Me.Label303.AutoSize = True
        Me.Label303.Location = New System.Drawing.Point(1208, 56)
        Me.Label303.Name = "Label303"
        Me.Label303.TabIndex = 994
        Me.Label303.Text = "Label303"
        '
        'Label304
        '
        Me.Label304.AutoSize = True
        Me.Label304.Location = New System.Drawing.Point(1358, 56)
        Me.Label304.Name = "Label304"
        Me.Label304.TabIndex = 995
        Me.Label304.Text = "Label304"
        '
        'Label305
        '
        Me.Label305.AutoSize = True
        Me.Label305.Location = New System.Drawing.Point(1508, 56)
        Me.Label305.Name = "Label305"
        Me.Label305.TabIndex = 996
        Me.Label305.Text = "Label305"
        '
        'TextBox229
        '
        Me.TextBox229.Location = New System.Drawing.Point(8, 81)
        Me.TextBox229.Name = "TextBox229"
        Me.TextBox229.Size = New System.Drawing.Size(140, 20)
        Me.TextBox229.TabIndex = 997
        '
        'TextBox230
        '
        Me.TextBox230.Location = New System.Drawing.Point(158, 81)
        Me.TextBox230.Name = "TextBox230"
        Me.TextBox230.Size = New System.Drawing.Size(140, 20)
        Me.TextBox230.TabIndex = 998
        '
        'TextBox231
        '
        Me.TextBox231.Location = New System.Drawing.Point(308, 81)
        Me.TextBox231.Name = "TextBox231"
        Me.TextBox231.Size = New System.Drawing.Size(140, 20)
        Me.TextBox231.TabIndex = 999
        '
        'TextBox232
        '
        Me.TextBox232.Location = New System.Drawing.Point(458, 81)
        Me.TextBox232.Name = "TextBox232"
        Me.TextBox232.Size = New System.Drawing.Size(140, 20)
        Me.TextBox232.TabIndex = 1000
        '
        'TextBox233
        '
        Me.TextBox233.Location = New System.Drawing.Point(608, 81)
        Me.TextBox233.Name = "TextBox233"
        Me.TextBox233.Size = New System.Drawing.Size(140, 20)
        Me.TextBox233.TabIndex = 1001
        '
        'TextBox234
        '
        Me.TextBox234.Location = New System.Drawing.Point(758, 81)
        Me.TextBox234.Name = "TextBox234"
        Me.TextBox234.Size = New System.Drawing.Size(140, 20)
        Me.TextBox234.TabIndex = 1002
        '
        'TextBox235
        '
        Me.TextBox235.Location = New System.Drawing.Point(908, 81)
        Me.TextBox235.Name = "TextBox235"
        Me.TextBox235.Size = New System.Drawing.Size(140, 20)
        Me.TextBox235.TabIndex = 1003
        '
        'TextBox236
        '
        Me.TextBox236.Location = New System.Drawing.Point(1058, 81)
        Me.TextBox236.Name = "TextBox236"
        Me.TextBox236.Size = New System.Drawing.Size(140, 20)
        Me.TextBox236.TabIndex = 1004
        '
        'TextBox237
        '
        Me.TextBox237.Location = New System.Drawing.Point(1208, 81)
        Me.TextBox237.Name = "TextBox237"
        Me.TextBox237.Size = New System.Drawing.Size(140, 20)
        Me.TextBox237.TabIndex = 1005
        '
        'TextBox238
        '
        Me.TextBox238.Location = New System.Drawing.Point(1358, 81)
        Me.TextBox238.Name = "TextBox238"
        Me.TextBox238.Size = New System.Drawing.Size(140, 20)
        Me.TextBox238.TabIndex = 1006
        '
        'TextBox239
        '
        Me.TextBox239.Location = New System.Drawing.Point(1508, 81)
        Me.TextBox239.Name = "TextBox239"
        Me.TextBox239.Size = New System.Drawing.Size(140, 20)
        Me.TextBox239.TabIndex = 1007
        '
        'TextBox240
        '
        Me.TextBox240.Location = New System.Drawing.Point(8, 109)
        Me.TextBox240.Name = "TextBox240"
        Me.TextBox240.Size = New System.Drawing.Size(140, 20)
        Me.TextBox240.TabIndex = 1008
        '
        'TextBox241
        '
        Me.TextBox241.Location = New System.Drawing.Point(158, 109)
        Me.TextBox241.Name = "TextBox241"
        Me.TextBox241.Size = New System.Drawing.Size(140, 20)
        Me.TextBox241.TabIndex = 1009
        '
        'TextBox242
        '
        Me.TextBox242.Location = New System.Drawing.Point(308, 109)
        Me.TextBox242.Name = "TextBox242"
        Me.TextBox242.Size = New System.Drawing.Size(140, 20)
        Me.TextBox242.TabIndex = 1010
        '
        'TextBox243
        '
        Me.TextBox243.Location = New System.Drawing.Point(458, 109)
        Me.TextBox243.Name = "TextBox243"
        Me.TextBox243.Size = New System.Drawing.Size(140, 20)
        Me.TextBox243.TabIndex = 1011
        '
        'TextBox244
        '
        Me.TextBox244.Location = New System.Drawing.Point(608, 109)
        Me.TextBox244.Name = "TextBox244"
        Me.TextBox244.Size = New System.Drawing.Size(140, 20)
        Me.TextBox244.TabIndex = 1012
        '
        'TextBox245
        '
        Me.TextBox245.Location = New System.Drawing.Point(758, 109)
        Me.TextBox245.Name = "TextBox245"
        Me.TextBox245.Size = New System.Drawing.Size(140, 20)
        Me.TextBox245.TabIndex = 1013
        '
        'TextBox246
        '
        Me.TextBox246.Location = New System.Drawing.Point(908, 109)
        Me.TextBox246.Name = "TextBox246"
        Me.TextBox246.Size = New System.Drawing.Size(140, 20)
        Me.TextBox246.TabIndex = 1014
        '
        'TextBox247
        '
        Me.TextBox247.Location = New System.Drawing.Point(1058, 109)
        Me.TextBox247.Name = "TextBox247"
        Me.TextBox247.Size = New System.Drawing.Size(140, 20)
        Me.TextBox247.TabIndex = 1015
        '
        'TextBox248
        '
        Me.TextBox248.Location = New System.Drawing.Point(1208, 109)
        Me.TextBox248.Name = "TextBox248"
        Me.TextBox248.Size = New System.Drawing.Size(140, 20)
        Me.TextBox248.TabIndex = 1016
        '
        'TextBox249
        '
        Me.TextBox249.Location = New System.Drawing.Point(1358, 109)
        Me.TextBox249.Name = "TextBox249"
        Me.TextBox249.Size = New System.Drawing.Size(140, 20)
        Me.TextBox249.TabIndex = 1017
        '
        'TextBox250
        '
        Me.TextBox250.Location = New System.Drawing.Point(1508, 109)
        Me.TextBox250.Name = "TextBox250"
        Me.TextBox250.Size = New System.Drawing.Size(140, 20)
        Me.TextBox250.TabIndex = 1018
        '
        'TextBox251
        '
        Me.TextBox251.Location = New System.Drawing.Point(8, 137)
        Me.TextBox251.Name = "TextBox251"
        Me.TextBox251.Size = New System.Drawing.Size(140, 20)
        Me.TextBox251.TabIndex = 1019
        '
        'TextBox252
        '
        Me.TextBox252.Location = New System.Drawing.Point(158, 137)
        Me.TextBox252.Name = "TextBox252"
        Me.TextBox252.Size = New System.Drawing.Size(140, 20)
        Me.TextBox252.TabIndex = 1020
        '
        'TextBox253
        '
        Me.TextBox253.Location = New System.Drawing.Point(308, 137)
        Me.TextBox253.Name = "TextBox253"
        Me.TextBox253.Size = New System.Drawing.Size(140, 20)
        Me.TextBox253.TabIndex = 1021
        '
        'TextBox254
        '
        Me.TextBox254.Location = New System.Drawing.Point(458, 137)
        Me.TextBox254.Name = "TextBox254"
        Me.TextBox254.Size = New System.Drawing.Size(140, 20)
        Me.TextBox254.TabIndex = 1022
        '
        'TextBox255
        '
        Me.TextBox255.Location = New System.Drawing.Point(608, 137)
        Me.TextBox255.Name = "TextBox255"
        Me.TextBox255.Size = New System.Drawing.Size(140, 20)
        Me.TextBox255.TabIndex = 1023
        '
        'TextBox256
        '
        Me.TextBox256.Location = New System.Drawing.Point(758, 137)
        Me.TextBox256.Name = "TextBox256"
        Me.TextBox256.Size = New System.Drawing.Size(140, 20)
        Me.TextBox256.TabIndex = 1024
        '
        'TextBox257
        '
        Me.TextBox257.Location = New System.Drawing.Point(908, 137)
        Me.TextBox257.Name = "TextBox257"
        Me.TextBox257.Size = New System.Drawing.Size(140, 20)
        Me.TextBox257.TabIndex = 1025
        '
        'TextBox258
        '
        Me.TextBox258.Location = New System.Drawing.Point(1058, 137)
        Me.TextBox258.Name = "TextBox258"
        Me.TextBox258.Size = New System.Drawing.Size(140, 20)
        Me.TextBox258.TabIndex = 1026
        '
        'TextBox259
        '
        Me.TextBox259.Location = New System.Drawing.Point(1208, 137)
        Me.TextBox259.Name = "TextBox259"
        Me.TextBox259.Size = New System.Drawing.Size(140, 20)
        Me.TextBox259.TabIndex = 1027
        '
        'TextBox260
        '
        Me.TextBox260.Location = New System.Drawing.Point(1358, 137)
        Me.TextBox260.Name = "TextBox260"
        Me.TextBox260.Size = New System.Drawing.Size(140, 20)
        Me.TextBox260.TabIndex = 1028
        '
        'TextBox261
        '
        Me.TextBox261.Location = New System.Drawing.Point(1508, 137)
        Me.TextBox261.Name = "TextBox261"
        Me.TextBox261.Size = New System.Drawing.Size(140, 20)
        Me.TextBox261.TabIndex = 1029
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.Location = New System.Drawing.Point(8, 165)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.TabIndex = 1030
        Me.CheckBox34.Text = "CheckBox34"
        Me.CheckBox34.UseVisualStyleBackColor = True
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Location = New System.Drawing.Point(158, 165)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.TabIndex = 1031
        Me.CheckBox35.Text = "CheckBox35"
        Me.CheckBox35.UseVisualStyleBackColor = True
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.Location = New System.Drawing.Point(308, 165)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.TabIndex = 1032
        Me.CheckBox36.Text = "CheckBox36"
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.Location = New System.Drawing.Point(458, 165)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.TabIndex = 1033
        Me.CheckBox37.Text = "CheckBox37"
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'CheckBox38
        '
        Me.CheckBox38.AutoSize = True
        Me.CheckBox38.Location = New System.Drawing.Point(608, 165)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.TabIndex = 1034
        Me.CheckBox38.Text = "CheckBox38"
        Me.CheckBox38.UseVisualStyleBackColor = True
        '
        'CheckBox39
        '
        Me.CheckBox39.AutoSize = True
        Me.CheckBox39.Location = New System.Drawing.Point(758, 165)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.TabIndex = 1035
        Me.CheckBox39.Text = "CheckBox39"
        Me.CheckBox39.UseVisualStyleBackColor = True
        '
        'CheckBox40
        '
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Location = New System.Drawing.Point(908, 165)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.TabIndex = 1036
        Me.CheckBox40.Text = "CheckBox40"
        Me.CheckBox40.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(1058, 165)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(140, 23)
        Me.Button34.TabIndex = 1037
        Me.Button34.Text = "Button34"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(1208, 165)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(140, 23)
        Me.Button35.TabIndex = 1038
        Me.Button35.Text = "Button35"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(1358, 165)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(140, 23)
        Me.Button36.TabIndex = 1039
        Me.Button36.Text = "Button36"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(1508, 165)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(140, 23)
        Me.Button37.TabIndex = 1040
        Me.Button37.Text = "Button37"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(8, 196)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(140, 23)
        Me.Button38.TabIndex = 1041
        Me.Button38.Text = "Button38"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(158, 196)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(140, 23)
        Me.Button39.TabIndex = 1042
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(308, 196)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(140, 23)
        Me.Button40.TabIndex = 1043
        Me.Button40.Text = "Button40"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Panel71
        '
        Me.Panel71.Location = New System.Drawing.Point(458, 196)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(140, 40)
        Me.Panel71.TabIndex = 1044
        '
        'Panel72
        '
        Me.Panel72.Location = New System.Drawing.Point(608, 196)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(140, 40)
        Me.Panel72.TabIndex = 1045
        '
        'Panel73
        '
        Me.Panel73.Location = New System.Drawing.Point(758, 196)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(140, 40)
        Me.Panel73.TabIndex = 1046
        '
        'Panel74
        '
        Me.Panel74.Location = New System.Drawing.Point(908, 196)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(140, 40)
        Me.Panel74.TabIndex = 1047
        '
        'Panel75
        '
        Me.Panel75.Location = New System.Drawing.Point(1058, 196)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(140, 40)
        Me.Panel75.TabIndex = 1048
        '
        'Panel76
        '
        Me.Panel76.Location = New System.Drawing.Point(1208, 196)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(140, 40)
        Me.Panel76.TabIndex = 1049
        '
        'Panel77
        '
        Me.Panel77.Location = New System.Drawing.Point(1358, 196)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Size = New System.Drawing.Size(140, 40)
        Me.Panel77.TabIndex = 1050
        '
        'Panel78
        '
        Me.Panel78.Location = New System.Drawing.Point(1508, 196)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Size = New System.Drawing.Size(140, 40)
        Me.Panel78.TabIndex = 1051
        '
        'Panel79
        '
        Me.Panel79.Location = New System.Drawing.Point(8, 244)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Size = New System.Drawing.Size(140, 40)
        Me.Panel79.TabIndex = 1052
        '
        'Panel80
        '
        Me.Panel80.Location = New System.Drawing.Point(158, 244)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(140, 40)
        Me.Panel80.TabIndex = 1053
        '
        'Panel81
        '
        Me.Panel81.Location = New System.Drawing.Point(308, 244)
        Me.Panel81.Name = "Panel81"
        Me.Panel81.Size = New System.Drawing.Size(140, 40)
        Me.Panel81.TabIndex = 1054
        '
        'Panel82
        '
        Me.Panel82.Location = New System.Drawing.Point(458, 244)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Size = New System.Drawing.Size(140, 40)
        Me.Panel82.TabIndex = 1055
        '
        'Panel83
        '
        Me.Panel83.Location = New System.Drawing.Point(608, 244)
        Me.Panel83.Name = "Panel83"
        Me.Panel83.Size = New System.Drawing.Size(140, 40)
        Me.Panel83.TabIndex = 1056
        '
        'Panel84
        '
        Me.Panel84.Location = New System.Drawing.Point(758, 244)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Size = New System.Drawing.Size(140, 40)
        Me.Panel84.TabIndex = 1057
        '
        'TabPage37
        '
        Me.TabPage37.Location = New System.Drawing.Point(4, 22)
        Me.TabPage37.Name = "TabPage37"
        Me.TabPage37.Size = New System.Drawing.Size(1677, 304)
        Me.TabPage37.Text = "TabPage37"
        Me.TabPage37.UseVisualStyleBackColor = True
        Me.TabPage37.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label306
        '
        Me.Label306.AutoSize = True
        Me.Label306.Location = New System.Drawing.Point(8, 6)
        Me.Label306.Name = "Label306"
        Me.Label306.TabIndex = 1058
        Me.Label306.Text = "Label306"
        '
        'Label307
        '
        Me.Label307.AutoSize = True
        Me.Label307.Location = New System.Drawing.Point(158, 6)
        Me.Label307.Name = "Label307"
        Me.Label307.TabIndex = 1059
        Me.Label307.Text = "Label307"
        '
        'Label308
        '
        Me.Label308.AutoSize = True
        Me.Label308.Location = New System.Drawing.Point(308, 6)
        Me.Label308.Name = "Label308"
        Me.Label308.TabIndex = 1060
        Me.Label308.Text = "Label308"
        '
        'Label309
        '
        Me.Label309.AutoSize = True
        Me.Label309.Location = New System.Drawing.Point(458, 6)
        Me.Label309.Name = "Label309"
        Me.Label309.TabIndex = 1061
        Me.Label309.Text = "Label309"
        '
        'Label310
        '
        Me.Label310.AutoSize = True
        Me.Label310.Location = New System.Drawing.Point(608, 6)
        Me.Label310.Name = "Label310"
        Me.Label310.TabIndex = 1062
        Me.Label310.Text = "Label310"
        '
        'Label311
        '
        Me.Label311.AutoSize = True
        Me.Label311.Location = New System.Drawing.Point(758, 6)
        Me.Label311.Name = "Label311"
        Me.Label311.TabIndex = 1063
        Me.Label311.Text = "Label311"
        '
        'Label312
        '
        Me.Label312.AutoSize = True
        Me.Label312.Location = New System.Drawing.Point(908, 6)
        Me.Label312.Name = "Label312"
        Me.Label312.TabIndex = 1064
        Me.Label312.Text = "Label312"
        '
        'Label313
        '
        Me.Label313.AutoSize = True
        Me.Label313.Location = New System.Drawing.Point(1058, 6)
        Me.Label313.Name = "Label313"
        Me.Label313.TabIndex = 1065
        Me.Label313.Text = "Label313"
        '
        'Label314
        '
        Me.Label314.AutoSize = True
        Me.Label314.Location = New System.Drawing.Point(1208, 6)
        Me.Label314.Name = "Label314"
        Me.Label314.TabIndex = 1066
        Me.Label314.Text = "Label314"
        '
        'Label315
        '
        Me.Label315.AutoSize = True
        Me.Label315.Location = New System.Drawing.Point(1358, 6)
        Me.Label315.Name = "Label315"
        Me.Label315.TabIndex = 1067
        Me.Label315.Text = "Label315"
        '
        'Label316
        '
        Me.Label316.AutoSize = True
        Me.Label316.Location = New System.Drawing.Point(1508, 6)
        Me.Label316.Name = "Label316"
        Me.Label316.TabIndex = 1068
        Me.Label316.Text = "Label316"
        '
        'Label317
        '
        Me.Label317.AutoSize = True
        Me.Label317.Location = New System.Drawing.Point(8, 31)
        Me.Label317.Name = "Label317"
        Me.Label317.TabIndex = 1069
        Me.Label317.Text = "Label317"
        '
        'Label318
        '
        Me.Label318.AutoSize = True
        Me.Label318.Location = New System.Drawing.Point(158, 31)
        Me.Label318.Name = "Label318"
        Me.Label318.TabIndex = 1070
        Me.Label318.Text = "Label318"
        '
        'Label319
        '
        Me.Label319.AutoSize = True
        Me.Label319.Location = New System.Drawing.Point(308, 31)
        Me.Label319.Name = "Label319"
        Me.Label319.TabIndex = 1071
        Me.Label319.Text = "Label319"
        '
        'Label320
        '
        Me.Label320.AutoSize = True
        Me.Label320.Location = New System.Drawing.Point(458, 31)
        Me.Label320.Name = "Label320"
        Me.Label320.TabIndex = 1072
        Me.Label320.Text = "Label320"
        '
        'Label321
        '
        Me.Label321.AutoSize = True
        Me.Label321.Location = New System.Drawing.Point(608, 31)
        Me.Label321.Name = "Label321"
        Me.Label321.TabIndex = 1073
        Me.Label321.Text = "Label321"
        '
        'Label322
        '
        Me.Label322.AutoSize = True
        Me.Label322.Location = New System.Drawing.Point(758, 31)
        Me.Label322.Name = "Label322"
        Me.Label322.TabIndex = 1074
        Me.Label322.Text = "Label322"
        '
        'Label323
        '
        Me.Label323.AutoSize = True
        Me.Label323.Location = New System.Drawing.Point(908, 31)
        Me.Label323.Name = "Label323"
        Me.Label323.TabIndex = 1075
        Me.Label323.Text = "Label323"
        '
        'Label324
        '
        Me.Label324.AutoSize = True
        Me.Label324.Location = New System.Drawing.Point(1058, 31)
        Me.Label324.Name = "Label324"
        Me.Label324.TabIndex = 1076
        Me.Label324.Text = "Label324"
        '
        'Label325
        '
        Me.Label325.AutoSize = True
        Me.Label325.Location = New System.Drawing.Point(1208, 31)
        Me.Label325.Name = "Label325"
        Me.Label325.TabIndex = 1077
        Me.Label325.Text = "Label325"
        '
        'Label326
        '
        Me.Label326.AutoSize = True
        Me.Label326.Location = New System.Drawing.Point(1358, 31)
        Me.Label326.Name = "Label326"
        Me.Label326.TabIndex = 1078
        Me.Label326.Text = "Label326"
        '
        'Label327
        '
        Me.Label327.AutoSize = True
        Me.Label327.Location = New System.Drawing.Point(1508, 31)
        Me.Label327.Name = "Label327"
        Me.Label327.TabIndex = 1079
        Me.Label327.Text = "Label327"
        '
        'Label328
        '
        Me.Label328.AutoSize = True
        Me.Label328.Location = New System.Drawing.Point(8, 56)
        Me.Label328.Name = "Label328"
        Me.Label328.TabIndex = 1080
        Me.Label328.Text = "Label328"
        '
        'Label329
        '
        Me.Label329.AutoSize = True
        Me.Label329.Location = New System.Drawing.Point(158, 56)
        Me.Label329.Name = "Label329"
        Me.Label329.TabIndex = 1081
        Me.Label329.Text = "Label329"
        '
        'Label330
        '
        Me.Label330.AutoSize = True
        Me.Label330.Location = New System.Drawing.Point(308, 56)
        Me.Label330.Name = "Label330"
        Me.Label330.TabIndex = 1082
        Me.Label330.Text = "Label330"
        '
        'Label331
        '
        Me.Label331.AutoSize = True
        Me.Label331.Location = New System.Drawing.Point(458, 56)
        Me.Label331.Name = "Label331"
        Me.Label331.TabIndex = 1083
        Me.Label331.Text = "Label331"
        '
        'Label332
        '
        Me.Label332.AutoSize = True
        Me.Label332.Location = New System.Drawing.Point(608, 56)
        Me.Label332.Name = "Label332"
        Me.Label332.TabIndex = 1084
        Me.Label332.Text = "Label332"
        '
        'Label333
        '
        Me.Label333.AutoSize = True
        Me.Label333.Location = New System.Drawing.Point(758, 56)
        Me.Label333.Name = "Label333"
        Me.Label333.TabIndex = 1085
        Me.Label333.Text = "Label333"
        '
        'Label334
        '
        Me.Label334.AutoSize = True
        Me.Label334.Location = New System.Drawing.Point(908, 56)
        Me.Label334.Name = "Label334"
        Me.Label334.TabIndex = 1086
        Me.Label334.Text = "Label334"
        '
        'Label335
        '
        Me.Label335.AutoSize = True
        Me.Label335.Location = New System.Drawing.Point(1058, 56)
        Me.Label335.Name = "Label335"
        Me.Label335.TabIndex = 1087
        Me.Label335.Text = "Label335"
        '
        'Label336
        '
        Me.Label336.AutoSize = True
        Me.Label336.Location = New System.Drawing.Point(1208, 56)
        Me.Label336.Name = "Label336"
        Me.Label336.TabIndex = 1088
        Me.Label336.Text = "Label336"
        '
        'Label337
        '
        Me.Label337.AutoSize = True
        Me.Label337.Location = New System.Drawing.Point(1358, 56)
        Me.Label337.Name = "Label337"
        Me.Label337.TabIndex = 1089
        Me.Label337.Text = "Label337"
        '
        'Label338
        '
        Me.Label338.AutoSize = True
        Me.Label338.Location = New System.Drawing.Point(1508, 56)
        Me.Label338.Name = "Label338"
        Me.Label338.TabIndex = 1090
        Me.Label338.Text = "Label338"
        '
        'Label339
        '
        Me.Label339.AutoSize = True
        Me.Label339.Location = New System.Drawing.Point(8, 81)
        Me.Label339.Name = "Label339"
        Me.Label339.TabIndex = 1091
        Me.Label339.Text = "Label339"
        '
        'TextBox262
        '
        Me.TextBox262.Location = New System.Drawing.Point(158, 81)
        Me.TextBox262.Name = "TextBox262"
        Me.TextBox262.Size = New System.Drawing.Size(140, 20)
        Me.TextBox262.TabIndex = 1092
        '
        'TextBox263
        '
        Me.TextBox263.Location = New System.Drawing.Point(308, 81)
        Me.TextBox263.Name = "TextBox263"
        Me.TextBox263.Size = New System.Drawing.Size(140, 20)
        Me.TextBox263.TabIndex = 1093
        '
        'TextBox264
        '
        Me.TextBox264.Location = New System.Drawing.Point(458, 81)
        Me.TextBox264.Name = "TextBox264"
        Me.TextBox264.Size = New System.Drawing.Size(140, 20)
        Me.TextBox264.TabIndex = 1094
        '
        'TextBox265
        '
        Me.TextBox265.Location = New System.Drawing.Point(608, 81)
        Me.TextBox265.Name = "TextBox265"
        Me.TextBox265.Size = New System.Drawing.Size(140, 20)
        Me.TextBox265.TabIndex = 1095
        '
        'TextBox266
        '
        Me.TextBox266.Location = New System.Drawing.Point(758, 81)
        Me.TextBox266.Name = "TextBox266"
        Me.TextBox266.Size = New System.Drawing.Size(140, 20)
        Me.TextBox266.TabIndex = 1096
        '
        'TextBox267
        '
        Me.TextBox267.Location = New System.Drawing.Point(908, 81)
        Me.TextBox267.Name = "TextBox267"
        Me.TextBox267.Size = New System.Drawing.Size(140, 20)
        Me.TextBox267.TabIndex = 1097
        '
        'TextBox268
        '
        Me.TextBox268.Location = New System.Drawing.Point(1058, 81)
        Me.TextBox268.Name = "TextBox268"
        Me.TextBox268.Size = New System.Drawing.Size(140, 20)
        Me.TextBox268.TabIndex = 1098
        '
        'TextBox269
        '
        Me.TextBox269.Location = New System.Drawing.Point(1208, 81)
        Me.TextBox269.Name = "TextBox269"
        Me.TextBox269.Size = New System.Drawing.Size(140, 20)
        Me.TextBox269.TabIndex = 1099
        '
        'TextBox270
        '
        Me.TextBox270.Location = New System.Drawing.Point(1358, 81)
        Me.TextBox270.Name = "TextBox270"
        Me.TextBox270.Size = New System.Drawing.Size(140, 20)
        Me.TextBox270.TabIndex = 1100
        '
        'TextBox271
        '
        Me.TextBox271.Location = New System.Drawing.Point(1508, 81)
        Me.TextBox271.Name = "TextBox271"
        Me.TextBox271.Size = New System.Drawing.Size(140, 20)
        Me.TextBox271.TabIndex = 1101
        '
        'TextBox272
        '
        Me.TextBox272.Location = New System.Drawing.Point(8, 109)
        Me.TextBox272.Name = "TextBox272"
        Me.TextBox272.Size = New System.Drawing.Size(140, 20)
        Me.TextBox272.TabIndex = 1102
        '
        'TextBox273
        '
        Me.TextBox273.Location = New System.Drawing.Point(158, 109)
        Me.TextBox273.Name = "TextBox273"
        Me.TextBox273.Size = New System.Drawing.Size(140, 20)
        Me.TextBox273.TabIndex = 1103
        '
        'TextBox274
        '
        Me.TextBox274.Location = New System.Drawing.Point(308, 109)
        Me.TextBox274.Name = "TextBox274"
        Me.TextBox274.Size = New System.Drawing.Size(140, 20)
        Me.TextBox274.TabIndex = 1104
        '
        'TextBox275
        '
        Me.TextBox275.Location = New System.Drawing.Point(458, 109)
        Me.TextBox275.Name = "TextBox275"
        Me.TextBox275.Size = New System.Drawing.Size(140, 20)
        Me.TextBox275.TabIndex = 1105
        '
        'TextBox276
        '
        Me.TextBox276.Location = New System.Drawing.Point(608, 109)
        Me.TextBox276.Name = "TextBox276"
        Me.TextBox276.Size = New System.Drawing.Size(140, 20)
        Me.TextBox276.TabIndex = 1106
        '
        'TextBox277
        '
        Me.TextBox277.Location = New System.Drawing.Point(758, 109)
        Me.TextBox277.Name = "TextBox277"
        Me.TextBox277.Size = New System.Drawing.Size(140, 20)
        Me.TextBox277.TabIndex = 1107
        '
        'TextBox278
        '
        Me.TextBox278.Location = New System.Drawing.Point(908, 109)
        Me.TextBox278.Name = "TextBox278"
        Me.TextBox278.Size = New System.Drawing.Size(140, 20)
        Me.TextBox278.TabIndex = 1108
        '
        'TextBox279
        '
        Me.TextBox279.Location = New System.Drawing.Point(1058, 109)
        Me.TextBox279.Name = "TextBox279"
        Me.TextBox279.Size = New System.Drawing.Size(140, 20)
        Me.TextBox279.TabIndex = 1109
        '
        'TextBox280
        '
        Me.TextBox280.Location = New System.Drawing.Point(1208, 109)
        Me.TextBox280.Name = "TextBox280"
        Me.TextBox280.Size = New System.Drawing.Size(140, 20)
        Me.TextBox280.TabIndex = 1110
        '
        'TextBox281
        '
        Me.TextBox281.Location = New System.Drawing.Point(1358, 109)
        Me.TextBox281.Name = "TextBox281"
        Me.TextBox281.Size = New System.Drawing.Size(140, 20)
        Me.TextBox281.TabIndex = 1111
        '
        'TextBox282
        '
        Me.TextBox282.Location = New System.Drawing.Point(1508, 109)
        Me.TextBox282.Name = "TextBox282"
        Me.TextBox282.Size = New System.Drawing.Size(140, 20)
        Me.TextBox282.TabIndex = 1112
        '
        'TextBox283
        '
        Me.TextBox283.Location = New System.Drawing.Point(8, 137)
        Me.TextBox283.Name = "TextBox283"
        Me.TextBox283.Size = New System.Drawing.Size(140, 20)
        Me.TextBox283.TabIndex = 1113
        '
        'TextBox284
        '
        Me.TextBox284.Location = New System.Drawing.Point(158, 137)
        Me.TextBox284.Name = "TextBox284"
        Me.TextBox284.Size = New System.Drawing.Size(140, 20)
        Me.TextBox284.TabIndex = 1114
        '
        'TextBox285
        '
        Me.TextBox285.Location = New System.Drawing.Point(308, 137)
        Me.TextBox285.Name = "TextBox285"
        Me.TextBox285.Size = New System.Drawing.Size(140, 20)
        Me.TextBox285.TabIndex = 1115
        '
        'TextBox286
        '
        Me.TextBox286.Location = New System.Drawing.Point(458, 137)
        Me.TextBox286.Name = "TextBox286"
        Me.TextBox286.Size = New System.Drawing.Size(140, 20)
        Me.TextBox286.TabIndex = 1116
        '
        'TextBox287
        '
        Me.TextBox287.Location = New System.Drawing.Point(608, 137)
        Me.TextBox287.Name = "TextBox287"
        Me.TextBox287.Size = New System.Drawing.Size(140, 20)
        Me.TextBox287.TabIndex = 1117
        '
        'TextBox288
        '
        Me.TextBox288.Location = New System.Drawing.Point(758, 137)
        Me.TextBox288.Name = "TextBox288"
        Me.TextBox288.Size = New System.Drawing.Size(140, 20)
        Me.TextBox288.TabIndex = 1118
        '
        'TextBox289
        '
        Me.TextBox289.Location = New System.Drawing.Point(908, 137)
        Me.TextBox289.Name = "TextBox289"
        Me.TextBox289.Size = New System.Drawing.Size(140, 20)
        Me.TextBox289.TabIndex = 1119
        '
        'TextBox290
        '
        Me.TextBox290.Location = New System.Drawing.Point(1058, 137)
        Me.TextBox290.Name = "TextBox290"
        Me.TextBox290.Size = New System.Drawing.Size(140, 20)
        Me.TextBox290.TabIndex = 1120
        '
        'TextBox291
        '
        Me.TextBox291.Location = New System.Drawing.Point(1208, 137)
        Me.TextBox291.Name = "TextBox291"
        Me.TextBox291.Size = New System.Drawing.Size(140, 20)
        Me.TextBox291.TabIndex = 1121
        '
        'TextBox292
        '
        Me.TextBox292.Location = New System.Drawing.Point(1358, 137)
        Me.TextBox292.Name = "TextBox292"
        Me.TextBox292.Size = New System.Drawing.Size(140, 20)
        Me.TextBox292.TabIndex = 1122
        '
        'ComboBox41
        '
        Me.ComboBox41.Location = New System.Drawing.Point(1508, 137)
        Me.ComboBox41.Name = "ComboBox41"
        Me.ComboBox41.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox41.TabIndex = 1123
        '
        'ComboBox42
        '
        Me.ComboBox42.Location = New System.Drawing.Point(8, 166)
        Me.ComboBox42.Name = "ComboBox42"
        Me.ComboBox42.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox42.TabIndex = 1124
        '
        'CheckBox41
        '
        Me.CheckBox41.AutoSize = True
        Me.CheckBox41.Location = New System.Drawing.Point(158, 166)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.TabIndex = 1125
        Me.CheckBox41.Text = "CheckBox41"
        Me.CheckBox41.UseVisualStyleBackColor = True
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Location = New System.Drawing.Point(308, 166)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.TabIndex = 1126
        Me.CheckBox42.Text = "CheckBox42"
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Location = New System.Drawing.Point(458, 166)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.TabIndex = 1127
        Me.CheckBox43.Text = "CheckBox43"
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(608, 166)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.TabIndex = 1128
        Me.RadioButton13.Text = "RadioButton13"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(758, 166)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.TabIndex = 1129
        Me.RadioButton14.Text = "RadioButton14"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(908, 166)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(140, 23)
        Me.Button41.TabIndex = 1130
        Me.Button41.Text = "Button41"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(1058, 166)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(140, 23)
        Me.Button42.TabIndex = 1131
        Me.Button42.Text = "Button42"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(1208, 166)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(140, 23)
        Me.Button43.TabIndex = 1132
        Me.Button43.Text = "Button43"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Panel85
        '
        Me.Panel85.Location = New System.Drawing.Point(1358, 166)
        Me.Panel85.Name = "Panel85"
        Me.Panel85.Size = New System.Drawing.Size(140, 40)
        Me.Panel85.TabIndex = 1133
        '
        'Panel86
        '
        Me.Panel86.Location = New System.Drawing.Point(1508, 166)
        Me.Panel86.Name = "Panel86"
        Me.Panel86.Size = New System.Drawing.Size(140, 40)
        Me.Panel86.TabIndex = 1134
        '
        'Panel87
        '
        Me.Panel87.Location = New System.Drawing.Point(8, 214)
        Me.Panel87.Name = "Panel87"
        Me.Panel87.Size = New System.Drawing.Size(140, 40)
        Me.Panel87.TabIndex = 1135
        '
        'Panel88
        '
        Me.Panel88.Location = New System.Drawing.Point(158, 214)
        Me.Panel88.Name = "Panel88"
        Me.Panel88.Size = New System.Drawing.Size(140, 40)
        Me.Panel88.TabIndex = 1136
        '
        'Panel89
        '
        Me.Panel89.Location = New System.Drawing.Point(308, 214)
        Me.Panel89.Name = "Panel89"
        Me.Panel89.Size = New System.Drawing.Size(140, 40)
        Me.Panel89.TabIndex = 1137
        '
        'Panel90
        '
        Me.Panel90.Location = New System.Drawing.Point(458, 214)
        Me.Panel90.Name = "Panel90"
        Me.Panel90.Size = New System.Drawing.Size(140, 40)
        Me.Panel90.TabIndex = 1138
        '
        'Panel91
        '
        Me.Panel91.Location = New System.Drawing.Point(608, 214)
        Me.Panel91.Name = "Panel91"
        Me.Panel91.Size = New System.Drawing.Size(140, 40)
        Me.Panel91.TabIndex = 1139
        '
        'Panel92
        '
        Me.Panel92.Location = New System.Drawing.Point(758, 214)
        Me.Panel92.Name = "Panel92"
        Me.Panel92.Size = New System.Drawing.Size(140, 40)
        Me.Panel92.TabIndex = 1140
        '
        'Panel93
        '
        Me.Panel93.Location = New System.Drawing.Point(908, 214)
        Me.Panel93.Name = "Panel93"
        Me.Panel93.Size = New System.Drawing.Size(140, 40)
        Me.Panel93.TabIndex = 1141
        '
        'TabPage38
        '
        Me.TabPage38.Location = New System.Drawing.Point(4, 22)
        Me.TabPage38.Name = "TabPage38"
        Me.TabPage38.Size = New System.Drawing.Size(1677, 274)
        Me.TabPage38.Text = "TabPage38"
        Me.TabPage38.UseVisualStyleBackColor = True
        Me.TabPage38.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label340
        '
        Me.Label340.AutoSize = True
        Me.Label340.Location = New System.Drawing.Point(8, 6)
        Me.Label340.Name = "Label340"
        Me.Label340.TabIndex = 1142
        Me.Label340.Text = "Label340"
        '
        'Label341
        '
        Me.Label341.AutoSize = True
        Me.Label341.Location = New System.Drawing.Point(158, 6)
        Me.Label341.Name = "Label341"
        Me.Label341.TabIndex = 1143
        Me.Label341.Text = "Label341"
        '
        'Label342
        '
        Me.Label342.AutoSize = True
        Me.Label342.Location = New System.Drawing.Point(308, 6)
        Me.Label342.Name = "Label342"
        Me.Label342.TabIndex = 1144
        Me.Label342.Text = "Label342"
        '
        'Label343
        '
        Me.Label343.AutoSize = True
        Me.Label343.Location = New System.Drawing.Point(458, 6)
        Me.Label343.Name = "Label343"
        Me.Label343.TabIndex = 1145
        Me.Label343.Text = "Label343"
        '
        'Label344
        '
        Me.Label344.AutoSize = True
        Me.Label344.Location = New System.Drawing.Point(608, 6)
        Me.Label344.Name = "Label344"
        Me.Label344.TabIndex = 1146
        Me.Label344.Text = "Label344"
        '
        'Label345
        '
        Me.Label345.AutoSize = True
        Me.Label345.Location = New System.Drawing.Point(758, 6)
        Me.Label345.Name = "Label345"
        Me.Label345.TabIndex = 1147
        Me.Label345.Text = "Label345"
        '
        'Label346
        '
        Me.Label346.AutoSize = True
        Me.Label346.Location = New System.Drawing.Point(908, 6)
        Me.Label346.Name = "Label346"
        Me.Label346.TabIndex = 1148
        Me.Label346.Text = "Label346"
        '
        'Label347
        '
        Me.Label347.AutoSize = True
        Me.Label347.Location = New System.Drawing.Point(1058, 6)
        Me.Label347.Name = "Label347"
        Me.Label347.TabIndex = 1149
        Me.Label347.Text = "Label347"
        '
        'Label348
        '
        Me.Label348.AutoSize = True
        Me.Label348.Location = New System.Drawing.Point(1208, 6)
        Me.Label348.Name = "Label348"
        Me.Label348.TabIndex = 1150
        Me.Label348.Text = "Label348"
        '
        'Label349
        '
        Me.Label349.AutoSize = True
        Me.Label349.Location = New System.Drawing.Point(1358, 6)
        Me.Label349.Name = "Label349"
        Me.Label349.TabIndex = 1151
        Me.Label349.Text = "Label349"
        '
        'Label350
        '
        Me.Label350.AutoSize = True
        Me.Label350.Location = New System.Drawing.Point(1508, 6)
        Me.Label350.Name = "Label350"
        Me.Label350.TabIndex = 1152
        Me.Label350.Text = "Label350"
        '
        'Label351
        '
        Me.Label351.AutoSize = True
        Me.Label351.Location = New System.Drawing.Point(8, 31)
        Me.Label351.Name = "Label351"
        Me.Label351.TabIndex = 1153
        Me.Label351.Text = "Label351"
        '
        'Label352
        '
        Me.Label352.AutoSize = True
        Me.Label352.Location = New System.Drawing.Point(158, 31)
        Me.Label352.Name = "Label352"
        Me.Label352.TabIndex = 1154
        Me.Label352.Text = "Label352"
        '
        'Label353
        '
        Me.Label353.AutoSize = True
        Me.Label353.Location = New System.Drawing.Point(308, 31)
        Me.Label353.Name = "Label353"
        Me.Label353.TabIndex = 1155
        Me.Label353.Text = "Label353"
        '
        'Label354
        '
        Me.Label354.AutoSize = True
        Me.Label354.Location = New System.Drawing.Point(458, 31)
        Me.Label354.Name = "Label354"
        Me.Label354.TabIndex = 1156
        Me.Label354.Text = "Label354"
        '
        'Label355
        '
        Me.Label355.AutoSize = True
        Me.Label355.Location = New System.Drawing.Point(608, 31)
        Me.Label355.Name = "Label355"
        Me.Label355.TabIndex = 1157
        Me.Label355.Text = "Label355"
        '
        'Label356
        '
        Me.Label356.AutoSize = True
        Me.Label356.Location = New System.Drawing.Point(758, 31)
        Me.Label356.Name = "Label356"
        Me.Label356.TabIndex = 1158
        Me.Label356.Text = "Label356"
        '
        'Label357
        '
        Me.Label357.AutoSize = True
        Me.Label357.Location = New System.Drawing.Point(908, 31)
        Me.Label357.Name = "Label357"
        Me.Label357.TabIndex = 1159
        Me.Label357.Text = "Label357"
        '
        'Label358
        '
        Me.Label358.AutoSize = True
        Me.Label358.Location = New System.Drawing.Point(1058, 31)
        Me.Label358.Name = "Label358"
        Me.Label358.TabIndex = 1160
        Me.Label358.Text = "Label358"
        '
        'Label359
        '
        Me.Label359.AutoSize = True
        Me.Label359.Location = New System.Drawing.Point(1208, 31)
        Me.Label359.Name = "Label359"
        Me.Label359.TabIndex = 1161
        Me.Label359.Text = "Label359"
        '
        'Label360
        '
        Me.Label360.AutoSize = True
        Me.Label360.Location = New System.Drawing.Point(1358, 31)
        Me.Label360.Name = "Label360"
        Me.Label360.TabIndex = 1162
        Me.Label360.Text = "Label360"
        '
        'Label361
        '
        Me.Label361.AutoSize = True
        Me.Label361.Location = New System.Drawing.Point(1508, 31)
        Me.Label361.Name = "Label361"
        Me.Label361.TabIndex = 1163
        Me.Label361.Text = "Label361"
        '
        'Label362
        '
        Me.Label362.AutoSize = True
        Me.Label362.Location = New System.Drawing.Point(8, 56)
        Me.Label362.Name = "Label362"
        Me.Label362.TabIndex = 1164
        Me.Label362.Text = "Label362"
        '
        'Label363
        '
        Me.Label363.AutoSize = True
        Me.Label363.Location = New System.Drawing.Point(158, 56)
        Me.Label363.Name = "Label363"
        Me.Label363.TabIndex = 1165
        Me.Label363.Text = "Label363"
        '
        'Label364
        '
        Me.Label364.AutoSize = True
        Me.Label364.Location = New System.Drawing.Point(308, 56)
        Me.Label364.Name = "Label364"
        Me.Label364.TabIndex = 1166
        Me.Label364.Text = "Label364"
        '
        'Label365
        '
        Me.Label365.AutoSize = True
        Me.Label365.Location = New System.Drawing.Point(458, 56)
        Me.Label365.Name = "Label365"
        Me.Label365.TabIndex = 1167
        Me.Label365.Text = "Label365"
        '
        'Label366
        '
        Me.Label366.AutoSize = True
        Me.Label366.Location = New System.Drawing.Point(608, 56)
        Me.Label366.Name = "Label366"
        Me.Label366.TabIndex = 1168
        Me.Label366.Text = "Label366"
        '
        'Label367
        '
        Me.Label367.AutoSize = True
        Me.Label367.Location = New System.Drawing.Point(758, 56)
        Me.Label367.Name = "Label367"
        Me.Label367.TabIndex = 1169
        Me.Label367.Text = "Label367"
        '
        'Label368
        '
        Me.Label368.AutoSize = True
        Me.Label368.Location = New System.Drawing.Point(908, 56)
        Me.Label368.Name = "Label368"
        Me.Label368.TabIndex = 1170
        Me.Label368.Text = "Label368"
        '
        'Label369
        '
        Me.Label369.AutoSize = True
        Me.Label369.Location = New System.Drawing.Point(1058, 56)
        Me.Label369.Name = "Label369"
        Me.Label369.TabIndex = 1171
        Me.Label369.Text = "Label369"
        '
        'Label370
        '
        Me.Label370.AutoSize = True
        Me.Label370.Location = New System.Drawing.Point(1208, 56)
        Me.Label370.Name = "Label370"
        Me.Label370.TabIndex = 1172
        Me.Label370.Text = "Label370"
        '
        'Label371
        '
        Me.Label371.AutoSize = True
        Me.Label371.Location = New System.Drawing.Point(1358, 56)
        Me.Label371.Name = "Label371"
        Me.Label371.TabIndex = 1173
        Me.Label371.Text = "Label371"
        '
        'Label372
        '
        Me.Label372.AutoSize = True
        Me.Label372.Location = New System.Drawing.Point(1508, 56)
        Me.Label372.Name = "Label372"
        Me.Label372.TabIndex = 1174
        Me.Label372.Text = "Label372"
        '
        'Label373
        '
        Me.Label373.AutoSize = True
        Me.Label373.Location = New System.Drawing.Point(8, 81)
        Me.Label373.Name = "Label373"
        Me.Label373.TabIndex = 1175
        Me.Label373.Text = "Label373"
        '
        'Label374
        '
        Me.Label374.AutoSize = True
        Me.Label374.Location = New System.Drawing.Point(158, 81)
        Me.Label374.Name = "Label374"
        Me.Label374.TabIndex = 1176
        Me.Label374.Text = "Label374"
        '
        'TextBox293
        '
        Me.TextBox293.Location = New System.Drawing.Point(308, 81)
        Me.TextBox293.Name = "TextBox293"
        Me.TextBox293.Size = New System.Drawing.Size(140, 20)
        Me.TextBox293.TabIndex = 1177
        '
        'TextBox294
        '
        Me.TextBox294.Location = New System.Drawing.Point(458, 81)
        Me.TextBox294.Name = "TextBox294"
        Me.TextBox294.Size = New System.Drawing.Size(140, 20)
        Me.TextBox294.TabIndex = 1178
        '
        'TextBox295
        '
        Me.TextBox295.Location = New System.Drawing.Point(608, 81)
        Me.TextBox295.Name = "TextBox295"
        Me.TextBox295.Size = New System.Drawing.Size(140, 20)
        Me.TextBox295.TabIndex = 1179
        '
        'TextBox296
        '
        Me.TextBox296.Location = New System.Drawing.Point(758, 81)
        Me.TextBox296.Name = "TextBox296"
        Me.TextBox296.Size = New System.Drawing.Size(140, 20)
        Me.TextBox296.TabIndex = 1180
        '
        'TextBox297
        '
        Me.TextBox297.Location = New System.Drawing.Point(908, 81)
        Me.TextBox297.Name = "TextBox297"
        Me.TextBox297.Size = New System.Drawing.Size(140, 20)
        Me.TextBox297.TabIndex = 1181
        '
        'TextBox298
        '
        Me.TextBox298.Location = New System.Drawing.Point(1058, 81)
        Me.TextBox298.Name = "TextBox298"
        Me.TextBox298.Size = New System.Drawing.Size(140, 20)
        Me.TextBox298.TabIndex = 1182
        '
        'TextBox299
        '
        Me.TextBox299.Location = New System.Drawing.Point(1208, 81)
        Me.TextBox299.Name = "TextBox299"
        Me.TextBox299.Size = New System.Drawing.Size(140, 20)
        Me.TextBox299.TabIndex = 1183
        '
        'TextBox300
        '
        Me.TextBox300.Location = New System.Drawing.Point(1358, 81)
        Me.TextBox300.Name = "TextBox300"
        Me.TextBox300.Size = New System.Drawing.Size(140, 20)
        Me.TextBox300.TabIndex = 1184
        '
        'TextBox301
        '
        Me.TextBox301.Location = New System.Drawing.Point(1508, 81)
        Me.TextBox301.Name = "TextBox301"
        Me.TextBox301.Size = New System.Drawing.Size(140, 20)
        Me.TextBox301.TabIndex = 1185
        '
        'TextBox302
        '
        Me.TextBox302.Location = New System.Drawing.Point(8, 109)
        Me.TextBox302.Name = "TextBox302"
        Me.TextBox302.Size = New System.Drawing.Size(140, 20)
        Me.TextBox302.TabIndex = 1186
        '
        'TextBox303
        '
        Me.TextBox303.Location = New System.Drawing.Point(158, 109)
        Me.TextBox303.Name = "TextBox303"
        Me.TextBox303.Size = New System.Drawing.Size(140, 20)
        Me.TextBox303.TabIndex = 1187
        '
        'TextBox304
        '
        Me.TextBox304.Location = New System.Drawing.Point(308, 109)
        Me.TextBox304.Name = "TextBox304"
        Me.TextBox304.Size = New System.Drawing.Size(140, 20)
        Me.TextBox304.TabIndex = 1188
        '
        'TextBox305
        '
        Me.TextBox305.Location = New System.Drawing.Point(458, 109)
        Me.TextBox305.Name = "TextBox305"
        Me.TextBox305.Size = New System.Drawing.Size(140, 20)
        Me.TextBox305.TabIndex = 1189
        '
        'TextBox306
        '
        Me.TextBox306.Location = New System.Drawing.Point(608, 109)
        Me.TextBox306.Name = "TextBox306"
        Me.TextBox306.Size = New System.Drawing.Size(140, 20)
        Me.TextBox306.TabIndex = 1190
        '
        'TextBox307
        '
        Me.TextBox307.Location = New System.Drawing.Point(758, 109)
        Me.TextBox307.Name = "TextBox307"
        Me.TextBox307.Size = New System.Drawing.Size(140, 20)
        Me.TextBox307.TabIndex = 1191
        '
        'TextBox308
        '
        Me.TextBox308.Location = New System.Drawing.Point(908, 109)
        Me.TextBox308.Name = "TextBox308"
        Me.TextBox308.Size = New System.Drawing.Size(140, 20)
        Me.TextBox308.TabIndex = 1192
        '
        'TextBox309
        '
        Me.TextBox309.Location = New System.Drawing.Point(1058, 109)
        Me.TextBox309.Name = "TextBox309"
        Me.TextBox309.Size = New System.Drawing.Size(140, 20)
        Me.TextBox309.TabIndex = 1193
        '
        'TextBox310
        '
        Me.TextBox310.Location = New System.Drawing.Point(1208, 109)
        Me.TextBox310.Name = "TextBox310"
        Me.TextBox310.Size = New System.Drawing.Size(140, 20)
        Me.TextBox310.TabIndex = 1194
        '
        'TextBox311
        '
        Me.TextBox311.Location = New System.Drawing.Point(1358, 109)
        Me.TextBox311.Name = "TextBox311"
        Me.TextBox311.Size = New System.Drawing.Size(140, 20)
        Me.TextBox311.TabIndex = 1195
        '
        'TextBox312
        '
        Me.TextBox312.Location = New System.Drawing.Point(1508, 109)
        Me.TextBox312.Name = "TextBox312"
        Me.TextBox312.Size = New System.Drawing.Size(140, 20)
        Me.TextBox312.TabIndex = 1196
        '
        'TextBox313
        '
        Me.TextBox313.Location = New System.Drawing.Point(8, 137)
        Me.TextBox313.Name = "TextBox313"
        Me.TextBox313.Size = New System.Drawing.Size(140, 20)
        Me.TextBox313.TabIndex = 1197
        '
        'TextBox314
        '
        Me.TextBox314.Location = New System.Drawing.Point(158, 137)
        Me.TextBox314.Name = "TextBox314"
        Me.TextBox314.Size = New System.Drawing.Size(140, 20)
        Me.TextBox314.TabIndex = 1198
        '
        'TextBox315
        '
        Me.TextBox315.Location = New System.Drawing.Point(308, 137)
        Me.TextBox315.Name = "TextBox315"
        Me.TextBox315.Size = New System.Drawing.Size(140, 20)
        Me.TextBox315.TabIndex = 1199
        '
        'TextBox316
        '
        Me.TextBox316.Location = New System.Drawing.Point(458, 137)
        Me.TextBox316.Name = "TextBox316"
        Me.TextBox316.Size = New System.Drawing.Size(140, 20)
        Me.TextBox316.TabIndex = 1200
        '
        'ComboBox43
        '
        Me.ComboBox43.Location = New System.Drawing.Point(608, 137)
        Me.ComboBox43.Name = "ComboBox43"
        Me.ComboBox43.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox43.TabIndex = 1201
        '
        'ComboBox44
        '
        Me.ComboBox44.Location = New System.Drawing.Point(758, 137)
        Me.ComboBox44.Name = "ComboBox44"
        Me.ComboBox44.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox44.TabIndex = 1202
        '
        'ComboBox45
        '
        Me.ComboBox45.Location = New System.Drawing.Point(908, 137)
        Me.ComboBox45.Name = "ComboBox45"
        Me.ComboBox45.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox45.TabIndex = 1203
        '
        'ComboBox46
        '
        Me.ComboBox46.Location = New System.Drawing.Point(1058, 137)
        Me.ComboBox46.Name = "ComboBox46"
        Me.ComboBox46.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox46.TabIndex = 1204
        '
        'ComboBox47
        '
        Me.ComboBox47.Location = New System.Drawing.Point(1208, 137)
        Me.ComboBox47.Name = "ComboBox47"
        Me.ComboBox47.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox47.TabIndex = 1205
        '
        'ComboBox48
        '
        Me.ComboBox48.Location = New System.Drawing.Point(1358, 137)
        Me.ComboBox48.Name = "ComboBox48"
        Me.ComboBox48.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox48.TabIndex = 1206
        '
        'ComboBox49
        '
        Me.ComboBox49.Location = New System.Drawing.Point(1508, 137)
        Me.ComboBox49.Name = "ComboBox49"
        Me.ComboBox49.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox49.TabIndex = 1207
        '
        'ComboBox50
        '
        Me.ComboBox50.Location = New System.Drawing.Point(8, 166)
        Me.ComboBox50.Name = "ComboBox50"
        Me.ComboBox50.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox50.TabIndex = 1208
        '
        'ComboBox51
        '
        Me.ComboBox51.Location = New System.Drawing.Point(158, 166)
        Me.ComboBox51.Name = "ComboBox51"
        Me.ComboBox51.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox51.TabIndex = 1209
        '
        'CheckBox44
        '
        Me.CheckBox44.AutoSize = True
        Me.CheckBox44.Location = New System.Drawing.Point(308, 166)
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.TabIndex = 1210
        Me.CheckBox44.Text = "CheckBox44"
        Me.CheckBox44.UseVisualStyleBackColor = True
        '
        'CheckBox45
        '
        Me.CheckBox45.AutoSize = True
        Me.CheckBox45.Location = New System.Drawing.Point(458, 166)
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.TabIndex = 1211
        Me.CheckBox45.Text = "CheckBox45"
        Me.CheckBox45.UseVisualStyleBackColor = True
        '
        'CheckBox46
        '
        Me.CheckBox46.AutoSize = True
        Me.CheckBox46.Location = New System.Drawing.Point(608, 166)
        Me.CheckBox46.Name = "CheckBox46"
        Me.CheckBox46.TabIndex = 1212
        Me.CheckBox46.Text = "CheckBox46"
        Me.CheckBox46.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(758, 166)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(140, 23)
        Me.Button44.TabIndex = 1213
        Me.Button44.Text = "Button44"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(908, 166)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(140, 23)
        Me.Button45.TabIndex = 1214
        Me.Button45.Text = "Button45"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(1058, 166)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(140, 23)
        Me.Button46.TabIndex = 1215
        Me.Button46.Text = "Button46"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(1208, 166)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(140, 23)
        Me.Button47.TabIndex = 1216
        Me.Button47.Text = "Button47"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Panel94
        '
        Me.Panel94.Location = New System.Drawing.Point(1358, 166)
        Me.Panel94.Name = "Panel94"
        Me.Panel94.Size = New System.Drawing.Size(140, 40)
        Me.Panel94.TabIndex = 1217
        '
        'Panel95
        '
        Me.Panel95.Location = New System.Drawing.Point(1508, 166)
        Me.Panel95.Name = "Panel95"
        Me.Panel95.Size = New System.Drawing.Size(140, 40)
        Me.Panel95.TabIndex = 1218
        '
        'Panel96
        '
        Me.Panel96.Location = New System.Drawing.Point(8, 214)
        Me.Panel96.Name = "Panel96"
        Me.Panel96.Size = New System.Drawing.Size(140, 40)
        Me.Panel96.TabIndex = 1219
        '
        'Panel97
        '
        Me.Panel97.Location = New System.Drawing.Point(158, 214)
        Me.Panel97.Name = "Panel97"
        Me.Panel97.Size = New System.Drawing.Size(140, 40)
        Me.Panel97.TabIndex = 1220
        '
        'Panel98
        '
        Me.Panel98.Location = New System.Drawing.Point(308, 214)
        Me.Panel98.Name = "Panel98"
        Me.Panel98.Size = New System.Drawing.Size(140, 40)
        Me.Panel98.TabIndex = 1221
        '
        'Panel99
        '
        Me.Panel99.Location = New System.Drawing.Point(458, 214)
        Me.Panel99.Name = "Panel99"
        Me.Panel99.Size = New System.Drawing.Size(140, 40)
        Me.Panel99.TabIndex = 1222
        '
        'Panel100
        '
        Me.Panel100.Location = New System.Drawing.Point(608, 214)
        Me.Panel100.Name = "Panel100"
        Me.Panel100.Size = New System.Drawing.Size(140, 40)
        Me.Panel100.TabIndex = 1223
        '
        'Panel101
        '
        Me.Panel101.Location = New System.Drawing.Point(758, 214)
        Me.Panel101.Name = "Panel101"
        Me.Panel101.Size = New System.Drawing.Size(140, 40)
        Me.Panel101.TabIndex = 1224
        '
        'TabPage39
        '
        Me.TabPage39.Location = New System.Drawing.Point(4, 22)
        Me.TabPage39.Name = "TabPage39"
        Me.TabPage39.Size = New System.Drawing.Size(1677, 274)
        Me.TabPage39.Text = "TabPage39"
        Me.TabPage39.UseVisualStyleBackColor = True
        Me.TabPage39.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label375
        '
        Me.Label375.AutoSize = True
        Me.Label375.Location = New System.Drawing.Point(8, 6)
        Me.Label375.Name = "Label375"
        Me.Label375.TabIndex = 1225
        Me.Label375.Text = "Label375"
        '
        'Label376
        '
        Me.Label376.AutoSize = True
        Me.Label376.Location = New System.Drawing.Point(158, 6)
        Me.Label376.Name = "Label376"
        Me.Label376.TabIndex = 1226
        Me.Label376.Text = "Label376"
        '
        'Label377
        '
        Me.Label377.AutoSize = True
        Me.Label377.Location = New System.Drawing.Point(308, 6)
        Me.Label377.Name = "Label377"
        Me.Label377.TabIndex = 1227
        Me.Label377.Text = "Label377"
        '
        'Label378
        '
        Me.Label378.AutoSize = True
        Me.Label378.Location = New System.Drawing.Point(458, 6)
        Me.Label378.Name = "Label378"
        Me.Label378.TabIndex = 1228
        Me.Label378.Text = "Label378"
        '
        'Label379
        '
        Me.Label379.AutoSize = True
        Me.Label379.Location = New System.Drawing.Point(608, 6)
        Me.Label379.Name = "Label379"
        Me.Label379.TabIndex = 1229
        Me.Label379.Text = "Label379"
        '
        'Label380
        '
        Me.Label380.AutoSize = True
        Me.Label380.Location = New System.Drawing.Point(758, 6)
        Me.Label380.Name = "Label380"
        Me.Label380.TabIndex = 1230
        Me.Label380.Text = "Label380"
        '
        'Label381
        '
        Me.Label381.AutoSize = True
        Me.Label381.Location = New System.Drawing.Point(908, 6)
        Me.Label381.Name = "Label381"
        Me.Label381.TabIndex = 1231
        Me.Label381.Text = "Label381"
        '
        'Label382
        '
        Me.Label382.AutoSize = True
        Me.Label382.Location = New System.Drawing.Point(1058, 6)
        Me.Label382.Name = "Label382"
        Me.Label382.TabIndex = 1232
        Me.Label382.Text = "Label382"
        '
        'Label383
        '
        Me.Label383.AutoSize = True
        Me.Label383.Location = New System.Drawing.Point(1208, 6)
        Me.Label383.Name = "Label383"
        Me.Label383.TabIndex = 1233
        Me.Label383.Text = "Label383"
        '
        'Label384
        '
        Me.Label384.AutoSize = True
        Me.Label384.Location = New System.Drawing.Point(1358, 6)
        Me.Label384.Name = "Label384"
        Me.Label384.TabIndex = 1234
        Me.Label384.Text = "Label384"
        '
        'Label385
        '
        Me.Label385.AutoSize = True
        Me.Label385.Location = New System.Drawing.Point(1508, 6)
        Me.Label385.Name = "Label385"
        Me.Label385.TabIndex = 1235
        Me.Label385.Text = "Label385"
        '
        'Label386
        '
        Me.Label386.AutoSize = True
        Me.Label386.Location = New System.Drawing.Point(8, 31)
        Me.Label386.Name = "Label386"
        Me.Label386.TabIndex = 1236
        Me.Label386.Text = "Label386"
        '
        'Label387
        '
        Me.Label387.AutoSize = True
        Me.Label387.Location = New System.Drawing.Point(158, 31)
        Me.Label387.Name = "Label387"
        Me.Label387.TabIndex = 1237
        Me.Label387.Text = "Label387"
        '
        'Label388
        '
        Me.Label388.AutoSize = True
        Me.Label388.Location = New System.Drawing.Point(308, 31)
        Me.Label388.Name = "Label388"
        Me.Label388.TabIndex = 1238
        Me.Label388.Text = "Label388"
        '
        'Label389
        '
        Me.Label389.AutoSize = True
        Me.Label389.Location = New System.Drawing.Point(458, 31)
        Me.Label389.Name = "Label389"
        Me.Label389.TabIndex = 1239
        Me.Label389.Text = "Label389"
        '
        'Label390
        '
        Me.Label390.AutoSize = True
        Me.Label390.Location = New System.Drawing.Point(608, 31)
        Me.Label390.Name = "Label390"
        Me.Label390.TabIndex = 1240
        Me.Label390.Text = "Label390"
        '
        'Label391
        '
        Me.Label391.AutoSize = True
        Me.Label391.Location = New System.Drawing.Point(758, 31)
        Me.Label391.Name = "Label391"
        Me.Label391.TabIndex = 1241
        Me.Label391.Text = "Label391"
        '
        'Label392
        '
        Me.Label392.AutoSize = True
        Me.Label392.Location = New System.Drawing.Point(908, 31)
        Me.Label392.Name = "Label392"
        Me.Label392.TabIndex = 1242
        Me.Label392.Text = "Label392"
        '
        'Label393
        '
        Me.Label393.AutoSize = True
        Me.Label393.Location = New System.Drawing.Point(1058, 31)
        Me.Label393.Name = "Label393"
        Me.Label393.TabIndex = 1243
        Me.Label393.Text = "Label393"
        '
        'Label394
        '
        Me.Label394.AutoSize = True
        Me.Label394.Location = New System.Drawing.Point(1208, 31)
        Me.Label394.Name = "Label394"
        Me.Label394.TabIndex = 1244
        Me.Label394.Text = "Label394"
        '
        'Label395
        '
        Me.Label395.AutoSize = True
        Me.Label395.Location = New System.Drawing.Point(1358, 31)
        Me.Label395.Name = "Label395"
        Me.Label395.TabIndex = 1245
        Me.Label395.Text = "Label395"
        '
        'Label396
        '
        Me.Label396.AutoSize = True
        Me.Label396.Location = New System.Drawing.Point(1508, 31)
        Me.Label396.Name = "Label396"
        Me.Label396.TabIndex = 1246
        Me.Label396.Text = "Label396"
        '
        'Label397
        '
        Me.Label397.AutoSize = True
        Me.Label397.Location = New System.Drawing.Point(8, 56)
        Me.Label397.Name = "Label397"
        Me.Label397.TabIndex = 1247
        Me.Label397.Text = "Label397"
        '
        'TextBox317
        '
        Me.TextBox317.Location = New System.Drawing.Point(158, 56)
        Me.TextBox317.Name = "TextBox317"
        Me.TextBox317.Size = New System.Drawing.Size(140, 20)
        Me.TextBox317.TabIndex = 1248
        '
        'TextBox318
        '
        Me.TextBox318.Location = New System.Drawing.Point(308, 56)
        Me.TextBox318.Name = "TextBox318"
        Me.TextBox318.Size = New System.Drawing.Size(140, 20)
        Me.TextBox318.TabIndex = 1249
        '
        'TextBox319
        '
        Me.TextBox319.Location = New System.Drawing.Point(458, 56)
        Me.TextBox319.Name = "TextBox319"
        Me.TextBox319.Size = New System.Drawing.Size(140, 20)
        Me.TextBox319.TabIndex = 1250
        '
        'TextBox320
        '
        Me.TextBox320.Location = New System.Drawing.Point(608, 56)
        Me.TextBox320.Name = "TextBox320"
        Me.TextBox320.Size = New System.Drawing.Size(140, 20)
        Me.TextBox320.TabIndex = 1251
        '
        'TextBox321
        '
        Me.TextBox321.Location = New System.Drawing.Point(758, 56)
        Me.TextBox321.Name = "TextBox321"
        Me.TextBox321.Size = New System.Drawing.Size(140, 20)
        Me.TextBox321.TabIndex = 1252
        '
        'TextBox322
        '
        Me.TextBox322.Location = New System.Drawing.Point(908, 56)
        Me.TextBox322.Name = "TextBox322"
        Me.TextBox322.Size = New System.Drawing.Size(140, 20)
        Me.TextBox322.TabIndex = 1253
        '
        'TextBox323
        '
        Me.TextBox323.Location = New System.Drawing.Point(1058, 56)
        Me.TextBox323.Name = "TextBox323"
        Me.TextBox323.Size = New System.Drawing.Size(140, 20)
        Me.TextBox323.TabIndex = 1254
        '
        'TextBox324
        '
        Me.TextBox324.Location = New System.Drawing.Point(1208, 56)
        Me.TextBox324.Name = "TextBox324"
        Me.TextBox324.Size = New System.Drawing.Size(140, 20)
        Me.TextBox324.TabIndex = 1255
        '
        'TextBox325
        '
        Me.TextBox325.Location = New System.Drawing.Point(1358, 56)
        Me.TextBox325.Name = "TextBox325"
        Me.TextBox325.Size = New System.Drawing.Size(140, 20)
        Me.TextBox325.TabIndex = 1256
        '
        'TextBox326
        '
        Me.TextBox326.Location = New System.Drawing.Point(1508, 56)
        Me.TextBox326.Name = "TextBox326"
        Me.TextBox326.Size = New System.Drawing.Size(140, 20)
        Me.TextBox326.TabIndex = 1257
        '
        'TextBox327
        '
        Me.TextBox327.Location = New System.Drawing.Point(8, 84)
        Me.TextBox327.Name = "TextBox327"
        Me.TextBox327.Size = New System.Drawing.Size(140, 20)
        Me.TextBox327.TabIndex = 1258
        '
        'TextBox328
        '
        Me.TextBox328.Location = New System.Drawing.Point(158, 84)
        Me.TextBox328.Name = "TextBox328"
        Me.TextBox328.Size = New System.Drawing.Size(140, 20)
        Me.TextBox328.TabIndex = 1259
        '
        'TextBox329
        '
        Me.TextBox329.Location = New System.Drawing.Point(308, 84)
        Me.TextBox329.Name = "TextBox329"
        Me.TextBox329.Size = New System.Drawing.Size(140, 20)
        Me.TextBox329.TabIndex = 1260
        '
        'TextBox330
        '
        Me.TextBox330.Location = New System.Drawing.Point(458, 84)
        Me.TextBox330.Name = "TextBox330"
        Me.TextBox330.Size = New System.Drawing.Size(140, 20)
        Me.TextBox330.TabIndex = 1261
        '
        'TextBox331
        '
        Me.TextBox331.Location = New System.Drawing.Point(608, 84)
        Me.TextBox331.Name = "TextBox331"
        Me.TextBox331.Size = New System.Drawing.Size(140, 20)
        Me.TextBox331.TabIndex = 1262
        '
        'TextBox332
        '
        Me.TextBox332.Location = New System.Drawing.Point(758, 84)
        Me.TextBox332.Name = "TextBox332"
        Me.TextBox332.Size = New System.Drawing.Size(140, 20)
        Me.TextBox332.TabIndex = 1263
        '
        'TextBox333
        '
        Me.TextBox333.Location = New System.Drawing.Point(908, 84)
        Me.TextBox333.Name = "TextBox333"
        Me.TextBox333.Size = New System.Drawing.Size(140, 20)
        Me.TextBox333.TabIndex = 1264
        '
        'TextBox334
        '
        Me.TextBox334.Location = New System.Drawing.Point(1058, 84)
        Me.TextBox334.Name = "TextBox334"
        Me.TextBox334.Size = New System.Drawing.Size(140, 20)
        Me.TextBox334.TabIndex = 1265
        '
        'TextBox335
        '
        Me.TextBox335.Location = New System.Drawing.Point(1208, 84)
        Me.TextBox335.Name = "TextBox335"
        Me.TextBox335.Size = New System.Drawing.Size(140, 20)
        Me.TextBox335.TabIndex = 1266
        '
        'ComboBox52
        '
        Me.ComboBox52.Location = New System.Drawing.Point(1358, 84)
        Me.ComboBox52.Name = "ComboBox52"
        Me.ComboBox52.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox52.TabIndex = 1267
        '
        'ComboBox53
        '
        Me.ComboBox53.Location = New System.Drawing.Point(1508, 84)
        Me.ComboBox53.Name = "ComboBox53"
        Me.ComboBox53.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox53.TabIndex = 1268
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Location = New System.Drawing.Point(8, 113)
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(140, 20)
        Me.NumericUpDown3.TabIndex = 1269
        '
        'CheckBox47
        '
        Me.CheckBox47.AutoSize = True
        Me.CheckBox47.Location = New System.Drawing.Point(158, 113)
        Me.CheckBox47.Name = "CheckBox47"
        Me.CheckBox47.TabIndex = 1270
        Me.CheckBox47.Text = "CheckBox47"
        Me.CheckBox47.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(308, 113)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(140, 23)
        Me.Button48.TabIndex = 1271
        Me.Button48.Text = "Button48"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Panel102
        '
        Me.Panel102.Location = New System.Drawing.Point(458, 113)
        Me.Panel102.Name = "Panel102"
        Me.Panel102.Size = New System.Drawing.Size(140, 40)
        Me.Panel102.TabIndex = 1272
        '
        'Panel103
        '
        Me.Panel103.Location = New System.Drawing.Point(608, 113)
        Me.Panel103.Name = "Panel103"
        Me.Panel103.Size = New System.Drawing.Size(140, 40)
        Me.Panel103.TabIndex = 1273
        '
        'Panel104
        '
        Me.Panel104.Location = New System.Drawing.Point(758, 113)
        Me.Panel104.Name = "Panel104"
        Me.Panel104.Size = New System.Drawing.Size(140, 40)
        Me.Panel104.TabIndex = 1274
        '
        'Panel105
        '
        Me.Panel105.Location = New System.Drawing.Point(908, 113)
        Me.Panel105.Name = "Panel105"
        Me.Panel105.Size = New System.Drawing.Size(140, 40)
        Me.Panel105.TabIndex = 1275
        '
        'TabPage40
        '
        Me.TabPage40.Location = New System.Drawing.Point(4, 22)
        Me.TabPage40.Name = "TabPage40"
        Me.TabPage40.Size = New System.Drawing.Size(1677, 173)
        Me.TabPage40.Text = "TabPage40"
        Me.TabPage40.UseVisualStyleBackColor = True
        Me.TabPage40.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label398
        '
        Me.Label398.AutoSize = True
        Me.Label398.Location = New System.Drawing.Point(8, 6)
        Me.Label398.Name = "Label398"
        Me.Label398.TabIndex = 1276
        Me.Label398.Text = "Label398"
        '
        'Label399
        '
        Me.Label399.AutoSize = True
        Me.Label399.Location = New System.Drawing.Point(158, 6)
        Me.Label399.Name = "Label399"
        Me.Label399.TabIndex = 1277
        Me.Label399.Text = "Label399"
        '
        'Label400
        '
        Me.Label400.AutoSize = True
        Me.Label400.Location = New System.Drawing.Point(308, 6)
        Me.Label400.Name = "Label400"
        Me.Label400.TabIndex = 1278
        Me.Label400.Text = "Label400"
        '
        'Label401
        '
        Me.Label401.AutoSize = True
        Me.Label401.Location = New System.Drawing.Point(458, 6)
        Me.Label401.Name = "Label401"
        Me.Label401.TabIndex = 1279
        Me.Label401.Text = "Label401"
        '
        'Label402
        '
        Me.Label402.AutoSize = True
        Me.Label402.Location = New System.Drawing.Point(608, 6)
        Me.Label402.Name = "Label402"
        Me.Label402.TabIndex = 1280
        Me.Label402.Text = "Label402"
        '
        'TextBox336
        '
        Me.TextBox336.Location = New System.Drawing.Point(758, 6)
        Me.TextBox336.Name = "TextBox336"
        Me.TextBox336.Size = New System.Drawing.Size(140, 20)
        Me.TextBox336.TabIndex = 1281
        '
        'TextBox337
        '
        Me.TextBox337.Location = New System.Drawing.Point(908, 6)
        Me.TextBox337.Name = "TextBox337"
        Me.TextBox337.Size = New System.Drawing.Size(140, 20)
        Me.TextBox337.TabIndex = 1282
        '
        'TextBox338
        '
        Me.TextBox338.Location = New System.Drawing.Point(1058, 6)
        Me.TextBox338.Name = "TextBox338"
        Me.TextBox338.Size = New System.Drawing.Size(140, 20)
        Me.TextBox338.TabIndex = 1283
        '
        'ComboBox54
        '
        Me.ComboBox54.Location = New System.Drawing.Point(1208, 6)
        Me.ComboBox54.Name = "ComboBox54"
        Me.ComboBox54.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox54.TabIndex = 1284
        '
        'ComboBox55
        '
        Me.ComboBox55.Location = New System.Drawing.Point(1358, 6)
        Me.ComboBox55.Name = "ComboBox55"
        Me.ComboBox55.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox55.TabIndex = 1285
        '
        'CheckBox48
        '
        Me.CheckBox48.AutoSize = True
        Me.CheckBox48.Location = New System.Drawing.Point(1508, 6)
        Me.CheckBox48.Name = "CheckBox48"
        Me.CheckBox48.TabIndex = 1286
        Me.CheckBox48.Text = "CheckBox48"
        Me.CheckBox48.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(8, 35)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(140, 23)
        Me.Button49.TabIndex = 1287
        Me.Button49.Text = "Button49"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(158, 35)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(140, 23)
        Me.Button50.TabIndex = 1288
        Me.Button50.Text = "Button50"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Panel106
        '
        Me.Panel106.Location = New System.Drawing.Point(308, 35)
        Me.Panel106.Name = "Panel106"
        Me.Panel106.Size = New System.Drawing.Size(140, 40)
        Me.Panel106.TabIndex = 1289
        '
        'Panel107
        '
        Me.Panel107.Location = New System.Drawing.Point(458, 35)
        Me.Panel107.Name = "Panel107"
        Me.Panel107.Size = New System.Drawing.Size(140, 40)
        Me.Panel107.TabIndex = 1290
        '
        'TabPage41
        '
        Me.TabPage41.Location = New System.Drawing.Point(4, 22)
        Me.TabPage41.Name = "TabPage41"
        Me.TabPage41.Size = New System.Drawing.Size(1677, 95)
        Me.TabPage41.Text = "TabPage41"
        Me.TabPage41.UseVisualStyleBackColor = True
        Me.TabPage41.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label421
        '
        Me.Label421.AutoSize = True
        Me.Label421.Location = New System.Drawing.Point(8, 10)
        Me.Label421.Name = "Label421"
        Me.Label421.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label421.TabIndex = 1291
        Me.Label421.Text = "VERIFICA DELLA COPIA DELLA FATTURA FIRMATA CONSERVATA IN ARCHIVIO"
        '
        'Label422
        '
        Me.Label422.AutoSize = True
        Me.Label422.Location = New System.Drawing.Point(8, 43)
        Me.Label422.Name = "Label422"
        Me.Label422.TabIndex = 1292
        Me.Label422.Text = "ID Fattura"
        '
        'Label423
        '
        Me.Label423.AutoSize = True
        Me.Label423.Location = New System.Drawing.Point(8, 73)
        Me.Label423.Name = "Label423"
        Me.Label423.TabIndex = 1293
        Me.Label423.Text = "File firmato"
        '
        'Label424
        '
        Me.Label424.AutoSize = True
        Me.Label424.Location = New System.Drawing.Point(8, 103)
        Me.Label424.Name = "Label424"
        Me.Label424.TabIndex = 1294
        Me.Label424.Text = "Archivio"
        '
        'Label425
        '
        Me.Label425.AutoSize = True
        Me.Label425.Location = New System.Drawing.Point(8, 133)
        Me.Label425.Name = "Label425"
        Me.Label425.TabIndex = 1295
        Me.Label425.Text = "Copia dall'archivio"
        '
        'Label426
        '
        Me.Label426.AutoSize = True
        Me.Label426.Location = New System.Drawing.Point(8, 216)
        Me.Label426.Name = "Label426"
        Me.Label426.TabIndex = 1296
        Me.Label426.Text = "Servizi SdI"
        '
        'Label427
        '
        Me.Label427.AutoSize = True
        Me.Label427.Location = New System.Drawing.Point(13, 706)
        Me.Label427.Name = "Label427"
        Me.Label427.TabIndex = 1297
        Me.Label427.Text = "Elementi trovati : 0"
        '
        'TextBox353
        '
        Me.TextBox353.Location = New System.Drawing.Point(1058, 6)
        Me.TextBox353.Name = "TextBox353"
        Me.TextBox353.Visible = False
        Me.TextBox353.Size = New System.Drawing.Size(140, 20)
        Me.TextBox353.TabIndex = 1298
        '
        'TextBox354
        '
        Me.TextBox354.Location = New System.Drawing.Point(150, 40)
        Me.TextBox354.Name = "TextBox354"
        Me.TextBox354.ReadOnly = True
        Me.TextBox354.Size = New System.Drawing.Size(80, 20)
        Me.TextBox354.TabIndex = 1299
        '
        'TextBox355
        '
        Me.TextBox355.Location = New System.Drawing.Point(150, 70)
        Me.TextBox355.Name = "TextBox355"
        Me.TextBox355.ReadOnly = True
        Me.TextBox355.Size = New System.Drawing.Size(600, 20)
        Me.TextBox355.TabIndex = 1300
        '
        'TextBox356
        '
        Me.TextBox356.Location = New System.Drawing.Point(150, 100)
        Me.TextBox356.Name = "TextBox356"
        Me.TextBox356.ReadOnly = True
        Me.TextBox356.Size = New System.Drawing.Size(200, 20)
        Me.TextBox356.TabIndex = 1301
        '
        'TextBox357
        '
        Me.TextBox357.Location = New System.Drawing.Point(150, 130)
        Me.TextBox357.Name = "TextBox357"
        Me.TextBox357.Size = New System.Drawing.Size(600, 20)
        Me.TextBox357.TabIndex = 1302
        '
        'TextBox358
        '
        Me.TextBox358.Location = New System.Drawing.Point(105, 672)
        Me.TextBox358.Name = "TextBox358"
        Me.TextBox358.Size = New System.Drawing.Size(130, 20)
        Me.TextBox358.TabIndex = 1303
        '
        'TextBox359
        '
        Me.TextBox359.Location = New System.Drawing.Point(315, 672)
        Me.TextBox359.Name = "TextBox359"
        Me.TextBox359.Size = New System.Drawing.Size(130, 20)
        Me.TextBox359.TabIndex = 1304
        '
        'TextBox360
        '
        Me.TextBox360.Location = New System.Drawing.Point(565, 672)
        Me.TextBox360.Name = "TextBox360"
        Me.TextBox360.Size = New System.Drawing.Size(180, 20)
        Me.TextBox360.TabIndex = 1305
        '
        'TextBox362
        '
        Me.TextBox362.Location = New System.Drawing.Point(1105, 672)
        Me.TextBox362.Name = "TextBox362"
        Me.TextBox362.Size = New System.Drawing.Size(120, 20)
        Me.TextBox362.TabIndex = 1306
        '
        'TextBox363
        '
        Me.TextBox363.Location = New System.Drawing.Point(865, 672)
        Me.TextBox363.Name = "TextBox363"
        Me.TextBox363.Size = New System.Drawing.Size(140, 20)
        Me.TextBox363.TabIndex = 1307
        '
        'DateTimePicker21
        '
        Me.DateTimePicker21.Location = New System.Drawing.Point(1295, 672)
        Me.DateTimePicker21.Name = "DateTimePicker21"
        Me.DateTimePicker21.Size = New System.Drawing.Size(130, 20)
        Me.DateTimePicker21.TabIndex = 1308
        '
        'CheckBox55
        '
        Me.CheckBox55.AutoSize = True
        Me.CheckBox55.Location = New System.Drawing.Point(350, 172)
        Me.CheckBox55.Name = "CheckBox55"
        Me.CheckBox55.AutoCheck = False
        Me.CheckBox55.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox55.TabIndex = 1309
        Me.CheckBox55.Text = "Confronto caratteri"
        Me.CheckBox55.UseVisualStyleBackColor = True
        '
        'CheckBox56
        '
        Me.CheckBox56.AutoSize = True
        Me.CheckBox56.Location = New System.Drawing.Point(520, 172)
        Me.CheckBox56.Name = "CheckBox56"
        Me.CheckBox56.AutoCheck = False
        Me.CheckBox56.Size = New System.Drawing.Size(140, 20)
        Me.CheckBox56.TabIndex = 1310
        Me.CheckBox56.Text = "Confronto byte"
        Me.CheckBox56.UseVisualStyleBackColor = True
        '
        'CheckBox57
        '
        Me.CheckBox57.AutoSize = True
        Me.CheckBox57.Location = New System.Drawing.Point(220, 172)
        Me.CheckBox57.Name = "CheckBox57"
        Me.CheckBox57.AutoCheck = False
        Me.CheckBox57.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox57.TabIndex = 1311
        Me.CheckBox57.Text = "Leggibilità"
        Me.CheckBox57.UseVisualStyleBackColor = True
        '
        'CheckBox58
        '
        Me.CheckBox58.AutoSize = True
        Me.CheckBox58.Location = New System.Drawing.Point(13, 672)
        Me.CheckBox58.Name = "CheckBox58"
        Me.CheckBox58.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox58.TabIndex = 1312
        Me.CheckBox58.Text = "Cognome"
        Me.CheckBox58.UseVisualStyleBackColor = True
        '
        'CheckBox59
        '
        Me.CheckBox59.AutoSize = True
        Me.CheckBox59.Location = New System.Drawing.Point(245, 672)
        Me.CheckBox59.Name = "CheckBox59"
        Me.CheckBox59.Size = New System.Drawing.Size(70, 20)
        Me.CheckBox59.TabIndex = 1313
        Me.CheckBox59.Text = "Nome"
        Me.CheckBox59.UseVisualStyleBackColor = True
        '
        'CheckBox60
        '
        Me.CheckBox60.AutoSize = True
        Me.CheckBox60.Location = New System.Drawing.Point(455, 672)
        Me.CheckBox60.Name = "CheckBox60"
        Me.CheckBox60.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox60.TabIndex = 1314
        Me.CheckBox60.Text = "Denominazione"
        Me.CheckBox60.UseVisualStyleBackColor = True
        '
        'CheckBox61
        '
        Me.CheckBox61.AutoSize = True
        Me.CheckBox61.Location = New System.Drawing.Point(1235, 672)
        Me.CheckBox61.Name = "CheckBox61"
        Me.CheckBox61.Size = New System.Drawing.Size(60, 20)
        Me.CheckBox61.TabIndex = 1315
        Me.CheckBox61.Text = "Data"
        Me.CheckBox61.UseVisualStyleBackColor = True
        '
        'CheckBox62
        '
        Me.CheckBox62.AutoSize = True
        Me.CheckBox62.Location = New System.Drawing.Point(1015, 672)
        Me.CheckBox62.Name = "CheckBox62"
        Me.CheckBox62.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox62.TabIndex = 1316
        Me.CheckBox62.Text = "ID Codice"
        Me.CheckBox62.UseVisualStyleBackColor = True
        '
        'CheckBox63
        '
        Me.CheckBox63.AutoSize = True
        Me.CheckBox63.Location = New System.Drawing.Point(755, 672)
        Me.CheckBox63.Name = "CheckBox63"
        Me.CheckBox63.Size = New System.Drawing.Size(110, 20)
        Me.CheckBox63.TabIndex = 1317
        Me.CheckBox63.Text = "Codice Fiscale"
        Me.CheckBox63.UseVisualStyleBackColor = True
        '
        'Button76
        '
        Me.Button76.Location = New System.Drawing.Point(200, 700)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(220, 28)
        Me.Button76.TabIndex = 1318
        Me.Button76.Text = "Verifica Copia in Archivio"
        Me.Button76.UseVisualStyleBackColor = True
        '
        'Button77
        '
        Me.Button77.Location = New System.Drawing.Point(760, 126)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(120, 28)
        Me.Button77.TabIndex = 1319
        Me.Button77.Text = "Seleziona..."
        Me.Button77.UseVisualStyleBackColor = True
        '
        'Button78
        '
        Me.Button78.Location = New System.Drawing.Point(8, 166)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(200, 32)
        Me.Button78.TabIndex = 1320
        Me.Button78.Text = "CONTROLLA"
        Me.Button78.UseVisualStyleBackColor = True
        '
        'Button79
        '
        Me.Button79.Location = New System.Drawing.Point(890, 126)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(200, 28)
        Me.Button79.TabIndex = 1321
        Me.Button79.Text = "Copia il File in..."
        Me.Button79.UseVisualStyleBackColor = True
        '
        'Button80
        '
        Me.Button80.Location = New System.Drawing.Point(8, 236)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(240, 28)
        Me.Button80.TabIndex = 1322
        Me.Button80.Text = "Visualizza File (SdI)"
        Me.Button80.UseVisualStyleBackColor = True
        '
        'Button81
        '
        Me.Button81.Location = New System.Drawing.Point(430, 700)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(260, 28)
        Me.Button81.TabIndex = 1323
        Me.Button81.Text = "Associa File Firmato dall'Archivio"
        Me.Button81.UseVisualStyleBackColor = True
        '
        'Button82
        '
        Me.Button82.Location = New System.Drawing.Point(260, 236)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(240, 28)
        Me.Button82.TabIndex = 1324
        Me.Button82.Text = "Verifica Firma (SdI)"
        Me.Button82.UseVisualStyleBackColor = True
        '
        'Panel119
        '
        Me.Panel119.Location = New System.Drawing.Point(158, 93)
        Me.Panel119.Name = "Panel119"
        Me.Panel119.Visible = False
        Me.Panel119.Size = New System.Drawing.Size(140, 40)
        Me.Panel119.TabIndex = 1325
        '
        'Panel120
        '
        Me.Panel120.Location = New System.Drawing.Point(308, 93)
        Me.Panel120.Name = "Panel120"
        Me.Panel120.Visible = False
        Me.Panel120.Size = New System.Drawing.Size(140, 40)
        Me.Panel120.TabIndex = 1326
        '
        'Panel121
        '
        Me.Panel121.Location = New System.Drawing.Point(458, 93)
        Me.Panel121.Name = "Panel121"
        Me.Panel121.Visible = False
        Me.Panel121.Size = New System.Drawing.Size(140, 40)
        Me.Panel121.TabIndex = 1327
        '
        'Panel122
        '
        Me.Panel122.Location = New System.Drawing.Point(608, 93)
        Me.Panel122.Name = "Panel122"
        Me.Panel122.Visible = False
        Me.Panel122.Size = New System.Drawing.Size(140, 40)
        Me.Panel122.TabIndex = 1328
        '
        'TabPage30
        '
        Me.TabPage30.Location = New System.Drawing.Point(4, 22)
        Me.TabPage30.Name = "TabPage30"
        Me.TabPage30.Size = New System.Drawing.Size(1677, 153)
        Me.TabPage30.Text = "V E R I F I C A   A R C H I V I O"
        Me.TabPage30.UseVisualStyleBackColor = True
        Me.TabPage30.Padding = New System.Windows.Forms.Padding(3)
        '
        'Label428
        '
        Me.Label428.AutoSize = True
        Me.Label428.Location = New System.Drawing.Point(8, 8)
        Me.Label428.Name = "Label428"
        Me.Label428.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label428.TabIndex = 1329
        Me.Label428.Text = "PACCHETTI DI ARCHIVIAZIONE (PdA)"
        '
        'Label429
        '
        Me.Label429.AutoSize = True
        Me.Label429.Location = New System.Drawing.Point(8, 38)
        Me.Label429.Name = "Label429"
        Me.Label429.TabIndex = 1330
        Me.Label429.Text = "ID PdA"
        '
        'Label430
        '
        Me.Label430.AutoSize = True
        Me.Label430.Location = New System.Drawing.Point(280, 38)
        Me.Label430.Name = "Label430"
        Me.Label430.TabIndex = 1331
        Me.Label430.Text = "Descrizione"
        '
        'Label431
        '
        Me.Label431.AutoSize = True
        Me.Label431.Location = New System.Drawing.Point(690, 38)
        Me.Label431.Name = "Label431"
        Me.Label431.TabIndex = 1332
        Me.Label431.Text = "N° (doppio clic)"
        '
        'Label433
        '
        Me.Label433.AutoSize = True
        Me.Label433.Location = New System.Drawing.Point(690, 96)
        Me.Label433.Name = "Label433"
        Me.Label433.TabIndex = 1333
        Me.Label433.Text = "Fattura firmata da inserire (dall'elenco)"
        '
        'Label434
        '
        Me.Label434.AutoSize = True
        Me.Label434.Location = New System.Drawing.Point(8, 254)
        Me.Label434.Name = "Label434"
        Me.Label434.TabIndex = 1334
        Me.Label434.Text = "File del PdA selezionato"
        '
        'Label435
        '
        Me.Label435.AutoSize = True
        Me.Label435.Location = New System.Drawing.Point(8, 468)
        Me.Label435.Name = "Label435"
        Me.Label435.TabIndex = 1335
        Me.Label435.Text = "PdA selezionato"
        '
        'Label436
        '
        Me.Label436.AutoSize = True
        Me.Label436.Location = New System.Drawing.Point(280, 468)
        Me.Label436.Name = "Label436"
        Me.Label436.TabIndex = 1336
        Me.Label436.Text = "ID del nuovo iPdA"
        '
        'Label437
        '
        Me.Label437.AutoSize = True
        Me.Label437.Location = New System.Drawing.Point(690, 526)
        Me.Label437.Name = "Label437"
        Me.Label437.TabIndex = 1337
        Me.Label437.Text = "iPdA selezionato"
        '
        'Label438
        '
        Me.Label438.AutoSize = True
        Me.Label438.Location = New System.Drawing.Point(8, 504)
        Me.Label438.Name = "Label438"
        Me.Label438.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label438.TabIndex = 1338
        Me.Label438.Text = "INDICI DEI PACCHETTI (iPdA)"
        '
        'Label439
        '
        Me.Label439.AutoSize = True
        Me.Label439.Location = New System.Drawing.Point(690, 556)
        Me.Label439.Name = "Label439"
        Me.Label439.TabIndex = 1339
        Me.Label439.Text = "Soggetto (N° PC)"
        '
        'Label440
        '
        Me.Label440.AutoSize = True
        Me.Label440.Location = New System.Drawing.Point(8, 752)
        Me.Label440.Name = "Label440"
        Me.Label440.TabIndex = 1340
        Me.Label440.Text = "File dell'iPdA selezionato"
        '
        'Label441
        '
        Me.Label441.AutoSize = True
        Me.Label441.Location = New System.Drawing.Point(158, 31)
        Me.Label441.Name = "Label441"
        Me.Label441.Visible = False
        Me.Label441.TabIndex = 1341
        Me.Label441.Text = "Label441"
        '
        'TextBox361
        '
        Me.TextBox361.Location = New System.Drawing.Point(370, 35)
        Me.TextBox361.Name = "TextBox361"
        Me.TextBox361.Size = New System.Drawing.Size(300, 20)
        Me.TextBox361.TabIndex = 1342
        '
        'TextBox364
        '
        Me.TextBox364.Location = New System.Drawing.Point(110, 35)
        Me.TextBox364.Name = "TextBox364"
        Me.TextBox364.Size = New System.Drawing.Size(150, 20)
        Me.TextBox364.TabIndex = 1343
        '
        'TextBox365
        '
        Me.TextBox365.Location = New System.Drawing.Point(760, 114)
        Me.TextBox365.Name = "TextBox365"
        Me.TextBox365.ReadOnly = True
        Me.TextBox365.Size = New System.Drawing.Size(300, 20)
        Me.TextBox365.TabIndex = 1344
        '
        'TextBox366
        '
        Me.TextBox366.Location = New System.Drawing.Point(690, 114)
        Me.TextBox366.Name = "TextBox366"
        Me.TextBox366.ReadOnly = True
        Me.TextBox366.Size = New System.Drawing.Size(60, 20)
        Me.TextBox366.TabIndex = 1345
        '
        'TextBox367
        '
        Me.TextBox367.Location = New System.Drawing.Point(800, 35)
        Me.TextBox367.Name = "TextBox367"
        Me.TextBox367.ReadOnly = True
        Me.TextBox367.Size = New System.Drawing.Size(60, 20)
        Me.TextBox367.TabIndex = 1346
        '
        'TextBox368
        '
        Me.TextBox368.Location = New System.Drawing.Point(390, 465)
        Me.TextBox368.Name = "TextBox368"
        Me.TextBox368.Size = New System.Drawing.Size(80, 20)
        Me.TextBox368.TabIndex = 1347
        '
        'TextBox369
        '
        Me.TextBox369.Location = New System.Drawing.Point(110, 465)
        Me.TextBox369.Name = "TextBox369"
        Me.TextBox369.ReadOnly = True
        Me.TextBox369.Size = New System.Drawing.Size(150, 20)
        Me.TextBox369.TabIndex = 1348
        '
        'TextBox370
        '
        Me.TextBox370.Location = New System.Drawing.Point(800, 553)
        Me.TextBox370.Name = "TextBox370"
        Me.TextBox370.ReadOnly = True
        Me.TextBox370.Size = New System.Drawing.Size(220, 20)
        Me.TextBox370.TabIndex = 1349
        '
        'ComboBox71
        '
        Me.ComboBox71.Location = New System.Drawing.Point(1508, 31)
        Me.ComboBox71.Name = "ComboBox71"
        Me.ComboBox71.Visible = False
        Me.ComboBox71.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox71.TabIndex = 1350
        '
        'Button83
        '
        Me.Button83.Location = New System.Drawing.Point(322, 64)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(150, 26)
        Me.Button83.TabIndex = 1351
        Me.Button83.Text = "Elimina PdA"
        Me.Button83.UseVisualStyleBackColor = True
        '
        'Button84
        '
        Me.Button84.Location = New System.Drawing.Point(690, 272)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(220, 26)
        Me.Button84.TabIndex = 1352
        Me.Button84.Text = "Rimuovi File dal PdA"
        Me.Button84.UseVisualStyleBackColor = True
        '
        'Button85
        '
        Me.Button85.Location = New System.Drawing.Point(165, 64)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(150, 26)
        Me.Button85.TabIndex = 1353
        Me.Button85.Text = "Modifica PdA"
        Me.Button85.UseVisualStyleBackColor = True
        '
        'Button86
        '
        Me.Button86.Location = New System.Drawing.Point(690, 140)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(220, 26)
        Me.Button86.TabIndex = 1354
        Me.Button86.Text = "Inserisci File nel PdA"
        Me.Button86.UseVisualStyleBackColor = True
        '
        'Button87
        '
        Me.Button87.Location = New System.Drawing.Point(480, 462)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(250, 26)
        Me.Button87.TabIndex = 1355
        Me.Button87.Text = "Chiudi PdA e genera l'iPdA"
        Me.Button87.UseVisualStyleBackColor = True
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(1100, 126)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(240, 28)
        Me.Button90.TabIndex = 1356
        Me.Button90.Text = "Calcola Impronta (hash) del File"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button91
        '
        Me.Button91.Location = New System.Drawing.Point(8, 428)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(150, 26)
        Me.Button91.TabIndex = 1357
        Me.Button91.Text = "Zippa PdA"
        Me.Button91.UseVisualStyleBackColor = True
        '
        'Button92
        '
        Me.Button92.Location = New System.Drawing.Point(8, 64)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(150, 26)
        Me.Button92.TabIndex = 1358
        Me.Button92.Text = "Crea PdA"
        Me.Button92.UseVisualStyleBackColor = True
        '
        'Button93
        '
        Me.Button93.Location = New System.Drawing.Point(637, 428)
        Me.Button93.Name = "Button93"
        Me.Button93.Size = New System.Drawing.Size(200, 26)
        Me.Button93.TabIndex = 1359
        Me.Button93.Text = "Annulla Archiviazione PdA"
        Me.Button93.UseVisualStyleBackColor = True
        '
        'Button94
        '
        Me.Button94.Location = New System.Drawing.Point(1358, 60)
        Me.Button94.Name = "Button94"
        Me.Button94.Visible = False
        Me.Button94.Size = New System.Drawing.Size(140, 23)
        Me.Button94.TabIndex = 1360
        Me.Button94.Text = "Button94"
        Me.Button94.UseVisualStyleBackColor = True
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(1508, 60)
        Me.Button95.Name = "Button95"
        Me.Button95.Visible = False
        Me.Button95.Size = New System.Drawing.Size(140, 23)
        Me.Button95.TabIndex = 1361
        Me.Button95.Text = "Button95"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button96
        '
        Me.Button96.Location = New System.Drawing.Point(8, 91)
        Me.Button96.Name = "Button96"
        Me.Button96.Visible = False
        Me.Button96.Size = New System.Drawing.Size(140, 23)
        Me.Button96.TabIndex = 1362
        Me.Button96.Text = "Button96"
        Me.Button96.UseVisualStyleBackColor = True
        '
        'Button97
        '
        Me.Button97.Location = New System.Drawing.Point(158, 91)
        Me.Button97.Name = "Button97"
        Me.Button97.Visible = False
        Me.Button97.Size = New System.Drawing.Size(140, 23)
        Me.Button97.TabIndex = 1363
        Me.Button97.Text = "Button97"
        Me.Button97.UseVisualStyleBackColor = True
        '
        'Button98
        '
        Me.Button98.Location = New System.Drawing.Point(308, 91)
        Me.Button98.Name = "Button98"
        Me.Button98.Visible = False
        Me.Button98.Size = New System.Drawing.Size(140, 23)
        Me.Button98.TabIndex = 1364
        Me.Button98.Text = "Button98"
        Me.Button98.UseVisualStyleBackColor = True
        '
        'Button99
        '
        Me.Button99.Location = New System.Drawing.Point(458, 91)
        Me.Button99.Name = "Button99"
        Me.Button99.Visible = False
        Me.Button99.Size = New System.Drawing.Size(140, 23)
        Me.Button99.TabIndex = 1365
        Me.Button99.Text = "Button99"
        Me.Button99.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(608, 91)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Visible = False
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.TabIndex = 1366
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(758, 91)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Visible = False
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.TabIndex = 1367
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(908, 91)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Visible = False
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.TabIndex = 1368
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'PictureBox5
        '
        Me.PictureBox5.Location = New System.Drawing.Point(1058, 91)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Visible = False
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.TabIndex = 1369
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'Panel123
        '
        Me.Panel123.Location = New System.Drawing.Point(1208, 91)
        Me.Panel123.Name = "Panel123"
        Me.Panel123.Visible = False
        Me.Panel123.Size = New System.Drawing.Size(140, 40)
        Me.Panel123.TabIndex = 1370
        '
        'Panel125
        '
        Me.Panel125.Location = New System.Drawing.Point(1358, 91)
        Me.Panel125.Name = "Panel125"
        Me.Panel125.Visible = False
        Me.Panel125.Size = New System.Drawing.Size(140, 40)
        Me.Panel125.TabIndex = 1371
        '
        'Panel126
        '
        Me.Panel126.Location = New System.Drawing.Point(1508, 91)
        Me.Panel126.Name = "Panel126"
        Me.Panel126.Visible = False
        Me.Panel126.Size = New System.Drawing.Size(140, 40)
        Me.Panel126.TabIndex = 1372
        '
        'Panel127
        '
        Me.Panel127.Location = New System.Drawing.Point(8, 139)
        Me.Panel127.Name = "Panel127"
        Me.Panel127.Visible = False
        Me.Panel127.Size = New System.Drawing.Size(140, 40)
        Me.Panel127.TabIndex = 1373
        '
        'Panel128
        '
        Me.Panel128.Location = New System.Drawing.Point(158, 139)
        Me.Panel128.Name = "Panel128"
        Me.Panel128.Visible = False
        Me.Panel128.Size = New System.Drawing.Size(140, 40)
        Me.Panel128.TabIndex = 1374
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.Location = New System.Drawing.Point(308, 139)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Visible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(140, 40)
        Me.ToolStripContainer1.TabIndex = 1375
        '
        'DataGridView24
        '
        Me.DataGridView24.Location = New System.Drawing.Point(8, 96)
        Me.DataGridView24.Name = "DataGridView24"
        Me.DataGridView24.Size = New System.Drawing.Size(660, 150)
        Me.DataGridView24.TabIndex = 1376
        Me.DataGridView24.AllowUserToAddRows = False
        Me.DataGridView24.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column110, Me.Column111, Me.Column112, Me.DataGridViewTextBoxColumn115})
        '
        'DataGridView25
        '
        Me.DataGridView25.Location = New System.Drawing.Point(8, 272)
        Me.DataGridView25.Name = "DataGridView25"
        Me.DataGridView25.Size = New System.Drawing.Size(660, 120)
        Me.DataGridView25.TabIndex = 1377
        Me.DataGridView25.AllowUserToAddRows = False
        Me.DataGridView25.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn116, Me.DataGridViewTextBoxColumn117, Me.DataGridViewTextBoxColumn118})
        '
        'DataGridView26
        '
        Me.DataGridView26.Location = New System.Drawing.Point(8, 526)
        Me.DataGridView26.Name = "DataGridView26"
        Me.DataGridView26.Size = New System.Drawing.Size(660, 150)
        Me.DataGridView26.TabIndex = 1378
        Me.DataGridView26.AllowUserToAddRows = False
        Me.DataGridView26.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn119, Me.DataGridViewTextBoxColumn120, Me.DataGridViewTextBoxColumn121, Me.DataGridViewTextBoxColumn122})
        '
        'DataGridView27
        '
        Me.DataGridView27.Location = New System.Drawing.Point(8, 770)
        Me.DataGridView27.Name = "DataGridView27"
        Me.DataGridView27.Size = New System.Drawing.Size(660, 120)
        Me.DataGridView27.TabIndex = 1379
        Me.DataGridView27.AllowUserToAddRows = False
        Me.DataGridView27.ColumnCount = 3
        Me.DataGridView27.Columns(0).HeaderText = "N° iPdA"
        Me.DataGridView27.Columns(1).HeaderText = "Percorso"
        Me.DataGridView27.Columns(2).HeaderText = "File"
        '
        'TabPage31
        '
        Me.TabPage31.Location = New System.Drawing.Point(4, 22)
        Me.TabPage31.Name = "TabPage31"
        Me.TabPage31.Size = New System.Drawing.Size(1677, 831)
        Me.TabPage31.Text = "C O N S E R V A Z I O N E   ( P d A  /  i P d A )"
        Me.TabPage31.UseVisualStyleBackColor = True
        Me.TabPage31.Padding = New System.Windows.Forms.Padding(3)
        '
        'Button74
        '
        Me.Button74.Location = New System.Drawing.Point(930, 700)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(28, 28)
        Me.Button74.TabIndex = 1380
        Me.Button74.Text = "?"
        Me.Button74.UseVisualStyleBackColor = True
        '
        'Label432
        '
        Me.Label432.AutoSize = True
        Me.Label432.Location = New System.Drawing.Point(8, 956)
        Me.Label432.Name = "Label432"
        Me.Label432.Visible = False
        Me.Label432.TabIndex = 1381
        Me.Label432.Text = "Label432"
        '
        'CheckBox64
        '
        Me.CheckBox64.AutoSize = True
        Me.CheckBox64.Location = New System.Drawing.Point(1435, 672)
        Me.CheckBox64.Name = "CheckBox64"
        Me.CheckBox64.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox64.TabIndex = 1382
        Me.CheckBox64.Text = "Solo Archiviate"
        Me.CheckBox64.UseVisualStyleBackColor = True
        '
        'Button88
        '
        Me.Button88.Location = New System.Drawing.Point(700, 700)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(220, 28)
        Me.Button88.TabIndex = 1383
        Me.Button88.Text = "Inserisci nel PdA"
        Me.Button88.UseVisualStyleBackColor = True
        '
        'Button89
        '
        Me.Button89.Location = New System.Drawing.Point(458, 956)
        Me.Button89.Name = "Button89"
        Me.Button89.Visible = False
        Me.Button89.Size = New System.Drawing.Size(140, 23)
        Me.Button89.TabIndex = 1384
        Me.Button89.Text = "Button89"
        Me.Button89.UseVisualStyleBackColor = True
        '
        'Panel124
        '
        Me.Panel124.Location = New System.Drawing.Point(608, 956)
        Me.Panel124.Name = "Panel124"
        Me.Panel124.Visible = False
        Me.Panel124.Size = New System.Drawing.Size(140, 40)
        Me.Panel124.TabIndex = 1385
        '
        'Label442
        '
        Me.Label442.AutoSize = True
        Me.Label442.Location = New System.Drawing.Point(12, 1362)
        Me.Label442.Name = "Label442"
        Me.Label442.Visible = False
        Me.Label442.TabIndex = 1386
        Me.Label442.Text = "Label442"
        '
        'Label443
        '
        Me.Label443.AutoSize = True
        Me.Label443.Location = New System.Drawing.Point(162, 1362)
        Me.Label443.Name = "Label443"
        Me.Label443.Visible = False
        Me.Label443.TabIndex = 1387
        Me.Label443.Text = "Label443"
        '
        'Label444
        '
        Me.Label444.AutoSize = True
        Me.Label444.Location = New System.Drawing.Point(312, 1362)
        Me.Label444.Name = "Label444"
        Me.Label444.Visible = False
        Me.Label444.TabIndex = 1388
        Me.Label444.Text = "Label444"
        '
        'Label445
        '
        Me.Label445.AutoSize = True
        Me.Label445.Location = New System.Drawing.Point(462, 1362)
        Me.Label445.Name = "Label445"
        Me.Label445.Visible = False
        Me.Label445.TabIndex = 1389
        Me.Label445.Text = "Label445"
        '
        'TextBox371
        '
        Me.TextBox371.Location = New System.Drawing.Point(800, 523)
        Me.TextBox371.Name = "TextBox371"
        Me.TextBox371.ReadOnly = True
        Me.TextBox371.Size = New System.Drawing.Size(150, 20)
        Me.TextBox371.TabIndex = 1390
        '
        'TextBox372
        '
        Me.TextBox372.Location = New System.Drawing.Point(762, 1362)
        Me.TextBox372.Name = "TextBox372"
        Me.TextBox372.Visible = False
        Me.TextBox372.Size = New System.Drawing.Size(140, 20)
        Me.TextBox372.TabIndex = 1391
        '
        'TextBox373
        '
        Me.TextBox373.Location = New System.Drawing.Point(960, 523)
        Me.TextBox373.Name = "TextBox373"
        Me.TextBox373.ReadOnly = True
        Me.TextBox373.Size = New System.Drawing.Size(60, 20)
        Me.TextBox373.TabIndex = 1392
        '
        'CheckBox65
        '
        Me.CheckBox65.AutoSize = True
        Me.CheckBox65.Location = New System.Drawing.Point(8, 402)
        Me.CheckBox65.Name = "CheckBox65"
        Me.CheckBox65.AutoCheck = False
        Me.CheckBox65.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox65.TabIndex = 1393
        Me.CheckBox65.Text = "Zippato"
        Me.CheckBox65.UseVisualStyleBackColor = True
        '
        'CheckBox66
        '
        Me.CheckBox66.AutoSize = True
        Me.CheckBox66.Location = New System.Drawing.Point(100, 402)
        Me.CheckBox66.Name = "CheckBox66"
        Me.CheckBox66.AutoCheck = False
        Me.CheckBox66.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox66.TabIndex = 1394
        Me.CheckBox66.Text = "Firmato"
        Me.CheckBox66.UseVisualStyleBackColor = True
        '
        'CheckBox67
        '
        Me.CheckBox67.AutoSize = True
        Me.CheckBox67.Location = New System.Drawing.Point(192, 402)
        Me.CheckBox67.Name = "CheckBox67"
        Me.CheckBox67.AutoCheck = False
        Me.CheckBox67.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox67.TabIndex = 1395
        Me.CheckBox67.Text = "Marcato"
        Me.CheckBox67.UseVisualStyleBackColor = True
        '
        'CheckBox68
        '
        Me.CheckBox68.AutoSize = True
        Me.CheckBox68.Location = New System.Drawing.Point(284, 402)
        Me.CheckBox68.Name = "CheckBox68"
        Me.CheckBox68.AutoCheck = False
        Me.CheckBox68.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox68.TabIndex = 1396
        Me.CheckBox68.Text = "Archiviato"
        Me.CheckBox68.UseVisualStyleBackColor = True
        '
        'CheckBox69
        '
        Me.CheckBox69.AutoSize = True
        Me.CheckBox69.Location = New System.Drawing.Point(386, 402)
        Me.CheckBox69.Name = "CheckBox69"
        Me.CheckBox69.AutoCheck = False
        Me.CheckBox69.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox69.TabIndex = 1397
        Me.CheckBox69.Text = "Chiuso"
        Me.CheckBox69.UseVisualStyleBackColor = True
        '
        'CheckBox70
        '
        Me.CheckBox70.AutoSize = True
        Me.CheckBox70.Location = New System.Drawing.Point(690, 586)
        Me.CheckBox70.Name = "CheckBox70"
        Me.CheckBox70.AutoCheck = False
        Me.CheckBox70.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox70.TabIndex = 1398
        Me.CheckBox70.Text = "Firmato"
        Me.CheckBox70.UseVisualStyleBackColor = True
        '
        'CheckBox71
        '
        Me.CheckBox71.AutoSize = True
        Me.CheckBox71.Location = New System.Drawing.Point(782, 586)
        Me.CheckBox71.Name = "CheckBox71"
        Me.CheckBox71.AutoCheck = False
        Me.CheckBox71.Size = New System.Drawing.Size(90, 20)
        Me.CheckBox71.TabIndex = 1399
        Me.CheckBox71.Text = "Marcato"
        Me.CheckBox71.UseVisualStyleBackColor = True
        '
        'CheckBox72
        '
        Me.CheckBox72.AutoSize = True
        Me.CheckBox72.Location = New System.Drawing.Point(874, 586)
        Me.CheckBox72.Name = "CheckBox72"
        Me.CheckBox72.AutoCheck = False
        Me.CheckBox72.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox72.TabIndex = 1400
        Me.CheckBox72.Text = "Archiviato"
        Me.CheckBox72.UseVisualStyleBackColor = True
        '
        'Button100
        '
        Me.Button100.Location = New System.Drawing.Point(165, 428)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(150, 26)
        Me.Button100.TabIndex = 1401
        Me.Button100.Text = "Firma PdA"
        Me.Button100.UseVisualStyleBackColor = True
        '
        'Button101
        '
        Me.Button101.Location = New System.Drawing.Point(322, 428)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(150, 26)
        Me.Button101.TabIndex = 1402
        Me.Button101.Text = "Marca PdA"
        Me.Button101.UseVisualStyleBackColor = True
        '
        'Button102
        '
        Me.Button102.Location = New System.Drawing.Point(479, 428)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(150, 26)
        Me.Button102.TabIndex = 1403
        Me.Button102.Text = "Archivia PdA"
        Me.Button102.UseVisualStyleBackColor = True
        '
        'Button103
        '
        Me.Button103.Location = New System.Drawing.Point(8, 716)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(200, 26)
        Me.Button103.TabIndex = 1404
        Me.Button103.Text = "Annulla Chiusura PdA"
        Me.Button103.UseVisualStyleBackColor = True
        '
        'Button104
        '
        Me.Button104.Location = New System.Drawing.Point(215, 716)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(200, 26)
        Me.Button104.TabIndex = 1405
        Me.Button104.Text = "Annulla Firma iPdA"
        Me.Button104.UseVisualStyleBackColor = True
        '
        'Button105
        '
        Me.Button105.Location = New System.Drawing.Point(422, 716)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(200, 26)
        Me.Button105.TabIndex = 1406
        Me.Button105.Text = "Annulla Marca iPdA"
        Me.Button105.UseVisualStyleBackColor = True
        '
        'Button106
        '
        Me.Button106.Location = New System.Drawing.Point(629, 716)
        Me.Button106.Name = "Button106"
        Me.Button106.Size = New System.Drawing.Size(220, 26)
        Me.Button106.TabIndex = 1407
        Me.Button106.Text = "Annulla Archiviazione iPdA"
        Me.Button106.UseVisualStyleBackColor = True
        '
        'Button107
        '
        Me.Button107.Location = New System.Drawing.Point(8, 684)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(160, 26)
        Me.Button107.TabIndex = 1408
        Me.Button107.Text = "Esporta XML iPdA"
        Me.Button107.UseVisualStyleBackColor = True
        '
        'Button108
        '
        Me.Button108.Location = New System.Drawing.Point(175, 684)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(160, 26)
        Me.Button108.TabIndex = 1409
        Me.Button108.Text = "Firma iPdA"
        Me.Button108.UseVisualStyleBackColor = True
        '
        'Button109
        '
        Me.Button109.Location = New System.Drawing.Point(342, 684)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(160, 26)
        Me.Button109.TabIndex = 1410
        Me.Button109.Text = "Marca iPdA"
        Me.Button109.UseVisualStyleBackColor = True
        '
        'Button110
        '
        Me.Button110.Location = New System.Drawing.Point(509, 684)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(200, 26)
        Me.Button110.TabIndex = 1411
        Me.Button110.Text = "Impronta File dell'iPdA"
        Me.Button110.UseVisualStyleBackColor = True
        '
        'Button111
        '
        Me.Button111.Location = New System.Drawing.Point(716, 684)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(160, 26)
        Me.Button111.TabIndex = 1412
        Me.Button111.Text = "Zippa iPdA"
        Me.Button111.UseVisualStyleBackColor = True
        '
        'Panel129
        '
        Me.Panel129.Location = New System.Drawing.Point(762, 1421)
        Me.Panel129.Name = "Panel129"
        Me.Panel129.Visible = False
        Me.Panel129.Size = New System.Drawing.Size(140, 40)
        Me.Panel129.TabIndex = 1413
        '
        'Panel130
        '
        Me.Panel130.Location = New System.Drawing.Point(912, 1421)
        Me.Panel130.Name = "Panel130"
        Me.Panel130.Visible = False
        Me.Panel130.Size = New System.Drawing.Size(140, 40)
        Me.Panel130.TabIndex = 1414
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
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
        'Column107
        '
        Me.Column107.HeaderText = "Archivio"
        Me.Column107.Name = "Column107"
        '
        'Column108
        '
        Me.Column108.HeaderText = "Ultimo Controllo"
        Me.Column108.Name = "Column108"
        '
        'Column109
        '
        Me.Column109.HeaderText = "Column109"
        Me.Column109.Name = "Column109"
        Me.Column109.Visible = False
        '
        'Column110
        '
        Me.Column110.HeaderText = "N°"
        Me.Column110.Name = "Column110"
        '
        'Column111
        '
        Me.Column111.HeaderText = "ID PdA"
        Me.Column111.Name = "Column111"
        '
        'Column112
        '
        Me.Column112.HeaderText = "Descrizione"
        Me.Column112.Name = "Column112"
        '
        'DataGridViewTextBoxColumn112
        '
        Me.DataGridViewTextBoxColumn112.HeaderText = "DataGridViewTextBoxColumn112"
        Me.DataGridViewTextBoxColumn112.Name = "DataGridViewTextBoxColumn112"
        Me.DataGridViewTextBoxColumn112.Visible = False
        '
        'DataGridViewTextBoxColumn113
        '
        Me.DataGridViewTextBoxColumn113.HeaderText = "DataGridViewTextBoxColumn113"
        Me.DataGridViewTextBoxColumn113.Name = "DataGridViewTextBoxColumn113"
        Me.DataGridViewTextBoxColumn113.Visible = False
        '
        'DataGridViewTextBoxColumn114
        '
        Me.DataGridViewTextBoxColumn114.HeaderText = "DataGridViewTextBoxColumn114"
        Me.DataGridViewTextBoxColumn114.Name = "DataGridViewTextBoxColumn114"
        Me.DataGridViewTextBoxColumn114.Visible = False
        '
        'DataGridViewTextBoxColumn115
        '
        Me.DataGridViewTextBoxColumn115.HeaderText = "Chiuso"
        Me.DataGridViewTextBoxColumn115.Name = "DataGridViewTextBoxColumn115"
        '
        'DataGridViewTextBoxColumn116
        '
        Me.DataGridViewTextBoxColumn116.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn116.Name = "DataGridViewTextBoxColumn116"
        '
        'DataGridViewTextBoxColumn117
        '
        Me.DataGridViewTextBoxColumn117.HeaderText = "PdA"
        Me.DataGridViewTextBoxColumn117.Name = "DataGridViewTextBoxColumn117"
        '
        'DataGridViewTextBoxColumn118
        '
        Me.DataGridViewTextBoxColumn118.HeaderText = "File"
        Me.DataGridViewTextBoxColumn118.Name = "DataGridViewTextBoxColumn118"
        '
        'DataGridViewTextBoxColumn119
        '
        Me.DataGridViewTextBoxColumn119.HeaderText = "N°"
        Me.DataGridViewTextBoxColumn119.Name = "DataGridViewTextBoxColumn119"
        '
        'DataGridViewTextBoxColumn120
        '
        Me.DataGridViewTextBoxColumn120.HeaderText = "ID iPdA"
        Me.DataGridViewTextBoxColumn120.Name = "DataGridViewTextBoxColumn120"
        '
        'DataGridViewTextBoxColumn121
        '
        Me.DataGridViewTextBoxColumn121.HeaderText = "PdA"
        Me.DataGridViewTextBoxColumn121.Name = "DataGridViewTextBoxColumn121"
        '
        'DataGridViewTextBoxColumn122
        '
        Me.DataGridViewTextBoxColumn122.HeaderText = "Zip"
        Me.DataGridViewTextBoxColumn122.Name = "DataGridViewTextBoxColumn122"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.TabPage29.Controls.Add(Me.CheckBox58)
        Me.TabPage29.Controls.Add(Me.TextBox358)
        Me.TabPage29.Controls.Add(Me.CheckBox59)
        Me.TabPage29.Controls.Add(Me.TextBox359)
        Me.TabPage29.Controls.Add(Me.CheckBox60)
        Me.TabPage29.Controls.Add(Me.TextBox360)
        Me.TabPage29.Controls.Add(Me.CheckBox63)
        Me.TabPage29.Controls.Add(Me.TextBox363)
        Me.TabPage29.Controls.Add(Me.CheckBox62)
        Me.TabPage29.Controls.Add(Me.TextBox362)
        Me.TabPage29.Controls.Add(Me.CheckBox61)
        Me.TabPage29.Controls.Add(Me.DateTimePicker21)
        Me.TabPage29.Controls.Add(Me.Label427)
        Me.TabPage29.Controls.Add(Me.Button76)
        Me.TabPage29.Controls.Add(Me.Button81)
        Me.TabPage29.Controls.Add(Me.Button74)
        Me.TabPage30.Controls.Add(Me.Button90)
        Me.TabPage31.Controls.Add(Me.CheckBox65)
        Me.TabPage31.Controls.Add(Me.CheckBox66)
        Me.TabPage31.Controls.Add(Me.CheckBox67)
        Me.TabPage31.Controls.Add(Me.CheckBox68)
        Me.TabPage31.Controls.Add(Me.CheckBox69)
        Me.TabPage31.Controls.Add(Me.Button100)
        Me.TabPage31.Controls.Add(Me.Button101)
        Me.TabPage31.Controls.Add(Me.Button102)
        Me.TabPage31.Controls.Add(Me.TextBox371)
        Me.TabPage31.Controls.Add(Me.TextBox373)
        Me.TabPage31.Controls.Add(Me.CheckBox70)
        Me.TabPage31.Controls.Add(Me.CheckBox71)
        Me.TabPage31.Controls.Add(Me.CheckBox72)
        Me.TabPage31.Controls.Add(Me.Button107)
        Me.TabPage31.Controls.Add(Me.Button108)
        Me.TabPage31.Controls.Add(Me.Button109)
        Me.TabPage31.Controls.Add(Me.Button110)
        Me.TabPage31.Controls.Add(Me.Button111)
        Me.TabPage31.Controls.Add(Me.Button103)
        Me.TabPage31.Controls.Add(Me.Button104)
        Me.TabPage31.Controls.Add(Me.Button105)
        Me.TabPage31.Controls.Add(Me.Button106)
        Me.Controls.Add(Me.TextBox372)
        Me.Controls.Add(Me.Label442)
        Me.Controls.Add(Me.Label443)
        Me.Controls.Add(Me.Label444)
        Me.Controls.Add(Me.Panel129)
        Me.Controls.Add(Me.Label445)
        Me.Controls.Add(Me.Panel130)
        Me.TabPage36.Controls.Add(Me.Panel65)
        Me.TabPage36.Controls.Add(Me.Panel66)
        Me.TabPage36.Controls.Add(Me.Button28)
        Me.TabPage36.Controls.Add(Me.TextBox209)
        Me.TabPage36.Controls.Add(Me.Label250)
        Me.TabPage36.Controls.Add(Me.TextBox210)
        Me.TabPage36.Controls.Add(Me.Label251)
        Me.TabPage36.Controls.Add(Me.ComboBox34)
        Me.TabPage36.Controls.Add(Me.Label252)
        Me.TabPage36.Controls.Add(Me.CheckBox29)
        Me.TabPage36.Controls.Add(Me.Panel67)
        Me.TabPage36.Controls.Add(Me.Panel68)
        Me.TabPage36.Controls.Add(Me.TextBox211)
        Me.TabPage36.Controls.Add(Me.ComboBox35)
        Me.TabPage36.Controls.Add(Me.Label253)
        Me.TabPage36.Controls.Add(Me.TextBox212)
        Me.TabPage36.Controls.Add(Me.Label254)
        Me.TabPage36.Controls.Add(Me.TextBox213)
        Me.TabPage36.Controls.Add(Me.Label255)
        Me.TabPage36.Controls.Add(Me.ComboBox36)
        Me.TabPage36.Controls.Add(Me.Label256)
        Me.TabPage36.Controls.Add(Me.TextBox214)
        Me.TabPage36.Controls.Add(Me.Button31)
        Me.TabPage36.Controls.Add(Me.Label257)
        Me.TabPage36.Controls.Add(Me.CheckBox30)
        Me.TabPage36.Controls.Add(Me.CheckBox31)
        Me.TabPage36.Controls.Add(Me.CheckBox32)
        Me.TabPage36.Controls.Add(Me.TextBox215)
        Me.TabPage36.Controls.Add(Me.TextBox216)
        Me.TabPage36.Controls.Add(Me.Label258)
        Me.TabPage36.Controls.Add(Me.Label259)
        Me.TabPage36.Controls.Add(Me.ComboBox37)
        Me.TabPage36.Controls.Add(Me.Label260)
        Me.TabPage36.Controls.Add(Me.TextBox217)
        Me.TabPage36.Controls.Add(Me.TextBox218)
        Me.TabPage36.Controls.Add(Me.TextBox219)
        Me.TabPage36.Controls.Add(Me.Label261)
        Me.TabPage36.Controls.Add(Me.Label262)
        Me.TabPage36.Controls.Add(Me.ComboBox38)
        Me.TabPage36.Controls.Add(Me.TextBox220)
        Me.TabPage36.Controls.Add(Me.Label263)
        Me.TabPage36.Controls.Add(Me.TextBox221)
        Me.TabPage36.Controls.Add(Me.Label264)
        Me.TabPage36.Controls.Add(Me.TextBox222)
        Me.TabPage36.Controls.Add(Me.Panel69)
        Me.TabPage36.Controls.Add(Me.Panel70)
        Me.TabPage36.Controls.Add(Me.Button32)
        Me.TabPage36.Controls.Add(Me.TextBox223)
        Me.TabPage36.Controls.Add(Me.Label265)
        Me.TabPage36.Controls.Add(Me.TextBox224)
        Me.TabPage36.Controls.Add(Me.Label266)
        Me.TabPage36.Controls.Add(Me.ComboBox39)
        Me.TabPage36.Controls.Add(Me.Label267)
        Me.TabPage36.Controls.Add(Me.TextBox225)
        Me.TabPage36.Controls.Add(Me.Label268)
        Me.TabPage36.Controls.Add(Me.TextBox226)
        Me.TabPage36.Controls.Add(Me.Label269)
        Me.TabPage36.Controls.Add(Me.TextBox227)
        Me.TabPage36.Controls.Add(Me.Label270)
        Me.TabPage36.Controls.Add(Me.TextBox228)
        Me.TabPage36.Controls.Add(Me.Label271)
        Me.TabPage36.Controls.Add(Me.ComboBox40)
        Me.TabPage36.Controls.Add(Me.Label272)
        Me.TabPage36.Controls.Add(Me.CheckBox33)
        Me.TabPage37.Controls.Add(Me.Panel71)
        Me.TabPage37.Controls.Add(Me.Panel72)
        Me.TabPage37.Controls.Add(Me.Button34)
        Me.TabPage37.Controls.Add(Me.TextBox229)
        Me.TabPage37.Controls.Add(Me.Label273)
        Me.TabPage37.Controls.Add(Me.CheckBox34)
        Me.TabPage37.Controls.Add(Me.Panel73)
        Me.TabPage37.Controls.Add(Me.Panel74)
        Me.TabPage37.Controls.Add(Me.Button35)
        Me.TabPage37.Controls.Add(Me.TextBox230)
        Me.TabPage37.Controls.Add(Me.Label274)
        Me.TabPage37.Controls.Add(Me.TextBox231)
        Me.TabPage37.Controls.Add(Me.Label275)
        Me.TabPage37.Controls.Add(Me.TextBox232)
        Me.TabPage37.Controls.Add(Me.Label276)
        Me.TabPage37.Controls.Add(Me.TextBox233)
        Me.TabPage37.Controls.Add(Me.Label277)
        Me.TabPage37.Controls.Add(Me.TextBox234)
        Me.TabPage37.Controls.Add(Me.Label278)
        Me.TabPage37.Controls.Add(Me.Label279)
        Me.TabPage37.Controls.Add(Me.TextBox235)
        Me.TabPage37.Controls.Add(Me.CheckBox35)
        Me.TabPage37.Controls.Add(Me.Panel75)
        Me.TabPage37.Controls.Add(Me.Panel76)
        Me.TabPage37.Controls.Add(Me.Button36)
        Me.TabPage37.Controls.Add(Me.TextBox236)
        Me.TabPage37.Controls.Add(Me.Label280)
        Me.TabPage37.Controls.Add(Me.TextBox237)
        Me.TabPage37.Controls.Add(Me.Label281)
        Me.TabPage37.Controls.Add(Me.CheckBox36)
        Me.TabPage37.Controls.Add(Me.Panel77)
        Me.TabPage37.Controls.Add(Me.Panel78)
        Me.TabPage37.Controls.Add(Me.Button37)
        Me.TabPage37.Controls.Add(Me.TextBox238)
        Me.TabPage37.Controls.Add(Me.Label282)
        Me.TabPage37.Controls.Add(Me.TextBox239)
        Me.TabPage37.Controls.Add(Me.Label283)
        Me.TabPage37.Controls.Add(Me.TextBox240)
        Me.TabPage37.Controls.Add(Me.Label284)
        Me.TabPage37.Controls.Add(Me.TextBox241)
        Me.TabPage37.Controls.Add(Me.Label285)
        Me.TabPage37.Controls.Add(Me.TextBox242)
        Me.TabPage37.Controls.Add(Me.Label286)
        Me.TabPage37.Controls.Add(Me.Label287)
        Me.TabPage37.Controls.Add(Me.TextBox243)
        Me.TabPage37.Controls.Add(Me.CheckBox37)
        Me.TabPage37.Controls.Add(Me.Panel79)
        Me.TabPage37.Controls.Add(Me.Panel80)
        Me.TabPage37.Controls.Add(Me.Button38)
        Me.TabPage37.Controls.Add(Me.TextBox244)
        Me.TabPage37.Controls.Add(Me.Label288)
        Me.TabPage37.Controls.Add(Me.TextBox245)
        Me.TabPage37.Controls.Add(Me.Label289)
        Me.TabPage37.Controls.Add(Me.TextBox246)
        Me.TabPage37.Controls.Add(Me.Label290)
        Me.TabPage37.Controls.Add(Me.TextBox247)
        Me.TabPage37.Controls.Add(Me.Label291)
        Me.TabPage37.Controls.Add(Me.TextBox248)
        Me.TabPage37.Controls.Add(Me.Label292)
        Me.TabPage37.Controls.Add(Me.Label293)
        Me.TabPage37.Controls.Add(Me.TextBox249)
        Me.TabPage37.Controls.Add(Me.CheckBox38)
        Me.TabPage37.Controls.Add(Me.Panel81)
        Me.TabPage37.Controls.Add(Me.Panel82)
        Me.TabPage37.Controls.Add(Me.Button39)
        Me.TabPage37.Controls.Add(Me.TextBox250)
        Me.TabPage37.Controls.Add(Me.Label294)
        Me.TabPage37.Controls.Add(Me.TextBox251)
        Me.TabPage37.Controls.Add(Me.Label295)
        Me.TabPage37.Controls.Add(Me.TextBox252)
        Me.TabPage37.Controls.Add(Me.Label296)
        Me.TabPage37.Controls.Add(Me.TextBox253)
        Me.TabPage37.Controls.Add(Me.Label297)
        Me.TabPage37.Controls.Add(Me.TextBox254)
        Me.TabPage37.Controls.Add(Me.Label298)
        Me.TabPage37.Controls.Add(Me.Label299)
        Me.TabPage37.Controls.Add(Me.TextBox255)
        Me.TabPage37.Controls.Add(Me.CheckBox39)
        Me.TabPage37.Controls.Add(Me.Panel83)
        Me.TabPage37.Controls.Add(Me.Panel84)
        Me.TabPage37.Controls.Add(Me.Button40)
        Me.TabPage37.Controls.Add(Me.TextBox256)
        Me.TabPage37.Controls.Add(Me.Label300)
        Me.TabPage37.Controls.Add(Me.TextBox257)
        Me.TabPage37.Controls.Add(Me.Label301)
        Me.TabPage37.Controls.Add(Me.TextBox258)
        Me.TabPage37.Controls.Add(Me.Label302)
        Me.TabPage37.Controls.Add(Me.TextBox259)
        Me.TabPage37.Controls.Add(Me.Label303)
        Me.TabPage37.Controls.Add(Me.TextBox260)
        Me.TabPage37.Controls.Add(Me.Label304)
        Me.TabPage37.Controls.Add(Me.Label305)
        Me.TabPage37.Controls.Add(Me.TextBox261)
        Me.TabPage37.Controls.Add(Me.CheckBox40)
        Me.TabPage38.Controls.Add(Me.Panel85)
        Me.TabPage38.Controls.Add(Me.Panel86)
        Me.TabPage38.Controls.Add(Me.Button41)
        Me.TabPage38.Controls.Add(Me.TextBox262)
        Me.TabPage38.Controls.Add(Me.Label306)
        Me.TabPage38.Controls.Add(Me.TextBox263)
        Me.TabPage38.Controls.Add(Me.Label307)
        Me.TabPage38.Controls.Add(Me.CheckBox41)
        Me.TabPage38.Controls.Add(Me.Panel87)
        Me.TabPage38.Controls.Add(Me.Panel88)
        Me.TabPage38.Controls.Add(Me.TextBox264)
        Me.TabPage38.Controls.Add(Me.Label308)
        Me.TabPage38.Controls.Add(Me.TextBox265)
        Me.TabPage38.Controls.Add(Me.Label309)
        Me.TabPage38.Controls.Add(Me.TextBox266)
        Me.TabPage38.Controls.Add(Me.Label310)
        Me.TabPage38.Controls.Add(Me.TextBox267)
        Me.TabPage38.Controls.Add(Me.Label311)
        Me.TabPage38.Controls.Add(Me.Panel89)
        Me.TabPage38.Controls.Add(Me.RadioButton13)
        Me.TabPage38.Controls.Add(Me.RadioButton14)
        Me.TabPage38.Controls.Add(Me.Label312)
        Me.TabPage38.Controls.Add(Me.TextBox268)
        Me.TabPage38.Controls.Add(Me.Label313)
        Me.TabPage38.Controls.Add(Me.Label314)
        Me.TabPage38.Controls.Add(Me.TextBox269)
        Me.TabPage38.Controls.Add(Me.Label315)
        Me.TabPage38.Controls.Add(Me.TextBox270)
        Me.TabPage38.Controls.Add(Me.Label316)
        Me.TabPage38.Controls.Add(Me.TextBox271)
        Me.TabPage38.Controls.Add(Me.Label317)
        Me.TabPage38.Controls.Add(Me.ComboBox41)
        Me.TabPage38.Controls.Add(Me.Label318)
        Me.TabPage38.Controls.Add(Me.TextBox272)
        Me.TabPage38.Controls.Add(Me.Label319)
        Me.TabPage38.Controls.Add(Me.TextBox273)
        Me.TabPage38.Controls.Add(Me.CheckBox42)
        Me.TabPage38.Controls.Add(Me.Panel90)
        Me.TabPage38.Controls.Add(Me.Panel91)
        Me.TabPage38.Controls.Add(Me.Button42)
        Me.TabPage38.Controls.Add(Me.TextBox274)
        Me.TabPage38.Controls.Add(Me.Label320)
        Me.TabPage38.Controls.Add(Me.TextBox275)
        Me.TabPage38.Controls.Add(Me.Label321)
        Me.TabPage38.Controls.Add(Me.Label322)
        Me.TabPage38.Controls.Add(Me.TextBox276)
        Me.TabPage38.Controls.Add(Me.CheckBox43)
        Me.TabPage38.Controls.Add(Me.Panel92)
        Me.TabPage38.Controls.Add(Me.Panel93)
        Me.TabPage38.Controls.Add(Me.ComboBox42)
        Me.TabPage38.Controls.Add(Me.Label323)
        Me.TabPage38.Controls.Add(Me.Button43)
        Me.TabPage38.Controls.Add(Me.TextBox277)
        Me.TabPage38.Controls.Add(Me.TextBox278)
        Me.TabPage38.Controls.Add(Me.Label324)
        Me.TabPage38.Controls.Add(Me.Label325)
        Me.TabPage38.Controls.Add(Me.TextBox279)
        Me.TabPage38.Controls.Add(Me.Label326)
        Me.TabPage38.Controls.Add(Me.TextBox280)
        Me.TabPage38.Controls.Add(Me.TextBox281)
        Me.TabPage38.Controls.Add(Me.Label327)
        Me.TabPage38.Controls.Add(Me.Label328)
        Me.TabPage38.Controls.Add(Me.TextBox282)
        Me.TabPage38.Controls.Add(Me.TextBox283)
        Me.TabPage38.Controls.Add(Me.Label329)
        Me.TabPage38.Controls.Add(Me.TextBox284)
        Me.TabPage38.Controls.Add(Me.Label330)
        Me.TabPage38.Controls.Add(Me.Label331)
        Me.TabPage38.Controls.Add(Me.TextBox285)
        Me.TabPage38.Controls.Add(Me.TextBox286)
        Me.TabPage38.Controls.Add(Me.Label332)
        Me.TabPage38.Controls.Add(Me.TextBox287)
        Me.TabPage38.Controls.Add(Me.Label333)
        Me.TabPage38.Controls.Add(Me.Label334)
        Me.TabPage38.Controls.Add(Me.TextBox288)
        Me.TabPage38.Controls.Add(Me.TextBox289)
        Me.TabPage38.Controls.Add(Me.Label335)
        Me.TabPage38.Controls.Add(Me.Label336)
        Me.TabPage38.Controls.Add(Me.TextBox290)
        Me.TabPage38.Controls.Add(Me.Label337)
        Me.TabPage38.Controls.Add(Me.Label338)
        Me.TabPage38.Controls.Add(Me.TextBox291)
        Me.TabPage38.Controls.Add(Me.TextBox292)
        Me.TabPage38.Controls.Add(Me.Label339)
        Me.TabPage39.Controls.Add(Me.Panel94)
        Me.TabPage39.Controls.Add(Me.Panel95)
        Me.TabPage39.Controls.Add(Me.ComboBox43)
        Me.TabPage39.Controls.Add(Me.Label340)
        Me.TabPage39.Controls.Add(Me.Button44)
        Me.TabPage39.Controls.Add(Me.TextBox293)
        Me.TabPage39.Controls.Add(Me.Label341)
        Me.TabPage39.Controls.Add(Me.TextBox294)
        Me.TabPage39.Controls.Add(Me.Label342)
        Me.TabPage39.Controls.Add(Me.ComboBox44)
        Me.TabPage39.Controls.Add(Me.Label343)
        Me.TabPage39.Controls.Add(Me.CheckBox44)
        Me.TabPage39.Controls.Add(Me.Panel96)
        Me.TabPage39.Controls.Add(Me.CheckBox45)
        Me.TabPage39.Controls.Add(Me.Panel97)
        Me.TabPage39.Controls.Add(Me.ComboBox45)
        Me.TabPage39.Controls.Add(Me.Label344)
        Me.TabPage39.Controls.Add(Me.TextBox295)
        Me.TabPage39.Controls.Add(Me.Label345)
        Me.TabPage39.Controls.Add(Me.ComboBox46)
        Me.TabPage39.Controls.Add(Me.Label346)
        Me.TabPage39.Controls.Add(Me.Button45)
        Me.TabPage39.Controls.Add(Me.Panel98)
        Me.TabPage39.Controls.Add(Me.Panel99)
        Me.TabPage39.Controls.Add(Me.ComboBox47)
        Me.TabPage39.Controls.Add(Me.Label347)
        Me.TabPage39.Controls.Add(Me.TextBox296)
        Me.TabPage39.Controls.Add(Me.Label348)
        Me.TabPage39.Controls.Add(Me.Button46)
        Me.TabPage39.Controls.Add(Me.TextBox297)
        Me.TabPage39.Controls.Add(Me.Label349)
        Me.TabPage39.Controls.Add(Me.TextBox298)
        Me.TabPage39.Controls.Add(Me.Label350)
        Me.TabPage39.Controls.Add(Me.ComboBox48)
        Me.TabPage39.Controls.Add(Me.Label351)
        Me.TabPage39.Controls.Add(Me.CheckBox46)
        Me.TabPage39.Controls.Add(Me.Panel100)
        Me.TabPage39.Controls.Add(Me.Panel101)
        Me.TabPage39.Controls.Add(Me.TextBox299)
        Me.TabPage39.Controls.Add(Me.Label352)
        Me.TabPage39.Controls.Add(Me.Label353)
        Me.TabPage39.Controls.Add(Me.ComboBox49)
        Me.TabPage39.Controls.Add(Me.TextBox300)
        Me.TabPage39.Controls.Add(Me.Label354)
        Me.TabPage39.Controls.Add(Me.TextBox301)
        Me.TabPage39.Controls.Add(Me.Label355)
        Me.TabPage39.Controls.Add(Me.TextBox302)
        Me.TabPage39.Controls.Add(Me.Label356)
        Me.TabPage39.Controls.Add(Me.TextBox303)
        Me.TabPage39.Controls.Add(Me.Label357)
        Me.TabPage39.Controls.Add(Me.TextBox304)
        Me.TabPage39.Controls.Add(Me.Label358)
        Me.TabPage39.Controls.Add(Me.TextBox305)
        Me.TabPage39.Controls.Add(Me.Label359)
        Me.TabPage39.Controls.Add(Me.Label360)
        Me.TabPage39.Controls.Add(Me.Button47)
        Me.TabPage39.Controls.Add(Me.TextBox306)
        Me.TabPage39.Controls.Add(Me.Label361)
        Me.TabPage39.Controls.Add(Me.Label362)
        Me.TabPage39.Controls.Add(Me.Label363)
        Me.TabPage39.Controls.Add(Me.Label364)
        Me.TabPage39.Controls.Add(Me.TextBox307)
        Me.TabPage39.Controls.Add(Me.TextBox308)
        Me.TabPage39.Controls.Add(Me.TextBox309)
        Me.TabPage39.Controls.Add(Me.TextBox310)
        Me.TabPage39.Controls.Add(Me.Label365)
        Me.TabPage39.Controls.Add(Me.Label366)
        Me.TabPage39.Controls.Add(Me.Label367)
        Me.TabPage39.Controls.Add(Me.Label368)
        Me.TabPage39.Controls.Add(Me.ComboBox50)
        Me.TabPage39.Controls.Add(Me.TextBox311)
        Me.TabPage39.Controls.Add(Me.ComboBox51)
        Me.TabPage39.Controls.Add(Me.TextBox312)
        Me.TabPage39.Controls.Add(Me.Label369)
        Me.TabPage39.Controls.Add(Me.Label370)
        Me.TabPage39.Controls.Add(Me.TextBox313)
        Me.TabPage39.Controls.Add(Me.TextBox314)
        Me.TabPage39.Controls.Add(Me.Label371)
        Me.TabPage39.Controls.Add(Me.Label372)
        Me.TabPage39.Controls.Add(Me.Label373)
        Me.TabPage39.Controls.Add(Me.Label374)
        Me.TabPage39.Controls.Add(Me.TextBox315)
        Me.TabPage39.Controls.Add(Me.TextBox316)
        Me.TabPage40.Controls.Add(Me.Panel102)
        Me.TabPage40.Controls.Add(Me.Panel103)
        Me.TabPage40.Controls.Add(Me.TextBox317)
        Me.TabPage40.Controls.Add(Me.Label375)
        Me.TabPage40.Controls.Add(Me.TextBox318)
        Me.TabPage40.Controls.Add(Me.Label376)
        Me.TabPage40.Controls.Add(Me.TextBox319)
        Me.TabPage40.Controls.Add(Me.Label377)
        Me.TabPage40.Controls.Add(Me.TextBox320)
        Me.TabPage40.Controls.Add(Me.Label378)
        Me.TabPage40.Controls.Add(Me.TextBox321)
        Me.TabPage40.Controls.Add(Me.Label379)
        Me.TabPage40.Controls.Add(Me.TextBox322)
        Me.TabPage40.Controls.Add(Me.Label380)
        Me.TabPage40.Controls.Add(Me.TextBox323)
        Me.TabPage40.Controls.Add(Me.Label381)
        Me.TabPage40.Controls.Add(Me.TextBox324)
        Me.TabPage40.Controls.Add(Me.Label382)
        Me.TabPage40.Controls.Add(Me.TextBox325)
        Me.TabPage40.Controls.Add(Me.Label383)
        Me.TabPage40.Controls.Add(Me.Label384)
        Me.TabPage40.Controls.Add(Me.TextBox326)
        Me.TabPage40.Controls.Add(Me.TextBox327)
        Me.TabPage40.Controls.Add(Me.Label385)
        Me.TabPage40.Controls.Add(Me.NumericUpDown3)
        Me.TabPage40.Controls.Add(Me.Label386)
        Me.TabPage40.Controls.Add(Me.TextBox328)
        Me.TabPage40.Controls.Add(Me.Label387)
        Me.TabPage40.Controls.Add(Me.ComboBox52)
        Me.TabPage40.Controls.Add(Me.TextBox329)
        Me.TabPage40.Controls.Add(Me.Label388)
        Me.TabPage40.Controls.Add(Me.Label389)
        Me.TabPage40.Controls.Add(Me.TextBox330)
        Me.TabPage40.Controls.Add(Me.Label390)
        Me.TabPage40.Controls.Add(Me.Label391)
        Me.TabPage40.Controls.Add(Me.ComboBox53)
        Me.TabPage40.Controls.Add(Me.Label392)
        Me.TabPage40.Controls.Add(Me.CheckBox47)
        Me.TabPage40.Controls.Add(Me.Panel104)
        Me.TabPage40.Controls.Add(Me.Panel105)
        Me.TabPage40.Controls.Add(Me.TextBox331)
        Me.TabPage40.Controls.Add(Me.Label393)
        Me.TabPage40.Controls.Add(Me.TextBox332)
        Me.TabPage40.Controls.Add(Me.Label394)
        Me.TabPage40.Controls.Add(Me.TextBox333)
        Me.TabPage40.Controls.Add(Me.Label395)
        Me.TabPage40.Controls.Add(Me.TextBox334)
        Me.TabPage40.Controls.Add(Me.Label396)
        Me.TabPage40.Controls.Add(Me.TextBox335)
        Me.TabPage40.Controls.Add(Me.Label397)
        Me.TabPage40.Controls.Add(Me.Button48)
        Me.TabPage41.Controls.Add(Me.Panel106)
        Me.TabPage41.Controls.Add(Me.CheckBox48)
        Me.TabPage41.Controls.Add(Me.Panel107)
        Me.TabPage41.Controls.Add(Me.Button49)
        Me.TabPage41.Controls.Add(Me.TextBox336)
        Me.TabPage41.Controls.Add(Me.Label398)
        Me.TabPage41.Controls.Add(Me.TextBox337)
        Me.TabPage41.Controls.Add(Me.Label399)
        Me.TabPage41.Controls.Add(Me.ComboBox54)
        Me.TabPage41.Controls.Add(Me.Label400)
        Me.TabPage41.Controls.Add(Me.ComboBox55)
        Me.TabPage41.Controls.Add(Me.Label401)
        Me.TabPage41.Controls.Add(Me.TextBox338)
        Me.TabPage41.Controls.Add(Me.Label402)
        Me.TabPage41.Controls.Add(Me.Button50)
        Me.TabPage30.Controls.Add(Me.TextBox353)
        Me.TabPage30.Controls.Add(Me.CheckBox57)
        Me.TabPage30.Controls.Add(Me.CheckBox56)
        Me.TabPage30.Controls.Add(Me.CheckBox55)
        Me.TabPage30.Controls.Add(Me.Label421)
        Me.TabPage30.Controls.Add(Me.TextBox356)
        Me.TabPage30.Controls.Add(Me.TextBox355)
        Me.TabPage30.Controls.Add(Me.TextBox354)
        Me.TabPage30.Controls.Add(Me.Button78)
        Me.TabPage30.Controls.Add(Me.Label423)
        Me.TabPage30.Controls.Add(Me.TextBox357)
        Me.TabPage30.Controls.Add(Me.Button77)
        Me.TabPage30.Controls.Add(Me.Label422)
        Me.TabPage30.Controls.Add(Me.Label424)
        Me.TabPage30.Controls.Add(Me.Button80)
        Me.TabPage30.Controls.Add(Me.Button79)
        Me.TabPage30.Controls.Add(Me.Panel119)
        Me.TabPage30.Controls.Add(Me.Panel121)
        Me.TabPage30.Controls.Add(Me.Panel120)
        Me.TabPage30.Controls.Add(Me.Panel122)
        Me.TabPage30.Controls.Add(Me.Label425)
        Me.TabPage30.Controls.Add(Me.Label426)
        Me.TabPage30.Controls.Add(Me.Button82)
        Me.TabControl6.Controls.Add(Me.TabPage30)
        Me.TabPage31.Controls.Add(Me.Panel123)
        Me.TabPage31.Controls.Add(Me.Label431)
        Me.TabPage31.Controls.Add(Me.Label430)
        Me.TabPage31.Controls.Add(Me.Label429)
        Me.TabPage31.Controls.Add(Me.TextBox361)
        Me.TabPage31.Controls.Add(Me.Button87)
        Me.TabPage31.Controls.Add(Me.Button85)
        Me.TabPage31.Controls.Add(Me.ComboBox71)
        Me.TabPage31.Controls.Add(Me.Button86)
        Me.TabPage31.Controls.Add(Me.Button84)
        Me.TabPage31.Controls.Add(Me.Button83)
        Me.TabPage31.Controls.Add(Me.DataGridView25)
        Me.TabPage31.Controls.Add(Me.DataGridView24)
        Me.TabPage31.Controls.Add(Me.Label428)
        Me.TabPage31.Controls.Add(Me.Label433)
        Me.TabPage31.Controls.Add(Me.Label434)
        Me.TabPage31.Controls.Add(Me.TextBox364)
        Me.TabPage31.Controls.Add(Me.Panel125)
        Me.TabPage31.Controls.Add(Me.Button92)
        Me.TabPage31.Controls.Add(Me.TextBox365)
        Me.TabPage31.Controls.Add(Me.Label435)
        Me.TabPage31.Controls.Add(Me.DataGridView26)
        Me.TabPage31.Controls.Add(Me.Label436)
        Me.TabPage31.Controls.Add(Me.Panel126)
        Me.TabPage31.Controls.Add(Me.PictureBox2)
        Me.TabPage31.Controls.Add(Me.Label438)
        Me.TabPage31.Controls.Add(Me.PictureBox4)
        Me.TabPage31.Controls.Add(Me.PictureBox3)
        Me.TabPage31.Controls.Add(Me.PictureBox5)
        Me.TabPage31.Controls.Add(Me.Panel127)
        Me.TabPage31.Controls.Add(Me.TextBox366)
        Me.TabPage31.Controls.Add(Me.TextBox367)
        Me.TabPage31.Controls.Add(Me.Panel128)
        Me.TabPage31.Controls.Add(Me.TextBox368)
        Me.TabPage31.Controls.Add(Me.Label437)
        Me.TabPage31.Controls.Add(Me.TextBox369)
        Me.TabPage31.Controls.Add(Me.Label439)
        Me.TabPage31.Controls.Add(Me.TextBox370)
        Me.TabPage31.Controls.Add(Me.Label440)
        Me.TabPage31.Controls.Add(Me.Label441)
        Me.TabPage31.Controls.Add(Me.DataGridView27)
        Me.TabPage31.Controls.Add(Me.Button94)
        Me.TabPage31.Controls.Add(Me.Button93)
        Me.TabPage31.Controls.Add(Me.Button91)
        Me.TabPage31.Controls.Add(Me.Button97)
        Me.TabPage31.Controls.Add(Me.Button96)
        Me.TabPage31.Controls.Add(Me.Button95)
        Me.TabPage31.Controls.Add(Me.Button99)
        Me.TabPage31.Controls.Add(Me.Button98)
        Me.TabPage31.Controls.Add(Me.ToolStripContainer1)
        Me.TabControl6.Controls.Add(Me.TabPage31)
        Me.TabPage29.Controls.Add(Me.CheckBox64)
        Me.TabPage29.Controls.Add(Me.Panel124)
        Me.TabPage29.Controls.Add(Me.Button89)
        Me.TabPage29.Controls.Add(Me.Button88)
        Me.TabPage29.Controls.Add(Me.Label432)
        Me.Controls.Add(Me.TabControl6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.ClientSize = New System.Drawing.Size(1709, 962)
        Me.Name = "FatturePA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Fatturazione Elettronica"
        CType(Me.DataGridView27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl6.ResumeLayout(False)
        Me.TabPage28.ResumeLayout(False)
        Me.Panel115.ResumeLayout(False)
        Me.Panel115.PerformLayout()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel62.ResumeLayout(False)
        Me.Panel64.ResumeLayout(False)
        Me.Panel63.ResumeLayout(False)
        Me.Panel63.PerformLayout()
        CType(Me.DataGridView20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel23.ResumeLayout(False)
        Me.TabControl9.ResumeLayout(False)
        Me.TabPage43.ResumeLayout(False)
        Me.TabControl10.ResumeLayout(False)
        Me.TabPage49.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage14.ResumeLayout(False)
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage13.ResumeLayout(False)
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage46.ResumeLayout(False)
        Me.TabControl5.ResumeLayout(False)
        Me.TabPage24.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage25.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage34.ResumeLayout(False)
        CType(Me.DataGridView16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage35.ResumeLayout(False)
        CType(Me.DataGridView18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage44.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage15.ResumeLayout(False)
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage16.ResumeLayout(False)
        CType(Me.DataGridView8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage17.ResumeLayout(False)
        CType(Me.DataGridView9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage18.ResumeLayout(False)
        CType(Me.DataGridView10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage19.ResumeLayout(False)
        CType(Me.DataGridView11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage20.ResumeLayout(False)
        CType(Me.DataGridView12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.DataGridView19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage45.ResumeLayout(False)
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage21.ResumeLayout(False)
        CType(Me.DataGridView13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage22.ResumeLayout(False)
        CType(Me.DataGridView14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage23.ResumeLayout(False)
        CType(Me.DataGridView15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage47.ResumeLayout(False)
        CType(Me.DataGridView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage48.ResumeLayout(False)
        CType(Me.DataGridView22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel113.ResumeLayout(False)
        Me.Panel113.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        Me.Panel40.PerformLayout()
        Me.Panel41.ResumeLayout(False)
        Me.Panel41.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl8.ResumeLayout(False)
        Me.TabPage32.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel108.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.TabPage33.ResumeLayout(False)
        Me.TabPage33.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel43.ResumeLayout(False)
        Me.Panel43.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel44.ResumeLayout(False)
        Me.Panel44.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.Panel53.ResumeLayout(False)
        Me.Panel53.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        Me.Panel38.PerformLayout()
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.Panel37.ResumeLayout(False)
        Me.Panel37.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.Panel36.ResumeLayout(False)
        Me.Panel36.PerformLayout()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.Panel50.ResumeLayout(False)
        Me.Panel50.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel55.ResumeLayout(False)
        Me.Panel55.PerformLayout()
        Me.Panel49.ResumeLayout(False)
        Me.Panel49.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel48.ResumeLayout(False)
        Me.Panel48.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel39.ResumeLayout(False)
        Me.Panel39.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        Me.Panel33.PerformLayout()
        Me.Panel52.ResumeLayout(False)
        Me.Panel52.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel51.ResumeLayout(False)
        Me.Panel51.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel109.ResumeLayout(False)
        Me.Panel109.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.Panel57.ResumeLayout(False)
        Me.Panel57.PerformLayout()
        Me.Panel110.ResumeLayout(False)
        Me.Panel110.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel56.ResumeLayout(False)
        Me.Panel58.ResumeLayout(False)
        Me.Panel58.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.Panel59.ResumeLayout(False)
        Me.Panel59.PerformLayout()
        Me.Panel60.ResumeLayout(False)
        Me.Panel60.PerformLayout()
        Me.Panel111.ResumeLayout(False)
        Me.Panel111.PerformLayout()
        Me.TabPage42.ResumeLayout(False)
        Me.Panel118.ResumeLayout(False)
        Me.Panel118.PerformLayout()
        Me.Panel117.ResumeLayout(False)
        Me.Panel117.PerformLayout()
        Me.TabPage29.ResumeLayout(False)
        Me.Panel116.ResumeLayout(False)
        Me.Panel116.PerformLayout()
        Me.Panel112.ResumeLayout(False)
        Me.Panel112.PerformLayout()
        Me.Panel114.ResumeLayout(False)
        Me.Panel114.PerformLayout()
        Me.Panel61.ResumeLayout(False)
        Me.Panel61.PerformLayout()
        CType(Me.DataGridView23, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button29 As System.Windows.Forms.Button
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Button54 As System.Windows.Forms.Button
    Friend WithEvents Button55 As System.Windows.Forms.Button
    Friend WithEvents Button56 As System.Windows.Forms.Button
    Friend WithEvents Button57 As System.Windows.Forms.Button
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button59 As System.Windows.Forms.Button
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button61 As System.Windows.Forms.Button
    Friend WithEvents Button62 As System.Windows.Forms.Button
    Friend WithEvents Button63 As System.Windows.Forms.Button
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button
    Friend WithEvents Button66 As System.Windows.Forms.Button
    Friend WithEvents Button67 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox49 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox50 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox51 As System.Windows.Forms.CheckBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column28 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column29 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column30 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column31 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column33 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column34 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column35 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column36 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column37 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column38 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column39 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column40 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column41 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column42 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column44 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column45 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column46 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column47 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column48 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column49 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column51 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column52 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column53 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column54 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column55 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column56 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column60 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column61 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column67 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column68 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column69 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column70 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column71 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column72 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column73 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column74 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column75 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column76 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column77 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column78 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column79 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column80 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column81 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column82 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column83 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column84 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column85 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column86 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column87 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column88 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column89 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column90 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column91 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column92 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboBox25 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox26 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox27 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox28 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox33 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox61 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox62 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox63 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox64 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox65 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox66 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox67 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox68 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView7 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView8 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView9 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView10 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView11 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView12 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView13 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView14 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView15 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView18 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView21 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView22 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn62 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn63 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn64 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn65 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn66 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn67 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn68 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn69 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn70 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn71 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn72 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn76 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn97 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn98 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn99 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn100 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn101 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn102 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn103 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn104 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn105 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn106 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn107 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn108 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn109 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker7 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker8 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker9 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker10 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker11 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker12 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker13 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker14 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker15 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker16 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker17 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker18 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker19 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker20 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label197 As System.Windows.Forms.Label
    Friend WithEvents Label198 As System.Windows.Forms.Label
    Friend WithEvents Label199 As System.Windows.Forms.Label
    Friend WithEvents Label200 As System.Windows.Forms.Label
    Friend WithEvents Label204 As System.Windows.Forms.Label
    Friend WithEvents Label206 As System.Windows.Forms.Label
    Friend WithEvents Label207 As System.Windows.Forms.Label
    Friend WithEvents Label247 As System.Windows.Forms.Label
    Friend WithEvents Label406 As System.Windows.Forms.Label
    Friend WithEvents Label407 As System.Windows.Forms.Label
    Friend WithEvents Label408 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents Panel61 As System.Windows.Forms.Panel
    Friend WithEvents Panel109 As System.Windows.Forms.Panel
    Friend WithEvents Panel110 As System.Windows.Forms.Panel
    Friend WithEvents Panel111 As System.Windows.Forms.Panel
    Friend WithEvents Panel113 As System.Windows.Forms.Panel
    Friend WithEvents Panel114 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl4 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl5 As System.Windows.Forms.TabControl
    Friend WithEvents TabControl8 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage18 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage19 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage20 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage21 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage22 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage23 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage24 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage25 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage28 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage29 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage32 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage33 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage34 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage35 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage42 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox178 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox339 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox340 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
End Class
