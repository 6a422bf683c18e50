Imports DevExpress.XtraBars

Partial Class FRMQQCOFE
    Inherits SytaVan.FRM__CHIL

    'NOTA: la procedura che segue è richiesta da Progettazione Win Form
    'Può essere modificata in Progettazione Win Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMQQCOFE))
        Me.tlbManager = New NTSBarManager()
        Me.tlbMain = New SytaVan.NTSBar()
        Me.tlbImporta = New SytaVan.NTSBarButtonItem()
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem()
        Me.tlbZoom = New SytaVan.NTSBarButtonItem()
        Me.tlbAzioniDoc = New SytaVan.NTSBarButtonItem()
        Me.tlbScaricoNotifiche = New SytaVan.NTSBarButtonItem()
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem()
        Me.tlbSelezTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbDeselezTutto = New SytaVan.NTSBarMenuItem()
        Me.tlbPulisciFiltri = New SytaVan.NTSBarMenuItem()
        Me.tlbRileggiChiaviRegistro = New SytaVan.NTSBarMenuItem()
        Me.tlbAddManualeDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbAddManualeDocPath = New SytaVan.NTSBarMenuItem()
        Me.tlbAddManualeNotifica = New SytaVan.NTSBarMenuItem()
        Me.tlbAggiornaStatoDocEasy = New SytaVan.NTSBarMenuItem()
        Me.tlbInfo = New SytaVan.NTSBarButtonItem()
        Me.tlbGuida = New SytaVan.NTSBarButtonItem()
        Me.tlbEsci = New SytaVan.NTSBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tlbApri = New SytaVan.NTSBarButtonItem()
        Me.tlbMenuRecord = New SytaVan.NTSBarButtonItem()
        Me.tlbDocumento = New SytaVan.NTSBarSubItem()
        Me.tlbDatiCig = New SytaVan.NTSBarMenuItem()
        Me.tlbApriAnagraficaCli = New SytaVan.NTSBarMenuItem()
        Me.tlbApriDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbNavigazioneDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbViewXml = New SytaVan.NTSBarMenuItem()
        Me.tlbViewConXslt = New SytaVan.NTSBarMenuItem()
        Me.tlbViewConXsltDoc = New SytaVan.NTSBarMenuItem()
        Me.tlbViewAllegati = New SytaVan.NTSBarMenuItem()
        Me.tlbDownloadAllegati = New SytaVan.NTSBarMenuItem()
        Me.tlbViewNotifiche = New SytaVan.NTSBarMenuItem()
        Me.tlbViewConVisualizzatore = New SytaVan.NTSBarMenuItem()
        Me.lbStatoInvioDoceasy = New SytaVan.NTSLabel()
        Me.cmbStatoInvioDocEasy = New SytaVan.NTSComboBox()
        Me.cmbStatoInvioPEC = New SytaVan.NTSComboBox()
        Me.lbStatoInvioPEC = New SytaVan.NTSLabel()
        Me.pnTop = New SytaVan.NTSPanel()
        Me.gbFiltri = New SytaVan.NTSGroupBox()
        Me.lblTabellaBolli = New SytaVan.NTSLabel()
        Me.cbTipoCliente = New SytaVan.NTSComboBox()
        Me.cmdRicerca = New SytaVan.NTSButton()
        Me.cmdCheck = New SytaVan.NTSButton()
        Me.lbTipoCliente = New SytaVan.NTSLabel()
        Me.lbTipoDoc = New SytaVan.NTSLabel()
        Me.cmbStato = New SytaVan.NTSComboBox()
        Me.lbNumero = New SytaVan.NTSLabel()
        Me.lbConto = New SytaVan.NTSLabel()
        Me.edAConto = New SytaVan.NTSTextBoxNum()
        Me.edANumero = New SytaVan.NTSTextBoxNum()
        Me.edDaConto = New SytaVan.NTSTextBoxNum()
        Me.lbAnno = New SytaVan.NTSLabel()
        Me.edDaData = New SytaVan.NTSTextBoxData()
        Me.edASerie = New SytaVan.NTSTextBoxStr()
        Me.lbData = New SytaVan.NTSLabel()
        Me.edAData = New SytaVan.NTSTextBoxData()
        Me.edDaSerie = New SytaVan.NTSTextBoxStr()
        Me.edAnno = New SytaVan.NTSTextBoxNum()
        Me.lbStato = New SytaVan.NTSLabel()
        Me.cmbTipoDoc = New SytaVan.NTSComboBox()
        Me.lbSerie = New SytaVan.NTSLabel()
        Me.edDaNumero = New SytaVan.NTSTextBoxNum()
        Me.lblStatoAzione = New SytaVan.NTSLabel()
        Me.pnGriglia = New SytaVan.NTSPanel()
        Me.grCofa = New SytaVan.NTSGrid()
        Me.grvCofa = New SytaVan.NTSGridView()
        Me.xx_selezionato = New SytaVan.NTSGridColumn()
        Me.hh_prog = New SytaVan.NTSGridColumn()
        Me.hh_xxconto = New SytaVan.NTSGridColumn()
        Me.hh_xxconto_des = New SytaVan.NTSGridColumn()
        Me.hh_tipoDoc = New SytaVan.NTSGridColumn()
        Me.xx_tipork = New SytaVan.NTSGridColumn()
        Me.hh_anno = New SytaVan.NTSGridColumn()
        Me.hh_serie = New SytaVan.NTSGridColumn()
        Me.hh_numdoc = New SytaVan.NTSGridColumn()
        Me.xx_datdoc = New SytaVan.NTSGridColumn()
        Me.hh_xxtotdoc = New SytaVan.NTSGridColumn()
        Me.hh_obbl_Cig = New SytaVan.NTSGridColumn()
        Me.xx_stato = New SytaVan.NTSGridColumn()
        Me.xx_stato_sdi = New SytaVan.NTSGridColumn()
        Me.hh_xxdest = New SytaVan.NTSGridColumn()
        Me.hh_xxdest_des = New SytaVan.NTSGridColumn()
        Me.hh_xxpiva = New SytaVan.NTSGridColumn()
        Me.hh_xxcodfis = New SytaVan.NTSGridColumn()
        Me.hh_xxtipobf = New SytaVan.NTSGridColumn()
        Me.hh_xxtipobf_des = New SytaVan.NTSGridColumn()
        Me.hh_bolloindoc = New SytaVan.NTSGridColumn()
        Me.hh_xxbollo = New SytaVan.NTSGridColumn()
        Me.xx_righe_Cig = New SytaVan.NTSGridColumn()
        Me.hh_beneficiario = New SytaVan.NTSGridColumn()
        Me.hh_causale = New SytaVan.NTSGridColumn()
        Me.hh_note = New SytaVan.NTSGridColumn()
        Me.xx_stato_pa = New SytaVan.NTSGridColumn()
        Me.xx_stato_doceasy = New SytaVan.NTSGridColumn()
        Me.xx_nome_file_orig = New SytaVan.NTSGridColumn()
        Me.xx_NumAllegati = New SytaVan.NTSGridColumn()
        Me.xx_id_sdi = New SytaVan.NTSGridColumn()
        Me.xx_data_invio_sdi = New SytaVan.NTSGridColumn()
        Me.xx_data_presa_carico_pa = New SytaVan.NTSGridColumn()
        Me.xx_u_msg_id_pec = New SytaVan.NTSGridColumn()
        Me.xx_data_gen_xml = New SytaVan.NTSGridColumn()
        Me.xx_tipo_arch = New SytaVan.NTSGridColumn()
        Me.hh_note_descr = New SytaVan.NTSGridColumn()
        Me.xx_tipo = New SytaVan.NTSGridColumn()
        Me.hh_num_fatt_manuale = New SytaVan.NTSGridColumn()
        Me.numeroregistrazione = New SytaVan.NTSGridColumn()
        Me.dataregistrazione = New SytaVan.NTSGridColumn()
        Me.hh_id_datigenerali = New SytaVan.NTSGridColumn()
        Me.hh_id_BusinessFile = New SytaVan.NTSGridColumn()
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatoInvioDocEasy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatoInvioPEC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.gbFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFiltri.SuspendLayout()
        CType(Me.cbTipoCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGriglia.SuspendLayout()
        CType(Me.grCofa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCofa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlbManager
        '
        Me.tlbManager.AllowCustomization = False
        Me.tlbManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.tlbManager.DockControls.Add(Me.barDockControlTop)
        Me.tlbManager.DockControls.Add(Me.barDockControlBottom)
        Me.tlbManager.DockControls.Add(Me.barDockControlLeft)
        Me.tlbManager.DockControls.Add(Me.barDockControlRight)
        Me.tlbManager.Form = Me
        Me.tlbManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbApri, Me.tlbRipristina, Me.tlbGuida, Me.tlbEsci, Me.tlbInfo, Me.tlbMenuRecord, Me.tlbDocumento, Me.tlbDatiCig, Me.tlbZoom, Me.tlbNavigazioneDoc, Me.tlbApriDoc, Me.tlbApriAnagraficaCli, Me.tlbStrumenti, Me.tlbImporta, Me.tlbViewXml, Me.tlbViewConXslt, Me.tlbViewConXsltDoc, Me.tlbViewNotifiche, Me.tlbViewConVisualizzatore, Me.tlbSelezTutto, Me.tlbDeselezTutto, Me.tlbPulisciFiltri, Me.tlbAzioniDoc, Me.tlbScaricoNotifiche, Me.tlbRileggiChiaviRegistro, Me.tlbAddManualeDoc, Me.tlbAddManualeDocPath, Me.tlbAddManualeNotifica, Me.tlbDownloadAllegati, Me.tlbViewAllegati, Me.tlbAggiornaStatoDocEasy})
        Me.tlbManager.MaxItemId = 96
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImporta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAzioniDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbScaricoNotifiche), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbImporta
        '
        Me.tlbImporta.Caption = "Importa documenti da Business"
        Me.tlbImporta.Glyph = CType(resources.GetObject("tlbImporta.Glyph"), System.Drawing.Image)
        Me.tlbImporta.Id = 78
        Me.tlbImporta.Name = "tlbImporta"
        Me.tlbImporta.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "RIPRISTINA"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.Hint = "Ripristina"
        Me.tlbRipristina.Id = 57
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.Hint = "Zoom"
        Me.tlbZoom.Id = 71
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbAzioniDoc
        '
        Me.tlbAzioniDoc.Caption = "Azioni documento"
        Me.tlbAzioniDoc.Glyph = CType(resources.GetObject("tlbAzioniDoc.Glyph"), System.Drawing.Image)
        Me.tlbAzioniDoc.Id = 88
        Me.tlbAzioniDoc.Name = "tlbAzioniDoc"
        Me.tlbAzioniDoc.Visible = True
        '
        'tlbScaricoNotifiche
        '
        Me.tlbScaricoNotifiche.Caption = "Scarico notifiche"
        Me.tlbScaricoNotifiche.Glyph = CType(resources.GetObject("tlbScaricoNotifiche.Glyph"), System.Drawing.Image)
        Me.tlbScaricoNotifiche.Id = 89
        Me.tlbScaricoNotifiche.Name = "tlbScaricoNotifiche"
        Me.tlbScaricoNotifiche.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.Id = 77
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSelezTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDeselezTutto), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbPulisciFiltri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRileggiChiaviRegistro), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAddManualeDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAddManualeDocPath), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAddManualeNotifica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAggiornaStatoDocEasy)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbSelezTutto
        '
        Me.tlbSelezTutto.Caption = "Seleziona tutto"
        Me.tlbSelezTutto.Id = 83
        Me.tlbSelezTutto.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys))
        Me.tlbSelezTutto.Name = "tlbSelezTutto"
        Me.tlbSelezTutto.NTSIsCheckBox = False
        Me.tlbSelezTutto.Visible = True
        '
        'tlbDeselezTutto
        '
        Me.tlbDeselezTutto.Caption = "Deseleziona tutto"
        Me.tlbDeselezTutto.Id = 84
        Me.tlbDeselezTutto.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.tlbDeselezTutto.Name = "tlbDeselezTutto"
        Me.tlbDeselezTutto.NTSIsCheckBox = False
        Me.tlbDeselezTutto.Visible = True
        '
        'tlbPulisciFiltri
        '
        Me.tlbPulisciFiltri.Caption = "Pulisci filtri"
        Me.tlbPulisciFiltri.Id = 85
        Me.tlbPulisciFiltri.Name = "tlbPulisciFiltri"
        Me.tlbPulisciFiltri.NTSIsCheckBox = False
        Me.tlbPulisciFiltri.Visible = True
        '
        'tlbRileggiChiaviRegistro
        '
        Me.tlbRileggiChiaviRegistro.Caption = "Rileggi chiavi registro"
        Me.tlbRileggiChiaviRegistro.Id = 90
        Me.tlbRileggiChiaviRegistro.Name = "tlbRileggiChiaviRegistro"
        Me.tlbRileggiChiaviRegistro.NTSIsCheckBox = False
        Me.tlbRileggiChiaviRegistro.Visible = True
        '
        'tlbAddManualeDoc
        '
        Me.tlbAddManualeDoc.Caption = "Aggiungi fattura manualmente"
        Me.tlbAddManualeDoc.Id = 94
        Me.tlbAddManualeDoc.Name = "tlbAddManualeDoc"
        Me.tlbAddManualeDoc.NTSIsCheckBox = False
        Me.tlbAddManualeDoc.Visible = True
        '
        'tlbAddManualeDocPath
        '
        Me.tlbAddManualeDocPath.Caption = "Aggiungi fatture man. da cartella"
        Me.tlbAddManualeDocPath.Id = 96
        Me.tlbAddManualeDocPath.Name = "tlbAddManualeDocPath"
        Me.tlbAddManualeDocPath.NTSIsCheckBox = False
        Me.tlbAddManualeDocPath.Visible = True
        '
        'tlbAddManualeNotifica
        '
        Me.tlbAddManualeNotifica.Caption = "Aggiungi notifica manualmente"
        Me.tlbAddManualeNotifica.Id = 95
        Me.tlbAddManualeNotifica.Name = "tlbAddManualeNotifica"
        Me.tlbAddManualeNotifica.NTSIsCheckBox = False
        Me.tlbAddManualeNotifica.Visible = True
        '
        'tlbAggiornaStatoDocEasy
        '
        Me.tlbAggiornaStatoDocEasy.Caption = "Aggiornamento massivo stato DocEasy"
        Me.tlbAggiornaStatoDocEasy.Id = 105
        Me.tlbAggiornaStatoDocEasy.Name = "tlbAggiornaStatoDocEasy"
        Me.tlbAggiornaStatoDocEasy.NTSIsCheckBox = False
        Me.tlbAggiornaStatoDocEasy.Visible = True
        '
        'tlbInfo
        '
        Me.tlbInfo.Caption = "Info"
        Me.tlbInfo.Glyph = CType(resources.GetObject("tlbInfo.Glyph"), System.Drawing.Image)
        Me.tlbInfo.Hint = "Info"
        Me.tlbInfo.Id = 61
        Me.tlbInfo.Name = "tlbInfo"
        Me.tlbInfo.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.Hint = "Guida"
        Me.tlbGuida.Id = 59
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "ESCI"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.Hint = "Esci"
        Me.tlbEsci.Id = 60
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 35)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 511)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 35)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 476)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 35)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 476)
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Id = 54
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbMenuRecord
        '
        Me.tlbMenuRecord.Caption = "Record"
        Me.tlbMenuRecord.Hint = "Menu Record"
        Me.tlbMenuRecord.Id = 62
        Me.tlbMenuRecord.Name = "tlbMenuRecord"
        Me.tlbMenuRecord.Visible = True
        '
        'tlbDocumento
        '
        Me.tlbDocumento.Caption = "Documento"
        Me.tlbDocumento.Description = "Documento"
        Me.tlbDocumento.Glyph = CType(resources.GetObject("tlbDocumento.Glyph"), System.Drawing.Image)
        Me.tlbDocumento.Id = 63
        Me.tlbDocumento.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDatiCig), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAnagraficaCli), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNavigazioneDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewXml), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewConXslt), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewConXsltDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewAllegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDownloadAllegati), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewNotifiche), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbViewConVisualizzatore)})
        Me.tlbDocumento.Name = "tlbDocumento"
        Me.tlbDocumento.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbDocumento.Visible = True
        '
        'tlbDatiCig
        '
        Me.tlbDatiCig.Caption = "&Dati ordine (CIG, CUP, ecc.)"
        Me.tlbDatiCig.Hint = "Dati Cig"
        Me.tlbDatiCig.Id = 69
        Me.tlbDatiCig.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys))
        Me.tlbDatiCig.Name = "tlbDatiCig"
        Me.tlbDatiCig.NTSIsCheckBox = False
        Me.tlbDatiCig.Visible = True
        '
        'tlbApriAnagraficaCli
        '
        Me.tlbApriAnagraficaCli.Caption = "Apri anagrafica cliente"
        Me.tlbApriAnagraficaCli.Id = 73
        Me.tlbApriAnagraficaCli.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tlbApriAnagraficaCli.Name = "tlbApriAnagraficaCli"
        Me.tlbApriAnagraficaCli.NTSIsCheckBox = False
        Me.tlbApriAnagraficaCli.Visible = True
        '
        'tlbApriDoc
        '
        Me.tlbApriDoc.Caption = "Apri documento"
        Me.tlbApriDoc.Id = 100
        Me.tlbApriDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys))
        Me.tlbApriDoc.Name = "tlbApriDoc"
        Me.tlbApriDoc.NTSIsCheckBox = False
        Me.tlbApriDoc.Visible = True
        '
        'tlbNavigazioneDoc
        '
        Me.tlbNavigazioneDoc.Caption = "Navigazione documentale"
        Me.tlbNavigazioneDoc.Id = 72
        Me.tlbNavigazioneDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys))
        Me.tlbNavigazioneDoc.Name = "tlbNavigazioneDoc"
        Me.tlbNavigazioneDoc.NTSIsCheckBox = False
        Me.tlbNavigazioneDoc.Visible = True
        '
        'tlbViewXml
        '
        Me.tlbViewXml.Caption = "Visualizza XML"
        Me.tlbViewXml.Id = 79
        Me.tlbViewXml.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.tlbViewXml.Name = "tlbViewXml"
        Me.tlbViewXml.NTSIsCheckBox = False
        Me.tlbViewXml.Visible = True
        '
        'tlbViewConXslt
        '
        Me.tlbViewConXslt.Caption = "Visualizzazione FE ministeriale"
        Me.tlbViewConXslt.Id = 80
        Me.tlbViewConXslt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys))
        Me.tlbViewConXslt.Name = "tlbViewConXslt"
        Me.tlbViewConXslt.NTSIsCheckBox = False
        Me.tlbViewConXslt.Visible = True
        '
        'tlbViewConXsltDoc
        '
        Me.tlbViewConXsltDoc.Caption = "Visualizzazione FE formato documento"
        Me.tlbViewConXsltDoc.Id = 99
        Me.tlbViewConXsltDoc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys))
        Me.tlbViewConXsltDoc.Name = "tlbViewConXsltDoc"
        Me.tlbViewConXsltDoc.NTSIsCheckBox = False
        Me.tlbViewConXsltDoc.Visible = True
        '
        'tlbViewAllegati
        '
        Me.tlbViewAllegati.Caption = "Visualizzazione allegati FE"
        Me.tlbViewAllegati.Id = 76
        Me.tlbViewAllegati.Name = "tlbViewAllegati"
        Me.tlbViewAllegati.NTSIsCheckBox = False
        Me.tlbViewAllegati.Visible = True
        '
        'tlbDownloadAllegati
        '
        Me.tlbDownloadAllegati.Caption = "Scarica allegati FE"
        Me.tlbDownloadAllegati.Id = 79
        Me.tlbDownloadAllegati.Name = "tlbDownloadAllegati"
        Me.tlbDownloadAllegati.NTSIsCheckBox = False
        Me.tlbDownloadAllegati.Visible = True
        '
        'tlbViewNotifiche
        '
        Me.tlbViewNotifiche.Caption = "Visualizza notifiche"
        Me.tlbViewNotifiche.Id = 81
        Me.tlbViewNotifiche.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.tlbViewNotifiche.Name = "tlbViewNotifiche"
        Me.tlbViewNotifiche.NTSIsCheckBox = False
        Me.tlbViewNotifiche.Visible = True
        '
        'tlbViewConVisualizzatore
        '
        Me.tlbViewConVisualizzatore.Caption = "Visualizza documento archiviato"
        Me.tlbViewConVisualizzatore.Id = 82
        Me.tlbViewConVisualizzatore.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys))
        Me.tlbViewConVisualizzatore.Name = "tlbViewConVisualizzatore"
        Me.tlbViewConVisualizzatore.NTSIsCheckBox = False
        Me.tlbViewConVisualizzatore.Visible = True
        '
        'lbStatoInvioDoceasy
        '
        Me.lbStatoInvioDoceasy.BackColor = System.Drawing.Color.Transparent
        Me.lbStatoInvioDoceasy.Location = New System.Drawing.Point(4, 120)
        Me.lbStatoInvioDoceasy.Name = "lbStatoInvioDoceasy"
        Me.lbStatoInvioDoceasy.Size = New System.Drawing.Size(132, 20)
        Me.lbStatoInvioDoceasy.Text = "Stato invio DocEasy"
        Me.lbStatoInvioDoceasy.UseMnemonic = False
        '
        'cmbStatoInvioDocEasy
        '
        Me.cmbStatoInvioDocEasy.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStatoInvioDocEasy.Location = New System.Drawing.Point(140, 120)
        Me.cmbStatoInvioDocEasy.Name = "cmbStatoInvioDocEasy"
        Me.cmbStatoInvioDocEasy.Properties.AutoHeight = False
        Me.cmbStatoInvioDocEasy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatoInvioDocEasy.Properties.DropDownRows = 30
        Me.cmbStatoInvioDocEasy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStatoInvioDocEasy.Size = New System.Drawing.Size(172, 20)
        '
        'cmbStatoInvioPEC
        '
        Me.cmbStatoInvioPEC.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStatoInvioPEC.Location = New System.Drawing.Point(440, 144)
        Me.cmbStatoInvioPEC.Name = "cmbStatoInvioPEC"
        Me.cmbStatoInvioPEC.Properties.AutoHeight = False
        Me.cmbStatoInvioPEC.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatoInvioPEC.Properties.DropDownRows = 30
        Me.cmbStatoInvioPEC.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStatoInvioPEC.Size = New System.Drawing.Size(32, 20)
        Me.cmbStatoInvioPEC.Visible = False
        '
        'lbStatoInvioPEC
        '
        Me.lbStatoInvioPEC.BackColor = System.Drawing.Color.Transparent
        Me.lbStatoInvioPEC.Location = New System.Drawing.Point(348, 144)
        Me.lbStatoInvioPEC.Name = "lbStatoInvioPEC"
        Me.lbStatoInvioPEC.Size = New System.Drawing.Size(88, 20)
        Me.lbStatoInvioPEC.Text = "Stato invio PEC"
        Me.lbStatoInvioPEC.UseMnemonic = False
        Me.lbStatoInvioPEC.Visible = False
        '
        'pnTop
        '
        Me.pnTop.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTop.Appearance.Options.UseBackColor = True
        Me.pnTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTop.Controls.Add(Me.gbFiltri)
        Me.pnTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTop.Location = New System.Drawing.Point(0, 35)
        Me.pnTop.Name = "pnTop"
        Me.pnTop.Size = New System.Drawing.Size(684, 188)
        '
        'gbFiltri
        '
        Me.gbFiltri.AllowDrop = True
        Me.gbFiltri.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.gbFiltri.Appearance.Options.UseBackColor = True
        Me.gbFiltri.Controls.Add(Me.lbStatoInvioDoceasy)
        Me.gbFiltri.Controls.Add(Me.cmbStatoInvioDocEasy)
        Me.gbFiltri.Controls.Add(Me.cmbStatoInvioPEC)
        Me.gbFiltri.Controls.Add(Me.lbStatoInvioPEC)
        Me.gbFiltri.Controls.Add(Me.lblTabellaBolli)
        Me.gbFiltri.Controls.Add(Me.cbTipoCliente)
        Me.gbFiltri.Controls.Add(Me.cmdRicerca)
        Me.gbFiltri.Controls.Add(Me.cmdCheck)
        Me.gbFiltri.Controls.Add(Me.lbTipoCliente)
        Me.gbFiltri.Controls.Add(Me.lbTipoDoc)
        Me.gbFiltri.Controls.Add(Me.cmbStato)
        Me.gbFiltri.Controls.Add(Me.lbNumero)
        Me.gbFiltri.Controls.Add(Me.lbConto)
        Me.gbFiltri.Controls.Add(Me.edAConto)
        Me.gbFiltri.Controls.Add(Me.edANumero)
        Me.gbFiltri.Controls.Add(Me.edDaConto)
        Me.gbFiltri.Controls.Add(Me.lbAnno)
        Me.gbFiltri.Controls.Add(Me.edDaData)
        Me.gbFiltri.Controls.Add(Me.edASerie)
        Me.gbFiltri.Controls.Add(Me.lbData)
        Me.gbFiltri.Controls.Add(Me.edAData)
        Me.gbFiltri.Controls.Add(Me.edDaSerie)
        Me.gbFiltri.Controls.Add(Me.edAnno)
        Me.gbFiltri.Controls.Add(Me.lbStato)
        Me.gbFiltri.Controls.Add(Me.cmbTipoDoc)
        Me.gbFiltri.Controls.Add(Me.lbSerie)
        Me.gbFiltri.Controls.Add(Me.edDaNumero)
        Me.gbFiltri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFiltri.Location = New System.Drawing.Point(0, 0)
        Me.gbFiltri.Name = "gbFiltri"
        Me.gbFiltri.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.gbFiltri.Size = New System.Drawing.Size(684, 188)
        Me.gbFiltri.Text = "FILTRI"
        '
        'lblTabellaBolli
        '
        Me.lblTabellaBolli.BackColor = System.Drawing.Color.Transparent
        Me.lblTabellaBolli.Location = New System.Drawing.Point(348, 120)
        Me.lblTabellaBolli.Name = "lblTabellaBolli"
        Me.lblTabellaBolli.Size = New System.Drawing.Size(296, 20)
        Me.lblTabellaBolli.Text = "N.B. Tabella bolli non impostata correttamente"
        Me.lblTabellaBolli.UseMnemonic = False
        '
        'cbTipoCliente
        '
        Me.cbTipoCliente.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTipoCliente.Location = New System.Drawing.Point(496, 96)
        Me.cbTipoCliente.Name = "cbTipoCliente"
        Me.cbTipoCliente.Properties.AutoHeight = False
        Me.cbTipoCliente.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbTipoCliente.Properties.DropDownRows = 30
        Me.cbTipoCliente.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cbTipoCliente.Size = New System.Drawing.Size(172, 20)
        '
        'cmdRicerca
        '
        Me.cmdRicerca.Location = New System.Drawing.Point(548, 152)
        Me.cmdRicerca.Name = "cmdRicerca"
        Me.cmdRicerca.Size = New System.Drawing.Size(120, 26)
        Me.cmdRicerca.Text = "Filtra"
        '
        'cmdCheck
        '
        Me.cmdCheck.Location = New System.Drawing.Point(192, 152)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(120, 26)
        Me.cmdCheck.Text = "Utilità controllo"
        '
        'lbTipoCliente
        '
        Me.lbTipoCliente.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoCliente.Location = New System.Drawing.Point(348, 96)
        Me.lbTipoCliente.Name = "lbTipoCliente"
        Me.lbTipoCliente.Size = New System.Drawing.Size(132, 20)
        Me.lbTipoCliente.Text = "Tipologia cliente"
        Me.lbTipoCliente.UseMnemonic = False
        '
        'lbTipoDoc
        '
        Me.lbTipoDoc.BackColor = System.Drawing.Color.Transparent
        Me.lbTipoDoc.Location = New System.Drawing.Point(4, 24)
        Me.lbTipoDoc.Name = "lbTipoDoc"
        Me.lbTipoDoc.Size = New System.Drawing.Size(132, 20)
        Me.lbTipoDoc.Text = "Tipo documento"
        Me.lbTipoDoc.UseMnemonic = False
        '
        'cmbStato
        '
        Me.cmbStato.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbStato.Location = New System.Drawing.Point(140, 96)
        Me.cmbStato.Name = "cmbStato"
        Me.cmbStato.Properties.AutoHeight = False
        Me.cmbStato.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStato.Properties.DropDownRows = 30
        Me.cmbStato.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbStato.Size = New System.Drawing.Size(172, 20)
        '
        'lbNumero
        '
        Me.lbNumero.BackColor = System.Drawing.Color.Transparent
        Me.lbNumero.Location = New System.Drawing.Point(348, 48)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(148, 20)
        Me.lbNumero.Text = "Numero documento (da-a)"
        Me.lbNumero.UseMnemonic = False
        '
        'lbConto
        '
        Me.lbConto.BackColor = System.Drawing.Color.Transparent
        Me.lbConto.Location = New System.Drawing.Point(4, 72)
        Me.lbConto.Name = "lbConto"
        Me.lbConto.Size = New System.Drawing.Size(132, 20)
        Me.lbConto.Text = "Conto cliente (da-a)"
        Me.lbConto.UseMnemonic = False
        '
        'edAConto
        '
        Me.edAConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAConto.EditValue = "999999999"
        Me.edAConto.Location = New System.Drawing.Point(232, 72)
        Me.edAConto.Name = "edAConto"
        Me.edAConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edAConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAConto.Properties.AutoHeight = False
        Me.edAConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAConto.Size = New System.Drawing.Size(80, 20)
        '
        'edANumero
        '
        Me.edANumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edANumero.EditValue = "999999999"
        Me.edANumero.Location = New System.Drawing.Point(588, 48)
        Me.edANumero.Name = "edANumero"
        Me.edANumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edANumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edANumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edANumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edANumero.Properties.AutoHeight = False
        Me.edANumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edANumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edANumero.Size = New System.Drawing.Size(80, 20)
        '
        'edDaConto
        '
        Me.edDaConto.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaConto.EditValue = "0"
        Me.edDaConto.Location = New System.Drawing.Point(140, 72)
        Me.edDaConto.Name = "edDaConto"
        Me.edDaConto.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaConto.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaConto.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaConto.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaConto.Properties.AutoHeight = False
        Me.edDaConto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaConto.Properties.MaxLength = 65536
        Me.edDaConto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaConto.Size = New System.Drawing.Size(80, 20)
        '
        'lbAnno
        '
        Me.lbAnno.BackColor = System.Drawing.Color.Transparent
        Me.lbAnno.Location = New System.Drawing.Point(348, 24)
        Me.lbAnno.Name = "lbAnno"
        Me.lbAnno.Size = New System.Drawing.Size(132, 20)
        Me.lbAnno.Text = "Anno (0=tutti)"
        Me.lbAnno.UseMnemonic = False
        '
        'edDaData
        '
        Me.edDaData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaData.EditValue = "01/01/1900"
        Me.edDaData.Location = New System.Drawing.Point(496, 72)
        Me.edDaData.Name = "edDaData"
        Me.edDaData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaData.Properties.AutoHeight = False
        Me.edDaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaData.Properties.MaxLength = 65536
        Me.edDaData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaData.Size = New System.Drawing.Size(80, 20)
        '
        'edASerie
        '
        Me.edASerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edASerie.EditValue = "Z"
        Me.edASerie.Location = New System.Drawing.Point(232, 48)
        Me.edASerie.Name = "edASerie"
        Me.edASerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edASerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edASerie.Properties.AutoHeight = False
        Me.edASerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edASerie.Properties.MaxLength = 65536
        Me.edASerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edASerie.Size = New System.Drawing.Size(80, 20)
        '
        'lbData
        '
        Me.lbData.BackColor = System.Drawing.Color.Transparent
        Me.lbData.Location = New System.Drawing.Point(348, 72)
        Me.lbData.Name = "lbData"
        Me.lbData.Size = New System.Drawing.Size(132, 20)
        Me.lbData.Text = "Data documento (da-a)"
        Me.lbData.UseMnemonic = False
        '
        'edAData
        '
        Me.edAData.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAData.EditValue = "31/12/2099"
        Me.edAData.Location = New System.Drawing.Point(588, 72)
        Me.edAData.Name = "edAData"
        Me.edAData.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAData.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAData.Properties.AutoHeight = False
        Me.edAData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAData.Properties.MaxLength = 65536
        Me.edAData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAData.Size = New System.Drawing.Size(80, 20)
        '
        'edDaSerie
        '
        Me.edDaSerie.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaSerie.EditValue = " "
        Me.edDaSerie.Location = New System.Drawing.Point(140, 48)
        Me.edDaSerie.Name = "edDaSerie"
        Me.edDaSerie.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaSerie.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaSerie.Properties.AutoHeight = False
        Me.edDaSerie.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaSerie.Properties.MaxLength = 65536
        Me.edDaSerie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaSerie.Size = New System.Drawing.Size(80, 20)
        '
        'edAnno
        '
        Me.edAnno.Cursor = System.Windows.Forms.Cursors.Default
        Me.edAnno.EditValue = "0"
        Me.edAnno.Location = New System.Drawing.Point(496, 24)
        Me.edAnno.Name = "edAnno"
        Me.edAnno.Properties.Appearance.Options.UseTextOptions = True
        Me.edAnno.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edAnno.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edAnno.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edAnno.Properties.AutoHeight = False
        Me.edAnno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edAnno.Properties.MaxLength = 65536
        Me.edAnno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edAnno.Size = New System.Drawing.Size(80, 20)
        '
        'lbStato
        '
        Me.lbStato.BackColor = System.Drawing.Color.Transparent
        Me.lbStato.Location = New System.Drawing.Point(4, 96)
        Me.lbStato.Name = "lbStato"
        Me.lbStato.Size = New System.Drawing.Size(132, 20)
        Me.lbStato.Text = "Stato documento"
        Me.lbStato.UseMnemonic = False
        '
        'cmbTipoDoc
        '
        Me.cmbTipoDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTipoDoc.Location = New System.Drawing.Point(140, 24)
        Me.cmbTipoDoc.Name = "cmbTipoDoc"
        Me.cmbTipoDoc.Properties.AutoHeight = False
        Me.cmbTipoDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTipoDoc.Properties.DropDownRows = 30
        Me.cmbTipoDoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbTipoDoc.Size = New System.Drawing.Size(172, 20)
        '
        'lbSerie
        '
        Me.lbSerie.BackColor = System.Drawing.Color.Transparent
        Me.lbSerie.Location = New System.Drawing.Point(4, 48)
        Me.lbSerie.Name = "lbSerie"
        Me.lbSerie.Size = New System.Drawing.Size(132, 20)
        Me.lbSerie.Text = "Serie (da-a)"
        Me.lbSerie.UseMnemonic = False
        '
        'edDaNumero
        '
        Me.edDaNumero.Cursor = System.Windows.Forms.Cursors.Default
        Me.edDaNumero.EditValue = "0"
        Me.edDaNumero.Location = New System.Drawing.Point(496, 48)
        Me.edDaNumero.Name = "edDaNumero"
        Me.edDaNumero.Properties.Appearance.Options.UseTextOptions = True
        Me.edDaNumero.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.edDaNumero.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black
        Me.edDaNumero.Properties.AppearanceDisabled.Options.UseForeColor = True
        Me.edDaNumero.Properties.AutoHeight = False
        Me.edDaNumero.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edDaNumero.Properties.MaxLength = 65536
        Me.edDaNumero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edDaNumero.Size = New System.Drawing.Size(80, 20)
        '
        'lblStatoAzione
        '
        Me.lblStatoAzione.BackColor = System.Drawing.Color.Transparent
        Me.lblStatoAzione.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatoAzione.Location = New System.Drawing.Point(0, 491)
        Me.lblStatoAzione.Name = "lblStatoAzione"
        Me.lblStatoAzione.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.lblStatoAzione.Size = New System.Drawing.Size(684, 20)
        Me.lblStatoAzione.UseMnemonic = False
        '
        'pnGriglia
        '
        Me.pnGriglia.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnGriglia.Appearance.Options.UseBackColor = True
        Me.pnGriglia.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnGriglia.Controls.Add(Me.grCofa)
        Me.pnGriglia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnGriglia.Location = New System.Drawing.Point(0, 223)
        Me.pnGriglia.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnGriglia.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnGriglia.Name = "pnGriglia"
        Me.pnGriglia.Size = New System.Drawing.Size(684, 268)
        '
        'grCofa
        '
        Me.grCofa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCofa.Location = New System.Drawing.Point(0, 0)
        Me.grCofa.MainView = Me.grvCofa
        Me.grCofa.Name = "grCofa"
        Me.grCofa.Size = New System.Drawing.Size(684, 268)
        Me.grCofa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCofa})
        '
        'grvCofa
        '
        Me.grvCofa.ActiveFilterEnabled = False
        Me.grvCofa.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_selezionato, Me.hh_prog, Me.hh_xxconto, Me.hh_xxconto_des, Me.hh_tipoDoc, Me.xx_tipork, Me.hh_anno, Me.hh_serie, Me.hh_numdoc, Me.xx_datdoc, Me.hh_xxtotdoc, Me.hh_obbl_Cig, Me.xx_stato, Me.xx_stato_sdi, Me.hh_xxdest, Me.hh_xxdest_des, Me.hh_xxpiva, Me.hh_xxcodfis, Me.hh_xxtipobf, Me.hh_xxtipobf_des, Me.hh_bolloindoc, Me.hh_xxbollo, Me.xx_righe_Cig, Me.hh_beneficiario, Me.hh_causale, Me.hh_note, Me.xx_stato_pa, Me.xx_stato_doceasy, Me.xx_nome_file_orig, Me.xx_NumAllegati, Me.xx_id_sdi, Me.xx_data_invio_sdi, Me.xx_data_presa_carico_pa, Me.xx_u_msg_id_pec, Me.xx_data_gen_xml, Me.xx_tipo_arch, Me.hh_note_descr, Me.xx_tipo, Me.hh_num_fatt_manuale, Me.numeroregistrazione, Me.dataregistrazione, Me.hh_id_datigenerali, Me.hh_id_BusinessFile})
        Me.grvCofa.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCofa.Enabled = True
        Me.grvCofa.GridControl = Me.grCofa
        Me.grvCofa.GroupPanelText = "Per raggruppare: Tasto DX sulla colonna -> Group by this column *** Per totali pa" & _
            "rziali/generali: sul piede di gruppo della colonna tasto DX -> SUM "
        Me.grvCofa.Name = "grvCofa"
        Me.grvCofa.OptionsCustomization.AllowRowSizing = True
        Me.grvCofa.OptionsFilter.AllowFilterEditor = False
        Me.grvCofa.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCofa.OptionsNavigation.UseTabKey = False
        Me.grvCofa.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCofa.OptionsView.ColumnAutoWidth = False
        Me.grvCofa.OptionsView.ShowGroupPanel = False
        '
        'xx_selezionato
        '
        Me.xx_selezionato.AppearanceCell.Options.UseBackColor = True
        Me.xx_selezionato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_selezionato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_selezionato.Caption = "Selezionato"
        Me.xx_selezionato.Enabled = True
        Me.xx_selezionato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_selezionato.Name = "xx_selezionato"
        Me.xx_selezionato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_selezionato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_selezionato.Visible = True
        Me.xx_selezionato.VisibleIndex = 0
        Me.xx_selezionato.Width = 70
        '
        'hh_prog
        '
        Me.hh_prog.AppearanceCell.Options.UseBackColor = True
        Me.hh_prog.AppearanceCell.Options.UseTextOptions = True
        Me.hh_prog.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_prog.Caption = "Prog"
        Me.hh_prog.Enabled = False
        Me.hh_prog.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_prog.Name = "hh_prog"
        Me.hh_prog.OptionsColumn.AllowEdit = False
        Me.hh_prog.OptionsColumn.ReadOnly = True
        Me.hh_prog.Visible = True
        Me.hh_prog.VisibleIndex = 1
        '
        'hh_xxconto
        '
        Me.hh_xxconto.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxconto.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxconto.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxconto.Caption = "Conto cliente"
        Me.hh_xxconto.Enabled = False
        Me.hh_xxconto.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxconto.Name = "hh_xxconto"
        Me.hh_xxconto.OptionsColumn.AllowEdit = False
        Me.hh_xxconto.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxconto.OptionsColumn.ReadOnly = True
        Me.hh_xxconto.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxconto.Visible = True
        Me.hh_xxconto.VisibleIndex = 2
        '
        'hh_xxconto_des
        '
        Me.hh_xxconto_des.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxconto_des.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxconto_des.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxconto_des.Caption = "Rag. sociale"
        Me.hh_xxconto_des.Enabled = False
        Me.hh_xxconto_des.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxconto_des.Name = "hh_xxconto_des"
        Me.hh_xxconto_des.OptionsColumn.AllowEdit = False
        Me.hh_xxconto_des.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxconto_des.OptionsColumn.ReadOnly = True
        Me.hh_xxconto_des.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxconto_des.Visible = True
        Me.hh_xxconto_des.VisibleIndex = 3
        '
        'hh_tipoDoc
        '
        Me.hh_tipoDoc.AppearanceCell.Options.UseBackColor = True
        Me.hh_tipoDoc.AppearanceCell.Options.UseTextOptions = True
        Me.hh_tipoDoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_tipoDoc.Caption = "Tipo documento"
        Me.hh_tipoDoc.Enabled = False
        Me.hh_tipoDoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_tipoDoc.Name = "hh_tipoDoc"
        Me.hh_tipoDoc.OptionsColumn.AllowEdit = False
        Me.hh_tipoDoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_tipoDoc.OptionsColumn.ReadOnly = True
        '
        'xx_tipork
        '
        Me.xx_tipork.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipork.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipork.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipork.Caption = "Tipo documento"
        Me.xx_tipork.Enabled = False
        Me.xx_tipork.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipork.Name = "xx_tipork"
        Me.xx_tipork.OptionsColumn.AllowEdit = False
        Me.xx_tipork.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipork.OptionsColumn.ReadOnly = True
        Me.xx_tipork.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipork.Visible = True
        Me.xx_tipork.VisibleIndex = 4
        Me.xx_tipork.Width = 70
        '
        'hh_anno
        '
        Me.hh_anno.AppearanceCell.Options.UseBackColor = True
        Me.hh_anno.AppearanceCell.Options.UseTextOptions = True
        Me.hh_anno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_anno.Caption = "Anno documento"
        Me.hh_anno.Enabled = False
        Me.hh_anno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_anno.Name = "hh_anno"
        Me.hh_anno.OptionsColumn.AllowEdit = False
        Me.hh_anno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_anno.OptionsColumn.ReadOnly = True
        Me.hh_anno.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_anno.Visible = True
        Me.hh_anno.VisibleIndex = 5
        '
        'hh_serie
        '
        Me.hh_serie.AppearanceCell.Options.UseBackColor = True
        Me.hh_serie.AppearanceCell.Options.UseTextOptions = True
        Me.hh_serie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_serie.Caption = "Serie documento"
        Me.hh_serie.Enabled = False
        Me.hh_serie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_serie.Name = "hh_serie"
        Me.hh_serie.OptionsColumn.AllowEdit = False
        Me.hh_serie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_serie.OptionsColumn.ReadOnly = True
        Me.hh_serie.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_serie.Visible = True
        Me.hh_serie.VisibleIndex = 6
        '
        'hh_numdoc
        '
        Me.hh_numdoc.AppearanceCell.Options.UseBackColor = True
        Me.hh_numdoc.AppearanceCell.Options.UseTextOptions = True
        Me.hh_numdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_numdoc.Caption = "Numero documento"
        Me.hh_numdoc.Enabled = False
        Me.hh_numdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_numdoc.Name = "hh_numdoc"
        Me.hh_numdoc.OptionsColumn.AllowEdit = False
        Me.hh_numdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_numdoc.OptionsColumn.ReadOnly = True
        Me.hh_numdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_numdoc.Visible = True
        Me.hh_numdoc.VisibleIndex = 7
        '
        'xx_datdoc
        '
        Me.xx_datdoc.AppearanceCell.Options.UseBackColor = True
        Me.xx_datdoc.AppearanceCell.Options.UseTextOptions = True
        Me.xx_datdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_datdoc.Caption = "Data documento"
        Me.xx_datdoc.Enabled = False
        Me.xx_datdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_datdoc.Name = "xx_datdoc"
        Me.xx_datdoc.OptionsColumn.AllowEdit = False
        Me.xx_datdoc.OptionsColumn.ReadOnly = True
        Me.xx_datdoc.Visible = True
        Me.xx_datdoc.VisibleIndex = 8
        '
        'hh_xxtotdoc
        '
        Me.hh_xxtotdoc.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxtotdoc.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxtotdoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxtotdoc.Caption = "Totale documento"
        Me.hh_xxtotdoc.Enabled = False
        Me.hh_xxtotdoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxtotdoc.Name = "hh_xxtotdoc"
        Me.hh_xxtotdoc.OptionsColumn.AllowEdit = False
        Me.hh_xxtotdoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxtotdoc.OptionsColumn.ReadOnly = True
        Me.hh_xxtotdoc.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxtotdoc.Visible = True
        Me.hh_xxtotdoc.VisibleIndex = 9
        '
        'hh_obbl_Cig
        '
        Me.hh_obbl_Cig.AppearanceCell.Options.UseBackColor = True
        Me.hh_obbl_Cig.AppearanceCell.Options.UseTextOptions = True
        Me.hh_obbl_Cig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_obbl_Cig.Caption = "CIG obbligatorio"
        Me.hh_obbl_Cig.Enabled = True
        Me.hh_obbl_Cig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_obbl_Cig.Name = "hh_obbl_Cig"
        Me.hh_obbl_Cig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_obbl_Cig.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_obbl_Cig.Visible = True
        Me.hh_obbl_Cig.VisibleIndex = 10
        '
        'xx_stato
        '
        Me.xx_stato.AppearanceCell.Options.UseBackColor = True
        Me.xx_stato.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stato.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_stato.Caption = "Stato"
        Me.xx_stato.Enabled = True
        Me.xx_stato.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stato.Name = "xx_stato"
        Me.xx_stato.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_stato.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_stato.Visible = True
        Me.xx_stato.VisibleIndex = 11
        '
        'xx_stato_sdi
        '
        Me.xx_stato_sdi.AppearanceCell.Options.UseBackColor = True
        Me.xx_stato_sdi.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stato_sdi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_stato_sdi.Caption = "Stato SDI"
        Me.xx_stato_sdi.Enabled = False
        Me.xx_stato_sdi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stato_sdi.Name = "xx_stato_sdi"
        Me.xx_stato_sdi.OptionsColumn.AllowEdit = False
        Me.xx_stato_sdi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_stato_sdi.OptionsColumn.ReadOnly = True
        Me.xx_stato_sdi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_stato_sdi.Visible = True
        Me.xx_stato_sdi.VisibleIndex = 12
        '
        'hh_xxdest
        '
        Me.hh_xxdest.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxdest.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxdest.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxdest.Caption = "Cod. destinaz."
        Me.hh_xxdest.Enabled = False
        Me.hh_xxdest.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxdest.Name = "hh_xxdest"
        Me.hh_xxdest.OptionsColumn.AllowEdit = False
        Me.hh_xxdest.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxdest.OptionsColumn.ReadOnly = True
        Me.hh_xxdest.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxdest.Visible = True
        Me.hh_xxdest.VisibleIndex = 13
        '
        'hh_xxdest_des
        '
        Me.hh_xxdest_des.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxdest_des.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxdest_des.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxdest_des.Caption = "Descr. destinazione"
        Me.hh_xxdest_des.Enabled = False
        Me.hh_xxdest_des.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxdest_des.Name = "hh_xxdest_des"
        Me.hh_xxdest_des.OptionsColumn.AllowEdit = False
        Me.hh_xxdest_des.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxdest_des.OptionsColumn.ReadOnly = True
        Me.hh_xxdest_des.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxdest_des.Visible = True
        Me.hh_xxdest_des.VisibleIndex = 14
        '
        'hh_xxpiva
        '
        Me.hh_xxpiva.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxpiva.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxpiva.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxpiva.Caption = "Partita IVA"
        Me.hh_xxpiva.Enabled = False
        Me.hh_xxpiva.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxpiva.Name = "hh_xxpiva"
        Me.hh_xxpiva.OptionsColumn.AllowEdit = False
        Me.hh_xxpiva.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxpiva.OptionsColumn.ReadOnly = True
        Me.hh_xxpiva.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxpiva.Visible = True
        Me.hh_xxpiva.VisibleIndex = 15
        '
        'hh_xxcodfis
        '
        Me.hh_xxcodfis.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxcodfis.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxcodfis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxcodfis.Caption = "Codice fiscale"
        Me.hh_xxcodfis.Enabled = False
        Me.hh_xxcodfis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxcodfis.Name = "hh_xxcodfis"
        Me.hh_xxcodfis.OptionsColumn.AllowEdit = False
        Me.hh_xxcodfis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxcodfis.OptionsColumn.ReadOnly = True
        Me.hh_xxcodfis.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxcodfis.Visible = True
        Me.hh_xxcodfis.VisibleIndex = 16
        '
        'hh_xxtipobf
        '
        Me.hh_xxtipobf.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxtipobf.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxtipobf.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxtipobf.Caption = "Cod. Tipo B/F"
        Me.hh_xxtipobf.Enabled = False
        Me.hh_xxtipobf.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxtipobf.Name = "hh_xxtipobf"
        Me.hh_xxtipobf.OptionsColumn.AllowEdit = False
        Me.hh_xxtipobf.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxtipobf.OptionsColumn.ReadOnly = True
        Me.hh_xxtipobf.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxtipobf.Visible = True
        Me.hh_xxtipobf.VisibleIndex = 17
        '
        'hh_xxtipobf_des
        '
        Me.hh_xxtipobf_des.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxtipobf_des.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxtipobf_des.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxtipobf_des.Caption = "Descr. tipo B/F"
        Me.hh_xxtipobf_des.Enabled = False
        Me.hh_xxtipobf_des.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxtipobf_des.Name = "hh_xxtipobf_des"
        Me.hh_xxtipobf_des.OptionsColumn.AllowEdit = False
        Me.hh_xxtipobf_des.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxtipobf_des.OptionsColumn.ReadOnly = True
        Me.hh_xxtipobf_des.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxtipobf_des.Visible = True
        Me.hh_xxtipobf_des.VisibleIndex = 18
        '
        'hh_bolloindoc
        '
        Me.hh_bolloindoc.AppearanceCell.Options.UseBackColor = True
        Me.hh_bolloindoc.AppearanceCell.Options.UseTextOptions = True
        Me.hh_bolloindoc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_bolloindoc.Caption = "Tipo Bollo"
        Me.hh_bolloindoc.Enabled = False
        Me.hh_bolloindoc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_bolloindoc.Name = "hh_bolloindoc"
        Me.hh_bolloindoc.OptionsColumn.AllowEdit = False
        Me.hh_bolloindoc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_bolloindoc.OptionsColumn.ReadOnly = True
        Me.hh_bolloindoc.Visible = True
        Me.hh_bolloindoc.VisibleIndex = 19
        '
        'hh_xxbollo
        '
        Me.hh_xxbollo.AppearanceCell.Options.UseBackColor = True
        Me.hh_xxbollo.AppearanceCell.Options.UseTextOptions = True
        Me.hh_xxbollo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_xxbollo.Caption = "Importo bollo"
        Me.hh_xxbollo.Enabled = True
        Me.hh_xxbollo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_xxbollo.Name = "hh_xxbollo"
        Me.hh_xxbollo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_xxbollo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_xxbollo.Visible = True
        Me.hh_xxbollo.VisibleIndex = 20
        '
        'xx_righe_Cig
        '
        Me.xx_righe_Cig.AppearanceCell.Options.UseBackColor = True
        Me.xx_righe_Cig.AppearanceCell.Options.UseTextOptions = True
        Me.xx_righe_Cig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_righe_Cig.Caption = "Nr. righe CIG"
        Me.xx_righe_Cig.Enabled = False
        Me.xx_righe_Cig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_righe_Cig.Name = "xx_righe_Cig"
        Me.xx_righe_Cig.OptionsColumn.AllowEdit = False
        Me.xx_righe_Cig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_righe_Cig.OptionsColumn.ReadOnly = True
        Me.xx_righe_Cig.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_righe_Cig.Visible = True
        Me.xx_righe_Cig.VisibleIndex = 21
        '
        'hh_beneficiario
        '
        Me.hh_beneficiario.AppearanceCell.Options.UseBackColor = True
        Me.hh_beneficiario.AppearanceCell.Options.UseTextOptions = True
        Me.hh_beneficiario.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_beneficiario.Caption = "Beneficiario"
        Me.hh_beneficiario.Enabled = True
        Me.hh_beneficiario.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_beneficiario.Name = "hh_beneficiario"
        Me.hh_beneficiario.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_beneficiario.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_beneficiario.Visible = True
        Me.hh_beneficiario.VisibleIndex = 22
        '
        'hh_causale
        '
        Me.hh_causale.AppearanceCell.Options.UseBackColor = True
        Me.hh_causale.AppearanceCell.Options.UseTextOptions = True
        Me.hh_causale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_causale.Caption = "Causale"
        Me.hh_causale.Enabled = True
        Me.hh_causale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_causale.Name = "hh_causale"
        Me.hh_causale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_causale.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_causale.Visible = True
        Me.hh_causale.VisibleIndex = 23
        '
        'hh_note
        '
        Me.hh_note.AppearanceCell.Options.UseBackColor = True
        Me.hh_note.AppearanceCell.Options.UseTextOptions = True
        Me.hh_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_note.Caption = "Esito ultima operaz."
        Me.hh_note.Enabled = False
        Me.hh_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_note.Name = "hh_note"
        Me.hh_note.OptionsColumn.AllowEdit = False
        Me.hh_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_note.OptionsColumn.ReadOnly = True
        Me.hh_note.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_note.Visible = True
        Me.hh_note.VisibleIndex = 24
        '
        'xx_stato_pa
        '
        Me.xx_stato_pa.AppearanceCell.Options.UseBackColor = True
        Me.xx_stato_pa.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stato_pa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_stato_pa.Caption = "Stato PA"
        Me.xx_stato_pa.Enabled = False
        Me.xx_stato_pa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stato_pa.Name = "xx_stato_pa"
        Me.xx_stato_pa.OptionsColumn.AllowEdit = False
        Me.xx_stato_pa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_stato_pa.OptionsColumn.ReadOnly = True
        Me.xx_stato_pa.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_stato_pa.Visible = True
        Me.xx_stato_pa.VisibleIndex = 25
        '
        'xx_stato_doceasy
        '
        Me.xx_stato_doceasy.AppearanceCell.Options.UseBackColor = True
        Me.xx_stato_doceasy.AppearanceCell.Options.UseTextOptions = True
        Me.xx_stato_doceasy.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_stato_doceasy.Caption = "Stato Provider"
        Me.xx_stato_doceasy.Enabled = False
        Me.xx_stato_doceasy.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_stato_doceasy.Name = "xx_stato_doceasy"
        Me.xx_stato_doceasy.OptionsColumn.AllowEdit = False
        Me.xx_stato_doceasy.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_stato_doceasy.OptionsColumn.ReadOnly = True
        Me.xx_stato_doceasy.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_stato_doceasy.Visible = True
        Me.xx_stato_doceasy.VisibleIndex = 26
        '
        'xx_nome_file_orig
        '
        Me.xx_nome_file_orig.AppearanceCell.Options.UseBackColor = True
        Me.xx_nome_file_orig.AppearanceCell.Options.UseTextOptions = True
        Me.xx_nome_file_orig.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_nome_file_orig.Caption = "Nome file originario"
        Me.xx_nome_file_orig.Enabled = False
        Me.xx_nome_file_orig.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_nome_file_orig.Name = "xx_nome_file_orig"
        Me.xx_nome_file_orig.OptionsColumn.AllowEdit = False
        Me.xx_nome_file_orig.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_nome_file_orig.OptionsColumn.ReadOnly = True
        Me.xx_nome_file_orig.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_nome_file_orig.Visible = True
        Me.xx_nome_file_orig.VisibleIndex = 27
        '
        'xx_NumAllegati
        '
        Me.xx_NumAllegati.AppearanceCell.Options.UseBackColor = True
        Me.xx_NumAllegati.AppearanceCell.Options.UseTextOptions = True
        Me.xx_NumAllegati.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_NumAllegati.Caption = "N.Allegati"
        Me.xx_NumAllegati.Enabled = False
        Me.xx_NumAllegati.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_NumAllegati.Name = "xx_NumAllegati"
        Me.xx_NumAllegati.OptionsColumn.AllowEdit = False
        Me.xx_NumAllegati.OptionsColumn.ReadOnly = True
        Me.xx_NumAllegati.Visible = True
        Me.xx_NumAllegati.VisibleIndex = 28
        '
        'xx_id_sdi
        '
        Me.xx_id_sdi.AppearanceCell.Options.UseBackColor = True
        Me.xx_id_sdi.AppearanceCell.Options.UseTextOptions = True
        Me.xx_id_sdi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_id_sdi.Caption = "ID SDI"
        Me.xx_id_sdi.Enabled = False
        Me.xx_id_sdi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_id_sdi.Name = "xx_id_sdi"
        Me.xx_id_sdi.OptionsColumn.AllowEdit = False
        Me.xx_id_sdi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_id_sdi.OptionsColumn.ReadOnly = True
        Me.xx_id_sdi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_id_sdi.Visible = True
        Me.xx_id_sdi.VisibleIndex = 29
        '
        'xx_data_invio_sdi
        '
        Me.xx_data_invio_sdi.AppearanceCell.Options.UseBackColor = True
        Me.xx_data_invio_sdi.AppearanceCell.Options.UseTextOptions = True
        Me.xx_data_invio_sdi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_data_invio_sdi.Caption = "Data invio SDi"
        Me.xx_data_invio_sdi.Enabled = False
        Me.xx_data_invio_sdi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_data_invio_sdi.Name = "xx_data_invio_sdi"
        Me.xx_data_invio_sdi.OptionsColumn.AllowEdit = False
        Me.xx_data_invio_sdi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_data_invio_sdi.OptionsColumn.ReadOnly = True
        Me.xx_data_invio_sdi.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_data_invio_sdi.Visible = True
        Me.xx_data_invio_sdi.VisibleIndex = 30
        '
        'xx_data_presa_carico_pa
        '
        Me.xx_data_presa_carico_pa.AppearanceCell.Options.UseBackColor = True
        Me.xx_data_presa_carico_pa.AppearanceCell.Options.UseTextOptions = True
        Me.xx_data_presa_carico_pa.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_data_presa_carico_pa.Caption = "Data presa in carico PA"
        Me.xx_data_presa_carico_pa.Enabled = False
        Me.xx_data_presa_carico_pa.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_data_presa_carico_pa.Name = "xx_data_presa_carico_pa"
        Me.xx_data_presa_carico_pa.OptionsColumn.AllowEdit = False
        Me.xx_data_presa_carico_pa.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_data_presa_carico_pa.OptionsColumn.ReadOnly = True
        Me.xx_data_presa_carico_pa.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_data_presa_carico_pa.Visible = True
        Me.xx_data_presa_carico_pa.VisibleIndex = 31
        '
        'xx_u_msg_id_pec
        '
        Me.xx_u_msg_id_pec.AppearanceCell.Options.UseBackColor = True
        Me.xx_u_msg_id_pec.AppearanceCell.Options.UseTextOptions = True
        Me.xx_u_msg_id_pec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_u_msg_id_pec.Caption = "Uniq. Msg ID PEC"
        Me.xx_u_msg_id_pec.Enabled = False
        Me.xx_u_msg_id_pec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_u_msg_id_pec.Name = "xx_u_msg_id_pec"
        Me.xx_u_msg_id_pec.OptionsColumn.AllowEdit = False
        Me.xx_u_msg_id_pec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_u_msg_id_pec.OptionsColumn.ReadOnly = True
        Me.xx_u_msg_id_pec.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_u_msg_id_pec.Visible = True
        Me.xx_u_msg_id_pec.VisibleIndex = 32
        '
        'xx_data_gen_xml
        '
        Me.xx_data_gen_xml.AppearanceCell.Options.UseBackColor = True
        Me.xx_data_gen_xml.AppearanceCell.Options.UseTextOptions = True
        Me.xx_data_gen_xml.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_data_gen_xml.Caption = "Data generaz. fatt. elettr."
        Me.xx_data_gen_xml.Enabled = False
        Me.xx_data_gen_xml.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_data_gen_xml.Name = "xx_data_gen_xml"
        Me.xx_data_gen_xml.OptionsColumn.AllowEdit = False
        Me.xx_data_gen_xml.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_data_gen_xml.OptionsColumn.ReadOnly = True
        Me.xx_data_gen_xml.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_data_gen_xml.Visible = True
        Me.xx_data_gen_xml.VisibleIndex = 33
        '
        'xx_tipo_arch
        '
        Me.xx_tipo_arch.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo_arch.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo_arch.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipo_arch.Caption = "Tipo archiviazione"
        Me.xx_tipo_arch.Enabled = False
        Me.xx_tipo_arch.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipo_arch.Name = "xx_tipo_arch"
        Me.xx_tipo_arch.OptionsColumn.AllowEdit = False
        Me.xx_tipo_arch.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipo_arch.OptionsColumn.ReadOnly = True
        Me.xx_tipo_arch.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipo_arch.Visible = True
        Me.xx_tipo_arch.VisibleIndex = 34
        '
        'hh_note_descr
        '
        Me.hh_note_descr.AppearanceCell.Options.UseBackColor = True
        Me.hh_note_descr.AppearanceCell.Options.UseTextOptions = True
        Me.hh_note_descr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_note_descr.Caption = "Note"
        Me.hh_note_descr.Enabled = True
        Me.hh_note_descr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_note_descr.Name = "hh_note_descr"
        Me.hh_note_descr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_note_descr.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_note_descr.Visible = True
        Me.hh_note_descr.VisibleIndex = 35
        '
        'xx_tipo
        '
        Me.xx_tipo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tipo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tipo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_tipo.Caption = "Tipo cliente"
        Me.xx_tipo.Enabled = False
        Me.xx_tipo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tipo.Name = "xx_tipo"
        Me.xx_tipo.OptionsColumn.AllowEdit = False
        Me.xx_tipo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.xx_tipo.OptionsColumn.ReadOnly = True
        Me.xx_tipo.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.xx_tipo.Visible = True
        Me.xx_tipo.VisibleIndex = 36
        '
        'hh_num_fatt_manuale
        '
        Me.hh_num_fatt_manuale.AppearanceCell.Options.UseBackColor = True
        Me.hh_num_fatt_manuale.AppearanceCell.Options.UseTextOptions = True
        Me.hh_num_fatt_manuale.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_num_fatt_manuale.Caption = "Numero fattura manuale"
        Me.hh_num_fatt_manuale.Enabled = False
        Me.hh_num_fatt_manuale.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_num_fatt_manuale.Name = "hh_num_fatt_manuale"
        Me.hh_num_fatt_manuale.OptionsColumn.AllowEdit = False
        Me.hh_num_fatt_manuale.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_num_fatt_manuale.OptionsColumn.ReadOnly = True
        Me.hh_num_fatt_manuale.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_num_fatt_manuale.Visible = True
        Me.hh_num_fatt_manuale.VisibleIndex = 37
        '
        'numeroregistrazione
        '
        Me.numeroregistrazione.AppearanceCell.Options.UseBackColor = True
        Me.numeroregistrazione.AppearanceCell.Options.UseTextOptions = True
        Me.numeroregistrazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.numeroregistrazione.Caption = "Numero registrazione"
        Me.numeroregistrazione.Enabled = True
        Me.numeroregistrazione.FieldName = "numeroregistrazione"
        Me.numeroregistrazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.numeroregistrazione.Name = "numeroregistrazione"
        Me.numeroregistrazione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.numeroregistrazione.Visible = True
        Me.numeroregistrazione.VisibleIndex = 38
        '
        'dataregistrazione
        '
        Me.dataregistrazione.AppearanceCell.Options.UseBackColor = True
        Me.dataregistrazione.AppearanceCell.Options.UseTextOptions = True
        Me.dataregistrazione.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.dataregistrazione.Caption = "Data Registrazione"
        Me.dataregistrazione.Enabled = True
        Me.dataregistrazione.FieldName = "dataregistrazione"
        Me.dataregistrazione.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dataregistrazione.Name = "dataregistrazione"
        Me.dataregistrazione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.dataregistrazione.Visible = True
        Me.dataregistrazione.VisibleIndex = 39
        '
        'hh_id_datigenerali
        '
        Me.hh_id_datigenerali.AppearanceCell.Options.UseBackColor = True
        Me.hh_id_datigenerali.AppearanceCell.Options.UseTextOptions = True
        Me.hh_id_datigenerali.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_id_datigenerali.Caption = "ID Business"
        Me.hh_id_datigenerali.Enabled = False
        Me.hh_id_datigenerali.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_id_datigenerali.Name = "hh_id_datigenerali"
        Me.hh_id_datigenerali.OptionsColumn.AllowEdit = False
        Me.hh_id_datigenerali.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_id_datigenerali.OptionsColumn.ReadOnly = True
        Me.hh_id_datigenerali.Visible = True
        Me.hh_id_datigenerali.VisibleIndex = 40
        '
        'hh_id_BusinessFile
        '
        Me.hh_id_BusinessFile.AppearanceCell.Options.UseBackColor = True
        Me.hh_id_BusinessFile.AppearanceCell.Options.UseTextOptions = True
        Me.hh_id_BusinessFile.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.hh_id_BusinessFile.Caption = "ID BusinessFile"
        Me.hh_id_BusinessFile.Enabled = False
        Me.hh_id_BusinessFile.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.hh_id_BusinessFile.Name = "hh_id_BusinessFile"
        Me.hh_id_BusinessFile.OptionsColumn.AllowEdit = False
        Me.hh_id_BusinessFile.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.hh_id_BusinessFile.OptionsColumn.ReadOnly = True
        Me.hh_id_BusinessFile.OptionsFilter.FilterPopupMode = DevExpress.XtraGrid.Columns.FilterPopupMode.CheckedList
        Me.hh_id_BusinessFile.Visible = True
        Me.hh_id_BusinessFile.VisibleIndex = 41
        '
        'FRMQQCOFE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(684, 511)
        Me.Controls.Add(Me.pnGriglia)
        Me.Controls.Add(Me.pnTop)
        Me.Controls.Add(Me.lblStatoAzione)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.HelpContext = ""
        Me.Name = "FRMQQCOFE"
        Me.ShowInTaskbar = True
        Me.Text = "CONSOLLE FATTURE ELETTRONICHE"
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tlbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatoInvioDocEasy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatoInvioPEC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnTop.ResumeLayout(False)
        CType(Me.gbFiltri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFiltri.ResumeLayout(False)
        CType(Me.cbTipoCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edANumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaConto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edASerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaSerie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edAnno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTipoDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edDaNumero.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnGriglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGriglia.ResumeLayout(False)
        CType(Me.grCofa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvCofa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
