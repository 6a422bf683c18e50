/*
 * End-to-end tests for the workflow screens: DatabaseWorkflow fills a test database once with two
 * flow models, their tasks and three dossiers, each with an open first activity. The tests open
 * the real forms and fire their click handlers. Where a form opens a dialog, the test fills that
 * dialog from a handler and then reads grid cells and database values back. Every test in the
 * class shares the one fixture database. Most tests therefore use their own codes, or delete the
 * rows they add in a finally block, so that what they add does not reach the others.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// Test database seeded in its constructor: fixed Parametri, an e-mail template, one category,
    /// flow models 1 and 2 with two chained tasks each, and dossiers 1 to 3, each holding an open
    /// activity on task 10 of model 1.
    /// </summary>
    public class DatabaseWorkflow : DatabaseSchermate
    {
        /// <summary>
        /// The inserts run in this order because each activity refers to a dossier, a model and a
        /// task that must already exist.
        /// </summary>
        public DatabaseWorkflow() : base("bf_test_schermi_workflow")
        {
            // un flusso di due attivita' del gruppo ADMIN (verifica, poi approvazione che chiude il fascicolo) e la prima aperta sulla pratica;
            // le attivita' si aprono con ClsWF_Attivita_Funzionalita.GeneraPrimaAttivita solo con il modulo Flussi della licenza: qui c'e' gia'.
            Esegui("UPDATE Parametri SET CodGruppoSuperWF = 'RESPWF' WHERE id = 0"); // il gruppo dei responsabili dei flussi (l'utente non ne fa parte)
            // The AVVISO template is the e-mail code that every task row in this file points to,
            // so it must exist before any task is written.
            Esegui("INSERT INTO WF_Email (wfe_CodiceEmail, Testo, Corpo) VALUES ('AVVISO', 'Attivita @wmc_codice_desc@', 'Da svolgere')");
            // Category 1 is the one the model test later picks in the categories grid as CodiceTp
            // 1.
            Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (1, 'Contratti')"); // la categoria che un modello puo' fascicolare
            // Model 1 has wmt_flgBloccoFascCat set to 'S' and no category rows; the test that
            // closes its last activity relies on exactly this combination.
            Esegui("INSERT INTO WF_Mod_Testa (wmt_Codice, wmt_Descrizione, wmt_flgBloccoFascCat, wmt_flgBloccoDoc, wmt_flgAbiliAttPers) VALUES (1, 'Approvazione pratiche', 'S', 'N', 'N')");
            // Task 10 is row 1 with parent 0 and does not close the dossier. It is the task every
            // seeded activity starts on.
            Compito(1, 10, 1, "Verifica documenti", 0, "N");
            // Task 20 has task 10 as its parent and closes the dossier ('S'), so closing an
            // activity on task 10 should open one on task 20.
            Compito(1, 20, 2, "Approvazione", 10, "S");
            // Model 2 is the target when an activity is moved to a new flow; its first task, 30,
            // is the one that dialog shows by default.
            Esegui("INSERT INTO WF_Mod_Testa (wmt_Codice, wmt_Descrizione, wmt_flgBloccoFascCat, wmt_flgBloccoDoc, wmt_flgAbiliAttPers) VALUES (2, 'Archiviazione', 'N', 'N', 'N')");
            Compito(2, 30, 1, "Protocollo", 0, "N");
            Compito(2, 40, 2, "Scansione", 30, "S");
            // tre pratiche, ciascuna con la prima attivita' aperta: la console le elenca dalla piu' recente (1, 2, 3)
            Pratica(1, "Pratica Rossi");
            // The codes 1, 2 and 3 also become the activity ids, which the console tests select by
            // IdAttivitaWorkFlow.
            Pratica(2, "Pratica Bianchi");
            Pratica(3, "Pratica Verdi");
        }

        /// <summary>
        /// Adds dossier codice and its open activity with the same id. The activity's creation time
        /// is codice hours in the past, so the lower the code, the more recent the activity.
        /// </summary>
        private void Pratica(int codice, string descrizione)
        {
            Esegui("INSERT INTO Fascicoli_Testa (Codice, CodiceDitta, Descrizione, UtenteCreatore, Automatico, Temporaneo, DataApertura, idWorkFlow, Blocco, Completo) " +
                "VALUES (@p0, @p1, @p2, @p3, 'N', 'N', @p4, 1, 'N', 'N')", codice, Ditta, descrizione, Login, DateTime.Today);
            // @p0 fills both IdAttivitaWorkFlow and codiceFascicolo. For codice 2 the row gets id
            // 2, dossier 2, state 'A', task 10 and a creation time of DateTime.Now.AddHours(-2).
            Esegui("INSERT INTO WF_Attivita (IdAttivitaWorkFlow, CodiceDitta, wmt_Codice, codiceFascicolo, wmc_codice, dataCreazione, CodGruppoInCarico, UtenteApertura, Stato, wmc_CodicePadre) " +
                "VALUES (@p0, @p1, 1, @p0, 10, @p2, 'ADMIN', @p3, 'A', 10)", codice, Ditta, DateTime.Now.AddHours(-codice), Login);
        }

        /// <summary>
        /// Adds one task of a flow model: group ADMIN, AVVISO e-mail, an estimate of 2 days, notes
        /// enabled, and the description used as both name and activity text.
        /// </summary>
        private void Compito(int flusso, int codice, int riga, string descrizione, int padre, string chiude)
        {
            // The placeholders follow the argument order, not the column order: @p5 is the flow,
            // @p2 fills both wmc_nome and wmc_descrAtt, @p3 is the closing flag and @p4 the
            // parent. Compito(1, 20, 2, ...) therefore writes task 20 as row 2 of model 1.
            Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (@p0, @p1, @p5, @p2, @p2, '', 'ADMIN', @p3, 'N', 2, @p4, 'N', 'S', 'AVVISO', 'N')",
                codice, riga, descrizione, chiude, padre, flusso);
        }
    }

    /// <summary>
    /// FrmWF_ModGestione: un modello si scrive nelle sue griglie (testata, categorie, attivita'), si salva, si riapre dalla lista,
    /// si duplica e si elimina.
    /// FrmWF_Consolle: elenca le attivita' aperte dei gruppi dell'utente; i comandi agiscono sull'attivita' scelta nella griglia.
    /// Chiusa un'attivita' (FrmWF_ConfermaAttivita, con la password dell'utente e una nota) si apre l'attivita' che segue nel flusso.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class WorkflowTests : IClassFixture<DatabaseWorkflow>
    {
        /// <summary>
        /// The fixture that xUnit builds once for the whole class; tests use it to seed rows and to
        /// read results straight from the tables.
        /// </summary>
        private readonly DatabaseWorkflow db;
        public WorkflowTests(DatabaseWorkflow db) { this.db = db; }

        /// <summary>Un tasto sulla griglia come lo preme l'utente (Giu' sulla riga nuova ne fa un record).</summary>
        private static void Tasto(RadGridView grd, Keys tasto)
        {
            // Invokes DataGridView's non-public ProcessDataGridViewKey by reflection, so the grid
            // runs its own keyboard handling. The call can only succeed if grd derives from
            // DataGridView.
            typeof(DataGridView).GetMethod("ProcessDataGridViewKey", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grd, new object[] { new KeyEventArgs(tasto) });
            // Drains the message queue so the grid finishes reacting to the key before the next
            // step reads or writes it.
            Application.DoEvents();
        }

        /// <summary>Un'attivita' scritta nella riga nuova delle attivita' e aggiunta con Giu'.</summary>
        private static void Attivita(RadGridView corpo, string nome, string descrizione, int giorni, int padre, bool chiude)
        {
            // Each value goes into the grid's new row by column name, and the Down key at the end
            // commits that row. Calling the helper twice therefore gives two rows in call order.
            Schermate.Scrivi(corpo, "nome", nome);
            Schermate.Scrivi(corpo, "descrAtt", descrizione);
            Schermate.Scrivi(corpo, "codGruppo", "ADMIN");
            Schermate.Scrivi(corpo, "ggStima", giorni);
            Schermate.Scrivi(corpo, "wmc_CodiceEmail", "AVVISO");
            Schermate.Scrivi(corpo, "padreId", padre);
            Schermate.Scrivi(corpo, "flgChiusura", chiude);
            // Without this key the values would stay in the uncommitted new row, and the next call
            // would overwrite them.
            Tasto(corpo, Keys.Down);
        }

        [Fact]
        public void ScriveUnModelloCheSiRiapreDallaLista()
        {
            string[] righe;
            clsWF_MCorpo[] attivita;
            using (FrmWF_ModGestione frm = Schermate.Apri<FrmWF_ModGestione>())
            {
                Schermate.NessunMessaggio();
                // Both grids are looked up once because the test writes to them before saving and
                // reads them back after the model is reloaded.
                RadGridView corpo = Finestre.Trova<RadGridView>(frm, "gridCorpo"), categorie = Finestre.Trova<RadGridView>(frm, "gridTestaCatego");
                // New clears the form for a new model before the header, categories and tasks are
                // written.
                Schermate.Evento(frm, "btnNuovo_Click");
                Schermate.Scrivi(Finestre.Trova<RadGridView>(frm, "gridTesta"), "Descrizione", "Contratti fornitori");
                Schermate.Scrivi(categorie, "CodiceTp", 1);
                Tasto(categorie, Keys.Down);
                Attivita(corpo, "Verifica", "Verifica contratto", 3, 0, false);
                // The parent is read from the bound object of the first committed row, so the
                // second task points at whatever code the grid gave the first one.
                Attivita(corpo, "", "Firma del responsabile", 1, ((clsWF_MCorpo)corpo.Rows[0].DataBoundItem).codice, true);

                // The first save must fail, which shows that validation runs over the tasks before
                // anything is written.
                Schermate.Evento(frm, "btnSalva_Click"); // la seconda attivita' non ha nome
                Assert.Contains("Nome attività obbligatorio!", Schermate.Messaggi());
                // The model header is missing from the table, so the failed save wrote no part of
                // the model.
                Assert.Equal("0", db.Valore("SELECT COUNT(*) FROM WF_Mod_Testa WHERE wmt_Descrizione = 'Contratti fornitori'"));
                // The rejected save leaves both rows in the grid. The second row is made current
                // so the name written next lands in it and not in the first.
                corpo.Rows[1].IsCurrent = true;
                Schermate.Scrivi(corpo, "nome", "Firma");
                Schermate.Evento(frm, "btnSalva_Click");
                Schermate.NessunMessaggio();

                // Selecting the saved model's code in the list reloads all three grids from the
                // database; the form's own state is not what gets read back.
                Finestre.Trova<RadDropDownList>(frm, "cbModelli").SelectedValue = int.Parse(db.Valore("SELECT wmt_Codice FROM WF_Mod_Testa WHERE wmt_Descrizione = 'Contratti fornitori'"));
                Schermate.NessunMessaggio();
                Assert.Equal(new[] { "1" }, Finestre.Valori(categorie, "CodiceTp"));
                // Each reloaded task row becomes one string of six cells joined by '/', for
                // example "Verifica/Verifica contratto/ADMIN/3/AVVISO/False". The values are
                // copied out while the form is still open.
                righe = corpo.Rows.Select(r => string.Join("/", new[] { "nome", "descrAtt", "codGruppo", "ggStima", "wmc_CodiceEmail", "flgChiusura" }.Select(c => r.Cells[c].Value))).ToArray();
                attivita = corpo.Rows.Select(r => (clsWF_MCorpo)r.DataBoundItem).ToArray();
            }

            // The closing flag comes back as a boolean, False for the first task and True for the
            // second, after being written as a bool.
            Assert.Equal(new[] { "Verifica/Verifica contratto/ADMIN/3/AVVISO/False", "Firma/Firma del responsabile/ADMIN/1/AVVISO/True" }, righe);
            // The first task's parent is 0. The second task's parent equals the first task's code
            // as reloaded, so the parent link survived the save.
            Assert.Equal(new[] { 0, attivita[0].codice }, attivita.Select(a => a.padreId));
        }

        [Fact]
        public void DuplicaUnModelloEEliminaLaCopia()
        {
            // Model 50, its category and its tasks 500 and 501 are seeded directly. Task 501 is
            // the closing one, with 500 as its parent.
            db.Esegui("INSERT INTO WF_Mod_Testa (wmt_Codice, wmt_Descrizione, wmt_flgBloccoFascCat, wmt_flgBloccoDoc, wmt_flgAbiliAttPers) VALUES (50, 'Ordini', 'N', 'N', 'N')");
            db.Esegui("INSERT INTO WF_Mod_Testa_Categorie (wmp_CodiceWmt, wmp_CodiceTp, wmp_flgObblig) VALUES (50, 1, 'N')");
            // One INSERT with two value tuples writes both tasks.
            db.Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (500, 0, 50, 'Ricezione', '', '', 'ADMIN', 'N', 'N', 1, 0, 'N', 'N', 'AVVISO', 'N'), " +
                "(501, 1, 50, 'Evasione', '', '', 'ADMIN', 'S', 'N', 1, 500, 'N', 'N', 'AVVISO', 'N')");
            using (FrmWF_ModGestione frm = Schermate.Apri<FrmWF_ModGestione>())
            {
                RadDropDownList modelli = Finestre.Trova<RadDropDownList>(frm, "cbModelli");
                modelli.SelectedValue = 50;
                // Duplicating works on the model currently selected in cbModelli, here 50.
                Schermate.Evento(frm, "btnDuplica_Click");
                Schermate.NessunMessaggio();
                // The copy has the same description, so the highest code carrying it must be a new
                // model and not 50 itself.
                string copia = db.Valore("SELECT MAX(wmt_Codice) FROM WF_Mod_Testa WHERE wmt_Descrizione = 'Ordini'");
                Assert.NotEqual("50", copia);
                // A self-join goes from the copy's Evasione task to the row its padreId names. The
                // result has to be a task called Ricezione.
                Assert.Equal("Ricezione", db.Valore("SELECT p.wmc_nome FROM WF_Mod_Corpo f JOIN WF_Mod_Corpo p ON p.wmc_codice = f.wmc_padreId " +
                    "WHERE f.wmc_CodiceWmt = @p0 AND f.wmc_nome = 'Evasione'", int.Parse(copia)));

                modelli.SelectedValue = int.Parse(copia);
                // The delete asks for confirmation; the test answers with the Yes button.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnElimina_Click"), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();
                // After the delete the copy has no tasks left.
                Assert.Equal("0", db.Valore("SELECT COUNT(*) FROM WF_Mod_Corpo WHERE wmc_CodiceWmt = @p0", int.Parse(copia)));
            }
            // The original model 50 remains under the description that was copied.
            Assert.Equal("50", db.Valore("SELECT wmt_Codice FROM WF_Mod_Testa WHERE wmt_Descrizione = 'Ordini'"));
        }

        [Fact]
        public void ChiudeUnAttivitaEApreQuellaCheSegue()
        {
            string[] prima, dopo;
            using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdConsolle");
                // Fascicle descriptions and states are zipped row by row, giving entries like
                // "Pratica Rossi/A" in the console's display order.
                prima = Finestre.Valori(grd, "DescrizioneFascicolo").Zip(Finestre.Valori(grd, "Stato"), (f, s) => f + "/" + s).ToArray();
                Finestre.Seleziona(grd, "IdAttivitaWorkFlow", "2"); // la seconda riga
                // Closing opens FrmWF_ConfermaAttivita. The handler fills the user's password and
                // a note, then confirms.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "cmdChiudiAttivita_Click"), f =>
                {
                    // Returning false leaves any other form unhandled by this callback.
                    if (!(f is FrmWF_ConfermaAttivita)) return false;
                    Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                    Finestre.Trova<Control>(f, "txtNote").Text = "Documenti completi";
                    Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                    return true;
                });
                // The task codes are read after the close, so the grid shows the activity that was
                // opened in response.
                dopo = Finestre.Valori(grd, "wmc_codice");
            }

            Assert.Equal(new[] { "Pratica Rossi/A", "Pratica Bianchi/A", "Pratica Verdi/A" }, prima);
            // Activity 2 is closed and records the logged-in user as the one who closed it.
            Assert.Equal("C", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 2"));
            Assert.Equal(DatabaseSchermate.Login, db.Valore("SELECT UtenteChiusura FROM WF_Attivita WHERE IdAttivitaWorkFlow = 2"));
            Assert.Equal("A", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 3"));
            // Activity 3 is untouched, and dossier 2 now has an open activity on task 20, the
            // child of task 10.
            Assert.Equal("A", db.Valore("SELECT Stato FROM WF_Attivita WHERE wmc_codice = 20 AND codiceFascicolo = 2"));
            // The note typed in the confirmation dialog is stored on the new activity, in
            // NotePerRespinta.
            Assert.Equal("Documenti completi", db.Valore("SELECT NotePerRespinta FROM WF_Attivita WHERE wmc_codice = 20"));
            Assert.Equal("20", dopo[0]); // la nuova attivita', la piu' recente
        }

        [Fact]
        public void LaNotaVaAllAttivitaSceltaESiVedeSubitoNellaSuaRiga()
        {
            string nota;
            using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdConsolle");
                // The note button acts on the selected row, so the activity is chosen first.
                Finestre.Seleziona(grd, "IdAttivitaWorkFlow", "3"); // l'ultima riga, che nessun altro test chiude
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnNote_Click"), f =>
                {
                    if (!(f is FrmWF_EditNote)) return false;
                    Finestre.Trova<Control>(f, "txtNote").Text = "Manca la firma";
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    return true;
                });
                // The note is read from the row whose id is 3, not from whatever row is current,
                // which shows that the grid refreshed that row in place.
                nota = Convert.ToString(grd.Rows.Single(r => Convert.ToString(r.Cells["IdAttivitaWorkFlow"].Value) == "3").Cells["NoteUtente"].Value);
            }

            Assert.Equal("Manca la firma", db.Valore("SELECT NoteUtente FROM WF_Attivita WHERE IdAttivitaWorkFlow = 3"));
            // Conta confirms that no other activity received a note, so the note did not go to a
            // different row.
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM WF_Attivita WHERE NoteUtente IS NOT NULL AND IdAttivitaWorkFlow <> 3"));
            Assert.Equal("Manca la firma", nota);
        }

        [Fact]
        public void IlNuovoFlussoMostraLaSuaPrimaAttivitaEApreQuellaScelta()
        {
            string mostrata = null;
            // The new-flow command is only for the group set as CodGruppoSuperWF in the fixture,
            // so the user joins RESPWF for this test. The finally block removes the user even when
            // an assertion inside fails.
            db.Esegui("INSERT INTO Gruppi_AssociazioneUtenti (CodGruppo, Utente) VALUES ('RESPWF', @p0)", DatabaseSchermate.Login); // il comando e' dei responsabili
            try
            {
                using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
                {
                    // Activity 1, the open task 10 of dossier 1, is the one moved to another flow.
                    Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdConsolle"), "IdAttivitaWorkFlow", "1");
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSelezionaNuovoFlusso_Click"), f =>
                    {
                        if (!(f is Frm_WF_SelezionaNuovoFlusso)) return false;
                        RadDropDownList attivita = Finestre.Trova<RadDropDownList>(f, "ddlAttivita");
                        mostrata = attivita.Text;
                        // The list first shows Protocollo, task 30 of model 2. Index 1 selects the
                        // next entry, and the result below shows that entry became task 40.
                        attivita.SelectedIndex = 1;
                        Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                        Schermate.Evento(f, "btnSalvaEsci_Click");
                        return true;
                    });
                }
            }
            finally { db.Esegui("DELETE FROM Gruppi_AssociazioneUtenti WHERE CodGruppo = 'RESPWF'"); }

            // The dialog opened with model 2's first task already shown.
            Assert.Equal("Protocollo", mostrata);
            Assert.Equal("C", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 1"));
            // The old activity is closed, and dossier 1 has an open activity on task 40 of model
            // 2, the one chosen in the dialog.
            Assert.Equal("40", db.Valore("SELECT wmc_codice FROM WF_Attivita WHERE wmt_Codice = 2 AND codiceFascicolo = 1 AND Stato = 'A'"));
        }

        [Fact]
        public void IlNuovoFlussoRifiutatoMostraIlSuoMessaggio()
        {
            string messaggi, stato;
            // un'attivita' dell'approvazione, il task che chiude il fascicolo: non passa a un altro flusso (E494)
            db.Esegui("INSERT INTO WF_Attivita (IdAttivitaWorkFlow, CodiceDitta, wmt_Codice, codiceFascicolo, wmc_codice, dataCreazione, CodGruppoInCarico, UtenteApertura, Stato, wmc_CodicePadre) " +
                "VALUES (9, @p0, 1, 3, 20, @p1, 'ADMIN', @p2, 'A', 10)", DatabaseSchermate.Ditta, DateTime.Now.AddHours(-9), DatabaseSchermate.Login);
            try
            {
                using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
                {
                    // Activity 9, added just above on task 20 of dossier 3, is selected by its id.
                    Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdConsolle"), "IdAttivitaWorkFlow", "9");
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSelezionaNuovoFlusso_Click"), f =>
                    {
                        if (!(f is Frm_WF_SelezionaNuovoFlusso)) return false;
                        Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                        Schermate.Evento(f, "btnSalvaEsci_Click");
                        return true;
                    });
                    // The messages are collected while the form is open, so the rejection shown by
                    // the dialog can be checked.
                    messaggi = Schermate.Messaggi();
                }
                stato = db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 9");
            }
            finally { db.Esegui("DELETE FROM WF_Attivita WHERE IdAttivitaWorkFlow = 9"); }

            // The rejection carries code E494, and the activity is still open.
            Assert.Contains("E494", messaggi);
            Assert.Equal("A", stato);
        }

        // FrmWF_TaskGestione: un task con gruppo e tipo e-mail scelti si salva, si riapre dall'elenco dei task e si elimina
        [Fact]
        public void SalvaRiapreEdEliminaUnTask()
        {
            string[] riaperto;
            bool eliminato;
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                // The task list is kept so the saved task can be found by its name, reopened and
                // then checked as gone.
                RadDropDownList task = Finestre.Trova<RadDropDownList>(frm, "cbTask");
                RadDropDownList gruppo = Finestre.Trova<RadDropDownList>(frm, "cbGruppoUtenti"), mail = Finestre.Trova<RadDropDownList>(frm, "cbTipoMail");
                Schermate.Evento(frm, "btnNuovo_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNome").Text = "Archiviazione";
                Scegli(gruppo, "ADMIN");
                Scegli(mail, "AVVISO");
                // Saving asks for confirmation; Yes lets the save go ahead.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalva_Click"), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();

                // The saved task is found by its exact name and selected, which reloads the form's
                // fields from it.
                task.SelectedItem = task.FindItemExact("Archiviazione", true);
                Application.DoEvents();
                // Name, group and e-mail type are captured from the reloaded controls before the
                // delete clears them.
                riaperto = new[] { Finestre.Trova<RadTextBox>(frm, "txtNome").Text, Convert.ToString(gruppo.SelectedValue), Convert.ToString(mail.SelectedValue) };
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnElimina_Click"), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();
                // After the delete the task's name is no longer in the list.
                eliminato = task.FindItemExact("Archiviazione", true) == null;
            }

            Assert.Equal(new[] { "Archiviazione", "ADMIN", "AVVISO" }, riaperto);
            Assert.True(eliminato);
            // No task row with this name is left in the table.
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM WF_Mod_Corpo WHERE wmc_nome = 'Archiviazione'"));
        }

        [Fact]
        public void RifiutaUnTaskSenzaGruppo()
        {
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                Schermate.Evento(frm, "btnNuovo_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNome").Text = "Senza gruppo";
                Scegli(Finestre.Trova<RadDropDownList>(frm, "cbTipoMail"), "AVVISO");
                // The group is the only value left empty, and even with the save confirmed it is
                // rejected with this message.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalva_Click"), Finestre.Tasto("btnYes"));
                Assert.Contains("Nessun gruppo utenti impostato!!", Schermate.Messaggi());
            }

            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM WF_Mod_Corpo WHERE wmc_nome = 'Senza gruppo'"));
        }

        // lettere che non trovano un gruppo scritte sopra quello scelto: Salva da' il rifiuto della schermata, Ripristina ed ESCI la chiudono
        [Fact]
        public void RifiutaUnGruppoScrittoCheNonEsiste()
        {
            // Task 70 is seeded with group ADMIN, so the test can check afterwards that the failed
            // edit did not change it.
            db.Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (70, 70, -99999, 'Revisione', 'Revisione', '', 'ADMIN', 'N', 'N', 1, 0, 'N', 'N', 'AVVISO', 'N')");
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                RadDropDownList task = Finestre.Trova<RadDropDownList>(frm, "cbTask"), gruppo = Finestre.Trova<RadDropDownList>(frm, "cbGruppoUtenti");
                task.SelectedItem = task.FindItemExact("Revisione", true);
                Application.DoEvents();
                gruppo.Focus();
                // Clearing the index before setting the text leaves letters in the box with no
                // item selected behind them.
                gruppo.SelectedIndex = -1; // le lettere che non trovano una voce: nessuna voce scelta
                gruppo.Text = "Xyz";
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalva_Click"), Finestre.Tasto("btnYes"));
                Assert.Contains("Nessun gruppo utenti impostato!!", Schermate.Messaggi());
                // Ripristina asks for confirmation; Yes restores the task, and only then does Esci
                // close the form without blocking on the changes.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnRipristina_Click"), Finestre.Tasto("btnYes"));
                Schermate.Evento(frm, "btnEsci_Click");
                // After Esci the form is hidden.
                Assert.False(frm.Visible);
            }

            // The stored group is still ADMIN, so nothing from the rejected edit was saved.
            Assert.Equal("ADMIN", db.Valore("SELECT wmc_CodGruppo FROM WF_Mod_Corpo WHERE wmc_codice = 70"));
        }

        // Frm_WF_PermessiAttivitaGruppi (Visibilita' del task): i permessi salvati per ADMIN si rileggono sotto il codice del task
        [Fact]
        public void SalvaIPermessiDeiGruppiSottoIlTask()
        {
            // Task 60 is the one whose group permissions are set and then read back.
            db.Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (60, 60, -99999, 'Firma', 'Firma', '', 'ADMIN', 'N', 'N', 1, 0, 'N', 'N', 'AVVISO', 'N')");
            string[] riletti = null;
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                RadDropDownList task = Finestre.Trova<RadDropDownList>(frm, "cbTask");
                task.SelectedItem = task.FindItemExact("Firma", true);
                Application.DoEvents();
                // The visibility dialog is opened twice, once to write the permission and once to
                // read it back from the database.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnViibilita_Click"), f =>
                {
                    if (!(f is Frm_WF_PermessiAttivitaGruppi)) return false;
                    Finestre.Trova<RadGridView>(f, "grd").Rows.Single(r => (string)r.Cells["CodGruppo"].Value == "ADMIN").Cells["Permesso"].Value = true;
                    Finestre.Trova<RadButton>(f, "btnSalva").PerformClick();
                    return true;
                });
                // The second opening loads from what the first one saved, not from grid state left
                // over from the earlier dialog.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnViibilita_Click"), f =>
                {
                    if (!(f is Frm_WF_PermessiAttivitaGruppi)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    // Each row becomes "code/permission"; only the ADMIN row is expected, as
                    // "60/True".
                    riletti = Finestre.Valori(grd, "wmc_codice").Zip(Finestre.Valori(grd, "Permesso"), (c, p) => c + "/" + p).ToArray();
                    // Closing the dialog from the handler lets the second ConRisposte call return.
                    f.Close();
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            Assert.Equal(new[] { "60/True" }, riletti);
            // The permission is stored as 'S' under the task code and the group.
            Assert.Equal("S", db.Valore("SELECT Permesso FROM WF_Attivita_Gruppi WHERE wmc_codice = 60 AND CodGruppo = 'ADMIN'"));
        }

        // l'approvazione chiude il fascicolo: il flusso 1 blocca le categorie dei fascicoli e non ne ha, la chiusura passa
        [Fact]
        public void ChiudeLUltimaAttivitaDiUnFlussoSenzaCategorie()
        {
            string stato, completo;
            // Dossier 4 belongs to model 1, which blocks dossier categories and has none.
            db.Esegui("INSERT INTO Fascicoli_Testa (Codice, CodiceDitta, Descrizione, UtenteCreatore, Automatico, Temporaneo, DataApertura, idWorkFlow, Blocco, Completo) " +
                "VALUES (4, @p0, 'Pratica Neri', @p1, 'N', 'N', @p2, 1, 'N', 'N')", DatabaseSchermate.Ditta, DatabaseSchermate.Login, DateTime.Today);
            // Activity 8 is open on task 20, the task that closes the dossier.
            db.Esegui("INSERT INTO WF_Attivita (IdAttivitaWorkFlow, CodiceDitta, wmt_Codice, codiceFascicolo, wmc_codice, dataCreazione, CodGruppoInCarico, UtenteApertura, Stato, wmc_CodicePadre) " +
                "VALUES (8, @p0, 1, 4, 20, @p1, 'ADMIN', @p2, 'A', 10)", DatabaseSchermate.Ditta, DateTime.Now.AddHours(-8), DatabaseSchermate.Login);
            try
            {
                using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
                {
                    Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdConsolle"), "IdAttivitaWorkFlow", "8");
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "cmdChiudiAttivita_Click"), f =>
                    {
                        if (!(f is FrmWF_ConfermaAttivita)) return false;
                        Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                        Finestre.Trova<Control>(f, "txtNote").Text = "Approvata";
                        Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                        return true;
                    });
                    Schermate.Messaggi(); // l'esito della chiusura
                }
                stato = db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 8");
                completo = db.Valore("SELECT Completo FROM Fascicoli_Testa WHERE Codice = 4");
            }
            finally
            {
                // Activities are deleted before the dossier they refer to.
                db.Esegui("DELETE FROM WF_Attivita WHERE codiceFascicolo = 4");
                db.Esegui("DELETE FROM Fascicoli_Testa WHERE Codice = 4");
            }

            Assert.Equal("C", stato);
            // Closing the last task marks the dossier as complete ('S').
            Assert.Equal("S", completo);
        }

        // un modello nuovo che blocca le categorie dei fascicoli, e percio' non ne ha, si salva
        [Fact]
        public void SalvaUnModelloCheBloccaLeCategorieSenzaCategorie()
        {
            using (FrmWF_ModGestione frm = Schermate.Apri<FrmWF_ModGestione>())
            {
                Schermate.NessunMessaggio();
                RadGridView testa = Finestre.Trova<RadGridView>(frm, "gridTesta");
                Schermate.Evento(frm, "btnNuovo_Click");
                Schermate.Scrivi(testa, "Descrizione", "Protocolli");
                // The blocking flag is set while the categories grid stays empty; the save must
                // still go through with no message.
                Schermate.Scrivi(testa, "flgBloccoFascCat", true);
                Attivita(Finestre.Trova<RadGridView>(frm, "gridCorpo"), "Registrazione", "Registrazione del protocollo", 1, 0, true);
                Schermate.Evento(frm, "btnSalva_Click");
                Schermate.NessunMessaggio();
            }

            // The flag written as true in the grid is stored as 'S'.
            Assert.Equal("S", db.Valore("SELECT wmt_flgBloccoFascCat FROM WF_Mod_Testa WHERE wmt_Descrizione = 'Protocolli'"));
            Assert.Equal("Registrazione", db.Valore("SELECT c.wmc_nome FROM WF_Mod_Corpo c JOIN WF_Mod_Testa t ON t.wmt_Codice = c.wmc_CodiceWmt WHERE t.wmt_Descrizione = 'Protocolli'"));
        }

        // FrmWF_TaskGestione: un task con i flag facoltativi vuoti si riapre dall'elenco dei task
        [Fact]
        public void RiapreUnTaskConIFlagFacoltativiVuoti()
        {
            string[] riaperto;
            // Task 80 leaves three of its flags as empty strings instead of 'S' or 'N', to check
            // that the form can load such a row.
            db.Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (80, 80, -99999, 'Reclamo', 'Risposta al reclamo', '', 'ADMIN', 'N', 'N', 2, 0, '', '', 'AVVISO', '')");
            using (FrmWF_TaskGestione frm = Schermate.Apri<FrmWF_TaskGestione>())
            {
                RadDropDownList task = Finestre.Trova<RadDropDownList>(frm, "cbTask");
                task.SelectedItem = task.FindItemExact("Reclamo", true);
                Application.DoEvents();
                // Loading the task raises no message, and its name and description reach the text
                // boxes.
                Schermate.NessunMessaggio();
                riaperto = new[] { Finestre.Trova<RadTextBox>(frm, "txtNome").Text, Finestre.Trova<RadTextBox>(frm, "txtDescAtt").Text };
            }

            Assert.Equal(new[] { "Reclamo", "Risposta al reclamo" }, riaperto);
        }

        /// <summary>Sceglie la voce della tendina come l'utente: entra nella tendina e la sceglie (la schermata la lascia salvando).</summary>
        private static void Scegli(RadDropDownList tendina, object valore)
        {
            // Focus comes before the value is set, so the form's focus-leave handling sees the
            // choice when saving takes the focus away.
            tendina.Focus();
            tendina.SelectedValue = valore;
        }
    }
}
