namespace BusinessFile
{
    partial class FrmMenu
    {
        private System.ComponentModel.IContainer components = null;

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmMenu));
            this.radRibbonBarGroup1 = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.radButtonElement1 = new Telerik.WinControls.UI.RadButtonElement();
            this.radGalleryElement1 = new Telerik.WinControls.UI.RadGalleryElement();
            this.radGalleryItem1 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem2 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem3 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem4 = new Telerik.WinControls.UI.RadGalleryItem();
            this.radGalleryItem5 = new Telerik.WinControls.UI.RadGalleryItem();
            this.rbnTabBusFil = new Telerik.WinControls.UI.RibbonTab();
            this.pnlArancio = new Telerik.WinControls.UI.RadPanel();
            this.radRbnBarMenu = new Telerik.WinControls.UI.RadRibbonBar();
            this.radRibbonBarBackstageView1 = new Telerik.WinControls.UI.RadRibbonBarBackstageView();
            this.rbnBusinessFile = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabStrutturaArchivio = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupTabelleBase = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnTabelleBase = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAlimenta = new Telerik.WinControls.UI.RadButtonElement();
            this.btnStrumenti = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupCategorie = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnCategorie = new Telerik.WinControls.UI.RadButtonElement();
            this.btnNotifiche = new Telerik.WinControls.UI.RadButtonElement();
            this.btnMappaturaCategoriaFE_Xml = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupMetadati = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnMetadati = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabDocumenti = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupRicercaEstesa = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnRicercaBase = new Telerik.WinControls.UI.RadButtonElement();
            this.btnRicercaEstesa = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupGestione = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnIndicizzazione = new Telerik.WinControls.UI.RadButtonElement();
            this.btnFascicoli = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabStrumenti = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupCambioDittaPassword = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnCambioDitta = new Telerik.WinControls.UI.RadButtonElement();
            this.roundRectShape1 = new Telerik.WinControls.RoundRectShape(this.components);
            this.btnPassword = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupAnagrafica = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnAnagraficaDitte = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAnagraficaUtenti = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAnagraficaGruppi = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupParametri = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnGenerali = new Telerik.WinControls.UI.RadButtonElement();
            this.btnScanner = new Telerik.WinControls.UI.RadButtonElement();
            this.btnBarcode = new Telerik.WinControls.UI.RadButtonElement();
            this.btnConnessioneDB = new Telerik.WinControls.UI.RadButtonElement();
            this.btnFormFogli = new Telerik.WinControls.UI.RadButtonElement();
            this.btnParametriPersonalizzati = new Telerik.WinControls.UI.RadButtonElement();
            this.btnNavigazioneStorico = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupModuliMacchina = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnModuliMacchina = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupProtocollo = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnNumeratoriProtocollo = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupUtility = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnCancellazioneFascicoliTemp = new Telerik.WinControls.UI.RadButtonElement();
            this.btnPuliziaCartelleArchiviazione = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarOutlook = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnOutlookImpostazioni = new Telerik.WinControls.UI.RadButtonElement();
            this.btnOutlookEmailPec = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGrouGDPR = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnImpostazioniGDPR = new Telerik.WinControls.UI.RadButtonElement();
            this.btnLogGDPR = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabArchSostitutivaFirmaDigitale = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupParametriArchSost = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnParametriArchSost = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAccountMarcaTemporale = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupGestDocClassiArchSost = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnTipologieDocumento = new Telerik.WinControls.UI.RadButtonElement();
            this.btnClassiRaggruppamento = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupImprontaInformaticaArchsost = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnGestDitteImprontaInformatica = new Telerik.WinControls.UI.RadButtonElement();
            this.btnGestDelegatiConservazione = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupLottiArchSost = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnLotti = new Telerik.WinControls.UI.RadButtonElement();
            this.btnPdD = new Telerik.WinControls.UI.RadButtonElement();
            this.btnVisualizzaVerificatore = new Telerik.WinControls.UI.RadButtonElement();
            this.radRibbonBarGroup2 = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.radbtnImpostazioni = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabIntegrazioneGestionale = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupAssociazioniIntegrazioneGest = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnAssocDitte = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAssocUtenti = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAssocTabBaseTabGest = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAssociaTabBaseOggetti = new Telerik.WinControls.UI.RadButtonElement();
            this.btnAssocOggettiCategorie = new Telerik.WinControls.UI.RadButtonElement();
            this.btnNomeFascicoli = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupConnessioniGest = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnConnDBgest = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabIntegrazioneXML = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupGestioneIntXML = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnGestTipiDocumenti = new Telerik.WinControls.UI.RadButtonElement();
            this.btnGestOggetti = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnBarGroupAssocXML = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnAssOggettiCategorie = new Telerik.WinControls.UI.RadButtonElement();
            this.btnMapCategorieTagXML = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabFatturaElettronica = new Telerik.WinControls.UI.RibbonTab();
            this.radRibbonBarGroupFatturaElettronica = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnFE_DataEntry = new Telerik.WinControls.UI.RadButtonElement();
            this.btnFE_SoggEmittente = new Telerik.WinControls.UI.RadButtonElement();
            this.btnFE_GestDitteImprontaInformatica = new Telerik.WinControls.UI.RadButtonElement();
            this.btnFE_SyncPec = new Telerik.WinControls.UI.RadButtonElement();
            this.btnConsolle = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabWorkFlow = new Telerik.WinControls.UI.RibbonTab();
            this.rbnBarGroupWF_dataEntry = new Telerik.WinControls.UI.RadRibbonBarGroup();
            this.btnWF_Modelli = new Telerik.WinControls.UI.RadButtonElement();
            this.btnWF_Task = new Telerik.WinControls.UI.RadButtonElement();
            this.btnWFEmail = new Telerik.WinControls.UI.RadButtonElement();
            this.radMenuWFConsolle = new Telerik.WinControls.UI.RadButtonElement();
            this.rbnTabInfo = new Telerik.WinControls.UI.RibbonTab();
            this.rbnTabEsci = new Telerik.WinControls.UI.RibbonTab();
            this.radButtonElement2 = new Telerik.WinControls.UI.RadButtonElement();
            this.radButtonElement3 = new Telerik.WinControls.UI.RadButtonElement();
            this.ribbonTab1 = new Telerik.WinControls.UI.RibbonTab();
            this.radButtonElement4 = new Telerik.WinControls.UI.RadButtonElement();
            this.radButtonElement5 = new Telerik.WinControls.UI.RadButtonElement();
            ((System.ComponentModel.ISupportInitialize)(this.pnlArancio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRbnBarMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRibbonBarBackstageView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radRibbonBarGroup1
            // 
            this.radRibbonBarGroup1.AccessibleDescription = "oper grid";
            this.radRibbonBarGroup1.AccessibleName = "oper grid";
            this.radRibbonBarGroup1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radButtonElement1,
            this.radGalleryElement1});
            this.radRibbonBarGroup1.Margin = new System.Windows.Forms.Padding(0);
            this.radRibbonBarGroup1.MaxSize = new System.Drawing.Size(0, 0);
            this.radRibbonBarGroup1.MinSize = new System.Drawing.Size(0, 0);
            this.radRibbonBarGroup1.Name = "radRibbonBarGroup1";
            this.radRibbonBarGroup1.Text = "oper grid";
            this.radRibbonBarGroup1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radButtonElement1
            // 
            this.radButtonElement1.AccessibleDescription = "carica grid";
            this.radButtonElement1.AccessibleName = "carica grid";
            this.radButtonElement1.Class = "RibbonBarButtonElement";
            this.radButtonElement1.FlipText = false;
            this.radButtonElement1.Image = null;
            this.radButtonElement1.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radButtonElement1.Name = "radButtonElement1";
            this.radButtonElement1.Text = "carica grid";
            this.radButtonElement1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.radButtonElement1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radButtonElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryElement1
            // 
            this.radGalleryElement1.AutoSize = true;
            this.radGalleryElement1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radGalleryItem1,
            this.radGalleryItem2,
            this.radGalleryItem3,
            this.radGalleryItem4,
            this.radGalleryItem5});
            this.radGalleryElement1.MaxColumns = 2;
            this.radGalleryElement1.MaxRows = 3;
            this.radGalleryElement1.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryElement1.MinSize = new System.Drawing.Size(50, 50);
            this.radGalleryElement1.Name = "radGalleryElement1";
            this.radGalleryElement1.Padding = new System.Windows.Forms.Padding(2, 2, 0, 0);
            this.radGalleryElement1.StretchHorizontally = false;
            this.radGalleryElement1.StretchVertically = false;
            this.radGalleryElement1.Text = "";
            this.radGalleryElement1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem1
            // 
            this.radGalleryItem1.AccessibleDescription = "radGalleryItem1";
            this.radGalleryItem1.AccessibleName = "radGalleryItem1";
            this.radGalleryItem1.DescriptionText = "";
            this.radGalleryItem1.Image = null;
            this.radGalleryItem1.MaxSize = new System.Drawing.Size(100, 100);
            this.radGalleryItem1.Name = "radGalleryItem1";
            this.radGalleryItem1.StretchHorizontally = false;
            this.radGalleryItem1.StretchVertically = false;
            this.radGalleryItem1.Text = "";
            this.radGalleryItem1.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // radGalleryItem2
            // 
            this.radGalleryItem2.DescriptionText = "";
            this.radGalleryItem2.Image = null;
            this.radGalleryItem2.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem2.Name = "radGalleryItem2";
            this.radGalleryItem2.StretchHorizontally = false;
            this.radGalleryItem2.StretchVertically = false;
            this.radGalleryItem2.Text = "";
            this.radGalleryItem2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem3
            // 
            this.radGalleryItem3.DescriptionText = "";
            this.radGalleryItem3.Image = null;
            this.radGalleryItem3.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem3.Name = "radGalleryItem3";
            this.radGalleryItem3.StretchHorizontally = false;
            this.radGalleryItem3.StretchVertically = false;
            this.radGalleryItem3.Text = "";
            this.radGalleryItem3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem4
            // 
            this.radGalleryItem4.DescriptionText = "";
            this.radGalleryItem4.Image = null;
            this.radGalleryItem4.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem4.Name = "radGalleryItem4";
            this.radGalleryItem4.StretchHorizontally = false;
            this.radGalleryItem4.StretchVertically = false;
            this.radGalleryItem4.Text = "";
            this.radGalleryItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radGalleryItem5
            // 
            this.radGalleryItem5.DescriptionText = "";
            this.radGalleryItem5.Image = null;
            this.radGalleryItem5.MaxSize = new System.Drawing.Size(50, 50);
            this.radGalleryItem5.Name = "radGalleryItem5";
            this.radGalleryItem5.StretchHorizontally = false;
            this.radGalleryItem5.StretchVertically = false;
            this.radGalleryItem5.Text = "";
            this.radGalleryItem5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnTabBusFil
            // 
            this.rbnTabBusFil.AutoEllipsis = false;
            this.rbnTabBusFil.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.FitToAvailableSize;
            this.rbnTabBusFil.BackgroundImage = null;
            this.rbnTabBusFil.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnTabBusFil.Class = "RibbonTab";
            this.rbnTabBusFil.Image = null;
            this.rbnTabBusFil.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rbnTabBusFil.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnTabBusFil.IsSelected = true;
            this.rbnTabBusFil.MinSize = new System.Drawing.Size(150, 8);
            this.rbnTabBusFil.Name = "rbnTabBusFil";
            this.rbnTabBusFil.Text = "";
            this.rbnTabBusFil.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // pnlArancio
            // 
            this.pnlArancio.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(221)))), ((int)(((byte)(99)))), ((int)(((byte)(26)))));
            this.pnlArancio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.pnlArancio.Dock = System.Windows.Forms.DockStyle.Top;
            this.pnlArancio.Location = new System.Drawing.Point(0, 76);
            this.pnlArancio.Name = "pnlArancio";
            this.pnlArancio.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 76, 200, 100);
            this.pnlArancio.Size = new System.Drawing.Size(1220, 5);
            this.pnlArancio.TabIndex = 3;
            this.pnlArancio.ThemeName = "ThemeBF";
            // 
            // radRbnBarMenu
            // 
            this.radRbnBarMenu.AccessibleRole = System.Windows.Forms.AccessibleRole.None;
            this.radRbnBarMenu.AutoSize = true;
            this.radRbnBarMenu.BackColor = System.Drawing.Color.Black;
            this.radRbnBarMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.radRbnBarMenu.BackstageControl = this.radRibbonBarBackstageView1;
            this.radRbnBarMenu.CommandTabs.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBusinessFile,
            this.rbnTabStrutturaArchivio,
            this.rbnTabDocumenti,
            this.rbnTabStrumenti,
            this.rbnTabArchSostitutivaFirmaDigitale,
            this.rbnTabIntegrazioneGestionale,
            this.rbnTabIntegrazioneXML,
            this.rbnTabFatturaElettronica,
            this.rbnTabWorkFlow,
            this.rbnTabInfo,
            this.rbnTabEsci});
            this.radRbnBarMenu.ExitButton.AccessibleDescription = "Exit";
            this.radRbnBarMenu.ExitButton.AccessibleName = "Exit";
            this.radRbnBarMenu.ExitButton.ButtonElement.AccessibleDescription = "Exit";
            this.radRbnBarMenu.ExitButton.ButtonElement.AccessibleName = "Exit";
            this.radRbnBarMenu.ExitButton.Class = "";
            this.radRbnBarMenu.ExitButton.Text = "Exit";
            this.radRbnBarMenu.ExitButton.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.radRbnBarMenu.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radRbnBarMenu.ForeColor = System.Drawing.Color.Silver;
            this.radRbnBarMenu.Location = new System.Drawing.Point(0, 0);
            this.radRbnBarMenu.Margin = new System.Windows.Forms.Padding(1);
            this.radRbnBarMenu.Name = "radRbnBarMenu";
            this.radRbnBarMenu.OptionsButton.AccessibleDescription = "Options";
            this.radRbnBarMenu.OptionsButton.AccessibleName = "Options";
            this.radRbnBarMenu.OptionsButton.ButtonElement.AccessibleDescription = "Options";
            this.radRbnBarMenu.OptionsButton.ButtonElement.AccessibleName = "Options";
            this.radRbnBarMenu.OptionsButton.Class = "";
            this.radRbnBarMenu.OptionsButton.Text = "Options";
            this.radRbnBarMenu.RootElement.AutoSizeMode = Telerik.WinControls.RadAutoSizeMode.WrapAroundChildren;
            this.radRbnBarMenu.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 400, 108);
            this.radRbnBarMenu.RootElement.StretchVertically = true;
            this.radRbnBarMenu.ShowExpandButton = false;
            this.radRbnBarMenu.Size = new System.Drawing.Size(1220, 76);
            this.radRbnBarMenu.StartButtonImage = null;
            this.radRbnBarMenu.StartMenuWidth = -1;
            this.radRbnBarMenu.TabIndex = 1;
            this.radRbnBarMenu.Text = "Business File";
            this.radRbnBarMenu.UseCompatibleTextRendering = false;
            this.radRbnBarMenu.GetChildAt(0).Text = "Business File";
            ((Telerik.WinControls.UI.RadToggleButtonElement)(this.radRbnBarMenu.GetChildAt(0).GetChildAt(8))).ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off;
            this.radRbnBarMenu.GetChildAt(0).GetChildAt(8).Enabled = true;
            this.radRbnBarMenu.GetChildAt(0).GetChildAt(8).ShouldPaint = false;
            this.radRbnBarMenu.GetChildAt(0).GetChildAt(8).Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // radRibbonBarBackstageView1
            // 
            this.radRibbonBarBackstageView1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.radRibbonBarBackstageView1.BackColor = System.Drawing.SystemColors.ActiveBorder;
            this.radRibbonBarBackstageView1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.radRibbonBarBackstageView1.Enabled = false;
            this.radRibbonBarBackstageView1.EnableKeyMap = true;
            this.radRibbonBarBackstageView1.Location = new System.Drawing.Point(83, 73);
            this.radRibbonBarBackstageView1.Name = "radRibbonBarBackstageView1";
            this.radRibbonBarBackstageView1.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.radRibbonBarBackstageView1.RootElement.Enabled = false;
            this.radRibbonBarBackstageView1.RootElement.StretchHorizontally = false;
            this.radRibbonBarBackstageView1.RootElement.StretchVertically = false;
            this.radRibbonBarBackstageView1.SelectedItem = null;
            this.radRibbonBarBackstageView1.Size = new System.Drawing.Size(1055, 513);
            this.radRibbonBarBackstageView1.TabIndex = 2;
            // 
            // rbnBusinessFile
            // 
            this.rbnBusinessFile.AutoFlipMargin = true;
            this.rbnBusinessFile.AutoSize = true;
            this.rbnBusinessFile.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnBusinessFile.BackgroundImage")));
            this.rbnBusinessFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnBusinessFile.CanFocus = false;
            this.rbnBusinessFile.Class = "RibbonTab";
            this.rbnBusinessFile.ClipText = true;
            this.rbnBusinessFile.Image = ((System.Drawing.Image)(resources.GetObject("rbnBusinessFile.Image")));
            this.rbnBusinessFile.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rbnBusinessFile.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.rbnBusinessFile.IsSelected = false;
            this.rbnBusinessFile.MinSize = new System.Drawing.Size(143, 0);
            this.rbnBusinessFile.Name = "rbnBusinessFile";
            this.rbnBusinessFile.Padding = new System.Windows.Forms.Padding(10, 5, 10, 4);
            this.rbnBusinessFile.Text = "";
            this.rbnBusinessFile.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // rbnTabStrutturaArchivio
            // 
            this.rbnTabStrutturaArchivio.AccessibleDescription = "Struttura Archivio";
            this.rbnTabStrutturaArchivio.AccessibleName = "Struttura Archivio";
            this.rbnTabStrutturaArchivio.AutoSize = true;
            this.rbnTabStrutturaArchivio.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabStrutturaArchivio.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabStrutturaArchivio.Class = "RibbonTab";
            this.rbnTabStrutturaArchivio.Font = new System.Drawing.Font("Arial", 9.75F, System.Drawing.FontStyle.Bold);
            this.rbnTabStrutturaArchivio.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabStrutturaArchivio.HorizontalLineColor = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.Image = global::BusinessFile.Properties.Resources.StrutturaArchivio;
            this.rbnTabStrutturaArchivio.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rbnTabStrutturaArchivio.ImageLayout = System.Windows.Forms.ImageLayout.None;
            this.rbnTabStrutturaArchivio.ImageTransparentColor = System.Drawing.Color.FromArgb(((int)(((byte)(170)))), ((int)(((byte)(170)))), ((int)(((byte)(170)))));
            this.rbnTabStrutturaArchivio.IsSelected = false;
            this.rbnTabStrutturaArchivio.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupTabelleBase,
            this.rbnBarGroupCategorie,
            this.rbnBarGroupMetadati});
            this.rbnTabStrutturaArchivio.LeftShadowInnerColor1 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.LeftShadowInnerColor2 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.LeftShadowOuterColor1 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.LeftShadowOuterColor2 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.MaxSize = new System.Drawing.Size(0, 0);
            this.rbnTabStrutturaArchivio.Name = "rbnTabStrutturaArchivio";
            this.rbnTabStrutturaArchivio.RightShadowInnerColor1 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.RightShadowInnerColor2 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.RightShadowOuterColor1 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.RightShadowOuterColor2 = System.Drawing.Color.Gray;
            this.rbnTabStrutturaArchivio.Text = "Struttura  Archivio";
            this.rbnTabStrutturaArchivio.ToolTipText = "Struttura Archivio";
            this.rbnTabStrutturaArchivio.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabStrutturaArchivio.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabStrutturaArchivio_MouseDown);
            // 
            // rbnBarGroupTabelleBase
            // 
            this.rbnBarGroupTabelleBase.AccessibleDescription = "Tabelle di Base";
            this.rbnBarGroupTabelleBase.AccessibleName = "Tabelle di Base";
            this.rbnBarGroupTabelleBase.BackColor = System.Drawing.Color.Transparent;
            this.rbnBarGroupTabelleBase.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTabelleBase,
            this.btnAlimenta,
            this.btnStrumenti});
            this.rbnBarGroupTabelleBase.MaxSize = new System.Drawing.Size(0, 0);
            this.rbnBarGroupTabelleBase.MinSize = new System.Drawing.Size(0, 0);
            this.rbnBarGroupTabelleBase.Name = "rbnBarGroupTabelleBase";
            this.rbnBarGroupTabelleBase.Text = "Tabelle di Base";
            this.rbnBarGroupTabelleBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnTabelleBase
            // 
            this.btnTabelleBase.AccessibleDescription = "Gestione";
            this.btnTabelleBase.AccessibleName = "Gestione";
            this.btnTabelleBase.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.btnTabelleBase.Class = "RibbonBarButtonElement";
            this.btnTabelleBase.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnTabelleBase.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(221)))), ((int)(((byte)(221)))), ((int)(((byte)(221)))));
            this.btnTabelleBase.Image = global::BusinessFile.Properties.Resources.Gestione_01;
            this.btnTabelleBase.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnTabelleBase.Name = "btnTabelleBase";
            this.btnTabelleBase.Text = "Gestione";
            this.btnTabelleBase.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnTabelleBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnTabelleBase.Click += new System.EventHandler(this.RadBtnTabelleBase_Click);
            // 
            // btnAlimenta
            // 
            this.btnAlimenta.AccessibleDescription = "Alimenta";
            this.btnAlimenta.AccessibleName = "Alimenta";
            this.btnAlimenta.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.btnAlimenta.Class = "RibbonBarButtonElement";
            this.btnAlimenta.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(238)))), ((int)(((byte)(238)))), ((int)(((byte)(238)))));
            this.btnAlimenta.Image = global::BusinessFile.Properties.Resources.Alimenta_011;
            this.btnAlimenta.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAlimenta.Name = "btnAlimenta";
            this.btnAlimenta.Text = "Alimenta";
            this.btnAlimenta.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAlimenta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAlimenta.Click += new System.EventHandler(this.RadBtnAlimenta_Click);
            // 
            // btnStrumenti
            // 
            this.btnStrumenti.AccessibleDescription = "Strumenti";
            this.btnStrumenti.AccessibleName = "Strumenti";
            this.btnStrumenti.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(101)))), ((int)(((byte)(101)))), ((int)(((byte)(101)))));
            this.btnStrumenti.Class = "RibbonBarButtonElement";
            this.btnStrumenti.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(238)))), ((int)(((byte)(238)))), ((int)(((byte)(238)))));
            this.btnStrumenti.Image = global::BusinessFile.Properties.Resources.Strumenti_02;
            this.btnStrumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnStrumenti.Name = "btnStrumenti";
            this.btnStrumenti.Text = "Strumenti";
            this.btnStrumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnStrumenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnStrumenti.Click += new System.EventHandler(this.btnStrumenti_Click);
            // 
            // rbnBarGroupCategorie
            // 
            this.rbnBarGroupCategorie.AccessibleDescription = "Categorie";
            this.rbnBarGroupCategorie.AccessibleName = "Categorie";
            this.rbnBarGroupCategorie.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.rbnBarGroupCategorie.ForeColor = System.Drawing.Color.Black;
            this.rbnBarGroupCategorie.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCategorie,
            this.btnNotifiche,
            this.btnMappaturaCategoriaFE_Xml});
            this.rbnBarGroupCategorie.Name = "rbnBarGroupCategorie";
            this.rbnBarGroupCategorie.Text = "Categorie";
            this.rbnBarGroupCategorie.UseSystemSkin = Telerik.WinControls.UseSystemSkinMode.Inherit;
            this.rbnBarGroupCategorie.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnCategorie
            // 
            this.btnCategorie.AccessibleDescription = "Categorie";
            this.btnCategorie.AccessibleName = "Categorie";
            this.btnCategorie.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(101)))), ((int)(((byte)(101)))), ((int)(((byte)(101)))));
            this.btnCategorie.Class = "RibbonBarButtonElement";
            this.btnCategorie.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnCategorie.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(238)))), ((int)(((byte)(238)))), ((int)(((byte)(238)))));
            this.btnCategorie.Image = global::BusinessFile.Properties.Resources.CategorieDocumenti;
            this.btnCategorie.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCategorie.Name = "btnCategorie";
            this.btnCategorie.Text = "Gestione";
            this.btnCategorie.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnCategorie.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCategorie.Click += new System.EventHandler(this.btnCategorie_Click);
            // 
            // btnNotifiche
            // 
            this.btnNotifiche.AccessibleDescription = "Notifiche";
            this.btnNotifiche.AccessibleName = "Notifiche";
            this.btnNotifiche.BackColor = System.Drawing.Color.Transparent;
            this.btnNotifiche.Class = "RibbonBarButtonElement";
            this.btnNotifiche.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnNotifiche.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(238)))), ((int)(((byte)(238)))), ((int)(((byte)(238)))));
            this.btnNotifiche.Image = ((System.Drawing.Image)(resources.GetObject("btnNotifiche.Image")));
            this.btnNotifiche.Name = "btnNotifiche";
            this.btnNotifiche.Text = "Notifiche";
            this.btnNotifiche.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnNotifiche.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNotifiche.Click += new System.EventHandler(this.btnNotifiche_Click);
            // 
            // btnMappaturaCategoriaFE_Xml
            // 
            this.btnMappaturaCategoriaFE_Xml.AccessibleDescription = "Mappatura Categoria FE_Xml";
            this.btnMappaturaCategoriaFE_Xml.AccessibleName = "btnMappaturaCategoriaFE_Xml";
            this.btnMappaturaCategoriaFE_Xml.Class = "RibbonBarButtonElement";
            this.btnMappaturaCategoriaFE_Xml.Image = global::BusinessFile.Properties.Resources.Strumenti;
            this.btnMappaturaCategoriaFE_Xml.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnMappaturaCategoriaFE_Xml.Name = "btnMappaturaCategoriaFE_Xml";
            this.btnMappaturaCategoriaFE_Xml.Text = "Mappatura Xml";
            this.btnMappaturaCategoriaFE_Xml.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnMappaturaCategoriaFE_Xml.ToolTipText = "Mappatura Categoria FE_Xml";
            this.btnMappaturaCategoriaFE_Xml.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnMappaturaCategoriaFE_Xml.Click += new System.EventHandler(this.btnMappaturaCategoria_Click);
            // 
            // rbnBarGroupMetadati
            // 
            this.rbnBarGroupMetadati.AccessibleDescription = "Metadati";
            this.rbnBarGroupMetadati.AccessibleName = "Metadati";
            this.rbnBarGroupMetadati.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnMetadati});
            this.rbnBarGroupMetadati.Name = "rbnBarGroupMetadati";
            this.rbnBarGroupMetadati.Text = "Metadati";
            this.rbnBarGroupMetadati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnMetadati
            // 
            this.btnMetadati.AccessibleDescription = "Gestione";
            this.btnMetadati.AccessibleName = "Gestione";
            this.btnMetadati.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(101)))), ((int)(((byte)(101)))), ((int)(((byte)(101)))));
            this.btnMetadati.Class = "RibbonBarButtonElement";
            this.btnMetadati.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(238)))), ((int)(((byte)(238)))), ((int)(((byte)(238)))));
            this.btnMetadati.Image = global::BusinessFile.Properties.Resources.Metadati;
            this.btnMetadati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnMetadati.Name = "btnMetadati";
            this.btnMetadati.Text = "Gestione";
            this.btnMetadati.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnMetadati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnMetadati.Click += new System.EventHandler(this.RadBtnMetadati_Click);
            // 
            // rbnTabDocumenti
            // 
            this.rbnTabDocumenti.AccessibleDescription = "Documenti";
            this.rbnTabDocumenti.AccessibleName = "Documenti";
            this.rbnTabDocumenti.AutoSize = true;
            this.rbnTabDocumenti.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabDocumenti.BackgroundImage")));
            this.rbnTabDocumenti.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabDocumenti.Class = "RibbonTab";
            this.rbnTabDocumenti.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabDocumenti.Image = global::BusinessFile.Properties.Resources.Documenti;
            this.rbnTabDocumenti.IsSelected = false;
            this.rbnTabDocumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupRicercaEstesa,
            this.rbnBarGroupGestione});
            this.rbnTabDocumenti.Name = "rbnTabDocumenti";
            this.rbnTabDocumenti.Text = "Documenti";
            this.rbnTabDocumenti.ToolTipText = "Documenti";
            this.rbnTabDocumenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabDocumenti.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabDocumenti_MouseDown);
            // 
            // rbnBarGroupRicercaEstesa
            // 
            this.rbnBarGroupRicercaEstesa.AccessibleDescription = "Ricerca";
            this.rbnBarGroupRicercaEstesa.AccessibleName = "Ricerca";
            this.rbnBarGroupRicercaEstesa.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnRicercaBase,
            this.btnRicercaEstesa});
            this.rbnBarGroupRicercaEstesa.Name = "rbnBarGroupRicercaEstesa";
            this.rbnBarGroupRicercaEstesa.Text = "Ricerca";
            this.rbnBarGroupRicercaEstesa.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRicercaBase
            // 
            this.btnRicercaBase.AccessibleDescription = "BASE";
            this.btnRicercaBase.AccessibleName = "BASE";
            this.btnRicercaBase.BackColor = System.Drawing.Color.Transparent;
            this.btnRicercaBase.Class = "RibbonBarButtonElement";
            this.btnRicercaBase.Image = global::BusinessFile.Properties.Resources.RicercaBase;
            this.btnRicercaBase.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRicercaBase.MinSize = new System.Drawing.Size(70, 0);
            this.btnRicercaBase.Name = "btnRicercaBase";
            this.btnRicercaBase.Text = "Base";
            this.btnRicercaBase.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRicercaBase.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnRicercaBase.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRicercaBase.Click += new System.EventHandler(this.RbnBtnRicercaBase_Click);
            // 
            // btnRicercaEstesa
            // 
            this.btnRicercaEstesa.AccessibleDescription = "RicercaEstesa";
            this.btnRicercaEstesa.AccessibleName = "RicercaEstesa";
            this.btnRicercaEstesa.Class = "RibbonBarButtonElement";
            this.btnRicercaEstesa.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.btnRicercaEstesa.Image = global::BusinessFile.Properties.Resources.RicercaEstesa;
            this.btnRicercaEstesa.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRicercaEstesa.MinSize = new System.Drawing.Size(70, 0);
            this.btnRicercaEstesa.Name = "btnRicercaEstesa";
            this.btnRicercaEstesa.Text = "Estesa";
            this.btnRicercaEstesa.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnRicercaEstesa.ToolTipText = "Ricerca estesa";
            this.btnRicercaEstesa.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRicercaEstesa.Click += new System.EventHandler(this.btnRicercaEstesa_Click_1);
            // 
            // rbnBarGroupGestione
            // 
            this.rbnBarGroupGestione.AccessibleDescription = "Gestione";
            this.rbnBarGroupGestione.AccessibleName = "Gestione";
            this.rbnBarGroupGestione.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(236)))), ((int)(((byte)(40)))), ((int)(((byte)(40)))));
            this.rbnBarGroupGestione.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnIndicizzazione,
            this.btnFascicoli});
            this.rbnBarGroupGestione.Name = "rbnBarGroupGestione";
            this.rbnBarGroupGestione.Text = "Gestione";
            this.rbnBarGroupGestione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnIndicizzazione
            // 
            this.btnIndicizzazione.AccessibleDescription = "INDICIZZAZIONE";
            this.btnIndicizzazione.AccessibleName = "INDICIZZAZIONE";
            this.btnIndicizzazione.Class = "RibbonBarButtonElement";
            this.btnIndicizzazione.Image = global::BusinessFile.Properties.Resources.GestioneIndicizzazione;
            this.btnIndicizzazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnIndicizzazione.MinSize = new System.Drawing.Size(70, 0);
            this.btnIndicizzazione.Name = "btnIndicizzazione";
            this.btnIndicizzazione.Text = "Indicizzazione";
            this.btnIndicizzazione.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnIndicizzazione.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnIndicizzazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnIndicizzazione.Click += new System.EventHandler(this.RbnBtnIndicizzazione_Click);
            // 
            // btnFascicoli
            // 
            this.btnFascicoli.AccessibleDescription = "FASCICOLI";
            this.btnFascicoli.AccessibleName = "FASCICOLI";
            this.btnFascicoli.Class = "RibbonBarButtonElement";
            this.btnFascicoli.Image = global::BusinessFile.Properties.Resources.GestioneFascicoli;
            this.btnFascicoli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFascicoli.MinSize = new System.Drawing.Size(70, 0);
            this.btnFascicoli.Name = "btnFascicoli";
            this.btnFascicoli.Text = "Fascicoli";
            this.btnFascicoli.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFascicoli.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFascicoli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFascicoli.Click += new System.EventHandler(this.btnFascicoli_Click);
            // 
            // rbnTabStrumenti
            // 
            this.rbnTabStrumenti.AccessibleDescription = "Strumenti";
            this.rbnTabStrumenti.AccessibleName = "Strumenti";
            this.rbnTabStrumenti.AutoSize = true;
            this.rbnTabStrumenti.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabStrumenti.BackgroundImage")));
            this.rbnTabStrumenti.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabStrumenti.Class = "RibbonTab";
            this.rbnTabStrumenti.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabStrumenti.Image = global::BusinessFile.Properties.Resources.Strumenti;
            this.rbnTabStrumenti.IsSelected = false;
            this.rbnTabStrumenti.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupCambioDittaPassword,
            this.rbnBarGroupAnagrafica,
            this.rbnBarGroupParametri,
            this.rbnBarGroupModuliMacchina,
            this.rbnBarGroupProtocollo,
            this.rbnBarGroupUtility,
            this.rbnBarOutlook,
            this.rbnBarGrouGDPR});
            this.rbnTabStrumenti.Name = "rbnTabStrumenti";
            this.rbnTabStrumenti.Text = "Strumenti";
            this.rbnTabStrumenti.ToolTipText = "Strumenti";
            this.rbnTabStrumenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabStrumenti.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabStrumenti_MouseDown);
            // 
            // rbnBarGroupCambioDittaPassword
            // 
            this.rbnBarGroupCambioDittaPassword.AccessibleDescription = "CAMBIO";
            this.rbnBarGroupCambioDittaPassword.AccessibleName = "CAMBIO";
            this.rbnBarGroupCambioDittaPassword.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCambioDitta,
            this.btnPassword});
            this.rbnBarGroupCambioDittaPassword.Name = "rbnBarGroupCambioDittaPassword";
            this.rbnBarGroupCambioDittaPassword.Text = "Cambio";
            this.rbnBarGroupCambioDittaPassword.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnCambioDitta
            // 
            this.btnCambioDitta.AccessibleDescription = "DITTA";
            this.btnCambioDitta.AccessibleName = "DITTA";
            this.btnCambioDitta.Class = "RibbonBarButtonElement";
            this.btnCambioDitta.Image = global::BusinessFile.Properties.Resources.CambioDitta;
            this.btnCambioDitta.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCambioDitta.MaxSize = new System.Drawing.Size(0, 0);
            this.btnCambioDitta.Name = "btnCambioDitta";
            this.btnCambioDitta.Shape = this.roundRectShape1;
            this.btnCambioDitta.StretchHorizontally = true;
            this.btnCambioDitta.StretchVertically = true;
            this.btnCambioDitta.Text = "Ditta";
            this.btnCambioDitta.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnCambioDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCambioDitta.Click += new System.EventHandler(this.btnCambioDitta_Click);
            // 
            // btnPassword
            // 
            this.btnPassword.AccessibleDescription = "PASSWORD";
            this.btnPassword.AccessibleName = "PASSWORD";
            this.btnPassword.Class = "RibbonBarButtonElement";
            this.btnPassword.Image = global::BusinessFile.Properties.Resources.CambioPassword;
            this.btnPassword.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPassword.Name = "btnPassword";
            this.btnPassword.Text = "Password";
            this.btnPassword.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnPassword.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPassword.Click += new System.EventHandler(this.btnPassword_Click);
            // 
            // rbnBarGroupAnagrafica
            // 
            this.rbnBarGroupAnagrafica.AccessibleDescription = "ANAGRAFICA";
            this.rbnBarGroupAnagrafica.AccessibleName = "ANAGRAFICA";
            this.rbnBarGroupAnagrafica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAnagraficaDitte,
            this.btnAnagraficaUtenti,
            this.btnAnagraficaGruppi});
            this.rbnBarGroupAnagrafica.Name = "rbnBarGroupAnagrafica";
            this.rbnBarGroupAnagrafica.Text = "Anagrafica";
            this.rbnBarGroupAnagrafica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAnagraficaDitte
            // 
            this.btnAnagraficaDitte.AccessibleDescription = "DITTE";
            this.btnAnagraficaDitte.AccessibleName = "DITTE";
            this.btnAnagraficaDitte.Class = "RibbonBarButtonElement";
            this.btnAnagraficaDitte.Image = global::BusinessFile.Properties.Resources.AnagraficaDitte;
            this.btnAnagraficaDitte.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnagraficaDitte.Name = "btnAnagraficaDitte";
            this.btnAnagraficaDitte.Text = "Ditte";
            this.btnAnagraficaDitte.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAnagraficaDitte.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnagraficaDitte.Click += new System.EventHandler(this.btnAnagraficaDitte_Click);
            // 
            // btnAnagraficaUtenti
            // 
            this.btnAnagraficaUtenti.AccessibleDescription = "UTENTI";
            this.btnAnagraficaUtenti.AccessibleName = "UTENTI";
            this.btnAnagraficaUtenti.Class = "RibbonBarButtonElement";
            this.btnAnagraficaUtenti.Image = global::BusinessFile.Properties.Resources.AnagraficaUtenti;
            this.btnAnagraficaUtenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnagraficaUtenti.Name = "btnAnagraficaUtenti";
            this.btnAnagraficaUtenti.Text = "Utenti";
            this.btnAnagraficaUtenti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAnagraficaUtenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnagraficaUtenti.Click += new System.EventHandler(this.btnAnagraficaUtenti_Click);
            // 
            // btnAnagraficaGruppi
            // 
            this.btnAnagraficaGruppi.AccessibleDescription = "GRUPPI";
            this.btnAnagraficaGruppi.AccessibleName = "GRUPPI";
            this.btnAnagraficaGruppi.Class = "RibbonBarButtonElement";
            this.btnAnagraficaGruppi.Image = global::BusinessFile.Properties.Resources.AnagraficaGruppi;
            this.btnAnagraficaGruppi.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAnagraficaGruppi.Name = "btnAnagraficaGruppi";
            this.btnAnagraficaGruppi.Text = "Gruppi";
            this.btnAnagraficaGruppi.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAnagraficaGruppi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnagraficaGruppi.Click += new System.EventHandler(this.btnAnagraficaGruppi_Click);
            // 
            // rbnBarGroupParametri
            // 
            this.rbnBarGroupParametri.AccessibleDescription = "PARAMETRI";
            this.rbnBarGroupParametri.AccessibleName = "PARAMETRI";
            this.rbnBarGroupParametri.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnGenerali,
            this.btnScanner,
            this.btnBarcode,
            this.btnConnessioneDB,
            this.btnFormFogli,
            this.btnParametriPersonalizzati,
            this.btnNavigazioneStorico});
            this.rbnBarGroupParametri.Name = "rbnBarGroupParametri";
            this.rbnBarGroupParametri.Text = "Parametri";
            this.rbnBarGroupParametri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnGenerali
            // 
            this.btnGenerali.AccessibleDescription = "GENERALI";
            this.btnGenerali.AccessibleName = "GENERALI";
            this.btnGenerali.Class = "RibbonBarButtonElement";
            this.btnGenerali.Image = global::BusinessFile.Properties.Resources.ParametriGenerali;
            this.btnGenerali.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGenerali.Name = "btnGenerali";
            this.btnGenerali.Text = "Generali";
            this.btnGenerali.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnGenerali.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGenerali.Click += new System.EventHandler(this.btnGenerali_Click);
            // 
            // btnScanner
            // 
            this.btnScanner.AccessibleDescription = "SCANNER";
            this.btnScanner.AccessibleName = "SCANNER";
            this.btnScanner.Class = "RibbonBarButtonElement";
            this.btnScanner.Image = global::BusinessFile.Properties.Resources.ParametriScanner;
            this.btnScanner.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnScanner.Name = "btnScanner";
            this.btnScanner.Text = "Scanner";
            this.btnScanner.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnScanner.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnScanner.Click += new System.EventHandler(this.btnScanner_Click);
            // 
            // btnBarcode
            // 
            this.btnBarcode.AccessibleDescription = "BARCODE";
            this.btnBarcode.AccessibleName = "BARCODE";
            this.btnBarcode.Class = "RibbonBarButtonElement";
            this.btnBarcode.Image = global::BusinessFile.Properties.Resources.ParametriBarcode;
            this.btnBarcode.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnBarcode.Name = "btnBarcode";
            this.btnBarcode.Text = "Barcode";
            this.btnBarcode.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnBarcode.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnBarcode.Click += new System.EventHandler(this.btnBarcode_Click);
            // 
            // btnConnessioneDB
            // 
            this.btnConnessioneDB.AccessibleDescription = "CONN DB";
            this.btnConnessioneDB.AccessibleName = "CONN DB";
            this.btnConnessioneDB.Class = "RibbonBarButtonElement";
            this.btnConnessioneDB.Image = global::BusinessFile.Properties.Resources.ParametriConnessioneDB;
            this.btnConnessioneDB.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnConnessioneDB.Name = "btnConnessioneDB";
            this.btnConnessioneDB.Text = "Conn. DB";
            this.btnConnessioneDB.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnConnessioneDB.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnConnessioneDB.Click += new System.EventHandler(this.btnConnessioneDB_Click);
            // 
            // btnFormFogli
            // 
            this.btnFormFogli.AccessibleDescription = "Formato Fogli";
            this.btnFormFogli.AccessibleName = "Formato Fogli";
            this.btnFormFogli.Class = "RibbonBarButtonElement";
            this.btnFormFogli.Image = global::BusinessFile.Properties.Resources.ParametriFormatoFogli;
            this.btnFormFogli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFormFogli.Name = "btnFormFogli";
            this.btnFormFogli.Text = "Formato Fogli";
            this.btnFormFogli.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFormFogli.ToolTipText = "Formato Fogli";
            this.btnFormFogli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFormFogli.Click += new System.EventHandler(this.btnFormFogli_Click);
            // 
            // btnParametriPersonalizzati
            // 
            this.btnParametriPersonalizzati.AccessibleDescription = "Parametri Personalizzati";
            this.btnParametriPersonalizzati.AccessibleName = "Parametri Personalizzati";
            this.btnParametriPersonalizzati.Class = "RibbonBarButtonElement";
            this.btnParametriPersonalizzati.Image = global::BusinessFile.Properties.Resources.ParametriFormatoFogli;
            this.btnParametriPersonalizzati.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnParametriPersonalizzati.Name = "btnParametriPersonalizzati";
            this.btnParametriPersonalizzati.Text = "Personalizzati";
            this.btnParametriPersonalizzati.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnParametriPersonalizzati.ToolTipText = "Parametri personalizzati";
            this.btnParametriPersonalizzati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnParametriPersonalizzati.Click += new System.EventHandler(this.btnParametriPersonalizzati_Click);
            // 
            // btnNavigazioneStorico
            // 
            this.btnNavigazioneStorico.AccessibleDescription = "Navigazione Storico";
            this.btnNavigazioneStorico.AccessibleName = "Navigazione Storico";
            this.btnNavigazioneStorico.Class = "RibbonBarButtonElement";
            this.btnNavigazioneStorico.Image = ((System.Drawing.Image)(resources.GetObject("btnNavigazioneStorico.Image")));
            this.btnNavigazioneStorico.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNavigazioneStorico.Name = "btnNavigazioneStorico";
            this.btnNavigazioneStorico.Text = "Navigazione Storico";
            this.btnNavigazioneStorico.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnNavigazioneStorico.ToolTipText = "Navigazione Storico";
            this.btnNavigazioneStorico.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            this.btnNavigazioneStorico.Click += new System.EventHandler(this.btnNavigazioneStorico_Click);
            // 
            // rbnBarGroupModuliMacchina
            // 
            this.rbnBarGroupModuliMacchina.AccessibleDescription = "MODULI MACCHINA";
            this.rbnBarGroupModuliMacchina.AccessibleName = "MODULI MACCHINA";
            this.rbnBarGroupModuliMacchina.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnModuliMacchina});
            this.rbnBarGroupModuliMacchina.Name = "rbnBarGroupModuliMacchina";
            this.rbnBarGroupModuliMacchina.Text = "Moduli";
            this.rbnBarGroupModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnModuliMacchina
            // 
            this.btnModuliMacchina.AccessibleDescription = "MOD. MACCHINA";
            this.btnModuliMacchina.AccessibleName = "MOD. MACCHINA";
            this.btnModuliMacchina.Class = "RibbonBarButtonElement";
            this.btnModuliMacchina.Image = global::BusinessFile.Properties.Resources.ModuliMacchina;
            this.btnModuliMacchina.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnModuliMacchina.Name = "btnModuliMacchina";
            this.btnModuliMacchina.Text = "Macchina";
            this.btnModuliMacchina.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnModuliMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnModuliMacchina.Click += new System.EventHandler(this.btnModuliMacchina_Click);
            // 
            // rbnBarGroupProtocollo
            // 
            this.rbnBarGroupProtocollo.AccessibleDescription = "PROTOCOLLO";
            this.rbnBarGroupProtocollo.AccessibleName = "MODULI MACCHINA";
            this.rbnBarGroupProtocollo.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNumeratoriProtocollo});
            this.rbnBarGroupProtocollo.Name = "rbnBarGroupProtocollo";
            this.rbnBarGroupProtocollo.Text = "Protocollo";
            this.rbnBarGroupProtocollo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnNumeratoriProtocollo
            // 
            this.btnNumeratoriProtocollo.AccessibleDescription = "Numeratori protocollo";
            this.btnNumeratoriProtocollo.AccessibleName = "Numeratori protocollo";
            this.btnNumeratoriProtocollo.Class = "btnNumeratoriProtocollo";
            this.btnNumeratoriProtocollo.Image = global::BusinessFile.Properties.Resources.ModuliMacchina;
            this.btnNumeratoriProtocollo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNumeratoriProtocollo.Name = "btnNumeratoriProtocollo";
            this.btnNumeratoriProtocollo.Text = "Numeratori";
            this.btnNumeratoriProtocollo.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnNumeratoriProtocollo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNumeratoriProtocollo.Click += new System.EventHandler(this.btnNumeratoriProtocollo_Click);
            // 
            // rbnBarGroupUtility
            // 
            this.rbnBarGroupUtility.AccessibleDescription = "UTILITY";
            this.rbnBarGroupUtility.AccessibleName = "UTILITY";
            this.rbnBarGroupUtility.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnCancellazioneFascicoliTemp,
            this.btnPuliziaCartelleArchiviazione});
            this.rbnBarGroupUtility.Name = "rbnBarGroupUtility";
            this.rbnBarGroupUtility.Text = "Utility";
            this.rbnBarGroupUtility.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnCancellazioneFascicoliTemp
            // 
            this.btnCancellazioneFascicoliTemp.AccessibleDescription = "CANC ARCHIVI TEMP";
            this.btnCancellazioneFascicoliTemp.AccessibleName = "CANC ARCHIVI TEMP";
            this.btnCancellazioneFascicoliTemp.Class = "RibbonBarButtonElement";
            this.btnCancellazioneFascicoliTemp.Image = global::BusinessFile.Properties.Resources.UtilityCancellazioneFileTemporanei;
            this.btnCancellazioneFascicoliTemp.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancellazioneFascicoliTemp.Name = "btnCancellazioneFascicoliTemp";
            this.btnCancellazioneFascicoliTemp.Text = "Canc. Fascicoli Temp";
            this.btnCancellazioneFascicoliTemp.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnCancellazioneFascicoliTemp.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCancellazioneFascicoliTemp.Click += new System.EventHandler(this.btnCancellazioneFascicoliTemp_Click);
            // 
            // btnPuliziaCartelleArchiviazione
            // 
            this.btnPuliziaCartelleArchiviazione.AccessibleDescription = "CLEAR CARTELLE ARCHIVIAZIONE";
            this.btnPuliziaCartelleArchiviazione.AccessibleName = "CLEAR CARTELLE ARCHIVIAZIONE";
            this.btnPuliziaCartelleArchiviazione.Class = "RibbonBarButtonElement";
            this.btnPuliziaCartelleArchiviazione.Image = global::BusinessFile.Properties.Resources.UtilityPuliziaCartellaArchiviazione;
            this.btnPuliziaCartelleArchiviazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPuliziaCartelleArchiviazione.Name = "btnPuliziaCartelleArchiviazione";
            this.btnPuliziaCartelleArchiviazione.Text = "Clear cartella archiviaz.";
            this.btnPuliziaCartelleArchiviazione.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnPuliziaCartelleArchiviazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPuliziaCartelleArchiviazione.Click += new System.EventHandler(this.btnPuliziaCartelleArchiviazione_Click);
            // 
            // rbnBarOutlook
            // 
            this.rbnBarOutlook.AccessibleDescription = "OUTLOOK";
            this.rbnBarOutlook.AccessibleName = "OUTLOOK";
            this.rbnBarOutlook.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnOutlookImpostazioni,
            this.btnOutlookEmailPec});
            this.rbnBarOutlook.Name = "rbnBarOutlook";
            this.rbnBarOutlook.Text = "Outlook";
            this.rbnBarOutlook.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnOutlookImpostazioni
            // 
            this.btnOutlookImpostazioni.AccessibleDescription = "Outlook Impostazioni";
            this.btnOutlookImpostazioni.AccessibleName = "Outlook Impostazioni";
            this.btnOutlookImpostazioni.Class = "RibbonBarButtonElement";
            this.btnOutlookImpostazioni.Image = ((System.Drawing.Image)(resources.GetObject("btnOutlookImpostazioni.Image")));
            this.btnOutlookImpostazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOutlookImpostazioni.Name = "btnOutlookImpostazioni";
            this.btnOutlookImpostazioni.Text = "Impostazione";
            this.btnOutlookImpostazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnOutlookImpostazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnOutlookImpostazioni.Click += new System.EventHandler(this.btnOutlookImpostazioni_Click);
            // 
            // btnOutlookEmailPec
            // 
            this.btnOutlookEmailPec.AccessibleDescription = "Email Pec ";
            this.btnOutlookEmailPec.AccessibleName = "Email Pec";
            this.btnOutlookEmailPec.Class = "RibbonBarButtonElement";
            this.btnOutlookEmailPec.Image = global::BusinessFile.Properties.Resources.Pec_33;
            this.btnOutlookEmailPec.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOutlookEmailPec.Name = "btnOutlookEmailPec";
            this.btnOutlookEmailPec.Text = "Email Pec";
            this.btnOutlookEmailPec.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnOutlookEmailPec.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnOutlookEmailPec.Click += new System.EventHandler(this.btnOutlookEmailPec_Click);
            // 
            // rbnBarGrouGDPR
            // 
            this.rbnBarGrouGDPR.AccessibleDescription = "GDPR";
            this.rbnBarGrouGDPR.AccessibleName = "GDPR";
            this.rbnBarGrouGDPR.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnImpostazioniGDPR,
            this.btnLogGDPR});
            this.rbnBarGrouGDPR.Name = "rbnBarGrouGDPR";
            this.rbnBarGrouGDPR.Text = "GDPR";
            this.rbnBarGrouGDPR.Visibility = Telerik.WinControls.ElementVisibility.Collapsed;
            // 
            // btnImpostazioniGDPR
            // 
            this.btnImpostazioniGDPR.AccessibleDescription = "Impostazioni GDPR";
            this.btnImpostazioniGDPR.AccessibleName = "Impostazioni GDPR";
            this.btnImpostazioniGDPR.Class = "btnImpostazioniGDPR";
            this.btnImpostazioniGDPR.Image = global::BusinessFile.Properties.Resources.ModuliMacchina;
            this.btnImpostazioniGDPR.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnImpostazioniGDPR.Name = "btnImpostazioniGDPR";
            this.btnImpostazioniGDPR.Text = "Impostazioni";
            this.btnImpostazioniGDPR.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnImpostazioniGDPR.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnImpostazioniGDPR.Click += new System.EventHandler(this.btnImpostazioniGDPR_Click);
            // 
            // btnLogGDPR
            // 
            this.btnLogGDPR.AccessibleDescription = "Log GDPR";
            this.btnLogGDPR.AccessibleName = "Impostazioni GDPR";
            this.btnLogGDPR.Class = "btnLogGDPR";
            this.btnLogGDPR.Image = global::BusinessFile.Properties.Resources.ModuliMacchina;
            this.btnLogGDPR.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnLogGDPR.Name = "btnLogGDPR";
            this.btnLogGDPR.Text = "Log GDPR";
            this.btnLogGDPR.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnLogGDPR.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnLogGDPR.Click += new System.EventHandler(this.btnLogGDPR_Click);
            // 
            // rbnTabArchSostitutivaFirmaDigitale
            // 
            this.rbnTabArchSostitutivaFirmaDigitale.AccessibleDescription = "Arch. sostitutiva e firma digitale";
            this.rbnTabArchSostitutivaFirmaDigitale.AccessibleName = "Arch. sostitutiva e firma digitale";
            this.rbnTabArchSostitutivaFirmaDigitale.AutoEllipsis = false;
            this.rbnTabArchSostitutivaFirmaDigitale.AutoSize = true;
            this.rbnTabArchSostitutivaFirmaDigitale.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabArchSostitutivaFirmaDigitale.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabArchSostitutivaFirmaDigitale.Class = "RibbonTab";
            this.rbnTabArchSostitutivaFirmaDigitale.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabArchSostitutivaFirmaDigitale.Image = global::BusinessFile.Properties.Resources.ArchiviazioneSostitutivaFirmaDigitale;
            this.rbnTabArchSostitutivaFirmaDigitale.IsSelected = false;
            this.rbnTabArchSostitutivaFirmaDigitale.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupParametriArchSost,
            this.rbnBarGroupGestDocClassiArchSost,
            this.rbnBarGroupImprontaInformaticaArchsost,
            this.rbnBarGroupLottiArchSost,
            this.radRibbonBarGroup2});
            this.rbnTabArchSostitutivaFirmaDigitale.Name = "rbnTabArchSostitutivaFirmaDigitale";
            this.rbnTabArchSostitutivaFirmaDigitale.Text = "Arch. Sost./Firma digit.";
            this.rbnTabArchSostitutivaFirmaDigitale.ToolTipText = "Arch. sostitutiva e firma digitale";
            this.rbnTabArchSostitutivaFirmaDigitale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabArchSostitutivaFirmaDigitale.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabArchSostitutivaFirmaDigitale_MouseDown);
            // 
            // rbnBarGroupParametriArchSost
            // 
            this.rbnBarGroupParametriArchSost.AccessibleDescription = "PARAMETRI";
            this.rbnBarGroupParametriArchSost.AccessibleName = "PARAMETRI";
            this.rbnBarGroupParametriArchSost.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnParametriArchSost,
            this.btnAccountMarcaTemporale});
            this.rbnBarGroupParametriArchSost.Name = "rbnBarGroupParametriArchSost";
            this.rbnBarGroupParametriArchSost.Text = "Parametri";
            this.rbnBarGroupParametriArchSost.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnParametriArchSost
            // 
            this.btnParametriArchSost.AccessibleDescription = "PARAMETRI";
            this.btnParametriArchSost.AccessibleName = "PARAMETRI";
            this.btnParametriArchSost.Class = "RibbonBarButtonElement";
            this.btnParametriArchSost.Image = global::BusinessFile.Properties.Resources.ParametriGenerali;
            this.btnParametriArchSost.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnParametriArchSost.Name = "btnParametriArchSost";
            this.btnParametriArchSost.Text = "Parametri";
            this.btnParametriArchSost.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnParametriArchSost.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnParametriArchSost.Click += new System.EventHandler(this.btnParametriArchSost_Click);
            // 
            // btnAccountMarcaTemporale
            // 
            this.btnAccountMarcaTemporale.AccessibleDescription = "Account Marca Temp";
            this.btnAccountMarcaTemporale.AccessibleName = "Account Marca Temp";
            this.btnAccountMarcaTemporale.Class = "RibbonBarButtonElement";
            this.btnAccountMarcaTemporale.Image = global::BusinessFile.Properties.Resources.ParametriAccountMarcaTemporale;
            this.btnAccountMarcaTemporale.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAccountMarcaTemporale.Name = "btnAccountMarcaTemporale";
            this.btnAccountMarcaTemporale.Text = "Account Marca Temp";
            this.btnAccountMarcaTemporale.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAccountMarcaTemporale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAccountMarcaTemporale.Click += new System.EventHandler(this.btnAccountMarcaTemporale_Click);
            // 
            // rbnBarGroupGestDocClassiArchSost
            // 
            this.rbnBarGroupGestDocClassiArchSost.AccessibleDescription = "GESTIONE";
            this.rbnBarGroupGestDocClassiArchSost.AccessibleName = "GESTIONE";
            this.rbnBarGroupGestDocClassiArchSost.Alignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rbnBarGroupGestDocClassiArchSost.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnTipologieDocumento,
            this.btnClassiRaggruppamento});
            this.rbnBarGroupGestDocClassiArchSost.Name = "rbnBarGroupGestDocClassiArchSost";
            this.rbnBarGroupGestDocClassiArchSost.Text = "Gestione doc - classi";
            this.rbnBarGroupGestDocClassiArchSost.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnTipologieDocumento
            // 
            this.btnTipologieDocumento.AccessibleDescription = "TIPOLOGIE DOCUMENTO";
            this.btnTipologieDocumento.AccessibleName = "TIPOLOGIE DOCUMENTO";
            this.btnTipologieDocumento.Class = "RibbonBarButtonElement";
            this.btnTipologieDocumento.Image = global::BusinessFile.Properties.Resources.GestioneTipoDocumento;
            this.btnTipologieDocumento.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnTipologieDocumento.Name = "btnTipologieDocumento";
            this.btnTipologieDocumento.Text = "Tipo doc";
            this.btnTipologieDocumento.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnTipologieDocumento.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnTipologieDocumento.Click += new System.EventHandler(this.btnTipologieDocumento_Click);
            // 
            // btnClassiRaggruppamento
            // 
            this.btnClassiRaggruppamento.AccessibleDescription = "CLASSI DI RAGGRUPPAMENTO";
            this.btnClassiRaggruppamento.AccessibleName = "CLASSI DI RAGGRUPPAMENTO";
            this.btnClassiRaggruppamento.Class = "RibbonBarButtonElement";
            this.btnClassiRaggruppamento.Image = global::BusinessFile.Properties.Resources.GestioneClassiRaggruppamento;
            this.btnClassiRaggruppamento.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnClassiRaggruppamento.Name = "btnClassiRaggruppamento";
            this.btnClassiRaggruppamento.Text = "Classi Raggr.";
            this.btnClassiRaggruppamento.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnClassiRaggruppamento.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnClassiRaggruppamento.Click += new System.EventHandler(this.btnClassiRaggruppamento_Click);
            // 
            // rbnBarGroupImprontaInformaticaArchsost
            // 
            this.rbnBarGroupImprontaInformaticaArchsost.AccessibleDescription = "IMPRONTA INFORMATICA";
            this.rbnBarGroupImprontaInformaticaArchsost.AccessibleName = "IMPRONTA INFORMATICA";
            this.rbnBarGroupImprontaInformaticaArchsost.Alignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rbnBarGroupImprontaInformaticaArchsost.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnGestDitteImprontaInformatica,
            this.btnGestDelegatiConservazione});
            this.rbnBarGroupImprontaInformaticaArchsost.Name = "rbnBarGroupImprontaInformaticaArchsost";
            this.rbnBarGroupImprontaInformaticaArchsost.Text = "Impronta Informatica";
            this.rbnBarGroupImprontaInformaticaArchsost.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnGestDitteImprontaInformatica
            // 
            this.btnGestDitteImprontaInformatica.AccessibleDescription = "GESTIONE DITTE PER IMPRONTA INFORMATICA";
            this.btnGestDitteImprontaInformatica.AccessibleName = "GESTIONE DITTE PER IMPRONTA INFORMATICA";
            this.btnGestDitteImprontaInformatica.Class = "RibbonBarButtonElement";
            this.btnGestDitteImprontaInformatica.Image = global::BusinessFile.Properties.Resources.ImprontaInformaticaGestioneDitte;
            this.btnGestDitteImprontaInformatica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGestDitteImprontaInformatica.MinSize = new System.Drawing.Size(70, 0);
            this.btnGestDitteImprontaInformatica.Name = "btnGestDitteImprontaInformatica";
            this.btnGestDitteImprontaInformatica.Text = "Ditte";
            this.btnGestDitteImprontaInformatica.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnGestDitteImprontaInformatica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGestDitteImprontaInformatica.Click += new System.EventHandler(this.btnGestDitteImprontaInformatica_Click);
            // 
            // btnGestDelegatiConservazione
            // 
            this.btnGestDelegatiConservazione.AccessibleDescription = "GESTIONE DELEGATI CONSERVAZIONE";
            this.btnGestDelegatiConservazione.AccessibleName = "GESTIONE DELEGATI CONSERVAZIONE";
            this.btnGestDelegatiConservazione.Class = "RibbonBarButtonElement";
            this.btnGestDelegatiConservazione.Image = global::BusinessFile.Properties.Resources.ImprontaInformaticaGestioneDelegatiConservazione;
            this.btnGestDelegatiConservazione.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGestDelegatiConservazione.MinSize = new System.Drawing.Size(70, 0);
            this.btnGestDelegatiConservazione.Name = "btnGestDelegatiConservazione";
            this.btnGestDelegatiConservazione.Text = "Delegati";
            this.btnGestDelegatiConservazione.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnGestDelegatiConservazione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGestDelegatiConservazione.Click += new System.EventHandler(this.btnGestDelegatiConservazione_Click);
            // 
            // rbnBarGroupLottiArchSost
            // 
            this.rbnBarGroupLottiArchSost.AccessibleDescription = "Lotti";
            this.rbnBarGroupLottiArchSost.AccessibleName = "Lotti";
            this.rbnBarGroupLottiArchSost.Alignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rbnBarGroupLottiArchSost.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnLotti,
            this.btnPdD,
            this.btnVisualizzaVerificatore});
            this.rbnBarGroupLottiArchSost.Name = "rbnBarGroupLottiArchSost";
            this.rbnBarGroupLottiArchSost.Text = "Lotti";
            this.rbnBarGroupLottiArchSost.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnLotti
            // 
            this.btnLotti.AccessibleDescription = "Gestione lotti";
            this.btnLotti.AccessibleName = "Gestione Lotti";
            this.btnLotti.Class = "RibbonBarButtonElement";
            this.btnLotti.Image = global::BusinessFile.Properties.Resources.GestioneAnagraficaLotti;
            this.btnLotti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnLotti.MinSize = new System.Drawing.Size(60, 0);
            this.btnLotti.Name = "btnLotti";
            this.btnLotti.Text = "Gestione";
            this.btnLotti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnLotti.ToolTipText = "Gestione Lotti";
            this.btnLotti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnLotti.Click += new System.EventHandler(this.btnLotti_Click);
            // 
            // btnPdD
            // 
            this.btnPdD.AccessibleDescription = "Gestione PdD";
            this.btnPdD.AccessibleName = "Gestione PdD";
            this.btnPdD.Class = "RibbonBarButtonElement";
            this.btnPdD.Image = global::BusinessFile.Properties.Resources.PacchettoDistribuzione33;
            this.btnPdD.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPdD.MinSize = new System.Drawing.Size(60, 0);
            this.btnPdD.Name = "btnPdD";
            this.btnPdD.Text = "PdD";
            this.btnPdD.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnPdD.ToolTipText = "Pacchetto di Distribuzione";
            this.btnPdD.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnPdD.Click += new System.EventHandler(this.btnPdD_Click_1);
            // 
            // btnVisualizzaVerificatore
            // 
            this.btnVisualizzaVerificatore.AccessibleDescription = "Visibilità Verificatore";
            this.btnVisualizzaVerificatore.AccessibleName = "Visibilità Verificatore";
            this.btnVisualizzaVerificatore.Class = "RibbonBarButtonElement";
            this.btnVisualizzaVerificatore.Image = global::BusinessFile.Properties.Resources.VerificaDocumentiMancanti;
            this.btnVisualizzaVerificatore.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnVisualizzaVerificatore.MinSize = new System.Drawing.Size(60, 0);
            this.btnVisualizzaVerificatore.Name = "btnVisualizzaVerificatore";
            this.btnVisualizzaVerificatore.Text = "Vis. Verificatore";
            this.btnVisualizzaVerificatore.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnVisualizzaVerificatore.ToolTipText = "Visibilità Verificatore";
            this.btnVisualizzaVerificatore.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizzaVerificatore.Click += new System.EventHandler(this.btnVisualizzaVerificatore_Click);
            // 
            // radRibbonBarGroup2
            // 
            this.radRibbonBarGroup2.AccessibleDescription = "Impostazioni";
            this.radRibbonBarGroup2.AccessibleName = "Impostazioni";
            this.radRibbonBarGroup2.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radbtnImpostazioni});
            this.radRibbonBarGroup2.Name = "radRibbonBarGroup2";
            this.radRibbonBarGroup2.Text = "Mappatura";
            this.radRibbonBarGroup2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radbtnImpostazioni
            // 
            this.radbtnImpostazioni.AccessibleDescription = "Categoria-TipoDocumento";
            this.radbtnImpostazioni.AccessibleName = "Categoria-TipoDocumento";
            this.radbtnImpostazioni.Alignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radbtnImpostazioni.Class = "RibbonBarButtonElement";
            this.radbtnImpostazioni.Image = global::BusinessFile.Properties.Resources.Strumenti;
            this.radbtnImpostazioni.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radbtnImpostazioni.Name = "radbtnImpostazioni";
            this.radbtnImpostazioni.Tag = "Categoria-TipoDocumento";
            this.radbtnImpostazioni.Text = "Cat-TipoDoc";
            this.radbtnImpostazioni.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radbtnImpostazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radbtnImpostazioni.Click += new System.EventHandler(this.radbtnImpostazioni_Click);
            // 
            // rbnTabIntegrazioneGestionale
            // 
            this.rbnTabIntegrazioneGestionale.AccessibleDescription = "Integrazione con gestionale";
            this.rbnTabIntegrazioneGestionale.AccessibleName = "Integrazione con gestionale";
            this.rbnTabIntegrazioneGestionale.AutoSize = true;
            this.rbnTabIntegrazioneGestionale.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabIntegrazioneGestionale.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabIntegrazioneGestionale.Class = "RibbonTab";
            this.rbnTabIntegrazioneGestionale.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabIntegrazioneGestionale.Image = global::BusinessFile.Properties.Resources.IntegrazioneGestionale;
            this.rbnTabIntegrazioneGestionale.IsSelected = false;
            this.rbnTabIntegrazioneGestionale.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupAssociazioniIntegrazioneGest,
            this.rbnBarGroupConnessioniGest});
            this.rbnTabIntegrazioneGestionale.Name = "rbnTabIntegrazioneGestionale";
            this.rbnTabIntegrazioneGestionale.Text = "Integrazione ";
            this.rbnTabIntegrazioneGestionale.ToolTipText = "Integrazione con gestionale";
            this.rbnTabIntegrazioneGestionale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabIntegrazioneGestionale.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabIntegrazioneGestionale_MouseDown);
            // 
            // rbnBarGroupAssociazioniIntegrazioneGest
            // 
            this.rbnBarGroupAssociazioniIntegrazioneGest.AccessibleDescription = "ASSOCIAZIONI";
            this.rbnBarGroupAssociazioniIntegrazioneGest.AccessibleName = "ASSOCIAZIONI";
            this.rbnBarGroupAssociazioniIntegrazioneGest.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAssocDitte,
            this.btnAssocUtenti,
            this.btnAssocTabBaseTabGest,
            this.btnAssociaTabBaseOggetti,
            this.btnAssocOggettiCategorie,
            this.btnNomeFascicoli});
            this.rbnBarGroupAssociazioniIntegrazioneGest.Name = "rbnBarGroupAssociazioniIntegrazioneGest";
            this.rbnBarGroupAssociazioniIntegrazioneGest.Text = "Associazioni";
            this.rbnBarGroupAssociazioniIntegrazioneGest.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAssocDitte
            // 
            this.btnAssocDitte.AccessibleDescription = "DITTE";
            this.btnAssocDitte.AccessibleName = "DITTE";
            this.btnAssocDitte.Class = "RibbonBarButtonElement";
            this.btnAssocDitte.Image = global::BusinessFile.Properties.Resources.AssociazioniDitte;
            this.btnAssocDitte.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAssocDitte.MinSize = new System.Drawing.Size(60, 0);
            this.btnAssocDitte.Name = "btnAssocDitte";
            this.btnAssocDitte.Text = "Ditte";
            this.btnAssocDitte.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAssocDitte.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssocDitte.Click += new System.EventHandler(this.btnAssocDitte_Click);
            // 
            // btnAssocUtenti
            // 
            this.btnAssocUtenti.AccessibleDescription = "UTENTI";
            this.btnAssocUtenti.AccessibleName = "UTENTI";
            this.btnAssocUtenti.Class = "RibbonBarButtonElement";
            this.btnAssocUtenti.Image = global::BusinessFile.Properties.Resources.AssociazioniUtenti;
            this.btnAssocUtenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAssocUtenti.MinSize = new System.Drawing.Size(60, 0);
            this.btnAssocUtenti.Name = "btnAssocUtenti";
            this.btnAssocUtenti.Text = "Utenti";
            this.btnAssocUtenti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAssocUtenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssocUtenti.Click += new System.EventHandler(this.btnAssocUtenti_Click);
            // 
            // btnAssocTabBaseTabGest
            // 
            this.btnAssocTabBaseTabGest.AccessibleDescription = "TAB BASE - TAB GEST.";
            this.btnAssocTabBaseTabGest.AccessibleName = "TAB BASE - TAB GEST.";
            this.btnAssocTabBaseTabGest.Class = "RibbonBarButtonElement";
            this.btnAssocTabBaseTabGest.Image = global::BusinessFile.Properties.Resources.AssociazioniTabelleBaseTabelleGestionali;
            this.btnAssocTabBaseTabGest.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAssocTabBaseTabGest.Name = "btnAssocTabBaseTabGest";
            this.btnAssocTabBaseTabGest.Text = "Tab Base-Tab Gestionale";
            this.btnAssocTabBaseTabGest.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAssocTabBaseTabGest.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssocTabBaseTabGest.Click += new System.EventHandler(this.btnAssocTabBaseTabGest_Click);
            // 
            // btnAssociaTabBaseOggetti
            // 
            this.btnAssociaTabBaseOggetti.AccessibleDescription = "TAB BASE - OGGETTI";
            this.btnAssociaTabBaseOggetti.AccessibleName = "TAB BASE - OGGETTI";
            this.btnAssociaTabBaseOggetti.Class = "RibbonBarButtonElement";
            this.btnAssociaTabBaseOggetti.Image = global::BusinessFile.Properties.Resources.ParametriFormatoFogli;
            this.btnAssociaTabBaseOggetti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAssociaTabBaseOggetti.Name = "btnAssociaTabBaseOggetti";
            this.btnAssociaTabBaseOggetti.Text = "Tab Base-Oggetti";
            this.btnAssociaTabBaseOggetti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAssociaTabBaseOggetti.ToolTipText = "Associazione tra Tabella di base e Oggetti business";
            this.btnAssociaTabBaseOggetti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssociaTabBaseOggetti.Click += new System.EventHandler(this.btnAssociaTabBaseOggetti_Click);
            // 
            // btnAssocOggettiCategorie
            // 
            this.btnAssocOggettiCategorie.AccessibleDescription = "OGGETTI - CATEGORIE";
            this.btnAssocOggettiCategorie.AccessibleName = "OGGETTI - CATEGORIE";
            this.btnAssocOggettiCategorie.Class = "RibbonBarButtonElement";
            this.btnAssocOggettiCategorie.Image = global::BusinessFile.Properties.Resources.AssociazioniOggettiCategorie;
            this.btnAssocOggettiCategorie.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAssocOggettiCategorie.Name = "btnAssocOggettiCategorie";
            this.btnAssocOggettiCategorie.Text = "Oggetti-Categorie";
            this.btnAssocOggettiCategorie.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAssocOggettiCategorie.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssocOggettiCategorie.Click += new System.EventHandler(this.btnAssocOggettiCategorie_Click);
            // 
            // btnNomeFascicoli
            // 
            this.btnNomeFascicoli.AccessibleDescription = "Nome Fascicoli";
            this.btnNomeFascicoli.AccessibleName = "Nome Fascicoli";
            this.btnNomeFascicoli.Class = "RibbonBarButtonElement";
            this.btnNomeFascicoli.Image = global::BusinessFile.Properties.Resources.GestioneFascicoli;
            this.btnNomeFascicoli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNomeFascicoli.Name = "btnNomeFascicoli";
            this.btnNomeFascicoli.Text = "Nome Fascicoli";
            this.btnNomeFascicoli.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnNomeFascicoli.ToolTipText = "Imposta nome fascicoli personalizzati";
            this.btnNomeFascicoli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNomeFascicoli.Click += new System.EventHandler(this.btnNomeFascicoli_Click);
            // 
            // rbnBarGroupConnessioniGest
            // 
            this.rbnBarGroupConnessioniGest.AccessibleDescription = "CONNESSIONI";
            this.rbnBarGroupConnessioniGest.AccessibleName = "CONNESSIONI";
            this.rbnBarGroupConnessioniGest.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnConnDBgest});
            this.rbnBarGroupConnessioniGest.Name = "rbnBarGroupConnessioniGest";
            this.rbnBarGroupConnessioniGest.Text = "Connessioni";
            this.rbnBarGroupConnessioniGest.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnConnDBgest
            // 
            this.btnConnDBgest.AccessibleDescription = "CONN. A DB GESTIONALE";
            this.btnConnDBgest.AccessibleName = "CONN. A DB GESTIONALE";
            this.btnConnDBgest.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(245)))), ((int)(((byte)(13)))), ((int)(((byte)(43)))));
            this.btnConnDBgest.Class = "RibbonBarButtonElement";
            this.btnConnDBgest.Image = global::BusinessFile.Properties.Resources.ConnessioneDB;
            this.btnConnDBgest.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnConnDBgest.Name = "btnConnDBgest";
            this.btnConnDBgest.Text = "Conn. DB gestionale";
            this.btnConnDBgest.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnConnDBgest.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnConnDBgest.Click += new System.EventHandler(this.btnConnDBgest_Click);
            // 
            // rbnTabIntegrazioneXML
            // 
            this.rbnTabIntegrazioneXML.AccessibleDescription = "Integrazione XML";
            this.rbnTabIntegrazioneXML.AccessibleName = "Integrazione XML";
            this.rbnTabIntegrazioneXML.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabIntegrazioneXML.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabIntegrazioneXML.Class = "RibbonTab";
            this.rbnTabIntegrazioneXML.Description = "Integrazione XML";
            this.rbnTabIntegrazioneXML.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabIntegrazioneXML.Image = global::BusinessFile.Properties.Resources.IntegrazioneTramiteXML;
            this.rbnTabIntegrazioneXML.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.rbnTabIntegrazioneXML.IsSelected = false;
            this.rbnTabIntegrazioneXML.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupGestioneIntXML,
            this.rbnBarGroupAssocXML});
            this.rbnTabIntegrazioneXML.Name = "rbnTabIntegrazioneXML";
            this.rbnTabIntegrazioneXML.Text = "Integrazione XML";
            this.rbnTabIntegrazioneXML.Title = "Integrazione XML";
            this.rbnTabIntegrazioneXML.ToolTipText = "Integrazione xml";
            this.rbnTabIntegrazioneXML.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabIntegrazioneXML.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabIntegrazioneXML_MouseDown);
            // 
            // rbnBarGroupGestioneIntXML
            // 
            this.rbnBarGroupGestioneIntXML.AccessibleDescription = "GESTIONE";
            this.rbnBarGroupGestioneIntXML.AccessibleName = "GESTIONE";
            this.rbnBarGroupGestioneIntXML.ForeColor = System.Drawing.Color.Black;
            this.rbnBarGroupGestioneIntXML.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnGestTipiDocumenti,
            this.btnGestOggetti});
            this.rbnBarGroupGestioneIntXML.Name = "rbnBarGroupGestioneIntXML";
            this.rbnBarGroupGestioneIntXML.Text = "Gestione";
            this.rbnBarGroupGestioneIntXML.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // btnGestTipiDocumenti
            // 
            this.btnGestTipiDocumenti.AccessibleDescription = "TIPI DOCUMENTI";
            this.btnGestTipiDocumenti.AccessibleName = "TIPI DOCUMENTI";
            this.btnGestTipiDocumenti.Class = "RibbonBarButtonElement";
            this.btnGestTipiDocumenti.Image = global::BusinessFile.Properties.Resources.GestioneTipoDocumento;
            this.btnGestTipiDocumenti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGestTipiDocumenti.Name = "btnGestTipiDocumenti";
            this.btnGestTipiDocumenti.Text = "Tipo Doc";
            this.btnGestTipiDocumenti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnGestTipiDocumenti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGestTipiDocumenti.Click += new System.EventHandler(this.btnGestTipiDocumenti_Click);
            // 
            // btnGestOggetti
            // 
            this.btnGestOggetti.AccessibleDescription = "OGGETTI";
            this.btnGestOggetti.AccessibleName = "OGGETTI";
            this.btnGestOggetti.Class = "RibbonBarButtonElement";
            this.btnGestOggetti.Image = global::BusinessFile.Properties.Resources.GestioneOggetti;
            this.btnGestOggetti.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGestOggetti.Name = "btnGestOggetti";
            this.btnGestOggetti.Text = "Oggetti";
            this.btnGestOggetti.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnGestOggetti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnGestOggetti.Click += new System.EventHandler(this.btnGestOggetti_Click);
            // 
            // rbnBarGroupAssocXML
            // 
            this.rbnBarGroupAssocXML.AccessibleDescription = "ASSOCIAZIONE";
            this.rbnBarGroupAssocXML.AccessibleName = "ASSOCIAZIONE";
            this.rbnBarGroupAssocXML.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnAssOggettiCategorie,
            this.btnMapCategorieTagXML});
            this.rbnBarGroupAssocXML.Name = "rbnBarGroupAssocXML";
            this.rbnBarGroupAssocXML.Text = "Associazione";
            this.rbnBarGroupAssocXML.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // btnAssOggettiCategorie
            // 
            this.btnAssOggettiCategorie.AccessibleDescription = "OGGETTI - CATEGORIE";
            this.btnAssOggettiCategorie.AccessibleName = "OGGETTI - CATEGORIE";
            this.btnAssOggettiCategorie.Class = "RibbonBarButtonElement";
            this.btnAssOggettiCategorie.Image = global::BusinessFile.Properties.Resources.AssociazioniOggettiCategorie;
            this.btnAssOggettiCategorie.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAssOggettiCategorie.Name = "btnAssOggettiCategorie";
            this.btnAssOggettiCategorie.Text = "Oggetti-Categorie";
            this.btnAssOggettiCategorie.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnAssOggettiCategorie.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAssOggettiCategorie.Click += new System.EventHandler(this.btnAssOggettiCategorie_Click);
            // 
            // btnMapCategorieTagXML
            // 
            this.btnMapCategorieTagXML.AccessibleDescription = "CATEGORIE - TAG XML PER FILTRI";
            this.btnMapCategorieTagXML.AccessibleName = "CATEGORIE - TAG XML PER FILTRI";
            this.btnMapCategorieTagXML.Class = "RibbonBarButtonElement";
            this.btnMapCategorieTagXML.Image = global::BusinessFile.Properties.Resources.AssociazioniCategorieTagXML;
            this.btnMapCategorieTagXML.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnMapCategorieTagXML.Name = "btnMapCategorieTagXML";
            this.btnMapCategorieTagXML.Text = "Categorie - tag XML per filtri";
            this.btnMapCategorieTagXML.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnMapCategorieTagXML.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnMapCategorieTagXML.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnMapCategorieTagXML.Click += new System.EventHandler(this.btnMapCategorieTagXML_Click);
            // 
            // rbnTabFatturaElettronica
            // 
            this.rbnTabFatturaElettronica.AccessibleDescription = "rbnTabFatturaElettronica";
            this.rbnTabFatturaElettronica.AccessibleName = "rbnTabFatturaElettronica";
            this.rbnTabFatturaElettronica.AutoSize = true;
            this.rbnTabFatturaElettronica.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabFatturaElettronica.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabFatturaElettronica.Class = "RibbonTab";
            this.rbnTabFatturaElettronica.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabFatturaElettronica.Image = ((System.Drawing.Image)(resources.GetObject("rbnTabFatturaElettronica.Image")));
            this.rbnTabFatturaElettronica.IsSelected = false;
            this.rbnTabFatturaElettronica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radRibbonBarGroupFatturaElettronica});
            this.rbnTabFatturaElettronica.Name = "rbnTabFatturaElettronica";
            this.rbnTabFatturaElettronica.Text = "Fattura Elettronica";
            this.rbnTabFatturaElettronica.ToolTipText = "Fattura Elettronica";
            this.rbnTabFatturaElettronica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabFatturaElettronica.Click += new System.EventHandler(this.rbnTabFatturaElettronica_Click);
            this.rbnTabFatturaElettronica.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabFatturaElettronica_MouseDown);
            // 
            // radRibbonBarGroupFatturaElettronica
            // 
            this.radRibbonBarGroupFatturaElettronica.AccessibleDescription = "Fattura Elettronica";
            this.radRibbonBarGroupFatturaElettronica.AccessibleName = "Fattura Elettronica";
            this.radRibbonBarGroupFatturaElettronica.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnFE_DataEntry,
            this.btnFE_SoggEmittente,
            this.btnFE_GestDitteImprontaInformatica,
            this.btnFE_SyncPec,
            this.btnConsolle});
            this.radRibbonBarGroupFatturaElettronica.Name = "radRibbonBarGroupFatturaElettronica";
            this.radRibbonBarGroupFatturaElettronica.Text = "Fattura Elettronica";
            this.radRibbonBarGroupFatturaElettronica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnFE_DataEntry
            // 
            this.btnFE_DataEntry.AccessibleDescription = "Mapp. tipi documento";
            this.btnFE_DataEntry.AccessibleName = "Mapp. tipi documento";
            this.btnFE_DataEntry.Class = "RibbonBarButtonElement";
            this.btnFE_DataEntry.Image = ((System.Drawing.Image)(resources.GetObject("btnFE_DataEntry.Image")));
            this.btnFE_DataEntry.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFE_DataEntry.Name = "btnFE_DataEntry";
            this.btnFE_DataEntry.Text = "Mapp. Tipi documento";
            this.btnFE_DataEntry.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFE_DataEntry.ToolTipText = "Mappature tipi documento";
            this.btnFE_DataEntry.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFE_DataEntry.Click += new System.EventHandler(this.btnFE_DataEntry_Click);
            // 
            // btnFE_SoggEmittente
            // 
            this.btnFE_SoggEmittente.AccessibleDescription = "Soggetto Emittente";
            this.btnFE_SoggEmittente.AccessibleName = "Soggetto Emittente";
            this.btnFE_SoggEmittente.Class = "RibbonBarButtonElement";
            this.btnFE_SoggEmittente.Image = ((System.Drawing.Image)(resources.GetObject("btnFE_SoggEmittente.Image")));
            this.btnFE_SoggEmittente.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFE_SoggEmittente.Name = "btnFE_SoggEmittente";
            this.btnFE_SoggEmittente.Text = "Sogg. Emittente";
            this.btnFE_SoggEmittente.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFE_SoggEmittente.ToolTipText = "Soggetto emittente";
            this.btnFE_SoggEmittente.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFE_SoggEmittente.Click += new System.EventHandler(this.btnFE_SoggettoEmittente_Click);
            // 
            // btnFE_GestDitteImprontaInformatica
            // 
            this.btnFE_GestDitteImprontaInformatica.AccessibleDescription = "Ditte Impronta Informatica";
            this.btnFE_GestDitteImprontaInformatica.AccessibleName = "Ditte Impronta Informatica";
            this.btnFE_GestDitteImprontaInformatica.Class = "RibbonBarButtonElement";
            this.btnFE_GestDitteImprontaInformatica.Image = global::BusinessFile.Properties.Resources.ImprontaInformaticaGestioneDitte;
            this.btnFE_GestDitteImprontaInformatica.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFE_GestDitteImprontaInformatica.Name = "btnFE_GestDitteImprontaInformatica";
            this.btnFE_GestDitteImprontaInformatica.Text = "Impronta Informatica";
            this.btnFE_GestDitteImprontaInformatica.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFE_GestDitteImprontaInformatica.ToolTipText = "Ditte Impronta Informatica";
            this.btnFE_GestDitteImprontaInformatica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFE_GestDitteImprontaInformatica.Click += new System.EventHandler(this.btnFE_GestDitteImprontaInformatica_Click);
            // 
            // btnFE_SyncPec
            // 
            this.btnFE_SyncPec.AccessibleDescription = "Sincronizza Notifiche";
            this.btnFE_SyncPec.AccessibleName = "Sincronizza Notifiche";
            this.btnFE_SyncPec.Class = "RibbonBarButtonElement";
            this.btnFE_SyncPec.Image = global::BusinessFile.Properties.Resources.Pec_33;
            this.btnFE_SyncPec.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnFE_SyncPec.Name = "btnFE_SyncPec";
            this.btnFE_SyncPec.Text = "Sincronizza Notifiche";
            this.btnFE_SyncPec.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnFE_SyncPec.ToolTipText = "Sincronizza Notifiche";
            this.btnFE_SyncPec.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFE_SyncPec.Click += new System.EventHandler(this.btnFE_SyncPec_Click);
            // 
            // btnConsolle
            // 
            this.btnConsolle.AccessibleDescription = "Consolle Fatture Elettroniche Attive";
            this.btnConsolle.AccessibleName = "Consolle Fatture Elettroniche Attive";
            this.btnConsolle.Class = "RibbonBarButtonElement";
            this.btnConsolle.Image = ((System.Drawing.Image)(resources.GetObject("btnConsolle.Image")));
            this.btnConsolle.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnConsolle.Name = "btnConsolle";
            this.btnConsolle.Text = "Fatt. Elettroniche attive";
            this.btnConsolle.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnConsolle.ToolTipText = "Consolle Fatture Elettroniche Attive";
            this.btnConsolle.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnConsolle.Click += new System.EventHandler(this.btnConsolle_Click);
            // 
            // rbnTabWorkFlow
            // 
            this.rbnTabWorkFlow.AccessibleDescription = "Workflow";
            this.rbnTabWorkFlow.AccessibleName = "Workflow";
            this.rbnTabWorkFlow.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.rbnTabWorkFlow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabWorkFlow.Class = "RibbonTab";
            this.rbnTabWorkFlow.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabWorkFlow.Image = ((System.Drawing.Image)(resources.GetObject("rbnTabWorkFlow.Image")));
            this.rbnTabWorkFlow.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rbnTabWorkFlow.IsSelected = false;
            this.rbnTabWorkFlow.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.rbnBarGroupWF_dataEntry});
            this.rbnTabWorkFlow.Name = "rbnTabWorkFlow";
            this.rbnTabWorkFlow.Text = "Workflow";
            this.rbnTabWorkFlow.ToolTipText = "Workflow";
            this.rbnTabWorkFlow.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabWorkFlow.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabWorkFlow_MouseDown);
            // 
            // rbnBarGroupWF_dataEntry
            // 
            this.rbnBarGroupWF_dataEntry.AccessibleDescription = "Modelli";
            this.rbnBarGroupWF_dataEntry.AccessibleName = "Modelli";
            this.rbnBarGroupWF_dataEntry.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnWF_Modelli,
            this.btnWF_Task,
            this.btnWFEmail,
            this.radMenuWFConsolle});
            this.rbnBarGroupWF_dataEntry.Margin = new System.Windows.Forms.Padding(0);
            this.rbnBarGroupWF_dataEntry.MaxSize = new System.Drawing.Size(0, 0);
            this.rbnBarGroupWF_dataEntry.Name = "rbnBarGroupWF_dataEntry";
            this.rbnBarGroupWF_dataEntry.Text = "Workflow";
            this.rbnBarGroupWF_dataEntry.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnWF_Modelli
            // 
            this.btnWF_Modelli.AccessibleDescription = "Modelli";
            this.btnWF_Modelli.AccessibleName = "Modelli";
            this.btnWF_Modelli.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(225)))), ((int)(((byte)(42)))), ((int)(((byte)(42)))));
            this.btnWF_Modelli.Class = "RibbonBarButtonElement";
            this.btnWF_Modelli.Image = ((System.Drawing.Image)(resources.GetObject("btnWF_Modelli.Image")));
            this.btnWF_Modelli.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnWF_Modelli.MinSize = new System.Drawing.Size(70, 0);
            this.btnWF_Modelli.Name = "btnWF_Modelli";
            this.btnWF_Modelli.Text = "Modelli";
            this.btnWF_Modelli.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnWF_Modelli.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnWF_Modelli.Click += new System.EventHandler(this.btnWF_Modelli_Click_1);
            // 
            // btnWF_Task
            // 
            this.btnWF_Task.AccessibleDescription = "Task";
            this.btnWF_Task.AccessibleName = "Task";
            this.btnWF_Task.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(225)))), ((int)(((byte)(42)))), ((int)(((byte)(42)))));
            this.btnWF_Task.Class = "RibbonBarButtonElement";
            this.btnWF_Task.Image = ((System.Drawing.Image)(resources.GetObject("btnWF_Task.Image")));
            this.btnWF_Task.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnWF_Task.MinSize = new System.Drawing.Size(70, 0);
            this.btnWF_Task.Name = "btnWF_Task";
            this.btnWF_Task.Text = "Task";
            this.btnWF_Task.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnWF_Task.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnWF_Task.Click += new System.EventHandler(this.btnWF_Task_Click);
            // 
            // btnWFEmail
            // 
            this.btnWFEmail.AccessibleDescription = "E-Mail";
            this.btnWFEmail.AccessibleName = "E-Mail";
            this.btnWFEmail.Class = "RibbonBarButtonElement";
            this.btnWFEmail.Image = global::BusinessFile.Properties.Resources.GestioneTipoDocumento;
            this.btnWFEmail.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnWFEmail.MinSize = new System.Drawing.Size(70, 0);
            this.btnWFEmail.Name = "btnWFEmail";
            this.btnWFEmail.Text = "E-Mail";
            this.btnWFEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.btnWFEmail.ToolTipText = "Configurazione Email";
            this.btnWFEmail.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnWFEmail.Click += new System.EventHandler(this.btnWFEmail_Click);
            // 
            // radMenuWFConsolle
            // 
            this.radMenuWFConsolle.AccessibleDescription = "Consolle";
            this.radMenuWFConsolle.AccessibleName = "Consolle";
            this.radMenuWFConsolle.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(225)))), ((int)(((byte)(42)))), ((int)(((byte)(42)))));
            this.radMenuWFConsolle.Class = "RibbonBarButtonElement";
            this.radMenuWFConsolle.DisplayStyle = Telerik.WinControls.DisplayStyle.ImageAndText;
            this.radMenuWFConsolle.Image = ((System.Drawing.Image)(resources.GetObject("radMenuWFConsolle.Image")));
            this.radMenuWFConsolle.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radMenuWFConsolle.MinSize = new System.Drawing.Size(70, 0);
            this.radMenuWFConsolle.Name = "radMenuWFConsolle";
            this.radMenuWFConsolle.Text = "Consolle";
            this.radMenuWFConsolle.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radMenuWFConsolle.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuWFConsolle.Click += new System.EventHandler(this.radMenuWFConsolle_Click);
            // 
            // rbnTabInfo
            // 
            this.rbnTabInfo.AccessibleDescription = "Info";
            this.rbnTabInfo.AccessibleName = "Info";
            this.rbnTabInfo.AutoSize = true;
            this.rbnTabInfo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabInfo.BackgroundImage")));
            this.rbnTabInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabInfo.Class = "RibbonTab";
            this.rbnTabInfo.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabInfo.Image = ((System.Drawing.Image)(resources.GetObject("rbnTabInfo.Image")));
            this.rbnTabInfo.IsSelected = false;
            this.rbnTabInfo.Name = "rbnTabInfo";
            this.rbnTabInfo.Text = "";
            this.rbnTabInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.rbnTabInfo.ToolTipText = "Informazioni";
            this.rbnTabInfo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabInfo.Click += new System.EventHandler(this.RbnTabInfo_Click);
            this.rbnTabInfo.MouseDown += new System.Windows.Forms.MouseEventHandler(this.rbnTabInfo_MouseDown);
            // 
            // rbnTabEsci
            // 
            this.rbnTabEsci.AccessibleDescription = "Esci";
            this.rbnTabEsci.AccessibleName = "Esci";
            this.rbnTabEsci.AutoSize = true;
            this.rbnTabEsci.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("rbnTabEsci.BackgroundImage")));
            this.rbnTabEsci.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.rbnTabEsci.Class = "RibbonTab";
            this.rbnTabEsci.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.rbnTabEsci.Image = ((System.Drawing.Image)(resources.GetObject("rbnTabEsci.Image")));
            this.rbnTabEsci.IsSelected = false;
            this.rbnTabEsci.Name = "rbnTabEsci";
            this.rbnTabEsci.Text = "";
            this.rbnTabEsci.ToolTipText = "Esci";
            this.rbnTabEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.rbnTabEsci.Click += new System.EventHandler(this.RbnTabEsci_Click);
            // 
            // radButtonElement2
            // 
            this.radButtonElement2.AccessibleDescription = "GESTIONE DITTE PER IMPRONTA INFORMATICA";
            this.radButtonElement2.AccessibleName = "GESTIONE DITTE PER IMPRONTA INFORMATICA";
            this.radButtonElement2.Class = "RibbonBarButtonElement";
            this.radButtonElement2.Image = global::BusinessFile.Properties.Resources.ImprontaInformaticaGestioneDitte;
            this.radButtonElement2.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radButtonElement2.Name = "radButtonElement2";
            this.radButtonElement2.Text = "Ditte";
            this.radButtonElement2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radButtonElement2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radButtonElement3
            // 
            this.radButtonElement3.AccessibleDescription = "GESTIONE DITTE PER IMPRONTA INFORMATICA";
            this.radButtonElement3.AccessibleName = "GESTIONE DITTE PER IMPRONTA INFORMATICA";
            this.radButtonElement3.Class = "RibbonBarButtonElement";
            this.radButtonElement3.Image = global::BusinessFile.Properties.Resources.ImprontaInformaticaGestioneDitte;
            this.radButtonElement3.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radButtonElement3.Name = "radButtonElement3";
            this.radButtonElement3.Text = "Ditte";
            this.radButtonElement3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radButtonElement3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // ribbonTab1
            // 
            this.ribbonTab1.AccessibleDescription = "rbnTabFatturaElettronica";
            this.ribbonTab1.AccessibleName = "rbnTabFatturaElettronica";
            this.ribbonTab1.AutoEllipsis = false;
            this.ribbonTab1.AutoSize = true;
            this.ribbonTab1.BackgroundImage = global::BusinessFile.Properties.Resources.pulsanti_ribbon_out;
            this.ribbonTab1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.ribbonTab1.Class = "RibbonTab";
            this.ribbonTab1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(102)))), ((int)(((byte)(102)))), ((int)(((byte)(102)))));
            this.ribbonTab1.Image = ((System.Drawing.Image)(resources.GetObject("ribbonTab1.Image")));
            this.ribbonTab1.IsSelected = true;
            this.ribbonTab1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.radRibbonBarGroupFatturaElettronica});
            this.rbnTabFatturaElettronica.Items.Add(this.radRibbonBarGroupFatturaElettronica);
            this.ribbonTab1.Name = "ribbonTab1";
            this.ribbonTab1.Text = "Fattura Elettronica";
            this.ribbonTab1.ToolTipText = "Fattura Elettronica";
            this.ribbonTab1.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            // 
            // radButtonElement4
            // 
            this.radButtonElement4.AccessibleDescription = "PASSWORD";
            this.radButtonElement4.AccessibleName = "PASSWORD";
            this.radButtonElement4.Class = "RibbonBarButtonElement";
            this.radButtonElement4.Image = global::BusinessFile.Properties.Resources.CambioPassword;
            this.radButtonElement4.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radButtonElement4.Name = "radButtonElement4";
            this.radButtonElement4.Text = "Password";
            this.radButtonElement4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radButtonElement4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radButtonElement5
            // 
            this.radButtonElement5.AccessibleDescription = "Consolle";
            this.radButtonElement5.AccessibleName = "Consolle";
            this.radButtonElement5.Class = "RibbonBarButtonElement";
            this.radButtonElement5.Image = ((System.Drawing.Image)(resources.GetObject("radButtonElement5.Image")));
            this.radButtonElement5.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.radButtonElement5.Name = "radButtonElement5";
            this.radButtonElement5.Text = "Consolle";
            this.radButtonElement5.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage;
            this.radButtonElement5.ToolTipText = "Consolle";
            this.radButtonElement5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // FrmMenu
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.ClientSize = new System.Drawing.Size(1220, 602);
            this.Controls.Add(this.pnlArancio);
            this.Controls.Add(this.radRbnBarMenu);
            this.Controls.Add(this.radRibbonBarBackstageView1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MainMenuStrip = null;
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Business File";
            this.ThemeName = "ThemeBF";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FrmMenu_FormClosing);
            this.Load += new System.EventHandler(this.FrmMenu_Load);
            ((System.ComponentModel.ISupportInitialize)(this.pnlArancio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRbnBarMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radRibbonBarBackstageView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}
