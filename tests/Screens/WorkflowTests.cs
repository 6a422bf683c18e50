using System;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseWorkflow : DatabaseSchermate
    {
        public DatabaseWorkflow() : base("bf_test_schermi_workflow")
        {
            // un flusso di due attivita' del gruppo ADMIN (verifica, poi approvazione che chiude il fascicolo) e la prima aperta sulla pratica;
            // le attivita' si aprono con ClsWF_Attivita_Funzionalita.GeneraPrimaAttivita solo con il modulo Flussi della licenza: qui c'e' gia'.
            Esegui("UPDATE Parametri SET CodGruppoSuperWF = 'RESPWF' WHERE id = 0"); // il gruppo dei responsabili dei flussi (l'utente non ne fa parte)
            Esegui("INSERT INTO WF_Email (wfe_CodiceEmail, Testo, Corpo) VALUES ('AVVISO', 'Attivita @wmc_codice_desc@', 'Da svolgere')");
            Esegui("INSERT INTO WF_Mod_Testa (wmt_Codice, wmt_Descrizione, wmt_flgBloccoFascCat, wmt_flgBloccoDoc, wmt_flgAbiliAttPers) VALUES (1, 'Approvazione pratiche', 'S', 'N', 'N')");
            Compito(10, 1, "Verifica documenti", 0, "N");
            Compito(20, 2, "Approvazione", 10, "S");
            Esegui("INSERT INTO Fascicoli_Testa (Codice, CodiceDitta, Descrizione, UtenteCreatore, Automatico, Temporaneo, DataApertura, idWorkFlow, Blocco, Completo) " +
                "VALUES (1, @p0, 'Pratica Rossi', @p1, 'N', 'N', @p2, 1, 'N', 'N')", Ditta, Login, DateTime.Today);
            Esegui("INSERT INTO WF_Attivita (IdAttivitaWorkFlow, CodiceDitta, wmt_Codice, codiceFascicolo, wmc_codice, dataCreazione, CodGruppoInCarico, UtenteApertura, Stato, wmc_CodicePadre) " +
                "VALUES (1, @p0, 1, 1, 10, @p1, 'ADMIN', @p2, 'A', 10)", Ditta, DateTime.Now.AddHours(-1), Login);
        }

        private void Compito(int codice, int riga, string descrizione, int padre, string chiude)
        {
            Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (@p0, @p1, 1, @p2, @p2, '', 'ADMIN', @p3, 'N', 2, @p4, 'N', 'S', 'AVVISO', 'N')",
                codice, riga, descrizione, chiude, padre);
        }
    }

    /// <summary>
    /// FrmWF_Consolle: elenca le attivita' aperte dei gruppi dell'utente; chiusa un'attivita' (FrmWF_ConfermaAttivita, con la password
    /// dell'utente e una nota) si apre l'attivita' che segue nel flusso.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class WorkflowTests : IClassFixture<DatabaseWorkflow>
    {
        private readonly DatabaseWorkflow db;
        public WorkflowTests(DatabaseWorkflow db) { this.db = db; }

        [Fact]
        public void ChiudeUnAttivitaEApreQuellaCheSegue()
        {
            string[] prima, dopo;
            using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdConsolle");
                prima = Finestre.Valori(grd, "DescrizioneFascicolo").Zip(Finestre.Valori(grd, "Stato"), (f, s) => f + "/" + s).ToArray();
                Finestre.Seleziona(grd, "IdAttivitaWorkFlow", "1");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "cmdChiudiAttivita_Click"), f =>
                {
                    if (!(f is FrmWF_ConfermaAttivita)) return false;
                    Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                    Finestre.Trova<Control>(f, "txtNote").Text = "Documenti completi";
                    Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                    return true;
                });
                dopo = Finestre.Valori(grd, "wmc_codice");
            }

            Assert.Equal(new[] { "Pratica Rossi/A" }, prima);
            Assert.Equal("C", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 1"));
            Assert.Equal(DatabaseSchermate.Login, db.Valore("SELECT UtenteChiusura FROM WF_Attivita WHERE IdAttivitaWorkFlow = 1"));
            Assert.Equal("A", db.Valore("SELECT Stato FROM WF_Attivita WHERE wmc_codice = 20 AND codiceFascicolo = 1"));
            Assert.Equal("Documenti completi", db.Valore("SELECT NotePerRespinta FROM WF_Attivita WHERE wmc_codice = 20"));
            Assert.Equal(new[] { "20" }, dopo);
        }

        // FrmWF_TaskGestione: un task con gruppo e tipo e-mail scelti si salva, si riapre dall'elenco dei task e si elimina
        [Fact]
        public void SalvaRiapreEdEliminaUnTask()
        {
            string[] riaperto;
            bool eliminato;
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                RadDropDownList task = Finestre.Trova<RadDropDownList>(frm, "cbTask");
                RadDropDownList gruppo = Finestre.Trova<RadDropDownList>(frm, "cbGruppoUtenti"), mail = Finestre.Trova<RadDropDownList>(frm, "cbTipoMail");
                Schermate.Evento(frm, "btnNuovo_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNome").Text = "Archiviazione";
                Scegli(gruppo, "ADMIN");
                Scegli(mail, "AVVISO");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalva_Click"), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();

                task.SelectedItem = task.FindItemExact("Archiviazione", true);
                Application.DoEvents();
                riaperto = new[] { Finestre.Trova<RadTextBox>(frm, "txtNome").Text, Convert.ToString(gruppo.SelectedValue), Convert.ToString(mail.SelectedValue) };
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnElimina_Click"), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();
                eliminato = task.FindItemExact("Archiviazione", true) == null;
            }

            Assert.Equal(new[] { "Archiviazione", "ADMIN", "AVVISO" }, riaperto);
            Assert.True(eliminato);
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM WF_Mod_Corpo WHERE wmc_nome = 'Archiviazione'"));
        }

        [Fact]
        public void RifiutaUnTaskSenzaGruppo()
        {
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                Schermate.Evento(frm, "btnNuovo_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNome").Text = "Protocollo";
                Scegli(Finestre.Trova<RadDropDownList>(frm, "cbTipoMail"), "AVVISO");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalva_Click"), Finestre.Tasto("btnYes"));
                Assert.Contains("Nessun gruppo utenti impostato!!", Schermate.Messaggi());
            }

            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM WF_Mod_Corpo WHERE wmc_nome = 'Protocollo'"));
        }

        // Frm_WF_PermessiAttivitaGruppi (Visibilita' del task): i permessi salvati per ADMIN si rileggono sotto il codice del task
        [Fact]
        public void SalvaIPermessiDeiGruppiSottoIlTask()
        {
            db.Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (30, 30, -99999, 'Firma', 'Firma', '', 'ADMIN', 'N', 'N', 1, 0, 'N', 'N', 'AVVISO', 'N')");
            string[] riletti = null;
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                RadDropDownList task = Finestre.Trova<RadDropDownList>(frm, "cbTask");
                task.SelectedItem = task.FindItemExact("Firma", true);
                Application.DoEvents();
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnViibilita_Click"), f =>
                {
                    if (!(f is Frm_WF_PermessiAttivitaGruppi)) return false;
                    Finestre.Trova<RadGridView>(f, "grd").Rows.Single(r => (string)r.Cells["CodGruppo"].Value == "ADMIN").Cells["Permesso"].Value = true;
                    Finestre.Trova<RadButton>(f, "btnSalva").PerformClick();
                    return true;
                });
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnViibilita_Click"), f =>
                {
                    if (!(f is Frm_WF_PermessiAttivitaGruppi)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    riletti = Finestre.Valori(grd, "wmc_codice").Zip(Finestre.Valori(grd, "Permesso"), (c, p) => c + "/" + p).ToArray();
                    f.Close();
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            Assert.Equal(new[] { "30/True" }, riletti);
            Assert.Equal("S", db.Valore("SELECT Permesso FROM WF_Attivita_Gruppi WHERE wmc_codice = 30 AND CodGruppo = 'ADMIN'"));
        }

        /// <summary>Sceglie la voce della tendina come l'utente: entra nella tendina e la sceglie (la schermata la lascia salvando).</summary>
        private static void Scegli(RadDropDownList tendina, object valore)
        {
            tendina.Focus();
            tendina.SelectedValue = valore;
        }
    }
}
