/*
 * Handles several toolbar actions of the document viewer: assigning or editing a protocol number,
 * duplicating the current document into a second modal viewer, finding every document that shares
 * the current one's "ID email" value across all visible categories, clearing that cross-category
 * filter, and filling attributes from an electronic invoice XML file. The handlers share
 * docCorrente, listaDocumenti, bRicercaMultipla and listaDocumentiByRicercaMultipla with the rest
 * of the partial class. The same-email search fills those lists and narrows the category combo,
 * and btnRimuoviFiltriCategorie_Click restores the full combo and ends that search. The invoice
 * path first resolves a readable XML file, unwrapping signed envelopes, before any parsing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls;
using UtilityInterfaccia;
using GestoreFiles;
using Telerik.WinControls.UI.Docking;
using System.Xml.Serialization;
using Utility;
using GestoreFramework;
using GestoreMessaggi;
using System.Xml.Schema;
using System.Xml.XPath;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : UtilityInterfaccia.TelerikBase
    {
        #region Protocollo Documento

        /// <summary>
        /// 11/11/2012
        ///     Visualizzazione finestra dettaglio protocollo oppure
        ///     modificabile se utente nel gruppo protocollatore.
        ///     Alternativamente si procede con la protocollazione di default.
        /// </summary>
        private void btnProtocollo1_Click(object sender, EventArgs e)
        {
            // An unsaved document (IdDocumento 0) gets its protocol number assigned here without a
            // dialog. A saved document opens the protocol dialog in the else branch instead.
            if (docCorrente.IdDocumento == 0)
            {
                string numero = "", tipo = "";
                // The current protocol number and type are read back from the attribute control
                // through the two ref parameters.
                ucAttributiDocumento.GetNumeroTipoProtocollo(ref numero, ref tipo);
                // Only a number of "0" triggers automatic assignment. A number that is already set
                // leaves the document untouched.
                if (numero.Trim() == "0")
                {
                    // Requires the body to hold values named "Serie Protocollo" and
                    // "DataCreazione". Find returns null when one is absent, and reading Valore
                    // would then throw.
                    string serieProtocollo = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore;
                    string dataCreazione = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("DataCreazione")).Valore;
                    int anno = 0;
                    DateTime dt;
                    // If the creation date does not parse, anno stays 0 and the register lookup
                    // below runs with the year "0".
                    if (DateTime.TryParse(dataCreazione, out dt))
                    {
                        anno = dt.Year;
                        // A year of 1900 is replaced by the current year, so a creation date of
                        // 01/01/1900 looks up the current year's register.
                        if (anno == 1900)
                        {
                            anno = DateTime.Now.Year;
                        }
                    }

                    //Verifico se ha i diritti di protocollo:
                    ClsProtocollo protoc = ClsProtocollo.GetByTipoSerie(tipo, serieProtocollo, ClsFramework.CodiceDitta, anno.ToString());
                    // When no register exists for this type, series, company and year, nothing
                    // happens and no message is shown.
                    if (protoc != null)
                    {
                        // The rights check runs only after a register is found, so users without
                        // protocol rights see the error only for documents that can actually be
                        // protocolled.
                        if (!ClsUtenti.IsUtenteAbilitatoProtocollo())
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.UTENTENONABILITATOPROTOCOLLO, ClsStrutture.enumTipoErrore.Applicazione);
                            return;
                        }

                        // A register with no last number assigns nothing.
                        if (protoc.NumeroProtocollo.HasValue)
                        {
                            // The next number is the register's last number plus one; for example,
                            // a last number of 41 gives 42.
                            int numeroPro = protoc.NumeroProtocollo.Value + 1;
                            string msg = "";
                            if (docCorrente.AggiornaProtocollo(tipo, serieProtocollo, anno, numeroPro, ref msg))
                            {
                                // The attribute control shows the new number only when
                                // AggiornaProtocollo reports success.
                                ucAttributiDocumento.AggiornaNumeroProtocollo(numeroPro);
                            }
                        }
                    }
                }
            }
            else
            {
                // For a saved document the modal dialog edits the protocol data of docCorrente.
                // Afterwards only the three protocol values are reread and redisplayed.
                frmCambioProtocollo grid = new frmCambioProtocollo(docCorrente);
                grid.ShowDialog();

                List<ValoriCorpoDocumento> valori =
                    docCorrente.ValoriCorpo.FindAll(
                        c =>
                        c.CorpoCat.Nome.Equals("Tipo Protocollo") ||
                        c.CorpoCat.Nome.Equals("Serie Protocollo") ||
                        c.CorpoCat.Nome.Equals("Numero Protocollo"));

                // A protocol change is offered only while the document still has IdDocumento 0 and
                // the document allows it.
                bool ammCambioProt = docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0;

                // IdCategoria.Value requires the document to have a category.
                ucAttributiDocumento.VisualizzaDati(valori, false, docCorrente.IdCategoria.Value, ammCambioProt);
                // The dialog is disposed only after its changes have been shown in the attribute
                // control.
                grid.Dispose();
            }
        }

        #endregion

        #region duplica documento

        /// <summary>
        /// Duplica il documento corrente.
        /// </summary>
        private void btnDuplica_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                // Only a saved document, with IdDocumento above 0, can be duplicated. A null or
                // unsaved document makes the button do nothing.
                if (docCorrente.IdDocumento > 0)
                {
                    bool ricaricaDocInModifica = false;
                    // The second viewer works on docCorrente.Clone() rather than on docCorrente
                    // itself, and it receives the same SDK flag.
                    frm_Visualizzatore fv = new frm_Visualizzatore(
                        (ClsDocumento)docCorrente.Clone(), SDK, true, true);

                    // The six provenance fields are passed on, so the duplicate refers to the same
                    // business object, register, series, company and user as this viewer.
                    fv.OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO =
                        OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO;

                    fv.OGGETTO_BUSINESS_PROVENIENZA_REGISTRO =
                        OGGETTO_BUSINESS_PROVENIENZA_REGISTRO;

                    fv.OGGETTO_BUSINESS_PROVENIENZA_SERIE =
                        OGGETTO_BUSINESS_PROVENIENZA_SERIE;

                    fv.OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO =
                        OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO;

                    fv.OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA = OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA;

                    fv.OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE = OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE;

                    // ShowDialog blocks until the duplicate viewer closes, so its final
                    // docCorrente can be inspected below.
                    fv.ShowDialog();
                    // In SDK mode ricaricaDocInModifica stays false, so no reload happens.
                    if (!SDK)
                    {
                        if (fv.docCorrente != null)
                        {
                            //controllo e ricarico il documento in esame.
                            if (fv.docCorrente.IdCategoria.HasValue &&
                                fv.docCorrente.IdCategoria.Value == docCorrente.IdCategoria.Value)
                            {
                                // The current search is reloaded only when the duplicate ended in
                                // the same category as the document shown here. A null document or
                                // a different category skips the reload.
                                ricaricaDocInModifica = true;
                            }
                            else
                            {
                                //categoria è cambiata -> inutile effettuare il reload
                                //dell'attuale documento.
                                ricaricaDocInModifica = false;
                            }
                        }
                        else
                        {
                            ricaricaDocInModifica = false;
                        }
                    }
                    //ricarico l'eventuale documento in modifica.
                    fv.Dispose();
                    // ImpostaRicerca reruns the current search with the stored file index and
                    // filter list, after the duplicate viewer has been disposed.
                    if (ricaricaDocInModifica)
                    {
                        ImpostaRicerca(indexFileCorrente, lstFiltriDocCorrente, false);
                    }
                }
            }
        }

        #endregion

        #region fa la ricerca del documento di riferimento

        private void btnfiltraStessaEmail_Click(object sender, EventArgs e)
        {
            // Runs the cross-category search for documents that share the current "ID email"
            // value.
            FiltroDocumentiStessaEmail();
        }

        private void FiltroDocumentiStessaEmail()
        {
            if (docCorrente == null)
            {
                return;
            }

            // The search key is the body value "ID email". If that value is missing or empty, the
            // method ends without a message.
            ValoriCorpoDocumento valcorpo = docCorrente.ValoriCorpo.Find(d => d.CorpoCat.Nome.Equals("ID email"));
            if (valcorpo == null)
            {
                return;
            }

            if (string.IsNullOrEmpty(valcorpo.Valore))
            {
                return;
            }

            string valoreIdMail = valcorpo.Valore;

            Application.UseWaitCursor = true;
            // listaDocumenti is replaced by a fresh list and the multiple-search flag is set.
            // listaDocumentiByRicercaMultipla stays null until some category returns hits.
            listaDocumenti = new List<Documento>();
            bRicercaMultipla = true;
            listaDocumentiByRicercaMultipla = null;

            // Each visible category, ordered by Descrizione, is queried on its own.
            List<TestaCategoria> lstTestate = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false, null);

            for (int i = 0; i < lstTestate.Count; i++)
            {
                List<int> lstDocumentiInStessaCategoria = new List<int>();

                int codiceCategoria = lstTestate[i].Codice.Value;
                // A null result (base filter unavailable) or an empty result adds nothing for that
                // category.
                lstDocumentiInStessaCategoria = FiltroStessaEmailCategoria(codiceCategoria, valoreIdMail);
                if (lstDocumentiInStessaCategoria != null && lstDocumentiInStessaCategoria.Count > 0)
                {
                    if (listaDocumentiByRicercaMultipla == null)
                    {
                        listaDocumentiByRicercaMultipla = new List<Documento>();
                    }

                    // The cancel-filters button is enabled as soon as any category has hits.
                    btnAnnullaFiltri.Enabled = true; 

                    for (int j = 0; j < lstDocumentiInStessaCategoria.Count; j++)
                    {
                        // Each hit becomes a Documento holding its category code and id, and it is
                        // added to both lists. For example, two hits in category 7 and one in
                        // category 12 give three entries: 7, 7, 12.
                        Documento duplicato = new Documento();
                        duplicato.idCategoria = codiceCategoria;
                        duplicato.idDocumento = lstDocumentiInStessaCategoria[j];
                        listaDocumentiByRicercaMultipla.Add(duplicato);
                        listaDocumenti.Add(duplicato);
                    }
                }
            }
            if (listaDocumenti != null && listaDocumenti.Count > 0)
            {
                // The distinct category codes are collected in order of first appearance, so the
                // example above gives [7, 12].
                List<int> categorie = new List<int>();
                foreach (var doc in listaDocumenti)
                {
                    if (!categorie.Contains(doc.idCategoria))
                    {
                        categorie.Add(doc.idCategoria);
                    }
                }

                // Reload false means LoadComboCategoriaSDK only rebinds the combo without calling
                // Caricacategoria. The first hit is then loaded explicitly.
                bRefreshCombo = false;
                LoadComboCategoriaSDK(categorie, false);
                bRefreshCombo = true;
                CaricaDocumento(listaDocumenti[0].idCategoria, listaDocumenti[0].idDocumento, 0);

                // The counter shows " \ N" for N hits, and the position box is set to the first
                // document.
                lblTotDocumenti.Text = " \\ " + listaDocumenti.Count.ToString();
                txtIdDocumentoCorrente.Text = (1).ToString();

                if (!SDK)
                {
                    btnRimuoviFiltriCategorie.Enabled = true;
                }
                else
                {
                    // In SDK mode both filter buttons stay disabled.
                    btnRimuoviFiltriCategorie.Enabled = false;
                    btnAnnullaFiltri.Enabled = false;
                }
            }
            else
            {
                // With no hits, the wait cursor is cleared before the error message, and the
                // multiple-search flag is reset.
                Application.UseWaitCursor = false;
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NESSUNDOCUMENTOTROVATO, ClsStrutture.enumTipoErrore.Applicazione);
                bRicercaMultipla = false;
                btnRimuoviFiltriCategorie.Enabled = false;
            }
            // The wait cursor is cleared on both paths.
            Application.UseWaitCursor = false;
        }

        /// <summary>
        /// Returns the ids in one category whose "ID email" equals valoreIdMail. It returns null
        /// when GetFiltroBase fails, and the initial empty list when an exception occurs after the
        /// error has been shown.
        /// </summary>
        private List<int> FiltroStessaEmailCategoria(int CodiceCategoria, string valoreIdMail)
        {
            List<int> lstDocumenti = new List<int>();
            try
            {
                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                ClsCategoria cat = new ClsCategoria(this);
                cat.ValorizzaClasseCategoriaByCodice(CodiceCategoria);
                List<ClsFiltroGenerico> listaFiltroBase = new List<ClsFiltroGenerico>();
                if (!GetFiltroBase(CodiceCategoria, listaFiltroBase))
                {
                    return null;
                }

                // The filter uses operator "=" on the attribute named "ID email", with the type
                // letter "A".
                ClsFiltroGenerico f = new ClsFiltroGenerico();
                f.NomeFiltro = "ID email";
                f.Operatore = "=";
                f.Tipo = Tipo.GetTipoGenericByLettera("A");
                f.Valore = valoreIdMail;
                lstFiltri.Add(f);

                // Messages are switched off during the query and back on afterwards. The catch
                // also switches them back on, so a failing query does not leave them off.
                ClsGestioneMessaggi.VisualizzaMessaggio = false;
                lstDocumenti = ClsDocumento.GetListaDocumenti(CodiceCategoria, lstFiltri, " OR " );
                ClsGestioneMessaggi.VisualizzaMessaggio = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.VisualizzaMessaggio = true;
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DATIINCOMPLETI, ClsStrutture.enumTipoErrore.Applicazione);
            }
            return lstDocumenti;
        }
        #endregion

        #region filtri per categorie

        private void btnRimuoviFiltriCategorie_Click(object sender, EventArgs e)
        {//Cancella l'etichetta del filtro
            // The filter label is cleared in every case.
            txtFiltroCategorie.Text = "";
            // Only a multiple search has narrowed the combo to the categories with hits. Here the
            // full category list is reloaded, and the previous selection is restored when one
            // existed.
            if (bRicercaMultipla)
            {
                int IdCategoria = -1;
                if (cmbCambiaCategoria.SelectedValue != null
                    && cmbCambiaCategoria.SelectedIndex != -1)
                {
                    IdCategoria = (int)cmbCambiaCategoria.SelectedValue;
                }
                LoadComboCategoria(false);
                try
                {
                    if (IdCategoria > -1)
                    {
                        // An exception while reselecting the category is ignored, and the combo
                        // keeps whatever selection the reload left.
                        cmbCambiaCategoria.SelectedValue = IdCategoria;
                    }
                }
                catch (Exception ex)
                {
                }
                bRicercaMultipla = false;
                listaDocumentiByRicercaMultipla = null;
            }
            if (!bInModifica)
            {
                // Documents are reloaded only outside edit mode, so unsaved edits are not
                // replaced.
                CaricaDocumenti();
            }

            // The button stays disabled until the next filtered search enables it again.
            btnRimuoviFiltriCategorie.Enabled = false;
        }

        #endregion

        #region FATTURA ELETTRONICA

        /// <summary>
        /// Devi provvedere a sbustare/togliere la firma (se esiste) prima di elaborare/popolare i metadati.
        /// </summary>
        private bool GetFileXmlImportSerializzabile(ref string fileXmlImportSerializzabile)
        {
            //in testa togli busta e firma. Quindi procedi con estrazione dati. Replica ClsImportFE
            fileXmlImportSerializzabile = docCorrente.PathCompletoFileDowload;

            //Fai dowload del file correntemente in visione.
            //Se il documento è appena aperto...se, invece
            //hai già aperto nell'anteprima il file ora in
            //visualizzazione guardi al percorso del file,
            //non la variabile docCorrente.
            if (!docCorrente.IdDocumento.HasValue ||
                docCorrente.IdDocumento.Value == 0)
            {
                // For an unsaved document (no id or id 0), the download path is used, falling back
                // to PathCompletoFile when it is empty.
                if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                {
                    fileXmlImportSerializzabile = docCorrente.PathCompletoFile;
                }
            }
            else
            {
                // A saved document is downloaded first, and the download path is then reread.
                docCorrente.DowloadFile();
                fileXmlImportSerializzabile = docCorrente.PathCompletoFileDowload;
            }

            string estensione = "";
            // The extension is compared exactly, including the leading dot and lower case.
            GestoreFiles.ClsGestoreFiles.TrovaEstensione(fileXmlImportSerializzabile, out estensione);

            if (estensione.Equals(".p7m") || estensione.Equals(".tsd"))
            {
                // Only signed envelopes (".p7m" or ".tsd") go through extraction. Any other
                // extension is used as is.
                ClsSecurity FirmaSbusta = new ClsSecurity(this);
                //cerco di ricavare le informazioni sulla busta. Se riesco, allora estraggo il file originario dalla busta
                //Nel caso in cui non riesca a ricavarne le informazioni, tratto il file come un file senza busta
                if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(fileXmlImportSerializzabile,
                    out fileXmlImportSerializzabile, estensione, true, false))
                {
                    // On success the out argument replaces the path with the extracted file. An
                    // empty result is still treated as an error.
                    if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
                    {
                        ClsGestioneMessaggi.GeneraErrore(
                            this, null, clsErrori.enumTipoErrore.IMPOSSIBILE_ESTRARRE_FILE_SBUSTATO);
                        return false;
                    }
                }
                else
                {
                    // A failed extraction shows the decode error and returns false.
                    ClsGestioneMessaggi.GeneraErrore(
                        this, null, clsErrori.enumTipoErrore.IMPOSSIBILE_DECODIFICARE_FIRMA);
                    return false;
                }
            }

            // Returns true only when a non-empty path remains. Both plain and extracted files end
            // here.
            if (string.IsNullOrEmpty(fileXmlImportSerializzabile))
            {
                return false;
            }
            return true;
        }

        private void btnValorizzaAttributi_FE_Click(object sender, EventArgs e)
        {
            try
            {
                if (!bInModifica)
                {
                    // Outside edit mode the button hides itself as soon as it is clicked, even if
                    // a later step fails.
                    btnValorizzaAttributi_FE.Visible = false;
                }

                if (docCorrente == null)
                {
                    return;
                }
                if (!docCorrente.IdCategoria.HasValue)
                {
                    return;
                }

                string fileXmlImportSerializzabile = "";
                // A false result stops here. The helper has already shown any extraction error; an
                // empty path ends without a message.
                if (!GetFileXmlImportSerializzabile(ref fileXmlImportSerializzabile))
                {
                    return;
                }
                ClsVersione.VersioneFatturaElettronica versione = new ClsVersione.VersioneFatturaElettronica();

                // The invoice version is read from the resolved file. An unrecognized version ends
                // with a user error.
                if (!ClsVersione.GetVersioneXmlFatturaElettr(fileXmlImportSerializzabile, out versione))
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, null, clsErrori.enumTipoErrore.VERSIONE_FATTURAELETTRONICA_NON_DEFINITA,
                        ClsStrutture.enumTipoErrore.Utente);
                    return;
                }
                string err = "";
                // Versions 1.1 and 1.2 follow the same steps, each with its own generated types
                // and XSD.
                if (versione == ClsVersione.VersioneFatturaElettronica.FattureElettroniche_v1_1)
                {
                    FattElettr_1_1.FatturaElettronicaType fe = null;
                    // The file is deserialized into the version 1.1 type before the optional
                    // schema check.
                    fe = (FattElettr_1_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(
                        fileXmlImportSerializzabile, typeof(FattElettr_1_1.FatturaElettronicaType));

                    ClsXml x = new ClsXml();
                    // Schema validation runs only when the parameter enables it. On failure err
                    // holds the validation text that is shown to the user.
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!x.ValidazioneXml(fileXmlImportSerializzabile, x.XsdFatturaElettronica_v1_1, ref err))
                        {
                            ClsGestioneMessaggi.GeneraErrore(
                                this, null,
                                clsErrori.enumTipoErrore.ERRORE_STRUTTURA_FATTURATLEMTELEMTRONICA,
                                ClsStrutture.enumTipoErrore.Utente,
                                err);
                            return;
                        }
                    }

                    try
                    {
                        // This line only probes the structure. A null fe, an empty body array or
                        // any null link up to TipoDocumento throws here, and the catch reports a
                        // missing document type.
                        fe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch
                    {
                        // The description is appended to err, so any earlier validation text is
                        // kept in the message.
                        err += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_TIPODOCUMENTO_FATTURAELETTRONICA);
                        ClsGestioneMessaggi.GeneraErrore(this, null, err, ClsStrutture.enumTipoErrore.Utente);
                        return;
                    }
                    //Non rientra in file come quello che è con standard fattura elettronica ministeriale
                    if (fe != null && fe.Signature != null && fe.Signature.SignatureValue != null)
                    {
                        fe.Signature.SignatureValue.Value.ToString();
                    }
                }
                else if (versione == ClsVersione.VersioneFatturaElettronica.FattureElettroniche_v1_2)
                {
                    FattElettr_1_2.FatturaElettronicaType fe = null;
                    // The steps match the 1.1 branch, but use the 1.2 types and schema.
                    fe = (FattElettr_1_2.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(
                      fileXmlImportSerializzabile, typeof(FattElettr_1_2.FatturaElettronicaType));

                    ClsXml x = new ClsXml();
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!x.ValidazioneXml(fileXmlImportSerializzabile, x.XsdFatturaElettronica_v1_2, ref err))
                        {
                            ClsGestioneMessaggi.GeneraErrore(
                                this, null,
                                clsErrori.enumTipoErrore.ERRORE_STRUTTURA_FATTURATLEMTELEMTRONICA,
                                ClsStrutture.enumTipoErrore.Utente,
                                err);
                            return;
                        }
                    }


                    try
                    {
                        // This is the same structure probe as in the 1.1 branch: any null link or
                        // an empty body array goes to the catch below.
                        fe.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch
                    {
                        err += Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_TIPODOCUMENTO_FATTURAELETTRONICA);
                        ClsGestioneMessaggi.GeneraErrore(this, null, err, ClsStrutture.enumTipoErrore.Utente);
                        return;
                    }
                    //Non rientra in file come quello che è con standard fattura elettronica ministeriale
                    if (fe != null && fe.Signature != null && fe.Signature.SignatureValue != null)
                    {
                        fe.Signature.SignatureValue.Value.ToString();
                    }
                }

                // A version accepted by GetVersioneXmlFatturaElettr other than 1.1 or 1.2 skips
                // the checks and continues directly from here.
                string Messaggio = "";

                //ora passo il controllo a docCorrente:

                DateTime data;
                string numero, tipoDocumento, tipoFatt, sintesi, memoDoc;
                // The ref arguments must be definitely assigned before the call, so each one
                // starts empty.
                data = new DateTime();
                numero = "";
                tipoDocumento = "";
                tipoFatt = "";
                sintesi = "";
                memoDoc = "";

                // docCorrente reads the resolved file through ValorizzaAttributiFEdaFile. On a
                // false result, Messaggio is shown only when it is non-empty.
                if (!docCorrente.ValorizzaAttributiFEdaFile(
                    "",
                    fileXmlImportSerializzabile,
                    false,
                    ref data,
                    ref numero,
                    ref tipoDocumento,
                    ref tipoFatt,
                    ref sintesi,
                    ref memoDoc,
                    ref Messaggio))
                {
                    if (!string.IsNullOrEmpty(Messaggio))
                    {
                        ClsGestioneMessaggi.GeneraErrore(
                            "",
                            "",
                            Messaggio,
                            ClsStrutture.enumTipoErrore.Utente);
                    }
                }

                // The attribute control is refreshed from docCorrente.ValoriCorpo even when the
                // call above returned false.
                ucAttributiDocumento.RefreshDati(
                    docCorrente.ValoriCorpo);
            }
            catch (Exception ex)
            {
                // Any exception in the steps above is shown with its message as an application
                // error.
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.Message, ClsStrutture.enumTipoErrore.Applicazione);
            }
        }

        #endregion

        #region funzioni ausiliari

        private bool IsDocumentoCorrente(Documento x)
        {
            // True when the entry has the same category and id as docCorrente. With a null
            // IdDocumento or IdCategoria the nullable comparison is false.
            return x.idCategoria == docCorrente.IdCategoria && x.idDocumento == docCorrente.IdDocumento;
        }

        private bool IsCategoriaDaDuplicare(TestaCategoria x)
        {
            // Requires docDaDuplicare and its category; IdCategoria.Value throws when the category
            // is null.
            return x.Codice == docDaDuplicare.IdCategoria.Value;
        }

        #endregion

        #region dispose action
        protected override void Dispose(bool disposing)
        {
            // The designer's components container is released before the base form cleans up.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
    }
}
