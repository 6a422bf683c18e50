using DB;
using Tests.Programmi;
using Xunit;

namespace Tests.DB
{
    public class DatabaseEntitaDinamiche : DatabaseDiProva
    {
        public DatabaseEntitaDinamiche() : base("bf_test_db_entitadinamiche")
        {
            // due tabelle di base, ciascuna con i campi 1 e 2
            Esegui("INSERT INTO Tabelle (Codice, Descrizione, CaricamentoAutomaticoDatiInCategorie, Generale, Schedulazione) VALUES (1, 'Province', 'N', 'S', 'N'), (2, 'Clienti', 'N', 'S', 'N')");
            Esegui("INSERT INTO CampiTabella (CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante) VALUES " +
                "(1, 1, 1, 'Sigla', 'A', 2, 'S', '', 'S', 'S', 'S', 'N'), (1, 2, 2, 'Nome', 'A', 40, 'N', '', 'N', 'N', 'S', 'N'), " +
                "(2, 1, 1, 'Codice', 'A', 10, 'S', '', 'S', 'S', 'S', 'N'), (2, 2, 2, 'Ragione sociale', 'A', 60, 'N', '', 'N', 'N', 'S', 'N')");
            Esegui("CREATE TABLE [T_Province] ([Sigla] NVARCHAR(2) NOT NULL PRIMARY KEY, [Nome] NVARCHAR(40) NULL)");
            Esegui("CREATE TABLE [T_Clienti] ([Codice] NVARCHAR(10) NOT NULL PRIMARY KEY, [Ragione sociale] NVARCHAR(60) NULL)");
        }
    }

    /// <summary>
    /// Le classi DB sulle tabelle dell'archivio: l'Insert che restituisce l'identita' del record nuovo
    /// ("INSERT ... VALUES (...) SELECT @@IDENTITY") e l'eliminazione di un campo di una tabella di base.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class EntitaDinamicheTests : IClassFixture<DatabaseEntitaDinamiche>
    {
        private readonly DatabaseEntitaDinamiche db;
        public EntitaDinamicheTests(DatabaseEntitaDinamiche db) { this.db = db; }

        [Fact]
        public void InsertRestituisceIlCodiceDelRecordNuovo()
        {
            int id = new FE_Consolle_Notifiche { ID_Record = 1, CodiceCategoria = 1, ChiaveRecordCategoria = 1, Tipo = "S", SyncroPec = "N" }.Insert();
            Assert.Equal("S", FE_Consolle_Notifiche.GetByPk(id).Tipo);
        }

        [Fact]
        public void EliminaIlCampoDallaSuaTabellaDiBase()
        {
            Assert.Equal("OK.", EntityDinamica.EliminaCampoTabellaBase(CampiTabella.GetByPk(1, 2)));
            Assert.Null(CampiTabella.GetByPk(1, 2));
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Province' AND column_name = 'Nome'"));
            Assert.Equal(2, db.Conta("SELECT COUNT(*) FROM information_schema.columns WHERE table_schema = DATABASE() AND table_name = 'T_Clienti'"));
        }
    }
}
