/*
 * Handles user login, permission resolution and license checking for the framework. A login enters
 * through the ImpostaDatiLogin or ValidaLoginBusinessFile overload chains: ValidaLogin checks the
 * user record and password, GetPermessoUtenteVersoDitta resolves group and company rights, and the
 * machine must be activated for the base or viewer module before a final database update runs and
 * the global login fields in ClsFramework are set. License data lives in the static infoLicenza,
 * filled from a file or from the database and verified by recomputing a control code from its
 * fields. Object permissions pass through ChekPermessoVisibilita, which lowers write to read on
 * machines enabled for the viewer module.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Management;
using System.Reflection;
using System.Windows.Forms;
using Utility;
using GestoreMessaggi;
using Microsoft.Win32;
using System.Data.SqlClient;
using System.Linq;

namespace GestoreFramework
{
    /// <summary>
    /// Mixes static login and permission helpers with instance license helpers. Static methods that
    /// need license data create a short-lived ClsSecurity, because the module catalog (gAnagModuli)
    /// and the module lookups are instance members, while infoLicenza itself is static and shared
    /// by every instance.
    /// </summary>
    public class ClsSecurity : Cls_Base
    {
        #region Variabili
        /// <summary>
        /// Passed to GetChiamante in every method so error messages carry the class name next to
        /// the method name.
        /// </summary>
        private const string NomeClasse = "ClsSecurity";
        /// <summary>
        /// Holds the text of the last failure seen by GetHardwareId or IsLicenzaScaduta; both clear
        /// it at the start of a successful run, so it only reflects the most recent call on this
        /// instance.
        /// </summary>
        private string DescrizioneErrore = string.Empty;
        /// <summary>
        /// Sender handed to ClsGestioneMessaggi by the static methods, which have no instance
        /// sender of their own; it stays null unless a caller assigns it.
        /// </summary>
        public static object senderStatico = null;
        /// <summary>
        /// Set by TabellaEsistente and exposed through bChiaveLanveRenValida; static, so the value
        /// is shared by the whole process and changes on every TabellaEsistente call.
        /// </summary>
        private static bool _bChiaveLanveRenValida = false;

        /// <summary>
        /// The three C_Hash constants are inserted between the customer, reseller and version
        /// blocks of the string built by CreaStringaChiave, so changing any of them changes every
        /// control code and makes existing licenses fail IsLicenzaValida.
        /// </summary>
        public const string C_Hash1 = "<HASH1_PLACEHOLDER>";
        public const string C_Hash2 = "<HASH2_PLACEHOLDER>";
        public const string C_Hash3 = "<HASH3_PLACEHOLDER>";
        /// <summary>
        /// Closes every field in the control string; the same character must be used when the
        /// control code is produced or stored codes no longer match.
        /// </summary>
        public const string C_Separatore = "|";
        /// <summary>
        /// Separates module entries in the serialized list, as in "BF01(5)-BF03(2)";
        /// CreaListaModuliDaStringa splits on it, so no module code may contain this character.
        /// </summary>
        public const string C_SeparatoreModuli = "-";
        private const string CHIAVE_LANVEREN = "<CHIAVE_PLACEHOLDER>";
        /// <summary>
        /// Static and created by ResetDatiLicenza, so it starts with empty strings and a null
        /// module list; LeggiLicenzaDaDB treats an empty CodiceControllo as meaning no license has
        /// been loaded yet.
        /// </summary>
        public static ClsDatiLicenza infoLicenza = ResetDatiLicenza();
        public int[] m_lOnBits = new int[30];

        public int[] m_l2Power = new int[30];
        public object BITS_TO_A_BYTE;
        public object BYTES_TO_A_WORD;
        public object BITS_TO_A_WORD;

        /// <summary>
        /// Built per instance from CaricaAnagrafeModuli, so each new ClsSecurity rebuilds the
        /// catalog; GetNomeModuloFromId and GetDescrizioneModuloFromId search this copy.
        /// </summary>
        public List<ClsAnagModulo> gAnagModuli = CaricaAnagrafeModuli();
        #endregion

        /// <summary>
        /// The sender is forwarded to Cls_Base; instance methods report errors through
        /// senderPerGestore, which comes from there.
        /// </summary>
        public ClsSecurity(object senderPerGestore = null)
            : base(senderPerGestore)
        {
        }

        /// <summary>
        /// Static accessor over _bChiaveLanveRenValida; reads return whatever the last
        /// TabellaEsistente call or a direct assignment left.
        /// </summary>
        public static bool bChiaveLanveRenValida
        {
            get
            {
                return _bChiaveLanveRenValida;
            }
            set
            {
                _bChiaveLanveRenValida = value;
            }
        }

        /// <summary>
        /// Returns whether a database table exists, but a name equal to CHIAVE_LANVEREN is handled
        /// first: the flag becomes true and the method returns false without querying. Any other
        /// name resets the flag to false before asking DB.EntityDinamica, so the flag only survives
        /// until the next call.
        /// </summary>
        public static bool TabellaEsistente(string NomeTab)
        {
            #region chiave LANVEREN
            if (NomeTab == CHIAVE_LANVEREN)
            {
                _bChiaveLanveRenValida = true;
                return false;
            }
            #endregion

            _bChiaveLanveRenValida = false;
            return DB.EntityDinamica.IsTabellaEsistente(NomeTab);
        }

        /// <summary>
        /// Every string field is set to empty rather than null so later code can call ToUpper,
        /// Equals and Split on them without a null check; ModuliAcquistati stays null until a
        /// license is read.
        /// </summary>
        private static ClsDatiLicenza ResetDatiLicenza()
        {
            ClsDatiLicenza infoResetLicenza = new ClsDatiLicenza();
            infoResetLicenza.CodiceControllo = string.Empty;
            infoResetLicenza.ComuneCliente = string.Empty;
            infoResetLicenza.ComuneRivenditore = string.Empty;
            infoResetLicenza.DataScadenza = string.Empty;
            infoResetLicenza.ModuliAcquistati = null;
            infoResetLicenza.PivaCliente = string.Empty;
            infoResetLicenza.PivaRivenditore = string.Empty;
            infoResetLicenza.ProvCliente = string.Empty;
            infoResetLicenza.ProvRivenditore = string.Empty;
            infoResetLicenza.RagSocCliente = string.Empty;
            infoResetLicenza.RagSocRivenditore = string.Empty;
            infoResetLicenza.VersioneProgramma = string.Empty;
            infoResetLicenza.Codice = string.Empty;
            return infoResetLicenza;
        }

        /// <summary>
        /// Returns the shared static object itself, so changes made by the caller are seen by every
        /// ClsSecurity instance and by later license checks.
        /// </summary>
        public ClsDatiLicenza GetdatiLicenza()
        {
            return infoLicenza;
        }

        /// <summary>
        /// Builds the catalog that maps each enumModuli value to the code used in license files and
        /// in the database tables (for example BASE to "BF01"). GetNomeModuloFromId returns the
        /// first entry with a given id, so list order matters if an id is ever repeated. Entries
        /// that do not set AttivazionePc or Visibile keep the defaults of ClsAnagModulo.
        /// </summary>
        public static List<ClsAnagModulo> CaricaAnagrafeModuli()
        {
            List<ClsAnagModulo> anagModuli = new List<ClsAnagModulo>();

            ClsAnagModulo Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF01";
            Modulo.Descrizione = "Modulo Base (Archiviazione, Visualizzazione, Ricerca e Stampa)";
            Modulo.IdModulo = ClsStrutture.enumModuli.BASE;
            Modulo.NumRigheDes = 2;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF00";
            Modulo.Descrizione = "Visualizzatore Client/Server";
            Modulo.IdModulo = ClsStrutture.enumModuli.VISUALIZZATORE;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF03";
            Modulo.Descrizione = "Integrazione con MS Outlook";
            Modulo.IdModulo = ClsStrutture.enumModuli.OUTLOOK;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF04";
            Modulo.Descrizione = "Firma Digitale e Archiviazione Sostitutiva";
            Modulo.IdModulo = ClsStrutture.enumModuli.CONSERV_SOST;
            Modulo.NumRigheDes = 2;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF10";
            Modulo.Descrizione = "Integrazione con Business Easy/Excellence NET";
            Modulo.IdModulo = ClsStrutture.enumModuli.BUSINESSEASY;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF06";
            Modulo.Descrizione = "Fattura Elettronica PA";
            Modulo.IdModulo = ClsStrutture.enumModuli.CONSERV;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);



            // Codes here are not all "BF" plus two digits ("BF_K", "BF_S"); code lookups compare
            // the full string exactly, so the underscore forms must appear in license files as
            // written.
            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF_K";
            Modulo.Descrizione = "Software Development Kit";
            Modulo.IdModulo = ClsStrutture.enumModuli.SDK;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF12";
            Modulo.Descrizione = "Terminal Server";
            Modulo.IdModulo = ClsStrutture.enumModuli.TERMINAL;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF05";
            Modulo.Descrizione = "Archiviazione Automatica tramite Barcode";
            Modulo.IdModulo = ClsStrutture.enumModuli.BARCODE;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF09";
            Modulo.Descrizione = "Workflow Documentale";
            Modulo.IdModulo = ClsStrutture.enumModuli.DOCFLOW;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            // BF94 and BF96 are bundles: IsComputerAbilitatoModulo and IsModuloPresenteSuLic
            // accept them in place of several single modules, such as BASE, CONSERV and
            // BUSINESSEASY.
            Modulo.CodModulo = "BF94";
            Modulo.Descrizione = "Bundle Generazione Fattura Elettronica e Conservazione Sostitutiva";
            Modulo.IdModulo = ClsStrutture.enumModuli.CONSERV_FATTELETT;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF96";
            Modulo.Descrizione = "Bundle Generazione Fattura Elettronica";
            Modulo.IdModulo = ClsStrutture.enumModuli.CONSERV_FATTELETT_SENZAFIRMADIGITALE;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF13";
            Modulo.Descrizione = "Integrazione Doceasy";
            Modulo.IdModulo = ClsStrutture.enumModuli.DOCEASY;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF14";
            Modulo.Descrizione = "Sicurezza Estesa";
            Modulo.IdModulo = ClsStrutture.enumModuli.SICUREZZAAV;
            Modulo.NumRigheDes = 1;
            Modulo.AttivazionePc = false;
            Modulo.Visibile = true;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF15";
            Modulo.Descrizione = "Client sbc";
            Modulo.IdModulo = ClsStrutture.enumModuli.CLIENTSBC;
            Modulo.NumRigheDes = 1;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF16";
            Modulo.Descrizione = "Protocollo";
            Modulo.IdModulo = ClsStrutture.enumModuli.PROTOCOLLO;
            Modulo.NumRigheDes = 1;
            Modulo.AttivazionePc = false;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF_S";
            Modulo.Descrizione = "App Server";
            Modulo.IdModulo = ClsStrutture.enumModuli.APPSERVER;
            Modulo.NumRigheDes = 1;
            Modulo.AttivazionePc = false;
            anagModuli.Add(Modulo);

            Modulo = new ClsAnagModulo();
            Modulo.CodModulo = "BF18";
            Modulo.Descrizione = "Privacy e GDPR";
            Modulo.IdModulo = ClsStrutture.enumModuli.GDPR;
            Modulo.NumRigheDes = 1;
            Modulo.AttivazionePc = false;
            Modulo.Visibile = true;
            anagModuli.Add(Modulo);

            return anagModuli;

        }

        /// <summary>
        /// Shortest login overload: turns on the module check and forwards; the chain then adds
        /// ByPassControlliTuttiModuli = false and SaltaControlloAggiornamento = false before
        /// reaching the full version.
        /// </summary>
        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ImpostaDatiLogin(utente, password, ditta, bChekPSW, true, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Writes a process-wide flag in ClsFramework; it stays set for every later operation until
        /// it is called again.
        /// </summary>
        public static void SetBypassControlliDocFascicoli(bool bDisabilitaControlli)
        {
            ClsFramework.gBypassControlliDocFascicoli = bDisabilitaControlli;
        }

        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, bool bCheckModulo, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ImpostaDatiLogin(utente, password, ditta, bChekPSW, bCheckModulo, false, provenienza, ref RichiediCambioPassword);
        }

        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, bool bCheckModulo, bool ByPassControlliTuttiModuli, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ImpostaDatiLogin(utente, password, ditta, bChekPSW, bCheckModulo, ByPassControlliTuttiModuli, provenienza, ref RichiediCambioPassword, false);
        }
        /// <summary>
        /// Full login routine. It validates through ValidaLoginBusinessFile with messages turned
        /// on, checks the user's rights on the company again when bCheckModulo is set, writes a
        /// GDPR login entry if required, and only then stores login, company and admin flag in
        /// ClsFramework. On any failure it returns false and leaves the previous global login in
        /// place; exceptions are reported as blocking errors instead of being thrown.
        /// </summary>
        public static bool ImpostaDatiLogin(string utente, string password, string ditta, bool bChekPSW, bool bCheckModulo, bool ByPassControlliTuttiModuli, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword, bool SaltaControlloAggiornamento)
        {

            const string NomeMetodo = "ImpostaDatiLogin";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsStrutture.enumPermessi permessoLettura;
            try
            {
                // Passing true for bVisMsgNoSuccesso makes ValidaLoginBusinessFile show its own
                // messages, so the generic invalid-login error below is added on top of the
                // specific one.
                if (ValidaLoginBusinessFile(utente, password, ditta, out bool IsAmministratore, true, bChekPSW, bCheckModulo, ByPassControlliTuttiModuli, provenienza, ref RichiediCambioPassword, SaltaControlloAggiornamento))
                {
                    if (bCheckModulo)
                    {
                        // Without the module check the user is treated as having write access, so
                        // only ValidaLoginBusinessFile stands between the caller and a successful
                        // login.
                        permessoLettura = GetPermessoUtenteVersoDitta(utente, ditta);
                    }
                    else
                    {
                        permessoLettura = ClsStrutture.enumPermessi.PermessoScrittura;
                    }
                    if (permessoLettura == ClsStrutture.enumPermessi.PermessoScrittura || permessoLettura == ClsStrutture.enumPermessi.PermessoLettura)
                    {

                        // The access log is written only when the logged user changes, so
                        // repeating the login for the same user within one session adds no entry.
                        if (ClsFramework.gLogin != utente)
                        {


                            // Log level from GDPR settings: TipologiaLogAccessi 1 logs
                            // administrators only, 2 logs everyone; any other value, a missing
                            // value, or a license or flag without GDPR leaves the initial 0.
                            ClsStrutture.TipoLog tipo = 0;
                            ClsSecurity security = new ClsSecurity(null);
                            if (security.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR))
                            {
                                if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                                {
                                    DB.GDPR_Parametri par = DB.GDPR_Parametri.GetFirst();
                                    if (par.TipologiaLogAccessi.HasValue)
                                    {
                                        if (par.TipologiaLogAccessi.Value == 1) tipo = ClsStrutture.TipoLog.Amministratori;
                                        if (par.TipologiaLogAccessi.Value == 2) tipo = ClsStrutture.TipoLog.Tutti;
                                    }
                                }
                            }
                            // The temporary instance exists only to reach the instance method
                            // IsModuloPresenteSuLic; it is disposed as soon as the log level is
                            // known.
                            security.Dispose(true);
                            if (tipo == ClsStrutture.TipoLog.Tutti || (tipo == ClsStrutture.TipoLog.Amministratori && IsAmministratore))
                            {
                                // The company passed is ClsFramework.CodiceDitta as it stands
                                // here, read before gCodiceDitta is assigned a few lines below.
                                DB.GDPR_Log.InsertLog(provenienza, utente, ClsFramework.CodiceDitta, ClsStrutture.enumEventoLog.LOGIN, "");
                            }
                        }


                        // These globals are the session state the rest of the framework reads;
                        // they are written only after every check above has passed.
                        ClsFramework.gLogin = utente;
                        ClsFramework.gCodiceDitta = ditta;
                        ClsFramework.gIsAmministratore = IsAmministratore;
                        return true;

                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_LOGIN_NONVALIDO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            return false;



        }

        /// <summary>
        /// Resets the message index and sets the program identity and the paths of the theme and of
        /// the placeholder PDF and JPG files, all taken from the folder of the running assembly.
        /// InizializzaDatiAvvio runs it before the login, so these globals are ready when the login
        /// messages appear.
        /// </summary>
        public static void InizializzaFramework()
        {
            ClsFramework.indiceArrayMessaggi = 0;
            ClsFramework.pATH_APPLICAZIONE = GetPathApplicazione();
            ClsFramework.PATH_THEME = ClsFramework.PATH_APPLICAZIONE + @"\ThemeBF.tssp";
            ClsFramework.gtipoProgramma = ClsStrutture.enumTipoProgramma.BF;
            ClsFramework.gtitoloProgramma = "Business File NET";
            ClsFramework.gIsLanciatoDaSDK = false;
            ClsFramework.gIsLanciatoStandaloneDaEsterno = false;

            ClsFramework.mSGBOXTITLE = "NTS PROJECT - Business File";
            ClsFramework.NO_FILE = ClsFramework.pATH_APPLICAZIONE + @"\NTSProject_SystemFile_NoFile.pdf";
            ClsFramework.FILE_RIMOSSO_DA_FILESYSTEM = ClsFramework.pATH_APPLICAZIONE + @"\NTSProject_SystemFile_FileRimosso.pdf";
            ClsFramework.NO_PERMESSO_VISUALIZZAZIONE = ClsFramework.pATH_APPLICAZIONE + @"\NTSProject_SystemFile_NoPermessoVisualizzazione.pdf";
            ClsFramework.JPG_FITTIZIO_PER_CREAZIONE_FILE = ClsFramework.pATH_APPLICAZIONE + @"\NTSProject_Intestazione_CreaFile.jpg";
        }

        /// <summary>
        /// Both shorter overloads forward with defaults: password check on, then bypass of module
        /// controls off.
        /// </summary>
        public static void InizializzaDatiAvvio(string utente, string password, string ditta, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            InizializzaDatiAvvio(utente, password, ditta, true, provenienza, ref RichiediCambioPassword);
        }
        public static void InizializzaDatiAvvio(string utente, string password, string ditta, bool bChekPSW, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            InizializzaDatiAvvio(utente, password, ditta, bChekPSW, false, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Runs framework initialization and then the login. The boolean result of ImpostaDatiLogin
        /// is not returned, so callers learn of a failed login only from the messages it raises or
        /// from the ClsFramework login globals.
        /// </summary>
        public static void InizializzaDatiAvvio(string utente, string password, string ditta, bool bChekPSW, bool ByPassControlliTuttiModulib, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            const string NomeMetodo = "InizializzaDatiAvvio";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InizializzaFramework();
                // Always asks for the module check (true) and never skips the update check, since
                // the shorter ImpostaDatiLogin chain is bypassed.
                ImpostaDatiLogin(utente, password, ditta, bChekPSW, true, ByPassControlliTuttiModulib, provenienza, ref RichiediCambioPassword);
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, err.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        /// <summary>
        /// Carica il percorso in cui e' attualmente in esecuzione il programma.
        /// </summary>
        public static string GetPathApplicazione()
        {
            // Strips the file name from the assembly location and keeps the trailing separator.
            // Example: a location "C:\App\BF.dll" splits into "C:", "App", "BF.dll"; removing the
            // 6 characters of "BF.dll" leaves "C:\App\". Both '\' and '/' count as separators.
            string path = Assembly.GetExecutingAssembly().Location;
            string[] arraySplit = path.Split('\\', '/');
            string NomeProgramma = arraySplit[arraySplit.Count() - 1];
            path = path.Substring(0, path.Length - NomeProgramma.Length);
            return path;

        }

        /// <summary>
        /// Checks one user record in a fixed order: exists and not disabled, then, only when
        /// bControllaPssword is true, encrypted password match, password expiry, password
        /// complexity and inactivity. Every failure raises a blocking message, sets bLoginValido
        /// false and, when GDPR logging is on, writes a bad-login entry. On success it records the
        /// login time and reports whether a password change is compulsory. The ref flags are
        /// written by the password checks, so callers must start them with their own defaults.
        /// </summary>
        public static bool ValidaLogin(string strLogin, string strPassDecryptata, out bool bLoginValido, bool bControllaPssword, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool PasswordScaduta, ref bool PasswordStrong, ref bool ObbligoCambioPws)
        {
            const string NomeMetodo = "ValidaLogin";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            string errore = string.Empty;
            ObbligoCambioPws = false;
            // Starts at Nessuno so bad logins are logged only when the GDPR module is licensed,
            // enabled and set to 1 or 2; unlike ImpostaDatiLogin, either setting logs failures for
            // every user, not just administrators.
            ClsStrutture.TipoLog Tipo = ClsStrutture.TipoLog.Nessuno;

            try
            {
                ClsSecurity security = new ClsSecurity(null);
                if (security.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR))
                {
                    if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                    {
                        DB.GDPR_Parametri par = DB.GDPR_Parametri.GetFirst();
                        if (par.TipologiaLogAccessi.HasValue)
                        {
                            if (par.TipologiaLogAccessi.Value == 1) Tipo = ClsStrutture.TipoLog.Amministratori;
                            if (par.TipologiaLogAccessi.Value == 2) Tipo = ClsStrutture.TipoLog.Tutti;
                        }
                    }
                }
                security.Dispose(true);
                DB.Utenti Utente = DB.Utenti.GetByPk(strLogin);
                if (Utente != null)
                {
                    // Disattivo is compared after Trim, so a padded "S " also counts as disabled;
                    // the message is the same as for a missing user, so the caller cannot tell the
                    // two apart.
                    if (Utente.Disattivo.Trim() == "S")
                    {
                        errore = "Attenzione utente non trovato o disabilitato.";
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                        bLoginValido = false;
                        if (Tipo != ClsStrutture.TipoLog.Nessuno)
                        {
                            DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                        }
                        return false;
                    }

                    if (bControllaPssword)
                    {
                        string password = "";
                        // The typed password is encrypted and compared with the stored encrypted
                        // value rather than decrypting the stored one; if encryption itself fails
                        // the error text is appended to the usual wrong-credentials message.
                        if (!ClsEncryptionSecurity.EncryptDataOne(strPassDecryptata, ref password, ref errore))
                        {
                            bLoginValido = false;

                            errore = "Combinazione Utente/Password Errata" + Environment.NewLine + errore;


                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            if (Tipo != ClsStrutture.TipoLog.Nessuno)
                            {
                                DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                            }
                            return false;
                        }


                        if (password != Utente.Password)
                        {
                            bLoginValido = false;
                            errore = "Combinazione Utente/Password Errata";

                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            if (Tipo != ClsStrutture.TipoLog.Nessuno)
                            {
                                DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                            }
                            return false;
                        }

                        // Expiry is judged from DataModificaPassword; PasswordScaduta is filled by
                        // this call and later drives the password-change request in
                        // ValidaLoginBusinessFile even when the call succeeds.
                        if (!ClsEncryptionSecurity.ChkScadenzaPWD(Utente.DataModificaPassword, ref PasswordScaduta, ref errore))
                        {
                            bLoginValido = false;
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            if (Tipo != ClsStrutture.TipoLog.Nessuno)
                            {
                                DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                            }
                            return false;
                        }

                        // The false argument is passed through to ChkComplessitaPWD;
                        // PasswordStrong reports a weak password without blocking, while a false
                        // return blocks the login.
                        if (!ClsEncryptionSecurity.ChkComplessitaPWD(strPassDecryptata, strLogin, false, ref PasswordStrong, ref errore))
                        {
                            bLoginValido = false;
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            if (Tipo != ClsStrutture.TipoLog.Nessuno)
                            {
                                DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                            }
                            return false;
                        }


                        bool InattivitaUtentescaduto = false;
                        if (!ClsEncryptionSecurity.ChkUltimoAccesso(Utente.DataUltimoLogin, ref InattivitaUtentescaduto, ref errore))
                        {
                            bLoginValido = false;
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            if (Tipo != ClsStrutture.TipoLog.Nessuno)
                            {
                                DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                            }
                            return false;
                        }

                        // An account idle beyond the allowed period is disabled in the database
                        // here, so every later attempt stops at the Disattivo check even with the
                        // right password.
                        if (InattivitaUtentescaduto)
                        {

                            Utente.Disattivo = "S";
                            Utente.Update();

                            errore = "Attenzione utente non trovato o disabilitato.";
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            bLoginValido = false;
                            if (Tipo != ClsStrutture.TipoLog.Nessuno)
                            {
                                DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                            }
                            return false;
                        }
                    }
                    // Evaluated even when the password checks were skipped, so a login by Windows
                    // name still reports a compulsory change.
                    if (Utente.ObbligoCambioPwd == "S") ObbligoCambioPws = true;
                    // The last-login time is saved on every successful call; ChkUltimoAccesso
                    // measures inactivity from this value on the next login.
                    Utente.DataUltimoLogin = DateTime.Now;

                    Utente.Update();
                    bLoginValido = true;
                    return true;
                }
                else
                {
                    errore = "Attenzione utente non trovato o disabilitato.";
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    bLoginValido = false;
                    if (Tipo != ClsStrutture.TipoLog.Nessuno)
                    {
                        DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                    }
                    return false;
                }
            }
            catch (Exception ex)
            {
                bLoginValido = false;
                // Uses the inner exception when there is one, so the message shows the underlying
                // cause rather than a wrapper.
                errore = "Errore. Eccezione: " + (ex.InnerException ?? ex).ToString();
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                if (Tipo != ClsStrutture.TipoLog.Nessuno)
                {
                    DB.GDPR_Log.InsertLog(provenienza, strLogin, string.Empty, ClsStrutture.enumEventoLog.LOGIN_BADLOGIN, errore);
                }
                return false;
            }
        }


        /// <summary>
        /// Compares a client-supplied MD5 against the MD5 of the decrypted stored password.
        /// Example: stored password "abc" decrypts to "abc", CreateMD5 gives 32 lowercase hex
        /// digits, and the input is lowercased before the comparison, so upper-case hex from the
        /// client still matches. On success passworddb keeps the decrypted password for the caller;
        /// on a mismatch or an exception it is cleared.
        /// </summary>
        public bool ValidaLoginByMD5(string username, string passwordMd5, out string passworddb, out string errore)
        {
            const string NomeMetodo = "ValidaLoginByMD5";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            errore = string.Empty;
            passworddb = string.Empty;

            try
            {
                string passdb = string.Empty;
                DB.Utenti Utente = DB.Utenti.GetByPk(username);
                if (Utente != null)
                {
                    ClsEncryptionSecurity.DecryptData(Utente.Password, ref passworddb, ref errore);

                    passdb = passworddb;
                    passdb = CreateMD5(passdb);

                    if (!passwordMd5.ToLower().Equals(passdb))
                    {
                        passworddb = string.Empty;
                        errore = "La password inserita non è corretta";
                        // Here the sender argument is the method name, not a sender object as in
                        // the static methods.
                        ClsGestioneMessaggi.GeneraErrore(NomeMetodo, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
                else
                {
                    errore = "Attenzione utente non trovato o disabilitato.";
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }
            }
            catch (Exception ex)
            {
                passworddb = string.Empty;
                errore = "Errore. Eccezione: " + ex.ToString();
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }


        /// <summary>
        /// Delegates the check to ClsEncryptionSecurity.IsUtenteValidoWcf. A false return means the
        /// check itself failed and its error text is reported; a true return with esito false means
        /// the password did not match.
        /// </summary>
        public bool ValidaLoginBySHA2(string username, string passwordSha2, out string errore)
        {
            const string NomeMetodo = "ValidaLoginBySHA2";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);


            bool esito = false;

            errore = string.Empty;

            try
            {
                if (ClsEncryptionSecurity.IsUtenteValidoWcf(username, passwordSha2, ref esito, ref errore))
                {
                    if (!esito)
                    {
                        errore = "La password inserita non è corretta";
                        ClsGestioneMessaggi.GeneraErrore(NomeMetodo, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                        return false;
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(NomeMetodo, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore. Eccezione: " + ex.ToString();
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, sChiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }

        /// <summary>
        /// Hashes the ASCII bytes of the input, so any non-ASCII character is encoded as '?' before
        /// hashing; the output is always 32 lowercase hex characters, two per byte through the "x2"
        /// format.
        /// </summary>
        public static string CreateMD5(string input)
        {
            using (System.Security.Cryptography.MD5 md5 = System.Security.Cryptography.MD5.Create())
            {
                byte[] inputBytes = System.Text.Encoding.ASCII.GetBytes(input);
                byte[] hash = md5.ComputeHash(inputBytes); // Convert the byte array to hexadecimal string 

                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < hash.Length; i++)
                {
                    sb.Append(hash[i].ToString("x2"));
                }
                return sb.ToString();
            }
        }

        /// <summary>
        /// Same layout as CreateMD5 but with SHA-256, giving 64 lowercase hex characters from the
        /// ASCII bytes of the input.
        /// </summary>
        public static string CreateSHA2(string input)
        {
            using (System.Security.Cryptography.SHA256 md5 = System.Security.Cryptography.SHA256.Create())
            {
                byte[] inputBytes = System.Text.Encoding.ASCII.GetBytes(input);
                byte[] hash = md5.ComputeHash(inputBytes); // Convert the byte array to hexadecimal string 

                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < hash.Length; i++)
                {
                    sb.Append(hash[i].ToString("x2"));
                }
                return sb.ToString();
            }

        }

        /// <summary>
        /// Uses UTF-16 little-endian bytes (UnicodeEncoding) and SHA-512, giving 128 lowercase hex
        /// characters; because the encoding differs from CreateSHA2, the same text produces
        /// unrelated hashes in the two methods.
        /// </summary>
        public static string ComputeHashSHA2(string input)
        {
            byte[] inputbytes = new System.Text.UnicodeEncoding().GetBytes(input);

            using (System.Security.Cryptography.SHA512Managed sha512 = new System.Security.Cryptography.SHA512Managed())
            {
                StringBuilder builder = new StringBuilder();
                foreach (byte b in sha512.ComputeHash(inputbytes))
                {
                    builder.Append(String.Format("{0:x2}", b));
                }
                return builder.ToString();
            }
        }



        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, true, provenienza, ref RichiediCambioPassword);
        }

        /// <summary>
        /// Login by Windows account: looks up the first user whose UtenteWindowOutlookAddin equals
        /// the given name and uses that user's login and stored company. Password checking and
        /// messages are off, so only the account state, groups, rights and licenses decide the
        /// result. If no user matches, the empty login fails in ValidaLogin as user not found.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string windowsUsername, out string loginScelto, out string codDittaScelta, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            string pwdNonCodificataScelta = string.Empty;
            bool bVisMsgNoSuccesso = false;
            bool bControllaPassword = false;
            bool bIsAmministratore = false;
            loginScelto = string.Empty;
            codDittaScelta = string.Empty;

            // The database version and update checks run here as well as inside the full overload,
            // so a failure stops before the user query is sent.
            if (!ClsFramework.IsVersionedatabaseCorretta()) return false;
            if (!ClsFramework.IsProgrammaAggiornato()) return false;


            using (SqlCommand oSqlCommand = new SqlCommand())
            {
                // The Windows name travels as a parameter, so its content never becomes part of
                // the SQL text.
                string sSQLScript = @"SELECT TOP 1 * 
                                 FROM Utenti 
                                 WHERE UtenteWindowOutlookAddin = @windowsUsername";
                oSqlCommand.CommandText = sSQLScript;
                SqlParameter sqlPar = new SqlParameter("@windowsUsername", windowsUsername);
                oSqlCommand.Parameters.Add(sqlPar);
                DB.Utenti_Collection colUtenti = new DB.Utenti_Collection();
                try
                {
                    colUtenti = DB.Utenti.GetByDataReader(oSqlCommand);
                }
                catch
                {
                    // A query failure returns false without any message, since this overload runs
                    // silently.
                    return false;
                }

                if (colUtenti != null && colUtenti.Count > 0)
                {
                    loginScelto = colUtenti[0].Login;
                    codDittaScelta = colUtenti[0].idDittaOutlookAddin;
                }
            }

            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, true, provenienza, ref RichiediCambioPassword);
        }

        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, bControllaModulo, false, provenienza, ref RichiediCambioPassword);
        }
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo, bool ByPassControlliTuttiModuli, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            return ValidaLoginBusinessFile(loginScelto, pwdNonCodificataScelta, codDittaScelta, out bIsAmministratore, bVisMsgNoSuccesso, bControllaPassword, bControllaModulo, ByPassControlliTuttiModuli, provenienza, ref RichiediCambioPassword, false);
        }
        /// <summary>
        /// Core login check shared by every overload. Order: database version, program update
        /// (unless skipped), ValidaLogin, group membership, rights on the company, administrator
        /// flag, machine licenses, then the database update routine. Returns true only when every
        /// step passes; RichiediCambioPassword is reset at entry and set from the password flags
        /// even when a later step fails. Any exception yields false without a message.
        /// </summary>
        public static bool ValidaLoginBusinessFile(string loginScelto, string pwdNonCodificataScelta, string codDittaScelta, out bool bIsAmministratore, bool bVisMsgNoSuccesso, bool bControllaPassword, bool bControllaModulo, bool ByPassControlliTuttiModuli, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword, bool SaltaControlloAggiornamento)
        {
            const string NomeMetodo = "ValidaLoginBusinessFile";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool bEsito = false;

            bIsAmministratore = false;
            RichiediCambioPassword = false;
            try
            {
                if (!ClsFramework.IsVersionedatabaseCorretta()) return false;
                if (!SaltaControlloAggiornamento)
                {
                    if (!ClsFramework.IsProgrammaAggiornato()) return false;
                }

                Utility.ClsDebug.SetAttivaDebug();

                bool PasswordScaduta = false;
                // Starts true so that when password checks are skipped the user is not asked to
                // change a password just because ChkComplessitaPWD never ran.
                bool PasswordStrong = true;
                bool ObbligoCambioPws = false;

                if (!ValidaLogin(loginScelto, pwdNonCodificataScelta, out bool bLoginValido, bControllaPassword, provenienza, ref PasswordScaduta, ref PasswordStrong, ref ObbligoCambioPws))
                    return bEsito;

                // A change is requested if the password has expired, is weak, or the user is
                // flagged for a compulsory change; the login itself can still succeed.
                RichiediCambioPassword = PasswordScaduta || !PasswordStrong || ObbligoCambioPws;
                if (!bLoginValido) return bEsito;

                // A user with no group association is refused; with messages on this is shown as a
                // non-blocking error, otherwise it is only added to the error list.
                DB.Gruppi_AssociazioneUtenti_Collection Gruppi_AssociazioneUtenti = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(loginScelto);
                if (Gruppi_AssociazioneUtenti == null || Gruppi_AssociazioneUtenti.Count == 0)
                {
                    if (bVisMsgNoSuccesso)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_UTENTE_SENZA_ASSOC_GRUPPI, ClsStrutture.enumTipoErrore.NONBLOCCANTE, loginScelto);
                        return false;
                    }
                    else
                    {
                        ClsGestioneMessaggi.AddErrore(sChiamante, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FRAMEWORK_UTENTE_SENZA_ASSOC_GRUPPI, loginScelto));
                        return false;
                    }
                }


                ClsStrutture.enumPermessi permessoLettura;
                if (bControllaModulo)
                {
                    permessoLettura = GetPermessoUtenteVersoDitta(loginScelto, codDittaScelta);
                }
                else
                {
                    permessoLettura = ClsStrutture.enumPermessi.PermessoScrittura;
                }


                // Only write or read rights admit the user; any other value, including
                // PermessoCopiaFile, falls to the refusal branch.
                if (permessoLettura == ClsStrutture.enumPermessi.PermessoScrittura || permessoLettura == ClsStrutture.enumPermessi.PermessoLettura)
                {
                    if (IsUtenteAmministratore(loginScelto))
                    {
                        bIsAmministratore = true;
                    }
                    else
                    {
                        bIsAmministratore = false;
                    }
                }
                else //non ha ne lettura ne scrittura  
                {
                    if (bVisMsgNoSuccesso)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_UTENTE_SENZA_DIRITTI_VERSO_DITTA, ClsStrutture.enumTipoErrore.BLOCCANTE, loginScelto, codDittaScelta);
                    }
                    return bEsito;
                }

                if (!ByPassControlliTuttiModuli)
                {
                    ClsSecurity security = new ClsSecurity(senderStatico);

                    // The single & binds tighter than &&, so this reads bControllaModulo && (!BASE
                    // & !VISUALIZZATORE): login is refused only when the machine has neither
                    // module, and both machine checks always run, with their database reads and
                    // messages.
                    if (bControllaModulo && !security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.BASE) & !security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.VISUALIZZATORE))
                    {
                        if (bVisMsgNoSuccesso)
                        {
                            string nomeMacchina = string.Empty;
                            string hardwareId = string.Empty;

                            // Machine name and volume serial are put in the message so the user
                            // can quote them when requesting activation of this computer.
                            nomeMacchina = security.GetNomeMacchina();
                            hardwareId = security.GetHardwareId();
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_ASSENZA_LICENZA_PER_MODULO, ClsStrutture.enumTipoErrore.BLOCCANTE, security.GetNomeModuloFromId(ClsStrutture.enumModuli.BASE), security.GetNomeModuloFromId(ClsStrutture.enumModuli.VISUALIZZATORE), hardwareId, nomeMacchina);
                        }
                        return false;
                    }

                    // On a server operating system the TERMINAL module is also needed; without it
                    // the login fails even when BASE is active.
                    if (bControllaModulo && checkOperatingSystemServer() && !security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.TERMINAL))
                    {
                        if (bVisMsgNoSuccesso)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_ASSENZA_LICENZA_PER_MODULO_TERMINALSERVER, ClsStrutture.enumTipoErrore.NONBLOCCANTE, security.GetNomeModuloFromId(ClsStrutture.enumModuli.TERMINAL));
                        }
                        return false;
                    }
                }

                bEsito = true;
            }
            catch (Exception)
            {
                bEsito = false;
                return bEsito;
            }

            string err;
            if (bEsito)
            {
                // The database update runs only after a fully successful login check; if it fails
                // the login is reported as failed even though every other check passed.
                if (!AggiornaDatabaseFix(out err))
                {
                    if (bVisMsgNoSuccesso)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, err, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.AddErrore(sChiamante, err);
                    }
                    bEsito = false;
                }
            }

            return bEsito;
        }



        /// <summary>
        /// Thin wrapper so callers inside the framework reach the Utility check through this class.
        /// </summary>
        public static bool checkOperatingSystemServer()
        {
            return Utility.clsUtilitySecurity.checkOperatingSystemServer();
        }

        /// <summary>
        /// Checks the old password against the stored one and saves the new one, both trimmed. It
        /// goes through ClsCrypt, which takes the user name as an extra argument, rather than
        /// ClsEncryptionSecurity used by ValidaLogin. A missing user is reported with the
        /// FRAMEWORK_UTENTE_SENZA_GRUPPI error code.
        /// </summary>
        public static bool ChangePassword(string username, string oldPassword, string newPassword)
        {
            const string NomeMetodo = "ChangePassword";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            DB.Utenti Utente = DB.Utenti.GetByPk(username);

            if (Utente != null)
            {
                if (oldPassword.Trim() == ClsCrypt.GetPasswordDecrypt(username, Utente.Password))
                {
                    Utente.Password = ClsCrypt.GetPasswordEncrypt(username, newPassword.Trim());
                    Utente.Update();
                    return true;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_MODIFICAPASSWORD_NONRIUSCITA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_UTENTE_SENZA_GRUPPI, ClsStrutture.enumTipoErrore.BLOCCANTE, username);
            }
            return false;
        }

        /// <summary>
        /// Ordinal, case-sensitive comparison of the password and its confirmation; no strength
        /// rules are applied here.
        /// </summary>
        public static bool ValidaPassword(string strPassword, string strConfermaPassword)
        {
            const string NomeMetodo = "ValidaPassword";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            if (strPassword.Equals(strConfermaPassword))
                return true;
            return false;
        }

        /// <summary>
        /// Reads the company-level right on a document type ("T") or a category ("C"); any other
        /// object type looks up an empty type code. Write beats read, and a missing row or an
        /// exception gives PermessoNegato. The result goes through ChekPermessoVisibilita, so write
        /// becomes read on viewer machines.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoDitta(string codiceDitta, ClsStrutture.enumTipoDiOggetto tipoTabella, long codice)
        {
            const string NomeMetodo = "GetPermessoDitta";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsStrutture.enumPermessi permesso;
            string tipo = string.Empty;

            try
            {
                if (tipoTabella == ClsStrutture.enumTipoDiOggetto.TIPODOCUMENTO)
                {
                    tipo = "T";
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.CATEGORIA)
                {
                    tipo = "C";
                }

                DB.DirittiDitta DirettiDitta = DB.DirittiDitta.GetByPk(codiceDitta, tipo, codice);

                if (DirettiDitta != null)
                {
                    if (DirettiDitta.Scrittura == "S")
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoScrittura;
                    }
                    else if (DirettiDitta.Lettura == "S")
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoLettura;
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoNegato;
                    }
                }
                else
                {
                    permesso = ClsStrutture.enumPermessi.PermessoNegato;

                }
            }
            catch (Exception ex)
            {
                permesso = ClsStrutture.enumPermessi.PermessoNegato;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, "Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso ditta verso categorie o tabelle di base:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            return ChekPermessoVisibilita(permesso);
        }

        /// <summary>
        /// Grants read when DB.EntityDinamica reports a nonzero indirect permission for the user on
        /// the base table, otherwise denies; it never returns write. The administrator flag is
        /// computed here and passed down to the query.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoIndirettoTabBase(string codiceDitta, string utente, int codiceTabBase)
        {
            const string NomeMetodo = "GetPermessoIndirettoTabBase";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            ClsStrutture.enumPermessi permesso;
            try
            {
                permesso = ClsStrutture.enumPermessi.PermessoNegato;
                if (DB.EntityDinamica.GetPermessoIndirettoTabBase(IsUtenteAmministratore(utente), codiceDitta, utente, codiceTabBase) != 0)
                {
                    permesso = ClsStrutture.enumPermessi.PermessoLettura;
                }
            }
            catch (Exception excpErr)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, "Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso indiretto tabella di base:" + excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                permesso = ClsStrutture.enumPermessi.PermessoNegato;
            }
            return permesso;
        }

        /// <summary>
        /// Creates a ClsSecurity each time and asks whether this machine is enabled for the viewer
        /// module; if so, write is lowered to read and every other value passes unchanged. The
        /// viewer check skips the temporary-file shortcut in IsComputerAbilitatoModulo.
        /// </summary>
        private static ClsStrutture.enumPermessi ChekPermessoVisibilita(ClsStrutture.enumPermessi permessoAttivo)
        {
            ClsSecurity security = new ClsSecurity(senderStatico);
            if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.VISUALIZZATORE) && permessoAttivo == ClsStrutture.enumPermessi.PermessoScrittura)
                return ClsStrutture.enumPermessi.PermessoLettura;
            return permessoAttivo;
        }

        /// <summary>
        /// Resolves a user's right on a category, document type or folder in layers: company rights
        /// first, then administrator status, then group rights, which may be capped by the user's
        /// right on the company. Example for a category: company grants write, user is not admin,
        /// the first group row has Scrittura "S", user-to-company is write, so permessoDitta
        /// (write) is kept, then lowered to read if the machine has the viewer module. Exceptions
        /// yield PermessoNegato.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermesso(string utente, string codiceDitta, ClsStrutture.enumTipoDiOggetto tipoTabella, int codice)
        {
            const string NomeMetodo = "GetPermesso";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsStrutture.enumPermessi permesso = ClsStrutture.enumPermessi.PermessoNegato;
            ClsStrutture.enumPermessi permessoDitta = ClsStrutture.enumPermessi.PermessoNegato;
            try
            {
                if (tipoTabella == ClsStrutture.enumTipoDiOggetto.TIPODOCUMENTO || tipoTabella == ClsStrutture.enumTipoDiOggetto.CATEGORIA)
                {
                    //ControllaPermessoDitta
                    permessoDitta = GetPermessoDitta(codiceDitta, tipoTabella, codice);
                    // When the company denies access, document types can still be opened through
                    // the indirect base-table right, while categories stay denied; this returns
                    // before any group lookup.
                    if (permessoDitta == ClsStrutture.enumPermessi.PermessoNegato)
                    {
                        if (tipoTabella == ClsStrutture.enumTipoDiOggetto.TIPODOCUMENTO)
                        {
                            permesso = GetPermessoIndirettoTabBase(codiceDitta, utente, codice);
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.PermessoNegato;
                        }
                        return ChekPermessoVisibilita(permesso);
                    }
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.FASCICOLO)
                {
                    // A folder that does not exist or belongs to another company is denied at
                    // once, without the visibility step.
                    DB.Fascicoli_Testa fasc = DB.Fascicoli_Testa.GetByPk(codice);
                    if (fasc == null)
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoNegato;
                        return permesso;
                    }
                    else
                    {
                        if (fasc.CodiceDitta != codiceDitta)
                        {
                            permesso = ClsStrutture.enumPermessi.PermessoNegato;
                            return permesso;
                        }
                    }
                }

                // Administrators are still bounded by the company right on types and categories,
                // but always get write on folders that passed the company check above.
                if (IsUtenteAmministratore(utente))
                {
                    if (tipoTabella == ClsStrutture.enumTipoDiOggetto.TIPODOCUMENTO || tipoTabella == ClsStrutture.enumTipoDiOggetto.CATEGORIA)
                    {
                        permesso = permessoDitta;
                    }
                    else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.FASCICOLO)
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoScrittura;
                    }
                    return ChekPermessoVisibilita(permesso);
                }

                // A user with no group memberships is denied here; GetGruppiAppartenenzaUtente
                // also fills Gruppi, which later queries in this method do not use.
                if (!DB.Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente, out string Gruppi))
                {
                    permesso = ClsStrutture.enumPermessi.PermessoNegato;
                    return permesso;
                }

                if (tipoTabella == ClsStrutture.enumTipoDiOggetto.CATEGORIA)
                {
                    DataTable dt = DB.DirittiGruppi.GetByTipoGruppiUtenteCodiceTab(utente, codiceDitta, "C", codice);
                    if (dt.Rows.Count > 0)
                    {
                        // Only the first returned row is read, so with several group rows the row
                        // order coming from DirittiGruppi decides the result.
                        if (dt.Rows[0]["Scrittura"].ToString() == "S")
                        {
                            ClsStrutture.enumPermessi permessoUtenteVersoDitta = GetPermessoUtenteVersoDitta(utente, codiceDitta);
                            if (permessoUtenteVersoDitta == ClsStrutture.enumPermessi.PermessoScrittura)
                            {
                                permesso = permessoDitta;
                            }
                            else if (permessoUtenteVersoDitta == ClsStrutture.enumPermessi.PermessoLettura)
                            {
                                permesso = ClsStrutture.enumPermessi.PermessoLettura;
                            }
                            else if (permessoUtenteVersoDitta == ClsStrutture.enumPermessi.PermessoCopiaFile)
                            {
                                permesso = ClsStrutture.enumPermessi.PermessoCopiaFile;
                            }
                            else
                            {
                                permesso = ClsStrutture.enumPermessi.PermessoNegato;
                            }
                        }
                        else if (dt.Rows[0]["CopiaFile"].ToString() == "S")
                        {
                            permesso = ClsStrutture.enumPermessi.PermessoCopiaFile;
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.PermessoLettura;
                        }
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoNegato;
                    }
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.TIPODOCUMENTO)
                {
                    DataTable dt = DB.DirittiGruppi.GetByTipoGruppiUtenteCodiceTab(utente, codiceDitta, "T", codice);
                    if (dt.Rows.Count > 0)
                    {
                        if (dt.Rows[0]["Scrittura"].Equals("S"))
                        {
                            ClsStrutture.enumPermessi permessoUtenteVersoDitta = GetPermessoUtenteVersoDitta(utente, codiceDitta);
                            if (permessoUtenteVersoDitta == ClsStrutture.enumPermessi.PermessoScrittura)
                            {
                                permesso = permessoDitta;
                            }
                            else if (permessoUtenteVersoDitta == ClsStrutture.enumPermessi.PermessoLettura)
                            {
                                permesso = ClsStrutture.enumPermessi.PermessoLettura;
                            }
                            else
                            {
                                permesso = ClsStrutture.enumPermessi.PermessoNegato;
                            }
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.PermessoLettura;
                        }
                    }
                    else
                    {
                        // With no group row for the document type, the indirect base-table right
                        // decides, as it does when the company denies access.
                        permesso = GetPermessoIndirettoTabBase(codiceDitta, utente, codice);
                    }
                }
                else if (tipoTabella == ClsStrutture.enumTipoDiOggetto.FASCICOLO)
                {
                    DataTable dt = DB.DirittiGruppi.GetByTipoGruppiUtenteCodiceTab(utente, codiceDitta, "F", codice);
                    if (dt.Rows.Count > 0)
                    {
                        if (dt.Rows[0]["Scrittura"].Equals("S"))
                        {
                            // Write on a folder takes the user's right on the company, which
                            // GetPermessoUtenteVersoDitta has already passed through the
                            // visibility step.
                            permesso = GetPermessoUtenteVersoDitta(utente, codiceDitta);
                        }
                        else
                        {
                            permesso = ClsStrutture.enumPermessi.PermessoLettura;
                        }
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoNegato;
                    }
                }
            }
            catch (Exception excpErr)
            {
                permesso = ClsStrutture.enumPermessi.PermessoNegato;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, "Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso utente verso oggetti " + excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);

            }
            return ChekPermessoVisibilita(permesso);
        }

        /// <summary>
        /// Administrators get write; users without groups are denied; otherwise the first row of
        /// the group-company rights decides write or read, and no row means denied. Results from
        /// the first and last branches pass through ChekPermessoVisibilita, while a missing group
        /// list and exceptions return PermessoNegato directly.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoUtenteVersoDitta(string utente, string codiceDitta)
        {
            const string NomeMetodo = "GetPermessoUtenteVersoDitta";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            string Gruppi = string.Empty;
            ClsStrutture.enumPermessi permesso;
            try
            {
                if (IsUtenteAmministratore(utente))
                {
                    permesso = ClsStrutture.enumPermessi.PermessoScrittura;
                    return ChekPermessoVisibilita(permesso);
                }

                if (!DB.Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente, out Gruppi))
                {
                    permesso = ClsStrutture.enumPermessi.PermessoNegato;
                    return permesso;
                }

                DataTable dt = DB.DirittiGruppiDitta.GetByGruppi_Permessi(Gruppi, codiceDitta);
                if (dt.Rows.Count > 0)
                {
                    if (dt.Rows[0]["Scrittura"].Equals("S"))
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoScrittura;
                    }
                    else
                    {
                        permesso = ClsStrutture.enumPermessi.PermessoLettura;
                    }
                }
                else
                {
                    permesso = ClsStrutture.enumPermessi.PermessoNegato;
                }
                return ChekPermessoVisibilita(permesso);
            }
            catch (Exception excpErr)
            {
                permesso = ClsStrutture.enumPermessi.PermessoNegato;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, "Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso utente verso ditta:" + excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return permesso;
            }
        }

        /// <summary>
        /// True only when the user exists, has groups, and the first group record returned has
        /// flagAmministratore "S"; membership in further groups is not looked at. Every failure or
        /// exception returns false.
        /// </summary>
        public static bool IsUtenteAmministratore(string loginUtente)
        {
            const string NomeMetodo = "IsUtenteAmministratore";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            string gruppiAppartenenza;

            bool ruoloAmministratore = false;
            try
            {
                if (!EsistenzaUtente(loginUtente))
                {
                    return ruoloAmministratore;
                }
                if (!DB.Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(loginUtente, out gruppiAppartenenza))
                {
                    return ruoloAmministratore;
                }

                DB.Gruppi_Anagrafe_Collection colGruppi_Anagrafe = new DB.Gruppi_Anagrafe_Collection();
                colGruppi_Anagrafe = DB.Gruppi_Anagrafe.GetBy_Gruppi(gruppiAppartenenza);
                if (colGruppi_Anagrafe.Count > 0)
                {
                    if (colGruppi_Anagrafe[0].flagAmministratore.Equals("S"))
                    {
                        ruoloAmministratore = true;
                    }
                    else
                    {
                        ruoloAmministratore = false;
                    }
                }
                else
                {
                    return ruoloAmministratore;
                }

                return ruoloAmministratore;
            }

            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, "Si è verificata la seguente eccezione nella routine di verifica ruolo utente amministratore:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return ruoloAmministratore;
            }
        }

        /// <summary>
        /// Returns true whenever the lookup runs without throwing, including after it has reported
        /// that the user is missing; false comes only from an exception.
        /// </summary>
        private static bool EsistenzaUtente(string loginUtente)
        {
            const string NomeMetodo = "EsistenzaUtente";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool bEsito = false;
            try
            {
                if (DB.Utenti.GetByPk(loginUtente) == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_UTENTE_NON_PRESENTE_SULLA_BASE_DATI, ClsStrutture.enumTipoErrore.BLOCCANTE, loginUtente, ClsFramework.gtitoloProgramma);
                }
                bEsito = true;
            }
            catch (Exception excpErr)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, "Si è verificata la seguente eccezione nella routine di verifica esistenza utente:" + excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            return bEsito;
        }

        public bool IsModuloPresenteSuLic(ClsStrutture.enumModuli IdModulo)
        {
            return IsModuloPresenteSuLic(IdModulo, false);
        }

        /// <summary>
        /// Looks up the module code through the catalog, then searches the purchased modules in
        /// infoLicenza for an exact code match. With bChekBoundle set, SICUREZZAAV and CONSERV_SOST
        /// are also satisfied by the BF94 bundle. The method does not load the license, so it
        /// returns false until LeggiLicenzaDaDB or LeggiLicenzaDaFile has filled infoLicenza.
        /// </summary>
        public bool IsModuloPresenteSuLic(ClsStrutture.enumModuli IdModulo, bool bChekBoundle)
        {
            const string NomeMetodo = "IsModuloPresenteSuLic";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            string nomeModulo = string.Empty;
            try
            {
                nomeModulo = GetNomeModuloFromId(IdModulo);

                // An id missing from the catalog produces a non-blocking message and false, so a
                // new enum value must also be added to CaricaAnagrafeModuli.
                if (nomeModulo.Equals(string.Empty))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_MODULO_IDMODULONONVALIDO, ClsStrutture.enumTipoErrore.NONBLOCCANTE);
                    return false;
                }

                if (infoLicenza != null && infoLicenza.ModuliAcquistati != null)
                {
                    for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                    {
                        if (nomeModulo == infoLicenza.ModuliAcquistati[i].CodModulo)
                            return true;
                    }
                }

                if (bChekBoundle)
                {
                    string BundleCebasRdApprvitCebaz = GetNomeModuloFromId(ClsStrutture.enumModuli.CONSERV_FATTELETT);
                    if (IdModulo == ClsStrutture.enumModuli.SICUREZZAAV || IdModulo == ClsStrutture.enumModuli.CONSERV_SOST)
                    {
                        for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                        {
                            if (BundleCebasRdApprvitCebaz == infoLicenza.ModuliAcquistati[i].CodModulo)
                                return true;
                        }
                    }
                }

                return false;
            }
            catch (Exception excpErr)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }

        /// <summary>
        /// Rebuilds the whole catalog on every call and matches the code exactly, case included; an
        /// unknown code returns NONDEFINITA, which CreaListaModuliDaStringa uses to reject license
        /// files.
        /// </summary>
        public ClsStrutture.enumModuli GetIdFromNomeModulo(string nomeModulo)
        {
            ClsAnagModulo f = CaricaAnagrafeModuli().Find(c => c.CodModulo.Equals(nomeModulo));
            if (f != null)
            {
                return f.IdModulo;
            }
            return ClsStrutture.enumModuli.NONDEFINITA;
        }

        /// <summary>
        /// Same exact-code lookup as GetIdFromNomeModulo, returning an empty string for unknown
        /// codes.
        /// </summary>
        public string GetDescrizioneFromNomeModulo(string nomeModulo)
        {
            ClsAnagModulo f = CaricaAnagrafeModuli().Find(c => c.CodModulo.Equals(nomeModulo));
            if (f != null)
            {
                return f.Descrizione;
            }
            return "";
        }

        /// <summary>
        /// Linear search of this instance's catalog; the first matching entry wins and an unknown
        /// id gives an empty string, which callers treat as an invalid module.
        /// </summary>
        public string GetNomeModuloFromId(ClsStrutture.enumModuli IdModulo)
        {
            for (int i = 0; i < gAnagModuli.Count; i++)
            {
                if (gAnagModuli[i].IdModulo == IdModulo)
                    return gAnagModuli[i].CodModulo;
            }
            return string.Empty;
        }

        public string GetDescrizioneModuloFromId(ClsStrutture.enumModuli IdModulo)
        {
            for (int i = 0; i < gAnagModuli.Count; i++)
            {
                if (gAnagModuli[i].IdModulo == IdModulo)
                    return gAnagModuli[i].Descrizione;
            }
            return string.Empty;
        }

        /// <summary>
        /// On failure the exception text is returned in place of the name, so the value can reach
        /// activation lookups and messages as is.
        /// </summary>
        public string GetNomeMacchina()
        {
            try
            {
                return Environment.MachineName;
            }
            catch (Exception excpErr)
            {
                return excpErr.ToString();
            }
        }

        /// <summary>
        /// The hardware id is the volume serial number of drive C read through WMI. The message
        /// type of ClsGestioneMessaggi is saved before the query and restored after it on the
        /// success path. On failure an empty string is returned and the exception text is kept in
        /// DescrizioneErrore.
        /// </summary>
        public string GetHardwareId()
        {
            string Drive = "C";
            string result = string.Empty;

            try
            {
                ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;

                ManagementObject oManagementObject = new ManagementObject("win32_logicaldisk.deviceid=\"" + Drive + ":\"");
                oManagementObject.Get();
                result = oManagementObject["VolumeSerialNumber"].ToString();

                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;

                DescrizioneErrore = string.Empty;
                return result;
            }
            catch (Exception excpErr)
            {
                DescrizioneErrore = "Si è verificata la seguente eccezione nella routine di ottenimento HardwareId: " + excpErr.ToString();
                return result;
            }
        }

        public long DriveSerialNumber(string Drive)
        {
            return 0;
        }

        /// <summary>
        /// Ritorna il numero di utenti acquistati con la licenza di un determinato modulo.
        /// </summary>
        /// <param name="nomeModulo"></param>
        /// <returns>Numero di utenti acquistati.</returns>
        public int GetNumUtentiAcquistatiModulo(string nomeModulo)
        {
            return GetNumUtentiAcquistatiModulo(nomeModulo, true);
        }
        /// <summary>
        /// Returns the user count of the first purchased module whose code equals nomeModulo,
        /// skipping entries with empty codes; 0 means not purchased. The license is read from the
        /// database only when infoLicenza is null.
        /// </summary>
        public int GetNumUtentiAcquistatiModulo(string nomeModulo, bool bChekBoundle)
        {
            int numUtenti = 0;

            if (infoLicenza == null)
                LeggiLicenzaDaDB();

            if (infoLicenza != null)
            {
                for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
                {
                    if (infoLicenza.ModuliAcquistati[i].CodModulo.Equals(string.Empty)) continue;

                    if (infoLicenza.ModuliAcquistati[i].CodModulo == nomeModulo)
                    {
                        numUtenti = infoLicenza.ModuliAcquistati[i].NumUtenti;
                        break;
                    }
                }
            }
            return numUtenti;
        }

        /// <summary>
        /// Returns the user count of the first purchased entry that matches either bundle code,
        /// each code counting only when its flag is set; 0 when none matches.
        /// </summary>
        private static int GetUtenti94_96(string nomeModulo94, string nomeModulo96, bool bModulo94, bool bModulo96)
        {
            for (int i = 0; i < infoLicenza.ModuliAcquistati.Count(); i++)
            {
                if (infoLicenza.ModuliAcquistati[i].CodModulo.Equals(string.Empty)) continue;

                if (bModulo94 && infoLicenza.ModuliAcquistati[i].CodModulo == nomeModulo94 || bModulo96 && infoLicenza.ModuliAcquistati[i].CodModulo == nomeModulo96)
                    return infoLicenza.ModuliAcquistati[i].NumUtenti;
            }
            return 0;
        }

        /// <summary>
        /// Passes through the count of web users held by DB.Utenti.
        /// </summary>
        public int GetNumUtentiAttiviModuloWeb()
        {
            return DB.Utenti.GetNumUtentiWeb();
        }

        /// <summary>
        /// Ritorna il numero di utenti attualmente abilitati per l'utilizzo di un determinato modulo.
        /// </summary>
        /// <param name="nomeModulo"></param>
        /// <returns>Numero di utenti attualmente abilitati.</returns>
        public int GetNumUtentiAttiviModulo(string nomeModulo)
        {
            // Counts activation rows for the module with id 1, one per activated machine; a null
            // collection counts as 0.
            int numUtenti = 0;

            DB.KEY_ModuliAttivati_Collection col = DB.KEY_ModuliAttivati.GetById_NomeModulo(1, nomeModulo);


            if (col != null)
            {
                numUtenti = col.Count;
            }

            return numUtenti;
        }

        /// <summary>
        /// Marks the check as done and negative, then removes the file so it is not read again;
        /// File.Delete does nothing when the file is already gone.
        /// </summary>
        private void setControllatoDisabilitato(string _path)
        {
            ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoDisabilitato;
            File.Delete(_path);
        }

        /// <summary>
        /// Reads bfckIni.ini from the application folder, decrypts it and parses the content as a
        /// date. If the date is today or tomorrow the global state becomes enabled, letting
        /// IsComputerAbilitatoModulo accept every module except the viewer without per-machine
        /// checks. Any other outcome marks it disabled and deletes the file. The result is cached
        /// in ClsFramework.gChkFileTmp, so the file is read only while the state is still
        /// chkNonControllato.
        /// </summary>
        private void ReadFileTmpChek()
        {
            try
            {
                string _path = Path.Combine(DB.ClsSecurityDB.PATH_APPLICAZIONE, "bfckIni.ini");

                if (!File.Exists(_path))
                {
                    ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoDisabilitato;
                    return;
                }


                string ClearText = File.ReadAllText(_path, UTF8Encoding.UTF8);


                string EncryptedText = "";
                string errore = "";
                // After a failed decrypt the file is deleted but the method goes on; the empty
                // text then fails TryParse and ends in the disabled state.
                if (!ClsEncryptionSecurity.DecryptData(ClearText, ref EncryptedText, ref errore))
                {
                    setControllatoDisabilitato(_path);
                }
                DateTime dt = default(DateTime);
                if (!DateTime.TryParse(EncryptedText, out dt))
                {
                    setControllatoDisabilitato(_path);
                    return;
                }

                // Only the date part counts: the parsed value must equal today's or tomorrow's
                // date at midnight, so a value carrying a time of day never matches.
                if (dt == DateTime.Now.Date || dt == DateTime.Now.Date.AddDays(1))
                {
                    ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoAbilitato;
                    return;
                }

                setControllatoDisabilitato(_path);
            }
            catch (Exception)
            {
                ClsFramework.gChkFileTmp = ClsFramework.chkFileTmp.chkControllatoDisabilitato;
            }
        }

        /// <summary>
        /// Controlla se un modulo è abilitato su un determinato computer.
        /// </summary>
        /// <param name="IdModulo"></param>
        /// <returns></returns>
        public bool IsComputerAbilitatoModulo(ClsStrutture.enumModuli IdModulo)
        {
            // The temporary-file shortcut is never used for the viewer module, so viewer checks
            // always go through the license and activation tables.
            if (IdModulo != ClsStrutture.enumModuli.VISUALIZZATORE)//escludiamo il webviewer
            {
                if (ClsFramework.gChkFileTmp == ClsFramework.chkFileTmp.chkNonControllato)
                    ReadFileTmpChek();
                if (ClsFramework.gChkFileTmp == ClsFramework.chkFileTmp.chkControllatoAbilitato)
                    return true;
            }

            // The module itself is checked first; the bundle fallbacks below run only when it is
            // not activated on this machine.
            bool isAbilitato = IsComputerAbilitatoModuloB(IdModulo);


            if (isAbilitato) return isAbilitato;

            // For PROTOCOLLO, presence on the license is enough, even without an activation of
            // this computer.
            if (IdModulo == ClsStrutture.enumModuli.PROTOCOLLO)
            {
                return IsModuloPresenteSuLic(ClsStrutture.enumModuli.PROTOCOLLO);
            }
            else
            if (IdModulo == ClsStrutture.enumModuli.BASE)
            {
                // BASE is also granted by either bundle, BF94 or BF96, activated on this machine.
                bool bIsComputerAbilitatoModuloB;
                bIsComputerAbilitatoModuloB = IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT);
                if (bIsComputerAbilitatoModuloB == true) return true;


                bIsComputerAbilitatoModuloB = IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT_SENZAFIRMADIGITALE);
                if (bIsComputerAbilitatoModuloB == true) return true;
            }
            else if (IdModulo == ClsStrutture.enumModuli.CONSERV)
            {
                if (IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT)) return true;
                return IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT_SENZAFIRMADIGITALE);

            }
            else if (IdModulo == ClsStrutture.enumModuli.BUSINESSEASY)
            {

                if (IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT)) return true;
                return IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT_SENZAFIRMADIGITALE);
            }
            else if (IdModulo == ClsStrutture.enumModuli.CONSERV_SOST)
            {
                // CONSERV_SOST accepts only the BF94 bundle, not BF96; if neither applies it falls
                // through to return false.
                if (IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT)) return true;
            }
            else if (IdModulo == ClsStrutture.enumModuli.SDK)
            {
                return IsComputerAbilitatoModuloB(ClsStrutture.enumModuli.CONSERV_FATTELETT);
            }

            return isAbilitato;
        }
        /// <summary>
        /// Per-machine check for one module: the id must be in the catalog, the license must load
        /// from the database and be in date, the module must be on the license, active users must
        /// not exceed purchased ones, and an activation row must exist for this module with this
        /// volume serial and machine name. Example: 5 purchased and 6 active fails with a blocking
        /// message; 0 purchased skips the count test.
        /// </summary>
        public bool IsComputerAbilitatoModuloB(ClsStrutture.enumModuli IdModulo)
        {
            const string NomeMetodo = "IsComputerAbilitatoModulo";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string moduloToFind = string.Empty;


                moduloToFind = GetNomeModuloFromId(IdModulo);
                if (moduloToFind.Equals(string.Empty))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, "Id Modulo non valido.", ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }

                // LeggiLicenzaDaDB returns at once when a control code is already loaded, so after
                // the first success this does not touch the database again.
                if (LeggiLicenzaDaDB() == false)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, "Errore lettura dati licenza DB.", ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }


                // The expiry test runs only when a date is present, so a license without a date is
                // never refused here for an older version number, although LeggiLicenzaDaDB still
                // applies that test when it first loads the license.
                if (!infoLicenza.DataScadenza.Equals(string.Empty))
                    if (IsLicenzaScaduta())
                    {
                        return false;
                    }
                if (IsModuloPresenteSuLic(IdModulo) == false)
                {
                    return false;
                }


                string nomeMacchina = GetNomeMacchina();
                string hardwareId = GetHardwareId();

                int numUtentiAcquistati = GetNumUtentiAcquistatiModulo(moduloToFind);
                int numUtentiAttivi = GetNumUtentiAttiviModulo(moduloToFind);

                if (numUtentiAcquistati < numUtentiAttivi && numUtentiAcquistati > 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_MODULO_NUMEROUTENTEECCEDENTEMAX, ClsStrutture.enumTipoErrore.BLOCCANTE, moduloToFind);
                    return false;
                }

                DB.KEY_ModuliAttivati_Collection col = DB.KEY_ModuliAttivati.GetBy_NomeModulo_IdMacchina_NomeMacchina(1, moduloToFind, hardwareId, nomeMacchina);

                // Any non-null collection counts as an activation of this machine; the
                // collection's size is not checked.
                if (col is null)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }

        /// <summary>
        /// Controlla se in corso la data di scadenza.
        /// </summary>
        /// <returns></returns>
        public bool IsLicenzaScaduta()
        {
            // Treats the license as expired when its major version is lower than the running
            // program's, or when its DD/MM/YYYY date is before today. Example: program "6.1" and
            // license "5.3" give 600 against 500, so it is expired; "6.0" is valid for "6.9". Any
            // parse error also counts as expired and the reason is stored in DescrizioneErrore.
            bool isScaduto = false;
            try
            {
                DescrizioneErrore = string.Empty;
                string versioneProgrammaAttiva = ClsFramework.Versione_StringConPunto();
                string[] arraySplit = versioneProgrammaAttiva.Split('.');
                // Only the part before the first dot counts; multiplying both sides by 100 keeps
                // the comparison the same as comparing the major numbers.
                int AnniPAtt = Convert.ToInt32(arraySplit[0].Trim()) * 100;

                arraySplit = infoLicenza.VersioneProgramma.Split('.');
                int AnniPLic = Convert.ToInt32(arraySplit[0].Trim()) * 100;

                if (AnniPLic < AnniPAtt)
                {
                    DescrizioneErrore = "La licenza appartiene alla versione " + infoLicenza.VersioneProgramma + " di " + ClsFramework.gtitoloProgramma + ". Non è valida per la versione " + versioneProgrammaAttiva + " di " + ClsFramework.gtitoloProgramma + " installata su questa macchina.";
                    isScaduto = true;
                }


                if (!infoLicenza.DataScadenza.Equals(string.Empty))
                {

                    arraySplit = infoLicenza.DataScadenza.Split('/');
                    // The date must have exactly three parts split on '/'; any other form counts
                    // as expired with a format message.
                    if (arraySplit.Length != 3)
                    {
                        DescrizioneErrore = "Formato della data di scadenza non valido (richiesto: GG/MM/AAAA).";
                        isScaduto = true;
                        return isScaduto;
                    }
                    int giorno = Convert.ToInt32(arraySplit[0]);
                    int mese = Convert.ToInt32(arraySplit[1]);
                    int anno = Convert.ToInt32(arraySplit[2]);

                    // A year below 1000 gets 2000 added, so a year written as 7 becomes 2007.
                    if (anno < 1000)
                    {
                        anno = 2000 + anno;
                    }

                    // Rebuilds the date as yyyy-MM-dd with zero-padded month and day, for example
                    // month 3 and day 9 give "-03-09", so Convert.ToDateTime reads it the same way
                    // whatever the culture.
                    string dataLicenza = anno + "-";
                    if (mese < 10)
                        dataLicenza = dataLicenza + "0";
                    dataLicenza = dataLicenza + mese + "-";
                    if (giorno < 10)
                        dataLicenza = dataLicenza + "0";
                    dataLicenza = dataLicenza + giorno;

                    giorno = DateTime.Now.Day;
                    mese = DateTime.Now.Month;
                    anno = DateTime.Now.Year;

                    if (anno < 1000)
                    {
                        anno = 2000 + anno;
                    }

                    string dataSistema = anno + "-";
                    if (mese < 10)
                        dataSistema = dataSistema + "0";
                    dataSistema = dataSistema + mese + "-";
                    if (giorno < 10)
                        dataSistema = dataSistema + "0";
                    dataSistema = dataSistema + giorno;



                    // Strict less-than on dates without time, so the license stays valid through
                    // its whole expiry day and fails from the next day.
                    if (Convert.ToDateTime(dataLicenza) < Convert.ToDateTime(dataSistema))
                    {
                        DescrizioneErrore = "La licenza è scaduta il " + infoLicenza.DataScadenza;
                        isScaduto = true;
                    }

                }
                return isScaduto;
            }
            catch (Exception aerr)
            {
                isScaduto = true;
                DescrizioneErrore = aerr.ToString();
            }
            return isScaduto;
        }


        /// <summary>
        /// Replaces the stored license with the one in infoLicenza in one transaction: widens
        /// CODICECONTROLLO to 64 characters when shorter, deletes the first stored license row and
        /// all purchased-module rows, then inserts the new license and each module with Id 1. If
        /// any command fails, ExecuteTransaction raises and a blocking message is shown.
        /// ModuliAcquistati must not be null when this runs.
        /// </summary>
        public bool ScriviLicenzaSuDB()
        {

            const string NomeMetodo = "ScriviLicenzaSuDB";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                TnetSqlCommandCollection listaQueryScrittura = new TnetSqlCommandCollection();

                #region Scrittura codice controllo
                // The column width test reads the system catalog views, so it runs before the
                // inserts in the same batch and the longer control code fits when the insert runs.
                string sSQLScript = " IF (SELECT  top 1 CAST(  syscolumns.length As int) FROM  sysobjects JOIN syscolumns \tON sysobjects.id = syscolumns.id   JOIN systypes   ON syscolumns.xtype = systypes.xtype     WHERE sysobjects.name='KEY_DATILICENZA'  and \t syscolumns.name='CODICECONTROLLO' ) < 64 ALTER TABLE [dbo].[KEY_DATILICENZA] ALTER COLUMN [CODICECONTROLLO] [varchar] (64)   NOT NULL";
                listaQueryScrittura.AddCommand(sSQLScript);


                DB.KEY_DatiLicenza_Collection laCol = DB.KEY_DatiLicenza.GetAllCollection();
                if (laCol != null && laCol.Count > 0)
                {
                    listaQueryScrittura.AddCommand(laCol[0].GetDeleteCommand());

                }

                DB.KEY_ModuliAcquistati_Collection colMod = DB.KEY_ModuliAcquistati.GetAllCollection();
                foreach (var lcol in colMod)
                {
                    listaQueryScrittura.AddCommand(lcol.GetDeleteCommand());
                }


                DB.KEY_DatiLicenza datiLic = new DB.KEY_DatiLicenza();
                datiLic.CodiceControllo = infoLicenza.CodiceControllo;
                datiLic.ComuneCliente = infoLicenza.ComuneCliente;
                datiLic.ComuneRivenditore = infoLicenza.ComuneRivenditore;

                datiLic.DataScadenza = infoLicenza.DataScadenza;
                datiLic.PartIvaCliente = infoLicenza.PivaCliente;
                datiLic.PartIvaRivenditore = infoLicenza.PivaRivenditore;
                datiLic.ProvCliente = infoLicenza.ProvCliente;
                datiLic.ProvRivenditore = infoLicenza.ProvRivenditore;
                datiLic.RagSocCliente = infoLicenza.RagSocCliente;
                datiLic.RagSocRivenditore = infoLicenza.RagSocRivenditore;
                datiLic.VersioneProgramma = infoLicenza.VersioneProgramma;
                datiLic.Id = 1;
                datiLic.Codice = infoLicenza.Codice;
                listaQueryScrittura.AddCommand(datiLic.GetInsertCommand());

                foreach (ClsDatiModulo moduloAcquistato in infoLicenza.ModuliAcquistati)
                {
                    DB.KEY_ModuliAcquistati modAcquistato = new DB.KEY_ModuliAcquistati();
                    modAcquistato.NomeModulo = moduloAcquistato.CodModulo;
                    modAcquistato.UtentiAcquistati = moduloAcquistato.NumUtenti;
                    modAcquistato.Id = 1;
                    listaQueryScrittura.AddCommand(modAcquistato.GetInsertCommand());

                }
                #endregion

                TnetSql.ExecuteTransaction(listaQueryScrittura);
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, "Errore nell'inserimento della licenza. Verificare aggiornamento db." + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }

        /// <summary>
        /// Carica la licenza dal database e ne imposta i dati nella classe ClsDatiLicenza.
        /// </summary>
        /// <returns>Se ha successo ritorna true, altrimenti false.</returns>
        public bool LeggiLicenzaDaDB()
        {
            return LeggiLicenzaDaDB(true);
        }
        /// <summary>
        /// Loads the license into infoLicenza once per process: when a control code is already
        /// present it returns true without reading the database or checking validity again.
        /// Otherwise it copies the first KEY_DatiLicenza row and every KEY_ModuliAcquistati row,
        /// then recomputes the control code and checks the expiry. bViewMessagge only controls
        /// whether failures are shown; the return value is the same.
        /// </summary>
        public bool LeggiLicenzaDaDB(bool bViewMessagge)
        {
            const string NomeMetodo = "LeggiLicenzaDaDB";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (infoLicenza.CodiceControllo != "")
                    return true;

                DB.KEY_DatiLicenza_Collection col = DB.KEY_DatiLicenza.GetAllCollection();
                if (col != null && col.Count > 0)
                {
                    infoLicenza.CodiceControllo = col[0].CodiceControllo;
                    infoLicenza.ComuneCliente = col[0].ComuneCliente;
                    infoLicenza.ComuneRivenditore = col[0].ComuneRivenditore;
                    infoLicenza.DataScadenza = col[0].DataScadenza;
                    infoLicenza.PivaCliente = col[0].PartIvaCliente;
                    infoLicenza.PivaRivenditore = col[0].PartIvaRivenditore;
                    infoLicenza.ProvCliente = col[0].ProvCliente;
                    infoLicenza.ProvRivenditore = col[0].ProvRivenditore;
                    infoLicenza.RagSocCliente = col[0].RagSocCliente;
                    infoLicenza.RagSocRivenditore = col[0].RagSocRivenditore;
                    infoLicenza.VersioneProgramma = col[0].VersioneProgramma;
                    infoLicenza.Codice = col[0].Codice;
                }
                else
                {
                    // With no license row, infoLicenza is left as it was, so its control code
                    // stays empty and the next call will try the database again.
                    if (bViewMessagge) GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_ERRORELETTURA_DATIGENERALILICENZA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }

                DB.KEY_ModuliAcquistati_Collection col2 = DB.KEY_ModuliAcquistati.GetAllCollection();
                if (col2 != null)
                {
                    infoLicenza.ModuliAcquistati = new List<ClsDatiModulo>();
                    foreach (DB.KEY_ModuliAcquistati modAcquistato in col2)
                    {
                        ClsDatiModulo mod = new ClsDatiModulo();
                        mod.CodModulo = modAcquistato.NomeModulo;
                        mod.NumUtenti = Convert.ToInt32(modAcquistato.UtentiAcquistati);
                        infoLicenza.ModuliAcquistati.Add(mod);
                    }
                }
                else
                {
                    if (bViewMessagge) GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_ERRORELETTURA_MODULIACQUISTATILICENZA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    infoLicenza = ResetDatiLicenza();
                    return false;
                }


                // On a control code mismatch the loaded data stays in infoLicenza with its stored
                // code, so the next call returns true through the early check at the top.
                if (!IsLicenzaValida())
                {
                    if (bViewMessagge) GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_LICENZANONVALIDA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }

                if (IsLicenzaScaduta())
                {
                    if (bViewMessagge)
                    {
                        // A license flagged as expired with no date must have failed the version
                        // test, so it is reported as not valid rather than expired.
                        if (string.IsNullOrEmpty(infoLicenza.DataScadenza))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_LICENZANONVALIDA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            return false;
                        }
                        else
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_LICENZASCADUTA, ClsStrutture.enumTipoErrore.BLOCCANTE, infoLicenza.DataScadenza);
                        }
                    }
                    return false;
                }
                else
                {

                    return true;
                }
            }
            catch (Exception)
            {
                // Any exception drops the partly loaded data, so later calls start again from an
                // empty license.
                infoLicenza = ResetDatiLicenza();
                return false;
            }

        }

        /// <summary>
        /// Controlla se la licenza attualmente caricata in properties::infoLicenza è valida.
        /// </summary>
        /// <returns></returns>
        public bool IsLicenzaValida()
        {
            // Valid when the code recomputed from the current fields equals the stored
            // CodiceControllo exactly; a change to any field, to the module list or its counts, or
            // to the hash constants breaks the match.
            if (CalcolaCodiceControlloDaLic().Equals(infoLicenza.CodiceControllo))
                return true;
            return false;


        }
        /// <summary>
        /// Calcola il codice di controllo in funzione dei dati della licenza.
        /// </summary>
        /// <returns>stringa contenente il codice controllo</returns>
        private string CalcolaCodiceControlloDaLic()
        {
            string codiceControllo = string.Empty;
            const string NomeMetodo = "CalcolaCodiceControlloDaLic";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                codiceControllo = CreaStringaChiave();
                return MD5(codiceControllo).ToUpper();
            }
            catch (Exception excpErr)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, "Errore su CalcolaCodiceControlloDaLic: " + excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return string.Empty;
            }

        }

        /// <summary>
        /// Crea la stringa in chiaro contenente tutti i dati detti nella classe ClsDatiLicenza.
        /// </summary>
        /// <returns>stringa in chiaro contenente i dati</returns>
        private string CreaStringaChiave()
        {
            const string NomeMetodo = "CreaStringaChiave";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string stringaControllo;
                string moduliSerializzati = CreaListaModuliDaElenco();

                stringaControllo = C_Hash1 + infoLicenza.RagSocCliente.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.PivaCliente.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.ComuneCliente.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.ProvCliente.ToUpper() + C_Separatore;

                stringaControllo = stringaControllo + C_Hash2;

                stringaControllo = stringaControllo + infoLicenza.RagSocRivenditore.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.PivaRivenditore.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.ComuneRivenditore.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.ProvRivenditore.ToUpper() + C_Separatore;

                stringaControllo = stringaControllo + C_Hash3;

                stringaControllo = stringaControllo + infoLicenza.VersioneProgramma.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + moduliSerializzati.ToUpper() + C_Separatore;
                stringaControllo = stringaControllo + infoLicenza.DataScadenza.ToUpper() + C_Separatore;
                if (!string.IsNullOrEmpty(infoLicenza.Codice)) stringaControllo += infoLicenza.Codice.ToUpper();

                return stringaControllo;
            }
            catch (Exception excpErr)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return "";
            }
        }

        /// <summary>
        /// Serializes the purchased modules in sorted order as CODE(users) joined by '-'. Example:
        /// BF03 with 2 users and BF01 with 5 give "BF01(5)-BF03(2)-" and the trailing '-' is
        /// trimmed. Entries with an empty code are skipped; on an exception the partial text built
        /// so far is returned.
        /// </summary>
        private string CreaListaModuliDaElenco()
        {
            string testoRitorno = string.Empty;
            const string NomeMetodo = "CreaListaModuliDaElenco";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string nomeModulo;

                List<ClsDatiModulo> moduliOrdinati = new List<ClsDatiModulo>();
                moduliOrdinati = OrdinaListaModuli(infoLicenza.ModuliAcquistati);

                foreach (ClsDatiModulo modulo in moduliOrdinati)
                {
                    nomeModulo = modulo.CodModulo;

                    if (nomeModulo.Equals(string.Empty)) continue;

                    testoRitorno = testoRitorno + nomeModulo;
                    testoRitorno = testoRitorno + "(" + modulo.NumUtenti + ")";
                    testoRitorno = testoRitorno + C_SeparatoreModuli;
                }
                // TrimEnd removes every trailing '-', and with no modules the result is an empty
                // string.
                testoRitorno = testoRitorno.TrimEnd(C_SeparatoreModuli.ToCharArray());
            }
            catch (Exception excpErr)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, excpErr.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            return testoRitorno;
        }

        /// <summary>
        /// Parses the LIM value into a sorted module list. Example: "BF01(5)-BF03" gives BF01 with
        /// 5 users and BF03 with 0. A '(' at position 0 means the whole piece is taken as the code.
        /// An empty piece is skipped, so an empty string yields an empty list. Any code unknown to
        /// the catalog, or a count that is not a number, makes the method return null.
        /// </summary>
        private List<ClsDatiModulo> CreaListaModuliDaStringa(string testo)
        {
            const string NomeMetodo = "CaricaListaModuliDaStringa";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            List<ClsDatiModulo> l = new List<ClsDatiModulo>();
            try
            {
                string[] s = testo.Split(C_SeparatoreModuli.ToCharArray());

                for (int i = 0; i < s.Length; i++)
                {
                    ClsDatiModulo mod = new ClsDatiModulo();

                    string sDatoParziale = s[i];
                    int IndexOfParentesizAp = sDatoParziale.IndexOf('(');
                    // The user count is read only when both brackets are present after the code;
                    // text after ')' is ignored.
                    if (IndexOfParentesizAp > 0)
                    {
                        mod.NumUtenti = 0;
                        mod.CodModulo = sDatoParziale.Substring(0, IndexOfParentesizAp);
                        sDatoParziale = sDatoParziale.Substring(IndexOfParentesizAp + 1);
                        IndexOfParentesizAp = sDatoParziale.IndexOf(')');
                        if (IndexOfParentesizAp > 0)
                        {
                            sDatoParziale = sDatoParziale.Substring(0, IndexOfParentesizAp);
                            mod.NumUtenti = Convert.ToInt32(sDatoParziale);
                        }
                    }
                    else
                    {
                        mod.NumUtenti = 0;
                        mod.CodModulo = sDatoParziale;
                    }


                    if (!string.IsNullOrEmpty(mod.CodModulo))
                    {
                        if (GetIdFromNomeModulo(mod.CodModulo) == ClsStrutture.enumModuli.NONDEFINITA)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_CODMODULOLICENZA_ERRATO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            return null;
                        }
                        l.Add(mod);
                    }
                }

                l = OrdinaListaModuli(l);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;
            }

            return l;
        }


        /// <summary>
        /// Selection sort by code: the smallest remaining code under the default string comparer is
        /// moved from the input to a new list until the input is empty, and the sorted items are
        /// then added back to the input. The caller's list therefore ends sorted too, and the
        /// returned list is a separate list of the same objects. Duplicate codes are all kept,
        /// since each pass removes one instance.
        /// </summary>
        private List<ClsDatiModulo> OrdinaListaModuli(List<ClsDatiModulo> ListaModuli)
        {
            const string NomeMetodo = "OrdinaListaModuli";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                List<ClsDatiModulo> LinsertRet = new List<ClsDatiModulo>();
                if (ListaModuli != null)
                {
                    while (ListaModuli.Count != 0)
                    {
                        string minCodModulo = ListaModuli.Min(c => c.CodModulo);
                        ClsDatiModulo f = ListaModuli.Find(c => c.CodModulo == minCodModulo);
                        LinsertRet.Add(f);
                        ListaModuli.Remove(f);
                    }
                }

                // A null input reaches this loop and ends in the catch, so the method returns
                // null.
                foreach (ClsDatiModulo modOrd in LinsertRet)
                {
                    ListaModuli.Add(modOrd);
                }

                return LinsertRet;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return null;

            }
        }
        //==========================================================
        //Encoding an string
        public string MD5(string sMessage)
        {
            const string NomeMetodo = "MD5";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            string result = string.Empty;

            try
            {
                System.Security.Cryptography.MD5CryptoServiceProvider x = new System.Security.Cryptography.MD5CryptoServiceProvider();

                byte[] bs = System.Text.Encoding.UTF8.GetBytes(sMessage);
                bs = x.ComputeHash(bs);

                for (int i = 0; i < bs.Length; i++)
                {
                    result = result + bs[i].ToString();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            return result;
        }

        #region CaricaDatiDaFile

        /// <summary>
        /// Carica la licenza attualmente contenuta nel file e ne imposta i dati nella classe ClsDatiLicenza.
        /// </summary>
        /// <returns>Se ha successo ritorna true, altrimenti false.</returns>
        public bool LeggiLicenzaDaFile(string path)
        {
            const string NomeMetodo = "LeggiLicenzaDaFile";
            string sChiamante = GetChiamante(NomeClasse, NomeMetodo);
            string lcRiga;
            string lcDato;
            string lcValore;
            string[] dato;
            string Moduli = string.Empty;


            try
            {
                StreamReader leggiFile = new StreamReader(path);
                while ((lcRiga = leggiFile.ReadLine()) != null)
                {

                    lcRiga = lcRiga.Trim();
                    dato = lcRiga.Split(':');
                    lcDato = dato[0].ToUpper();


                    if (dato.Length > 1)
                        lcValore = dato[1];
                    else
                        lcValore = "";

                    switch (lcDato)
                    {
                        case "RSC":
                            infoLicenza.RagSocCliente = lcValore;
                            break;
                        case "PIC":
                            infoLicenza.PivaCliente = lcValore;
                            break;
                        case "COC":
                            infoLicenza.ComuneCliente = lcValore;
                            break;
                        case "PRC":
                            infoLicenza.ProvCliente = lcValore;
                            break;
                        case "RSR":
                            infoLicenza.RagSocRivenditore = lcValore;
                            break;
                        case "PIR":
                            infoLicenza.PivaRivenditore = lcValore;
                            break;
                        case "COR":
                            infoLicenza.ComuneRivenditore = lcValore;
                            break;
                        case "PRR":
                            infoLicenza.ProvRivenditore = lcValore;
                            break;
                        case "VEP":
                            infoLicenza.VersioneProgramma = lcValore;
                            break;
                        case "LIM":
                            // LIM and CHECK values are upper-cased, matching the upper case used
                            // when the control code is computed; the other values keep their case,
                            // and CreaStringaChiave upper-cases them later.
                            Moduli = lcValore.ToUpper();
                            break;
                        case "DAS":
                            infoLicenza.DataScadenza = lcValore;
                            break;
                        case "CHECK":
                            infoLicenza.CodiceControllo = lcValore.ToUpper();
                            break;
                        case "KEYCLI":
                            infoLicenza.Codice = lcValore;
                            break;
                    }

                }
                leggiFile.Close();

                infoLicenza.ModuliAcquistati = CreaListaModuliDaStringa(Moduli);

                // A null list means CreaListaModuliDaStringa already reported an unknown module
                // code or a parse error, so no further message is added.
                if (infoLicenza.ModuliAcquistati == null)
                {
                    return false;
                }

                if (!IsLicenzaValida())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_LICENZANONVALIDA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return false;
                }

                if (IsLicenzaScaduta())
                {
                    return false;
                }

                var kls = DB.KEY_DatiLicenza.GetAllCollection();

                // The client code check applies only when a stored code exists and is not blank,
                // so the first license loaded into an empty database is accepted with any client
                // code.
                if (kls != null && kls.Count > 0 && kls[0].Codice != null)
                {
                    if (kls[0].Codice.Trim() != string.Empty && kls[0].Codice.Trim().ToLower() != infoLicenza.Codice.Trim().ToLower())
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, clsErrori.enumTipoErrore.FRAMEWORK_CODICELICENZA_ERRATO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                        return false;
                    }
                }


                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, sChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }
        #endregion


        #region "Routine di compatibilità per i service packs"

        /// <summary>
        /// Runs AggiornaCampi on DB.HH_Fix inside a using block so it is disposed whatever the
        /// outcome. A false result passes on the error text set by AggiornaCampi; an exception puts
        /// its full text in err. Either way the caller gets false, and err is null only on success.
        /// </summary>
        public static bool AggiornaDatabaseFix(out string err)
        {
            err = null;
            try
            {
                using (DB.HH_Fix l_fix = new DB.HH_Fix())
                {
                    if (!l_fix.AggiornaCampi(out err))
                    {
                        return false;
                    }
                }


                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }
        #endregion
    }
}
