/*
 * Checks that ClsEncryptionSecurity round-trips passwords and documents, refuses plain or altered
 * ciphertext, and applies the GDPR password rules. ParametriGDPR loads the GDPR settings through a
 * static call, and the later Chk methods read those settings without receiving them. For that
 * reason every rule test sets its parameters first, and the collection stops these tests from
 * running alongside others that change the same settings. Each method returns true when the check
 * ran and reports its verdict through a ref flag.
 */
using System;
using System.IO;
using System.Text;
using GestoreFramework;
using Xunit;

namespace Tests.GestoreFramework
{
    /// <summary>
    /// Cifratura delle password e dei documenti (Converita = 2) e regole GDPR su cui poggia il login (ClsSecurity.ValidaLogin).
    /// </summary>
    [Collection("ParametriGDPR")]
    public class EncryptionSecurityTests
    {
        /// <summary>
        /// Only these five fields are set; the values apply to every later ChkComplessitaPWD,
        /// ChkScadenzaPWD and ChkUltimoAccesso call.
        /// </summary>
        private static void ParametriGDPR(bool moduloGDPR, bool passwordStrong, int lunghezzaMinima, int giorniScadenza, int giorniMaxNoLogin)
        {
            ClsEncryptionSecurity.valorizzaInitGDPR(new ClsGDPR_Parametri
            {
                ModuloGDPR = moduloGDPR,
                PasswordStrong = passwordStrong,
                LunghezzaMinimaPassword = lunghezzaMinima,
                GiorniScadenzaPassword = giorniScadenza,
                GiorniMaxNoLogin = giorniMaxNoLogin
            });
        }

        [Fact]
        public void PasswordCifrataSiRileggeUguale()
        {
            string cifrata = "", chiara = "", errore = "";
            // The accented letter and euro sign check that non-ASCII text survives the round trip.
            Assert.True(ClsEncryptionSecurity.EncryptDataOne("Pàssw0rd!€", ref cifrata, ref errore));
            Assert.NotEqual("Pàssw0rd!€", cifrata);
            Assert.True(ClsEncryptionSecurity.DecryptData(cifrata, ref chiara, ref errore));
            Assert.Equal("Pàssw0rd!€", chiara);
        }

        [Fact]
        public void LoginConfrontaLePasswordCifrate()
        {
            // il login cifra la password digitata e la confronta con quella salvata per l'utente
            string salvata = "", digitata = "", sbagliata = "", errore = "";
            Assert.True(ClsEncryptionSecurity.EncryptDataOne("Segreta1", ref salvata, ref errore));
            Assert.True(ClsEncryptionSecurity.EncryptDataOne("Segreta1", ref digitata, ref errore));
            Assert.True(ClsEncryptionSecurity.EncryptDataOne("segreta1", ref sbagliata, ref errore));
            // EncryptDataOne is deterministic: equal input gives equal output, which lets two
            // encrypted passwords be compared directly.
            Assert.Equal(salvata, digitata);
            // Inputs differing only in letter case must produce different ciphertexts.
            Assert.NotEqual(salvata, sbagliata);
        }

        [Fact]
        public void ParametriCifratiConIvCasualeSiRileggonoUguali()
        {
            string primo = "", secondo = "", chiaro = "", chiara = "", errore = "";
            Assert.True(ClsEncryptionSecurity.EncryptDataDouble("smtp-pwd", ref primo, ref chiaro));
            Assert.True(ClsEncryptionSecurity.EncryptDataDouble("smtp-pwd", ref secondo, ref chiaro));
            // EncryptDataDouble gives a different output each time, yet DecryptData must still
            // read back both outputs.
            Assert.NotEqual(primo, secondo);
            Assert.True(ClsEncryptionSecurity.DecryptData(primo, ref chiara, ref errore));
            Assert.Equal("smtp-pwd", chiara);
            Assert.True(ClsEncryptionSecurity.DecryptData(secondo, ref chiara, ref errore));
            Assert.Equal("smtp-pwd", chiara);
        }

        [Fact]
        public void TestoNonCifratoORovinatoNonSiDecifra()
        {
            string cifrata = "", chiara = "", errore = "";
            // Text that was never encrypted must return false and an error message, not garbage.
            Assert.False(ClsEncryptionSecurity.DecryptData("password in chiaro", ref chiara, ref errore));
            Assert.NotEqual("", errore);

            Assert.True(ClsEncryptionSecurity.EncryptDataOne("Segreta1", ref cifrata, ref errore));
            byte[] dati = Convert.FromBase64String(cifrata);
            // XOR with 0x5A alters the final byte. The altered ciphertext must be refused with a
            // message rather than decrypted.
            dati[dati.Length - 1] ^= 0x5A;
            // The error is cleared so the next assertion reflects only the tampered call.
            errore = "";
            Assert.False(ClsEncryptionSecurity.DecryptData(Convert.ToBase64String(dati), ref chiara, ref errore));
            Assert.NotEqual("", errore);
        }

