/*
 * Event handlers and helpers of the viewer form: a text search across a category's text fields,
 * thumbnail zoom, dossier switching, a per-category summary, bulk attribute update, multi-file
 * association and its refresh of key values, the protocol button, drag-and-drop of files, and the
 * check-in/check-out lock on extracted files. Most members read and change the shared form state:
 * docCorrente (the loaded document), listaDocumenti (the browsed list), bInModifica (edit mode)
 * and the extraction fields IsModuloCheckInOutAbilitato, pathCartellaEstratti and
 * utenteFileEstratto. LetturaParametriConcorrenza fills the extraction fields and passes them to
 * ucVisualizzatore, so it has to run before InserisciConcorrenzadb, EliminaConcorrenzadb,
 * ImpostazioneUI or ImpostaIconaStatoEstrazione, which do nothing while the module flag is false.
 * Locking writes user, date and folder on docCorrente and persists them with
 * AggiornaEstrazioneFile; releasing resets them to empty strings and the 1900-01-01 date.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;
using ClsGestioneMessaggi = GestoreMessaggi.ClsGestioneMessaggi;
using ClsStrutture = Utility.ClsStrutture;
using clsErrori = Utility.clsErrori;
using System.IO;
using System.Security.Cryptography;
using System.Xml.Serialization;
using System.Drawing.Drawing2D;
using UtilityInterfaccia;
using Telerik.WinControls.Layouts;
using System.Data.SqlClient;
using Utility;
using GestoreFramework;
using ClsElencoParametriValori = GestoreFramework.ClsElencoParametriValori;
using GestoreFiles;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : TelerikBase, IDisposable
    {
        /// <summary>
        /// Returns the ids of documents in the category where any searchable field contains the
        /// text typed in txtFiltroCategorie; on any exception it reports ERR_CARICA_LISTA_DOCUMENTI
        /// and returns an empty list.
        /// </summary>
        private List<int> FiltroLikeSuCategoria(int CodiceCategoria)
        {
            List<int> ListDoc = new List<int>();
            try
            {
                List<ClsFiltroGenerico> LisFiltroGenerico = new List<ClsFiltroGenerico>();

                GestoreFramework.ClsCategoria oClsCategoria = new GestoreFramework.ClsCategoria(this);
                oClsCategoria.ValorizzaClasseCategoriaByCodice(CodiceCategoria);
                List<ClsFiltroGenerico> LisFilBase = new List<ClsFiltroGenerico>();

                GetFiltroBase(CodiceCategoria, LisFilBase);

                // Loads the category's document with id 0 only to get its field definitions in
                // ValoriCorpo; the values themselves are not read.
                GestoreFramework.ClsDocumento oClsDocumento = GestoreFramework.ClsDocumento.GetDocumentoById(CodiceCategoria, 0, GestoreFramework.ClsFramework.CodiceDitta, true, objOutlook, false);
                foreach (GestoreFramework.ValoriCorpoDocumento CorpoDocuemnto in oClsDocumento.ValoriCorpo)
                {
                    // Only fields of type letter "A" that are visible and not hidden from the user
                    // become filters, so fields of any other type are never searched.
                    if (CorpoDocuemnto.CorpoCat.NascondiAdUtente || CorpoDocuemnto.CorpoCat.Visibile == false || (CorpoDocuemnto.CorpoCat.Tipo.Equals("A") == false))
                    {
                        continue;
                    }
                    // Each kept field gets its own "contiene" filter with the same search text,
                    // e.g. fields Oggetto and Note with text "rossi" give two filters.
                    ClsFiltroGenerico oClsFiltroGenerico = new ClsFiltroGenerico();
                    oClsFiltroGenerico.NomeFiltro = CorpoDocuemnto.CorpoCat.Nome;
                    oClsFiltroGenerico.Operatore = "contiene";
                    oClsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera(CorpoDocuemnto.CorpoCat.Tipo);
                    oClsFiltroGenerico.Valore = txtFiltroCategorie.Text;
                    LisFiltroGenerico.Add(oClsFiltroGenerico);
                }
                // The message flag is turned off for the query and turned back on both after it
                // and in the catch, so the static flag is not left false when GetListaDocumenti
                // throws.
                GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = false;
                // Joining the filters with " OR " makes a document match when at least one of its
                // text fields contains the text.
                ListDoc = GestoreFramework.ClsDocumento.GetListaDocumenti(CodiceCategoria, LisFiltroGenerico, " OR ");

                GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = true;


            }
            catch (Exception Ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = true;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.ERR_CARICA_LISTA_DOCUMENTI, Utility.ClsStrutture.enumTipoErrore.Errore);
            }
            return ListDoc;
        }
        /// <summary>
        /// Zooms in one step through DimensioniMiniature, stopping at the last entry; e.g. with
        /// sizes {64, 128, 256} and indexMiniature 1, a click sets 256x256 and any further click
        /// does nothing.
        /// </summary>
        private void radBrnZoomPiu_Click(object sender, EventArgs e)
        {
            try
            {
                if (indexMiniature < DimensioniMiniature.Count - 1)
                {
                    indexMiniature++;
                    // Thumbnails are always square, with both sides taken from the same list
                    // entry.
                    MiniatureViewer.ThumbnailSize = new System.Drawing.Size(DimensioniMiniature[indexMiniature], DimensioniMiniature[indexMiniature]);
                    string folder = MiniatureViewer.SelectedFolder;
                    MiniatureViewer.SelectedFolder = folder;
                }
            }
            catch (Exception Ex)
            {

            }
        }

        /// <summary>
        /// Zooms out one step, stopping at index 0 so the list is never read at a negative index.
        /// </summary>
        private void radBtnZoomMeno_Click(object sender, EventArgs e)
        {
            try
            {
                if (indexMiniature > 0)
                {
                    indexMiniature--;
                    MiniatureViewer.ThumbnailSize = new System.Drawing.Size(DimensioniMiniature[indexMiniature], DimensioniMiniature[indexMiniature]);
                    string folder = MiniatureViewer.SelectedFolder;
                    MiniatureViewer.SelectedFolder = folder;
                }
            }
            catch (Exception Ex)
            {

            }
        }
        /// <summary>
        /// When the dossier changes, AggiornaFascicolo runs only if the new dossier exists and has
        /// a code; a null dossier or one without a code leaves Esito true.
        /// </summary>
        private void ucFascicoli1_currentFascicoloChanged(object sender, EventArgs e)
        {
            bool Esito = true;
            GestoreFramework.TestaFascicolo defaultFascicolo = ((ChangedEventArgs)e).NewValue;
            if (defaultFascicolo != null)
            {
                if (defaultFascicolo.Codice.HasValue)
                {
                    Esito = AggiornaFascicolo(Esito, defaultFascicolo);
                }
            }
            // Only when the update succeeded or was skipped is the current document unloaded, the
            // category combo emptied and fascicoloCorrente reset.
            if (Esito)
            {
                ScaricaDocumento(true, 0);
                cmbCambiaCategoria.Items.Clear();
                fascicoloCorrente = null;
            } 
        }

        /// <summary>
        /// Shows how many documents of listaDocumenti fall in each category, in the order
        /// categories first appear; e.g. three documents of category 5 and one of category 9 give
        /// two blocks, with counts 3 and 1.
        /// </summary>
        private void btnRiepilogo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRiepilogo_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (listaDocumenti != null)
                {
                    string mess = string.Empty;
                    List<int> listaCateorie = new List<int>();
                    // Collects the distinct category ids with a linear Contains check, keeping
                    // first-appearance order.
                    foreach (Utility.Documento doc in listaDocumenti) { 
                        if (!listaCateorie.Contains(doc.idCategoria))
                        {
                            listaCateorie.Add(doc.idCategoria);
                        }
                    }
                    foreach (int idCat in listaCateorie) { 
                        List<Utility.Documento> listaDoc = listaDocumenti.FindAll(x => x.idCategoria ==idCat);
                        if (listaDoc != null)
                        {
                            GestoreFramework.TestaCategoria objCat = GestoreFramework.TestaCategoria.GetByPk(idCat);
                            // Each category adds two lines, its description in upper case and its
                            // count, both taken from TestaCategoria.GetByPk.
                            mess = mess + "Categoria: " + objCat.Descrizione.ToUpper() + System.Environment.NewLine + "Numero documenti visualizzabili:" + listaDoc.Count + System.Environment.NewLine;
                        }
                    }
                    // An empty listaDocumenti gives no lines, so the text becomes "Nessun
                    // documento"; a null list shows nothing at all.
                    if (mess == string.Empty) {
                        mess = "Nessun documento";
                    }
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,NomeFunzione, mess, ClsStrutture.enumTipoErrore.Errore); 
                }
            }
            catch (Exception Ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this,NomeFunzione, Ex.ToString());
            }
        }


        /// <summary>
        /// Opens the bulk attribute dialog over every document in listaDocumenti, then reloads the
        /// current document so the viewer shows any values the dialog changed.
        /// </summary>
        private void btnAggiornaAttributi_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAggiornaAttributi_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                // Null and empty lists are rejected separately with the same ERR_NO_DOCUMENTI_SEL
                // message.
                if (listaDocumenti == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.ERR_NO_DOCUMENTI_SEL, Utility.ClsStrutture.enumTipoErrore.Errore);
                    return;
                }
                if (listaDocumenti.Count == 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.ERR_NO_DOCUMENTI_SEL, Utility.ClsStrutture.enumTipoErrore.Errore);
                    return;
                }

                frm_AggiornaAttributi frmAggiornaAttributi = new frm_AggiornaAttributi(listaDocumenti);
                frmAggiornaAttributi.ShowDialog();

                if (docCorrente != null)
                {
                    // GetIndexPrimo also receives the state of chkBloccaCategoria, and the reload
                    // uses the category and document found at the index it returns.
                    int index = Utility.ClsFunzioni.GetIndexPrimo(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento), chkBloccaCategoria.Checked);
                    CaricaDocumento(listaDocumenti[index].idCategoria, listaDocumenti[index].idDocumento, index);
                }

                // The dialog is disposed only after the reload; if the reload throws, the catch
                // reports the exception and this line is skipped.
                frmAggiornaAttributi.Dispose();
            }
            catch (Exception Ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, Ex.ToString());
            }
        }

        private void btnSfogliaFile_Click(object sender, EventArgs e)
        {
            SelezionaFile();
        }

        /// <summary>
        /// Collapses the side panel, then lets ImpostaApriChiudi swap which button is shown.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            splitPanel2.Collapsed = true;
            ImpostaApriChiudi();
        }

        private void btnApri_Click(object sender, EventArgs e)
        {
            splitPanel2.Collapsed = false;
            ImpostaApriChiudi();
        }
        /// <summary>
        /// Keeps exactly one of the two buttons visible: Chiudi while the panel is expanded, Apri
        /// while it is collapsed.
        /// </summary>
        private void ImpostaApriChiudi()
        {
            btnChiudi.Visible = !splitPanel2.Collapsed;
            btnApri.Visible = splitPanel2.Collapsed;
        }
        /// <summary>
        /// Opens the multi-file association dialog in edit mode (last argument false) for the
        /// current document, then brings the primary key fields into line with each associated base
        /// table's association identifier.
        /// </summary>
        private void btnAssociazioneMultipla_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                if (docCorrente.IdCategoria != null)
                {
                    // Editing requires write permission on the document, except for a new document
                    // (IdDocumento 0), which is always allowed.
                    if (docCorrente.PermessoDoc == ClsStrutture.enumPermessi.Scrittura || docCorrente.IdDocumento == 0)
                    {
                        // A category with no base tables open to multi-file association gets an
                        // information message and the dialog is not opened.
                        if (GestoreFramework.ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(docCorrente.IdCategoria.Value).Count == 0)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "Non ci sono tabelle base associate alla categoria: '" + GestoreFramework.ClsCategoria.TrovaNomeCategoria(docCorrente.IdCategoria.Value) + "'", ClsStrutture.enumTipoErrore.Informazione);
                            return;
                        }
                        frmAssociazioneMultiplaEspansa frm = new frmAssociazioneMultiplaEspansa(docCorrente, this.MdiParent, SDK, false);

                        frm.ShowDialog();
                        btnInfoMultifile.Visible = false;
                        // For a saved document the association property is set to null and then
                        // read again on the next line; the rest of the block works with the value
                        // read there.
                        if (docCorrente.IdDocumento != 0)
                        {
                            docCorrente.AssociazioneMultifile = null;
                        }

                        GestoreFramework.ClsMultiFile_Associazione_Collection multiFileInfo = docCorrente.AssociazioneMultifile;
                        if (multiFileInfo != null)
                        {
                            #region aggiornamento valore identificativo associazione multipla
                            // Builds the distinct list of base table codes that occur in the
                            // associations.
                            List<int> lstTab = new List<int>();
                            foreach (GestoreFramework.ClsMultiFile_Associazione assMultifile in multiFileInfo)
                            {
                                if (!lstTab.Contains(assMultifile.CodiceTabBase))
                                {
                                    lstTab.Add(assMultifile.CodiceTabBase);
                                }
                            }
                            bool aggiornaValoreDocumento = false;
                            // For each table, the document's primary key fields of that table are
                            // overwritten with the table's IdentificativoAssociazioneMultipla when
                            // it is set and differs; aggiornaValoreDocumento is shared across
                            // tables, so once one table changes a value, later tables also push
                            // their key fields to ucAttributiDocumento.
                            lstTab.ForEach(codTab =>
                            {
                                //Recupero il campo chiave primaria della tabella base
                                List<GestoreFramework.ValoriCorpoDocumento> chiavePrimaria = docCorrente.ValoriCorpo.FindAll(c => c.CorpoCat.CodTabella == codTab && c.CorpoCat.ChiavePrimaria);
                                if (chiavePrimaria != null && chiavePrimaria.Count > 0)
                                {
                                    GestoreFramework.ClsTabellaBase tabBaseMultifile = new GestoreFramework.ClsTabellaBase(this);
                                    tabBaseMultifile.ValorizzaClasseTabellaByCodice(codTab);
                                    if(!String.IsNullOrEmpty(tabBaseMultifile.TestataTB.IdentificativoAssociazioneMultipla))
                                    {    //Aggiorna corpoDoc svelto
                                        foreach(GestoreFramework.ValoriCorpoDocumento item in chiavePrimaria)
                                        {
                                            if (item.Valore != tabBaseMultifile.TestataTB.IdentificativoAssociazioneMultipla)
                                            {
                                                item.Valore = tabBaseMultifile.TestataTB.IdentificativoAssociazioneMultipla;
                                                aggiornaValoreDocumento = true;
                                            }
                                        }
                                    }
                                    //aggiornamento valore chiave primaria se effettuata un associazione multifile
                                    if (aggiornaValoreDocumento)
                                    { ucAttributiDocumento.AggiornaValoriTabBase(chiavePrimaria);
                                    }
                                   
                                }
                            });
                            // Saving happens only when a key value changed, the form is not in
                            // edit mode and the document is already stored; a new document keeps
                            // the changed values in the attribute control until it is saved.
                            if (aggiornaValoreDocumento && !bInModifica)
                            {
                                if (docCorrente.IdDocumento != 0) {
                                    // BusSalvataggio is loaded from ClsInfoBus for this document
                                    // and category before SalvaDocumento runs.
                                    docCorrente.BusSalvataggio = GestoreFramework.ClsInfoBus.Get((int)docCorrente.IdDocumento, (int)docCorrente.IdCategoria);

                                    // The id before saving is kept so that, with revisions, the
                                    // list entry holding it can be replaced by the id docCorrente
                                    // has after SalvaDocumento.
                                    var idocPre = (int)docCorrente.IdDocumento;
                                    docCorrente.SalvaDocumento();

                                    if (docCorrente.GestisciRevisioni)
                                    {
                                        // With an SDK document list the old id is swapped in
                                        // place; otherwise the category and its last document are
                                        // reloaded.
                                        if (listaDocumentiSDK != null)
                                        {
                                            VisualizzaNuovaVersioneDocumento(idocPre);
                                        }
                                        else
                                        {
                                            Caricacategoria();
                                            CaricaUltimoDocumento();
                                        }

                                    }
                                }
                            }
                            #endregion
                        }
                        // Runs after the dialog whether or not an association exists or anything
                        // was saved.
                        VisualizzaInfoFile();
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "selezionare un documento.", Utility.ClsStrutture.enumTipoErrore.Attenzione);
                    }
                }
            }
        }

        /// <summary>
        /// In the listaDocumentiSDK entry whose key is the current category, replaces every
        /// occurrence of idocPre with the current id and reloads the document with index -1 each
        /// time; e.g. list [10, 12] with idocPre 12 and new id 15 becomes [10, 15].
        /// </summary>
        private void VisualizzaNuovaVersioneDocumento(int idocPre)
        {
            foreach (var entry in this.listaDocumentiSDK)
            {
                if (entry.Key == docCorrente.IdCategoria.Value)
                {

                    for (int i = 0; i < entry.Value.Count; i++)
                    {
                        if (entry.Value[i] == idocPre)
                        {
                            entry.Value[i] = docCorrente.IdDocumento.Value;
                            CaricaDocumento(docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, -1);



                        }
                   


                    }
                }
             }
        }

        /// <summary>
        /// Opens the same dialog in read-only mode (last argument true), and only when the category
        /// has associable tables and the document already has associations.
        /// </summary>
        private void btnVisualizzaAssociazioneMultipla_Click(object sender, EventArgs e)
        {
            if (docCorrente != null)
            {
                if (docCorrente.IdCategoria != null)
                {
                    if (GestoreFramework.ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(docCorrente.IdCategoria.Value).Count == 0)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "Non ci sono tabelle base associate alla categoria: '" + GestoreFramework.ClsCategoria.TrovaNomeCategoria(docCorrente.IdCategoria.Value) + "'", Utility.ClsStrutture.enumTipoErrore.Informazione);
                        return;
                    }
                    if (docCorrente.AssociazioneMultifile == null)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "Documento non associato a nessun record di tabelle multifile.", Utility.ClsStrutture.enumTipoErrore.Informazione);
                        return;
                    }
                    frmAssociazioneMultiplaEspansa frm = new frmAssociazioneMultiplaEspansa(docCorrente, this.MdiParent, SDK, true);

                    frm.ShowDialog();
                    frm.Dispose();
                }
            }

        }

        /// <summary>
        /// Keeps radSplitContainer2 100 pixels shorter than the form whenever radSplitContainer1 is
        /// resized.
        /// </summary>
        private void radSplitContainer1_Resize(object sender, EventArgs e)
        {
            radSplitContainer2.Height = this.Height - 100;
        }

        /// <summary>
        /// Opens the lots form without blocking, passing the clicked button's Tag as text, only if
        /// this computer is enabled for either the BoxFatture or the GestioneDistinteDiPagamento
        /// module; any exception, such as a null Tag, is ignored.
        /// </summary>
        private void btnInLotto_Click(object sender, EventArgs e)
        {
            try
            {

                GestoreFramework.ClsSecurity objSecurity = new GestoreFramework.ClsSecurity(null);
                if (objSecurity.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.BoxFatture) || objSecurity.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.GestioneDistinteDiPagamento))
                {
                    frm_lotti frm = new frm_lotti(((RadButton)sender).Tag.ToString());
                    frm.Show();
                }
            }
            catch (Exception)
            {

            }
        }


        #region concorrenza
        /// <summary>
        /// Reads the check-in/check-out settings for the logged-in user and passes them to
        /// ucVisualizzatore; it runs only when the form's Tag is null or "DOC_BASE", and not for an
        /// SDK call that already has docSDK.
        /// </summary>
        private void LetturaParametriConcorrenza()
        {

            if (this.Tag != null && this.Tag.ToString() != "DOC_BASE")
            {
                return;
            }
            else if (SDK && docSDK != null)
            {
                return;
            }
            pathCartellaLocaleUtente = GestoreFramework.ClsFramework.PATH_LOCAL_USER;

            // The local user folder is always handed to the viewer, even if the check-in/check-out
            // parameter turns out to be off.
            this.ucVisualizzatore.PathCartellaLocaleUtente = pathCartellaLocaleUtente;
            //carico abilitazione check in/ckeck out da parametri
            GestoreFramework.ClsUtenti utente = new GestoreFramework.ClsUtenti();
            // If the user is not found or the parameter is off, IsModuloCheckInOutAbilitato is
            // left as it was and every locking method below stays inactive.
            if (utente.GetUtente(GestoreFramework.ClsFramework.Login, out utente))
            {
                if (GestoreFramework.ClsParametri.getControlloCheckInOut())
                {
                    // A missing extraction folder is only reported (queued with AddErrore under
                    // SDK, shown otherwise) and does not stop the module from being enabled.
                    if (utente.CartellaEstratti == null || utente.CartellaEstratti.Trim() == string.Empty)
                    {
                        if (SDK)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.AddErrore("", clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_NO_CARTELLA_UTENTE));
                        }
                        else
                        {
                            // This branch runs only when SDK is false, so the first argument is
                            // always this.
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore((SDK ? null : this), null, clsErrori.enumTipoErrore.ERR_NO_CARTELLA_UTENTE);
                        }
                    }
                    IsModuloCheckInOutAbilitato = true;
                    IsModuloCheckInOutAbilitato_FileGrafici = GestoreFramework.ClsParametri.getControlloCheckInOut_FileGrafici();
                    utenteFileEstratto = utente.Login;
                    // A blank or whitespace-only CartellaEstratti falls back to the local user
                    // folder as the extraction folder.
                    if (utente.CartellaEstratti == null || utente.CartellaEstratti.Trim() == string.Empty)
                    {
                        pathCartellaEstratti = pathCartellaLocaleUtente;
                    }
                    else
                    {
                        pathCartellaEstratti = utente.CartellaEstratti;
                    }
                    this.ucVisualizzatore.IsAbilitatoCheckInOut = IsModuloCheckInOutAbilitato;
                    this.ucVisualizzatore.UtenteFileEstratto = utenteFileEstratto;
                    this.ucVisualizzatore.PathCartellaEstratti = pathCartellaEstratti;
                }
            }
        }


        /// <summary>
        /// Puts the viewer in edit mode and, when needed, downloads the file to the extraction
        /// folder and records the extraction lock on the document; docCorrente must not be null.
        /// </summary>
        private void InserisciConcorrenzadb()
        {
            if (IsModuloCheckInOutAbilitato == true)
            {
                ucVisualizzatore.IsModifica = true;
                // The download runs only for a downloadable document whose file is not already in
                // the extraction folder and that has no lock.
                if (ucVisualizzatore.IsDocScaricabile && !docCorrente.IsEsisteFileScaricato(pathCartellaEstratti) && !docCorrente.IsLockFileEstratto)
                {
                    string valore = string.Empty;

                    //Verifica parametro x apertura documento in modifica dopo avere genereato l'estatto
                    ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.VisualizzaDocModificaDopoEstratto,
                                GestoreFramework.ClsFramework.CodiceDitta,
                                GestoreFramework.ClsFramework.Login,
                                out valore);


                    // The parameter value "N" (any case) keeps the extracted file from opening for
                    // editing; an empty value or any other value leaves the viewer's setting as it
                    // is.
                    if (!string.IsNullOrEmpty(valore) && valore.ToUpper() == "N")
                    {
                        ucVisualizzatore.IsApriDocModifica = false;
                    }
                    // IsLocalUserDownload false makes the viewer download to the extraction folder
                    // rather than the local user folder.
                    ucVisualizzatore.IsLocalUserDownload = false;
                    ucVisualizzatore.ScaricaDocumento();
                }
                // The lock is taken either for a non-downloadable document when graphic-file
                // check-in is enabled, or for a downloadable one whose file now exists in the
                // folder; because existence is checked again after the download, a download that
                // left no file takes no lock.
                if ((!ucVisualizzatore.IsDocScaricabile && IsModuloCheckInOutAbilitato_FileGrafici && !docCorrente.IsLockFileEstratto)
                        || (ucVisualizzatore.IsDocScaricabile && docCorrente.IsEsisteFileScaricato(pathCartellaEstratti) && !docCorrente.IsLockFileEstratto))
                {
                    IsLockFileEstratto = true;
                    docCorrente.IsLockFileEstratto = IsLockFileEstratto;
                    docCorrente.UtenteFileEstratto = utenteFileEstratto;
                    // Records the current user, the time and the folder, then persists the lock
                    // with AggiornaEstrazioneFile.
                    docCorrente.DataFileEstratto = System.DateTime.Now;
                    docCorrente.PathCartellaEstratti = pathCartellaEstratti;
                    docCorrente.AggiornaEstrazioneFile();
                }
            }
        }

        /// <summary>
        /// Releases the extraction lock, but only when the current login (compared
        /// case-insensitively) is the extracting user, the date is not the cleared value and the
        /// lock flag is set.
        /// </summary>
        private void EliminaConcorrenzadb()
        {
            if (IsModuloCheckInOutAbilitato == true)
            {
                ucVisualizzatore.IsModifica = false;
                if (docCorrente.UtenteFileEstratto != null)
                {
                    // 1900-01-01 is the cleared date written below; the test compares its
                    // short-date text with the literal, so it follows the current culture's date
                    // format.
                    if (Convert.ToDateTime(docCorrente.DataFileEstratto).ToShortDateString() != "01/01/1900" && GestoreFramework.ClsFramework.Login.ToLower() == docCorrente.UtenteFileEstratto.ToLower() && docCorrente.IsLockFileEstratto == true)
                    {
                        IsLockFileEstratto = false;
                        docCorrente.IsLockFileEstratto = false;
                        docCorrente.UtenteFileEstratto = string.Empty;
                        docCorrente.DataFileEstratto = new System.DateTime(1900, 1, 1, 0, 0, 0, 0);
                        docCorrente.PathCartellaEstratti = string.Empty;
                        // The full download path is set to the file name inside the extraction
                        // folder just before the cleared state is persisted.
                        docCorrente.PathCompletoFileDowload = pathCartellaEstratti + "\\" + docCorrente.getNomeFile();
                        docCorrente.AggiornaEstrazioneFile();
                    }
                }
            }
        }

        /// <summary>
        /// Leaves edit mode, refreshes the buttons and reloads the current document from its
        /// position in listaDocumenti, so the form shows the document after a lock change; it does
        /// nothing while the module is disabled or no document is loaded.
        /// </summary>
        private void ImpostazioneUI()
        {
            if (IsModuloCheckInOutAbilitato == true)
            {
                if (docCorrente != null)
                {
                    bInModifica = false;
                    AbilitazionePulsanti();
                    var index = Utility.ClsFunzioni.GetIndex(listaDocumenti, docCorrente.IdCategoria.Value, Convert.ToInt32(docCorrente.IdDocumento));
                    CaricaDocumento(listaDocumenti[index].idCategoria, listaDocumenti[index].idDocumento, index);
                }
            }
        }
        /// <summary>
        /// Shows the save-whole-folder check box only when the parameter is "S" (any case) and
        /// chkMantieniFile is visible; it is hidden first, so an empty value or any other value
        /// leaves it hidden.
        /// </summary>
        private void ImpostaIconaSalvaInteraCartella()
        {
            string valore = string.Empty;
            //verifica se è abilitata la possibilità di salvare intera cartella
            ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.SalvaInteraCartellaAbilitata,
                                GestoreFramework.ClsFramework.CodiceDitta,
                                GestoreFramework.ClsFramework.Login,
                                out valore);
            chkSalvaCartellaIntera.Visible = false;
            if (!string.IsNullOrEmpty(valore) && valore.ToUpper() == "S" && chkMantieniFile.Visible)
            {
                chkSalvaCartellaIntera.Visible = true;
            }
        }
        #endregion
        #region protocollazione
        /// <summary>
        /// Sets whether the protocol button is shown and its tooltip; it starts hidden and stays
        /// hidden for no document, an archived document, a saved document in edit mode, a licence
        /// without the protocol module or a category without TipoProtocollo.
        /// </summary>
        private void SetProtocollo()
        {
            btnProtocollo1.Visible = false;
            if (docCorrente == null) return;
            if (docCorrente.IsStoricizzato) return;
            if (bInModifica == true && docCorrente.IdDocumento != 0 ) return; //quando è in modifica non attiva nulla
            if (new GestoreFramework.ClsSecurity(this).IsModuloPresenteSuLic(ClsStrutture.enumModuli.GestioneProtocollo))
            {
                if (docCorrente.IdCategoria != null)
                {
                    GestoreFramework.ClsCategoria oCategoria = new GestoreFramework.ClsCategoria(this);
                    oCategoria.ValorizzaClasseCategoriaByCodice(docCorrente.IdCategoria.Value);
                    if (oCategoria.TestataCAT.TipoProtocollo != null && oCategoria.TestataCAT.TipoProtocollo != string.Empty)
                    {
                        //qui utilizzo il protocollo singolo 
                        if (docCorrente.IdDocumento != 0)
                        {
                            btnProtocollo1.ButtonElement.ToolTipText = "Modifica protocollo";
                            btnProtocollo1.Visible = true;
                        }
                        else
                        {
                            string valore = "";
                            GestoreFramework.ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.AssegnaNumeroProtocolloIn_Inserimento,
                                            GestoreFramework.ClsFramework.CodiceDitta,
                                            GestoreFramework.ClsFramework.Login,
                                            out valore);
                            // For a new document the button appears only if the parameter is
                            // exactly "S" (case-sensitive here) and the "Numero Protocollo" field,
                            // trimmed, is still "0".
                            if (valore == "S")
                            {
                                if (docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo")).Valore.Trim() == "0")
                                {
                                    btnProtocollo1.ButtonElement.ToolTipText = "Assegna  protocollo ";
                                    btnProtocollo1.Visible = true;
                                }
                            }
                        }

                    }
                }
            }
        }

        #endregion
        /// <summary>
        /// Sets the check-in buttons and the lock icon from the current document's extraction
        /// state; it first disables the three buttons and hides the icon, so every early exit
        /// leaves them that way.
        /// </summary>
        public void ImpostaIconaStatoEstrazione()
        {
            //inizializzazione pulsanti
            cmbtnCheckIn.Enabled = false;
            cmbtnCheckIn_Next.Enabled = false;
            cmbtnUndocheckout.Enabled = false;
            IconaDocStatoLock.Visible = false;
            if (IsModuloCheckInOutAbilitato == true)
            {
                //controllo di revisioni
                if (docCorrente != null && GestoreFramework.ClsParametri.GetRecordParametri().BloccaModificheRevisioni && docCorrente.GestisciRevisioni)
                {

                    // When the revision block parameter is on and the document handles revisions,
                    // a document whose "Ultima Revisione" field is "N" returns here with all
                    // extraction buttons disabled.
                    GestoreFramework.ValoriCorpoDocumento bodyInTest = docCorrente.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione"));


                    if (bodyInTest.Valore == "N")
                    {
                        return;
                    }
                }
                // For a locked document the icon is shown and entering edit mode is disabled,
                // except that the lock owner gets it back for non-downloadable graphic files.
                if (docCorrente != null && docCorrente.IsLockFileEstratto)
                {
                    IconaDocStatoLock.Visible = true;
                    btnEntraInModifica.Enabled = false;
                    if (GestoreFramework.ClsFramework.Login.ToLower() == docCorrente.UtenteFileEstratto.ToLower())
                    {
                        if (!ucVisualizzatore.IsDocScaricabile && IsModuloCheckInOutAbilitato_FileGrafici)
                        {
                            btnEntraInModifica.Enabled = true;
                        }
                        cmbtnCheckIn.Enabled = true;
                        // Check-in-and-next follows the current enabled state of btnSalva.
                        cmbtnCheckIn_Next.Enabled = btnSalva.Enabled;
                        cmbtnUndocheckout.Enabled = true;
                        IsLockFileEstrattoOwner = true;
                        IconaDocStatoLock.ButtonElement.ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_INFO_ESTRAZIONE_FILE, docCorrente.DataFileEstratto.ToString());
                    }
                    else
                    {
                        // When another user holds the lock, delete, delete all, attribute update,
                        // signing and signed-file deletion are disabled; this method never enables
                        // them again.
                        IsLockFileEstrattoOwner = false;
                        IconaDocStatoLock.ButtonElement.ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_INFO_ESTRAZIONE_FILE_OTHER_USER, docCorrente.UtenteFileEstratto.ToLower(), docCorrente.DataFileEstratto.ToString());
                        btnElimina.Enabled = false;
                        btnEliminaTutti.Enabled = false;
                        btnAggiornaAttributi.Enabled = false;
                        btnFirmaDigitalmenteFileCorrente.Enabled = false;
                        btnCancellaFileFirmato.Enabled = false;

                    }
                }
            }
        }


        /// <summary>
        /// Archives the extracted file back into the document; only the user who extracted it
        /// (compared case-insensitively) may do so, and anyone else is told who holds it.
        /// </summary>
        private void cmbtnArchiviaFile_Click(object sender, EventArgs e)
        {
            if (GestoreFramework.ClsFramework.Login.ToLower() == docCorrente.UtenteFileEstratto.ToLower())
            {
                string pathFileAggiornato = pathCartellaEstratti + "\\" + docCorrente.getNomeFile();
                bool result = false;
                // If the expected file in the extraction folder is gone for a downloadable
                // document, the user picks a replacement starting in that folder; a cancelled or
                // blank choice empties the path and nothing is saved.
                if (!ClsGestoreFiles.EsistenzaFile(pathFileAggiornato, false) && ucVisualizzatore.IsDocScaricabile)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, "Attenzione! Il file precedentemente estratto non è stato trovato. Fornire un file da archiviare", Utility.ClsStrutture.enumTipoErrore.Attenzione);
                    // bInModifica is true only while SelezionaFile runs and is reset right after
                    // it.
                    bInModifica = true;
                    openFileDialog1.CheckFileExists = true;
                    openFileDialog1.InitialDirectory = pathCartellaEstratti;
                    openFileDialog1.Title = "SELEZIONA IL FILE DA ARCHIVIARE";
                    result = this.SelezionaFile();
                    bInModifica = false;
                    if (string.IsNullOrEmpty(openFileDialog1.FileName.Trim()) || !result)
                    {
                        pathFileAggiornato = string.Empty;
                    }
                    else
                    {
                        pathFileAggiornato = openFileDialog1.FileName.Trim();
                    }
                }

                if (!string.IsNullOrEmpty(pathFileAggiornato))
                {
                    // For a non-downloadable document with graphic-file check-in enabled, a Yes to
                    // ERR_DOC_ALTRO_TIPO saves at once without asking about the file path.
                    if (!ucVisualizzatore.IsDocScaricabile && IsModuloCheckInOutAbilitato_FileGrafici //documento di altro tipo
                        && clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.ERR_DOC_ALTRO_TIPO) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        this.Salva();
                        return;
                    }
                    if (clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.ERR_CHIEDI_SALVA_STESSO_FILE_ESTRATTO, pathFileAggiornato) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        // Edit mode is entered first and the chosen path is set afterwards, so
                        // that path is the one in place when Salva runs.
                        this.btnEntraModifica_Click(this, new EventArgs() { });
                        docCorrente.PathCompletoFileDowload = pathFileAggiornato;
                        this.Salva();
                        return;
                    }
                }
            }
            else
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ERR_CANCELLA_FILE_ESTRATTO_OTHER_USER, Utility.ClsStrutture.enumTipoErrore.Attenzione, new string[] { docCorrente.UtenteFileEstratto.ToLower() });
            }
        }

        /// <summary>
        /// Keeps the extracted file without archiving it: the download path is cleared, then the
        /// form leaves edit mode and reloads while the lock stays in place.
        /// </summary>
        private void cmbtnMantieniEstrattoFile_Click(object sender, EventArgs e)
        {
            docCorrente.PathCompletoFileDowload = string.Empty; //non da salvare su database se non si è in modifica documento
            this.ImpostazioneUI();
        }

        /// <summary>
        /// After confirmation, the lock flag is forced to true so that the flag check in
        /// EliminaConcorrenzadb passes, then the lock is released and the form reloaded.
        /// </summary>
        private void cmbtnAnnullaEstrazioneFile_Click(object sender, EventArgs e)
        {
            if (clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.ERR_DOC_AGGIORNA_ESTRAZIONE) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                docCorrente.IsLockFileEstratto = true;
                EliminaConcorrenzadb();
                ImpostazioneUI();
            }
        }

        /// <summary>
        /// Only the lock owner can click the icon to download the file again to the extraction
        /// folder and open it for editing.
        /// </summary>
        private void IconaDocStatoLock_Click(object sender, EventArgs e)
        {
            if (IsLockFileEstrattoOwner == true)
            {
                ucVisualizzatore.IsApriDocModifica = true;
                ucVisualizzatore.IsLocalUserDownload = false;
                ucVisualizzatore.ScaricaDocumento(); //si mantiene il file per caricarlo successivamente in archiviazione

            }
        }

        /// <summary>
        /// Loads the dropped files through CaricaDocumentiDaPath, passing the full path of the
        /// first file together with all file names, and clears SelectedFolder when that succeeds.
        /// </summary>
        private void pnlUserControlViewer_DragDrop(object sender, DragEventArgs e)
        {
            List<string> filenames;
            if (GetFilename(out filenames, e))
            {
                if (filenames.Count > 0)
                {
                    var path = System.IO.Path.GetFullPath(filenames[0]);
                    if (CaricaDocumentiDaPath(path, filenames.ToArray()))
                    {
                        SelectedFolder = "";
                    }

                }
            }

        }
        /// <summary>
        /// Returns the dropped file paths and true only when dropping is allowed: not opened from a
        /// dossier or a lot, a category is selected, the source allows Copy and at least one file
        /// is present.
        /// </summary>
        protected bool GetFilename(out List<string> filenames, DragEventArgs e)
        {
            bool ret = false;
            filenames = new List<string>();
            if (CallByFascicoli) //NON PERMET LA DRAG DROP SUL VIEWER QUANDO SI STA VISUALIZZANDO DA FASCICOLO
            {
                return ret;
            }
            if (CallByLotti) //NON PERMET LA DRAG DROP SUL VIEWER QUANDO SI STA VISUALIZZANDO DA LOTTO
            {
                return ret;
            }
            if (cmbCambiaCategoria.SelectedValue == null)
            {
                return ret;
            }
            if ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy)
            {
                // The "FileDrop" format gives the file paths as an array; each entry is cast back
                // to a string array when read.
                Array data = ((IDataObject)e.Data).GetData("FileDrop") as Array;
                if (data != null)
                {
                    for (int i = 0; i < data.Length; i++)
                    {
                        filenames.Add(((string[])data)[i]);
                        ret = true;
                    }
                }
            }
            return ret;
        }
        /// <summary>
        /// Uses the same checks as the drop itself, so the cursor shows Copy exactly when a drop
        /// would be accepted and None otherwise.
        /// </summary>
        private void pnlUserControlViewer_DragEnter(object sender, DragEventArgs e)
        {
            List<string> filenames;
            if (GetFilename(out filenames, e))
            {
                e.Effect = DragDropEffects.Copy;
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }

        }

        private void ucVisualizzatore_Load(object sender, EventArgs e)
        {

        }
    }
}
