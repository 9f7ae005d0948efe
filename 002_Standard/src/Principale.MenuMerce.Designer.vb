Partial Class Principale
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentMenuMerce()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Principale))
        '
        'MerceToolStripMenuItem
        '
        Me.MerceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemecommerceTemp, Me.ToolStripSeparatorecommrceTemp, Me.CaricoToolStripMenuItem, Me.ModificaMerceToolStripMenuItem, Me.ScaricoToolStripMenuItem, Me.EliminaMerceToolStripMenuItem, Me.SpostamentiToolStripMenuItem, Me.RicercaToolStripMenuItem, Me.ToolStripSeparator32, Me.ToolStripMenuItem30, Me.ToolStripSeparator5, Me.RiceraOnLineToolStripMenuItem, Me.ToolStripSeparator20, Me.ToolStripMenuItem22, Me.ToolStripMenuItem23, Me.StoricoVenditeToolStripMenuItem, Me.ToolStripSeparator24, Me.StoricoMerceToolStripMenuItem, Me.StampaBarCodeToolStripMenuItem, Me.ToolStripSeparator17, Me.StatisticheMerceToolStripMenuItem, Me.StatisticheVenditeToolStripMenuItem, Me.ToolStripMenuItem29, Me.ToolStripSeparator12, Me.AggiornamentoListiniToolStripMenuItem, Me.SfogliaListiniToolStripMenuItem})
        Me.MerceToolStripMenuItem.Enabled = False
        Me.MerceToolStripMenuItem.Image = CType(resources.GetObject("MerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MerceToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.MerceToolStripMenuItem.Name = "MerceToolStripMenuItem"
        Me.MerceToolStripMenuItem.Size = New System.Drawing.Size(165, 31)
        Me.MerceToolStripMenuItem.Text = "&Merce&&Magazzini"
        '
        'ToolStripMenuItemecommerceTemp
        '
        Me.ToolStripMenuItemecommerceTemp.Image = CType(resources.GetObject("ToolStripMenuItemecommerceTemp.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemecommerceTemp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItemecommerceTemp.Name = "ToolStripMenuItemecommerceTemp"
        Me.ToolStripMenuItemecommerceTemp.Size = New System.Drawing.Size(321, 36)
        Me.ToolStripMenuItemecommerceTemp.Text = "e-commerce (fino al 30/06/2020)"
        Me.ToolStripMenuItemecommerceTemp.Visible = False
        '
        'ToolStripSeparatorecommrceTemp
        '
        Me.ToolStripSeparatorecommrceTemp.Name = "ToolStripSeparatorecommrceTemp"
        Me.ToolStripSeparatorecommrceTemp.Size = New System.Drawing.Size(318, 6)
        Me.ToolStripSeparatorecommrceTemp.Visible = False
        '
        'CaricoToolStripMenuItem
        '
        Me.CaricoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.CaricoToolStripMenuItem.Image = CType(resources.GetObject("CaricoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CaricoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CaricoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.CaricoToolStripMenuItem.Name = "CaricoToolStripMenuItem"
        Me.CaricoToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.CaricoToolStripMenuItem.Text = "Carico Merce"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(211, 34)
        Me.ToolStripMenuItem1.Text = "Carico Semplice"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem2.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 34)
        Me.ToolStripMenuItem2.Text = "Carico con Fattura"
        '
        'ModificaMerceToolStripMenuItem
        '
        Me.ModificaMerceToolStripMenuItem.Image = CType(resources.GetObject("ModificaMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaMerceToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ModificaMerceToolStripMenuItem.Name = "ModificaMerceToolStripMenuItem"
        Me.ModificaMerceToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.ModificaMerceToolStripMenuItem.Text = "Modifica Merce"
        '
        'ScaricoToolStripMenuItem
        '
        Me.ScaricoToolStripMenuItem.Image = CType(resources.GetObject("ScaricoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ScaricoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ScaricoToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.ScaricoToolStripMenuItem.Name = "ScaricoToolStripMenuItem"
        Me.ScaricoToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.ScaricoToolStripMenuItem.Text = "Scarico Merce"
        '
        'EliminaMerceToolStripMenuItem
        '
        Me.EliminaMerceToolStripMenuItem.Image = CType(resources.GetObject("EliminaMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EliminaMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EliminaMerceToolStripMenuItem.Name = "EliminaMerceToolStripMenuItem"
        Me.EliminaMerceToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.EliminaMerceToolStripMenuItem.Text = "Elimina Merce"
        '
        'SpostamentiToolStripMenuItem
        '
        Me.SpostamentiToolStripMenuItem.Image = CType(resources.GetObject("SpostamentiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SpostamentiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SpostamentiToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.SpostamentiToolStripMenuItem.Name = "SpostamentiToolStripMenuItem"
        Me.SpostamentiToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.SpostamentiToolStripMenuItem.Text = "Spostamento Merce"
        '
        'RicercaToolStripMenuItem
        '
        Me.RicercaToolStripMenuItem.Image = CType(resources.GetObject("RicercaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RicercaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RicercaToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.RicercaToolStripMenuItem.Name = "RicercaToolStripMenuItem"
        Me.RicercaToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.RicercaToolStripMenuItem.Text = "Ricerca Merce"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(318, 6)
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem37, Me.ToolStripMenuItem38, Me.ToolStripMenuItem39, Me.ToolStripSeparator31, Me.ToolStripMenuItem40, Me.ToolStripSeparator41, Me.VerificaInventarioToolStripMenuItem})
        Me.ToolStripMenuItem30.Image = CType(resources.GetObject("ToolStripMenuItem30.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem30.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem30.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(321, 36)
        Me.ToolStripMenuItem30.Text = "M&agazzino"
        '
        'ToolStripMenuItem37
        '
        Me.ToolStripMenuItem37.Image = CType(resources.GetObject("ToolStripMenuItem37.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem37.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem37.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ToolStripMenuItem37.Size = New System.Drawing.Size(228, 34)
        Me.ToolStripMenuItem37.Text = "Inserisci Magazzino"
        '
        'ToolStripMenuItem38
        '
        Me.ToolStripMenuItem38.Image = CType(resources.GetObject("ToolStripMenuItem38.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem38.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem38.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.ToolStripMenuItem38.Size = New System.Drawing.Size(228, 34)
        Me.ToolStripMenuItem38.Text = "Modifica Magazzino"
        '
        'ToolStripMenuItem39
        '
        Me.ToolStripMenuItem39.Image = CType(resources.GetObject("ToolStripMenuItem39.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem39.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem39.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.ToolStripMenuItem39.Size = New System.Drawing.Size(228, 34)
        Me.ToolStripMenuItem39.Text = "Cancella Magazzino"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(225, 6)
        '
        'ToolStripMenuItem40
        '
        Me.ToolStripMenuItem40.Image = CType(resources.GetObject("ToolStripMenuItem40.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem40.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem40.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem40.Name = "ToolStripMenuItem40"
        Me.ToolStripMenuItem40.Size = New System.Drawing.Size(228, 34)
        Me.ToolStripMenuItem40.Text = "Inventario"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(225, 6)
        '
        'VerificaInventarioToolStripMenuItem
        '
        Me.VerificaInventarioToolStripMenuItem.Image = CType(resources.GetObject("VerificaInventarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VerificaInventarioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VerificaInventarioToolStripMenuItem.Name = "VerificaInventarioToolStripMenuItem"
        Me.VerificaInventarioToolStripMenuItem.Size = New System.Drawing.Size(228, 34)
        Me.VerificaInventarioToolStripMenuItem.Text = "Verifica Inventario"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(318, 6)
        '
        'RiceraOnLineToolStripMenuItem
        '
        Me.RiceraOnLineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelReteToolStripMenuItem, Me.InventarioCompletoToolStripMenuItem, Me.CercaNellaReteToolStripMenuItem, Me.SincronizzaReteToolStripMenuItem, Me.ToolStripSeparator45, Me.CarioPerRemotoToolStripMenuItem})
        Me.RiceraOnLineToolStripMenuItem.Enabled = False
        Me.RiceraOnLineToolStripMenuItem.Image = CType(resources.GetObject("RiceraOnLineToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RiceraOnLineToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RiceraOnLineToolStripMenuItem.Name = "RiceraOnLineToolStripMenuItem"
        Me.RiceraOnLineToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.RiceraOnLineToolStripMenuItem.Text = "Ricerca Merce On Line"
        '
        'SelReteToolStripMenuItem
        '
        Me.SelReteToolStripMenuItem.Image = CType(resources.GetObject("SelReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SelReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SelReteToolStripMenuItem.Name = "SelReteToolStripMenuItem"
        Me.SelReteToolStripMenuItem.Size = New System.Drawing.Size(246, 34)
        Me.SelReteToolStripMenuItem.Text = "Seleziona Rete"
        '
        'InventarioCompletoToolStripMenuItem
        '
        Me.InventarioCompletoToolStripMenuItem.Enabled = False
        Me.InventarioCompletoToolStripMenuItem.Image = CType(resources.GetObject("InventarioCompletoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InventarioCompletoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InventarioCompletoToolStripMenuItem.Name = "InventarioCompletoToolStripMenuItem"
        Me.InventarioCompletoToolStripMenuItem.Size = New System.Drawing.Size(246, 34)
        Me.InventarioCompletoToolStripMenuItem.Text = "Inventario Completo"
        '
        'CercaNellaReteToolStripMenuItem
        '
        Me.CercaNellaReteToolStripMenuItem.Enabled = False
        Me.CercaNellaReteToolStripMenuItem.Image = CType(resources.GetObject("CercaNellaReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CercaNellaReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CercaNellaReteToolStripMenuItem.Name = "CercaNellaReteToolStripMenuItem"
        Me.CercaNellaReteToolStripMenuItem.Size = New System.Drawing.Size(246, 34)
        Me.CercaNellaReteToolStripMenuItem.Text = "Cerca Merce nella Rete"
        '
        'SincronizzaReteToolStripMenuItem
        '
        Me.SincronizzaReteToolStripMenuItem.Enabled = False
        Me.SincronizzaReteToolStripMenuItem.Image = CType(resources.GetObject("SincronizzaReteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SincronizzaReteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SincronizzaReteToolStripMenuItem.Name = "SincronizzaReteToolStripMenuItem"
        Me.SincronizzaReteToolStripMenuItem.Size = New System.Drawing.Size(246, 34)
        Me.SincronizzaReteToolStripMenuItem.Text = "Sincronizza Rete Merce"
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(243, 6)
        '
        'CarioPerRemotoToolStripMenuItem
        '
        Me.CarioPerRemotoToolStripMenuItem.Enabled = False
        Me.CarioPerRemotoToolStripMenuItem.Image = CType(resources.GetObject("CarioPerRemotoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CarioPerRemotoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CarioPerRemotoToolStripMenuItem.Name = "CarioPerRemotoToolStripMenuItem"
        Me.CarioPerRemotoToolStripMenuItem.Size = New System.Drawing.Size(246, 34)
        Me.CarioPerRemotoToolStripMenuItem.Text = "Carico per Remoto"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(318, 6)
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Image = CType(resources.GetObject("ToolStripMenuItem22.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem22.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(321, 36)
        Me.ToolStripMenuItem22.Text = "Vendita"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Image = CType(resources.GetObject("ToolStripMenuItem23.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem23.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(321, 36)
        Me.ToolStripMenuItem23.Text = "Situazioni Vendite"
        '
        'StoricoVenditeToolStripMenuItem
        '
        Me.StoricoVenditeToolStripMenuItem.Image = CType(resources.GetObject("StoricoVenditeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StoricoVenditeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StoricoVenditeToolStripMenuItem.Name = "StoricoVenditeToolStripMenuItem"
        Me.StoricoVenditeToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.StoricoVenditeToolStripMenuItem.Text = "Storico ""Lista Vendite"""
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(318, 6)
        '
        'StoricoMerceToolStripMenuItem
        '
        Me.StoricoMerceToolStripMenuItem.Image = CType(resources.GetObject("StoricoMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StoricoMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StoricoMerceToolStripMenuItem.Name = "StoricoMerceToolStripMenuItem"
        Me.StoricoMerceToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.StoricoMerceToolStripMenuItem.Text = "Storico Merce"
        '
        'StampaBarCodeToolStripMenuItem
        '
        Me.StampaBarCodeToolStripMenuItem.Image = CType(resources.GetObject("StampaBarCodeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StampaBarCodeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StampaBarCodeToolStripMenuItem.Name = "StampaBarCodeToolStripMenuItem"
        Me.StampaBarCodeToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.StampaBarCodeToolStripMenuItem.Text = "Coda di Stampa Bar Code"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(318, 6)
        '
        'StatisticheMerceToolStripMenuItem
        '
        Me.StatisticheMerceToolStripMenuItem.Image = CType(resources.GetObject("StatisticheMerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StatisticheMerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StatisticheMerceToolStripMenuItem.Name = "StatisticheMerceToolStripMenuItem"
        Me.StatisticheMerceToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.StatisticheMerceToolStripMenuItem.Text = "Statistiche Merce"
        '
        'StatisticheVenditeToolStripMenuItem
        '
        Me.StatisticheVenditeToolStripMenuItem.Image = CType(resources.GetObject("StatisticheVenditeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StatisticheVenditeToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.StatisticheVenditeToolStripMenuItem.Name = "StatisticheVenditeToolStripMenuItem"
        Me.StatisticheVenditeToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.StatisticheVenditeToolStripMenuItem.Text = "Marketing && Statistiche"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GestioneOfferteToolStripMenuItem, Me.NuovoVolantinoToolStripMenuItem})
        Me.ToolStripMenuItem29.Image = CType(resources.GetObject("ToolStripMenuItem29.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem29.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(321, 36)
        Me.ToolStripMenuItem29.Text = "Volantini Promozionali"
        '
        'GestioneOfferteToolStripMenuItem
        '
        Me.GestioneOfferteToolStripMenuItem.Image = CType(resources.GetObject("GestioneOfferteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GestioneOfferteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GestioneOfferteToolStripMenuItem.Name = "GestioneOfferteToolStripMenuItem"
        Me.GestioneOfferteToolStripMenuItem.Size = New System.Drawing.Size(211, 32)
        Me.GestioneOfferteToolStripMenuItem.Text = "Gestione Offerte"
        '
        'NuovoVolantinoToolStripMenuItem
        '
        Me.NuovoVolantinoToolStripMenuItem.Image = CType(resources.GetObject("NuovoVolantinoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NuovoVolantinoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NuovoVolantinoToolStripMenuItem.Name = "NuovoVolantinoToolStripMenuItem"
        Me.NuovoVolantinoToolStripMenuItem.Size = New System.Drawing.Size(211, 32)
        Me.NuovoVolantinoToolStripMenuItem.Text = "Gestione Volantini"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(318, 6)
        '
        'AggiornamentoListiniToolStripMenuItem
        '
        Me.AggiornamentoListiniToolStripMenuItem.Image = CType(resources.GetObject("AggiornamentoListiniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AggiornamentoListiniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AggiornamentoListiniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.AggiornamentoListiniToolStripMenuItem.Name = "AggiornamentoListiniToolStripMenuItem"
        Me.AggiornamentoListiniToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.AggiornamentoListiniToolStripMenuItem.Text = "Aggiornamento Listini"
        '
        'SfogliaListiniToolStripMenuItem
        '
        Me.SfogliaListiniToolStripMenuItem.Image = CType(resources.GetObject("SfogliaListiniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SfogliaListiniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SfogliaListiniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.SfogliaListiniToolStripMenuItem.Name = "SfogliaListiniToolStripMenuItem"
        Me.SfogliaListiniToolStripMenuItem.Size = New System.Drawing.Size(321, 36)
        Me.SfogliaListiniToolStripMenuItem.Text = "Sfoglia Listini"
        '
        'OrdinazioniToolStripMenuItem
        '
        Me.OrdinazioniToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem41, Me.ToolStripSeparator33, Me.OrdinazioniToolStripMenuItem1, Me.ToolStripSeparator25, Me.MerceOrdinataToolStripMenuItem, Me.ToolStripSeparator44, Me.GiftCardToolStripMenuItem, Me.ToolStripSeparator47, Me.EcommerceToolStripMenuItem})
        Me.OrdinazioniToolStripMenuItem.Enabled = False
        Me.OrdinazioniToolStripMenuItem.Image = CType(resources.GetObject("OrdinazioniToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OrdinazioniToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OrdinazioniToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.OrdinazioniToolStripMenuItem.Name = "OrdinazioniToolStripMenuItem"
        Me.OrdinazioniToolStripMenuItem.Size = New System.Drawing.Size(197, 31)
        Me.OrdinazioniToolStripMenuItem.Text = "O&rdinazioni&&Preventivi"
        '
        'ToolStripMenuItem41
        '
        Me.ToolStripMenuItem41.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem42, Me.ToolStripMenuItem43, Me.ToolStripMenuItem44, Me.ToolStripMenuItem45})
        Me.ToolStripMenuItem41.Image = CType(resources.GetObject("ToolStripMenuItem41.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem41.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.ToolStripMenuItem41.Size = New System.Drawing.Size(193, 32)
        Me.ToolStripMenuItem41.Text = "Preventivi"
        '
        'ToolStripMenuItem42
        '
        Me.ToolStripMenuItem42.Image = CType(resources.GetObject("ToolStripMenuItem42.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem42.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem42.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem42.Name = "ToolStripMenuItem42"
        Me.ToolStripMenuItem42.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem42.Text = "Nuovo preventivo"
        '
        'ToolStripMenuItem43
        '
        Me.ToolStripMenuItem43.Image = CType(resources.GetObject("ToolStripMenuItem43.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem43.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem43.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem43.Text = "Revisione Preventivo"
        '
        'ToolStripMenuItem44
        '
        Me.ToolStripMenuItem44.Image = CType(resources.GetObject("ToolStripMenuItem44.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem44.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem44.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.ToolStripMenuItem44.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem44.Text = "Cancella Preventivo"
        '
        'ToolStripMenuItem45
        '
        Me.ToolStripMenuItem45.Image = CType(resources.GetObject("ToolStripMenuItem45.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem45.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem45.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.ToolStripMenuItem45.Size = New System.Drawing.Size(227, 34)
        Me.ToolStripMenuItem45.Text = "Lista Preventivi"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(190, 6)
        '
        'OrdinazioniToolStripMenuItem1
        '
        Me.OrdinazioniToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuovaOrdinazioneToolStripMenuItem, Me.ToolStripMenuItem58, Me.ToolStripMenuItem59, Me.ToolStripMenuItem60})
        Me.OrdinazioniToolStripMenuItem1.Image = CType(resources.GetObject("OrdinazioniToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.OrdinazioniToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.OrdinazioniToolStripMenuItem1.Name = "OrdinazioniToolStripMenuItem1"
        Me.OrdinazioniToolStripMenuItem1.Size = New System.Drawing.Size(193, 32)
        Me.OrdinazioniToolStripMenuItem1.Text = "Ordinazioni"
        '
        'NuovaOrdinazioneToolStripMenuItem
        '
        Me.NuovaOrdinazioneToolStripMenuItem.Image = CType(resources.GetObject("NuovaOrdinazioneToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NuovaOrdinazioneToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NuovaOrdinazioneToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.White
        Me.NuovaOrdinazioneToolStripMenuItem.Name = "NuovaOrdinazioneToolStripMenuItem"
        Me.NuovaOrdinazioneToolStripMenuItem.Size = New System.Drawing.Size(239, 34)
        Me.NuovaOrdinazioneToolStripMenuItem.Text = "Nuova Ordinazione"
        '
        'ToolStripMenuItem58
        '
        Me.ToolStripMenuItem58.Image = CType(resources.GetObject("ToolStripMenuItem58.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem58.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem58.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem58.Name = "ToolStripMenuItem58"
        Me.ToolStripMenuItem58.Size = New System.Drawing.Size(239, 34)
        Me.ToolStripMenuItem58.Text = "Revisione Ordinazione"
        '
        'ToolStripMenuItem59
        '
        Me.ToolStripMenuItem59.Image = CType(resources.GetObject("ToolStripMenuItem59.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem59.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem59.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem59.Name = "ToolStripMenuItem59"
        Me.ToolStripMenuItem59.Size = New System.Drawing.Size(239, 34)
        Me.ToolStripMenuItem59.Text = "Cancella Ordinazione"
        '
        'ToolStripMenuItem60
        '
        Me.ToolStripMenuItem60.Image = CType(resources.GetObject("ToolStripMenuItem60.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem60.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem60.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem60.Name = "ToolStripMenuItem60"
        Me.ToolStripMenuItem60.Size = New System.Drawing.Size(239, 34)
        Me.ToolStripMenuItem60.Text = "Lista Ordinazioni"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(190, 6)
        '
        'MerceOrdinataToolStripMenuItem
        '
        Me.MerceOrdinataToolStripMenuItem.Image = CType(resources.GetObject("MerceOrdinataToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MerceOrdinataToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.MerceOrdinataToolStripMenuItem.Name = "MerceOrdinataToolStripMenuItem"
        Me.MerceOrdinataToolStripMenuItem.Size = New System.Drawing.Size(193, 32)
        Me.MerceOrdinataToolStripMenuItem.Text = "Merce Ordinata"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(190, 6)
        '
        'GiftCardToolStripMenuItem
        '
        Me.GiftCardToolStripMenuItem.Image = CType(resources.GetObject("GiftCardToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GiftCardToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GiftCardToolStripMenuItem.Name = "GiftCardToolStripMenuItem"
        Me.GiftCardToolStripMenuItem.Size = New System.Drawing.Size(193, 32)
        Me.GiftCardToolStripMenuItem.Text = "Gift Card"
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripSeparator47.Size = New System.Drawing.Size(190, 6)
        '
        'EcommerceToolStripMenuItem
        '
        Me.EcommerceToolStripMenuItem.Image = CType(resources.GetObject("EcommerceToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EcommerceToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EcommerceToolStripMenuItem.Name = "EcommerceToolStripMenuItem"
        Me.EcommerceToolStripMenuItem.Size = New System.Drawing.Size(193, 32)
        Me.EcommerceToolStripMenuItem.Text = "e-commerce"
        '
        'FatturazioneToolStripMenuItem1
        '
        Me.FatturazioneToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FatturaToolStripMenuItem, Me.ToolStripSeparator7, Me.ToolStripMenuItem17, Me.ToolStripSeparator16, Me.DDTToolStripMenuItem, Me.ToolStripSeparator19, Me.NumerazioniDateToolStripMenuItem, Me.ToolStripSeparator10, Me.PrimaNotaToolStripMenuItem, Me.ToolStripSeparator27, Me.ProtocolloToolStripMenuItem, Me.ToolStripSeparator36, Me.SistemaTSToolStripMenuItem})
        Me.FatturazioneToolStripMenuItem1.Enabled = False
        Me.FatturazioneToolStripMenuItem1.Image = CType(resources.GetObject("FatturazioneToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.FatturazioneToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FatturazioneToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.White
        Me.FatturazioneToolStripMenuItem1.Name = "FatturazioneToolStripMenuItem1"
        Me.FatturazioneToolStripMenuItem1.Size = New System.Drawing.Size(117, 31)
        Me.FatturazioneToolStripMenuItem1.Text = "&Contabilità"
        '
        'FatturaToolStripMenuItem
        '
        Me.FatturaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmesseToolStripMenuItem, Me.FatturazioneElettronicaToolStripMenuItem, Me.ToolStripSeparator26, Me.RicevuteToolStripMenuItem})
        Me.FatturaToolStripMenuItem.Image = CType(resources.GetObject("FatturaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FatturaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FatturaToolStripMenuItem.Name = "FatturaToolStripMenuItem"
        Me.FatturaToolStripMenuItem.Size = New System.Drawing.Size(232, 34)
        Me.FatturaToolStripMenuItem.Text = "Fatture"
        '
        'EmesseToolStripMenuItem
        '
        Me.EmesseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem15})
        Me.EmesseToolStripMenuItem.Image = CType(resources.GetObject("EmesseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmesseToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EmesseToolStripMenuItem.Name = "EmesseToolStripMenuItem"
        Me.EmesseToolStripMenuItem.Size = New System.Drawing.Size(220, 34)
        Me.EmesseToolStripMenuItem.Text = "Fatture Emesse"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Image = CType(resources.GetObject("ToolStripMenuItem11.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem11.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem11.Text = "Emetti Fattura"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem3.Text = "Modifica Fattura"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem4.Text = "Cancella Fattura"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Image = CType(resources.GetObject("ToolStripMenuItem15.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem15.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem15.Text = "Lista Fatture"
        '
        'FatturazioneElettronicaToolStripMenuItem
        '
        Me.FatturazioneElettronicaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FatturazioneElettRapidaV12ToolStripMenuItem, Me.ToolStripSeparator40, Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem, Me.ToolStripSeparator50, Me.FattureElettronichePAToolStripMenuItem, Me.FattureElettronichePRToolStripMenuItem, Me.ToolStripSeparator39, Me.VecchieFtPAV11ToolStripMenuItem})
        Me.FatturazioneElettronicaToolStripMenuItem.Image = CType(resources.GetObject("FatturazioneElettronicaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FatturazioneElettronicaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FatturazioneElettronicaToolStripMenuItem.Name = "FatturazioneElettronicaToolStripMenuItem"
        Me.FatturazioneElettronicaToolStripMenuItem.Size = New System.Drawing.Size(220, 34)
        Me.FatturazioneElettronicaToolStripMenuItem.Text = "Fatture Elettroniche"
        '
        'FatturazioneElettRapidaV12ToolStripMenuItem
        '
        Me.FatturazioneElettRapidaV12ToolStripMenuItem.Image = CType(resources.GetObject("FatturazioneElettRapidaV12ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FatturazioneElettRapidaV12ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FatturazioneElettRapidaV12ToolStripMenuItem.Name = "FatturazioneElettRapidaV12ToolStripMenuItem"
        Me.FatturazioneElettRapidaV12ToolStripMenuItem.Size = New System.Drawing.Size(305, 32)
        Me.FatturazioneElettRapidaV12ToolStripMenuItem.Text = "Fatturazione Elett. Rapida v1.2"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(302, 6)
        '
        'PiattaformaInvioricezioneAPLSystemToolStripMenuItem
        '
        Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem.Image = CType(resources.GetObject("PiattaformaInvioricezioneAPLSystemToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem.Name = "PiattaformaInvioricezioneAPLSystemToolStripMenuItem"
        Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem.Size = New System.Drawing.Size(305, 32)
        Me.PiattaformaInvioricezioneAPLSystemToolStripMenuItem.Text = "Invio, Ricezione e Conservazione"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(302, 6)
        '
        'FattureElettronichePAToolStripMenuItem
        '
        Me.FattureElettronichePAToolStripMenuItem.Image = CType(resources.GetObject("FattureElettronichePAToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FattureElettronichePAToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FattureElettronichePAToolStripMenuItem.Name = "FattureElettronichePAToolStripMenuItem"
        Me.FattureElettronichePAToolStripMenuItem.Size = New System.Drawing.Size(305, 32)
        Me.FattureElettronichePAToolStripMenuItem.Text = "Fatture Elettroniche PA v1.2"
        '
        'FattureElettronichePRToolStripMenuItem
        '
        Me.FattureElettronichePRToolStripMenuItem.Image = CType(resources.GetObject("FattureElettronichePRToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FattureElettronichePRToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.FattureElettronichePRToolStripMenuItem.Name = "FattureElettronichePRToolStripMenuItem"
        Me.FattureElettronichePRToolStripMenuItem.Size = New System.Drawing.Size(305, 32)
        Me.FattureElettronichePRToolStripMenuItem.Text = "Fatture Elettroniche PR v1.2"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(302, 6)
        '
        'VecchieFtPAV11ToolStripMenuItem
        '
        Me.VecchieFtPAV11ToolStripMenuItem.Image = CType(resources.GetObject("VecchieFtPAV11ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VecchieFtPAV11ToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.VecchieFtPAV11ToolStripMenuItem.Name = "VecchieFtPAV11ToolStripMenuItem"
        Me.VecchieFtPAV11ToolStripMenuItem.Size = New System.Drawing.Size(305, 32)
        Me.VecchieFtPAV11ToolStripMenuItem.Text = "Vecchie FtPA v1.1 (fino al 2016)"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(217, 6)
        '
        'RicevuteToolStripMenuItem
        '
        Me.RicevuteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem16})
        Me.RicevuteToolStripMenuItem.Image = CType(resources.GetObject("RicevuteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RicevuteToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RicevuteToolStripMenuItem.Name = "RicevuteToolStripMenuItem"
        Me.RicevuteToolStripMenuItem.Size = New System.Drawing.Size(220, 34)
        Me.RicevuteToolStripMenuItem.Text = "Fatture Ricevute"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Image = CType(resources.GetObject("ToolStripMenuItem12.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem12.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem12.Text = "Registra Fattura"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Image = CType(resources.GetObject("ToolStripMenuItem13.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem13.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem13.Text = "Modifica Fattura"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Image = CType(resources.GetObject("ToolStripMenuItem14.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem14.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem14.Text = "Cancella Fattura"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Image = CType(resources.GetObject("ToolStripMenuItem16.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem16.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(200, 34)
        Me.ToolStripMenuItem16.Text = "Lista Fatture"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(229, 6)
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.ToolStripMenuItem20, Me.ToolStripMenuItem21})
        Me.ToolStripMenuItem17.Image = CType(resources.GetObject("ToolStripMenuItem17.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem17.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(232, 34)
        Me.ToolStripMenuItem17.Text = "Ricevute Fiscali"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Image = CType(resources.GetObject("ToolStripMenuItem18.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem18.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(258, 34)
        Me.ToolStripMenuItem18.Text = "Emetti Ricevuta Fiscale"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Image = CType(resources.GetObject("ToolStripMenuItem19.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem19.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(258, 34)
        Me.ToolStripMenuItem19.Text = "Modifica Ricevuta Fiscale"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Image = CType(resources.GetObject("ToolStripMenuItem20.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem20.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(258, 34)
        Me.ToolStripMenuItem20.Text = "Cancella Ricevuta Fiscale"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Image = CType(resources.GetObject("ToolStripMenuItem21.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem21.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(258, 34)
        Me.ToolStripMenuItem21.Text = "Lista Ricevute Fiscali"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(229, 6)
        '
        'DDTToolStripMenuItem
        '
        Me.DDTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmettiToolStripMenuItem, Me.ModificaToolStripMenuItem, Me.CancellaToolStripMenuItem, Me.ListaToolStripMenuItem})
        Me.DDTToolStripMenuItem.Image = CType(resources.GetObject("DDTToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DDTToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DDTToolStripMenuItem.Name = "DDTToolStripMenuItem"
        Me.DDTToolStripMenuItem.Size = New System.Drawing.Size(232, 34)
        Me.DDTToolStripMenuItem.Text = "DDT"
        '
        'EmettiToolStripMenuItem
        '
        Me.EmettiToolStripMenuItem.Image = CType(resources.GetObject("EmettiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmettiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EmettiToolStripMenuItem.Name = "EmettiToolStripMenuItem"
        Me.EmettiToolStripMenuItem.Size = New System.Drawing.Size(180, 32)
        Me.EmettiToolStripMenuItem.Text = "Emetti DDT"
        '
        'ModificaToolStripMenuItem
        '
        Me.ModificaToolStripMenuItem.Image = CType(resources.GetObject("ModificaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ModificaToolStripMenuItem.Name = "ModificaToolStripMenuItem"
        Me.ModificaToolStripMenuItem.Size = New System.Drawing.Size(180, 32)
        Me.ModificaToolStripMenuItem.Text = "Modifica DDT"
        '
        'CancellaToolStripMenuItem
        '
        Me.CancellaToolStripMenuItem.Image = CType(resources.GetObject("CancellaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CancellaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CancellaToolStripMenuItem.Name = "CancellaToolStripMenuItem"
        Me.CancellaToolStripMenuItem.Size = New System.Drawing.Size(180, 32)
        Me.CancellaToolStripMenuItem.Text = "Cancella DDT"
        '
        'ListaToolStripMenuItem
        '
        Me.ListaToolStripMenuItem.Image = CType(resources.GetObject("ListaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ListaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ListaToolStripMenuItem.Name = "ListaToolStripMenuItem"
        Me.ListaToolStripMenuItem.Size = New System.Drawing.Size(180, 32)
        Me.ListaToolStripMenuItem.Text = "Lista DDT"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(229, 6)
        Me.ToolStripSeparator19.Visible = False
        '
        'NumerazioniDateToolStripMenuItem
        '
        Me.NumerazioniDateToolStripMenuItem.Image = CType(resources.GetObject("NumerazioniDateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NumerazioniDateToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NumerazioniDateToolStripMenuItem.Name = "NumerazioniDateToolStripMenuItem"
        Me.NumerazioniDateToolStripMenuItem.Size = New System.Drawing.Size(232, 34)
        Me.NumerazioniDateToolStripMenuItem.Text = "Numerazioni/Date"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(229, 6)
        '
        'PrimaNotaToolStripMenuItem
        '
        Me.PrimaNotaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem35, Me.ToolStripMenuItem36})
        Me.PrimaNotaToolStripMenuItem.Image = CType(resources.GetObject("PrimaNotaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrimaNotaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrimaNotaToolStripMenuItem.Name = "PrimaNotaToolStripMenuItem"
        Me.PrimaNotaToolStripMenuItem.Size = New System.Drawing.Size(232, 34)
        Me.PrimaNotaToolStripMenuItem.Text = "Prima Nota"
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.Image = CType(resources.GetObject("ToolStripMenuItem35.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem35.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem35.Text = "Prima Nota Libera"
        '
        'ToolStripMenuItem36
        '
        Me.ToolStripMenuItem36.Image = CType(resources.GetObject("ToolStripMenuItem36.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem36.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.Size = New System.Drawing.Size(210, 30)
        Me.ToolStripMenuItem36.Text = "Partita Doppia"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(229, 6)
        '
        'ProtocolloToolStripMenuItem
        '
        Me.ProtocolloToolStripMenuItem.Image = CType(resources.GetObject("ProtocolloToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProtocolloToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProtocolloToolStripMenuItem.Name = "ProtocolloToolStripMenuItem"
        Me.ProtocolloToolStripMenuItem.Size = New System.Drawing.Size(232, 34)
        Me.ProtocolloToolStripMenuItem.Text = "Protocollo"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(229, 6)
        '
        'SistemaTSToolStripMenuItem
        '
        Me.SistemaTSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DatiPropietarioToolStripMenuItem, Me.InvioRapidoToolStripMenuItem, Me.InvioDatiToolStripMenuItem, Me.ToolStripSeparator37, Me.InvioDaXMLToolStripMenuItem, Me.InfioDaRegistratoreDiCassaToolStripMenuItem, Me.ToolStripSeparator38, Me.UtilityFileToolStripMenuItem})
        Me.SistemaTSToolStripMenuItem.Image = CType(resources.GetObject("SistemaTSToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SistemaTSToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SistemaTSToolStripMenuItem.Name = "SistemaTSToolStripMenuItem"
        Me.SistemaTSToolStripMenuItem.Size = New System.Drawing.Size(232, 34)
        Me.SistemaTSToolStripMenuItem.Text = "Sistema TS (Mod730)"
        '
        'DatiPropietarioToolStripMenuItem
        '
        Me.DatiPropietarioToolStripMenuItem.Image = CType(resources.GetObject("DatiPropietarioToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DatiPropietarioToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DatiPropietarioToolStripMenuItem.Name = "DatiPropietarioToolStripMenuItem"
        Me.DatiPropietarioToolStripMenuItem.Size = New System.Drawing.Size(287, 36)
        Me.DatiPropietarioToolStripMenuItem.Text = "Dati Attività STS"
        '
        'InvioRapidoToolStripMenuItem
        '
        Me.InvioRapidoToolStripMenuItem.Image = CType(resources.GetObject("InvioRapidoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InvioRapidoToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InvioRapidoToolStripMenuItem.Name = "InvioRapidoToolStripMenuItem"
        Me.InvioRapidoToolStripMenuItem.Size = New System.Drawing.Size(287, 36)
        Me.InvioRapidoToolStripMenuItem.Text = "Inoltro Scontrino STS"
        '
        'InvioDatiToolStripMenuItem
        '
        Me.InvioDatiToolStripMenuItem.Image = CType(resources.GetObject("InvioDatiToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InvioDatiToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InvioDatiToolStripMenuItem.Name = "InvioDatiToolStripMenuItem"
        Me.InvioDatiToolStripMenuItem.Size = New System.Drawing.Size(287, 36)
        Me.InvioDatiToolStripMenuItem.Text = "Gestione Trasmissione Dati"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(284, 6)
        '
        'InvioDaXMLToolStripMenuItem
        '
        Me.InvioDaXMLToolStripMenuItem.Image = CType(resources.GetObject("InvioDaXMLToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InvioDaXMLToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InvioDaXMLToolStripMenuItem.Name = "InvioDaXMLToolStripMenuItem"
        Me.InvioDaXMLToolStripMenuItem.Size = New System.Drawing.Size(287, 36)
        Me.InvioDaXMLToolStripMenuItem.Text = "Invio da XML (Crittografato)"
        '
        'InfioDaRegistratoreDiCassaToolStripMenuItem
        '
        Me.InfioDaRegistratoreDiCassaToolStripMenuItem.Image = CType(resources.GetObject("InfioDaRegistratoreDiCassaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InfioDaRegistratoreDiCassaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InfioDaRegistratoreDiCassaToolStripMenuItem.Name = "InfioDaRegistratoreDiCassaToolStripMenuItem"
        Me.InfioDaRegistratoreDiCassaToolStripMenuItem.Size = New System.Drawing.Size(287, 36)
        Me.InfioDaRegistratoreDiCassaToolStripMenuItem.Text = "Invio da Registratore di Cassa"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(284, 6)
        '
        'UtilityFileToolStripMenuItem
        '
        Me.UtilityFileToolStripMenuItem.Image = CType(resources.GetObject("UtilityFileToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UtilityFileToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.UtilityFileToolStripMenuItem.Name = "UtilityFileToolStripMenuItem"
        Me.UtilityFileToolStripMenuItem.Size = New System.Drawing.Size(287, 36)
        Me.UtilityFileToolStripMenuItem.Text = "Utility File "
        '
        'ScadenzarioToolStripMenuItem1
        '
        Me.ScadenzarioToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GiornalieroToolStripMenuItem, Me.SettimanaleToolStripMenuItem, Me.MensileToolStripMenuItem, Me.AnnualeToolStripMenuItem})
        Me.ScadenzarioToolStripMenuItem1.Enabled = False
        Me.ScadenzarioToolStripMenuItem1.Image = CType(resources.GetObject("ScadenzarioToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ScadenzarioToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None

    End Sub

End Class
