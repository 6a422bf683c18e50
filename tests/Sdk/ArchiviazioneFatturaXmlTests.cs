using System.Collections.Generic;
using System.IO;
using System.Xml.Linq;
using GestoreFramework;
using Tests.FatturaPA;
using Xunit;

namespace Tests.Sdk
{
    /// <summary>
    /// Archiviazione di una fattura elettronica da descrizione XML (PelvoVia.ClsXml.ArchiviazioneAutomaticaFatturaElettronicaTramiteXml):
    /// con il parametro "controlla validazione xml" la fattura indicata è validata con lo schema della sua versione prima di cercare
    /// il tipo documento; una fattura senza una parte obbligatoria non è archiviata.
    /// </summary>
    public class ArchiviazioneFatturaXmlTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        private readonly string cartella;

        public ArchiviazioneFatturaXmlTests(DatabaseSdk database) : base(database)
        {
            cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), database.NomeDb + "_fe")).FullName;
            database.EntraDopoIlLogin();
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            parametri.ControllaValidazioneXml = true;
            Assert.Equal(1, parametri.Update());
        }

        public override void Dispose()
        {
            base.Dispose();
            Directory.Delete(cartella, true);
        }

        private string Archivia(bool conCessionario)
        {
            string fattura = Path.Combine(cartella, "IT01234567890_0000V.xml"), descrizione = Path.Combine(cartella, "descrizione.xml");
            ValidazioneFatturaTests.Fattura("http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", "FPR12", "FPR12", conCessionario).Save(fattura);
            new XDocument(new XElement("Documento", new XElement("Files", new XElement("Path", fattura)), new XElement("Oggetto", "FATTURE"), new XElement("TipoDoc", "V"),
                new XElement("DocKey", new XElement("Chiave", new XAttribute("Principale", "S"), new XElement("tm_anno", "2024"), new XElement("tm_numdoc", "9"))))).Save(descrizione);
            var archiviati = new List<object>();
            string errore = "";
            Assert.False(PelvoVia.ClsXml.ArchiviazioneAutomaticaFatturaElettronicaTramiteXml(descrizione, false, false, false, ref archiviati, "", false, cartella, ref errore));
            return errore;
        }

        [Fact]
        public void LaFatturaValidaPassaLoSchemaQuellaSenzaCessionarioNo()
        {
            // Valida: passa lo schema e si ferma dopo, sul tipo documento TD01 non ancora collegato a una categoria.
            Assert.Equal("Il tipo documento con chiave gestinale TD01 non è esistente.", Archivia(true));

            string errore = Archivia(false);
            Assert.StartsWith("Attenzione file xml non validato. ", errore);
            Assert.Contains("CessionarioCommittente", errore);
        }
    }
}
