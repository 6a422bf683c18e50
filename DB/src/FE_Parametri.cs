/*
 * Maps rows of the FE_Parametri table, keyed by DittaImprontaInf, to objects with one nullable or
 * string property per column. Reads go through GetByDataReader, which opens its own connection and
 * builds each object with GetByReaderRow, leaving IsNew false. GetByPk reaches the same data
 * through FE_Parametri_Query. Writes run the other way: Verifica checks string lengths against
 * GetLength, AddParameters binds every field by name, and Save picks INSERT or UPDATE from IsNew.
 * A few optional columns are read only after INFORMATION_SCHEMA confirms they exist.
 */
using System;
using System.Linq;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    /// <summary>
    /// Every database value comes in through GetByReaderRow and goes out through AddParameters,
    /// both by literal column name. A new column therefore needs a field, a property, a reader
    /// block, a parameter, and entries in both the INSERT and UPDATE texts. A new string column
    /// also needs a Verifica call and a GetLength case.
    /// </summary>
    public class FE_Parametri :EntityGeneric
    {
        /// <summary>
        /// This is the key field. GetByPk filters on it, and the UPDATE and DELETE texts use it
        /// only in their WHERE clause, so the UPDATE never changes it. Editing it on a loaded
        /// object makes Update and Delete target whatever row has the new value. GetLength caps it
        /// at 20 characters.
        /// </summary>
        private string _DittaImprontaInf;
        /// <summary>
        /// The constructor sets this and Cedente_IdPaese to "IT". GetLength allows 2 characters for
        /// each, so a longer code throws in Verifica on save.
        /// </summary>
        private string _Tramisttente_IdPaese;
        private string _Tramisttente_IdCodice;
        /// <summary>
        /// Kept as a string rather than a number. The constructor seeds "00000", exactly the 5
        /// characters GetLength allows, so the leading zeros are stored as written.
        /// </summary>
        private string _ProgressivoInvio;
        private string _FormatoTrasmissione;
        private string _Trasmittente_Telefono;
        private string _Trasmittente_Email;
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
        /// This is the only date field. A null goes to the database as NULL through AddParameter.
        /// NN_Cedente_DataIscrizioneAlbo gives a non-null view of it, and
        /// Cedente_DataIscrizioneAlbo_Str gives a text view.
        /// </summary>
        private DateTime? _Cedente_DataIscrizioneAlbo;
        private string _Cedente_RegimeFiscale;
        private string _Cedente_Indirizzo;
        private string _Cedente_NumeroCivico;
        private string _Cedente_Cap;
        private string _Cedente_Comune;
        private string _Cedente_Provincia;
        private string _Cedente_Nazione;
        /// <summary>
        /// Each of the five *_Presente flags is set to false, not null, by the constructor.
        /// GetByReaderRow skips NULL columns, so after a load a flag is null only if a caller set
        /// it so. Otherwise it holds false or the stored bit.
        /// </summary>
        private bool? _Cedente_Organiz_Presente;
        private string _Cedente_Organiz_Indirizzo;
        private string _Cedente_Organiz_NumeroCivico;
        private string _Cedente_Organiz_Cap;
        private string _Cedente_Organiz_Comune;
        private string _Cedente_Organiz_Provincia;
        private string _Cedente_Organiz_Nazione;
        private bool? _Cedente_Rea_Presente;
        private string _Cedente_Rea_Ufficio;
        private string _Cedente_Rea_Numero;
        /// <summary>
        /// This is bound as SqlDbType.Decimal and read with Convert.ToDecimal.
        /// NN_Cedente_Rea_Capitale turns a null into 0m.
        /// </summary>
        private decimal? _Cedente_Rea_Capitale;
        private string _Cedente_Rea_SocioUnico;
        private string _Cedente_Rea_StatoLiquidazione;
        private bool? _Cedente_Contatti_Presente;
        private string _Cedente_Contatti_Telefono;
        private string _Cedente_Contatti_Fax;
        private string _Cedente_Contatti_Email;
        private string _Cedente_RifAmministrazione;
        private bool? _Rappresent_Presente;
        private string _Rappresent_IdPaese;
        private string _Rappresent_IdCodice;
        private string _Rappresent_CodiceFiscale;
        private string _Rappresent_Denominazione;
        private string _Rappresent_Nome;
        private string _Rappresent_Cognome;
        private string _Rappresent_Titolo;
        private string _Rappresent_CodEori;
        private bool? _Terzo_Presente;
        private string _Terzo_IdPaese;
        private string _Terzo_IdCodice;
        private string _Terzo_CodiceFiscale;
        private string _Terzo_Denominazione;
        private string _Terzo_Nome;
        private string _Terzo_Cognome;
        private string _Terzo_Titolo;
        private string _Terzo_CodEori;
        /// <summary>
        /// Ports in this block are strings, while ProtSMTP is an int?. GetLength caps passwordPec
        /// at 50 characters, against 256 for most neighbours.
        /// </summary>
        private string _indirizzoPecSdi;
        private string _userNamePec;
        private string _passwordPec;
        private string _portaPec;
        private string _smtpServer;
        private string _indirizzoMittente;
        /// <summary>
        /// The constructor sets this to 30000000, the same value as _Passive_MaxDimFattInBytes. A
        /// NULL column on load keeps that default instead of null.
        /// </summary>
        private int? _maxDimInBytes;
        private string _imapAddress;
        private string _imapPort;
        private string _mailbox;
        /// <summary>
        /// Defaults to "daticert.xml", as does _Passive_NomeAllegatoCert. Both allow 256
        /// characters.
        /// </summary>
        private string _nomeXMLAllegatoCertificazione;
        /// <summary>
        /// This and _ProtSMTP have no constructor default, so they stay null unless the row holds a
        /// value. Their NN_ getters read null as 0.
        /// </summary>
        private int? _NumeroGiorniRecuperoEmail;
        private int? _ProtSMTP;
        private string _dominioDocEasy;
        private string _userDocEasy;
        private string _passwordDocEasy;
        private string _CartellaPadre;
        private string _IdTipoCartella;
        private string _testoPreavvisoIsNonConsegna;
        /// <summary>
        /// The Passive_ fields form a second block whose names mirror the fields above. The
        /// constructor seeds Passive_CodDest with "0000000", which is the full 7-character
        /// GetLength cap. It also seeds Passive_Mailbox with "Inbox" and Passive_ProtocolloSmtp
        /// with 0.
        /// </summary>
        private string _Passive_CodDest;
        private string _Passive_IndirizzoPecSdi;
        private string _Passive_IndirizzoPec;
        private string _Passive_UsernamePec;
        private string _Passive_PasswordPec;
        private string _Passive_Mailbox;
        private string _Passive_SmtpPec;
        private string _Passive_PortaPec;
        private int? _Passive_ProtocolloSmtp;
        private string _Passive_ImapAddress;
        private string _Passive_ImapPort;
        private int? _Passive_MaxDimFattInBytes;
        private string _Passive_NomeAllegatoCert;
        private string _Passive_PreavvisoIsNonConsegna;
        /// <summary>
        /// The three Converita fields are int? columns. Only _ConveritaPecPassive gets a
        /// constructor default (0), so the other two are null on a new object.
        /// </summary>
        private int? _ConveritaDocEasy;
        private int? _ConveritaPec;
        private int? _ConveritaPecPassive;
        private string _UtenteDocEasyApi;
        private string _PasswordDocEasyApi;
        /// <summary>
        /// These provider ids have no default. NN_IdProviderInvio and NN_IdProviderRicezione report
        /// null as 0, which cannot be told apart from a stored 0.
        /// </summary>
        private int? _IdProviderInvio;
        private int? _IdProviderRicezione;
        private string _mailboxArchivio;
        private string _Passive_MailboxArchivio;
        /// <summary>
        /// This flag decides whether Save runs INSERT or UPDATE. The constructor sets it true and
        /// GetByReaderRow sets it false. Nothing in this class changes it after an Insert or
        /// Delete.
        /// </summary>
        private bool _IsNew;

        public string DittaImprontaInf
        {
            get { return _DittaImprontaInf; }
            set { _DittaImprontaInf = value; }
        }

        /// <summary>
        /// The name Tramisttente_IdPaese is matched verbatim by the reader column, the @ parameter,
        /// both SQL texts, Verifica, GetLength and Columns. It must change in all of them together.
        /// </summary>
        public string Tramisttente_IdPaese
        {
            get { return _Tramisttente_IdPaese; }
            set { _Tramisttente_IdPaese = value; }
        }

        public string Tramisttente_IdCodice
        {
            get { return _Tramisttente_IdCodice; }
            set { _Tramisttente_IdCodice = value; }
        }

        public string ProgressivoInvio
        {
            get { return _ProgressivoInvio; }
            set { _ProgressivoInvio = value; }
        }

        public string FormatoTrasmissione
        {
            get { return _FormatoTrasmissione; }
            set { _FormatoTrasmissione = value; }
        }

        public string Trasmittente_Telefono
        {
            get { return _Trasmittente_Telefono; }
            set { _Trasmittente_Telefono = value; }
        }

        public string Trasmittente_Email
        {
            get { return _Trasmittente_Email; }
            set { _Trasmittente_Email = value; }
        }

        public string Cedente_IdPaese
        {
            get { return _Cedente_IdPaese; }
            set { _Cedente_IdPaese = value; }
        }

        public string Cedente_IdCodice
        {
            get { return _Cedente_IdCodice; }
            set { _Cedente_IdCodice = value; }
        }

        public string Cedente_CodiceFiscale
        {
            get { return _Cedente_CodiceFiscale; }
            set { _Cedente_CodiceFiscale = value; }
        }

        public string Cedente_Denominazione
        {
            get { return _Cedente_Denominazione; }
            set { _Cedente_Denominazione = value; }
        }

        public string Cedente_Nome
        {
            get { return _Cedente_Nome; }
            set { _Cedente_Nome = value; }
        }

        public string Cedente_Cognome
        {
            get { return _Cedente_Cognome; }
            set { _Cedente_Cognome = value; }
        }

        public string Cedente_Titolo
        {
            get { return _Cedente_Titolo; }
            set { _Cedente_Titolo = value; }
        }

        public string Cedente_CodEori
        {
            get { return _Cedente_CodEori; }
            set { _Cedente_CodEori = value; }
        }

        public string Cedente_AlboProfessionale
        {
            get { return _Cedente_AlboProfessionale; }
            set { _Cedente_AlboProfessionale = value; }
        }

        public string Cedente_ProvinciaAlbo
        {
            get { return _Cedente_ProvinciaAlbo; }
            set { _Cedente_ProvinciaAlbo = value; }
        }

        public string Cedente_NumeroIscrizioneAlbo
        {
            get { return _Cedente_NumeroIscrizioneAlbo; }
            set { _Cedente_NumeroIscrizioneAlbo = value; }
        }

        /// <summary>
        /// This is the raw nullable date. Cedente_DataIscrizioneAlbo_Str below reads and writes the
        /// same backing field as text.
        /// </summary>
        public DateTime? Cedente_DataIscrizioneAlbo
        {
            get { return _Cedente_DataIscrizioneAlbo; }
            set { _Cedente_DataIscrizioneAlbo = value; }
        }

        /// <summary>
        /// The getter formats through TnetConvert.ToDataString, and the setter stores
        /// TnetConvert.ToDatetimeOrNull of the input. Both properties share one field, so a value
        /// set through either is seen by the other. It is not a table column, which is why
        /// ColumnsFix names it apart from Columns.
        /// </summary>
        public string Cedente_DataIscrizioneAlbo_Str
        {
            get { return TnetConvert.ToDataString(_Cedente_DataIscrizioneAlbo); }
            set { _Cedente_DataIscrizioneAlbo = TnetConvert.ToDatetimeOrNull(value); }
        }

        /// <summary>
        /// Limited to 4 characters and defaulted to "" by the constructor. A new object therefore
        /// saves an empty string here, not NULL, unless a caller sets it.
        /// </summary>
        public string Cedente_RegimeFiscale
        {
            get { return _Cedente_RegimeFiscale; }
            set { _Cedente_RegimeFiscale = value; }
        }

        public string Cedente_Indirizzo
        {
            get { return _Cedente_Indirizzo; }
            set { _Cedente_Indirizzo = value; }
        }

        public string Cedente_NumeroCivico
        {
            get { return _Cedente_NumeroCivico; }
            set { _Cedente_NumeroCivico = value; }
        }

        /// <summary>
        /// The 5-character cap counts characters, not digits. "00100" passes Verifica while
        /// "001000" throws.
        /// </summary>
        public string Cedente_Cap
        {
            get { return _Cedente_Cap; }
            set { _Cedente_Cap = value; }
        }

        public string Cedente_Comune
        {
            get { return _Cedente_Comune; }
            set { _Cedente_Comune = value; }
        }

        public string Cedente_Provincia
        {
            get { return _Cedente_Provincia; }
            set { _Cedente_Provincia = value; }
        }

        public string Cedente_Nazione
        {
            get { return _Cedente_Nazione; }
            set { _Cedente_Nazione = value; }
        }

        /// <summary>
        /// This flag is stored independently of the Cedente_Organiz_ address fields below. Verifica
        /// only checks their lengths, so a false flag with filled address fields is saved as is.
        /// </summary>
        public bool? Cedente_Organiz_Presente
        {
            get { return _Cedente_Organiz_Presente; }
            set { _Cedente_Organiz_Presente = value; }
        }

        public string Cedente_Organiz_Indirizzo
        {
            get { return _Cedente_Organiz_Indirizzo; }
            set { _Cedente_Organiz_Indirizzo = value; }
        }

        public string Cedente_Organiz_NumeroCivico
        {
            get { return _Cedente_Organiz_NumeroCivico; }
            set { _Cedente_Organiz_NumeroCivico = value; }
        }

        public string Cedente_Organiz_Cap
        {
            get { return _Cedente_Organiz_Cap; }
            set { _Cedente_Organiz_Cap = value; }
        }

        public string Cedente_Organiz_Comune
        {
            get { return _Cedente_Organiz_Comune; }
            set { _Cedente_Organiz_Comune = value; }
        }

        public string Cedente_Organiz_Provincia
        {
            get { return _Cedente_Organiz_Provincia; }
            set { _Cedente_Organiz_Provincia = value; }
        }

        public string Cedente_Organiz_Nazione
        {
            get { return _Cedente_Organiz_Nazione; }
            set { _Cedente_Organiz_Nazione = value; }
        }

        public bool? Cedente_Rea_Presente
        {
            get { return _Cedente_Rea_Presente; }
            set { _Cedente_Rea_Presente = value; }
        }

        public string Cedente_Rea_Ufficio
        {
            get { return _Cedente_Rea_Ufficio; }
            set { _Cedente_Rea_Ufficio = value; }
        }

        public string Cedente_Rea_Numero
        {
            get { return _Cedente_Rea_Numero; }
            set { _Cedente_Rea_Numero = value; }
        }

        public decimal? Cedente_Rea_Capitale
        {
            get { return _Cedente_Rea_Capitale; }
            set { _Cedente_Rea_Capitale = value; }
        }

        public string Cedente_Rea_SocioUnico
        {
            get { return _Cedente_Rea_SocioUnico; }
            set { _Cedente_Rea_SocioUnico = value; }
        }

        public string Cedente_Rea_StatoLiquidazione
        {
            get { return _Cedente_Rea_StatoLiquidazione; }
            set { _Cedente_Rea_StatoLiquidazione = value; }
        }

        public bool? Cedente_Contatti_Presente
        {
            get { return _Cedente_Contatti_Presente; }
            set { _Cedente_Contatti_Presente = value; }
        }

        public string Cedente_Contatti_Telefono
        {
            get { return _Cedente_Contatti_Telefono; }
            set { _Cedente_Contatti_Telefono = value; }
        }

        public string Cedente_Contatti_Fax
        {
            get { return _Cedente_Contatti_Fax; }
            set { _Cedente_Contatti_Fax = value; }
        }

        public string Cedente_Contatti_Email
        {
            get { return _Cedente_Contatti_Email; }
            set { _Cedente_Contatti_Email = value; }
        }

        public string Cedente_RifAmministrazione
        {
            get { return _Cedente_RifAmministrazione; }
            set { _Cedente_RifAmministrazione = value; }
        }

        public bool? Rappresent_Presente
        {
            get { return _Rappresent_Presente; }
            set { _Rappresent_Presente = value; }
        }

        public string Rappresent_IdPaese
        {
            get { return _Rappresent_IdPaese; }
            set { _Rappresent_IdPaese = value; }
        }

        public string Rappresent_IdCodice
        {
            get { return _Rappresent_IdCodice; }
            set { _Rappresent_IdCodice = value; }
        }

        public string Rappresent_CodiceFiscale
        {
            get { return _Rappresent_CodiceFiscale; }
            set { _Rappresent_CodiceFiscale = value; }
        }

        public string Rappresent_Denominazione
        {
            get { return _Rappresent_Denominazione; }
            set { _Rappresent_Denominazione = value; }
        }

        public string Rappresent_Nome
        {
            get { return _Rappresent_Nome; }
            set { _Rappresent_Nome = value; }
        }

        public string Rappresent_Cognome
        {
            get { return _Rappresent_Cognome; }
            set { _Rappresent_Cognome = value; }
        }

        public string Rappresent_Titolo
        {
            get { return _Rappresent_Titolo; }
            set { _Rappresent_Titolo = value; }
        }

        public string Rappresent_CodEori
        {
            get { return _Rappresent_CodEori; }
            set { _Rappresent_CodEori = value; }
        }

        public bool? Terzo_Presente
        {
            get { return _Terzo_Presente; }
            set { _Terzo_Presente = value; }
        }

        public string Terzo_IdPaese
        {
            get { return _Terzo_IdPaese; }
            set { _Terzo_IdPaese = value; }
        }

        public string Terzo_IdCodice
        {
            get { return _Terzo_IdCodice; }
            set { _Terzo_IdCodice = value; }
        }

        public string Terzo_CodiceFiscale
        {
            get { return _Terzo_CodiceFiscale; }
            set { _Terzo_CodiceFiscale = value; }
        }

        public string Terzo_Denominazione
        {
            get { return _Terzo_Denominazione; }
            set { _Terzo_Denominazione = value; }
        }

        public string Terzo_Nome
        {
            get { return _Terzo_Nome; }
            set { _Terzo_Nome = value; }
        }

        public string Terzo_Cognome
        {
            get { return _Terzo_Cognome; }
            set { _Terzo_Cognome = value; }
        }

        public string Terzo_Titolo
        {
            get { return _Terzo_Titolo; }
            set { _Terzo_Titolo = value; }
        }

        public string Terzo_CodEori
        {
            get { return _Terzo_CodEori; }
            set { _Terzo_CodEori = value; }
        }

        /// <summary>
        /// This property and the other lower-camel ones match their column names exactly, case
        /// included. GetByReaderRow and AddParameters address columns by these literal names.
        /// </summary>
        public string indirizzoPecSdi
        {
            get { return _indirizzoPecSdi; }
            set { _indirizzoPecSdi = value; }
        }

        public string userNamePec
        {
            get { return _userNamePec; }
            set { _userNamePec = value; }
        }

        public string passwordPec
        {
            get { return _passwordPec; }
            set { _passwordPec = value; }
        }

        /// <summary>
        /// The port is held as text of up to 256 characters. Nothing in this class checks that it
        /// is numeric.
        /// </summary>
        public string portaPec
        {
            get { return _portaPec; }
            set { _portaPec = value; }
        }

        public string smtpServer
        {
            get { return _smtpServer; }
            set { _smtpServer = value; }
        }

        public string indirizzoMittente
        {
            get { return _indirizzoMittente; }
            set { _indirizzoMittente = value; }
        }

        public int? maxDimInBytes
        {
            get { return _maxDimInBytes; }
            set { _maxDimInBytes = value; }
        }

        public string imapAddress
        {
            get { return _imapAddress; }
            set { _imapAddress = value; }
        }

        public string imapPort
        {
            get { return _imapPort; }
            set { _imapPort = value; }
        }

        public string mailbox
        {
            get { return _mailbox; }
            set { _mailbox = value; }
        }

        public string nomeXMLAllegatoCertificazione
        {
            get { return _nomeXMLAllegatoCertificazione; }
            set { _nomeXMLAllegatoCertificazione = value; }
        }

        public int? NumeroGiorniRecuperoEmail
        {
            get { return _NumeroGiorniRecuperoEmail; }
            set { _NumeroGiorniRecuperoEmail = value; }
        }

        public int? ProtSMTP
        {
            get { return _ProtSMTP; }
            set { _ProtSMTP = value; }
        }

        public string dominioDocEasy
        {
            get { return _dominioDocEasy; }
            set { _dominioDocEasy = value; }
        }

        public string userDocEasy
        {
            get { return _userDocEasy; }
            set { _userDocEasy = value; }
        }

        public string passwordDocEasy
        {
            get { return _passwordDocEasy; }
            set { _passwordDocEasy = value; }
        }

        /// <summary>
        /// Text of up to 50 characters with no default. IdTipoCartella below is also a string
        /// capped at 50.
        /// </summary>
        public string CartellaPadre
        {
            get { return _CartellaPadre; }
            set { _CartellaPadre = value; }
        }

        public string IdTipoCartella
        {
            get { return _IdTipoCartella; }
            set { _IdTipoCartella = value; }
        }

        /// <summary>
        /// Unlike Passive_PreavvisoIsNonConsegna, this gets no constructor default and stays null
        /// on a new object. GetLength allows 250 characters here but 256 for the Passive_
        /// counterpart.
        /// </summary>
        public string testoPreavvisoIsNonConsegna
        {
            get { return _testoPreavvisoIsNonConsegna; }
            set { _testoPreavvisoIsNonConsegna = value; }
        }

        public string Passive_CodDest
        {
            get { return _Passive_CodDest; }
            set { _Passive_CodDest = value; }
        }

        public string Passive_IndirizzoPecSdi
        {
            get { return _Passive_IndirizzoPecSdi; }
            set { _Passive_IndirizzoPecSdi = value; }
        }

        public string Passive_IndirizzoPec
        {
            get { return _Passive_IndirizzoPec; }
            set { _Passive_IndirizzoPec = value; }
        }

        public string Passive_UsernamePec
        {
            get { return _Passive_UsernamePec; }
            set { _Passive_UsernamePec = value; }
        }

        public string Passive_PasswordPec
        {
            get { return _Passive_PasswordPec; }
            set { _Passive_PasswordPec = value; }
        }

        public string Passive_Mailbox
        {
            get { return _Passive_Mailbox; }
            set { _Passive_Mailbox = value; }
        }

        public string Passive_SmtpPec
        {
            get { return _Passive_SmtpPec; }
            set { _Passive_SmtpPec = value; }
        }

        public string Passive_PortaPec
        {
            get { return _Passive_PortaPec; }
            set { _Passive_PortaPec = value; }
        }

        /// <summary>
        /// An int? code written as SqlDbType.Int. It defaults to 0, whereas ProtSMTP stays null on
        /// a new object.
        /// </summary>
        public int? Passive_ProtocolloSmtp
        {
            get { return _Passive_ProtocolloSmtp; }
            set { _Passive_ProtocolloSmtp = value; }
        }

        public string Passive_ImapAddress
        {
            get { return _Passive_ImapAddress; }
            set { _Passive_ImapAddress = value; }
        }

        public string Passive_ImapPort
        {
            get { return _Passive_ImapPort; }
            set { _Passive_ImapPort = value; }
        }

        public int? Passive_MaxDimFattInBytes
        {
            get { return _Passive_MaxDimFattInBytes; }
            set { _Passive_MaxDimFattInBytes = value; }
        }

        public string Passive_NomeAllegatoCert
        {
            get { return _Passive_NomeAllegatoCert; }
            set { _Passive_NomeAllegatoCert = value; }
        }

        public string Passive_PreavvisoIsNonConsegna
        {
            get { return _Passive_PreavvisoIsNonConsegna; }
            set { _Passive_PreavvisoIsNonConsegna = value; }
        }

        public int? ConveritaDocEasy
        {
            get { return _ConveritaDocEasy; }
            set { _ConveritaDocEasy = value; }
        }

        public int? ConveritaPec
        {
            get { return _ConveritaPec; }
            set { _ConveritaPec = value; }
        }

        public int? ConveritaPecPassive
        {
            get { return _ConveritaPecPassive; }
            set { _ConveritaPecPassive = value; }
        }

        /// <summary>
        /// Each of these two allows 255 characters, one less than most text fields here, and
        /// Verifica enforces that limit.
        /// </summary>
        public string UtenteDocEasyApi
        {
            get { return _UtenteDocEasyApi; }
            set { _UtenteDocEasyApi = value; }
        }

        public string PasswordDocEasyApi
        {
            get { return _PasswordDocEasyApi; }
            set { _PasswordDocEasyApi = value; }
        }

        public int? IdProviderInvio
        {
            get { return _IdProviderInvio; }
            set { _IdProviderInvio = value; }
        }

        public int? IdProviderRicezione
        {
            get { return _IdProviderRicezione; }
            set { _IdProviderRicezione = value; }
        }

        public string mailboxArchivio
        {
            get { return _mailboxArchivio; }
            set { _mailboxArchivio = value; }
        }

        public string Passive_MailboxArchivio
        {
            get { return _Passive_MailboxArchivio; }
            set { _Passive_MailboxArchivio = value; }
        }


        #region NULL Management

        /// <summary>
        /// Convert.ToDateTime receives the boxed nullable, and a null object converts to
        /// DateTime.MinValue. An unset date therefore reads as MinValue here. The 1900-01-01 value
        /// is returned only if the conversion itself throws.
        /// </summary>
        public DateTime NN_Cedente_DataIscrizioneAlbo { get { try { return Convert.ToDateTime(_Cedente_DataIscrizioneAlbo); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// Convert.ToBoolean of a boxed null returns false, so a null flag and a false flag read
        /// the same through these NN_ getters.
        /// </summary>
        public bool NN_Cedente_Organiz_Presente { get { try { return Convert.ToBoolean(_Cedente_Organiz_Presente); } catch { return false; } } }
        public bool NN_Cedente_Rea_Presente { get { try { return Convert.ToBoolean(_Cedente_Rea_Presente); } catch { return false; } } }
        /// <summary>
        /// A null capital reads as 0m, since Convert.ToDecimal of a null object returns zero.
        /// </summary>
        public decimal NN_Cedente_Rea_Capitale { get { try { return Convert.ToDecimal(_Cedente_Rea_Capitale); } catch { return 0m; } } }
        public bool NN_Cedente_Contatti_Presente { get { try { return Convert.ToBoolean(_Cedente_Contatti_Presente); } catch { return false; } } }
        public bool NN_Rappresent_Presente { get { try { return Convert.ToBoolean(_Rappresent_Presente); } catch { return false; } } }
        public bool NN_Terzo_Presente { get { try { return Convert.ToBoolean(_Terzo_Presente); } catch { return false; } } }
        /// <summary>
        /// The int getters from here down read null as 0, the same as a stored 0. Check the
        /// nullable property when the difference matters.
        /// </summary>
        public int NN_maxDimInBytes { get { try { return Convert.ToInt32(_maxDimInBytes); } catch { return 0; } } }
        public int NN_NumeroGiorniRecuperoEmail { get { try { return Convert.ToInt32(_NumeroGiorniRecuperoEmail); } catch { return 0; } } }
        public int NN_ProtSMTP { get { try { return Convert.ToInt32(_ProtSMTP); } catch { return 0; } } }
        public int NN_Passive_ProtocolloSmtp { get { try { return Convert.ToInt32(_Passive_ProtocolloSmtp); } catch { return 0; } } }
        public int NN_Passive_MaxDimFattInBytes { get { try { return Convert.ToInt32(_Passive_MaxDimFattInBytes); } catch { return 0; } } }
        public int NN_ConveritaDocEasy { get { try { return Convert.ToInt32(_ConveritaDocEasy); } catch { return 0; } } }
        public int NN_ConveritaPec { get { try { return Convert.ToInt32(_ConveritaPec); } catch { return 0; } } }
        public int NN_ConveritaPecPassive { get { try { return Convert.ToInt32(_ConveritaPecPassive); } catch { return 0; } } }
        public int NN_IdProviderInvio { get { try { return Convert.ToInt32(_IdProviderInvio); } catch { return 0; } } }
        public int NN_IdProviderRicezione { get { try { return Convert.ToInt32(_IdProviderRicezione); } catch { return 0; } } }

        #endregion

        #region ExtendedProperties Management

		/// <summary>
		/// Public, so callers can steer Save. Setting it false on a hand-built object whose key
		/// already exists makes Save run UPDATE instead of a duplicate INSERT.
		/// </summary>
		public bool IsNew
		{
			get{return _IsNew;}
            set { _IsNew = value; }
		}
        #endregion

        #region Costruttori

		/// <summary>
		/// These defaults survive NULL columns on load, because GetByReaderRow assigns only
		/// non-NULL values. For example, a row with NULL Cedente_Nazione comes back as "IT", not
		/// null.
		/// </summary>
		public FE_Parametri ()
		{
			_IsNew = true;
			_Tramisttente_IdPaese = "IT";
			// Fields seeded with "" are saved as empty strings, not NULL, since AddParameter
			// replaces only null. A NULL column on load also leaves the "" in place.
			_Tramisttente_IdCodice = "";
			_ProgressivoInvio = "00000";
			_FormatoTrasmissione = "";
			_Cedente_IdPaese = "IT";
			_Cedente_IdCodice = "";
			_Cedente_RegimeFiscale = "";
			_Cedente_Indirizzo = "";
			_Cedente_Cap = "";
			_Cedente_Comune = "";
			_Cedente_Nazione = "IT";
			_Cedente_Organiz_Presente = false;
			_Cedente_Rea_Presente = false;
			_Cedente_Contatti_Presente = false;
			_Rappresent_Presente = false;
			_Rappresent_IdPaese = "";
			_Rappresent_IdCodice = "";
			_Terzo_Presente = false;
			_maxDimInBytes = 30000000;
			_nomeXMLAllegatoCertificazione = "daticert.xml";
			_Passive_CodDest = "0000000";
			_Passive_Mailbox = "Inbox";
			_Passive_ProtocolloSmtp = 0;
			_Passive_MaxDimFattInBytes = 30000000;
			_Passive_NomeAllegatoCert = "daticert.xml";
			// This default is 16 characters, well inside its 256 cap. The non-Passive
			// testoPreavvisoIsNonConsegna gets no default.
			_Passive_PreavvisoIsNonConsegna = "ventiquattro ore";
			_ConveritaPecPassive = 0;
		}
		#endregion
        #region Metodi Statici

        /// <summary>
        /// Starts from a freshly constructed object with all its defaults. Each field is
        /// overwritten only when its column is not DBNull, then IsNew is cleared. The conversions
        /// assume compatible column types: Convert.ToInt32, for instance, throws on a non-numeric
        /// string.
        /// </summary>
        private static FE_Parametri GetByReaderRow(SqlDataReader rd)
        {
			FE_Parametri Obj = new FE_Parametri();
if(rd["DittaImprontaInf"]!= System.DBNull.Value)
{
Obj.DittaImprontaInf = (System.Convert.ToString(rd["DittaImprontaInf"]));
}
if(rd["Tramisttente_IdPaese"]!= System.DBNull.Value)
{
Obj.Tramisttente_IdPaese = (System.Convert.ToString(rd["Tramisttente_IdPaese"]));
}
if(rd["Tramisttente_IdCodice"]!= System.DBNull.Value)
{
Obj.Tramisttente_IdCodice = (System.Convert.ToString(rd["Tramisttente_IdCodice"]));
}
if(rd["ProgressivoInvio"]!= System.DBNull.Value)
{
Obj.ProgressivoInvio = (System.Convert.ToString(rd["ProgressivoInvio"]));
}
if(rd["FormatoTrasmissione"]!= System.DBNull.Value)
{
Obj.FormatoTrasmissione = (System.Convert.ToString(rd["FormatoTrasmissione"]));
}
if(rd["Trasmittente_Telefono"]!= System.DBNull.Value)
{
Obj.Trasmittente_Telefono = (System.Convert.ToString(rd["Trasmittente_Telefono"]));
}
if(rd["Trasmittente_Email"]!= System.DBNull.Value)
{
Obj.Trasmittente_Email = (System.Convert.ToString(rd["Trasmittente_Email"]));
}
if(rd["Cedente_IdPaese"]!= System.DBNull.Value)
{
Obj.Cedente_IdPaese = (System.Convert.ToString(rd["Cedente_IdPaese"]));
}
if(rd["Cedente_IdCodice"]!= System.DBNull.Value)
{
Obj.Cedente_IdCodice = (System.Convert.ToString(rd["Cedente_IdCodice"]));
}
if(rd["Cedente_CodiceFiscale"]!= System.DBNull.Value)
{
Obj.Cedente_CodiceFiscale = (System.Convert.ToString(rd["Cedente_CodiceFiscale"]));
}
if(rd["Cedente_Denominazione"]!= System.DBNull.Value)
{
Obj.Cedente_Denominazione = (System.Convert.ToString(rd["Cedente_Denominazione"]));
}
if(rd["Cedente_Nome"]!= System.DBNull.Value)
{
Obj.Cedente_Nome = (System.Convert.ToString(rd["Cedente_Nome"]));
}
if(rd["Cedente_Cognome"]!= System.DBNull.Value)
{
Obj.Cedente_Cognome = (System.Convert.ToString(rd["Cedente_Cognome"]));
}
if(rd["Cedente_Titolo"]!= System.DBNull.Value)
{
Obj.Cedente_Titolo = (System.Convert.ToString(rd["Cedente_Titolo"]));
}
if(rd["Cedente_CodEori"]!= System.DBNull.Value)
{
Obj.Cedente_CodEori = (System.Convert.ToString(rd["Cedente_CodEori"]));
}
if(rd["Cedente_AlboProfessionale"]!= System.DBNull.Value)
{
Obj.Cedente_AlboProfessionale = (System.Convert.ToString(rd["Cedente_AlboProfessionale"]));
}
if(rd["Cedente_ProvinciaAlbo"]!= System.DBNull.Value)
{
Obj.Cedente_ProvinciaAlbo = (System.Convert.ToString(rd["Cedente_ProvinciaAlbo"]));
}
if(rd["Cedente_NumeroIscrizioneAlbo"]!= System.DBNull.Value)
{
Obj.Cedente_NumeroIscrizioneAlbo = (System.Convert.ToString(rd["Cedente_NumeroIscrizioneAlbo"]));
}
if(rd["Cedente_DataIscrizioneAlbo"]!= System.DBNull.Value)
{
Obj.Cedente_DataIscrizioneAlbo = (System.Convert.ToDateTime(rd["Cedente_DataIscrizioneAlbo"]));
}
if(rd["Cedente_RegimeFiscale"]!= System.DBNull.Value)
{
Obj.Cedente_RegimeFiscale = (System.Convert.ToString(rd["Cedente_RegimeFiscale"]));
}
if(rd["Cedente_Indirizzo"]!= System.DBNull.Value)
{
Obj.Cedente_Indirizzo = (System.Convert.ToString(rd["Cedente_Indirizzo"]));
}
if(rd["Cedente_NumeroCivico"]!= System.DBNull.Value)
{
Obj.Cedente_NumeroCivico = (System.Convert.ToString(rd["Cedente_NumeroCivico"]));
}
if(rd["Cedente_Cap"]!= System.DBNull.Value)
{
Obj.Cedente_Cap = (System.Convert.ToString(rd["Cedente_Cap"]));
}
if(rd["Cedente_Comune"]!= System.DBNull.Value)
{
Obj.Cedente_Comune = (System.Convert.ToString(rd["Cedente_Comune"]));
}
if(rd["Cedente_Provincia"]!= System.DBNull.Value)
{
Obj.Cedente_Provincia = (System.Convert.ToString(rd["Cedente_Provincia"]));
}
if(rd["Cedente_Nazione"]!= System.DBNull.Value)
{
Obj.Cedente_Nazione = (System.Convert.ToString(rd["Cedente_Nazione"]));
}
// Bit columns arrive as bool and pass straight through Convert.ToBoolean. A NULL here keeps the
// constructor's false.
if(rd["Cedente_Organiz_Presente"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_Presente = (System.Convert.ToBoolean(rd["Cedente_Organiz_Presente"]));
}
if(rd["Cedente_Organiz_Indirizzo"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_Indirizzo = (System.Convert.ToString(rd["Cedente_Organiz_Indirizzo"]));
}
if(rd["Cedente_Organiz_NumeroCivico"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_NumeroCivico = (System.Convert.ToString(rd["Cedente_Organiz_NumeroCivico"]));
}
if(rd["Cedente_Organiz_Cap"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_Cap = (System.Convert.ToString(rd["Cedente_Organiz_Cap"]));
}
if(rd["Cedente_Organiz_Comune"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_Comune = (System.Convert.ToString(rd["Cedente_Organiz_Comune"]));
}
if(rd["Cedente_Organiz_Provincia"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_Provincia = (System.Convert.ToString(rd["Cedente_Organiz_Provincia"]));
}
if(rd["Cedente_Organiz_Nazione"]!= System.DBNull.Value)
{
Obj.Cedente_Organiz_Nazione = (System.Convert.ToString(rd["Cedente_Organiz_Nazione"]));
}
if(rd["Cedente_Rea_Presente"]!= System.DBNull.Value)
{
Obj.Cedente_Rea_Presente = (System.Convert.ToBoolean(rd["Cedente_Rea_Presente"]));
}
if(rd["Cedente_Rea_Ufficio"]!= System.DBNull.Value)
{
Obj.Cedente_Rea_Ufficio = (System.Convert.ToString(rd["Cedente_Rea_Ufficio"]));
}
if(rd["Cedente_Rea_Numero"]!= System.DBNull.Value)
{
Obj.Cedente_Rea_Numero = (System.Convert.ToString(rd["Cedente_Rea_Numero"]));
}
if(rd["Cedente_Rea_Capitale"]!= System.DBNull.Value)
{
Obj.Cedente_Rea_Capitale = (System.Convert.ToDecimal(rd["Cedente_Rea_Capitale"]));
}
if(rd["Cedente_Rea_SocioUnico"]!= System.DBNull.Value)
{
Obj.Cedente_Rea_SocioUnico = (System.Convert.ToString(rd["Cedente_Rea_SocioUnico"]));
}
if(rd["Cedente_Rea_StatoLiquidazione"]!= System.DBNull.Value)
{
Obj.Cedente_Rea_StatoLiquidazione = (System.Convert.ToString(rd["Cedente_Rea_StatoLiquidazione"]));
}
if(rd["Cedente_Contatti_Presente"]!= System.DBNull.Value)
{
Obj.Cedente_Contatti_Presente = (System.Convert.ToBoolean(rd["Cedente_Contatti_Presente"]));
}
if(rd["Cedente_Contatti_Telefono"]!= System.DBNull.Value)
{
Obj.Cedente_Contatti_Telefono = (System.Convert.ToString(rd["Cedente_Contatti_Telefono"]));
}
if(rd["Cedente_Contatti_Fax"]!= System.DBNull.Value)
{
Obj.Cedente_Contatti_Fax = (System.Convert.ToString(rd["Cedente_Contatti_Fax"]));
}
if(rd["Cedente_Contatti_Email"]!= System.DBNull.Value)
{
Obj.Cedente_Contatti_Email = (System.Convert.ToString(rd["Cedente_Contatti_Email"]));
}
if(rd["Cedente_RifAmministrazione"]!= System.DBNull.Value)
{
Obj.Cedente_RifAmministrazione = (System.Convert.ToString(rd["Cedente_RifAmministrazione"]));
}
if(rd["Rappresent_Presente"]!= System.DBNull.Value)
{
Obj.Rappresent_Presente = (System.Convert.ToBoolean(rd["Rappresent_Presente"]));
}
if(rd["Rappresent_IdPaese"]!= System.DBNull.Value)
{
Obj.Rappresent_IdPaese = (System.Convert.ToString(rd["Rappresent_IdPaese"]));
}
if(rd["Rappresent_IdCodice"]!= System.DBNull.Value)
{
Obj.Rappresent_IdCodice = (System.Convert.ToString(rd["Rappresent_IdCodice"]));
}
if(rd["Rappresent_CodiceFiscale"]!= System.DBNull.Value)
{
Obj.Rappresent_CodiceFiscale = (System.Convert.ToString(rd["Rappresent_CodiceFiscale"]));
}
if(rd["Rappresent_Denominazione"]!= System.DBNull.Value)
{
Obj.Rappresent_Denominazione = (System.Convert.ToString(rd["Rappresent_Denominazione"]));
}
if(rd["Rappresent_Nome"]!= System.DBNull.Value)
{
Obj.Rappresent_Nome = (System.Convert.ToString(rd["Rappresent_Nome"]));
}
if(rd["Rappresent_Cognome"]!= System.DBNull.Value)
{
Obj.Rappresent_Cognome = (System.Convert.ToString(rd["Rappresent_Cognome"]));
}
if(rd["Rappresent_Titolo"]!= System.DBNull.Value)
{
Obj.Rappresent_Titolo = (System.Convert.ToString(rd["Rappresent_Titolo"]));
}
if(rd["Rappresent_CodEori"]!= System.DBNull.Value)
{
Obj.Rappresent_CodEori = (System.Convert.ToString(rd["Rappresent_CodEori"]));
}
if(rd["Terzo_Presente"]!= System.DBNull.Value)
{
Obj.Terzo_Presente = (System.Convert.ToBoolean(rd["Terzo_Presente"]));
}
if(rd["Terzo_IdPaese"]!= System.DBNull.Value)
{
Obj.Terzo_IdPaese = (System.Convert.ToString(rd["Terzo_IdPaese"]));
}
if(rd["Terzo_IdCodice"]!= System.DBNull.Value)
{
Obj.Terzo_IdCodice = (System.Convert.ToString(rd["Terzo_IdCodice"]));
}
if(rd["Terzo_CodiceFiscale"]!= System.DBNull.Value)
{
Obj.Terzo_CodiceFiscale = (System.Convert.ToString(rd["Terzo_CodiceFiscale"]));
}
if(rd["Terzo_Denominazione"]!= System.DBNull.Value)
{
Obj.Terzo_Denominazione = (System.Convert.ToString(rd["Terzo_Denominazione"]));
}
if(rd["Terzo_Nome"]!= System.DBNull.Value)
{
Obj.Terzo_Nome = (System.Convert.ToString(rd["Terzo_Nome"]));
}
if(rd["Terzo_Cognome"]!= System.DBNull.Value)
{
Obj.Terzo_Cognome = (System.Convert.ToString(rd["Terzo_Cognome"]));
}
if(rd["Terzo_Titolo"]!= System.DBNull.Value)
{
Obj.Terzo_Titolo = (System.Convert.ToString(rd["Terzo_Titolo"]));
}
if(rd["Terzo_CodEori"]!= System.DBNull.Value)
{
Obj.Terzo_CodEori = (System.Convert.ToString(rd["Terzo_CodEori"]));
}
if(rd["indirizzoPecSdi"]!= System.DBNull.Value)
{
Obj.indirizzoPecSdi = (System.Convert.ToString(rd["indirizzoPecSdi"]));
}
if(rd["userNamePec"]!= System.DBNull.Value)
{
Obj.userNamePec = (System.Convert.ToString(rd["userNamePec"]));
}
if(rd["passwordPec"]!= System.DBNull.Value)
{
Obj.passwordPec = (System.Convert.ToString(rd["passwordPec"]));
}
if(rd["portaPec"]!= System.DBNull.Value)
{
Obj.portaPec = (System.Convert.ToString(rd["portaPec"]));
}
if(rd["smtpServer"]!= System.DBNull.Value)
{
Obj.smtpServer = (System.Convert.ToString(rd["smtpServer"]));
}
if(rd["indirizzoMittente"]!= System.DBNull.Value)
{
Obj.indirizzoMittente = (System.Convert.ToString(rd["indirizzoMittente"]));
}
// Int columns go through Convert.ToInt32, which also accepts smaller integer types. A NULL keeps
// the 30000000 default for this field.
if(rd["maxDimInBytes"]!= System.DBNull.Value)
{
Obj.maxDimInBytes = (System.Convert.ToInt32(rd["maxDimInBytes"]));
}
if(rd["imapAddress"]!= System.DBNull.Value)
{
Obj.imapAddress = (System.Convert.ToString(rd["imapAddress"]));
}
if(rd["imapPort"]!= System.DBNull.Value)
{
Obj.imapPort = (System.Convert.ToString(rd["imapPort"]));
}
if(rd["mailbox"]!= System.DBNull.Value)
{
Obj.mailbox = (System.Convert.ToString(rd["mailbox"]));
}
if(rd["nomeXMLAllegatoCertificazione"]!= System.DBNull.Value)
{
Obj.nomeXMLAllegatoCertificazione = (System.Convert.ToString(rd["nomeXMLAllegatoCertificazione"]));
}
if(rd["NumeroGiorniRecuperoEmail"]!= System.DBNull.Value)
{
Obj.NumeroGiorniRecuperoEmail = (System.Convert.ToInt32(rd["NumeroGiorniRecuperoEmail"]));
}
if(rd["ProtSMTP"]!= System.DBNull.Value)
{
Obj.ProtSMTP = (System.Convert.ToInt32(rd["ProtSMTP"]));
}
if(rd["dominioDocEasy"]!= System.DBNull.Value)
{
Obj.dominioDocEasy = (System.Convert.ToString(rd["dominioDocEasy"]));
}
if(rd["userDocEasy"]!= System.DBNull.Value)
{
Obj.userDocEasy = (System.Convert.ToString(rd["userDocEasy"]));
}
if(rd["passwordDocEasy"]!= System.DBNull.Value)
{
Obj.passwordDocEasy = (System.Convert.ToString(rd["passwordDocEasy"]));
}
if(rd["CartellaPadre"]!= System.DBNull.Value)
{
Obj.CartellaPadre = (System.Convert.ToString(rd["CartellaPadre"]));
}
if(rd["IdTipoCartella"]!= System.DBNull.Value)
{
Obj.IdTipoCartella = (System.Convert.ToString(rd["IdTipoCartella"]));
}
if(rd["testoPreavvisoIsNonConsegna"]!= System.DBNull.Value)
{
Obj.testoPreavvisoIsNonConsegna = (System.Convert.ToString(rd["testoPreavvisoIsNonConsegna"]));
}
if(rd["Passive_CodDest"]!= System.DBNull.Value)
{
Obj.Passive_CodDest = (System.Convert.ToString(rd["Passive_CodDest"]));
}
if(rd["Passive_IndirizzoPecSdi"]!= System.DBNull.Value)
{
Obj.Passive_IndirizzoPecSdi = (System.Convert.ToString(rd["Passive_IndirizzoPecSdi"]));
}
if(rd["Passive_IndirizzoPec"]!= System.DBNull.Value)
{
Obj.Passive_IndirizzoPec = (System.Convert.ToString(rd["Passive_IndirizzoPec"]));
}
if(rd["Passive_UsernamePec"]!= System.DBNull.Value)
{
Obj.Passive_UsernamePec = (System.Convert.ToString(rd["Passive_UsernamePec"]));
}
if(rd["Passive_PasswordPec"]!= System.DBNull.Value)
{
Obj.Passive_PasswordPec = (System.Convert.ToString(rd["Passive_PasswordPec"]));
}
if(rd["Passive_Mailbox"]!= System.DBNull.Value)
{
Obj.Passive_Mailbox = (System.Convert.ToString(rd["Passive_Mailbox"]));
}
if(rd["Passive_SmtpPec"]!= System.DBNull.Value)
{
Obj.Passive_SmtpPec = (System.Convert.ToString(rd["Passive_SmtpPec"]));
}
if(rd["Passive_PortaPec"]!= System.DBNull.Value)
{
Obj.Passive_PortaPec = (System.Convert.ToString(rd["Passive_PortaPec"]));
}
if(rd["Passive_ProtocolloSmtp"]!= System.DBNull.Value)
{
Obj.Passive_ProtocolloSmtp = (System.Convert.ToInt32(rd["Passive_ProtocolloSmtp"]));
}
if(rd["Passive_ImapAddress"]!= System.DBNull.Value)
{
Obj.Passive_ImapAddress = (System.Convert.ToString(rd["Passive_ImapAddress"]));
}
if(rd["Passive_ImapPort"]!= System.DBNull.Value)
{
Obj.Passive_ImapPort = (System.Convert.ToString(rd["Passive_ImapPort"]));
}
if(rd["Passive_MaxDimFattInBytes"]!= System.DBNull.Value)
{
Obj.Passive_MaxDimFattInBytes = (System.Convert.ToInt32(rd["Passive_MaxDimFattInBytes"]));
}
if(rd["Passive_NomeAllegatoCert"]!= System.DBNull.Value)
{
Obj.Passive_NomeAllegatoCert = (System.Convert.ToString(rd["Passive_NomeAllegatoCert"]));
}
if(rd["Passive_PreavvisoIsNonConsegna"]!= System.DBNull.Value)
{
Obj.Passive_PreavvisoIsNonConsegna = (System.Convert.ToString(rd["Passive_PreavvisoIsNonConsegna"]));
}
if(rd["ConveritaDocEasy"]!= System.DBNull.Value)
{
Obj.ConveritaDocEasy = (System.Convert.ToInt32(rd["ConveritaDocEasy"]));
}
if(rd["ConveritaPec"]!= System.DBNull.Value)
{
Obj.ConveritaPec = (System.Convert.ToInt32(rd["ConveritaPec"]));
}
if(rd["ConveritaPecPassive"]!= System.DBNull.Value)
{
Obj.ConveritaPecPassive = (System.Convert.ToInt32(rd["ConveritaPecPassive"]));
}
if(rd["UtenteDocEasyApi"]!= System.DBNull.Value)
{
Obj.UtenteDocEasyApi = (System.Convert.ToString(rd["UtenteDocEasyApi"]));
}
if(rd["PasswordDocEasyApi"]!= System.DBNull.Value)
{
Obj.PasswordDocEasyApi = (System.Convert.ToString(rd["PasswordDocEasyApi"]));
}
if(rd["IdProviderInvio"]!= System.DBNull.Value)
{
Obj.IdProviderInvio = (System.Convert.ToInt32(rd["IdProviderInvio"]));
}
if(rd["IdProviderRicezione"]!= System.DBNull.Value)
{
Obj.IdProviderRicezione = (System.Convert.ToInt32(rd["IdProviderRicezione"]));
}
if(rd["mailboxArchivio"]!= System.DBNull.Value)
{
Obj.mailboxArchivio = (System.Convert.ToString(rd["mailboxArchivio"]));
}
if(rd["Passive_MailboxArchivio"]!= System.DBNull.Value)
{
Obj.Passive_MailboxArchivio = (System.Convert.ToString(rd["Passive_MailboxArchivio"]));
}

			// Marking the object as loaded makes a later Save issue UPDATE rather than INSERT.
			Obj.IsNew = false;
            return Obj;
		}

		/// <summary>
		/// Loads every row with no filter or ordering. The collection keeps the order the reader
		/// returns, which SQL Server does not fix without ORDER BY.
		/// </summary>
		public static FE_Parametri_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Parametri "));
		}

		/// <summary>
		/// ColsOrder is appended verbatim after ORDER BY, so it must be valid column text.
		/// "Cedente_Denominazione DESC" yields "SELECT * FROM FE_Parametri ORDER BY
		/// Cedente_Denominazione DESC ". An empty string leaves a bare ORDER BY, and the command
		/// fails.
		/// </summary>
		public static FE_Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Parametri ORDER BY " + ColsOrder + " "));
		}

		/// <summary>
		/// Runs the same query as GetAllCollection but returns the DataTable from
		/// TnetSql.ExecuteReader. No objects are built, so IsNew and the constructor defaults do
		/// not apply, and NULLs stay DBNull.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Parametri");
		}

		/// <summary>
		/// This DataTable variant concatenates ColsOrder exactly as GetAllCollection_Ord does.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Parametri ORDER BY " + ColsOrder + " ");
		}

        /// <summary>
        /// Runs any caller-built SELECT over FE_Parametri columns on a new connection from
        /// TnetSql.ConnectionString, replacing cmd.Connection, and returns one object per row. The
        /// reader and connection are closed in finally whether reading succeeds or throws. An empty
        /// result gives an empty collection, not null.
        /// </summary>
        public static FE_Parametri_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_Parametri_Collection collection = new FE_Parametri_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
// Open runs before the try, so a connection failure reaches the caller as the raw exception, not
// wrapped like the ones below.
cn.Open();
			// This makes sure the paging total is read once, from the first row only. With zero
			// rows it is never set.
			bool settato = false;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read ())
				{
					if(! settato)
					{
					    settato = true;
					    // Picks up a totaleRigheQuery column when the result set carries one. For
					    // a plain SELECT * the indexer throws and the empty catch leaves
					    // TotaleRighePerPaginazione unchanged. The (int) cast needs an int column,
					    // so a bigint would also throw and be swallowed.
					    try{collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];}
					    catch{}
					}
					// GetByReaderRow reads every mapped column by name. A custom SELECT that omits
					// any of them fails on the first row with IndexOutOfRangeException, which the
					// catch below rewraps.
					collection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both this catch and the next rethrow a plain Exception with the same message and
				// the original as InnerException. Callers catching SqlException around this method
				// therefore never see one directly and must inspect InnerException.
				throw new Exception(ex.Message, ex );
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex );
			}
			finally
			{
				// The reader is closed before the connection. rd is still null when ExecuteReader
				// threw, which is why it is tested.
				if(rd != null && ! rd.IsClosed)
	  				rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return collection;
        }

		#endregion

		#region metodi per la gestione degli oggetti
    /// <summary> 
    /// Caricamento della riga della ditta indicata dalla tabella FE_Parametri nell'oggetto associato 
    /// </summary>
    /// <returns>Oggetto FE_Parametri </returns>
	public static FE_Parametri GetByPk(object par_DittaImprontaInf)
	{
		// Passes the key to AddWhereUguale on an FE_Parametri_Query and takes whatever collection
		// its GetCollection returns.
		FE_Parametri_Query query = new FE_Parametri_Query();
        query.AddWhereUguale("DittaImprontaInf", par_DittaImprontaInf);
		FE_Parametri_Collection collection  = query.GetCollection();
		// With several matching rows only the first is returned. With none the result is null, so
		// callers must test for null before use.
		if(collection.Count > 0)
			return collection[0];			
		return null;			
	}

        /// <summary>
        /// Maps a C# null, including a boxed empty Nullable, to DBNull.Value, because SqlCommand
        /// treats a parameter whose Value is null as not supplied. Setting SqlDbType explicitly
        /// after construction keeps the declared type even when the value is DBNull and no type
        /// could be inferred.
        /// </summary>
        private static void AddParameter(SqlCommand cmd, string nome, object valore, SqlDbType tipo)
        {
            SqlParameter param = new SqlParameter(nome, valore ?? DBNull.Value);
            param.SqlDbType = tipo;
            cmd.Parameters.Add(param);
        }

        /// <summary>
        /// Binds all fields, the key included, as named parameters. The INSERT uses every one, and
        /// the UPDATE uses the key only in its WHERE clause. Since binding is by name, the order
        /// here need not match the SQL text.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            // The key is bound like any other field. A null key goes in as NULL, and the INSERT
            // passes it to the database as is.
            AddParameter(cmd, "@DittaImprontaInf", _DittaImprontaInf, SqlDbType.NVarChar);
            AddParameter(cmd, "@Tramisttente_IdPaese", _Tramisttente_IdPaese, SqlDbType.NVarChar);
            AddParameter(cmd, "@Tramisttente_IdCodice", _Tramisttente_IdCodice, SqlDbType.NVarChar);
            AddParameter(cmd, "@ProgressivoInvio", _ProgressivoInvio, SqlDbType.NVarChar);
            AddParameter(cmd, "@FormatoTrasmissione", _FormatoTrasmissione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Trasmittente_Telefono", _Trasmittente_Telefono, SqlDbType.NVarChar);
            AddParameter(cmd, "@Trasmittente_Email", _Trasmittente_Email, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_IdPaese", _Cedente_IdPaese, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_IdCodice", _Cedente_IdCodice, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_CodiceFiscale", _Cedente_CodiceFiscale, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Denominazione", _Cedente_Denominazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Nome", _Cedente_Nome, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Cognome", _Cedente_Cognome, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Titolo", _Cedente_Titolo, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_CodEori", _Cedente_CodEori, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_AlboProfessionale", _Cedente_AlboProfessionale, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_ProvinciaAlbo", _Cedente_ProvinciaAlbo, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_NumeroIscrizioneAlbo", _Cedente_NumeroIscrizioneAlbo, SqlDbType.NVarChar);
            // A null date binds as NULL. A set date binds as SqlDbType.DateTime, whose range
            // starts in 1753, so an earlier value such as DateTime.MinValue fails when the command
            // runs.
            AddParameter(cmd, "@Cedente_DataIscrizioneAlbo", _Cedente_DataIscrizioneAlbo, SqlDbType.DateTime);
            AddParameter(cmd, "@Cedente_RegimeFiscale", _Cedente_RegimeFiscale, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Indirizzo", _Cedente_Indirizzo, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_NumeroCivico", _Cedente_NumeroCivico, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Cap", _Cedente_Cap, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Comune", _Cedente_Comune, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Provincia", _Cedente_Provincia, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Nazione", _Cedente_Nazione, SqlDbType.NVarChar);
            // Nullable bools go out as Bit: true as 1, false as 0, null as NULL.
            AddParameter(cmd, "@Cedente_Organiz_Presente", _Cedente_Organiz_Presente, SqlDbType.Bit);
            AddParameter(cmd, "@Cedente_Organiz_Indirizzo", _Cedente_Organiz_Indirizzo, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Organiz_NumeroCivico", _Cedente_Organiz_NumeroCivico, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Organiz_Cap", _Cedente_Organiz_Cap, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Organiz_Comune", _Cedente_Organiz_Comune, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Organiz_Provincia", _Cedente_Organiz_Provincia, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Organiz_Nazione", _Cedente_Organiz_Nazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Rea_Presente", _Cedente_Rea_Presente, SqlDbType.Bit);
            AddParameter(cmd, "@Cedente_Rea_Ufficio", _Cedente_Rea_Ufficio, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Rea_Numero", _Cedente_Rea_Numero, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Rea_Capitale", _Cedente_Rea_Capitale, SqlDbType.Decimal);
            AddParameter(cmd, "@Cedente_Rea_SocioUnico", _Cedente_Rea_SocioUnico, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Rea_StatoLiquidazione", _Cedente_Rea_StatoLiquidazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Contatti_Presente", _Cedente_Contatti_Presente, SqlDbType.Bit);
            AddParameter(cmd, "@Cedente_Contatti_Telefono", _Cedente_Contatti_Telefono, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Contatti_Fax", _Cedente_Contatti_Fax, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_Contatti_Email", _Cedente_Contatti_Email, SqlDbType.NVarChar);
            AddParameter(cmd, "@Cedente_RifAmministrazione", _Cedente_RifAmministrazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_Presente", _Rappresent_Presente, SqlDbType.Bit);
            AddParameter(cmd, "@Rappresent_IdPaese", _Rappresent_IdPaese, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_IdCodice", _Rappresent_IdCodice, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_CodiceFiscale", _Rappresent_CodiceFiscale, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_Denominazione", _Rappresent_Denominazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_Nome", _Rappresent_Nome, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_Cognome", _Rappresent_Cognome, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_Titolo", _Rappresent_Titolo, SqlDbType.NVarChar);
            AddParameter(cmd, "@Rappresent_CodEori", _Rappresent_CodEori, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_Presente", _Terzo_Presente, SqlDbType.Bit);
            AddParameter(cmd, "@Terzo_IdPaese", _Terzo_IdPaese, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_IdCodice", _Terzo_IdCodice, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_CodiceFiscale", _Terzo_CodiceFiscale, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_Denominazione", _Terzo_Denominazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_Nome", _Terzo_Nome, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_Cognome", _Terzo_Cognome, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_Titolo", _Terzo_Titolo, SqlDbType.NVarChar);
            AddParameter(cmd, "@Terzo_CodEori", _Terzo_CodEori, SqlDbType.NVarChar);
            AddParameter(cmd, "@indirizzoPecSdi", _indirizzoPecSdi, SqlDbType.NVarChar);
            AddParameter(cmd, "@userNamePec", _userNamePec, SqlDbType.NVarChar);
            AddParameter(cmd, "@passwordPec", _passwordPec, SqlDbType.NVarChar);
            AddParameter(cmd, "@portaPec", _portaPec, SqlDbType.NVarChar);
            AddParameter(cmd, "@smtpServer", _smtpServer, SqlDbType.NVarChar);
            AddParameter(cmd, "@indirizzoMittente", _indirizzoMittente, SqlDbType.NVarChar);
            AddParameter(cmd, "@maxDimInBytes", _maxDimInBytes, SqlDbType.Int);
            AddParameter(cmd, "@imapAddress", _imapAddress, SqlDbType.NVarChar);
            AddParameter(cmd, "@imapPort", _imapPort, SqlDbType.NVarChar);
            AddParameter(cmd, "@mailbox", _mailbox, SqlDbType.NVarChar);
            AddParameter(cmd, "@nomeXMLAllegatoCertificazione", _nomeXMLAllegatoCertificazione, SqlDbType.NVarChar);
            AddParameter(cmd, "@NumeroGiorniRecuperoEmail", _NumeroGiorniRecuperoEmail, SqlDbType.Int);
            AddParameter(cmd, "@ProtSMTP", _ProtSMTP, SqlDbType.Int);
            AddParameter(cmd, "@dominioDocEasy", _dominioDocEasy, SqlDbType.NVarChar);
            AddParameter(cmd, "@userDocEasy", _userDocEasy, SqlDbType.NVarChar);
            AddParameter(cmd, "@passwordDocEasy", _passwordDocEasy, SqlDbType.NVarChar);
            AddParameter(cmd, "@CartellaPadre", _CartellaPadre, SqlDbType.NVarChar);
            AddParameter(cmd, "@IdTipoCartella", _IdTipoCartella, SqlDbType.NVarChar);
            AddParameter(cmd, "@testoPreavvisoIsNonConsegna", _testoPreavvisoIsNonConsegna, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_CodDest", _Passive_CodDest, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_IndirizzoPecSdi", _Passive_IndirizzoPecSdi, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_IndirizzoPec", _Passive_IndirizzoPec, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_UsernamePec", _Passive_UsernamePec, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_PasswordPec", _Passive_PasswordPec, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_Mailbox", _Passive_Mailbox, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_SmtpPec", _Passive_SmtpPec, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_PortaPec", _Passive_PortaPec, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_ProtocolloSmtp", _Passive_ProtocolloSmtp, SqlDbType.Int);
            AddParameter(cmd, "@Passive_ImapAddress", _Passive_ImapAddress, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_ImapPort", _Passive_ImapPort, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_MaxDimFattInBytes", _Passive_MaxDimFattInBytes, SqlDbType.Int);
            AddParameter(cmd, "@Passive_NomeAllegatoCert", _Passive_NomeAllegatoCert, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_PreavvisoIsNonConsegna", _Passive_PreavvisoIsNonConsegna, SqlDbType.NVarChar);
            AddParameter(cmd, "@ConveritaDocEasy", _ConveritaDocEasy, SqlDbType.Int);
            AddParameter(cmd, "@ConveritaPec", _ConveritaPec, SqlDbType.Int);
            AddParameter(cmd, "@ConveritaPecPassive", _ConveritaPecPassive, SqlDbType.Int);
            AddParameter(cmd, "@UtenteDocEasyApi", _UtenteDocEasyApi, SqlDbType.NVarChar);
            AddParameter(cmd, "@PasswordDocEasyApi", _PasswordDocEasyApi, SqlDbType.NVarChar);
            AddParameter(cmd, "@IdProviderInvio", _IdProviderInvio, SqlDbType.Int);
            AddParameter(cmd, "@IdProviderRicezione", _IdProviderRicezione, SqlDbType.Int);
            AddParameter(cmd, "@mailboxArchivio", _mailboxArchivio, SqlDbType.NVarChar);
            AddParameter(cmd, "@Passive_MailboxArchivio", _Passive_MailboxArchivio, SqlDbType.NVarChar);
        }


		#endregion
		#region Insert, Update, Delete

		/// <summary>
		/// Validates lengths before building anything, so an over-long field throws here and no
		/// command is returned. The command has no Connection. Insert hands it to
		/// TnetSql.ExecuteNonQuery, while other callers must supply a connection themselves.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The column list and the VALUES list must stay in the same order. Every @name here
			// has to be added by AddParameters, or SQL Server rejects the batch for an undeclared
			// variable.
			cmd.CommandText = "INSERT INTO FE_Parametri(DittaImprontaInf, Tramisttente_IdPaese, Tramisttente_IdCodice, ProgressivoInvio, FormatoTrasmissione, Trasmittente_Telefono, Trasmittente_Email, Cedente_IdPaese, Cedente_IdCodice, Cedente_CodiceFiscale, Cedente_Denominazione, Cedente_Nome, Cedente_Cognome, Cedente_Titolo, Cedente_CodEori, Cedente_AlboProfessionale, Cedente_ProvinciaAlbo, Cedente_NumeroIscrizioneAlbo, Cedente_DataIscrizioneAlbo, Cedente_RegimeFiscale, Cedente_Indirizzo, Cedente_NumeroCivico, Cedente_Cap, Cedente_Comune, Cedente_Provincia, Cedente_Nazione, Cedente_Organiz_Presente, Cedente_Organiz_Indirizzo, Cedente_Organiz_NumeroCivico, Cedente_Organiz_Cap, Cedente_Organiz_Comune, Cedente_Organiz_Provincia, Cedente_Organiz_Nazione, Cedente_Rea_Presente, Cedente_Rea_Ufficio, Cedente_Rea_Numero, Cedente_Rea_Capitale, Cedente_Rea_SocioUnico, Cedente_Rea_StatoLiquidazione, Cedente_Contatti_Presente, Cedente_Contatti_Telefono, Cedente_Contatti_Fax, Cedente_Contatti_Email, Cedente_RifAmministrazione, Rappresent_Presente, Rappresent_IdPaese, Rappresent_IdCodice, Rappresent_CodiceFiscale, Rappresent_Denominazione, Rappresent_Nome, Rappresent_Cognome, Rappresent_Titolo, Rappresent_CodEori, Terzo_Presente, Terzo_IdPaese, Terzo_IdCodice, Terzo_CodiceFiscale, Terzo_Denominazione, Terzo_Nome, Terzo_Cognome, Terzo_Titolo, Terzo_CodEori, indirizzoPecSdi, userNamePec, passwordPec, portaPec, smtpServer, indirizzoMittente, maxDimInBytes, imapAddress, imapPort, mailbox, nomeXMLAllegatoCertificazione, NumeroGiorniRecuperoEmail, ProtSMTP, dominioDocEasy, userDocEasy, passwordDocEasy, CartellaPadre, IdTipoCartella, testoPreavvisoIsNonConsegna, Passive_CodDest, Passive_IndirizzoPecSdi, Passive_IndirizzoPec, Passive_UsernamePec, Passive_PasswordPec, Passive_Mailbox, Passive_SmtpPec, Passive_PortaPec, Passive_ProtocolloSmtp, Passive_ImapAddress, Passive_ImapPort, Passive_MaxDimFattInBytes, Passive_NomeAllegatoCert, Passive_PreavvisoIsNonConsegna, ConveritaDocEasy, ConveritaPec, ConveritaPecPassive, UtenteDocEasyApi, PasswordDocEasyApi, IdProviderInvio, IdProviderRicezione, mailboxArchivio, Passive_MailboxArchivio) VALUES (@DittaImprontaInf, @Tramisttente_IdPaese, @Tramisttente_IdCodice, @ProgressivoInvio, @FormatoTrasmissione, @Trasmittente_Telefono, @Trasmittente_Email, @Cedente_IdPaese, @Cedente_IdCodice, @Cedente_CodiceFiscale, @Cedente_Denominazione, @Cedente_Nome, @Cedente_Cognome, @Cedente_Titolo, @Cedente_CodEori, @Cedente_AlboProfessionale, @Cedente_ProvinciaAlbo, @Cedente_NumeroIscrizioneAlbo, @Cedente_DataIscrizioneAlbo, @Cedente_RegimeFiscale, @Cedente_Indirizzo, @Cedente_NumeroCivico, @Cedente_Cap, @Cedente_Comune, @Cedente_Provincia, @Cedente_Nazione, @Cedente_Organiz_Presente, @Cedente_Organiz_Indirizzo, @Cedente_Organiz_NumeroCivico, @Cedente_Organiz_Cap, @Cedente_Organiz_Comune, @Cedente_Organiz_Provincia, @Cedente_Organiz_Nazione, @Cedente_Rea_Presente, @Cedente_Rea_Ufficio, @Cedente_Rea_Numero, @Cedente_Rea_Capitale, @Cedente_Rea_SocioUnico, @Cedente_Rea_StatoLiquidazione, @Cedente_Contatti_Presente, @Cedente_Contatti_Telefono, @Cedente_Contatti_Fax, @Cedente_Contatti_Email, @Cedente_RifAmministrazione, @Rappresent_Presente, @Rappresent_IdPaese, @Rappresent_IdCodice, @Rappresent_CodiceFiscale, @Rappresent_Denominazione, @Rappresent_Nome, @Rappresent_Cognome, @Rappresent_Titolo, @Rappresent_CodEori, @Terzo_Presente, @Terzo_IdPaese, @Terzo_IdCodice, @Terzo_CodiceFiscale, @Terzo_Denominazione, @Terzo_Nome, @Terzo_Cognome, @Terzo_Titolo, @Terzo_CodEori, @indirizzoPecSdi, @userNamePec, @passwordPec, @portaPec, @smtpServer, @indirizzoMittente, @maxDimInBytes, @imapAddress, @imapPort, @mailbox, @nomeXMLAllegatoCertificazione, @NumeroGiorniRecuperoEmail, @ProtSMTP, @dominioDocEasy, @userDocEasy, @passwordDocEasy, @CartellaPadre, @IdTipoCartella, @testoPreavvisoIsNonConsegna, @Passive_CodDest, @Passive_IndirizzoPecSdi, @Passive_IndirizzoPec, @Passive_UsernamePec, @Passive_PasswordPec, @Passive_Mailbox, @Passive_SmtpPec, @Passive_PortaPec, @Passive_ProtocolloSmtp, @Passive_ImapAddress, @Passive_ImapPort, @Passive_MaxDimFattInBytes, @Passive_NomeAllegatoCert, @Passive_PreavvisoIsNonConsegna, @ConveritaDocEasy, @ConveritaPec, @ConveritaPecPassive, @UtenteDocEasyApi, @PasswordDocEasyApi, @IdProviderInvio, @IdProviderRicezione, @mailboxArchivio, @Passive_MailboxArchivio)";
			return cmd;
		}

		/// <summary>
		/// Returns what TnetSql.ExecuteNonQuery returns for the INSERT and leaves IsNew as it was.
		/// A second Save on the same object therefore tries another INSERT with the same key.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Uses the same validation and the same full parameter set as the insert. The SET list
		/// omits DittaImprontaInf, which only selects the row.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE FE_Parametri SET Tramisttente_IdPaese = @Tramisttente_IdPaese,Tramisttente_IdCodice = @Tramisttente_IdCodice,ProgressivoInvio = @ProgressivoInvio,FormatoTrasmissione = @FormatoTrasmissione,Trasmittente_Telefono = @Trasmittente_Telefono,Trasmittente_Email = @Trasmittente_Email,Cedente_IdPaese = @Cedente_IdPaese,Cedente_IdCodice = @Cedente_IdCodice,Cedente_CodiceFiscale = @Cedente_CodiceFiscale,Cedente_Denominazione = @Cedente_Denominazione,Cedente_Nome = @Cedente_Nome,Cedente_Cognome = @Cedente_Cognome,Cedente_Titolo = @Cedente_Titolo,Cedente_CodEori = @Cedente_CodEori,Cedente_AlboProfessionale = @Cedente_AlboProfessionale,Cedente_ProvinciaAlbo = @Cedente_ProvinciaAlbo,Cedente_NumeroIscrizioneAlbo = @Cedente_NumeroIscrizioneAlbo,Cedente_DataIscrizioneAlbo = @Cedente_DataIscrizioneAlbo,Cedente_RegimeFiscale = @Cedente_RegimeFiscale,Cedente_Indirizzo = @Cedente_Indirizzo,Cedente_NumeroCivico = @Cedente_NumeroCivico,Cedente_Cap = @Cedente_Cap,Cedente_Comune = @Cedente_Comune,Cedente_Provincia = @Cedente_Provincia,Cedente_Nazione = @Cedente_Nazione,Cedente_Organiz_Presente = @Cedente_Organiz_Presente,Cedente_Organiz_Indirizzo = @Cedente_Organiz_Indirizzo,Cedente_Organiz_NumeroCivico = @Cedente_Organiz_NumeroCivico,Cedente_Organiz_Cap = @Cedente_Organiz_Cap,Cedente_Organiz_Comune = @Cedente_Organiz_Comune,Cedente_Organiz_Provincia = @Cedente_Organiz_Provincia,Cedente_Organiz_Nazione = @Cedente_Organiz_Nazione,Cedente_Rea_Presente = @Cedente_Rea_Presente,Cedente_Rea_Ufficio = @Cedente_Rea_Ufficio,Cedente_Rea_Numero = @Cedente_Rea_Numero,Cedente_Rea_Capitale = @Cedente_Rea_Capitale,Cedente_Rea_SocioUnico = @Cedente_Rea_SocioUnico,Cedente_Rea_StatoLiquidazione = @Cedente_Rea_StatoLiquidazione,Cedente_Contatti_Presente = @Cedente_Contatti_Presente,Cedente_Contatti_Telefono = @Cedente_Contatti_Telefono,Cedente_Contatti_Fax = @Cedente_Contatti_Fax,Cedente_Contatti_Email = @Cedente_Contatti_Email,Cedente_RifAmministrazione = @Cedente_RifAmministrazione,Rappresent_Presente = @Rappresent_Presente,Rappresent_IdPaese = @Rappresent_IdPaese,Rappresent_IdCodice = @Rappresent_IdCodice,Rappresent_CodiceFiscale = @Rappresent_CodiceFiscale,Rappresent_Denominazione = @Rappresent_Denominazione,Rappresent_Nome = @Rappresent_Nome,Rappresent_Cognome = @Rappresent_Cognome,Rappresent_Titolo = @Rappresent_Titolo,Rappresent_CodEori = @Rappresent_CodEori,Terzo_Presente = @Terzo_Presente,Terzo_IdPaese = @Terzo_IdPaese,Terzo_IdCodice = @Terzo_IdCodice,Terzo_CodiceFiscale = @Terzo_CodiceFiscale,Terzo_Denominazione = @Terzo_Denominazione,Terzo_Nome = @Terzo_Nome,Terzo_Cognome = @Terzo_Cognome,Terzo_Titolo = @Terzo_Titolo,Terzo_CodEori = @Terzo_CodEori,indirizzoPecSdi = @indirizzoPecSdi,userNamePec = @userNamePec,passwordPec = @passwordPec,portaPec = @portaPec,smtpServer = @smtpServer,indirizzoMittente = @indirizzoMittente,maxDimInBytes = @maxDimInBytes,imapAddress = @imapAddress,imapPort = @imapPort,mailbox = @mailbox,nomeXMLAllegatoCertificazione = @nomeXMLAllegatoCertificazione,NumeroGiorniRecuperoEmail = @NumeroGiorniRecuperoEmail,ProtSMTP = @ProtSMTP,dominioDocEasy = @dominioDocEasy,userDocEasy = @userDocEasy,passwordDocEasy = @passwordDocEasy,CartellaPadre = @CartellaPadre,IdTipoCartella = @IdTipoCartella,testoPreavvisoIsNonConsegna = @testoPreavvisoIsNonConsegna,Passive_CodDest = @Passive_CodDest,Passive_IndirizzoPecSdi = @Passive_IndirizzoPecSdi,Passive_IndirizzoPec = @Passive_IndirizzoPec,Passive_UsernamePec = @Passive_UsernamePec,Passive_PasswordPec = @Passive_PasswordPec,Passive_Mailbox = @Passive_Mailbox,Passive_SmtpPec = @Passive_SmtpPec,Passive_PortaPec = @Passive_PortaPec,Passive_ProtocolloSmtp = @Passive_ProtocolloSmtp,Passive_ImapAddress = @Passive_ImapAddress,Passive_ImapPort = @Passive_ImapPort,Passive_MaxDimFattInBytes = @Passive_MaxDimFattInBytes,Passive_NomeAllegatoCert = @Passive_NomeAllegatoCert,Passive_PreavvisoIsNonConsegna = @Passive_PreavvisoIsNonConsegna,ConveritaDocEasy = @ConveritaDocEasy,ConveritaPec = @ConveritaPec,ConveritaPecPassive = @ConveritaPecPassive,UtenteDocEasyApi = @UtenteDocEasyApi,PasswordDocEasyApi = @PasswordDocEasyApi,IdProviderInvio = @IdProviderInvio,IdProviderRicezione = @IdProviderRicezione,mailboxArchivio = @mailboxArchivio,Passive_MailboxArchivio = @Passive_MailboxArchivio WHERE DittaImprontaInf = @DittaImprontaInf";
			return cmd;
		}

		/// <summary>
		/// Passes the TnetSql.ExecuteNonQuery result straight back. An UPDATE whose key matches no
		/// row changes nothing and does not raise an SQL error.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			AddParameter(cmd, "@DittaImprontaInf", _DittaImprontaInf, SqlDbType.NVarChar);
			cmd.CommandText = "DELETE FE_Parametri WHERE DittaImprontaInf = @DittaImprontaInf";
			return cmd;
		}

		/// <summary>
		/// Leaves IsNew untouched. A deleted loaded object still reports IsNew false, so a later
		/// Save runs UPDATE against a row that no longer exists.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// IsNew picks the statement, and the count returned by Insert or Update is discarded.
		/// </summary>
		public void Save()
		{
			if(IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Makes the same choice as Save but returns the unexecuted command, without a Connection,
		/// for callers that run it on a connection of their own.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

        /// <summary>
        /// Throws when a non-empty value is longer than GetLength allows; null and "" always pass.
        /// For example, Cedente_Cap "123456" has 6 characters against a limit of 5. It throws
        /// "Campo Cedente_Cap: la lunghezza eccede i 5 caratteri consentiti".
        /// </summary>
        private static void VerificaLunghezza(string campo, string valore)
        {
            // A name missing from GetLength yields -1, so any non-empty value fails: even one
            // character has length 1 > -1. A new string column therefore needs its GetLength case
            // before it is added to Verifica.
            int lunghezza = GetLength(campo);
            if (!string.IsNullOrEmpty(valore) && valore.Length > lunghezza)
                throw new Exception("Campo " + campo + ": la lunghezza eccede i " + lunghezza + " caratteri consentiti");
        }

		/// <summary>
		/// Checks string fields only; the date, bool, int and decimal fields get no length check.
		/// Checking stops at the first failure, so the exception names only the first over-long
		/// field in this order.
		/// </summary>
		private void Verifica()
		{
            VerificaLunghezza("DittaImprontaInf", _DittaImprontaInf);
            VerificaLunghezza("Tramisttente_IdPaese", _Tramisttente_IdPaese);
            VerificaLunghezza("Tramisttente_IdCodice", _Tramisttente_IdCodice);
            VerificaLunghezza("ProgressivoInvio", _ProgressivoInvio);
            VerificaLunghezza("FormatoTrasmissione", _FormatoTrasmissione);
            VerificaLunghezza("Trasmittente_Telefono", _Trasmittente_Telefono);
            VerificaLunghezza("Trasmittente_Email", _Trasmittente_Email);
            VerificaLunghezza("Cedente_IdPaese", _Cedente_IdPaese);
            VerificaLunghezza("Cedente_IdCodice", _Cedente_IdCodice);
            VerificaLunghezza("Cedente_CodiceFiscale", _Cedente_CodiceFiscale);
            VerificaLunghezza("Cedente_Denominazione", _Cedente_Denominazione);
            VerificaLunghezza("Cedente_Nome", _Cedente_Nome);
            VerificaLunghezza("Cedente_Cognome", _Cedente_Cognome);
            VerificaLunghezza("Cedente_Titolo", _Cedente_Titolo);
            VerificaLunghezza("Cedente_CodEori", _Cedente_CodEori);
            VerificaLunghezza("Cedente_AlboProfessionale", _Cedente_AlboProfessionale);
            VerificaLunghezza("Cedente_ProvinciaAlbo", _Cedente_ProvinciaAlbo);
            VerificaLunghezza("Cedente_NumeroIscrizioneAlbo", _Cedente_NumeroIscrizioneAlbo);
            VerificaLunghezza("Cedente_RegimeFiscale", _Cedente_RegimeFiscale);
            VerificaLunghezza("Cedente_Indirizzo", _Cedente_Indirizzo);
            VerificaLunghezza("Cedente_NumeroCivico", _Cedente_NumeroCivico);
            VerificaLunghezza("Cedente_Cap", _Cedente_Cap);
            VerificaLunghezza("Cedente_Comune", _Cedente_Comune);
            VerificaLunghezza("Cedente_Provincia", _Cedente_Provincia);
            VerificaLunghezza("Cedente_Nazione", _Cedente_Nazione);
            VerificaLunghezza("Cedente_Organiz_Indirizzo", _Cedente_Organiz_Indirizzo);
            VerificaLunghezza("Cedente_Organiz_NumeroCivico", _Cedente_Organiz_NumeroCivico);
            VerificaLunghezza("Cedente_Organiz_Cap", _Cedente_Organiz_Cap);
            VerificaLunghezza("Cedente_Organiz_Comune", _Cedente_Organiz_Comune);
            VerificaLunghezza("Cedente_Organiz_Provincia", _Cedente_Organiz_Provincia);
            VerificaLunghezza("Cedente_Organiz_Nazione", _Cedente_Organiz_Nazione);
            VerificaLunghezza("Cedente_Rea_Ufficio", _Cedente_Rea_Ufficio);
            VerificaLunghezza("Cedente_Rea_Numero", _Cedente_Rea_Numero);
            VerificaLunghezza("Cedente_Rea_SocioUnico", _Cedente_Rea_SocioUnico);
            VerificaLunghezza("Cedente_Rea_StatoLiquidazione", _Cedente_Rea_StatoLiquidazione);
            VerificaLunghezza("Cedente_Contatti_Telefono", _Cedente_Contatti_Telefono);
            VerificaLunghezza("Cedente_Contatti_Fax", _Cedente_Contatti_Fax);
            VerificaLunghezza("Cedente_Contatti_Email", _Cedente_Contatti_Email);
            VerificaLunghezza("Cedente_RifAmministrazione", _Cedente_RifAmministrazione);
            VerificaLunghezza("Rappresent_IdPaese", _Rappresent_IdPaese);
            VerificaLunghezza("Rappresent_IdCodice", _Rappresent_IdCodice);
            VerificaLunghezza("Rappresent_CodiceFiscale", _Rappresent_CodiceFiscale);
            VerificaLunghezza("Rappresent_Denominazione", _Rappresent_Denominazione);
            VerificaLunghezza("Rappresent_Nome", _Rappresent_Nome);
            VerificaLunghezza("Rappresent_Cognome", _Rappresent_Cognome);
            VerificaLunghezza("Rappresent_Titolo", _Rappresent_Titolo);
            VerificaLunghezza("Rappresent_CodEori", _Rappresent_CodEori);
            VerificaLunghezza("Terzo_IdPaese", _Terzo_IdPaese);
            VerificaLunghezza("Terzo_IdCodice", _Terzo_IdCodice);
            VerificaLunghezza("Terzo_CodiceFiscale", _Terzo_CodiceFiscale);
            VerificaLunghezza("Terzo_Denominazione", _Terzo_Denominazione);
            VerificaLunghezza("Terzo_Nome", _Terzo_Nome);
            VerificaLunghezza("Terzo_Cognome", _Terzo_Cognome);
            VerificaLunghezza("Terzo_Titolo", _Terzo_Titolo);
            VerificaLunghezza("Terzo_CodEori", _Terzo_CodEori);
            VerificaLunghezza("indirizzoPecSdi", _indirizzoPecSdi);
            VerificaLunghezza("userNamePec", _userNamePec);
            VerificaLunghezza("passwordPec", _passwordPec);
            VerificaLunghezza("portaPec", _portaPec);
            VerificaLunghezza("smtpServer", _smtpServer);
            VerificaLunghezza("indirizzoMittente", _indirizzoMittente);
            VerificaLunghezza("imapAddress", _imapAddress);
            VerificaLunghezza("imapPort", _imapPort);
            VerificaLunghezza("mailbox", _mailbox);
            VerificaLunghezza("nomeXMLAllegatoCertificazione", _nomeXMLAllegatoCertificazione);
            VerificaLunghezza("dominioDocEasy", _dominioDocEasy);
            VerificaLunghezza("userDocEasy", _userDocEasy);
            VerificaLunghezza("passwordDocEasy", _passwordDocEasy);
            VerificaLunghezza("CartellaPadre", _CartellaPadre);
            VerificaLunghezza("IdTipoCartella", _IdTipoCartella);
            VerificaLunghezza("testoPreavvisoIsNonConsegna", _testoPreavvisoIsNonConsegna);
            VerificaLunghezza("Passive_CodDest", _Passive_CodDest);
            VerificaLunghezza("Passive_IndirizzoPecSdi", _Passive_IndirizzoPecSdi);
            VerificaLunghezza("Passive_IndirizzoPec", _Passive_IndirizzoPec);
            VerificaLunghezza("Passive_UsernamePec", _Passive_UsernamePec);
            VerificaLunghezza("Passive_PasswordPec", _Passive_PasswordPec);
            VerificaLunghezza("Passive_Mailbox", _Passive_Mailbox);
            VerificaLunghezza("Passive_SmtpPec", _Passive_SmtpPec);
            VerificaLunghezza("Passive_PortaPec", _Passive_PortaPec);
            VerificaLunghezza("Passive_ImapAddress", _Passive_ImapAddress);
            VerificaLunghezza("Passive_ImapPort", _Passive_ImapPort);
            VerificaLunghezza("Passive_NomeAllegatoCert", _Passive_NomeAllegatoCert);
            VerificaLunghezza("Passive_PreavvisoIsNonConsegna", _Passive_PreavvisoIsNonConsegna);
            VerificaLunghezza("UtenteDocEasyApi", _UtenteDocEasyApi);
            VerificaLunghezza("PasswordDocEasyApi", _PasswordDocEasyApi);
            VerificaLunghezza("mailboxArchivio", _mailboxArchivio);
            VerificaLunghezza("Passive_MailboxArchivio", _Passive_MailboxArchivio);
		}

        /// <summary>
        /// Public, so other code can read the same limits. Names not listed, including non-string
        /// columns such as Cedente_DataIscrizioneAlbo, return -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            switch (campo)
            {
                case "DittaImprontaInf": return 20;
                // All country-code fields allow 2 characters: the four IdPaese fields and the
                // Nazione fields.
                case "Tramisttente_IdPaese": return 2;
                case "Tramisttente_IdCodice": return 28;
                case "ProgressivoInvio": return 5;
                case "FormatoTrasmissione": return 5;
                case "Trasmittente_Telefono": return 12;
                case "Trasmittente_Email": return 256;
                case "Cedente_IdPaese": return 2;
                case "Cedente_IdCodice": return 28;
                // The CodiceFiscale fields allow 16 characters and the IdCodice fields 28, for
                // Cedente, Rappresent and Terzo alike.
                case "Cedente_CodiceFiscale": return 16;
                case "Cedente_Denominazione": return 80;
                case "Cedente_Nome": return 60;
                case "Cedente_Cognome": return 60;
                case "Cedente_Titolo": return 10;
                case "Cedente_CodEori": return 17;
                case "Cedente_AlboProfessionale": return 60;
                case "Cedente_ProvinciaAlbo": return 2;
                case "Cedente_NumeroIscrizioneAlbo": return 80;
                case "Cedente_RegimeFiscale": return 4;
                case "Cedente_Indirizzo": return 60;
                case "Cedente_NumeroCivico": return 8;
                case "Cedente_Cap": return 5;
                case "Cedente_Comune": return 60;
                case "Cedente_Provincia": return 2;
                case "Cedente_Nazione": return 2;
                case "Cedente_Organiz_Indirizzo": return 60;
                case "Cedente_Organiz_NumeroCivico": return 8;
                case "Cedente_Organiz_Cap": return 5;
                case "Cedente_Organiz_Comune": return 60;
                case "Cedente_Organiz_Provincia": return 2;
                case "Cedente_Organiz_Nazione": return 2;
                case "Cedente_Rea_Ufficio": return 2;
                case "Cedente_Rea_Numero": return 20;
                case "Cedente_Rea_SocioUnico": return 2;
                case "Cedente_Rea_StatoLiquidazione": return 2;
                case "Cedente_Contatti_Telefono": return 12;
                case "Cedente_Contatti_Fax": return 12;
                case "Cedente_Contatti_Email": return 256;
                case "Cedente_RifAmministrazione": return 20;
                case "Rappresent_IdPaese": return 2;
                case "Rappresent_IdCodice": return 28;
                case "Rappresent_CodiceFiscale": return 16;
                case "Rappresent_Denominazione": return 80;
                case "Rappresent_Nome": return 60;
                case "Rappresent_Cognome": return 60;
                case "Rappresent_Titolo": return 10;
                case "Rappresent_CodEori": return 17;
                case "Terzo_IdPaese": return 2;
                case "Terzo_IdCodice": return 28;
                case "Terzo_CodiceFiscale": return 16;
                case "Terzo_Denominazione": return 80;
                case "Terzo_Nome": return 60;
                case "Terzo_Cognome": return 60;
                case "Terzo_Titolo": return 10;
                case "Terzo_CodEori": return 17;
                case "indirizzoPecSdi": return 256;
                case "userNamePec": return 256;
                // The two password fields for the mail blocks allow 50 characters, while most
                // other text fields here allow 255 or 256.
                case "passwordPec": return 50;
                case "portaPec": return 256;
                case "smtpServer": return 256;
                case "indirizzoMittente": return 256;
                case "imapAddress": return 256;
                case "imapPort": return 256;
                case "mailbox": return 256;
                case "nomeXMLAllegatoCertificazione": return 256;
                case "dominioDocEasy": return 256;
                case "userDocEasy": return 256;
                case "passwordDocEasy": return 256;
                case "CartellaPadre": return 50;
                case "IdTipoCartella": return 50;
                case "testoPreavvisoIsNonConsegna": return 250;
                // Allows exactly the 7 characters of the constructor default "0000000".
                case "Passive_CodDest": return 7;
                case "Passive_IndirizzoPecSdi": return 256;
                case "Passive_IndirizzoPec": return 256;
                case "Passive_UsernamePec": return 256;
                case "Passive_PasswordPec": return 50;
                case "Passive_Mailbox": return 256;
                case "Passive_SmtpPec": return 256;
                case "Passive_PortaPec": return 256;
                case "Passive_ImapAddress": return 256;
                case "Passive_ImapPort": return 256;
                case "Passive_NomeAllegatoCert": return 256;
                case "Passive_PreavvisoIsNonConsegna": return 256;
                case "UtenteDocEasyApi": return 255;
                case "PasswordDocEasyApi": return 255;
                case "mailboxArchivio": return 256;
                case "Passive_MailboxArchivio": return 256;
                default: return -1;
            }
        }
		#endregion

		#region Colonne opzionali

        private static DataTable ExecuteReaderPerDitta(string query, object par_DittaImprontaInf)
        {
            DataTable table = new DataTable();
            using (SqlConnection cn = new SqlConnection(TnetSql.ConnectionString))
            using (SqlCommand cmd = new SqlCommand(query, cn))
            {
                // AddWithValue infers NVarChar from the string, the same type AddParameters uses
                // for the key.
                cmd.Parameters.AddWithValue("@DittaImprontaInf", par_DittaImprontaInf.ToString());
                using (SqlDataAdapter da = new SqlDataAdapter(cmd))
                {
                    da.Fill(table);
                }
            }
            return table;
        }

        /// <summary>
        /// Reads an optional column that may be absent from FE_Parametri. If the INSERT, UPDATE and
        /// reader never touch it, no object property holds it. The INFORMATION_SCHEMA lookup
        /// returns no row when the column does not exist, and the method then returns "" rather
        /// than running a select that would fail.
        /// </summary>
        public static string GetuserFenberia(object par_DittaImprontaInf)
        {
            DataTable table = TnetSql.ExecuteReader(" SELECT column_name FROM INFORMATION_SCHEMA.columns  WHERE table_name = 'FE_Parametri'  AND column_name = 'userFenberia'");
            if (table == null || table.Rows.Count == 0)
                return "";
            // Only the first matching row is used. Field<string> throws InvalidCastException if
            // the column is not a text type.
            table = ExecuteReaderPerDitta("select userFenberia from FE_Parametri   where DittaImprontaInf = @DittaImprontaInf", par_DittaImprontaInf);
            if (table == null || table.Rows.Count == 0)
                return "";
            // Field<string> yields null for DBNull, which ?? turns into "". The result is "" for a
            // missing column, a missing key and a NULL value alike.
            return table.Rows[0].Field<string>(0) ?? "";
        }

        /// <summary>
        /// Follows the same two-step pattern as the method above for the password column, with the
        /// same "" results for a missing column, row or value.
        /// </summary>
        public static string GetpasswordFenberia(object par_DittaImprontaInf)
        {
            DataTable table = TnetSql.ExecuteReader(" SELECT column_name FROM INFORMATION_SCHEMA.columns  WHERE table_name = 'FE_Parametri'  AND column_name = 'passwordFenberia'");
            if (table == null || table.Rows.Count == 0)
                return "";
            table = ExecuteReaderPerDitta("select passwordFenberia from FE_Parametri   where DittaImprontaInf = @DittaImprontaInf", par_DittaImprontaInf);
            if (table == null || table.Rows.Count == 0)
                return "";
            return table.Rows[0].Field<string>(0) ?? "";
        }

        /// <summary>
        /// Reads from the separate parametri table, not FE_Parametri, and takes no key. It returns
        /// "" when the column is missing, the table is empty or the value is NULL.
        /// </summary>
        public static string GeturlWsFenberia()
        {
            DataTable table = TnetSql.ExecuteReader(" SELECT column_name FROM INFORMATION_SCHEMA.columns  WHERE table_name = 'parametri'  AND column_name = 'urlWsFenberia'");
            if (table == null || table.Rows.Count == 0)
                return "";
            // There is no ORDER BY, so if parametri holds several rows the value comes from
            // whichever row SQL Server returns first.
            table = TnetSql.ExecuteReader("select urlWsFenberia from parametri");
            if (table == null || table.Rows.Count == 0)
                return "";
            return table.Rows[0].Field<string>(0) ?? "";
        }
		#endregion

		#region Select, GetCollection

		/// <summary>
		/// Each constant equals the column name used in GetByReaderRow, AddParameters and the SQL
		/// texts. For example, Columns.Cedente_Denominazione can be passed as ColsOrder to
		/// GetAllCollection_Ord.
		/// </summary>
		public struct Columns
		{
			public const string DittaImprontaInf = @"DittaImprontaInf";
			public const string Tramisttente_IdPaese = @"Tramisttente_IdPaese";
			public const string Tramisttente_IdCodice = @"Tramisttente_IdCodice";
			public const string ProgressivoInvio = @"ProgressivoInvio";
			public const string FormatoTrasmissione = @"FormatoTrasmissione";
			public const string Trasmittente_Telefono = @"Trasmittente_Telefono";
			public const string Trasmittente_Email = @"Trasmittente_Email";
			public const string Cedente_IdPaese = @"Cedente_IdPaese";
			public const string Cedente_IdCodice = @"Cedente_IdCodice";
			public const string Cedente_CodiceFiscale = @"Cedente_CodiceFiscale";
			public const string Cedente_Denominazione = @"Cedente_Denominazione";
			public const string Cedente_Nome = @"Cedente_Nome";
			public const string Cedente_Cognome = @"Cedente_Cognome";
			public const string Cedente_Titolo = @"Cedente_Titolo";
			public const string Cedente_CodEori = @"Cedente_CodEori";
			public const string Cedente_AlboProfessionale = @"Cedente_AlboProfessionale";
			public const string Cedente_ProvinciaAlbo = @"Cedente_ProvinciaAlbo";
			public const string Cedente_NumeroIscrizioneAlbo = @"Cedente_NumeroIscrizioneAlbo";
			public const string Cedente_DataIscrizioneAlbo = @"Cedente_DataIscrizioneAlbo";
			public const string Cedente_RegimeFiscale = @"Cedente_RegimeFiscale";
			public const string Cedente_Indirizzo = @"Cedente_Indirizzo";
			public const string Cedente_NumeroCivico = @"Cedente_NumeroCivico";
			public const string Cedente_Cap = @"Cedente_Cap";
			public const string Cedente_Comune = @"Cedente_Comune";
			public const string Cedente_Provincia = @"Cedente_Provincia";
			public const string Cedente_Nazione = @"Cedente_Nazione";
			public const string Cedente_Organiz_Presente = @"Cedente_Organiz_Presente";
			public const string Cedente_Organiz_Indirizzo = @"Cedente_Organiz_Indirizzo";
			public const string Cedente_Organiz_NumeroCivico = @"Cedente_Organiz_NumeroCivico";
			public const string Cedente_Organiz_Cap = @"Cedente_Organiz_Cap";
			public const string Cedente_Organiz_Comune = @"Cedente_Organiz_Comune";
			public const string Cedente_Organiz_Provincia = @"Cedente_Organiz_Provincia";
			public const string Cedente_Organiz_Nazione = @"Cedente_Organiz_Nazione";
			public const string Cedente_Rea_Presente = @"Cedente_Rea_Presente";
			public const string Cedente_Rea_Ufficio = @"Cedente_Rea_Ufficio";
			public const string Cedente_Rea_Numero = @"Cedente_Rea_Numero";
			public const string Cedente_Rea_Capitale = @"Cedente_Rea_Capitale";
			public const string Cedente_Rea_SocioUnico = @"Cedente_Rea_SocioUnico";
			public const string Cedente_Rea_StatoLiquidazione = @"Cedente_Rea_StatoLiquidazione";
			public const string Cedente_Contatti_Presente = @"Cedente_Contatti_Presente";
			public const string Cedente_Contatti_Telefono = @"Cedente_Contatti_Telefono";
			public const string Cedente_Contatti_Fax = @"Cedente_Contatti_Fax";
			public const string Cedente_Contatti_Email = @"Cedente_Contatti_Email";
			public const string Cedente_RifAmministrazione = @"Cedente_RifAmministrazione";
			public const string Rappresent_Presente = @"Rappresent_Presente";
			public const string Rappresent_IdPaese = @"Rappresent_IdPaese";
			public const string Rappresent_IdCodice = @"Rappresent_IdCodice";
			public const string Rappresent_CodiceFiscale = @"Rappresent_CodiceFiscale";
			public const string Rappresent_Denominazione = @"Rappresent_Denominazione";
			public const string Rappresent_Nome = @"Rappresent_Nome";
			public const string Rappresent_Cognome = @"Rappresent_Cognome";
			public const string Rappresent_Titolo = @"Rappresent_Titolo";
			public const string Rappresent_CodEori = @"Rappresent_CodEori";
			public const string Terzo_Presente = @"Terzo_Presente";
			public const string Terzo_IdPaese = @"Terzo_IdPaese";
			public const string Terzo_IdCodice = @"Terzo_IdCodice";
			public const string Terzo_CodiceFiscale = @"Terzo_CodiceFiscale";
			public const string Terzo_Denominazione = @"Terzo_Denominazione";
			public const string Terzo_Nome = @"Terzo_Nome";
			public const string Terzo_Cognome = @"Terzo_Cognome";
			public const string Terzo_Titolo = @"Terzo_Titolo";
			public const string Terzo_CodEori = @"Terzo_CodEori";
			public const string indirizzoPecSdi = @"indirizzoPecSdi";
			public const string userNamePec = @"userNamePec";
			public const string passwordPec = @"passwordPec";
			public const string portaPec = @"portaPec";
			public const string smtpServer = @"smtpServer";
			public const string indirizzoMittente = @"indirizzoMittente";
			public const string maxDimInBytes = @"maxDimInBytes";
			public const string imapAddress = @"imapAddress";
			public const string imapPort = @"imapPort";
			public const string mailbox = @"mailbox";
			public const string nomeXMLAllegatoCertificazione = @"nomeXMLAllegatoCertificazione";
			public const string NumeroGiorniRecuperoEmail = @"NumeroGiorniRecuperoEmail";
			public const string ProtSMTP = @"ProtSMTP";
			public const string dominioDocEasy = @"dominioDocEasy";
			public const string userDocEasy = @"userDocEasy";
			public const string passwordDocEasy = @"passwordDocEasy";
			public const string CartellaPadre = @"CartellaPadre";
			public const string IdTipoCartella = @"IdTipoCartella";
			public const string testoPreavvisoIsNonConsegna = @"testoPreavvisoIsNonConsegna";
			public const string Passive_CodDest = @"Passive_CodDest";
			public const string Passive_IndirizzoPecSdi = @"Passive_IndirizzoPecSdi";
			public const string Passive_IndirizzoPec = @"Passive_IndirizzoPec";
			public const string Passive_UsernamePec = @"Passive_UsernamePec";
			public const string Passive_PasswordPec = @"Passive_PasswordPec";
			public const string Passive_Mailbox = @"Passive_Mailbox";
			public const string Passive_SmtpPec = @"Passive_SmtpPec";
			public const string Passive_PortaPec = @"Passive_PortaPec";
			public const string Passive_ProtocolloSmtp = @"Passive_ProtocolloSmtp";
			public const string Passive_ImapAddress = @"Passive_ImapAddress";
			public const string Passive_ImapPort = @"Passive_ImapPort";
			public const string Passive_MaxDimFattInBytes = @"Passive_MaxDimFattInBytes";
			public const string Passive_NomeAllegatoCert = @"Passive_NomeAllegatoCert";
			public const string Passive_PreavvisoIsNonConsegna = @"Passive_PreavvisoIsNonConsegna";
			public const string ConveritaDocEasy = @"ConveritaDocEasy";
			public const string ConveritaPec = @"ConveritaPec";
			public const string ConveritaPecPassive = @"ConveritaPecPassive";
			public const string UtenteDocEasyApi = @"UtenteDocEasyApi";
			public const string PasswordDocEasyApi = @"PasswordDocEasyApi";
			public const string IdProviderInvio = @"IdProviderInvio";
			public const string IdProviderRicezione = @"IdProviderRicezione";
			public const string mailboxArchivio = @"mailboxArchivio";
			public const string Passive_MailboxArchivio = @"Passive_MailboxArchivio";
		}

		/// <summary>
		/// Holds the name of the _Str property. It sits apart from Columns because no reader,
		/// parameter or SQL text in this class uses it as a column.
		/// </summary>
		public struct ColumnsFix
		{
			public const string Cedente_DataIscrizioneAlbo_Str = @"Cedente_DataIscrizioneAlbo_Str";
		}
		#endregion
    }
}
