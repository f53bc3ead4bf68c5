Partial Class FRMCGPART_F
    Inherits FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMCGPART_F))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaGriglia = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbUltimo = New SytaVan.NTSBarButtonItem()
        Me.lbEscomplabel = New SytaVan.NTSLabel()
        Me.cbEscomp = New SytaVan.NTSComboBox()
        Me.edEsaltro = New SytaVan.NTSTextBoxNum()
        Me.lbDatregini = New SytaVan.NTSLabel()
        Me.edDatregini = New SytaVan.NTSTextBoxData()
        Me.lbDatregfin = New SytaVan.NTSLabel()
        Me.edDatregfin = New SytaVan.NTSTextBoxData()
        Me.lbContoda = New SytaVan.NTSLabel()
        Me.edContoda = New SytaVan.NTSTextBoxNum()
        Me.lbContoa = New SytaVan.NTSLabel()
        Me.edContoa = New SytaVan.NTSTextBoxNum()
        Me.fmRegistraz = New SytaVan.NTSGroupBox()
        Me.lbDescr = New SytaVan.NTSLabel()
        Me.edDescr = New SytaVan.NTSTextBoxStr()
        Me.cbTipoconto = New SytaVan.NTSComboBox()
        Me.lbTipoconto = New SytaVan.NTSLabel()
        Me.lbDatregfinNota = New SytaVan.NTSLabel()
        Me.lbDatreginiNota = New SytaVan.NTSLabel()
        Me.cbTipreg = New SytaVan.NTSComboBox()
        Me.lbTipiva = New SytaVan.NTSLabel()
        Me.fmStampa = New SytaVan.NTSGroupBox()
        Me.cbTipoelab = New SytaVan.NTSComboBox()
        Me.lbTipoelab = New SytaVan.NTSLabel()
        Me.cbTipostampa = New SytaVan.NTSComboBox()
        Me.lbTipostampa = New SytaVan.NTSLabel()
        Me.cbOrdinamento = New SytaVan.NTSComboBox()
        Me.lbOrdinamento = New SytaVan.NTSLabel()
        Me.ckConsesprec = New SytaVan.NTSCheckBox()
        Me.ckConsesprecNoDop = New SytaVan.NTSCheckBox()
        Me.ckSaldo = New SytaVan.NTSCheckBox()
        Me.ckStampaFiltri = New SytaVan.NTSCheckBox()
        Me.fmAltridatistampa = New SytaVan.NTSGroupBox()
        Me.edDataelab = New SytaVan.NTSTextBoxData()
        Me.ckStampadataelab = New SytaVan.NTSCheckBox()
        Me.ckStampaDate = New SytaVan.NTSCheckBox()
        Me.ckDescrizioneContropartite = New SytaVan.NTSCheckBox()
        Me.ckUlterioreDescrizione = New SytaVan.NTSCheckBox()
        Me.fmFiltriex2 = New SytaVan.NTSGroupBox()
        Me.ckContiConSaldoPrec = New SytaVan.NTSCheckBox()
        Me.ckOmettiSaldiaZero = New SytaVan.NTSCheckBox()
        Me.ckSoloMovValuta = New SytaVan.NTSCheckBox()
        Me.ckAncheValGem = New SytaVan.NTSCheckBox()
        Me.ckEscludiMovimentiNoLG = New SytaVan.NTSCheckBox()
        Me.fmFiltriex = New SytaVan.NTSGroupBox()
        Me.lbAgente = New SytaVan.NTSLabel()
        Me.edAgente = New SytaVan.NTSTextBoxNum()
        Me.lbAgentelabel = New SytaVan.NTSLabel()
        Me.lbValuta = New SytaVan.NTSLabel()
        Me.edValuta = New SytaVan.NTSTextBoxNum()
        Me.lbValutalabel = New SytaVan.NTSLabel()
        Me.ckVisFullReg = New SytaVan.NTSCheckBox()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEscomp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edEsaltro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatregini.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDatregfin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContoda.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edContoa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmRegistraz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmRegistraz.SuspendLayout()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipoconto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipreg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmStampa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmStampa.SuspendLayout()
        CType(Me.cbTipoelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipostampa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOrdinamento.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckConsesprec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckConsesprecNoDop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSaldo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStampaFiltri.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmAltridatistampa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmAltridatistampa.SuspendLayout()
        CType(Me.edDataelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStampadataelab.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStampaDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDescrizioneContropartite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckUlterioreDescrizione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltriex2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltriex2.SuspendLayout()
        CType(Me.ckContiConSaldoPrec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOmettiSaldiaZero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckSoloMovValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckAncheValGem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEscludiMovimentiNoLG.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltriex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltriex.SuspendLayout()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edValuta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckVisFullReg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.Red
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.Color.Black
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbZoom, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbGuida, Me.tlbEsci, Me.tlbUltimo, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbStampaGriglia})
        Me.NtsBarManager1.MaxItemId = 31
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaGriglia), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.Id = 16
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.Id = 17
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStampaGriglia
        '
        Me.tlbStampaGriglia.Caption = "Stampa su griglia"
        Me.tlbStampaGriglia.Glyph = CType(resources.GetObject("tlbStampaGriglia.Glyph"), System.Drawing.Image)
        Me.tlbStampaGriglia.Id = 27
        Me.tlbStampaGriglia.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F11)
        Me.tlbStampaGriglia.Name = "tlbStampaGriglia"
        Me.tlbStampaGriglia.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Id = 4
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 22
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta stampante"
        Me.tlbImpostaStampante.Id = 25
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Id = 18
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Id = 19
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'tlbUltimo
        '
        Me.tlbUltimo.Caption = "Ultimo"
        Me.tlbUltimo.Id = 20
        Me.tlbUltimo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        Me.tlbUltimo.Name = "tlbUltimo"
        Me.tlbUltimo.Visible = True
        '
        'lbEscomplabel
        '
        Me.lbEscomplabel.AutoSize = True
        Me.lbEscomplabel.BackColor = System.Drawing.Color.Transparent
        Me.lbEscomplabel.Location = New System.Drawing.Point(5, 24)
        Me.lbEscomplabel.Name = "lbEscomplabel"
        Me.lbEscomplabel.NTSDbField = ""
        Me.lbEscomplabel.Size = New System.Drawing.Size(48, 13)
        Me.lbEscomplabel.TabIndex = 8
        Me.lbEscomplabel.Text = "Esercizio"
        Me.lbEscomplabel.Tooltip = ""
        Me.lbEscomplabel.UseMnemonic = False
        '
        'cbEscomp
        '
        Me.cbEscomp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEscomp.DataSource = Nothing
        Me.cbEscomp.DisplayMember = ""
        Me.cbEscomp.Location = New System.Drawing.Point(108, 21)
        Me.cbEscomp.Name = "cbEscomp"
        Me.cbEscomp.NTSDbField = ""
        Me.cbEscomp.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbEscomp.Properties.Appearance.Options.UseBackColor = True
        Me.cbEscomp.Properties.AutoHeight = False
        Me.cbEscomp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEscomp.Properties.DropDownRows = 30
        Me.cbEscomp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbEscomp.SelectedValue = ""
        Me.cbEscomp.Size = New System.Drawing.Size(89, 20)
        Me.cbEscomp.TabIndex = 7
        Me.cbEscomp.ValueMember = ""
        '
        'edEsaltro
        '
        Me.edEsaltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.edEsaltro.EditValue = "0"
        Me.edEsaltro.Location = New System.Drawing.Point(214, 21)
        Me.edEsaltro.Name = "edEsaltro"
        Me.edEsaltro.NTSDbField = ""
        Me.edEsaltro.NTSFormat = "0"
        Me.edEsaltro.NTSForzaVisZoom = False
        Me.edEsaltro.NTSOldValue = ""
        Me.edEsaltro.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edEsaltro.Properties.Appearance.Options.UseBackColor = True
        Me.edEsaltro.Properties.Appearance.Options.UseTextOptions = True
        Me.edEsaltro.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edEsaltro.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edEsaltro.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edEsaltro.Properties.AutoHeight = False
        Me.edEsaltro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edEsaltro.Properties.MaxLength = 65536
        Me.edEsaltro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edEsaltro.Size = New System.Drawing.Size(73, 20)
        Me.edEsaltro.TabIndex = 9
        Me.edEsaltro.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edEsaltro.TextInt = CType(0, Long)
        '
        'lbDatregini
        '
        Me.lbDatregini.AutoSize = True
        Me.lbDatregini.BackColor = System.Drawing.Color.Transparent
        Me.lbDatregini.Location = New System.Drawing.Point(5, 46)
        Me.lbDatregini.Name = "lbDatregini"
        Me.lbDatregini.NTSDbField = ""
        Me.lbDatregini.Size = New System.Drawing.Size(55, 13)
        Me.lbDatregini.TabIndex = 16
        Me.lbDatregini.Text = "Dal giorno"
        Me.lbDatregini.Tooltip = ""
        Me.lbDatregini.UseMnemonic = False
        '
        'edDatregini
        '
        Me.edDatregini.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatregini.EditValue = ""
        Me.edDatregini.Location = New System.Drawing.Point(108, 43)
        Me.edDatregini.Name = "edDatregini"
        Me.edDatregini.NTSDbField = ""
        Me.edDatregini.NTSForzaVisZoom = False
        Me.edDatregini.NTSOldValue = "01/01/1900"
        Me.edDatregini.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDatregini.Properties.Appearance.Options.UseBackColor = True
        Me.edDatregini.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatregini.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatregini.Properties.AutoHeight = False
        Me.edDatregini.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatregini.Properties.MaxLength = 65536
        Me.edDatregini.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatregini.Size = New System.Drawing.Size(89, 20)
        Me.edDatregini.TabIndex = 15
        Me.edDatregini.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbDatregfin
        '
        Me.lbDatregfin.AutoSize = True
        Me.lbDatregfin.BackColor = System.Drawing.Color.Transparent
        Me.lbDatregfin.Location = New System.Drawing.Point(5, 68)
        Me.lbDatregfin.Name = "lbDatregfin"
        Me.lbDatregfin.NTSDbField = ""
        Me.lbDatregfin.Size = New System.Drawing.Size(49, 13)
        Me.lbDatregfin.TabIndex = 17
        Me.lbDatregfin.Text = "Al giorno"
        Me.lbDatregfin.Tooltip = ""
        Me.lbDatregfin.UseMnemonic = False
        '
        'edDatregfin
        '
        Me.edDatregfin.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDatregfin.EditValue = ""
        Me.edDatregfin.Location = New System.Drawing.Point(108, 65)
        Me.edDatregfin.Name = "edDatregfin"
        Me.edDatregfin.NTSDbField = ""
        Me.edDatregfin.NTSForzaVisZoom = False
        Me.edDatregfin.NTSOldValue = "31/12/2099"
        Me.edDatregfin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDatregfin.Properties.Appearance.Options.UseBackColor = True
        Me.edDatregfin.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDatregfin.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDatregfin.Properties.AutoHeight = False
        Me.edDatregfin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDatregfin.Properties.MaxLength = 65536
        Me.edDatregfin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDatregfin.Size = New System.Drawing.Size(89, 20)
        Me.edDatregfin.TabIndex = 14
        Me.edDatregfin.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lbContoda
        '
        Me.lbContoda.AutoSize = True
        Me.lbContoda.BackColor = System.Drawing.Color.Transparent
        Me.lbContoda.Location = New System.Drawing.Point(5, 113)
        Me.lbContoda.Name = "lbContoda"
        Me.lbContoda.NTSDbField = ""
        Me.lbContoda.Size = New System.Drawing.Size(60, 13)
        Me.lbContoda.TabIndex = 18
        Me.lbContoda.Text = "Da/a conto"
        Me.lbContoda.Tooltip = ""
        Me.lbContoda.UseMnemonic = False
        '
        'edContoda
        '
        Me.edContoda.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContoda.EditValue = "0"
        Me.edContoda.Location = New System.Drawing.Point(108, 110)
        Me.edContoda.Name = "edContoda"
        Me.edContoda.NTSDbField = ""
        Me.edContoda.NTSFormat = "0"
        Me.edContoda.NTSForzaVisZoom = False
        Me.edContoda.NTSOldValue = ""
        Me.edContoda.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edContoda.Properties.Appearance.Options.UseBackColor = True
        Me.edContoda.Properties.Appearance.Options.UseTextOptions = True
        Me.edContoda.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContoda.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContoda.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContoda.Properties.AutoHeight = False
        Me.edContoda.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edContoda.Properties.MaxLength = 65536
        Me.edContoda.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContoda.Size = New System.Drawing.Size(89, 20)
        Me.edContoda.TabIndex = 19
        Me.edContoda.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edContoda.TextInt = CType(0, Long)
        '
        'lbContoa
        '
        Me.lbContoa.AutoSize = True
        Me.lbContoa.BackColor = System.Drawing.Color.Transparent
        Me.lbContoa.Location = New System.Drawing.Point(197, 113)
        Me.lbContoa.Name = "lbContoa"
        Me.lbContoa.NTSDbField = ""
        Me.lbContoa.Size = New System.Drawing.Size(17, 13)
        Me.lbContoa.TabIndex = 20
        Me.lbContoa.Text = " / "
        Me.lbContoa.Tooltip = ""
        Me.lbContoa.UseMnemonic = False
        '
        'edContoa
        '
        Me.edContoa.Cursor = System.Windows.Forms.Cursors.Default
        Me.edContoa.EditValue = "999999999"
        Me.edContoa.Location = New System.Drawing.Point(214, 110)
        Me.edContoa.Name = "edContoa"
        Me.edContoa.NTSDbField = ""
        Me.edContoa.NTSFormat = "0"
        Me.edContoa.NTSForzaVisZoom = False
        Me.edContoa.NTSOldValue = "999999999"
        Me.edContoa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edContoa.Properties.Appearance.Options.UseBackColor = True
        Me.edContoa.Properties.Appearance.Options.UseTextOptions = True
        Me.edContoa.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edContoa.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edContoa.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edContoa.Properties.AutoHeight = False
        Me.edContoa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edContoa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edContoa.Size = New System.Drawing.Size(89, 20)
        Me.edContoa.TabIndex = 21
        Me.edContoa.TextDec = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.edContoa.TextInt = CType(999999999, Long)
        '
        'fmRegistraz
        '
        Me.fmRegistraz.AllowDrop = True
        Me.fmRegistraz.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmRegistraz.Appearance.Options.UseBackColor = True
        Me.fmRegistraz.Controls.Add(Me.lbDescr)
        Me.fmRegistraz.Controls.Add(Me.edDescr)
        Me.fmRegistraz.Controls.Add(Me.cbTipoconto)
        Me.fmRegistraz.Controls.Add(Me.lbTipoconto)
        Me.fmRegistraz.Controls.Add(Me.lbDatregfinNota)
        Me.fmRegistraz.Controls.Add(Me.lbDatreginiNota)
        Me.fmRegistraz.Controls.Add(Me.cbTipreg)
        Me.fmRegistraz.Controls.Add(Me.lbTipiva)
        Me.fmRegistraz.Controls.Add(Me.lbDatregini)
        Me.fmRegistraz.Controls.Add(Me.cbEscomp)
        Me.fmRegistraz.Controls.Add(Me.lbEscomplabel)
        Me.fmRegistraz.Controls.Add(Me.edContoa)
        Me.fmRegistraz.Controls.Add(Me.edEsaltro)
        Me.fmRegistraz.Controls.Add(Me.edDatregfin)
        Me.fmRegistraz.Controls.Add(Me.lbContoa)
        Me.fmRegistraz.Controls.Add(Me.lbDatregfin)
        Me.fmRegistraz.Controls.Add(Me.edContoda)
        Me.fmRegistraz.Controls.Add(Me.edDatregini)
        Me.fmRegistraz.Controls.Add(Me.lbContoda)
        Me.fmRegistraz.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmRegistraz.Location = New System.Drawing.Point(5, 34)
        Me.fmRegistraz.Name = "fmRegistraz"
        Me.fmRegistraz.Size = New System.Drawing.Size(395, 179)
        Me.fmRegistraz.TabIndex = 55
        Me.fmRegistraz.Text = "Registrazione"
        '
        'lbDescr
        '
        Me.lbDescr.AutoSize = True
        Me.lbDescr.BackColor = System.Drawing.Color.Transparent
        Me.lbDescr.Location = New System.Drawing.Point(5, 157)
        Me.lbDescr.Name = "lbDescr"
        Me.lbDescr.NTSDbField = ""
        Me.lbDescr.Size = New System.Drawing.Size(61, 13)
        Me.lbDescr.TabIndex = 23
        Me.lbDescr.Text = "Descrizione"
        Me.lbDescr.Tooltip = ""
        Me.lbDescr.UseMnemonic = False
        '
        'edDescr
        '
        Me.edDescr.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDescr.Location = New System.Drawing.Point(108, 154)
        Me.edDescr.Name = "edDescr"
        Me.edDescr.NTSDbField = ""
        Me.edDescr.NTSForzaVisZoom = False
        Me.edDescr.NTSOldValue = ""
        Me.edDescr.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDescr.Properties.Appearance.Options.UseBackColor = True
        Me.edDescr.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDescr.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDescr.Properties.AutoHeight = False
        Me.edDescr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDescr.Properties.MaxLength = 65536
        Me.edDescr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDescr.Size = New System.Drawing.Size(270, 20)
        Me.edDescr.TabIndex = 21
        Me.edDescr.TextStr = ""
        '
        'cbTipoconto
        '
        Me.cbTipoconto.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoconto.DataSource = Nothing
        Me.cbTipoconto.DisplayMember = ""
        Me.cbTipoconto.Location = New System.Drawing.Point(108, 88)
        Me.cbTipoconto.Name = "cbTipoconto"
        Me.cbTipoconto.NTSDbField = ""
        Me.cbTipoconto.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipoconto.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipoconto.Properties.AutoHeight = False
        Me.cbTipoconto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoconto.Properties.DropDownRows = 30
        Me.cbTipoconto.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoconto.SelectedValue = ""
        Me.cbTipoconto.Size = New System.Drawing.Size(106, 20)
        Me.cbTipoconto.TabIndex = 60
        Me.cbTipoconto.ValueMember = ""
        '
        'lbTipoconto
        '
        Me.lbTipoconto.AutoSize = True
        Me.lbTipoconto.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoconto.Location = New System.Drawing.Point(5, 91)
        Me.lbTipoconto.Name = "lbTipoconto"
        Me.lbTipoconto.NTSDbField = ""
        Me.lbTipoconto.Size = New System.Drawing.Size(57, 13)
        Me.lbTipoconto.TabIndex = 59
        Me.lbTipoconto.Text = "Tipo conto"
        Me.lbTipoconto.Tooltip = ""
        Me.lbTipoconto.UseMnemonic = False
        '
        'lbDatregfinNota
        '
        Me.lbDatregfinNota.AutoSize = True
        Me.lbDatregfinNota.BackColor = System.Drawing.Color.Transparent
        Me.lbDatregfinNota.Location = New System.Drawing.Point(211, 68)
        Me.lbDatregfinNota.Name = "lbDatregfinNota"
        Me.lbDatregfinNota.NTSDbField = ""
        Me.lbDatregfinNota.Size = New System.Drawing.Size(148, 13)
        Me.lbDatregfinNota.TabIndex = 58
        Me.lbDatregfinNota.Text = "(vuoto -> data fine esercizio)"
        Me.lbDatregfinNota.Tooltip = ""
        Me.lbDatregfinNota.UseMnemonic = False
        '
        'lbDatreginiNota
        '
        Me.lbDatreginiNota.AutoSize = True
        Me.lbDatreginiNota.BackColor = System.Drawing.Color.Transparent
        Me.lbDatreginiNota.Location = New System.Drawing.Point(211, 46)
        Me.lbDatreginiNota.Name = "lbDatreginiNota"
        Me.lbDatreginiNota.NTSDbField = ""
        Me.lbDatreginiNota.Size = New System.Drawing.Size(153, 13)
        Me.lbDatreginiNota.TabIndex = 57
        Me.lbDatreginiNota.Text = "(vuoto -> data inizio esercizio)"
        Me.lbDatreginiNota.Tooltip = ""
        Me.lbDatreginiNota.UseMnemonic = False
        '
        'cbTipreg
        '
        Me.cbTipreg.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipreg.DataSource = Nothing
        Me.cbTipreg.DisplayMember = ""
        Me.cbTipreg.Location = New System.Drawing.Point(108, 132)
        Me.cbTipreg.Name = "cbTipreg"
        Me.cbTipreg.NTSDbField = ""
        Me.cbTipreg.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipreg.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipreg.Properties.AutoHeight = False
        Me.cbTipreg.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipreg.Properties.DropDownRows = 30
        Me.cbTipreg.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipreg.SelectedValue = ""
        Me.cbTipreg.Size = New System.Drawing.Size(106, 20)
        Me.cbTipreg.TabIndex = 56
        Me.cbTipreg.ValueMember = ""
        '
        'lbTipiva
        '
        Me.lbTipiva.AutoSize = True
        Me.lbTipiva.BackColor = System.Drawing.Color.Transparent
        Me.lbTipiva.Location = New System.Drawing.Point(5, 135)
        Me.lbTipiva.Name = "lbTipiva"
        Me.lbTipiva.NTSDbField = ""
        Me.lbTipiva.Size = New System.Drawing.Size(92, 13)
        Me.lbTipiva.TabIndex = 55
        Me.lbTipiva.Text = "Tipo registrazione"
        Me.lbTipiva.Tooltip = ""
        Me.lbTipiva.UseMnemonic = False
        '
        'fmStampa
        '
        Me.fmStampa.AllowDrop = True
        Me.fmStampa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmStampa.Appearance.Options.UseBackColor = True
        Me.fmStampa.Controls.Add(Me.cbTipoelab)
        Me.fmStampa.Controls.Add(Me.lbTipoelab)
        Me.fmStampa.Controls.Add(Me.cbTipostampa)
        Me.fmStampa.Controls.Add(Me.lbTipostampa)
        Me.fmStampa.Controls.Add(Me.cbOrdinamento)
        Me.fmStampa.Controls.Add(Me.lbOrdinamento)
        Me.fmStampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmStampa.Location = New System.Drawing.Point(406, 34)
        Me.fmStampa.Name = "fmStampa"
        Me.fmStampa.Size = New System.Drawing.Size(302, 92)
        Me.fmStampa.TabIndex = 56
        Me.fmStampa.Text = "Stampa"
        '
        'cbTipoelab
        '
        Me.cbTipoelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoelab.DataSource = Nothing
        Me.cbTipoelab.DisplayMember = ""
        Me.cbTipoelab.Location = New System.Drawing.Point(149, 66)
        Me.cbTipoelab.Name = "cbTipoelab"
        Me.cbTipoelab.NTSDbField = ""
        Me.cbTipoelab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipoelab.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipoelab.Properties.AutoHeight = False
        Me.cbTipoelab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoelab.Properties.DropDownRows = 30
        Me.cbTipoelab.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoelab.SelectedValue = ""
        Me.cbTipoelab.Size = New System.Drawing.Size(142, 20)
        Me.cbTipoelab.TabIndex = 64
        Me.cbTipoelab.ValueMember = ""
        '
        'lbTipoelab
        '
        Me.lbTipoelab.AutoSize = True
        Me.lbTipoelab.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoelab.Location = New System.Drawing.Point(6, 69)
        Me.lbTipoelab.Name = "lbTipoelab"
        Me.lbTipoelab.NTSDbField = ""
        Me.lbTipoelab.Size = New System.Drawing.Size(91, 13)
        Me.lbTipoelab.TabIndex = 63
        Me.lbTipoelab.Text = "Tipo elaborazione"
        Me.lbTipoelab.Tooltip = ""
        Me.lbTipoelab.UseMnemonic = False
        '
        'cbTipostampa
        '
        Me.cbTipostampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipostampa.DataSource = Nothing
        Me.cbTipostampa.DisplayMember = ""
        Me.cbTipostampa.Location = New System.Drawing.Point(149, 22)
        Me.cbTipostampa.Name = "cbTipostampa"
        Me.cbTipostampa.NTSDbField = ""
        Me.cbTipostampa.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbTipostampa.Properties.Appearance.Options.UseBackColor = True
        Me.cbTipostampa.Properties.AutoHeight = False
        Me.cbTipostampa.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipostampa.Properties.DropDownRows = 30
        Me.cbTipostampa.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipostampa.SelectedValue = ""
        Me.cbTipostampa.Size = New System.Drawing.Size(142, 20)
        Me.cbTipostampa.TabIndex = 62
        Me.cbTipostampa.ValueMember = ""
        '
        'lbTipostampa
        '
        Me.lbTipostampa.AutoSize = True
        Me.lbTipostampa.BackColor = System.Drawing.Color.Transparent
        Me.lbTipostampa.Location = New System.Drawing.Point(6, 25)
        Me.lbTipostampa.Name = "lbTipostampa"
        Me.lbTipostampa.NTSDbField = ""
        Me.lbTipostampa.Size = New System.Drawing.Size(65, 13)
        Me.lbTipostampa.TabIndex = 61
        Me.lbTipostampa.Text = "Tipo stampa"
        Me.lbTipostampa.Tooltip = ""
        Me.lbTipostampa.UseMnemonic = False
        '
        'cbOrdinamento
        '
        Me.cbOrdinamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbOrdinamento.DataSource = Nothing
        Me.cbOrdinamento.DisplayMember = ""
        Me.cbOrdinamento.Location = New System.Drawing.Point(149, 44)
        Me.cbOrdinamento.Name = "cbOrdinamento"
        Me.cbOrdinamento.NTSDbField = ""
        Me.cbOrdinamento.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.cbOrdinamento.Properties.Appearance.Options.UseBackColor = True
        Me.cbOrdinamento.Properties.AutoHeight = False
        Me.cbOrdinamento.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbOrdinamento.Properties.DropDownRows = 30
        Me.cbOrdinamento.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbOrdinamento.SelectedValue = ""
        Me.cbOrdinamento.Size = New System.Drawing.Size(142, 20)
        Me.cbOrdinamento.TabIndex = 57
        Me.cbOrdinamento.ValueMember = ""
        '
        'lbOrdinamento
        '
        Me.lbOrdinamento.AutoSize = True
        Me.lbOrdinamento.BackColor = System.Drawing.Color.Transparent
        Me.lbOrdinamento.Location = New System.Drawing.Point(6, 47)
        Me.lbOrdinamento.Name = "lbOrdinamento"
        Me.lbOrdinamento.NTSDbField = ""
        Me.lbOrdinamento.Size = New System.Drawing.Size(69, 13)
        Me.lbOrdinamento.TabIndex = 24
        Me.lbOrdinamento.Text = "Ordinamento"
        Me.lbOrdinamento.Tooltip = ""
        Me.lbOrdinamento.UseMnemonic = False
        '
        'ckConsesprec
        '
        Me.ckConsesprec.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConsesprec.EditValue = True
        Me.ckConsesprec.Location = New System.Drawing.Point(643, 126)
        Me.ckConsesprec.Name = "ckConsesprec"
        Me.ckConsesprec.NTSCheckValue = "S"
        Me.ckConsesprec.NTSUnCheckValue = "N"
        Me.ckConsesprec.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConsesprec.Properties.Appearance.Options.UseBackColor = True
        Me.ckConsesprec.Properties.AutoHeight = False
        Me.ckConsesprec.Properties.Caption = "Conside&ra anche esercizio precedente (doppio es.)"
        Me.ckConsesprec.Size = New System.Drawing.Size(54, 19)
        Me.ckConsesprec.TabIndex = 58
        Me.ckConsesprec.Visible = False
        '
        'ckConsesprecNoDop
        '
        Me.ckConsesprecNoDop.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckConsesprecNoDop.Location = New System.Drawing.Point(635, 147)
        Me.ckConsesprecNoDop.Name = "ckConsesprecNoDop"
        Me.ckConsesprecNoDop.NTSCheckValue = "S"
        Me.ckConsesprecNoDop.NTSUnCheckValue = "N"
        Me.ckConsesprecNoDop.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckConsesprecNoDop.Properties.Appearance.Options.UseBackColor = True
        Me.ckConsesprecNoDop.Properties.AutoHeight = False
        Me.ckConsesprecNoDop.Properties.Caption = "Considera anche esercizio precedente (&No doppio es.)"
        Me.ckConsesprecNoDop.Size = New System.Drawing.Size(66, 19)
        Me.ckConsesprecNoDop.TabIndex = 59
        Me.ckConsesprecNoDop.Visible = False
        '
        'ckSaldo
        '
        Me.ckSaldo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSaldo.EditValue = True
        Me.ckSaldo.Location = New System.Drawing.Point(411, 132)
        Me.ckSaldo.Name = "ckSaldo"
        Me.ckSaldo.NTSCheckValue = "S"
        Me.ckSaldo.NTSUnCheckValue = "N"
        Me.ckSaldo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSaldo.Properties.Appearance.Options.UseBackColor = True
        Me.ckSaldo.Properties.AutoHeight = False
        Me.ckSaldo.Properties.Caption = "Ca&lcola Saldo Progressivi/Saldo partite"
        Me.ckSaldo.Size = New System.Drawing.Size(217, 19)
        Me.ckSaldo.TabIndex = 63
        '
        'ckStampaFiltri
        '
        Me.ckStampaFiltri.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckStampaFiltri.Location = New System.Drawing.Point(411, 194)
        Me.ckStampaFiltri.Name = "ckStampaFiltri"
        Me.ckStampaFiltri.NTSCheckValue = "S"
        Me.ckStampaFiltri.NTSUnCheckValue = "N"
        Me.ckStampaFiltri.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStampaFiltri.Properties.Appearance.Options.UseBackColor = True
        Me.ckStampaFiltri.Properties.AutoHeight = False
        Me.ckStampaFiltri.Properties.Caption = "Stampa i filtri impostati in maschera in report"
        Me.ckStampaFiltri.Size = New System.Drawing.Size(242, 19)
        Me.ckStampaFiltri.TabIndex = 63
        '
        'fmAltridatistampa
        '
        Me.fmAltridatistampa.AllowDrop = True
        Me.fmAltridatistampa.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmAltridatistampa.Appearance.Options.UseBackColor = True
        Me.fmAltridatistampa.Controls.Add(Me.edDataelab)
        Me.fmAltridatistampa.Controls.Add(Me.ckStampadataelab)
        Me.fmAltridatistampa.Controls.Add(Me.ckStampaDate)
        Me.fmAltridatistampa.Controls.Add(Me.ckDescrizioneContropartite)
        Me.fmAltridatistampa.Controls.Add(Me.ckUlterioreDescrizione)
        Me.fmAltridatistampa.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmAltridatistampa.Location = New System.Drawing.Point(447, 217)
        Me.fmAltridatistampa.Name = "fmAltridatistampa"
        Me.fmAltridatistampa.Size = New System.Drawing.Size(261, 95)
        Me.fmAltridatistampa.TabIndex = 65
        Me.fmAltridatistampa.Text = "Altri dati per stampa video/stampante"
        '
        'edDataelab
        '
        Me.edDataelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataelab.EditValue = ""
        Me.edDataelab.Location = New System.Drawing.Point(161, 73)
        Me.edDataelab.Name = "edDataelab"
        Me.edDataelab.NTSDbField = ""
        Me.edDataelab.NTSForzaVisZoom = False
        Me.edDataelab.NTSOldValue = "01/01/1900"
        Me.edDataelab.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edDataelab.Properties.Appearance.Options.UseBackColor = True
        Me.edDataelab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataelab.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataelab.Properties.AutoHeight = False
        Me.edDataelab.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataelab.Properties.MaxLength = 65536
        Me.edDataelab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataelab.Size = New System.Drawing.Size(89, 20)
        Me.edDataelab.TabIndex = 66
        Me.edDataelab.TextData = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'ckStampadataelab
        '
        Me.ckStampadataelab.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckStampadataelab.EditValue = True
        Me.ckStampadataelab.Location = New System.Drawing.Point(5, 74)
        Me.ckStampadataelab.Name = "ckStampadataelab"
        Me.ckStampadataelab.NTSCheckValue = "S"
        Me.ckStampadataelab.NTSUnCheckValue = "N"
        Me.ckStampadataelab.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStampadataelab.Properties.Appearance.Options.UseBackColor = True
        Me.ckStampadataelab.Properties.AutoHeight = False
        Me.ckStampadataelab.Properties.Caption = "Stampa data"
        Me.ckStampadataelab.Size = New System.Drawing.Size(178, 19)
        Me.ckStampadataelab.TabIndex = 65
        '
        'ckStampaDate
        '
        Me.ckStampaDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckStampaDate.Location = New System.Drawing.Point(5, 56)
        Me.ckStampaDate.Name = "ckStampaDate"
        Me.ckStampaDate.NTSCheckValue = "S"
        Me.ckStampaDate.NTSUnCheckValue = "N"
        Me.ckStampaDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStampaDate.Properties.Appearance.Options.UseBackColor = True
        Me.ckStampaDate.Properties.AutoHeight = False
        Me.ckStampaDate.Properties.Caption = "Stampa date competenza economica e valuta"
        Me.ckStampaDate.Size = New System.Drawing.Size(245, 19)
        Me.ckStampaDate.TabIndex = 64
        '
        'ckDescrizioneContropartite
        '
        Me.ckDescrizioneContropartite.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDescrizioneContropartite.Location = New System.Drawing.Point(5, 38)
        Me.ckDescrizioneContropartite.Name = "ckDescrizioneContropartite"
        Me.ckDescrizioneContropartite.NTSCheckValue = "S"
        Me.ckDescrizioneContropartite.NTSUnCheckValue = "N"
        Me.ckDescrizioneContropartite.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDescrizioneContropartite.Properties.Appearance.Options.UseBackColor = True
        Me.ckDescrizioneContropartite.Properties.AutoHeight = False
        Me.ckDescrizioneContropartite.Properties.Caption = "Stampa descrizione contropartite"
        Me.ckDescrizioneContropartite.Size = New System.Drawing.Size(189, 19)
        Me.ckDescrizioneContropartite.TabIndex = 63
        '
        'ckUlterioreDescrizione
        '
        Me.ckUlterioreDescrizione.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUlterioreDescrizione.Location = New System.Drawing.Point(5, 20)
        Me.ckUlterioreDescrizione.Name = "ckUlterioreDescrizione"
        Me.ckUlterioreDescrizione.NTSCheckValue = "S"
        Me.ckUlterioreDescrizione.NTSUnCheckValue = "N"
        Me.ckUlterioreDescrizione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUlterioreDescrizione.Properties.Appearance.Options.UseBackColor = True
        Me.ckUlterioreDescrizione.Properties.AutoHeight = False
        Me.ckUlterioreDescrizione.Properties.Caption = "Stampa ulteriore descrizione"
        Me.ckUlterioreDescrizione.Size = New System.Drawing.Size(168, 19)
        Me.ckUlterioreDescrizione.TabIndex = 62
        '
        'fmFiltriex2
        '
        Me.fmFiltriex2.AllowDrop = True
        Me.fmFiltriex2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltriex2.Appearance.Options.UseBackColor = True
        Me.fmFiltriex2.Controls.Add(Me.ckContiConSaldoPrec)
        Me.fmFiltriex2.Controls.Add(Me.ckOmettiSaldiaZero)
        Me.fmFiltriex2.Controls.Add(Me.ckSoloMovValuta)
        Me.fmFiltriex2.Controls.Add(Me.ckAncheValGem)
        Me.fmFiltriex2.Controls.Add(Me.ckEscludiMovimentiNoLG)
        Me.fmFiltriex2.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFiltriex2.Location = New System.Drawing.Point(5, 316)
        Me.fmFiltriex2.Name = "fmFiltriex2"
        Me.fmFiltriex2.Size = New System.Drawing.Size(703, 80)
        Me.fmFiltriex2.TabIndex = 64
        Me.fmFiltriex2.Text = "Ulteriori filtri 2"
        '
        'ckContiConSaldoPrec
        '
        Me.ckContiConSaldoPrec.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckContiConSaldoPrec.Location = New System.Drawing.Point(308, 40)
        Me.ckContiConSaldoPrec.Name = "ckContiConSaldoPrec"
        Me.ckContiConSaldoPrec.NTSCheckValue = "S"
        Me.ckContiConSaldoPrec.NTSUnCheckValue = "N"
        Me.ckContiConSaldoPrec.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckContiConSaldoPrec.Properties.Appearance.Options.UseBackColor = True
        Me.ckContiConSaldoPrec.Properties.AutoHeight = False
        Me.ckContiConSaldoPrec.Properties.Caption = "Considera anche non movim. ma con saldo precededente"
        Me.ckContiConSaldoPrec.Size = New System.Drawing.Size(315, 19)
        Me.ckContiConSaldoPrec.TabIndex = 65
        '
        'ckOmettiSaldiaZero
        '
        Me.ckOmettiSaldiaZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOmettiSaldiaZero.Location = New System.Drawing.Point(308, 20)
        Me.ckOmettiSaldiaZero.Name = "ckOmettiSaldiaZero"
        Me.ckOmettiSaldiaZero.NTSCheckValue = "S"
        Me.ckOmettiSaldiaZero.NTSUnCheckValue = "N"
        Me.ckOmettiSaldiaZero.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOmettiSaldiaZero.Properties.Appearance.Options.UseBackColor = True
        Me.ckOmettiSaldiaZero.Properties.AutoHeight = False
        Me.ckOmettiSaldiaZero.Properties.Caption = "Ometti conti con saldo pari a zero"
        Me.ckOmettiSaldiaZero.Size = New System.Drawing.Size(190, 19)
        Me.ckOmettiSaldiaZero.TabIndex = 64
        '
        'ckSoloMovValuta
        '
        Me.ckSoloMovValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckSoloMovValuta.Location = New System.Drawing.Point(5, 60)
        Me.ckSoloMovValuta.Name = "ckSoloMovValuta"
        Me.ckSoloMovValuta.NTSCheckValue = "S"
        Me.ckSoloMovValuta.NTSUnCheckValue = "N"
        Me.ckSoloMovValuta.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckSoloMovValuta.Properties.Appearance.Options.UseBackColor = True
        Me.ckSoloMovValuta.Properties.AutoHeight = False
        Me.ckSoloMovValuta.Properties.Caption = "Considera solo i movimenti nella valuta indicata"
        Me.ckSoloMovValuta.Size = New System.Drawing.Size(256, 19)
        Me.ckSoloMovValuta.TabIndex = 63
        '
        'ckAncheValGem
        '
        Me.ckAncheValGem.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckAncheValGem.Location = New System.Drawing.Point(5, 40)
        Me.ckAncheValGem.Name = "ckAncheValGem"
        Me.ckAncheValGem.NTSCheckValue = "S"
        Me.ckAncheValGem.NTSUnCheckValue = "N"
        Me.ckAncheValGem.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckAncheValGem.Properties.Appearance.Options.UseBackColor = True
        Me.ckAncheValGem.Properties.AutoHeight = False
        Me.ckAncheValGem.Properties.Caption = "Solo conti con valuta zero e valuta gemella"
        Me.ckAncheValGem.Size = New System.Drawing.Size(236, 19)
        Me.ckAncheValGem.TabIndex = 62
        '
        'ckEscludiMovimentiNoLG
        '
        Me.ckEscludiMovimentiNoLG.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEscludiMovimentiNoLG.Location = New System.Drawing.Point(5, 20)
        Me.ckEscludiMovimentiNoLG.Name = "ckEscludiMovimentiNoLG"
        Me.ckEscludiMovimentiNoLG.NTSCheckValue = "S"
        Me.ckEscludiMovimentiNoLG.NTSUnCheckValue = "N"
        Me.ckEscludiMovimentiNoLG.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEscludiMovimentiNoLG.Properties.Appearance.Options.UseBackColor = True
        Me.ckEscludiMovimentiNoLG.Properties.AutoHeight = False
        Me.ckEscludiMovimentiNoLG.Properties.Caption = "Escludi movimenti no Libro Giornale"
        Me.ckEscludiMovimentiNoLG.Size = New System.Drawing.Size(192, 19)
        Me.ckEscludiMovimentiNoLG.TabIndex = 61
        '
        'fmFiltriex
        '
        Me.fmFiltriex.AllowDrop = True
        Me.fmFiltriex.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fmFiltriex.Appearance.Options.UseBackColor = True
        Me.fmFiltriex.Controls.Add(Me.lbAgente)
        Me.fmFiltriex.Controls.Add(Me.edAgente)
        Me.fmFiltriex.Controls.Add(Me.lbAgentelabel)
        Me.fmFiltriex.Controls.Add(Me.lbValuta)
        Me.fmFiltriex.Controls.Add(Me.edValuta)
        Me.fmFiltriex.Controls.Add(Me.lbValutalabel)
        Me.fmFiltriex.Cursor = System.Windows.Forms.Cursors.Default
        Me.fmFiltriex.Location = New System.Drawing.Point(5, 217)
        Me.fmFiltriex.Name = "fmFiltriex"
        Me.fmFiltriex.Size = New System.Drawing.Size(436, 75)
        Me.fmFiltriex.TabIndex = 63
        Me.fmFiltriex.Text = "Ulteriori filtri"
        '
        'lbAgente
        '
        Me.lbAgente.BackColor = System.Drawing.Color.Transparent
        Me.lbAgente.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbAgente.Location = New System.Drawing.Point(176, 46)
        Me.lbAgente.Name = "lbAgente"
        Me.lbAgente.NTSDbField = ""
        Me.lbAgente.Size = New System.Drawing.Size(255, 20)
        Me.lbAgente.TabIndex = 57
        Me.lbAgente.Tooltip = ""
        Me.lbAgente.UseMnemonic = False
        '
        'edAgente
        '
        Me.edAgente.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAgente.EditValue = "0"
        Me.edAgente.Location = New System.Drawing.Point(108, 46)
        Me.edAgente.Name = "edAgente"
        Me.edAgente.NTSDbField = ""
        Me.edAgente.NTSFormat = "0"
        Me.edAgente.NTSForzaVisZoom = False
        Me.edAgente.NTSOldValue = ""
        Me.edAgente.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edAgente.Properties.Appearance.Options.UseBackColor = True
        Me.edAgente.Properties.Appearance.Options.UseTextOptions = True
        Me.edAgente.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAgente.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAgente.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAgente.Properties.AutoHeight = False
        Me.edAgente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAgente.Properties.MaxLength = 65536
        Me.edAgente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAgente.Size = New System.Drawing.Size(62, 20)
        Me.edAgente.TabIndex = 56
        Me.edAgente.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edAgente.TextInt = CType(0, Long)
        '
        'lbAgentelabel
        '
        Me.lbAgentelabel.AutoSize = True
        Me.lbAgentelabel.BackColor = System.Drawing.Color.Transparent
        Me.lbAgentelabel.Location = New System.Drawing.Point(5, 49)
        Me.lbAgentelabel.Name = "lbAgentelabel"
        Me.lbAgentelabel.NTSDbField = ""
        Me.lbAgentelabel.Size = New System.Drawing.Size(80, 13)
        Me.lbAgentelabel.TabIndex = 55
        Me.lbAgentelabel.Text = "Agente (conto)"
        Me.lbAgentelabel.Tooltip = ""
        Me.lbAgentelabel.UseMnemonic = False
        '
        'lbValuta
        '
        Me.lbValuta.BackColor = System.Drawing.Color.Transparent
        Me.lbValuta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbValuta.Location = New System.Drawing.Point(176, 24)
        Me.lbValuta.Name = "lbValuta"
        Me.lbValuta.NTSDbField = ""
        Me.lbValuta.Size = New System.Drawing.Size(255, 20)
        Me.lbValuta.TabIndex = 54
        Me.lbValuta.Tooltip = ""
        Me.lbValuta.UseMnemonic = False
        '
        'edValuta
        '
        Me.edValuta.Cursor = System.Windows.Forms.Cursors.Default
        Me.edValuta.EditValue = "0"
        Me.edValuta.Location = New System.Drawing.Point(108, 24)
        Me.edValuta.Name = "edValuta"
        Me.edValuta.NTSDbField = ""
        Me.edValuta.NTSFormat = "0"
        Me.edValuta.NTSForzaVisZoom = False
        Me.edValuta.NTSOldValue = ""
        Me.edValuta.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.edValuta.Properties.Appearance.Options.UseBackColor = True
        Me.edValuta.Properties.Appearance.Options.UseTextOptions = True
        Me.edValuta.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edValuta.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edValuta.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edValuta.Properties.AutoHeight = False
        Me.edValuta.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edValuta.Properties.MaxLength = 65536
        Me.edValuta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edValuta.Size = New System.Drawing.Size(62, 20)
        Me.edValuta.TabIndex = 10
        Me.edValuta.TextDec = New Decimal(New Integer() {0, 0, 0, 0})
        Me.edValuta.TextInt = CType(0, Long)
        '
        'lbValutalabel
        '
        Me.lbValutalabel.AutoSize = True
        Me.lbValutalabel.BackColor = System.Drawing.Color.Transparent
        Me.lbValutalabel.Location = New System.Drawing.Point(5, 29)
        Me.lbValutalabel.Name = "lbValutalabel"
        Me.lbValutalabel.NTSDbField = ""
        Me.lbValutalabel.Size = New System.Drawing.Size(75, 13)
        Me.lbValutalabel.TabIndex = 9
        Me.lbValutalabel.Text = "Valuta (conto)"
        Me.lbValutalabel.Tooltip = ""
        Me.lbValutalabel.UseMnemonic = False
        '
        'ckVisFullReg
        '
        Me.ckVisFullReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckVisFullReg.Location = New System.Drawing.Point(411, 152)
        Me.ckVisFullReg.Name = "ckVisFullReg"
        Me.ckVisFullReg.NTSCheckValue = "S"
        Me.ckVisFullReg.NTSUnCheckValue = "N"
        Me.ckVisFullReg.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckVisFullReg.Properties.Appearance.Options.UseBackColor = True
        Me.ckVisFullReg.Properties.AutoHeight = False
        Me.ckVisFullReg.Properties.Caption = "Visualizza registrazione completa"
        Me.ckVisFullReg.Size = New System.Drawing.Size(192, 19)
        Me.ckVisFullReg.TabIndex = 67
        '
        'FRMCGPART_F
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(713, 405)
        Me.Controls.Add(Me.ckVisFullReg)
        Me.Controls.Add(Me.ckStampaFiltri)
        Me.Controls.Add(Me.fmAltridatistampa)
        Me.Controls.Add(Me.ckSaldo)
        Me.Controls.Add(Me.fmRegistraz)
        Me.Controls.Add(Me.fmFiltriex2)
        Me.Controls.Add(Me.ckConsesprec)
        Me.Controls.Add(Me.fmFiltriex)
        Me.Controls.Add(Me.fmStampa)
        Me.Controls.Add(Me.ckConsesprecNoDop)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FRMCGPART_F"
        Me.Text = "VISUALIZZA/STAMPA PARTITARI"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEscomp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edEsaltro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatregini.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDatregfin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContoda.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edContoa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmRegistraz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmRegistraz.ResumeLayout(False)
        Me.fmRegistraz.PerformLayout()
        CType(Me.edDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoconto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipreg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmStampa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmStampa.ResumeLayout(False)
        Me.fmStampa.PerformLayout()
        CType(Me.cbTipoelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipostampa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOrdinamento.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConsesprec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckConsesprecNoDop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSaldo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStampaFiltri.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmAltridatistampa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmAltridatistampa.ResumeLayout(False)
        Me.fmAltridatistampa.PerformLayout()
        CType(Me.edDataelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStampadataelab.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStampaDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDescrizioneContropartite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckUlterioreDescrizione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltriex2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltriex2.ResumeLayout(False)
        Me.fmFiltriex2.PerformLayout()
        CType(Me.ckContiConSaldoPrec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOmettiSaldiaZero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckSoloMovValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckAncheValGem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEscludiMovimentiNoLG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fmFiltriex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fmFiltriex.ResumeLayout(False)
        Me.fmFiltriex.PerformLayout()
        CType(Me.edAgente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edValuta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckVisFullReg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
