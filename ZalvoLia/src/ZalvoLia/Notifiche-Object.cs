/*
 * Plain data containers for notification results: a DatiNotifiche instance holds one list of
 * DatiNotificaPec entries and one of DatiNotificheSdi entries, both created empty by its
 * constructor. Each entry carries its message ids, the paths of the .eml and .xml files and the
 * mail arrival time. A DatiNotificheSdi entry may also get one FatturePassive attached through
 * AddFatturaPassiva, which derives the bare file name from the path. No member holds logic beyond
 * that method and the constructor.
 */
namespace ZalvoLia
{
    public class DatiNotificaPec
    {
        public enum TipoAvviso
        {
            ACCETTAZIONE = 1
            , NON_ACCETTAZIONE = 2
            , CONSEGNA = 3
            , NON_CONSEGNA = 4

        }

        /// <summary>
        /// The enum values start at 1, so on a new instance this field holds 0, which matches no
        /// named member until tipo is assigned.
        /// </summary>
        public TipoAvviso tipo;

        public string mittente;
        public string destinatario;
        public string oggetto;

        public string uniqueMessageId_EmailFattura;
        public string uniqueMessageId_EmailNotifica;
        public string pathFileEml;
        public string pathFileXml;
        public System.DateTime dataArrivoMail;
    }

    public class FatturePassive
    {
        public string nomeFileNoExt;
        public string pathFile;
        public string formato;
        public string note;
    }

    public class DatiNotificheSdi
    {
        public enum TipoNotifica
        {
            SCARTO_SDI = 1
            , CONSEGNA_PA = 2
            , MANCATA_CONSEGNA_PA = 3
            , IMPOSSIBILITA_RECAPITO_PA = 4
            , ACCETTAZIONE_PA = 5
            , RIFIUTO_PA = 6
            , DECORRENZA_TERMINI = 7
            , METADATI_FATTURA = 8
            , SCARTO_ESITO_COMMITTENTE = 9
            , NOTIFICA_ESITO_COMMITTENTE = 10
            , ACCETTAZIONE_P7M_PA = 11
            , RIFIUTO_P7M_PA = 12
            , ACCETTAZIONE_FATTURA_ATTIVA = 13
            , RIFIUTO_FATTURA_ATTIVA = 14
        }

        /// <summary>
        /// As with TipoAvviso, a fresh instance holds 0 here, which is not a named TipoNotifica
        /// value.
        /// </summary>
        public TipoNotifica tipo;

        public string idSdi;
        public string nomeFileFattura;
        public bool bRiferimentiFattura;
        public string numeroRiferimFattura;
        public string annoRiferimFattura;
        public string posizRiferimFattura;
        public System.Collections.Generic.List<string> errori;
        public string descrizione;
        public System.DateTime dataConsegna;

        public string uniqueMessageId_EmailNotifica;
        public string pathFileEml;
        public string pathFileXml;
        public System.DateTime dataArrivoMail;

        public string messageIdCommittente;
        public Notifiche.Scarto_Type tipoScartoEsitoCommittente;

        public FatturePassive fatturaPassiva;
        public string hash;

        public void AddFatturaPassiva(string pathFile, string formato, string note, string cartellaLavoro)
        {
            FatturePassive fattura = new FatturePassive();
            fattura.pathFile = pathFile;
            fattura.nomeFileNoExt = System.IO.Path.GetFileNameWithoutExtension(pathFile);

            // Strips a second .xml extension, compared case-insensitively: "fattura.XML.p7m" gives
            // "fattura.XML" above, then "fattura" here, while "fattura.xml" already gives
            // "fattura" and is left alone.
            if (System.IO.Path.GetExtension(fattura.nomeFileNoExt).ToLower() == ".xml")
            {
                fattura.nomeFileNoExt = System.IO.Path.GetFileNameWithoutExtension(fattura.nomeFileNoExt);
            }

            fattura.formato = formato;
            fattura.note = note;

            // Overwrites any earlier attachment, so each notification keeps only one passive
            // invoice.
            this.fatturaPassiva = fattura;
        }
    }

    public class DatiNotifiche
    {
        public System.Collections.Generic.List<DatiNotificaPec> notifichePec;
        public System.Collections.Generic.List<DatiNotificheSdi> notificheSdi;

        //notifiche
        public DatiNotifiche()
        {
            // The lists start empty rather than null, so callers can add entries right away.
            notifichePec = new System.Collections.Generic.List<DatiNotificaPec>();
            notificheSdi = new System.Collections.Generic.List<DatiNotificheSdi>();
        }
    }
}
