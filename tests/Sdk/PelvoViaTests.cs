/*
 * Tests archiving a document from an XML description through IntegrazioneXML, from the state after
 * login. The constructor creates a temporary folder named after the database. CategoriaCollegata
 * then sets the archive root inside that folder, saves a two-field category, reads back its code
 * and field numbers, and links object DDT and type V to it with XML tags mapped to fields.
 * Descrizione writes a content file and an XML description pointing at it, and Documento and
 * Archiviato read back the stored row and the archived file. One test archives and then updates
 * through the same keys; the other expects a refusal when no link exists.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using DB;
using GestoreFramework;
using IntegrazioneSdk;
using PelvoVia;
using Utility;
using Xunit;

namespace Tests.Sdk
{
    /// <summary>
    /// Archiviazione da descrizione XML (PelvoVia, chiamata per i chiamanti esterni da IntegrazioneXML): il file XML indica
    /// l'oggetto e il tipo documento del gestionale, le chiavi del documento e gli attributi; la categoria è quella collegata
    /// all'oggetto per l'archiviazione automatica e gli attributi vanno ai campi secondo i tag mappati. Una seconda descrizione con
    /// le stesse chiavi aggiorna lo stesso documento. Il chiamante è già entrato (stato dopo il login, senza licenza).
    /// </summary>
    public class PelvoViaTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        /// <summary>
        /// Categoria is also the name that appears in the category's data table, P_DdtDaXml.
        /// </summary>
        private const string Categoria = "DdtDaXml", Oggetto = "DDT", Tipo = "V";
        private readonly string cartella;

        public PelvoViaTests(DatabaseSdk database) : base(database)
        {
            // The folder name comes from the database name; CreateDirectory also returns the
            // folder when it already exists.
            cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), database.NomeDb + "_xml")).FullName;
            ClsEncryptionSecurity.valorizzaInitGDPR(); // le regole GDPR sono quelle di questo database
        }

        public override void Dispose()
        {
            base.Dispose();
            // Deletes the descriptions, the source files and the archive root, which lives inside
            // this folder.
            Directory.Delete(cartella, true);
        }

        /// <summary>La categoria con due attributi, collegata a oggetto e tipo documento per l'archiviazione automatica da XML.</summary>
        private int CategoriaCollegata(out int campoNumero, out int campoCliente)
        {
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            // Archived files are stored under the temporary folder, so Dispose removes them too.
            parametri.PathBaseFileIndicizzati = Directory.CreateDirectory(Path.Combine(cartella, "archivio")).FullName;
            Assert.Equal(1, parametri.Update());
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = Categoria;
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "NumeroDocumento", Descrizione = "Numero documento", Tipo = "A", Lunghezza = 30, Posizione = 1, Visibile = true, ValDefault = "" },
                new CorpoCategoria(null) { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 60, Posizione = 2, Visibile = true, ValDefault = "" }
            };
            // The category is saved with no file name rules, user visibility entries or barcode
            // mappings.
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            // The new code is found by description; Single throws if that description appears zero
            // times or more than once.
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == Categoria).Codice.Value;

            var letta = new ClsCategoria(null);
            Assert.True(letta.ValorizzaClasseCategoriaByCodice(codCategoria));
            // The field numbers are assigned on save, so they are read from a reloaded category.
            campoNumero = letta.CorpoCAT.Single(c => c.Nome == "NumeroDocumento").NumCampo.Value;
            campoCliente = letta.CorpoCAT.Single(c => c.Nome == "Cliente").NumCampo.Value;

            // AmmetteArchAuto "S" on the object and ArchiviazioneAutomatica "S" on the link let
            // XML descriptions of DDT type V archive into this category.
            new XMLGest_Oggetti { Codice = Oggetto, Descrizione = "Documenti di trasporto", AmmetteArchAuto = "S" }.Insert();
            new XMLGest_TipiDocumento { CodiceOggetto = Oggetto, CodTipoDocumento = Tipo, DescrizioneTipoDocumento = "Vendita" }.Insert();
            new XMLGest_LinkOggettiCategorie_Testa { CodOggetto = Oggetto, CodTipoDocumento = Tipo, CodCategoria = codCategoria, ArchiviazioneAutomatica = "S" }.Insert();
            // Each body row maps an XML attribute tag to a category field: Numero to
            // NumeroDocumento and Cliente to Cliente.
            new XMLGest_LinkOggettiCategorie_Corpo { CodOggetto = Oggetto, CodTipoDocumento = Tipo, CodCategoria = codCategoria, CodCampoCategoria = campoNumero, TagXml = "Numero" }.Insert();
            new XMLGest_LinkOggettiCategorie_Corpo { CodOggetto = Oggetto, CodTipoDocumento = Tipo, CodCategoria = codCategoria, CodCampoCategoria = campoCliente, TagXml = "Cliente" }.Insert();
            return codCategoria;
        }

        /// <summary>La descrizione XML di un documento del gestionale con il file da archiviare.</summary>
        private string Descrizione(string nome, string contenuto, string numero, string cliente)
        {
            string file = Path.Combine(cartella, nome + ".txt");
            File.WriteAllText(file, contenuto);
            string xml = Path.Combine(cartella, nome + ".xml");
            // The DocKey values (tipork V, year 2024, series A, number 5) are fixed, so every
            // description built here identifies the same document and a second call updates it.
            new XDocument(new XElement("Documento",
                new XElement("Files", new XElement("Path", file)),
                new XElement("Oggetto", Oggetto),
                new XElement("TipoDoc", Tipo),
                new XElement("DocKey", new XElement("Chiave", new XAttribute("Principale", "S"),
                    new XElement("tm_tipork", Tipo), new XElement("tm_anno", "2024"), new XElement("tm_serie", "A"), new XElement("tm_numdoc", "5"))),
                new XElement("Attributi", new XElement("Numero", numero), new XElement("Cliente", cliente)))).Save(xml);
            return xml;
        }

        private static DataRow Documento(int codCategoria, int idDocumento)
        {
            // The document must load by category and id; it is disposed at once and the row is
            // then read straight from the category table.
            using (ClsDocumento letto = ClsDocumento.GetDocumentoById(codCategoria, idDocumento, false))
            {
                Assert.NotNull(letto);
            }
            DataTable righe = TnetSql.ExecuteReader("SELECT * FROM [P_" + Categoria + "] WHERE IdCampo = " + idDocumento);
            return Assert.Single(righe.Rows.Cast<DataRow>());
        }

        private static string Archiviato(DataRow riga)
        {
            // PathFile is relative to the archive root; its backslashes become the platform
            // separator before joining.
            return Path.Combine(ClsParametri.GetRecordParametri().PathBaseFileIndicizzati, riga["PathFile"].ToString().Replace('\\', Path.DirectorySeparatorChar));
        }

        [Fact]
        public void LaDescrizioneXmlArchiviaIlFileEUnaSecondaConLeStesseChiaviLoAggiorna()
        {
            database.EntraDopoIlLogin();
            int campoNumero, campoCliente;
            int codCategoria = CategoriaCollegata(out campoNumero, out campoCliente);

            var archiviati = new List<object>();
            string errore = "";
            // On failure the message combines the returned error with the database errors
            // collected by the fixture.
            Assert.True(IntegrazioneXML.SDKXML_ArchiviazioneAutomaticaTramiteXml(Descrizione("ddt5", "DDT 5/2024 - Bianchi", "DDT-5/2024", "Bianchi Srl"),
                false, false, false, ref archiviati, ref errore), errore + string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            // Exactly one archived entry must come back, and it must be an infoFile.
            infoFile primo = Assert.IsType<infoFile>(Assert.Single(archiviati));
            Assert.Equal(codCategoria, primo.codCategoria);
            Assert.False(primo.bFirmato);

            DataRow riga = Documento(codCategoria, primo.chiaveRecord);
            Assert.Equal("DDT-5/2024", riga["NumeroDocumento"].ToString());
            Assert.Equal("Bianchi Srl", riga["Cliente"].ToString());
            Assert.Equal("ddt5.txt", riga["NomeFileOriginale"].ToString());
            // The archived copy keeps the source file's content.
            Assert.Equal("DDT 5/2024 - Bianchi", File.ReadAllText(Archiviato(riga)));

            // Stesso documento del gestionale (stesse chiavi), nuovo file e nuovi attributi: si aggiorna il documento già archiviato
            // (attributi e nome del file; un nuovo documento non nasce).
            archiviati = new List<object>();
            // Same keys, a new file and a changed Cliente value; the returned record key must
            // match the first one.
            Assert.True(IntegrazioneXML.SDKXML_ArchiviazioneAutomaticaTramiteXml(Descrizione("ddt5bis", "DDT 5/2024 - Bianchi, corretto", "DDT-5/2024", "Bianchi Spa"),
                false, false, false, ref archiviati, ref errore), errore + string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            infoFile secondo = Assert.IsType<infoFile>(Assert.Single(archiviati));
            Assert.Equal(primo.chiaveRecord, secondo.chiaveRecord);
            riga = Documento(codCategoria, secondo.chiaveRecord);
            Assert.Equal("Bianchi Spa", riga["Cliente"].ToString());
            Assert.Equal("ddt5bis.txt", riga["NomeFileOriginale"].ToString());
            // Only one row exists in the category table after both calls.
            Assert.Equal(1, TnetSql.ExecuteReader("SELECT COUNT(*) FROM [P_" + Categoria + "]").Rows[0].Field<int>(0));
        }

        [Fact]
        public void SenzaCollegamentoPerOggettoETipoLaDescrizioneERifiutata()
        {
            database.EntraDopoIlLogin();
            string xml = Descrizione("ordine9", "Ordine 9", "ORD-9", "Verdi");
            // Changing TipoDoc from V to X leaves object and type without any category link.
            File.WriteAllText(xml, File.ReadAllText(xml).Replace("<TipoDoc>" + Tipo + "</TipoDoc>", "<TipoDoc>X</TipoDoc>"));

            var archiviati = new List<object>();
            string errore = "";
            Assert.False(IntegrazioneXML.SDKXML_ArchiviazioneAutomaticaTramiteXml(xml, false, false, false, ref archiviati, ref errore));
            // The refusal message names the object code and the requested type.
            Assert.Equal("Per la combinazione oggetto - tipologa oggetto (" + Oggetto + " - X) in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica", errore);
            Assert.Empty(archiviati);
        }
    }
}
