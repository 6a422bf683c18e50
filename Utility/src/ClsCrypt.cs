using System;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace Utility
{
    // Testi cifrati: Base64(IV + AES-256-CBC), IV preso dal testo stesso (la stessa password da' lo stesso testo);
    // Decrypt apre un testo solo se il suo IV e' quello che Crypta da' al testo in chiaro con la stessa chiave.
    // Crypta, Decrypt e GetPasswordDecrypt(testo) hanno una chiave propria: la forma precedente (Converita 1), che ClsGDPR_Helper.ConvertiPwd converte.
    // GetPasswordEncrypt/GetPasswordDecrypt con il login (password degli utenti) usano la chiave di GestoreFramework.ClsEncryptionSecurity,
    // lo SHA-256 del codice di VELTADEX_Utility_Cript.ClsHelperCripty.GetKey (che Utility non raggiunge): i testi che il login confronta.
    public static class ClsCrypt
    {
        private const string ChiaveApplicazione = "GestoreFramework.ClsEncryptionSecurity";
        private static readonly byte[] SaleChiave = Encoding.UTF8.GetBytes("BusinessFile-GDPR");
        private const int LunghezzaIV = 16;
        private static readonly byte[] ChiaveLogin = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("VELTADEX_Utility_Cript.ClsHelperCripty"));
        private static byte[] _Chiave;

        public static string GetPasswordEncrypt(string login, string password)
        {
            string cifrata = string.Empty;
            Crypta(password, ref cifrata, ChiaveLogin);
            return cifrata;
        }

        public static string GetPasswordDecrypt(string login, string passwordCifrata)
        {
            string password = string.Empty;
            Decrypt(passwordCifrata, ref password, ChiaveLogin);
            return password;
        }

        public static string GetPasswordDecrypt(string passwordCifrata)
        {
            string password = string.Empty;
            Decrypt(passwordCifrata, ref password, false);
            return password;
        }

        // Il terzo parametro dei chiamanti non cambia la cifratura.
        public static bool Crypta(string testo, ref string testoCifrato, bool bParametro)
        {
            return Crypta(testo, ref testoCifrato, GetChiave());
        }

        private static bool Crypta(string testo, ref string testoCifrato, byte[] chiave)
        {
            if (testo == null) return false;
            byte[] dati = Encoding.UTF8.GetBytes(testo);
            byte[] iv = GetIV(dati, chiave);
            using (Aes aes = Aes.Create())
            using (ICryptoTransform enc = aes.CreateEncryptor(chiave, iv))
            {
                testoCifrato = Convert.ToBase64String(iv.Concat(enc.TransformFinalBlock(dati, 0, dati.Length)).ToArray());
            }
            return true;
        }

        public static bool Decrypt(string testoCifrato, ref string testo, bool bParametro)
        {
            return Decrypt(testoCifrato, ref testo, GetChiave());
        }

        private static bool Decrypt(string testoCifrato, ref string testo, byte[] chiave)
        {
            try
            {
                byte[] dati = Convert.FromBase64String(testoCifrato ?? "");
                if (dati.Length <= LunghezzaIV || (dati.Length - LunghezzaIV) % 16 != 0) return false;
                using (Aes aes = Aes.Create())
                using (ICryptoTransform dec = aes.CreateDecryptor(chiave, dati.Take(LunghezzaIV).ToArray()))
                {
                    byte[] chiaro = dec.TransformFinalBlock(dati, LunghezzaIV, dati.Length - LunghezzaIV);
                    if (!GetIV(chiaro, chiave).SequenceEqual(dati.Take(LunghezzaIV))) return false;
                    testo = Encoding.UTF8.GetString(chiaro);
                }
                return true;
            }
            catch (FormatException)
            {
                return false;
            }
            catch (CryptographicException)
            {
                return false;
            }
        }

        // L'IV di un testo: l'HMAC del testo in chiaro con la chiave.
        private static byte[] GetIV(byte[] chiaro, byte[] chiave)
        {
            using (HMACSHA256 hmac = new HMACSHA256(chiave))
            {
                return hmac.ComputeHash(chiaro).Take(LunghezzaIV).ToArray();
            }
        }

        private static byte[] GetChiave()
        {
            if (_Chiave == null)
            {
                using (Rfc2898DeriveBytes kdf = new Rfc2898DeriveBytes(ChiaveApplicazione, SaleChiave, 10000))
                {
                    _Chiave = kdf.GetBytes(32);
                }
            }
            return _Chiave;
        }
    }
}
