/*
 * Encrypts passwords and documents with AES in CBC mode under one process-wide key, and applies
 * the GDPR password rules read from the parameters table. Every ciphertext is the 16-byte IV
 * followed by the AES output. Cifra builds that layout and Decifra splits it again, so DecryptData
 * and DecryptByte can read the output of any encrypt method. EncryptDataOne derives its IV from an
 * HMAC-SHA256 of the plaintext keyed with the same key, so equal inputs give equal outputs;
 * EncryptDataDouble and EncryptFile draw a random IV instead. The GDPR settings sit in static
 * fields filled by valorizzaInitGDPR, either on the first read of GDPR_Modulo or on an explicit
 * call. The check methods read those fields and report problems through ref values rather than
 * exceptions.
 */
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Cifratura (Converita = 2) di password e documenti e regole GDPR sulle password (complessità, scadenza, inattività).
    /// Testi: Base64(IV + AES-256-CBC), con la chiave di VELTADEX_Utility_Cript.ClsHelperCripty; EncryptDataOne dà sempre lo stesso testo per la stessa password (il login confronta i testi cifrati).
    /// </summary>
    public static class ClsEncryptionSecurity
    {
        /// <summary>
        /// Size in bytes of the IV prefix. It equals the AES block size, which is also why Decifra
        /// checks the remaining length against 16.
        /// </summary>
        private const int LunghezzaIV = 16;

        /// <summary>
        /// Nullable so that "not loaded yet" (null) differs from "loaded and inactive" (false); the
        /// GDPR_Modulo getter relies on this to load lazily.
        /// </summary>
        private static bool? _GDPR_Modulo;
        private static bool _PasswordStrong;
        /// <summary>
        /// Stays 0 when no parameters are loaded, so the length rule in ChkComplessitaPWD accepts
        /// any password.
        /// </summary>
        private static int _LunghezzaMinimaPassword;
        /// <summary>
        /// Zero or negative turns off the expiry check in ChkScadenzaPWD.
        /// </summary>
        private static int _GiorniScadenzaPassword;
        /// <summary>
        /// Zero or negative turns off the inactivity check in ChkUltimoAccesso.
        /// </summary>
        private static int _GiorniMaxNoLogin;

        #region Parametri GDPR

        /// <summary>
        /// True se nei parametri GDPR il modulo è attivo.
        /// </summary>
        public static bool? GDPR_Modulo
        {
            get
            {
                // Loads only once and then stays cached until valorizzaInitGDPR is called again.
                // The loader always assigns a bool, so after this line the value is never null.
                if (!_GDPR_Modulo.HasValue) valorizzaInitGDPR();
                return _GDPR_Modulo;
            }
        }

        /// <summary>
        /// Rilegge i parametri GDPR dal database.
        /// </summary>
        public static void valorizzaInitGDPR()
        {
            ClsGDPR_Parametri par = null;
            // A read failure is swallowed and treated as "no parameters", so the module reads as
            // inactive instead of throwing to the caller.
            try
            {
                par = ClsGDPR_Parametri.Get();
            }
            catch (Exception)
            {
                par = null;
            }
            valorizzaInitGDPR(par);
        }

        /// <summary>
        /// Imposta i parametri GDPR da quelli dati (null = modulo non attivo).
        /// </summary>
        public static void valorizzaInitGDPR(ClsGDPR_Parametri par)
        {
            // With null every flag becomes false and every number 0, which turns all the password
            // checks below into no-ops.
            _GDPR_Modulo = par != null && par.ModuloGDPR;
            _PasswordStrong = par != null && par.PasswordStrong;
            _LunghezzaMinimaPassword = par != null ? par.LunghezzaMinimaPassword : 0;
            _GiorniScadenzaPassword = par != null ? par.GiorniScadenzaPassword : 0;
            _GiorniMaxNoLogin = par != null ? par.GiorniMaxNoLogin : 0;
        }

        #endregion

        #region Cifratura testi

        /// <summary>
        /// Cifra il testo in modo ripetibile: la stessa password dà lo stesso testo cifrato.
        /// </summary>
        public static bool EncryptDataOne(string testoInChiaro, ref string testoCifrato, ref string errore)
        {
            // Only null is rejected. An empty string is encrypted normally and gives one padded
            // block.
            if (testoInChiaro == null)
            {
                errore = "Nessun testo da cifrare.";
                return false;
            }
            try
            {
                byte[] dati = Encoding.UTF8.GetBytes(testoInChiaro);
                byte[] iv;
                using (HMACSHA256 hmac = new HMACSHA256(GetChiave()))
                {
                    // The IV is the first 16 of the 32 HMAC bytes and depends only on the key and
                    // the plaintext. So two calls with the same password produce the same IV, the
                    // same ciphertext and the same Base64 string, which lets stored values be
                    // compared as text.
                    iv = hmac.ComputeHash(dati).Take(LunghezzaIV).ToArray();
                }
                // Base64 of IV plus ciphertext. With the default PKCS7 padding, a 5-byte password
                // gives 16 + 16 = 32 bytes, which is 44 Base64 characters.
                testoCifrato = Convert.ToBase64String(Cifra(dati, iv));
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nella cifratura: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Cifra il testo con un IV casuale; restituisce il testo cifrato e quello in chiaro.
        /// </summary>
        public static bool EncryptDataDouble(string testoInChiaro, ref string testoCifrato, ref string testoRestituito)
        {
            // Null input returns false without setting any ref value, and no error text is
            // available because this method has none.
            if (testoInChiaro == null) return false;
            try
            {
                // A fresh random IV on each call means the same text encrypts differently every
                // time. DecryptData can still read it because the IV travels in the prefix.
                byte[] iv = new byte[LunghezzaIV];
                using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
                {
                    rng.GetBytes(iv);
                }
                testoCifrato = Convert.ToBase64String(Cifra(Encoding.UTF8.GetBytes(testoInChiaro), iv));
                // Simply echoes the input unchanged.
                testoRestituito = testoInChiaro;
                return true;
            }
            catch (Exception)
            {
                // Failures show only as a false result; no message is produced.
                return false;
            }
        }

        /// <summary>
        /// Decifra un testo cifrato con EncryptDataOne o EncryptDataDouble.
        /// </summary>
        public static bool DecryptData(string testoCifrato, ref string testoInChiaro, ref string errore)
        {
            try
            {
                // Null becomes an empty string, which decodes to zero bytes and is then rejected
                // by the length check in Decifra. Invalid Base64 throws instead and ends in the
                // catch.
                byte[] dati = Convert.FromBase64String(testoCifrato ?? "");
                byte[] chiaro = Decifra(dati);
                // Null from Decifra covers both a malformed length and a padding failure, for
                // example from a different key or corrupted bytes.
                if (chiaro == null)
                {
                    errore = "Testo cifrato non valido.";
                    return false;
                }
                testoInChiaro = Encoding.UTF8.GetString(chiaro);
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nella decifratura: " + ex.Message;
                return false;
            }
        }

        #endregion

        #region Cifratura file

        /// <summary>
        /// Cifra il contenuto dello stream; outStream è posizionato all'inizio.
        /// </summary>
        public static bool EncryptFile(Stream inputStream, ref Stream outStream, ref bool bArchiviatoCriptato, ref string errore)
        {
            // Reset first so that any failure leaves the flag false.
            bArchiviatoCriptato = false;
            try
            {
                byte[] dati;
                using (MemoryStream ms = new MemoryStream())
                {
                    // Seekable streams are rewound so the whole content is encrypted even if it
                    // was read before. Non-seekable ones are copied from their current position.
                    // The input stream is not disposed here.
                    if (inputStream.CanSeek) inputStream.Position = 0;
                    inputStream.CopyTo(ms);
                    dati = ms.ToArray();
                }
                byte[] iv = new byte[LunghezzaIV];
                using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
                {
                    rng.GetBytes(iv);
                }
                // The caller's outStream reference is replaced with a new MemoryStream over IV
                // plus ciphertext. That stream starts at position 0 and can be read directly.
                outStream = new MemoryStream(Cifra(dati, iv));
                bArchiviatoCriptato = true;
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nella cifratura del file: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Decifra il contenuto di un file cifrato con EncryptFile.
        /// </summary>
        public static bool DecryptByte(byte[] fileCriptato, ref byte[] fileDecifrato, ref string errore)
        {
            try
            {
                // A null array is reported like a malformed one instead of throwing.
                byte[] chiaro = fileCriptato == null ? null : Decifra(fileCriptato);
                if (chiaro == null)
                {
                    errore = "File cifrato non valido.";
                    return false;
                }
                fileDecifrato = chiaro;
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nella decifratura del file: " + ex.Message;
                return false;
            }
        }

        #endregion

        #region Regole password

        /// <summary>
        /// Con il modulo GDPR e i criteri avanzati attivi: almeno la lunghezza minima, non contiene il nome utente,
        /// almeno un carattere di 3 delle 5 categorie (maiuscole, minuscole, cifre, non alfanumerici, Unicode).
        /// </summary>
        public static bool ChkComplessitaPWD(string password, string login, bool bDescriviErrore, ref bool PasswordStrong, ref string errore)
        {
            try
            {
                // Starts as true so that an inactive module reports every password as strong.
                PasswordStrong = true;
                // GDPR_Modulo loads the parameters when needed, and .Value cannot throw because
                // the getter always yields a value after loading.
                if (!GDPR_Modulo.Value) return true;
                // A null password is checked as empty, so it fails any positive minimum length.
                string pwd = password ?? "";
                StringBuilder motivi = new StringBuilder();
                // The length rule applies whenever the module is on, even if the advanced-criteria
                // flag is off.
                if (pwd.Length < _LunghezzaMinimaPassword)
                    motivi.AppendLine("La password deve essere lunga almeno " + _LunghezzaMinimaPassword + " caratteri.");
                if (_PasswordStrong)
                {
                    // Case-insensitive substring test: login "abc" rejects "xABC12!". An empty
                    // login skips this rule.
                    if (!string.IsNullOrEmpty(login) && pwd.IndexOf(login, StringComparison.OrdinalIgnoreCase) >= 0)
                        motivi.AppendLine("La password non può contenere il nome utente.");
                    // Counts how many categories appear, not how many characters. "Abc" scores 2
                    // and fails; "Abc1" scores 3 and passes. The fourth category takes only ASCII
                    // non-alphanumerics, and any char code of 128 or above falls in the fifth, so
                    // accented letters count there and not as upper or lower case.
                    int categorie = 0;
                    if (pwd.Any(c => c >= 'A' && c <= 'Z')) categorie++;
                    if (pwd.Any(c => c >= 'a' && c <= 'z')) categorie++;
                    if (pwd.Any(c => c >= '0' && c <= '9')) categorie++;
                    if (pwd.Any(c => c < 128 && !char.IsLetterOrDigit(c))) categorie++;
                    if (pwd.Any(c => c >= 128)) categorie++;
                    if (categorie < 3)
                        motivi.AppendLine("La password deve contenere almeno un carattere appartenente a 3 delle 5 categorie di caratteri.");
                }
                // The verdict travels in PasswordStrong. The return value only says whether the
                // check ran without an exception.
                PasswordStrong = motivi.Length == 0;
                // Reasons are joined one per line. When bDescriviErrore is false, errore is left
                // untouched.
                if (!PasswordStrong && bDescriviErrore) errore = motivi.ToString();
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nel controllo della password: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Con il modulo GDPR attivo la password scade dopo i giorni di scadenza dall'ultima modifica.
        /// </summary>
        public static bool ChkScadenzaPWD(DateTime? dataModificaPassword, ref bool PasswordScaduta, ref string errore)
        {
            try
            {
                PasswordScaduta = false;
                // An inactive module or a non-positive number of days means the password never
                // expires.
                if (!GDPR_Modulo.Value || _GiorniScadenzaPassword <= 0) return true;
                // A missing change date counts as expired. Only dates are compared, and because of
                // <= a password changed on day D with 90 days expires from day D+90 inclusive.
                PasswordScaduta = !dataModificaPassword.HasValue || dataModificaPassword.Value.Date.AddDays(_GiorniScadenzaPassword) <= DateTime.Now.Date;
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nel controllo della scadenza della password: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Con il modulo GDPR attivo l'utente che non accede da più dei giorni massimi è scaduto.
        /// </summary>
        public static bool ChkUltimoAccesso(DateTime? dataUltimoLogin, ref bool InattivitaUtenteScaduto, ref string errore)
        {
            try
            {
                InattivitaUtenteScaduto = false;
                // Unlike password expiry, a user with no recorded login is never marked as
                // expired.
                if (!GDPR_Modulo.Value || _GiorniMaxNoLogin <= 0 || !dataUltimoLogin.HasValue) return true;
                // Strict comparison: with 30 days and a last login on day D, the user becomes
                // expired on D+31, not D+30.
                InattivitaUtenteScaduto = dataUltimoLogin.Value.Date.AddDays(_GiorniMaxNoLogin) < DateTime.Now.Date;
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore nel controllo dell'ultimo accesso: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Confronta lo SHA-256 (esadecimale) della password dell'utente con quello ricevuto.
        /// </summary>
        public static bool IsUtenteValidoWcf(string username, string passwordSha2, ref bool esito, ref string errore)
        {
            // Reset so that every early exit reports no match.
            esito = false;
            try
            {
                DB.Utenti utente = DB.Utenti.GetByPk(username);
                // A user whose Disattivo is "S" after trimming is refused exactly like a missing
                // one.
                if (utente == null || (utente.Disattivo ?? "").Trim() == "S")
                {
                    errore = "Attenzione utente non trovato o disabilitato.";
                    return false;
                }
                string password = "";
                // The stored password must be in the format DecryptData reads; its error text is
                // passed through.
                if (!DecryptData(utente.Password, ref password, ref errore)) return false;
                // The hash of the decrypted password is compared, ignoring case, with the trimmed
                // input. A mismatch still returns true, with the outcome carried in esito.
                esito = string.Equals(ClsSecurity.ComputeHashSHA2(password), (passwordSha2 ?? "").Trim(), StringComparison.OrdinalIgnoreCase);
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore. Eccezione: " + ex.Message;
                return false;
            }
        }

        #endregion

        #region Metodi Privati

        /// <summary>
        /// Key bytes cached on first use by GetChiave and shared by every encrypt and decrypt call.
        /// </summary>
        private static byte[] _Chiave;

        private static byte[] GetChiave()
        {
            if (_Chiave == null)
            {
                string chiave = "", errore = "";
                // The key arrives as a Base64 string and is decoded once for the life of the
                // process. Aes.Key later accepts only 16, 24 or 32 bytes.
                VELTADEX_Utility_Cript.ClsHelperCripty.GetKey(VELTADEX_Utility_Cript.ClsHelperCripty.CHIAVE_CONFIGURAZIONE, ref chiave, ref errore);
                _Chiave = Convert.FromBase64String(chiave);
            }
            return _Chiave;
        }

        /// <summary>
        /// Encrypts with the shared key and the given IV, then prepends that IV to produce the
        /// layout Decifra expects.
        /// </summary>
        private static byte[] Cifra(byte[] dati, byte[] iv)
        {
            using (Aes aes = Aes.Create())
            {
                aes.Key = GetChiave();
                aes.IV = iv;
                using (ICryptoTransform enc = aes.CreateEncryptor())
                {
                    byte[] cifrati = enc.TransformFinalBlock(dati, 0, dati.Length);
                    return iv.Concat(cifrati).ToArray();
                }
            }
        }

        private static byte[] Decifra(byte[] dati)
        {
            // Rejects anything that cannot be an IV plus at least one whole block. For example, 40
            // bytes leaves 24 and is rejected, while 48 leaves 32 and is accepted.
            if (dati.Length <= LunghezzaIV || (dati.Length - LunghezzaIV) % 16 != 0) return null;
            using (Aes aes = Aes.Create())
            {
                aes.Key = GetChiave();
                aes.IV = dati.Take(LunghezzaIV).ToArray();
                using (ICryptoTransform dec = aes.CreateDecryptor())
                {
                    try
                    {
                        // Padding errors surface as CryptographicException and are mapped to null,
                        // so callers report "not valid" instead of an exception message.
                        return dec.TransformFinalBlock(dati, LunghezzaIV, dati.Length - LunghezzaIV);
                    }
                    catch (CryptographicException)
                    {
                        return null;
                    }
                }
            }
        }

        #endregion
    }
}
