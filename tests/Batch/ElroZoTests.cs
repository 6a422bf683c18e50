using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using ElroZo;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using UtilityOutlook;
using Xunit;

namespace Tests.Batch
{
    /// <summary>
    /// ElroZo: legge l'XML che l'add-in di Outlook scrive (la mail, i suoi file in una cartella, le impostazioni dell'utente) e,
    /// con il salvataggio automatico per categoria senza mostrare le scelte, archivia i file della mail nella categoria predefinita
    /// della posta in ingresso, con gli attributi mappati sui campi della mail. Parte dopo il controllo del modulo
    /// BF03 e il login, come dopo Program.Main (la categoria forzata dall'XML resta dietro il modulo di integrazione Outlook).
    /// </summary>
    [Collection("Batch")]
    public class ElroZoTests : IDisposable
    {
        private readonly DatabaseBatch database;
        private readonly string cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ElroZo_" + Guid.NewGuid().ToString("N"))).FullName;
        private readonly CultureInfo cultura = Thread.CurrentThread.CurrentCulture;
        private readonly ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;

        public ElroZoTests(DatabaseBatch database)
        {
            this.database = database;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            ClsGestioneMessaggi.VisualizzaMessaggio = false; // i messaggi restano nella lista, nessuna finestra
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        }

        public void Dispose()
        {
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            Thread.CurrentThread.CurrentCulture = cultura;
            Directory.Delete(cartella, true);
        }

