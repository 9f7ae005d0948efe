Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.ServiceModel
Imports IMAPI_CDBurner
Imports System.Net.WebRequestMethods
Imports System.Security
Imports System.Net.Mail
Imports Microsoft.Office.Interop
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentMenuOpzioni()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        '
        'ScadenzarioToolStripMenuItem1
        '
        Me.ScadenzarioToolStripMenuItem1.Name = "ScadenzarioToolStripMenuItem1"
        Me.ScadenzarioToolStripMenuItem1.Size = New System.Drawing.Size(125, 31)
        Me.ScadenzarioToolStripMenuItem1.Text = "&Scadenzario"
        '
        'GiornalieroToolStripMenuItem
        '
        Me.GiornalieroToolStripMenuItem.Image = CType(resources.GetObject("GiornalieroToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GiornalieroToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GiornalieroToolStripMenuItem.Name = "GiornalieroToolStripMenuItem"
        Me.GiornalieroToolStripMenuItem.Size = New System.Drawing.Size(166, 32)
        Me.GiornalieroToolStripMenuItem.Text = "Giornaliero"
        '
        'SettimanaleToolStripMenuItem
        '
        Me.SettimanaleToolStripMenuItem.Image = CType(resources.GetObject("SettimanaleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SettimanaleToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SettimanaleToolStripMenuItem.Name = "SettimanaleToolStripMenuItem"
        Me.SettimanaleToolStripMenuItem.Size = New System.Drawing.Size(166, 32)
        Me.SettimanaleToolStripMenuItem.Text = "Settimanale"
        '
        'MensileToolStripMenuItem
        '
        Me.MensileToolStripMenuItem.Image = CType(resources.GetObject("MensileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MensileToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MensileToolStripMenuItem.Name = "MensileToolStripMenuItem"
        Me.MensileToolStripMenuItem.Size = New System.Drawing.Size(166, 32)
        Me.MensileToolStripMenuItem.Text = "Mensile"
        '
        'AnnualeToolStripMenuItem
        '
        Me.AnnualeToolStripMenuItem.Image = CType(resources.GetObject("AnnualeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnnualeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnnualeToolStripMenuItem.Name = "AnnualeToolStripMenuItem"
        Me.AnnualeToolStripMenuItem.Size = New System.Drawing.Size(166, 32)
        Me.AnnualeToolStripMenuItem.Text = "Annuale"
        '
        'ToolStripMenuItem46
        '
        Me.ToolStripMenuItem46.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem47, Me.ToolStripMenuItem48, Me.ToolStripMenuItem49, Me.ToolStripMenuItem50, Me.ElencoUtentiToolStripMenuItem, Me.ToolStripMenuItem51, Me.ToolStripMenuItem52, Me.ToolStripMenuItem53, Me.VisualOperazioniToolStripMenuItem})
        Me.ToolStripMenuItem46.Enabled = False
        Me.ToolStripMenuItem46.Image = CType(resources.GetObject("ToolStripMenuItem46.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem46.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem46.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.ToolStripMenuItem46.Size = New System.Drawing.Size(145, 31)
        Me.ToolStripMenuItem46.Text = "Account &Utente"
        '
        'ToolStripMenuItem47
        '
        Me.ToolStripMenuItem47.Image = CType(resources.GetObject("ToolStripMenuItem47.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem47.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem47.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem47.Name = "ToolStripMenuItem47"
        Me.ToolStripMenuItem47.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem47.Text = "Connetti Utente"
        '
        'ToolStripMenuItem48
        '
        Me.ToolStripMenuItem48.Image = CType(resources.GetObject("ToolStripMenuItem48.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem48.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem48.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem48.Name = "ToolStripMenuItem48"
        Me.ToolStripMenuItem48.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem48.Text = "Disconnetti Utente"
        '
        'ToolStripMenuItem49
        '
        Me.ToolStripMenuItem49.Image = CType(resources.GetObject("ToolStripMenuItem49.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem49.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem49.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem49.Name = "ToolStripMenuItem49"
        Me.ToolStripMenuItem49.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem49.Text = "Nuovo Utente"
        '
        'ToolStripMenuItem50
        '
        Me.ToolStripMenuItem50.Image = CType(resources.GetObject("ToolStripMenuItem50.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem50.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem50.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem50.Name = "ToolStripMenuItem50"
        Me.ToolStripMenuItem50.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem50.Text = "Modifica Dati Utente"
        '
        'ElencoUtentiToolStripMenuItem
        '
        Me.ElencoUtentiToolStripMenuItem.Image = CType(resources.GetObject("ElencoUtentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ElencoUtentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ElencoUtentiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ElencoUtentiToolStripMenuItem.Name = "ElencoUtentiToolStripMenuItem"
        Me.ElencoUtentiToolStripMenuItem.Size = New System.Drawing.Size(231, 32)
        Me.ElencoUtentiToolStripMenuItem.Text = "Elenco Utenti"
        '
        'ToolStripMenuItem51
        '
        Me.ToolStripMenuItem51.Image = CType(resources.GetObject("ToolStripMenuItem51.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem51.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem51.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem51.Name = "ToolStripMenuItem51"
        Me.ToolStripMenuItem51.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem51.Text = "Disattiva Utente"
        '
        'ToolStripMenuItem52
        '
        Me.ToolStripMenuItem52.Image = CType(resources.GetObject("ToolStripMenuItem52.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem52.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem52.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem52.Name = "ToolStripMenuItem52"
        Me.ToolStripMenuItem52.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem52.Text = "Riattiva Utente"
        '
        'ToolStripMenuItem53
        '
        Me.ToolStripMenuItem53.Image = CType(resources.GetObject("ToolStripMenuItem53.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem53.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem53.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.Size = New System.Drawing.Size(231, 32)
        Me.ToolStripMenuItem53.Text = "Archivio Operazioni"
        Me.ToolStripMenuItem53.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'VisualOperazioniToolStripMenuItem
        '
        Me.VisualOperazioniToolStripMenuItem.Image = CType(resources.GetObject("VisualOperazioniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VisualOperazioniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VisualOperazioniToolStripMenuItem.Name = "VisualOperazioniToolStripMenuItem"
        Me.VisualOperazioniToolStripMenuItem.Size = New System.Drawing.Size(231, 32)
        Me.VisualOperazioniToolStripMenuItem.Text = "Visual Pro Operazioni"
        '
        'DatiInterniToolStripMenuItem
        '
        Me.DatiInterniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem27, Me.ToolStripSeparator13, Me.OpsioniDiStampaToolStripMenuItem, Me.ToolStripMenuItem24, Me.ToolStripMenuItem26, Me.ToolStripMenuItem25, Me.ToolStripSeparator29, Me.StrumentiToolStripMenuItem, Me.ToolStripSeparator22, Me.DatabaseToolStripMenuItem, Me.ToolStripSeparator8, Me.ServerClientToolStripMenuItem, Me.ServerRemotoToolStripMenuItem, Me.ToolStripSeparator11, Me.AssistenzaRemotaToolStripMenuItem, Me.ToolStripSeparator15, Me.SfondoToolStripMenuItem, Me.ToolStripSeparator18, Me.AggiornamentoSoftwareToolStripMenuItem})
        Me.DatiInterniToolStripMenuItem.Enabled = False
        Me.DatiInterniToolStripMenuItem.Image = CType(resources.GetObject("DatiInterniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiInterniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiInterniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatiInterniToolStripMenuItem.Name = "DatiInterniToolStripMenuItem"
        Me.DatiInterniToolStripMenuItem.Size = New System.Drawing.Size(96, 31)
        Me.DatiInterniToolStripMenuItem.Text = "&Opzioni"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Image = CType(resources.GetObject("ToolStripMenuItem27.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem27.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem27.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(253, 32)
        Me.ToolStripMenuItem27.Text = "Dati Societari"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(250, 6)
        '
        'OpsioniDiStampaToolStripMenuItem
        '
        Me.OpsioniDiStampaToolStripMenuItem.Image = CType(resources.GetObject("OpsioniDiStampaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpsioniDiStampaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpsioniDiStampaToolStripMenuItem.Name = "OpsioniDiStampaToolStripMenuItem"
        Me.OpsioniDiStampaToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.OpsioniDiStampaToolStripMenuItem.Text = "Opzioni di Stampa"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Image = CType(resources.GetObject("ToolStripMenuItem24.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem24.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.ShowShortcutKeys = False
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(253, 32)
        Me.ToolStripMenuItem24.Text = "Opzioni di Sistema"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem31, Me.ToolStripMenuItem32, Me.ToolStripMenuItem33, Me.ToolStripMenuItem34, Me.ToolStripSeparator46, Me.OpzioniTipologieToolStripMenuItem})
        Me.ToolStripMenuItem26.Image = CType(resources.GetObject("ToolStripMenuItem26.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem26.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem26.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(253, 32)
        Me.ToolStripMenuItem26.Text = "Opzioni Documenti"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Image = CType(resources.GetObject("ToolStripMenuItem31.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem31.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem31.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem31.Text = "Misure"
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Image = CType(resources.GetObject("ToolStripMenuItem32.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem32.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem32.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem32.Text = "Tipo Pagamento"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.Image = CType(resources.GetObject("ToolStripMenuItem33.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem33.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem33.Text = "Aliquote Iva"
        '
        'ToolStripMenuItem34
        '
        Me.ToolStripMenuItem34.Image = CType(resources.GetObject("ToolStripMenuItem34.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem34.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem34.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ToolStripMenuItem34.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem34.Text = "Art Iva"
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(211, 6)
        '
        'OpzioniTipologieToolStripMenuItem
        '
        Me.OpzioniTipologieToolStripMenuItem.Image = CType(resources.GetObject("OpzioniTipologieToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpzioniTipologieToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OpzioniTipologieToolStripMenuItem.Name = "OpzioniTipologieToolStripMenuItem"
        Me.OpzioniTipologieToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.OpzioniTipologieToolStripMenuItem.Text = "Opzioni Tipologie"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Image = CType(resources.GetObject("ToolStripMenuItem25.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem25.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem25.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(253, 32)
        Me.ToolStripMenuItem25.Text = "Opzioni e-mail"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(250, 6)
        '
        'StrumentiToolStripMenuItem
        '
        Me.StrumentiToolStripMenuItem.Image = CType(resources.GetObject("StrumentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StrumentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StrumentiToolStripMenuItem.Name = "StrumentiToolStripMenuItem"
        Me.StrumentiToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.StrumentiToolStripMenuItem.Text = "Strumenti di Sistema"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(250, 6)
        '
        'DatabaseToolStripMenuItem
        '
        Me.DatabaseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EsportaToolStripMenuItem, Me.ImportaToolStripMenuItem, Me.ToolStripSeparator43, Me.SincronizzaToolStripMenuItem})
        Me.DatabaseToolStripMenuItem.Image = CType(resources.GetObject("DatabaseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatabaseToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatabaseToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatabaseToolStripMenuItem.Name = "DatabaseToolStripMenuItem"
        Me.DatabaseToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.DatabaseToolStripMenuItem.Text = "Database"
        '
        'EsportaToolStripMenuItem
        '
        Me.EsportaToolStripMenuItem.Image = CType(resources.GetObject("EsportaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EsportaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EsportaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.EsportaToolStripMenuItem.Name = "EsportaToolStripMenuItem"
        Me.EsportaToolStripMenuItem.Size = New System.Drawing.Size(162, 32)
        Me.EsportaToolStripMenuItem.Text = "Esporta"
        '
        'ImportaToolStripMenuItem
        '
        Me.ImportaToolStripMenuItem.Image = CType(resources.GetObject("ImportaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ImportaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ImportaToolStripMenuItem.Name = "ImportaToolStripMenuItem"
        Me.ImportaToolStripMenuItem.Size = New System.Drawing.Size(162, 32)
        Me.ImportaToolStripMenuItem.Text = "Importa"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(159, 6)
        '
        'SincronizzaToolStripMenuItem
        '
        Me.SincronizzaToolStripMenuItem.Image = CType(resources.GetObject("SincronizzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SincronizzaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SincronizzaToolStripMenuItem.Name = "SincronizzaToolStripMenuItem"
        Me.SincronizzaToolStripMenuItem.Size = New System.Drawing.Size(162, 32)
        Me.SincronizzaToolStripMenuItem.Text = "Sincronizza"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(250, 6)
        '
        'ServerClientToolStripMenuItem
        '
        Me.ServerClientToolStripMenuItem.Image = CType(resources.GetObject("ServerClientToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ServerClientToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ServerClientToolStripMenuItem.Name = "ServerClientToolStripMenuItem"
        Me.ServerClientToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.ServerClientToolStripMenuItem.Text = "Server / Client (LAN)"
        '
        'ServerRemotoToolStripMenuItem
        '
        Me.ServerRemotoToolStripMenuItem.Image = CType(resources.GetObject("ServerRemotoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ServerRemotoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ServerRemotoToolStripMenuItem.Name = "ServerRemotoToolStripMenuItem"
        Me.ServerRemotoToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.ServerRemotoToolStripMenuItem.Text = "Server Remoto (Internet)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(250, 6)
        '
        'AssistenzaRemotaToolStripMenuItem
        '
        Me.AssistenzaRemotaToolStripMenuItem.Image = CType(resources.GetObject("AssistenzaRemotaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AssistenzaRemotaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AssistenzaRemotaToolStripMenuItem.Name = "AssistenzaRemotaToolStripMenuItem"
        Me.AssistenzaRemotaToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.AssistenzaRemotaToolStripMenuItem.Text = "Assistenza Remota"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(250, 6)
        '
        'SfondoToolStripMenuItem
        '
        Me.SfondoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PredefinitoToolStripMenuItem, Me.PersonalizzaToolStripMenuItem})
        Me.SfondoToolStripMenuItem.Image = CType(resources.GetObject("SfondoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SfondoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SfondoToolStripMenuItem.Name = "SfondoToolStripMenuItem"
        Me.SfondoToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.SfondoToolStripMenuItem.Text = "Sfondo"
        '
        'PredefinitoToolStripMenuItem
        '
        Me.PredefinitoToolStripMenuItem.Image = CType(resources.GetObject("PredefinitoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PredefinitoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PredefinitoToolStripMenuItem.Name = "PredefinitoToolStripMenuItem"
        Me.PredefinitoToolStripMenuItem.Size = New System.Drawing.Size(197, 32)
        Me.PredefinitoToolStripMenuItem.Text = "Predefinito"
        '
        'PersonalizzaToolStripMenuItem
        '
        Me.PersonalizzaToolStripMenuItem.Image = CType(resources.GetObject("PersonalizzaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PersonalizzaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PersonalizzaToolStripMenuItem.Name = "PersonalizzaToolStripMenuItem"
        Me.PersonalizzaToolStripMenuItem.Size = New System.Drawing.Size(197, 32)
        Me.PersonalizzaToolStripMenuItem.Text = "Personalizzato..."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(250, 6)
        '
        'AggiornamentoSoftwareToolStripMenuItem
        '
        Me.AggiornamentoSoftwareToolStripMenuItem.Image = CType(resources.GetObject("AggiornamentoSoftwareToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AggiornamentoSoftwareToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AggiornamentoSoftwareToolStripMenuItem.Name = "AggiornamentoSoftwareToolStripMenuItem"
        Me.AggiornamentoSoftwareToolStripMenuItem.Size = New System.Drawing.Size(253, 32)
        Me.AggiornamentoSoftwareToolStripMenuItem.Text = "Aggiorna Software"
        '
        'ToolStripMenuItem54
        '
        Me.ToolStripMenuItem54.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem56, Me.ToolStripSeparator6, Me.PartnersToolStripMenuItem, Me.ToolStripSeparator30, Me.ToolStripMenuItem55, Me.FAQToolStripMenuItem, Me.ToolStripSeparator1, Me.CodiceEFReedomToolStripMenuItem, Me.ToolStripSeparator48, Me.ToolStripMenuItem57, Me.InserisciCodiceValiditàToolStripMenuItem, Me.AttivazioneModuliToolStripMenuItem, Me.ToolStripSeparator23, Me.ToolStripMenuItem28, Me.ToolStripSeparator35, Me.ToolStripMenuItem61})
        Me.ToolStripMenuItem54.Enabled = False
        Me.ToolStripMenuItem54.Image = CType(resources.GetObject("ToolStripMenuItem54.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem54.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem54.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem54.Name = "ToolStripMenuItem54"
        Me.ToolStripMenuItem54.Size = New System.Drawing.Size(73, 31)
        Me.ToolStripMenuItem54.Text = "I&nfo"
        '
        'ToolStripMenuItem56
        '
        Me.ToolStripMenuItem56.Image = CType(resources.GetObject("ToolStripMenuItem56.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem56.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem56.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem56.Name = "ToolStripMenuItem56"
        Me.ToolStripMenuItem56.Size = New System.Drawing.Size(250, 34)
        Me.ToolStripMenuItem56.Text = "&Informazioni su..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(247, 6)
        '
        'PartnersToolStripMenuItem
        '
        Me.PartnersToolStripMenuItem.Image = CType(resources.GetObject("PartnersToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PartnersToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PartnersToolStripMenuItem.Name = "PartnersToolStripMenuItem"
        Me.PartnersToolStripMenuItem.Size = New System.Drawing.Size(250, 34)
        Me.PartnersToolStripMenuItem.Text = "Partners di TORVALIO"
        Me.PartnersToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(247, 6)
        Me.ToolStripSeparator30.Visible = False
        '
        'ToolStripMenuItem55
        '
        Me.ToolStripMenuItem55.Image = CType(resources.GetObject("ToolStripMenuItem55.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem55.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem55.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem55.Name = "ToolStripMenuItem55"
        Me.ToolStripMenuItem55.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItem55.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem55.Size = New System.Drawing.Size(250, 34)
        Me.ToolStripMenuItem55.Text = "Manuale"
        '
        'FAQToolStripMenuItem
        '
        Me.FAQToolStripMenuItem.Image = CType(resources.GetObject("FAQToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FAQToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FAQToolStripMenuItem.Name = "FAQToolStripMenuItem"
        Me.FAQToolStripMenuItem.Size = New System.Drawing.Size(250, 34)
        Me.FAQToolStripMenuItem.Text = "F.A.Q."
        Me.FAQToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(247, 6)
        '
        'CodiceEFReedomToolStripMenuItem
        '
        Me.CodiceEFReedomToolStripMenuItem.Image = CType(resources.GetObject("CodiceEFReedomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CodiceEFReedomToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CodiceEFReedomToolStripMenuItem.Name = "CodiceEFReedomToolStripMenuItem"
        Me.CodiceEFReedomToolStripMenuItem.Size = New System.Drawing.Size(250, 34)
        Me.CodiceEFReedomToolStripMenuItem.Text = "Codice e-FReedom"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem57
        '
        Me.ToolStripMenuItem57.Image = CType(resources.GetObject("ToolStripMenuItem57.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem57.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem57.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem57.Name = "ToolStripMenuItem57"
        Me.ToolStripMenuItem57.Size = New System.Drawing.Size(250, 34)
        Me.ToolStripMenuItem57.Text = "Inserisci Codice Sblocco"
        '
        'InserisciCodiceValiditàToolStripMenuItem
        '
        Me.InserisciCodiceValiditàToolStripMenuItem.Image = CType(resources.GetObject("InserisciCodiceValiditàToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InserisciCodiceValiditàToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InserisciCodiceValiditàToolStripMenuItem.Name = "InserisciCodiceValiditàToolStripMenuItem"
        Me.InserisciCodiceValiditàToolStripMenuItem.Size = New System.Drawing.Size(250, 34)
        Me.InserisciCodiceValiditàToolStripMenuItem.Text = "Inserisci Codice Validità"
        Me.InserisciCodiceValiditàToolStripMenuItem.Visible = False
        '
        'AttivazioneModuliToolStripMenuItem
        '
        Me.AttivazioneModuliToolStripMenuItem.Image = CType(resources.GetObject("AttivazioneModuliToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AttivazioneModuliToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AttivazioneModuliToolStripMenuItem.Name = "AttivazioneModuliToolStripMenuItem"
        Me.AttivazioneModuliToolStripMenuItem.Size = New System.Drawing.Size(250, 34)
        Me.AttivazioneModuliToolStripMenuItem.Text = "Attivazione Moduli"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Image = CType(resources.GetObject("ToolStripMenuItem28.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem28.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(250, 34)
        Me.ToolStripMenuItem28.Text = "Aggiornamento Moduli"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem61
        '
        Me.ToolStripMenuItem61.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripMenuItem61.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem62, Me.ToolStripMenuItem63, Me.ToolStripMenuItem64, Me.ToolStripMenuItem65, Me.ToolStripSeparator34, Me.ToolStripMenuItem66})
        Me.ToolStripMenuItem61.Image = CType(resources.GetObject("ToolStripMenuItem61.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem61.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem61.Name = "ToolStripMenuItem61"
        Me.ToolStripMenuItem61.Size = New System.Drawing.Size(250, 34)
        Me.ToolStripMenuItem61.Text = "Regali"
        '
        'ToolStripMenuItem62
        '
        Me.ToolStripMenuItem62.Image = CType(resources.GetObject("ToolStripMenuItem62.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem62.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem62.Name = "ToolStripMenuItem62"
        Me.ToolStripMenuItem62.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem62.Text = "Regolamento"
        '
        'ToolStripMenuItem63
        '
        Me.ToolStripMenuItem63.Image = CType(resources.GetObject("ToolStripMenuItem63.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem63.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem63.Name = "ToolStripMenuItem63"
        Me.ToolStripMenuItem63.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem63.Text = "Raccolta Punti"
        '
        'ToolStripMenuItem64
        '
        Me.ToolStripMenuItem64.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ToolStripMenuItem64.Image = CType(resources.GetObject("ToolStripMenuItem64.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem64.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem64.Name = "ToolStripMenuItem64"
        Me.ToolStripMenuItem64.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem64.Text = "Premi"
        '
        'ToolStripMenuItem65
        '
        Me.ToolStripMenuItem65.Image = CType(resources.GetObject("ToolStripMenuItem65.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem65.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem65.Name = "ToolStripMenuItem65"
        Me.ToolStripMenuItem65.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem65.Text = "Ordina un Premio"
        Me.ToolStripMenuItem65.Visible = False
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(211, 6)
        '
        'ToolStripMenuItem66
        '
        Me.ToolStripMenuItem66.Image = CType(resources.GetObject("ToolStripMenuItem66.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem66.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem66.Name = "ToolStripMenuItem66"
        Me.ToolStripMenuItem66.Size = New System.Drawing.Size(214, 32)
        Me.ToolStripMenuItem66.Text = "Promozione Bonus"
        '
        'TrovaNuoviClientiToolStripMenuItem
        '
        Me.TrovaNuoviClientiToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TrovaNuoviClientiToolStripMenuItem.Image = CType(resources.GetObject("TrovaNuoviClientiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TrovaNuoviClientiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TrovaNuoviClientiToolStripMenuItem.Name = "TrovaNuoviClientiToolStripMenuItem"
        Me.TrovaNuoviClientiToolStripMenuItem.Size = New System.Drawing.Size(205, 31)
        Me.TrovaNuoviClientiToolStripMenuItem.Text = "Acquisisci &Nuovi Clienti"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.ToolStripMenuItem5.Enabled = False
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(52, 31)
        Me.ToolStripMenuItem5.Text = "&P"
        Me.ToolStripMenuItem5.Visible = False
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = CType(resources.GetObject("ToolStripMenuItem6.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem6.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem6.Text = "Nuovo preventivo"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem7.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem7.Text = "Revisione Preventivo"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = CType(resources.GetObject("ToolStripMenuItem8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem8.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem8.Text = "Cancella Preventivo"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Image = CType(resources.GetObject("ToolStripMenuItem9.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem9.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem9.Text = "Lista Preventivi"
        '
        'MagazzinoToolStripMenuItem
        '
        Me.MagazzinoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InserisciMagazzinoToolStripMenuItem, Me.ModificaMagazzinoToolStripMenuItem, Me.CancellaMagazzinoToolStripMenuItem, Me.ToolStripSeparator21, Me.InventarioMagazzinoToolStripMenuItem})
        Me.MagazzinoToolStripMenuItem.Enabled = False
        Me.MagazzinoToolStripMenuItem.Image = CType(resources.GetObject("MagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MagazzinoToolStripMenuItem.Name = "MagazzinoToolStripMenuItem"
        Me.MagazzinoToolStripMenuItem.Size = New System.Drawing.Size(67, 31)
        Me.MagazzinoToolStripMenuItem.Text = "M&a"
        Me.MagazzinoToolStripMenuItem.Visible = False
        '
        'InserisciMagazzinoToolStripMenuItem
        '
        Me.InserisciMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("InserisciMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InserisciMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InserisciMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.InserisciMagazzinoToolStripMenuItem.Name = "InserisciMagazzinoToolStripMenuItem"
        Me.InserisciMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(228, 34)
        Me.InserisciMagazzinoToolStripMenuItem.Text = "Inserisci Magazzino"
        '
        'ModificaMagazzinoToolStripMenuItem
        '
        Me.ModificaMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("ModificaMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ModificaMagazzinoToolStripMenuItem.Name = "ModificaMagazzinoToolStripMenuItem"
        Me.ModificaMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(228, 34)
        Me.ModificaMagazzinoToolStripMenuItem.Text = "Modifica Magazzino"
        '
        'CancellaMagazzinoToolStripMenuItem
        '
        Me.CancellaMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("CancellaMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancellaMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CancellaMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CancellaMagazzinoToolStripMenuItem.Name = "CancellaMagazzinoToolStripMenuItem"
        Me.CancellaMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(228, 34)
        Me.CancellaMagazzinoToolStripMenuItem.Text = "Cancella Magazzino"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(225, 6)
        '
        'InventarioMagazzinoToolStripMenuItem
        '
        Me.InventarioMagazzinoToolStripMenuItem.Image = CType(resources.GetObject("InventarioMagazzinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InventarioMagazzinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InventarioMagazzinoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.InventarioMagazzinoToolStripMenuItem.Name = "InventarioMagazzinoToolStripMenuItem"
        Me.InventarioMagazzinoToolStripMenuItem.Size = New System.Drawing.Size(228, 34)
        Me.InventarioMagazzinoToolStripMenuItem.Text = "Inventario"
        '
        'AToolStripMenuItem1
        '
        Me.AToolStripMenuItem1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AToolStripMenuItem1.Image = CType(resources.GetObject("AToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AToolStripMenuItem1.Name = "AToolStripMenuItem1"
        Me.AToolStripMenuItem1.Size = New System.Drawing.Size(35, 31)
        '
        'AToolStripMenuItem
        '
        Me.AToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AToolStripMenuItem.Image = CType(resources.GetObject("AToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AToolStripMenuItem.Name = "AToolStripMenuItem"
        Me.AToolStripMenuItem.Size = New System.Drawing.Size(38, 31)
        '
        'AToolStripMenuItem2
        '
        Me.AToolStripMenuItem2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AToolStripMenuItem2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.AToolStripMenuItem2.Image = CType(resources.GetObject("AToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.AToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AToolStripMenuItem2.Name = "AToolStripMenuItem2"
        Me.AToolStripMenuItem2.Size = New System.Drawing.Size(34, 31)
        Me.AToolStripMenuItem2.Visible = False
        '
        'ClockToolStripMenuItem
        '
        Me.ClockToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ClockToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ClockToolStripMenuItem.Image = CType(resources.GetObject("ClockToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClockToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClockToolStripMenuItem.Name = "ClockToolStripMenuItem"
        Me.ClockToolStripMenuItem.Size = New System.Drawing.Size(37, 31)
        '
        'AllarmToolStripMenuItem
        '
        Me.AllarmToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AllarmToolStripMenuItem.Image = CType(resources.GetObject("AllarmToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AllarmToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AllarmToolStripMenuItem.Name = "AllarmToolStripMenuItem"
        Me.AllarmToolStripMenuItem.Size = New System.Drawing.Size(35, 31)
        Me.AllarmToolStripMenuItem.Text = "A"
        Me.AllarmToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'RegaliToolStripMenuItem
        '
        Me.RegaliToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.RegaliToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Offerta03ToolStripMenuItem, Me.Offerta01ToolStripMenuItem, Me.Offerta02ToolStripMenuItem, Me.OrdinaUnPremioToolStripMenuItem, Me.ToolStripSeparator28, Me.PromozioneBonusToolStripMenuItem})
        Me.RegaliToolStripMenuItem.Image = CType(resources.GetObject("RegaliToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RegaliToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RegaliToolStripMenuItem.Name = "RegaliToolStripMenuItem"
        Me.RegaliToolStripMenuItem.Size = New System.Drawing.Size(86, 31)
        Me.RegaliToolStripMenuItem.Text = "R&egali"
        Me.RegaliToolStripMenuItem.Visible = False
        '
        'Offerta03ToolStripMenuItem
        '
        Me.Offerta03ToolStripMenuItem.Image = CType(resources.GetObject("Offerta03ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Offerta03ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Offerta03ToolStripMenuItem.Name = "Offerta03ToolStripMenuItem"
        Me.Offerta03ToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.Offerta03ToolStripMenuItem.Text = "Regolamento"
        '
        'Offerta01ToolStripMenuItem
        '
        Me.Offerta01ToolStripMenuItem.Image = CType(resources.GetObject("Offerta01ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Offerta01ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Offerta01ToolStripMenuItem.Name = "Offerta01ToolStripMenuItem"
        Me.Offerta01ToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.Offerta01ToolStripMenuItem.Text = "Raccolta Punti"
        '
        'Offerta02ToolStripMenuItem
        '
        Me.Offerta02ToolStripMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Offerta02ToolStripMenuItem.Image = CType(resources.GetObject("Offerta02ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Offerta02ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Offerta02ToolStripMenuItem.Name = "Offerta02ToolStripMenuItem"
        Me.Offerta02ToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.Offerta02ToolStripMenuItem.Text = "Premi"
        '
        'OrdinaUnPremioToolStripMenuItem
        '
        Me.OrdinaUnPremioToolStripMenuItem.Image = CType(resources.GetObject("OrdinaUnPremioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OrdinaUnPremioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OrdinaUnPremioToolStripMenuItem.Name = "OrdinaUnPremioToolStripMenuItem"
        Me.OrdinaUnPremioToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.OrdinaUnPremioToolStripMenuItem.Text = "Ordina un Premio"
        Me.OrdinaUnPremioToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(211, 6)
        '
        'PromozioneBonusToolStripMenuItem
        '
        Me.PromozioneBonusToolStripMenuItem.Image = CType(resources.GetObject("PromozioneBonusToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PromozioneBonusToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PromozioneBonusToolStripMenuItem.Name = "PromozioneBonusToolStripMenuItem"
        Me.PromozioneBonusToolStripMenuItem.Size = New System.Drawing.Size(214, 32)
        Me.PromozioneBonusToolStripMenuItem.Text = "Promozione Bonus"
        '
        'INetToolStripMenuItem
        '
        Me.INetToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.INetToolStripMenuItem.Image = CType(resources.GetObject("INetToolStripMenuItem.Image"), System.Drawing.Image)
        Me.INetToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.INetToolStripMenuItem.Name = "INetToolStripMenuItem"
        Me.INetToolStripMenuItem.Size = New System.Drawing.Size(73, 31)
        Me.INetToolStripMenuItem.Text = "iNet"
        Me.INetToolStripMenuItem.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(1373, 107)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(132, 22)
        Me.TextBox1.TabIndex = 11
        Me.TextBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1307, 111)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Set Priv"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1307, 143)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "N CELL"
        Me.Label2.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(1373, 139)
        Me.TextBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(132, 22)
        Me.TextBox2.TabIndex = 15
        Me.TextBox2.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1315, 175)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 17)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "N TEL"
        Me.Label3.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(1373, 171)
        Me.TextBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(132, 22)
        Me.TextBox3.TabIndex = 17
        Me.TextBox3.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.TextBox4.Location = New System.Drawing.Point(1649, 798)
        Me.TextBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(20, 15)
        Me.TextBox4.TabIndex = 19
        Me.TextBox4.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1605, 795)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(36, 28)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "K"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(57, 112)
        Me.TextBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(132, 22)
        Me.TextBox5.TabIndex = 22
        Me.TextBox5.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(53, 92)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 17)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Server"
        Me.Label4.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(404, 92)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 17)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "user"
        Me.Label5.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(408, 112)
        Me.TextBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(132, 22)
        Me.TextBox6.TabIndex = 25
        Me.TextBox6.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 18)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 17)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Fatture Plus"
        Me.Label6.Visible = False
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(108, 15)
        Me.TextBox7.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(29, 22)
        Me.TextBox7.TabIndex = 28
        Me.TextBox7.Text = "NO"
        Me.TextBox7.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(59, 231)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 17)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "STAMPANTE"
        Me.Label7.Visible = False
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(164, 228)
        Me.TextBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(128, 22)
        Me.TextBox8.TabIndex = 31
        Me.TextBox8.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1500, 303)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 17)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "BUSTA CLI"
        Me.Label8.Visible = False
        '
        'BustaCLi
        '
        Me.BustaCLi.Location = New System.Drawing.Point(1591, 299)
        Me.BustaCLi.Margin = New System.Windows.Forms.Padding(4)
        Me.BustaCLi.Name = "BustaCLi"
        Me.BustaCLi.Size = New System.Drawing.Size(63, 22)
        Me.BustaCLi.TabIndex = 34
        Me.BustaCLi.Text = "Menu"
        Me.BustaCLi.Visible = False
        '
    End Sub

End Class
