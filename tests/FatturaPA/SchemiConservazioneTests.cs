/*
 * Calls two private static methods of the conservation packages through reflection, working
 * against the XSD files in the program's Xsd folder. CreaFileXSD writes a metadata schema based on
 * baseMoreInfo.xsd with the given search index elements. GeneraIndice serializes a SInCRO index
 * into XML text, which is written to a temp folder and validated with the schema list that
 * XsdConservazione returns for that folder. The folder is created for each test instance and
 * deleted in Dispose after the base cleanup.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using System.Xml.Schema;
using GestoreFramework;
using Tests.Sdk;
using Xunit;

namespace Tests.FatturaPA
{
    /// <summary>
    /// Gli schemi che i pacchetti di conservazione leggono dalla cartella Xsd del programma: il pacchetto di versamento scrive lo
    /// schema dei metadati del tipo documento partendo da baseMoreInfo.xsd (gli indici di ricerca al posto di TAG_XML_REPLACE);
    /// il pacchetto di archiviazione valida l'indice SInCRO del versamento con XSD_SINCRO.xsd. (I file si scrivono secondo i
    /// parametri di sicurezza del database.)
    /// </summary>
    public class SchemiConservazioneTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        /// <summary>
        /// Temp folder named after the fixture's database; each file these tests write or validate
        /// lives here.
        /// </summary>
        private readonly string cartella;

        public SchemiConservazioneTests(DatabaseSdk database) : base(database)
        {
            // CreateDirectory does nothing if the folder already exists and returns its info,
            // whose full path is kept.
            cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), database.NomeDb + "_pdv")).FullName;
            global::GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false); // come il pacchetto prima dell'indice
        }

        public override void Dispose()
        {
            // The base cleanup runs first, then the folder is deleted with its contents.
            base.Dispose();
            Directory.Delete(cartella, true);
        }

        /// <summary>
        /// Finds a non-public static method by name and invokes it with no target. Reflection
        /// copies out and ref results back into the argument array, so callers keep that array and
        /// read their results from it.
        /// </summary>
        private static object Chiama(Type classe, string metodo, params object[] argomenti)
        {
            return classe.GetMethod(metodo, BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, argomenti);
        }

        [Fact]
        public void LoSchemaDeiMetadatiHaGliIndiciDelTipoDocumento()
        {
            // Two search indexes, typed as XML Schema string and dateTime, expected in this order
            // inside IndiciRicerca.
            var indici = new List<XmlSchemaElement>
            {
                new XmlSchemaElement { Name = "numerodocumento", SchemaTypeName = new System.Xml.XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema") },
                new XmlSchemaElement { Name = "datadocumento", SchemaTypeName = new System.Xml.XmlQualifiedName("dateTime", "http://www.w3.org/2001/XMLSchema") }
            };
            // The third slot receives the error text, which becomes the assertion message if
            // CreaFileXSD returns false.
            object[] argomenti = { cartella, "000000001_MoreInfo_Fatture.xsd", "", indici, Path.Combine(ClsFramework.PathApplicazione, "Xsd", "baseMoreInfo.xsd") };
            Assert.True((bool)Chiama(typeof(ClsPacchettoVersamento), "CreaFileXSD", argomenti), (string)argomenti[2]);

            XNamespace xs = "http://www.w3.org/2001/XMLSchema";
            // Single requires exactly one element named IndiciRicerca in the written schema.
            XElement indiciRicerca = XDocument.Load(Path.Combine(cartella, "000000001_MoreInfo_Fatture.xsd")).Descendants(xs + "element").Single(e => (string)e.Attribute("name") == "IndiciRicerca");
            // Descendants keeps document order, so the indexes must appear in the order they were
            // passed in.
            Assert.Equal(new[] { "numerodocumento", "datadocumento" }, indiciRicerca.Descendants(xs + "element").Select(e => (string)e.Attribute("name")).ToArray());
        }

        /// <summary>
        /// Builds a valid index: one file group with one file whose MoreInfo names the metadata
        /// schema file and carries the TAG_XML_REPLACE placeholder. The Process block has one
        /// preservation-manager agent, a time reference and a law reference.
        /// </summary>
        private static sincro.IdC Indice()
        {
            var metadati = new MoreInfoBase { MetadatiIndici = new MoreInfoBaseMetadatiIndici
            {
                Metadati = new MoreInfoBaseMetadatiIndiciMetadati { Oggetto = "Fattura 9" },
                IndiciRicerca = new MoreInfoBaseMetadatiIndiciIndiciRicerca { TAG_XML_REPLACE = "TAGXMLREPLACE_DITTA_5_9" }
            } };
            return new sincro.IdC
            {
                SelfDescription = new sincro.SelfDescription
                {
                    ID = new sincro.Identifier { scheme = "local", Value = "000000001" },
                    CreatingApplication = new sincro.CreatingApplication { Name = "Business File", Version = "8.4.0", Producer = "Produttore" }
                },
                FileGroup = new[] { new sincro.FileGroup { File = new[] { new sincro.File
                {
                    // No file at this path is written, so only the structure of the index is
                    // tested, not its hash against real content.
                    ID = new sincro.Identifier { Value = "DITTA_5_9" }, Path = "DITTA_5_9.xml", format = "xml",
                    Hash = new sincro.Hash { function = "SHA-256", Value = "q80=" },
                    MoreInfo = new sincro.MoreInfo { XMLScheme = "000000001_MoreInfo_Fatture.xsd", Item = metadati }
                } } } },
                Process = new sincro.Process
                {
                    Agent = new[] { new sincro.Agent
                    {
                        type = sincro.AgentType.person, role = sincro.AgentRole.PreservationManager,
                        AgentName = new sincro.AgentName { Item = new sincro.NameAndSurname { FirstName = "Mario", LastName = "Rossi" } },
                        Agent_ID = new[] { new sincro.Agent_ID { scheme = sincro.Agent_IDScheme.TaxCode, Value = "RSSMRA80A01F205X" } }
                    } },
                    TimeReference = new sincro.TimeReference { Item = new DateTime(2024, 3, 15, 10, 0, 0) },
                    LawAndRegulations = new sincro.LawAndRegulations { Value = "DPCM 3 dicembre 2013" }
                }
            };
        }

        /// <summary>
        /// GeneraIndice puts the XML text into the second slot and any error into the third. The
        /// text is saved as IndiceVersamento.xml in the folder and validated with the schemas
        /// XsdConservazione returns. Because a GeneraIndice failure fails the test directly, a
        /// false return here comes from validation alone, with the reason in errore.
        /// </summary>
        private bool Valida(sincro.IdC indice, out string errore)
        {
            object[] argomenti = { indice, "", "" };
            Assert.True((bool)Chiama(typeof(ClsPacchettoVersamento), "GeneraIndice", argomenti), (string)argomenti[2]);
            string file = Path.Combine(cartella, "IndiceVersamento.xml");
            File.WriteAllText(file, (string)argomenti[1]);
            var schemi = (List<ClsXml.XsdValidazione>)Chiama(typeof(ClsPachettoArchiviazione), "XsdConservazione", cartella);
            errore = "";
            return new ClsXml().ValidazioneXml(file, schemi, ref errore);
        }

        [Fact]
        public void LIndiceDelVersamentoPassaLoSchemaSInCROSenzaProcessoNo()
        {
            string errore;
            Assert.True(Valida(Indice(), out errore), errore);

            sincro.IdC senzaProcesso = Indice();
            senzaProcesso.Process = null;
            // With Process null the element is left out of the index, and validation must fail
            // with a message naming it.
            Assert.False(Valida(senzaProcesso, out errore));
            Assert.Contains("Process", errore);
        }
    }
}
