using System.Windows.Forms;

namespace Utility
{
    public static class ClsParametriPersonalizzazioni
    {
        public enum Paramtri
        {
            PATH_BARCODE_SPEZZAFILE = 1,
            PATH_BARCODE_LAVORO = 2,
            LOG_BARCODE_UNICO = 4,
            CATEGORIA_DEFAULT_ALLEGATI_OUTLOOK = 5,
            CATEGORIA_DEFAULT_IMPEGNI_CLIENTI_OUTLOOK = 6,
            CATEGORIA_DEFAULT_CRM_OFFERTE_OUTLOOK = 7,
            PATH_ARCHIVIAZIONEXML_XML = 8,
            PATH_ARCHIVIAZIONEXML_PDF = 9,
            PATH_ARCHIVIAZIONEXML_LAVORO = 10,
            DATA_DEFAULT_FASCICOLI_NOW = 11,
            DOCUMENTI_VIEW_LISTA_ULTIMOINSERITO = 12,
            DOCUMENTI_VIEW_FILTRO_AUTOMATICO = 13,
            CATEGORIA_DEFAULT_INTEGRAZIONE_BUSINESS = 14,
            BARCODE_GENERAZIONE_CARTELLE_VUOTE = 15,
            SCANNER_MESSAGGIO_CONFERMA_ARCHIVIAZIONE = 16,
            MULTIFILE_FILTRO_CHIUSURA_AUTOMATICA = 17, // una volta eseguito il filtro, la maschera viene chiusa
            MULTIFILE_VISUALIZZAZIONE_TABELLE_BASE_ALLINEATE = 18, // le righe del multifile vengono colorate in modo da evidenziare gli allineamenti fra tabelle base
            LOG_EXPORT_MASSIVO = 19,
            FILTRO_DOCUMENTI_LARGHEZZA_TEXT = 20, // Restringe le colonne di testo per evitare di avere colonne troppo larghe 
            FILTRO_DOCUMENTI_MULTIFILE_OR_TABELLE_BASE = 22, // Ritory errore se ci sono documenti nel multifile e tabelle base
            ASSOCIAZIONE_MULTIFILE_VISUALIZZAZIONE_DEFAULT = 24, // Determina la visualizzazione di default delle colonne in maschera di associazione multifile/tabelle base
            DOCUMENTI_APRI_CON_PROGRAMMA = 25, // consente di aprire i documenti con il programma assocciato o con quello definito dall'utente
            RICERCA_ESTESA_VIS_RIGHE_ZERO = 26, // Nella maschera di ricerca estesa imposta il numero di righe a zero
            DOCUMENTI_INS_MULTIFILE_DIS_MESSAGGIO = 27, // Nell'inserimento maniale dei documenti nella zona outlook disabilito il messaggio in questione
            SALVATAGGIO_AUTOMATICO_DOPO_SCANNERIZZAZIONE = 28, // Nella zona scanner/webcam salvo automaticamente dopo la scannerizzazione.
            TIPIDOC_CONSOLE_FATT_ELETTR_SEMPL = 29, // Crea delle liste di tipi documento specifici la gestione delle console attive/passive nelle fatture elettroniche semplificate
            LOGCOMPLETOARCHIVIAZIONELOTTI = 30, //consente di avere un log con maggiori info sul processo di archiviazione lotti nella zona easydocnews        
            LOG_OUTLOOK_ADDIN = 31, // abilito o meno la scrittura del log totale in tabella der_uffosordinary
            FENBERIA_FILE_BYTE_SIZE = 32, // contiene il valore massimo che puo assumere il file di log
            PATH_APPOGGIO_UTENTE = 33, // SOSTITUISCE PATH APPOGGIO DOCEASY
            MANTIENIFILE_ATTIVO =34, //Attivo la funzione 'Mantiene file' nella procedure di archiviazione lotti 
            NUMERO_RECORD_IN_SPEZZA_LOTTO = 35, //indica il numero di documenti da suddividere nei singoli lotti
            LOTTO_ANNO_DOCUMENTO_SCARTO_ANNOLOTTO =36, //quando abilitato nella procedura di archiviazione lotti, esegue il comportamento standard e prosegue con l'archiviazione del documento nello stesso lotto soprendo il nuovo anno legato alla data del documento.
            LOTTO_TIME_OUT_RICHIESTA_RDV = 37,//indica il timeout della richiesta dello stato rdv della procedura lotti
            OUTLOOK_AGGIUNGI_CLIENTI_FORNITORI_LEAD = 38,//aggiunge i lead in outlook quando si crea una directory in ditte
            DESTINATARI_EMAIL_PROB_ARCH_BARCODE = 42,//Aggiunge una lista di mail a cui viene notificata una mail ogni veolta che la diretory barcode è inaccessibile
            DUPLICAZIONE_GESTIONE_ASSOCIAZIONEBUSINESS = 43,//Controllo duplicati gestisce associazione business
            FE_ABILITA_MODIFICA_DOCUMENTO = 44,//Abilita la funzionalità di modifica sulle console della e-invoice
            CATEGORIA_DEFAULT_BFILE_UPLOAD = 46,//Categoria di default associata al BFILE upload
            FE_VISUALIZZA_CONSOLE_IN_BUSINESS_FILE = 47,//default(true) se true visualizza in business file le fatture elettroniche attive/passive
            FE_ABILITA_REINSERIMENTO_FATTURE_MANUALE = 48,//default(false) Abilita la funzionalità di reinserimento manuale delle fatture precedentemente cancellate da EasyDoc
            FE_ABILITA_CANCELLAZIONE_FE_RIFIUTATE_DOCEASY = 49,//Consente di cancellare le fatture rifiutate attraverso la console dalla ditta in cui sono presenti
            AS_LOTTI_CONVERTI_FILE_NON_FIRMATI = 50,//archivio p7m anche tutti i file non definiti in tipi file nella configurazione delle parti comuni
            PROTOCOLLO_ABILITA_PREASSEGNAZIONE = 51,//Se abilitato consente di preassegnare il numero di protocollo
            PERSONALIZZAZIONI_GARDENIA = 52,//Abilita alla personalizzazione forzata
            PERSONALIZZAZIONI_FENBERIA = 53,//Abilita alla personalizzazione forzata
            AS_LOTTI_LOADGRIGLIA_COMPLETA = 54, //nella maschera di archiviazione lotti, carica i file a prescindere dallo stato e dall'anno del lotto
            FE_RITARDO_SECONDI_INVIO_FE_EMESSE = 56, //attende n secondi prima di inserire in çbxstatofatture lo stato 7=pronto per invio
            DISABILITA_ACCESSO_DOCEASY_APIKEY = 57, // richiamando il webapi_documenti_easydoc in uno dei metodi che gestiscono questo parametro la chiamata verra rifiutata se c'è il parametro e il pulsante usa prametro
            FE_RINOMINA_NOMEFILE_XML_IMPORT = 58, // rinomina il file fattura elettronica mettendo il numero della fattura e la data
            _58 = FE_RINOMINA_NOMEFILE_XML_IMPORT,
            PATH_BARCODE_CARTELLA_INPUT_SPEZZAMENTO_BF = PATH_BARCODE_SPEZZAFILE, BarcodeCartellaInputSpezzamento = PATH_BARCODE_SPEZZAFILE,
            PATH_BARCODE_CARTELLA_INPUT_BF = PATH_BARCODE_LAVORO, BarcodeCartellaBase = PATH_BARCODE_LAVORO,
            CategoriaOrdiniOutlook = CATEGORIA_DEFAULT_IMPEGNI_CLIENTI_OUTLOOK, CategoriaOfferteOutlook = CATEGORIA_DEFAULT_CRM_OFFERTE_OUTLOOK,
            DATA_APERTURA_FASCICOLO_INIZIALE_UGUALE_GIORNOLAVOROSUPC = DATA_DEFAULT_FASCICOLI_NOW, FILTRACATEGORIAAPRIMAVOLTA = DOCUMENTI_VIEW_FILTRO_AUTOMATICO,
            SalvataggioAutomaticoScansione = SALVATAGGIO_AUTOMATICO_DOPO_SCANNERIZZAZIONE, MessaggioSalvataggioDocumenti = SCANNER_MESSAGGIO_CONFERMA_ARCHIVIAZIONE,
            MostraDuplicatiAssEvidenzaTabellaMultifile = MULTIFILE_VISUALIZZAZIONE_TABELLE_BASE_ALLINEATE, LOGS_EXPORT_CATEGORIE = LOG_EXPORT_MASSIVO,
            FiltriDocumenti_larghezzatext = FILTRO_DOCUMENTI_LARGHEZZA_TEXT, TIPO_PRESENTAZIONE_MULTIPLA = ASSOCIAZIONE_MULTIFILE_VISUALIZZAZIONE_DEFAULT,
            PersVisualizzaRicercheSenzaRisultati = RICERCA_ESTESA_VIS_RIGHE_ZERO, TipiDocPerFattElettrSemplificata = TIPIDOC_CONSOLE_FATT_ELETTR_SEMPL,
            OUTLOOK_REGISTRA_LOG = LOG_OUTLOOK_ADDIN, WriteSystemOutlookLog = LOG_OUTLOOK_ADDIN, MantieniFile = MANTIENIFILE_ATTIVO,
            TimeoutStatoFenberia = LOTTO_TIME_OUT_RICHIESTA_RDV, PARAMETRO_BARCODE_DESTINATARI_EMAIL_PROBLEMI = DESTINATARI_EMAIL_PROB_ARCH_BARCODE,
            FatturaFirmataAbilitaModifica = FE_ABILITA_MODIFICA_DOCUMENTO, FE_VisualizzaMenuConsolle = FE_VISUALIZZA_CONSOLE_IN_BUSINESS_FILE,
            AbilitaRipetitivitaImportFattureFE = FE_ABILITA_REINSERIMENTO_FATTURE_MANUALE, IsAbilitataCancellazioneDocEasyRiRifiutata = FE_ABILITA_CANCELLAZIONE_FE_RIFIUTATE_DOCEASY,
            AssegnaNumeroProtocolloIn_Inserimento = PROTOCOLLO_ABILITA_PREASSEGNAZIONE, MATRICOLARIO = PERSONALIZZAZIONI_GARDENIA, UsaBycappo = PERSONALIZZAZIONI_FENBERIA,
            WaitTimeInvioSdi = FE_RITARDO_SECONDI_INVIO_FE_EMESSE,
            CARICAPRIMODOCUMENTO = 59, CONSERVASCHEDALAVORAZIONEINDUPLICA, CONSERVA_FILE_NON_FIRMATO_SE_INVIATO, ComportamentoMaschera, ESPANSO_AUTOMATICO,
            FILTROTABELLEBASEDASSOCIARE, Gestione_smistamento_email_RicercaIndirizzoEmailNelleAnagrafiche, NumeroAnniPrecedentiConservabiliPerAnnoImposta,
            PAR_ABILITA_ASSCOCIAZIONI_MULTIPLE_AGGIUNTIVE, RiportaErroriLotti_XML, SUDDIVIDI_QUERY_PER_BARCODE_BF, SalvaInteraCartellaAbilitata, VisualizzaDocModificaDopoEstratto
        }
    }
}
