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
            Compito(1, 10, 1, "Verifica documenti", 0, "N");
            Compito(1, 20, 2, "Approvazione", 10, "S");
            Esegui("INSERT INTO WF_Mod_Testa (wmt_Codice, wmt_Descrizione, wmt_flgBloccoFascCat, wmt_flgBloccoDoc, wmt_flgAbiliAttPers) VALUES (2, 'Archiviazione', 'N', 'N', 'N')");
            Compito(2, 30, 1, "Protocollo", 0, "N");
            Compito(2, 40, 2, "Scansione", 30, "S");
            // tre pratiche, ciascuna con la prima attivita' aperta: la console le elenca dalla piu' recente (1, 2, 3)
            Pratica(1, "Pratica Rossi");
            Pratica(2, "Pratica Bianchi");
            Pratica(3, "Pratica Verdi");
        }

        private void Pratica(int codice, string descrizione)
        {
            Esegui("INSERT INTO Fascicoli_Testa (Codice, CodiceDitta, Descrizione, UtenteCreatore, Automatico, Temporaneo, DataApertura, idWorkFlow, Blocco, Completo) " +
                "VALUES (@p0, @p1, @p2, @p3, 'N', 'N', @p4, 1, 'N', 'N')", codice, Ditta, descrizione, Login, DateTime.Today);
            Esegui("INSERT INTO WF_Attivita (IdAttivitaWorkFlow, CodiceDitta, wmt_Codice, codiceFascicolo, wmc_codice, dataCreazione, CodGruppoInCarico, UtenteApertura, Stato, wmc_CodicePadre) " +
                "VALUES (@p0, @p1, 1, @p0, 10, @p2, 'ADMIN', @p3, 'A', 10)", codice, Ditta, DateTime.Now.AddHours(-codice), Login);
        }

        private void Compito(int flusso, int codice, int riga, string descrizione, int padre, string chiude)
        {
            Esegui("INSERT INTO WF_Mod_Corpo (wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, " +
                "wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (@p0, @p1, @p5, @p2, @p2, '', 'ADMIN', @p3, 'N', 2, @p4, 'N', 'S', 'AVVISO', 'N')",
                codice, riga, descrizione, chiude, padre, flusso);
        }
    }

    /// <summary>
    /// FrmWF_Consolle: elenca le attivita' aperte dei gruppi dell'utente; i comandi agiscono sull'attivita' scelta nella griglia.
    /// Chiusa un'attivita' (FrmWF_ConfermaAttivita, con la password dell'utente e una nota) si apre l'attivita' che segue nel flusso.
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
                Finestre.Seleziona(grd, "IdAttivitaWorkFlow", "2"); // la seconda riga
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

            Assert.Equal(new[] { "Pratica Rossi/A", "Pratica Bianchi/A", "Pratica Verdi/A" }, prima);
            Assert.Equal("C", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 2"));
            Assert.Equal(DatabaseSchermate.Login, db.Valore("SELECT UtenteChiusura FROM WF_Attivita WHERE IdAttivitaWorkFlow = 2"));
            Assert.Equal("A", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 3"));
            Assert.Equal("A", db.Valore("SELECT Stato FROM WF_Attivita WHERE wmc_codice = 20 AND codiceFascicolo = 2"));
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
                Finestre.Seleziona(grd, "IdAttivitaWorkFlow", "3"); // l'ultima riga, che nessun altro test chiude
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnNote_Click"), f =>
                {
                    if (!(f is FrmWF_EditNote)) return false;
                    Finestre.Trova<Control>(f, "txtNote").Text = "Manca la firma";
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    return true;
                });
                nota = Convert.ToString(grd.Rows.Single(r => Convert.ToString(r.Cells["IdAttivitaWorkFlow"].Value) == "3").Cells["NoteUtente"].Value);
            }

            Assert.Equal("Manca la firma", db.Valore("SELECT NoteUtente FROM WF_Attivita WHERE IdAttivitaWorkFlow = 3"));
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM WF_Attivita WHERE NoteUtente IS NOT NULL AND IdAttivitaWorkFlow <> 3"));
            Assert.Equal("Manca la firma", nota);
        }

        [Fact]
        public void IlNuovoFlussoMostraLaSuaPrimaAttivitaEApreQuellaScelta()
        {
            string mostrata = null;
            db.Esegui("INSERT INTO Gruppi_AssociazioneUtenti (CodGruppo, Utente) VALUES ('RESPWF', @p0)", DatabaseSchermate.Login); // il comando e' dei responsabili
            try
            {
                using (FrmWF_Consolle frm = Schermate.Apri<FrmWF_Consolle>())
                {
                    Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdConsolle"), "IdAttivitaWorkFlow", "1");
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSelezionaNuovoFlusso_Click"), f =>
                    {
                        if (!(f is Frm_WF_SelezionaNuovoFlusso)) return false;
                        RadDropDownList attivita = Finestre.Trova<RadDropDownList>(f, "ddlAttivita");
                        mostrata = attivita.Text;
                        attivita.SelectedIndex = 1;
                        Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                        Schermate.Evento(f, "btnSalvaEsci_Click");
                        return true;
                    });
                }
            }
            finally { db.Esegui("DELETE FROM Gruppi_AssociazioneUtenti WHERE CodGruppo = 'RESPWF'"); }

            Assert.Equal("Protocollo", mostrata);
            Assert.Equal("C", db.Valore("SELECT Stato FROM WF_Attivita WHERE IdAttivitaWorkFlow = 1"));
            Assert.Equal("40", db.Valore("SELECT wmc_codice FROM WF_Attivita WHERE wmt_Codice = 2 AND codiceFascicolo = 1 AND Stato = 'A'"));
        }
    }
}
