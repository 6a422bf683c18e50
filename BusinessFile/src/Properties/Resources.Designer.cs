// The strongly typed resources of BusinessFile, with the images its menu asks for (the art is not in the repo: they answer null).
namespace BusinessFile.Properties {
    using System.Drawing;

    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("BusinessFile.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture { get; set; }

        private static Bitmap Immagine(string nome) {
            return (Bitmap)ResourceManager.GetObject(nome, Culture);
        }

        internal static Bitmap Alimenta_011 { get { return Immagine("Alimenta_011"); } }
        internal static Bitmap AnagraficaDitte { get { return Immagine("AnagraficaDitte"); } }
        internal static Bitmap AnagraficaGruppi { get { return Immagine("AnagraficaGruppi"); } }
        internal static Bitmap AnagraficaUtenti { get { return Immagine("AnagraficaUtenti"); } }
        internal static Bitmap ArchiviazioneSostitutivaFirmaDigitale { get { return Immagine("ArchiviazioneSostitutivaFirmaDigitale"); } }
        internal static Bitmap AssociazioniCategorieTagXML { get { return Immagine("AssociazioniCategorieTagXML"); } }
        internal static Bitmap AssociazioniDitte { get { return Immagine("AssociazioniDitte"); } }
        internal static Bitmap AssociazioniOggettiCategorie { get { return Immagine("AssociazioniOggettiCategorie"); } }
        internal static Bitmap AssociazioniTabelleBaseTabelleGestionali { get { return Immagine("AssociazioniTabelleBaseTabelleGestionali"); } }
        internal static Bitmap AssociazioniUtenti { get { return Immagine("AssociazioniUtenti"); } }
        internal static Bitmap CambioDitta { get { return Immagine("CambioDitta"); } }
        internal static Bitmap CambioPassword { get { return Immagine("CambioPassword"); } }
        internal static Bitmap CategorieDocumenti { get { return Immagine("CategorieDocumenti"); } }
        internal static Bitmap ConnessioneDB { get { return Immagine("ConnessioneDB"); } }
        internal static Bitmap Documenti { get { return Immagine("Documenti"); } }
        internal static Bitmap GestioneAnagraficaLotti { get { return Immagine("GestioneAnagraficaLotti"); } }
        internal static Bitmap GestioneClassiRaggruppamento { get { return Immagine("GestioneClassiRaggruppamento"); } }
        internal static Bitmap GestioneFascicoli { get { return Immagine("GestioneFascicoli"); } }
        internal static Bitmap GestioneIndicizzazione { get { return Immagine("GestioneIndicizzazione"); } }
        internal static Bitmap GestioneOggetti { get { return Immagine("GestioneOggetti"); } }
        internal static Bitmap GestioneTipoDocumento { get { return Immagine("GestioneTipoDocumento"); } }
        internal static Bitmap Gestione_01 { get { return Immagine("Gestione_01"); } }
        internal static Bitmap ImprontaInformaticaGestioneDelegatiConservazione { get { return Immagine("ImprontaInformaticaGestioneDelegatiConservazione"); } }
        internal static Bitmap ImprontaInformaticaGestioneDitte { get { return Immagine("ImprontaInformaticaGestioneDitte"); } }
        internal static Bitmap IntegrazioneGestionale { get { return Immagine("IntegrazioneGestionale"); } }
        internal static Bitmap IntegrazioneTramiteXML { get { return Immagine("IntegrazioneTramiteXML"); } }
        internal static Bitmap Metadati { get { return Immagine("Metadati"); } }
        internal static Bitmap ModuliMacchina { get { return Immagine("ModuliMacchina"); } }
        internal static Bitmap PacchettoDistribuzione33 { get { return Immagine("PacchettoDistribuzione33"); } }
        internal static Bitmap ParametriAccountMarcaTemporale { get { return Immagine("ParametriAccountMarcaTemporale"); } }
        internal static Bitmap ParametriBarcode { get { return Immagine("ParametriBarcode"); } }
        internal static Bitmap ParametriConnessioneDB { get { return Immagine("ParametriConnessioneDB"); } }
        internal static Bitmap ParametriFormatoFogli { get { return Immagine("ParametriFormatoFogli"); } }
        internal static Bitmap ParametriGenerali { get { return Immagine("ParametriGenerali"); } }
        internal static Bitmap ParametriScanner { get { return Immagine("ParametriScanner"); } }
        internal static Bitmap Pec_33 { get { return Immagine("Pec_33"); } }
        internal static Bitmap RicercaBase { get { return Immagine("RicercaBase"); } }
        internal static Bitmap RicercaEstesa { get { return Immagine("RicercaEstesa"); } }
        internal static Bitmap Strumenti { get { return Immagine("Strumenti"); } }
        internal static Bitmap Strumenti_02 { get { return Immagine("Strumenti_02"); } }
        internal static Bitmap StrutturaArchivio { get { return Immagine("StrutturaArchivio"); } }
        internal static Bitmap UtilityCancellazioneFileTemporanei { get { return Immagine("UtilityCancellazioneFileTemporanei"); } }
        internal static Bitmap UtilityPuliziaCartellaArchiviazione { get { return Immagine("UtilityPuliziaCartellaArchiviazione"); } }
        internal static Bitmap VerificaDocumentiMancanti { get { return Immagine("VerificaDocumentiMancanti"); } }
        internal static Bitmap pulsanti_ribbon_out { get { return Immagine("pulsanti_ribbon_out"); } }
        internal static Bitmap pulsanti_ribbon_over { get { return Immagine("pulsanti_ribbon_over"); } }
    }
}
