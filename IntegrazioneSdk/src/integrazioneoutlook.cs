/*
 * Archives the files of one email message into the document store, either under a document
 * category or under a business object's save keys. Public entry points resolve the current company
 * and user in business terms, build a ClsBusSalvataggio key set, pick a category from a forced
 * code or from configured defaults, then walk the per-message folder and save one document per
 * file. The per-file outcomes are gathered into report strings. In interactive mode the work is
 * handed to a viewer form instead. All paths share ClsFramework.CodiceDitta, Login and
 * PATH_APPLICAZIONE, and the global error list in ClsGestioneMessaggi, which is cleared before
 * saves and read after them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using System.Data;
using System.IO;
using GestoreFramework;
using GestoreMessaggi;
using GestoreFiles;

namespace IntegrazioneSdk
{
    public static class IntegrazioneOutlook
    {
        /// <summary>
        /// Returns true when the category tied to this message type already holds documents
        /// archived from the same email (same company, same IdMsgOutlook). On that path it sets
        /// NomeCategoria and appends to riferimentoBusiness a readable summary of each such
        /// document's principal business keys. It returns false when no category resolves (code
        /// stays 0), when the category has no records, or when no document matches.
        /// </summary>
        public static bool OUTLOOK_ChekEsistenzafile(string NomeFile, string tipoArchiviazione, ClsOutlook objOut, ref string NomeCategoria, ref string riferimentoBusiness)
        {
            NomeFile = Path.GetFileName(NomeFile);
            int CodCategoria = 0;
            // An empty tipoArchiviazione selects the default category for the message type; any
            // other value is treated as a business object code whose configured defaults are
            // looked up for that type.
            if (tipoArchiviazione == "")
            {
                int? outCodCategoria = ClsOutlook_Mappatura_Testata.GetCategoriaDefaultByTipo(objOut.Tipo);
                if (outCodCategoria.HasValue)
                {
                    CodCategoria = outCodCategoria.Value;
                }
            }
            else
            {
                ClsOutlook_Business_Default_Collection result = ClsOutlook_Business_Default.GetDefaultBusinessForOggettoTipo(tipoArchiviazione, objOut.Tipo);
                // Only the first configured default is used; a null or empty collection leaves
                // CodCategoria at 0, which makes the method return false.
                if (result != null && result.Count > 0)
                {
                    CodCategoria = result[0].Codicecategoria;
                }
            }
            if (CodCategoria > 0)
            {
                // A category with no records at all cannot hold a match, so the document search is
                // skipped.
                if (!ClsDocumento.ControlloEsistenzaRecordInCategoria(CodCategoria, false))
                {
                    return false;
                }
                NomeCategoria = ClsCategoria.TrovaNomeCategoria(CodCategoria);
                // Two equality filters limit the search to the current company code and to this
                // message's Outlook id, so only documents archived from this same email count as
                // existing.
                List<ClsFiltroGenerico> Filtri = new List<ClsFiltroGenerico>();
                ClsFiltroGenerico F = new ClsFiltroGenerico();
                F.NomeFiltro = "CodiceDitta";
                F.Operatore = "=";
                F.Valore = ClsFramework.CodiceDitta;
                F.Tipo = Tipo.GetTipoGenericByLettera("A");
                Filtri.Add(F);
                F = new ClsFiltroGenerico();
                F.NomeFiltro = "ID email";
                F.Operatore = "=";
                F.Valore = objOut.IdMsgOutlook;
                F.Tipo = Tipo.GetTipoGenericByLettera("A");
                Filtri.Add(F);
                List<int> IDList = ClsDocumento.GetListaDocumenti(CodCategoria, Filtri);
                if (IDList != null && IDList.Count > 0)
                {
                    // Example: one matching document whose principal info holds id=5 and
                    // Cliente=ABC contributes NewLine + "Cliente : 'ABC' " + NewLine +
                    // "-------------", because id is a system field and is dropped.
                    foreach (int id_documento in IDList)
                    {
                        ClsDocumento Doc = ClsDocumento.GetDocumentoById(CodCategoria, id_documento, false);
                        // Documents without a save-info list add nothing to the summary, yet they
                        // still count as existing for the return value.
                        if (((ClsBusSalvataggio)Doc.BusSalvataggio).ListaInfoSalvataggio != null) { 
                            foreach(ClsInfoSalvataggio Info in ((ClsBusSalvataggio)Doc.BusSalvataggio).ListaInfoSalvataggio)
                            {
                                // Only the first principal info of each document is summarized;
                                // the break stops the scan after it, so the separator line is
                                // written once per document.
                                if(Info.bPrincipale)
                                {
                                    foreach (KeyValuePair<string, string> valore in Info.ListCampiValore)
                                    {
                                        // System bookkeeping fields (see
                                        // ChekCamposistemaBusSalvataggio) are left out so that the
                                        // summary shows only business values.
                                        if(ChekCamposistemaBusSalvataggio(valore.Key)== false)
                                        {
                                            riferimentoBusiness = riferimentoBusiness + System.Environment.NewLine + valore.Key + " : '" + valore.Value + "' ";
                                        }
                                    }
                                    riferimentoBusiness = riferimentoBusiness + System.Environment.NewLine + "-------------";
                                    break;
                                }
                            }
                        }
                    
                    }
                    // The header is added only when something was collected. Because
                    // riferimentoBusiness is ref, any text the caller passed in stays after the
                    // header.
                    if (!string.IsNullOrEmpty(riferimentoBusiness))
                    {
                        riferimentoBusiness = System.Environment.NewLine + " Riferimento Business:" + riferimentoBusiness;
                    }
                    // True as soon as at least one matching document id was found, even when none
                    // of them yielded summary text.
                    return true;
                }
                else
                {
                    return false;
                }
            }
            return false;
        }

        /// <summary>
        /// Tells whether a save-info field name is one of nine internal system fields. The name is
        /// compared after trimming and lowercasing, so " CodiceCategoria " matches
        /// "codicecategoria" and returns true. Any other name returns false.
        /// </summary>
        private static bool ChekCamposistemaBusSalvataggio(string NomeCampo)
        {
            NomeCampo = NomeCampo.Trim().ToLower();

            switch (NomeCampo)
            {
                case "id" :
                    return true;
                case "codicecategoria":
                    return true;
                case "chiaverecordcategoria":
                    return true;
                case "daarchiviazioneautomatica":
                    return true;
                case "codditt":
                    return true;
                case "daassociazionedifferita":
                    return true;
                case "aziendabusiness":
                    return true;
                case "daarchiviazioneconbarcode":
                    return true;
                case "principale":
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Archives every file in the message folder as a document of a single category and fills
        /// Report with the names of the files that were saved and of those that were not. When
        /// bAutomatico is false it only opens the viewer form. Report then stays empty, and the
        /// form does the work.
        /// </summary>
        public static void OUTLOOK_IntegrazioneByCategorie(string Id_Msg, string PathOutlook, ClsOutlook objOutlook, bool bAutomatico, Dictionary<int, string> ElencoValoriCampi, int codiceCategoria, bool bForzaCategoria, out string Report)
        {

            string filesArchiviati = string.Empty;
            string filesNonArchiviati = string.Empty;
            Report = "";
            // The form is shown modeless, so the method returns at once without waiting for the
            // user.
            if (!bAutomatico)
            {
                TelerikWinFormGriglie.frm_Visualizzatore frmtest = new TelerikWinFormGriglie.frm_Visualizzatore(true, Id_Msg, PathOutlook, objOutlook, ElencoValoriCampi, codiceCategoria, bForzaCategoria);
                frmtest.WindowState = System.Windows.Forms.FormWindowState.Normal;
                frmtest.Show();
                return;
            }
            try
            {
                // imposto il path base dove creare la directory
                string PathBaseDir = "";
                // The folder is PathOutlook\Id_Msg when PathOutlook exists; otherwise it falls
                // back to PATH_APPLICAZIONE\LOG_EMAIL\Id_Msg.
                if (System.IO.Directory.Exists(PathOutlook))
                {
                    PathBaseDir = Path.Combine(PathOutlook, Id_Msg);
                }
                else
                {
                    PathBaseDir = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                    PathBaseDir = Path.Combine(PathBaseDir, Id_Msg);
                }
                ClsStrutture.enumMessaggeType TipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
                // Messages are switched to Debug and the global error list is emptied before the
                // saves, so the list holds only errors raised by this run.
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Debug;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                int codcateg = 0;
                // The caller's code is used only when bForzaCategoria is true and the code is
                // non-zero; in every other case the default category for the message type is
                // required.
                if (bForzaCategoria == false || codiceCategoria == 0)
                {
                    int? outCodCategoria = ClsOutlook_Mappatura_Testata.GetCategoriaDefaultByTipo(objOutlook.Tipo);
                    if (outCodCategoria.HasValue)
                    {
                        codcateg = outCodCategoria.Value;
                    }
                    else
                    {
                        // Without a default category nothing is archived; an Alert is raised and
                        // Report stays empty.
                        ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione! Non è stata selezionata nessuna Categoria principale per il parametro della Posta in " + objOutlook.Tipo.ToLower(), ClsStrutture.enumTipoErrore.Alert);
                        return;
                    }
                }
                else
                {
                    codcateg = codiceCategoria;
                }
                // Get file nel path specifico
                string[] files = Directory.GetFiles(PathBaseDir);
                for (int i = 0; i < files.Length; i++)
                {
                    string fileName = Path.Combine(PathBaseDir, files[i]);
                    // Each file gets its own document object, requested with id 0 in the resolved
                    // category together with the message object, and is then loaded from the
                    // file's stream and named after it.
                    ClsDocumento ObjDoc = ClsDocumento.GetDocumentoById(codcateg, 0, ClsFramework.CodiceDitta, true, objOutlook, false);
                    ObjDoc.LoadStreamFromfile(fileName);
                    ObjDoc.PathCompletoFile = fileName;
                    ObjDoc.PathCompletoFileDowload = fileName;
                    string NomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(fileName);
                    ObjDoc.SetNomeFile(NomeFile);
                    ObjDoc.MantieniFileOriginale = false;
                    string Err = "";
                    // The caller's fixed field values apply only when the resolved category equals
                    // codiceCategoria. When a default category was chosen and it differs,
                    // ElencoValoriCampi is ignored.
                    if (ObjDoc.IdCategoria.Value == codiceCategoria)
                    {
                        ObjDoc.AggironaAttributiFissi(ElencoValoriCampi, out Err);
                    }
                    // Each file is appended to the saved or unsaved list, one name per line,
                    // according to SalvaDocumento's result.
                    if (ObjDoc.SalvaDocumento())
                    {
                        filesArchiviati = filesArchiviati + System.Environment.NewLine + ClsGestoreFiles.GetNomeFilesFromPath(files[i]);
                    }
                    else
                    {
                        filesNonArchiviati = filesNonArchiviati + System.Environment.NewLine + ClsGestoreFiles.GetNomeFilesFromPath(files[i]);
                    }
                    if (filesArchiviati != "")
                    {
                        Report = "File Archiviati: " + filesArchiviati;
                    }
                    if (filesNonArchiviati != "")
                    {
                        Report = "File Non Archiviati: " + filesNonArchiviati;
                    }
                }
            }
            catch (Exception ex)
            {
                // A failure, such as a missing folder making Directory.GetFiles throw, is reported
                // through the message system, and Report keeps whatever was built before it.
                ClsGestioneMessaggi.GeneraErrore("", "", ex.Message);
              
            }
        }

        /// <summary>
        /// Chiamata da Outlook per arvhiviazione degli allegati e corpo mail di ordini/cotazioni GARDENIA
        /// </summary>
        public static bool OUTLOOK_IntegrazioneByOggetto_GARDENIA(string Id_Msg, string tipork, int anno, string serie, int numero, int versione, ref string err, ref string ReportArchiviazione)
        {
            // Archives the message files under an order (tipork "R") or an offer (tipork "!")
            // identified by anno, serie and numero, plus versione for offers. It returns false
            // with err set when the company or user mapping fails, when key creation fails, or on
            // an exception.
            try
            {
                err = "";
                int Categoria = 0;

                string aziendabusiness = "";
                string dittabus = "";

                // Error Check
                ClsBusDitte objditta = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);
                // The current company must map to a business company; its AziendaBusiness and
                // DittaBusiness codes then feed key creation.
                if (objditta == null)
                {
                    err = "La ditta corrente: ' " + ClsFramework.CodiceDitta + "' non risulta associata a nessuna ditta di business. ";
                    return false;
                }
                aziendabusiness = objditta.AziendaBusiness;
                dittabus = objditta.DittaBusiness;

                // The login is looked up directly as a business user name, not first through
                // GetByUtenteBed as ChekParametriIniziali does.
                ClsBusUtenti objutente = ClsBusUtenti.GetByUtenteBusiness(ClsFramework.Login);
                if (objutente == null)
                {
                    err = "Utente: '" + ClsFramework.Login + "' non associato a nessun utente di business. ";
                    return false;
                }

                ClsBusSalvataggio busSalvataggioBase = new ClsBusSalvataggio();

                // Any other tipork value builds no keys and leaves Categoria at 0, and the files
                // are still passed to the indexer with the empty key set.
                if (tipork == "R")
                {
                    if (!clsKeyBusSalvataggio.Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(aziendabusiness, dittabus, objutente.UtenteBusiness, anno, serie, numero, ref busSalvataggioBase, ref err))
                    {
                        return false;
                    }
                    // Leggo categoria in base ai parametri se presente
                    string valoreCategoriaOrd = "";
                    if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CategoriaOrdiniOutlook, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreCategoriaOrd))
                    {
                        // The category comes from a per-company, per-user parameter. A missing or
                        // non-numeric value leaves Categoria at 0, because int.TryParse writes 0
                        // on failure.
                        int.TryParse(valoreCategoriaOrd, out Categoria);
                    }

                }
                if (tipork == "!")
                {
                    if (!clsKeyBusSalvataggio.CRM_Offerte_CreazioneChiaviSalvataggio(aziendabusiness, dittabus, objutente.UtenteBusiness, anno, serie, numero, versione, ref busSalvataggioBase, ref err))
                    {
                        return false;
                    }
                    string valoreCategoriaCot = "";
                    if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CategoriaOfferteOutlook, ClsFramework.CodiceDitta, ClsFramework.Login, out valoreCategoriaCot))
                    {
                        int.TryParse(valoreCategoriaCot, out Categoria);
                    }
                }

                // imposto il path base dove creare la directory
                string PathBaseDir = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                PathBaseDir = Path.Combine(PathBaseDir, Id_Msg);
                ClsIntegrazioneSdk integrazioneSdk = new ClsIntegrazioneSdk();


                string filesArchiviati = "";
                string filesNonArchiviati = "";
                string ArchErr = "";

                string[] files = Directory.GetFiles(PathBaseDir);
                for (int i = 0; i < files.Length; i++)
                {
                    string fileName = Path.Combine(PathBaseDir, files[i]);
                    ArchErr = "";
                    // Every file is indexed with the same key set and category; ArchErr is reset
                    // first so that one file's error text does not carry over to the next.
                    if (integrazioneSdk.SDKIndicizzazioneAutomatica(busSalvataggioBase, fileName, false, Categoria, out ArchErr))
                    {
                        // Saved files are listed by file name only, while unsaved ones keep the
                        // full path followed by " ERR:" and the indexer's error.
                        filesArchiviati = filesArchiviati + Path.GetFileName(files[i]) + Environment.NewLine;
                    }
                    else
                    {
                        filesNonArchiviati = filesNonArchiviati + files[i] + " ERR:" + ArchErr + Environment.NewLine;
                    }
                }
                // The report lists the unsaved files first and then the saved files. Each list
                // gets its heading only when it is non-empty.
                ReportArchiviazione = "";
                if (filesNonArchiviati != "")
                {
                    ReportArchiviazione = "File Non Archiviati" + Environment.NewLine + filesNonArchiviati;
                }
                if (filesArchiviati != "")
                {
                    ReportArchiviazione = ReportArchiviazione + "File Archiviati:" + Environment.NewLine + filesArchiviati;
                }
                // True means the run finished, not that every file was saved; per-file failures
                // appear only in ReportArchiviazione.
                return true;

            }
            catch (Exception ex)
            {
                // On an exception ReportArchiviazione is not reset, so it keeps the value the
                // caller passed in.
                err = "Errore nell'elaborazione dell' integrazione tra Outlook e gli oggetti di Business. ERR: '" + ex.Message + "'";
                return false;
            }
        }

        /// <summary>
        /// Indexes the message files against a ready key set, either by saving each file directly
        /// (bAutomatico) or through a modal viewer form. It returns false when no category can be
        /// resolved or when any automatic save fails. MsgError collects the base indexing message
        /// and each save's errors, and the two file lists collect the file paths.
        /// </summary>
        private static bool SDKIndicizzazioneFromOutLook(ClsBusSalvataggio busSalvataggioSDK, string Id_Msg, string PathBaseDir,
                                                    ClsOutlook objOutlook, bool bAutomatico, Dictionary<int, string> ElencoValoriCampi, int codiceCategoria, bool bForzaCategoria,
                                                    out string MsgError, out string FileArchiviati, out string FileNonArchiviati)
        {
            FileArchiviati = "";
            FileNonArchiviati = "";
            ClsDocumento objDocIntegraDocumento = new ClsDocumento(null);
            ClsIntegrazioneSdk integrazioneSdk = new ClsIntegrazioneSdk();
            int Categoria = codiceCategoria;
            // Unless the category is forced, the first configured default for the key set's object
            // code and the message type is required; a null or empty collection stops the method
            // with MsgError set.
            if (bForzaCategoria == false)
            {
                ClsOutlook_Business_Default_Collection result = ClsOutlook_Business_Default.GetDefaultBusinessForOggettoTipo(busSalvataggioSDK.CodiceOggetto, objOutlook.Tipo);
                if (result == null)
                {
                    MsgError = "Nessuna categoria impostata per l'oggetto : '" + busSalvataggioSDK.CodiceOggetto + "'";
                    return false;
                }
                if (result.Count == 0)
                {
                    MsgError = "Nessuna categoria impostata per l'oggetto : '" + busSalvataggioSDK.CodiceOggetto + "'";
                    return false;
                }
                Categoria = result[0].Codicecategoria;
            }
            // The base indexing builds objDocIntegraDocumento, whose BusSalvataggio every saved
            // file reuses. Its MsgError becomes the starting text that later save errors are
            // appended to.
            integrazioneSdk.IndicizzazioneBase(busSalvataggioSDK, false, false, true, out objDocIntegraDocumento, out MsgError);
            bool bRitorno = true;

            // Here the message id is appended to PathBaseDir, so callers pass the parent folder,
            // not the message folder.
            if (bAutomatico)
            {
                // imposto il path base dove creare la directory
                string PathBase = PathBaseDir;
                PathBase = Path.Combine(PathBase, Id_Msg);

                // Get file nel path specifico
                string[] files = Directory.GetFiles(PathBase);
                for (int i = 0; i < files.Length; i++)
                {
                    string fileName = Path.Combine(PathBase, files[i]);
                    ClsDocumento ObjDoc = ClsDocumento.GetDocumentoById(Categoria, 0, ClsFramework.CodiceDitta, true, objOutlook, false);
                    // All documents share the base document's BusSalvataggio, so every file is
                    // linked to the same business keys.
                    ObjDoc.BusSalvataggio = objDocIntegraDocumento.BusSalvataggio;
                    // non uso pret perchè il metodo è sempre mappato 
                    string err = "";
                    ObjDoc.AggiornaAtributiDaMappatura(out err);
                    // As in OUTLOOK_IntegrazioneByCategorie, the caller's fixed values apply only
                    // when the resolved category matches codiceCategoria.
                    if (ObjDoc.IdCategoria.Value == codiceCategoria)
                    {
                        ObjDoc.AggironaAttributiFissi(ElencoValoriCampi, out err);
                    }

                    ObjDoc.LoadStreamFromfile(fileName);
                    ObjDoc.PathCompletoFile = fileName;
                    ObjDoc.PathCompletoFileDowload = fileName;
                    string NomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(fileName);
                    ObjDoc.SetNomeFile(NomeFile);
                    ObjDoc.MantieniFileOriginale = false;
                    ClsStrutture.enumMessaggeType TipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
                    ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Debug;
                    // Clearing the error list right before each save means that, after a failure,
                    // the list holds only the errors of that one file.
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    // A single failed save makes the whole call return false, but the loop goes on
                    // with the remaining files.
                    if (ObjDoc.SalvaDocumento() == false)
                    {
                        foreach (ClsErrore messaggioErrore in ClsGestioneMessaggi.GetListaMessaggiErrore())
                        {
                            MsgError = MsgError + messaggioErrore.Descrizione + Environment.NewLine;
                        }
                        bRitorno = false;
                        FileNonArchiviati = FileNonArchiviati + files[i];
                    }
                    else
                    {
                        FileArchiviati = FileArchiviati + files[i];
                    }
                }
            }
            else
            {
                // The form is shown modally and disposed afterwards, and bRitorno stays true, so
                // in this mode success means only that a category resolved.
                objDocIntegraDocumento.objOutlook = objOutlook;
                TelerikWinFormGriglie.frm_Visualizzatore frmtest = new TelerikWinFormGriglie.frm_Visualizzatore(objDocIntegraDocumento, true, Id_Msg, PathBaseDir, true, objOutlook, Categoria, ElencoValoriCampi, codiceCategoria);
                frmtest.WindowState = System.Windows.Forms.FormWindowState.Normal;
                frmtest.ShowDialog();
                frmtest.Close();
                frmtest.Dispose();
            }
            return bRitorno;
        }
        // Per la funzione OUTLOOK_IntegrazioneByOggetto la chiave principlae deve essere impostata
        // con il prefisso 'ProgressivoInternoBusiness' es. ProgressivoInternoBusiness;01007
        public static bool OUTLOOK_IntegrazioneByOggetto(
                                                        string Id_Msg,
                                                        string PathOutlook,
                                                        string CodiceOggetto,
                                                        Dictionary<string, string> ElencoChiaviBusSalvataggio,
                                                        ClsOutlook objOutlook,
                                                        bool bAutomatico,
                                                        Dictionary<int, string> ElencoCampi,
                                                        int codiceCatgeoria,
                                                        bool bForzaCategoria,
                                                        ClsBusSalvataggio busSalvataggioObj,
                                                        ref string err,
                                                        ref string ReportArchiviazione)
        {
            // Archives the message files under a business object described by CodiceOggetto and
            // its key values. It returns false with err set only when parameter checks or key
            // creation fail, or when an exception occurs. The per-file outcome is not part of the
            // return value and appears in ReportArchiviazione.
            try
            {
                string codAzienda, dittabus;
                ClsBusUtenti objutente;
                // Resolves the business company, the business company code and the business user;
                // the same check guards every public business-object entry point here.
                if (!ChekParametriIniziali(ref err, out codAzienda, out dittabus, out objutente))
                {
                    return false;
                }
                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                bool standard = false;
                // With the Gardenia customization active, orders and offers get their keys from
                // the dedicated builders instead of the generic key creation.
                if (Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia())
                {
                    if (CodiceOggetto.Trim().ToUpper() == "CRM_OFFERTE" || CodiceOggetto.Trim().ToUpper() == "ORDINI")
                    {
                        string valore_tipork = "";
                        int valore_anno = 0;
                        string valore_serie = "";
                        int valore_num_ordine = 0;
                        int valore_versione = 0;
                        // Missing keys leave the defaults ("" or 0), and non-numeric values for
                        // anno, numord or vers parse to 0.
                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_tipork"))
                        {
                            valore_tipork = ElencoChiaviBusSalvataggio["td_tipork"];
                        }
                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_anno"))
                        {
                            int.TryParse(ElencoChiaviBusSalvataggio["td_anno"], out valore_anno);
                        }
                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_serie"))
                        {
                            valore_serie = ElencoChiaviBusSalvataggio["td_serie"];
                        }
                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_numord"))
                        {
                            int.TryParse(ElencoChiaviBusSalvataggio["td_numord"], out valore_num_ordine);
                        }
                        if (ElencoChiaviBusSalvataggio.ContainsKey("td_vers"))
                        {
                            int.TryParse(ElencoChiaviBusSalvataggio["td_vers"], out valore_versione);
                        }
                        // The order builder receives tipork as well; the offer builder does not,
                        // but it takes the version number.
                        if (CodiceOggetto.Trim().ToUpper() == "ORDINI")
                        {
                            if (!clsKeyBusSalvataggio.Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(codAzienda, dittabus, objutente.UtenteBusiness,
                                    valore_tipork, valore_anno, valore_serie, valore_num_ordine, ref busSalvataggioSDK, ref err))
                            {
                                return false;
                            }
                            standard = true;
                        }
                        if (CodiceOggetto.Trim().ToUpper() == "CRM_OFFERTE")
                        {
                            if (!clsKeyBusSalvataggio.CRM_Offerte_CreazioneChiaviSalvataggio(codAzienda, dittabus, objutente.UtenteBusiness, valore_anno, valore_serie,
                                valore_num_ordine, valore_versione, ref busSalvataggioSDK, ref err))
                            {
                                return false;
                            }

                            standard = true;
                        }

                    }
                }
                // standard is still false when no dedicated builder ran, and the generic key
                // creation is used in that case.
                if (standard == false)
                {
                    // Recipients are passed as a list split on ';'.
                    List<string> objDestinatario = objOutlook.Destinatario.Split(';').ToList();
                    bool bPrincipale = false;
                    Dictionary<string, string> ListValorePrincipali = new Dictionary<string, string>();
                    if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                    {
                        // The loop does not stop at the first principal info, so if several are
                        // marked principal the last one's field values are used.
                        foreach (ClsInfoSalvataggio info2 in busSalvataggioObj.ListaInfoSalvataggio)
                        {
                            if (info2.bPrincipale)
                            {
                                bPrincipale = true;
                                ListValorePrincipali = info2.ListCampiValore;
                            }
                        }
                    }
                    // !bPrincipale tells the key builder whether the caller supplied no principal
                    // key; when one was supplied, its values are passed along with it.
                    if (!clsKeyBusSalvataggio.CreazioneChiaviSalvataggio(codAzienda, dittabus, objutente.UtenteBusiness,
                                            CodiceOggetto, ElencoChiaviBusSalvataggio, !bPrincipale, ListValorePrincipali,
                                            ref busSalvataggioSDK, objDestinatario, objOutlook.Mittente, ref err))
                    {
                        return false;
                    }

                    // After key creation the caller's infos, the principal one included, are
                    // appended to the generated ones.
                    if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                    {
                        foreach (ClsInfoSalvataggio info2 in busSalvataggioObj.ListaInfoSalvataggio)
                        {
                            busSalvataggioSDK.ListaInfoSalvataggio.Add(info2);
                        }
                    }
                }



                // imposto il path base dove creare la directory
                string PathBaseDir = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                // The parent folder is PathOutlook when it exists, else LOG_EMAIL;
                // SDKIndicizzazioneFromOutLook then appends Id_Msg.
                if (System.IO.Directory.Exists(PathOutlook))
                {
                    PathBaseDir = PathOutlook;
                }
                string MsgErrore = "";


                bool ritorno = false;
                string filesArchiviati = "";
                string filesNonArchiviati = "";

                if (SDKIndicizzazioneFromOutLook(busSalvataggioSDK, Id_Msg, PathBaseDir
                                                    , objOutlook, bAutomatico, ElencoCampi, codiceCatgeoria, bForzaCategoria, out MsgErrore, out filesArchiviati, out filesNonArchiviati))
                {
                    ritorno = true;
                }

                ReportArchiviazione = "";
                // Any text in MsgErrore, including the base indexing message, triggers the unsaved
                // section, even when every save worked.
                if (!string.IsNullOrEmpty(MsgErrore))
                {
                    ReportArchiviazione = "File Non Archiviati: " + Environment.NewLine + filesNonArchiviati + Environment.NewLine + Environment.NewLine + MsgErrore;
                }
                // The saved list appears only for a successful automatic run; in interactive mode
                // it is always empty.
                if (ritorno && bAutomatico)
                {
                    ReportArchiviazione = ReportArchiviazione + "File Archiviati: " + Environment.NewLine + Environment.NewLine + filesArchiviati;
                }

            } catch ( Exception ex) 
            {
                err = "Errore nell'elaborazione dell' integrazione tra Outlook e gli oggetti di Business. ERR: '" + ex.Message + "'";
                return false;
            }

            return true;

        }

        /// <summary>
        /// Maps the current company and login to their business counterparts. The out values are
        /// set first, so callers see "" and null when the check fails.
        /// </summary>
        private static bool ChekParametriIniziali(ref string err, out string codAzienda, out string codditt, out ClsBusUtenti u)
        {
            u = null;
            codAzienda = "";
            codditt = "";
            ClsBusDitte objditta = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);

            if (objditta == null)
            {
                err = "La ditta corrente: ' " + ClsFramework.CodiceDitta + "' non risulta associata a nessuna ditta di Business";
                return false;
            }
            codAzienda = objditta.AziendaBusiness;
            codditt = objditta.DittaBusiness;

            // The user is resolved in two steps: the login gives a record whose UtenteBusiness is
            // then looked up as a business user, and a null at either step fails with err set.
            u = ClsBusUtenti.GetByUtenteBed(ClsFramework.Login);
            if (u != null)
            {
                u = ClsBusUtenti.GetByUtenteBusiness(u.UtenteBusiness);
            }
            if (u == null)
            {
                err = "L'utente: '" + ClsFramework.Login + "' non è associato a nessun utente di Business";
                return false;
            }
            return true;

        }

        /// <summary>
        /// Checks that the key values identify an existing business object of CodiceOggetto and
        /// returns its description through Descrizione; Descrizione is cleared first, so a failed
        /// check never leaves a stale value.
        /// </summary>
        public static bool OUTLOOK_VerificaOggetto(string CodiceOggetto, Dictionary<string, string> ElencoChiaviBusSalvataggio, ref string Descrizione, ref string errore)
        {
            Descrizione = "";
            string codAzienda, codditt;
            ClsBusUtenti u;
            if (!ChekParametriIniziali(ref errore, out codAzienda, out codditt, out u))
            {
                return false;
            }
            // The key set filled during the check is local and is discarded; only the boolean,
            // Descrizione and errore reach the caller.
            ClsBusSalvataggio busSalvataggioBase = new ClsBusSalvataggio();
            return clsKeyBusSalvataggio.ChekChiaviSalvataggio(codAzienda, codditt, u.UtenteBusiness
                              , CodiceOggetto, ElencoChiaviBusSalvataggio, ref busSalvataggioBase, ref Descrizione, ref errore);
        }

        /// <summary>
        /// Runs a lookup query on a business object for the current business company and fills
        /// dtDati. iTop, bStruttura and the filters are passed unchanged to
        /// ClsFiltro.ZoomOggettoBusiness.
        /// </summary>
        public static bool OUTLOOK_ZoomOggettoBusienss(string CodiceOggetto, Dictionary<string, string> ElencoChiaviFiltri,
                                                              Int32 iTop, bool bStruttura,
                                                              List<ClsFiltroGenerico> ElencoFiltriImpostati, ref DataTable dtDati, ref string errore)
        {
            string codAzienda, codditt;
            ClsBusUtenti u;
            if (!ChekParametriIniziali(ref errore, out codAzienda, out codditt, out u))
            {
                return false;
            }
            ClsFiltro ObjFiltro = new ClsFiltro();
            return ObjFiltro.ZoomOggettoBusiness(codAzienda, codditt, CodiceOggetto, ElencoChiaviFiltri, iTop, bStruttura, ElencoFiltriImpostati, ref dtDati, ref errore);
        }

    }

    /// <summary>
    /// Property holder pairing a category code with a document id.
    /// </summary>
    public class DocumentoEvreto
    {
        public Int32 CodCategoria { get; set; }
        public Int32 IdDocumento { get; set; }

    }
    /// <summary>
    /// Property holder for an article code and its description.
    /// </summary>
    public class ArticoliEvreto
    {
        public string CodArticolo { get; set; }

        public string DescArticolo { get; set; }

    }

    /// <summary>
    /// Property holder for a category code, its description and a count held in numRecord.
    /// </summary>
    public class Categorie
    {
        public Int32 CodiceCategoria { get; set; }

        public string DescCategoria { get; set; }

        public Int32 numRecord { get; set; }

    }
    /// <summary>
    /// Property holder for a lot code and its description.
    /// </summary>
    public class structListaLotti
    {
        public int codLotto { get; set; }
        public string descrLotto { get; set; }
    }

}
