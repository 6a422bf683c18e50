using System.Collections.Generic;
using GestoreFramework;
using GestoreMessaggi;
using Tests.Screens;
using Xunit;

namespace Tests.GestoreFramework
{
    public class DatabaseTabellaBase : DatabaseSchermate
    {
        public DatabaseTabellaBase() : base("bf_test_gestoreframework_tabellabase") { }
    }

    /// <summary>
    /// ClsTabellaBase.CreaTabellaBase come la chiama frm_TabellaBase: la prima tabella di base di un archivio nuovo (Tabelle vuota)
    /// prende il codice 1 e la sua tabella dinamica ha i campi di sistema con il loro valore di default.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class TabellaBaseTests : IClassFixture<DatabaseTabellaBase>
    {
        private readonly DatabaseTabellaBase db;
        public TabellaBaseTests(DatabaseTabellaBase db) { this.db = db; }

        internal static CorpoTabellaBase Campo(int posizione, string nome, short lunghezza, string chiave)
        {
            return new CorpoTabellaBase { CodCampo = 0, CodTabella = 0, Posizione = posizione, Nome = nome, Tipo = "A", Lunghezza = lunghezza, ChiavePrimaria = chiave,
                Autoincrementante = "N", Obbligatorio = "N", Univoco = "N", ValDefault = string.Empty, Visibile = "S", CampoOggettoBus = string.Empty };
        }

        [Fact]
        public void LaPrimaTabellaDiBaseDiUnArchivioNuovo()
        {
            ClsTabellaBase tabella = new ClsTabellaBase
            {
                TestataTB = new TestaTabellaBase { Descrizione = "Fornitori", Generale = "N", Schedulazione = "N", CaricamentoAutomaticoDatiInCategorie = "N" },
                CorpoTB = new List<CorpoTabellaBase> { Campo(1, "Codice", 10, "S"), Campo(2, "Ragione sociale", 60, "N") },
                DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0),
                DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0)
            };

            Assert.True(tabella.CreaTabellaBase(), ClsGestioneMessaggi.GettMessaggiArray(true));
            Assert.Equal("1", db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Fornitori'"));
            Assert.Equal("'N'", db.Valore("SELECT COLUMN_DEFAULT FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Fornitori' AND column_name = 'Importato'"));
        }