        /// <summary>La categoria predefinita della posta in ingresso, con i campi della mail mappati sui suoi attributi.</summary>
        private static int CategoriaPosta()
        {
            const string descrizione = "Posta in ingresso";
            TestaCategoria testata = ClsCategoria.GetTestateOrderBy("Descrizione").SingleOrDefault(t => t.Descrizione == descrizione);
            if (testata != null) return testata.Codice.Value;
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = descrizione;
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "ID email", Descrizione = "ID email", Tipo = "A", Lunghezza = 100, Posizione = 1, Visibile = true, ValDefault = "" },
                new CorpoCategoria(null) { Nome = "Mittente", Descrizione = "Mittente", Tipo = "A", Lunghezza = 100, Posizione = 2, Visibile = true, ValDefault = "" },
                new CorpoCategoria(null) { Nome = "Oggetto", Descrizione = "Oggetto", Tipo = "A", Lunghezza = 100, Posizione = 3, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo));
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == descrizione).Codice.Value;

            var letta = new ClsCategoria(null);
            Assert.True(letta.ValorizzaClasseCategoriaByCodice(codCategoria));
            new global::DB.Outlook_Mappatura_Testata { Codicecategoria = codCategoria, TipoEmail = "INGRESSO", DefaultArchiviazioneManuale = "S" }.Insert();
            foreach (string campo in new[] { "Mittente", "Oggetto" })
                new global::DB.Outlook_Mappatura_Dettaglio { Codicecategoria = codCategoria, TipoEmail = "INGRESSO", NumCampo = letta.CorpoCAT.Single(c => c.Nome == campo).NumCampo.Value, CampoOutlook = campo }.Insert();
            return codCategoria;
        }

        /// <summary>L'XML della mail com'è scritto dall'add-in: i file della mail nella cartella temporanea, sotto l'id del messaggio.</summary>
        private string XmlDellAddIn(out string cartellaMail)
        {
            string msgId = "MSG" + Guid.NewGuid().ToString("N").Substring(0, 8);
            cartellaMail = Directory.CreateDirectory(Path.Combine(cartella, msgId)).FullName;
            File.WriteAllText(Path.Combine(cartellaMail, "fattura.txt"), "totale 1.220,00 EUR");
            string xml = Path.Combine(cartella, msgId + ".xml");
            File.WriteAllText(xml,
                "<?xml version=\"1.0\" encoding=\"utf-8\"?>\n" +
                "<OutlookIntegrazione>\n" +
                "  <MsgID>" + msgId + "</MsgID>\n" +
                "  <PathFile>" + Path.Combine(cartellaMail, "fattura.txt") + "</PathFile>\n" +
                "  <PathCartellaTmp>" + cartella + "</PathCartellaTmp>\n" +
                "  <Sender>mario.rossi@fornitore.example</Sender>\n" +
                "  <Receives><Receive>acquisti@ditta.example</Receive></Receives>\n" +
                "  <MailCreationTime>05/03/2024 09:30:00</MailCreationTime>\n" +
                "  <MailSenderReceived>R</MailSenderReceived>\n" +
                "  <MailEntryID>ENTRY-12</MailEntryID>\n" +
                "  <Oggetto>Fattura n. 12/2024</Oggetto>\n" +
                "  <MailBody>In allegato la fattura n. 12/2024.</MailBody>\n" +
                "  <impostazioni><utente>" + DatabaseBatch.Utente + "</utente><ditta>" + DatabaseBatch.Ditta + "</ditta>" +
                "<SalvataggioAutomatico>S</SalvataggioAutomatico><ArchiviazioneByCategoria>S</ArchiviazioneByCategoria><VisualizzaScelte>N</VisualizzaScelte></impostazioni>\n" +
                "</OutlookIntegrazione>\n");
            return xml;
        }

        [Fact]
        public void LaMailDellAddInEArchiviataNellaCategoriaDellaPostaInIngresso()
        {
            database.EntraDopoIlLogin();
            int codCategoria = CategoriaPosta();
            string cartellaMail;
            string xml = XmlDellAddIn(out cartellaMail);

            // come Program.Main: l'XML letto, poi la finestra nascosta che elabora da sola
            var impostazioni = (OutlookIntegrazione)ClsUtilityXml.DeSerializeFromFile(xml, typeof(OutlookIntegrazione));
            string errore = "";
            using (var finestra = new Frm_ImpostazioniArchiviazioni(impostazioni, ref errore))
            {
                Assert.Equal("", errore);
                Assert.Equal("mario.rossi@fornitore.example", finestra.objOutlook.Mittente);
                Assert.Equal("acquisti@ditta.example;", finestra.objOutlook.Destinatario);
                Assert.Equal("INGRESSO", finestra.objOutlook.Tipo);

                finestra.Opacity = 0;
                finestra.ShowInTaskbar = false;
                finestra.ElaborazioneNonVisibile = true;
                finestra.Show(); // il Load lancia l'elaborazione
                Application.DoEvents();
                // senza licenza i controlli dei moduli durante il salvataggio lasciano i loro messaggi: la finestra li mostra e non si chiude
                Assert.Contains("Errore lettura dati licenza DB.", ClsGestioneMessaggi.GetListaMessaggiErrore().Select(e => e.Descrizione));
            }

            // il file della mail nella categoria, con gli attributi presi dalla mail; la cartella della mail svuotata
            ClsDocumento documento = Assert.Single(ClsDocumento.GetAllListaDocumentiByCodDitta(codCategoria, DatabaseBatch.Ditta)
                .Select(id => ClsDocumento.GetDocumentoById(codCategoria, id, false))
                .Where(d => d.ValoriCorpo.Single(v => v.CorpoCat.Nome == "ID email").Valore == "ENTRY-12"));
            Assert.Equal("fattura.txt", documento.ValoriCorpo.Single(v => v.CorpoCat.Nome == "NomeFileOriginale").Valore);
            Assert.Equal("mario.rossi@fornitore.example", documento.ValoriCorpo.Single(v => v.CorpoCat.Nome == "Mittente").Valore);
            Assert.Equal("Fattura n. 12/2024", documento.ValoriCorpo.Single(v => v.CorpoCat.Nome == "Oggetto").Valore);
            Assert.Empty(Directory.GetFiles(cartellaMail));
        }
    }
}
