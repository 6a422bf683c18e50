/*
 * Screen and class tests for document lots in long-term storage, run against the DatabaseLotti
 * fixture. The fixture sets the group that manages lots, one document type, and two lots for the
 * fixture company. Lot 1 is signed and archived. Lot 2 is closed. Each test adds its own document
 * types, lots or folders under codes the fixture does not use. It then drives a form or calls a
 * class method and checks the saved rows or the written file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// Shared database for LottiTests. It holds document type 1, 'Fatture attive', and lots 1
    /// ('FATTURE 2022') and 2 ('FATTURE 2023') of the fixture company Ditta.
    /// </summary>
    public class DatabaseLotti : DatabaseSchermate
    {
        public DatabaseLotti() : base("bf_test_schermi_lotti")
        {
            // i parametri della conservazione: il gruppo che gestisce i lotti; un tipo documento e un lotto gia' chiuso
            Esegui("UPDATE RALVENIA_Parametri SET CodGruppo = 'ADMIN' WHERE id = 1");
            Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, TipoDocImprontaInf, flgDocEasy, LUL) VALUES (1, 'Fatture attive', 'N', 'N', 1, 'N', 'N')");
            Lotto(1, "FATTURE 2022", "F", "PacchettoArchiviato", 2022); // firmato e conservato
            Lotto(2, "FATTURE 2023", "C", " ", 2023);                   // chiuso
        }

        private void Lotto(int codice, string descrizione, string stato, string statoConservazione, int anno)
        {
            Esegui("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, CodDescrittivo, TipoDocumento, Stato, DataCreazione, DataChiusura, AnnoImpostaImprontaInf, PDA_Stato, DataUltimaModifica) " +
                "VALUES (@p0, @p1, @p2, 1, @p3, @p4, @p4, @p5, @p6, @p7)", codice, Ditta, descrizione, stato, new DateTime(anno + 1, 1, 10), anno, statoConservazione, new DateTime(1900, 1, 1));
        }
    }

    /// <summary>
    /// frm_lotti: elenca i lotti della conservazione sostitutiva della ditta, all'apertura quelli firmati e conservati, poi quelli dei filtri
    /// scelti; una riga nuova (descrizione, tipo documento, anno) diventa un lotto aperto.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class LottiTests : IClassFixture<DatabaseLotti>
    {
        private readonly DatabaseLotti db;
        public LottiTests(DatabaseLotti db) { this.db = db; }

        /// <summary>
        /// At opening, the grid lists only 'FATTURE 2022', the archived lot. Filtering on state C
        /// with an empty storage state leaves only 'FATTURE 2023'. A new row with description,
        /// document type 1 and year 2024 is then saved. The checks after the form closes show that
        /// the new lot is stored as open (Stato 'A') for the fixture company.
        /// </summary>
        [Fact]
        public void ElencaILottiECreaUnLotto()
        {
            string[] prima, dopo;
            using (frm_lotti frm = Schermate.Apri<frm_lotti>())
            {
                Schermate.NessunMessaggio(Schermate.SenzaLicenza);
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdLottiGestione");
                Assert.Equal(new[] { "FATTURE 2022" }, Finestre.Valori(grd, "CodDescrittivo"));
                Finestre.Trova<RadDropDownList>(frm, "ddlStato").SelectedValue = "C";
                Finestre.Trova<RadDropDownList>(frm, "ddlStatoConservazione").SelectedValue = "";
                Schermate.Evento(frm, "btnFiltra_Click");
                prima = Finestre.Valori(grd, "CodDescrittivo");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "CodDescrittivo", "FATTURE 2024");
                Schermate.Scrivi(grd, "TipoDocumento", 1);
                Schermate.Scrivi(grd, "AnnoImpostaImprontaInf", 2024);
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                string messaggi = Schermate.Messaggi();
                // The save is reported by a message whose text contains the
                // MessaggioInfoSalvataggio enum name.
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.MessaggioInfoSalvataggio.ToString()), messaggi);
                dopo = Finestre.Valori(grd, "CodDescrittivo");
            }

            Assert.Equal(new[] { "FATTURE 2023" }, prima);
            Assert.Contains("FATTURE 2024", dopo);
            Assert.Equal("A", db.Valore("SELECT Stato FROM AS_Lotti_Testata WHERE CodDescrittivo = 'FATTURE 2024'"));
            Assert.Equal("1", db.Valore("SELECT TipoDocumento FROM AS_Lotti_Testata WHERE CodDescrittivo = 'FATTURE 2024'"));
            Assert.Equal(DatabaseSchermate.Ditta, db.Valore("SELECT CodiceDitta FROM AS_Lotti_Testata WHERE CodDescrittivo = 'FATTURE 2024'"));
        }

        /// <summary>
        /// Type 2 has no storage document type and has one date field marked as the start and end
        /// of validity. Selecting it, writing TipoDoc 12 and saving must raise only the
        /// header-saved message and store 12 in TipoDocImprontaInf.
        /// </summary>
        [Fact]
        public void DaAUnaTipologiaIlTipoDocumentoDellaConservazione()
        {
            // una tipologia senza tipo documento, con il campo delle date di validita'
            db.Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, flgDocEasy, LUL, TipoProceduraSolrilin) VALUES (2, 'Contratti', 'N', 'N', 'N', 'N', '')");
            db.Esegui("INSERT INTO AS_TipiDocumento_Corpo (CodTipoDocumento, CodCampo, Descrizione, Tipo, DataInizioValiditaDocumenti, DataFineValiditaDocumenti) VALUES (2, 1, 'Data contratto', 'D', 'S', 'S')");
            using (frm_TipologieDocumento frm = Schermate.Apri<frm_TipologieDocumento>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTipologia");
                Finestre.Seleziona(grd, "Descrizione", "Contratti");
                Schermate.Scrivi(grd, "TipoDoc", (short)12);
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio(clsErrori.enumTipoErrore.TipologieDocumento_SalvaTestataOk.ToString());
            }

            Assert.Equal("12", db.Valore("SELECT TipoDocImprontaInf FROM AS_TipiDocumento_Testata WHERE Codice = 2"));
        }

        // frm_TipologieDocumento: la descrizione di un'altra tipologia scritta su una riga e' rifiutata
        [Fact]
        public void RifiutaLaDescrizioneDiUnAltraTipologia()
        {
            // 'Fatture attive' is already the description of type 1 from the fixture. Writing it
            // on the 'Ricevute' row must raise the description-in-use message and put back the old
            // value.
            db.Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, flgDocEasy, LUL, TipoProceduraSolrilin) VALUES (3, 'Ricevute', 'N', 'N', 'N', 'N', '')");
            using (frm_TipologieDocumento frm = Schermate.Apri<frm_TipologieDocumento>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdTipologia");
                Finestre.Seleziona(grd, "Descrizione", "Ricevute");
                Schermate.Scrivi(grd, "Descrizione", "Fatture attive");
                grd.EndEdit();
                string messaggi = Schermate.Messaggi();
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.ControlliTipoRegistrazioneENumClasse_DescrizioneGiaInUso.ToString()), messaggi);
                Assert.Equal("Ricevute", grd.CurrentRow.Cells["Descrizione"].Value);
            }
        }

        // frm_SpezzaLotto: un lotto di due ricevute con la data come progressivo diventa due lotti, ciascuno dalla data della sua ricevuta
        [Fact]
        public void DivideUnLottoConLaDataComeProgressivo()
        {
            // Type 5 uses its date field as the progressive (ProgressivoDataDa 'S'). Category 5's
            // field 1 is linked to that field. P_Ricevute holds two receipts, dated 15 and 28
            // March 2024.
            db.Esegui("INSERT INTO AS_TipiDocumento_Testata (Codice, Descrizione, AmmetteControlloProgressivi, Obbligatorio, flgDocEasy, LUL, TipoProceduraSolrilin) VALUES (5, 'Ricevute fiscali', 'N', 'N', 'N', 'N', '')");
            db.Esegui("INSERT INTO AS_TipiDocumento_Corpo (CodTipoDocumento, CodCampo, Descrizione, Tipo, ProgressivoNumerico, ProgressivoDataDa) VALUES (5, 1, 'Data ricevuta', 'D', 'N', 'S')");
            db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (5, 'Ricevute')");
            db.Esegui("INSERT INTO StrutturaProspettive (CodScheda, NumCampo, Nome, Tipo) VALUES (5, 1, 'Data ricevuta', 'D')");
            db.Esegui("INSERT INTO AS_CampiCategorie (CodCategoria, CodCampoCategoria, CodCampoTipoDocumento) VALUES (5, 1, 1)");
            db.Esegui("CREATE TABLE [P_Ricevute] ([IdCampo] INT NOT NULL PRIMARY KEY, [Data ricevuta] DATETIME NULL)");
            db.Esegui("INSERT INTO [P_Ricevute] VALUES (1, @p0), (2, @p1)", new DateTime(2024, 3, 15), new DateTime(2024, 3, 28));
            // Lot 10 is open and has two body rows, with CodCampo 1 and 2. These match the IdCampo
            // values of the two P_Ricevute rows.
            db.Esegui("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, CodDescrittivo, TipoDocumento, Stato, AnnoImpostaImprontaInf) VALUES (10, @p0, 'RICEVUTE 2024', 5, 'A', 2024)", DatabaseSchermate.Ditta);
            db.Esegui("INSERT INTO AS_Lotti_Corpo (CodLotto, CodCategoria, CodCampo, RespintoDaSolrilin) VALUES (10, 5, 1, 'N'), (10, 5, 2, 'N')");

            // After the split, each new lot has the original description plus _01 or _02. Each
            // lot's start and end progressive dates equal the date of its single receipt.
            Assert.True(ClsASLottiTestata.SpezzaLotto(10, "RICEVUTE 2024", 1), Schermate.Messaggi());
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM AS_Lotti_Testata WHERE CodDescrittivo = 'RICEVUTE 2024_01' AND InizioProgressivoData = @p0 AND FineProgressivoData = @p0", new DateTime(2024, 3, 15)));
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM AS_Lotti_Testata WHERE CodDescrittivo = 'RICEVUTE 2024_02' AND InizioProgressivoData = @p0 AND FineProgressivoData = @p0", new DateTime(2024, 3, 28)));
        }

        // frm_DigitaSignLogin con la lista dei lotti, non dall'SDK: il lotto chiuso della lista e' preparato per la firma, con il file delle
        // impronte nella cartella dei lotti firmati (qui nessun dispositivo lo firma)
        [Fact]
        public void PreparaPerLaFirmaIlLottoChiusoDellaLista()
        {
            // A new temporary folder named with a Guid serves as both the signed-lots path and the
            // indexed-files path. It is deleted in finally.
            string cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "bf_lotti_firmati_" + Guid.NewGuid().ToString("N"))).FullName;
            db.Esegui("UPDATE RALVENIA_Parametri SET PathBaseLottiFirmati = @p0 WHERE id = 1", cartella);
            db.Esegui("UPDATE Parametri SET PathBaseFileIndicizzati = @p0", cartella);
            db.Esegui("INSERT INTO AS_ImprontaInf_AnagrafiDitte (Codice, Descrizione, TitContab_CodFiscale, TitContab_PartitaIva, TitContab_TipoSoggetto, TitContab_Denominazione) VALUES ('TS', 'Ditta di prova', '01234567890', '01234567890', 'G', 'Ditta di prova srl')");
            // Lot 2, the closed 'FATTURE 2023', gets the company record TS, which holds the tax
            // code and VAT number.
            db.Esegui("UPDATE AS_Lotti_Testata SET CodiceAnagraficaDittaImprontaInf = 'TS' WHERE Codice = 2");
            try
            {
                // The form is built with the lot list and not with a signing device.
                // FirmaListaLotti must write FileImpronte.xml under "Lotto_FATTURE 2023" in the
                // signed-lots folder. If it does not, the collected messages become the failure
                // text.
                using (frm_DigitaSignLogin frm = new frm_DigitaSignLogin(new List<structListaLottiGestore> { new structListaLottiGestore { codLotto = 2, descrLotto = "FATTURE 2023" } }))
                    frm.FirmaListaLotti();
                Assert.True(File.Exists(Path.Combine(cartella, "Lotto_FATTURE 2023", "FileImpronte.xml")), Schermate.Messaggi());
            }
            finally { Directory.Delete(cartella, true); }
        }
    }
}
