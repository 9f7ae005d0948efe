' Declares the synchronization window and its state. A Jet OLE DB connection to a local Access
' file and two MySQL connections are all built from settings on the Principale form when this form
' is created. Field initializers also copy two text settings and five record counts, then size
' five ID arrays from those counts, all before InitializeComponent runs. The layout places a start
' button above sixteen progress bars, each beside a caption label, and adds four BackgroundWorker
' components. WinINet's InternetGetConnectedState is imported to check the connection, and a
' WebClient is created with the form.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SincronizzaAOL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run when the form is constructed, so Principale must already hold the
    ''' database path and the MySQL settings; later edits there do not reach these connections.
    ''' </summary>
    Private objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Convert Zero Datetime=True returns zero MySQL dates as DateTime.MinValue instead of throwing
    ''' when they are read.
    ''' </summary>
    Private objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;Convert Zero Datetime=True")
    ''' <summary>
    ''' Uses the same connection string as objConnection2, but as a separate object it can be
    ''' opened, used and closed independently of objConnection2.
    ''' </summary>
    Private objConnection3 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;Convert Zero Datetime=True")

    Dim StatoInternet As Integer
    Dim Connessione As Boolean

    ''' <summary>
    ''' Copied once at construction, like the connection strings.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text
    Dim NomeLocale As String = Principale.TextBoxLocal.Text
    ''' <summary>
    ''' These counts are taken once, at construction and before InitializeComponent; rows added
    ''' afterwards are not covered by the arrays sized from them. CInt throws if a count cannot be
    ''' converted.
    ''' </summary>
    Dim NUMEROCLI As Integer = CInt(numeroclienti())
    ''' <summary>
    ''' Field initializers run in declaration order, so these count functions run after the three
    ''' connection objects above already exist, and before the arrays below are sized.
    ''' </summary>
    Dim NUMEROMONT As Integer = CInt(numeromontature())
    Dim NUMEROOCCHILI As Integer = CInt(numeroocchiali())
    Dim NUMEROLDX As Integer = CInt(numerolenteDX())
    Dim NUMEROLSX As Integer = CInt(numerolenteSX())

    ''' <summary>
    ''' VB bounds are inclusive, so each array has (count + 1) x 3 cells, for example 10 customers
    ''' give rows 0..10 and columns 0..2.
    ''' </summary>
    Dim IDCliente(NUMEROCLI, 2) As Integer
    ''' <summary>
    ''' A count of 0 still gives row 0, so an array has 3 cells. A negative count from CInt would
    ''' give an array with no rows.
    ''' </summary>
    Dim IDMontature(NUMEROMONT, 2) As Integer
    Dim IDOcchiali(NUMEROOCCHILI, 2) As Integer
    Dim IDLENTEDX(NUMEROLDX, 2) As Integer
    Dim IDLENTESX(NUMEROLSX, 2) As Integer

    Dim avvio As Integer = 0

    ''' <summary>
    ''' This is the only Public state field, so code outside this form can read or set it.
    ''' </summary>
    Public ValorePR2 As Integer = 0

    Dim IDNewCli As Integer = 0

    ''' <summary>
    ''' Fixed at 2 x 3 cells, with indices 0..1 and 0..2.
    ''' </summary>
    Dim IDClienteTemp(1, 2) As Integer
    Dim IDMontatureTemp(1, 2) As Integer
    Dim IDOcchialiTemp(1, 2) As Integer
    Dim IDLENTEDXtemp(1, 2) As Integer
    Dim IDLENTESXtemp(1, 2) As Integer

    Dim IDdelCLI As Integer = 0
    Dim IDdelMON As Integer = 0
    Dim IDdelOCC As Integer = 0

    ''' <summary>
    ''' A field initializer creates this with the form, unlike the designer controls, which
    ''' InitializeComponent creates. WithEvents lets Handles clauses attach to its events.
    ''' </summary>
    Friend WithEvents TCP00 As New System.Net.WebClient

    ''' <summary>
    ''' Returns True when WinINet reports a connection; Description receives the connection flags
    ''' and ReservedValue must be 0.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")> _
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Field initializers, including the record counts and connection objects, have already run
    ''' when this body starts. So InitializeComponent runs with them already set.
    ''' </summary>
    Public Sub New()

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if disposing the components throws.
        Try
            ' InitializeComponent here never assigns components, so the check keeps Dispose from
            ' being called on Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposal also disposes the child controls added to Controls in
            ' InitializeComponent.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SincronizzaAOL))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ProgressBar5 = New System.Windows.Forms.ProgressBar()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ProgressBar6 = New System.Windows.Forms.ProgressBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ProgressBar8 = New System.Windows.Forms.ProgressBar()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ProgressBar9 = New System.Windows.Forms.ProgressBar()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ProgressBar10 = New System.Windows.Forms.ProgressBar()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ProgressBar11 = New System.Windows.Forms.ProgressBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ProgressBar12 = New System.Windows.Forms.ProgressBar()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ProgressBar13 = New System.Windows.Forms.ProgressBar()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ProgressBar14 = New System.Windows.Forms.ProgressBar()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ProgressBar15 = New System.Windows.Forms.ProgressBar()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ProgressBar16 = New System.Windows.Forms.ProgressBar()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(127, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(340, 46)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Sincronizzazione"
        '
        'BackgroundWorker1
        '
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(44, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Controllo Database"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(179, 126)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar1.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(236, 58)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(117, 51)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Avvio"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(179, 155)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar2.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(77, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Reset Tabelle"
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(179, 184)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar3.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(68, 188)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Dati Anagrafica"
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(179, 242)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(131, 23)
        Me.ProgressBar4.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(61, 246)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Scheda 21 Punti"
        '
        'ProgressBar5
        '
        Me.ProgressBar5.Location = New System.Drawing.Point(388, 242)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(140, 23)
        Me.ProgressBar5.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(328, 246)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 17)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Privacy"
        '
        'ProgressBar6
        '
        Me.ProgressBar6.Location = New System.Drawing.Point(179, 271)
        Me.ProgressBar6.Name = "ProgressBar6"
        Me.ProgressBar6.Size = New System.Drawing.Size(212, 23)
        Me.ProgressBar6.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(139, 277)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 17)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "LAC"
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(455, 271)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(73, 23)
        Me.ProgressBar7.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(404, 277)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 17)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Prove"
        '
        'ProgressBar8
        '
        Me.ProgressBar8.Location = New System.Drawing.Point(179, 213)
        Me.ProgressBar8.Name = "ProgressBar8"
        Me.ProgressBar8.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar8.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(131, 217)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 17)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Visite"
        '
        'ProgressBar9
        '
        Me.ProgressBar9.Location = New System.Drawing.Point(179, 300)
        Me.ProgressBar9.Name = "ProgressBar9"
        Me.ProgressBar9.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar9.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(101, 306)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 17)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Montature"
        '
        'ProgressBar10
        '
        Me.ProgressBar10.Location = New System.Drawing.Point(179, 329)
        Me.ProgressBar10.Name = "ProgressBar10"
        Me.ProgressBar10.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar10.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(115, 335)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 17)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Occhiali"
        '
        'ProgressBar11
        '
        Me.ProgressBar11.Location = New System.Drawing.Point(179, 358)
        Me.ProgressBar11.Name = "ProgressBar11"
        Me.ProgressBar11.Size = New System.Drawing.Size(135, 23)
        Me.ProgressBar11.TabIndex = 24
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(106, 364)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 17)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Lente DX"
        '
        'ProgressBar12
        '
        Me.ProgressBar12.Location = New System.Drawing.Point(393, 358)
        Me.ProgressBar12.Name = "ProgressBar12"
        Me.ProgressBar12.Size = New System.Drawing.Size(135, 23)
        Me.ProgressBar12.TabIndex = 26
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(321, 364)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 17)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Lente SX"
        '
        'ProgressBar13
        '
        Me.ProgressBar13.Location = New System.Drawing.Point(179, 387)
        Me.ProgressBar13.Name = "ProgressBar13"
        Me.ProgressBar13.Size = New System.Drawing.Size(98, 23)
        Me.ProgressBar13.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(104, 393)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 17)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Dett Mont"
        '
        'ProgressBar14
        '
        Me.ProgressBar14.Location = New System.Drawing.Point(323, 387)
        Me.ProgressBar14.Name = "ProgressBar14"
        Me.ProgressBar14.Size = New System.Drawing.Size(80, 23)
        Me.ProgressBar14.TabIndex = 30
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(283, 393)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 17)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "L dx"
        '
        'ProgressBar15
        '
        Me.ProgressBar15.Location = New System.Drawing.Point(448, 387)
        Me.ProgressBar15.Name = "ProgressBar15"
        Me.ProgressBar15.Size = New System.Drawing.Size(80, 23)
        Me.ProgressBar15.TabIndex = 32
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(409, 393)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 17)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "L sx"
        '
        'ProgressBar16
        '
        Me.ProgressBar16.Location = New System.Drawing.Point(179, 416)
        Me.ProgressBar16.Name = "ProgressBar16"
        Me.ProgressBar16.Size = New System.Drawing.Size(349, 23)
        Me.ProgressBar16.TabIndex = 34
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(65, 422)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(108, 17)
        Me.Label17.TabIndex = 33
        Me.Label17.Text = "Tessere Fidelity"
        '
        'BackgroundWorker2
        '
        '
        'BackgroundWorker3
        '
        '
        'BackgroundWorker4
        '
        '
        'SincronizzaAOL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ClientSize = New System.Drawing.Size(576, 472)
        Me.Controls.Add(Me.ProgressBar16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.ProgressBar15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.ProgressBar14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.ProgressBar13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ProgressBar12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.ProgressBar11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ProgressBar10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ProgressBar9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ProgressBar8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ProgressBar7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ProgressBar6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ProgressBar5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ProgressBar4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ProgressBar3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SincronizzaAOL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Sincronizza Anagrafica On Line"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' BackgroundWorker1 to BackgroundWorker4 are declared WithEvents so handlers can attach
    ''' through Handles clauses. InitializeComponent leaves WorkerReportsProgress and
    ''' WorkerSupportsCancellation at their False defaults.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' InitializeComponent gives ProgressBar1 to ProgressBar16 no range, so they keep Minimum 0 and
    ''' Maximum 100. Setting Value outside 0 to 100 throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Button1 is the only button on the form, captioned "Avvio" and placed above the progress
    ''' rows.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar3 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar4 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar5 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar6 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar7 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar8 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar9 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar10 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar11 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar12 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar13 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar14 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar15 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar16 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
End Class
