/*
 * Checks the FatturaPA 1.2 classes in both directions. The first test builds an invoice in code,
 * serializes it with XmlSerializer to a temp file and inspects the raw XML: root name and
 * namespace, the versione attribute, unqualified descendants and child order. It then reads the
 * file back with ClsUtilityXml.DeSerializeFromFile and compares values. The second reads a
 * received invoice with a prefix-qualified root and a trailing digital signature element. The
 * third renders a minimal invoice to HTML through Cls_FE_GestioneNotifiche.StampaHtml and looks
 * for its number and total; each test removes its temp files in a finally block.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using System.Xml.Serialization;
using FattElettr_1_2;
using GestoreFramework;
using Utility;
using Xunit;

namespace Tests.FatturaPA
{
    /// <summary>
    /// L'SDK scrive la fattura elettronica 1.2 con XmlSerializer; consolle, archiviazione e import fatture passive la rileggono con ClsUtilityXml.
    /// </summary>
    public class FatturaPATests
    {
        /// <summary>
        /// Target namespace of the 1.2 schema; only the root element is qualified with it, and the
        /// first test asserts that all elements below the root have no namespace.
        /// </summary>
        const string NS = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2";

        /// <summary>
        /// Returns the local names of the direct children in document order. Comparing the result
        /// with an array therefore checks both which elements were written and the sequence they
        /// come in.
        /// </summary>
        static string[] Figli(XElement e)
        {
            return e.Elements().Select(x => x.Name.LocalName).ToArray();
        }

        [Fact]
        public void FatturaScrittaNellOrdineDelloSchemaERiletta()
        {
            // versione is the root attribute; FormatoTrasmissione inside DatiTrasmissione is a
            // separate field set to the same code.
            var fattura = new FatturaElettronicaType { versione = FormatoTrasmissioneType.FPR12 };
            // Anagrafica holds two parallel arrays: the entry at each index of ItemsElementName
            // picks the element that the value at the same index of Items is written as. One name
            // gives Denominazione for the supplier; two give Nome then Cognome for the customer.
            // The customer has a CodiceFiscale and no IdFiscaleIVA, so that field must come back
            // null.
            fattura.FatturaElettronicaHeader = new FatturaElettronicaHeaderType
            {
                DatiTrasmissione = new DatiTrasmissioneType
                {
                    IdTrasmittente = new IdFiscaleType { IdPaese = "IT", IdCodice = "01234567890" },
                    ProgressivoInvio = "00001",
                    FormatoTrasmissione = FormatoTrasmissioneType.FPR12,
                    CodiceDestinatario = "0000000",
                    PECDestinatario = "cliente@pec.example.it"
                },
                CedentePrestatore = new CedentePrestatoreType
                {
                    DatiAnagrafici = new DatiAnagraficiCedenteType
                    {
                        IdFiscaleIVA = new IdFiscaleType { IdPaese = "IT", IdCodice = "01234567890" },
                        Anagrafica = new AnagraficaType { Items = new[] { "Ditta Srl" }, ItemsElementName = new[] { ItemsChoiceType3.Denominazione } },
                        RegimeFiscale = RegimeFiscaleType.RF01
                    },
                    Sede = new IndirizzoType { Indirizzo = "Via Roma", NumeroCivico = "1", CAP = "20100", Comune = "Milano", Provincia = "MI", Nazione = "IT" }
                },
                CessionarioCommittente = new CessionarioCommittenteType
                {
                    DatiAnagrafici = new DatiAnagraficiCessionarioType
                    {
                        CodiceFiscale = "RSSMRA80A01F205X",
                        Anagrafica = new AnagraficaType { Items = new[] { "Mario", "Rossi" }, ItemsElementName = new[] { ItemsChoiceType3.Nome, ItemsChoiceType3.Cognome } }
                    },
                    Sede = new IndirizzoType { Indirizzo = "Via Verdi 2", CAP = "10100", Comune = "Torino", Nazione = "IT" }
                }
            };
            // Amounts agree with each other: 2 × 50.00 gives the 100.00 taxable amount, 22% of it
            // gives 22.00 tax, and the total is 122.00. Optional value fields such as
            // ImportoTotaleDocumento, Quantita, EsigibilitaIVA and DataScadenzaPagamento are set
            // together with their …Specified flag. Arrotondamento and Natura are left unflagged
            // and must read back as not specified.
            var corpo = new FatturaElettronicaBodyType
            {
                DatiGenerali = new DatiGeneraliType
                {
                    DatiGeneraliDocumento = new DatiGeneraliDocumentoType
                    {
                        TipoDocumento = TipoDocumentoType.TD01, Divisa = "EUR", Data = new DateTime(2024, 3, 5), Numero = "15",
                        ImportoTotaleDocumento = 122.00m, ImportoTotaleDocumentoSpecified = true, Causale = new[] { "Vendita" }
                    }
                },
                DatiBeniServizi = new DatiBeniServiziType
                {
                    DettaglioLinee = new[] { new DettaglioLineeType { NumeroLinea = "1", Descrizione = "Consulenza", Quantita = 2.00m, QuantitaSpecified = true, PrezzoUnitario = 50.00m, PrezzoTotale = 100.00m, AliquotaIVA = 22.00m } },
                    DatiRiepilogo = new[] { new DatiRiepilogoType { AliquotaIVA = 22.00m, ImponibileImporto = 100.00m, Imposta = 22.00m, EsigibilitaIVA = EsigibilitaIVAType.I, EsigibilitaIVASpecified = true } }
                },
                DatiPagamento = new[] { new DatiPagamentoType { CondizioniPagamento = CondizioniPagamentoType.TP02, DettaglioPagamento = new[] { new DettaglioPagamentoType { ModalitaPagamento = ModalitaPagamentoType.MP05, DataScadenzaPagamento = new DateTime(2024, 4, 30), DataScadenzaPagamentoSpecified = true, ImportoPagamento = 122.00m, IBAN = "IT60X0542811101000000123456" } } } }
            };
            // FatturaElettronicaBody is an array; with exactly one body here, Single() on the read
            // side also checks that no extra body appears.
            fattura.FatturaElettronicaBody = new[] { corpo };

            // GetTempFileName creates an empty file; the finally block deletes it whether or not
            // an assertion fails.
            string file = Path.GetTempFileName();
            try
            {
                // The using block disposes the writer before XDocument.Load, so all content is
                // flushed to disk before it is read.
                using (var sw = new StreamWriter(file, false, Encoding.UTF8))
                    new XmlSerializer(typeof(FatturaElettronicaType)).Serialize(sw, fattura);

                // The file is checked as plain XML first, because element order and namespaces
                // belong to the written text; a round trip through the same classes alone would
                // not show them.
                XElement radice = XDocument.Load(file).Root;
                Assert.Equal(XName.Get("FatturaElettronica", NS), radice.Name);
                // The enum is written by its member name, so the attribute text is FPR12.
                Assert.Equal("FPR12", (string)radice.Attribute("versione"));
                Assert.Equal(new[] { "FatturaElettronicaHeader", "FatturaElettronicaBody" }, Figli(radice));
                // Descendants() leaves out the root itself, so this requires an empty namespace on
                // every element below the qualified root.
                Assert.All(radice.Descendants(), e => Assert.Equal("", e.Name.NamespaceName));

                XElement testata = radice.Element("FatturaElettronicaHeader");
                Assert.Equal(new[] { "DatiTrasmissione", "CedentePrestatore", "CessionarioCommittente" }, Figli(testata));
                Assert.Equal(new[] { "IdTrasmittente", "ProgressivoInvio", "FormatoTrasmissione", "CodiceDestinatario", "PECDestinatario" }, Figli(testata.Element("DatiTrasmissione")));
                // Only elements that were given a value appear; each list shows both presence and
                // order.
                Assert.Equal(new[] { "IdFiscaleIVA", "Anagrafica", "RegimeFiscale" }, Figli(testata.Element("CedentePrestatore").Element("DatiAnagrafici")));
                // Nome comes before Cognome because of their order in ItemsElementName.
                Assert.Equal(new[] { "Nome", "Cognome" }, Figli(testata.Element("CessionarioCommittente").Element("DatiAnagrafici").Element("Anagrafica")));
                // Provincia is set here; the received invoice in the next test leaves it out and
                // it reads back as null.
                Assert.Equal(new[] { "Indirizzo", "NumeroCivico", "CAP", "Comune", "Provincia", "Nazione" }, Figli(testata.Element("CedentePrestatore").Element("Sede")));

                XElement body = radice.Element("FatturaElettronicaBody");
                Assert.Equal(new[] { "DatiGenerali", "DatiBeniServizi", "DatiPagamento" }, Figli(body));
                Assert.Equal(new[] { "TipoDocumento", "Divisa", "Data", "Numero", "ImportoTotaleDocumento", "Causale" }, Figli(body.Element("DatiGenerali").Element("DatiGeneraliDocumento")));
                // A DateTime with no time part is expected as a bare yyyy-MM-dd date, with no time
                // and no offset.
                Assert.Equal("2024-03-05", (string)body.Element("DatiGenerali").Element("DatiGeneraliDocumento").Element("Data"));
                Assert.Equal(new[] { "NumeroLinea", "Descrizione", "Quantita", "PrezzoUnitario", "PrezzoTotale", "AliquotaIVA" }, Figli(body.Element("DatiBeniServizi").Element("DettaglioLinee")));
                Assert.Equal(new[] { "AliquotaIVA", "ImponibileImporto", "Imposta", "EsigibilitaIVA" }, Figli(body.Element("DatiBeniServizi").Element("DatiRiepilogo")));
                Assert.Equal(new[] { "ModalitaPagamento", "DataScadenzaPagamento", "ImportoPagamento", "IBAN" }, Figli(body.Element("DatiPagamento").Element("DettaglioPagamento")));
                // The decimal 22.00m keeps its two-digit scale when written, so the text must be
                // "22.00" and not "22".
                Assert.Equal("22.00", (string)body.Element("DatiBeniServizi").Element("DatiRiepilogo").Element("Imposta"));

                // The file is read back through the helper that the rest of the program uses, not
                // a fresh XmlSerializer.
                var letta = (FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(file, typeof(FatturaElettronicaType));
                Assert.Equal(FormatoTrasmissioneType.FPR12, letta.versione);
                Assert.Equal("0000000", letta.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario);
                Assert.Equal("cliente@pec.example.it", letta.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario);
                Assert.Equal(new[] { "Ditta Srl" }, letta.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items);
                Assert.Equal(new[] { ItemsChoiceType3.Nome, ItemsChoiceType3.Cognome }, letta.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.ItemsElementName);
                Assert.Equal(new[] { "Mario", "Rossi" }, letta.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Items);
                // Never set on the customer, so it must still be null after the round trip.
                Assert.Null(letta.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA);
                Assert.Equal(RegimeFiscaleType.RF01, letta.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale);
                FatturaElettronicaBodyType corpoLetto = letta.FatturaElettronicaBody.Single();
                Assert.Equal(TipoDocumentoType.TD01, corpoLetto.DatiGenerali.DatiGeneraliDocumento.TipoDocumento);
                Assert.Equal(new DateTime(2024, 3, 5), corpoLetto.DatiGenerali.DatiGeneraliDocumento.Data);
                // The reader must set the Specified flag again when the element is present, or the
                // amount would count as missing.
                Assert.True(corpoLetto.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumentoSpecified);
                Assert.Equal(122.00m, corpoLetto.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento);
                // Arrotondamento was never written, so its flag must stay false rather than its
                // default value passing as a real one.
                Assert.False(corpoLetto.DatiGenerali.DatiGeneraliDocumento.ArrotondamentoSpecified);
                // Quantita was written with its flag set, so its value must come back.
                Assert.Equal(2.00m, corpoLetto.DatiBeniServizi.DettaglioLinee.Single().Quantita);
                Assert.False(corpoLetto.DatiBeniServizi.DatiRiepilogo.Single().NaturaSpecified);
                Assert.Equal(EsigibilitaIVAType.I, corpoLetto.DatiBeniServizi.DatiRiepilogo.Single().EsigibilitaIVA);
                Assert.Equal(ModalitaPagamentoType.MP05, corpoLetto.DatiPagamento.Single().DettaglioPagamento.Single().ModalitaPagamento);
                Assert.Equal(new DateTime(2024, 4, 30), corpoLetto.DatiPagamento.Single().DettaglioPagamento.Single().DataScadenzaPagamento);
            }
            finally
            {
                // Runs even after a failed assertion, so no temp file is left behind.
                File.Delete(file);
            }
        }

        [Fact]
        public void FatturaRicevutaFirmataSiLegge()
        {
            // Shaped like a received invoice: the root is qualified through the p prefix and its
            // children are not. Quantita and EsigibilitaIVA are absent, Natura stands in for tax,
            // and linked-invoice data is present. A ds:Signature element in the XML digital
            // signature namespace follows the body.
            string xml =
@"<?xml version=""1.0"" encoding=""UTF-8""?>
<p:FatturaElettronica versione=""FPA12"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"">
  <FatturaElettronicaHeader>
    <DatiTrasmissione>
      <IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>09876543210</IdCodice></IdTrasmittente>
      <ProgressivoInvio>A0042</ProgressivoInvio>
      <FormatoTrasmissione>FPA12</FormatoTrasmissione>
      <CodiceDestinatario>UFABCD</CodiceDestinatario>
    </DatiTrasmissione>
    <CedentePrestatore>
      <DatiAnagrafici>
        <IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>09876543210</IdCodice></IdFiscaleIVA>
        <Anagrafica><Denominazione>Fornitore Spa</Denominazione></Anagrafica>
        <RegimeFiscale>RF01</RegimeFiscale>
      </DatiAnagrafici>
      <Sede><Indirizzo>Corso Italia 10</Indirizzo><CAP>00100</CAP><Comune>Roma</Comune><Provincia>RM</Provincia><Nazione>IT</Nazione></Sede>
    </CedentePrestatore>
    <CessionarioCommittente>
      <DatiAnagrafici>
        <CodiceFiscale>80012345678</CodiceFiscale>
        <Anagrafica><Denominazione>Comune di Esempio</Denominazione></Anagrafica>
      </DatiAnagrafici>
      <Sede><Indirizzo>Piazza Municipio 1</Indirizzo><CAP>00010</CAP><Comune>Esempio</Comune><Nazione>IT</Nazione></Sede>
    </CessionarioCommittente>
  </FatturaElettronicaHeader>
  <FatturaElettronicaBody>
    <DatiGenerali>
      <DatiGeneraliDocumento>
        <TipoDocumento>TD04</TipoDocumento>
        <Divisa>EUR</Divisa>
        <Data>2024-02-10</Data>
        <Numero>NC/7</Numero>
      </DatiGeneraliDocumento>
      <DatiFattureCollegate><IdDocumento>F/123</IdDocumento><Data>2024-01-15</Data></DatiFattureCollegate>
    </DatiGenerali>
    <DatiBeniServizi>
      <DettaglioLinee>
        <NumeroLinea>1</NumeroLinea>
        <Descrizione>Storno fornitura</Descrizione>
        <PrezzoUnitario>40.00</PrezzoUnitario>
        <PrezzoTotale>40.00</PrezzoTotale>
        <AliquotaIVA>0.00</AliquotaIVA>
        <Natura>N2</Natura>
      </DettaglioLinee>
      <DatiRiepilogo>
        <AliquotaIVA>0.00</AliquotaIVA>
        <Natura>N2</Natura>
        <ImponibileImporto>40.00</ImponibileImporto>
        <Imposta>0.00</Imposta>
        <RiferimentoNormativo>Non soggetta</RiferimentoNormativo>
      </DatiRiepilogo>
    </DatiBeniServizi>
  </FatturaElettronicaBody>
  <ds:Signature Id=""firma""><ds:SignedInfo/><ds:SignatureValue>AQID</ds:SignatureValue></ds:Signature>
</p:FatturaElettronica>";
            // Temp file for the XML text; the finally block deletes it.
            string file = Path.GetTempFileName();
            try
            {
                // Written as UTF-8 to match the encoding declared in the XML prolog.
                File.WriteAllText(file, xml, Encoding.UTF8);
                var fe = (FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(file, typeof(FatturaElettronicaType));

                // FPA12 appears both as the root attribute and inside DatiTrasmissione, and both
                // must map to the same enum member.
                Assert.Equal(FormatoTrasmissioneType.FPA12, fe.versione);
                Assert.Equal("A0042", fe.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio);
                Assert.Equal(FormatoTrasmissioneType.FPA12, fe.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione);
                AnagraficaType cedente = fe.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica;
                // A single Denominazione gives exactly one entry in each parallel array.
                Assert.Equal(ItemsChoiceType3.Denominazione, cedente.ItemsElementName.Single());
                Assert.Equal("Fornitore Spa", cedente.Items.Single());
                Assert.Equal("09876543210", fe.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice);
                Assert.Equal("80012345678", fe.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale);
                // The customer's Sede has no Provincia, so the field is null.
                Assert.Null(fe.FatturaElettronicaHeader.CessionarioCommittente.Sede.Provincia);

                FatturaElettronicaBodyType corpo = fe.FatturaElettronicaBody.Single();
                // The enum value's name must equal the element text TD04.
                Assert.Equal("TD04", corpo.DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString());
                Assert.Equal(new DateTime(2024, 2, 10), corpo.DatiGenerali.DatiGeneraliDocumento.Data);
                DatiDocumentiCorrelatiType collegata = corpo.DatiGenerali.DatiFattureCollegate.Single();
                Assert.Equal("F/123", collegata.IdDocumento);
                // The linked invoice has a Data element, so the reader must set DataSpecified.
                Assert.True(collegata.DataSpecified);
                Assert.Equal(new DateTime(2024, 1, 15), collegata.Data);
                DatiRiepilogoType riepilogo = corpo.DatiBeniServizi.DatiRiepilogo.Single();
                Assert.True(riepilogo.NaturaSpecified);
                Assert.Equal(NaturaType.N2, riepilogo.Natura);
                // Worked check: ImponibileImporto 40.00 plus Imposta 0.00 gives 40.00, since the
                // N2 summary carries no tax.
                Assert.Equal(40.00m, riepilogo.ImponibileImporto + riepilogo.Imposta);
                // The summary has no EsigibilitaIVA element, so its flag stays false.
                Assert.False(riepilogo.EsigibilitaIVASpecified);
                Assert.Equal(NaturaType.N2, corpo.DatiBeniServizi.DettaglioLinee.Single().Natura);
                // The line has no Quantita, so its flag stays false.
                Assert.False(corpo.DatiBeniServizi.DettaglioLinee.Single().QuantitaSpecified);
                // The signature value is base64 text in the XML, and the reader must turn it into
                // bytes equal to the expected array.
                Assert.Equal(new byte[] { 1, 2, 3 }, fe.Signature.SignatureValue.Value);
            }
            finally
            {
                File.Delete(file);
            }
        }

        // Stampa anteprima: Cls_FE_GestioneNotifiche.StampaHtml scrive la fattura in HTML col foglio di stile XSL/ della sua versione
        [Fact]
        public void StampaHtmlScriveNumeroETotaleDellaFattura()
        {
            // html starts out holding the folder path and is passed by ref; ReadAllText afterwards
            // only works if StampaHtml replaced it with the path of a written file. errore is also
            // passed by ref and becomes the assertion message on failure.
            string cartella = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()), html = cartella, errore = "";
            // The invoice sits in a new random folder, so one recursive delete in the finally
            // block clears it.
            string file = Path.Combine(Directory.CreateDirectory(cartella).FullName, "IT01234567890_00015.xml");
            // A minimal invoice: the header carries only FormatoTrasmissione, and the body carries
            // only the document data whose number and total are looked for in the HTML.
            File.WriteAllText(file, "<p:FatturaElettronica versione=\"FPR12\" xmlns:p=\"" + NS + "\"><FatturaElettronicaHeader><DatiTrasmissione><FormatoTrasmissione>FPR12</FormatoTrasmissione></DatiTrasmissione></FatturaElettronicaHeader>" +
                "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD01</TipoDocumento><Data>2024-03-05</Data><Numero>FT/15</Numero><ImportoTotaleDocumento>122.00</ImportoTotaleDocumento></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></p:FatturaElettronica>");
            try
            {
                // A false return fails the test and shows the message that StampaHtml put into
                // errore.
                Assert.True(Cls_FE_GestioneNotifiche.StampaHtml(file, "IT01234567890_00015.xml", ref html, ref errore, false, 0, 0), errore);
                string testo = File.ReadAllText(html);
                // The number and the total must both appear as text in the HTML.
                Assert.Contains("FT/15", testo);
                Assert.Contains("122.00", testo);
            }
            finally
            {
                // Recursive delete, so the folder goes together with everything in it.
                Directory.Delete(cartella, true);
            }
        }
    }
}
