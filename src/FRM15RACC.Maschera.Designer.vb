Partial Class FRM15RACC
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbElabora = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbStampa = New SytaVan.NTSBarButtonItem
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem
        Me.tlbInviaFile = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbRiordinarighe = New SytaVan.NTSBarMenuItem
        Me.tlbNoRinumera = New SytaVan.NTSBarMenuItem
        Me.tlbImpostaStampante = New SytaVan.NTSBarButtonItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.NtsPanel1 = New SytaVan.NTSPanel
        Me.TSC = New SytaVan.NTSTabControl
        Me.Page1 = New SytaVan.NTSTabPage
        Me.FLPPage1 = New SytaVan.NTSFlowLayoutPanel
        Me.fm15Gradi = New SytaVan.NTSGroupBox
        Me.EDDataFile = New SytaVan.NTSTextBoxData
        Me.LBDataFile = New SytaVan.NTSLabel
        Me.XXCauzioneTotale = New SytaVan.NTSLabel
        Me.LBCauzioneTotale = New SytaVan.NTSLabel
        Me.XXCauzionePrecedente = New SytaVan.NTSLabel
        Me.LBCauzionePrecedente = New SytaVan.NTSLabel
        Me.cbTipoElaborazione = New SytaVan.NTSComboBox
        Me.lbTipoElaborazione = New SytaVan.NTSLabel
        Me.edDataFine = New SytaVan.NTSTextBoxData
        Me.edDataInizio = New SytaVan.NTSTextBoxData
        Me.lbDataFine = New SytaVan.NTSLabel
        Me.lbDataInizio = New SytaVan.NTSLabel
        Me.FMDatiRegistro = New SytaVan.NTSGroupBox
        Me.EDCodiceUfficio = New SytaVan.NTSTextBoxStr
        Me.LBCodiceUfficio = New SytaVan.NTSLabel
        Me.EDProtocollo = New SytaVan.NTSTextBoxStr
        Me.CBTipoRegistro = New SytaVan.NTSComboBox
        Me.EDAnnoProtocollo = New SytaVan.NTSTextBoxNum
        Me.lbTipoRegistro = New SytaVan.NTSLabel
        Me.LBProtocollo = New SytaVan.NTSLabel
        Me.lbAnnoProtocollo = New SytaVan.NTSLabel
        Me.Page2 = New SytaVan.NTSTabPage
        Me.PNPage2 = New SytaVan.NTSPanel
        Me.GVMovimenti = New SytaVan.NTSGrid
        Me.GRVMovimenti = New SytaVan.NTSGridView
        Me.mm_dataspedizione = New SytaVan.NTSGridColumn
        Me.mm_progressivorecord = New SytaVan.NTSGridColumn
        Me.mm_tiporichiesta = New SytaVan.NTSGridColumn
        Me.mm_codart = New SytaVan.NTSGridColumn
        Me.mm_quant = New SytaVan.NTSGridColumn
        Me.mm_prodotto_cpa = New SytaVan.NTSGridColumn
        Me.mm_prodotto_nc = New SytaVan.NTSGridColumn
        Me.mm_prodotto_taric = New SytaVan.NTSGridColumn
        Me.mm_prodotto_cadd = New SytaVan.NTSGridColumn
        Me.mm_qta_kg = New SytaVan.NTSGridColumn
        Me.mm_qta_lt_anidri = New SytaVan.NTSGridColumn
        Me.mm_qta_lt_idrati = New SytaVan.NTSGridColumn
        Me.mm_ettogrado = New SytaVan.NTSGridColumn
        Me.mm_gradoalcolico = New SytaVan.NTSGridColumn
        Me.mm_tipostoccaggio = New SytaVan.NTSGridColumn
        Me.mm_volumeconfezioni = New SytaVan.NTSGridColumn
        Me.mm_numeroconfezioni = New SytaVan.NTSGridColumn
        Me.mm_tipodocumento = New SytaVan.NTSGridColumn
        Me.mm_numerodocumento = New SytaVan.NTSGridColumn
        Me.mm_datadocumento = New SytaVan.NTSGridColumn
        Me.mm_numprogressivodaa = New SytaVan.NTSGridColumn
        Me.mm_numlocaledaa = New SytaVan.NTSGridColumn
        Me.mm_progressivodettaglidaa = New SytaVan.NTSGridColumn
        Me.mm_conto = New SytaVan.NTSGridColumn
        Me.mm_descr1 = New SytaVan.NTSGridColumn
        Me.mm_codfis = New SytaVan.NTSGridColumn
        Me.mm_accisaintestatario = New SytaVan.NTSGridColumn
        Me.mm_siglacee = New SytaVan.NTSGridColumn
        Me.mm_accisaerariale = New SytaVan.NTSGridColumn
        Me.mm_hhtipork = New SytaVan.NTSGridColumn
        Me.mm_hhanno = New SytaVan.NTSGridColumn
        Me.mm_hhserie = New SytaVan.NTSGridColumn
        Me.mm_hhnumdoc = New SytaVan.NTSGridColumn
        Me.mm_riga = New SytaVan.NTSGridColumn
        Me.mm_hhnumdaa = New SytaVan.NTSGridColumn
        Me.mm_dataemissione = New SytaVan.NTSGridColumn
        Me.mm_numerodas = New SytaVan.NTSGridColumn
        Me.mm_tipomovimentazione = New SytaVan.NTSGridColumn
        Me.mm_causalemovimentazione = New SytaVan.NTSGridColumn
        Me.mm_note = New SytaVan.NTSGridColumn
        Me.mm_tiporecord = New SytaVan.NTSGridColumn
        Me.mm_tiporegistro = New SytaVan.NTSGridColumn
        Me.mm_codiceufficio = New SytaVan.NTSGridColumn
        Me.mm_annoprotocollo = New SytaVan.NTSGridColumn
        Me.mm_numeroprotocollo = New SytaVan.NTSGridColumn
        Me.mm_mostolitriiniziale = New SytaVan.NTSGridColumn
        Me.mm_mostolitrifinale = New SytaVan.NTSGridColumn
        Me.mm_posizionefiscale = New SytaVan.NTSGridColumn
        Me.mm_sezioneregistro = New SytaVan.NTSGridColumn
        Me.mm_descrizione = New SytaVan.NTSGridColumn
        Me.mm_nomefile = New SytaVan.NTSGridColumn
        Me.Page3 = New SytaVan.NTSTabPage
        Me.PNPage3 = New SytaVan.NTSPanel
        Me.GVGaranzie = New SytaVan.NTSGrid
        Me.GRVGaranzie = New SytaVan.NTSGridView
        Me.ma_datagaranzia = New SytaVan.NTSGridColumn
        Me.ma_tiporecord = New SytaVan.NTSGridColumn
        Me.ma_tiporichiesta = New SytaVan.NTSGridColumn
        Me.ma_tipogaranzia = New SytaVan.NTSGridColumn
        Me.ma_impegnato = New SytaVan.NTSGridColumn
        Me.ma_svincolato = New SytaVan.NTSGridColumn
        Me.ma_accettato = New SytaVan.NTSGridColumn
        Me.ma_scaduto = New SytaVan.NTSGridColumn
        Me.ma_disponibile = New SytaVan.NTSGridColumn
        Me.ma_cogarante = New SytaVan.NTSGridColumn
        Me.ma_note = New SytaVan.NTSGridColumn
        Me.ma_nomefile = New SytaVan.NTSGridColumn
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.NtsPanel1.SuspendLayout()
        CType(Me.TSC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TSC.SuspendLayout()
        Me.Page1.SuspendLayout()
        Me.FLPPage1.SuspendLayout()
        CType(Me.fm15Gradi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fm15Gradi.SuspendLayout()
        CType(Me.EDDataFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTipoElaborazione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDataInizio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FMDatiRegistro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FMDatiRegistro.SuspendLayout()
        CType(Me.EDCodiceUfficio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EDProtocollo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBTipoRegistro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EDAnnoProtocollo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page2.SuspendLayout()
        CType(Me.PNPage2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNPage2.SuspendLayout()
        CType(Me.GVMovimenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRVMovimenti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page3.SuspendLayout()
        CType(Me.PNPage3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNPage3.SuspendLayout()
        CType(Me.GVGaranzie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRVGaranzie, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbStampa, Me.tlbStampaVideo, Me.tlbInviaFile, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbImpostaStampante, Me.tlbElabora, Me.tlbRecordCancella, Me.tlbRecordRipristina, Me.tlbRiordinarighe, Me.tlbNoRinumera})
        Me.NtsBarManager1.MaxItemId = 18
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElabora, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInviaFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbElabora
        '
        Me.tlbElabora.Caption = "Elabora"
        Me.tlbElabora.Id = 17
        Me.tlbElabora.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.tlbElabora.Name = "tlbElabora"
        Me.tlbElabora.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella riga"
        Me.tlbRecordCancella.Id = 6
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina riga"
        Me.tlbRecordRipristina.Id = 7
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Id = 4
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "Stampa video"
        Me.tlbStampaVideo.Id = 5
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbInviaFile
        '
        Me.tlbInviaFile.Caption = "Invia file"
        Me.tlbInviaFile.Id = 5
        Me.tlbInviaFile.Name = "tlbInviaFile"
        Me.tlbInviaFile.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Id = 15
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRiordinarighe), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoRinumera), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImpostaStampante, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbRiordinarighe
        '
        Me.tlbRiordinarighe.Caption = "Riordina righe"
        Me.tlbRiordinarighe.Id = 111
        Me.tlbRiordinarighe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys))
        Me.tlbRiordinarighe.Name = "tlbRiordinarighe"
        Me.tlbRiordinarighe.NTSIsCheckBox = False
        Me.tlbRiordinarighe.Visible = True
        '
        'tlbNoRinumera
        '
        Me.tlbNoRinumera.Caption = "Non rinumera le righe"
        Me.tlbNoRinumera.Id = 111
        Me.tlbNoRinumera.Name = "tlbNoRinumera"
        Me.tlbNoRinumera.NTSIsCheckBox = True
        Me.tlbNoRinumera.Visible = True
        '
        'tlbImpostaStampante
        '
        Me.tlbImpostaStampante.Caption = "Imposta Stampante"
        Me.tlbImpostaStampante.Id = 16
        Me.tlbImpostaStampante.Name = "tlbImpostaStampante"
        Me.tlbImpostaStampante.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Id = 11
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Id = 12
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.NtsBarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 20)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Manager = Me.NtsBarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 20)
        Me.barDockControlLeft.Manager = Me.NtsBarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 491)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 20)
        Me.barDockControlRight.Manager = Me.NtsBarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 491)
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        '
        'NtsPanel1
        '
        Me.NtsPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.NtsPanel1.Appearance.Options.UseBackColor = True
        Me.NtsPanel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.NtsPanel1.Controls.Add(Me.TSC)
        Me.NtsPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NtsPanel1.Location = New System.Drawing.Point(0, 20)
        Me.NtsPanel1.Name = "NtsPanel1"
        Me.NtsPanel1.Size = New System.Drawing.Size(684, 491)
        '
        'TSC
        '
        Me.TSC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TSC.Location = New System.Drawing.Point(0, 0)
        Me.TSC.Name = "TSC"
        Me.TSC.SelectedTabPage = Me.Page1
        Me.TSC.Size = New System.Drawing.Size(684, 491)
        Me.TSC.TabIndex = 1
        Me.TSC.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.Page1, Me.Page2, Me.Page3})
        '
        'Page1
        '
        Me.Page1.AllowDrop = True
        Me.Page1.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Page1.Appearance.Header.Options.UseFont = True
        Me.Page1.Controls.Add(Me.FLPPage1)
        Me.Page1.Enable = True
        Me.Page1.Name = "Page1"
        Me.Page1.Size = New System.Drawing.Size(682, 463)
        Me.Page1.Text = "&1 - Parametri"
        '
        'FLPPage1
        '
        Me.FLPPage1.AllowDrop = True
        Me.FLPPage1.AutoScroll = True
        Me.FLPPage1.Controls.Add(Me.fm15Gradi)
        Me.FLPPage1.Controls.Add(Me.FMDatiRegistro)
        Me.FLPPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLPPage1.Location = New System.Drawing.Point(0, 0)
        Me.FLPPage1.Name = "FLPPage1"
        Me.FLPPage1.Size = New System.Drawing.Size(682, 463)
        Me.FLPPage1.TabIndex = 0
        '
        'fm15Gradi
        '
        Me.fm15Gradi.AllowDrop = True
        Me.fm15Gradi.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.fm15Gradi.Appearance.Options.UseBackColor = True
        Me.fm15Gradi.Controls.Add(Me.EDDataFile)
        Me.fm15Gradi.Controls.Add(Me.LBDataFile)
        Me.fm15Gradi.Controls.Add(Me.XXCauzioneTotale)
        Me.fm15Gradi.Controls.Add(Me.LBCauzioneTotale)
        Me.fm15Gradi.Controls.Add(Me.XXCauzionePrecedente)
        Me.fm15Gradi.Controls.Add(Me.LBCauzionePrecedente)
        Me.fm15Gradi.Controls.Add(Me.cbTipoElaborazione)
        Me.fm15Gradi.Controls.Add(Me.lbTipoElaborazione)
        Me.fm15Gradi.Controls.Add(Me.edDataFine)
        Me.fm15Gradi.Controls.Add(Me.edDataInizio)
        Me.fm15Gradi.Controls.Add(Me.lbDataFine)
        Me.fm15Gradi.Controls.Add(Me.lbDataInizio)
        Me.fm15Gradi.Location = New System.Drawing.Point(4, 4)
        Me.fm15Gradi.Margin = New System.Windows.Forms.Padding(4)
        Me.fm15Gradi.Name = "fm15Gradi"
        Me.fm15Gradi.Size = New System.Drawing.Size(456, 248)
        Me.fm15Gradi.Text = "SELEZIONE DATI"
        Me.fm15Gradi.Tile = True
        Me.fm15Gradi.TileIndex = 0
        '
        'EDDataFile
        '
        Me.EDDataFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.EDDataFile.Location = New System.Drawing.Point(100, 48)
        Me.EDDataFile.Name = "EDDataFile"
        Me.EDDataFile.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.EDDataFile.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.EDDataFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.EDDataFile.Properties.MaxLength = 65536
        Me.EDDataFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EDDataFile.Size = New System.Drawing.Size(100, 20)
        '
        'LBDataFile
        '
        Me.LBDataFile.BackColor = System.Drawing.Color.Transparent
        Me.LBDataFile.Location = New System.Drawing.Point(4, 48)
        Me.LBDataFile.Name = "LBDataFile"
        Me.LBDataFile.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.LBDataFile.Size = New System.Drawing.Size(92, 20)
        Me.LBDataFile.Text = "Data"
        Me.LBDataFile.UseMnemonic = False
        '
        'XXCauzioneTotale
        '
        Me.XXCauzioneTotale.AutoEllipsis = True
        Me.XXCauzioneTotale.BackColor = System.Drawing.Color.Transparent
        Me.XXCauzioneTotale.Location = New System.Drawing.Point(100, 216)
        Me.XXCauzioneTotale.Name = "XXCauzioneTotale"
        Me.XXCauzioneTotale.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
        Me.XXCauzioneTotale.Size = New System.Drawing.Size(100, 20)
        Me.XXCauzioneTotale.Text = "0,00"
        Me.XXCauzioneTotale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.XXCauzioneTotale.UseMnemonic = False
        '
        'LBCauzioneTotale
        '
        Me.LBCauzioneTotale.BackColor = System.Drawing.Color.Transparent
        Me.LBCauzioneTotale.Location = New System.Drawing.Point(4, 216)
        Me.LBCauzioneTotale.Name = "LBCauzioneTotale"
        Me.LBCauzioneTotale.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.LBCauzioneTotale.Size = New System.Drawing.Size(92, 20)
        Me.LBCauzioneTotale.Text = "Cauzione tot."
        Me.LBCauzioneTotale.UseMnemonic = False
        '
        'XXCauzionePrecedente
        '
        Me.XXCauzionePrecedente.AutoEllipsis = True
        Me.XXCauzionePrecedente.BackColor = System.Drawing.Color.Transparent
        Me.XXCauzionePrecedente.Location = New System.Drawing.Point(100, 192)
        Me.XXCauzionePrecedente.Name = "XXCauzionePrecedente"
        Me.XXCauzionePrecedente.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Flat
        Me.XXCauzionePrecedente.Size = New System.Drawing.Size(100, 20)
        Me.XXCauzionePrecedente.Text = "0,00"
        Me.XXCauzionePrecedente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.XXCauzionePrecedente.UseMnemonic = False
        '
        'LBCauzionePrecedente
        '
        Me.LBCauzionePrecedente.BackColor = System.Drawing.Color.Transparent
        Me.LBCauzionePrecedente.Location = New System.Drawing.Point(4, 192)
        Me.LBCauzionePrecedente.Name = "LBCauzionePrecedente"
        Me.LBCauzionePrecedente.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.LBCauzionePrecedente.Size = New System.Drawing.Size(92, 20)
        Me.LBCauzionePrecedente.Text = "Cauzione prec."
        Me.LBCauzionePrecedente.UseMnemonic = False
        '
        'cbTipoElaborazione
        '
        Me.cbTipoElaborazione.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoElaborazione.Location = New System.Drawing.Point(100, 24)
        Me.cbTipoElaborazione.Name = "cbTipoElaborazione"
        Me.cbTipoElaborazione.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoElaborazione.Properties.DropDownRows = 30
        Me.cbTipoElaborazione.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoElaborazione.Size = New System.Drawing.Size(100, 20)
        '
        'lbTipoElaborazione
        '
        Me.lbTipoElaborazione.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoElaborazione.Location = New System.Drawing.Point(4, 24)
        Me.lbTipoElaborazione.Name = "lbTipoElaborazione"
        Me.lbTipoElaborazione.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.lbTipoElaborazione.Size = New System.Drawing.Size(92, 20)
        Me.lbTipoElaborazione.Text = "Elaborazione"
        Me.lbTipoElaborazione.UseMnemonic = False
        '
        'edDataFine
        '
        Me.edDataFine.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataFine.Location = New System.Drawing.Point(100, 120)
        Me.edDataFine.Name = "edDataFine"
        Me.edDataFine.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataFine.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataFine.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataFine.Properties.MaxLength = 65536
        Me.edDataFine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataFine.Size = New System.Drawing.Size(100, 20)
        '
        'edDataInizio
        '
        Me.edDataInizio.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDataInizio.Location = New System.Drawing.Point(100, 96)
        Me.edDataInizio.Name = "edDataInizio"
        Me.edDataInizio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDataInizio.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDataInizio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDataInizio.Properties.MaxLength = 65536
        Me.edDataInizio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDataInizio.Size = New System.Drawing.Size(100, 20)
        '
        'lbDataFine
        '
        Me.lbDataFine.BackColor = System.Drawing.Color.Transparent
        Me.lbDataFine.Location = New System.Drawing.Point(4, 120)
        Me.lbDataFine.Name = "lbDataFine"
        Me.lbDataFine.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.lbDataFine.Size = New System.Drawing.Size(92, 20)
        Me.lbDataFine.Text = "Data fine"
        Me.lbDataFine.UseMnemonic = False
        '
        'lbDataInizio
        '
        Me.lbDataInizio.BackColor = System.Drawing.Color.Transparent
        Me.lbDataInizio.Location = New System.Drawing.Point(4, 96)
        Me.lbDataInizio.Name = "lbDataInizio"
        Me.lbDataInizio.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.lbDataInizio.Size = New System.Drawing.Size(92, 20)
        Me.lbDataInizio.Text = "Data inizio"
        Me.lbDataInizio.UseMnemonic = False
        '
        'FMDatiRegistro
        '
        Me.FMDatiRegistro.AllowDrop = True
        Me.FMDatiRegistro.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.FMDatiRegistro.Appearance.Options.UseBackColor = True
        Me.FMDatiRegistro.Controls.Add(Me.EDCodiceUfficio)
        Me.FMDatiRegistro.Controls.Add(Me.LBCodiceUfficio)
        Me.FMDatiRegistro.Controls.Add(Me.EDProtocollo)
        Me.FMDatiRegistro.Controls.Add(Me.CBTipoRegistro)
        Me.FMDatiRegistro.Controls.Add(Me.EDAnnoProtocollo)
        Me.FMDatiRegistro.Controls.Add(Me.lbTipoRegistro)
        Me.FMDatiRegistro.Controls.Add(Me.LBProtocollo)
        Me.FMDatiRegistro.Controls.Add(Me.lbAnnoProtocollo)
        Me.FMDatiRegistro.Location = New System.Drawing.Point(4, 260)
        Me.FMDatiRegistro.Margin = New System.Windows.Forms.Padding(4)
        Me.FMDatiRegistro.Name = "FMDatiRegistro"
        Me.FMDatiRegistro.Size = New System.Drawing.Size(456, 120)
        Me.FMDatiRegistro.Text = "REGISTRO ACCISE"
        Me.FMDatiRegistro.Tile = True
        Me.FMDatiRegistro.TileIndex = 1
        '
        'EDCodiceUfficio
        '
        Me.EDCodiceUfficio.EditValue = ""
        Me.EDCodiceUfficio.Location = New System.Drawing.Point(100, 96)
        Me.EDCodiceUfficio.Name = "EDCodiceUfficio"
        Me.EDCodiceUfficio.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.EDCodiceUfficio.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.EDCodiceUfficio.Properties.AutoHeight = False
        Me.EDCodiceUfficio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.EDCodiceUfficio.Properties.MaxLength = 65536
        Me.EDCodiceUfficio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EDCodiceUfficio.Size = New System.Drawing.Size(100, 20)
        '
        'LBCodiceUfficio
        '
        Me.LBCodiceUfficio.BackColor = System.Drawing.Color.Transparent
        Me.LBCodiceUfficio.Location = New System.Drawing.Point(4, 96)
        Me.LBCodiceUfficio.Name = "LBCodiceUfficio"
        Me.LBCodiceUfficio.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.LBCodiceUfficio.Size = New System.Drawing.Size(92, 20)
        Me.LBCodiceUfficio.Text = "Ufficio dogana"
        Me.LBCodiceUfficio.UseMnemonic = False
        '
        'EDProtocollo
        '
        Me.EDProtocollo.EditValue = ""
        Me.EDProtocollo.Location = New System.Drawing.Point(100, 72)
        Me.EDProtocollo.Name = "EDProtocollo"
        Me.EDProtocollo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.EDProtocollo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.EDProtocollo.Properties.AutoHeight = False
        Me.EDProtocollo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.EDProtocollo.Properties.MaxLength = 65536
        Me.EDProtocollo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EDProtocollo.Size = New System.Drawing.Size(100, 20)
        '
        'CBTipoRegistro
        '
        Me.CBTipoRegistro.Cursor = System.Windows.Forms.Cursors.Default
        Me.CBTipoRegistro.Location = New System.Drawing.Point(100, 24)
        Me.CBTipoRegistro.Name = "CBTipoRegistro"
        Me.CBTipoRegistro.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CBTipoRegistro.Properties.DropDownRows = 30
        Me.CBTipoRegistro.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.CBTipoRegistro.Size = New System.Drawing.Size(336, 20)
        '
        'EDAnnoProtocollo
        '
        Me.EDAnnoProtocollo.EditValue = "0"
        Me.EDAnnoProtocollo.Location = New System.Drawing.Point(100, 48)
        Me.EDAnnoProtocollo.Name = "EDAnnoProtocollo"
        Me.EDAnnoProtocollo.Properties.Appearance.Options.UseTextOptions = True
        Me.EDAnnoProtocollo.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.EDAnnoProtocollo.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.EDAnnoProtocollo.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.EDAnnoProtocollo.Properties.AutoHeight = False
        Me.EDAnnoProtocollo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.EDAnnoProtocollo.Properties.MaxLength = 65536
        Me.EDAnnoProtocollo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EDAnnoProtocollo.Size = New System.Drawing.Size(100, 20)
        '
        'lbTipoRegistro
        '
        Me.lbTipoRegistro.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoRegistro.Location = New System.Drawing.Point(4, 24)
        Me.lbTipoRegistro.Name = "lbTipoRegistro"
        Me.lbTipoRegistro.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.lbTipoRegistro.Size = New System.Drawing.Size(92, 20)
        Me.lbTipoRegistro.Text = "Tipo registro"
        Me.lbTipoRegistro.UseMnemonic = False
        '
        'LBProtocollo
        '
        Me.LBProtocollo.BackColor = System.Drawing.Color.Transparent
        Me.LBProtocollo.Location = New System.Drawing.Point(4, 72)
        Me.LBProtocollo.Name = "LBProtocollo"
        Me.LBProtocollo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.LBProtocollo.Size = New System.Drawing.Size(92, 20)
        Me.LBProtocollo.Text = "Protocollo"
        Me.LBProtocollo.UseMnemonic = False
        '
        'lbAnnoProtocollo
        '
        Me.lbAnnoProtocollo.BackColor = System.Drawing.Color.Transparent
        Me.lbAnnoProtocollo.Location = New System.Drawing.Point(4, 48)
        Me.lbAnnoProtocollo.Name = "lbAnnoProtocollo"
        Me.lbAnnoProtocollo.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Lowered
        Me.lbAnnoProtocollo.Size = New System.Drawing.Size(92, 20)
        Me.lbAnnoProtocollo.Text = "Anno"
        Me.lbAnnoProtocollo.UseMnemonic = False
        '
        'Page2
        '
        Me.Page2.AllowDrop = True
        Me.Page2.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Page2.Appearance.Header.Options.UseFont = True
        Me.Page2.Controls.Add(Me.PNPage2)
        Me.Page2.Enable = True
        Me.Page2.Name = "Page2"
        Me.Page2.Size = New System.Drawing.Size(682, 463)
        Me.Page2.Text = "&2 - Movimenti"
        '
        'PNPage2
        '
        Me.PNPage2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PNPage2.Controls.Add(Me.GVMovimenti)
        Me.PNPage2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNPage2.Location = New System.Drawing.Point(0, 0)
        Me.PNPage2.Margin = New System.Windows.Forms.Padding(4)
        Me.PNPage2.Name = "PNPage2"
        Me.PNPage2.Size = New System.Drawing.Size(682, 463)
        '
        'GVMovimenti
        '
        Me.GVMovimenti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GVMovimenti.Location = New System.Drawing.Point(0, 0)
        Me.GVMovimenti.MainView = Me.GRVMovimenti
        Me.GVMovimenti.MenuManager = Me.NtsBarManager1
        Me.GVMovimenti.Name = "GVMovimenti"
        Me.GVMovimenti.NTSNoRidimensionamentoUltimaColonna = False
        Me.GVMovimenti.Size = New System.Drawing.Size(682, 463)
        Me.GVMovimenti.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GRVMovimenti})
        '
        'GRVMovimenti
        '
        Me.GRVMovimenti.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mm_dataspedizione, Me.mm_progressivorecord, Me.mm_tiporichiesta, Me.mm_codart, Me.mm_quant, Me.mm_prodotto_cpa, Me.mm_prodotto_nc, Me.mm_prodotto_taric, Me.mm_prodotto_cadd, Me.mm_qta_kg, Me.mm_qta_lt_anidri, Me.mm_qta_lt_idrati, Me.mm_ettogrado, Me.mm_gradoalcolico, Me.mm_tipostoccaggio, Me.mm_volumeconfezioni, Me.mm_numeroconfezioni, Me.mm_tipodocumento, Me.mm_numerodocumento, Me.mm_datadocumento, Me.mm_numprogressivodaa, Me.mm_numlocaledaa, Me.mm_progressivodettaglidaa, Me.mm_conto, Me.mm_descr1, Me.mm_codfis, Me.mm_accisaintestatario, Me.mm_siglacee, Me.mm_accisaerariale, Me.mm_hhtipork, Me.mm_hhanno, Me.mm_hhserie, Me.mm_hhnumdoc, Me.mm_riga, Me.mm_hhnumdaa, Me.mm_dataemissione, Me.mm_numerodas, Me.mm_tipomovimentazione, Me.mm_causalemovimentazione, Me.mm_note, Me.mm_tiporecord, Me.mm_tiporegistro, Me.mm_codiceufficio, Me.mm_annoprotocollo, Me.mm_numeroprotocollo, Me.mm_mostolitriiniziale, Me.mm_mostolitrifinale, Me.mm_posizionefiscale, Me.mm_sezioneregistro, Me.mm_descrizione, Me.mm_nomefile})
        Me.GRVMovimenti.Enabled = True
        Me.GRVMovimenti.GridControl = Me.GVMovimenti
        Me.GRVMovimenti.Name = "GRVMovimenti"
        Me.GRVMovimenti.OptionsCustomization.AllowRowSizing = True
        Me.GRVMovimenti.OptionsNavigation.EnterMoveNextColumn = True
        Me.GRVMovimenti.OptionsNavigation.UseTabKey = False
        Me.GRVMovimenti.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GRVMovimenti.OptionsView.ColumnAutoWidth = False
        Me.GRVMovimenti.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.GRVMovimenti.OptionsView.ShowGroupPanel = False
        '
        'mm_dataspedizione
        '
        Me.mm_dataspedizione.AppearanceCell.Options.UseBackColor = True
        Me.mm_dataspedizione.AppearanceCell.Options.UseTextOptions = True
        Me.mm_dataspedizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_dataspedizione.Caption = "Data sped."
        Me.mm_dataspedizione.Enabled = True
        Me.mm_dataspedizione.FieldName = "mm_dataspedizione"
        Me.mm_dataspedizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_dataspedizione.Name = "mm_dataspedizione"
        Me.mm_dataspedizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_dataspedizione.OptionsFilter.AllowFilter = False
        Me.mm_dataspedizione.Visible = True
        Me.mm_dataspedizione.VisibleIndex = 0
        Me.mm_dataspedizione.Width = 92
        '
        'mm_progressivorecord
        '
        Me.mm_progressivorecord.AppearanceCell.Options.UseBackColor = True
        Me.mm_progressivorecord.AppearanceCell.Options.UseTextOptions = True
        Me.mm_progressivorecord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_progressivorecord.Caption = "Progr. record"
        Me.mm_progressivorecord.Enabled = True
        Me.mm_progressivorecord.FieldName = "mm_progressivorecord"
        Me.mm_progressivorecord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_progressivorecord.Name = "mm_progressivorecord"
        Me.mm_progressivorecord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_progressivorecord.OptionsFilter.AllowFilter = False
        Me.mm_progressivorecord.Visible = True
        Me.mm_progressivorecord.VisibleIndex = 1
        Me.mm_progressivorecord.Width = 92
        '
        'mm_tiporichiesta
        '
        Me.mm_tiporichiesta.AppearanceCell.Options.UseBackColor = True
        Me.mm_tiporichiesta.AppearanceCell.Options.UseTextOptions = True
        Me.mm_tiporichiesta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_tiporichiesta.Caption = "Tipo richiesta"
        Me.mm_tiporichiesta.Enabled = True
        Me.mm_tiporichiesta.FieldName = "mm_tiporichiesta"
        Me.mm_tiporichiesta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_tiporichiesta.Name = "mm_tiporichiesta"
        Me.mm_tiporichiesta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_tiporichiesta.OptionsFilter.AllowFilter = False
        Me.mm_tiporichiesta.Visible = True
        Me.mm_tiporichiesta.VisibleIndex = 2
        Me.mm_tiporichiesta.Width = 92
        '
        'mm_codart
        '
        Me.mm_codart.AppearanceCell.Options.UseBackColor = True
        Me.mm_codart.AppearanceCell.Options.UseTextOptions = True
        Me.mm_codart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_codart.Caption = "Articolo"
        Me.mm_codart.Enabled = True
        Me.mm_codart.FieldName = "mm_codart"
        Me.mm_codart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_codart.Name = "mm_codart"
        Me.mm_codart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_codart.OptionsFilter.AllowFilter = False
        Me.mm_codart.Visible = True
        Me.mm_codart.VisibleIndex = 3
        Me.mm_codart.Width = 92
        '
        'mm_quant
        '
        Me.mm_quant.AppearanceCell.Options.UseBackColor = True
        Me.mm_quant.AppearanceCell.Options.UseTextOptions = True
        Me.mm_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_quant.Caption = "Quantità"
        Me.mm_quant.Enabled = True
        Me.mm_quant.FieldName = "mm_quant"
        Me.mm_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_quant.Name = "mm_quant"
        Me.mm_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_quant.OptionsFilter.AllowFilter = False
        Me.mm_quant.Visible = True
        Me.mm_quant.VisibleIndex = 4
        Me.mm_quant.Width = 92
        '
        'mm_prodotto_cpa
        '
        Me.mm_prodotto_cpa.AppearanceCell.Options.UseBackColor = True
        Me.mm_prodotto_cpa.AppearanceCell.Options.UseTextOptions = True
        Me.mm_prodotto_cpa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_prodotto_cpa.Caption = "CPA"
        Me.mm_prodotto_cpa.Enabled = True
        Me.mm_prodotto_cpa.FieldName = "mm_prodotto_cpa"
        Me.mm_prodotto_cpa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_prodotto_cpa.Name = "mm_prodotto_cpa"
        Me.mm_prodotto_cpa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_prodotto_cpa.OptionsFilter.AllowFilter = False
        Me.mm_prodotto_cpa.Visible = True
        Me.mm_prodotto_cpa.VisibleIndex = 5
        Me.mm_prodotto_cpa.Width = 92
        '
        'mm_prodotto_nc
        '
        Me.mm_prodotto_nc.AppearanceCell.Options.UseBackColor = True
        Me.mm_prodotto_nc.AppearanceCell.Options.UseTextOptions = True
        Me.mm_prodotto_nc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_prodotto_nc.Caption = "NC"
        Me.mm_prodotto_nc.Enabled = True
        Me.mm_prodotto_nc.FieldName = "mm_prodotto_nc"
        Me.mm_prodotto_nc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_prodotto_nc.Name = "mm_prodotto_nc"
        Me.mm_prodotto_nc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_prodotto_nc.OptionsFilter.AllowFilter = False
        Me.mm_prodotto_nc.Visible = True
        Me.mm_prodotto_nc.VisibleIndex = 6
        Me.mm_prodotto_nc.Width = 92
        '
        'mm_prodotto_taric
        '
        Me.mm_prodotto_taric.AppearanceCell.Options.UseBackColor = True
        Me.mm_prodotto_taric.AppearanceCell.Options.UseTextOptions = True
        Me.mm_prodotto_taric.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_prodotto_taric.Caption = "TARIC"
        Me.mm_prodotto_taric.Enabled = True
        Me.mm_prodotto_taric.FieldName = "mm_prodotto_taric"
        Me.mm_prodotto_taric.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_prodotto_taric.Name = "mm_prodotto_taric"
        Me.mm_prodotto_taric.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_prodotto_taric.OptionsFilter.AllowFilter = False
        Me.mm_prodotto_taric.Visible = True
        Me.mm_prodotto_taric.VisibleIndex = 7
        Me.mm_prodotto_taric.Width = 92
        '
        'mm_prodotto_cadd
        '
        Me.mm_prodotto_cadd.AppearanceCell.Options.UseBackColor = True
        Me.mm_prodotto_cadd.AppearanceCell.Options.UseTextOptions = True
        Me.mm_prodotto_cadd.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_prodotto_cadd.Caption = "CADD"
        Me.mm_prodotto_cadd.Enabled = True
        Me.mm_prodotto_cadd.FieldName = "mm_prodotto_cadd"
        Me.mm_prodotto_cadd.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_prodotto_cadd.Name = "mm_prodotto_cadd"
        Me.mm_prodotto_cadd.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_prodotto_cadd.OptionsFilter.AllowFilter = False
        Me.mm_prodotto_cadd.Visible = True
        Me.mm_prodotto_cadd.VisibleIndex = 8
        Me.mm_prodotto_cadd.Width = 92
        '
        'mm_qta_kg
        '
        Me.mm_qta_kg.AppearanceCell.Options.UseBackColor = True
        Me.mm_qta_kg.AppearanceCell.Options.UseTextOptions = True
        Me.mm_qta_kg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_qta_kg.Caption = "Qta KG"
        Me.mm_qta_kg.Enabled = True
        Me.mm_qta_kg.FieldName = "mm_qta_kg"
        Me.mm_qta_kg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_qta_kg.Name = "mm_qta_kg"
        Me.mm_qta_kg.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_qta_kg.OptionsFilter.AllowFilter = False
        Me.mm_qta_kg.Visible = True
        Me.mm_qta_kg.VisibleIndex = 9
        Me.mm_qta_kg.Width = 92
        '
        'mm_qta_lt_anidri
        '
        Me.mm_qta_lt_anidri.AppearanceCell.Options.UseBackColor = True
        Me.mm_qta_lt_anidri.AppearanceCell.Options.UseTextOptions = True
        Me.mm_qta_lt_anidri.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_qta_lt_anidri.Caption = "Lt anidri"
        Me.mm_qta_lt_anidri.Enabled = True
        Me.mm_qta_lt_anidri.FieldName = "mm_qta_lt_anidri"
        Me.mm_qta_lt_anidri.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_qta_lt_anidri.Name = "mm_qta_lt_anidri"
        Me.mm_qta_lt_anidri.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_qta_lt_anidri.OptionsFilter.AllowFilter = False
        Me.mm_qta_lt_anidri.Visible = True
        Me.mm_qta_lt_anidri.VisibleIndex = 10
        Me.mm_qta_lt_anidri.Width = 92
        '
        'mm_qta_lt_idrati
        '
        Me.mm_qta_lt_idrati.AppearanceCell.Options.UseBackColor = True
        Me.mm_qta_lt_idrati.AppearanceCell.Options.UseTextOptions = True
        Me.mm_qta_lt_idrati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_qta_lt_idrati.Caption = "Lt idrati"
        Me.mm_qta_lt_idrati.Enabled = True
        Me.mm_qta_lt_idrati.FieldName = "mm_qta_lt_idrati"
        Me.mm_qta_lt_idrati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_qta_lt_idrati.Name = "mm_qta_lt_idrati"
        Me.mm_qta_lt_idrati.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_qta_lt_idrati.OptionsFilter.AllowFilter = False
        Me.mm_qta_lt_idrati.Visible = True
        Me.mm_qta_lt_idrati.VisibleIndex = 11
        Me.mm_qta_lt_idrati.Width = 92
        '
        'mm_ettogrado
        '
        Me.mm_ettogrado.AppearanceCell.Options.UseBackColor = True
        Me.mm_ettogrado.AppearanceCell.Options.UseTextOptions = True
        Me.mm_ettogrado.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_ettogrado.Caption = "Ettogrado"
        Me.mm_ettogrado.Enabled = True
        Me.mm_ettogrado.FieldName = "mm_ettogrado"
        Me.mm_ettogrado.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_ettogrado.Name = "mm_ettogrado"
        Me.mm_ettogrado.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_ettogrado.OptionsFilter.AllowFilter = False
        Me.mm_ettogrado.Visible = True
        Me.mm_ettogrado.VisibleIndex = 12
        Me.mm_ettogrado.Width = 92
        '
        'mm_gradoalcolico
        '
        Me.mm_gradoalcolico.AppearanceCell.Options.UseBackColor = True
        Me.mm_gradoalcolico.AppearanceCell.Options.UseTextOptions = True
        Me.mm_gradoalcolico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_gradoalcolico.Caption = "Grado alc."
        Me.mm_gradoalcolico.Enabled = True
        Me.mm_gradoalcolico.FieldName = "mm_gradoalcolico"
        Me.mm_gradoalcolico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_gradoalcolico.Name = "mm_gradoalcolico"
        Me.mm_gradoalcolico.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_gradoalcolico.OptionsFilter.AllowFilter = False
        Me.mm_gradoalcolico.Visible = True
        Me.mm_gradoalcolico.VisibleIndex = 13
        Me.mm_gradoalcolico.Width = 92
        '
        'mm_tipostoccaggio
        '
        Me.mm_tipostoccaggio.AppearanceCell.Options.UseBackColor = True
        Me.mm_tipostoccaggio.AppearanceCell.Options.UseTextOptions = True
        Me.mm_tipostoccaggio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_tipostoccaggio.Caption = "Tipo stoc."
        Me.mm_tipostoccaggio.Enabled = True
        Me.mm_tipostoccaggio.FieldName = "mm_tipostoccaggio"
        Me.mm_tipostoccaggio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_tipostoccaggio.Name = "mm_tipostoccaggio"
        Me.mm_tipostoccaggio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_tipostoccaggio.OptionsFilter.AllowFilter = False
        Me.mm_tipostoccaggio.Visible = True
        Me.mm_tipostoccaggio.VisibleIndex = 14
        Me.mm_tipostoccaggio.Width = 92
        '
        'mm_volumeconfezioni
        '
        Me.mm_volumeconfezioni.AppearanceCell.Options.UseBackColor = True
        Me.mm_volumeconfezioni.AppearanceCell.Options.UseTextOptions = True
        Me.mm_volumeconfezioni.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_volumeconfezioni.Caption = "Capacità"
        Me.mm_volumeconfezioni.Enabled = True
        Me.mm_volumeconfezioni.FieldName = "mm_volumeconfezioni"
        Me.mm_volumeconfezioni.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_volumeconfezioni.Name = "mm_volumeconfezioni"
        Me.mm_volumeconfezioni.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_volumeconfezioni.OptionsFilter.AllowFilter = False
        Me.mm_volumeconfezioni.Visible = True
        Me.mm_volumeconfezioni.VisibleIndex = 15
        Me.mm_volumeconfezioni.Width = 92
        '
        'mm_numeroconfezioni
        '
        Me.mm_numeroconfezioni.AppearanceCell.Options.UseBackColor = True
        Me.mm_numeroconfezioni.AppearanceCell.Options.UseTextOptions = True
        Me.mm_numeroconfezioni.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_numeroconfezioni.Caption = "Pezzi"
        Me.mm_numeroconfezioni.Enabled = True
        Me.mm_numeroconfezioni.FieldName = "mm_numeroconfezioni"
        Me.mm_numeroconfezioni.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_numeroconfezioni.Name = "mm_numeroconfezioni"
        Me.mm_numeroconfezioni.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_numeroconfezioni.OptionsFilter.AllowFilter = False
        Me.mm_numeroconfezioni.Visible = True
        Me.mm_numeroconfezioni.VisibleIndex = 16
        Me.mm_numeroconfezioni.Width = 92
        '
        'mm_tipodocumento
        '
        Me.mm_tipodocumento.AppearanceCell.Options.UseBackColor = True
        Me.mm_tipodocumento.AppearanceCell.Options.UseTextOptions = True
        Me.mm_tipodocumento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_tipodocumento.Caption = "Tipo docum."
        Me.mm_tipodocumento.Enabled = True
        Me.mm_tipodocumento.FieldName = "mm_tipodocumento"
        Me.mm_tipodocumento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_tipodocumento.Name = "mm_tipodocumento"
        Me.mm_tipodocumento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_tipodocumento.OptionsFilter.AllowFilter = False
        Me.mm_tipodocumento.Visible = True
        Me.mm_tipodocumento.VisibleIndex = 17
        Me.mm_tipodocumento.Width = 92
        '
        'mm_numerodocumento
        '
        Me.mm_numerodocumento.AppearanceCell.Options.UseBackColor = True
        Me.mm_numerodocumento.AppearanceCell.Options.UseTextOptions = True
        Me.mm_numerodocumento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_numerodocumento.Caption = "Numero docum."
        Me.mm_numerodocumento.Enabled = True
        Me.mm_numerodocumento.FieldName = "mm_numerodocumento"
        Me.mm_numerodocumento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_numerodocumento.Name = "mm_numerodocumento"
        Me.mm_numerodocumento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_numerodocumento.OptionsFilter.AllowFilter = False
        Me.mm_numerodocumento.Visible = True
        Me.mm_numerodocumento.VisibleIndex = 18
        Me.mm_numerodocumento.Width = 92
        '
        'mm_datadocumento
        '
        Me.mm_datadocumento.AppearanceCell.Options.UseBackColor = True
        Me.mm_datadocumento.AppearanceCell.Options.UseTextOptions = True
        Me.mm_datadocumento.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_datadocumento.Caption = "Data doc."
        Me.mm_datadocumento.Enabled = True
        Me.mm_datadocumento.FieldName = "mm_datadocumento"
        Me.mm_datadocumento.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_datadocumento.Name = "mm_datadocumento"
        Me.mm_datadocumento.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_datadocumento.OptionsFilter.AllowFilter = False
        Me.mm_datadocumento.Visible = True
        Me.mm_datadocumento.VisibleIndex = 19
        Me.mm_datadocumento.Width = 92
        '
        'mm_numprogressivodaa
        '
        Me.mm_numprogressivodaa.AppearanceCell.Options.UseBackColor = True
        Me.mm_numprogressivodaa.AppearanceCell.Options.UseTextOptions = True
        Me.mm_numprogressivodaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_numprogressivodaa.Caption = "Progr. EAD"
        Me.mm_numprogressivodaa.Enabled = True
        Me.mm_numprogressivodaa.FieldName = "mm_numprogressivodaa"
        Me.mm_numprogressivodaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_numprogressivodaa.Name = "mm_numprogressivodaa"
        Me.mm_numprogressivodaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_numprogressivodaa.OptionsFilter.AllowFilter = False
        Me.mm_numprogressivodaa.Visible = True
        Me.mm_numprogressivodaa.VisibleIndex = 22
        Me.mm_numprogressivodaa.Width = 92
        '
        'mm_numlocaledaa
        '
        Me.mm_numlocaledaa.AppearanceCell.Options.UseBackColor = True
        Me.mm_numlocaledaa.AppearanceCell.Options.UseTextOptions = True
        Me.mm_numlocaledaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_numlocaledaa.Caption = "Num. locale EAD"
        Me.mm_numlocaledaa.Enabled = True
        Me.mm_numlocaledaa.FieldName = "mm_numlocaledaa"
        Me.mm_numlocaledaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_numlocaledaa.Name = "mm_numlocaledaa"
        Me.mm_numlocaledaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_numlocaledaa.OptionsFilter.AllowFilter = False
        Me.mm_numlocaledaa.Visible = True
        Me.mm_numlocaledaa.VisibleIndex = 23
        Me.mm_numlocaledaa.Width = 92
        '
        'mm_progressivodettaglidaa
        '
        Me.mm_progressivodettaglidaa.AppearanceCell.Options.UseBackColor = True
        Me.mm_progressivodettaglidaa.AppearanceCell.Options.UseTextOptions = True
        Me.mm_progressivodettaglidaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_progressivodettaglidaa.Caption = "Prog. dett. EAD"
        Me.mm_progressivodettaglidaa.Enabled = True
        Me.mm_progressivodettaglidaa.FieldName = "mm_progressivodettaglidaa"
        Me.mm_progressivodettaglidaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_progressivodettaglidaa.Name = "mm_progressivodettaglidaa"
        Me.mm_progressivodettaglidaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_progressivodettaglidaa.OptionsFilter.AllowFilter = False
        Me.mm_progressivodettaglidaa.Visible = True
        Me.mm_progressivodettaglidaa.VisibleIndex = 24
        Me.mm_progressivodettaglidaa.Width = 92
        '
        'mm_conto
        '
        Me.mm_conto.AppearanceCell.Options.UseBackColor = True
        Me.mm_conto.AppearanceCell.Options.UseTextOptions = True
        Me.mm_conto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_conto.Caption = "Conto"
        Me.mm_conto.Enabled = True
        Me.mm_conto.FieldName = "mm_conto"
        Me.mm_conto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_conto.Name = "mm_conto"
        Me.mm_conto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_conto.OptionsFilter.AllowFilter = False
        Me.mm_conto.Visible = True
        Me.mm_conto.VisibleIndex = 25
        Me.mm_conto.Width = 92
        '
        'mm_descr1
        '
        Me.mm_descr1.AppearanceCell.Options.UseBackColor = True
        Me.mm_descr1.AppearanceCell.Options.UseTextOptions = True
        Me.mm_descr1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_descr1.Caption = "Cliente"
        Me.mm_descr1.Enabled = True
        Me.mm_descr1.FieldName = "mm_descr1"
        Me.mm_descr1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_descr1.Name = "mm_descr1"
        Me.mm_descr1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_descr1.OptionsFilter.AllowFilter = False
        Me.mm_descr1.Visible = True
        Me.mm_descr1.VisibleIndex = 26
        Me.mm_descr1.Width = 92
        '
        'mm_codfis
        '
        Me.mm_codfis.AppearanceCell.Options.UseBackColor = True
        Me.mm_codfis.AppearanceCell.Options.UseTextOptions = True
        Me.mm_codfis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_codfis.Caption = "Cod. Fisc."
        Me.mm_codfis.Enabled = True
        Me.mm_codfis.FieldName = "mm_codfis"
        Me.mm_codfis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_codfis.Name = "mm_codfis"
        Me.mm_codfis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_codfis.OptionsFilter.AllowFilter = False
        Me.mm_codfis.Visible = True
        Me.mm_codfis.VisibleIndex = 27
        Me.mm_codfis.Width = 92
        '
        'mm_accisaintestatario
        '
        Me.mm_accisaintestatario.AppearanceCell.Options.UseBackColor = True
        Me.mm_accisaintestatario.AppearanceCell.Options.UseTextOptions = True
        Me.mm_accisaintestatario.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_accisaintestatario.Caption = "Cod. accisa"
        Me.mm_accisaintestatario.Enabled = True
        Me.mm_accisaintestatario.FieldName = "mm_accisaintestatario"
        Me.mm_accisaintestatario.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_accisaintestatario.Name = "mm_accisaintestatario"
        Me.mm_accisaintestatario.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_accisaintestatario.OptionsFilter.AllowFilter = False
        Me.mm_accisaintestatario.Visible = True
        Me.mm_accisaintestatario.VisibleIndex = 28
        Me.mm_accisaintestatario.Width = 92
        '
        'mm_siglacee
        '
        Me.mm_siglacee.AppearanceCell.Options.UseBackColor = True
        Me.mm_siglacee.AppearanceCell.Options.UseTextOptions = True
        Me.mm_siglacee.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_siglacee.Caption = "Sigla UE"
        Me.mm_siglacee.Enabled = True
        Me.mm_siglacee.FieldName = "mm_siglacee"
        Me.mm_siglacee.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_siglacee.Name = "mm_siglacee"
        Me.mm_siglacee.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_siglacee.OptionsFilter.AllowFilter = False
        Me.mm_siglacee.Visible = True
        Me.mm_siglacee.VisibleIndex = 29
        Me.mm_siglacee.Width = 92
        '
        'mm_accisaerariale
        '
        Me.mm_accisaerariale.AppearanceCell.Options.UseBackColor = True
        Me.mm_accisaerariale.AppearanceCell.Options.UseTextOptions = True
        Me.mm_accisaerariale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_accisaerariale.Caption = "Accisa"
        Me.mm_accisaerariale.Enabled = True
        Me.mm_accisaerariale.FieldName = "mm_accisaerariale"
        Me.mm_accisaerariale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_accisaerariale.Name = "mm_accisaerariale"
        Me.mm_accisaerariale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_accisaerariale.OptionsFilter.AllowFilter = False
        Me.mm_accisaerariale.Visible = True
        Me.mm_accisaerariale.VisibleIndex = 30
        Me.mm_accisaerariale.Width = 92
        '
        'mm_hhtipork
        '
        Me.mm_hhtipork.AppearanceCell.Options.UseBackColor = True
        Me.mm_hhtipork.AppearanceCell.Options.UseTextOptions = True
        Me.mm_hhtipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_hhtipork.Caption = "Tipo doc."
        Me.mm_hhtipork.Enabled = True
        Me.mm_hhtipork.FieldName = "mm_hhtipork"
        Me.mm_hhtipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_hhtipork.Name = "mm_hhtipork"
        Me.mm_hhtipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_hhtipork.OptionsFilter.AllowFilter = False
        Me.mm_hhtipork.Visible = True
        Me.mm_hhtipork.VisibleIndex = 31
        Me.mm_hhtipork.Width = 92
        '
        'mm_hhanno
        '
        Me.mm_hhanno.AppearanceCell.Options.UseBackColor = True
        Me.mm_hhanno.AppearanceCell.Options.UseTextOptions = True
        Me.mm_hhanno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_hhanno.Caption = "Anno doc."
        Me.mm_hhanno.Enabled = True
        Me.mm_hhanno.FieldName = "mm_hhanno"
        Me.mm_hhanno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_hhanno.Name = "mm_hhanno"
        Me.mm_hhanno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_hhanno.OptionsFilter.AllowFilter = False
        Me.mm_hhanno.Visible = True
        Me.mm_hhanno.VisibleIndex = 32
        Me.mm_hhanno.Width = 92
        '
        'mm_hhserie
        '
        Me.mm_hhserie.AppearanceCell.Options.UseBackColor = True
        Me.mm_hhserie.AppearanceCell.Options.UseTextOptions = True
        Me.mm_hhserie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_hhserie.Caption = "Serie doc."
        Me.mm_hhserie.Enabled = True
        Me.mm_hhserie.FieldName = "mm_hhserie"
        Me.mm_hhserie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_hhserie.Name = "mm_hhserie"
        Me.mm_hhserie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_hhserie.OptionsFilter.AllowFilter = False
        Me.mm_hhserie.Visible = True
        Me.mm_hhserie.VisibleIndex = 33
        Me.mm_hhserie.Width = 92
        '
        'mm_hhnumdoc
        '
        Me.mm_hhnumdoc.AppearanceCell.Options.UseBackColor = True
        Me.mm_hhnumdoc.AppearanceCell.Options.UseTextOptions = True
        Me.mm_hhnumdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_hhnumdoc.Caption = "Numero doc."
        Me.mm_hhnumdoc.Enabled = True
        Me.mm_hhnumdoc.FieldName = "mm_hhnumdoc"
        Me.mm_hhnumdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_hhnumdoc.Name = "mm_hhnumdoc"
        Me.mm_hhnumdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_hhnumdoc.OptionsFilter.AllowFilter = False
        Me.mm_hhnumdoc.Visible = True
        Me.mm_hhnumdoc.VisibleIndex = 34
        Me.mm_hhnumdoc.Width = 92
        '
        'mm_riga
        '
        Me.mm_riga.AppearanceCell.Options.UseBackColor = True
        Me.mm_riga.AppearanceCell.Options.UseTextOptions = True
        Me.mm_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_riga.Caption = "Riga"
        Me.mm_riga.Enabled = True
        Me.mm_riga.FieldName = "mm_riga"
        Me.mm_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_riga.Name = "mm_riga"
        Me.mm_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_riga.OptionsFilter.AllowFilter = False
        Me.mm_riga.Visible = True
        Me.mm_riga.VisibleIndex = 35
        Me.mm_riga.Width = 92
        '
        'mm_hhnumdaa
        '
        Me.mm_hhnumdaa.AppearanceCell.Options.UseBackColor = True
        Me.mm_hhnumdaa.AppearanceCell.Options.UseTextOptions = True
        Me.mm_hhnumdaa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_hhnumdaa.Caption = "Numero EAD"
        Me.mm_hhnumdaa.Enabled = True
        Me.mm_hhnumdaa.FieldName = "mm_hhnumdaa"
        Me.mm_hhnumdaa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_hhnumdaa.Name = "mm_hhnumdaa"
        Me.mm_hhnumdaa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_hhnumdaa.OptionsFilter.AllowFilter = False
        Me.mm_hhnumdaa.Visible = True
        Me.mm_hhnumdaa.VisibleIndex = 20
        Me.mm_hhnumdaa.Width = 92
        '
        'mm_dataemissione
        '
        Me.mm_dataemissione.AppearanceCell.Options.UseBackColor = True
        Me.mm_dataemissione.AppearanceCell.Options.UseTextOptions = True
        Me.mm_dataemissione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_dataemissione.Caption = "Data emissione"
        Me.mm_dataemissione.Enabled = True
        Me.mm_dataemissione.FieldName = "mm_dataemissione"
        Me.mm_dataemissione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_dataemissione.Name = "mm_dataemissione"
        Me.mm_dataemissione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_dataemissione.OptionsFilter.AllowFilter = False
        Me.mm_dataemissione.Visible = True
        Me.mm_dataemissione.VisibleIndex = 21
        Me.mm_dataemissione.Width = 92
        '
        'mm_numerodas
        '
        Me.mm_numerodas.AppearanceCell.Options.UseBackColor = True
        Me.mm_numerodas.AppearanceCell.Options.UseTextOptions = True
        Me.mm_numerodas.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_numerodas.Caption = "Numero das"
        Me.mm_numerodas.Enabled = True
        Me.mm_numerodas.FieldName = "mm_numerodas"
        Me.mm_numerodas.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_numerodas.Name = "mm_numerodas"
        Me.mm_numerodas.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_numerodas.OptionsFilter.AllowFilter = False
        Me.mm_numerodas.Visible = True
        Me.mm_numerodas.VisibleIndex = 36
        Me.mm_numerodas.Width = 92
        '
        'mm_tipomovimentazione
        '
        Me.mm_tipomovimentazione.AppearanceCell.Options.UseBackColor = True
        Me.mm_tipomovimentazione.AppearanceCell.Options.UseTextOptions = True
        Me.mm_tipomovimentazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_tipomovimentazione.Caption = "Tipo mov."
        Me.mm_tipomovimentazione.Enabled = True
        Me.mm_tipomovimentazione.FieldName = "mm_tipomovimentazione"
        Me.mm_tipomovimentazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_tipomovimentazione.Name = "mm_tipomovimentazione"
        Me.mm_tipomovimentazione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_tipomovimentazione.OptionsFilter.AllowFilter = False
        Me.mm_tipomovimentazione.Visible = True
        Me.mm_tipomovimentazione.VisibleIndex = 37
        Me.mm_tipomovimentazione.Width = 92
        '
        'mm_causalemovimentazione
        '
        Me.mm_causalemovimentazione.AppearanceCell.Options.UseBackColor = True
        Me.mm_causalemovimentazione.AppearanceCell.Options.UseTextOptions = True
        Me.mm_causalemovimentazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_causalemovimentazione.Caption = "Causale"
        Me.mm_causalemovimentazione.Enabled = True
        Me.mm_causalemovimentazione.FieldName = "mm_causalemovimentazione"
        Me.mm_causalemovimentazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_causalemovimentazione.Name = "mm_causalemovimentazione"
        Me.mm_causalemovimentazione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_causalemovimentazione.OptionsFilter.AllowFilter = False
        Me.mm_causalemovimentazione.Visible = True
        Me.mm_causalemovimentazione.VisibleIndex = 38
        Me.mm_causalemovimentazione.Width = 92
        '
        'mm_note
        '
        Me.mm_note.AppearanceCell.Options.UseBackColor = True
        Me.mm_note.AppearanceCell.Options.UseTextOptions = True
        Me.mm_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_note.Caption = "Note"
        Me.mm_note.Enabled = True
        Me.mm_note.FieldName = "mm_note"
        Me.mm_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_note.Name = "mm_note"
        Me.mm_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_note.OptionsFilter.AllowFilter = False
        Me.mm_note.Visible = True
        Me.mm_note.VisibleIndex = 39
        Me.mm_note.Width = 92
        '
        'mm_tiporecord
        '
        Me.mm_tiporecord.AppearanceCell.Options.UseBackColor = True
        Me.mm_tiporecord.AppearanceCell.Options.UseTextOptions = True
        Me.mm_tiporecord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_tiporecord.Caption = "Tipo record"
        Me.mm_tiporecord.Enabled = True
        Me.mm_tiporecord.FieldName = "mm_tiporecord"
        Me.mm_tiporecord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_tiporecord.Name = "mm_tiporecord"
        Me.mm_tiporecord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_tiporecord.OptionsFilter.AllowFilter = False
        Me.mm_tiporecord.Visible = True
        Me.mm_tiporecord.VisibleIndex = 40
        Me.mm_tiporecord.Width = 92
        '
        'mm_tiporegistro
        '
        Me.mm_tiporegistro.AppearanceCell.Options.UseBackColor = True
        Me.mm_tiporegistro.AppearanceCell.Options.UseTextOptions = True
        Me.mm_tiporegistro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_tiporegistro.Caption = "Tipo registro"
        Me.mm_tiporegistro.Enabled = True
        Me.mm_tiporegistro.FieldName = "mm_tiporegistro"
        Me.mm_tiporegistro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_tiporegistro.Name = "mm_tiporegistro"
        Me.mm_tiporegistro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_tiporegistro.OptionsFilter.AllowFilter = False
        Me.mm_tiporegistro.Visible = True
        Me.mm_tiporegistro.VisibleIndex = 41
        Me.mm_tiporegistro.Width = 92
        '
        'mm_codiceufficio
        '
        Me.mm_codiceufficio.AppearanceCell.Options.UseBackColor = True
        Me.mm_codiceufficio.AppearanceCell.Options.UseTextOptions = True
        Me.mm_codiceufficio.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_codiceufficio.Caption = "Codice ufficio"
        Me.mm_codiceufficio.Enabled = True
        Me.mm_codiceufficio.FieldName = "mm_codiceufficio"
        Me.mm_codiceufficio.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_codiceufficio.Name = "mm_codiceufficio"
        Me.mm_codiceufficio.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_codiceufficio.OptionsFilter.AllowFilter = False
        Me.mm_codiceufficio.Visible = True
        Me.mm_codiceufficio.VisibleIndex = 42
        Me.mm_codiceufficio.Width = 92
        '
        'mm_annoprotocollo
        '
        Me.mm_annoprotocollo.AppearanceCell.Options.UseBackColor = True
        Me.mm_annoprotocollo.AppearanceCell.Options.UseTextOptions = True
        Me.mm_annoprotocollo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_annoprotocollo.Caption = "Anno prot."
        Me.mm_annoprotocollo.Enabled = True
        Me.mm_annoprotocollo.FieldName = "mm_annoprotocollo"
        Me.mm_annoprotocollo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_annoprotocollo.Name = "mm_annoprotocollo"
        Me.mm_annoprotocollo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_annoprotocollo.OptionsFilter.AllowFilter = False
        Me.mm_annoprotocollo.Visible = True
        Me.mm_annoprotocollo.VisibleIndex = 43
        Me.mm_annoprotocollo.Width = 92
        '
        'mm_numeroprotocollo
        '
        Me.mm_numeroprotocollo.AppearanceCell.Options.UseBackColor = True
        Me.mm_numeroprotocollo.AppearanceCell.Options.UseTextOptions = True
        Me.mm_numeroprotocollo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_numeroprotocollo.Caption = "Numero prot."
        Me.mm_numeroprotocollo.Enabled = True
        Me.mm_numeroprotocollo.FieldName = "mm_numeroprotocollo"
        Me.mm_numeroprotocollo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_numeroprotocollo.Name = "mm_numeroprotocollo"
        Me.mm_numeroprotocollo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_numeroprotocollo.OptionsFilter.AllowFilter = False
        Me.mm_numeroprotocollo.Visible = True
        Me.mm_numeroprotocollo.VisibleIndex = 44
        Me.mm_numeroprotocollo.Width = 92
        '
        'mm_mostolitriiniziale
        '
        Me.mm_mostolitriiniziale.AppearanceCell.Options.UseBackColor = True
        Me.mm_mostolitriiniziale.AppearanceCell.Options.UseTextOptions = True
        Me.mm_mostolitriiniziale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_mostolitriiniziale.Caption = "Mosto lt iniz."
        Me.mm_mostolitriiniziale.Enabled = True
        Me.mm_mostolitriiniziale.FieldName = "mm_mostolitriiniziale"
        Me.mm_mostolitriiniziale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_mostolitriiniziale.Name = "mm_mostolitriiniziale"
        Me.mm_mostolitriiniziale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_mostolitriiniziale.OptionsFilter.AllowFilter = False
        Me.mm_mostolitriiniziale.Visible = True
        Me.mm_mostolitriiniziale.VisibleIndex = 45
        Me.mm_mostolitriiniziale.Width = 92
        '
        'mm_mostolitrifinale
        '
        Me.mm_mostolitrifinale.AppearanceCell.Options.UseBackColor = True
        Me.mm_mostolitrifinale.AppearanceCell.Options.UseTextOptions = True
        Me.mm_mostolitrifinale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_mostolitrifinale.Caption = "Mosto lt fin."
        Me.mm_mostolitrifinale.Enabled = True
        Me.mm_mostolitrifinale.FieldName = "mm_mostolitrifinale"
        Me.mm_mostolitrifinale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_mostolitrifinale.Name = "mm_mostolitrifinale"
        Me.mm_mostolitrifinale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_mostolitrifinale.OptionsFilter.AllowFilter = False
        Me.mm_mostolitrifinale.Visible = True
        Me.mm_mostolitrifinale.VisibleIndex = 46
        Me.mm_mostolitrifinale.Width = 92
        '
        'mm_posizionefiscale
        '
        Me.mm_posizionefiscale.AppearanceCell.Options.UseBackColor = True
        Me.mm_posizionefiscale.AppearanceCell.Options.UseTextOptions = True
        Me.mm_posizionefiscale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_posizionefiscale.Caption = "Pos. fiscale"
        Me.mm_posizionefiscale.Enabled = True
        Me.mm_posizionefiscale.FieldName = "mm_posizionefiscale"
        Me.mm_posizionefiscale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_posizionefiscale.Name = "mm_posizionefiscale"
        Me.mm_posizionefiscale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_posizionefiscale.OptionsFilter.AllowFilter = False
        Me.mm_posizionefiscale.Visible = True
        Me.mm_posizionefiscale.VisibleIndex = 47
        Me.mm_posizionefiscale.Width = 92
        '
        'mm_sezioneregistro
        '
        Me.mm_sezioneregistro.AppearanceCell.Options.UseBackColor = True
        Me.mm_sezioneregistro.AppearanceCell.Options.UseTextOptions = True
        Me.mm_sezioneregistro.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_sezioneregistro.Caption = "Sez. registro"
        Me.mm_sezioneregistro.Enabled = True
        Me.mm_sezioneregistro.FieldName = "mm_sezioneregistro"
        Me.mm_sezioneregistro.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_sezioneregistro.Name = "mm_sezioneregistro"
        Me.mm_sezioneregistro.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_sezioneregistro.OptionsFilter.AllowFilter = False
        Me.mm_sezioneregistro.Visible = True
        Me.mm_sezioneregistro.VisibleIndex = 48
        Me.mm_sezioneregistro.Width = 92
        '
        'mm_descrizione
        '
        Me.mm_descrizione.AppearanceCell.Options.UseBackColor = True
        Me.mm_descrizione.AppearanceCell.Options.UseTextOptions = True
        Me.mm_descrizione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_descrizione.Caption = "Descrizione"
        Me.mm_descrizione.Enabled = True
        Me.mm_descrizione.FieldName = "mm_descrizione"
        Me.mm_descrizione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_descrizione.Name = "mm_descrizione"
        Me.mm_descrizione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_descrizione.OptionsFilter.AllowFilter = False
        Me.mm_descrizione.Visible = True
        Me.mm_descrizione.VisibleIndex = 49
        Me.mm_descrizione.Width = 92
        '
        'mm_nomefile
        '
        Me.mm_nomefile.AppearanceCell.Options.UseBackColor = True
        Me.mm_nomefile.AppearanceCell.Options.UseTextOptions = True
        Me.mm_nomefile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.mm_nomefile.Caption = "Nome file"
        Me.mm_nomefile.Enabled = True
        Me.mm_nomefile.FieldName = "mm_nomefile"
        Me.mm_nomefile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.mm_nomefile.Name = "mm_nomefile"
        Me.mm_nomefile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.mm_nomefile.OptionsFilter.AllowFilter = False
        Me.mm_nomefile.Visible = True
        Me.mm_nomefile.VisibleIndex = 50
        Me.mm_nomefile.Width = 92
        '
        'Page3
        '
        Me.Page3.AllowDrop = True
        Me.Page3.Appearance.Header.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Page3.Appearance.Header.Options.UseFont = True
        Me.Page3.Controls.Add(Me.PNPage3)
        Me.Page3.Enable = True
        Me.Page3.Name = "Page3"
        Me.Page3.Size = New System.Drawing.Size(682, 463)
        Me.Page3.Text = "&3 - Accise"
        '
        'PNPage3
        '
        Me.PNPage3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PNPage3.Controls.Add(Me.GVGaranzie)
        Me.PNPage3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNPage3.Location = New System.Drawing.Point(0, 0)
        Me.PNPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.PNPage3.Name = "PNPage3"
        Me.PNPage3.Size = New System.Drawing.Size(682, 463)
        '
        'GVGaranzie
        '
        Me.GVGaranzie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GVGaranzie.Location = New System.Drawing.Point(0, 0)
        Me.GVGaranzie.MainView = Me.GRVGaranzie
        Me.GVGaranzie.MenuManager = Me.NtsBarManager1
        Me.GVGaranzie.Name = "GVGaranzie"
        Me.GVGaranzie.NTSNoRidimensionamentoUltimaColonna = False
        Me.GVGaranzie.Size = New System.Drawing.Size(682, 463)
        Me.GVGaranzie.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GRVGaranzie})
        '
        'GRVGaranzie
        '
        Me.GRVGaranzie.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ma_datagaranzia, Me.ma_tiporecord, Me.ma_tiporichiesta, Me.ma_tipogaranzia, Me.ma_impegnato, Me.ma_svincolato, Me.ma_accettato, Me.ma_scaduto, Me.ma_disponibile, Me.ma_cogarante, Me.ma_note, Me.ma_nomefile})
        Me.GRVGaranzie.Enabled = True
        Me.GRVGaranzie.GridControl = Me.GVGaranzie
        Me.GRVGaranzie.Name = "GRVGaranzie"
        Me.GRVGaranzie.OptionsCustomization.AllowRowSizing = True
        Me.GRVGaranzie.OptionsNavigation.EnterMoveNextColumn = True
        Me.GRVGaranzie.OptionsNavigation.UseTabKey = False
        Me.GRVGaranzie.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GRVGaranzie.OptionsView.ColumnAutoWidth = False
        Me.GRVGaranzie.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.GRVGaranzie.OptionsView.ShowGroupPanel = False
        '
        'ma_datagaranzia
        '
        Me.ma_datagaranzia.AppearanceCell.Options.UseBackColor = True
        Me.ma_datagaranzia.AppearanceCell.Options.UseTextOptions = True
        Me.ma_datagaranzia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_datagaranzia.Caption = "Data garanzia"
        Me.ma_datagaranzia.Enabled = True
        Me.ma_datagaranzia.FieldName = "ma_datagaranzia"
        Me.ma_datagaranzia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_datagaranzia.Name = "ma_datagaranzia"
        Me.ma_datagaranzia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_datagaranzia.OptionsFilter.AllowFilter = False
        Me.ma_datagaranzia.Visible = True
        Me.ma_datagaranzia.VisibleIndex = 0
        Me.ma_datagaranzia.Width = 92
        '
        'ma_tiporecord
        '
        Me.ma_tiporecord.AppearanceCell.Options.UseBackColor = True
        Me.ma_tiporecord.AppearanceCell.Options.UseTextOptions = True
        Me.ma_tiporecord.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_tiporecord.Caption = "Tipo record"
        Me.ma_tiporecord.Enabled = True
        Me.ma_tiporecord.FieldName = "ma_tiporecord"
        Me.ma_tiporecord.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_tiporecord.Name = "ma_tiporecord"
        Me.ma_tiporecord.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_tiporecord.OptionsFilter.AllowFilter = False
        Me.ma_tiporecord.Visible = True
        Me.ma_tiporecord.VisibleIndex = 1
        Me.ma_tiporecord.Width = 92
        '
        'ma_tiporichiesta
        '
        Me.ma_tiporichiesta.AppearanceCell.Options.UseBackColor = True
        Me.ma_tiporichiesta.AppearanceCell.Options.UseTextOptions = True
        Me.ma_tiporichiesta.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_tiporichiesta.Caption = "Tipo richiesta"
        Me.ma_tiporichiesta.Enabled = True
        Me.ma_tiporichiesta.FieldName = "ma_tiporichiesta"
        Me.ma_tiporichiesta.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_tiporichiesta.Name = "ma_tiporichiesta"
        Me.ma_tiporichiesta.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_tiporichiesta.OptionsFilter.AllowFilter = False
        Me.ma_tiporichiesta.Visible = True
        Me.ma_tiporichiesta.VisibleIndex = 2
        Me.ma_tiporichiesta.Width = 92
        '
        'ma_tipogaranzia
        '
        Me.ma_tipogaranzia.AppearanceCell.Options.UseBackColor = True
        Me.ma_tipogaranzia.AppearanceCell.Options.UseTextOptions = True
        Me.ma_tipogaranzia.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_tipogaranzia.Caption = "Tipo garanzia"
        Me.ma_tipogaranzia.Enabled = True
        Me.ma_tipogaranzia.FieldName = "ma_tipogaranzia"
        Me.ma_tipogaranzia.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_tipogaranzia.Name = "ma_tipogaranzia"
        Me.ma_tipogaranzia.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_tipogaranzia.OptionsFilter.AllowFilter = False
        Me.ma_tipogaranzia.Visible = True
        Me.ma_tipogaranzia.VisibleIndex = 3
        Me.ma_tipogaranzia.Width = 92
        '
        'ma_impegnato
        '
        Me.ma_impegnato.AppearanceCell.Options.UseBackColor = True
        Me.ma_impegnato.AppearanceCell.Options.UseTextOptions = True
        Me.ma_impegnato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_impegnato.Caption = "Impegnato"
        Me.ma_impegnato.Enabled = True
        Me.ma_impegnato.FieldName = "ma_impegnato"
        Me.ma_impegnato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_impegnato.Name = "ma_impegnato"
        Me.ma_impegnato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_impegnato.OptionsFilter.AllowFilter = False
        Me.ma_impegnato.Visible = True
        Me.ma_impegnato.VisibleIndex = 4
        Me.ma_impegnato.Width = 92
        '
        'ma_svincolato
        '
        Me.ma_svincolato.AppearanceCell.Options.UseBackColor = True
        Me.ma_svincolato.AppearanceCell.Options.UseTextOptions = True
        Me.ma_svincolato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_svincolato.Caption = "Svincolato"
        Me.ma_svincolato.Enabled = True
        Me.ma_svincolato.FieldName = "ma_svincolato"
        Me.ma_svincolato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_svincolato.Name = "ma_svincolato"
        Me.ma_svincolato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_svincolato.OptionsFilter.AllowFilter = False
        Me.ma_svincolato.Visible = True
        Me.ma_svincolato.VisibleIndex = 5
        Me.ma_svincolato.Width = 92
        '
        'ma_accettato
        '
        Me.ma_accettato.AppearanceCell.Options.UseBackColor = True
        Me.ma_accettato.AppearanceCell.Options.UseTextOptions = True
        Me.ma_accettato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_accettato.Caption = "Accettato"
        Me.ma_accettato.Enabled = True
        Me.ma_accettato.FieldName = "ma_accettato"
        Me.ma_accettato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_accettato.Name = "ma_accettato"
        Me.ma_accettato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_accettato.OptionsFilter.AllowFilter = False
        Me.ma_accettato.Visible = True
        Me.ma_accettato.VisibleIndex = 6
        Me.ma_accettato.Width = 92
        '
        'ma_scaduto
        '
        Me.ma_scaduto.AppearanceCell.Options.UseBackColor = True
        Me.ma_scaduto.AppearanceCell.Options.UseTextOptions = True
        Me.ma_scaduto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_scaduto.Caption = "Scaduto"
        Me.ma_scaduto.Enabled = True
        Me.ma_scaduto.FieldName = "ma_scaduto"
        Me.ma_scaduto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_scaduto.Name = "ma_scaduto"
        Me.ma_scaduto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_scaduto.OptionsFilter.AllowFilter = False
        Me.ma_scaduto.Visible = True
        Me.ma_scaduto.VisibleIndex = 7
        Me.ma_scaduto.Width = 92
        '
        'ma_disponibile
        '
        Me.ma_disponibile.AppearanceCell.Options.UseBackColor = True
        Me.ma_disponibile.AppearanceCell.Options.UseTextOptions = True
        Me.ma_disponibile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_disponibile.Caption = "Disponibile"
        Me.ma_disponibile.Enabled = True
        Me.ma_disponibile.FieldName = "ma_disponibile"
        Me.ma_disponibile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_disponibile.Name = "ma_disponibile"
        Me.ma_disponibile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_disponibile.OptionsFilter.AllowFilter = False
        Me.ma_disponibile.Visible = True
        Me.ma_disponibile.VisibleIndex = 8
        Me.ma_disponibile.Width = 92
        '
        'ma_cogarante
        '
        Me.ma_cogarante.AppearanceCell.Options.UseBackColor = True
        Me.ma_cogarante.AppearanceCell.Options.UseTextOptions = True
        Me.ma_cogarante.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_cogarante.Caption = "Co garante"
        Me.ma_cogarante.Enabled = True
        Me.ma_cogarante.FieldName = "ma_cogarante"
        Me.ma_cogarante.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_cogarante.Name = "ma_cogarante"
        Me.ma_cogarante.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_cogarante.OptionsFilter.AllowFilter = False
        Me.ma_cogarante.Visible = True
        Me.ma_cogarante.VisibleIndex = 9
        Me.ma_cogarante.Width = 92
        '
        'ma_note
        '
        Me.ma_note.AppearanceCell.Options.UseBackColor = True
        Me.ma_note.AppearanceCell.Options.UseTextOptions = True
        Me.ma_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_note.Caption = "Note"
        Me.ma_note.Enabled = True
        Me.ma_note.FieldName = "ma_note"
        Me.ma_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_note.Name = "ma_note"
        Me.ma_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_note.OptionsFilter.AllowFilter = False
        Me.ma_note.Visible = True
        Me.ma_note.VisibleIndex = 10
        Me.ma_note.Width = 92
        '
        'ma_nomefile
        '
        Me.ma_nomefile.AppearanceCell.Options.UseBackColor = True
        Me.ma_nomefile.AppearanceCell.Options.UseTextOptions = True
        Me.ma_nomefile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.ma_nomefile.Caption = "Nome file"
        Me.ma_nomefile.Enabled = True
        Me.ma_nomefile.FieldName = "ma_nomefile"
        Me.ma_nomefile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ma_nomefile.Name = "ma_nomefile"
        Me.ma_nomefile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.ma_nomefile.OptionsFilter.AllowFilter = False
        Me.ma_nomefile.Visible = True
        Me.ma_nomefile.VisibleIndex = 11
        Me.ma_nomefile.Width = 92
        '
        'FRM15RACC
        '
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.NtsPanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "FRM15RACC"
        Me.Text = "REGISTRO ACCISE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NtsPanel1.ResumeLayout(False)
        CType(Me.TSC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TSC.ResumeLayout(False)
        Me.Page1.ResumeLayout(False)
        Me.FLPPage1.ResumeLayout(False)
        CType(Me.fm15Gradi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fm15Gradi.ResumeLayout(False)
        CType(Me.EDDataFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTipoElaborazione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDataInizio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FMDatiRegistro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FMDatiRegistro.ResumeLayout(False)
        CType(Me.EDCodiceUfficio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EDProtocollo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBTipoRegistro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EDAnnoProtocollo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page2.ResumeLayout(False)
        CType(Me.PNPage2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNPage2.ResumeLayout(False)
        CType(Me.GVMovimenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRVMovimenti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page3.ResumeLayout(False)
        CType(Me.PNPage3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNPage3.ResumeLayout(False)
        CType(Me.GVGaranzie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRVGaranzie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
