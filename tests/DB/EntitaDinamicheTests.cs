/*
 * Builds one test database per class through the DatabaseEntitaDinamiche fixture, which xUnit
 * creates once and shares with every test of EntitaDinamicheTests. The fixture registers two base
 * tables in the Tabelle and CampiTabella metadata and creates their physical T_ tables. Tests call
 * the static EntityDinamica methods and the entity classes, then check the physical result with
 * Conta queries, several of them against information_schema limited to the current database. Since
 * the data persists across tests in any order, most tests create their own category or table codes
 * (7 to 15, 3 to 5) instead of changing shared rows.
 */
using System.Collections.Generic;
using System.Data;
using System.Linq;
using DB;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.DB
{
    public class DatabaseEntitaDinamiche : DatabaseDiProva
    {
        /// <summary>
        /// The base class receives the database name. Only the seeding below is specific to these
        /// tests.
        /// </summary>
        public DatabaseEntitaDinamiche() : base("bf_test_db_entitadinamiche")
        {
            // due tabelle di base, ciascuna con i campi 1 e 2
            Esegui("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione) VALUES (1, 'Province', 'N', 'S', 'N'), (2, 'Clienti', 'N', 'S', 'N')");
            // Each tuple is CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, then the S/N
            // flags. Field 1 of each table is the primary key ('S'), and field 2 is a plain text
            // field.
            Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) VALUES " +
                "(1, 1, 1, 'Sigla', 'A', 2, 'S', '', 'S', 'S', 'S', 'N'), (1, 2, 2, 'Nome', 'A', 40, 'N', '', 'N', 'N', 'S', 'N'), " +
                "(2, 1, 1, 'Codice', 'A', 10, 'S', '', 'S', 'S', 'S', 'N'), (2, 2, 2, 'Ragione sociale', 'A', 60, 'N', '', 'N', 'N', 'S', 'N')");
            // The physical tables mirror the metadata: named T_ plus the Descrizione, one column
            // per Nome, NVARCHAR of the declared Lunghezza. Bracket quoting is needed for names
            // with spaces, such as "Ragione sociale".
            Esegui("CREATE TABLE [T_Province] ([Sigla] NVARCHAR(2) NOT NULL PRIMARY KEY, [Nome] NVARCHAR(40) NULL)");
            Esegui("CREATE TABLE [T_Clienti] ([Codice] NVARCHAR(10) NOT NULL PRIMARY KEY, [Ragione sociale] NVARCHAR(60) NULL)");
        }
    }

    /// <summary>
    /// Le classi DB sulle tabelle dell'archivio: l'Insert che restituisce l'identita' del record nuovo
    /// ("INSERT ... VALUES (...) SELECT @@IDENTITY"), l'eliminazione di un documento, che rende ultima la sua revisione precedente,
    /// e l'eliminazione di un campo di una tabella di base.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class EntitaDinamicheTests : IClassFixture<DatabaseEntitaDinamiche>
    {
        private readonly DatabaseEntitaDinamiche db;
        public EntitaDinamicheTests(DatabaseEntitaDinamiche db) { this.db = db; }

        [Fact]
        public void InsertRestituisceIlCodiceDelRecordNuovo()
        {
            // Reading the row back by the returned id and finding its Tipo proves Insert returns
            // the key of the new record, not an affected-row count.
            int id = new FE_Consolle_Notifiche { ID_Record = 1, CodiceCategoria = 1, ChiaveRecordCategoria = 1, Tipo = "S", SyncroPec = "N" }.Insert();
            Assert.Equal("S", FE_Consolle_Notifiche.GetByPk(id).Tipo);
        }

        [Fact]
        public void EliminaIlDocumentoERipristinaLaRevisionePrecedente()
        {
            // il documento 3 e' l'ultima revisione dei documenti 1 e 2, il 4 un altro documento
            db.Esegui("CREATE TABLE [P_Contratti] ([IdCampo] INT NOT NULL PRIMARY KEY, [CodiceDitta] NVARCHAR(10), [Padre Revisione] INT, [Numero Revisione] INT, [Ultima Revisione] NVARCHAR(1))");
            // Rows 1, 2 and 3 share Padre Revisione 1 with revision numbers 0, 1 and 2, and only 3
            // is marked last ('S'). Row 4 is its own father, a separate document.
            db.Esegui("INSERT INTO [P_Contratti] VALUES (1, 'D1', 1, 0, 'N'), (2, 'D1', 1, 1, 'N'), (3, 'D1', 1, 2, 'S'), (4, 'D1', 4, 0, 'S')");

            // come ClsDocumento.CancellaRecord per l'Elimina del visualizzatore
            string errore;
            Assert.True(EntityDinamica.EseguiCancellazioneDocumento(true, "admin", "D1", "Contratti", 1, 3, -1, out errore), errore);
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM [P_Contratti] WHERE [IdCampo] = 3"));
            // Once row 3 is deleted, row 2 (revision 1, now the highest) must become 'S' and row 4
            // must keep its 'S'. Both count toward the expected 2.
            Assert.Equal(2, db.Conta("SELECT COUNT(*) FROM [P_Contratti] WHERE [Ultima Revisione] = 'S' AND [IdCampo] IN (2, 4)"));
            // Row 1, the oldest revision, stays 'N'; only the immediately preceding revision is
            // promoted.
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [P_Contratti] WHERE [Ultima Revisione] = 'N' AND [IdCampo] = 1"));
        }

        [Fact]
        public void EliminaIlCampoDallaSuaTabellaDiBase()
        {
            // Field 2 of table 1 is Nome of Province. Success is the literal string "OK.", and the
            // metadata row must also be gone.
            Assert.Equal("OK.", EntityDinamica.EliminaCampoTabellaBase(CampiTabella.GetByPk(1, 2)));
            Assert.Null(CampiTabella.GetByPk(1, 2));
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Province' AND column_name = 'Nome'"));
            // T_Clienti still has both of its columns, so only the column of the targeted table
            // was dropped.
            Assert.Equal(2, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Clienti'"));
        }

        [Fact]
        public void IDocumentiDellaCategoriaConLaSolaVisualizzazioneDellaTabellaDiBaseAssociata()
        {
            // nel filtro del visualizzatore e' spuntata solo la visualizzazione della tabella di base Province associata (multifile)
            db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (7, 'Verbali')");
            db.Esegui("CREATE TABLE [P_Verbali] ([IdCampo] INT NOT NULL PRIMARY KEY, [CodiceDitta] NVARCHAR(10))");
            db.Esegui("INSERT INTO [P_Verbali] VALUES (1, 'D1'), (2, 'D1')");
            // The filter name plus CodCategoria and CodTabBase mark that the view of base table 1
            // is ticked for category 7. The expected result is still both D1 documents of
            // P_Verbali, so ticking the view must not filter rows out.
            var filtri = new List<ClsFiltroGenerico> { new ClsFiltroGenerico { NomeFiltro = "MultiFile_Associazione.Visualizzazione", CodCategoria = 7, CodTabBase = 1 } };

            string errore;
            DataTable documenti = EntityDinamica.GetCategoria(false, 7, filtri, "", "", " AND ", true, "admin", 7, out errore);
            Assert.NotNull(documenti);
            Assert.Equal(2, documenti.Rows.Count);
        }

        [Fact]
        public void OrdinaIDocumentiDiUnaCategoriaConLeParentesiQuadreNelNome()
        {
            db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (8, 'Fatture [2024]')");
            db.Esegui("INSERT INTO StrutturaProspettive (CodScheda, NumCampo, Nome, Tipo) VALUES (8, 1, 'Numero', 'N')");
            // Inside a bracketed identifier a closing bracket is written twice, so this creates a
            // table literally named P_Fatture [2024].
            db.Esegui("CREATE TABLE [P_Fatture [2024]]] ([IdCampo] INT NOT NULL PRIMARY KEY, [Numero] INT)");
            db.Esegui("INSERT INTO [P_Fatture [2024]]] VALUES (1, 30), (2, 10), (3, 20)");
            // Ids are sorted by field 1 (Numero) of category 8. The values 30, 10 and 20 for ids
            // 1, 2 and 3 give the order 2 (10), 3 (20), 1 (30).
            Assert.Equal(new List<int> { 2, 3, 1 }, EntityDinamica.GetListSort(new List<int> { 1, 2, 3 }, 8, 1));
        }

        [Fact]
        public void IlSecondoSaveDiUnaCodificaNuovaLaAggiorna()
        {
            var codifica = new BUS_CodificaInternaOggetti { CodOggetto = "DOC_VEN", TipologiaOggetto = "V", CodificaInterna = "FT", DescrizioneEstesa = "Fattura" };
            codifica.Save();
            codifica.DescrizioneEstesa = "Fattura di vendita";
            // The second Save on the same object, after the first has inserted it, must update the
            // stored row rather than fail on the key or add another.
            codifica.Save();
            Assert.Equal("Fattura di vendita", BUS_CodificaInternaOggetti.GetByPk("DOC_VEN", "V").DescrizioneEstesa);
        }

        [Fact]
        public void UnaTabellaDiBaseConIDirittiDiUnGruppoInesistenteNonSiCrea()
        {
            var campi = new List<CampiTabella> { new CampiTabella { Nome = "Codice", Tipo = "A", Lunghezza = 10, ChiavePrimaria = "S", ValDefault = "", Univoco = "S", Obbligatorio = "S", Visibile = "S", Autoincrementante = "N" } };
            // No group with code "NESSUNO" exists in this database.
            var gruppi = new List<DirittiGruppi> { new DirittiGruppi { CodGruppo = "NESSUNO", Tipo = "T", Codice = 0, Lettura = "S", Scrittura = "S", CopiaFile = "S" } };

            string errore;
            Assert.False(EntityDinamica.CreaNuovaTabellaBase(new Tabelle { Codice = 3, Descrizione = "Agenti", CaricamentoAutomaticoDatiInCategorie = "N", Generale = "S", Schedulazione = "N" },
                campi, gruppi, new List<DirittiDitta>(), out errore));
            Assert.Contains("Gruppo non trovato", errore);
            // After the failure neither the Tabelle metadata row nor the physical T_Agenti table
            // may exist, so nothing is left half created.
            Assert.Null(Tabelle.GetByPk(3));
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM information_schema.tables WHERE table_schema = DATABASE() AND table_name = 'T_Agenti'"));
        }

        [Fact]
        public void AggiornaUnaRigaDellaTabellaDiBaseFiltrataSuUnCampoAggiornato()
        {
            db.Esegui("INSERT INTO [T_Clienti] VALUES ('C1', 'Rossi'), ('C2', 'Bianchi')");
            // The key field Codice is among the updated values with its own value C1, and the
            // filter uses that same field.
            var valori = new List<ClsValoriCorpoTabellaBase>
            {
                new ClsValoriCorpoTabellaBase { RecordCampiTabella = CampiTabella.GetByPk(2, 1), Valore = "C1" },
                new ClsValoriCorpoTabellaBase { RecordCampiTabella = CampiTabella.GetByPk(2, 2), Valore = "Rossi srl" }
            };
            // The filter type comes from the same letter code 'A' that CampiTabella uses for
            // Codice.
            var filtri = new List<ClsFiltroGenerico> { new ClsFiltroGenerico { NomeFiltro = "Codice", Operatore = "=", Valore = "C1", Tipo = Tipo.GetTipoGenericByLettera("A") } };

            // Code 2 is the Clienti base table. One affected row, with C2 untouched, shows the
            // update stayed within the filter.
            Assert.Equal(1, EntityDinamica.UpdateTabDinamica(2, valori, filtri));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [T_Clienti] WHERE [Codice] = 'C1' AND [Ragione sociale] = 'Rossi srl'"));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [T_Clienti] WHERE [Codice] = 'C2' AND [Ragione sociale] = 'Bianchi'"));
        }

        [Fact]
        public void AggiornaUnDocumentoDellaCategoriaFiltratoSuUnCampoAggiornato()
        {
            db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (9, 'Ordini')");
            db.Esegui("INSERT INTO StrutturaProspettive (CodScheda, NumCampo, Nome, Tipo) VALUES (9, 1, 'IdCampo', 'N'), (9, 2, 'Note', 'A')");
            db.Esegui("CREATE TABLE [P_Ordini] ([IdCampo] INT NOT NULL PRIMARY KEY, [Note] NVARCHAR(40))");
            db.Esegui("INSERT INTO [P_Ordini] VALUES (1, 'prima'), (2, 'seconda')");
            var valori = new List<ClsValoriCorpoCategoria>
            {
                new ClsValoriCorpoCategoria { RecordStutturaProspettive = StrutturaProspettive.GetByPk(9, 1), Valore = "1" },
                new ClsValoriCorpoCategoria { RecordStutturaProspettive = StrutturaProspettive.GetByPk(9, 2), Valore = "evaso" }
            };
            var filtri = new List<ClsFiltroGenerico> { new ClsFiltroGenerico { NomeFiltro = "IdCampo", Operatore = "=", Valore = "1", Tipo = Tipo.GetTipoGenericByLettera("N") } };

            // The same UpdateTabDinamica, given ClsValoriCorpoCategoria values and category code
            // 9, updates P_Ordini, again with the filter field among the updated ones.
            Assert.Equal(1, EntityDinamica.UpdateTabDinamica(9, valori, filtri));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [P_Ordini] WHERE [IdCampo] = 1 AND [Note] = 'evaso'"));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [P_Ordini] WHERE [IdCampo] = 2 AND [Note] = 'seconda'"));
        }

        [Fact]
        public void IlSecondoSaveDeiParametriNuoviLiAggiorna()
        {
            var parametri = new HH_Parametri_GetDoc { CartellaBaseLavoro = "GetDoc", CodiceCategoria = 1 };
            parametri.Save();
            parametri.CartellaBaseLavoro = "GetDoc2";
            parametri.Save();
            // A single row shows the second Save updated the first instead of inserting a second.
            // This relies on no other test writing HH_Parametri_GetDoc rows.
            HH_Parametri_GetDoc_Collection righe = HH_Parametri_GetDoc.GetAllCollection();
            Assert.Single(righe);
            Assert.Equal("GetDoc2", righe[0].CartellaBaseLavoro);
        }

        [Fact]
        public void LaPosizioneMassimaDiUnaCategoriaSenzaCampiEZero()
        {
            db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (11, 'Preventivi')");
            // Category 11 exists but has no StrutturaProspettive rows, and the expected maximum is
            // 0 rather than an error or null.
            Assert.Equal(0, StrutturaProspettive.GetPosizioneMassima(11));
        }

        [Fact]
        public void IlSecondoSaveDiUnCampoNuovoDellaCategoriaLoAggiorna()
        {
            // No TestataProspettiva row with code 10 is created first; Save of the field is
            // expected to work anyway.
            var campo = new StrutturaProspettive { CodScheda = 10, NumCampo = 1, Posizione = 1, Nome = "Numero", Tipo = "N" };
            campo.Save();
            campo.Nome = "Numero ordine";
            campo.Save();
            Assert.Equal("Numero ordine", StrutturaProspettive.GetByPk(10, 1).Nome);
        }

        [Fact]
        public void UnaCategoriaConUnCampoChiaveSiCreaConLaSuaChiavePrimaria()
        {
            // The new fields carry no CodScheda or NumCampo; only the text field has a Lunghezza.
            var campi = new List<StrutturaProspettive>
            {
                new StrutturaProspettive { Nome = "Numero", Tipo = "N", ChiavePrimaria = "S", Obbligatorio = "S" },
                new StrutturaProspettive { Nome = "Note", Tipo = "A", Lunghezza = 40, ChiavePrimaria = "N", Obbligatorio = "N" }
            };

            string errore;
            Assert.True(EntityDinamica.CreaNuovaCategoriaOld(new TestataProspettiva { Codice = 12, Descrizione = "Bolle" }, campi,
                new List<DirittiGruppi>(), new List<DirittiDitta>(), new List<RegolaNomeFile>(), new List<UtenteVisibilita>(), out errore), errore);
            // The PRIMARY constraint of P_Bolle must include the Numero column, the field flagged
            // as key.
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM information_schema.key_column_usage WHERE table_schema = DATABASE() AND table_name = 'P_Bolle' AND constraint_name = 'PRIMARY' AND column_name = 'Numero'"));
            // Exactly two columns of the created P_Bolle table must have a default value.
            Assert.Equal(2, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'P_Bolle' AND column_default IS NOT NULL"));
        }

        [Fact]
        public void UnaTabellaDiBaseSenzaCampiChiaveSiCrea()
        {
            // The only field is not a key, so creation must succeed with no primary key column at
            // all.
            var campi = new List<CampiTabella> { new CampiTabella { Nome = "Nome", Tipo = "A", Lunghezza = 30, ChiavePrimaria = "N", ValDefault = "", Univoco = "N", Obbligatorio = "N", Visibile = "S", Autoincrementante = "N" } };

            string errore;
            Assert.True(EntityDinamica.CreaNuovaTabellaBase(new Tabelle { Codice = 4, Descrizione = "Zone", CaricamentoAutomaticoDatiInCategorie = "N", Generale = "S", Schedulazione = "N" },
                campi, new List<DirittiGruppi>(), new List<DirittiDitta>(), out errore), errore);
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Zone' AND column_name = 'Nome'"));
        }

        [Fact]
        public void RinominaUnCampoDellaTabellaDiBaseETieneISuoiValori()
        {
            // Table 5 is created here and not in the fixture, so renaming its field cannot affect
            // the other tests.
            db.Esegui("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione) VALUES (5, 'Reparti', 'N', 'S', 'N')");
            db.Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) VALUES " +
                "(5, 1, 1, 'Codice', 'A', 10, 'S', '', 'S', 'S', 'S', 'N'), (5, 2, 2, 'Nome', 'A', 40, 'N', '', 'N', 'N', 'S', 'N')");
            db.Esegui("CREATE TABLE [T_Reparti] ([Codice] NVARCHAR(10) NOT NULL PRIMARY KEY, [Nome] NVARCHAR(40) NULL)");
            db.Esegui("INSERT INTO [T_Reparti] VALUES ('R1', 'Vendite')");
            List<CampiTabella> campi = CampiTabella.GetByCodice(5);
            // Index 1 is the Nome field, relying on GetByCodice returning fields in the order of
            // their positions.
            campi[1].Nome = "Descrizione";

            string errore;
            Assert.True(EntityDinamica.ModificaTabellaBase(Tabelle.GetByPk(5), campi, new List<DirittiGruppi>(), new List<DirittiDitta>(), out errore), errore);
            // The value 'Vendite' under the new column name shows the column was renamed in place,
            // not dropped and added again empty.
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [T_Reparti] WHERE [Codice] = 'R1' AND [Descrizione] = 'Vendite'"));
        }

        [Fact]
        public void UnaCategoriaNuovaSenzaCampiNonSiSalva()
        {
            string errore;
            // An insert of category 13 with an empty field list must return false and set a
            // non-empty error.
            Assert.False(EntityDinamica.EseguiSalvataggioCategoria(ClsStrutture.enumOperazione.Inserimento, new TestataProspettiva { Codice = 13, Descrizione = "Ricevute" },
                new List<StrutturaProspettive>(), new List<DirittiGruppi>(), new List<DirittiDitta>(), new List<RegolaNomeFile>(), new List<UtenteVisibilita>(), null, null, null, out errore));
            Assert.NotEmpty(errore);
        }

        [Fact]
        public void LeCategorieDiArchiviazioneDellaPrimaNotaSiTrovano()
        {
            // One link row ties company AZ, object PRIMANOTA, type PN, series A and register R1 to
            // category 14.
            db.Esegui("INSERT INTO BUS_LinkOggettiCategorie (AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, Serie, Registro, FiltroWhere) VALUES ('AZ', 'PRIMANOTA', 1, 14, 'PN', 'A', 'R1', '')");
            var infoBus = new DB_InfoBus { AziendaBusiness = "AZ", CodiceOggetto = "PRIMANOTA", TipoOggetto = "PN", Serie = "A", Registro = "R1" };

            string serie, registro;
            // With an InfoBus carrying those same five values, category 14 must be the only
            // category found.
            Assert.Equal(new List<int> { 14 }, infoBus.GetCategorieArchiviazione(out serie, out registro, false, false, true, null, false, false));
        }

        [Fact]
        public void IDocumentiConDueTabelleDiBaseVisualizzateDiCuiUnaSenzaCampiScelti()
        {
            // nel filtro del visualizzatore sono spuntate Province, con il campo Sigla scelto, e Clienti, senza campi scelti
            db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (15, 'Spedizioni')");
            db.Esegui("CREATE TABLE [P_Spedizioni] ([IdCampo] INT NOT NULL PRIMARY KEY, [CodiceDitta] NVARCHAR(10))");
            db.Esegui("INSERT INTO [P_Spedizioni] VALUES (1, 'D1'), (2, 'D1')");
            // For category 15, only field 1 (Sigla) of base table 1 is chosen for display; base
            // table 2 has no chosen fields.
            db.Esegui("INSERT INTO MultiFile_ViewCampiTabBase (CodiceCategoria, CodiceTabBase, CodCampo) VALUES (15, 1, 1)");
            var filtri = new List<ClsFiltroGenerico>
            {
                new ClsFiltroGenerico { NomeFiltro = "MultiFile_Associazione.Visualizzazione", CodCategoria = 15, CodTabBase = 1 },
                new ClsFiltroGenerico { NomeFiltro = "MultiFile_Associazione.Visualizzazione", CodCategoria = 15, CodTabBase = 2 }
            };

            string errore;
            DataTable documenti = EntityDinamica.GetCategoria(false, 15, filtri, "", "", " AND ", true, "admin", 15, out errore);
            Assert.NotNull(documenti);
            // The displayed base-table field appears as a column named Descrizione_Nome, here
            // Province_Sigla, and Clienti without chosen fields must not make the query fail.
            Assert.Contains("Province_Sigla", documenti.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
        }

        [Fact]
        public void UnUtenteSenzaGruppiNonHaIlPermessoIndirettoSullaTabellaDiBase()
        {
            // No group rows exist for "senzagruppo", so the indirect permission on base table 1 is
            // expected to be 0.
            Assert.Equal(0, EntityDinamica.GetPermessoIndirettoTabBase(false, "D1", "senzagruppo", 1));
        }
    }
}
