Imports SytaVan.BusinessFile
Imports System.IO
Imports System.Text.RegularExpressions
Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL


#Region " Windows Form Designer generated code "

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla mediante l'editor del codice.
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQFAEP))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager()
        Me.NtsBar1 = New SytaVan.NTSBar()
        Me.tlbSalvaRiga = New SytaVan.NTSBarButtonItem()
        Me.tlbElimina = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristinaRiga = New SytaVan.NTSBarButtonItem()
        Me.tlbImporta = New SytaVan.NTSBarButtonItem()
        Me.tlbImportaDocEasy = New SytaVan.NTSBarButtonItem()
        Me.tlbImportaProvider = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbViewNotifiche = New SytaVan.NTSBarButtonItem()
        Me.tlbStampa = New SytaVan.NTSBarButtonItem()
        Me.tlbStampaVideo = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbAnnullaFiltri = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaFatturePassiveFs = New SytaVan.NTSBarMenuItem()
        Me.tlbImportaFatturePassiveFsPath = New SytaVan.NTSBarMenuItem()
        Me.tlbEliminaFatturePassiveFs = New SytaVan.NTSBarMenuItem()
        Me.tlbSelezionaTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbDeselezionaTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbEstraiAllegatiSelezione = New SytaVan.NTSBarMenuItem()
        Me.tlbRegistraFattureSelezionate = New SytaVan.NTSBarMenuItem()
        Me.tlbArchivia = New SytaVan.NTSBarButtonItem()
        Me.tlbVisualizza = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbDocumento = New SytaVan.NTSBarSubItem()
        Me.tlbViewVeloce = New SytaVan.NTSBarMenuItem()
        Me.tlbViewVeloce2 = New SytaVan.NTSBarMenuItem()
        Me.tlbViewXML = New SytaVan.NTSBarMenuItem()
        Me.tlbViewAllegati = New SytaVan.NTSBarMenuItem()
        Me.tlbDownloadAllegati = New SytaVan.NTSBarMenuItem()
        Me.tlbViewPec = New SytaVan.NTSBarMenuItem()
        Me.tlbApriPrimaNota = New SytaVan.NTSBarMenuItem()
        Me.xx_sel = New SytaVan.NTSGridColumn()
        Me.ie_statocontabile = New SytaVan.NTSGridColumn()
        Me.ie_operatoreassegnato = New SytaVan.NTSGridColumn()
        Me.ie_codmodellocontabile = New SytaVan.NTSGridColumn()
        Me.ie_modelloautomatico = New SytaVan.NTSGridColumn()
        Me.ie_docstampato = New SytaVan.NTSGridColumn()
        Me.xx_natura = New SytaVan.NTSGridColumn()
        Me.xx_registrata = New SytaVan.NTSGridColumn()
        Me.lblStato = New SytaVan.NTSLabel()
        Me.pnFiltri = New SytaVan.NTSPanel()
        Me.gbAnteprima = New SytaVan.NTSGroupBox()
        Me.lbAnteprima = New SytaVan.NTSLabel()
        Me.cmbTipoAnteprima = New SytaVan.NTSComboBox()
        Me.gbFiltro = New SytaVan.NTSGroupBox()
        Me.edADataDoc = New SytaVan.NTSTextBoxData()
        Me.edDaDataDoc = New SytaVan.NTSTextBoxData()
        Me.edARicez = New SytaVan.NTSTextBoxData()
        Me.edDaRicez = New SytaVan.NTSTextBoxData()
        Me.NtsLabel3 = New SytaVan.NTSLabel()
        Me.NtsLabel2 = New SytaVan.NTSLabel()
        Me.NtsLabel1 = New SytaVan.NTSLabel()
        Me.cmbFiltroStatoContabile = New SytaVan.NTSComboBox()
        Me.cmbStato = New SytaVan.NTSComboBox()
        Me.cmdConferma = New SytaVan.NTSButton()
        Me.ckEscludiLegateAMano = New SytaVan.NTSCheckBox()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.cmdRicerca = New SytaVan.NTSButton()
        Me.edDaConto = New SytaVan.NTSTextBoxNum()
        Me.edAConto = New SytaVan.NTSTextBoxNum()
        Me.cmbRegPN = New SytaVan.NTSComboBox()
        Me.lbStato = New SytaVan.NTSLabel()
        Me.lbRegPn = New SytaVan.NTSLabel()
        Me.gbAssegnazioni = New SytaVan.NTSGroupBox()
        Me.cmdReset = New SytaVan.NTSButton()
        Me.ckUsaDataRicezione = New SytaVan.NTSCheckBox()
        Me.ckDataReg = New SytaVan.NTSCheckBox()
        Me.ed_DataRegistrazioneDef = New SytaVan.NTSTextBoxData()
        Me.lbDescrModello = New SytaVan.NTSLabel()
        Me.ed_ModelloContabileDef = New SytaVan.NTSTextBoxNum()
        Me.cmbOperatore = New SytaVan.NTSComboBox()
        Me.ckModelloContabile = New SytaVan.NTSCheckBox()
        Me.ckOperatoreAssegnato = New SytaVan.NTSCheckBox()
        Me.cmdApplica = New SytaVan.NTSButton()
        Me.ckStatoContabile = New SytaVan.NTSCheckBox()
        Me.cmbStatoContabile = New SytaVan.NTSComboBox()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.pnSplitDoc = New System.Windows.Forms.SplitContainer()
        Me.grFatt = New SytaVan.NTSGrid()
        Me.grvFatt = New SytaVan.NTSGridView()
        Me.ie_prog = New SytaVan.NTSGridColumn()
        Me.ie_Id_DatiGenerali = New SytaVan.NTSGridColumn()
        Me.ie_nome_fattura = New SytaVan.NTSGridColumn()
        Me.ie_stato = New SytaVan.NTSGridColumn()
        Me.ie_id_sdi = New SytaVan.NTSGridColumn()
        Me.ie_id_provider = New SytaVan.NTSGridColumn()
        Me.ie_id_doc_provider = New SytaVan.NTSGridColumn()
        Me.ie_codfisc = New SytaVan.NTSGridColumn()
        Me.ie_piva = New SytaVan.NTSGridColumn()
        Me.ie_contoBus = New SytaVan.NTSGridColumn()
        Me.xx_contoBus = New SytaVan.NTSGridColumn()
        Me.ie_tipoDoc = New SytaVan.NTSGridColumn()
        Me.ie_tipoDocBus = New SytaVan.NTSGridColumn()
        Me.ie_numDoc = New SytaVan.NTSGridColumn()
        Me.ie_numDocBus = New SytaVan.NTSGridColumn()
        Me.ie_serieBus = New SytaVan.NTSGridColumn()
        Me.ie_dataDoc = New SytaVan.NTSGridColumn()
        Me.ie_numPar = New SytaVan.NTSGridColumn()
        Me.ie_numParBus = New SytaVan.NTSGridColumn()
        Me.ie_serieParBus = New SytaVan.NTSGridColumn()
        Me.ie_dataPar = New SytaVan.NTSGridColumn()
        Me.ie_totale = New SytaVan.NTSGridColumn()
        Me.ie_dataScarico = New SytaVan.NTSGridColumn()
        Me.ie_accettatoDaSdi = New SytaVan.NTSGridColumn()
        Me.ie_ragSoc = New SytaVan.NTSGridColumn()
        Me.ie_nome = New SytaVan.NTSGridColumn()
        Me.ie_cognome = New SytaVan.NTSGridColumn()
        Me.ie_file_name = New SytaVan.NTSGridColumn()
        Me.ie_versTracciato = New SytaVan.NTSGridColumn()
        Me.ie_motivo_rif = New SytaVan.NTSGridColumn()
        Me.ie_note = New SytaVan.NTSGridColumn()
        Me.ie_notificaInviata = New SytaVan.NTSGridColumn()
        Me.ie_msgIdComm = New SytaVan.NTSGridColumn()
        Me.ie_numAllegati = New SytaVan.NTSGridColumn()
        Me.ie_legataMano = New SytaVan.NTSGridColumn()
        Me.ie_noteManuali = New SytaVan.NTSGridColumn()
        Me.ie_lotto_numFatt = New SytaVan.NTSGridColumn()
        Me.ie_lotto_annoFatt = New SytaVan.NTSGridColumn()
        Me.ie_anno_protocollo = New SytaVan.NTSGridColumn()
        Me.ie_progr_protocollo = New SytaVan.NTSGridColumn()
        Me.ie_esenzioneN6 = New SytaVan.NTSGridColumn()
        Me.ie_numreg = New SytaVan.NTSGridColumn()
        Me.ie_datreg = New SytaVan.NTSGridColumn()
        Me.ie_tiporkDocMag = New SytaVan.NTSGridColumn()
        Me.ie_annoDocMag = New SytaVan.NTSGridColumn()
        Me.ie_serieDocMag = New SytaVan.NTSGridColumn()
        Me.ie_numDocDocMag = New SytaVan.NTSGridColumn()
        Me.xx_descmodcont = New SytaVan.NTSGridColumn()
        Me.xx_regauto = New SytaVan.NTSGridColumn()
        Me.xx_registrabile = New SytaVan.NTSGridColumn()
        Me.wbDoc = New System.Windows.Forms.WebBrowser()
        Me.pnNumRecord = New SytaVan.NTSPanel()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFiltri.SuspendLayout()
        CType(Me.gbAnteprima, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAnteprima.SuspendLayout()
        CType(Me.cmbTipoAnteprima.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFiltro.SuspendLayout()
        CType(Me.edADataDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaDataDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edARicez.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaRicez.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFiltroStatoContabile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckEscludiLegateAMano.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRegPN.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbAssegnazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAssegnazioni.SuspendLayout()
        CType(Me.ckUsaDataRicezione.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDataReg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed_DataRegistrazioneDef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ed_ModelloContabileDef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOperatore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckModelloContabile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckOperatoreAssegnato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckStatoContabile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatoContabile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.pnSplitDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnSplitDoc.Panel1.SuspendLayout()
        Me.pnSplitDoc.Panel2.SuspendLayout()
        Me.pnSplitDoc.SuspendLayout()
        CType(Me.grFatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnNumRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.NtsBar1})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbGuida, Me.tlbEsci, Me.tlbImporta, Me.tlbImportaDocEasy, Me.tlbImportaProvider, Me.tlbZoom, Me.tlbSalvaRiga, Me.tlbStampa, Me.tlbStampaVideo, Me.tlbDocumento, Me.tlbViewVeloce, Me.tlbViewVeloce2, Me.tlbViewXML, Me.tlbViewAllegati, Me.tlbViewPec, Me.tlbApriPrimaNota, Me.tlbDownloadAllegati, Me.tlbRipristinaRiga, Me.tlbArchivia, Me.tlbVisualizza, Me.tlbViewNotifiche, Me.tlbStrumenti, Me.tlbAnnullaFiltri, Me.tlbImportaFatturePassiveFs, Me.tlbImportaFatturePassiveFsPath, Me.tlbElimina, Me.tlbEliminaFatturePassiveFs, Me.tlbSelezionaTutto, Me.tlbDeselezionaTutto, Me.tlbEstraiAllegatiSelezione, Me.tlbRegistraFattureSelezionate})
        Me.NtsBarManager1.MaxItemId = 77
        '
        'NtsBar1
        '
        Me.NtsBar1.BarName = "tlbMain"
        Me.NtsBar1.DockCol = 0
        Me.NtsBar1.DockRow = 0
        Me.NtsBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.NtsBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalvaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbElimina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristinaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImporta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaDocEasy), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaProvider), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewNotifiche), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampa, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStampaVideo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbArchivia, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbVisualizza), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.NtsBar1.OptionsBar.AllowQuickCustomization = False
        Me.NtsBar1.OptionsBar.DisableClose = True
        Me.NtsBar1.OptionsBar.DrawDragBorder = False
        Me.NtsBar1.OptionsBar.UseWholeRow = True
        Me.NtsBar1.Text = "tlbMain"
        '
        'tlbSalvaRiga
        '
        Me.tlbSalvaRiga.Caption = "Salva riga"
        Me.tlbSalvaRiga.Glyph = CType(resources.GetObject("tlbSalvaRiga.Glyph"), System.Drawing.Image)
        Me.tlbSalvaRiga.GlyphPath = ""
        Me.tlbSalvaRiga.Id = 61
        Me.tlbSalvaRiga.Name = "tlbSalvaRiga"
        Me.tlbSalvaRiga.Visible = True
        '
        'tlbElimina
        '
        Me.tlbElimina.Caption = "Elimina documento corrente"
        Me.tlbElimina.Glyph = CType(resources.GetObject("tlbElimina.Glyph"), System.Drawing.Image)
        Me.tlbElimina.GlyphPath = ""
        Me.tlbElimina.Id = 72
        Me.tlbElimina.Name = "tlbElimina"
        Me.tlbElimina.Visible = True
        '
        'tlbRipristinaRiga
        '
        Me.tlbRipristinaRiga.Caption = "Ripristina riga"
        Me.tlbRipristinaRiga.Glyph = CType(resources.GetObject("tlbRipristinaRiga.Glyph"), System.Drawing.Image)
        Me.tlbRipristinaRiga.GlyphPath = ""
        Me.tlbRipristinaRiga.Id = 60
        Me.tlbRipristinaRiga.Name = "tlbRipristinaRiga"
        Me.tlbRipristinaRiga.Visible = True
        '
        'tlbImporta
        '
        Me.tlbImporta.Caption = "Importa fatture elettr. e notifiche passive/invia esiti a SDI"
        Me.tlbImporta.Glyph = CType(resources.GetObject("tlbImporta.Glyph"), System.Drawing.Image)
        Me.tlbImporta.GlyphPath = ""
        Me.tlbImporta.Id = 57
        Me.tlbImporta.Name = "tlbImporta"
        Me.tlbImporta.Visible = True
        '
        'tlbImportaDocEasy
        '
        Me.tlbImportaDocEasy.Caption = "Importa fatture elettr. passive Doc Easy"
        Me.tlbImportaDocEasy.Glyph = CType(resources.GetObject("tlbImportaDocEasy.Glyph"), System.Drawing.Image)
        Me.tlbImportaDocEasy.GlyphPath = ""
        Me.tlbImportaDocEasy.Id = 0
        Me.tlbImportaDocEasy.Name = "tlbImportaDocEasy"
        Me.tlbImportaDocEasy.Visible = True
        '
        'tlbImportaProvider
        '
        Me.tlbImportaProvider.Caption = "Importa fatture elettr. passive Provider"
        Me.tlbImportaProvider.GlyphPath = ""
        Me.tlbImportaProvider.Id = 0
        Me.tlbImportaProvider.Name = "tlbImportaProvider"
        Me.tlbImportaProvider.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 58
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbViewNotifiche
        '
        Me.tlbViewNotifiche.Caption = "Visualizza notifiche"
        Me.tlbViewNotifiche.Glyph = CType(resources.GetObject("tlbViewNotifiche.Glyph"), System.Drawing.Image)
        Me.tlbViewNotifiche.GlyphPath = ""
        Me.tlbViewNotifiche.Id = 68
        Me.tlbViewNotifiche.Name = "tlbViewNotifiche"
        Me.tlbViewNotifiche.Visible = True
        '
        'tlbStampa
        '
        Me.tlbStampa.Caption = "Stampa"
        Me.tlbStampa.Glyph = CType(resources.GetObject("tlbStampa.Glyph"), System.Drawing.Image)
        Me.tlbStampa.GlyphPath = ""
        Me.tlbStampa.Id = 9
        Me.tlbStampa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F6)
        Me.tlbStampa.Name = "tlbStampa"
        Me.tlbStampa.Visible = True
        '
        'tlbStampaVideo
        '
        Me.tlbStampaVideo.Caption = "StampaVideo"
        Me.tlbStampaVideo.Glyph = CType(resources.GetObject("tlbStampaVideo.Glyph"), System.Drawing.Image)
        Me.tlbStampaVideo.GlyphPath = ""
        Me.tlbStampaVideo.Id = 10
        Me.tlbStampaVideo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F12)
        Me.tlbStampaVideo.Name = "tlbStampaVideo"
        Me.tlbStampaVideo.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 69
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAnnullaFiltri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaFatturePassiveFs), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaFatturePassiveFsPath), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEliminaFatturePassiveFs), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezionaTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeselezionaTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEstraiAllegatiSelezione), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRegistraFattureSelezionate)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbAnnullaFiltri
        '
        Me.tlbAnnullaFiltri.Caption = "Pulisci filtri"
        Me.tlbAnnullaFiltri.GlyphPath = ""
        Me.tlbAnnullaFiltri.Id = 70
        Me.tlbAnnullaFiltri.Name = "tlbAnnullaFiltri"
        Me.tlbAnnullaFiltri.NTSIsCheckBox = False
        Me.tlbAnnullaFiltri.Visible = True
        '
        'tlbImportaFatturePassiveFs
        '
        Me.tlbImportaFatturePassiveFs.Caption = "Aggiungi fattura manualmente"
        Me.tlbImportaFatturePassiveFs.GlyphPath = ""
        Me.tlbImportaFatturePassiveFs.Id = 70
        Me.tlbImportaFatturePassiveFs.Name = "tlbImportaFatturePassiveFs"
        Me.tlbImportaFatturePassiveFs.NTSIsCheckBox = False
        Me.tlbImportaFatturePassiveFs.Visible = True
        '
        'tlbImportaFatturePassiveFsPath
        '
        Me.tlbImportaFatturePassiveFsPath.Caption = "Aggiungi fatture man. da cartella"
        Me.tlbImportaFatturePassiveFsPath.GlyphPath = ""
        Me.tlbImportaFatturePassiveFsPath.Id = 71
        Me.tlbImportaFatturePassiveFsPath.Name = "tlbImportaFatturePassiveFsPath"
        Me.tlbImportaFatturePassiveFsPath.NTSIsCheckBox = False
        Me.tlbImportaFatturePassiveFsPath.Visible = True
        '
        'tlbEliminaFatturePassiveFs
        '
        Me.tlbEliminaFatturePassiveFs.Caption = "Elimina fattura aggiunta manualmente"
        Me.tlbEliminaFatturePassiveFs.GlyphPath = ""
        Me.tlbEliminaFatturePassiveFs.Id = 75
        Me.tlbEliminaFatturePassiveFs.Name = "tlbEliminaFatturePassiveFs"
        Me.tlbEliminaFatturePassiveFs.NTSIsCheckBox = False
        Me.tlbEliminaFatturePassiveFs.Visible = True
        '
        'tlbSelezionaTutto
        '
        Me.tlbSelezionaTutto.Caption = "Seleziona tutte le righe filtrate"
        Me.tlbSelezionaTutto.GlyphPath = ""
        Me.tlbSelezionaTutto.Id = 80
        Me.tlbSelezionaTutto.Name = "tlbSelezionaTutto"
        Me.tlbSelezionaTutto.NTSIsCheckBox = False
        Me.tlbSelezionaTutto.Visible = True
        '
        'tlbDeselezionaTutto
        '
        Me.tlbDeselezionaTutto.Caption = "Deseleziona tutte le righe filtrate"
        Me.tlbDeselezionaTutto.GlyphPath = ""
        Me.tlbDeselezionaTutto.Id = 81
        Me.tlbDeselezionaTutto.Name = "tlbDeselezionaTutto"
        Me.tlbDeselezionaTutto.NTSIsCheckBox = False
        Me.tlbDeselezionaTutto.Visible = True
        '
        'tlbEstraiAllegatiSelezione
        '
        Me.tlbEstraiAllegatiSelezione.Caption = "Estrai Allegati dalle Fatture Selezionate"
        Me.tlbEstraiAllegatiSelezione.GlyphPath = ""
        Me.tlbEstraiAllegatiSelezione.Id = 82
        Me.tlbEstraiAllegatiSelezione.Name = "tlbEstraiAllegatiSelezione"
        Me.tlbEstraiAllegatiSelezione.NTSIsCheckBox = False
        Me.tlbEstraiAllegatiSelezione.Visible = True
        '
        'tlbRegistraFattureSelezionate
        '
        Me.tlbRegistraFattureSelezionate.Caption = "Registra fatture selezionate"
        Me.tlbRegistraFattureSelezionate.GlyphPath = ""
        Me.tlbRegistraFattureSelezionate.Id = 76
        Me.tlbRegistraFattureSelezionate.Name = "tlbRegistraFattureSelezionate"
        Me.tlbRegistraFattureSelezionate.NTSIsCheckBox = False
        Me.tlbRegistraFattureSelezionate.Visible = True
        '
        'tlbArchivia
        '
        Me.tlbArchivia.Caption = "Archivia BusinessFile"
        Me.tlbArchivia.Glyph = CType(resources.GetObject("tlbArchivia.Glyph"), System.Drawing.Image)
        Me.tlbArchivia.GlyphPath = ""
        Me.tlbArchivia.Id = 65
        Me.tlbArchivia.Name = "tlbArchivia"
        Me.tlbArchivia.Visible = True
        '
        'tlbVisualizza
        '
        Me.tlbVisualizza.Caption = "Visualizza BusinessFile"
        Me.tlbVisualizza.Glyph = CType(resources.GetObject("tlbVisualizza.Glyph"), System.Drawing.Image)
        Me.tlbVisualizza.GlyphPath = ""
        Me.tlbVisualizza.Id = 66
        Me.tlbVisualizza.Name = "tlbVisualizza"
        Me.tlbVisualizza.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 54
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 55
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(1372, 42)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1372, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 42)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 469)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1372, 42)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 469)
        '
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.GlyphPath = ""
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewVeloce), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewVeloce2), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewXML), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewAllegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDownloadAllegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewPec), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriPrimaNota)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = True
        '
        'tlbViewVeloce
        '
        Me.tlbViewVeloce.Caption = "Visualizzazione FE ministeriale"
        Me.tlbViewVeloce.GlyphPath = ""
        Me.tlbViewVeloce.Id = 67
        Me.tlbViewVeloce.Name = "tlbViewVeloce"
        Me.tlbViewVeloce.NTSIsCheckBox = False
        Me.tlbViewVeloce.Visible = True
        '
        'tlbViewVeloce2
        '
        Me.tlbViewVeloce2.Caption = "Visualizzazione FE formato documento"
        Me.tlbViewVeloce2.GlyphPath = ""
        Me.tlbViewVeloce2.Id = 77
        Me.tlbViewVeloce2.Name = "tlbViewVeloce2"
        Me.tlbViewVeloce2.NTSIsCheckBox = False
        Me.tlbViewVeloce2.Visible = True
        '
        'tlbViewXML
        '
        Me.tlbViewXML.Caption = "Visualizzazione XML"
        Me.tlbViewXML.GlyphPath = ""
        Me.tlbViewXML.Id = 78
        Me.tlbViewXML.Name = "tlbViewXML"
        Me.tlbViewXML.NTSIsCheckBox = False
        Me.tlbViewXML.Visible = True
        '
        'tlbViewAllegati
        '
        Me.tlbViewAllegati.Caption = "Visualizzazione allegati FE"
        Me.tlbViewAllegati.GlyphPath = ""
        Me.tlbViewAllegati.Id = 76
        Me.tlbViewAllegati.Name = "tlbViewAllegati"
        Me.tlbViewAllegati.NTSIsCheckBox = False
        Me.tlbViewAllegati.Visible = True
        '
        'tlbDownloadAllegati
        '
        Me.tlbDownloadAllegati.Caption = "Scarica allegati FE"
        Me.tlbDownloadAllegati.GlyphPath = ""
        Me.tlbDownloadAllegati.Id = 79
        Me.tlbDownloadAllegati.Name = "tlbDownloadAllegati"
        Me.tlbDownloadAllegati.NTSIsCheckBox = False
        Me.tlbDownloadAllegati.Visible = True
        '
        'tlbViewPec
        '
        Me.tlbViewPec.Caption = "Visualizzazione PEC"
        Me.tlbViewPec.GlyphPath = ""
        Me.tlbViewPec.Id = 81
        Me.tlbViewPec.Name = "tlbViewPec"
        Me.tlbViewPec.NTSIsCheckBox = False
        Me.tlbViewPec.Visible = True
        '
        'tlbApriPrimaNota
        '
        Me.tlbApriPrimaNota.Caption = "Apri prima nota"
        Me.tlbApriPrimaNota.GlyphPath = ""
        Me.tlbApriPrimaNota.Id = 80
        Me.tlbApriPrimaNota.Name = "tlbApriPrimaNota"
        Me.tlbApriPrimaNota.NTSIsCheckBox = False
        Me.tlbApriPrimaNota.Visible = True
        '
        'xx_sel
        '
        Me.xx_sel.AppearanceCell.Options.UseBackColor = True
        Me.xx_sel.AppearanceCell.Options.UseTextOptions = True
        Me.xx_sel.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_sel.Caption = "Sel."
        Me.xx_sel.Enabled = True
        Me.xx_sel.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_sel.Name = "xx_sel"
        Me.xx_sel.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_sel.Visible = True
        Me.xx_sel.VisibleIndex = 0
        '
        'ie_statocontabile
        '
        Me.ie_statocontabile.AppearanceCell.Options.UseBackColor = True
        Me.ie_statocontabile.AppearanceCell.Options.UseTextOptions = True
        Me.ie_statocontabile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_statocontabile.Caption = "Stato Contabile"
        Me.ie_statocontabile.Enabled = True
        Me.ie_statocontabile.FieldName = "ie_statocontabile"
        Me.ie_statocontabile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_statocontabile.Name = "ie_statocontabile"
        Me.ie_statocontabile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_statocontabile.Visible = True
        Me.ie_statocontabile.VisibleIndex = 48
        '
        'ie_operatoreassegnato
        '
        Me.ie_operatoreassegnato.AppearanceCell.Options.UseBackColor = True
        Me.ie_operatoreassegnato.AppearanceCell.Options.UseTextOptions = True
        Me.ie_operatoreassegnato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_operatoreassegnato.Caption = "Operatore Assegnato"
        Me.ie_operatoreassegnato.Enabled = True
        Me.ie_operatoreassegnato.FieldName = "ie_operatoreassegnato"
        Me.ie_operatoreassegnato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_operatoreassegnato.Name = "ie_operatoreassegnato"
        Me.ie_operatoreassegnato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_operatoreassegnato.Visible = True
        Me.ie_operatoreassegnato.VisibleIndex = 49
        '
        'ie_codmodellocontabile
        '
        Me.ie_codmodellocontabile.AppearanceCell.Options.UseBackColor = True
        Me.ie_codmodellocontabile.AppearanceCell.Options.UseTextOptions = True
        Me.ie_codmodellocontabile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_codmodellocontabile.Caption = "Modello Contabile"
        Me.ie_codmodellocontabile.Enabled = True
        Me.ie_codmodellocontabile.FieldName = "ie_codmodellocontabile"
        Me.ie_codmodellocontabile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_codmodellocontabile.Name = "ie_codmodellocontabile"
        Me.ie_codmodellocontabile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_codmodellocontabile.Visible = True
        Me.ie_codmodellocontabile.VisibleIndex = 50
        '
        'ie_modelloautomatico
        '
        Me.ie_modelloautomatico.AppearanceCell.Options.UseBackColor = True
        Me.ie_modelloautomatico.AppearanceCell.Options.UseTextOptions = True
        Me.ie_modelloautomatico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_modelloautomatico.Caption = "Modello Automatico"
        Me.ie_modelloautomatico.Enabled = False
        Me.ie_modelloautomatico.FieldName = "ie_modelloautomatico"
        Me.ie_modelloautomatico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_modelloautomatico.Name = "ie_modelloautomatico"
        Me.ie_modelloautomatico.OptionsColumn.AllowEdit = False
        Me.ie_modelloautomatico.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_modelloautomatico.OptionsColumn.ReadOnly = True
        Me.ie_modelloautomatico.Visible = True
        Me.ie_modelloautomatico.VisibleIndex = 52
        '
        'ie_docstampato
        '
        Me.ie_docstampato.AppearanceCell.Options.UseBackColor = True
        Me.ie_docstampato.AppearanceCell.Options.UseTextOptions = True
        Me.ie_docstampato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_docstampato.Caption = "Doc Stampato"
        Me.ie_docstampato.Enabled = False
        Me.ie_docstampato.FieldName = "ie_docstampato"
        Me.ie_docstampato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_docstampato.Name = "ie_docstampato"
        Me.ie_docstampato.OptionsColumn.AllowEdit = False
        Me.ie_docstampato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_docstampato.OptionsColumn.ReadOnly = True
        Me.ie_docstampato.Visible = True
        Me.ie_docstampato.VisibleIndex = 53
        '
        'xx_natura
        '
        Me.xx_natura.AppearanceCell.Options.UseBackColor = True
        Me.xx_natura.AppearanceCell.Options.UseTextOptions = True
        Me.xx_natura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_natura.Caption = "Natura doc"
        Me.xx_natura.Enabled = False
        Me.xx_natura.FieldName = "xx_natura"
        Me.xx_natura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_natura.Name = "xx_natura"
        Me.xx_natura.OptionsColumn.AllowEdit = False
        Me.xx_natura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_natura.OptionsColumn.ReadOnly = True
        Me.xx_natura.Visible = True
        Me.xx_natura.VisibleIndex = 54
        '
        'xx_registrata
        '
        Me.xx_registrata.AppearanceCell.Options.UseBackColor = True
        Me.xx_registrata.AppearanceCell.Options.UseTextOptions = True
        Me.xx_registrata.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_registrata.Caption = "Registrata"
        Me.xx_registrata.Enabled = False
        Me.xx_registrata.FieldName = "xx_registrata"
        Me.xx_registrata.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_registrata.Name = "xx_registrata"
        Me.xx_registrata.OptionsColumn.AllowEdit = False
        Me.xx_registrata.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_registrata.OptionsColumn.ReadOnly = True
        Me.xx_registrata.Visible = True
        Me.xx_registrata.VisibleIndex = 55
        '
        'lblStato
        '
        Me.lblStato.BackColor = System.Drawing.Color.Transparent
        Me.lblStato.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStato.Location = New System.Drawing.Point(0, 491)
        Me.lblStato.Name = "lblStato"
        Me.lblStato.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.lblStato.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.lblStato.Size = New System.Drawing.Size(1372, 20)
        Me.lblStato.TabIndex = 2
        Me.lblStato.Tooltip = ""
        Me.lblStato.UseMnemonic = False
        '
        'pnFiltri
        '
        Me.pnFiltri.AllowDrop = True
        Me.pnFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFiltri.Appearance.Options.UseBackColor = True
        Me.pnFiltri.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFiltri.Controls.Add(Me.gbAnteprima)
        Me.pnFiltri.Controls.Add(Me.gbFiltro)
        Me.pnFiltri.Controls.Add(Me.gbAssegnazioni)
        Me.pnFiltri.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnFiltri.FreeLayout = False
        Me.pnFiltri.Location = New System.Drawing.Point(0, 42)
        Me.pnFiltri.Manager = Nothing
        Me.pnFiltri.Name = "pnFiltri"
        Me.pnFiltri.NTSAutoScroll = False
        Me.pnFiltri.Size = New System.Drawing.Size(1372, 244)
        Me.pnFiltri.TabIndex = 1
        '
        'gbAnteprima
        '
        Me.gbAnteprima.AllowDrop = True
        Me.gbAnteprima.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbAnteprima.Appearance.Options.UseBackColor = True
        Me.gbAnteprima.Controls.Add(Me.lbAnteprima)
        Me.gbAnteprima.Controls.Add(Me.cmbTipoAnteprima)
        Me.gbAnteprima.Cursor = System.Windows.Forms.Cursors.Default
        Me.gbAnteprima.Location = New System.Drawing.Point(412, 180)
        Me.gbAnteprima.Name = "gbAnteprima"
        Me.gbAnteprima.Size = New System.Drawing.Size(416, 60)
        Me.gbAnteprima.TabIndex = 2
        Me.gbAnteprima.Text = "VISUALIZZAZIONE ANTEPRIMA FATTURA ELETTRONICA"
        Me.gbAnteprima.Tile = False
        Me.gbAnteprima.TileIndex = -1
        '
        'lbAnteprima
        '
        Me.lbAnteprima.BackColor = System.Drawing.Color.Transparent
        Me.lbAnteprima.Location = New System.Drawing.Point(4, 24)
        Me.lbAnteprima.Name = "lbAnteprima"
        Me.lbAnteprima.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.lbAnteprima.Size = New System.Drawing.Size(68, 20)
        Me.lbAnteprima.TabIndex = 0
        Me.lbAnteprima.Text = "Tipologia:"
        Me.lbAnteprima.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbAnteprima.Tooltip = ""
        Me.lbAnteprima.UseMnemonic = False
        '
        'cmbTipoAnteprima
        '
        Me.cmbTipoAnteprima.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoAnteprima.DataSource = Nothing
        Me.cmbTipoAnteprima.DisplayMember = ""
        Me.cmbTipoAnteprima.Location = New System.Drawing.Point(76, 24)
        Me.cmbTipoAnteprima.Name = "cmbTipoAnteprima"
        Me.cmbTipoAnteprima.Properties.AutoHeight = False
        Me.cmbTipoAnteprima.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipoAnteprima.Properties.DropDownRows = 30
        Me.cmbTipoAnteprima.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTipoAnteprima.SelectedValue = ""
        Me.cmbTipoAnteprima.Size = New System.Drawing.Size(324, 20)
        Me.cmbTipoAnteprima.TabIndex = 1
        Me.cmbTipoAnteprima.ValueMember = ""
        '
        'gbFiltro
        '
        Me.gbFiltro.AllowDrop = True
        Me.gbFiltro.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbFiltro.Appearance.Options.UseBackColor = True
        Me.gbFiltro.Controls.Add(Me.edADataDoc)
        Me.gbFiltro.Controls.Add(Me.edDaDataDoc)
        Me.gbFiltro.Controls.Add(Me.edARicez)
        Me.gbFiltro.Controls.Add(Me.edDaRicez)
        Me.gbFiltro.Controls.Add(Me.NtsLabel3)
        Me.gbFiltro.Controls.Add(Me.NtsLabel2)
        Me.gbFiltro.Controls.Add(Me.NtsLabel1)
        Me.gbFiltro.Controls.Add(Me.cmbFiltroStatoContabile)
        Me.gbFiltro.Controls.Add(Me.cmbStato)
        Me.gbFiltro.Controls.Add(Me.cmdConferma)
        Me.gbFiltro.Controls.Add(Me.ckEscludiLegateAMano)
        Me.gbFiltro.Controls.Add(Me.lbConto)
        Me.gbFiltro.Controls.Add(Me.cmdRicerca)
        Me.gbFiltro.Controls.Add(Me.edDaConto)
        Me.gbFiltro.Controls.Add(Me.edAConto)
        Me.gbFiltro.Controls.Add(Me.cmbRegPN)
        Me.gbFiltro.Controls.Add(Me.lbStato)
        Me.gbFiltro.Controls.Add(Me.lbRegPn)
        Me.gbFiltro.Cursor = System.Windows.Forms.Cursors.Default
        Me.gbFiltro.Location = New System.Drawing.Point(4, 8)
        Me.gbFiltro.Name = "gbFiltro"
        Me.gbFiltro.Size = New System.Drawing.Size(392, 232)
        Me.gbFiltro.TabIndex = 0
        Me.gbFiltro.Text = "FILTRI"
        Me.gbFiltro.Tile = False
        Me.gbFiltro.TileIndex = -1
        '
        'edADataDoc
        '
        Me.edADataDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edADataDoc.Location = New System.Drawing.Point(284, 144)
        Me.edADataDoc.Name = "edADataDoc"
        Me.edADataDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edADataDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edADataDoc.Properties.AutoHeight = False
        Me.edADataDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edADataDoc.Properties.MaxLength = 65536
        Me.edADataDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edADataDoc.Size = New System.Drawing.Size(100, 20)
        Me.edADataDoc.TabIndex = 26
        '
        'edDaDataDoc
        '
        Me.edDaDataDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaDataDoc.Location = New System.Drawing.Point(156, 144)
        Me.edDaDataDoc.Name = "edDaDataDoc"
        Me.edDaDataDoc.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaDataDoc.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaDataDoc.Properties.AutoHeight = False
        Me.edDaDataDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaDataDoc.Properties.MaxLength = 65536
        Me.edDaDataDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaDataDoc.Size = New System.Drawing.Size(100, 20)
        Me.edDaDataDoc.TabIndex = 25
        '
        'edARicez
        '
        Me.edARicez.Cursor = System.Windows.Forms.Cursors.Default
        Me.edARicez.Location = New System.Drawing.Point(284, 120)
        Me.edARicez.Name = "edARicez"
        Me.edARicez.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edARicez.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edARicez.Properties.AutoHeight = False
        Me.edARicez.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edARicez.Properties.MaxLength = 65536
        Me.edARicez.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edARicez.Size = New System.Drawing.Size(100, 20)
        Me.edARicez.TabIndex = 24
        '
        'edDaRicez
        '
        Me.edDaRicez.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaRicez.Location = New System.Drawing.Point(156, 120)
        Me.edDaRicez.Name = "edDaRicez"
        Me.edDaRicez.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaRicez.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaRicez.Properties.AutoHeight = False
        Me.edDaRicez.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaRicez.Properties.MaxLength = 65536
        Me.edDaRicez.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaRicez.Size = New System.Drawing.Size(100, 20)
        Me.edDaRicez.TabIndex = 23
        '
        'NtsLabel3
        '
        Me.NtsLabel3.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel3.Location = New System.Drawing.Point(4, 144)
        Me.NtsLabel3.Name = "NtsLabel3"
        Me.NtsLabel3.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.NtsLabel3.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel3.TabIndex = 22
        Me.NtsLabel3.Text = "Data Documento"
        Me.NtsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel3.Tooltip = ""
        Me.NtsLabel3.UseMnemonic = False
        '
        'NtsLabel2
        '
        Me.NtsLabel2.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel2.Location = New System.Drawing.Point(4, 120)
        Me.NtsLabel2.Name = "NtsLabel2"
        Me.NtsLabel2.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.NtsLabel2.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel2.TabIndex = 21
        Me.NtsLabel2.Text = "Data Ricezione"
        Me.NtsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NtsLabel2.Tooltip = ""
        Me.NtsLabel2.UseMnemonic = False
        '
        'NtsLabel1
        '
        Me.NtsLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NtsLabel1.Location = New System.Drawing.Point(4, 96)
        Me.NtsLabel1.Name = "NtsLabel1"
        Me.NtsLabel1.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.NtsLabel1.Size = New System.Drawing.Size(112, 20)
        Me.NtsLabel1.TabIndex = 0
        Me.NtsLabel1.Text = "Stato Contabile"
        Me.NtsLabel1.Tooltip = ""
        Me.NtsLabel1.UseMnemonic = False
        '
        'cmbFiltroStatoContabile
        '
        Me.cmbFiltroStatoContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFiltroStatoContabile.DataSource = Nothing
        Me.cmbFiltroStatoContabile.DisplayMember = ""
        Me.cmbFiltroStatoContabile.Location = New System.Drawing.Point(156, 96)
        Me.cmbFiltroStatoContabile.Name = "cmbFiltroStatoContabile"
        Me.cmbFiltroStatoContabile.Properties.AutoHeight = False
        Me.cmbFiltroStatoContabile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbFiltroStatoContabile.Properties.DropDownRows = 30
        Me.cmbFiltroStatoContabile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbFiltroStatoContabile.SelectedValue = ""
        Me.cmbFiltroStatoContabile.Size = New System.Drawing.Size(228, 20)
        Me.cmbFiltroStatoContabile.TabIndex = 1
        Me.cmbFiltroStatoContabile.ValueMember = ""
        '
        'cmbStato
        '
        Me.cmbStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStato.DataSource = Nothing
        Me.cmbStato.DisplayMember = ""
        Me.cmbStato.Location = New System.Drawing.Point(156, 48)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.Properties.AutoHeight = False
        Me.cmbStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStato.Properties.DropDownRows = 30
        Me.cmbStato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStato.SelectedValue = ""
        Me.cmbStato.Size = New System.Drawing.Size(228, 20)
        Me.cmbStato.TabIndex = 2
        Me.cmbStato.ValueMember = ""
        '
        'cmdConferma
        '
        Me.cmdConferma.ImageText = ""
        Me.cmdConferma.Location = New System.Drawing.Point(52, 200)
        Me.cmdConferma.Name = "cmdConferma"
        Me.cmdConferma.Size = New System.Drawing.Size(104, 26)
        Me.cmdConferma.TabIndex = 3
        Me.cmdConferma.Text = "Seleziona"
        Me.cmdConferma.Visible = False
        '
        'ckEscludiLegateAMano
        '
        Me.ckEscludiLegateAMano.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckEscludiLegateAMano.EditValue = True
        Me.ckEscludiLegateAMano.Location = New System.Drawing.Point(156, 168)
        Me.ckEscludiLegateAMano.Name = "ckEscludiLegateAMano"
        Me.ckEscludiLegateAMano.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Senza_bordo
        Me.ckEscludiLegateAMano.NTSPictureChecked = ""
        Me.ckEscludiLegateAMano.NTSPictureUnchecked = ""
        Me.ckEscludiLegateAMano.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckEscludiLegateAMano.Properties.Appearance.Options.UseBackColor = True
        Me.ckEscludiLegateAMano.Properties.AutoHeight = False
        Me.ckEscludiLegateAMano.Properties.Caption = "Escludi fatture legate manualmente"
        Me.ckEscludiLegateAMano.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckEscludiLegateAMano.Properties.PictureChecked = CType(resources.GetObject("ckEscludiLegateAMano.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckEscludiLegateAMano.Properties.PictureUnchecked = CType(resources.GetObject("ckEscludiLegateAMano.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckEscludiLegateAMano.Size = New System.Drawing.Size(228, 20)
        Me.ckEscludiLegateAMano.TabIndex = 4
        Me.ckEscludiLegateAMano.Visible = False
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 24)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.lbConto.Size = New System.Drawing.Size(108, 20)
        Me.lbConto.TabIndex = 5
        Me.lbConto.Text = "Conto forn. (da-a)"
        Me.lbConto.Tooltip = ""
        Me.lbConto.UseMnemonic = False
        '
        'cmdRicerca
        '
        Me.cmdRicerca.ImageText = ""
        Me.cmdRicerca.Location = New System.Drawing.Point(280, 200)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(104, 26)
        Me.cmdRicerca.TabIndex = 6
        Me.cmdRicerca.Text = "Filtra"
        '
        'edDaConto
        '
        Me.edDaConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaConto.EditValue = "0"
        Me.edDaConto.Location = New System.Drawing.Point(156, 24)
        Me.edDaConto.Name = "edDaConto"
        Me.edDaConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaConto.Properties.AutoHeight = False
        Me.edDaConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaConto.Properties.MaxLength = 65536
        Me.edDaConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaConto.Size = New System.Drawing.Size(88, 20)
        Me.edDaConto.TabIndex = 7
        '
        'edAConto
        '
        Me.edAConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAConto.EditValue = "999999999"
        Me.edAConto.Location = New System.Drawing.Point(284, 24)
        Me.edAConto.Name = "edAConto"
        Me.edAConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAConto.Properties.AutoHeight = False
        Me.edAConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAConto.Size = New System.Drawing.Size(100, 20)
        Me.edAConto.TabIndex = 8
        '
        'cmbRegPN
        '
        Me.cmbRegPN.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRegPN.DataSource = Nothing
        Me.cmbRegPN.DisplayMember = ""
        Me.cmbRegPN.Location = New System.Drawing.Point(156, 72)
        Me.cmbRegPN.Name = "cmbRegPN"
        Me.cmbRegPN.Properties.AutoHeight = False
        Me.cmbRegPN.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRegPN.Properties.DropDownRows = 30
        Me.cmbRegPN.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRegPN.SelectedValue = ""
        Me.cmbRegPN.Size = New System.Drawing.Size(228, 20)
        Me.cmbRegPN.TabIndex = 9
        Me.cmbRegPN.ValueMember = ""
        '
        'lbStato
        '
        Me.lbStato.BackColor = System.Drawing.Color.Transparent
        Me.lbStato.Location = New System.Drawing.Point(4, 48)
        Me.lbStato.Name = "lbStato"
        Me.lbStato.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.lbStato.Size = New System.Drawing.Size(112, 20)
        Me.lbStato.TabIndex = 10
        Me.lbStato.Text = "Stato accett./rifiuto"
        Me.lbStato.Tooltip = ""
        Me.lbStato.UseMnemonic = False
        '
        'lbRegPn
        '
        Me.lbRegPn.BackColor = System.Drawing.Color.Transparent
        Me.lbRegPn.Location = New System.Drawing.Point(4, 72)
        Me.lbRegPn.Name = "lbRegPn"
        Me.lbRegPn.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.lbRegPn.Size = New System.Drawing.Size(136, 20)
        Me.lbRegPn.TabIndex = 11
        Me.lbRegPn.Text = "Registrata in prima nota"
        Me.lbRegPn.Tooltip = ""
        Me.lbRegPn.UseMnemonic = False
        '
        'gbAssegnazioni
        '
        Me.gbAssegnazioni.AllowDrop = True
        Me.gbAssegnazioni.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbAssegnazioni.Appearance.Options.UseBackColor = True
        Me.gbAssegnazioni.Controls.Add(Me.cmdReset)
        Me.gbAssegnazioni.Controls.Add(Me.ckUsaDataRicezione)
        Me.gbAssegnazioni.Controls.Add(Me.ckDataReg)
        Me.gbAssegnazioni.Controls.Add(Me.ed_DataRegistrazioneDef)
        Me.gbAssegnazioni.Controls.Add(Me.lbDescrModello)
        Me.gbAssegnazioni.Controls.Add(Me.ed_ModelloContabileDef)
        Me.gbAssegnazioni.Controls.Add(Me.cmbOperatore)
        Me.gbAssegnazioni.Controls.Add(Me.ckModelloContabile)
        Me.gbAssegnazioni.Controls.Add(Me.ckOperatoreAssegnato)
        Me.gbAssegnazioni.Controls.Add(Me.cmdApplica)
        Me.gbAssegnazioni.Controls.Add(Me.ckStatoContabile)
        Me.gbAssegnazioni.Controls.Add(Me.cmbStatoContabile)
        Me.gbAssegnazioni.Cursor = System.Windows.Forms.Cursors.Default
        Me.gbAssegnazioni.Location = New System.Drawing.Point(412, 8)
        Me.gbAssegnazioni.Name = "gbAssegnazioni"
        Me.gbAssegnazioni.Size = New System.Drawing.Size(416, 164)
        Me.gbAssegnazioni.TabIndex = 1
        Me.gbAssegnazioni.Text = "VALORI DA ASSEGNARE A TUTTE LE FT SELEZIONATE"
        Me.gbAssegnazioni.Tile = False
        Me.gbAssegnazioni.TileIndex = -1
        '
        'cmdReset
        '
        Me.cmdReset.ImageText = ""
        Me.cmdReset.Location = New System.Drawing.Point(152, 128)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(104, 26)
        Me.cmdReset.TabIndex = 25
        Me.cmdReset.Text = "Annulla"
        '
        'ckUsaDataRicezione
        '
        Me.ckUsaDataRicezione.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckUsaDataRicezione.Location = New System.Drawing.Point(240, 96)
        Me.ckUsaDataRicezione.Name = "ckUsaDataRicezione"
        Me.ckUsaDataRicezione.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Senza_bordo
        Me.ckUsaDataRicezione.NTSPictureChecked = ""
        Me.ckUsaDataRicezione.NTSPictureUnchecked = ""
        Me.ckUsaDataRicezione.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckUsaDataRicezione.Properties.Appearance.Options.UseBackColor = True
        Me.ckUsaDataRicezione.Properties.AutoHeight = False
        Me.ckUsaDataRicezione.Properties.Caption = "Uguale alla Data Ricezione"
        Me.ckUsaDataRicezione.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckUsaDataRicezione.Properties.PictureChecked = CType(resources.GetObject("ckUsaDataRicezione.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckUsaDataRicezione.Properties.PictureUnchecked = CType(resources.GetObject("ckUsaDataRicezione.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckUsaDataRicezione.Size = New System.Drawing.Size(180, 20)
        Me.ckUsaDataRicezione.TabIndex = 24
        '
        'ckDataReg
        '
        Me.ckDataReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckDataReg.Location = New System.Drawing.Point(4, 96)
        Me.ckDataReg.Name = "ckDataReg"
        Me.ckDataReg.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Senza_bordo
        Me.ckDataReg.NTSPictureChecked = ""
        Me.ckDataReg.NTSPictureUnchecked = ""
        Me.ckDataReg.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckDataReg.Properties.Appearance.Options.UseBackColor = True
        Me.ckDataReg.Properties.AutoHeight = False
        Me.ckDataReg.Properties.Caption = "Data Registrazione"
        Me.ckDataReg.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckDataReg.Properties.PictureChecked = CType(resources.GetObject("ckDataReg.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckDataReg.Properties.PictureUnchecked = CType(resources.GetObject("ckDataReg.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckDataReg.Size = New System.Drawing.Size(140, 20)
        Me.ckDataReg.TabIndex = 23
        '
        'ed_DataRegistrazioneDef
        '
        Me.ed_DataRegistrazioneDef.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed_DataRegistrazioneDef.EditValue = ""
        Me.ed_DataRegistrazioneDef.Location = New System.Drawing.Point(152, 96)
        Me.ed_DataRegistrazioneDef.Name = "ed_DataRegistrazioneDef"
        Me.ed_DataRegistrazioneDef.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed_DataRegistrazioneDef.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed_DataRegistrazioneDef.Properties.AutoHeight = False
        Me.ed_DataRegistrazioneDef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed_DataRegistrazioneDef.Properties.MaxLength = 65536
        Me.ed_DataRegistrazioneDef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed_DataRegistrazioneDef.Size = New System.Drawing.Size(84, 20)
        Me.ed_DataRegistrazioneDef.TabIndex = 22
        '
        'lbDescrModello
        '
        Me.lbDescrModello.BackColor = System.Drawing.Color.Transparent
        Me.lbDescrModello.Location = New System.Drawing.Point(240, 72)
        Me.lbDescrModello.Name = "lbDescrModello"
        Me.lbDescrModello.NTSBordeStyle = SytaVan.NTSLabel.NTSBorderStyle.Senza_bordo
        Me.lbDescrModello.Size = New System.Drawing.Size(164, 20)
        Me.lbDescrModello.TabIndex = 0
        Me.lbDescrModello.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbDescrModello.Tooltip = ""
        Me.lbDescrModello.UseMnemonic = False
        '
        'ed_ModelloContabileDef
        '
        Me.ed_ModelloContabileDef.Cursor = System.Windows.Forms.Cursors.Default
        Me.ed_ModelloContabileDef.EditValue = "0"
        Me.ed_ModelloContabileDef.Location = New System.Drawing.Point(152, 72)
        Me.ed_ModelloContabileDef.Name = "ed_ModelloContabileDef"
        Me.ed_ModelloContabileDef.Properties.Appearance.Options.UseTextOptions = True
        Me.ed_ModelloContabileDef.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.ed_ModelloContabileDef.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.ed_ModelloContabileDef.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.ed_ModelloContabileDef.Properties.AutoHeight = False
        Me.ed_ModelloContabileDef.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ed_ModelloContabileDef.Properties.MaxLength = 65536
        Me.ed_ModelloContabileDef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ed_ModelloContabileDef.Size = New System.Drawing.Size(84, 20)
        Me.ed_ModelloContabileDef.TabIndex = 1
        '
        'cmbOperatore
        '
        Me.cmbOperatore.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbOperatore.DataSource = Nothing
        Me.cmbOperatore.DisplayMember = ""
        Me.cmbOperatore.Location = New System.Drawing.Point(152, 48)
        Me.cmbOperatore.Name = "cmbOperatore"
        Me.cmbOperatore.Properties.AutoHeight = False
        Me.cmbOperatore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbOperatore.Properties.DropDownRows = 30
        Me.cmbOperatore.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbOperatore.SelectedValue = ""
        Me.cmbOperatore.Size = New System.Drawing.Size(252, 20)
        Me.cmbOperatore.TabIndex = 2
        Me.cmbOperatore.ValueMember = ""
        '
        'ckModelloContabile
        '
        Me.ckModelloContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckModelloContabile.Location = New System.Drawing.Point(4, 72)
        Me.ckModelloContabile.Name = "ckModelloContabile"
        Me.ckModelloContabile.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Senza_bordo
        Me.ckModelloContabile.NTSPictureChecked = ""
        Me.ckModelloContabile.NTSPictureUnchecked = ""
        Me.ckModelloContabile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckModelloContabile.Properties.Appearance.Options.UseBackColor = True
        Me.ckModelloContabile.Properties.AutoHeight = False
        Me.ckModelloContabile.Properties.Caption = "Modello Contabile"
        Me.ckModelloContabile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckModelloContabile.Properties.PictureChecked = CType(resources.GetObject("ckModelloContabile.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckModelloContabile.Properties.PictureUnchecked = CType(resources.GetObject("ckModelloContabile.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckModelloContabile.Size = New System.Drawing.Size(136, 20)
        Me.ckModelloContabile.TabIndex = 3
        '
        'ckOperatoreAssegnato
        '
        Me.ckOperatoreAssegnato.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckOperatoreAssegnato.Location = New System.Drawing.Point(4, 48)
        Me.ckOperatoreAssegnato.Name = "ckOperatoreAssegnato"
        Me.ckOperatoreAssegnato.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Senza_bordo
        Me.ckOperatoreAssegnato.NTSPictureChecked = ""
        Me.ckOperatoreAssegnato.NTSPictureUnchecked = ""
        Me.ckOperatoreAssegnato.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckOperatoreAssegnato.Properties.Appearance.Options.UseBackColor = True
        Me.ckOperatoreAssegnato.Properties.AutoHeight = False
        Me.ckOperatoreAssegnato.Properties.Caption = "Operatore Assegnato"
        Me.ckOperatoreAssegnato.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckOperatoreAssegnato.Properties.PictureChecked = CType(resources.GetObject("ckOperatoreAssegnato.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckOperatoreAssegnato.Properties.PictureUnchecked = CType(resources.GetObject("ckOperatoreAssegnato.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckOperatoreAssegnato.Size = New System.Drawing.Size(156, 20)
        Me.ckOperatoreAssegnato.TabIndex = 4
        '
        'cmdApplica
        '
        Me.cmdApplica.ImageText = ""
        Me.cmdApplica.Location = New System.Drawing.Point(300, 128)
        Me.cmdApplica.Name = "cmdApplica"
        Me.cmdApplica.Size = New System.Drawing.Size(104, 26)
        Me.cmdApplica.TabIndex = 5
        Me.cmdApplica.Text = "Applica"
        '
        'ckStatoContabile
        '
        Me.ckStatoContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckStatoContabile.Location = New System.Drawing.Point(4, 24)
        Me.ckStatoContabile.Name = "ckStatoContabile"
        Me.ckStatoContabile.NTSBordeStyle = SytaVan.NTSCheckBox.NTSBorderStyle.Senza_bordo
        Me.ckStatoContabile.NTSPictureChecked = ""
        Me.ckStatoContabile.NTSPictureUnchecked = ""
        Me.ckStatoContabile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ckStatoContabile.Properties.Appearance.Options.UseBackColor = True
        Me.ckStatoContabile.Properties.AutoHeight = False
        Me.ckStatoContabile.Properties.Caption = "Stato Contabile"
        Me.ckStatoContabile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.ckStatoContabile.Properties.PictureChecked = CType(resources.GetObject("ckStatoContabile.Properties.PictureChecked"), System.Drawing.Image)
        Me.ckStatoContabile.Properties.PictureUnchecked = CType(resources.GetObject("ckStatoContabile.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.ckStatoContabile.Size = New System.Drawing.Size(136, 20)
        Me.ckStatoContabile.TabIndex = 6
        '
        'cmbStatoContabile
        '
        Me.cmbStatoContabile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStatoContabile.DataSource = Nothing
        Me.cmbStatoContabile.DisplayMember = ""
        Me.cmbStatoContabile.Location = New System.Drawing.Point(152, 24)
        Me.cmbStatoContabile.Name = "cmbStatoContabile"
        Me.cmbStatoContabile.Properties.AutoHeight = False
        Me.cmbStatoContabile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatoContabile.Properties.DropDownRows = 30
        Me.cmbStatoContabile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStatoContabile.SelectedValue = ""
        Me.cmbStatoContabile.Size = New System.Drawing.Size(252, 20)
        Me.cmbStatoContabile.TabIndex = 7
        Me.cmbStatoContabile.ValueMember = ""
        '
        'pnGriglia
        '
        Me.pnGriglia.AllowDrop = True
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.pnSplitDoc)
        Me.pnGriglia.Controls.Add(Me.pnNumRecord)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.FreeLayout = False
        Me.pnGriglia.Location = New System.Drawing.Point(0, 286)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Manager = Nothing
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.NTSAutoScroll = False
        Me.pnGriglia.Size = New System.Drawing.Size(1372, 205)
        Me.pnGriglia.TabIndex = 0
        '
        'pnSplitDoc
        '
        Me.pnSplitDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnSplitDoc.Location = New System.Drawing.Point(0, 10)
        Me.pnSplitDoc.Name = "pnSplitDoc"
        '
        'pnSplitDoc.Panel1
        '
        Me.pnSplitDoc.Panel1.Controls.Add(Me.grFatt)
        '
        'pnSplitDoc.Panel2
        '
        Me.pnSplitDoc.Panel2.Controls.Add(Me.wbDoc)
        Me.pnSplitDoc.Panel2MinSize = 5
        Me.pnSplitDoc.Size = New System.Drawing.Size(1372, 195)
        Me.pnSplitDoc.SplitterDistance = 962
        Me.pnSplitDoc.SplitterWidth = 8
        Me.pnSplitDoc.TabIndex = 11
        '
        'grFatt
        '
        Me.grFatt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grFatt.Location = New System.Drawing.Point(0, 0)
        Me.grFatt.MainView = Me.grvFatt
        Me.grFatt.Name = "grFatt"
        Me.grFatt.Size = New System.Drawing.Size(962, 195)
        Me.grFatt.TabIndex = 0
        Me.grFatt.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFatt})
        '
        'grvFatt
        '
        Me.grvFatt.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_sel, Me.ie_prog, Me.ie_Id_DatiGenerali, Me.ie_nome_fattura, Me.ie_stato, Me.ie_id_sdi, Me.ie_id_provider, Me.ie_id_doc_provider, Me.ie_codfisc, Me.ie_piva, Me.ie_contoBus, Me.xx_contoBus, Me.ie_tipoDoc, Me.ie_tipoDocBus, Me.ie_numDoc, Me.ie_numDocBus, Me.ie_serieBus, Me.ie_dataDoc, Me.ie_numPar, Me.ie_numParBus, Me.ie_serieParBus, Me.ie_dataPar, Me.ie_totale, Me.ie_dataScarico, Me.ie_accettatoDaSdi, Me.ie_ragSoc, Me.ie_nome, Me.ie_cognome, Me.ie_file_name, Me.ie_versTracciato, Me.ie_motivo_rif, Me.ie_note, Me.ie_notificaInviata, Me.ie_msgIdComm, Me.ie_numAllegati, Me.ie_legataMano, Me.ie_noteManuali, Me.ie_lotto_numFatt, Me.ie_lotto_annoFatt, Me.ie_anno_protocollo, Me.ie_progr_protocollo, Me.ie_esenzioneN6, Me.ie_numreg, Me.ie_datreg, Me.ie_tiporkDocMag, Me.ie_annoDocMag, Me.ie_serieDocMag, Me.ie_numDocDocMag, Me.ie_statocontabile, Me.ie_operatoreassegnato, Me.ie_codmodellocontabile, Me.ie_modelloautomatico, Me.xx_descmodcont, Me.ie_docstampato, Me.xx_natura, Me.xx_registrata, Me.xx_regauto, Me.xx_registrabile})
        Me.grvFatt.Enabled = True
        Me.grvFatt.GridControl = Me.grFatt
        Me.grvFatt.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" &
    "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvFatt.MinRowHeight = 24
        Me.grvFatt.Name = "grvFatt"
        Me.grvFatt.NTSForceShowGroupPanel = -9
        Me.grvFatt.NTSPictureChecked = ""
        Me.grvFatt.NTSPictureUnchecked = ""
        Me.grvFatt.OptionsCustomization.AllowRowSizing = True
        Me.grvFatt.OptionsFilter.AllowFilterEditor = False
        Me.grvFatt.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvFatt.OptionsNavigation.UseTabKey = False
        Me.grvFatt.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvFatt.OptionsView.ColumnAutoWidth = False
        Me.grvFatt.OptionsView.ShowGroupPanel = False
        Me.grvFatt.RowHeight = 24
        '
        'ie_prog
        '
        Me.ie_prog.AppearanceCell.Options.UseBackColor = True
        Me.ie_prog.AppearanceCell.Options.UseTextOptions = True
        Me.ie_prog.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_prog.Caption = "Prog"
        Me.ie_prog.Enabled = False
        Me.ie_prog.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_prog.Name = "ie_prog"
        Me.ie_prog.OptionsColumn.AllowEdit = False
        Me.ie_prog.OptionsColumn.ReadOnly = True
        Me.ie_prog.Visible = True
        Me.ie_prog.VisibleIndex = 1
        '
        'ie_Id_DatiGenerali
        '
        Me.ie_Id_DatiGenerali.AppearanceCell.Options.UseBackColor = True
        Me.ie_Id_DatiGenerali.AppearanceCell.Options.UseTextOptions = True
        Me.ie_Id_DatiGenerali.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_Id_DatiGenerali.Caption = "ID"
        Me.ie_Id_DatiGenerali.Enabled = False
        Me.ie_Id_DatiGenerali.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_Id_DatiGenerali.Name = "ie_Id_DatiGenerali"
        Me.ie_Id_DatiGenerali.OptionsColumn.AllowEdit = False
        Me.ie_Id_DatiGenerali.OptionsColumn.ReadOnly = True
        Me.ie_Id_DatiGenerali.Visible = True
        Me.ie_Id_DatiGenerali.VisibleIndex = 2
        '
        'ie_nome_fattura
        '
        Me.ie_nome_fattura.AppearanceCell.Options.UseBackColor = True
        Me.ie_nome_fattura.AppearanceCell.Options.UseTextOptions = True
        Me.ie_nome_fattura.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_nome_fattura.Caption = "Nome fattura"
        Me.ie_nome_fattura.Enabled = False
        Me.ie_nome_fattura.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_nome_fattura.Name = "ie_nome_fattura"
        Me.ie_nome_fattura.OptionsColumn.AllowEdit = False
        Me.ie_nome_fattura.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_nome_fattura.OptionsColumn.ReadOnly = True
        Me.ie_nome_fattura.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_nome_fattura.Visible = True
        Me.ie_nome_fattura.VisibleIndex = 3
        '
        'ie_stato
        '
        Me.ie_stato.AppearanceCell.Options.UseBackColor = True
        Me.ie_stato.AppearanceCell.Options.UseTextOptions = True
        Me.ie_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_stato.Caption = "Stato"
        Me.ie_stato.Enabled = True
        Me.ie_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_stato.Name = "ie_stato"
        Me.ie_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_stato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_stato.Visible = True
        Me.ie_stato.VisibleIndex = 4
        '
        'ie_id_sdi
        '
        Me.ie_id_sdi.AppearanceCell.Options.UseBackColor = True
        Me.ie_id_sdi.AppearanceCell.Options.UseTextOptions = True
        Me.ie_id_sdi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_id_sdi.Caption = "Id SDI"
        Me.ie_id_sdi.Enabled = False
        Me.ie_id_sdi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_id_sdi.Name = "ie_id_sdi"
        Me.ie_id_sdi.OptionsColumn.AllowEdit = False
        Me.ie_id_sdi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_id_sdi.OptionsColumn.ReadOnly = True
        Me.ie_id_sdi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_id_sdi.Visible = True
        Me.ie_id_sdi.VisibleIndex = 5
        '
        'ie_id_provider
        '
        Me.ie_id_provider.AppearanceCell.Options.UseBackColor = True
        Me.ie_id_provider.AppearanceCell.Options.UseTextOptions = True
        Me.ie_id_provider.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_id_provider.Caption = "Id provider"
        Me.ie_id_provider.Enabled = False
        Me.ie_id_provider.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_id_provider.Name = "ie_id_provider"
        Me.ie_id_provider.OptionsColumn.AllowEdit = False
        Me.ie_id_provider.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_id_provider.OptionsColumn.ReadOnly = True
        Me.ie_id_provider.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_id_provider.Visible = True
        Me.ie_id_provider.VisibleIndex = 6
        '
        'ie_id_doc_provider
        '
        Me.ie_id_doc_provider.AppearanceCell.Options.UseBackColor = True
        Me.ie_id_doc_provider.AppearanceCell.Options.UseTextOptions = True
        Me.ie_id_doc_provider.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_id_doc_provider.Caption = "Id doc. provider"
        Me.ie_id_doc_provider.Enabled = False
        Me.ie_id_doc_provider.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_id_doc_provider.Name = "ie_id_doc_provider"
        Me.ie_id_doc_provider.OptionsColumn.AllowEdit = False
        Me.ie_id_doc_provider.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_id_doc_provider.OptionsColumn.ReadOnly = True
        Me.ie_id_doc_provider.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_id_doc_provider.Visible = True
        Me.ie_id_doc_provider.VisibleIndex = 7
        '
        'ie_codfisc
        '
        Me.ie_codfisc.AppearanceCell.Options.UseBackColor = True
        Me.ie_codfisc.AppearanceCell.Options.UseTextOptions = True
        Me.ie_codfisc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_codfisc.Caption = "Cod. fisc. XML"
        Me.ie_codfisc.Enabled = False
        Me.ie_codfisc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_codfisc.Name = "ie_codfisc"
        Me.ie_codfisc.OptionsColumn.AllowEdit = False
        Me.ie_codfisc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_codfisc.OptionsColumn.ReadOnly = True
        Me.ie_codfisc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_codfisc.Visible = True
        Me.ie_codfisc.VisibleIndex = 8
        '
        'ie_piva
        '
        Me.ie_piva.AppearanceCell.Options.UseBackColor = True
        Me.ie_piva.AppearanceCell.Options.UseTextOptions = True
        Me.ie_piva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_piva.Caption = "P.Iva XML"
        Me.ie_piva.Enabled = False
        Me.ie_piva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_piva.Name = "ie_piva"
        Me.ie_piva.OptionsColumn.AllowEdit = False
        Me.ie_piva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_piva.OptionsColumn.ReadOnly = True
        Me.ie_piva.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_piva.Visible = True
        Me.ie_piva.VisibleIndex = 9
        '
        'ie_contoBus
        '
        Me.ie_contoBus.AppearanceCell.Options.UseBackColor = True
        Me.ie_contoBus.AppearanceCell.Options.UseTextOptions = True
        Me.ie_contoBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_contoBus.Caption = "Conto business"
        Me.ie_contoBus.Enabled = True
        Me.ie_contoBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_contoBus.Name = "ie_contoBus"
        Me.ie_contoBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_contoBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_contoBus.Visible = True
        Me.ie_contoBus.VisibleIndex = 13
        '
        'xx_contoBus
        '
        Me.xx_contoBus.AppearanceCell.Options.UseBackColor = True
        Me.xx_contoBus.AppearanceCell.Options.UseTextOptions = True
        Me.xx_contoBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_contoBus.Caption = "Descr. conto business"
        Me.xx_contoBus.Enabled = False
        Me.xx_contoBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_contoBus.Name = "xx_contoBus"
        Me.xx_contoBus.OptionsColumn.AllowEdit = False
        Me.xx_contoBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_contoBus.OptionsColumn.ReadOnly = True
        Me.xx_contoBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_contoBus.Visible = True
        Me.xx_contoBus.VisibleIndex = 14
        '
        'ie_tipoDoc
        '
        Me.ie_tipoDoc.AppearanceCell.Options.UseBackColor = True
        Me.ie_tipoDoc.AppearanceCell.Options.UseTextOptions = True
        Me.ie_tipoDoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_tipoDoc.Caption = "Tipo doc. XML"
        Me.ie_tipoDoc.Enabled = False
        Me.ie_tipoDoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_tipoDoc.Name = "ie_tipoDoc"
        Me.ie_tipoDoc.OptionsColumn.AllowEdit = False
        Me.ie_tipoDoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_tipoDoc.OptionsColumn.ReadOnly = True
        Me.ie_tipoDoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_tipoDoc.Visible = True
        Me.ie_tipoDoc.VisibleIndex = 15
        '
        'ie_tipoDocBus
        '
        Me.ie_tipoDocBus.AppearanceCell.Options.UseBackColor = True
        Me.ie_tipoDocBus.AppearanceCell.Options.UseTextOptions = True
        Me.ie_tipoDocBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_tipoDocBus.Caption = "Tipo doc. business"
        Me.ie_tipoDocBus.Enabled = False
        Me.ie_tipoDocBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_tipoDocBus.Name = "ie_tipoDocBus"
        Me.ie_tipoDocBus.OptionsColumn.AllowEdit = False
        Me.ie_tipoDocBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_tipoDocBus.OptionsColumn.ReadOnly = True
        Me.ie_tipoDocBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_tipoDocBus.Visible = True
        Me.ie_tipoDocBus.VisibleIndex = 16
        '
        'ie_numDoc
        '
        Me.ie_numDoc.AppearanceCell.Options.UseBackColor = True
        Me.ie_numDoc.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numDoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numDoc.Caption = "Num. doc. XML"
        Me.ie_numDoc.Enabled = False
        Me.ie_numDoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numDoc.Name = "ie_numDoc"
        Me.ie_numDoc.OptionsColumn.AllowEdit = False
        Me.ie_numDoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_numDoc.OptionsColumn.ReadOnly = True
        Me.ie_numDoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_numDoc.Visible = True
        Me.ie_numDoc.VisibleIndex = 17
        '
        'ie_numDocBus
        '
        Me.ie_numDocBus.AppearanceCell.Options.UseBackColor = True
        Me.ie_numDocBus.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numDocBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numDocBus.Caption = "Num. doc. business"
        Me.ie_numDocBus.Enabled = True
        Me.ie_numDocBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numDocBus.Name = "ie_numDocBus"
        Me.ie_numDocBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_numDocBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_numDocBus.Visible = True
        Me.ie_numDocBus.VisibleIndex = 18
        '
        'ie_serieBus
        '
        Me.ie_serieBus.AppearanceCell.Options.UseBackColor = True
        Me.ie_serieBus.AppearanceCell.Options.UseTextOptions = True
        Me.ie_serieBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_serieBus.Caption = "Serie doc. business"
        Me.ie_serieBus.Enabled = True
        Me.ie_serieBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_serieBus.Name = "ie_serieBus"
        Me.ie_serieBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_serieBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_serieBus.Visible = True
        Me.ie_serieBus.VisibleIndex = 19
        '
        'ie_dataDoc
        '
        Me.ie_dataDoc.AppearanceCell.Options.UseBackColor = True
        Me.ie_dataDoc.AppearanceCell.Options.UseTextOptions = True
        Me.ie_dataDoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_dataDoc.Caption = "Data doc. XML"
        Me.ie_dataDoc.Enabled = False
        Me.ie_dataDoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_dataDoc.Name = "ie_dataDoc"
        Me.ie_dataDoc.OptionsColumn.AllowEdit = False
        Me.ie_dataDoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_dataDoc.OptionsColumn.ReadOnly = True
        Me.ie_dataDoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_dataDoc.Visible = True
        Me.ie_dataDoc.VisibleIndex = 20
        '
        'ie_numPar
        '
        Me.ie_numPar.AppearanceCell.Options.UseBackColor = True
        Me.ie_numPar.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numPar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numPar.Caption = "Num. partita XML"
        Me.ie_numPar.Enabled = False
        Me.ie_numPar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numPar.Name = "ie_numPar"
        Me.ie_numPar.OptionsColumn.AllowEdit = False
        Me.ie_numPar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_numPar.OptionsColumn.ReadOnly = True
        Me.ie_numPar.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_numPar.Visible = True
        Me.ie_numPar.VisibleIndex = 21
        '
        'ie_numParBus
        '
        Me.ie_numParBus.AppearanceCell.Options.UseBackColor = True
        Me.ie_numParBus.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numParBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numParBus.Caption = "Num. partita business"
        Me.ie_numParBus.Enabled = True
        Me.ie_numParBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numParBus.Name = "ie_numParBus"
        Me.ie_numParBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_numParBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_numParBus.Visible = True
        Me.ie_numParBus.VisibleIndex = 22
        '
        'ie_serieParBus
        '
        Me.ie_serieParBus.AppearanceCell.Options.UseBackColor = True
        Me.ie_serieParBus.AppearanceCell.Options.UseTextOptions = True
        Me.ie_serieParBus.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_serieParBus.Caption = "Serie partita business"
        Me.ie_serieParBus.Enabled = True
        Me.ie_serieParBus.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_serieParBus.Name = "ie_serieParBus"
        Me.ie_serieParBus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_serieParBus.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_serieParBus.Visible = True
        Me.ie_serieParBus.VisibleIndex = 23
        '
        'ie_dataPar
        '
        Me.ie_dataPar.AppearanceCell.Options.UseBackColor = True
        Me.ie_dataPar.AppearanceCell.Options.UseTextOptions = True
        Me.ie_dataPar.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_dataPar.Caption = "Data partita XML"
        Me.ie_dataPar.Enabled = False
        Me.ie_dataPar.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_dataPar.Name = "ie_dataPar"
        Me.ie_dataPar.OptionsColumn.AllowEdit = False
        Me.ie_dataPar.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_dataPar.OptionsColumn.ReadOnly = True
        Me.ie_dataPar.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_dataPar.Visible = True
        Me.ie_dataPar.VisibleIndex = 24
        '
        'ie_totale
        '
        Me.ie_totale.AppearanceCell.Options.UseBackColor = True
        Me.ie_totale.AppearanceCell.Options.UseTextOptions = True
        Me.ie_totale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_totale.Caption = "Totale XML"
        Me.ie_totale.Enabled = False
        Me.ie_totale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_totale.Name = "ie_totale"
        Me.ie_totale.OptionsColumn.AllowEdit = False
        Me.ie_totale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_totale.OptionsColumn.ReadOnly = True
        Me.ie_totale.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_totale.Visible = True
        Me.ie_totale.VisibleIndex = 25
        '
        'ie_dataScarico
        '
        Me.ie_dataScarico.AppearanceCell.Options.UseBackColor = True
        Me.ie_dataScarico.AppearanceCell.Options.UseTextOptions = True
        Me.ie_dataScarico.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_dataScarico.Caption = "Data ricezione fattura"
        Me.ie_dataScarico.Enabled = False
        Me.ie_dataScarico.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_dataScarico.Name = "ie_dataScarico"
        Me.ie_dataScarico.OptionsColumn.AllowEdit = False
        Me.ie_dataScarico.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_dataScarico.OptionsColumn.ReadOnly = True
        Me.ie_dataScarico.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_dataScarico.Visible = True
        Me.ie_dataScarico.VisibleIndex = 26
        '
        'ie_accettatoDaSdi
        '
        Me.ie_accettatoDaSdi.AppearanceCell.Options.UseBackColor = True
        Me.ie_accettatoDaSdi.AppearanceCell.Options.UseTextOptions = True
        Me.ie_accettatoDaSdi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_accettatoDaSdi.Caption = "Accettato da SDI"
        Me.ie_accettatoDaSdi.Enabled = False
        Me.ie_accettatoDaSdi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_accettatoDaSdi.Name = "ie_accettatoDaSdi"
        Me.ie_accettatoDaSdi.OptionsColumn.AllowEdit = False
        Me.ie_accettatoDaSdi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_accettatoDaSdi.OptionsColumn.ReadOnly = True
        Me.ie_accettatoDaSdi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_accettatoDaSdi.Visible = True
        Me.ie_accettatoDaSdi.VisibleIndex = 28
        '
        'ie_ragSoc
        '
        Me.ie_ragSoc.AppearanceCell.Options.UseBackColor = True
        Me.ie_ragSoc.AppearanceCell.Options.UseTextOptions = True
        Me.ie_ragSoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_ragSoc.Caption = "Rag. soc. XML"
        Me.ie_ragSoc.Enabled = False
        Me.ie_ragSoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_ragSoc.Name = "ie_ragSoc"
        Me.ie_ragSoc.OptionsColumn.AllowEdit = False
        Me.ie_ragSoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_ragSoc.OptionsColumn.ReadOnly = True
        Me.ie_ragSoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_ragSoc.Visible = True
        Me.ie_ragSoc.VisibleIndex = 10
        '
        'ie_nome
        '
        Me.ie_nome.AppearanceCell.Options.UseBackColor = True
        Me.ie_nome.AppearanceCell.Options.UseTextOptions = True
        Me.ie_nome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_nome.Caption = "Nome XML (pers. fisica)"
        Me.ie_nome.Enabled = False
        Me.ie_nome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_nome.Name = "ie_nome"
        Me.ie_nome.OptionsColumn.AllowEdit = False
        Me.ie_nome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_nome.OptionsColumn.ReadOnly = True
        Me.ie_nome.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_nome.Visible = True
        Me.ie_nome.VisibleIndex = 11
        '
        'ie_cognome
        '
        Me.ie_cognome.AppearanceCell.Options.UseBackColor = True
        Me.ie_cognome.AppearanceCell.Options.UseTextOptions = True
        Me.ie_cognome.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_cognome.Caption = "Cognome XML (pers. fisica)"
        Me.ie_cognome.Enabled = False
        Me.ie_cognome.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_cognome.Name = "ie_cognome"
        Me.ie_cognome.OptionsColumn.AllowEdit = False
        Me.ie_cognome.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_cognome.OptionsColumn.ReadOnly = True
        Me.ie_cognome.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_cognome.Visible = True
        Me.ie_cognome.VisibleIndex = 12
        '
        'ie_file_name
        '
        Me.ie_file_name.AppearanceCell.Options.UseBackColor = True
        Me.ie_file_name.AppearanceCell.Options.UseTextOptions = True
        Me.ie_file_name.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_file_name.Caption = "Nome file"
        Me.ie_file_name.Enabled = False
        Me.ie_file_name.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_file_name.Name = "ie_file_name"
        Me.ie_file_name.OptionsColumn.AllowEdit = False
        Me.ie_file_name.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_file_name.OptionsColumn.ReadOnly = True
        Me.ie_file_name.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_file_name.Visible = True
        Me.ie_file_name.VisibleIndex = 29
        '
        'ie_versTracciato
        '
        Me.ie_versTracciato.AppearanceCell.Options.UseBackColor = True
        Me.ie_versTracciato.AppearanceCell.Options.UseTextOptions = True
        Me.ie_versTracciato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_versTracciato.Caption = "Vers. tracciato"
        Me.ie_versTracciato.Enabled = False
        Me.ie_versTracciato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_versTracciato.Name = "ie_versTracciato"
        Me.ie_versTracciato.OptionsColumn.AllowEdit = False
        Me.ie_versTracciato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_versTracciato.OptionsColumn.ReadOnly = True
        Me.ie_versTracciato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_versTracciato.Visible = True
        Me.ie_versTracciato.VisibleIndex = 30
        '
        'ie_motivo_rif
        '
        Me.ie_motivo_rif.AppearanceCell.Options.UseBackColor = True
        Me.ie_motivo_rif.AppearanceCell.Options.UseTextOptions = True
        Me.ie_motivo_rif.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_motivo_rif.Caption = "Motivazione rifiuto"
        Me.ie_motivo_rif.Enabled = True
        Me.ie_motivo_rif.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_motivo_rif.Name = "ie_motivo_rif"
        Me.ie_motivo_rif.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_motivo_rif.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_motivo_rif.Visible = True
        Me.ie_motivo_rif.VisibleIndex = 27
        '
        'ie_note
        '
        Me.ie_note.AppearanceCell.Options.UseBackColor = True
        Me.ie_note.AppearanceCell.Options.UseTextOptions = True
        Me.ie_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_note.Caption = "Note"
        Me.ie_note.Enabled = False
        Me.ie_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_note.Name = "ie_note"
        Me.ie_note.OptionsColumn.AllowEdit = False
        Me.ie_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_note.OptionsColumn.ReadOnly = True
        Me.ie_note.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_note.Visible = True
        Me.ie_note.VisibleIndex = 31
        '
        'ie_notificaInviata
        '
        Me.ie_notificaInviata.AppearanceCell.Options.UseBackColor = True
        Me.ie_notificaInviata.AppearanceCell.Options.UseTextOptions = True
        Me.ie_notificaInviata.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_notificaInviata.Caption = "Notifica inviata"
        Me.ie_notificaInviata.Enabled = False
        Me.ie_notificaInviata.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_notificaInviata.Name = "ie_notificaInviata"
        Me.ie_notificaInviata.OptionsColumn.AllowEdit = False
        Me.ie_notificaInviata.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_notificaInviata.OptionsColumn.ReadOnly = True
        Me.ie_notificaInviata.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_notificaInviata.Visible = True
        Me.ie_notificaInviata.VisibleIndex = 32
        '
        'ie_msgIdComm
        '
        Me.ie_msgIdComm.AppearanceCell.Options.UseBackColor = True
        Me.ie_msgIdComm.AppearanceCell.Options.UseTextOptions = True
        Me.ie_msgIdComm.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_msgIdComm.Caption = "Msg id committente"
        Me.ie_msgIdComm.Enabled = False
        Me.ie_msgIdComm.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_msgIdComm.Name = "ie_msgIdComm"
        Me.ie_msgIdComm.OptionsColumn.AllowEdit = False
        Me.ie_msgIdComm.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_msgIdComm.OptionsColumn.ReadOnly = True
        Me.ie_msgIdComm.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_msgIdComm.Visible = True
        Me.ie_msgIdComm.VisibleIndex = 33
        '
        'ie_numAllegati
        '
        Me.ie_numAllegati.AppearanceCell.Options.UseBackColor = True
        Me.ie_numAllegati.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numAllegati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numAllegati.Caption = "Num. Allegati"
        Me.ie_numAllegati.Enabled = False
        Me.ie_numAllegati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numAllegati.Name = "ie_numAllegati"
        Me.ie_numAllegati.OptionsColumn.AllowEdit = False
        Me.ie_numAllegati.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_numAllegati.OptionsColumn.ReadOnly = True
        Me.ie_numAllegati.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_numAllegati.Visible = True
        Me.ie_numAllegati.VisibleIndex = 40
        '
        'ie_legataMano
        '
        Me.ie_legataMano.AppearanceCell.Options.UseBackColor = True
        Me.ie_legataMano.AppearanceCell.Options.UseTextOptions = True
        Me.ie_legataMano.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_legataMano.Caption = "Legata manualmente"
        Me.ie_legataMano.Enabled = True
        Me.ie_legataMano.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_legataMano.Name = "ie_legataMano"
        Me.ie_legataMano.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_legataMano.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_legataMano.Visible = True
        Me.ie_legataMano.VisibleIndex = 34
        '
        'ie_noteManuali
        '
        Me.ie_noteManuali.AppearanceCell.Options.UseBackColor = True
        Me.ie_noteManuali.AppearanceCell.Options.UseTextOptions = True
        Me.ie_noteManuali.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_noteManuali.Caption = "Note manuali"
        Me.ie_noteManuali.Enabled = True
        Me.ie_noteManuali.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_noteManuali.Name = "ie_noteManuali"
        Me.ie_noteManuali.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_noteManuali.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_noteManuali.Visible = True
        Me.ie_noteManuali.VisibleIndex = 35
        '
        'ie_lotto_numFatt
        '
        Me.ie_lotto_numFatt.AppearanceCell.Options.UseBackColor = True
        Me.ie_lotto_numFatt.AppearanceCell.Options.UseTextOptions = True
        Me.ie_lotto_numFatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_lotto_numFatt.Caption = "Num. fatt. (in lotto)"
        Me.ie_lotto_numFatt.Enabled = False
        Me.ie_lotto_numFatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_lotto_numFatt.Name = "ie_lotto_numFatt"
        Me.ie_lotto_numFatt.OptionsColumn.AllowEdit = False
        Me.ie_lotto_numFatt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_lotto_numFatt.OptionsColumn.ReadOnly = True
        Me.ie_lotto_numFatt.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_lotto_numFatt.Visible = True
        Me.ie_lotto_numFatt.VisibleIndex = 36
        '
        'ie_lotto_annoFatt
        '
        Me.ie_lotto_annoFatt.AppearanceCell.Options.UseBackColor = True
        Me.ie_lotto_annoFatt.AppearanceCell.Options.UseTextOptions = True
        Me.ie_lotto_annoFatt.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_lotto_annoFatt.Caption = "Anno fatt. (in lotto)"
        Me.ie_lotto_annoFatt.Enabled = False
        Me.ie_lotto_annoFatt.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_lotto_annoFatt.Name = "ie_lotto_annoFatt"
        Me.ie_lotto_annoFatt.OptionsColumn.AllowEdit = False
        Me.ie_lotto_annoFatt.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_lotto_annoFatt.OptionsColumn.ReadOnly = True
        Me.ie_lotto_annoFatt.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_lotto_annoFatt.Visible = True
        Me.ie_lotto_annoFatt.VisibleIndex = 37
        '
        'ie_anno_protocollo
        '
        Me.ie_anno_protocollo.AppearanceCell.Options.UseBackColor = True
        Me.ie_anno_protocollo.AppearanceCell.Options.UseTextOptions = True
        Me.ie_anno_protocollo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_anno_protocollo.Caption = "Anno protocollo"
        Me.ie_anno_protocollo.Enabled = False
        Me.ie_anno_protocollo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_anno_protocollo.Name = "ie_anno_protocollo"
        Me.ie_anno_protocollo.OptionsColumn.AllowEdit = False
        Me.ie_anno_protocollo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_anno_protocollo.OptionsColumn.ReadOnly = True
        Me.ie_anno_protocollo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_anno_protocollo.Visible = True
        Me.ie_anno_protocollo.VisibleIndex = 38
        '
        'ie_progr_protocollo
        '
        Me.ie_progr_protocollo.AppearanceCell.Options.UseBackColor = True
        Me.ie_progr_protocollo.AppearanceCell.Options.UseTextOptions = True
        Me.ie_progr_protocollo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_progr_protocollo.Caption = "Progr. protocollo"
        Me.ie_progr_protocollo.Enabled = False
        Me.ie_progr_protocollo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_progr_protocollo.Name = "ie_progr_protocollo"
        Me.ie_progr_protocollo.OptionsColumn.AllowEdit = False
        Me.ie_progr_protocollo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.ie_progr_protocollo.OptionsColumn.ReadOnly = True
        Me.ie_progr_protocollo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.ie_progr_protocollo.Visible = True
        Me.ie_progr_protocollo.VisibleIndex = 39
        '
        'ie_esenzioneN6
        '
        Me.ie_esenzioneN6.AppearanceCell.Options.UseBackColor = True
        Me.ie_esenzioneN6.AppearanceCell.Options.UseTextOptions = True
        Me.ie_esenzioneN6.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_esenzioneN6.Caption = "Esenzione N6"
        Me.ie_esenzioneN6.Enabled = False
        Me.ie_esenzioneN6.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_esenzioneN6.Name = "ie_esenzioneN6"
        Me.ie_esenzioneN6.OptionsColumn.AllowEdit = False
        Me.ie_esenzioneN6.OptionsColumn.ReadOnly = True
        Me.ie_esenzioneN6.Visible = True
        Me.ie_esenzioneN6.VisibleIndex = 41
        '
        'ie_numreg
        '
        Me.ie_numreg.AppearanceCell.Options.UseBackColor = True
        Me.ie_numreg.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numreg.Caption = "Num. reg. Prima Nota"
        Me.ie_numreg.Enabled = False
        Me.ie_numreg.FieldName = "ie_numreg"
        Me.ie_numreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numreg.Name = "ie_numreg"
        Me.ie_numreg.OptionsColumn.AllowEdit = False
        Me.ie_numreg.OptionsColumn.ReadOnly = True
        Me.ie_numreg.Visible = True
        Me.ie_numreg.VisibleIndex = 43
        '
        'ie_datreg
        '
        Me.ie_datreg.AppearanceCell.Options.UseBackColor = True
        Me.ie_datreg.AppearanceCell.Options.UseTextOptions = True
        Me.ie_datreg.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_datreg.Caption = "Data reg. Prima Nota"
        Me.ie_datreg.Enabled = False
        Me.ie_datreg.FieldName = "ie_datreg"
        Me.ie_datreg.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_datreg.Name = "ie_datreg"
        Me.ie_datreg.OptionsColumn.AllowEdit = False
        Me.ie_datreg.OptionsColumn.ReadOnly = True
        Me.ie_datreg.Visible = True
        Me.ie_datreg.VisibleIndex = 42
        '
        'ie_tiporkDocMag
        '
        Me.ie_tiporkDocMag.AppearanceCell.Options.UseBackColor = True
        Me.ie_tiporkDocMag.AppearanceCell.Options.UseTextOptions = True
        Me.ie_tiporkDocMag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_tiporkDocMag.Caption = "Tipo Doc. Mag."
        Me.ie_tiporkDocMag.Enabled = False
        Me.ie_tiporkDocMag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_tiporkDocMag.Name = "ie_tiporkDocMag"
        Me.ie_tiporkDocMag.OptionsColumn.AllowEdit = False
        Me.ie_tiporkDocMag.OptionsColumn.ReadOnly = True
        Me.ie_tiporkDocMag.Visible = True
        Me.ie_tiporkDocMag.VisibleIndex = 44
        '
        'ie_annoDocMag
        '
        Me.ie_annoDocMag.AppearanceCell.Options.UseBackColor = True
        Me.ie_annoDocMag.AppearanceCell.Options.UseTextOptions = True
        Me.ie_annoDocMag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_annoDocMag.Caption = "Anno Doc. Mag."
        Me.ie_annoDocMag.Enabled = False
        Me.ie_annoDocMag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_annoDocMag.Name = "ie_annoDocMag"
        Me.ie_annoDocMag.OptionsColumn.AllowEdit = False
        Me.ie_annoDocMag.OptionsColumn.ReadOnly = True
        Me.ie_annoDocMag.Visible = True
        Me.ie_annoDocMag.VisibleIndex = 45
        '
        'ie_serieDocMag
        '
        Me.ie_serieDocMag.AppearanceCell.Options.UseBackColor = True
        Me.ie_serieDocMag.AppearanceCell.Options.UseTextOptions = True
        Me.ie_serieDocMag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_serieDocMag.Caption = "Serie Doc. Mag."
        Me.ie_serieDocMag.Enabled = False
        Me.ie_serieDocMag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_serieDocMag.Name = "ie_serieDocMag"
        Me.ie_serieDocMag.OptionsColumn.AllowEdit = False
        Me.ie_serieDocMag.OptionsColumn.ReadOnly = True
        Me.ie_serieDocMag.Visible = True
        Me.ie_serieDocMag.VisibleIndex = 46
        '
        'ie_numDocDocMag
        '
        Me.ie_numDocDocMag.AppearanceCell.Options.UseBackColor = True
        Me.ie_numDocDocMag.AppearanceCell.Options.UseTextOptions = True
        Me.ie_numDocDocMag.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.ie_numDocDocMag.Caption = "Numero Doc. Mag"
        Me.ie_numDocDocMag.Enabled = False
        Me.ie_numDocDocMag.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.ie_numDocDocMag.Name = "ie_numDocDocMag"
        Me.ie_numDocDocMag.OptionsColumn.AllowEdit = False
        Me.ie_numDocDocMag.OptionsColumn.ReadOnly = True
        Me.ie_numDocDocMag.Visible = True
        Me.ie_numDocDocMag.VisibleIndex = 47
        '
        'xx_descmodcont
        '
        Me.xx_descmodcont.AppearanceCell.Options.UseBackColor = True
        Me.xx_descmodcont.AppearanceCell.Options.UseTextOptions = True
        Me.xx_descmodcont.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_descmodcont.Caption = "Descr.Mod.Contab."
        Me.xx_descmodcont.Enabled = False
        Me.xx_descmodcont.FieldName = "xx_descmodcont"
        Me.xx_descmodcont.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_descmodcont.Name = "xx_descmodcont"
        Me.xx_descmodcont.OptionsColumn.AllowEdit = False
        Me.xx_descmodcont.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_descmodcont.OptionsColumn.ReadOnly = True
        Me.xx_descmodcont.Visible = True
        Me.xx_descmodcont.VisibleIndex = 51
        '
        'xx_regauto
        '
        Me.xx_regauto.AppearanceCell.Options.UseBackColor = True
        Me.xx_regauto.AppearanceCell.Options.UseTextOptions = True
        Me.xx_regauto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_regauto.Caption = "Reg.Auto"
        Me.xx_regauto.Enabled = False
        Me.xx_regauto.FieldName = "xx_regauto"
        Me.xx_regauto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_regauto.Name = "xx_regauto"
        Me.xx_regauto.OptionsColumn.AllowEdit = False
        Me.xx_regauto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_regauto.OptionsColumn.ReadOnly = True
        Me.xx_regauto.Visible = True
        Me.xx_regauto.VisibleIndex = 56
        '
        'xx_registrabile
        '
        Me.xx_registrabile.AppearanceCell.Options.UseBackColor = True
        Me.xx_registrabile.AppearanceCell.Options.UseTextOptions = True
        Me.xx_registrabile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_registrabile.Caption = "Registrabile"
        Me.xx_registrabile.Enabled = False
        Me.xx_registrabile.FieldName = "xx_registrabile"
        Me.xx_registrabile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_registrabile.Name = "xx_registrabile"
        Me.xx_registrabile.OptionsColumn.AllowEdit = False
        Me.xx_registrabile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
        Me.xx_registrabile.OptionsColumn.ReadOnly = True
        Me.xx_registrabile.Visible = True
        Me.xx_registrabile.VisibleIndex = 57
        '
        'wbDoc
        '
        Me.wbDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbDoc.Location = New System.Drawing.Point(0, 0)
        Me.wbDoc.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbDoc.Name = "wbDoc"
        Me.wbDoc.Size = New System.Drawing.Size(402, 195)
        Me.wbDoc.TabIndex = 10
        '
        'pnNumRecord
        '
        Me.pnNumRecord.AllowDrop = True
        Me.pnNumRecord.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnNumRecord.Appearance.Options.UseBackColor = True
        Me.pnNumRecord.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnNumRecord.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnNumRecord.FreeLayout = False
        Me.pnNumRecord.Location = New System.Drawing.Point(0, 0)
        Me.pnNumRecord.Manager = Nothing
        Me.pnNumRecord.Name = "pnNumRecord"
        Me.pnNumRecord.NTSAutoScroll = False
        Me.pnNumRecord.Size = New System.Drawing.Size(1372, 10)
        Me.pnNumRecord.TabIndex = 12
        '
        'FRMQQFAEP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1372, 511)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnFiltri)
        Me.Controls.Add(Me.lblStato)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpContext = ""
        Me.Name = "FRMQQFAEP"
        Me.Text = "CONSOLLE FATTURE ELETTRONICHE PASSIVE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnFiltri.ResumeLayout(False)
        CType(Me.gbAnteprima, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAnteprima.ResumeLayout(False)
        CType(Me.cmbTipoAnteprima.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFiltro.ResumeLayout(False)
        CType(Me.edADataDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaDataDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edARicez.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaRicez.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFiltroStatoContabile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckEscludiLegateAMano.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRegPN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbAssegnazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAssegnazioni.ResumeLayout(False)
        CType(Me.ckUsaDataRicezione.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckDataReg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed_DataRegistrazioneDef.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ed_ModelloContabileDef.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOperatore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckModelloContabile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckOperatoreAssegnato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckStatoContabile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatoContabile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        Me.pnSplitDoc.Panel1.ResumeLayout(False)
        Me.pnSplitDoc.Panel2.ResumeLayout(False)
        CType(Me.pnSplitDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnSplitDoc.ResumeLayout(False)
        CType(Me.grFatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvFatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNumRecord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


#End Region

End Class
