/*
 * Maps user records between DB.Utenti rows and this in-memory model, and adds user-management
 * operations on top of that mapping. These include loading one or all users, saving one user,
 * replacing the whole user table in one transaction, importing directory accounts with random
 * temporary passwords, checking the current login's group membership, and finding duplicate logins
 * in a list. Flags stored as "S"/"N" strings become booleans on read and are converted back on
 * write. Passwords go through ClsEncryptionSecurity.EncryptDataOne before being stored. Most read
 * methods leave Password null and show a mask, so saving such an object unchanged keeps the stored
 * password. Errors are mostly reported through ClsGestioneMessaggi and returned as false or null
 * rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.Text;
using GestoreMessaggi;
using Utility;
using GestoreFiles;

namespace GestoreFramework
{
    /// <summary>
    /// Inherits Cls_Base, which supplies senderPerGestore, the sender that instance methods pass to
    /// their error reports; static methods use senderStatico instead.
    /// </summary>
    public class ClsUtenti : Cls_Base
    {
        /// <summary>
        /// Passed with each method name to Cls_Base.GetChiamante to build the caller label that
        /// goes into error reports.
        /// </summary>
        private const string NomeClasse = "ClsUtenti";

        /// <summary>
        /// Static sender shared by every instance and every static method here, used as the source
        /// of the messages raised by the static operations; callers set it before invoking them.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Primary key of the user row; every GetByPk lookup and every insert or update is keyed on
        /// this value.
        /// </summary>
        private string login;
        /// <summary>
        /// Holds clear text on the way in: SetUtente and SetUtenti encrypt it before storing. Null
        /// tells both save paths to keep the password already in the row.
        /// </summary>
        private string password;
        private string cartellaSorgente;
        private string cartellaScollegati;
        private string cartellaReindicizzati;
        private string cartellaModificati;
        private bool attivoWeb;
        private string barcode_CartellaBase;
        private string barcode_CartellaInputSpezzamento;
        private string barcode_CartellaInputArchDiretta;
        /// <summary>
        /// Display-only mask. The read methods set it to ten asterisks, and neither save path
        /// writes it to the row.
        /// </summary>
        private string passwordVista;
        private string note;
        private string email;
        private string _cartellaEstratti;
        private string _utenteWindowOutlookAddin;
        private string _idDittaOutlookAddin;

        /// <summary>
        /// Copied to and from the row as is; SetUtente sets it to 2 whenever the stored password
        /// actually changes.
        /// </summary>
        private int? _Converita;
        private DateTime? _DataModificaPassword;
        private DateTime? _DataUltimoLogin;
        private Boolean _Disattivo;
        private Boolean _ObbligoCambioPwd;

        /// <summary>
        /// Alphabet for temporary passwords in ImportUtentiDaActiveDirectory: 26 uppercase letters,
        /// so each random value is reduced modulo 26.
        /// </summary>
        private const string _chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ";
        /// <summary>
        /// One cryptographic generator shared by all imports, created once when the class is first
        /// used.
        /// </summary>
        private static readonly System.Security.Cryptography.RandomNumberGenerator _rng = System.Security.Cryptography.RandomNumberGenerator.Create();


        public ClsUtenti()
            : base()
        { }

        public ClsUtenti(object sender)
            : base(sender)
        { }

        /// <summary>
        /// Never carries the real password; it is only the text shown in place of it.
        /// </summary>
        public string PasswordVista
        {
            get { return passwordVista; }
            set { passwordVista = value; }
        }

        public string Login
        {
            get { return login; }
            set { login = value; }
        }

        /// <summary>
        /// After GetUtente, GetUtenteCorrente and the list readers this is null, unless GetUtenti
        /// was called with bValorizzaPwd true. In that case it holds the value as stored in the
        /// row, not clear text.
        /// </summary>
        public string Password
        {
            get { return password; }
            set { password = value; }
        }

        public string CartellaSorgente
        {
            get { return cartellaSorgente; }
            set { cartellaSorgente = value; }
        }

        public string CartellaScollegati
        {
            get { return cartellaScollegati; }
            set { cartellaScollegati = value; }
        }

        public string CartellaReindicizzati
        {
            get { return cartellaReindicizzati; }
            set { cartellaReindicizzati = value; }
        }

        public string CartellaModificati
        {
            get { return cartellaModificati; }
            set { cartellaModificati = value; }
        }

        /// <summary>
        /// Stored in the row as "S" for true and "N" otherwise; when read back, anything other than
        /// "S", including null, becomes false.
        /// </summary>
        public bool AttivoWeb
        {
            get { return attivoWeb; }
            set { attivoWeb = value; }
        }

        public string Barcode_CartellaBase
        {
            get { return barcode_CartellaBase; }
            set { barcode_CartellaBase = value; }
        }

        public string Barcode_CartellaInputSpezzamento
        {
            get { return barcode_CartellaInputSpezzamento; }
            set { barcode_CartellaInputSpezzamento = value; }
        }

        public string Barcode_CartellaInputArchDiretta
        {
            get { return barcode_CartellaInputArchDiretta; }
            set { barcode_CartellaInputArchDiretta = value; }
        }

        public string CartellaEstratti
        {
            get { return _cartellaEstratti; }
            set { _cartellaEstratti = value; }
        }

        public string UtenteWindowOutlookAddin
        {
            get { return _utenteWindowOutlookAddin; }
            set { _utenteWindowOutlookAddin = value; }
        }

        public string idDittaOutlookAddin
        {
            get { return _idDittaOutlookAddin; }
            set { _idDittaOutlookAddin = value; }
        }

        public string Note
        {
            get { return note; }
            set { note = value; }
        }

        public string Email
        {
            get { return email; }
            set { email = value; }
        }

        /// <summary>
        /// Read and written unchanged by every mapping; only SetUtente assigns a value of its own.
        /// </summary>
        public int? Converita
        {
            get { return _Converita; }
            set { _Converita = value; }
        }

        /// <summary>
        /// SetUtente stamps DateTime.Now on the row only when the new encrypted password differs
        /// from the stored one. SetUtenti copies the caller's value as given.
        /// </summary>
        public DateTime? DataModificaPassword
        {
            get { return _DataModificaPassword; }
            set { _DataModificaPassword = value; }
        }

        /// <summary>
        /// Only copied between row and object here; no method in this class sets it from the clock.
        /// </summary>
        public DateTime? DataUltimoLogin
        {
            get { return _DataUltimoLogin; }
            set { _DataUltimoLogin = value; }
        }

        /// <summary>
        /// Written to the row as "S"/"N" by SetUtenti only. SetUtente does not assign it, so an
        /// existing row keeps its stored value on that path.
        /// </summary>
        public Boolean Disattivo
        {
            get { return _Disattivo; }
            set { _Disattivo = value; }
        }

        /// <summary>
        /// Written as "S"/"N" by both save paths; accounts created by ImportUtentiDaActiveDirectory
        /// always get "N".
        /// </summary>
        public Boolean ObbligoCambioPwd
        {
            get { return _ObbligoCambioPwd; }
            set { _ObbligoCambioPwd = value; }
        }

        /// <summary>
        /// Returns true when the current login (ClsFramework.Login) belongs to the group named by
        /// the CodGruppoProtocollo parameter. An empty or missing parameter means no one is
        /// enabled.
        /// </summary>
        public static bool IsUtenteAbilitatoProtocollo()
        {
            ClsParametri par = ClsParametri.GetRecordParametri();
            // Checked first so that no group query runs when the feature is not configured.
            if (string.IsNullOrEmpty(par.CodGruppoProtocollo))
                return false;

            // Loads all group associations of the current login; the configured group is matched
            // in memory just below with an exact, case-sensitive code comparison.
            List<DB.Gruppi_AssociazioneUtenti> lstGruppo = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);

            lstGruppo = lstGruppo.FindAll(x => x.CodGruppo == par.CodGruppoProtocollo);
            if (lstGruppo == null || lstGruppo.Count == 0)
                return false;
            else
                return true;
        }

        /// <summary>
        /// Creates a DB.Utenti row for each login in elencoUtenti that does not exist yet, copying
        /// folder and add-in settings from the master user and giving it a random encrypted
        /// password. Each new user can also be linked to gruppo. Returns false with Errore set when
        /// encryption or any database call fails; rows inserted before the failure remain, because
        /// each insert runs on its own.
        /// </summary>
        public static bool ImportUtentiDaActiveDirectory(List<string> elencoUtenti, string utenteMaster, string gruppo, out string Errore)
        {
            Errore = "";
            try
            {
                // A null list or null master login is not an error: nothing is imported and the
                // method still returns true.
                if (elencoUtenti != null && utenteMaster != null)
                {
                    // If the master login has no row, the import is likewise skipped silently and
                    // true is returned.
                    DB.Utenti utenteMa = DB.Utenti.GetByPk(utenteMaster);
                    if (utenteMa != null)
                    {
                        // Changes only the loaded master object, which is never saved here.
                        // Because AttivoWeb is copied from it below, every imported user is
                        // created with AttivoWeb "N".
                        utenteMa.AttivoWeb = "N";
                        foreach (string utent in elencoUtenti)
                        {
                            // Logins that already have a row are skipped entirely: they are
                            // neither updated nor added to the group.
                            DB.Utenti u = DB.Utenti.GetByPk(utent);
                            if (u == null)
                            {
                                u = new DB.Utenti();
                                u.Login = utent;



                                //CREA UNA PASSWORD PROVVISORIA RANDOM PER QUESTO UTENTE
                                char[] chars = new char[20];
                                // Four fresh random bytes are drawn for each of the 20 characters.
                                byte[] randomBytes = new byte[4];
                                for (int i = 0; i < 20; i++)
                                {
                                    _rng.GetBytes(randomBytes);
                                    // The 4 bytes are read as an unsigned 32-bit value and reduced
                                    // modulo 26 to index the alphabet; for example, a value of 30
                                    // gives 30 % 26 = 4, which selects 'E'.
                                    chars[i] = _chars[(int)(BitConverter.ToUInt32(randomBytes, 0) % (uint)_chars.Length)];
                                }
                                string resultString = new String(chars);

                                string v_CriptataCSP = "";
                                string v_Errore = "";

                                // Only the encrypted form is stored; the clear-text temporary
                                // password is not returned or kept anywhere in this method.
                                if (ClsEncryptionSecurity.EncryptDataOne(resultString, ref v_CriptataCSP, ref v_Errore))

                                    u.Password = v_CriptataCSP;

                                else
                                {
                                    // Stops the whole import at the first encryption failure;
                                    // later logins in the list are not processed.
                                    Errore = v_Errore;
                                    return false;
                                }

                                // Settings are inherited from the master user, so a new account
                                // starts with the same folders, add-in identity, email and notes.
                                u.AttivoWeb = utenteMa.AttivoWeb;
                                u.Barcode_CartellaBase = utenteMa.Barcode_CartellaBase;
                                u.Barcode_CartellaInputArchDiretta = utenteMa.Barcode_CartellaInputArchDiretta;
                                u.Barcode_CartellaInputSpezzamento = utenteMa.Barcode_CartellaInputSpezzamento;
                                u.CartellaModificati = utenteMa.CartellaModificati;
                                u.CartellaReindicizzati = utenteMa.CartellaReindicizzati;
                                u.CartellaScollegati = utenteMa.CartellaScollegati;
                                u.CartellaSorgente = utenteMa.CartellaSorgente;
                                u.CartellaEstratti = utenteMa.CartellaEstratti;
                                u.UtenteWindowOutlookAddin = utenteMa.UtenteWindowOutlookAddin;
                                u.idDittaOutlookAddin = utenteMa.idDittaOutlookAddin;
                                u.email = utenteMa.email;
                                u.note = utenteMa.note;
                                u.modoriga = utenteMa.modoriga;
                                u.TitoloForm = utenteMa.TitoloForm;
                                u.ObbligoCambioPwd = "N";


                                // Inserted immediately, not batched, so the group link below can
                                // reference a row that already exists.
                                u.Insert();

                                //ASSOCIA L'UTENTE AL GRUPPO
                                if (!string.IsNullOrEmpty(gruppo))
                                {
                                    // Skipped when gruppo is null or empty; then the new users are
                                    // created without any group.
                                    DB.Gruppi_AssociazioneUtenti gr = new DB.Gruppi_AssociazioneUtenti();
                                    gr.CodGruppo = gruppo;
                                    gr.Utente = utent;
                                    gr.Insert();
                                }
                            }
                        }
                    }
                }
                // Reached also when nothing was imported, so true means "no error", not "users
                // were added".
                return true;
            }
            catch (Exception ex)
            {
                // Every exception, including database errors, is turned into a false result with
                // its message.
                Errore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The return value tells whether the check could be performed, and SuperUserWF tells
        /// whether the current login is in the CodGruppoSuperWF group. A missing group parameter
        /// returns false with an Italian message and SuperUserWF false; an existing parameter
        /// always returns true.
        /// </summary>
        public static bool IsSuperUtenteWorkFlow(out bool SuperUserWF, out string Errore)
        {
            try
            {
                Errore = "";
                SuperUserWF = false;
                ClsParametri par = ClsParametri.GetRecordParametri();

                // An unconfigured group is treated as an error, unlike
                // IsUtenteAbilitatoProtocollo, which simply answers false.
                if (string.IsNullOrEmpty(par.CodGruppoSuperWF))
                {
                    Errore = "Gruppo Super user Work Flow  non censito nei parametri.";
                    SuperUserWF = false;
                    return false;

                }
                List<DB.Gruppi_AssociazioneUtenti> lstGruppo = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);

                lstGruppo = lstGruppo.FindAll(x => x.CodGruppo == par.CodGruppoSuperWF);

                // Any association with the configured group code makes the current login a super
                // user.
                if (lstGruppo != null && lstGruppo.Count > 0)
                {
                    SuperUserWF = true;
                }

                return true;

            }
            catch (Exception)
            {
                // Exceptions are rethrown unchanged, so callers see database failures as
                // exceptions rather than as a false result.
                throw;
            }
        }

        /// <summary>
        /// Returns whether the current login may sign batches in the current company
        /// (ClsFramework.CodiceDitta). It first refuses when ClsSecurity reports module 0 as
        /// enabled for this computer, setting an Italian message in errore.
        /// </summary>
        public static bool IsUtenteAbilitatoFirmaLotti(out string errore)
        {
            const string NomeMetodo = "IsUtenteAbilitatoFirmaLotti";
            // The caller label is computed but not used later in this method.
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            errore = "";
            try
            {
                ClsSecurity sec = new ClsSecurity((object)null);
                // When this test is true, the rights table is never consulted and the answer is
                // false.
                if (sec.IsComputerAbilitatoModulo(0))
                {
                    errore = "Funzione non abilitata in visualizzazione.";
                    return false;
                }
                else
                {
                    // The outcome comes entirely from DB.DirittiGruppiDitta.GetConservazioneSost
                    // for this login and company.
                    return DB.DirittiGruppiDitta.GetConservazioneSost(ClsFramework.Login, ClsFramework.CodiceDitta);
                }
            }
            catch (Exception e)
            {
                errore = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Replaces the user table with the contents of lst in one transaction. Every non-ADMIN row
        /// is deleted and every non-ADMIN entry re-inserted, while the ADMIN row is updated in
        /// place. Returns false, with a message raised through senderStatico, on encryption
        /// failure, on exceptions, or when the enabled-user count exceeds the limit; in those cases
        /// no queued command runs.
        /// </summary>
        public static bool SetUtenti(List<ClsUtenti> lst)
        {
            const string NomeMetodo = "SetUtenti";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            bool ok = true;
            try
            {
                new ClsSecurity(senderStatico);

                int cntAbil = 0;
                int cntUserAbilitati = 0;

                //PRIMA DI FARE L'INERT, FARE UNA DELETE IN MODO DA CANCELLARE GLI UTENTI

                DB.Utenti_Collection u = DB.Utenti.GetAllCollection();
                // Collects all delete, insert and update commands so that they run together at the
                // end; nothing is written before ExecuteTransaction.
                TnetSqlCommandCollection tsc = new TnetSqlCommandCollection();
                if (u != null)
                {
                    // Deletes are queued before any insert, which matters because the same login
                    // is deleted and then re-inserted within the same transaction.
                    foreach (DB.Utenti utente in u)
                    {
                        // The comparison with "ADMIN" is exact and case-sensitive, both here and
                        // in the loop below.
                        if (!utente.Login.Equals("ADMIN"))
                            tsc.AddCommand(utente.GetDeleteCommand());
                    }
                }

                foreach (ClsUtenti t in lst)
                {

                    // Counts enabled users across the whole list, ADMIN included, for the limit
                    // check after the loop.
                    if (t.AttivoWeb == true)
                        cntUserAbilitati++;
                    // Every other login gets a fresh insert built from the list entry, replacing
                    // the row deleted above.
                    if (!t.Login.Equals("ADMIN"))
                    {
                        DB.Utenti u1 = new DB.Utenti();
                        u1.AttivoWeb = t.AttivoWeb == true ? "S" : "N";
                        u1.Barcode_CartellaBase = t.Barcode_CartellaBase;
                        u1.Barcode_CartellaInputArchDiretta = t.Barcode_CartellaInputArchDiretta;
                        u1.Barcode_CartellaInputSpezzamento = t.Barcode_CartellaInputSpezzamento;
                        u1.CartellaModificati = t.CartellaModificati;
                        u1.CartellaReindicizzati = t.CartellaReindicizzati;
                        u1.CartellaScollegati = t.CartellaScollegati;
                        u1.CartellaSorgente = t.CartellaSorgente;
                        u1.CartellaEstratti = t.CartellaEstratti;
                        u1.Login = t.Login;
                        u1.UtenteWindowOutlookAddin = t.UtenteWindowOutlookAddin;
                        u1.idDittaOutlookAddin = t.idDittaOutlookAddin;
                        u1.email = t.email;
                        u1.note = t.note;


                        // Read before the transaction runs, so it still sees the current stored
                        // row, whose encrypted password is kept when the entry supplies none.
                        DB.Utenti uPrecedente = DB.Utenti.GetByPk(u1.Login);

                        if (uPrecedente != null)
                            u1.Password = uPrecedente.Password;

                        //BISOGNA FARE LA CIFRATURA DELLA PASSWORD
                        if (t.Password != null || uPrecedente == null)
                        {
                            // Encryption happens when the entry has a new password or the login is
                            // new. A new login without a password gets the encryption of an empty
                            // string, for example Password null with no existing row encrypts "".
                            String clearTextPassword = "";

                            if (t.password != null)
                                clearTextPassword = t.password;

                            string v_CriptataCSP = "";
                            string v_Errore = "";

                            // The stored value is always the encrypted text; the clear password
                            // from the entry is never written.
                            if (ClsEncryptionSecurity.EncryptDataOne(clearTextPassword, ref v_CriptataCSP, ref v_Errore))

                                u1.Password = v_CriptataCSP;

                            else
                            {
                                // Returning here skips ExecuteTransaction, so the deletes already
                                // queued are discarded along with everything else.
                                ok = false;
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, v_Errore, ClsStrutture.enumTipoErrore.Errore);
                                return ok;
                            }
                        }

                        // These values are copied as given by the caller, not recomputed;
                        // SetUtenti does not stamp dates or Converita as SetUtente does.
                        u1.Converita = t.Converita;
                        u1.DataModificaPassword = t.DataModificaPassword;
                        u1.DataUltimoLogin = t.DataUltimoLogin;
                        u1.Disattivo = t.Disattivo == true ? "S" : "N";
                        u1.ObbligoCambioPwd = t.ObbligoCambioPwd == true ? "S" : "N";

                        // Insert commands are queued in list order, after all the deletes.
                        tsc.AddCommand(u1.GetInsertCommand());

                     }
                    else
                    {
                        //23/09/2014 : migliorie su inserimento utente ADMIN

                        DB.Utenti u1 = DB.Utenti.GetByPk("ADMIN");
                        // ADMIN is loaded and updated in place instead of deleted and re-inserted;
                        // this path expects the ADMIN row to exist already.
                        u1.AttivoWeb = t.AttivoWeb == true ? "S" : "N";
                        u1.Barcode_CartellaBase = t.Barcode_CartellaBase;
                        u1.Barcode_CartellaInputArchDiretta = t.Barcode_CartellaInputArchDiretta;
                        u1.Barcode_CartellaInputSpezzamento = t.Barcode_CartellaInputSpezzamento;
                        u1.CartellaModificati = t.CartellaModificati;
                        u1.CartellaReindicizzati = t.CartellaReindicizzati;
                        u1.CartellaScollegati = t.CartellaScollegati;
                        u1.CartellaSorgente = t.CartellaSorgente;
                        u1.CartellaEstratti = t.CartellaEstratti;
                        u1.UtenteWindowOutlookAddin = t.UtenteWindowOutlookAddin;
                        u1.idDittaOutlookAddin = t.idDittaOutlookAddin;
                        u1.Converita = t.Converita;
                        u1.DataModificaPassword = t.DataModificaPassword;
                        u1.DataUltimoLogin = t.DataUltimoLogin;
                        u1.Disattivo = t.Disattivo == true ? "S" : "N";
                        u1.ObbligoCambioPwd = t.ObbligoCambioPwd == true ? "S" : "N";
                        u1.email = t.email;
                        u1.note = t.note;

                        u1.Login = t.Login;

                        // For ADMIN, a null Password keeps the stored one; there is no
                        // empty-password fallback as for new users.
                        if (t.Password != null)
                        {
                            string v_CriptataCSP = "";
                            string v_Errore = "";

                            if (ClsEncryptionSecurity.EncryptDataOne(t.Password, ref v_CriptataCSP, ref v_Errore))

                                u1.Password = v_CriptataCSP;

                            else
                            {
                                ok = false;
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, v_Errore, ClsStrutture.enumTipoErrore.Errore);
                                return ok;
                            }
                        }

                        // An update command is queued for ADMIN, so its row is never removed by
                        // this method.
                        tsc.AddCommand(u1.GetUpdateCommand());
                    }

                }

                // When more entries are enabled than cntAbil allows, an MA169 warning is raised
                // and the method returns false without executing the queued commands.
                if (cntUserAbilitati > cntAbil)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, clsErrori.enumTipoErrore.MA169, ClsStrutture.enumTipoErrore.Avviso);
                    ok = false;
                }
                else
                    TnetSql.ExecuteTransaction(tsc);

            }
            catch (Exception ex)
            {
                // Any exception also leaves the table untouched, since ExecuteTransaction is the
                // only write.
                ok = false;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return ok;
        }

        /// <summary>
        /// Saves this object as one user row, inserting it when the login has no row and updating
        /// it otherwise. When the encrypted password changes, it also stamps the change date, sets
        /// Converita to 2 and appends the new password to the ClsGDPR_ElencoPassword history after
        /// the save. Returns false on encryption failure or on any exception.
        /// </summary>
        public bool SetUtente()
        {
            const string NomeMetodo = "SetUtente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            bool ok = true;
            try
            {
                // Loading the existing row first means fields this method does not assign (such as
                // Disattivo and DataUltimoLogin) keep their stored values on update.
                DB.Utenti u1 = DB.Utenti.GetByPk(this.Login);

                TnetSqlCommandCollection tsc = new TnetSqlCommandCollection();

                if (u1 == null)
                {
                    u1 = new DB.Utenti();
                    // IsNew is set explicitly so the branch after the assignments picks Insert
                    // instead of Update.
                    u1.IsNew = true;
                }
                // Booleans become "S" or "N" in the row.
                u1.AttivoWeb = this.AttivoWeb == true ? "S" : "N";
                u1.Barcode_CartellaBase = this.Barcode_CartellaBase;
                u1.Barcode_CartellaInputArchDiretta = this.Barcode_CartellaInputArchDiretta;
                u1.Barcode_CartellaInputSpezzamento = this.Barcode_CartellaInputSpezzamento;
                u1.CartellaModificati = this.CartellaModificati;
                u1.CartellaReindicizzati = this.CartellaReindicizzati;
                u1.CartellaScollegati = this.CartellaScollegati;
                u1.CartellaSorgente = this.CartellaSorgente;
                u1.CartellaEstratti = CartellaEstratti;
                u1.Login = this.Login;
                u1.UtenteWindowOutlookAddin = this.UtenteWindowOutlookAddin;
                u1.idDittaOutlookAddin = this.idDittaOutlookAddin;
                u1.email = this.email;
                u1.note = this.note;
                u1.UtenteWindowOutlookAddin = this.UtenteWindowOutlookAddin;
                u1.idDittaOutlookAddin = this.idDittaOutlookAddin;
                u1.ObbligoCambioPwd = this.ObbligoCambioPwd == true ? "S" : "N";

                // Stays false when Password is null or encrypts to the stored value, so re-saving
                // with the same password adds no history entry and keeps the old change date.
                bool pwdUpdated = false;

                //BISOGNA FARE LA CIFRATURA DELLA PASSWORD
                if (this.Password != null)
                {
                    string v_CriptataCSP = "";
                    string v_Errore = "";

                    // A null Password skips this block completely, leaving the row's current
                    // password as it is.
                    if (ClsEncryptionSecurity.EncryptDataOne(this.Password, ref v_CriptataCSP, ref v_Errore))
                    {
                        // Compares encrypted values: for a new row the stored password starts
                        // unset, so any supplied password counts as a change.
                        if (u1.Password != v_CriptataCSP)
                        {
                            pwdUpdated = true;

                            u1.DataModificaPassword = DateTime.Now;
                            u1.Converita = 2;
                        }

                        // Assigned even when unchanged, which leaves the stored value the same.
                        u1.Password = v_CriptataCSP;

                    }
                    else
                    {
                        ok = false;
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, v_Errore, ClsStrutture.enumTipoErrore.Errore);
                        return ok;
                    }
                }


                // Insert or update runs immediately, not in a transaction, so the history insert
                // below is a separate write.
                if (u1.IsNew)
                    u1.Insert();
                else
                    u1.Update();

                //---------------------------
                //GESTIONE STORICO CPASSWORD
                //---------------------------
                if (pwdUpdated)
                {
                    // The history row is written only after the user row is saved, and it stores
                    // the encrypted value, not clear text.
                    string Errore = "";
                    ClsGDPR_ElencoPassword el = new ClsGDPR_ElencoPassword();
                    el.Login = u1.Login;
                    el.Password = u1.Password;
                    el.Insert(ref Errore);
                }


            }
            catch (Exception ex)
            {
                ok = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return ok;
        }

        /// <summary>
        /// Sets the barcode base and split-input folders for a user in up to two places. With
        /// bPerUtente it writes them on the user row; with bPerUtenteDitta it creates or updates
        /// two parameter values for that user and company. Both flags may be true, and with neither
        /// nothing is written; the result is true unless an exception occurs.
        /// </summary>
        public bool AssociaCartellePerBarcodeAUtente(string utenteInteressato, bool bPerUtente, bool bPerUtenteDitta, string ditta, string cartellaBase, string cartellaSpezzamento)
        {
            const string NomeMetodo = "AssociaCartellePerBarcodeAUtente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bPerUtente)
                {
                    DB.Utenti u = DB.Utenti.GetByPk(utenteInteressato);
                    // If the user has no row, u is null and this line throws; the catch reports it
                    // and returns false.
                    u.Barcode_CartellaBase = cartellaBase;
                    // The direct-archive input folder is cleared whenever the per-user folders are
                    // set.
                    u.Barcode_CartellaInputArchDiretta = "";
                    u.Barcode_CartellaInputSpezzamento = cartellaSpezzamento;
                    u.Update();
                }


                //BISOGNA FARE UPDATE o INSERT NELLA TABELLA ELENCOPARAMETRIVALORI
                if (bPerUtenteDitta)
                {
                    // Reused for both parameters, so each lookup below replaces the previous
                    // record.
                    ClsElencoParametriValori el = null;

                    // Used only to take the login for newly created parameter rows.
                    DB.Utenti u = DB.Utenti.GetByPk(utenteInteressato);

                    // Looks up the value for this company, user and the BarcodeCartellaBase
                    // parameter; a missing value is inserted, an existing one overwritten.
                    el = ClsElencoParametriValori.GetByUtenteDittaParametro(ditta,utenteInteressato, (int) ClsParametriPersonalizzazioni.Paramtri.BarcodeCartellaBase);
                    if (el == null)
                    {
                        el = new ClsElencoParametriValori();
                        el.Utente = u.Login;
                        el.Ditta = ditta;
                        el.IdParametro = (int)ClsParametriPersonalizzazioni.Paramtri.BarcodeCartellaBase;
                        el.ValoreParametro = cartellaBase;
                       
                        el.Insert();
                    }
                    else
                    {
                        el.ValoreParametro = cartellaBase;
                        el.Update();
                    }

                    // Same create-or-update step for the split-input folder parameter, independent
                    // of the base folder result.
                    el = ClsElencoParametriValori.GetByUtenteDittaParametro(ditta, utenteInteressato, (int)ClsParametriPersonalizzazioni.Paramtri.BarcodeCartellaInputSpezzamento);
                    if (el == null)
                    {
                        el = new ClsElencoParametriValori();
                        el.Utente = u.Login;
                        el.Ditta = ditta;
                        el.IdParametro = (int)ClsParametriPersonalizzazioni.Paramtri.BarcodeCartellaInputSpezzamento;
                        el.ValoreParametro = cartellaSpezzamento;
                        el.Insert();
                    }
                    else
                    {
                        el.ValoreParametro = cartellaSpezzamento;
                        el.Update();
                    }

                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }

        /// <summary>
        /// Fills this instance from the row for login and returns the instance through utente. The
        /// result is true even when the login does not exist; in that case the instance keeps
        /// whatever values it held before.
        /// </summary>
        public bool GetUtente(string login, out ClsUtenti utente)
        {
            const string NomeMetodo = "GetUtente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            bool ok = false;
            try
            {
                // Nothing is reset before the lookup, so a missing login leaves earlier data on
                // this object untouched.
                DB.Utenti u1 = DB.Utenti.GetByPk(login);
                if (u1 != null)
                {
                    AttivoWeb = u1.AttivoWeb == "S" ? true : false;
                    Barcode_CartellaBase = u1.Barcode_CartellaBase;
                    Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
                    Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
                    CartellaEstratti = u1.CartellaEstratti;
                    UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
                    email = u1.email;
                    note = u1.note;
                    idDittaOutlookAddin = u1.idDittaOutlookAddin;
                    CartellaModificati = u1.CartellaModificati;
                    CartellaReindicizzati = u1.CartellaReindicizzati;
                    CartellaScollegati = u1.CartellaScollegati;
                    CartellaSorgente = u1.CartellaSorgente;
                    Login = u1.Login;
                    // Password is cleared and only the mask is shown, so a later SetUtente call on
                    // this object keeps the stored password unless a new one is set.
                    Password = null;
                    PasswordVista = "**********";
                    Converita = u1.Converita;
                    DataModificaPassword = u1.DataModificaPassword;
                    DataUltimoLogin = u1.DataUltimoLogin;
                    Disattivo = u1.Disattivo == "S" ? true : false;
                    ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;
                }
                // Set after the lookup whether or not a row was found; false comes only from the
                // catch.
                ok = true;

            }
            catch (Exception ex)
            {
                ok = false;
                // The null assigned here is overwritten below, because utente is always set to
                // this instance before returning.
                utente = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }

            // The caller receives this instance itself, not a copy, so changes through utente
            // affect this object.
            utente = this;
            return ok;
        }

        /// <summary>
        /// Same mapping as GetUtente, keyed on the current login ClsFramework.Login, with no result
        /// value. Failures are only reported through the message handler.
        /// </summary>
        public void GetUtenteCorrente()
        {
            const string NomeMetodo = "GetUtente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A missing row leaves the instance unchanged, with no error raised.
                DB.Utenti u1 = DB.Utenti.GetByPk(ClsFramework.Login);
                if (u1 != null)
                {
                    AttivoWeb = u1.AttivoWeb == "S" ? true : false;
                    Barcode_CartellaBase = u1.Barcode_CartellaBase;
                    Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
                    Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
                    CartellaEstratti = u1.CartellaEstratti;
                    UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
                    email = u1.email;
                    note = u1.note;
                    idDittaOutlookAddin = u1.idDittaOutlookAddin;
                    CartellaModificati = u1.CartellaModificati;
                    CartellaReindicizzati = u1.CartellaReindicizzati;
                    CartellaScollegati = u1.CartellaScollegati;
                    CartellaSorgente = u1.CartellaSorgente;
                    Login = u1.Login;
                    Password = null;
                    PasswordVista = "**********";
                    Converita = u1.Converita;
                    DataModificaPassword = u1.DataModificaPassword;
                    DataUltimoLogin = u1.DataUltimoLogin;
                    Disattivo = u1.Disattivo == "S" ? true : false;
                    ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;
                }

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Resolves a management-side user to its linked DB.Utenti row through DB.BUS_Utenti and
        /// returns a new, filled object. Returns null when no link exists, when the linked login
        /// has no row, or on any exception, and reports nothing in any of these cases.
        /// </summary>
        public static ClsUtenti GetUtenteByUtenteBusiness(string par_UtenteBusiness)
        {
            const string NomeMetodo = "GetUtente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Searched by the management user name; the login of the user row is then taken
                // from UtenteBusiness on the link record.
                DB.BUS_Utenti UB = DB.BUS_Utenti.GetByUtenteGestionale(par_UtenteBusiness);
                if (UB == null)
                    return null;
                else
                {
                    DB.Utenti u1 = DB.Utenti.GetByPk(UB.UtenteBusiness);
                    if (u1 == null)
                        return null;
                    else
                    {
                        // Password is not assigned here, so it keeps the default null, and
                        // PasswordVista is not set, unlike in the other readers.
                        ClsUtenti utente = new ClsUtenti();
                        utente.AttivoWeb = u1.AttivoWeb == "S" ? true : false;
                        utente.Barcode_CartellaBase = u1.Barcode_CartellaBase;
                        utente.Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
                        utente.Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
                        utente.CartellaEstratti = u1.CartellaEstratti;
                        utente.CartellaModificati = u1.CartellaModificati;
                        utente.CartellaReindicizzati = u1.CartellaReindicizzati;
                        utente.CartellaScollegati = u1.CartellaScollegati;
                        utente.CartellaSorgente = u1.CartellaSorgente;
                        utente.Login = u1.Login;
                        utente.UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
                        utente.email = u1.email;
                        utente.note = u1.note;
                        utente.idDittaOutlookAddin = u1.idDittaOutlookAddin;
                        utente.Converita = u1.Converita;
                        utente.DataModificaPassword = u1.DataModificaPassword;
                        utente.DataUltimoLogin = u1.DataUltimoLogin;
                        utente.Disattivo = u1.Disattivo == "S" ? true : false;
                        utente.ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;
                        return utente;
                    }
                }

            }
            catch (Exception)
            {
                // Exceptions are swallowed, so a database failure looks the same to callers as a
                // user that was not found.
                return null;
            }
        }

        /// <summary>
        /// Returns the users that DB.Utenti.GetUtentiByGruppo selects for codGruppo, each mapped by
        /// GetObjByDb. Gives an empty list when there are none and null, after an error report, on
        /// exception.
        /// </summary>
        public static List<ClsUtenti> GetUtentiByGruppo(string codGruppo)
        {
            const string NomeMetodo = "GetUtenti";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
                try
                {
                    DB.Utenti_Collection u;
                    u = DB.Utenti.GetUtentiByGruppo(codGruppo);
                    if (u != null)
                    {
                        foreach (DB.Utenti u1 in u)
                        {
                            ClsUtenti clsUtente = GetObjByDb(u1);
                            lstUtenti.Add(clsUtente);
                        }
                    }
                    
                    return lstUtenti;
                }
                catch (Exception ex)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                    return null;
                }
        }

        /// <summary>
        /// Shared mapping from a row to a new object: "S" flags become true, any other value false,
        /// and Password is null with the masked PasswordVista.
        /// </summary>
        private static ClsUtenti GetObjByDb(DB.Utenti u1)
        {
            ClsUtenti clsUtente = new ClsUtenti();
            clsUtente.AttivoWeb = u1.AttivoWeb == "S" ? true : false;
            clsUtente.Barcode_CartellaBase = u1.Barcode_CartellaBase;
            clsUtente.Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
            clsUtente.Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
            clsUtente.CartellaEstratti = u1.CartellaEstratti;
            clsUtente.CartellaModificati = u1.CartellaModificati;
            clsUtente.CartellaReindicizzati = u1.CartellaReindicizzati;
            clsUtente.CartellaScollegati = u1.CartellaScollegati;
            clsUtente.CartellaSorgente = u1.CartellaSorgente;
            clsUtente.Login = u1.Login;
            clsUtente.Password = null;
            clsUtente.PasswordVista = "**********";
            clsUtente.UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
            clsUtente.email = u1.email;
            clsUtente.note = u1.note;
            clsUtente.Converita = u1.Converita;
            clsUtente.DataModificaPassword = u1.DataModificaPassword;
            clsUtente.idDittaOutlookAddin = u1.idDittaOutlookAddin;
            clsUtente.DataUltimoLogin = u1.DataUltimoLogin;
            clsUtente.Disattivo = u1.Disattivo == "S" ? true : false;
            clsUtente.ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;

            return clsUtente;
        }

        /// <summary>
        /// Same as the two-argument overload with passwords left out of the result.
        /// </summary>
        public static bool GetUtenti(out List<ClsUtenti> lst)
        { return GetUtenti(out lst,false); }

        /// <summary>
        /// Loads every user row into a new list. With bValorizzaPwd true each Password carries the
        /// stored value as read from the row; otherwise it is null. Returns false with lst null on
        /// exception.
        /// </summary>
        public static bool GetUtenti(out List<ClsUtenti> lst, bool bValorizzaPwd)
        {
            const string NomeMetodo = "GetUtenti";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            bool ok = false;
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            try
            {
                DB.Utenti_Collection u;
                u = DB.Utenti.GetAllCollection();
                if (u != null)
                {
                    foreach (DB.Utenti u1 in u)
                    {
                        ClsUtenti clsUtente = new ClsUtenti();
                        clsUtente.AttivoWeb = u1.AttivoWeb == "S" ? true : false;
                        clsUtente.Barcode_CartellaBase = u1.Barcode_CartellaBase;
                        clsUtente.Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
                        clsUtente.Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
                        clsUtente.CartellaEstratti = u1.CartellaEstratti;
                        clsUtente.CartellaModificati = u1.CartellaModificati;
                        clsUtente.CartellaReindicizzati = u1.CartellaReindicizzati;
                        clsUtente.CartellaScollegati = u1.CartellaScollegati;
                        clsUtente.CartellaSorgente = u1.CartellaSorgente;
                        clsUtente.Login = u1.Login;

                        // The stored value is the encrypted form produced by the save methods, not
                        // clear text.
                        if (bValorizzaPwd)
                        {
                            clsUtente.Password = u1.Password;
                        }
                        else
                        {
                            clsUtente.Password = null;
                        }

                        clsUtente.PasswordVista = "**********";
                        clsUtente.UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
                        clsUtente.Converita = u1.Converita;
                        clsUtente.DataModificaPassword = u1.DataModificaPassword;
                        clsUtente.email = u1.email;
                        clsUtente.note = u1.note;
                        clsUtente.DataUltimoLogin = u1.DataUltimoLogin;
                        clsUtente.Disattivo = u1.Disattivo == "S" ? true : false;
                        clsUtente.ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;
                        clsUtente.idDittaOutlookAddin = u1.idDittaOutlookAddin;

                        lstUtenti.Add(clsUtente);
                    }
                }
                // Also true for an empty table, in which case lst is an empty list.
                ok = true;
            }
            catch (Exception ex)
            {
                ok = false;
                // Callers must check the result: on failure lst is null, not empty.
                lstUtenti = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            lst = lstUtenti;
            return ok;
        }

        /// <summary>
        /// Instance version that loads every user, with Password null and PasswordVista left unset.
        /// Returns the list, or null after reporting the error when an exception occurs.
        /// </summary>
        public List<ClsUtenti> GetUtenti()
        {
            const string NomeMetodo = "GetUtentiTranneCorrente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            try
            {
                DB.Utenti_Collection u;
                u = DB.Utenti.GetAllCollection();
                if (u != null)
                {
                    foreach (DB.Utenti u1 in u)
                    {

                        ClsUtenti clsUtente = new ClsUtenti();
                        clsUtente.AttivoWeb = u1.AttivoWeb == "S" ? true : false;
                        clsUtente.Barcode_CartellaBase = u1.Barcode_CartellaBase;
                        clsUtente.Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
                        clsUtente.Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
                        clsUtente.CartellaEstratti = u1.CartellaEstratti;
                        clsUtente.CartellaModificati = u1.CartellaModificati;
                        clsUtente.CartellaReindicizzati = u1.CartellaReindicizzati;
                        clsUtente.CartellaScollegati = u1.CartellaScollegati;
                        clsUtente.CartellaSorgente = u1.CartellaSorgente;
                        clsUtente.Login = u1.Login;
                        clsUtente.Password = null;
                        clsUtente.UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
                        clsUtente.email = u1.email;
                        clsUtente.note = u1.note;
                        clsUtente.idDittaOutlookAddin = u1.idDittaOutlookAddin;
                        clsUtente.Converita = u1.Converita;
                        clsUtente.DataModificaPassword = u1.DataModificaPassword;
                        clsUtente.DataUltimoLogin = u1.DataUltimoLogin;
                        clsUtente.Disattivo = u1.Disattivo == "S" ? true : false;
                        clsUtente.ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;
                        
                        lstUtenti.Add(clsUtente);

                    }
                }
            }
            catch (Exception ex)
            {
                // Null, not an empty list, is how this overload signals failure.
                lstUtenti = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return lstUtenti;
        }

        /// <summary>
        /// Loads every user except the one whose login equals utente and returns them through lst.
        /// Returns false with lst null on exception.
        /// </summary>
        public bool GetUtentiTranneCorrente(string utente, out List<ClsUtenti> lst)
        {
            const string NomeMetodo = "GetUtentiTranneCorrente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            bool ok = false;
            List<ClsUtenti> lstUtenti = new List<ClsUtenti>();
            try
            {
                DB.Utenti_Collection u;
                u = DB.Utenti.GetAllCollection();
                if (u != null)
                {
                    foreach (DB.Utenti u1 in u)
                    {
                        // Exact, case-sensitive match: a login differing only in letter case from
                        // utente is still included.
                        if (u1.Login != utente)
                        {
                            ClsUtenti clsUtente = new ClsUtenti();
                            clsUtente.AttivoWeb = u1.AttivoWeb == "S" ? true : false;
                            clsUtente.Barcode_CartellaBase = u1.Barcode_CartellaBase;
                            clsUtente.Barcode_CartellaInputArchDiretta = u1.Barcode_CartellaInputArchDiretta;
                            clsUtente.Barcode_CartellaInputSpezzamento = u1.Barcode_CartellaInputSpezzamento;
                            clsUtente.CartellaEstratti = u1.CartellaEstratti;
                            clsUtente.CartellaModificati = u1.CartellaModificati;
                            clsUtente.CartellaReindicizzati = u1.CartellaReindicizzati;
                            clsUtente.CartellaScollegati = u1.CartellaScollegati;
                            clsUtente.CartellaSorgente = u1.CartellaSorgente;
                            clsUtente.Login = u1.Login;
                            clsUtente.Password = null;
                            clsUtente.UtenteWindowOutlookAddin = u1.UtenteWindowOutlookAddin;
                            clsUtente.email = u1.email;
                            clsUtente.note = u1.note;
                            clsUtente.Converita = u1.Converita;
                            clsUtente.DataModificaPassword = u1.DataModificaPassword;
                            clsUtente.idDittaOutlookAddin = u1.idDittaOutlookAddin;
                            clsUtente.DataUltimoLogin = u1.DataUltimoLogin;
                            clsUtente.Disattivo = u1.Disattivo == "S" ? true : false;
                            clsUtente.ObbligoCambioPwd = u1.ObbligoCambioPwd == "S" ? true : false;

                            lstUtenti.Add(clsUtente);
                        }
                    }
                }
                ok = true;

            }
            catch (Exception ex)
            {
                ok = false;
                lstUtenti = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            lst = lstUtenti;
            return ok;
        }

        /// <summary>
        /// Returns true when at least two entries in lstUtenti share the same login, ignoring
        /// letter case. An exception, such as a null login, is reported and the result found so far
        /// is returned.
        /// </summary>
        public static bool IsUtenteEsistente(List<ClsUtenti> lstUtenti)
        {
            const string NomeMetodo = "IsUtenteEsistente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            bool trovato = false;

            try
            {
                // Each entry is compared with every entry including itself, so a unique login
                // counts exactly 1; the cost grows with the square of the list size.
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    int cntUtenti = 0;
                    for (int j = 0; j < lstUtenti.Count; j++)
                    {
                        if (lstUtenti[i].Login.ToLower() == lstUtenti[j].Login.ToLower())
                        {
                            cntUtenti++;
                        }
                    }

                    // A count above 1 means a duplicate; for example, "abc" and "ABC" give a count
                    // of 2 for the first entry and the method returns true at once.
                    if (cntUtenti > 1)
                    {
                        trovato = true;
                        return trovato;
                    }
                }
            }
            catch (Exception ex)
            {
                // The exception is only reported; the result stays false unless a duplicate was
                // already found.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return trovato;
        }

        /// <summary>
        /// Same duplicate check as the overload above, but it also returns in errAccount the
        /// lowercased login that was found duplicated, or an empty string when none was.
        /// </summary>
        public static bool IsUtenteEsistente(List<ClsUtenti> lstUtenti, out string errAccount)
        {
            const string NomeMetodo = "IsUtenteEsistente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            bool trovato = false;

            string tErrAccount = string.Empty;
            try
            {
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    int cntUtenti = 0;
                    for (int j = 0; j < lstUtenti.Count; j++)
                    {
                        if (lstUtenti[i].Login.ToLower() == lstUtenti[j].Login.ToLower())
                        {
                            cntUtenti++;
                        }

                        // The test sits inside the inner loop, so the scan of the current entry
                        // stops as soon as its second match is seen.
                        if (cntUtenti > 1)
                        {
                            tErrAccount = lstUtenti[i].Login.ToLower();
                            trovato = true;
                            // The break leaves only the inner loop; the outer loop goes on, so
                            // errAccount ends up holding the last duplicated login. For example,
                            // with "a","A","b","B" it returns "b".
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            // Assigned after the catch too, so after an exception errAccount holds whatever was
            // found before the failure.
            errAccount = tErrAccount;
            return trovato;
        }

        /// <summary>
        /// Returns true when newAccount matches, ignoring letter case, the login of any entry in
        /// lstUtenti.
        /// </summary>
        public static bool IsUtenteEsistente(List<ClsUtenti> lstUtenti, string newAccount)
        {
            const string NomeMetodo = "IsUtenteEsistente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            bool trovato = false;
            try
            {
                int cntUtenti = 0;
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    if (lstUtenti[i].Login.ToLower() == newAccount.ToLower())
                    {
                        cntUtenti++;
                    }

                    // Returns on the first match; an empty list returns false.
                    if (cntUtenti > 0)
                    {
                        trovato = true;
                        return trovato;
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return trovato;
        }

        /// <summary>
        /// Checks whether newAccount is already used as the Outlook add-in Windows user by entries
        /// in lstUtenti, ignoring letter case. With insert true one match is enough; with insert
        /// false one match is tolerated and only a second one counts.
        /// </summary>
        public static bool IsUtenteWindowOutlookEsistente(List<ClsUtenti> lstUtenti, string newAccount,bool insert)
        {
            const string NomeMetodo = "IsUtenteWindowOutlookEsistente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            bool trovato = false;
            // The allowed number of matches: 0 when inserting, 1 otherwise, for example two
            // matches with insert false give 2 > 1 and the method returns true.
            int valoreDaConfrontare = 0;
            if (!insert)
                valoreDaConfrontare = 1;

            try
            {
                int cntUtenti = 0;
                for (int i = 0; i < lstUtenti.Count; i++)
                {
                    // Entries without an add-in user are skipped instead of causing an exception.
                    if(lstUtenti !=null && lstUtenti[i].UtenteWindowOutlookAddin !=null &&  lstUtenti[i].UtenteWindowOutlookAddin.ToLower() == newAccount.ToLower())
                    {
                        cntUtenti++;
                    }

                    if (cntUtenti > valoreDaConfrontare)
                    {
                        trovato = true;
                        return trovato;
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return trovato;
        }

        /// <summary>
        /// Removes the row for utente through DeleteAll. A missing login is not an error and
        /// returns true; only an exception gives false, with a report.
        /// </summary>
        public bool EliminaUtente(string utente)
        {
            const string NomeMetodo = "EliminaUtente";
            string NomeClasseCompleto = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            bool ok = true;
            try
            {
                DB.Utenti u = DB.Utenti.GetByPk(utente);
                if (u != null)
                {
                    u.DeleteAll();
                }
            }
            catch (Exception ex)
            {
                ok = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeClasseCompleto, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
            return ok;
        }
    }
}
