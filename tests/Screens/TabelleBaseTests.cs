/*
 * Tests the base-table screens on a database that already holds one base table, Province.
 * NuovaTabella drives frm_TabellaBase to create a table with a key Codice and a Ragione sociale
 * field, calling NuovoCampo for each field. Most tests start with it, each under its own table
 * name, since they all share the fixture database. They then open frm_AlimentaTabellaBase on that
 * table, add or change rows through the grid and check its T_ table, or use Frm_TabelleBaseExcel
 * to build an Excel model, fill it with ClosedXML and import it.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using ClosedXML.Excel;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseTabelleBase : DatabaseSchermate
    {
        public DatabaseTabelleBase() : base("bf_test_schermi_tabellebase")
        {
            // un archivio che ha gia' una tabella di base: il codice della nuova e' il massimo dei codici piu' uno (DB.Tabelle.GetProgressivo,
            // che su una tabella Tabelle vuota non ha un massimo)
            Esegui("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione) VALUES (1, 'Province', 'N', 'S', 'N')");
            // The field row of Province: Sigla, text of length 2, primary key, unique and
            // required.
            Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) " +
                "VALUES (1, 1, 1, 'Sigla', 'A', 2, 'S', '', 'S', 'S', 'S', 'N')");
            // The physical table, named T_ plus the description, the same pattern the tests below
            // read for the new tables.
            Esegui("CREATE TABLE [T_Province] ([Sigla] NVARCHAR(2) NOT NULL PRIMARY KEY)");
        }
    }

    /// <summary>
    /// frm_TabellaBase crea una tabella di base con i campi scritti nella griglia (tipo, lunghezza, chiave); frm_AlimentaTabellaBase
    /// ne mostra le righe e una riga nuova scritta nella griglia diventa un record della tabella.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class TabelleBaseTests : IClassFixture<DatabaseTabelleBase>
    {
        private readonly DatabaseTabelleBase db;
        public TabelleBaseTests(DatabaseTabelleBase db) { this.db = db; }

        /// <summary>
        /// Adds one field: the name goes into the editor left open after the new-field handler, the
        /// length only when positive, the key box only when requested, then the field is saved.
        /// </summary>
        private static void NuovoCampo(frm_TabellaBase frm, string nome, string tipo, int lunghezza, bool chiave)
        {
            RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabellaBase");
            Schermate.Evento(frm, "btnNuovoCampo_Click");
            grd.EditingControl.Text = nome;
            Schermate.Scrivi(grd, "cmbTipo", tipo);
            if (lunghezza > 0) Schermate.Scrivi(grd, "Lunghezza", lunghezza);
            if (chiave) Schermate.Scrivi(grd, "chkChiavePrimaria", true);
            Schermate.Evento(frm, "btnSalvaCampo_Click");
        }

        /// <summary>Una tabella di base nuova, creata dalla schermata: un codice chiave e una ragione sociale.</summary>
        private static void NuovaTabella(string nome)
        {
            using (frm_TabellaBase frm = Schermate.Apri<frm_TabellaBase>())
            {
                Schermate.NessunMessaggio();
                Schermate.Evento(frm, "btnNuovaTabellaBase_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNomeTabellaBase").Text = nome;
                NuovoCampo(frm, "Codice", "A", 10, true);
                NuovoCampo(frm, "Ragione sociale", "A", 60, false);
                // Saves and closes; after Trim, the collected messages must equal exactly the save
                // description.
                Schermate.Evento(frm, "btnSalvaNuovaEsci_Click");
                string messaggi = Schermate.Messaggi().Trim();
                Assert.True(messaggi == clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO), messaggi);
            }
        }

        [Fact]
        public void CreaUnaTabellaDiBase()
        {
            NuovaTabella("Fornitori");

            // The code is read back by description; an empty result means no Tabelle row was
            // written.
            string codice = db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Fornitori'");
            Assert.NotEqual("", codice);
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM CampiTabella WHERE CodTabella = @p0 AND Nome = 'Codice' AND ChiavePrimaria = 'S' AND Lunghezza = 10", codice));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM CampiTabella WHERE CodTabella = @p0 AND Nome = 'Ragione sociale' AND Tipo = 'A' AND Lunghezza = 60", codice));
            // Column names of the created T_Fornitori, read from information_schema and joined by
            // commas.
            string colonne = db.Valore("SELECT GROUP_CONCAT(column_name) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Fornitori'");
            Assert.Contains("Codice", colonne);
            Assert.Contains("Ragione sociale", colonne);
        }
    

        [Fact]
        public void AggiungeRigheAUnaTabellaDiBase()
        {
            NuovaTabella("Clienti");
            string[] righe;
            using (frm_AlimentaTabellaBase frm = Schermate.Apri<frm_AlimentaTabellaBase>())
            {
                RadDropDownList tabelle = Finestre.Trova<RadDropDownList>(frm, "cmbTabBase");
                // SelectedValue takes the integer code, so the text from Valore is converted
                // first; DoEvents lets the grid load for the chosen table.
                tabelle.SelectedValue = Convert.ToInt32(db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Clienti'"));
                Application.DoEvents();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabellaBase");
                // Each client gets its own new row and is saved with the row handler before the
                // next one starts.
                foreach (string[] cliente in new[] { new[] { "C001", "Rossi srl" }, new[] { "C002", "Bianchi spa" } })
                {
                    Schermate.Evento(frm, "btnNuovaRiga_Click");
                    Schermate.Scrivi(grd, "Codice", cliente[0]);
                    Schermate.Scrivi(grd, "Ragione sociale", cliente[1]);
                    Schermate.Evento(frm, "btnSalvaRiga_Click");
                }
                Schermate.NessunMessaggio(Schermate.SenzaLicenza); // il modulo dei dati di base del gestionale non e' abilitato
                // Read before the form is disposed; the assertion below expects insertion order.
                righe = Finestre.Valori(grd, "Ragione sociale");
            }

            Assert.Equal(new[] { "Rossi srl", "Bianchi spa" }, righe);
            // CodiceDitta is never written in the grid, yet the stored row must carry the
            // fixture's company.
            Assert.Equal("Rossi srl", db.Valore("SELECT [Ragione sociale] FROM [T_Clienti] WHERE Codice = 'C001' AND CodiceDitta = @p0", DatabaseSchermate.Ditta));
            Assert.Equal("Bianchi spa", db.Valore("SELECT [Ragione sociale] FROM [T_Clienti] WHERE Codice = 'C002' AND CodiceDitta = @p0", DatabaseSchermate.Ditta));
        }

        /// <summary>Righe lasciate con Tab dopo l'ultima cella (le colonne di sistema nascoste la seguono), poi Salva riga: tutte salvate.</summary>
        [Fact]
        public void SalvaLeRigheLasciateConTab()
        {
            NuovaTabella("Agenti");
            using (frm_AlimentaTabellaBase frm = Schermate.Apri<frm_AlimentaTabellaBase>())
            {
                Finestre.Trova<RadDropDownList>(frm, "cmbTabBase").SelectedValue = Convert.ToInt32(db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Agenti'"));
                Application.DoEvents();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabellaBase");
                foreach (string codice in new[] { "A001", "A002", "A003" })
                {
                    Schermate.Evento(frm, "btnNuovaRiga_Click");
                    Schermate.Scrivi(grd, "Codice", codice);
                    Schermate.Scrivi(grd, "Ragione sociale", "Agente " + codice);
                    // Tab goes to the open editor, leaving the row from its last visible cell
                    // before the save handler runs.
                    Schermate.Tasto(grd.EditingControl, Keys.Tab);
                    Schermate.Evento(frm, "btnSalvaRiga_Click");
                }
                Schermate.NessunMessaggio(Schermate.SenzaLicenza);
            }

            // The WHERE keeps only rows whose name matches their own code, so a row saved with
            // another row's name would drop out of the list.
            Assert.Equal("A001,A002,A003", db.Valore("SELECT GROUP_CONCAT(Codice ORDER BY Codice) FROM [T_Agenti] WHERE [Ragione sociale] = CONCAT('Agente ', Codice)"));
        }

        /// <summary>Righe lasciate ciascuna con Tab dopo l'ultima cella: salvate, e le colonne di sistema (CodiceDitta, Importato) restano nascoste.</summary>
        [Fact]
        public void LeColonneDiSistemaRestanoNascosteDopoIlSalvataggio()
        {
            NuovaTabella("Fornitori esteri");
            using (frm_AlimentaTabellaBase frm = Schermate.Apri<frm_AlimentaTabellaBase>())
            {
                Finestre.Trova<RadDropDownList>(frm, "cmbTabBase").SelectedValue = Convert.ToInt32(db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Fornitori esteri'"));
                Application.DoEvents();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabellaBase");
                foreach (string codice in new[] { "F001", "F002", "F003" })
                {
                    Schermate.Evento(frm, "btnNuovaRiga_Click");
                    Schermate.Scrivi(grd, "Codice", codice);
                    Schermate.Scrivi(grd, "Ragione sociale", "Fornitore " + codice);
                    Schermate.Tasto(grd.EditingControl, Keys.Tab);
                    // Checked after each Tab: only the two user fields are visible, in this order.
                    Assert.Equal(new[] { "Codice", "Ragione sociale" }, grd.Columns.Where(c => c.IsVisible).Select(c => c.FieldName));
                }
                Schermate.NessunMessaggio(Schermate.SenzaLicenza);
            }

            // The brackets are needed because the table name contains a space.
            Assert.Equal("F001,F002,F003", db.Valore("SELECT GROUP_CONCAT(Codice ORDER BY Codice) FROM [T_Fornitori esteri] WHERE [Ragione sociale] = CONCAT('Fornitore ', Codice)"));
        }

        /// <summary>Una riga gia' salvata, cambiata e lasciata con Tab dall'ultima cella visibile: salvata, il cursore nel Codice della riga dopo.</summary>
        [Fact]
        public void SalvaLaModificaLasciataConTab()
        {
            NuovaTabella("Corrieri");
            using (frm_AlimentaTabellaBase frm = Schermate.Apri<frm_AlimentaTabellaBase>())
            {
                Finestre.Trova<RadDropDownList>(frm, "cmbTabBase").SelectedValue = Convert.ToInt32(db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Corrieri'"));
                Application.DoEvents();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabellaBase");
                // Two rows, each left with Tab and no save handler call, so saving depends on
                // leaving the row.
                foreach (string codice in new[] { "K001", "K002" })
                {
                    Schermate.Evento(frm, "btnNuovaRiga_Click");
                    Schermate.Scrivi(grd, "Codice", codice);
                    Schermate.Scrivi(grd, "Ragione sociale", "Corriere " + codice);
                    Schermate.Tasto(grd.EditingControl, Keys.Tab);
                }
                // Back to the first, already saved row to change its name and leave it with Tab
                // again.
                grd.CurrentRow = grd.Rows[0];
                Schermate.Scrivi(grd, "Ragione sociale", "Corriere veloce");
                Schermate.Tasto(grd.EditingControl, Keys.Tab);
                // Leaving K001 puts the current cell on the next row, K002, at its Codice column;
                // the null check covers having no current row.
                Assert.Equal("K002", grd.CurrentRow?.Cells["Codice"].Value);
                Assert.Equal("Codice", grd.CurrentColumn.FieldName);
                Schermate.NessunMessaggio(Schermate.SenzaLicenza);
            }

            // The change to K001 reached the table.
            Assert.Equal("Corriere veloce", db.Valore("SELECT [Ragione sociale] FROM [T_Corrieri] WHERE Codice = 'K001'"));
        }

        /// <summary>La chiave di una riga gia' salvata non si apre alla modifica, anche nella prima riga; gli altri campi si'.</summary>
        [Fact]
        public void LaChiaveDellaPrimaRigaNonSiModifica()
        {
            NuovaTabella("Banche");
            using (frm_AlimentaTabellaBase frm = Schermate.Apri<frm_AlimentaTabellaBase>())
            {
                Finestre.Trova<RadDropDownList>(frm, "cmbTabBase").SelectedValue = Convert.ToInt32(db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Banche'"));
                Application.DoEvents();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTabellaBase");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "Codice", "B001");
                Schermate.Scrivi(grd, "Ragione sociale", "Banca Uno");
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                grd.CurrentRow = grd.Rows[0];
                // BeginEdit returns false on the saved key cell and true on the other field of the
                // same row.
                Assert.False(grd.CurrentRow.Cells["Codice"].BeginEdit());
                Assert.True(grd.CurrentRow.Cells["Ragione sociale"].BeginEdit());
                Schermate.NessunMessaggio(Schermate.SenzaLicenza);
            }
        }

        /// <summary>Strumenti (Frm_TabelleBaseExcel): il modello Excel di una tabella di base, compilato con due righe, le importa.</summary>
        [Fact]
        public void ImportaInUnaTabellaDiBaseIlModelloExcelCompilato()
        {
            NuovaTabella("Vettori");
            // The path where the screen writes the model; deleted first so that an older file
            // cannot be read in its place.
            string modello = Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaExcel, "Vettori.xls");
            File.Delete(modello);
            using (Frm_TabelleBaseExcel frm = Schermate.Apri<Frm_TabelleBaseExcel>())
            {
                Finestre.Trova<RadDropDownList>(frm, "cmbTabellaBase").SelectedValue = Convert.ToInt32(db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Vettori'"));
                // Creates the model Vettori.xls at that path for the selected table.
                Schermate.Evento(frm, "btnCreaModello_Click");
                Schermate.Messaggi(); // il modello si apre con il programma predefinito, che qui non c'e'
                using (XLWorkbook libro = new XLWorkbook(new MemoryStream(File.ReadAllBytes(modello))))
                using (MemoryStream compilato = new MemoryStream())
                {
                    // The sheet the import reads; here the data goes from row 5, code in column 1
                    // and name in column 2.
                    IXLWorksheet foglio = libro.Worksheet("BusinessFile_Modello_Import");
                    foglio.Cell(5, 1).Value = "V001"; foglio.Cell(5, 2).Value = "Rapida srl";
                    foglio.Cell(6, 1).Value = "V002"; foglio.Cell(6, 2).Value = "Lenta spa";
                    // Saved to memory and then over the model, since the workbook was opened from
                    // a copy of the file's bytes rather than from the file.
                    libro.SaveAs(compilato);
                    File.WriteAllBytes(modello, compilato.ToArray());
                }
                Finestre.Trova<RadTextBox>(frm, "txtFile").Text = modello;
                // The import asks for confirmation, answered with Yes.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnImporta_Click"), Finestre.Tasto("btnYes"));
                // Besides the license messages, only the import-completed message may appear.
                Schermate.NessunMessaggio(Schermate.SenzaLicenza.Concat(new[] { clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.info_importCompletato) }).ToArray());
            }
            Assert.Equal("Lenta spa", db.Valore("SELECT [Ragione sociale] FROM [T_Vettori] WHERE Codice = 'V002' AND CodiceDitta = @p0", DatabaseSchermate.Ditta));
            // Exactly the two written rows; nothing from rows 1 to 4 of the model became a record.
            Assert.Equal(2, db.Conta("SELECT COUNT(*) FROM [T_Vettori]"));
            File.Delete(modello);
        }

        /// <summary>Strumenti: un modello che nomina una tabella di base che non c'e' e' rifiutato con il suo messaggio, senza altri errori dopo.</summary>
        [Fact]
        public void RifiutaIlModelloExcelDiUnaTabellaInesistente()
        {
            // A model whose sheet carries, in cell (1, 2), the name of a table that does not
            // exist.
            string modello = Path.Combine(Path.GetTempPath(), "ModelloTabellaInesistente.xlsx");
            using (XLWorkbook libro = new XLWorkbook())
            {
                libro.AddWorksheet("BusinessFile_Modello_Import").Cell(1, 2).Value = "Inesistente";
                libro.SaveAs(modello);
            }
            using (Frm_TabelleBaseExcel frm = Schermate.Apri<Frm_TabelleBaseExcel>())
            {
                Finestre.Trova<RadTextBox>(frm, "txtFile").Text = modello;
                // The handler runs and the form is closed before the messages are read.
                Schermate.Evento(frm, "btnImporta_Click");
            }
            // After Trim, the only collected message must be the empty-table message formatted
            // with the missing name.
            Assert.Equal(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.info_tabVuota, "Inesistente"), Schermate.Messaggi().Trim());
            File.Delete(modello);
        }
    }
}
