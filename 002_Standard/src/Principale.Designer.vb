Partial Class Principale
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ClientiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiFatturazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClientiToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaFornitoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaDipendentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaRappresentatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem67 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem68 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaNellaReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SincronizzaAnagraficaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.SituazioneBusteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnagraficaTessereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpostazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.RubricaTelefonicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScadenzarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InviaEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalendarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OculistaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem69 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnagraficaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatturazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem70 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem71 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemecommerceTemp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorecommrceTemp = New System.Windows.Forms.ToolStripSeparator()
        Me.CaricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaricoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpostamentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RicercaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerificaInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.RiceraOnLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InventarioCompletoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CercaNellaReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SincronizzaReteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.CarioPerRemotoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StoricoVenditeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.StoricoMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StampaBarCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatisticheMerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatisticheVenditeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestioneOfferteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovoVolantinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.AggiornamentoListiniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfogliaListiniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.OrdinazioniToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuovaOrdinazioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem58 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem59 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem60 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.MerceOrdinataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.GiftCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.EcommerceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatturazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmesseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatturazioneElettronicaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FatturazioneElettRapidaV12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.FattureElettronichePAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FattureElettronichePRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.VecchieFtPAV11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.RicevuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.DDTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmettiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.NumerazioniDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrimaNotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProtocolloToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.SistemaTSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiPropietarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvioRapidoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvioDatiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.InvioDaXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfioDaRegistratoreDiCassaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.UtilityFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScadenzarioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GiornalieroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettimanaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MensileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnualeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem48 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem49 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElencoUtentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualOperazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatiInterniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpsioniDiStampaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpzioniTipologieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.StrumentiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.DatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsportaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.SincronizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ServerClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServerRemotoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssistenzaRemotaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfondoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PredefinitoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PersonalizzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.AggiornamentoSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem56 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.PartnersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem55 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FAQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CodiceEFReedomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem57 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InserisciCodiceValiditàToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AttivazioneModuliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem61 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem62 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem63 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem64 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem65 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem66 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrovaNuoviClientiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InserisciMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModificaMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancellaMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.InventarioMagazzinoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllarmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegaliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Offerta03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Offerta01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Offerta02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdinaUnPremioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.PromozioneBonusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.INetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BustaCLi = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FattureINS = New System.Windows.Forms.TextBox()
        Me.EscluseFatture = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextCompleanni = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextSchedaCli = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextModuli = New System.Windows.Forms.TextBox()
        Me.TextModuliN = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBoxROL = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBoxLocal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.OrdinazioneINS = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBoxDataBaseMySql = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBoxDominioMySql = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBoxPassMySql = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBoxUserMySql = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.IVA2021 = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBoxFOL = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBoxPassFatture = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBoxUserFatture = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBoxDataBaseFatture = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBoxDominioFatture = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBoxCircuitoFatture = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBoxNegozioFatture = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBoxNMaxFatture = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.IVA2123 = New System.Windows.Forms.TextBox()
        Me.VARIVA1 = New System.Windows.Forms.TextBox()
        Me.VARIVA2 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.SERIALC = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.SistemaVisite = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.RicCliTip = New System.Windows.Forms.TextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.CaricoINS = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.BoxTessereFidelity = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.TextBoxMenuOculista = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBoxAudio = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TextBoxMarchioCE = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.TextBoxAutoCodEstInt = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextAutoSaveDB = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextOpzioneCompleanni = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBoxTelTec = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.IVA1 = New System.Windows.Forms.TextBox()
        Me.IVA2 = New System.Windows.Forms.TextBox()
        Me.IVA3 = New System.Windows.Forms.TextBox()
        Me.IVA4 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBoxSMS = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker5 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker6 = New System.ComponentModel.BackgroundWorker()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TextBoxPermesso = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBoxDEMO = New System.Windows.Forms.TextBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TextBoxSTAR = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBoxSILVER = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBoxIVORY = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TextBoxGOLD = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBoxiPassword = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBoxiUser = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBoxiDatabase = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TextBoxiIndirizzo = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TextBoxiSystem = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBoxiAnagrafica = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBoxiMerce = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TextBoxiContabilità = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TextBoxiScadenzario = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TextBoxiPreventivi = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.TextBoxiAccount = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.BackgroundWorker7 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker8 = New System.ComponentModel.BackgroundWorker()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TextBiNet = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TextBMAcc = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TextBScad = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBFatt = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.TextBOrdi = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TextBMerc = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TextBAnag = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TextBTotal = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.TextBoxPListini = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TextBoxModAggMerceOrdinata = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TextBoxModAggBuste = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker9 = New System.ComponentModel.BackgroundWorker()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TextBoxInternetCheck = New System.Windows.Forms.TextBox()
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Button4 = New System.Windows.Forms.Button()
        Me.BackgroundWorker10 = New System.ComponentModel.BackgroundWorker()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TextBoxPresentazione = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.TextBoxLoad = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TextBoxStep23 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep22 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep21 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep20 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep19 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep18 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep17 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep16 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep15 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep14 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep13 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep12 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep11 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep10 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep09 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep08 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep07 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep06 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep05 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep04 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep03 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep02 = New System.Windows.Forms.TextBox()
        Me.TextBoxStep01 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.TextBoxREanagrafica = New System.Windows.Forms.TextBox()
        Me.TextBoxDaCPR = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.TextBoxMagNome = New System.Windows.Forms.TextBox()
        Me.TextBoxMagID = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.TextBoxPass1Ac = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.DBOLcorrente = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TextBoxRinnovo = New System.Windows.Forms.TextBox()
        Me.TextBoxAggAuto = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.DateTimePickerOnLine = New System.Windows.Forms.DateTimePicker()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.TextBoxModCli = New System.Windows.Forms.TextBox()
        Me.TextBoxInsCli = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.TextBoxAPLSystem = New System.Windows.Forms.TextBox()
        Me.TextBoxAPLNumMAZ = New System.Windows.Forms.TextBox()
        Me.StatusStrip.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 890)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(1765, 25)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(113, 20)
        Me.ToolStripStatusLabel.Text = "Stato - Utente : "
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(38, 20)
        Me.ToolStripStatusLabel1.Text = "User"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(89, 20)
        Me.ToolStripStatusLabel3.Text = " --- Servizi : "
        Me.ToolStripStatusLabel3.Visible = False
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(122, 20)
        Me.ToolStripStatusLabel2.Text = "Rete On Line OFF"
        Me.ToolStripStatusLabel2.Visible = False
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(73, 20)
        Me.ToolStripStatusLabel4.Text = " (V. 6.0.0) "
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(417, 20)
        Me.ToolStripStatusLabel5.Text = "Versione a Rinnovo Annuale commercializzata da solroNo"
        Me.ToolStripStatusLabel5.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.BackgroundImage = CType(resources.GetObject("MenuStrip1.BackgroundImage"), System.Drawing.Image)
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClientiToolStripMenuItem, Me.OculistaToolStripMenuItem, Me.MerceToolStripMenuItem, Me.OrdinazioniToolStripMenuItem, Me.FatturazioneToolStripMenuItem1, Me.ScadenzarioToolStripMenuItem1, Me.ToolStripMenuItem46, Me.DatiInterniToolStripMenuItem, Me.ToolStripMenuItem54, Me.TrovaNuoviClientiToolStripMenuItem, Me.ToolStripMenuItem5, Me.MagazzinoToolStripMenuItem, Me.AToolStripMenuItem1, Me.AToolStripMenuItem, Me.AToolStripMenuItem2, Me.ClockToolStripMenuItem, Me.AllarmToolStripMenuItem, Me.RegaliToolStripMenuItem, Me.INetToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1765, 35)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ClientiToolStripMenuItem
        '
        Me.ClientiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatiFatturazioneToolStripMenuItem, Me.ToolStripSeparator3, Me.ClientiToolStripMenuItem1, Me.AnagraficaFornitoriToolStripMenuItem, Me.AnagraficaDipendentiToolStripMenuItem, Me.AnagraficaRappresentatiToolStripMenuItem, Me.ToolStripSeparator42, Me.ToolStripMenuItem67, Me.ToolStripSeparator14, Me.SituazioneBusteToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem10, Me.ToolStripSeparator9, Me.RubricaTelefonicaToolStripMenuItem, Me.ScadenzarioToolStripMenuItem, Me.InviaEmailToolStripMenuItem, Me.SMSToolStripMenuItem, Me.CalendarioToolStripMenuItem, Me.ToolStripSeparator4, Me.ExitToolStripMenuItem})
        Me.ClientiToolStripMenuItem.Enabled = False
        Me.ClientiToolStripMenuItem.Image = CType(resources.GetObject("ClientiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClientiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClientiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ClientiToolStripMenuItem.Name = "ClientiToolStripMenuItem"
        Me.ClientiToolStripMenuItem.Size = New System.Drawing.Size(124, 31)
        Me.ClientiToolStripMenuItem.Text = "&Anagrafiche"
        '
        'DatiFatturazioneToolStripMenuItem
        '
        Me.DatiFatturazioneToolStripMenuItem.Image = CType(resources.GetObject("DatiFatturazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiFatturazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiFatturazioneToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.DatiFatturazioneToolStripMenuItem.Name = "DatiFatturazioneToolStripMenuItem"
        Me.DatiFatturazioneToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.DatiFatturazioneToolStripMenuItem.Text = "Dati Societari"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(261, 6)
        '
        'ClientiToolStripMenuItem1
        '
        Me.ClientiToolStripMenuItem1.Image = CType(resources.GetObject("ClientiToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ClientiToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ClientiToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.ClientiToolStripMenuItem1.Name = "ClientiToolStripMenuItem1"
        Me.ClientiToolStripMenuItem1.Size = New System.Drawing.Size(264, 32)
        Me.ClientiToolStripMenuItem1.Text = "Anagrafica Clienti"
        '
        'AnagraficaFornitoriToolStripMenuItem
        '
        Me.AnagraficaFornitoriToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaFornitoriToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaFornitoriToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaFornitoriToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AnagraficaFornitoriToolStripMenuItem.Name = "AnagraficaFornitoriToolStripMenuItem"
        Me.AnagraficaFornitoriToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.AnagraficaFornitoriToolStripMenuItem.Text = "Anagrafica Fornitori"
        '
        'AnagraficaDipendentiToolStripMenuItem
        '
        Me.AnagraficaDipendentiToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaDipendentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaDipendentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaDipendentiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AnagraficaDipendentiToolStripMenuItem.Name = "AnagraficaDipendentiToolStripMenuItem"
        Me.AnagraficaDipendentiToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.AnagraficaDipendentiToolStripMenuItem.Text = "Anagrafica Dipendenti"
        '
        'AnagraficaRappresentatiToolStripMenuItem
        '
        Me.AnagraficaRappresentatiToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaRappresentatiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaRappresentatiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaRappresentatiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AnagraficaRappresentatiToolStripMenuItem.Name = "AnagraficaRappresentatiToolStripMenuItem"
        Me.AnagraficaRappresentatiToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.AnagraficaRappresentatiToolStripMenuItem.Text = "Anagrafica Rappresentanti"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(261, 6)
        '
        'ToolStripMenuItem67
        '
        Me.ToolStripMenuItem67.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem68, Me.AnagraficaNellaReteToolStripMenuItem, Me.SincronizzaAnagraficaToolStripMenuItem})
        Me.ToolStripMenuItem67.Enabled = False
        Me.ToolStripMenuItem67.Image = CType(resources.GetObject("ToolStripMenuItem67.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem67.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem67.Name = "ToolStripMenuItem67"
        Me.ToolStripMenuItem67.Size = New System.Drawing.Size(264, 32)
        Me.ToolStripMenuItem67.Text = "Anagrafica On Line"
        '
        'ToolStripMenuItem68
        '
        Me.ToolStripMenuItem68.Image = CType(resources.GetObject("ToolStripMenuItem68.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem68.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem68.Name = "ToolStripMenuItem68"
        Me.ToolStripMenuItem68.Size = New System.Drawing.Size(241, 32)
        Me.ToolStripMenuItem68.Text = "Seleziona Rete"
        '
        'AnagraficaNellaReteToolStripMenuItem
        '
        Me.AnagraficaNellaReteToolStripMenuItem.Enabled = False
        Me.AnagraficaNellaReteToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaNellaReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaNellaReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaNellaReteToolStripMenuItem.Name = "AnagraficaNellaReteToolStripMenuItem"
        Me.AnagraficaNellaReteToolStripMenuItem.Size = New System.Drawing.Size(241, 32)
        Me.AnagraficaNellaReteToolStripMenuItem.Text = "Anagrafica nella Rete"
        '
        'SincronizzaAnagraficaToolStripMenuItem
        '
        Me.SincronizzaAnagraficaToolStripMenuItem.Enabled = False
        Me.SincronizzaAnagraficaToolStripMenuItem.Image = CType(resources.GetObject("SincronizzaAnagraficaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SincronizzaAnagraficaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SincronizzaAnagraficaToolStripMenuItem.Name = "SincronizzaAnagraficaToolStripMenuItem"
        Me.SincronizzaAnagraficaToolStripMenuItem.Size = New System.Drawing.Size(241, 32)
        Me.SincronizzaAnagraficaToolStripMenuItem.Text = "Sincronizza Anagrafica"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(261, 6)
        '
        'SituazioneBusteToolStripMenuItem
        '
        Me.SituazioneBusteToolStripMenuItem.Image = CType(resources.GetObject("SituazioneBusteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SituazioneBusteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SituazioneBusteToolStripMenuItem.Name = "SituazioneBusteToolStripMenuItem"
        Me.SituazioneBusteToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.SituazioneBusteToolStripMenuItem.Text = "Situazione Buste"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(261, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnagraficaTessereToolStripMenuItem, Me.GestioneCardToolStripMenuItem, Me.ImpostazioniToolStripMenuItem})
        Me.ToolStripMenuItem10.Image = CType(resources.GetObject("ToolStripMenuItem10.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem10.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(264, 32)
        Me.ToolStripMenuItem10.Text = "Tessere Fidelity"
        '
        'AnagraficaTessereToolStripMenuItem
        '
        Me.AnagraficaTessereToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaTessereToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaTessereToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaTessereToolStripMenuItem.Name = "AnagraficaTessereToolStripMenuItem"
        Me.AnagraficaTessereToolStripMenuItem.Size = New System.Drawing.Size(212, 30)
        Me.AnagraficaTessereToolStripMenuItem.Text = "Anagrafica Tessere"
        '
        'GestioneCardToolStripMenuItem
        '
        Me.GestioneCardToolStripMenuItem.Image = CType(resources.GetObject("GestioneCardToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GestioneCardToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GestioneCardToolStripMenuItem.Name = "GestioneCardToolStripMenuItem"
        Me.GestioneCardToolStripMenuItem.Size = New System.Drawing.Size(212, 30)
        Me.GestioneCardToolStripMenuItem.Text = "Gestione Tessere"
        '
        'ImpostazioniToolStripMenuItem
        '
        Me.ImpostazioniToolStripMenuItem.Image = CType(resources.GetObject("ImpostazioniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImpostazioniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ImpostazioniToolStripMenuItem.Name = "ImpostazioniToolStripMenuItem"
        Me.ImpostazioniToolStripMenuItem.Size = New System.Drawing.Size(212, 30)
        Me.ImpostazioniToolStripMenuItem.Text = "Impostazioni"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(261, 6)
        '
        'RubricaTelefonicaToolStripMenuItem
        '
        Me.RubricaTelefonicaToolStripMenuItem.Image = CType(resources.GetObject("RubricaTelefonicaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RubricaTelefonicaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RubricaTelefonicaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.RubricaTelefonicaToolStripMenuItem.Name = "RubricaTelefonicaToolStripMenuItem"
        Me.RubricaTelefonicaToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.RubricaTelefonicaToolStripMenuItem.Text = "Rubrica Telefonica"
        '
        'ScadenzarioToolStripMenuItem
        '
        Me.ScadenzarioToolStripMenuItem.Image = CType(resources.GetObject("ScadenzarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ScadenzarioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ScadenzarioToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ScadenzarioToolStripMenuItem.Name = "ScadenzarioToolStripMenuItem"
        Me.ScadenzarioToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.ScadenzarioToolStripMenuItem.Text = "Scadenzario"
        Me.ScadenzarioToolStripMenuItem.Visible = False
        '
        'InviaEmailToolStripMenuItem
        '
        Me.InviaEmailToolStripMenuItem.Image = CType(resources.GetObject("InviaEmailToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InviaEmailToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InviaEmailToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.InviaEmailToolStripMenuItem.Name = "InviaEmailToolStripMenuItem"
        Me.InviaEmailToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.InviaEmailToolStripMenuItem.Text = "Invio e-mail"
        '
        'SMSToolStripMenuItem
        '
        Me.SMSToolStripMenuItem.Image = CType(resources.GetObject("SMSToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SMSToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SMSToolStripMenuItem.Name = "SMSToolStripMenuItem"
        Me.SMSToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.SMSToolStripMenuItem.Text = "Invio SMS"
        '
        'CalendarioToolStripMenuItem
        '
        Me.CalendarioToolStripMenuItem.Image = CType(resources.GetObject("CalendarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalendarioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CalendarioToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CalendarioToolStripMenuItem.Name = "CalendarioToolStripMenuItem"
        Me.CalendarioToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.CalendarioToolStripMenuItem.Text = "Calendario"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(261, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExitToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(264, 32)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'OculistaToolStripMenuItem
        '
        Me.OculistaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem69, Me.ToolStripSeparator49, Me.AnagraficaToolStripMenuItem, Me.FatturazioneToolStripMenuItem})
        Me.OculistaToolStripMenuItem.Enabled = False
        Me.OculistaToolStripMenuItem.Image = CType(resources.GetObject("OculistaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OculistaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OculistaToolStripMenuItem.Name = "OculistaToolStripMenuItem"
        Me.OculistaToolStripMenuItem.Size = New System.Drawing.Size(100, 31)
        Me.OculistaToolStripMenuItem.Text = "&Oculista"
        '
        'ToolStripMenuItem69
        '
        Me.ToolStripMenuItem69.Image = CType(resources.GetObject("ToolStripMenuItem69.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem69.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem69.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem69.Name = "ToolStripMenuItem69"
        Me.ToolStripMenuItem69.Size = New System.Drawing.Size(215, 32)
        Me.ToolStripMenuItem69.Text = "Dati Societari"
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        Me.ToolStripSeparator49.Size = New System.Drawing.Size(212, 6)
        '
        'AnagraficaToolStripMenuItem
        '
        Me.AnagraficaToolStripMenuItem.Image = CType(resources.GetObject("AnagraficaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnagraficaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AnagraficaToolStripMenuItem.Name = "AnagraficaToolStripMenuItem"
        Me.AnagraficaToolStripMenuItem.Size = New System.Drawing.Size(215, 32)
        Me.AnagraficaToolStripMenuItem.Text = "Anagrafica Pazienti"
        '
        'FatturazioneToolStripMenuItem
        '
        Me.FatturazioneToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem70, Me.ToolStripSeparator51, Me.ToolStripMenuItem71})
        Me.FatturazioneToolStripMenuItem.Image = CType(resources.GetObject("FatturazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FatturazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FatturazioneToolStripMenuItem.Name = "FatturazioneToolStripMenuItem"
        Me.FatturazioneToolStripMenuItem.Size = New System.Drawing.Size(215, 32)
        Me.FatturazioneToolStripMenuItem.Text = "Fatturazione"
        '
        'ToolStripMenuItem70
        '
        Me.ToolStripMenuItem70.Enabled = False
        Me.ToolStripMenuItem70.Image = CType(resources.GetObject("ToolStripMenuItem70.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem70.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem70.Name = "ToolStripMenuItem70"
        Me.ToolStripMenuItem70.Size = New System.Drawing.Size(305, 32)
        Me.ToolStripMenuItem70.Text = "Fatturazione Elett. Rapida v1.2"
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(302, 6)
        '
        'ToolStripMenuItem71
        '
        Me.ToolStripMenuItem71.Image = CType(resources.GetObject("ToolStripMenuItem71.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem71.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem71.Name = "ToolStripMenuItem71"
        Me.ToolStripMenuItem71.Size = New System.Drawing.Size(305, 32)
        Me.ToolStripMenuItem71.Text = "Invio, Ricezione e Conservazione"
        Call InitializeComponentMenuMerce()
        Call InitializeComponentMenuOpzioni()
        Call InitializeComponentCaselleOpzioni()
        Call InitializeComponentCaselleModuli()
        Call InitializeComponentControlliForm()

    End Sub

End Class
