using System;
using GestoreFramework;
using GestoreMessaggi;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Security
{
    public class DatabaseLogin : DatabaseDiProva
    {
        public const string Login = "login_prova", Pwd = "Login.Prova1", Ditta = "DEFAULT", Cambio = "cambio_prova";

        public DatabaseLogin() : base("bf_test_login")
        {
            InserisciAmministratore(Login, Pwd);
            InserisciAmministratore(Cambio, Pwd);
        }
    }

    /// <summary>
    /// ClsSecurity.ValidaLoginBusinessFile su un database con un utente e la sua ditta: la password sbagliata e' rifiutata prima
    /// della licenza; con la password giusta rifiuta la licenza, che qui non c'e'. L'Admin dello script entra con la password vuota
    /// dietro la licenza (ClsSecurity.ImpostaDatiLogin senza i controlli dei moduli).
    /// </summary>
    [Collection("Accessodb.ini")]
    public class LoginTests : IClassFixture<DatabaseLogin>, IDisposable
    {
        private readonly DatabaseLogin db;

        public LoginTests(DatabaseLogin db) { this.db = db; ClsGestioneMessaggi.SetMessaggiArray(true); }

        public void Dispose() { ClsGestioneMessaggi.GettMessaggiArray(true); }

        private static bool Valida(string password)
        {
            bool amministratore, cambioPassword = false;
            return ClsSecurity.ValidaLoginBusinessFile(DatabaseLogin.Login, password, DatabaseLogin.Ditta, out amministratore, false, true, true,
                ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref cambioPassword);
        }

        [Fact]
        public void LaPasswordSbagliataERifiutataPrimaDellaLicenza()
        {
            Assert.False(Valida("Sbagliata.1"));
            string messaggi = ClsGestioneMessaggi.GettMessaggiArray(true);
            Assert.Contains("Combinazione Utente/Password Errata", messaggi);
            Assert.DoesNotContain("licenza", messaggi, StringComparison.OrdinalIgnoreCase);
        }

        [Fact]
        public void LAdminDelDatabaseNuovoEntraConLaPasswordVuotaDietroLaLicenza()
        {
            bool cambioPassword = false;
            Assert.True(ClsSecurity.ImpostaDatiLogin("Admin", "", DatabaseLogin.Ditta, true, false, ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref cambioPassword),
                ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        [Fact]
        public void ConLaPasswordGiustaSenzaLicenzaIlLoginERifiutato()
        {
            Assert.False(Valida(DatabaseLogin.Pwd));
            Assert.DoesNotContain("Combinazione Utente/Password Errata", ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        /// <summary>Cambio password (frm_cambioPassword): la vecchia sbagliata non cambia nulla; con quella giusta il login accetta la nuova.</summary>
        [Fact]
        public void LaPasswordCambiataConLaVecchiaGiustaEAccettataDalLogin()
        {
            string prima = global::DB.Utenti.GetByPk(DatabaseLogin.Cambio).Password;
            Assert.False(ClsSecurity.ChangePassword(DatabaseLogin.Cambio, "Sbagliata.1", "Nuova.Prova2"));
            Assert.Equal(prima, global::DB.Utenti.GetByPk(DatabaseLogin.Cambio).Password);
            Assert.True(ClsSecurity.ChangePassword(DatabaseLogin.Cambio, DatabaseLogin.Pwd, "Nuova.Prova2"));
            bool valido, scaduta = false, forte = false, obbligo = false;
            ClsSecurity.ValidaLogin(DatabaseLogin.Cambio, "Nuova.Prova2", out valido, true, ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref scaduta, ref forte, ref obbligo);
            Assert.True(valido, ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        /// <summary>
        /// "Cripta password" di AggiornaDataBaseBF (ClsGDPR_Helper.ConvertiPwd): la password nella forma precedente (ClsCrypt.Crypta) e'
        /// convertita e il login l'accetta; quella gia' nella forma del login resta com'e', anche se la chiave precedente ne apriva il testo (Pwd.289).
        /// </summary>
        [Fact]
        public void CriptaPasswordConverteSoloLaFormaPrecedente()
        {
            string precedente = "", risultato = "", errore = "";
            db.InserisciAmministratore("ugo_prova", "Pwd.289");
            db.InserisciAmministratore("vecchio_prova", "Pwd.290");
            Assert.True(ClsCrypt.Crypta("Pwd.290", ref precedente, false));
            db.Esegui("UPDATE Utenti SET Password = @p0 WHERE Login = 'vecchio_prova'", precedente);
            string ugo = global::DB.Utenti.GetByPk("ugo_prova").Password;

            Assert.True(ClsGDPR_Helper.ConvertiPwd(ref risultato, ref errore), errore);

            Assert.Equal("Password convertite: 1", risultato);
            Assert.Equal(ugo, global::DB.Utenti.GetByPk("ugo_prova").Password);
            foreach (string[] utente in new[] { new[] { "ugo_prova", "Pwd.289" }, new[] { "vecchio_prova", "Pwd.290" } })
            {
                bool valido, scaduta = false, forte = false, obbligo = false;
                ClsSecurity.ValidaLogin(utente[0], utente[1], out valido, true, ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref scaduta, ref forte, ref obbligo);
                Assert.True(valido, utente[0] + ClsGestioneMessaggi.GettMessaggiArray(true));
            }
        }
    }
}
