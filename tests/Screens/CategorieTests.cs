/*
 * Drives the document-category screens against a test database from DatabaseCategorie, a
 * DatabaseSchermate class fixture shared by every test of the class. Most tests first create a
 * category with NuovaCategoria: it opens Frm_Categorie, adds custom fields in
 * Frm_InserCampiExtraCategoria and saves with the user's password. The tests then read the
 * category's code from TestataProspettiva and open a related screen: group rights, barcode
 * mappings, the link to a document type, or the document filter. Modal forms are answered in the
 * order given to Schermate.ConRisposte, through callbacks such as PasswordUtente and
 * Finestre.Tasto. Schermate.NessunMessaggio is called between steps with the messages each step
 * may leave. Outcomes are checked by querying tables with db.Valore and db.Conta.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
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
    /// The fixture is shared by all tests of the class, so every test creates its categories and
    /// groups under names of its own.
    /// </summary>
    public class DatabaseCategorie : DatabaseSchermate
    {
        public DatabaseCategorie() : base("bf_test_schermi_categorie") { }
    }

    /// <summary>
    /// Frm_Categorie: una categoria nuova prende i campi personalizzati scritti in Frm_InserCampiExtraCategoria e, confermata con
    /// la password dell'utente, e' salvata con la sua struttura e la tabella dei suoi documenti; da Frm_Gruppo un gruppo riceve
    /// i diritti sulla categoria (Frm_DirittiGruppo); Cat-TipoDoc (frm_AsCategorieLotti) mostra i campi della categoria;
    /// il filtro dei documenti (frmFiltroDinamico) mostra le righe, senza anteprime.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class CategorieTests : IClassFixture<DatabaseCategorie>
    {
        private readonly DatabaseCategorie db;
        public CategorieTests(DatabaseCategorie db) { this.db = db; }

        /// <summary>Risposta a Frm_RichiediPassword: la password dell'utente collegato.</summary>
        public static Func<Form, bool> PasswordUtente()
        {
            // Other modal forms get false, so Schermate.ConRisposte keeps waiting for the password
            // prompt. The typed value is DatabaseSchermate.Pwd.
            return f =>
            {
                if (!(f is Frm_RichiediPassword)) return false;
                Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                return true;
            };
        }

        /// <summary>
        /// Adds one row in Frm_InserCampiExtraCategoria: a new row, then the name, the type, an
        /// optional length, and the field save. The name is typed into the grid's editing control,
        /// so the new row must already be in edit when btnNuovoCampo_Click returns.
        /// </summary>
        private static void NuovoCampo(Form f, string nome, string tipo, int lunghezza)
        {
            RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
            Schermate.Evento(f, "btnNuovoCampo_Click");
            grd.EditingControl.Text = nome;
            Schermate.Scrivi(grd, "cmbTipo", tipo);
            if (lunghezza > 0) Schermate.Scrivi(grd, "Lunghezza", lunghezza); // la lunghezza si scrive solo per i campi alfanumerici
            Schermate.Evento(f, "btnSalvaCampo_Click");
        }

        /// <summary>Una categoria nuova con i campi dati (nome, tipo, lunghezza), salvata dalla schermata; i campi mostrati prima di salvare.</summary>
        public static string[] NuovaCategoria(string nome, params object[] campi)
        {
            string[] mostrati;
            using (Frm_Categorie frm = Schermate.Apri<Frm_Categorie>())
            {
                // Called with no allowed messages after each step, so a message raised by opening
                // the form is caught at this point.
                Schermate.NessunMessaggio();
                Schermate.Evento(frm, "btnNuovaCategoria_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNomeCategoria").Text = nome;
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnGestioneCampiPersonalizzati_Click"), f =>
                {
                    if (!(f is Frm_InserCampiExtraCategoria)) return false;
                    // campi is read as triples of name, type and length. For example, ("Numero
                    // fattura", "A", 20, "Data fattura", "D", 0) makes two NuovoCampo calls, the
                    // second without a length. A count not divisible by three runs past the array,
                    // and a length not boxed as int fails the cast.
                    for (int i = 0; i < campi.Length; i += 3) NuovoCampo(f, (string)campi[i], (string)campi[i + 1], (int)campi[i + 2]);
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
                // Read before the category is saved, so the result is what the grid showed, not
                // what reached the database.
                mostrati = Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdCategoria"), "Descrizione");
                // Saving the new category asks for the user's password, which PasswordUtente
                // supplies.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalvaNuovaEsci_Click"), PasswordUtente());
                Schermate.NessunMessaggio();
            }
            return mostrati;
        }

        [Fact]
        public void CreaUnaCategoriaConISuoiCampi()
        {
            // Two fields: an alphanumeric one of length 20 and a date without a length.
            string[] campi = NuovaCategoria("Fatture fornitori", "Numero fattura", "A", 20, "Data fattura", "D", 0);

            Assert.Contains("Numero fattura", campi);
            Assert.Contains("Data fattura", campi);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Fatture fornitori'");
            // The category header exists and gives the code that links the StrutturaProspettive
            // rows through CodScheda.
            Assert.NotEqual("", codice);
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM StrutturaProspettive WHERE CodScheda = @p0 AND Descrizione = 'Numero fattura' AND Tipo = 'A' AND Lunghezza = 20", codice));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM StrutturaProspettive WHERE CodScheda = @p0 AND Descrizione = 'Data fattura' AND Tipo = 'D'", codice));
            // la tabella dei documenti della categoria, con i campi personalizzati e quelli di sistema
            string colonne = db.Valore("SELECT GROUP_CONCAT(column_name) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'P_Fatture fornitori'");
            // The documents table is named "P_" plus the category name, and each custom field
            // becomes a column prefixed with "E!".
            Assert.Contains("E!Numero fattura", colonne);
            Assert.Contains("E!Data fattura", colonne);
            // NomeFileOriginale is one of the system columns added alongside the custom ones.
            Assert.Contains("NomeFileOriginale", colonne);
        }

        [Fact]
        public void UnCampoAggiuntoAUnaCategoriaSalvataLasciaISuoiDocumenti()
        {
            NuovaCategoria("Ordini", "Numero ordine", "A", 20);
            int codice = Convert.ToInt32(db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Ordini'"));
            // A document is written directly before the category changes, so the test can check
            // afterwards that it survives.
            db.Esegui("INSERT INTO [P_Ordini] ([E!Numero ordine]) VALUES ('ORD-1')");
            using (Frm_Categorie frm = Schermate.Apri<Frm_Categorie>())
            {
                // Entering modify mode opens a message, answered with OK before the category can
                // be chosen.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnModificaCategoria_Click"), Finestre.Tasto("btnOK"));
                // The dropdown takes the integer code, hence the Convert.ToInt32 above.
                Finestre.Trova<RadDropDownList>(frm, "cmbCategoria").SelectedValue = codice;
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnGestioneCampiPersonalizzati_Click"), f =>
                {
                    if (!(f is Frm_InserCampiExtraCategoria)) return false;
                    NuovoCampo(f, "Data consegna", "D", 0);
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    return true;
                });
                // Two answers in order: Yes to the question, then the password.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalvaModifica_Click"), Finestre.Tasto("btnYes"), PasswordUtente());
                // Only the success message may be left after saving the change.
                Schermate.NessunMessaggio("SALVATAGGIO_AVVENUTO_CON_SUCCESSO");
            }

            // The document row keeps its value, and the table gains the new date column.
            Assert.Equal("ORD-1", db.Valore("SELECT [E!Numero ordine] FROM [P_Ordini]"));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'P_Ordini' AND column_name = 'E!Data consegna'"));
        }

        /// <summary>Ripristina sulla riga nuova dei campi personalizzati scarta cio' che vi si scriveva e lascia i campi gia' scritti.</summary>
        [Fact]
        public void RipristinaSullaRigaNuovaLasciaICampiScritti()
        {
            string[] campi;
            using (Frm_Categorie frm = Schermate.Apri<Frm_Categorie>())
            {
                Schermate.Evento(frm, "btnNuovaCategoria_Click");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnGestioneCampiPersonalizzati_Click"), f =>
                {
                    if (!(f is Frm_InserCampiExtraCategoria)) return false;
                    // One field is completed and saved; a second new row is then begun with a name
                    // but never saved.
                    NuovoCampo(f, "Protocollo", "A", 20);
                    Schermate.Evento(f, "btnNuovoCampo_Click");
                    Finestre.Trova<RadGridView>(f, "grd").EditingControl.Text = "Scartato";
                    // Restore is pressed while the second row is still in edit.
                    Schermate.Evento(f, "btnRipristinaCampo_Click");
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
                campi = Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdCategoria"), "Descrizione");
            }

            // The saved field is kept and the name typed on the new row is discarded.
            Assert.Contains("Protocollo", campi);
            Assert.DoesNotContain("Scartato", campi);
        }

        [Fact]
        public void DaAUnGruppoIDirittiSullaCategoria()
        {
            // The group is inserted directly, with flagAmministratore set to 'N'.
            db.Esegui("INSERT INTO Gruppi_Anagrafe (CodGruppo, DescrizioneEstesa, flagAmministratore) VALUES ('LEGALE', 'Ufficio legale', 'N')");
            NuovaCategoria("Contratti", "Controparte", "A", 40);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Contratti'");
            string[] categorie = null;
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "LEGALE");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnDirittiCategoria_Click"), f =>
                {
                    if (!(f is Frm_DirittiGruppo)) return false;
                    // The categories offered are captured inside the callback, while
                    // Frm_DirittiGruppo is still open.
                    categorie = Finestre.Valori(Finestre.Trova<RadGridView>(f, "grd"), "DescrizioneOggetto");
                    // After this command, the assertions expect both write and read set to "S" for
                    // the new category.
                    Schermate.Evento(f, "rdmSelezionaScrittura_Click");
                    Schermate.Evento(f, "rdmSaveQuit_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            Assert.Contains("Contratti", categorie);
            // Rights are looked up with Tipo 'C', the category code and the group code.
            Assert.Equal("S", db.Valore("SELECT Scrittura FROM DirittiGruppi WHERE Tipo = 'C' AND Codice = @p0 AND CodGruppo = 'LEGALE'", codice));
            Assert.Equal("S", db.Valore("SELECT Lettura FROM DirittiGruppi WHERE Tipo = 'C' AND Codice = @p0 AND CodGruppo = 'LEGALE'", codice));
        }

        /// <summary>La visibilita' data a un utente (UtenteVisibilita) con la sola lettura: la categoria e' tra quelle che legge, non tra quelle che scrive.</summary>
        [Fact]
        public void LaVisibilitaInSolaLetturaNonDaLaScrittura()
        {
            // A user row without a password, inserted only for the visibility lookup.
            db.Esegui("INSERT INTO Utenti (Login, Disattivo, ObbligoCambioPwd) VALUES ('lettore', 'N', 'N')");
            // Read 'S', write 'N' and copy 'N' on category code 901 for company DEFAULT; no
            // TestataProspettiva row is created for that code.
            db.Esegui("INSERT INTO UtenteVisibilita (CodCategoria, CodCampo, CodUtente, ValoreAttributo, CodDitta, Lettura, Scrittura, CopiaFile) VALUES (901, 1, 'lettore', 'X', 'DEFAULT', 'S', 'N', 'N')");
            // With false, exactly the one category row is returned; with true, no rows come back.
            Assert.Equal(new[] { 901 }, global::DB.UtenteVisibilita.GetCategoriaByUtenteDitta("lettore", false, 901).Rows.Cast<System.Data.DataRow>().Select(r => Convert.ToInt32(r["CodCategoria"])));
            Assert.Empty(global::DB.UtenteVisibilita.GetCategoriaByUtenteDitta("lettore", true, 901).Rows);
        }

        /// <summary>Il clic dell'utente su una casella della riga corrente, al suo centro: la pressione (chiude la cella aperta, CellClick),
        /// il rilascio e il clic sulla casella che la spunta o la toglie.</summary>
        private static void Clic(RadGridView grd, string colonna)
        {
            // The rectangle of the cell in the given column on the current row. The mouse point is
            // its centre: for example, a cell at X 200, width 60, Y 40, height 20 gives the point
            // (230, 50).
            var cella = grd.GetCellDisplayRectangle(grd.Columns[colonna].Index, grd.CurrentRow.Index, false);
            var mouse = new MouseEventArgs(MouseButtons.Left, 1, cella.X + cella.Width / 2, cella.Y + cella.Height / 2, 0);
            // The protected DataGridView handlers are called on the grid through reflection, in
            // the order a real click raises them, with the same arguments for all three.
            foreach (string evento in new[] { "OnMouseDown", "OnMouseUp", "OnMouseClick" })
                typeof(DataGridView).GetMethod(evento, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grd, new object[] { mouse });
        }

        /// <summary>Lo spazio premuto sulla cella corrente: il tasto, poi il suo carattere (KeyPress).</summary>
        private static void Spazio(RadGridView grd)
        {
            Schermate.Tasto(grd, Keys.Space);
            // After the key, a WM_CHAR with a space is built on the grid's handle and passed to
            // the protected ProcessKeyMessage, so handling tied to the character runs too.
            Message m = Message.Create(grd.Handle, 0x102, (IntPtr)' ', IntPtr.Zero); // WM_CHAR
            typeof(Control).GetMethod("ProcessKeyMessage", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grd, new object[] { m });
        }

        [Fact]
        public void LaScritturaSpuntataEToltaNellaStessaCellaOConLoSpazioRestaTolta()
        {
            db.Esegui("INSERT INTO Gruppi_Anagrafe (CodGruppo, DescrizioneEstesa, flagAmministratore) VALUES ('ARCHIVIO', 'Archivio', 'N')");
            NuovaCategoria("Verbali", "Seduta", "A", 40);
            NuovaCategoria("Delibere", "Organo", "A", 40);
            // Read inside the callback and asserted after the dialog closes.
            bool letturaConLoSpazio = false;
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "ARCHIVIO");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnDirittiCategoria_Click"), f =>
                {
                    if (!(f is Frm_DirittiGruppo)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    Finestre.Seleziona(grd, "DescrizioneOggetto", "Verbali");
                    // The first click sets write on Verbali.
                    Clic(grd, "Scrittura");
                    Clic(grd, "Scrittura");                  // tolta senza lasciare la cella
                    Finestre.Seleziona(grd, "DescrizioneOggetto", "Delibere");
                    // Spazio acts on the current cell, so the column is set to Scrittura first.
                    grd.CurrentColumn = grd.Columns["Scrittura"];
                    Spazio(grd);                             // spunta anche la lettura
                    // Commits the edit so the Lettura value can be read from the row.
                    grd.EndEdit();
                    letturaConLoSpazio = (bool)grd.CurrentRow.Cells["Lettura"].Value;
                    Spazio(grd);                             // toglie la scrittura spuntata
                    Schermate.Evento(f, "rdmSaveQuit_Click");
                    return true;
                });
            }

            Assert.True(letturaConLoSpazio);
            foreach (string categoria in new[] { "Verbali", "Delibere" })
            {
                string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = @p0", categoria);
                Assert.Equal("S", db.Valore("SELECT Lettura FROM DirittiGruppi WHERE Tipo = 'C' AND Codice = @p0 AND CodGruppo = 'ARCHIVIO'", codice));
                // The category name is prefixed on both sides, so a failure shows which category
                // kept write.
                Assert.Equal(categoria + " N", categoria + " " + db.Valore("SELECT Scrittura FROM DirittiGruppi WHERE Tipo = 'C' AND Codice = @p0 AND CodGruppo = 'ARCHIVIO'", codice));
            }
        }

        [Fact]
        public void LaScritturaELaLetturaTolteAlGruppoRestanoTolte()
        {
            db.Esegui("INSERT INTO Gruppi_Anagrafe (CodGruppo, DescrizioneEstesa, flagAmministratore) VALUES ('TECNICO', 'Ufficio tecnico', 'N')");
            NuovaCategoria("Perizie", "Perito", "A", 40);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Perizie'");
            // Nullable, so it stays null if the callback never reaches the read; Assert.False then
            // fails.
            bool? scritturaSenzaLettura = null;
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "TECNICO");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnDirittiCategoria_Click"), f =>
                {
                    if (!(f is Frm_DirittiGruppo)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    Finestre.Seleziona(grd, "DescrizioneOggetto", "Perizie");
                    Clic(grd, "Scrittura");                  // spunta anche la lettura
                    Clic(grd, "Lettura");                    // toglie anche la scrittura, lasciata la cella
                    grd.EndEdit();
                    // Read after Lettura was removed; write must be off as well.
                    scritturaSenzaLettura = (bool)grd.CurrentRow.Cells["Scrittura"].Value;
                    // Write is set again and committed before the final click.
                    Clic(grd, "Scrittura");
                    grd.EndEdit();
                    Clic(grd, "Scrittura");                  // la toglie: la lettura resta
                    Schermate.Evento(f, "rdmSaveQuit_Click");
                    return true;
                });
            }

            Assert.False(scritturaSenzaLettura);
            // After the final click, read stays 'S' and write is 'N'.
            Assert.Equal("S", db.Valore("SELECT Lettura FROM DirittiGruppi WHERE Tipo = 'C' AND Codice = @p0 AND CodGruppo = 'TECNICO'", codice));
            Assert.Equal("N", db.Valore("SELECT Scrittura FROM DirittiGruppi WHERE Tipo = 'C' AND Codice = @p0 AND CodGruppo = 'TECNICO'", codice));
        }

        /// <summary>Mappatura barcode (Frm_MappaturaBarcode) della categoria: una riga Costante (che toglie il campo della categoria) e una
        /// Attributo, ciascuna lasciata con Giu', salvate con la categoria senza errori.</summary>
        [Fact]
        public void UnaMappaturaBarcodeConUnaCostanteSiSalva()
        {
            NuovaCategoria("Etichette", "Lotto", "A", 20);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Etichette'");
            // The allowed messages after saving are the save message of mapping Etichetta and the
            // success message.
            NuovaMappaturaBarcode(codice, "Etichetta", (f, grd) =>
            {
                // A constant row with value ETI. The Down key then moves to a new row, which ends
                // that row.
                Schermate.Scrivi(grd, "cmbTipo", "C");
                Schermate.Scrivi(grd, "Valore", "ETI");
                Schermate.Tasto(grd.EditingControl, Keys.Down);
                // An attribute row on field 1, starting at position 3 with length 5.
                Schermate.Scrivi(grd, "cmbTipo", "A");
                Schermate.Scrivi(grd, "cmbCodCampo", 1);
                Schermate.Scrivi(grd, "Inizio", 3);
                Schermate.Scrivi(grd, "Lunghezza", 5);
                Schermate.Tasto(grd.EditingControl, Keys.Down);
                Schermate.Evento(f, "btnSalvaEsci_Click");
            }, "BarcodeMappaturaSalva: Etichetta", "SALVATAGGIO_AVVENUTO_CON_SUCCESSO"); // nessun errore

            // CONCAT_WS skips NULLs. So "C 0 ETI" is type C, field 0, value ETI and no start,
            // while "A 1 3" is type A, field 1, no value and start 3. ORDER BY Progressivo keeps
            // the entry order.
            Assert.Equal("C 0 ETI,A 1 3", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', TipoDato, CodCampo, Valore, Inizio) ORDER BY Progressivo) FROM Barcode_MappaturaCorpo WHERE CodCategoria = @p0", codice));
        }

        /// <summary>Ripristina sulla riga nuova della mappatura scarta cio' che vi si scriveva e lascia le righe gia' scritte.</summary>
        [Fact]
        public void RipristinaSullaRigaNuovaDellaMappaturaLasciaLeRighe()
        {
            NuovaCategoria("Pallet", "Lotto", "A", 20);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Pallet'");
            NuovaMappaturaBarcode(codice, "Pallet", (f, grd) =>
            {
                Schermate.Scrivi(grd, "cmbTipo", "C");
                Schermate.Scrivi(grd, "Valore", "PAL");
                Schermate.Tasto(grd.EditingControl, Keys.Down);
                // A second constant row is begun and then discarded by Restore; Salva and Esci
                // follow as separate commands.
                Schermate.Scrivi(grd, "cmbTipo", "C");
                Schermate.Evento(f, "btnRipristina_Click");
                Schermate.Evento(f, "btnSalva_Click");
                Schermate.Evento(f, "btnEsci_Click");
            }, "BarcodeMappaturaSalva: Pallet", "SALVATAGGIO_AVVENUTO_CON_SUCCESSO");

            // Only the PAL row is stored.
            Assert.Equal("C PAL", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', TipoDato, Valore)) FROM Barcode_MappaturaCorpo WHERE CodCategoria = @p0", codice));
        }

        /// <summary>In una mappatura nuova, Mappature esistenti con No alla domanda resta sulla mappatura nuova, che Salva salva.</summary>
        [Fact]
        public void UnaMappaturaNuovaTenutaConNoSiSalva()
        {
            NuovaCategoria("Colli", "Lotto", "A", 20);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Colli'");
            NuovaMappaturaBarcode(codice, "Collo", (f, grd) =>
            {
                Schermate.Scrivi(grd, "cmbTipo", "A");
                Schermate.Scrivi(grd, "cmbCodCampo", 1);
                Schermate.Scrivi(grd, "Inizio", 1);
                Schermate.Scrivi(grd, "Lunghezza", 3);
                Schermate.Tasto(grd.EditingControl, Keys.Down);
                // The callback ignores the form it is given and presses No on the last open form,
                // the question opened above the mapping window.
                Schermate.ConRisposte(() => Schermate.Evento(f, "btnModificaMappaturaEsistente_Click"),
                    _ => Finestre.Tasto("btnNo")(Application.OpenForms.Cast<Form>().Last())); // la domanda, sopra la mappatura
                Schermate.Evento(f, "btnSalva_Click");
                Schermate.Evento(f, "btnEsci_Click");
            }, "BarcodeMappaturaSalva: Collo", "SALVATAGGIO_AVVENUTO_CON_SUCCESSO");

            // One header named Collo with one body row gives "Collo 1".
            Assert.Equal("Collo 1", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', t.Descrizione, (SELECT COUNT(*) FROM Barcode_MappaturaCorpo c WHERE c.CodiceTestaMappatura = t.Codice))) FROM Barcode_MappaturaTesta t WHERE t.CodCategoria = @p0", codice));
        }

        /// <summary>Frm_Categorie in modifica sulla categoria: in Mappatura barcode una mappatura nuova con la descrizione, un clic sulla
        /// sua riga nuova, poi le righe e i comandi della prova; infine Salva modifica (Si', password) senza altri messaggi che gli ammessi.</summary>
        private void NuovaMappaturaBarcode(string codice, string descrizione, Action<Form, RadGridView> righe, params string[] ammessi)
        {
            // codice must parse as an integer for the dropdown below. The whole flow runs inside
            // one Frm_Categorie in modify mode.
            using (Frm_Categorie frm = Schermate.Apri<Frm_Categorie>())
            {
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnModificaCategoria_Click"), Finestre.Tasto("btnOK"));
                Finestre.Trova<RadDropDownList>(frm, "cmbCategoria").SelectedValue = int.Parse(codice);
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnMappaturaBarcode_Click"), f =>
                {
                    if (!(f is Frm_MappaturaBarcode)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    Schermate.Evento(f, "btnNuovaMappatura_Click");
                    Finestre.Trova<RadTextBox>(f, "txtDescrizioneMappaturaBarcode").Text = descrizione;
                    // Makes the grid's new row current, so the first values written by righe go to
                    // a new row.
                    grd.CurrentRow = grd.MasterView.TableAddNewRow;
                    righe(f, grd);
                    return true;
                });
                // The same answers as for a category change: Yes, then the password.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnSalvaModifica_Click"), Finestre.Tasto("btnYes"), PasswordUtente());
                Schermate.NessunMessaggio(ammessi);
            }
        }

        [Fact]
        public void UnaMappaturaBarcodeRifiutataECorrettaSiSalvaUnaVolta()
        {
            // Two fields, so the second mapping row can be moved onto another field.
            NuovaCategoria("Cartellini", "Lotto", "A", 20, "Reparto", "A", 10);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Cartellini'");
            string[] offerte = null;
            NuovaMappaturaBarcode(codice, "Mappa quattro", (f, grd) =>
            {
                // inizio takes 1 and then 4, giving two rows on field 1 at positions 1 and 4, each
                // of length 3.
                for (int inizio = 1; inizio <= 4; inizio += 3) // due righe sullo stesso campo
                {
                    Schermate.Scrivi(grd, "cmbTipo", "A");
                    Schermate.Scrivi(grd, "cmbCodCampo", 1);
                    Schermate.Scrivi(grd, "Inizio", inizio);
                    Schermate.Scrivi(grd, "Lunghezza", 3);
                    Schermate.Tasto(grd.EditingControl, Keys.Down);
                }
                Schermate.Evento(f, "btnSalva_Click");
                // The first save is refused because of the duplicate field.
                Assert.Contains("Risulta un campo duplicato nella mappatura barcode", Schermate.Messaggi());
                // The second row is made current and moved to field 2 before saving again.
                grd.CurrentRow = grd.Rows[1];
                Schermate.Scrivi(grd, "cmbCodCampo", 2); // il campo corretto
                Schermate.Evento(f, "btnSalva_Click");
                // After the second save, only the mapping's own save message may remain.
                Schermate.NessunMessaggio("BarcodeMappaturaSalva: Mappa quattro");
                Schermate.Evento(f, "btnModificaMappaturaEsistente_Click");
                // The existing mappings offered; the refused save must not have added a second
                // one.
                offerte = Finestre.Trova<RadDropDownList>(f, "cmbTestaMappatura").Items.Select(i => i.Text).ToArray();
                Schermate.Evento(f, "btnEsci_Click");
            }, "SALVATAGGIO_AVVENUTO_CON_SUCCESSO");

            Assert.Equal(new[] { "Mappa quattro" }, offerte);
            // One header with two body rows.
            Assert.Equal("Mappa quattro 2", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', t.Descrizione, (SELECT COUNT(*) FROM Barcode_MappaturaCorpo c WHERE c.CodiceTestaMappatura = t.Codice))) FROM Barcode_MappaturaTesta t WHERE t.CodCategoria = @p0", codice));
        }

        [Fact]
        public void IlFiltroMostraIDocumentiSenzaAnteprima()
        {
            NuovaCategoria("Preventivi", "Cliente", "A", 40);
            string codice = db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Preventivi'");
            // Two documents of the category, with i set to 1 and 2 filling Cliente, PathFile and
            // IdCampo; both rows have 'S' in Ultima Revisione.
            for (int i = 1; i <= 2; i++)
                db.Esegui("INSERT INTO [P_Preventivi] ([E!Cliente], PathFile, CodiceDitta, IdCampo, [Ultima Revisione]) VALUES (@p0, @p1, 'DEFAULT', @p2, 'S')", "Cliente " + i, "/tmp/preventivo" + i + ".pdf", i);
            // The filter opened for FILTROCAT on the category code, with both filter lists empty.
            using (frmFiltroDinamico frm = new frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom.FILTROCAT, int.Parse(codice), new List<ClsFiltroGenerico>(), new List<ClsFiltroGenerico>()))
            {
                frm.Show();
                Schermate.Evento(frm, "cmdAggiornaFiltro_Click");
                Schermate.NessunMessaggio(Schermate.SenzaLicenza); // le anteprime non si fanno senza licenza
                // Both documents are shown, in this order.
                Assert.Equal(new[] { "Cliente 1", "Cliente 2" }, Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grd"), "Cliente"));
            }
        }

        [Fact]
        public void CatTipoDocMostraICampiDellaCategoriaESalvaIlCollegamento()
        {
            NuovaCategoria("Bolle", "Numero bolla", "A", 20);
            int codice = int.Parse(db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Bolle'"));
            // una classe e una tipologia (sul tipo documento 9, Documenti di trasporto, della conservazione) col suo campo
            db.Esegui("INSERT INTO AS_ClassiRaggruppamento (Codice, Descrizione) VALUES ('DDT', 'Trasporto')");
            // Document type 9 and its field 1 "Numero", which the category field is linked to
            // below.
            db.Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, TipoDocImprontaInf, flgDocEasy, LUL) VALUES (9, 'DDT', 'N', 'N', 9, 'N', 'N')");
            db.Esegui("INSERT INTO AS_TipiDocumento_Corpo (CodTipoDocumento, CodCampo, Descrizione, Tipo, Lunghezza) VALUES (9, 1, 'Numero', 'A', 20)");
            using (frm_AsCategorieLotti frm = Schermate.Apri<frm_AsCategorieLotti>())
            {
                Finestre.Trova<RadDropDownList>(frm, "ddlCategoria").SelectedValue = codice;
                // Reload for the chosen category: no document type is selected yet, and the grid
                // lists the category's fields.
                Schermate.Evento(frm, "radMenuItem10_Click"); // Ricarica
                Schermate.NessunMessaggio();
                Assert.Equal("", Finestre.Trova<RadDropDownList>(frm, "ddlTipologiaDocumento").SelectedValue);
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Assert.Contains("Numero bolla", Finestre.Valori(grd, "CategoriaDescrizione"));

                Finestre.Trova<RadDropDownList>(frm, "ddlTipologiaDocumento").SelectedValue = 9;
                Finestre.Trova<RadDropDownList>(frm, "ddlClasseRaggruppamento").SelectedValue = "DDT";
                Finestre.Seleziona(grd, "CategoriaDescrizione", "Numero bolla");
                // BeginEdit on the type-field cell must succeed, since the choice is made in its
                // editing control.
                Assert.True(grd.CurrentRow.Cells["TipiDocumento_CodCampo"].BeginEdit());
                grd.EditingControl.Focus(); // la tendina scelta dall'utente: ha il fuoco
                ((ComboBox)grd.EditingControl).SelectedValue = 1;
                Schermate.Evento(frm, "radMenuItem6_Click"); // Salva
                // The only message after saving is the M01 save code, compared as the enum's name;
                // the reload that follows leaves no error.
                Assert.Equal(clsErrori.enumTipoErrore.M01_SALVATAGGIO_EFFETTUATO.ToString(), Schermate.Messaggi().Trim()); // e la schermata si ricarica senza errori
            }

            // AS_Categorie stores type 9 and class DDT for the category.
            Assert.Equal("9 DDT", db.Valore("SELECT CONCAT(CodTipoDocumento, ' ', CodClasseRaggruppamento) FROM AS_Categorie WHERE CodCategoria = @p0", codice));
        }

        /// <summary>L'impostazione per l'archiviazione sostitutiva si apre sul tipo documento dell'associazione, senza chiedere di
        /// eliminare le associazioni che ci sono.</summary>
        [Fact]
        public void ArchiviazioneSostitutivaSiApreSulTipoDocumentoSenzaDomande()
        {
            // Two document types, 21 and 22; the association opened below uses 22.
            db.Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, flgDocEasy, LUL) VALUES (21, 'Fatture', 'N', 'N', 'N', 'N'), (22, 'Contratti', 'N', 'N', 'N', 'N')");
            // An association with header type 22 and an empty field list.
            ClsAssCategoriaTipoDocumento associazione = new ClsAssCategoriaTipoDocumento(null);
            associazione.TestaAssociazione = TestaTipoDocumento.GetAllCollection().Single(t => t.Codice == 22);
            associazione.CorpoAssociazione = new List<CorpoAssCategoriaTipoDocumento>();
            List<string> domande = new List<string>();
            using (Timer timer = new Timer { Interval = 50 })
            {
                // Every visible modal form is recorded by type name and closed, so any question
                // the window asks is seen and does not block the test.
                timer.Tick += (s, e) => { foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Visible && f.Modal).ToArray()) { domande.Add(f.GetType().Name); f.Close(); } };
                timer.Start();
                using (Frm_AssociaCampiArchSost frm = new Frm_AssociaCampiArchSost(associazione))
                {
                    frm.Show();
                    Application.DoEvents();
                    // The type dropdown opens on 22.
                    Assert.Equal(22, Finestre.Trova<RadDropDownList>(frm, "cmbTipoDocumento").SelectedValue);
                }
            }
            // No modal form opened while the window loaded and was shown.
            Assert.Empty(domande);
        }

        /// <summary>Cat-TipoDoc: mostrare i campi di sistema di una categoria gia' collegata lascia i collegamenti dei suoi campi.</summary>
        [Fact]
        public void ICampiDiSistemaMostratiLascianoICollegamentiDellaCategoria()
        {
            NuovaCategoria("Offerte", "Numero offerta", "A", 20);
            int codice = int.Parse(db.Valore("SELECT Codice FROM TestataProspettiva WHERE Descrizione = 'Offerte'"));
            // The NumCampo of the category field, stored as CodCampoCategoria in the link row.
            string numCampo = db.Valore("SELECT NumCampo FROM StrutturaProspettive WHERE CodScheda = @p0 AND Descrizione = 'Numero offerta'", codice);
            db.Esegui("INSERT INTO AS_ClassiRaggruppamento (Codice, Descrizione) VALUES ('OFF', 'Offerte')");
            db.Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, TipoDocImprontaInf, flgDocEasy, LUL) VALUES (19, 'Offerte', 'N', 'N', 19, 'N', 'N')");
            db.Esegui("INSERT INTO AS_TipiDocumento_Corpo (CodTipoDocumento, CodCampo, Descrizione, Tipo, Lunghezza) VALUES (19, 1, 'Numero', 'A', 20)");
            // The category is already linked to type 19 and class OFF, and its field to type field
            // 1, before the screen opens.
            db.Esegui("INSERT INTO AS_Categorie (CodCategoria, CodClasseRaggruppamento, CodTipoDocumento) VALUES (@p0, 'OFF', 19)", codice);
            db.Esegui("INSERT INTO AS_CampiCategorie (CodCategoria, CodCampoCategoria, CodCampoTipoDocumento) VALUES (@p0, @p1, 1)", codice, numCampo);
            using (frm_AsCategorieLotti frm = Schermate.Apri<frm_AsCategorieLotti>())
            {
                Finestre.Trova<RadDropDownList>(frm, "ddlCategoria").SelectedValue = codice;
                RadCheckBox chk = Finestre.Trova<RadCheckBox>(frm, "chkCampiSistema");
                // Flipped from whatever its starting state, which changes whether the system
                // fields are shown.
                chk.Checked = !chk.Checked;
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Finestre.Seleziona(grd, "CategoriaDescrizione", "Numero offerta");
                // The existing link to type field 1 is still shown after the toggle.
                Assert.Equal(1, grd.CurrentRow.Cells["TipiDocumento_CodCampo"].Value);
                Schermate.Evento(frm, "radMenuItem6_Click"); // Salva
                Assert.Equal(clsErrori.enumTipoErrore.M01_SALVATAGGIO_EFFETTUATO.ToString(), Schermate.Messaggi().Trim());
            }

            // The link row is still present after saving.
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM AS_CampiCategorie WHERE CodCategoria = @p0 AND CodCampoCategoria = @p1 AND CodCampoTipoDocumento = 1", codice, numCampo));
        }
    }
}
