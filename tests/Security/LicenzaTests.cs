/*
 * Tests ClsSecurity's licence checks using licences built in memory or written to a temporary
 * file, none of them valid. Every test replaces the static ClsSecurity.infoLicenza, and Dispose
 * restores the instance captured at construction. The constructor switches messages to the array
 * mode of ClsGestioneMessaggi, and Dispose calls GettMessaggiArray(true) again at the end. The
 * file test reads that text to see that a message was raised. The shared collection keeps these
 * tests from running in parallel with others that use the message manager.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using GestoreFramework;
using GestoreMessaggi;
using Xunit;

namespace Tests.Security
{
    /// <summary>
    /// Regole della licenza di ClsSecurity su licenze fatte dal test (mai una licenza valida): un codice di controllo che non
    /// corrisponde, una versione passata o una data scaduta fanno rifiutare la licenza.
    /// </summary>
    [Collection("GestoreMessaggi")]
    public class LicenzaTests : IDisposable
    {
        /// <summary>
        /// Captured when the instance is created, before a test overwrites the static licence.
        /// </summary>
        private readonly ClsDatiLicenza licenzaPrecedente = ClsSecurity.infoLicenza;
        private readonly ClsSecurity security = new ClsSecurity(null);

        public LicenzaTests()
        {
            ClsGestioneMessaggi.SetMessaggiArray(true);
        }

        public void Dispose()
        {
            ClsSecurity.infoLicenza = licenzaPrecedente;
            ClsGestioneMessaggi.GettMessaggiArray(true);
        }

        /// <summary>
        /// Only the version, the expiry text and the check code vary. The other fields and the
        /// single module BF01 for 5 users stay fixed.
        /// </summary>
        private static ClsDatiLicenza Licenza(string versione, string dataScadenza, string codiceControllo)
        {
            return new ClsDatiLicenza
            {
                RagSocCliente = "Cliente di prova", PivaCliente = "01234567890", ComuneCliente = "Torino", ProvCliente = "TO",
                RagSocRivenditore = "Rivenditore di prova", PivaRivenditore = "09876543210", ComuneRivenditore = "Milano", ProvRivenditore = "MI",
                VersioneProgramma = versione, DataScadenza = dataScadenza, CodiceControllo = codiceControllo, Codice = "PROVA",
                ModuliAcquistati = new List<ClsDatiModulo> { new ClsDatiModulo { CodModulo = "BF01", NumUtenti = 5 } }
            };
        }

        private static string VersioneAttuale { get { return ClsFramework.Versione_StringConPunto(); } }

        /// <summary>
        /// Formats as dd/MM/yyyy with the invariant culture, so the separator is always '/'
        /// whatever the machine's culture.
        /// </summary>
        private static string Data(DateTime data) { return data.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture); }

        [Fact]
        public void LicenzaConCodiceDiControlloCheNonCorrispondeNonEValida()
        {
            // An arbitrary check code with a valid version and date, so only the code mismatch can
            // make the licence invalid.
            ClsSecurity.infoLicenza = Licenza(VersioneAttuale, Data(DateTime.Today.AddYears(1)), "1234567890ABCDEF");
            Assert.False(security.IsLicenzaValida());
        }

        [Fact]
        public void LicenzaSenzaCodiceDiControlloNonEValida()
        {
            ClsSecurity.infoLicenza = Licenza(VersioneAttuale, Data(DateTime.Today.AddYears(1)), string.Empty);
            Assert.False(security.IsLicenzaValida());
        }

        [Fact]
        public void LicenzaDiUnaVersionePrecedenteEScaduta()
        {
            // One below the current first version level. For example, a level of 5 gives a licence
            // version of "4.4.0".
            int versioneLicenza = Convert.ToInt32(ClsFramework.BF_VERSIONE_LIV1) - 1;
            // The check code "0" does not matter here, because only expiry is being tested.
            ClsSecurity.infoLicenza = Licenza(versioneLicenza + ".4.0", Data(DateTime.Today.AddYears(1)), "0");
            Assert.True(security.IsLicenzaScaduta());
        }

        [Fact]
        public void LicenzaConDataPassataEScaduta()
        {
            ClsSecurity.infoLicenza = Licenza(VersioneAttuale, Data(DateTime.Today.AddDays(-1)), "0");
            Assert.True(security.IsLicenzaScaduta());
        }

        [Fact]
        public void LicenzaConDataInAltroFormatoEScaduta()
        {
            // A future date written as yyyy-MM-dd is not in the expected format, and the licence
            // counts as expired.
            ClsSecurity.infoLicenza = Licenza(VersioneAttuale, DateTime.Today.AddYears(1).ToString("yyyy-MM-dd"), "0");
            Assert.True(security.IsLicenzaScaduta());
        }

        [Fact]
        public void LicenzaDellaVersioneAttualeConDataFuturaNonEScaduta()
        {
            ClsSecurity.infoLicenza = Licenza(VersioneAttuale, Data(DateTime.Today.AddDays(1)), "0");
            // Current version and tomorrow's date: not expired, yet still invalid because "0" is
            // not a matching check code.
            Assert.False(security.IsLicenzaScaduta());
            Assert.False(security.IsLicenzaValida());
        }

        [Fact]
        public void FileDiLicenzaConCodiceDiControlloErratoERifiutato()
        {
            string file = Path.GetTempFileName();
            try
            {
                // One KEY:value line per licence field. LIM lists the modules with their user
                // counts.
                File.WriteAllLines(file, new[]
                {
                    "RSC:Cliente di prova", "PIC:01234567890", "COC:Torino", "PRC:TO",
                    "RSR:Rivenditore di prova", "PIR:09876543210", "COR:Milano", "PRR:MI",
                    "VEP:" + VersioneAttuale, "LIM:BF01(5)-BF03(2)", "DAS:" + Data(DateTime.Today.AddYears(1)),
                    "CHECK:abcdef0123", "KEYCLI:PROVA"
                });

                // Reading fails, but the fields have already been loaded. The check code is stored
                // in upper case, LIM gives two modules, and a message has been recorded.
                Assert.False(security.LeggiLicenzaDaFile(file));
                Assert.Equal("ABCDEF0123", ClsSecurity.infoLicenza.CodiceControllo);
                Assert.Equal(2, ClsSecurity.infoLicenza.ModuliAcquistati.Count);
                Assert.NotEqual(string.Empty, ClsGestioneMessaggi.GettMessaggiArray(true));
            }
            finally
            {
                File.Delete(file);
            }
        }
    }
}