        /// <summary>frm_AlimentaTabellaBase, modifica di una riga: il valore di una colonna numerica con virgola (tipo V) passa la validazione.</summary>
        [Fact]
        public void LaModificaDiUnaRigaConUnaColonnaConLaVirgola()
        {
            db.Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) " +
                "VALUES (90, 1, 1, 'Prezzo', 'V', 0, 'N', '', 'N', 'N', 'S', 'N')");

            CorpoTabellaBase prezzo = ClsTabellaBase.ValorizzaImpostazioniColonna(90, 12.5m, "Prezzo");
            Assert.True(new ClsTabellaBase().ValidaModificaRigaTabellaBase(prezzo, 90), ClsGestioneMessaggi.GettMessaggiArray(true));
        }
    }

    public class DatabaseAlimentaTabelleBase : DatabaseSchermate
    {
        public DatabaseAlimentaTabelleBase() : base("bf_test_gestoreframework_alimentatb") { }
    }

    /// <summary>
    /// PRIRITOR_AggiornamentoTabelleBase &lt;login&gt; &lt;ditta&gt; 1 dopo il login (ClsAlimentaTabelleBaseMassiva.AlimentaMassiva): la tabella
    /// di base perde le righe importate della ditta e riprende le righe attive della sua azienda dalla tabella del gestionale, letta con la
    /// connessione che LorneLin salva (ClsBusConnessioni, password cifrata) e apre per nome.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class AlimentaTabelleBaseTests : IClassFixture<DatabaseAlimentaTabelleBase>
    {
        private readonly DatabaseAlimentaTabelleBase db;
        public AlimentaTabelleBaseTests(DatabaseAlimentaTabelleBase db) { this.db = db; }

        [Fact]
        public void LaTabellaDiBaseSiAlimentaDalGestionale()
        {
            ClsTabellaBase tabella = new ClsTabellaBase
            {
                TestataTB = new TestaTabellaBase { Descrizione = "Fornitori", Generale = "N", Schedulazione = "N", CaricamentoAutomaticoDatiInCategorie = "N" },
                CorpoTB = new List<CorpoTabellaBase> { TabellaBaseTests.Campo(1, "Codice", 10, "S"), TabellaBaseTests.Campo(2, "Nome", 60, "N") },
                DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0),
                DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0)
            };
            Assert.True(tabella.CreaTabellaBase(), ClsGestioneMessaggi.GettMessaggiArray(true));
            db.Esegui("INSERT INTO T_Fornitori (Codice, Nome, CodiceDitta, Importato) VALUES ('F9', 'Vecchio', 'DEFAULT', 'S')");

            // il gestionale: una tabella sullo stesso server, con la connessione salvata come la salva LorneLin
            db.Esegui("CREATE TABLE ERP_Fornitori (Ditta VARCHAR(12), Codice VARCHAR(10), RagSoc VARCHAR(60), Attivo CHAR(1))");
            db.Esegui("INSERT INTO ERP_Fornitori VALUES ('D1', 'F1', 'Alfa', 'S'), ('D1', 'F2', 'Beta', 'N'), ('D2', 'F3', 'Gamma', 'S')");
            CollegaAlGestionale(db, "1", "ERP_Fornitori");

            string errore;
            Assert.True(ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(new List<int> { 1 }, out errore), errore);
            Assert.Equal("F1 Alfa DEFAULT S", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', Codice, Nome, CodiceDitta, Importato)) FROM T_Fornitori"));
        }

        /// <summary>Salva la connessione al gestionale (database db) come la salva LorneLin, lega la ditta DEFAULT alla D1 del gestionale e la
        /// tabella di base codice alla tabella del gestionale, Codice su Codice e Nome su RagSoc.</summary>
        internal static void CollegaAlGestionale(DatabaseSchermate db, string codice, string tabellaGestionale)
        {
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "ERP", Descrizione = "Gestionale", Server = DatabaseSchermate.Server, Login = DatabaseSchermate.Utente,
                Password = DatabaseSchermate.Password, DataBase = db.Nome, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            db.Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')"); // il codice cliente che la lettura delle connessioni legge
            db.Esegui("INSERT INTO BUS_Ditte (DittaBed, AziendaBusiness, DittaBusiness) VALUES ('DEFAULT', 'ERP', 'D1')");
            db.Esegui("INSERT INTO BUS_LinkTabBaseTabGestionale (AziendaBusiness, CodTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo) " +
                "VALUES ('ERP', " + codice + ", '" + tabellaGestionale + "', 'Attivo = ''S''', 'Ditta', 'S')");
            db.Esegui("INSERT INTO BUS_LinkCampiTabBaseCampiGestionale (AziendaBusiness, CodTabBase, CodCampoTabBase, CampoTabellaGestionale) " +
                "SELECT 'ERP', CodTabella, CodCampo, CASE Nome WHEN 'Codice' THEN 'Codice' ELSE 'RagSoc' END FROM CampiTabella WHERE CodTabella = " + codice + " AND Nome IN ('Codice', 'Nome')");
        }
    }

    public class DatabaseAlimentaTabelleBaseUnivoci : DatabaseSchermate
    {
        public DatabaseAlimentaTabelleBaseUnivoci() : base("bf_test_gestoreframework_alimentatbuni") { }
    }

    /// <summary>
    /// PRIRITOR_AggiornamentoTabelleBase su una tabella di base con un campo univoco collegato al gestionale: prima di alimentarla
    /// si controlla che il campo non si ripeta nelle righe del gestionale da prendere.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class AlimentaTabelleBaseUnivociTests : IClassFixture<DatabaseAlimentaTabelleBaseUnivoci>
    {
        private readonly DatabaseAlimentaTabelleBaseUnivoci db;
        public AlimentaTabelleBaseUnivociTests(DatabaseAlimentaTabelleBaseUnivoci db) { this.db = db; }

        /// <summary>Un campo univoco collegato al gestionale: la tabella si alimenta finche' i suoi valori non si ripetono nelle righe da prendere.</summary>
        [Fact]
        public void UnCampoUnivocoRipetutoNelGestionaleFermaLAlimentazione()
        {
            CorpoTabellaBase nome = TabellaBaseTests.Campo(2, "Nome", 60, "N");
            nome.Univoco = "S";
            ClsTabellaBase tabella = new ClsTabellaBase
            {
                TestataTB = new TestaTabellaBase { Descrizione = "Clienti", Generale = "N", Schedulazione = "N", CaricamentoAutomaticoDatiInCategorie = "N" },
                CorpoTB = new List<CorpoTabellaBase> { TabellaBaseTests.Campo(1, "Codice", 10, "S"), nome },
                DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", 0),
                DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", 0)
            };
            Assert.True(tabella.CreaTabellaBase(), ClsGestioneMessaggi.GettMessaggiArray(true));
            string codice = db.Valore("SELECT Codice FROM Tabelle WHERE Descrizione = 'Clienti'");

            db.Esegui("CREATE TABLE ERP_Clienti (Ditta VARCHAR(12), Codice VARCHAR(10), RagSoc VARCHAR(60), Attivo CHAR(1))");
            db.Esegui("INSERT INTO ERP_Clienti VALUES ('D1', 'C1', 'Alfa', 'S'), ('D1', 'C2', 'Beta', 'S'), ('D2', 'C3', 'Alfa', 'S')");
            AlimentaTabelleBaseTests.CollegaAlGestionale(db, codice, "ERP_Clienti");

            string errore;
            Assert.True(ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(new List<int> { int.Parse(codice) }, out errore), errore);
            Assert.Equal("C1 Alfa,C2 Beta", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', Codice, Nome) ORDER BY Codice) FROM T_Clienti"));

            db.Esegui("INSERT INTO ERP_Clienti VALUES ('D1', 'C4', 'Alfa', 'S')");
            Assert.False(ClsAlimentaTabelleBaseMassiva.AlimentaMassiva(new List<int> { int.Parse(codice) }, out errore));
            Assert.Contains(global::Utility.clsErrori.GetErrorDescription(global::Utility.clsErrori.enumTipoErrore.ErroreCampoUnivocoNoUnivoco, "RagSoc", "ERP_Clienti"), errore);
        }
    }
}
