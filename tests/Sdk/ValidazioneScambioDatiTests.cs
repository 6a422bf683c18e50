/*
 * Checks that the exchange data handed to the SDK, and the FatturaPA 1.2 built from them, pass
 * their schemas. The checks call private ClsIntegrazioneSdk methods through reflection. The
 * constructor logs in, creates the installation folder and seeds, once per database, the FE
 * parameters of a test impronta with sender and supplier data. The test writes and validates the
 * input file, reads the parameters, builds the invoice object, writes and validates the output
 * file, then writes input with no buyer and expects the schema to reject it. Passo returns the
 * argument array so each method's by-reference outputs can be read at a known index.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using DB;
using GestoreFramework;
using IntegrazioneSdk;
using Xunit;
using Scambio = FattElettrScambio;

namespace Tests.Sdk
{
    /// <summary>
    /// GenerazioneFatturaElettronica valida due volte (dopo il login e il controllo del modulo, che senza licenza rifiutano): i dati
    /// di scambio del chiamante, scritti nel file d'ingresso, con ScambioDati.xsd; la FatturaPA 1.2 che ne fa, nel file d'uscita,
    /// con FatturaPA_versione_1.2.xsd. Gli schemi stanno nella cartella Xsd del programma. I passi girano nel loro ordine.
    /// </summary>
    public class ValidazioneScambioDatiTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        /// <summary>
        /// A code of its own, so this class's seeding does not collide with other classes sharing
        /// the fixture database.
        /// </summary>
        private const string Impronta = "IMPRXSD";

        public ValidazioneScambioDatiTests(DatabaseSdk database) : base(database)
        {
            database.EntraDopoIlLogin();
            Directory.CreateDirectory(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App", "Fatt_Elettr")); // la cartella dell'installazione
            // The parameters row marks an already seeded database, because the fixture is shared
            // across test instances.
            if (ClsFE_Parametri.GetByPk(Impronta) != null) return;
            new AS_ImprontaInf_AnagrafiDitte { Codice = Impronta, Descrizione = "Impronta schemi" }.Insert();
            Assert.True(new ClsFE_Parametri
            {
                DittaImprontaInf = Impronta, Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = "01234567890", ProgressivoInvio = "00001",
                Cedente_IdPaese = "IT", Cedente_IdCodice = "01234567890", Cedente_Denominazione = "Ditta di Prova Srl", Cedente_RegimeFiscale = "RF01",
                Cedente_Indirizzo = "Via Roma", Cedente_Cap = "20100", Cedente_Comune = "Milano", Cedente_Nazione = "IT",
                Cedente_Organiz_Presente = false, Cedente_Rea_Presente = false, Cedente_Contatti_Presente = false, Rappresent_Presente = false, Terzo_Presente = false
            }.Insert());
        }

        /// <summary>
        /// With conCessionario false, CessionarioCommittente stays null. That is the case the
        /// schema rejects, with an error naming that element.
        /// </summary>
        private static Scambio.FatturaElettronicaType Dati(bool conCessionario)
        {
            return new Scambio.FatturaElettronicaType
            {
                FatturaElettronicaHeader = new Scambio.FatturaElettronicaHeaderType
                {
                    CodiceDestinatario = "ABC1234",
                    CessionarioCommittente = !conCessionario ? null : new Scambio.CessionarioCommittenteType
                    {
                        DatiAnagrafici = new Scambio.DatiAnagraficiCessionarioType
                        {
                            IdFiscaleIVA = new Scambio.IdFiscaleType { IdPaese = "IT", IdCodice = "09876543210" },
                            Anagrafica = new Scambio.AnagraficaType { Items = new[] { "Cliente Spa" }, ItemsElementName = new[] { Scambio.ItemsChoiceType.Denominazione } }
                        },
                        Sede = new Scambio.IndirizzoType { Indirizzo = "Via Verdi", CAP = "10100", Comune = "Torino", Nazione = "IT" }
                    }
                },
                FatturaElettronicaBody = new[]
                {
                    new Scambio.FatturaElettronicaBodyType
                    {
                        // A single TD01 body with one line at 22 %: a taxable amount of 10 gives a
                        // tax of 10 × 0.22 = 2.2, which matches DatiRiepilogo.
                        DatiGenerali = new Scambio.DatiGeneraliType
                        {
                            DatiGeneraliDocumento = new Scambio.DatiGeneraliDocumentoType { TipoDocumento = "TD01", Divisa = "EUR", Data = new DateTime(2024, 3, 15), Numero = "18" }
                        },
                        DatiBeniServizi = new Scambio.DatiBeniServiziType
                        {
                            DettaglioLinee = new[] { new Scambio.DettaglioLineeType { NumeroLinea = "1", Descrizione = "Merce", PrezzoUnitario = 10m, PrezzoTotale = 10m, AliquotaIVA = 22m } },
                            DatiRiepilogo = new[] { new Scambio.DatiRiepilogoType { AliquotaIVA = 22m, ImponibileImporto = 10m, Imposta = 2.2m } }
                        }
                    }
                }
            };
        }

        /// <summary>
        /// Finds a non-public instance method by name and parameter count. Single fails when no
        /// overload or more than one has that count. Invoke writes ref and out results back into
        /// argumenti, which is why the array is returned.
        /// </summary>
        private static object[] Passo(ClsIntegrazioneSdk sdk, string metodo, params object[] argomenti)
        {
            MethodInfo passo = typeof(ClsIntegrazioneSdk).GetMethods(BindingFlags.Instance | BindingFlags.NonPublic)
                .Single(m => m.Name == metodo && m.GetParameters().Length == argomenti.Length);
            // The method must return bool. The last argument is read after the call and carries
            // the error text into the assertion message.
            Assert.True((bool)passo.Invoke(sdk, argomenti), metodo + ": " + argomenti[argomenti.Length - 1]);
            return argomenti;
        }

        private static object TipoXml(string nome)
        {
            // The nested non-public enumTipoXml is looked up by name and its member parsed from a
            // string, since the test cannot name the type.
            return Enum.Parse(typeof(ClsIntegrazioneSdk).GetNestedType("enumTipoXml", BindingFlags.NonPublic), nome);
        }

        [Fact]
        public void IDatiDiScambioELaFatturaCheNeEscePassanoGliSchemiSenzaCessionarioNo()
        {
            var xml = new ClsXml();
            string errore = "";
            using (var sdk = new ClsIntegrazioneSdk())
            {
                // In ScriviFileXml's arguments (type, object type, object, path, error), index 3
                // holds the path of the written file.
                string ingresso = (string)Passo(sdk, "ScriviFileXml", TipoXml("INGRESSO"), typeof(Scambio.FatturaElettronicaType), Dati(true), null, "")[3];
                Assert.True(xml.ValidazioneXml(ingresso, xml.XsdScambioDati, ref errore), errore);

                // Index 1 is the out parameters object loaded for Impronta.
                var parametri = (ClsFE_Parametri)Passo(sdk, "GetParametri", Impronta, null, "")[1];
                // Index 2 receives the built FatturaPA 1.2 object.
                var fattura = (global::FattElettr_1_2.FatturaElettronicaType)Passo(sdk, "CreazioneOggettoFatturazioneElettronica", Dati(true), parametri, null, "")[2];
                fattura.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = "00000";
                string uscita = (string)Passo(sdk, "ScriviFileXml", TipoXml("USCITA"), typeof(global::FattElettr_1_2.FatturaElettronicaType), fattura, null, "")[3];
                Assert.True(xml.ValidazioneXml(uscita, xml.XsdFatturaElettronica_v1_2, ref errore), errore);

                // Senza il cessionario i dati di scambio non passano lo schema.
                ingresso = (string)Passo(sdk, "ScriviFileXml", TipoXml("INGRESSO"), typeof(Scambio.FatturaElettronicaType), Dati(false), null, "")[3];
                // errore keeps the validator's message, which must name the missing element.
                Assert.False(xml.ValidazioneXml(ingresso, xml.XsdScambioDati, ref errore));
                Assert.Contains("CessionarioCommittente", errore);
                File.Delete(ingresso);
                File.Delete(uscita);
            }
        }
    }
}
