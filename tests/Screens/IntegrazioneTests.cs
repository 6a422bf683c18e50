/*
 * Screen tests for the forms that link this program's tables, category fields, companies and users
 * to the management system's tables, companies and operators. DatabaseIntegrazione builds one
 * database per test class through IClassFixture, and every test in IntegrazioneTests shares it.
 * Each test opens a form with Schermate.Apri and fills grid cells through Scegli or
 * Schermate.Scrivi. It raises the form's handlers with Schermate.Evento and answers the dialogs
 * that appear through Schermate.ConRisposte. Saved rows are read back with db.Valore or db.Conta.
 * Tests that add rows for AZ2 or CLIENTI, or that start from a known BUS_Ditte state, remove those
 * rows in finally blocks so later tests find the fixture as the constructor left it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// Il gestionale sullo stesso server (le sue tabelle nel database di prova): l'Arc Proc con gli operatori (OPERAT), le ditte
    /// (tabanaz, con i campi che ne legge DB.tabanaz) e i fornitori (anagra); due connessioni salvate e i dati di licenza del cliente.
    /// Business File ha la tabella di base Fornitori e una seconda ditta.
    /// </summary>
    public class DatabaseIntegrazione : DatabaseSchermate
    {
        /// <summary>
        /// Fills the shared database once, in this order, before any test of the class runs. Each
        /// Assert here fails the fixture itself, and then every test in the class fails.
        /// </summary>
        public DatabaseIntegrazione() : base("bf_test_schermi_integrazione")
        {
            // Licence row with Id 1 and customer code CLIENTE.
            Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')");
            // The OPERAT columns are taken from the properties of DB.OPERAT that start with "Op",
            // so the table has what that class reads. OpNome must be one of them for the insert
            // below to work. MARIO is the operator picked in
            // AssociaUnUtenteAUnOperatoreDelGestionale.
            Esegui("CREATE TABLE OPERAT (" + Colonne(typeof(global::DB.OPERAT), "Op") + ")");
            Esegui("INSERT INTO OPERAT (OpNome) VALUES ('MARIO'), ('LUCIA')");
            // The two companies ERP01 and ERP02 get the names that
            // AssociaDueDitteAlleDitteDelGestionale later expects in the DescrizioneDittaBusiness
            // column.
            Esegui("CREATE TABLE tabanaz (codditt VARCHAR(12), " + Colonne(typeof(global::DB.tabanaz), "tb_") + ")");
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags1) VALUES ('ERP01', 'Ditta Uno spa'), ('ERP02', 'Ditta Due srl')");
            // anagra is keyed on (codditt, an_conto). Its columns an_conto, an_descr1 and
            // an_pariva are the values the tests pick from the management-system column dropdowns.
            Esegui("CREATE TABLE anagra (codditt VARCHAR(12) NOT NULL, an_conto INT NOT NULL, an_descr1 VARCHAR(50), an_pariva VARCHAR(20), PRIMARY KEY (codditt, an_conto))");
            // Both connections point to this same test database. AZ1 is the business company that
            // the later queries filter on, and ARCP1 is the Arc Proc connection picked in the user
            // test. Insert must report exactly one row.
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "AZ1", Descrizione = "Azienda", Server = Server, Login = Utente, Password = Password,
                DataBase = Nome, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "ARCP1", Descrizione = "Arc Proc", Server = Server, Login = Utente, Password = Password,
                DataBase = Nome, IsArcProc = true, TipoDatabase = "SQLSERVER" }.Insert());
            // Base table 1, 'Fornitori', has two fields: Codice (primary key) and Ragione sociale.
            // T_Fornitori is created with matching columns.
            Esegui("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione) VALUES (1, 'Fornitori', 'N', 'S', 'N')");
            Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) " +
                "VALUES (1, 1, 1, 'Codice', 'A', 20, 'S', '', 'S', 'S', 'S', 'N'), (1, 2, 2, 'Ragione sociale', 'A', 60, 'N', '', 'N', 'N', 'S', 'N')");
            Esegui("CREATE TABLE [T_Fornitori] ([Codice] NVARCHAR(20) NOT NULL PRIMARY KEY, [Ragione sociale] NVARCHAR(60))");
            // FILIALE is the second company, used by both company tests next to
            // DatabaseSchermate.Ditta.
            Esegui("INSERT INTO Ditte (Codice, Descrizione) VALUES ('FILIALE', 'Filiale srl')");
            // l'oggetto Fornitori del gestionale (dal pacchetto d'integrazione) e una categoria con il conto e la ragione sociale del fornitore
            Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc, AmmetteArchAuto, AmmetteFascAuto, " +
                "CampiSalvataggioDoc, AmmetteArchConBarcode, AmmetteRegistro) VALUES ('FORNITORI', 'Fornitori', 'S', 'anagra', 'N', 'N', 'N', 'N', 'N', 'codditt,an_conto', 'N', 'N')");
            // Builds a new category with two fields, Conto (numeric, length 9) and Fornitore
            // (text, length 60), at positions 1 and 2. The file-name rule, user visibility and
            // barcode mapping lists are empty. The tests then refer to category 1 and to its
            // fields 1 and 2.
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "Fatture fornitori";
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "Conto", Descrizione = "Conto fornitore", Tipo = "N", Lunghezza = 9, Posizione = 1, Visibile = true, ValDefault = "0" },
                new CorpoCategoria(null) { Nome = "Fornitore", Descrizione = "Ragione sociale", Tipo = "A", Lunghezza = 60, Posizione = 2, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<ClsBarcodeMappatura>();
            // If the save fails, the messages collected by Schermate become the assertion text.
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Schermate.Messaggi());
        }

        /// <summary>Le colonne che la classe del gestionale legge (le sue proprieta' col prefisso dato).</summary>
        private static string Colonne(Type classe, string prefisso)
        {
            // Builds a column list from the properties whose names start with the prefix
            // (case-sensitive). string maps to TEXT, DateTime? maps to DATETIME, and every other
            // type maps to DECIMAL(18,4). For example, a string property tb_azrags1 gives
            // "tb_azrags1 TEXT".
            return string.Join(", ", classe.GetProperties().Where(p => p.Name.StartsWith(prefisso))
                .Select(p => p.Name + " " + (p.PropertyType == typeof(string) ? "TEXT" : p.PropertyType == typeof(DateTime?) ? "DATETIME" : "DECIMAL(18,4)")));
        }
    }

    /// <summary>
    /// Le associazioni con il gestionale (barra Integrazione): tabella di base e campi con tabella e colonne del gestionale, elencate
    /// dal suo catalogo; campi di una categoria con le colonne del gestionale; ditte; utenti con gli operatori dell'Arc Proc.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class IntegrazioneTests : IClassFixture<DatabaseIntegrazione>
    {
        /// <summary>
        /// Shared fixture. Any row a test adds stays visible to the tests that run after it unless
        /// that test deletes it.
        /// </summary>
        private readonly DatabaseIntegrazione db;
        public IntegrazioneTests(DatabaseIntegrazione db) { this.db = db; }

        /// <summary>Sceglie nella tendina della cella la voce col testo dato (tabelle e colonne del gestionale: la voce e' il valore).</summary>
        private static void Scegli(RadGridView grd, string colonna, string voce)
        {
            // Closes any open editor first, so BeginEdit starts on the requested cell of the
            // current row. If the cell cannot enter edit mode, the assertion names the column.
            if (grd.IsInEditMode) grd.EndEdit();
            Assert.True(grd.CurrentRow.Cells[colonna].BeginEdit(), colonna);
            // The cast assumes the cell's editor is a WinForms ComboBox. Any other editor raises
            // InvalidCastException.
            ComboBox tendina = (ComboBox)grd.EditingControl;
            // FindStringExact returns -1 when no item has exactly that text. The next assertion
            // then fails and names the missing value.
            tendina.SelectedIndex = tendina.FindStringExact(voce);
            Assert.True(tendina.SelectedIndex >= 0, voce);
        }

        /// <summary>
        /// Links base table 1 to anagra, with codditt as the company-code column, and answers Yes
        /// to the save confirmation. It then maps base fields 1 and 2 to an_pariva and an_descr1.
        /// The check runs after the form is reopened, so it proves the mappings were saved, in that
        /// order.
        /// </summary>
        [Fact]
        public void AssociaUnaTabellaDiBaseAllaTabellaDelGestionale()
        {
            using (frm_AssociaTabelleBase frm = Schermate.Apri<frm_AssociaTabelleBase>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabBaseTabGestionale"), campi = Finestre.Trova<RadGridView>(frm, "grdCampi");
                grd.Focus(); // Salva riga salva la griglia attiva
                // Base table code 1 is the 'Fornitori' table created by the fixture.
                Schermate.Scrivi(grd, "DescrTabBaseCmb", 1);
                Scegli(grd, "TabellaGestionaleCmb", "anagra");
                Scegli(grd, "CampoCodiceDittaGestionaleCmb", "codditt");
                // The confirmation shown on save is answered with Yes. NessunMessaggio then checks
                // that no other message was raised.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalvaRiga_Click"), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();
                Assert.Equal(new[] { "anagra" }, Finestre.Valori(grd, "TabellaGestionaleCmb"));

                campi.Focus();
                // The field grid is focused before writing, so the later Salva riga acts on it and
                // not on the table grid.
                Schermate.Scrivi(campi, "DescrCampoTabBaseCmb", 1);
                Scegli(campi, "CampoTabellaGestionaleCmb", "an_pariva");
                campi.GridNavigator.SelectNextRow(1); // freccia giu': la riga scritta entra nella griglia
                Schermate.Scrivi(campi, "DescrCampoTabBaseCmb", 2);
                Scegli(campi, "CampoTabellaGestionaleCmb", "an_descr1");
                campi.GridNavigator.SelectNextRow(1);
                // Saves the two field rows. Moving down already committed each one into the grid.
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio();
            }

            // Read after the form is disposed, so this shows that the save reached
            // BUS_LinkTabBaseTabGestionale for AZ1.
            Assert.Equal("anagra", db.Valore("SELECT TabellaGestionale FROM BUS_LinkTabBaseTabGestionale WHERE AziendaBusiness = 'AZ1' AND CodTabBase = 1"));
            using (frm_AssociaTabelleBase frm = Schermate.Apri<frm_AssociaTabelleBase>())
            {
                // A fresh form loads from the database. The expected order is the order in which
                // the two fields were entered.
                Assert.Equal(new[] { "an_pariva", "an_descr1" }, Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdCampi"), "CampoTabellaGestionale"));
            }
        }

        /// <summary>
        /// Links category 1 to anagra for the object the form opens on, checked below as FORNITORI.
        /// CLIENTI exists only inside ConClienti. Moving off the new row brings up a save question,
        /// which is answered Yes. The saved row is then selected so the field grid belongs to it,
        /// and category field 1 is mapped to an_conto. There is no explicit save: the final checks
        /// expect moving to the next row to be enough to store the field link.
        /// </summary>
        [Fact]
        public void AssociaICampiDiUnaCategoriaAlleColonneDelGestionale()
        {
            using (frm_AssociaCategorieLink frm = Schermate.Apri<frm_AssociaCategorieLink>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdCategorieOggetti"), campi = Finestre.Trova<RadGridView>(frm, "grdCampi");
                Schermate.Scrivi(grd, "Categoria", 1);
                Scegli(grd, "TabellaGestionale", "anagra");
                Schermate.ConRisposte(() => grd.GridNavigator.SelectNextRow(1), Finestre.Tasto("btnYes"));
                Schermate.NessunMessaggio();

                Finestre.Seleziona(grd, "TabellaGestionale", "anagra");
                Schermate.Scrivi(campi, "CodiceCampoBed", 1);
                Scegli(campi, "NomeCampoBus", "an_conto");
                campi.GridNavigator.SelectNextRow(1);
                Schermate.NessunMessaggio();
            }

            Assert.Equal("anagra", db.Valore("SELECT TabellaGestionale FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = 'AZ1' AND CodOggetto = 'FORNITORI'"));
            Assert.Equal("an_conto", db.Valore("SELECT NomeCampoBus FROM BUS_Link_CampiOggetto_CampiCategoria WHERE CodOggetto = 'FORNITORI' AND CodiceCampoBed = 1"));
        }

        /// <summary>Risposta a Frm_Seleziona: sceglie l'azienda e conferma.</summary>
        internal static Func<Form, bool> Azienda(string azienda)
        {
            return f =>
            {
                // For any other form this responder returns false without touching it. For
                // Frm_Seleziona it selects the row whose Codice matches, clicks Conferma and
                // returns true.
                if (!(f is Frm_Seleziona)) return false;
                Finestre.Seleziona(Finestre.Trova<RadGridView>(f, "grd"), "Codice", azienda);
                Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                return true;
            };
        }

        /// <summary>L'oggetto Clienti (con serie) collegato in AZ1 alla categoria per la serie * (coi campi 1 e 2) e per la serie A; la prova gira sulla schermata aperta su di lui.</summary>
        private void ConClienti(Action<frm_AssociaCategorieLink> prova)
        {
            // CLIENTI allows series (AmmetteSerie 'S'). It gets two category links to category 1,
            // for series '*' and 'A', and two field links for series '*': an_conto to field 1 and
            // an_descr1 to field 2.
            db.Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc, AmmetteArchAuto, AmmetteFascAuto, " +
                "CampiSalvataggioDoc, AmmetteArchConBarcode, AmmetteRegistro) VALUES ('CLIENTI', 'Clienti', 'S', 'anagra', 'N', 'S', 'N', 'N', 'N', 'codditt,an_conto', 'N', 'N')");
            db.Esegui("INSERT INTO BUS_LinkOggettiCategorie (AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, Serie, Registro, FiltroWhere, TabellaGestionale) " +
                "VALUES ('AZ1', 'CLIENTI', 0, 1, '*', '*', '', 'anagra'), ('AZ1', 'CLIENTI', 0, 1, 'A', '*', '', 'anagra')");
            db.Esegui("INSERT INTO BUS_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) " +
                "VALUES ('AZ1', 'CLIENTI', 0, 1, 'an_conto', 1, '*', '*'), ('AZ1', 'CLIENTI', 0, 1, 'an_descr1', 2, '*', '*')");
            try
            {
                using (frm_AssociaCategorieLink frm = Schermate.Apri<frm_AssociaCategorieLink>())
                {
                    // Selecting CLIENTI in the object dropdown switches the form to that object.
                    // DoEvents lets the queued UI work run, so the grids are loaded before prova
                    // looks at them.
                    Finestre.Trova<RadDropDownList>(frm, "cmbOggettiBusiness").SelectedValue = "CLIENTI";
                    Application.DoEvents();
                    prova(frm);
                }
            }
            finally
            {
                // Deletes in the reverse order of insertion, in finally, so the rows are gone even
                // when prova fails.
                db.Esegui("DELETE FROM BUS_Link_CampiOggetto_CampiCategoria WHERE CodOggetto = 'CLIENTI'");
                db.Esegui("DELETE FROM BUS_LinkOggettiCategorie WHERE CodOggetto = 'CLIENTI'");
                db.Esegui("DELETE FROM BUS_Oggetti WHERE Codice = 'CLIENTI'");
            }
        }

        [Fact]
        public void EliminaRigaConOkTogliLaRigaSceltaConAnnullaLaTiene()
        {
            ConClienti(frm =>
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdCategorieOggetti"), campi = Finestre.Trova<RadGridView>(frm, "grdCampi");
                // Each case gives the grid, the column, the row to delete and the row that must
                // remain. In the field grid, field 2 is deleted and 1 remains. In the category
                // grid, series A is deleted and '*' remains.
                foreach (var caso in new[] { Tuple.Create(campi, "CodiceCampoBed", "2", "1"), Tuple.Create(grd, "Serie", "A", "*") })
                {
                    caso.Item1.Focus(); // Elimina riga lavora sulla griglia attiva
                    Finestre.Seleziona(caso.Item1, caso.Item2, caso.Item3);
                    // Answering Cancel keeps both rows. The values are sorted before the
                    // comparison because the grid order is not what is being checked.
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "radEliminaRiga_Click"), Finestre.Tasto("btnCancel"));
                    Assert.Equal(new[] { caso.Item4, caso.Item3 }, Finestre.Valori(caso.Item1, caso.Item2).OrderBy(v => v));
                    // Answering OK removes only the selected row from the grid.
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "radEliminaRiga_Click"), Finestre.Tasto("btnOK"));
                    Assert.Equal(new[] { caso.Item4 }, Finestre.Valori(caso.Item1, caso.Item2));
                }
                Schermate.NessunMessaggio();
                // A single concatenated value means exactly one row is left in each table. This
                // shows that the deletions reached the database and were not only removed from the
                // grids.
                Assert.Equal("1", db.Valore("SELECT GROUP_CONCAT(CodiceCampoBed) FROM BUS_Link_CampiOggetto_CampiCategoria WHERE CodOggetto = 'CLIENTI'"));
                Assert.Equal("*", db.Valore("SELECT GROUP_CONCAT(Serie) FROM BUS_LinkOggettiCategorie WHERE CodOggetto = 'CLIENTI'"));
            });
        }

        /// <summary>
        /// A second business company, AZ2, is the copy target. Its connection row is removed in the
        /// outer finally. The link rows copied to AZ2 are removed inside the loop.
        /// </summary>
        [Fact]
        public void DuplicaTraAziendeConOkCopiaLeAssociazioniConAnnullaNessuna()
        {
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "AZ2", Descrizione = "Seconda azienda", Server = DatabaseSchermate.Server, Login = DatabaseSchermate.Utente,
                Password = DatabaseSchermate.Password, DataBase = db.Nome, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            try
            {
                ConClienti(frm =>
                {
                    // l'oggetto corrente, poi tutti gli oggetti: Annulla non copia, OK copia in AZ2 i collegamenti e i campi di Clienti
                    foreach (string voce in new[] { "radDuplicaAssociazioniOggettiTraAziende_Click", "radbtnDuplicaImpostazTuttiOggettiTraAziende_Click" })
                    {
                        // Each command opens Frm_Seleziona, where the Azienda responder picks AZ2,
                        // and then a confirmation. With Cancel, nothing is written for AZ2.
                        Schermate.ConRisposte(() => Schermate.Evento(frm, voce), Azienda("AZ2"), Finestre.Tasto("btnCancel"));
                        Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = 'AZ2'"));
                        Schermate.ConRisposte(() => Schermate.Evento(frm, voce), Azienda("AZ2"), Finestre.Tasto("btnOK"));
                        // With OK, both series rows and both field links of CLIENTI are copied to
                        // AZ2: "*,A" and "an_conto,an_descr1" in field order.
                        Assert.Equal("*,A", db.Valore("SELECT GROUP_CONCAT(Serie ORDER BY Serie) FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = 'AZ2' AND CodOggetto = 'CLIENTI'"));
                        Assert.Equal("an_conto,an_descr1", db.Valore("SELECT GROUP_CONCAT(NomeCampoBus ORDER BY CodiceCampoBed) FROM BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = 'AZ2' AND CodOggetto = 'CLIENTI'"));
                        // The AZ2 rows are cleared so the second command is also checked against
                        // an empty AZ2, Cancel step included.
                        db.Esegui("DELETE FROM BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = 'AZ2'");
                        db.Esegui("DELETE FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = 'AZ2'");
                    }
                });
            }
            finally { db.Esegui("DELETE FROM BUS_Connessioni WHERE AziendaBusiness = 'AZ2'"); }
        }

        /// <summary>
        /// Pairs the fixture's company with ERP01 and FILIALE with ERP02, one row per loop pass:
        /// new row, both dropdowns, move down to commit, then save. Saving a row leaves the form
        /// open. The description column then shows tabanaz's tb_azrags1 for each management-system
        /// company.
        /// </summary>
        [Fact]
        public void AssociaDueDitteAlleDitteDelGestionale()
        {
            using (frm_AssociaDitte frm = Schermate.Apri<frm_AssociaDitte>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdBusDitte");
                foreach (var coppia in new[] { new[] { DatabaseSchermate.Ditta, "ERP01" }, new[] { "FILIALE", "ERP02" } })
                {
                    Schermate.Evento(frm, "btnNuovaRiga_Click");
                    Scegli(grd, "DittaBedCmb", coppia[0]);
                    Scegli(grd, "DittaBusinessCmb", coppia[1]);
                    grd.GridNavigator.SelectNextRow(1);
                    Schermate.Evento(frm, "btnSalvaRiga_Click");
                    Schermate.NessunMessaggio();
                }

                Assert.False(frm.IsDisposed);
                Assert.Equal(new[] { "Ditta Uno spa", "Ditta Due srl" }, Finestre.Valori(grd, "DescrizioneDittaBusiness"));
            }
            // Exactly two AZ1 rows is expected here, the two just saved.
            // SalvaEdEsciConUnaDittaIncompletaNonChiude clears the AZ1 rows in its finally.
            Assert.Equal(2, db.Conta("SELECT COUNT(*) FROM BUS_Ditte WHERE AziendaBusiness = 'AZ1'"));
            Assert.Equal("ERP02", db.Valore("SELECT DittaBusiness FROM BUS_Ditte WHERE AziendaBusiness = 'AZ1' AND DittaBed = 'FILIALE'"));
        }

        /// <summary>Salva ed esci con una riga nuova senza la ditta del gestionale, accanto a una riga gia' salvata: la schermata resta aperta con la riga.</summary>
        [Fact]
        public void SalvaEdEsciConUnaDittaIncompletaNonChiude()
        {
            // Starts from exactly one saved AZ1 row, the fixture company paired with ERP01,
            // whatever earlier tests left.
            db.Esegui("DELETE FROM BUS_Ditte WHERE AziendaBusiness = 'AZ1'");
            db.Esegui("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES (@p0, 'AZ1', 'ERP01')", DatabaseSchermate.Ditta);
            try
            {
                using (frm_AssociaDitte frm = Schermate.Apri<frm_AssociaDitte>())
                {
                    RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdBusDitte");
                    // The new row has only FILIALE set, with no management-system company.
                    Schermate.Evento(frm, "btnNuovaRiga_Click");
                    Scegli(grd, "DittaBedCmb", "FILIALE");
                    grd.GridNavigator.SelectNextRow(1);
                    // Salva ed esci must show the "ditta business" null message, keep the form
                    // open and keep the incomplete row in the grid.
                    Schermate.Evento(frm, "btnSalvaEsci_Click");
                    Assert.Contains("La ditta business non può essere nullo.", Schermate.Messaggi());
                    Assert.False(frm.IsDisposed);
                    Assert.Contains("FILIALE", Finestre.Valori(grd, "DittaBedCmb"));
                }
            }
            finally { db.Esegui("DELETE FROM BUS_Ditte WHERE AziendaBusiness = 'AZ1'"); }
        }

        /// <summary>Cambio d'azienda con una riga in modifica, risposto No: la tendina resta sull'azienda della griglia.</summary>
        [Fact]
        public void CambioAziendaRispostoNoTieneLAziendaDellaGriglia()
        {
            // Adds AZ2 so the company dropdown has a second entry. It also clears AZ1's base-table
            // links, which AssociaUnaTabellaDiBaseAllaTabellaDelGestionale may have saved, so the
            // grid starts with no saved rows.
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "AZ2", Descrizione = "Seconda azienda", Server = DatabaseSchermate.Server, Login = DatabaseSchermate.Utente,
                Password = DatabaseSchermate.Password, DataBase = db.Nome, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            db.Esegui("DELETE FROM BUS_LinkTabBaseTabGestionale WHERE AziendaBusiness = 'AZ1'");
            try
            {
                using (frm_AssociaTabelleBase frm = Schermate.Apri<frm_AssociaTabelleBase>())
                {
                    RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabBaseTabGestionale");
                    RadDropDownList aziende = Finestre.Trova<RadDropDownList>(frm, "cmbAziendBusiness");
                    Assert.Equal("AZ1", aziende.SelectedValue);
                    Schermate.Scrivi(grd, "DescrTabBaseCmb", 1);
                    // The written row becomes an edited, unsaved row. Changing company then asks
                    // whether to proceed, and the answer No must keep AZ1 selected.
                    grd.EndEdit();
                    Schermate.ConRisposte(() => aziende.SelectedValue = "AZ2", Finestre.Tasto("btnNo"));
                    Assert.Equal("AZ1", aziende.SelectedValue);
                }
            }
            finally
            {
                db.Esegui("DELETE FROM BUS_LinkTabBaseTabGestionale WHERE AziendaBusiness = 'AZ1'");
                db.Esegui("DELETE FROM BUS_Connessioni WHERE AziendaBusiness = 'AZ2'");
            }
        }

        /// <summary>
        /// Picks ARCP1 in the Arc Proc dropdown, maps the logged-in user to the OPERAT operator
        /// MARIO, commits the row and saves. The link is checked both in the grid and in
        /// BUS_Utenti.
        /// </summary>
        [Fact]
        public void AssociaUnUtenteAUnOperatoreDelGestionale()
        {
            using (frm_AssociaUtenti frm = Schermate.Apri<frm_AssociaUtenti>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdBusUtenti");
                Finestre.Trova<RadDropDownList>(frm, "cmbArcProc").SelectedValue = "ARCP1"; // l'Arc Proc scelto nella tendina
                Scegli(grd, "UtenteBedCmb", DatabaseSchermate.Login);
                Scegli(grd, "UtenteBusinessCmb", "MARIO");
                grd.GridNavigator.SelectNextRow(1);
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio();
                Assert.Equal(new[] { "MARIO" }, Finestre.Valori(grd, "UtenteBusiness"));
            }
            Assert.Equal("MARIO", db.Valore("SELECT UtenteBusiness FROM BUS_Utenti WHERE UtenteBed = @p0", DatabaseSchermate.Login));
        }

        /// <summary>"Aggiorna Business" (Frm_ConnessioneGestionale) sull'azienda AZ1: applica il file della cartella AggBusiness e copia i codici FE
        /// di Business File (FE_*) nelle mappature del gestionale (HHNTSPJ_FE_Map_*, fatte come Tests.VB/TabelleErp.vb); "Solo simulazione" non scrive.</summary>
        [Fact]
        public void AggiornaBusinessApplicaIlFileECopiaLeMappatureFE()
        {
            // Management-system tables for the update: VAT code 300 in tabciva, and payment code 7
            // with type 5 in tabpaga for company ERP01.
            db.Esegui("CREATE TABLE tabciva (tb_codciva SMALLINT NOT NULL PRIMARY KEY, tb_desciva VARCHAR(40))");
            db.Esegui("INSERT INTO tabciva VALUES (300, 'Esente')");
            db.Esegui("CREATE TABLE tabpaga (codditt VARCHAR(12), tb_codpaga SMALLINT, tb_despaga VARCHAR(40), tb_tippaga SMALLINT)");
            db.Esegui("INSERT INTO tabpaga VALUES ('ERP01', 7, 'Bonifico', 5)");
            // The HHNTSPJ_FE_Map tables are the targets and start empty. The FE_* tables hold the
            // codes to be copied.
            db.Esegui("CREATE TABLE HHNTSPJ_FE_Map_Natura (ID_CodiceIva SMALLINT NOT NULL PRIMARY KEY, Natura VARCHAR(4))");
            db.Esegui("CREATE TABLE HHNTSPJ_FE_Map_ModalitaPagamento (ID_TipoPagamento SMALLINT NOT NULL, ID_CodicePagamento SMALLINT NOT NULL, ModalitaPagamento VARCHAR(4))");
            db.Esegui("CREATE TABLE FE_Natura (CodGestionale NVARCHAR(10), CodFE NVARCHAR(4))");
            db.Esegui("INSERT INTO FE_Natura VALUES ('300', 'N4'), ('N.D.', 'N2')"); // un codice non numerico resta fuori
            db.Esegui("CREATE TABLE FE_ModalitaPagamento (CodGestionale NVARCHAR(10), CodFE NVARCHAR(4))");
            db.Esegui("INSERT INTO FE_ModalitaPagamento VALUES ('7', 'MP05')");
            // Each triple gives the map table suffix, its value column and the FE_ source suffix.
            // Each source gets one row, X1 to Z1, so each of these four map tables should receive
            // one row.
            foreach (string[] t in new[] { new[] { "TipiRitenuta", "TipoRitenuta", "TipoRitenuta" }, new[] { "TipiCassa", "TipoCassa", "TipoCassa" },
                new[] { "CondizioniPagamento", "CondizionePagamento", "CondizioniPagamento" }, new[] { "CausaliPagamento", "CausalePagamento", "CausalePagamento" } })
            {
                db.Esegui("CREATE TABLE HHNTSPJ_FE_Map_" + t[0] + " (Codice VARCHAR(4) NOT NULL PRIMARY KEY, " + t[1] + " VARCHAR(4))");
                db.Esegui("CREATE TABLE FE_" + t[2] + " (CodGestionale NVARCHAR(10), CodFE NVARCHAR(4))");
                db.Esegui("INSERT INTO FE_" + t[2] + " VALUES ('X1', 'Z1')");
            }
            db.Esegui("CREATE TABLE HHNTSPJ_FE_Map_TipiDocumento (Codice VARCHAR(4) NOT NULL PRIMARY KEY, TipoDocumento VARCHAR(4))");
            // FE_TipoDocumento is not created here. The insert relies on the base schema, and
            // series A is mapped to TD01.
            db.Esegui("INSERT INTO FE_TipoDocumento (Serie, CodFE) VALUES ('A', 'TD01')");
            // The update file in AggBusiness changes tb_despaga for payment code 7. Its effect is
            // checked through that description.
            string cartella = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "AggBusiness");
            Directory.CreateDirectory(cartella);
            File.WriteAllText(Path.Combine(cartella, "AggBusiness_001.xml"),
                "<Aggiornamenti><Query ordine=\"1\"><Text>UPDATE tabpaga SET tb_despaga = 'Bonifico bancario' WHERE tb_codpaga = 7</Text></Query></Aggiornamenti>");
            try
            {
                using (Frm_ConnessioneGestionale frm = Schermate.Apri<Frm_ConnessioneGestionale>())
                {
                    Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdDatabaseBusiness"), "AziendaBusiness", "AZ1");
                    // The simulation run comes first, so its zero counts cannot be affected by
                    // rows a real run would already have written.
                    foreach (bool simulazione in new[] { true, false })
                    {
                        // The update dialog is answered by setting chkSimulazione and clicking the
                        // form's AcceptButton.
                        Schermate.ConRisposte(() => Schermate.Evento(frm, "btnAggiornaBusiness_Click"), f =>
                        {
                            Finestre.Trova<RadCheckBox>(f, "chkSimulazione").Checked = simulazione;
                            f.AcceptButton.PerformClick(); // Conferma
                            return true;
                        });
                        Assert.Equal(simulazione ? 0 : 1, db.Conta("SELECT COUNT(*) FROM tabpaga WHERE tb_despaga = 'Bonifico bancario'"));
                        // Seven map rows are expected after the real run: one for Natura ('300'
                        // only), one for ModalitaPagamento, one for each of the four looped tables
                        // and one for TipiDocumento.
                        Assert.Equal(simulazione ? 0 : 7, new[] { "Natura", "ModalitaPagamento", "TipiRitenuta", "TipiCassa", "CondizioniPagamento", "CausaliPagamento",
                            "TipiDocumento" }.Sum(m => db.Conta("SELECT COUNT(*) FROM HHNTSPJ_FE_Map_" + m)));
                        // riuscito (Messaggio234); Salva avverte che il database di prova non ha il nome dell'azienda AZ1
                        Assert.Equal("Attenzione nome database business e nome azienda  devono coincidere.\nMessaggio234", Schermate.Messaggi().Trim().Replace("\r", ""));
                    }
                }
            }
            finally { Directory.Delete(cartella, true); }
            // Deleting the AggBusiness folder in finally keeps the update file from being applied
            // by later runs.
            Assert.Equal("N4", db.Valore("SELECT Natura FROM HHNTSPJ_FE_Map_Natura WHERE ID_CodiceIva = 300"));
            // The payment mapping combines tabpaga's tb_tippaga (5) and tb_codpaga (7) with the FE
            // code MP05.
            Assert.Equal("5|7|MP05", db.Valore("SELECT CONCAT(ID_TipoPagamento, '|', ID_CodicePagamento, '|', ModalitaPagamento) FROM HHNTSPJ_FE_Map_ModalitaPagamento"));
        }
    }
}
