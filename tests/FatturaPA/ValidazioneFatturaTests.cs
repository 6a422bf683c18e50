/*
 * Runs the manual import of an electronic invoice,
 * ClsFE_Consolle.GetDocFatturaElettronicaImportManuale, with XML validation switched on in the
 * parameters. Fattura builds an invoice for either the 1.2 or 1.1 namespace, optionally without
 * the CessionarioCommittente block. Importa saves it to a fixed temp path, expects the import to
 * fail and returns its message. The TD20 test then maps that document type to a new category,
 * imports again expecting success, saves the document and updates the console, checking that the
 * console row points at the category and the document.
 */
using System.IO;
using System.Linq;
using System.Xml.Linq;
using DB;
using GestoreFramework;
using Tests.Sdk;
using Utility;
using Xunit;

namespace Tests.FatturaPA
{
    /// <summary>
    /// L'import manuale di una fattura elettronica nella consolle (ClsFE_Consolle.GetDocFatturaElettronicaImportManuale): con il
    /// parametro "controlla validazione xml" la fattura è validata con lo schema della sua versione (Xsd accanto al programma) prima
    /// di cercare il tipo documento; una fattura senza una parte obbligatoria si ferma lì con le anomalie dello schema.
    /// </summary>
    public class ValidazioneFatturaTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        /// <summary>
        /// One fixed name in the temp folder; every Save overwrites it and Dispose deletes it.
        /// </summary>
        private readonly string file = Path.Combine(Path.GetTempPath(), "IT01234567890_0000V.xml");

        public ValidazioneFatturaTests(DatabaseSdk database) : base(database)
        {
            // Logs in first; the parameter record is then read, set to validate XML and saved, and
            // Update must report one row.
            database.EntraDopoIlLogin();
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            parametri.ControllaValidazioneXml = true;
            Assert.Equal(1, parametri.Update());
        }

        public override void Dispose()
        {
            base.Dispose();
            File.Delete(file);
        }

        /// <summary>Una fattura FatturaPA (1.2 o 1.1) con le sue parti; senza il cessionario se richiesto.</summary>
        public static XElement Fattura(string ns, string versione, string formato, bool conCessionario)
        {
            XNamespace p = ns;
            // Local function that builds the party block used for both supplier and customer; the
            // element name also becomes the Denominazione value, and both parties get the same VAT
            // number.
            XElement soggetto(string nome) => new XElement(nome,
                new XElement("DatiAnagrafici", new XElement("IdFiscaleIVA", new XElement("IdPaese", "IT"), new XElement("IdCodice", "01234567890")),
                    new XElement("Anagrafica", new XElement("Denominazione", nome))),
                new XElement("Sede", new XElement("Indirizzo", "Via Roma 1"), new XElement("CAP", "20100"), new XElement("Comune", "Milano"), new XElement("Nazione", "IT")));
            // Only the root is qualified, with prefix p; all children are unqualified. XElement
            // ignores null content, so conCessionario false leaves out CessionarioCommittente
            // entirely. The amounts agree: 22% of 10.00 gives 2.20.
            return new XElement(p + "FatturaElettronica", new XAttribute("versione", versione), new XAttribute(XNamespace.Xmlns + "p", ns),
                new XElement("FatturaElettronicaHeader",
                    new XElement("DatiTrasmissione",
                        new XElement("IdTrasmittente", new XElement("IdPaese", "IT"), new XElement("IdCodice", "01234567890")),
                        new XElement("ProgressivoInvio", "0000V"), new XElement("FormatoTrasmissione", formato), new XElement("CodiceDestinatario", "0000000")),
                    soggetto("CedentePrestatore"),
                    conCessionario ? soggetto("CessionarioCommittente") : null),
                new XElement("FatturaElettronicaBody",
                    new XElement("DatiGenerali", new XElement("DatiGeneraliDocumento",
                        new XElement("TipoDocumento", "TD01"), new XElement("Divisa", "EUR"), new XElement("Data", "2024-03-15"), new XElement("Numero", "9"))),
                    new XElement("DatiBeniServizi",
                        new XElement("DettaglioLinee", new XElement("NumeroLinea", "1"), new XElement("Descrizione", "Merce"),
                            new XElement("PrezzoUnitario", "10.00"), new XElement("PrezzoTotale", "10.00"), new XElement("AliquotaIVA", "22.00")),
                        new XElement("DatiRiepilogo", new XElement("AliquotaIVA", "22.00"), new XElement("ImponibileImporto", "10.00"), new XElement("Imposta", "2.20")))));
        }

        /// <summary>
        /// Saves the invoice and runs the import with empty ref values and null tipoFe and doc; the
        /// call must return false, and msg holds the reason returned to the caller.
        /// </summary>
        private string Importa(XElement fattura)
        {
            fattura.Save(file);
            string ditta = "", msg = "", cf = "", piva = "", numero = "", ragione = "", tipo = "", cfPrestatore = "";
            bool firmato = false;
            ClsFE_TipoDocumento tipoFe = null;
            ClsDocumento doc = null;
            System.DateTime data = System.DateTime.MinValue;
            Assert.False(ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(file, false, false, ref ditta, ref firmato, ref tipoFe, ref msg, ref doc, ref data,
                ref cf, ref piva, ref numero, ref ragione, ref tipo, ref cfPrestatore, true));
            return msg;
        }

