Partial Class FRMCGGRPA
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbPrimo = New SytaVan.NTSBarButtonItem()
        Me.tlbPrecedente = New SytaVan.NTSBarButtonItem()
        Me.tlbSuccessivo = New SytaVan.NTSBarButtonItem()
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem()
        Me.tlbApri = New SytaVan.NTSBarButtonItem()
        Me.tlbSalva = New SytaVan.NTSBarButtonItem()
        Me.tlbNavigazione = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbBancapres = New SytaVan.NTSBarMenuItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.lbContocount = New SytaVan.NTSLabel()
        Me.lbDate = New SytaVan.NTSLabel()
        Me.lbSaldop = New SytaVan.NTSLabel()
        Me.lbSaldo = New SytaVan.NTSLabel()
        Me.edSaldoIni = New SytaVan.NTSTextBoxNum()
        Me.edSaldoIniV = New SytaVan.NTSTextBoxNum()
        Me.edSaldo = New SytaVan.NTSTextBoxNum()
        Me.edSaldoV = New SytaVan.NTSTextBoxNum()
        Me.edSaldospunte = New SytaVan.NTSTextBoxNum()
        Me.ckVisvaluta = New SytaVan.NTSCheckBox()
        Me.cmdToglispunte = New SytaVan.NTSButton()
        Me.cmdCalcspunte = New SytaVan.NTSButton()
        Me.cmdStatistiche = New SytaVan.NTSButton()
        Me.pnGrid = New SytaVan.NTSPanel()
        Me.grPngr = New SytaVan.NTSGrid()
        Me.grvPngr = New SytaVan.NTSGridView()
        Me.pn_datreg = New SytaVan.NTSGridColumn()
        Me.pn_numreg = New SytaVan.NTSGridColumn()
        Me.pn_riga = New SytaVan.NTSGridColumn()
        Me.pn_causale = New SytaVan.NTSGridColumn()
        Me.pn_descauc = New SytaVan.NTSGridColumn()
        Me.pn_dare = New SytaVan.NTSGridColumn()
        Me.pn_avere = New SytaVan.NTSGridColumn()
        Me.xx_saldo = New SytaVan.NTSGridColumn()
        Me.pn_spunta = New SytaVan.NTSGridColumn()
        Me.pn_dtvaluta = New SytaVan.NTSGridColumn()
        Me.pn_datini = New SytaVan.NTSGridColumn()
        Me.pn_datfin = New SytaVan.NTSGridColumn()
        Me.pn_descr = New SytaVan.NTSGridColumn()
        Me.pn_datdoc = New SytaVan.NTSGridColumn()
        Me.pn_alfdoc = New SytaVan.NTSGridColumn()
        Me.pn_numdoc = New SytaVan.NTSGridColumn()
        Me.pn_annpar = New SytaVan.NTSGridColumn()
        Me.pn_alfpar = New SytaVan.NTSGridColumn()
        Me.pn_numpar = New SytaVan.NTSGridColumn()
        Me.pn_controp = New SytaVan.NTSGridColumn()
        Me.xx_controp = New SytaVan.NTSGridColumn()
        Me.pn_numpro = New SytaVan.NTSGridColumn()
        Me.pn_alfpro = New SytaVan.NTSGridColumn()
        Me.pn_codvalu = New SytaVan.NTSGridColumn()
        Me.xx_codvalu = New SytaVan.NTSGridColumn()
        Me.pn_cambio = New SytaVan.NTSGridColumn()
        Me.pn_dareval = New SytaVan.NTSGridColumn()
        Me.pn_avereval = New SytaVan.NTSGridColumn()
        Me.xx_saldov = New SytaVan.NTSGridColumn()
        Me.pn_chiusecb = New SytaVan.NTSGridColumn()
        Me.pn_dtcomplaf = New SytaVan.NTSGridColumn()
        Me.pn_dtcomiva = New SytaVan.NTSGridColumn()
        Me.pn_ultagg = New SytaVan.NTSGridColumn()
        Me.pn_opnome = New SytaVan.NTSGridColumn()
        Me.xx_conto = New SytaVan.NTSGridColumn()
        Me.codditt = New SytaVan.NTSGridColumn()
        Me.edRegFull = New SytaVan.NTSMemoBox()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grPngr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        Me.pnGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbPrimo, Me.tlbPrecedente, Me.tlbSuccessivo, Me.tlbUltimo, Me.tlbApri, Me.tlbSalva, Me.tlbNavigazione, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbBancapres})
        Me.NtsBarManager1.MaxItemId = 12
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPrecedente), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSuccessivo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbUltimo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbPrimo
        '
        Me.tlbPrimo.Caption = "Primo"
        Me.tlbPrimo.Id = 0
        Me.tlbPrimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Home), System.Windows.Forms.Keys))
        Me.tlbPrimo.Name = "tlbPrimo"
        '
        'tlbPrecedente
        '
        Me.tlbPrecedente.Caption = "Precedente"
        Me.tlbPrecedente.Id = 1
        Me.tlbPrecedente.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.PageUp), System.Windows.Forms.Keys))
        Me.tlbPrecedente.Name = "tlbPrecedente"
        '
        'tlbSuccessivo
        '
        Me.tlbSuccessivo.Caption = "Successivo"
        Me.tlbSuccessivo.Id = 2
        Me.tlbSuccessivo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.PageDown), System.Windows.Forms.Keys))
        Me.tlbSuccessivo.Name = "tlbSuccessivo"
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Id = 3
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.End), System.Windows.Forms.Keys))
        Me.tlbUltimo.Name = "tlbUltimo"
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Id = 4
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Id = 5
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        '
        'tlbNavigazione
        '
        Me.tlbNavigazione.Caption = "Navigazione"
        Me.tlbNavigazione.Id = 6
        Me.tlbNavigazione.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.tlbNavigazione.Name = "tlbNavigazione"
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Id = 7
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Id = 8
        Me.tlbGuida.Name = "tlbGuida"
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Id = 9
        Me.tlbEsci.Name = "tlbEsci"
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Id = 10
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbBancapres)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tlbBancapres
        '
        Me.tlbBancapres.Caption = "Banca di presentazione"
        Me.tlbBancapres.Id = 11
        Me.tlbBancapres.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys))
        Me.tlbBancapres.Name = "tlbBancapres"
        '
        'pnTop
        '
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.lbConto)
        Me.pnTop.Controls.Add(Me.lbContocount)
        Me.pnTop.Controls.Add(Me.lbDate)
        Me.pnTop.Controls.Add(Me.lbSaldop)
        Me.pnTop.Controls.Add(Me.edSaldoIni)
        Me.pnTop.Controls.Add(Me.edSaldoIniV)
        Me.pnTop.Controls.Add(Me.lbSaldo)
        Me.pnTop.Controls.Add(Me.edSaldo)
        Me.pnTop.Controls.Add(Me.edSaldoV)
        Me.pnTop.Controls.Add(Me.edSaldospunte)
        Me.pnTop.Controls.Add(Me.ckVisvaluta)
        Me.pnTop.Controls.Add(Me.cmdToglispunte)
        Me.pnTop.Controls.Add(Me.cmdCalcspunte)
        Me.pnTop.Controls.Add(Me.cmdStatistiche)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(900, 84)
        '
        'lbConto
        '
        Me.lbConto.Location = New System.Drawing.Point(6, 6)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.Size = New System.Drawing.Size(400, 16)
        Me.lbConto.Text = "Conto:"
        Me.lbConto.AutoSize = False
        '
        'lbContocount
        '
        Me.lbContocount.Location = New System.Drawing.Point(410, 6)
        Me.lbContocount.Name = "lbContocount"
        Me.lbContocount.Size = New System.Drawing.Size(110, 16)
        Me.lbContocount.Text = "Conto 0 / 0"
        Me.lbContocount.AutoSize = False
        '
        'lbDate
        '
        Me.lbDate.Location = New System.Drawing.Point(530, 6)
        Me.lbDate.Name = "lbDate"
        Me.lbDate.Size = New System.Drawing.Size(360, 16)
        Me.lbDate.Text = ""
        Me.lbDate.AutoSize = False
        '
        'lbSaldop
        '
        Me.lbSaldop.Location = New System.Drawing.Point(6, 32)
        Me.lbSaldop.Name = "lbSaldop"
        Me.lbSaldop.Size = New System.Drawing.Size(90, 16)
        Me.lbSaldop.Text = "Saldo iniziale"
        Me.lbSaldop.AutoSize = False
        '
        'edSaldoIni
        '
        Me.edSaldoIni.Location = New System.Drawing.Point(100, 30)
        Me.edSaldoIni.Name = "edSaldoIni"
        Me.edSaldoIni.Size = New System.Drawing.Size(120, 20)
        '
        'edSaldoIniV
        '
        Me.edSaldoIniV.Location = New System.Drawing.Point(224, 30)
        Me.edSaldoIniV.Name = "edSaldoIniV"
        Me.edSaldoIniV.Size = New System.Drawing.Size(110, 20)
        '
        'lbSaldo
        '
        Me.lbSaldo.Location = New System.Drawing.Point(6, 58)
        Me.lbSaldo.Name = "lbSaldo"
        Me.lbSaldo.Size = New System.Drawing.Size(90, 16)
        Me.lbSaldo.Text = "Saldo"
        Me.lbSaldo.AutoSize = False
        '
        'edSaldo
        '
        Me.edSaldo.Location = New System.Drawing.Point(100, 56)
        Me.edSaldo.Name = "edSaldo"
        Me.edSaldo.Size = New System.Drawing.Size(120, 20)
        '
        'edSaldoV
        '
        Me.edSaldoV.Location = New System.Drawing.Point(224, 56)
        Me.edSaldoV.Name = "edSaldoV"
        Me.edSaldoV.Size = New System.Drawing.Size(110, 20)
        '
        'ckVisvaluta
        '
        Me.ckVisvaluta.Location = New System.Drawing.Point(344, 30)
        Me.ckVisvaluta.Name = "ckVisvaluta"
        Me.ckVisvaluta.Size = New System.Drawing.Size(150, 19)
        Me.ckVisvaluta.Properties.Caption = "Vis. importi in valuta"
        '
        'edSaldospunte
        '
        Me.edSaldospunte.Location = New System.Drawing.Point(500, 56)
        Me.edSaldospunte.Name = "edSaldospunte"
        Me.edSaldospunte.Size = New System.Drawing.Size(120, 20)
        '
        'cmdToglispunte
        '
        Me.cmdToglispunte.Location = New System.Drawing.Point(500, 28)
        Me.cmdToglispunte.Name = "cmdToglispunte"
        Me.cmdToglispunte.Size = New System.Drawing.Size(120, 22)
        Me.cmdToglispunte.Text = "&Togli spunte"
        '
        'cmdCalcspunte
        '
        Me.cmdCalcspunte.Location = New System.Drawing.Point(626, 28)
        Me.cmdCalcspunte.Name = "cmdCalcspunte"
        Me.cmdCalcspunte.Size = New System.Drawing.Size(120, 22)
        Me.cmdCalcspunte.Text = "&Calcola spunte"
        '
        'cmdStatistiche
        '
        Me.cmdStatistiche.Location = New System.Drawing.Point(752, 28)
        Me.cmdStatistiche.Name = "cmdStatistiche"
        Me.cmdStatistiche.Size = New System.Drawing.Size(120, 22)
        Me.cmdStatistiche.Text = "&Statistiche"
        '
        'pnGrid
        '
        Me.pnGrid.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGrid.Controls.Add(Me.grPngr)
        Me.pnGrid.Controls.Add(Me.edRegFull)
        Me.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGrid.Name = "pnGrid"
        '
        'grPngr
        '
        Me.grPngr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grPngr.MainView = Me.grvPngr
        Me.grPngr.Name = "grPngr"
        '
        'grvPngr
        '
        Me.grvPngr.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pn_datreg, Me.pn_numreg, Me.pn_riga, Me.pn_causale, Me.pn_descauc, Me.pn_dare, Me.pn_avere, Me.xx_saldo, Me.pn_spunta, Me.pn_dtvaluta, Me.pn_datini, Me.pn_datfin, Me.pn_descr, Me.pn_datdoc, Me.pn_alfdoc, Me.pn_numdoc, Me.pn_annpar, Me.pn_alfpar, Me.pn_numpar, Me.pn_controp, Me.xx_controp, Me.pn_numpro, Me.pn_alfpro, Me.pn_codvalu, Me.xx_codvalu, Me.pn_cambio, Me.pn_dareval, Me.pn_avereval, Me.xx_saldov, Me.pn_chiusecb, Me.pn_dtcomplaf, Me.pn_dtcomiva, Me.pn_ultagg, Me.pn_opnome, Me.xx_conto, Me.codditt})
        '
        'pn_datreg
        '
        Me.pn_datreg.FieldName = "pn_datreg"
        Me.pn_datreg.Name = "pn_datreg"
        Me.pn_datreg.VisibleIndex = 0
        '
        'pn_numreg
        '
        Me.pn_numreg.FieldName = "pn_numreg"
        Me.pn_numreg.Name = "pn_numreg"
        Me.pn_numreg.VisibleIndex = 1
        '
        'pn_riga
        '
        Me.pn_riga.FieldName = "pn_riga"
        Me.pn_riga.Name = "pn_riga"
        Me.pn_riga.VisibleIndex = 2
        '
        'pn_causale
        '
        Me.pn_causale.FieldName = "pn_causale"
        Me.pn_causale.Name = "pn_causale"
        Me.pn_causale.VisibleIndex = 3
        '
        'pn_descauc
        '
        Me.pn_descauc.FieldName = "pn_descauc"
        Me.pn_descauc.Name = "pn_descauc"
        Me.pn_descauc.VisibleIndex = 4
        '
        'pn_dare
        '
        Me.pn_dare.FieldName = "pn_dare"
        Me.pn_dare.Name = "pn_dare"
        Me.pn_dare.VisibleIndex = 5
        '
        'pn_avere
        '
        Me.pn_avere.FieldName = "pn_avere"
        Me.pn_avere.Name = "pn_avere"
        Me.pn_avere.VisibleIndex = 6
        '
        'xx_saldo
        '
        Me.xx_saldo.FieldName = "xx_saldo"
        Me.xx_saldo.Name = "xx_saldo"
        Me.xx_saldo.VisibleIndex = 7
        '
        'pn_spunta
        '
        Me.pn_spunta.FieldName = "pn_spunta"
        Me.pn_spunta.Name = "pn_spunta"
        Me.pn_spunta.VisibleIndex = 8
        '
        'pn_dtvaluta
        '
        Me.pn_dtvaluta.FieldName = "pn_dtvaluta"
        Me.pn_dtvaluta.Name = "pn_dtvaluta"
        Me.pn_dtvaluta.VisibleIndex = 9
        '
        'pn_datini
        '
        Me.pn_datini.FieldName = "pn_datini"
        Me.pn_datini.Name = "pn_datini"
        Me.pn_datini.VisibleIndex = 10
        '
        'pn_datfin
        '
        Me.pn_datfin.FieldName = "pn_datfin"
        Me.pn_datfin.Name = "pn_datfin"
        Me.pn_datfin.VisibleIndex = 11
        '
        'pn_descr
        '
        Me.pn_descr.FieldName = "pn_descr"
        Me.pn_descr.Name = "pn_descr"
        Me.pn_descr.VisibleIndex = 12
        '
        'pn_datdoc
        '
        Me.pn_datdoc.FieldName = "pn_datdoc"
        Me.pn_datdoc.Name = "pn_datdoc"
        Me.pn_datdoc.VisibleIndex = 13
        '
        'pn_alfdoc
        '
        Me.pn_alfdoc.FieldName = "pn_alfdoc"
        Me.pn_alfdoc.Name = "pn_alfdoc"
        Me.pn_alfdoc.VisibleIndex = 14
        '
        'pn_numdoc
        '
        Me.pn_numdoc.FieldName = "pn_numdoc"
        Me.pn_numdoc.Name = "pn_numdoc"
        Me.pn_numdoc.VisibleIndex = 15
        '
        'pn_annpar
        '
        Me.pn_annpar.FieldName = "pn_annpar"
        Me.pn_annpar.Name = "pn_annpar"
        Me.pn_annpar.VisibleIndex = 16
        '
        'pn_alfpar
        '
        Me.pn_alfpar.FieldName = "pn_alfpar"
        Me.pn_alfpar.Name = "pn_alfpar"
        Me.pn_alfpar.VisibleIndex = 17
        '
        'pn_numpar
        '
        Me.pn_numpar.FieldName = "pn_numpar"
        Me.pn_numpar.Name = "pn_numpar"
        Me.pn_numpar.VisibleIndex = 18
        '
        'pn_controp
        '
        Me.pn_controp.FieldName = "pn_controp"
        Me.pn_controp.Name = "pn_controp"
        Me.pn_controp.VisibleIndex = 19
        '
        'xx_controp
        '
        Me.xx_controp.FieldName = "xx_controp"
        Me.xx_controp.Name = "xx_controp"
        Me.xx_controp.VisibleIndex = 20
        '
        'pn_numpro
        '
        Me.pn_numpro.FieldName = "pn_numpro"
        Me.pn_numpro.Name = "pn_numpro"
        Me.pn_numpro.VisibleIndex = 21
        '
        'pn_alfpro
        '
        Me.pn_alfpro.FieldName = "pn_alfpro"
        Me.pn_alfpro.Name = "pn_alfpro"
        Me.pn_alfpro.VisibleIndex = 22
        '
        'pn_codvalu
        '
        Me.pn_codvalu.FieldName = "pn_codvalu"
        Me.pn_codvalu.Name = "pn_codvalu"
        Me.pn_codvalu.VisibleIndex = 23
        '
        'xx_codvalu
        '
        Me.xx_codvalu.FieldName = "xx_codvalu"
        Me.xx_codvalu.Name = "xx_codvalu"
        Me.xx_codvalu.VisibleIndex = 24
        '
        'pn_cambio
        '
        Me.pn_cambio.FieldName = "pn_cambio"
        Me.pn_cambio.Name = "pn_cambio"
        Me.pn_cambio.VisibleIndex = 25
        '
        'pn_dareval
        '
        Me.pn_dareval.FieldName = "pn_dareval"
        Me.pn_dareval.Name = "pn_dareval"
        Me.pn_dareval.VisibleIndex = 26
        '
        'pn_avereval
        '
        Me.pn_avereval.FieldName = "pn_avereval"
        Me.pn_avereval.Name = "pn_avereval"
        Me.pn_avereval.VisibleIndex = 27
        '
        'xx_saldov
        '
        Me.xx_saldov.FieldName = "xx_saldov"
        Me.xx_saldov.Name = "xx_saldov"
        Me.xx_saldov.VisibleIndex = 28
        '
        'pn_chiusecb
        '
        Me.pn_chiusecb.FieldName = "pn_chiusecb"
        Me.pn_chiusecb.Name = "pn_chiusecb"
        Me.pn_chiusecb.VisibleIndex = 29
        '
        'pn_dtcomplaf
        '
        Me.pn_dtcomplaf.FieldName = "pn_dtcomplaf"
        Me.pn_dtcomplaf.Name = "pn_dtcomplaf"
        Me.pn_dtcomplaf.VisibleIndex = 30
        '
        'pn_dtcomiva
        '
        Me.pn_dtcomiva.FieldName = "pn_dtcomiva"
        Me.pn_dtcomiva.Name = "pn_dtcomiva"
        Me.pn_dtcomiva.VisibleIndex = 31
        '
        'pn_ultagg
        '
        Me.pn_ultagg.FieldName = "pn_ultagg"
        Me.pn_ultagg.Name = "pn_ultagg"
        Me.pn_ultagg.VisibleIndex = 32
        '
        'pn_opnome
        '
        Me.pn_opnome.FieldName = "pn_opnome"
        Me.pn_opnome.Name = "pn_opnome"
        Me.pn_opnome.VisibleIndex = 33
        '
        'xx_conto
        '
        Me.xx_conto.FieldName = "xx_conto"
        Me.xx_conto.Name = "xx_conto"
        Me.xx_conto.VisibleIndex = 34
        '
        'codditt
        '
        Me.codditt.FieldName = "codditt"
        Me.codditt.Name = "codditt"
        Me.codditt.VisibleIndex = 35
        '
        'edRegFull
        '
        Me.edRegFull.Dock = System.Windows.Forms.DockStyle.Right
        Me.edRegFull.Name = "edRegFull"
        Me.edRegFull.Size = New System.Drawing.Size(260, 300)
        '
        'FRMCGGRPA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(900, 520)
        Me.Controls.Add(Me.pnGrid)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRMCGGRPA"
        Me.Text = "VISUALIZZAZIONE PARTITARI"
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grPngr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        Me.pnGrid.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
