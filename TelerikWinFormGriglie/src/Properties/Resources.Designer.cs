namespace TelerikWinFormGriglie.Properties {
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Resources {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("TelerikWinFormGriglie.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        public static System.Drawing.Bitmap AcquisizioneDocumenti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AcquisizioneDocumenti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AdattaAltezza_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AdattaAltezza_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AdattaLarghezza_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AdattaLarghezza_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AdattaSchermo_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AdattaSchermo_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AddFilesFascicolo_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AddFilesFascicolo_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AggiornaDatiCategoriaConDatiGestionale_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AggiornaDatiCategoriaConDatiGestionale_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AggiungiPagina_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AggiungiPagina_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AllineaDatiGestionale_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AllineaDatiGestionale_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AllineaDatiGestionale_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AllineaDatiGestionale_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AnnullaFiltro_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AnnullaFiltro_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ApriIlPannelloFiltri__rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ApriIlPannelloFiltri__rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaAnagrafe_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AssociaAnagrafe_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaAnagrafe_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AssociaAnagrafe_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaCampiArchiviazione_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AssociaCampiArchiviazione_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaCampiArchiviazione_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AssociaCampiArchiviazione_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaFileCorrenteALotto_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AssociaFileCorrenteALotto_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaFileFiltratoALotto_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AssociaFileFiltratoALotto_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaUtentiGruppo_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("AssociaUtentiGruppo_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap AssociaUtentiGruppo_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("AssociaUtentiGruppo_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Icon BusinessFile_128x128 {
            get {
                object obj = ResourceManager.GetObject("BusinessFile_128x128", resourceCulture);
                return ((System.Drawing.Icon)(obj));
            }
        }
        public static System.Drawing.Bitmap CancellaFileFirmato_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("CancellaFileFirmato_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CancellaPagina_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("CancellaPagina_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CartellaLavoro_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("CartellaLavoro_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CartellaLavoro_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("CartellaLavoro_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ChiudiForm_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("ChiudiForm_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ChiudiForm_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ChiudiForm_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ChiudiIlPannelloFiltri__rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ChiudiIlPannelloFiltri__rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CollegamentiPredefiniti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("CollegamentiPredefiniti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ControllaCorrettezzaRigaAssociata_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ControllaCorrettezzaRigaAssociata_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ControllaCorrettezzaTutteAssociazioni_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ControllaCorrettezzaTutteAssociazioni_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ControllaTutteLeAssociazioni_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ControllaTutteLeAssociazioni_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ControlloAssociazioneTabellaSelezionata_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ControlloAssociazioneTabellaSelezionata_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CopiaImpostazioni_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("CopiaImpostazioni_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CopiaImpostazioni_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("CopiaImpostazioni_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CostruzioneRegolaNome_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("CostruzioneRegolaNome_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap CostruzioneRegolaNome_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("CostruzioneRegolaNome_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DeselezionaFlagCopia_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagCopia_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DeselezionaFlagCopia_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagCopia_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DeselezionaFlagLettura_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagLettura_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DeselezionaFlagLettura_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagLettura_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DeselezionaFlagScrittura_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagScrittura_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DeselezionaFlagScrittura_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DeselezionaFlagScrittura_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DimensioniReali_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DimensioniReali_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiCategoria_1_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DirittiCategoria_1_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiCategoria_1_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DirittiCategoria_1_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiCategoria_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DirittiCategoria_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiCategoria_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DirittiCategoria_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiFascicolo_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DirittiFascicolo_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiFascicolo_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DirittiFascicolo_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiLotti_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DirittiLotti_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiLotti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DirittiLotti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiTabellaBase_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DirittiTabellaBase_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DirittiTabellaBase_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DirittiTabellaBase_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap down_out {
            get {
                object obj = ResourceManager.GetObject("down_out", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap down_over {
            get {
                object obj = ResourceManager.GetObject("down_over", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DuplicaAssociazioni_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DuplicaAssociazioni_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DuplicaAssociazioniCategoriaOggetti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DuplicaAssociazioniCategoriaOggetti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DuplicaAssociazioniTraAziende_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DuplicaAssociazioniTraAziende_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DuplicaImpostazioniTuttiGliOggettiTraAziende__rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DuplicaImpostazioniTuttiGliOggettiTraAziende__rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DuplicazioneCategoria_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("DuplicazioneCategoria_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap DuplicazioneCategoria_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("DuplicazioneCategoria_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EliminaRighe_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("EliminaRighe_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EliminaRighe_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("EliminaRighe_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EliminaTabellaBase_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("EliminaTabellaBase_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EliminaTabellaBase_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("EliminaTabellaBase_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EntraInModifica_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("EntraInModifica_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EsciSenzaSalvare_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("EsciSenzaSalvare_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EsciSenzaSalvare_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("EsciSenzaSalvare_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap EsportaFile_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("EsportaFile_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Fascicola_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("Fascicola(rollOut)", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Fascicola_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("Fascicola_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap FiltroDocumenti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("FiltroDocumenti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap FirmaDigitalmenteFileCorrente_rollOver {
            get {
                object obj = ResourceManager.GetObject("FirmaDigitalmenteFileCorrente_rollOver", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap FirmaDigitalmenteFileFiltrato_rollOver {
            get {
                object obj = ResourceManager.GetObject("FirmaDigitalmenteFileFiltrato_rollOver", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneCampiPersonalizzati_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("GestioneCampiPersonalizzati_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneDirittiDitta_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("GestioneDirittiDitta_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneDirittiDitta_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("GestioneDirittiDitta_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneDirittiGruppo_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("GestioneDirittiGruppo_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneDirittiGruppo_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("GestioneDirittiGruppo_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneTabelleBase_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("GestioneTabelleBase_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneVisibilitaUtenti_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("GestioneVisibilitaUtenti_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap GestioneVisibilitaUtenti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("GestioneVisibilitaUtenti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ImportUtenti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ImportUtenti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap InformazioniFile_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("InformazioniFile_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap InserimentoCategoria_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("InserimentoCategoria_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap InserimentoCategoria_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("InserimentoCategoria_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap MappaturaBarcode_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("MappaturaBarcode_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ModificaInCategoria_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ModificaInCategoria_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ModTabBaseEsistente_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("ModTabBaseEsistente_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ModTabBaseEsistente_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ModTabBaseEsistente_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap NuovaRiga_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("NuovaRiga_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap NuovaRiga_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("NuovaRiga_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap NuovaTabellaBase_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("NuovaTabellaBase_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap NuovaTabellaBase_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("NuovaTabellaBase_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap PaginaPrecedente_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("PaginaPrecedente_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap PaginaSuccessiva_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("PaginaSuccessiva_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap PrimaPagina_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("PrimaPagina_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RaddrizzaPagina_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("RaddrizzaPagina_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ReindicizzaFile_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("ReindicizzaFile_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RicaricaFiles_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("RicaricaFiles_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RicaricaFiles_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RicaricaFiles_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_doc_ico_noasso {
            get {
                object obj = ResourceManager.GetObject("ricerca_doc_ico_noasso", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_excel_ico {
            get {
                object obj = ResourceManager.GetObject("ricerca_excel_ico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_outlook_ico {
            get {
                object obj = ResourceManager.GetObject("ricerca_outlook_ico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_powerpoint_ico {
            get {
                object obj = ResourceManager.GetObject("ricerca_powerpoint_ico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_rtf_ico {
            get {
                object obj = ResourceManager.GetObject("ricerca_rtf_ico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_txt_ico {
            get {
                object obj = ResourceManager.GetObject("ricerca_txt_ico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ricerca_word_ico {
            get {
                object obj = ResourceManager.GetObject("ricerca_word_ico", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RicercaInCategoria_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RicercaInCategoria_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RicercaModificaInCategoria_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RicercaModificaInCategoria_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RiepilogoDocumentiCercati_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RiepilogoDocumentiCercati(rollOver)", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RimuoviFileDaLotto_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RimuoviFileDaLotto_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RipristinaRiga_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("RipristinaRiga_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RipristinaRiga_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("RipristinaRiga_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RuotaDestra_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("RuotaDestra_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap RuotaSinistra_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("RuotaSinistra_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SaltaPagina_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SaltaPagina_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Salva_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("Salva_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Salva_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("Salva_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SalvaCreaNuova_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SalvaCreaNuova_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SalvaCreaNuova_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SalvaCreaNuova_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SalvaEsci_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SalvaEsci_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SalvaEsci_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SalvaEsci_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SalvaRiga_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SalvaRiga_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SalvaRiga_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SalvaRiga_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SelezionaFlagCopia_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SelezionaFlagCopia_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SelezionaFlagCopia_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SelezionaFlagCopia_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SelezionaFlagLettura_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SelezionaFlagLettura_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SelezionaFlagLettura_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SelezionaFlagLettura_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SelezionaFlagScrittura_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SelezionaFlagScrittura_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SelezionaFlagScrittura_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("SelezionaFlagScrittura_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Sfoglia_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("Sfoglia_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Sfoglia_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("Sfoglia_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap SpostaPaginaCorrente_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("SpostaPaginaCorrente_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Stampa_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("Stampa_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap StampaFileAssociatiFascicolo_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("StampaFileAssociatiFascicolo_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap suSu {
            get {
                object obj = ResourceManager.GetObject("suSu", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap TestConnessione_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("TestConnessione_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap TipiFileGestiti_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("TipiFileGestiti_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap TipiFileGestiti_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("TipiFileGestiti_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap TipologiaVisualizzazione_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("TipologiaVisualizzazione_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap TogliereFileFascicolo_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("TogliereFileFascicolo(rollOver)", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap UltimaPagina_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("UltimaPagina_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap up_out {
            get {
                object obj = ResourceManager.GetObject("up_out", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap up_over {
            get {
                object obj = ResourceManager.GetObject("up_over", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap VerificaBarcode_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("VerificaBarcode_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap VisualizzaFileFirmato_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("VisualizzaFileFirmato_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Zoom_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("Zoom_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap Zoom_rollOver_ {
            get {
                object obj = ResourceManager.GetObject("Zoom_rollOver_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ZoomIn_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("ZoomIn_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
        public static System.Drawing.Bitmap ZoomOut_rollOut_ {
            get {
                object obj = ResourceManager.GetObject("ZoomOut_rollOut_", resourceCulture);
                return ((System.Drawing.Bitmap)(obj));
            }
        }
    }
}