        /// <summary>
        /// Each row gives namespace, root versione attribute and FormatoTrasmissione code: FPR12
        /// for 1.2, and "1.1" with SDI11 for 1.1.
        /// </summary>
        [Theory]
        [InlineData("http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", "FPR12", "FPR12")]
        [InlineData("http://www.fatturapa.gov.it/sdi/fatturapa/v1.1", "1.1", "SDI11")]
        public void LaFatturaValidaPassaLoSchemaQuellaSenzaCessionarioNo(string ns, string versione, string formato)
        {
            // Valida: passa lo schema e si ferma dopo, sul tipo documento TD01 che la consolle non ha ancora collegato a una categoria.
            Assert.Equal(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1306, "TD01"), Importa(Fattura(ns, versione, formato, true)));

            // Without the customer the message must start with the Errore_1304 text and name the
            // missing CessionarioCommittente element from the schema check.
            string errore = Importa(Fattura(ns, versione, formato, false));
            Assert.StartsWith(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1304, ""), errore);
            Assert.Contains("CessionarioCommittente", errore);
        }

        [Fact]
        public void LAutofatturaTD20PassaLoSchemaELaLettura()
        {
            XElement fattura = Fattura("http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", "FPR12", "FPR12", true);
            // Only TipoDocumento changes; Single also checks that the invoice has exactly one such
            // element.
            fattura.Descendants("TipoDocumento").Single().Value = "TD20";
            // The unmapped TD20 stops with Errore_1306, which shows that it already passed the
            // schema.
            Assert.Equal(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1306, "TD20"), Importa(fattura));

            // Mapp. tipi documento (frm_FE_DataEntry, SalvaRiga): TD20 a una categoria; poi l'import la porta in consolle e nella categoria.
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            // The base path for indexed files is set to the temp folder before any document is
            // saved.
            parametri.PathBaseFileIndicizzati = Path.GetTempPath();
            parametri.Update();
            // A category with one visible text field, Numero, 20 long at position 1, and empty
            // lists for file name rules, user visibility and barcode mapping; if saving fails, the
            // errors from DatabaseSdk become the message.
            var categoria = new ClsCategoria(null) { CorpoCAT = new System.Collections.Generic.List<CorpoCategoria>
                { new CorpoCategoria(null) { Nome = "Numero", Descrizione = "Numero", Tipo = "A", Lunghezza = 20, Posizione = 1, Visibile = true, ValDefault = "" } },
                RegolaNomeFile = new System.Collections.Generic.List<ClsRegolaNomeFile>(),
                UtenteVisibilita = new System.Collections.Generic.List<ClsUtenteVisibilita>(), BarcodeMappatura = new System.Collections.Generic.List<global::GestoreFramework.ClsBarcodeMappatura>() };
            categoria.TestataCAT.Descrizione = "Autofatture";
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(System.Environment.NewLine, DatabaseSdk.Errori()));
            // The code SalvaCategoria assigned is read back by description; Single requires
            // exactly one category named Autofatture.
            int codice = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "Autofatture").Codice.Value;
            var fe = new ClsFE_Entity { CodFE = "TD20", Serie = "*", CodCategoria = codice, IsNew = true };
            string errore;
            // && short-circuits, so Insert runs only once Valida passes, and errore explains a
            // validation failure.
            Assert.True(fe.Valida(FE_TabellaDecodifica.FE_TipiDocumento, false, out errore) && fe.Insert(FE_TabellaDecodifica.FE_TipiDocumento), errore);

            // An impronta company and its link to the test company, marked as predefined, are
            // added before the second import.
            new AS_ImprontaInf_AnagrafiDitte { Codice = "IMPRTD20", Descrizione = "Impronta" }.Insert();
            new AS_ImprontaInf_DitteBFDitteImpronta { CodiceDittaBF = DatabaseSdk.Ditta, CodiceAnagrafeDittaImprInf = "IMPRTD20", Predefinito = "S" }.Insert();
            fattura.Save(file);
            string ditta = "", msg = "", cf = "", piva = "", numero = "", ragione = "", tipo = "", cfPrestatore = "";
            bool firmato = false;
            // Unlike Importa, tipoFe and doc start as new instances, and the third argument is
            // true; this time the import must succeed.
            var tipoFe = new ClsFE_TipoDocumento();
            var doc = new ClsDocumento(null);
            System.DateTime data = System.DateTime.MinValue;
            int id = 0;
            Assert.True(ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(file, false, true, ref ditta, ref firmato, ref tipoFe, ref msg, ref doc, ref data,
                ref cf, ref piva, ref numero, ref ragione, ref tipo, ref cfPrestatore), msg);
            // Set before saving, so the save runs with the original file kept.
            doc.MantieniFileOriginale = true;
            Assert.True(doc.SalvaDocumentoNoMessaggiVideo(ref msg), msg);
            // AggiornaConsollePostImport fills id with the console row's key, which GetByPk then
            // reads back.
            Assert.True(ClsFE_Consolle.AggiornaConsollePostImport(false, ditta, firmato, tipoFe, doc, ref id, ref msg), msg);
            ClsFE_Consolle consolle = new ClsFE_Consolle().GetByPk(id);
            // Compares as nullable ints: the console row must hold the new category's code and the
            // saved document's id.
            Assert.Equal(new int?[] { codice, doc.IdDocumento }, new[] { consolle.CodiceCategoria, consolle.ChiaveRecordCategoria });
        }
    }
}
