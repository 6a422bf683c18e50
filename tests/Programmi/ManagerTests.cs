/*
 * Checks the Manager program's FrmManager window against a test database. DatabaseManager, an
 * xUnit class fixture built once for the class, creates the database through DatabaseDiProva, adds
 * an administrator and logs in with it. Before every test the constructor empties
 * KEY_ModuliAttivati, inserts four rows spread over three machines and opens a new FrmManager,
 * whose two grids are found by name. The tests select rows with Finestre.Seleziona, press menu
 * items and answer the dialog that opens through Finestre.ConRisposte. They then count rows in the
 * database through Moduli and read the grids again.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Manager;
using Telerik.WinControls.UI;
using Utility;
using Xunit;

namespace Tests.Programmi
{
    /// <summary>
    /// Built once and shared by every test of ManagerTests, so the administrator and the login
    /// persist across tests, while the module rows are reset in the ManagerTests constructor.
    /// </summary>
    public class DatabaseManager : DatabaseDiProva
    {
        /// <summary>
        /// Clear-text credentials: InserisciAmministratore stores the password encrypted, and
        /// ImpostaDatiLogin receives the same clear value.
        /// </summary>
        public const string Login = "manager_prova", Pwd = "Manager.Prova1";

        public DatabaseManager() : base("bf_test_manager")
        {
            // Un amministratore fatto dal test; il login parte da ClsSecurity.ImpostaDatiLogin senza i controlli di licenza dei moduli.
            InserisciAmministratore(Login, Pwd);
            // ImpostaDatiLogin fills this by reference; its value is not checked here.
            bool cambioPassword = false;
            Assert.True(ClsSecurity.ImpostaDatiLogin(Login, Pwd, "DEFAULT", true, false, ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref cambioPassword));
        }
    }

    /// <summary>
    /// Manager.exe: FrmManager elenca le macchine di KEY_ModuliAttivati e i moduli della macchina scelta, elimina una macchina
    /// o un modulo dopo la conferma e sposta un modulo sulla macchina scelta in FrmSpostaModulo.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class ManagerTests : IClassFixture<DatabaseManager>, IDisposable
    {
        private readonly DatabaseManager db;
        private readonly FrmManager frm;
        private readonly RadGridView grdPC, grdModuli;

        /// <summary>
        /// xUnit builds a new instance for every test, so this runs before each one and gives it
        /// freshly seeded rows and a newly loaded form.
        /// </summary>
        public ManagerTests(DatabaseManager db)
        {
            this.db = db;
            db.Esegui("DELETE FROM KEY_ModuliAttivati");
            // Seed: PC1 has BF01 and BF03, PC2 has BF01, and PC3 has BF05. Each IdMacchina is
            // "ID-" plus the machine name, the same pairing that Moduli queries.
            foreach (string[] r in new[] { new[] { "PC1", "BF01" }, new[] { "PC1", "BF03" }, new[] { "PC2", "BF01" }, new[] { "PC3", "BF05" } })
                db.Esegui("INSERT INTO KEY_ModuliAttivati (Id, NomeModulo, IdMacchina, NomeMacchina, DataAttivazione) VALUES (1, @p0, @p1, @p2, @p3)",
                    r[1], "ID-" + r[0], r[0], DateTime.Today);
            // Switched on before the form opens, so messages raised while it loads are collected
            // too.
            ClsGestioneMessaggi.SetMessaggiArray(true);
            frm = new FrmManager();
            frm.Show();
            // Lets the events queued by Show run, so the grids are filled before they are looked
            // up and read.
            Application.DoEvents();
            grdPC = Finestre.Trova<RadGridView>(frm, "GrdPC");
            grdModuli = Finestre.Trova<RadGridView>(frm, "GrdModuli");
        }

        public void Dispose()
        {
            frm.Dispose();
            // Paired with SetMessaggiArray in the constructor; the returned text is not used here.
            ClsGestioneMessaggi.GettMessaggiArray(true);
        }

        private int Moduli(string macchina, string modulo = null)
        {
            return db.Conta("SELECT COUNT(*) FROM KEY_ModuliAttivati WHERE NomeMacchina = @p0 AND IdMacchina = @p1 AND (@p2 = '' OR NomeModulo = @p2)",
                macchina, "ID-" + macchina, modulo ?? "");
        }

        [Fact]
        public void ElencaLeMacchineEIModuliDellaMacchinaScelta()
        {
            // PC1 has two rows in the table but appears once: the grid lists each machine one
            // time, in this order.
            Assert.Equal(new[] { "PC1", "PC2", "PC3" }, Finestre.Valori(grdPC, "NomeMacchina"));
            Assert.Equal(new[] { "ID-PC1", "ID-PC2", "ID-PC3" }, Finestre.Valori(grdPC, "IdMacchina"));

            Finestre.Seleziona(grdPC, "NomeMacchina", "PC1");
            Assert.Equal(new[] { "BF01", "BF03" }, Finestre.Valori(grdModuli, "NomeModulo"));
            Finestre.Seleziona(grdPC, "NomeMacchina", "PC3");
            Assert.Equal(new[] { "BF05" }, Finestre.Valori(grdModuli, "NomeModulo"));
        }

        [Fact]
        public void EliminaIlModuloSceltoDopoLaConferma()
        {
            Finestre.Seleziona(grdPC, "NomeMacchina", "PC1");
            Finestre.Seleziona(grdModuli, "NomeModulo", "BF03");
            // Cancel on the confirmation must leave the row in place. The selection is then made
            // again before the attempt that is confirmed with OK.
            Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenu", "btnEliminaModulo"), Finestre.Tasto("btnCancel"));
            Assert.Equal(1, Moduli("PC1", "BF03"));

            Finestre.Seleziona(grdPC, "NomeMacchina", "PC1");
            Finestre.Seleziona(grdModuli, "NomeModulo", "BF03");
            Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenu", "btnEliminaModulo"), Finestre.Tasto("btnOK"));
            Assert.Equal(0, Moduli("PC1", "BF03"));
            // Only the chosen pair is removed: BF01 stays on PC1 and on PC2.
            Assert.Equal(1, Moduli("PC1", "BF01"));
            Assert.Equal(1, Moduli("PC2", "BF01"));
        }

        [Fact]
        public void EliminaLaMacchinaConTuttiISuoiModuli()
        {
            Finestre.Seleziona(grdPC, "NomeMacchina", "PC1");
            Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenu", "btnEliminaMacchina"), Finestre.Tasto("btnOK"));

            Assert.Equal(0, Moduli("PC1"));
            Assert.Equal(new[] { "PC2", "PC3" }, Finestre.Valori(grdPC, "NomeMacchina"));
        }

        [Fact]
        public void SpostaIlModuloSullaMacchinaScelta()
        {
            // Filled inside the answer callback while FrmSpostaModulo is still open, and asserted
            // after ConRisposte returns.
            string[] altre = null;
            Finestre.Seleziona(grdPC, "NomeMacchina", "PC1");
            Finestre.Seleziona(grdModuli, "NomeModulo", "BF03");
            Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenu", "btnSpostaModulo"), f =>
            {
                // Any other modal form gets false, so the timer keeps polling until the move form
                // shows.
                if (!(f is FrmSpostaModulo)) return false;
                RadGridView grd = Finestre.Trova<RadGridView>(f, "GrdPC");
                altre = Finestre.Valori(grd, "NomeMacchina");
                Finestre.Seleziona(grd, "NomeMacchina", "PC3");
                Finestre.Trova<Button>(f, "btnConferma").PerformClick();
                return true;
            });

            // The source machine PC1 is not offered as a target.
            Assert.Equal(new[] { "PC2", "PC3" }, altre);
            Assert.Equal(0, Moduli("PC1", "BF03"));
            Assert.Equal(1, Moduli("PC3", "BF03"));
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MSG_MODSPOSTATO, "BF03", "PC3"), ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        [Fact]
        public void NonSpostaIlModuloSuUnaMacchinaCheLoHaGia()
        {
            Finestre.Seleziona(grdPC, "NomeMacchina", "PC1");
            Finestre.Seleziona(grdModuli, "NomeModulo", "BF01");
            Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenu", "btnSpostaModulo"), f =>
            {
                if (!(f is FrmSpostaModulo)) return false;
                Finestre.Seleziona(Finestre.Trova<RadGridView>(f, "GrdPC"), "NomeMacchina", "PC2");
                Finestre.Trova<Button>(f, "btnConferma").PerformClick();
                return true;
            });

            Assert.Equal(1, Moduli("PC1", "BF01"));
            Assert.Equal(1, Moduli("PC2", "BF01"));
            // BF01 is already on PC2, so both rows stay and the message names the module and the
            // target.
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_MODULO_GIA_ASSEGNATO, "BF01", "PC2"), ClsGestioneMessaggi.GettMessaggiArray(true));
        }
    }
}
