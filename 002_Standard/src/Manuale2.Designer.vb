<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Manuale2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Manuale2))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Introduzione")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Dati Societari")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuovo Cliente")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Cliente")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Elimina Cliente")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anagrafica Clienti", New System.Windows.Forms.TreeNode() {TreeNode3, TreeNode4, TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuovo Fornitore")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Fornitore")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Elimina Fornitore")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anagrafica Fornitori", New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8, TreeNode9})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuovo Dipendente")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Dipendente")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Elimina Dipendente")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anagrafica Dipendenti", New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode12, TreeNode13})
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuovo Rappresentante")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Rappresentante")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Elimina Rappresentante")
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anagrafica Rappresentanti", New System.Windows.Forms.TreeNode() {TreeNode15, TreeNode16, TreeNode17})
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Situazione Buste")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anagrafica Tessere")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gestione Tessere")
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Impostazioni")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tessere Fidelity", New System.Windows.Forms.TreeNode() {TreeNode20, TreeNode21, TreeNode22})
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Rubrica Telefonica")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Invio E-Mail")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Invio SMS")
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Calendario")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Exit")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Anagrafiche", New System.Windows.Forms.TreeNode() {TreeNode2, TreeNode6, TreeNode10, TreeNode14, TreeNode18, TreeNode19, TreeNode23, TreeNode24, TreeNode25, TreeNode26, TreeNode27, TreeNode28})
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Carico Semplice")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Carico con Fattura")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Carico Merce", New System.Windows.Forms.TreeNode() {TreeNode30, TreeNode31})
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Merce")
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Scarico Merce")
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Elimina Merce")
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Spostamento Merce")
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ricerca Merce")
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Seleziona Rete")
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cerca nella Rete")
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sincronizza Rete")
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ricerca Merce OnLine", New System.Windows.Forms.TreeNode() {TreeNode38, TreeNode39, TreeNode40})
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vendita")
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Situazioni Vendite")
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Storico ""Lista Vendite""")
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Storico Merce")
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Coda di Stampa Bar Code")
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Statistiche Merce")
        Dim TreeNode48 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Marketing & Statistiche")
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gestione Offerte")
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Gestione  Volantini")
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Volantini Promozionali", New System.Windows.Forms.TreeNode() {TreeNode49, TreeNode50})
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Aggiorna  Listini")
        Dim TreeNode53 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sfoglia Listini")
        Dim TreeNode54 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Merce", New System.Windows.Forms.TreeNode() {TreeNode32, TreeNode33, TreeNode34, TreeNode35, TreeNode36, TreeNode37, TreeNode41, TreeNode42, TreeNode43, TreeNode44, TreeNode45, TreeNode46, TreeNode47, TreeNode48, TreeNode51, TreeNode52, TreeNode53})
        Dim TreeNode55 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Inserisci Magazzino")
        Dim TreeNode56 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Magazzino")
        Dim TreeNode57 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella Magazzino")
        Dim TreeNode58 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Inventario")
        Dim TreeNode59 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Magazzino", New System.Windows.Forms.TreeNode() {TreeNode55, TreeNode56, TreeNode57, TreeNode58})
        Dim TreeNode60 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Merce e Magazzini", New System.Windows.Forms.TreeNode() {TreeNode54, TreeNode59})
        Dim TreeNode61 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuova Ordinazione")
        Dim TreeNode62 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Revisione Ordinazione")
        Dim TreeNode63 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella Ordinazione")
        Dim TreeNode64 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista Ordinazioni")
        Dim TreeNode65 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Merce Ordinata")
        Dim TreeNode66 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ordinazioni", New System.Windows.Forms.TreeNode() {TreeNode61, TreeNode62, TreeNode63, TreeNode64, TreeNode65})
        Dim TreeNode67 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuovo Preventivo")
        Dim TreeNode68 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Revisione Preventivo")
        Dim TreeNode69 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella Preventivo")
        Dim TreeNode70 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista Preventivi")
        Dim TreeNode71 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Preventivi", New System.Windows.Forms.TreeNode() {TreeNode67, TreeNode68, TreeNode69, TreeNode70})
        Dim TreeNode72 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ordinazioni e Preventivi", New System.Windows.Forms.TreeNode() {TreeNode66, TreeNode71})
        Dim TreeNode73 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Emetti Fattura")
        Dim TreeNode74 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Fattura")
        Dim TreeNode75 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella Fattura")
        Dim TreeNode76 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista  Fatture")
        Dim TreeNode77 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fatture Emesse", New System.Windows.Forms.TreeNode() {TreeNode73, TreeNode74, TreeNode75, TreeNode76})
        Dim TreeNode78 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fatture Elettroniche")
        Dim TreeNode79 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Registra Fattura")
        Dim TreeNode80 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Fattura")
        Dim TreeNode81 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella Fattura")
        Dim TreeNode82 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista Fatture")
        Dim TreeNode83 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fatture Ricevute", New System.Windows.Forms.TreeNode() {TreeNode79, TreeNode80, TreeNode81, TreeNode82})
        Dim TreeNode84 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fatture", New System.Windows.Forms.TreeNode() {TreeNode77, TreeNode78, TreeNode83})
        Dim TreeNode85 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Emetti Ricevuta Fiscale")
        Dim TreeNode86 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Ricevuta Fiscale")
        Dim TreeNode87 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella Ricevuta Fiscale")
        Dim TreeNode88 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista Ricevute Fiscali")
        Dim TreeNode89 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ricevute Fiscali", New System.Windows.Forms.TreeNode() {TreeNode85, TreeNode86, TreeNode87, TreeNode88})
        Dim TreeNode90 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Emetti DDT")
        Dim TreeNode91 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica DDT")
        Dim TreeNode92 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cancella DDT")
        Dim TreeNode93 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista DDT")
        Dim TreeNode94 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DDT", New System.Windows.Forms.TreeNode() {TreeNode90, TreeNode91, TreeNode92, TreeNode93})
        Dim TreeNode95 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Numerazioni/Date")
        Dim TreeNode96 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Prima Nota")
        Dim TreeNode97 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Contabilità", New System.Windows.Forms.TreeNode() {TreeNode84, TreeNode89, TreeNode94, TreeNode95, TreeNode96})
        Dim TreeNode98 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Scadenzario")
        Dim TreeNode99 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Connetti Utente")
        Dim TreeNode100 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Disconnetti Utente")
        Dim TreeNode101 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nuovo Utente")
        Dim TreeNode102 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Modifica Dati Utente")
        Dim TreeNode103 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Elenco Utenti")
        Dim TreeNode104 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Disattiva Utente")
        Dim TreeNode105 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Riattiva Utente")
        Dim TreeNode106 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Archivio Operazioni")
        Dim TreeNode107 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Account Utienti", New System.Windows.Forms.TreeNode() {TreeNode99, TreeNode100, TreeNode101, TreeNode102, TreeNode103, TreeNode104, TreeNode105, TreeNode106})
        Dim TreeNode108 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Opzioni di Stampa")
        Dim TreeNode109 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Dati Societari")
        Dim TreeNode110 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Misure")
        Dim TreeNode111 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Tipo Pagamento")
        Dim TreeNode112 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Aliquote IVA")
        Dim TreeNode113 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Art IVA")
        Dim TreeNode114 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Opzioni Documenti", New System.Windows.Forms.TreeNode() {TreeNode110, TreeNode111, TreeNode112, TreeNode113})
        Dim TreeNode115 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Opzioni e-mail")
        Dim TreeNode116 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Opzioni di Sistema")
        Dim TreeNode117 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Esporta")
        Dim TreeNode118 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Importa")
        Dim TreeNode119 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Database", New System.Windows.Forms.TreeNode() {TreeNode117, TreeNode118})
        Dim TreeNode120 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Server / Client (LAN)")
        Dim TreeNode121 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Server Remoto (Internet)")
        Dim TreeNode122 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Assistenza Remota")
        Dim TreeNode123 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Predefinito")
        Dim TreeNode124 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Personalizzato...")
        Dim TreeNode125 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sfondo", New System.Windows.Forms.TreeNode() {TreeNode123, TreeNode124})
        Dim TreeNode126 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Aggiorna Software")
        Dim TreeNode127 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Opzioni", New System.Windows.Forms.TreeNode() {TreeNode108, TreeNode109, TreeNode114, TreeNode115, TreeNode116, TreeNode119, TreeNode120, TreeNode121, TreeNode122, TreeNode125, TreeNode126})
        Dim TreeNode128 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Informazioni su...")
        Dim TreeNode129 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Manuale")
        Dim TreeNode130 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Inserisci Codice Sblocco")
        Dim TreeNode131 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Attivazione Moduli")
        Dim TreeNode132 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Aggiornamento Moduli")
        Dim TreeNode133 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Info", New System.Windows.Forms.TreeNode() {TreeNode128, TreeNode129, TreeNode130, TreeNode131, TreeNode132})
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(1137, 524)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(400, 400)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Location = New System.Drawing.Point(1108, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(211, 74)
        Me.Panel1.TabIndex = 9
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.Location = New System.Drawing.Point(106, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 64)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Stop"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(97, 64)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Play"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(416, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(686, 912)
        Me.TextBox1.TabIndex = 8
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(1137, 102)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(400, 400)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'TreeView1
        '
        Me.TreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TreeView1.Indent = 40
        Me.TreeView1.ItemHeight = 28
        Me.TreeView1.Location = New System.Drawing.Point(12, 12)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "Nodo2"
        TreeNode1.Text = "Introduzione"
        TreeNode2.Name = "Nodo0"
        TreeNode2.Text = "Dati Societari"
        TreeNode3.Name = "Nodo28"
        TreeNode3.Text = "Nuovo Cliente"
        TreeNode4.Name = "Nodo29"
        TreeNode4.Text = "Modifica Cliente"
        TreeNode5.Name = "Nodo30"
        TreeNode5.Text = "Elimina Cliente"
        TreeNode6.Name = "Nodo14"
        TreeNode6.Text = "Anagrafica Clienti"
        TreeNode7.Name = "Nodo31"
        TreeNode7.Text = "Nuovo Fornitore"
        TreeNode8.Name = "Nodo32"
        TreeNode8.Text = "Modifica Fornitore"
        TreeNode9.Name = "Nodo33"
        TreeNode9.Text = "Elimina Fornitore"
        TreeNode10.Name = "Nodo20"
        TreeNode10.Text = "Anagrafica Fornitori"
        TreeNode11.Name = "Nodo34"
        TreeNode11.Text = "Nuovo Dipendente"
        TreeNode12.Name = "Nodo35"
        TreeNode12.Text = "Modifica Dipendente"
        TreeNode13.Name = "Nodo36"
        TreeNode13.Text = "Elimina Dipendente"
        TreeNode14.Name = "Nodo22"
        TreeNode14.Text = "Anagrafica Dipendenti"
        TreeNode15.Name = "Nodo37"
        TreeNode15.Text = "Nuovo Rappresentante"
        TreeNode16.Name = "Nodo38"
        TreeNode16.Text = "Modifica Rappresentante"
        TreeNode17.Name = "Nodo39"
        TreeNode17.Text = "Elimina Rappresentante"
        TreeNode18.Name = "Nodo23"
        TreeNode18.Text = "Anagrafica Rappresentanti"
        TreeNode19.Name = "Nodo24"
        TreeNode19.Text = "Situazione Buste"
        TreeNode20.Name = "Nodo40"
        TreeNode20.Text = "Anagrafica Tessere"
        TreeNode21.Name = "Nodo41"
        TreeNode21.Text = "Gestione Tessere"
        TreeNode22.Name = "Nodo42"
        TreeNode22.Text = "Impostazioni"
        TreeNode23.Name = "Nodo25"
        TreeNode23.Text = "Tessere Fidelity"
        TreeNode24.Name = "Nodo27"
        TreeNode24.Text = "Rubrica Telefonica"
        TreeNode25.Name = "Nodo43"
        TreeNode25.Text = "Invio E-Mail"
        TreeNode26.Name = "Nodo44"
        TreeNode26.Text = "Invio SMS"
        TreeNode27.Name = "Nodo45"
        TreeNode27.Text = "Calendario"
        TreeNode28.Name = "Nodo46"
        TreeNode28.Text = "Exit"
        TreeNode29.Name = "Nodo0"
        TreeNode29.Text = "Anagrafiche"
        TreeNode30.Name = "Nodo48"
        TreeNode30.Text = "Carico Semplice"
        TreeNode31.Name = "Nodo49"
        TreeNode31.Text = "Carico con Fattura"
        TreeNode32.Name = "Nodo47"
        TreeNode32.Text = "Carico Merce"
        TreeNode33.Name = "Nodo50"
        TreeNode33.Text = "Modifica Merce"
        TreeNode34.Name = "Nodo51"
        TreeNode34.Text = "Scarico Merce"
        TreeNode35.Name = "Nodo52"
        TreeNode35.Text = "Elimina Merce"
        TreeNode36.Name = "Nodo53"
        TreeNode36.Text = "Spostamento Merce"
        TreeNode37.Name = "Nodo54"
        TreeNode37.Text = "Ricerca Merce"
        TreeNode38.Name = "Nodo1"
        TreeNode38.Text = "Seleziona Rete"
        TreeNode39.Name = "Nodo2"
        TreeNode39.Text = "Cerca nella Rete"
        TreeNode40.Name = "Nodo3"
        TreeNode40.Text = "Sincronizza Rete"
        TreeNode41.Name = "Nodo0"
        TreeNode41.Text = "Ricerca Merce OnLine"
        TreeNode42.Name = "Nodo4"
        TreeNode42.Text = "Vendita"
        TreeNode43.Name = "Nodo5"
        TreeNode43.Text = "Situazioni Vendite"
        TreeNode44.Name = "Nodo6"
        TreeNode44.Text = "Storico ""Lista Vendite"""
        TreeNode45.Name = "Nodo7"
        TreeNode45.Text = "Storico Merce"
        TreeNode46.Name = "Nodo8"
        TreeNode46.Text = "Coda di Stampa Bar Code"
        TreeNode47.Name = "Nodo9"
        TreeNode47.Text = "Statistiche Merce"
        TreeNode48.Name = "Nodo10"
        TreeNode48.Text = "Marketing & Statistiche"
        TreeNode49.Name = "Nodo12"
        TreeNode49.Text = "Gestione Offerte"
        TreeNode50.Name = "Nodo13"
        TreeNode50.Text = "Gestione  Volantini"
        TreeNode51.Name = "Nodo11"
        TreeNode51.Text = "Volantini Promozionali"
        TreeNode52.Name = "Nodo14"
        TreeNode52.Text = "Aggiorna  Listini"
        TreeNode53.Name = "Nodo15"
        TreeNode53.Text = "Sfoglia Listini"
        TreeNode54.Name = "Nodo7"
        TreeNode54.Text = "Merce"
        TreeNode55.Name = "Nodo16"
        TreeNode55.Text = "Inserisci Magazzino"
        TreeNode56.Name = "Nodo17"
        TreeNode56.Text = "Modifica Magazzino"
        TreeNode57.Name = "Nodo18"
        TreeNode57.Text = "Cancella Magazzino"
        TreeNode58.Name = "Nodo19"
        TreeNode58.Text = "Inventario"
        TreeNode59.Name = "Nodo5"
        TreeNode59.Text = "Magazzino"
        TreeNode60.Name = "Nodo1"
        TreeNode60.Text = "Merce e Magazzini"
        TreeNode61.Name = "Nodo20"
        TreeNode61.Text = "Nuova Ordinazione"
        TreeNode62.Name = "Nodo21"
        TreeNode62.Text = "Revisione Ordinazione"
        TreeNode63.Name = "Nodo22"
        TreeNode63.Text = "Cancella Ordinazione"
        TreeNode64.Name = "Nodo23"
        TreeNode64.Text = "Lista Ordinazioni"
        TreeNode65.Name = "Nodo24"
        TreeNode65.Text = "Merce Ordinata"
        TreeNode66.Name = "Nodo8"
        TreeNode66.Text = "Ordinazioni"
        TreeNode67.Name = "Nodo25"
        TreeNode67.Text = "Nuovo Preventivo"
        TreeNode68.Name = "Nodo26"
        TreeNode68.Text = "Revisione Preventivo"
        TreeNode69.Name = "Nodo27"
        TreeNode69.Text = "Cancella Preventivo"
        TreeNode70.Name = "Nodo28"
        TreeNode70.Text = "Lista Preventivi"
        TreeNode71.Name = "Nodo9"
        TreeNode71.Text = "Preventivi"
        TreeNode72.Name = "Nodo6"
        TreeNode72.Text = "Ordinazioni e Preventivi"
        TreeNode73.Name = "Nodo37"
        TreeNode73.Text = "Emetti Fattura"
        TreeNode74.Name = "Nodo38"
        TreeNode74.Text = "Modifica Fattura"
        TreeNode75.Name = "Nodo39"
        TreeNode75.Text = "Cancella Fattura"
        TreeNode76.Name = "Nodo40"
        TreeNode76.Text = "Lista  Fatture"
        TreeNode77.Name = "Nodo30"
        TreeNode77.Text = "Fatture Emesse"
        TreeNode78.Name = "Nodo31"
        TreeNode78.Text = "Fatture Elettroniche"
        TreeNode79.Name = "Nodo41"
        TreeNode79.Text = "Registra Fattura"
        TreeNode80.Name = "Nodo42"
        TreeNode80.Text = "Modifica Fattura"
        TreeNode81.Name = "Nodo43"
        TreeNode81.Text = "Cancella Fattura"
        TreeNode82.Name = "Nodo44"
        TreeNode82.Text = "Lista Fatture"
        TreeNode83.Name = "Nodo32"
        TreeNode83.Text = "Fatture Ricevute"
        TreeNode84.Name = "Nodo29"
        TreeNode84.Text = "Fatture"
        TreeNode85.Name = "Nodo45"
        TreeNode85.Text = "Emetti Ricevuta Fiscale"
        TreeNode86.Name = "Nodo46"
        TreeNode86.Text = "Modifica Ricevuta Fiscale"
        TreeNode87.Name = "Nodo47"
        TreeNode87.Text = "Cancella Ricevuta Fiscale"
        TreeNode88.Name = "Nodo48"
        TreeNode88.Text = "Lista Ricevute Fiscali"
        TreeNode89.Name = "Nodo33"
        TreeNode89.Text = "Ricevute Fiscali"
        TreeNode90.Name = "Nodo49"
        TreeNode90.Text = "Emetti DDT"
        TreeNode91.Name = "Nodo50"
        TreeNode91.Text = "Modifica DDT"
        TreeNode92.Name = "Nodo51"
        TreeNode92.Text = "Cancella DDT"
        TreeNode93.Name = "Nodo52"
        TreeNode93.Text = "Lista DDT"
        TreeNode94.Name = "Nodo34"
        TreeNode94.Text = "DDT"
        TreeNode95.Name = "Nodo35"
        TreeNode95.Text = "Numerazioni/Date"
        TreeNode96.Name = "Nodo36"
        TreeNode96.Text = "Prima Nota"
        TreeNode97.Name = "Nodo11"
        TreeNode97.Text = "Contabilità"
        TreeNode98.Name = "Nodo10"
        TreeNode98.Text = "Scadenzario"
        TreeNode99.Name = "Nodo53"
        TreeNode99.Text = "Connetti Utente"
        TreeNode100.Name = "Nodo54"
        TreeNode100.Text = "Disconnetti Utente"
        TreeNode101.Name = "Nodo55"
        TreeNode101.Text = "Nuovo Utente"
        TreeNode102.Name = "Nodo56"
        TreeNode102.Text = "Modifica Dati Utente"
        TreeNode103.Name = "Nodo57"
        TreeNode103.Text = "Elenco Utenti"
        TreeNode104.Name = "Nodo58"
        TreeNode104.Text = "Disattiva Utente"
        TreeNode105.Name = "Nodo59"
        TreeNode105.Text = "Riattiva Utente"
        TreeNode106.Name = "Nodo60"
        TreeNode106.Text = "Archivio Operazioni"
        TreeNode107.Name = "Nodo4"
        TreeNode107.Text = "Account Utienti"
        TreeNode108.Name = "Nodo61"
        TreeNode108.Text = "Opzioni di Stampa"
        TreeNode109.Name = "Nodo62"
        TreeNode109.Text = "Dati Societari"
        TreeNode110.Name = "Nodo72"
        TreeNode110.Text = "Misure"
        TreeNode111.Name = "Nodo73"
        TreeNode111.Text = "Tipo Pagamento"
        TreeNode112.Name = "Nodo74"
        TreeNode112.Text = "Aliquote IVA"
        TreeNode113.Name = "Nodo75"
        TreeNode113.Text = "Art IVA"
        TreeNode114.Name = "Nodo63"
        TreeNode114.Text = "Opzioni Documenti"
        TreeNode115.Name = "Nodo64"
        TreeNode115.Text = "Opzioni e-mail"
        TreeNode116.Name = "Nodo65"
        TreeNode116.Text = "Opzioni di Sistema"
        TreeNode117.Name = "Nodo76"
        TreeNode117.Text = "Esporta"
        TreeNode118.Name = "Nodo77"
        TreeNode118.Text = "Importa"
        TreeNode119.Name = "Nodo66"
        TreeNode119.Text = "Database"
        TreeNode120.Name = "Nodo67"
        TreeNode120.Text = "Server / Client (LAN)"
        TreeNode121.Name = "Nodo68"
        TreeNode121.Text = "Server Remoto (Internet)"
        TreeNode122.Name = "Nodo69"
        TreeNode122.Text = "Assistenza Remota"
        TreeNode123.Name = "Nodo78"
        TreeNode123.Text = "Predefinito"
        TreeNode124.Name = "Nodo79"
        TreeNode124.Text = "Personalizzato..."
        TreeNode125.Name = "Nodo70"
        TreeNode125.Text = "Sfondo"
        TreeNode126.Name = "Nodo71"
        TreeNode126.Text = "Aggiorna Software"
        TreeNode127.Name = "Nodo12"
        TreeNode127.Text = "Opzioni"
        TreeNode128.Name = "Nodo80"
        TreeNode128.Text = "Informazioni su..."
        TreeNode129.Name = "Nodo81"
        TreeNode129.Text = "Manuale"
        TreeNode130.Name = "Nodo82"
        TreeNode130.Text = "Inserisci Codice Sblocco"
        TreeNode131.Name = "Nodo83"
        TreeNode131.Text = "Attivazione Moduli"
        TreeNode132.Name = "Nodo84"
        TreeNode132.Text = "Aggiornamento Moduli"
        TreeNode133.Name = "Nodo13"
        TreeNode133.Text = "Info"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode29, TreeNode60, TreeNode72, TreeNode97, TreeNode98, TreeNode107, TreeNode127, TreeNode133})
        Me.TreeView1.Size = New System.Drawing.Size(398, 912)
        Me.TreeView1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Location = New System.Drawing.Point(1325, 12)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(232, 74)
        Me.Panel2.TabIndex = 11
        '
        'Button3
        '
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Blue
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Location = New System.Drawing.Point(3, 3)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(222, 64)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Aggiorna" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Argomento"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Manuale2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(1569, 936)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TreeView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Manuale2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Manuale"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
