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

        private static CorpoTabellaBase Campo(int posizione, string nome, short lunghezza, string chiave)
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
    }
}