        [Fact]
        public void DocumentoCifratoSiRileggeUguale()
        {
            byte[] contenuto = Encoding.UTF8.GetBytes("%PDF-1.4 contenuto del documento riservato");
            Stream cifrato = null;
            bool bArchiviatoCriptato = false;
            string errore = "";
            Assert.True(ClsEncryptionSecurity.EncryptFile(new MemoryStream(contenuto), ref cifrato, ref bArchiviatoCriptato, ref errore));
            Assert.True(bArchiviatoCriptato);

            // The returned stream is read from its current position, so the test relies on it
            // being positioned at its start.
            byte[] letto = new byte[cifrato.Length];
            cifrato.Read(letto, 0, letto.Length);
            Assert.NotEqual(contenuto, letto);

            byte[] decifrato = null;
            Assert.True(ClsEncryptionSecurity.DecryptByte(letto, ref decifrato, ref errore));
            Assert.Equal(contenuto, decifrato);
        }

        [Fact]
        public void PasswordDebolePerICriteriAvanzati()
        {
            // Turns on GDPR and strong passwords with a minimum length of 8, and sets no expiry
            // and no inactivity limit.
            ParametriGDPR(true, true, 8, 0, 0);
            bool strong = true;
            string errore = "";
            // Upper case, lower case and a digit in 8 characters give a strong password.
            Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("Segreta1", "mario", false, ref strong, ref errore));
            Assert.True(strong);

            Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("segretissima", "mario", false, ref strong, ref errore));
            Assert.False(strong); // una sola categoria di caratteri

            // "Mario2024!" contains the user name "mario" despite the different case, so it is
            // weak and the message mentions it.
            Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("Mario2024!", "mario", true, ref strong, ref errore));
            Assert.False(strong); // contiene il nome utente
            Assert.Contains("nome utente", errore);

            Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("Ab1!", "mario", false, ref strong, ref errore));
            Assert.False(strong); // più corta della lunghezza minima

            // Lowercase letters, digits and Unicode symbols such as é and € count as enough
            // variety.
            Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("perché€123", "mario", false, ref strong, ref errore));
            Assert.True(strong); // minuscole, cifre e caratteri Unicode
        }

        [Fact]
        public void SenzaModuloGDPRNessunaRegolaSullePassword()
        {
            // With the module off, nothing is enforced, even though strong passwords and 30-day
            // limits are set.
            ParametriGDPR(false, true, 8, 30, 30);
            bool strong = false, scaduta = true, inattivo = true;
            string errore = "";
            Assert.True(ClsEncryptionSecurity.ChkComplessitaPWD("a", "a", false, ref strong, ref errore));
            Assert.True(strong);
            Assert.True(ClsEncryptionSecurity.ChkScadenzaPWD(DateTime.Now.AddYears(-3), ref scaduta, ref errore));
            Assert.False(scaduta);
            Assert.True(ClsEncryptionSecurity.ChkUltimoAccesso(DateTime.Now.AddYears(-3), ref inattivo, ref errore));
            Assert.False(inattivo);
        }

        [Fact]
        public void PasswordScadeDopoIGiorniDeiParametri()
        {
            // Sets a 90-day expiry: 10 days is still valid, 91 days has expired.
            ParametriGDPR(true, false, 0, 90, 0);
            bool scaduta = false;
            string errore = "";
            Assert.True(ClsEncryptionSecurity.ChkScadenzaPWD(DateTime.Now.AddDays(-10), ref scaduta, ref errore));
            Assert.False(scaduta);
            Assert.True(ClsEncryptionSecurity.ChkScadenzaPWD(DateTime.Now.AddDays(-91), ref scaduta, ref errore));
            Assert.True(scaduta);
            Assert.True(ClsEncryptionSecurity.ChkScadenzaPWD(null, ref scaduta, ref errore));
            // A null date is treated as expired.
            Assert.True(scaduta); // mai cambiata
        }

        [Fact]
        public void UtenteInattivoDopoIGiorniMassimiSenzaLogin()
        {
            // Sets a 60-day inactivity limit: 5 days is active, 61 days is inactive.
            ParametriGDPR(true, false, 0, 0, 60);
            bool inattivo = true;
            string errore = "";
            Assert.True(ClsEncryptionSecurity.ChkUltimoAccesso(DateTime.Now.AddDays(-5), ref inattivo, ref errore));
            Assert.False(inattivo);
            Assert.True(ClsEncryptionSecurity.ChkUltimoAccesso(DateTime.Now.AddDays(-61), ref inattivo, ref errore));
            Assert.True(inattivo);
            Assert.True(ClsEncryptionSecurity.ChkUltimoAccesso(null, ref inattivo, ref errore));
            // Unlike a null password date, a null last-access date means not inactive.
            Assert.False(inattivo); // primo accesso
        }
    }
}
