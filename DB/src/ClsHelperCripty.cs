/*
 * Encrypts and decrypts strings with AES under a 256-bit key built from the SHA-256 hash of a code
 * string. EncryptData and DencryptData both derive the key from CHIAVE_CONFIGURAZIONE through
 * GetKey, so DencryptData can read back anything EncryptData wrote, while DecryptData accepts any
 * Base64 key directly. The crypto methods do not throw: they return false and put the exception
 * message in errore.
 */
using System;
using System.Security.Cryptography;
using System.Text;

namespace VELTADEX_Utility_Cript
{
    /// <summary>
    /// Cifratura simmetrica (AES) dei valori di configurazione: righe del file di connessione (Accessodb.ini) e password delle connessioni
    /// (la chiave è quella di GestoreFramework.ClsEncryptionSecurity, che le salva).
    /// Il testo cifrato è in Base64: vettore iniziale (16 byte) seguito dai dati cifrati.
    /// </summary>
    public static class ClsHelperCripty
    {
        /// <summary>
        /// This is the input GetKey hashes for EncryptData and DencryptData; changing it makes
        /// every value stored earlier unreadable by DencryptData.
        /// </summary>
        public const string CHIAVE_CONFIGURAZIONE = "VELTADEX_Utility_Cript.ClsHelperCripty";

        /// <summary>
        /// Ricava la chiave (Base64, 256 bit) dal codice passato
        /// </summary>
        public static bool GetKey(string codice, ref string chiave, ref string errore)
        {
            try
            {
                using (SHA256 sha = SHA256.Create())
                {
                    // SHA-256 always yields 32 bytes, which is exactly an AES-256 key, whatever
                    // the length of codice; 32 bytes encode to 44 Base64 characters. A null codice
                    // hashes the same as an empty one.
                    chiave = Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(codice ?? string.Empty)));
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }

        public static bool EncryptData(string testo, ref string testoCifrato, ref string errore)
        {
            string chiave = string.Empty;
            if (!GetKey(CHIAVE_CONFIGURAZIONE, ref chiave, ref errore))
                return false;
            try
            {
                using (Aes aes = Aes.Create())
                {
                    aes.Key = Convert.FromBase64String(chiave);
                    // A fresh random IV on each call means the same text encrypts to a different
                    // string every time; the IV is written in front of the data so DecryptData can
                    // recover it.
                    aes.GenerateIV();
                    using (ICryptoTransform cifratore = aes.CreateEncryptor())
                    {
                        byte[] dati = Encoding.UTF8.GetBytes(testo ?? string.Empty);
                        // The default Aes settings apply (CBC with PKCS7 padding), so the output
                        // fills whole 16-byte blocks: a 3-byte text gives 16 cipher bytes, 32 with
                        // the IV, and 44 Base64 characters.
                        byte[] cifrati = cifratore.TransformFinalBlock(dati, 0, dati.Length);
                        byte[] risultato = new byte[aes.IV.Length + cifrati.Length];
                        Buffer.BlockCopy(aes.IV, 0, risultato, 0, aes.IV.Length);
                        Buffer.BlockCopy(cifrati, 0, risultato, aes.IV.Length, cifrati.Length);
                        testoCifrato = Convert.ToBase64String(risultato);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }

        public static bool DencryptData(string testoCifrato, ref string testo, ref string errore)
        {
            string chiave = string.Empty;
            // Because && short-circuits, decryption is skipped when the key cannot be built, and
            // the GetKey message stays in errore.
            return GetKey(CHIAVE_CONFIGURAZIONE, ref chiave, ref errore) && DecryptData(chiave, testoCifrato, ref testo, ref errore);
        }

        public static bool DecryptData(string chiave, string testoCifrato, ref string testo, ref string errore)
        {
            try
            {
                byte[] dati = Convert.FromBase64String(testoCifrato);
                using (Aes aes = Aes.Create())
                {
                    aes.Key = Convert.FromBase64String(chiave);
                    // BlockSize is 128 bits, so the first 16 bytes are taken as the IV, matching
                    // the layout EncryptData writes. Input shorter than 16 bytes makes BlockCopy
                    // throw, which ends in the catch with a false result.
                    byte[] iv = new byte[aes.BlockSize / 8];
                    Buffer.BlockCopy(dati, 0, iv, 0, iv.Length);
                    aes.IV = iv;
                    using (ICryptoTransform decifratore = aes.CreateDecryptor())
                    {
                        // Only the bytes after the IV are decrypted; a wrong key or altered data
                        // typically surfaces here as a CryptographicException, which the catch
                        // turns into false.
                        testo = Encoding.UTF8.GetString(decifratore.TransformFinalBlock(dati, iv.Length, dati.Length - iv.Length));
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Nome del file senza il prefisso dei file cifrati (ENCR_)
        /// </summary>
        public static string GetFileWithoutENCR(string nomeFile)
        {
            // Replace removes ENCR_ wherever it occurs in the name, e.g. ENCR_Accessodb.ini
            // becomes Accessodb.ini; a null name is returned as null.
            return nomeFile == null ? nomeFile : nomeFile.Replace("ENCR_", "");
        }
    }
}
