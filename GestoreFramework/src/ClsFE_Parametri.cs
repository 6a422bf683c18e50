/*
 * Holds one parameter record, keyed by DittaImprontaInf, as a set of plain properties and converts
 * it to and from the DB.FE_Parametri record. Reads go through GetByPk or GetAllCollection, which
 * build objects with GetFE_ParametriByDb and decrypt the stored passwords according to the
 * Converita markers. Writes go through ValorizzaRecord, which encrypts the passwords and maps
 * empty strings to null before Insert, Update, Delete or AggiornaProgressivo. Valida checks the
 * required fields before a save and tells the caller whether an error must block it.
 * GestioneProgressivoInvio derives the next ProgressivoInvio by counting up a string over a
 * 36-symbol alphabet, checks that the stored value still matches, and then writes the new value
 * back.
 */
using System;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Derives from Cls_Base, which supplies senderPerGestore and the static GetChiamante helper.
    /// senderPerGestore is the sender for error reports from Insert, Update and Delete, and
    /// GetChiamante builds the caller labels used in every error report here.
    /// </summary>
    public class ClsFE_Parametri : Cls_Base
    {
        #region Property
        /// <summary>
        /// Key of the record. GetByPk and GetParametri look the row up by this value, and it is the
        /// first field Valida demands; when it is empty, Valida returns at once without checking
        /// anything else.
        /// </summary>
        private string _DittaImprontaInf;
        /// <summary>
        /// Transmitter country and code. Valida requires both, and SetNull does not cover them, so
        /// an empty value would be written as an empty string rather than null.
        /// </summary>
        private string _Tramisttente_IdPaese;
        private string _Tramisttente_IdCodice;
        /// <summary>
        /// Current transmission progressive as stored. Every character must appear in
        /// valoriProgrAmmessi for GetProgressivoFatturaElettronica to advance it, so lowercase
        /// letters are rejected there, even though GestioneProgressivoInvio compares stored and
        /// in-memory values without regard to case.
        /// </summary>
        private string _ProgressivoInvio;
        private string _Trasmittente_Telefono;
        private string _Trasmittente_Email;
        /// <summary>
        /// Supplier country and code. Valida requires both, and like the transmitter identifiers
        /// they are not converted to null by SetNull.
        /// </summary>
        private string _Cedente_IdPaese;
        private string _Cedente_IdCodice;
        private string _Cedente_CodiceFiscale;
        private string _Cedente_Denominazione;
        private string _Cedente_Nome;
        private string _Cedente_Cognome;
        private string _Cedente_Titolo;
        private string _Cedente_CodEori;
        private string _Cedente_AlboProfessionale;
        private string _Cedente_ProvinciaAlbo;
        private string _Cedente_NumeroIscrizioneAlbo;
        /// <summary>
        /// The loaders turn a null on the record into a fixed sentinel date, so the property is
        /// never null after loading. ValorizzaRecord turns that sentinel back into null on save,
        /// which means a real date equal to the sentinel cannot be stored.
        /// </summary>
        private DateTime? _Cedente_DataIscrizioneAlbo;
        private string _Cedente_Indirizzo;
        private string _Cedente_NumeroCivico;
        private string _Cedente_Cap;
        private string _Cedente_Comune;
        private string _Cedente_Provincia;
        private string _Cedente_Nazione;
        /// <summary>
        /// Second address group of the supplier. Valida requires its address, CAP, Comune and
        /// Nazione only when Cedente_Organiz_Presente is true, but it checks the CAP for being
        /// numeric whenever it is filled in.
        /// </summary>
        private string _Cedente_Organiz_Indirizzo;
        private string _Cedente_Organiz_NumeroCivico;
        private string _Cedente_Organiz_Cap;
        private string _Cedente_Organiz_Comune;
        private string _Cedente_Organiz_Provincia;
        private string _Cedente_Organiz_Nazione;
        /// <summary>
        /// The nullable _Presente flags drive Valida. For the Organiz, Rea, Rappresent and Terzo
        /// flags, a null value is an error and a true value makes that group's key fields required.
        /// Cedente_Contatti_Presente is not checked by Valida at all.
        /// </summary>
        private bool? _Cedente_Rea_Presente;
        private string _Cedente_Rea_Ufficio;
        private string _Cedente_Rea_Numero;
        /// <summary>
        /// Nullable decimal copied as is in every direction; Valida does not check it even when the
        /// Rea group is present.
        /// </summary>
        private decimal? _Cedente_Rea_Capitale;
        private string _Cedente_Rea_SocioUnico;
        private string _Cedente_Rea_StatoLiquidazione;
        private bool? _Cedente_Contatti_Presente;
        private string _Cedente_Contatti_Telefono;
        private string _Cedente_Contatti_Fax;
        private string _Cedente_Contatti_Email;
        private string _Cedente_RifAmministrazione;
        /// <summary>
        /// Representative identifiers. When Rappresent_Presente is true, Valida requires IdPaese
        /// and IdCodice; none of the name fields of this group is checked.
        /// </summary>
        private string _Rappresent_IdPaese;
        private string _Rappresent_IdCodice;
        private string _Rappresent_CodiceFiscale;
        private string _Rappresent_Denominazione;
        private string _Rappresent_Nome;
        private string _Rappresent_Cognome;
        private string _Rappresent_Titolo;
        private string _Rappresent_CodEori;
        /// <summary>
        /// Third-party identifiers. When Terzo_Presente is set, Valida accepts either a
        /// Terzo_CodiceFiscale or both IdPaese and IdCodice.
        /// </summary>
        private string _Terzo_IdPaese;
        private string _Terzo_IdCodice;
        private string _Terzo_CodiceFiscale;
        private string _Terzo_Denominazione;
        private string _Terzo_Nome;
        private string _Terzo_Cognome;
        private string _Terzo_Titolo;
        private string _Terzo_CodEori;
        private string _indirizzoPecSdi;
        private string _userNamePec;
        /// <summary>
        /// Plain text while the object is in memory after GetByPk. Only the record built by
        /// ValorizzaRecord carries the encrypted form, together with ConveritaPec set to 2.
        /// </summary>
        private string _passwordPec;
        private string _portaPec;
        private string _smtpServer;
        private string _indirizzoMittente;
        private int? _maxDimInBytes;
        private string _imapAddress;
        private string _imapPort;
        private string _mailbox;
        private string _nomeXMLAllegatoCertificazione;
        /// <summary>
        /// Nullable protocol number copied unchanged by Clone, the loaders and ValorizzaRecord; no
        /// method here interprets its value.
        /// </summary>
        private int? _ProtSMTP;
        private string _dominioDocEasy;
        private string _userDocEasy;
        /// <summary>
        /// passwordDocEasy and PasswordDocEasyApi are stored and decoded under the single marker
        /// ConveritaDocEasy, so both must be in the same stored form for loading to decode them
        /// correctly.
        /// </summary>
        private string _passwordDocEasy;
        private string _UtenteDocEasyApi;
        private string _PasswordDocEasyApi;
        private string _CartellaPadre;
        private string _IdTipoCartella;
        private string _testoPreavvisoIsNonConsegna;
        /// <summary>
        /// An empty value is replaced by a fixed seven-zero code, both when loading through
        /// GetFE_ParametriByDb and when saving through ValorizzaRecord. After passing through
        /// either path the field is never empty.
        /// </summary>
        private string _Passive_CodDest;
        private string _Passive_IndirizzoPecSdi;
        private string _Passive_IndirizzoPec;
        private string _Passive_UsernamePec;
        /// <summary>
        /// Decoded on load and encoded on save under ConveritaPecPassive, separately from the
        /// active-side password and its marker.
        /// </summary>
        private string _Passive_PasswordPec;
        private string _Passive_Mailbox;
        private string _Passive_SmtpPec;
        private string _Passive_PortaPec;
        private int? _Passive_ProtocolloSmtp;
        private string _Passive_ImapAddress;
        private string _Passive_ImapPort;
        private string _Passive_NomeAllegatoCert;
        private string _Passive_PreavvisoIsNonConsegna;
        private int? _Passive_MaxDimFattInBytes;
        /// <summary>
        /// Markers that tell how the matching password is stored. The loader decodes 2 with
        /// ClsEncryptionSecurity.DecryptData and 1 with ClsCrypt.GetPasswordDecrypt; any other
        /// value, null included, leaves the stored text as it is. ConveritaPec covers passwordPec,
        /// and ConveritaPecPassive covers Passive_PasswordPec.
        /// </summary>
        private int? _ConveritaDocEasy;
        private int? _ConveritaPec;
        private int? _ConveritaPecPassive;
        /// <summary>
        /// The properties for these two ids sit in the non-persistent region, yet both loaders read
        /// them from DB.FE_Parametri and ValorizzaRecord writes them back like the other fields.
        /// </summary>
        private int? _IdProviderInvio;
        private int? _IdProviderRicezione;
        private string _mailboxArchivio;
        private string _Passive_MailboxArchivio;
        /// <summary>
        /// Every property in this region is a plain get/set wrapper with no checks. Validation
        /// happens only in Valida, and conversion only in the loaders and ValorizzaRecord, so
        /// assigning a property never fails and never normalizes the value.
        /// </summary>
        public string DittaImprontaInf
        {
            get
            {
                return _DittaImprontaInf;
            }
            set { _DittaImprontaInf = value; }
        }
        public string Tramisttente_IdPaese
        {
            get
            {
                return _Tramisttente_IdPaese;
            }
            set { _Tramisttente_IdPaese = value; }
        }
        public string Tramisttente_IdCodice
        {
            get
            {
                return _Tramisttente_IdCodice;
            }
            set { _Tramisttente_IdCodice = value; }
        }
        public string ProgressivoInvio
        {
            get
            {
                return _ProgressivoInvio;
            }
            set { _ProgressivoInvio = value; }
        }
        /// <summary>
        /// This initializer does not survive construction. SetDefault first copies the value from
        /// an empty DB record and then sets the property to an empty string, so a new object never
        /// carries this literal unless it is assigned later.
        /// </summary>
        private string _FormatoTrasmissione = "SDI11";
        public string FormatoTrasmissione
        {
            get
            {
                return _FormatoTrasmissione;
            }
            set { _FormatoTrasmissione = value; }
        }
        public string Trasmittente_Telefono
        {
            get
            {
                return _Trasmittente_Telefono;
            }
            set { _Trasmittente_Telefono = value; }
        }
        public string Trasmittente_Email
        {
            get
            {
                return _Trasmittente_Email;
            }
            set { _Trasmittente_Email = value; }
        }
        public string Cedente_IdPaese
        {
            get
            {
                return _Cedente_IdPaese;
            }
            set { _Cedente_IdPaese = value; }
        }
        public string Cedente_IdCodice
        {
            get
            {
                return _Cedente_IdCodice;
            }
            set { _Cedente_IdCodice = value; }
        }
        public string Cedente_CodiceFiscale
        {
            get
            {
                return _Cedente_CodiceFiscale;
            }
            set { _Cedente_CodiceFiscale = value; }
        }
        public string Cedente_Denominazione
        {
            get
            {
                return _Cedente_Denominazione;
            }
            set { _Cedente_Denominazione = value; }
        }
        public string Cedente_Nome
        {
            get
            {
                return _Cedente_Nome;
            }
            set { _Cedente_Nome = value; }
        }
        public string Cedente_Cognome
        {
            get
            {
                return _Cedente_Cognome;
            }
            set { _Cedente_Cognome = value; }
        }
        public string Cedente_Titolo
        {
            get
            {
                return _Cedente_Titolo;
            }
            set { _Cedente_Titolo = value; }
        }
        public string Cedente_CodEori
        {
            get
            {
                return _Cedente_CodEori;
            }
            set { _Cedente_CodEori = value; }
        }
        public string Cedente_AlboProfessionale
        {
            get
            {
                return _Cedente_AlboProfessionale;
            }
            set { _Cedente_AlboProfessionale = value; }
        }
        public string Cedente_ProvinciaAlbo
        {
            get
            {
                return _Cedente_ProvinciaAlbo;
            }
            set { _Cedente_ProvinciaAlbo = value; }
        }
        public string Cedente_NumeroIscrizioneAlbo
        {
            get
            {
                return _Cedente_NumeroIscrizioneAlbo;
            }
            set { _Cedente_NumeroIscrizioneAlbo = value; }
        }
        public DateTime? Cedente_DataIscrizioneAlbo
        {
            get
            {
                return _Cedente_DataIscrizioneAlbo;
            }
            set { _Cedente_DataIscrizioneAlbo = value; }
        }
        /// <summary>
        /// String view of _Cedente_DataIscrizioneAlbo with no storage of its own. The getter
        /// formats through TnetConvert.ToDataString, and the setter replaces the date with whatever
        /// TnetConvert.ToDatetimeOrNull returns. When the record's date was null, a loaded object
        /// shows the formatted sentinel here rather than an empty string.
        /// </summary>
        public string Cedente_DataIscrizioneAlbo_Str
        {
            get
            {
                return TnetConvert.ToDataString(_Cedente_DataIscrizioneAlbo);
            }
            set { _Cedente_DataIscrizioneAlbo = TnetConvert.ToDatetimeOrNull(value); }
        }
        /// <summary>
        /// Starts empty. SetDefault sets it to the Codice of the first FE_RegimeFiscale decoding
        /// entry when that collection has any entries, and Valida rejects an empty value.
        /// </summary>
        private string _Cedente_RegimeFiscale = "";
        public string Cedente_RegimeFiscale
        {
            get
            {
                return _Cedente_RegimeFiscale;
            }
            set { _Cedente_RegimeFiscale = value; }
        }
        public string Cedente_Indirizzo
        {
            get
            {
                return _Cedente_Indirizzo;
            }
            set { _Cedente_Indirizzo = value; }
        }
        public string Cedente_NumeroCivico
        {
            get
            {
                return _Cedente_NumeroCivico;
            }
            set { _Cedente_NumeroCivico = value; }
        }
        public string Cedente_Cap
        {
            get
            {
                return _Cedente_Cap;
            }
            set { _Cedente_Cap = value; }
        }
        public string Cedente_Comune
        {
            get
            {
                return _Cedente_Comune;
            }
            set { _Cedente_Comune = value; }
        }
        public string Cedente_Provincia
        {
            get
            {
                return _Cedente_Provincia;
            }
            set { _Cedente_Provincia = value; }
        }
        public string Cedente_Nazione
        {
            get
            {
                return _Cedente_Nazione;
            }
            set { _Cedente_Nazione = value; }
        }
        /// <summary>
        /// SetDefault repeats this false assignment for all five group flags after copying the
        /// empty DB record, so a new object starts with every group turned off rather than null,
        /// and Valida passes the null checks.
        /// </summary>
        private bool? _Cedente_Organiz_Presente = false;
        public bool? Cedente_Organiz_Presente
        {
            get
            {
                return _Cedente_Organiz_Presente;
            }
            set { _Cedente_Organiz_Presente = value; }
        }
        public string Cedente_Organiz_Indirizzo
        {
            get
            {
                return _Cedente_Organiz_Indirizzo;
            }
            set { _Cedente_Organiz_Indirizzo = value; }
        }
        public string Cedente_Organiz_NumeroCivico
        {
            get
            {
                return _Cedente_Organiz_NumeroCivico;
            }
            set { _Cedente_Organiz_NumeroCivico = value; }
        }
        public string Cedente_Organiz_Cap
        {
            get
            {
                return _Cedente_Organiz_Cap;
            }
            set { _Cedente_Organiz_Cap = value; }
        }
        public string Cedente_Organiz_Comune
        {
            get
            {
                return _Cedente_Organiz_Comune;
            }
            set { _Cedente_Organiz_Comune = value; }
        }
        public string Cedente_Organiz_Provincia
        {
            get
            {
                return _Cedente_Organiz_Provincia;
            }
            set { _Cedente_Organiz_Provincia = value; }
        }
        public string Cedente_Organiz_Nazione
        {
            get
            {
                return _Cedente_Organiz_Nazione;
            }
            set { _Cedente_Organiz_Nazione = value; }
        }
        public bool? Cedente_Rea_Presente
        {
            get
            {
                return _Cedente_Rea_Presente;
            }
            set { _Cedente_Rea_Presente = value; }
        }
        public string Cedente_Rea_Ufficio
        {
            get
            {
                return _Cedente_Rea_Ufficio;
            }
            set { _Cedente_Rea_Ufficio = value; }
        }
        public string Cedente_Rea_Numero
        {
            get
            {
                return _Cedente_Rea_Numero;
            }
            set { _Cedente_Rea_Numero = value; }
        }
        public decimal? Cedente_Rea_Capitale
        {
            get
            {
                return _Cedente_Rea_Capitale;
            }
            set { _Cedente_Rea_Capitale = value; }
        }
        public string Cedente_Rea_SocioUnico
        {
            get
            {
                return _Cedente_Rea_SocioUnico;
            }
            set { _Cedente_Rea_SocioUnico = value; }
        }
        public string Cedente_Rea_StatoLiquidazione
        {
            get
            {
                return _Cedente_Rea_StatoLiquidazione;
            }
            set { _Cedente_Rea_StatoLiquidazione = value; }
        }
        public bool? Cedente_Contatti_Presente
        {
            get
            {
                return _Cedente_Contatti_Presente;
            }
            set { _Cedente_Contatti_Presente = value; }
        }
        public string Cedente_Contatti_Telefono
        {
            get
            {
                return _Cedente_Contatti_Telefono;
            }
            set { _Cedente_Contatti_Telefono = value; }
        }
        public string Cedente_Contatti_Fax
        {
            get
            {
                return _Cedente_Contatti_Fax;
            }
            set { _Cedente_Contatti_Fax = value; }
        }
        public string Cedente_Contatti_Email
        {
            get
            {
                return _Cedente_Contatti_Email;
            }
            set { _Cedente_Contatti_Email = value; }
        }
        public string Cedente_RifAmministrazione
        {
            get
            {
                return _Cedente_RifAmministrazione;
            }
            set { _Cedente_RifAmministrazione = value; }
        }
        private bool? _Rappresent_Presente = false;
        public bool? Rappresent_Presente
        {
            get
            {
                return _Rappresent_Presente;
            }
            set { _Rappresent_Presente = value; }
        }
        public string Rappresent_IdPaese
        {
            get
            {
                return _Rappresent_IdPaese;
            }
            set { _Rappresent_IdPaese = value; }
        }
        public string Rappresent_IdCodice
        {
            get
            {
                return _Rappresent_IdCodice;
            }
            set { _Rappresent_IdCodice = value; }
        }
        public string Rappresent_CodiceFiscale
        {
            get
            {
                return _Rappresent_CodiceFiscale;
            }
            set { _Rappresent_CodiceFiscale = value; }
        }
        public string Rappresent_Denominazione
        {
            get
            {
                return _Rappresent_Denominazione;
            }
            set { _Rappresent_Denominazione = value; }
        }
        public string Rappresent_Nome
        {
            get
            {
                return _Rappresent_Nome;
            }
            set { _Rappresent_Nome = value; }
        }
        public string Rappresent_Cognome
        {
            get
            {
                return _Rappresent_Cognome;
            }
            set { _Rappresent_Cognome = value; }
        }
        public string Rappresent_Titolo
        {
            get
            {
                return _Rappresent_Titolo;
            }
            set { _Rappresent_Titolo = value; }
        }
        public string Rappresent_CodEori
        {
            get
            {
                return _Rappresent_CodEori;
            }
            set { _Rappresent_CodEori = value; }
        }
        private bool? _Terzo_Presente = false;
        public bool? Terzo_Presente
        {
            get
            {
                return _Terzo_Presente;
            }
            set { _Terzo_Presente = value; }
        }
        public string Terzo_IdPaese
        {
            get
            {
                return _Terzo_IdPaese;
            }
            set { _Terzo_IdPaese = value; }
        }
        public string Terzo_IdCodice
        {
            get
            {
                return _Terzo_IdCodice;
            }
            set { _Terzo_IdCodice = value; }
        }
        public string Terzo_CodiceFiscale
        {
            get
            {
                return _Terzo_CodiceFiscale;
            }
            set { _Terzo_CodiceFiscale = value; }
        }
        public string Terzo_Denominazione
        {
            get
            {
                return _Terzo_Denominazione;
            }
            set { _Terzo_Denominazione = value; }
        }
        public string Terzo_Nome
        {
            get
            {
                return _Terzo_Nome;
            }
            set { _Terzo_Nome = value; }
        }
        public string Terzo_Cognome
        {
            get
            {
                return _Terzo_Cognome;
            }
            set { _Terzo_Cognome = value; }
        }
        public string Terzo_Titolo
        {
            get
            {
                return _Terzo_Titolo;
            }
            set { _Terzo_Titolo = value; }
        }
        public string Terzo_CodEori
        {
            get
            {
                return _Terzo_CodEori;
            }
            set { _Terzo_CodEori = value; }
        }
        public string indirizzoPecSdi
        {
            get
            {
                return _indirizzoPecSdi;
            }
            set { _indirizzoPecSdi = value; }
        }
        public string userNamePec
        {
            get
            {
                return _userNamePec;
            }
            set { _userNamePec = value; }
        }
        /// <summary>
        /// After GetByPk this holds the decoded password. ValorizzaRecord encrypts only into the
        /// returned record and never writes the encrypted text back here, so saving repeatedly does
        /// not encrypt an already encrypted value.
        /// </summary>
        public string passwordPec
        {
            get
            {
                return _passwordPec;
            }
            set { _passwordPec = value; }
        }
        public string portaPec
        {
            get
            {
                return _portaPec;
            }
            set { _portaPec = value; }
        }
        public string smtpServer
        {
            get
            {
                return _smtpServer;
            }
            set { _smtpServer = value; }
        }
        public string indirizzoMittente
        {
            get
            {
                return _indirizzoMittente;
            }
            set { _indirizzoMittente = value; }
        }
        public int? maxDimInBytes
        {
            get
            {
                return _maxDimInBytes;
            }
            set { _maxDimInBytes = value; }
        }
        public string imapAddress
        {
            get
            {
                return _imapAddress;
            }
            set { _imapAddress = value; }
        }
        public string imapPort
        {
            get
            {
                return _imapPort;
            }
            set { _imapPort = value; }
        }
        public string mailbox
        {
            get
            {
                return _mailbox;
            }
            set { _mailbox = value; }
        }
        public string nomeXMLAllegatoCertificazione
        {
            get
            {
                return _nomeXMLAllegatoCertificazione;
            }
            set { _nomeXMLAllegatoCertificazione = value; }
        }
        public int? ProtSMTP
        {
            get
            {
                return _ProtSMTP;
            }
            set { _ProtSMTP = value; }
        }
        public string dominioDocEasy
        {
            get
            {
                return _dominioDocEasy;
            }
            set { _dominioDocEasy = value; }
        }
        public string userDocEasy
        {
            get
            {
                return _userDocEasy;
            }
            set { _userDocEasy = value; }
        }
        public string passwordDocEasy
        {
            get
            {
                return _passwordDocEasy;
            }
            set { _passwordDocEasy = value; }
        }
        public string UtenteDocEasyApi
        {
            get
            {
                return _UtenteDocEasyApi;
            }
            set { _UtenteDocEasyApi = value; }
        }
        public string PasswordDocEasyApi
        {
            get
            {
                return _PasswordDocEasyApi;
            }
            set { _PasswordDocEasyApi = value; }
        }
        public string CartellaPadre
        {
            get
            {
                return _CartellaPadre;
            }
            set { _CartellaPadre = value; }
        }
        public string IdTipoCartella
        {
            get
            {
                return _IdTipoCartella;
            }
            set { _IdTipoCartella = value; }
        }
        public string testoPreavvisoIsNonConsegna
        {
            get
            {
                return _testoPreavvisoIsNonConsegna;
            }
            set { _testoPreavvisoIsNonConsegna = value; }
        }
        public string Passive_CodDest
        {
            get
            {
                return _Passive_CodDest;
            }
            set { _Passive_CodDest = value; }
        }
        public string Passive_IndirizzoPecSdi
        {
            get
            {
                return _Passive_IndirizzoPecSdi;
            }
            set { _Passive_IndirizzoPecSdi = value; }
        }
        public string Passive_IndirizzoPec
        {
            get
            {
                return _Passive_IndirizzoPec;
            }
            set { _Passive_IndirizzoPec = value; }
        }
        public string Passive_UsernamePec
        {
            get
            {
                return _Passive_UsernamePec;
            }
            set { _Passive_UsernamePec = value; }
        }
        public string Passive_PasswordPec
        {
            get
            {
                return _Passive_PasswordPec;
            }
            set { _Passive_PasswordPec = value; }
        }
        public string Passive_Mailbox
        {
            get
            {
                return _Passive_Mailbox;
            }
            set { _Passive_Mailbox = value; }
        }
        public string Passive_SmtpPec
        {
            get
            {
                return _Passive_SmtpPec;
            }
            set { _Passive_SmtpPec = value; }
        }
        public string Passive_PortaPec
        {
            get
            {
                return _Passive_PortaPec;
            }
            set { _Passive_PortaPec = value; }
        }
        public int? Passive_ProtocolloSmtp
        {
            get
            {
                return _Passive_ProtocolloSmtp;
            }
            set { _Passive_ProtocolloSmtp = value; }
        }
        public string Passive_ImapAddress
        {
            get
            {
                return _Passive_ImapAddress;
            }
            set { _Passive_ImapAddress = value; }
        }
        public string Passive_ImapPort
        {
            get
            {
                return _Passive_ImapPort;
            }
            set { _Passive_ImapPort = value; }
        }
        public string Passive_NomeAllegatoCert
        {
            get
            {
                return _Passive_NomeAllegatoCert;
            }
            set { _Passive_NomeAllegatoCert = value; }
        }
        public string Passive_PreavvisoIsNonConsegna
        {
            get
            {
                return _Passive_PreavvisoIsNonConsegna;
            }
            set { _Passive_PreavvisoIsNonConsegna = value; }
        }
        public int? Passive_MaxDimFattInBytes
        {
            get
            {
                return _Passive_MaxDimFattInBytes;
            }
            set { _Passive_MaxDimFattInBytes = value; }
        }
        /// <summary>
        /// True for objects built by the constructors or by Clone, and false for objects built by
        /// GetFE_ParametriByDb. No method here reads it, and Insert, Update and Delete leave it
        /// unchanged.
        /// </summary>
        private bool _IsNew = true;
        public bool IsNew
        {
            get
            {
                return _IsNew;
            }
            set { _IsNew = value; }
        }
        public string mailboxArchivio
        {
            get
            {
                return _mailboxArchivio;
            }
            set { _mailboxArchivio = value; }
        }
        public string Passive_MailboxArchivio
        {
            get
            {
                return _Passive_MailboxArchivio;
            }
            set { _Passive_MailboxArchivio = value; }
        }
        public int? ConveritaDocEasy
        {
            get
            {
                return _ConveritaDocEasy;
            }
            set { _ConveritaDocEasy = value; }
        }
        public int? ConveritaPec
        {
            get
            {
                return _ConveritaPec;
            }
            set { _ConveritaPec = value; }
        }
        public int? ConveritaPecPassive
        {
            get
            {
                return _ConveritaPecPassive;
            }
            set { _ConveritaPecPassive = value; }
        }
        #endregion
        #region Property Non Persistenti

        public int? IdProviderInvio
        {
            get
            {
                return _IdProviderInvio;
            }
            set { _IdProviderInvio = value; }
        }
        public int? IdProviderRicezione
        {
            get
            {
                return _IdProviderRicezione;
            }
            set { _IdProviderRicezione = value; }
        }

        /// <summary>
        /// No method here reads or writes these auto-properties. Clone, the loaders and
        /// ValorizzaRecord all skip them, so they are neither persisted nor copied.
        /// </summary>
        public string DittaBfCod { get; set; }
        public string DittaBfDescr { get; set; }

        #endregion

        /// <summary>
        /// Ordered alphabet for the progressive: the ten digits, then A to Z, for 36 symbols.
        /// FindNextProgressivo takes the next array element as the successor of a character, so
        /// this order defines the counting sequence; for example, 9 is followed by A and Y by Z,
        /// while Z is handled separately and wraps to 0.
        /// </summary>
        private string[] valoriProgrAmmessi = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"};
        /// <summary>
        /// Class name passed to GetChiamante to build the caller label used in error reports.
        /// </summary>
        private const string NomeClasse = "ClsFE_Parametri";
        #region Costruttore
        /// <summary>
        /// Runs SetDefault, so even a bare instance calls ClsFE_Decodifica.GetAllCollection.
        /// GetFE_ParametriByDb and Clone both create objects through this constructor and then
        /// overwrite the fields.
        /// </summary>
        public ClsFE_Parametri()
        {
            SetDefault();
        }

        /// <summary>
        /// Copies the values of a freshly built DB.FE_Parametri into this object, then forces the
        /// group flags to false, clears FormatoTrasmissione and two Rea strings, and finally picks
        /// a default fiscal regime. The order matters, because GetClsFE_ParametriByDb overwrites
        /// every property, including anything assigned before it.
        /// </summary>
        private void SetDefault()
        {
            DB.FE_Parametri db = new DB.FE_Parametri();
            // Raw copy without the password decoding done by GetFE_ParametriByDb. A null date on
            // the empty record becomes the sentinel date here.
            GetClsFE_ParametriByDb(db);
            FormatoTrasmissione = "";
            Terzo_Presente = false;
            Rappresent_Presente = false;
            Cedente_Organiz_Presente = false;
            Cedente_Contatti_Presente = false;
            Cedente_Rea_Presente = false;
            Cedente_Rea_SocioUnico = "";
            Cedente_Rea_StatoLiquidazione = "";

            // Takes the first entry of the FE_RegimeFiscale decoding table as the default. When
            // the collection is null or empty, Cedente_RegimeFiscale keeps the value copied from
            // the empty record.
            ClsFE_Decodifica_Collection collection = ClsFE_Decodifica.GetAllCollection(FE_TabellaDecodifica.FE_RegimeFiscale);
            if (collection != null && collection.Count > 0)
            {
                Cedente_RegimeFiscale = collection[0].Codice;
            }
        }

        /// <summary>
        /// Same defaults as the parameterless constructor, but passes senderPerGestore to the base
        /// class, so Insert, Update and Delete report their errors to that sender.
        /// </summary>
        public ClsFE_Parametri(object senderPerGestore)
            : base(senderPerGestore)
        {
            SetDefault();
        }
        #endregion
        #region CRUD
        /// <summary>
        /// Builds the record with ValorizzaRecord, so passwords are encrypted and blanks are
        /// nulled, then inserts it. Valida is not called here. Any exception is reported through
        /// ClsGestioneMessaggi with this object's senderPerGestore and turned into false, so the
        /// caller only sees the boolean.
        /// </summary>
        public bool Insert()
        {
            string strNomeFunzione = "Insert";
            string strChiamante = GetChiamante(NomeClasse, strNomeFunzione);
            try
            {
                // ValorizzaRecord runs inside the try, so a failure while encrypting is reported
                // the same way as a database error.
                DB.FE_Parametri db = ValorizzaRecord();
                int id = db.Insert();

                // -1 is the only value treated as failure; any other result counts as success, and
                // the returned id is not stored on this object.
                if (id == -1)
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strChiamante, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE_APPLICATIVO);
                return false;
            }
        }

        /// <summary>
        /// Checks the required fields and returns true only when every rule passes. errore collects
        /// one message per failed rule, each preceded by a newline, so a non-empty result starts
        /// with a line break. bloccaInserimento is set only for a missing DittaImprontaInf or a
        /// non-numeric Cedente_Organiz_Cap; every other failure only makes the result false.
        /// </summary>
        public bool Valida(out string errore, out bool bloccaInserimento)
        {
            bool res = true;
            errore = "";
            string strNomeFunzione = "Valida";
            bloccaInserimento = false;
            string strChiamante = GetChiamante(NomeClasse, strNomeFunzione);
            try
            {
                // When the key is missing, Valida returns immediately with a single message and no
                // leading newline, so none of the other rules is evaluated.
                if (string.IsNullOrEmpty(DittaImprontaInf))
                {
                    errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_1);
                    bloccaInserimento = true;
                    return false;
                }
                // From here on, each failed check appends its message and clears res without
                // returning, so the caller receives every problem in one pass rather than only the
                // first.
                if (string.IsNullOrEmpty(Tramisttente_IdPaese))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_2);
                    res = false;
                }
                if (string.IsNullOrEmpty(Tramisttente_IdCodice))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_3);
                    res = false;
                }
                if (string.IsNullOrEmpty(ProgressivoInvio))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_4);
                    res = false;
                }
                if (string.IsNullOrEmpty(Cedente_IdPaese))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_6);
                    res = false;
                }
                if (string.IsNullOrEmpty(Cedente_IdCodice))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_7);
                    res = false;
                }

                // Usually filled in by SetDefault from the decoding table, so this check fails
                // mainly when the decoding collection was empty or the value was cleared later.
                if (string.IsNullOrEmpty(Cedente_RegimeFiscale))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_8);
                    res = false;
                }
                // The supplier must be named either by Denominazione or by both Nome and Cognome.
                // For example, an empty Denominazione with Nome set and Cognome empty fails.
                // bErrBlocco records that message 9 was already added, so the block below cannot
                // add it a second time.
                bool bErrBlocco = false;
                if (string.IsNullOrEmpty(Cedente_Denominazione))
                {
                    if (string.IsNullOrEmpty(Cedente_Nome) || string.IsNullOrEmpty(Cedente_Cognome))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_9);
                        res = false;
                        bErrBlocco = true;
                    }
                }
                if (!bErrBlocco)
                {
                    if (string.IsNullOrEmpty(Cedente_Nome) || string.IsNullOrEmpty(Cedente_Cognome))
                    {
                        if (string.IsNullOrEmpty(Cedente_Denominazione))
                        {
                            errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_9);
                            res = false;
                        }
                    }
                }
                // A null flag fails here, while false passes and skips the group checks below. The
                // Rea, Rappresent and Terzo flags follow the same pattern.
                if (Cedente_Organiz_Presente == null)
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_14);
                    res = false;
                }
                // Address, CAP and Comune of the supplier are required whatever the flags say;
                // NumeroCivico, Provincia and Nazione are not checked.
                if (string.IsNullOrEmpty(Cedente_Indirizzo))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_15);
                    res = false;
                }
                if (string.IsNullOrEmpty(Cedente_Cap))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_16);
                    res = false;
                }
                if (string.IsNullOrEmpty(Cedente_Comune))
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_17);
                    res = false;
                }
                // Comparing a bool? with true yields false for both null and false, so the group
                // fields are required only when the flag is actually set. Provincia and
                // NumeroCivico of this group stay optional.
                if (Cedente_Organiz_Presente == true)
                {
                    if (string.IsNullOrEmpty(Cedente_Organiz_Indirizzo))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_18);
                        res = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Organiz_Cap))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_19);
                        res = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Organiz_Comune))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_20);
                        res = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Organiz_Nazione))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_21);
                        res = false;
                    }
                }
                if (Cedente_Rea_Presente == null)
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_22);
                    res = false;
                }
                // When the Rea group is present, Ufficio, Numero and StatoLiquidazione are
                // required, while Capitale and SocioUnico are not checked. SetDefault starts
                // StatoLiquidazione as an empty string, so turning the group on without filling it
                // fails here.
                if (Cedente_Rea_Presente == true)
                {
                    if (string.IsNullOrEmpty(Cedente_Rea_Ufficio))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_23);
                        res = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Rea_Numero))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_24);
                        res = false;
                    }
                    if (string.IsNullOrEmpty(Cedente_Rea_StatoLiquidazione))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_25);
                        res = false;
                    }
                }

                if (Rappresent_Presente == null)
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_26);
                    res = false;
                }
                // A representative needs IdPaese and IdCodice. A false flag skips the block, so
                // leftover values in these fields are neither checked nor cleared.
                if (Rappresent_Presente == true)
                {
                    if (string.IsNullOrEmpty(Rappresent_IdPaese))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_27);
                        res = false;
                    }
                    if (string.IsNullOrEmpty(Rappresent_IdCodice))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_28);
                        res = false;
                    }
                }

                if (Terzo_Presente == null)
                {
                    errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_29);
                    res = false;
                }
                // Convert.ToBoolean on a null bool? returns false, so this behaves like a test for
                // true. With a Terzo_CodiceFiscale present, both identifiers may be empty; without
                // it, each missing identifier adds its own message.
                if (Convert.ToBoolean(Terzo_Presente))
                {
                    if (string.IsNullOrEmpty(Terzo_CodiceFiscale))
                    {
                        if (string.IsNullOrEmpty(Terzo_IdPaese))
                        {
                            errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_30);
                            res = false;
                        }
                        if (string.IsNullOrEmpty(Terzo_IdCodice))
                        {
                            errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_31);
                            res = false;
                        }
                    }
                }
                // This check runs whether or not Cedente_Organiz_Presente is set, so a non-numeric
                // value left in the field blocks the save even when the group is off. int.TryParse
                // requires an integer within int range, so 12A45 fails and sets bloccaInserimento.
                // Leading zeros, a sign or surrounding whitespace still parse.
                if (!string.IsNullOrEmpty(Cedente_Organiz_Cap))
                {
                    int tmpInt = 0;
                    if (!int.TryParse(Cedente_Organiz_Cap, out tmpInt))
                    {
                        errore += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.VALIDA_FT_ELE_PARAMETRI_32);
                        bloccaInserimento = true;
                        res = false;
                    }
                }

                return res;
            }
            catch (Exception exc)
            {
                // Reports with an empty sender instead of senderPerGestore. errore keeps whatever
                // messages were appended before the exception, and the result is false.
                ClsGestioneMessaggi.GeneraErrore("", strChiamante, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE_APPLICATIVO);
                return false;
            }
        }
        /// <summary>
        /// Same flow as Insert, but calls db.Update. The record passed carries every field,
        /// including freshly encrypted passwords and the Converita markers set by ValorizzaRecord;
        /// a result of -1 means failure.
        /// </summary>
        public bool Update()
        {
            string strNomeFunzione = "Update";
            string strChiamante = GetChiamante(NomeClasse, strNomeFunzione);
            try
            {
                DB.FE_Parametri db = ValorizzaRecord();
                int id = db.Update();

                if (id == -1)
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strChiamante, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE_APPLICATIVO);
                return false;
            }
        }
        /// <summary>
        /// Builds a full record with ValorizzaRecord even though only a deletion follows, so the
        /// password encryption also runs here. A result of -1 from db.Delete means failure, and
        /// exceptions are reported to senderPerGestore.
        /// </summary>
        public bool Delete()
        {
            string strNomeFunzione = "Delete";
            string strChiamante = GetChiamante(NomeClasse, strNomeFunzione);
            try
            {
                DB.FE_Parametri db = ValorizzaRecord();
                int id = db.Delete();

                if (id == -1)
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strChiamante, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE_APPLICATIVO);
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Makes a property-by-property copy through an object initializer. The parameterless
        /// constructor runs SetDefault first, including its decoding lookup, and the initializer
        /// then overwrites every listed property. IsNew, DittaBfCod, DittaBfDescr and
        /// senderPerGestore are not copied, so the clone has IsNew true and the sender of the
        /// parameterless constructor. Passwords are copied in whatever form the source holds them.
        /// </summary>
        public ClsFE_Parametri Clone()
        {
            // Cedente_DataIscrizioneAlbo_Str needs no entry of its own because it reads and writes
            // the same date field copied here.
            ClsFE_Parametri clsClone = new ClsFE_Parametri
            {
                DittaImprontaInf = DittaImprontaInf,
                Tramisttente_IdPaese = Tramisttente_IdPaese,
                Tramisttente_IdCodice = Tramisttente_IdCodice,
                ProgressivoInvio = ProgressivoInvio,
                FormatoTrasmissione = FormatoTrasmissione,
                Trasmittente_Telefono = Trasmittente_Telefono,
                Trasmittente_Email = Trasmittente_Email,
                Cedente_IdPaese = Cedente_IdPaese,
                Cedente_IdCodice = Cedente_IdCodice,
                Cedente_CodiceFiscale = Cedente_CodiceFiscale,
                Cedente_Denominazione = Cedente_Denominazione,
                Cedente_Nome = Cedente_Nome,
                Cedente_Cognome = Cedente_Cognome,
                Cedente_Titolo = Cedente_Titolo,
                Cedente_CodEori = Cedente_CodEori,
                Cedente_AlboProfessionale = Cedente_AlboProfessionale,
                Cedente_ProvinciaAlbo = Cedente_ProvinciaAlbo,
                Cedente_NumeroIscrizioneAlbo = Cedente_NumeroIscrizioneAlbo,
                Cedente_DataIscrizioneAlbo = Cedente_DataIscrizioneAlbo,
                Cedente_RegimeFiscale = Cedente_RegimeFiscale,
                Cedente_Indirizzo = Cedente_Indirizzo,
                Cedente_NumeroCivico = Cedente_NumeroCivico,
                Cedente_Cap = Cedente_Cap,
                Cedente_Comune = Cedente_Comune,
                Cedente_Provincia = Cedente_Provincia,
                Cedente_Nazione = Cedente_Nazione,
                Cedente_Organiz_Presente = Cedente_Organiz_Presente,
                Cedente_Organiz_Indirizzo = Cedente_Organiz_Indirizzo,
                Cedente_Organiz_NumeroCivico = Cedente_Organiz_NumeroCivico,
                Cedente_Organiz_Cap = Cedente_Organiz_Cap,
                Cedente_Organiz_Comune = Cedente_Organiz_Comune,
                Cedente_Organiz_Provincia = Cedente_Organiz_Provincia,
                Cedente_Organiz_Nazione = Cedente_Organiz_Nazione,
                Cedente_Rea_Presente = Cedente_Rea_Presente,
                Cedente_Rea_Ufficio = Cedente_Rea_Ufficio,
                Cedente_Rea_Numero = Cedente_Rea_Numero,
                Cedente_Rea_Capitale = Cedente_Rea_Capitale,
                Cedente_Rea_SocioUnico = Cedente_Rea_SocioUnico,
                Cedente_Rea_StatoLiquidazione = Cedente_Rea_StatoLiquidazione,
                Cedente_Contatti_Presente = Cedente_Contatti_Presente,
                Cedente_Contatti_Telefono = Cedente_Contatti_Telefono,
                Cedente_Contatti_Fax = Cedente_Contatti_Fax,
                Cedente_Contatti_Email = Cedente_Contatti_Email,
                Cedente_RifAmministrazione = Cedente_RifAmministrazione,
                Rappresent_Presente = Rappresent_Presente,
                Rappresent_IdPaese = Rappresent_IdPaese,
                Rappresent_IdCodice = Rappresent_IdCodice,
                Rappresent_CodiceFiscale = Rappresent_CodiceFiscale,
                Rappresent_Denominazione = Rappresent_Denominazione,
                Rappresent_Nome = Rappresent_Nome,
                Rappresent_Cognome = Rappresent_Cognome,
                Rappresent_Titolo = Rappresent_Titolo,
                Rappresent_CodEori = Rappresent_CodEori,
                Terzo_Presente = Terzo_Presente,
                Terzo_IdPaese = Terzo_IdPaese,
                Terzo_IdCodice = Terzo_IdCodice,
                Terzo_CodiceFiscale = Terzo_CodiceFiscale,
                Terzo_Denominazione = Terzo_Denominazione,
                Terzo_Nome = Terzo_Nome,
                Terzo_Cognome = Terzo_Cognome,
                Terzo_Titolo = Terzo_Titolo,
                Terzo_CodEori = Terzo_CodEori,
                indirizzoPecSdi = indirizzoPecSdi,
                userNamePec = userNamePec,
                passwordPec = passwordPec,
                portaPec = portaPec,
                smtpServer = smtpServer,
                indirizzoMittente = indirizzoMittente,
                maxDimInBytes = maxDimInBytes,
                imapAddress = imapAddress,
                imapPort = imapPort,
                mailbox = mailbox,
                nomeXMLAllegatoCertificazione = nomeXMLAllegatoCertificazione,
                ProtSMTP = ProtSMTP,
                dominioDocEasy = dominioDocEasy,
                userDocEasy = userDocEasy,
                passwordDocEasy = passwordDocEasy,
                UtenteDocEasyApi = UtenteDocEasyApi,
                PasswordDocEasyApi = PasswordDocEasyApi,
                CartellaPadre = CartellaPadre,
                IdTipoCartella = IdTipoCartella,
                testoPreavvisoIsNonConsegna = testoPreavvisoIsNonConsegna,

                Passive_CodDest = Passive_CodDest,
                Passive_IndirizzoPecSdi = Passive_IndirizzoPecSdi,
                Passive_IndirizzoPec = Passive_IndirizzoPec,
                Passive_UsernamePec = Passive_UsernamePec,
                Passive_PasswordPec = Passive_PasswordPec,
                Passive_Mailbox =  Passive_Mailbox,
                Passive_SmtpPec = Passive_SmtpPec,
                Passive_PortaPec = Passive_PortaPec,
                Passive_ProtocolloSmtp = Passive_ProtocolloSmtp,
                Passive_ImapAddress = Passive_ImapAddress,
                Passive_ImapPort = Passive_ImapPort,
                Passive_NomeAllegatoCert = Passive_NomeAllegatoCert,
                Passive_PreavvisoIsNonConsegna = Passive_PreavvisoIsNonConsegna,
                Passive_MaxDimFattInBytes = Passive_MaxDimFattInBytes,

                ConveritaDocEasy = ConveritaDocEasy,
                ConveritaPec = ConveritaPec,
                ConveritaPecPassive = ConveritaPecPassive,
                IdProviderInvio = IdProviderInvio,
                IdProviderRicezione = IdProviderRicezione,
                Passive_MailboxArchivio = Passive_MailboxArchivio,
                mailboxArchivio = mailboxArchivio
            };
            return clsClone;
        }

        /// <summary>
        /// Copies every column of a DB record into this instance, without decoding passwords and
        /// without touching IsNew. SetDefault uses it with an empty record. Unlike
        /// GetFE_ParametriByDb, it leaves an empty Passive_CodDest empty.
        /// </summary>
        private void GetClsFE_ParametriByDb(DB.FE_Parametri param)
        {
            DittaImprontaInf = param.DittaImprontaInf;
            Tramisttente_IdPaese = param.Tramisttente_IdPaese;
            Tramisttente_IdCodice = param.Tramisttente_IdCodice;
            ProgressivoInvio = param.ProgressivoInvio;
            FormatoTrasmissione = param.FormatoTrasmissione;
            Trasmittente_Telefono = param.Trasmittente_Telefono;
            Trasmittente_Email = param.Trasmittente_Email;
            Cedente_IdPaese = param.Cedente_IdPaese;
            Cedente_IdCodice = param.Cedente_IdCodice;
            Cedente_CodiceFiscale = param.Cedente_CodiceFiscale;
            Cedente_Denominazione = param.Cedente_Denominazione;
            Cedente_Nome = param.Cedente_Nome;
            Cedente_Cognome = param.Cedente_Cognome;
            Cedente_Titolo = param.Cedente_Titolo;
            Cedente_CodEori = param.Cedente_CodEori;
            Cedente_AlboProfessionale = param.Cedente_AlboProfessionale;
            Cedente_ProvinciaAlbo = param.Cedente_ProvinciaAlbo;
            Cedente_NumeroIscrizioneAlbo = param.Cedente_NumeroIscrizioneAlbo;
            // A null date becomes the sentinel, so the property is never null after this copy;
            // ValorizzaRecord maps the sentinel back to null.
            if (param.Cedente_DataIscrizioneAlbo == null)
            {
                Cedente_DataIscrizioneAlbo = new DateTime(1900, 1, 1);
            }
            else
            {
                Cedente_DataIscrizioneAlbo = param.Cedente_DataIscrizioneAlbo;
            }
            Cedente_RegimeFiscale = param.Cedente_RegimeFiscale;
            Cedente_Indirizzo = param.Cedente_Indirizzo;
            Cedente_NumeroCivico = param.Cedente_NumeroCivico;
            Cedente_Cap = param.Cedente_Cap;
            Cedente_Comune = param.Cedente_Comune;
            Cedente_Provincia = param.Cedente_Provincia;
            Cedente_Nazione = param.Cedente_Nazione;
            Cedente_Organiz_Presente = param.Cedente_Organiz_Presente;
            Cedente_Organiz_Indirizzo = param.Cedente_Organiz_Indirizzo;
            Cedente_Organiz_NumeroCivico = param.Cedente_Organiz_NumeroCivico;
            Cedente_Organiz_Cap = param.Cedente_Organiz_Cap;
            Cedente_Organiz_Comune = param.Cedente_Organiz_Comune;
            Cedente_Organiz_Provincia = param.Cedente_Organiz_Provincia;
            Cedente_Organiz_Nazione = param.Cedente_Organiz_Nazione;
            Cedente_Rea_Presente = param.Cedente_Rea_Presente;
            Cedente_Rea_Ufficio = param.Cedente_Rea_Ufficio;
            Cedente_Rea_Numero = param.Cedente_Rea_Numero;
            Cedente_Rea_Capitale = param.Cedente_Rea_Capitale;
            Cedente_Rea_SocioUnico = param.Cedente_Rea_SocioUnico;
            Cedente_Rea_StatoLiquidazione = param.Cedente_Rea_StatoLiquidazione;
            Cedente_Contatti_Presente = param.Cedente_Contatti_Presente;
            Cedente_Contatti_Telefono = param.Cedente_Contatti_Telefono;
            Cedente_Contatti_Fax = param.Cedente_Contatti_Fax;
            Cedente_Contatti_Email = param.Cedente_Contatti_Email;
            Cedente_RifAmministrazione = param.Cedente_RifAmministrazione;
            Rappresent_Presente = param.Rappresent_Presente;
            Rappresent_IdPaese = param.Rappresent_IdPaese;
            Rappresent_IdCodice = param.Rappresent_IdCodice;
            Rappresent_CodiceFiscale = param.Rappresent_CodiceFiscale;
            Rappresent_Denominazione = param.Rappresent_Denominazione;
            Rappresent_Nome = param.Rappresent_Nome;
            Rappresent_Cognome = param.Rappresent_Cognome;
            Rappresent_Titolo = param.Rappresent_Titolo;
            Rappresent_CodEori = param.Rappresent_CodEori;
            Terzo_Presente = param.Terzo_Presente;
            Terzo_IdPaese = param.Terzo_IdPaese;
            Terzo_IdCodice = param.Terzo_IdCodice;
            Terzo_CodiceFiscale = param.Terzo_CodiceFiscale;
            Terzo_Denominazione = param.Terzo_Denominazione;
            Terzo_Nome = param.Terzo_Nome;
            Terzo_Cognome = param.Terzo_Cognome;
            Terzo_Titolo = param.Terzo_Titolo;
            Terzo_CodEori = param.Terzo_CodEori;
            indirizzoPecSdi = param.indirizzoPecSdi;
            userNamePec = param.userNamePec;
            passwordPec = param.passwordPec;
            portaPec = param.portaPec;
            smtpServer = param.smtpServer;
            indirizzoMittente = param.indirizzoMittente;
            maxDimInBytes = param.maxDimInBytes;
            imapAddress = param.imapAddress;
            imapPort = param.imapPort;
            mailbox = param.mailbox;
            nomeXMLAllegatoCertificazione = param.nomeXMLAllegatoCertificazione;
            passwordDocEasy = param.passwordDocEasy;
            dominioDocEasy = param.dominioDocEasy;
            userDocEasy = param.userDocEasy;
            UtenteDocEasyApi = param.UtenteDocEasyApi;
            PasswordDocEasyApi = param.PasswordDocEasyApi;
            ProtSMTP = param.ProtSMTP;
            CartellaPadre = param.CartellaPadre;
            IdTipoCartella = param.IdTipoCartella;
            testoPreavvisoIsNonConsegna = param.testoPreavvisoIsNonConsegna;
            Passive_MaxDimFattInBytes = param.Passive_MaxDimFattInBytes;
            Passive_CodDest = param.Passive_CodDest;
            Passive_IndirizzoPecSdi = param.Passive_IndirizzoPecSdi;
            Passive_IndirizzoPec = param.Passive_IndirizzoPec;
            Passive_UsernamePec = param.Passive_UsernamePec;
            Passive_PasswordPec = param.Passive_PasswordPec;
            Passive_Mailbox = param.Passive_Mailbox;
            Passive_SmtpPec = param.Passive_SmtpPec;
            Passive_PortaPec = param.Passive_PortaPec;
            Passive_ProtocolloSmtp = param.Passive_ProtocolloSmtp;
            Passive_ImapAddress = param.Passive_ImapAddress;
            Passive_ImapPort = param.Passive_ImapPort;
            Passive_NomeAllegatoCert = param.Passive_NomeAllegatoCert;
            Passive_PreavvisoIsNonConsegna = param.Passive_PreavvisoIsNonConsegna;

            ConveritaDocEasy = param.ConveritaDocEasy;
            ConveritaPec = param.ConveritaPec;
            ConveritaPecPassive = param.ConveritaPecPassive;

            IdProviderInvio = param.IdProviderInvio;
            IdProviderRicezione = param.IdProviderRicezione;
            Passive_MailboxArchivio = param.Passive_MailboxArchivio;
            mailboxArchivio = param.mailboxArchivio;
        }
        /// <summary>
        /// Builds a new object from a DB record for GetByPk and GetAllCollection. All constructor
        /// defaults are overwritten, the stored passwords are decoded by their markers, and IsNew
        /// is cleared. The markers are kept as read, so the object remembers how its passwords were
        /// stored, while the password properties now hold the decoded text.
        /// </summary>
        private static ClsFE_Parametri GetFE_ParametriByDb(DB.FE_Parametri param)
        {
            // The parameterless constructor runs SetDefault here, so each loaded row also triggers
            // the FE_RegimeFiscale lookup before its own values replace the defaults.
            ClsFE_Parametri clsClass = new ClsFE_Parametri();

            clsClass.DittaImprontaInf = param.DittaImprontaInf;
            clsClass.Tramisttente_IdPaese = param.Tramisttente_IdPaese;
            clsClass.Tramisttente_IdCodice = param.Tramisttente_IdCodice;
            clsClass.ProgressivoInvio = param.ProgressivoInvio;
            clsClass.FormatoTrasmissione = param.FormatoTrasmissione;
            clsClass.Trasmittente_Telefono = param.Trasmittente_Telefono;
            clsClass.Trasmittente_Email = param.Trasmittente_Email;
            clsClass.Cedente_IdPaese = param.Cedente_IdPaese;
            clsClass.Cedente_IdCodice = param.Cedente_IdCodice;
            clsClass.Cedente_CodiceFiscale = param.Cedente_CodiceFiscale;
            clsClass.Cedente_Denominazione = param.Cedente_Denominazione;
            clsClass.Cedente_Nome = param.Cedente_Nome;
            clsClass.Cedente_Cognome = param.Cedente_Cognome;
            clsClass.Cedente_Titolo = param.Cedente_Titolo;
            clsClass.Cedente_CodEori = param.Cedente_CodEori;
            clsClass.Cedente_AlboProfessionale = param.Cedente_AlboProfessionale;
            clsClass.Cedente_ProvinciaAlbo = param.Cedente_ProvinciaAlbo;
            clsClass.Cedente_NumeroIscrizioneAlbo = param.Cedente_NumeroIscrizioneAlbo;
            if (param.Cedente_DataIscrizioneAlbo == null)
            {
                clsClass.Cedente_DataIscrizioneAlbo = new DateTime(1900, 1, 1);
            }
            else
            {
                clsClass.Cedente_DataIscrizioneAlbo = param.Cedente_DataIscrizioneAlbo;
            }
            clsClass.Cedente_RegimeFiscale = param.Cedente_RegimeFiscale;
            clsClass.Cedente_Indirizzo = param.Cedente_Indirizzo;
            clsClass.Cedente_NumeroCivico = param.Cedente_NumeroCivico;
            clsClass.Cedente_Cap = param.Cedente_Cap;
            clsClass.Cedente_Comune = param.Cedente_Comune;
            clsClass.Cedente_Provincia = param.Cedente_Provincia;
            clsClass.Cedente_Nazione = param.Cedente_Nazione;
            clsClass.Cedente_Organiz_Presente = param.Cedente_Organiz_Presente;
            clsClass.Cedente_Organiz_Indirizzo = param.Cedente_Organiz_Indirizzo;
            clsClass.Cedente_Organiz_NumeroCivico = param.Cedente_Organiz_NumeroCivico;
            clsClass.Cedente_Organiz_Cap = param.Cedente_Organiz_Cap;
            clsClass.Cedente_Organiz_Comune = param.Cedente_Organiz_Comune;
            clsClass.Cedente_Organiz_Provincia = param.Cedente_Organiz_Provincia;
            clsClass.Cedente_Organiz_Nazione = param.Cedente_Organiz_Nazione;
            clsClass.Cedente_Rea_Presente = param.Cedente_Rea_Presente;
            clsClass.Cedente_Rea_Ufficio = param.Cedente_Rea_Ufficio;
            clsClass.Cedente_Rea_Numero = param.Cedente_Rea_Numero;
            clsClass.Cedente_Rea_Capitale = param.Cedente_Rea_Capitale;
            clsClass.Cedente_Rea_SocioUnico = param.Cedente_Rea_SocioUnico;
            clsClass.Cedente_Rea_StatoLiquidazione = param.Cedente_Rea_StatoLiquidazione;
            clsClass.Cedente_Contatti_Presente = param.Cedente_Contatti_Presente;
            clsClass.Cedente_Contatti_Telefono = param.Cedente_Contatti_Telefono;
            clsClass.Cedente_Contatti_Fax = param.Cedente_Contatti_Fax;
            clsClass.Cedente_Contatti_Email = param.Cedente_Contatti_Email;
            clsClass.Cedente_RifAmministrazione = param.Cedente_RifAmministrazione;
            clsClass.Rappresent_Presente = param.Rappresent_Presente;
            clsClass.Rappresent_IdPaese = param.Rappresent_IdPaese;
            clsClass.Rappresent_IdCodice = param.Rappresent_IdCodice;
            clsClass.Rappresent_CodiceFiscale = param.Rappresent_CodiceFiscale;
            clsClass.Rappresent_Denominazione = param.Rappresent_Denominazione;
            clsClass.Rappresent_Nome = param.Rappresent_Nome;
            clsClass.Rappresent_Cognome = param.Rappresent_Cognome;
            clsClass.Rappresent_Titolo = param.Rappresent_Titolo;
            clsClass.Rappresent_CodEori = param.Rappresent_CodEori;
            clsClass.Terzo_Presente = param.Terzo_Presente;
            clsClass.Terzo_IdPaese = param.Terzo_IdPaese;
            clsClass.Terzo_IdCodice = param.Terzo_IdCodice;
            clsClass.Terzo_CodiceFiscale = param.Terzo_CodiceFiscale;
            clsClass.Terzo_Denominazione = param.Terzo_Denominazione;
            clsClass.Terzo_Nome = param.Terzo_Nome;
            clsClass.Terzo_Cognome = param.Terzo_Cognome;
            clsClass.Terzo_Titolo = param.Terzo_Titolo;
            clsClass.Terzo_CodEori = param.Terzo_CodEori;
            clsClass.indirizzoPecSdi = param.indirizzoPecSdi;
            clsClass.userNamePec = param.userNamePec;
            clsClass.portaPec = param.portaPec;
            clsClass.smtpServer = param.smtpServer;
            clsClass.indirizzoMittente = param.indirizzoMittente;
            clsClass.maxDimInBytes = param.maxDimInBytes;
            clsClass.imapAddress = param.imapAddress;
            clsClass.imapPort = param.imapPort;
            clsClass.mailbox = param.mailbox;
            clsClass.nomeXMLAllegatoCertificazione = param.nomeXMLAllegatoCertificazione;
            clsClass.ProtSMTP = param.ProtSMTP;
            clsClass.userDocEasy = param.userDocEasy;
            clsClass.dominioDocEasy = param.dominioDocEasy;
            clsClass.UtenteDocEasyApi = param.UtenteDocEasyApi;
            clsClass.CartellaPadre = param.CartellaPadre;
            clsClass.IdTipoCartella = param.IdTipoCartella;
            clsClass.testoPreavvisoIsNonConsegna = param.testoPreavvisoIsNonConsegna;
            clsClass.Passive_MaxDimFattInBytes = param.Passive_MaxDimFattInBytes;
            clsClass.Passive_CodDest = param.Passive_CodDest;
            // An empty destination code read from the database is replaced with the same
            // seven-zero default that ValorizzaRecord writes.
            if (string.IsNullOrEmpty(clsClass.Passive_CodDest))
            {
                clsClass.Passive_CodDest = "0000000";
            }
            clsClass.Passive_IndirizzoPecSdi = param.Passive_IndirizzoPecSdi;
            clsClass.Passive_IndirizzoPec = param.Passive_IndirizzoPec;
            clsClass.Passive_UsernamePec = param.Passive_UsernamePec;
            clsClass.Passive_Mailbox = param.Passive_Mailbox;
            clsClass.Passive_SmtpPec = param.Passive_SmtpPec;
            clsClass.Passive_PortaPec = param.Passive_PortaPec;
            clsClass.Passive_ProtocolloSmtp = param.Passive_ProtocolloSmtp;
            clsClass.Passive_ImapAddress = param.Passive_ImapAddress;
            clsClass.Passive_ImapPort = param.Passive_ImapPort;
            clsClass.Passive_NomeAllegatoCert = param.Passive_NomeAllegatoCert;
            clsClass.Passive_PreavvisoIsNonConsegna = param.Passive_PreavvisoIsNonConsegna;
            clsClass.ConveritaDocEasy = param.ConveritaDocEasy;
            clsClass.ConveritaPec = param.ConveritaPec;
            clsClass.ConveritaPecPassive = param.ConveritaPecPassive;
            // Copied raw first, then decoded in place. Marker 2 calls
            // ClsEncryptionSecurity.DecryptData and keeps its strWhatWeHash output, discarding
            // strPassword; marker 1 calls ClsCrypt.GetPasswordDecrypt; any other marker leaves the
            // stored text as it is.
            clsClass.passwordDocEasy = param.passwordDocEasy;
            if (clsClass.ConveritaDocEasy == 2)
            {
                string strWhatWeHash = "";
                string strPassword = "";
                ClsEncryptionSecurity.DecryptData(clsClass.passwordDocEasy, ref strWhatWeHash, ref strPassword);
                clsClass.passwordDocEasy = strWhatWeHash;
            }
            // This runs as a separate test after marker 2, but both branches cannot apply to the
            // same value because the marker holds a single number.
            if (clsClass.ConveritaDocEasy == 1)
            {
                clsClass.passwordDocEasy = ClsCrypt.GetPasswordDecrypt(clsClass.passwordDocEasy);
            }

            // PasswordDocEasyApi is decoded under ConveritaDocEasy too, because there is no
            // separate marker for it.
            clsClass.PasswordDocEasyApi = param.PasswordDocEasyApi;
            if (clsClass.ConveritaDocEasy == 2)
            {
                string strWhatWeHash = "";
                string strPassword = "";
                ClsEncryptionSecurity.DecryptData(clsClass.PasswordDocEasyApi, ref strWhatWeHash, ref strPassword);
                clsClass.PasswordDocEasyApi = strWhatWeHash;
            }
            if (clsClass.ConveritaDocEasy == 1)
            {
                clsClass.PasswordDocEasyApi = ClsCrypt.GetPasswordDecrypt(clsClass.PasswordDocEasyApi);
            }

            // passwordPec goes through the same two decoding branches, driven by ConveritaPec.
            clsClass.passwordPec = param.passwordPec;
            if (clsClass.ConveritaPec == 2)
            {
                string strWhatWeHash = "";
                string strPassword = "";
                ClsEncryptionSecurity.DecryptData(clsClass.passwordPec, ref strWhatWeHash, ref strPassword);
                clsClass.passwordPec = strWhatWeHash;
            }
            if (clsClass.ConveritaPec == 1)
            {
                clsClass.passwordPec = ClsCrypt.GetPasswordDecrypt(clsClass.passwordPec);
            }

            // Passive_PasswordPec is decoded under its own marker, ConveritaPecPassive.
            clsClass.Passive_PasswordPec = param.Passive_PasswordPec;
            if (clsClass.ConveritaPecPassive == 2)
            {
                string strWhatWeHash = "";
                string strPassword = "";
                ClsEncryptionSecurity.DecryptData(clsClass.Passive_PasswordPec, ref strWhatWeHash, ref strPassword);
                clsClass.Passive_PasswordPec = strWhatWeHash;
            }
            if (clsClass.ConveritaPecPassive == 1)
            {
                clsClass.Passive_PasswordPec = ClsCrypt.GetPasswordDecrypt(clsClass.Passive_PasswordPec);
            }

            clsClass.IdProviderInvio = param.IdProviderInvio;
            clsClass.IdProviderRicezione = param.IdProviderRicezione;
            // Marks the object as loaded from the database; the constructor had left IsNew true.
            clsClass.IsNew = false;
            clsClass.Passive_MailboxArchivio = param.Passive_MailboxArchivio;
            clsClass.mailboxArchivio = param.mailboxArchivio;

            return clsClass;
        }
        /// <summary>
        /// Builds a new DB.FE_Parametri from the current properties for Insert, Update, Delete and
        /// AggiornaProgressivo. Along the way it maps the sentinel date to null, defaults an empty
        /// Passive_CodDest, encrypts the four passwords and finally runs SetNull. The object itself
        /// is not modified: its passwords stay plain and its markers keep their old values, and
        /// only the returned record carries the encrypted text and marker 2.
        /// </summary>
        public DB.FE_Parametri ValorizzaRecord()
        {
            DB.FE_Parametri db = new DB.FE_Parametri();
            db.DittaImprontaInf = DittaImprontaInf;
            db.Tramisttente_IdPaese = Tramisttente_IdPaese;
            db.Tramisttente_IdCodice = Tramisttente_IdCodice;
            db.ProgressivoInvio = ProgressivoInvio;
            db.FormatoTrasmissione = FormatoTrasmissione;
            db.Trasmittente_Telefono = Trasmittente_Telefono;
            db.Trasmittente_Email = Trasmittente_Email;
            db.Cedente_IdPaese = Cedente_IdPaese;
            db.Cedente_IdCodice = Cedente_IdCodice;
            db.Cedente_CodiceFiscale = Cedente_CodiceFiscale;
            db.Cedente_Denominazione = Cedente_Denominazione;
            db.Cedente_Nome = Cedente_Nome;
            db.Cedente_Cognome = Cedente_Cognome;
            db.Cedente_Titolo = Cedente_Titolo;
            db.Cedente_CodEori = Cedente_CodEori;
            db.Cedente_AlboProfessionale = Cedente_AlboProfessionale;
            db.Cedente_ProvinciaAlbo = Cedente_ProvinciaAlbo;
            db.Cedente_NumeroIscrizioneAlbo = Cedente_NumeroIscrizioneAlbo;
            // Comparing a DateTime? with a DateTime is true for null, so a null date is copied as
            // null. Only the sentinel date takes the else branch and becomes null, and any other
            // date is stored as is.
            if (Cedente_DataIscrizioneAlbo != new DateTime(1900, 1, 1))
            {
                db.Cedente_DataIscrizioneAlbo = Cedente_DataIscrizioneAlbo;
            }
            else
            {
                db.Cedente_DataIscrizioneAlbo = null;
            }
            db.Cedente_RegimeFiscale = Cedente_RegimeFiscale;
            db.Cedente_Indirizzo = Cedente_Indirizzo;
            db.Cedente_NumeroCivico = Cedente_NumeroCivico;
            db.Cedente_Cap = Cedente_Cap;
            db.Cedente_Comune = Cedente_Comune;
            db.Cedente_Provincia = Cedente_Provincia;
            db.Cedente_Nazione = Cedente_Nazione;
            db.Cedente_Organiz_Presente = Cedente_Organiz_Presente;
            db.Cedente_Organiz_Indirizzo = Cedente_Organiz_Indirizzo;
            db.Cedente_Organiz_NumeroCivico = Cedente_Organiz_NumeroCivico;
            db.Cedente_Organiz_Cap = Cedente_Organiz_Cap;
            db.Cedente_Organiz_Comune = Cedente_Organiz_Comune;
            db.Cedente_Organiz_Provincia = Cedente_Organiz_Provincia;
            db.Cedente_Organiz_Nazione = Cedente_Organiz_Nazione;
            db.Cedente_Rea_Presente = Cedente_Rea_Presente;
            db.Cedente_Rea_Ufficio = Cedente_Rea_Ufficio;
            db.Cedente_Rea_Numero = Cedente_Rea_Numero;
            db.Cedente_Rea_Capitale = Cedente_Rea_Capitale;
            db.Cedente_Rea_SocioUnico = Cedente_Rea_SocioUnico;
            db.Cedente_Rea_StatoLiquidazione = Cedente_Rea_StatoLiquidazione;
            db.Cedente_Contatti_Presente = Cedente_Contatti_Presente;
            db.Cedente_Contatti_Telefono = Cedente_Contatti_Telefono;
            db.Cedente_Contatti_Fax = Cedente_Contatti_Fax;
            db.Cedente_Contatti_Email = Cedente_Contatti_Email;
            db.Cedente_RifAmministrazione = Cedente_RifAmministrazione;
            db.Rappresent_Presente = Rappresent_Presente;
            db.Rappresent_IdPaese = Rappresent_IdPaese;
            db.Rappresent_IdCodice = Rappresent_IdCodice;
            db.Rappresent_CodiceFiscale = Rappresent_CodiceFiscale;
            db.Rappresent_Denominazione = Rappresent_Denominazione;
            db.Rappresent_Nome = Rappresent_Nome;
            db.Rappresent_Cognome = Rappresent_Cognome;
            db.Rappresent_Titolo = Rappresent_Titolo;
            db.Rappresent_CodEori = Rappresent_CodEori;
            db.Terzo_Presente = Terzo_Presente;
            db.Terzo_IdPaese = Terzo_IdPaese;
            db.Terzo_IdCodice = Terzo_IdCodice;
            db.Terzo_CodiceFiscale = Terzo_CodiceFiscale;
            db.Terzo_Denominazione = Terzo_Denominazione;
            db.Terzo_Nome = Terzo_Nome;
            db.Terzo_Cognome = Terzo_Cognome;
            db.Terzo_Titolo = Terzo_Titolo;
            db.Terzo_CodEori = Terzo_CodEori;
            db.indirizzoPecSdi = indirizzoPecSdi;
            db.userNamePec = userNamePec;
            db.passwordPec = passwordPec;
            db.portaPec = portaPec;
            db.smtpServer = smtpServer;
            db.indirizzoMittente = indirizzoMittente;
            db.maxDimInBytes = maxDimInBytes;
            db.imapAddress = imapAddress;
            db.imapPort = imapPort;
            db.mailbox = mailbox;
            db.nomeXMLAllegatoCertificazione = nomeXMLAllegatoCertificazione;
            db.ProtSMTP = ProtSMTP;
            db.userDocEasy = userDocEasy;
            db.dominioDocEasy = dominioDocEasy;
            db.passwordDocEasy = passwordDocEasy;
            db.UtenteDocEasyApi = UtenteDocEasyApi;
            db.PasswordDocEasyApi = PasswordDocEasyApi;
            db.CartellaPadre = CartellaPadre;
            db.IdTipoCartella = IdTipoCartella;
            db.testoPreavvisoIsNonConsegna = testoPreavvisoIsNonConsegna;
            db.Passive_MaxDimFattInBytes = Passive_MaxDimFattInBytes;
            // An empty destination code is stored as the fixed seven-zero code rather than null.
            // Because it is set here, the matching check in SetNull no longer finds an empty
            // value.
            db.Passive_CodDest = Passive_CodDest;
            if (string.IsNullOrEmpty(db.Passive_CodDest))
            {
                db.Passive_CodDest = "0000000";
            }
            db.Passive_IndirizzoPecSdi = Passive_IndirizzoPecSdi;
            db.Passive_IndirizzoPec = Passive_IndirizzoPec;
            db.Passive_UsernamePec = Passive_UsernamePec;
            db.Passive_PasswordPec = Passive_PasswordPec;
            db.Passive_Mailbox = Passive_Mailbox;
            db.Passive_SmtpPec = Passive_SmtpPec;
            db.Passive_PortaPec = Passive_PortaPec;
            db.Passive_ProtocolloSmtp = Passive_ProtocolloSmtp;
            db.Passive_ImapAddress = Passive_ImapAddress;
            db.Passive_ImapPort = Passive_ImapPort;
            db.Passive_NomeAllegatoCert = Passive_NomeAllegatoCert;
            db.Passive_PreavvisoIsNonConsegna = Passive_PreavvisoIsNonConsegna;
            // The markers are first copied from the properties, and below they are overwritten
            // with 2 for each password whose encryption succeeds. When EncryptDataDouble returns
            // false, the password goes to the record unchanged and keeps its old marker.
            db.ConveritaDocEasy = ConveritaDocEasy;
            db.ConveritaPec = ConveritaPec;
            db.ConveritaPecPassive = ConveritaPecPassive;
            // All four EncryptDataDouble calls share these two ref buffers. strWhatWeHash is read
            // right after each call that returns true, and strPassword is never read.
            string strWhatWeHash = "";
            string strPassword = "";
            // On success, the encrypted text replaces the plain text in the record and the marker
            // becomes 2, the branch that GetFE_ParametriByDb decodes with
            // ClsEncryptionSecurity.DecryptData.
            if (ClsEncryptionSecurity.EncryptDataDouble(Passive_PasswordPec, ref strWhatWeHash, ref strPassword))
            {
                db.Passive_PasswordPec = strWhatWeHash;
                db.ConveritaPecPassive = 2;
            }
            // passwordDocEasy and PasswordDocEasyApi both set ConveritaDocEasy to 2 on success,
            // matching the loader, which decodes both under that one marker.
            if (ClsEncryptionSecurity.EncryptDataDouble(passwordDocEasy, ref strWhatWeHash, ref strPassword))
            {
                db.passwordDocEasy = strWhatWeHash;
                db.ConveritaDocEasy = 2;
            }
            if (ClsEncryptionSecurity.EncryptDataDouble(PasswordDocEasyApi, ref strWhatWeHash, ref strPassword))
            {
                db.PasswordDocEasyApi = strWhatWeHash;
                db.ConveritaDocEasy = 2;
            }
            // passwordPec pairs with ConveritaPec in the same way that the passive password pairs
            // with ConveritaPecPassive above.
            if (ClsEncryptionSecurity.EncryptDataDouble(passwordPec, ref strWhatWeHash, ref strPassword))
            {
                db.passwordPec = strWhatWeHash;
                db.ConveritaPec = 2;
            }
            db.IdProviderInvio = IdProviderInvio;
            db.IdProviderRicezione = IdProviderRicezione;
            db.Passive_MailboxArchivio = Passive_MailboxArchivio;
            db.mailboxArchivio = mailboxArchivio;


            // Runs last so that it sees the encrypted passwords and the defaulted destination
            // code. Any empty string left at this point goes to the database as null.
            SetNull(ref db);

            return db;
        }
        /// <summary>
        /// Turns empty strings in the record into null, one optional column at a time. Columns not
        /// listed here are written as they stand, so an empty string stays empty; examples are
        /// Tramisttente_IdPaese, ProgressivoInvio, FormatoTrasmissione, Cedente_IdPaese,
        /// Cedente_IdCodice, Cedente_RegimeFiscale, Cedente_Indirizzo, Cedente_Cap, Cedente_Comune,
        /// Cedente_Nazione, Rappresent_IdPaese and Rappresent_IdCodice. Nullable flags and numbers
        /// are left as they are.
        /// </summary>
        private void SetNull(ref DB.FE_Parametri clsClasse)
        {
            if (string.IsNullOrEmpty(clsClasse.Trasmittente_Telefono))
            {
                clsClasse.Trasmittente_Telefono = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Trasmittente_Email))
            {
                clsClasse.Trasmittente_Email = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_CodiceFiscale))
            {
                clsClasse.Cedente_CodiceFiscale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Denominazione))
            {
                clsClasse.Cedente_Denominazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Nome))
            {
                clsClasse.Cedente_Nome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Cognome))
            {
                clsClasse.Cedente_Cognome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Titolo))
            {
                clsClasse.Cedente_Titolo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_CodEori))
            {
                clsClasse.Cedente_CodEori = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_AlboProfessionale))
            {
                clsClasse.Cedente_AlboProfessionale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_ProvinciaAlbo))
            {
                clsClasse.Cedente_ProvinciaAlbo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_NumeroIscrizioneAlbo))
            {
                clsClasse.Cedente_NumeroIscrizioneAlbo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_NumeroCivico))
            {
                clsClasse.Cedente_NumeroCivico = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Provincia))
            {
                clsClasse.Cedente_Provincia = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Indirizzo))
            {
                clsClasse.Cedente_Organiz_Indirizzo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_NumeroCivico))
            {
                clsClasse.Cedente_Organiz_NumeroCivico = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Cap))
            {
                clsClasse.Cedente_Organiz_Cap = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Comune))
            {
                clsClasse.Cedente_Organiz_Comune = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Provincia))
            {
                clsClasse.Cedente_Organiz_Provincia = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Organiz_Nazione))
            {
                clsClasse.Cedente_Organiz_Nazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_Ufficio))
            {
                clsClasse.Cedente_Rea_Ufficio = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_Numero))
            {
                clsClasse.Cedente_Rea_Numero = null;
            }
            if (clsClasse.Cedente_Rea_Capitale == null)
            {
                clsClasse.Cedente_Rea_Capitale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_SocioUnico))
            {
                clsClasse.Cedente_Rea_SocioUnico = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Rea_StatoLiquidazione))
            {
                clsClasse.Cedente_Rea_StatoLiquidazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Contatti_Telefono))
            {
                clsClasse.Cedente_Contatti_Telefono = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Contatti_Fax))
            {
                clsClasse.Cedente_Contatti_Fax = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_Contatti_Email))
            {
                clsClasse.Cedente_Contatti_Email = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Cedente_RifAmministrazione))
            {
                clsClasse.Cedente_RifAmministrazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_CodiceFiscale))
            {
                clsClasse.Rappresent_CodiceFiscale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Denominazione))
            {
                clsClasse.Rappresent_Denominazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Nome))
            {
                clsClasse.Rappresent_Nome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Cognome))
            {
                clsClasse.Rappresent_Cognome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_Titolo))
            {
                clsClasse.Rappresent_Titolo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Rappresent_CodEori))
            {
                clsClasse.Rappresent_CodEori = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_IdPaese))
            {
                clsClasse.Terzo_IdPaese = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_IdCodice))
            {
                clsClasse.Terzo_IdCodice = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_CodiceFiscale))
            {
                clsClasse.Terzo_CodiceFiscale = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Denominazione))
            {
                clsClasse.Terzo_Denominazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Nome))
            {
                clsClasse.Terzo_Nome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Cognome))
            {
                clsClasse.Terzo_Cognome = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_Titolo))
            {
                clsClasse.Terzo_Titolo = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Terzo_CodEori))
            {
                clsClasse.Terzo_CodEori = null;
            }
            // The mail and storage settings below are all optional at this level, since Valida
            // checks none of them, so each empty value becomes null.
            if (string.IsNullOrEmpty(clsClasse.indirizzoPecSdi))
            {
                clsClasse.indirizzoPecSdi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.userNamePec))
            {
                clsClasse.userNamePec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.passwordPec))
            {
                clsClasse.passwordPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.portaPec))
            {
                clsClasse.portaPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.smtpServer))
            {
                clsClasse.smtpServer = null;
            }
            if (string.IsNullOrEmpty(clsClasse.indirizzoMittente))
            {
                clsClasse.indirizzoMittente = null;
            }
            if (string.IsNullOrEmpty(clsClasse.imapAddress))
            {
                clsClasse.imapAddress = null;
            }
            if (string.IsNullOrEmpty(clsClasse.imapPort))
            {
                clsClasse.imapPort = null;
            }
            if (string.IsNullOrEmpty(clsClasse.mailbox))
            {
                clsClasse.mailbox = null;
            }
            if (string.IsNullOrEmpty(clsClasse.nomeXMLAllegatoCertificazione))
            {
                clsClasse.nomeXMLAllegatoCertificazione = null;
            }
            if (string.IsNullOrEmpty(clsClasse.userDocEasy))
            {
                clsClasse.userDocEasy = null;
            }
            if (string.IsNullOrEmpty(clsClasse.dominioDocEasy))
            {
                clsClasse.dominioDocEasy = null;
            }
            if (string.IsNullOrEmpty(clsClasse.passwordDocEasy))
            {
                clsClasse.passwordDocEasy = null;
            }
            if (string.IsNullOrEmpty(clsClasse.UtenteDocEasyApi))
            {
                clsClasse.UtenteDocEasyApi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.PasswordDocEasyApi))
            {
                clsClasse.PasswordDocEasyApi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.CartellaPadre))
            {
                clsClasse.CartellaPadre = null;
            }
            if (string.IsNullOrEmpty(clsClasse.IdTipoCartella))
            {
                clsClasse.IdTipoCartella = null;
            }
            if (string.IsNullOrEmpty(clsClasse.testoPreavvisoIsNonConsegna))
            {
                clsClasse.testoPreavvisoIsNonConsegna = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_CodDest))
            {
                clsClasse.Passive_CodDest = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_IndirizzoPecSdi))
            {
                clsClasse.Passive_IndirizzoPecSdi = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_IndirizzoPec))
            {
                clsClasse.Passive_IndirizzoPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_UsernamePec))
            {
                clsClasse.Passive_UsernamePec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_PasswordPec))
            {
                clsClasse.Passive_PasswordPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_Mailbox))
            {
                clsClasse.Passive_Mailbox = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_SmtpPec))
            {
                clsClasse.Passive_SmtpPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_PortaPec))
            {
                clsClasse.Passive_PortaPec = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_ImapAddress))
            {
                clsClasse.Passive_ImapAddress = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_ImapPort))
            {
                clsClasse.Passive_ImapPort = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_NomeAllegatoCert))
            {
                clsClasse.Passive_NomeAllegatoCert = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_PreavvisoIsNonConsegna))
            {
                clsClasse.Passive_PreavvisoIsNonConsegna = null;
            }
            if (string.IsNullOrEmpty(clsClasse.Passive_MailboxArchivio))
            {
                clsClasse.Passive_MailboxArchivio = null;
            }
            if (string.IsNullOrEmpty(clsClasse.mailboxArchivio))
            {
                clsClasse.mailboxArchivio = null;
            }
        }

        /// <summary>
        /// Sets ProgressivoInvio on par and rewrites the whole record through
        /// ValorizzaRecord().Update(). The method returns false only when an exception is thrown,
        /// with its message in strErrore; the integer returned by Update is not checked. Only par
        /// is read and changed, and the instance the method is called on plays no part.
        /// </summary>
        public bool AggiornaProgressivo(string progressivo, ref ClsFE_Parametri par, ref string strErrore)
        {
            try
            {
                DB.FE_Parametri dbpar;
                par.ProgressivoInvio = progressivo;
                dbpar = new DB.FE_Parametri();
                // ValorizzaRecord encrypts all passwords again from par's current plain values, so
                // this update writes them and their markers together with the new progressive.
                par.ValorizzaRecord().Update();
                return true;
            }
            catch (Exception exc)
            {
                strErrore = exc.Message;
                return false;
            }
        }

        /// <summary>
        /// Metodo statico per ottenere l'id del Cliente FENBERIA
        /// </summary>
        public static string GetuserFenberia(object par_DittaImprontaInf)
        {
            // Gets a value for the given key straight from DB.FE_Parametri.GetuserFenberia.
            // GetChiamante is called, but its label is discarded. Any exception yields an empty
            // string and is not reported, so callers cannot tell a failure from an empty value.
            string strChiamante = "GetuserFenberia";
            GetChiamante(NomeClasse, strChiamante);
            try
            {
                return DB.FE_Parametri.GetuserFenberia(par_DittaImprontaInf);

            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Metodo statico per ottenere la password del Cliente FENBERIA
        /// </summary>
        public static string GetpasswordFenberia(object par_DittaImprontaInf)
        {
            // Follows the same pattern as GetuserFenberia. This method applies none of the
            // Converita decoding used by GetFE_ParametriByDb, and an exception again becomes an
            // empty string.
            string strChiamante = "GetpasswordFenberia";
            GetChiamante(NomeClasse, strChiamante);
            try
            {
                return DB.FE_Parametri.GetpasswordFenberia(par_DittaImprontaInf);

            }
            catch (Exception)
            {
                return "";
            }
        }
        /// <summary>
        /// Metodo statico per ottenere l'url del WS delle Cartelle Fenberia
        /// </summary>
        public static string GeturlWsFenberia()
        {
            // Takes no key. As in the two methods above, an exception yields an empty string and
            // nothing is reported.
            string strChiamante = "GeturlWsFenberia";
            GetChiamante(NomeClasse, strChiamante);
            try
            {
                return DB.FE_Parametri.GeturlWsFenberia();

            }
            catch (Exception)
            {
                return "";
            }
        }


        /// <summary>
        /// Returns null both when no row matches and when an exception occurs; only the exception
        /// is reported, through ClsGestioneMessaggi with a null sender. A found row goes through
        /// GetFE_ParametriByDb, so the result has decoded passwords, a non-empty Passive_CodDest
        /// and IsNew false.
        /// </summary>
        public static ClsFE_Parametri GetByPk(object par_DittaImprontaInf)
        {
            string strChiamante = "GetByPk";
            string strNomeFunzione = GetChiamante(NomeClasse, strChiamante);
            try
            {
                // The key is passed through as an object with no check here; its type and format
                // are left to the database layer.
                DB.FE_Parametri dbClasse = DB.FE_Parametri.GetByPk(par_DittaImprontaInf);
                if (dbClasse != null)
                {
                    return GetFE_ParametriByDb(dbClasse);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strNomeFunzione, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE_APPLICATIVO);
                return null;
            }
        }
        /// <summary>
        /// Converts every row with GetFE_ParametriByDb. A null collection from the database layer
        /// yields an empty collection, while an exception yields null after being reported, so
        /// callers must handle both. Errors are reported under the caller label built from the name
        /// GetByPk.
        /// </summary>
        public static ClsFE_Parametri_Collection GetAllCollection()
        {
            string strChiamante = "GetByPk";
            string strNomeFunzione = GetChiamante(NomeClasse, strChiamante);
            try
            {
                DB.FE_Parametri_Collection dbCollection = DB.FE_Parametri.GetAllCollection();
                ClsFE_Parametri_Collection clsCollection = new ClsFE_Parametri_Collection();
                // A null result is treated as "no rows" rather than as an error.
                if (dbCollection != null)
                {
                    foreach (DB.FE_Parametri dbClasse in dbCollection)
                    {
                        clsCollection.Add(GetFE_ParametriByDb(dbClasse));
                    }
                }
                return clsCollection;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strNomeFunzione, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE_APPLICATIVO);
                return null;
            }
        }

        /// <summary>
        /// Reloads the record by key for the check in GestioneProgressivoInvio. On a miss, it fills
        /// strErrori with the ERR1 message for that key and returns false. GetByPk also returns
        /// null after an exception, so a database error arrives here as the same not-found message.
        /// </summary>
        private bool GetParametri(string dittaImprontaInf, ref ClsFE_Parametri par, ref string strErrori)
        {
            par = GetByPk(dittaImprontaInf);
            if (par == null)
            {
                strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GET_FT_ELET_PARAM_ERR1, dittaImprontaInf);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Advances a single character in place: 0 becomes 1, 9 becomes A, Y becomes Z, and Z wraps
        /// to 0. The caller detects the wrap by a result of 0. A character not in
        /// valoriProgrAmmessi, including any lowercase letter, fills strErrore with the ERR2
        /// message and returns false.
        /// </summary>
        private bool FindNextProgressivo(ref string valore, ref string strErrore)
        {
            try
            {
                // Z is the last element, so it is handled before the loop, which keeps i + 1
                // inside the array for every other match.
                if (valore == "Z")
                {
                    valore = "0";
                    return true;
                }
                // Linear search with exact, case-sensitive string comparison over the 36 symbols.
                for (int i = 0; i < valoriProgrAmmessi.Length; i++)
                {
                    if (valoriProgrAmmessi[i] == valore)
                    {
                        valore = valoriProgrAmmessi[i + 1];
                        return true;
                    }
                }
                // Reached only for a value outside valoriProgrAmmessi, including an empty or
                // multi-character string.
                strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GET_FT_ELET_PARAM_ERR2, valore);
                return false;
            }
            catch (Exception exc)
            {
                strErrore = exc.Message;
                return false;
            }
        }
        /// <summary>
        /// Increments valorePartenza as a number written with the symbols of valoriProgrAmmessi. It
        /// starts at the rightmost character and carries leftwards while a character wraps to 0,
        /// and valoreFinale receives the result. For example, 0000A gives 0000B in one pass. 0000Z
        /// gives 00010: the last Z becomes 0, then the 0 before it becomes 1, and the loop stops.
        /// On failure, valoreFinale may hold a partial value.
        /// </summary>
        public bool GetProgressivoFatturaElettronica(string valorePartenza, ref string valoreFinale, ref string strErrore)
        {
            try
            {
                // If valorePartenza is empty, the loop does not run, valoreFinale keeps what the
                // caller passed, and the method returns true. A null value throws and comes back
                // as false with the exception message.
                string tmpProgr = "";
                string strProgrediente = "";
                // Each pass rebuilds the whole string from three pieces: the untouched prefix
                // before i, the new character at i, and the suffix after i, which already holds
                // the zeros produced by earlier carries.
                for (int i = valorePartenza.Length - 1; i >= 0; i--)
                {
                    valoreFinale = "";
                    tmpProgr = valorePartenza.Substring(i, 1);
                    if (!FindNextProgressivo(ref tmpProgr, ref strErrore))
                    {
                        return false;
                    }
                    // At i equal to 0 the prefix is empty, so valoreFinale starts as just the new
                    // character.
                    if (i != 0)
                    {
                        valoreFinale = valorePartenza.Substring(0, i);
                    }
                    valoreFinale = valoreFinale == "" ? tmpProgr : valoreFinale + tmpProgr;
                    // Only a position other than the last has a suffix, of length Length - 1 - i.
                    // For a five-character value at i = 3, that is the single character at index
                    // 4.
                    if (i != (valorePartenza.Length - 1))
                    {
                        strProgrediente = valorePartenza.Substring(i + 1, valorePartenza.Length - 1 - i);
                        valoreFinale = valoreFinale == "" ? strProgrediente : valoreFinale + strProgrediente;
                    }
                    // A result other than 0 means there was no carry, so the increment is
                    // complete. A result of 0 means this character wrapped from Z; the rebuilt
                    // value becomes the new input, so the next pass, one position to the left,
                    // works on the updated string.
                    if (tmpProgr != "0")
                    {
                        break;
                    }
                    else
                    {
                        valorePartenza = valoreFinale;
                    }
                }
                // The loop ends with all zeros only when every character was Z. For five
                // characters, such as ZZZZZ, that result is refused with ERR3 instead of wrapping
                // round. Values of any other length are not compared here.
                if (valoreFinale == "00000")
                {
                    strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GET_FT_ELET_PARAM_ERR3);
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                strErrore = exc.Message;
                return false;
            }
        }
        /// <summary>
        /// Overload that always writes the new progressive back, by passing true for
        /// bAggionraprogressivo.
        /// </summary>
        public bool GestioneProgressivoInvio(string dittaImprontaInf, ClsFE_Parametri par, ref string progressivo, ref string strErrore)
        {
            return GestioneProgressivoInvio(dittaImprontaInf, par, ref progressivo, ref strErrore, true);
        }
        /// <summary>
        /// Computes the successor of par.ProgressivoInvio, checks it against the value stored under
        /// dittaImprontaInf and, when bAggionraprogressivo is true, saves it; on success,
        /// progressivo receives the new value. With the flag false, the value is computed and
        /// checked but nothing is written, so a later call hands out the same value again. Any
        /// failure leaves progressivo unchanged and puts a message in strErrore.
        /// </summary>
        public bool GestioneProgressivoInvio(string dittaImprontaInf, ClsFE_Parametri par, ref string progressivo, ref string strErrore, bool bAggionraprogressivo)
        {
            try
            {
                /* calcolo progressivo */
                string progrAttuale = par.ProgressivoInvio;
                string progrFinale = null;
                // The successor is computed first, from the in-memory value, before the database
                // is read, so a character outside the alphabet fails without any lookup.
                if (!GetProgressivoFatturaElettronica(progrAttuale, ref progrFinale, ref strErrore))
                {
                    return false;
                }
                ClsFE_Parametri tmpPar = null;
                if (!GetParametri(dittaImprontaInf, ref tmpPar, ref strErrore))
                {
                    return false;
                }
                // Refuses to go on when the stored progressive differs from the one par holds, for
                // example after another save has advanced it; in that case no value is handed out
                // and ERR4 is returned. The comparison ignores case. A null stored value throws
                // here, and the exception message is returned.
                if (progrAttuale.ToLower() != tmpPar.ProgressivoInvio.ToLower())
                {
                    strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GET_FT_ELET_PARAM_ERR4);
                    return false;
                }
                // Short-circuit evaluation skips AggiornaProgressivo entirely when the flag is
                // false. When it runs, it rewrites the full record from par, not only the
                // progressive.
                if (bAggionraprogressivo && !par.AggiornaProgressivo(progrFinale, ref par, ref strErrore))
                {
                    return false;
                }
                // Assigned only after every earlier step succeeded, so progressivo is the value
                // passed to AggiornaProgressivo or, with the flag false, the value that would have
                // been written.
                progressivo = progrFinale;
                return true;
            }
            catch (Exception exc)
            {
                strErrore = exc.Message;
                return false;
            }
        }
    }
}
