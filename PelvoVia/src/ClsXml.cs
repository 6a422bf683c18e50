/*
 * Archives document files described by small XML descriptors, and adds existing documents to lots
 * described by a lot-list XML. Single-file entry points read the descriptor with GetDatiFromXml,
 * find the document file, turn the read keys into a ClsInfoBus with SetBusSalvataggio, check the
 * object-category link, and then either create a new document or update the one already archived
 * for the same keys. Folder-wide variants call a single-file routine for each XML and write one
 * log line per file through the static ClsGestoreFiles.LogFilePath, which must be set before the
 * first CustomLog call. A split routine cuts one PDF into page ranges, producing numbered PDF/XML
 * pairs that the single-file routines can then archive. The lot routine parses lots, creates or
 * reopens each one, adds documents found by per-category filters, and closes it again.
 */
using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using System.Xml.Schema;
using Utility;

namespace PelvoVia
{
    /// <summary>
    /// Holds only constants and static methods, so no instance state exists; the shared state it
    /// relies on is the static log path of ClsGestoreFiles and the static message mode and error
    /// list of ClsGestioneMessaggi, which some methods switch and restore.
    /// </summary>
    public class ClsXml
    {
        #region Tag documento singolo
        /// <summary>
        /// Element names looked up in single-document descriptors; XName matching is ordinal, so a
        /// tag written with different letter case in the XML is treated as missing.
        /// </summary>
        private const string TAG_LISTA_DOCUMENTI = "ListaDocumenti";
        private const string TAG_DOCUMENTO = "Documento";
        /// <summary>
        /// Page bounds used only by the split routine, which reads them as direct children of each
        /// Documento.
        /// </summary>
        private const string TAG_DA_PAGINA = "DaPagina";
        private const string TAG_A_PAGINA = "APagina";
        private const string TAG_FILES = "Files";
        private const string TAG_PATH = "Path";
        private const string TAG_OGGETTO = "Oggetto";
        private const string TAG_TIPODOC = "TipoDoc";
        private const string TAG_DOCKEY = "DocKey";
        private const string TAG_CHIAVE = "Chiave";
        private const string TAG_ATTRIBUTI = "Attributi";
        #endregion
        #region Tag documenti a lotti
        /// <summary>
        /// Element names for the lot-list XML read by GetDatiFromXml_lotti; most are read with
        /// Element(), so they must be direct children of their Lotto or Categoria.
        /// </summary>
        private const string TAG_LOTTI_LISTA_LOTTI = "ListaLotti";
        private const string TAG_LOTTI_LOTTO = "Lotto";
        private const string TAG_LOTTI_CODDESCRITTIVO = "CodDescrittivo";
        private const string TAG_LOTTI_TIPOLOGIADOC = "TipologiaDocumento";
        private const string TAG_LOTTI_CLASSERAGGR = "ClasseRaggruppamento";
        private const string TAG_LOTTI_ANNOIMPRONTA = "AnnoImpostaImprontaInf";
        private const string TAG_LOTTI_CODANAGRAFICADITTAIMPRINF = "CodAnagraficaDittaImprInf";
        private const string TAG_LOTTI_SALTACONTROLLOPROGR = "SaltaControlliProgrConAltriLotti";
        private const string TAG_LOTTI_SALTACONTROLLOPROGRINLOTTO = "SaltaControlliProgrInLotto";
        private const string TAG_LOTTI_NOTE = "Note";
        private const string TAG_LOTTI_DOCDAAGGIUNGERE = "DocDaAggiungere";
        private const string TAG_LOTTI_DOCDAAGGIUNGERE_CATEGORIA = "Categoria";
        private const string TAG_LOTTI_DOCDAAGGIUNGERE_CODCATEGORIA = "CodCategoria";
        private const string TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI = "Filtri";
        /// <summary>
        /// Lower-case child names expected inside each filter element; the filter element's own tag
        /// name is the field being filtered.
        /// </summary>
        private const string TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_OPERATORE = "operatore";
        private const string TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_VALORE = "valore";

        #endregion

        #region archiviazione xml e file pdf

        /// <summary>
        /// Archives every XML descriptor in a folder as an invoice, one call to
        /// ArchiviazioneAutomaticaFatturaElettronicaTramiteXml per file, and logs each outcome. It
        /// returns true even if some files fail, because per-file failures go only to the log; it
        /// returns false only for a missing folder, no XML found, a log write failure or an
        /// exception.
        /// </summary>
        public static bool ArchiviazioneFatturazioneElettronicaTramiteXml(string pathCartella,
                                                                            bool bCancellaFileDaArchiviare,
                                                                            string nomeFileAssolutoLog,
                                                                            string CodiceDittaImpInf,
                                                                            out string strMsgErrore,
                                                                            ref List<Object> FileArchiviatiCorrettamente,
                                                                            Boolean bSovrascrivi,
                                                                            string PathFileFattureElettroniche)
        {
            try
            {
                // An out parameter must be assigned before any return, so the message starts empty
                // here and each failure branch overwrites it.
                strMsgErrore = "";
                if (!ClsGestoreFiles.EsistenzaCartella(pathCartella, false))
                {
                    strMsgErrore = "La cartella  " + pathCartella + " non è esistente o raggiungibile";
                    return false;
                }
                // A null list and an empty list are reported with different messages: null is
                // treated as a folder that could not be read, empty as a folder with no XML files.
                List<string> listaxml = ClsGestoreFiles.GetFilesFromPath(pathCartella, ".xml", true);
                if (listaxml == null)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella + " o non raggiungibile";
                    return false;
                }
                if (listaxml.Count == 0)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella;
                    return false;
                }

                // The log path is static and shared by every CustomLog call until cleared, so it
                // must be assigned before the first write; the header write passes true, while the
                // per-file writes below pass false.
                ClsGestoreFiles.LogFilePath = nomeFileAssolutoLog;
                if (!ClsGestoreFiles.CustomLog(" " + System.Environment.NewLine, true))
                {
                    strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                string strmsg = "";
                // The caller's list is replaced, not appended to, so entries from an earlier run
                // are not kept in it.
                FileArchiviatiCorrettamente = new List<object>();
                foreach (string strFile in listaxml)
                {
                    // A fresh list is passed for each file so only that file's archived entries
                    // are copied into the overall result when it succeeds.
                    List<Object> lista = new List<object>();
                    strmsg = "";
                    string strLog = "- File: " + strFile;
                    // The two false arguments are the display flags for archived and not-archived
                    // messages; strmsg is reset above so a failure message belongs to this file
                    // only.
                    if (ArchiviazioneAutomaticaFatturaElettronicaTramiteXml(strFile, bCancellaFileDaArchiviare, false, false, ref lista, CodiceDittaImpInf, bSovrascrivi, PathFileFattureElettroniche, ref strmsg))
                    {
                        strLog += " correttamente archiviato ";
                        foreach (Object infofile in lista)
                        {
                            FileArchiviatiCorrettamente.Add(infofile);
                        }
                    }
                    else
                        strLog = strLog + " non correttamente archiviato. Err: " + strmsg;

                    // A log write failure ends the whole run with false, even though the files
                    // before it were already processed, and clears the shared log path.
                    if (!ClsGestoreFiles.CustomLog(strLog + System.Environment.NewLine, false))
                    {
                        strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                        ClsGestoreFiles.LogFilePath = "";
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {

                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Checks the structure of a single-document descriptor and copies its values into obj:
        /// object code, object type, one ClsInfoSalvataggio per Chiave and the optional attribute
        /// values. Structural errors return false with a message in strMsgErrore; exceptions are
        /// reported through ClsGestioneMessaggi instead, leaving strMsgErrore untouched.
        /// pathFileDaArchiviare is changed only when a Files element exists.
        /// </summary>
        private static bool GetDatiFromXml(string pathXml,
                                            ref ClsBusSalvataggio obj,
                                            ref string pathFileDaArchiviare,
                                            ref string strMsgErrore)
        {
            try
            {
                // Whitespace between elements is kept, and no value read below is trimmed, so keys
                // and attribute values are stored exactly as written.
                XDocument xml = XDocument.Load(pathXml, LoadOptions.PreserveWhitespace);
                // A ListaDocumenti element marks a multi-document file meant for the split
                // routine, so it is refused here before any other check.
                if (xml.Descendants(TAG_LISTA_DOCUMENTI).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " il file possiede il tag ListaDocumenti. File xml di formato non valido; questo tag può essere presente soltanto se viene richiamata la funzione di archiviazione massiva in presenza di un unico file pdf";
                    return false;
                }
                if (!xml.Descendants(TAG_DOCUMENTO).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Documento mancante";
                    return false;
                }
                // Files is optional; when present the whole document must contain exactly one
                // Path, since the count is taken over all descendants, not just those under Files.
                if (xml.Descendants(TAG_FILES).Any())
                {
                    if (!xml.Descendants(TAG_PATH).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Path mancante";
                        return false;
                    }
                    if (xml.Descendants(TAG_PATH).Count() > 1)
                    {
                        strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " sono presenti più tag Path";
                        return false;
                    }
                    pathFileDaArchiviare = xml.Descendants(TAG_PATH).First().Value.ToString();
                }
                if (!xml.Descendants(TAG_OGGETTO).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Oggetto mancante";
                    return false;
                }
                // The first Oggetto found anywhere in the document is used, and TipoDoc is read
                // the same way just below.
                obj.CodiceOggetto = xml.Descendants(TAG_OGGETTO).First().Value.ToString();
                if (!xml.Descendants(TAG_TIPODOC).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag TipoDoc mancante";
                    return false;
                }
                obj.TipoOggetto = xml.Descendants(TAG_TIPODOC).First().Value.ToString();
                // DocKey and Chiave are checked anywhere in the document, but the keys are read
                // from Root.Element(DocKey) below, so DocKey must be a direct child of the root
                // for reading to succeed; otherwise the read throws and the outer catch reports
                // it.
                if (!xml.Descendants(TAG_DOCKEY).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag DocKey mancante";
                    return false;
                }

                if (!xml.Descendants(TAG_CHIAVE).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag Chiave mancante";
                    return false;
                }
                // Company and ditta codes come from the ClsFramework context, not from the XML, so
                // the same descriptor archives under whichever ditta is current.
                obj.AziendaBus = ClsFramework.AziendaBusiness;
                obj.DittaBUS = ClsFramework.DittaBusiness;

                // Each Chiave under DocKey becomes one ClsInfoSalvataggio, in document order.
                List<XElement> listachiavi = xml.Root.Element(TAG_DOCKEY).Elements(TAG_CHIAVE).ToList();
                obj.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                foreach (XElement chiave in listachiavi)
                {
                    ClsInfoSalvataggio infoSalvatggio = new ClsInfoSalvataggio();
                    infoSalvatggio.ListCampiValore = new Dictionary<string, string>();
                    // A key is primary only when its Principale attribute reads "S" after
                    // upper-casing: "s" or "S" give true, "Si" or a missing attribute give false.
                    infoSalvatggio.bPrincipale = false;
                    if (chiave.HasAttributes)
                    {
                        XAttribute att = chiave.Attribute("Principale");
                        if (att != null)
                        {
                            if (att.Value.ToString().ToUpper() == "S")
                                infoSalvatggio.bPrincipale = true;
                        }
                    }
                    if (chiave.HasElements)
                    {
                        // Every child element becomes a name/value pair, e.g. <Chiave
                        // Principale="S"><numreg>5</numreg></Chiave> gives {numreg: "5", codditt:
                        // current ditta}. A repeated child name, or a child named codditt, makes
                        // Dictionary.Add throw and the outer catch fails the whole read.
                        foreach (XElement chiaveValore in chiave.Elements())
                        {
                            infoSalvatggio.ListCampiValore.Add(chiaveValore.Name.LocalName, chiaveValore.Value);
                        }
                        // codditt is added only when the Chiave has child elements; an empty
                        // Chiave keeps an empty dictionary.
                        infoSalvatggio.ListCampiValore.Add("codditt", ClsFramework.DittaBusiness);
                    }
                    obj.ListaInfoSalvataggio.Add(infoSalvatggio);
                }


                // Attributi is optional and must be a direct child of the root; any exception in
                // this block, such as a missing Attributi, ends the reading of attributes without
                // failing the descriptor, keeping the pairs already added.
                obj.ListCampiCategoriaValore = new Dictionary<string, string>();
                try
                {
                    List<XElement> listachServizio = xml.Root.Element(TAG_ATTRIBUTI).Elements()
                                                                                .ToList();
                    foreach (XElement chiavescrivania in listachServizio)
                    {
                        obj.ListCampiCategoriaValore.Add(chiavescrivania.Name.LocalName, chiavescrivania.Value);
                    }
                }
                catch (Exception ex1)
                {
                }
                return true;
            }
            catch (Exception ex)
            {
                // On exception the message goes to the shared error list as a blocking error, so
                // callers that only read strMsgErrore see false with whatever message they passed
                // in.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Errore nella ricerca dei documenti. Err: " + ex.Message, ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Fills the caller's bus object and file path from a descriptor, reporting every failure
        /// through ClsGestioneMessaggi as a blocking error instead of returning a message string.
        /// </summary>
        public static bool RicercaTramiteXml(string pathXml,
                                             ref ClsBusSalvataggio busSalvataggioSDK,
                                             ref string pathFileDaArchiviare)
        {
            try
            {
                if (!File.Exists(pathXml))
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", "Il file " + pathXml + " non è esistente o raggiungibile", ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
                string strMsgErrore = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref strMsgErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", strMsgErrore, ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }
                // Even after a successful read, a non-empty message is treated as a failure.
                if (!string.IsNullOrEmpty(strMsgErrore))
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", strMsgErrore, ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, "", "Errore nella ricerca dei documenti. Err: " + ex.Message, ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

        }

        /// <summary>
        /// Archives one invoice file described by an XML descriptor. Steps: read the descriptor,
        /// locate the invoice file, detect its version, optionally validate it, take the document
        /// type from the first body, resolve the configured type and its category, then create a
        /// new document or update the single one already archived for the same keys, and finally
        /// update the consolle record on creation. Any failure returns false with a message.
        /// </summary>
        public static bool ArchiviazioneAutomaticaFatturaElettronicaTramiteXml(string pathXml,
                                                                               bool bCancellaFileDaArchiviare,
                                                                               bool bVisMsgFileArchiviato,
                                                                               bool bVisMsgFileNonArchiviato,
                                                                               ref List<Object> listaInfoFileArchiviati,
                                                                               string CodiceDittaImpInf,
                                                                               Boolean bsovrascrivi,
                                                                               string PathFileFattureElettroniche,
                                                                               ref string strMsgErrore
            )
        {
            try
            {
                // The list must be non-null on entry even though a success replaces it with a new
                // one-item list.
                if (listaInfoFileArchiviati == null)
                {
                    strMsgErrore = "Il parametro listaInfoFileArchiviati non è stato inizializzato";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathXml))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }

                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                string pathFileDaArchiviare = "";
                string errore = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref errore))
                {
                    strMsgErrore = errore;
                    return false;
                }

                // A Path from the descriptor is used only if that file exists; otherwise the
                // invoice is looked up under PathFileFattureElettroniche with the descriptor's
                // file name, e.g. descriptor C:\in\A1.xml with no usable Path gives D:\fe\A1.xml
                // when PathFileFattureElettroniche is D:\fe.
                if (!string.IsNullOrEmpty(pathFileDaArchiviare))
                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                        pathFileDaArchiviare = "";

                if (string.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    string pathFattElettronica = PathFileFattureElettroniche;
                    string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(pathXml);
                    pathFileDaArchiviare = Path.Combine(pathFattElettronica, nomefile);
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                {
                    strMsgErrore = "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }

                // The version decides which generated type the file is deserialized into; if the
                // version cannot be read the method returns false without setting a message.
                string strMsgErrore_2 = "";
                ClsVersione.VersioneFatturaElettronica VerioneFileAcquisito = new ClsVersione.VersioneFatturaElettronica();
                if (!ClsVersione.GetVersioneXmlFatturaElettr(pathFileDaArchiviare, out VerioneFileAcquisito))
                    return false;

                string TipoDocumento = "";
                // If the version matches neither branch, TipoDocumento stays empty and the type
                // lookups below run with an empty code.
                if (VerioneFileAcquisito == ClsVersione.VersioneFatturaElettronica.V11)
                {
                    FattElettr_1_1.FatturaElettronicaType fatturaElettroncia = null;
                    fatturaElettroncia = (FattElettr_1_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(pathFileDaArchiviare, typeof(FattElettr_1_1.FatturaElettronicaType));
                    GestoreFramework.ClsXml xml = new GestoreFramework.ClsXml();
                    // Schema validation runs only when the parameter enables it, and after
                    // deserialization, so the file has already been read into the typed object at
                    // this point.
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!xml.ValidazioneXml(pathFileDaArchiviare, xml.XsdFatturaElettronica_v1_1, ref strMsgErrore_2))
                        {
                            strMsgErrore = "Attenzione file xml non validato. " + System.Environment.NewLine + strMsgErrore_2;
                            return false;
                        }

                    }

                    // *- (1 di 1) Documento fiscale -> Dati generali                   -> Dati generali documento -> Tipo documento
                    try
                    {
                        // Only the first invoice body is read; a missing body or null link in the
                        // chain throws and is reported with the full exception text.
                        TipoDocumento = fatturaElettroncia.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception ex)
                    {
                        strMsgErrore = "Non è stato possibile estrarre il tipo documento dal file xml. Dettaglio errore:" + System.Environment.NewLine + ex.ToString();
                        return false;
                    }

                }
                else if (VerioneFileAcquisito == ClsVersione.VersioneFatturaElettronica.V12)
                {
                    FattElettr_1_2.FatturaElettronicaType fatturaElettroncia = null;
                    fatturaElettroncia = (FattElettr_1_2.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(pathFileDaArchiviare, typeof(FattElettr_1_2.FatturaElettronicaType));
                    GestoreFramework.ClsXml xml = new GestoreFramework.ClsXml();
                    if (ClsParametri.getControllaValidazioneXml())
                    {
                        if (!xml.ValidazioneXml(pathFileDaArchiviare, xml.XsdFatturaElettronica_v1_2, ref strMsgErrore_2))
                        {
                            strMsgErrore = "Attenzione file xml non validato. " + System.Environment.NewLine + strMsgErrore_2;
                            return false;
                        }

                    }

                    // *- (1 di 1) Documento fiscale -> Dati generali                   -> Dati generali documento -> Tipo documento
                    try
                    {
                        TipoDocumento = fatturaElettroncia.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                    }
                    catch (Exception ex)
                    {
                        strMsgErrore = "Non è stato possibile estrarre il tipo documento dal file xml. Dettaglio errore:" + System.Environment.NewLine + ex.ToString();
                        return false;
                    }

                }

                // The configured type is chosen in two steps: when the type code uses series
                // without an asterisk, the series is extracted from the file and the pair is
                // looked up; if that finds nothing, or series are not used, the "*" entry is
                // tried. E.g. type T1 with series B tries (T1, B) and then (T1, *).
                string SerieNodoDoc = "";
                ClsFE_TipoDocumento tipoDocumento = null;

                if (ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(TipoDocumento))
                {
                    if (!ClsFE_TipoDocumento.EstraiSerie(pathFileDaArchiviare, true, out SerieNodoDoc, out strMsgErrore_2))
                    {
                        strMsgErrore = "Errore durante l'estrazione della serie. " + System.Environment.NewLine + strMsgErrore_2;
                        return false;
                    }
                    tipoDocumento = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(TipoDocumento, SerieNodoDoc);
                }              

                if (tipoDocumento == null)
                    tipoDocumento = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(TipoDocumento, "*");

                if (tipoDocumento == null)
                {
                    strMsgErrore = "Il tipo documento con chiave gestinale " + TipoDocumento + " non è esistente.";
                    return false;
                }

                // The category comes from the configured type, not from the descriptor, and must
                // exist.
                TestaCategoria cat =  TestaCategoria.GetByPk(tipoDocumento.CodiceCategoria);
                if (cat == null)
                {
                    strMsgErrore = "Categoria associata al tipo documento " + TipoDocumento + " non è esistente.";
                    return false;
                }
                // When no ditta code is passed, the preferred associated one is used; it is needed
                // only for the consolle update after saving.
                if (string.IsNullOrEmpty(CodiceDittaImpInf))
                {
                    ClsASImprontaInfAnagrafiDitte impronta = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato();
                    if (impronta == null)
                    {
                        strMsgErrore = "Ditta impronta anagrafica non associata alla ditta corrente.";
                        return false;
                    }
                    CodiceDittaImpInf = impronta.Codice;
                }
                
                // controllo che ci sia un link anche per fattura elettronica
                DB.XMLGest_LinkOggettiCategorie_Testa linkOggettiCategorie = DB.XMLGest_LinkOggettiCategorie_Testa.GetBy_CodOggetto_CodTipoDocumento_ArchiviazioneAutomatica(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto);
                if (linkOggettiCategorie == null)
                {
                    strMsgErrore = "Per la combinazione oggetto - tipologa oggetto (" + busSalvataggioSDK.CodiceOggetto + " - " + busSalvataggioSDK.TipoOggetto + ") in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica";
                    return false;
                }

                ClsDocumento doc = new ClsDocumento();
                // The descriptor data is copied into a ClsInfoBus, and that same instance is
                // shared by every document object used below.
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                doc.BusSalvataggio = busSalvataggio;
                string strMsgErr = "";
                // A mapping check failure skips all archiving and ends in the "Mappatuira non
                // corretta" message.
                if (doc.ControllaMappatura(doc.BusSalvataggio, false, out strMsgErr))
                {
                    doc.BusSalvataggio = busSalvataggio;
                    // The result maps each category code to the document ids already archived for
                    // these keys; its Count is the number of categories that matched.
                    Dictionary<int, List<int>> RisultatoRicercaOggettoInArchiviazioneAutomatica = doc.BusSalvataggio.GetRicercaDocumenti(false);
                    // A new document is created when nothing matches or when overwriting is off:
                    // with bsovrascrivi false, an existing match still leads to a new record.
                    // Example: one match and bsovrascrivi true goes to the update branch; one
                    // match and false comes here.
                    if (RisultatoRicercaOggettoInArchiviazioneAutomatica.Count == 0 || !bsovrascrivi)
                    {
                        Dictionary<int, string> listaCategorieArchAutomatica = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto);
                        List<int> listaCategorieAutomatiche = new List<int>();
                        if (listaCategorieArchAutomatica != null)
                        {
                            foreach (KeyValuePair<int, string> item in listaCategorieArchAutomatica)
                            {
                                listaCategorieAutomatiche.Add(item.Key);
                            }
                        }

                        // The invoice's category must be one of the categories mapped for
                        // automatic archiving of this object; otherwise nothing is saved.
                        if (!listaCategorieAutomatiche.Contains(cat.Codice.Value))
                        {
                            strMsgErrore = "Attenzione la categoria " + cat.Descrizione + "  associata alla fattura elettronica " + pathFileDaArchiviare + " non risulta mappata";
                            return false;
                        }

                        if (listaCategorieAutomatiche.Count > 0)
                        {
                            string nomefile = "";
                            if (File.Exists(pathFileDaArchiviare))
                            {
                                nomefile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                            }
                            // Id 0 is passed here, whereas the update branch loads the existing id
                            // it found.
                            ClsDocumento document = ClsDocumento.GetDocumentoById(cat.Codice.Value, 0);

                            document.BusSalvataggio = busSalvataggio;
                            // These flags are set on the shared busSalvataggio instance, so they
                            // also hold for doc.BusSalvataggio.
                            document.BusSalvataggio.FromXml = true;
                            document.BusSalvataggio.Provenienza = enumTipoProvenienza.Soap;
                            document.LoadStreamFromfile(pathFileDaArchiviare);
                            document.PathCompletoFile = pathFileDaArchiviare;
                            document.CreaThumb = ClsParametri.getControlloAbilitaCreazioneAnteprime();
                            string percorsoFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                            document.SetNomeFile(percorsoFile);
                            // The original file is kept unless the caller asked to delete archived
                            // files.
                            document.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                            string strErr = string.Empty;
                            if (!document.AggiornaAtributiDaMappatura(out strErr))
                                return false;

                            if (!document.SalvaDocumento())
                                return false;


                            int id = 0;
                            // The consolle batch code is "FIR" for a signed document and "ARC"
                            // otherwise.
                            string sBatch = "ARC";
                            if (document.IsFirmato)
                                sBatch = "FIR";
                            string strErrore = "";
                            // The consolle update runs after the document is saved, so a failure
                            // here returns false with the document already stored.
                            if (!ClsFE_Consolle.AggiornaConsolle(ClsFramework.CodiceDitta, CodiceDittaImpInf, tipoDocumento, document, true, sBatch, ref id, ref strErrore))
                            {
                                strMsgErrore = "Elaborazione terminata in errore, " + strErrore;
                                return false;
                            }

                            #region informazioni file archiviato correttamente
                            // A new list replaces the caller's list and holds one infoFile with
                            // the saved category, id, signed flag and relative path.
                            listaInfoFileArchiviati = new List<object>();
                            infoFile info = new infoFile();
                            info.bFirmato = document.IsFirmato;
                            info.codCategoria = (int)document.IdCategoria;
                            info.chiaveRecord = (int)document.IdDocumento;
                            info.nomeFile_Relativo = document.PathRelativoFile;
                            listaInfoFileArchiviati.Add(info);
                            #endregion
                            return true;
                        }
                        else
                        {
                            strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Categoria associata non trovata.";
                            return false;
                        }

                    }
                    else if (RisultatoRicercaOggettoInArchiviazioneAutomatica.Count > 1 & bsovrascrivi == true)
                    {
                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Tale oggetto possedeva " + RisultatoRicercaOggettoInArchiviazioneAutomatica.Count + " record archiviati in modalità automatica mentre ora si sta cercando di archiviare automaticamente 1 record";
                        return false;
                    }
                    else if (RisultatoRicercaOggettoInArchiviazioneAutomatica.Count == 1 & bsovrascrivi == true)
                    {
                        // Exactly one category matched, and it must hold exactly one id: {7: [15]}
                        // updates document 15 of category 7, while {7: [15, 16]} is refused.
                        foreach (KeyValuePair<int, List<int>> item in RisultatoRicercaOggettoInArchiviazioneAutomatica)
                        {
                            int codCategoria = item.Key;
                            List<int> resultList = item.Value;
                            if (resultList.Count != 1)
                            {
                                strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Tale oggetto possedeva " + RisultatoRicercaOggettoInArchiviazioneAutomatica.Count + " record archiviati in modalità automatica mentre ora si sta cercando di archiviare automaticamente 1 record";
                                return false;
                            }
                            foreach (int id in resultList)
                            {
                                ClsDocumento document = ClsDocumento.GetDocumentoById(codCategoria, id, false, false);
                                // An existing document that is signed, or that belongs to any lot,
                                // is never overwritten.
                                if (document.IsFirmato)
                                {
                                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Il file archiviato in modo automatico risulta firmato digitalmente";
                                    return false;
                                }
                                else
                                {
                                    int idLotto = 0;
                                    if (document.IsInLotto(out idLotto))
                                    {
                                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Il file già archiviato in modo automatico risulta essere associato a lotti aperti, chiusi o firmati";
                                        return false;
                                    }

                                    // The loaded document gets the new keys, the new file content,
                                    // name and paths before its attributes are remapped.
                                    document.BusSalvataggio = busSalvataggio;
                                    document.BusSalvataggio.FromXml = true;
                                    document.BusSalvataggio.Provenienza = enumTipoProvenienza.Soap;
                                    document.LoadStreamFromfile(pathFileDaArchiviare);
                                    string percorsoFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                                    document.SetNomeFile(percorsoFile);
                                    document.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                                    document.PathCompletoFile = pathFileDaArchiviare;
                                    document.PathCompletoFileDowload = pathFileDaArchiviare;
                                    document.CreaThumb = ClsParametri.getControlloAbilitaCreazioneAnteprime();
                                    // Signed XML files already recorded for this document are
                                    // loaded and attached when there are any, so
                                    // SalvaDocumentoByFE saves the document together with them.
                                    ClsFE_FileFirmati files = new ClsFE_FileFirmati(document.IdCategoria, document.IdDocumento);
                                    files.BF_FillColl_From(DB.FE_FileFirmati.GetListaByIdCatIdDoc);
                                    if (files.Count > 0)
                                    {
                                        document.ListaXmlFirmati = files;
                                    }
                                    if (!document.AggiornaAtributiDaMappatura(out strMsgErr))
                                    {
                                        strMsgErrore = "Aggiornamento non effettuato, errore nella mappatura degli attributi." + strMsgErr;
                                        return false;
                                    }
                                    if (!document.SalvaDocumentoByFE())
                                    {
                                        strMsgErrore = "Aggiornamento non effettuato, errore nel salvataggio dei dati." + strMsgErr;
                                        return false;
                                    }

                                    #region informazioni file archiviato correttamente
                                    listaInfoFileArchiviati = new List<object>();
                                    infoFile info = new infoFile();
                                    info.bFirmato = document.IsFirmato;
                                    info.codCategoria = (int)document.IdCategoria;
                                    info.chiaveRecord = (int)document.IdDocumento;
                                    info.nomeFile_Relativo = document.PathRelativoFile;
                                    listaInfoFileArchiviati.Add(info);
                                    #endregion
                                    return true;
                                }
                            }
                        }

                    }
                }
                else
                {
                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + Environment.NewLine + "Mappatuira non corretta.";
                    return false;
                }

                return false;
            }
            catch (Exception ex)
            {

                // The exception text is appended to any message already set rather than replacing
                // it.
                strMsgErrore += " Error:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Archives one file described by an XML descriptor as a new document in the first mapped
        /// automatic-archiving category, with no mapping check and no search for an existing
        /// document. Save errors from the shared message list are added to strMsgErrore.
        /// </summary>
        public static bool ArchiviazioneAutomaticaTramiteXml(
            string pathXml,
            bool bCancellaFileDaArchiviare,
            ref List<Object> listaInfoFileArchiviati,
            ref string strMsgErrore
            )
        {
            try
            {
                if (listaInfoFileArchiviati == null)
                {
                    strMsgErrore = "Il parametro listaInfoFileArchiviati non è stato inizializzato";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathXml))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }

                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                string pathFileDaArchiviare = "";
                string errore = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref errore))
                {
                    strMsgErrore = errore;
                    return false;
                }

                // An unusable Path falls back to a PDF next to the descriptor with the same base
                // name, e.g. C:\in\A1.xml gives C:\in\A1.pdf; split pieces rely on this, since
                // their Files element is removed.
                if (!string.IsNullOrEmpty(pathFileDaArchiviare))
                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                        pathFileDaArchiviare = "";

                if (string.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    string percorsoCartella = ClsGestoreFiles.GetPathFromFile(pathXml, false);
                    string nomefile = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(pathXml);
                    pathFileDaArchiviare = Path.Combine(percorsoCartella, nomefile + ".pdf");
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                {
                    strMsgErrore = "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }

                DB.XMLGest_LinkOggettiCategorie_Testa linkOggettiCategorie = DB.XMLGest_LinkOggettiCategorie_Testa.GetBy_CodOggetto_CodTipoDocumento_ArchiviazioneAutomatica(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto);
                if (linkOggettiCategorie == null)
                {
                    strMsgErrore = "Per la combinazione oggetto - tipologa oggetto (" + busSalvataggioSDK.CodiceOggetto + " - " + busSalvataggioSDK.TipoOggetto + ") in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica";
                    return false;
                }
                // The message mode is saved and switched to Message, and the error list cleared,
                // so errors raised while saving are collected and can be read back below; the
                // saved mode is put back before returning after the save.
                ClsStrutture.enumMessaggeType enumTipoMessaggioScrittoTmp = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Message;
                ClsDocumento document = new ClsDocumento();
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                document.BusSalvataggio = busSalvataggio;

                Dictionary<int, string> listaCategorieArchAutomatica = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto);
                List<int> listaCategorieAutomatiche = new List<int>();
                if (listaCategorieArchAutomatica != null)
                {
                    foreach (var item in listaCategorieArchAutomatica)
                    {
                        listaCategorieAutomatiche.Add(item.Key);
                    }
                }

                if (listaCategorieAutomatiche.Count > 0)
                {

                    // The first key enumerated from the category dictionary decides where the new
                    // document goes.
                    ClsDocumento documentTmp = ClsDocumento.GetDocumentoById(listaCategorieAutomatiche[0], 0);
                    documentTmp.BusSalvataggio = busSalvataggio;
                    documentTmp.BusSalvataggio.FromXml = true;
                    documentTmp.BusSalvataggio.Provenienza = enumTipoProvenienza.Soap;
                    documentTmp.LoadStreamFromfile(pathFileDaArchiviare);
                    documentTmp.PathCompletoFile = pathFileDaArchiviare;
                    string percorsoFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                    documentTmp.SetNomeFile(percorsoFile);
                    documentTmp.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                    string strErr = string.Empty;
                    if (!documentTmp.AggiornaAtributiDaMappatura(out strErr))
                        return false;

                    // SalvaDocumento runs with no bus object attached, unlike the other overloads,
                    // which keep it during the save.
                    documentTmp.BusSalvataggio = null;
                    if (!documentTmp.SalvaDocumento())
                    {
                        // The collected error list is turned into text and appended to the
                        // message.
                        string descrizioneErrore = GestoreMessaggi.Extension.GetDescrizioneErrore(ClsGestioneMessaggi.GetListaMessaggiErrore());
                        strMsgErrore += System.Environment.NewLine + descrizioneErrore;
                        ClsGestioneMessaggi.TipoMessaggio = enumTipoMessaggioScrittoTmp;
                        return false;
                    }
                    #region informazioni file archiviato correttamente
                    listaInfoFileArchiviati = new List<object>();
                    infoFile info = new infoFile();
                    info.bFirmato = documentTmp.IsFirmato;
                    info.codCategoria = (int)documentTmp.IdCategoria;
                    info.chiaveRecord = (int)documentTmp.IdDocumento;
                    info.nomeFile_Relativo = documentTmp.PathRelativoFile;
                    listaInfoFileArchiviati.Add(info);
                    #endregion
                    ClsGestioneMessaggi.TipoMessaggio = enumTipoMessaggioScrittoTmp;
                    return true;
                }
                else
                {
                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Categoria associata non trovata.";
                    return false;
                }

            }
            catch (Exception ex)
            {

                strMsgErrore += " Error:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Archives one file described by an XML descriptor, like the invoice routine but without
        /// version or type handling: no existing match creates a new document in the first mapped
        /// category, exactly one match updates that document, and matches in more than one category
        /// are refused.
        /// </summary>
        public static bool ArchiviazioneAutomaticaTramiteXml(string pathXml,
                                                             bool bCancellaFileDaArchiviare,
                                                             bool bVisMsgFileArchiviato,
                                                             bool bVisMsgFileNonArchiviato,
                                                             ref List<Object> listaInfoFileArchiviati,
                                                             ref string strMsgErrore)
        {
            try
            {
                if (listaInfoFileArchiviati == null)
                {
                    strMsgErrore = "Il parametro listaInfoFileArchiviati non è stato inizializzato";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathXml))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }

                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                string pathFileDaArchiviare = "";
                string errore = "";
                if (!GetDatiFromXml(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, ref errore))
                {
                    strMsgErrore = errore;
                    return false;
                }

                if (!string.IsNullOrEmpty(pathFileDaArchiviare))
                    if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                        pathFileDaArchiviare = "";

                if (string.IsNullOrEmpty(pathFileDaArchiviare))
                {
                    string percorsoCartella = ClsGestoreFiles.GetPathFromFile(pathXml, false);
                    string nomefile = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(pathXml);
                    pathFileDaArchiviare = Path.Combine(percorsoCartella, nomefile + ".pdf");
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare))
                {
                    strMsgErrore = "Il file " + pathFileDaArchiviare + " non è esistente o raggiungibile";
                    return false;
                }

                DB.XMLGest_LinkOggettiCategorie_Testa linkOggettiCategorie = DB.XMLGest_LinkOggettiCategorie_Testa.GetBy_CodOggetto_CodTipoDocumento_ArchiviazioneAutomatica(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto);
                if (linkOggettiCategorie == null)
                {
                    strMsgErrore = "Per la combinazione oggetto - tipologa oggetto (" + busSalvataggioSDK.CodiceOggetto + " - " + busSalvataggioSDK.TipoOggetto + ") in esame non è stata impostata nessuna categoria per eseguire l'archiviazione automatica";
                    return false;
                }

                ClsDocumento document = new ClsDocumento();
                ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                document.BusSalvataggio = busSalvataggio;
                string strMsgErr = "";
                if (document.ControllaMappatura(document.BusSalvataggio, false, out strMsgErr))
                {
                    document.BusSalvataggio = busSalvataggio;
                    Dictionary<int, List<int>> RisultatoRicercaOggettoInArchiviazioneAutomatica = document.BusSalvataggio.GetRicercaDocumenti(false);
                    // With no overwrite flag, an existing match always leads to the update
                    // branches below instead of a new document.
                    if (RisultatoRicercaOggettoInArchiviazioneAutomatica.Count == 0)
                    {
                        Dictionary<int, string> listaCategorieArchAutomatica = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto);
                        List<int> listaCategorieAutomatiche = new List<int>();
                        if (listaCategorieArchAutomatica != null)
                        {
                            foreach (var item in listaCategorieArchAutomatica)
                            {
                                listaCategorieAutomatiche.Add(item.Key);
                            }
                        }

                        if (listaCategorieAutomatiche.Count > 0)
                        {
                            // The first key enumerated from the category dictionary decides where
                            // the new document goes.
                            ClsDocumento documentTmp = ClsDocumento.GetDocumentoById(listaCategorieAutomatiche[0], 0);
                            documentTmp.BusSalvataggio = busSalvataggio;
                            documentTmp.BusSalvataggio.FromXml = true;
                            documentTmp.BusSalvataggio.Provenienza = enumTipoProvenienza.Soap;
                            documentTmp.LoadStreamFromfile(pathFileDaArchiviare);
                            documentTmp.PathCompletoFile = pathFileDaArchiviare;
                            string percorsoFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                            documentTmp.SetNomeFile(percorsoFile);
                            documentTmp.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                            string strErr = string.Empty;
                            if (!documentTmp.AggiornaAtributiDaMappatura(out strErr))
                                return false;

                            if (!documentTmp.SalvaDocumento())
                                return false;
                            #region informazioni file archiviato correttamente
                            listaInfoFileArchiviati = new List<object>();
                            infoFile info = new infoFile();
                            info.bFirmato = documentTmp.IsFirmato;
                            info.codCategoria = (int)documentTmp.IdCategoria;
                            info.chiaveRecord = (int)documentTmp.IdDocumento;
                            info.nomeFile_Relativo = documentTmp.PathRelativoFile;
                            listaInfoFileArchiviati.Add(info);
                            #endregion
                            return true;
                        }
                        else
                        {
                            strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Categoria associata non trovata.";
                            return false;
                        }

                    }
                    else if (RisultatoRicercaOggettoInArchiviazioneAutomatica.Count > 1)
                    {
                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Tale oggetto possedeva " + RisultatoRicercaOggettoInArchiviazioneAutomatica.Count + " record archiviati in modalità automatica mentre ora si sta cercando di archiviare automaticamente 1 record";
                        return false;
                    }
                    else if (RisultatoRicercaOggettoInArchiviazioneAutomatica.Count == 1)
                    {
                        foreach (KeyValuePair<int, List<int>> item in RisultatoRicercaOggettoInArchiviazioneAutomatica)
                        {
                            int codCategoria = item.Key;
                            List<int> resultList = item.Value;
                            // Even with a single matching category, that category must hold
                            // exactly one id, e.g. {7: [15]} updates document 15, {7: [15, 16]} is
                            // refused.
                            if (resultList.Count != 1)
                            {
                                strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Tale oggetto possedeva " + RisultatoRicercaOggettoInArchiviazioneAutomatica.Count + " record archiviati in modalità automatica mentre ora si sta cercando di archiviare automaticamente 1 record";
                                return false;
                            }
                            foreach (int id in resultList)
                            {
                                ClsDocumento documentTmp = ClsDocumento.GetDocumentoById(codCategoria, id, false, false);
                                // A signed document, or one in any lot, is never overwritten.
                                if (documentTmp.IsFirmato)
                                {
                                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Il file archiviato in modo automatico risulta firmato digitalmente";
                                    return false;
                                }
                                else
                                {
                                    int idLotto = 0;
                                    if (documentTmp.IsInLotto(out idLotto))
                                    {
                                        strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Il file già archiviato in modo automatico risulta essere associato a lotti aperti, chiusi o firmati";
                                        return false;
                                    }

                                    documentTmp.BusSalvataggio = busSalvataggio;
                                    documentTmp.BusSalvataggio.FromXml = true;
                                    documentTmp.BusSalvataggio.Provenienza = enumTipoProvenienza.Soap;
                                    documentTmp.LoadStreamFromfile(pathFileDaArchiviare);
                                    string percorsoFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                                    documentTmp.SetNomeFile(percorsoFile);
                                    documentTmp.MantieniFileOriginale = !bCancellaFileDaArchiviare;
                                    documentTmp.PathCompletoFile = pathFileDaArchiviare;
                                    if (!documentTmp.AggiornaAtributiDaMappatura(out strMsgErr))
                                    {
                                        strMsgErrore = "Aggiornamento non effettuato, errore nella mappatura degli attributi." + strMsgErr;
                                        return false;
                                    }
                                    if (!documentTmp.SalvaDocumento())
                                    {
                                        strMsgErrore = "Aggiornamento non effettuato, errore nel salvataggio dei dati." + strMsgErr;
                                        return false;
                                    }

                                    #region informazioni file archiviato correttamente
                                    listaInfoFileArchiviati = new List<object>();
                                    infoFile info = new infoFile();
                                    info.bFirmato = documentTmp.IsFirmato;
                                    info.codCategoria = (int)documentTmp.IdCategoria;
                                    info.chiaveRecord = (int)documentTmp.IdDocumento;
                                    info.nomeFile_Relativo = documentTmp.PathRelativoFile;
                                    listaInfoFileArchiviati.Add(info);
                                    #endregion
                                    return true;
                                }
                            }
                        }

                    }
                }
                else
                {
                    strMsgErrore = "Impossibile effettuare l'archiviazione automatica per l'oggetto in esame." + System.Environment.NewLine + "Mappatuira non corretta.";
                    return false;
                }

                return false;
            }
            catch (Exception ex)
            {

                strMsgErrore += " Error:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Archives every XML descriptor in a folder through the six-parameter
        /// ArchiviazioneAutomaticaTramiteXml and logs one line per file; per-file failures only
        /// reach the log, and the run returns false only for folder, listing, log or unexpected
        /// errors.
        /// </summary>
        public static bool ArchiviazioneAutomaticaMassiva(string pathCartella, bool bCancellaFileDaArchiviare, string nomeFileAssolutoLog, out string strMsgErrore, ref List<Object> FileArchiviatiCorrettamente)
        {
            try
            {
                strMsgErrore = "";
                if (!ClsGestoreFiles.EsistenzaCartella(pathCartella, false))
                {
                    strMsgErrore = "La cartella  " + pathCartella + " non è esistente o raggiungibile";
                    return false;
                }
                List<string> listaxml = ClsGestoreFiles.GetFilesFromPath(pathCartella, ".xml", true);
                if (listaxml == null)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella + " o non raggiungibile";
                    return false;
                }
                if (listaxml.Count == 0)
                {
                    strMsgErrore = "Nessun file xml trovato nella cartella   " + pathCartella;
                    return false;
                }

                ClsGestoreFiles.LogFilePath = nomeFileAssolutoLog;
                if (!ClsGestoreFiles.CustomLog(" " + System.Environment.NewLine, true))
                {
                    strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }
                string strmsg = "";
                // The caller's list is replaced, so only files archived in this run are returned.
                FileArchiviatiCorrettamente = new List<object>();
                foreach (string strFile in listaxml)
                {
                    List<Object> lista = new List<object>();
                    strmsg = "";
                    string strLog = "- File: " + strFile;
                    // The two false arguments are the display flags of the single-file routine.
                    if (ArchiviazioneAutomaticaTramiteXml(strFile, bCancellaFileDaArchiviare, false, false, ref lista, ref strmsg))
                    {
                        strLog += " correttamente archiviato ";
                        foreach (Object infofile in lista)
                        {
                            FileArchiviatiCorrettamente.Add(infofile);
                        }
                    }
                    else
                        strLog = strLog + " non correttamente archiviato. Err: " + strmsg;

                    // A log write failure ends the run with false and clears the shared log path,
                    // with earlier files already processed.
                    if (!ClsGestoreFiles.CustomLog(strLog + System.Environment.NewLine, false))
                    {
                        strMsgErrore = "Non è stastao possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                        ClsGestoreFiles.LogFilePath = "";
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {

                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Checks that the multi-document XML, the PDF and the work folder exist, then writes the
        /// numbered PDF and XML pieces into the work folder; exceptions from the worker are turned
        /// into the message here.
        /// </summary>
        public static Boolean PreparaziooneArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(string pathXml, string pathPdf, string pathCartellaDiLavoro, out string strMsgErrore)
        {
            try
            {
                strMsgErrore = "";
                if (!ClsGestoreFiles.EsistenzaFile(pathXml, false))
                {
                    strMsgErrore = "Il file " + pathXml + " non è esistente o raggiungibile";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathPdf, false))
                {
                    strMsgErrore = "Il file " + pathPdf + " non è esistente o raggiungibile";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaCartella(pathCartellaDiLavoro, false))
                {
                    strMsgErrore = "La cartella  " + pathCartellaDiLavoro + " non è esistente o raggiungibile";
                    return false;
                }

                return CreaFileDiLavoro_ArchMassivaTramiteSpezzamentoPdf(pathXml, pathPdf, pathCartellaDiLavoro, ref strMsgErrore);
            }
            catch (Exception ex)
            {

                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Writes, for each Documento under ListaDocumenti, a PDF cut from the source by its page
        /// range and an XML holding that Documento, both named after the source XML plus a
        /// six-digit counter. It has no catch of its own, so exceptions reach the caller's handler,
        /// and pieces written before a failure stay in the folder.
        /// </summary>
        private static bool CreaFileDiLavoro_ArchMassivaTramiteSpezzamentoPdf(string pathXml, string pathPdf, string pathCartellaDiLavoro, ref string strMsgErrore)
        {
            // The base name comes from the XML, not the PDF, so every piece is named after the
            // descriptor.
            string nomeFileBase = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(pathXml);

            XDocument xml = XDocument.Load(pathXml);
            if (!xml.Descendants(TAG_LISTA_DOCUMENTI).Any())
            {
                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " il file non possiede il tag ListaDocumenti. File xml di formato non valido.";
                return false;
            }
            if (!xml.Descendants(TAG_DOCUMENTO).Any())
            {
                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag Documento mancante";
                return false;
            }

            // Only Documento elements that are direct children of ListaDocumenti are split.
            List<XElement> listadocumenti = xml.Descendants(TAG_LISTA_DOCUMENTI).Elements(TAG_DOCUMENTO).ToList();
            int n = 1;
            foreach (XElement documento in listadocumenti)
            {
                // Files is removed from each piece, so archiving a piece later finds no Path and
                // falls back to the PDF of the same base name in the same folder.
                if (documento.Descendants(TAG_FILES).Any())
                {
                    documento.Descendants(TAG_FILES).Remove();
                }
                // Presence is checked among all descendants, but the value is read from a direct
                // child.
                if (!documento.Descendants(TAG_DA_PAGINA).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml " + pathXml + " tag DaPagina mancante";
                    return false;
                }
                string strdapagina = documento.Element(TAG_DA_PAGINA).Value.ToString();
                int dapagina = 0;
                if (!int.TryParse(strdapagina, out dapagina))
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  DaPagina non numerico";
                    return false;
                }

                // Both bounds must parse as whole numbers and are passed as the page range to
                // CreaPdf.
                string strapagina = documento.Element(TAG_A_PAGINA).Value.ToString();
                int apagina = 0;
                if (!int.TryParse(strapagina, out apagina))
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  APagina non numerico";
                    return false;
                }

                // The counter starts at 1 and grows per Documento, e.g. base "lot" gives
                // lot_000001.pdf and lot_000001.xml, then lot_000002.
                string strnumero = FormattaNumerazioneDocumento(n);

                string strpathpdfDest = Path.Combine(pathCartellaDiLavoro, nomeFileBase + "_" + strnumero + ".pdf");
                if (!new ClsGestorePdf().CreaPdf(pathPdf, dapagina, apagina, true, strpathpdfDest, false, ref strMsgErrore))
                    return false;

                strpathpdfDest = Path.Combine(pathCartellaDiLavoro, nomeFileBase + "_" + strnumero + ".xml");
                // Saving the element alone makes Documento the root of the piece, so
                // GetDatiFromXml can later read DocKey and Attributi as direct children of the
                // root.
                documento.Save(strpathpdfDest);
                n = n + 1;
            }
            return true;
        }

        /// <summary>
        /// Pads to six digits: 1 gives "000001", 42 gives "000042"; values of a million or more
        /// keep all their digits, e.g. 1000000.
        /// </summary>
        private static string FormattaNumerazioneDocumento(int i)
        {
            string numerostring = "000000";
            return i.ToString(numerostring);
        }

        #endregion

        #region Archiviazione file pdf massiva tramite xml
        /// <summary>
        /// Reads a lot-list XML and, for each lot, finds an existing lot by descriptive code or
        /// creates one, reopens it if its state is "C", adds the documents found by its filters and
        /// closes it again. Failures of one lot are logged and the loop continues; only a log write
        /// failure, a document search error or an exception stop the run.
        /// </summary>
        public static Boolean AggiungiFileALottiTramiteXml(string pathXml, string nomeFileAssolutoLog, out string strMsgErrore)
        {
            strMsgErrore = "";
            try
            {
                // Logging starts before the file check so even a missing file leaves a trace in
                // the log.
                ClsGestoreFiles.LogFilePath = nomeFileAssolutoLog;
                if (!ClsGestoreFiles.CustomLog("ASSOCIAZIONE BATCH DOCUMENTI A LOTTI  " + System.Environment.NewLine, true))
                {
                    strMsgErrore = "Non è stasto possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                    ClsGestoreFiles.LogFilePath = "";
                    return false;
                }

                if (!ClsGestoreFiles.EsistenzaFile(pathXml, false))
                {
                    strMsgErrore = "Il file per aggiunta documenti a lotti: " + pathXml + " non è esistente o raggiungibile";
                    ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                    return false;
                }

                ClsBusSalvataggio busSalvataggioSDK = new ClsBusSalvataggio();
                string pathFileDaArchiviare = "";
                string errore = "";
                List<infoLotto> listaInfo = new List<infoLotto>();
                if (!GetDatiFromXml_lotti(pathXml, ref busSalvataggioSDK, ref pathFileDaArchiviare, out listaInfo, ref errore))
                {
                    strMsgErrore = errore;
                    ClsGestoreFiles.CustomLog(errore + System.Environment.NewLine, false);
                    return false;
                }
                // A successful read that yields no lot is still a failure.
                if (listaInfo.Count == 0)
                {
                    strMsgErrore = "Non è stato possibile ottenere la struttura dati dei lotti da file xml";
                    ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                    return false;
                }

                // When the RiportaErroriLotti_XML parameter reads "S" after upper-casing, success
                // messages are logged as well; errors are logged either way.
                string strValore = "";
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.RiportaErroriLotti_XML, ClsFramework.CodiceDitta, ClsFramework.Login, out strValore);

                Boolean bRiportaErroriInLog = false;
                if (!string.IsNullOrEmpty(strValore))
                {
                    if (strValore.ToString().ToUpper() == "S")
                        bRiportaErroriInLog = true;
                }

                foreach (infoLotto infolotto in listaInfo)
                {
                    // A foreach iteration variable cannot be passed by ref, so a separate local is
                    // used for CreaLotto.
                    infoLotto infolottopar = infolotto;
                    if (!ClsGestoreFiles.CustomLog("LOTTO:I  " + infolotto.Lotto.CodDescrittivo + System.Environment.NewLine, false))
                    {
                        strMsgErrore = "Non è stasto possibile scrivere il file di log. File:  " + nomeFileAssolutoLog;
                        ClsGestoreFiles.LogFilePath = "";
                        return false;
                    }

                    ClsASLottiTestata esistente = null;
                    // ValidaDati fails only for a blank descriptive code or an exception; a found
                    // lot comes back in esistente, otherwise it stays null.
                    if (ValidaDati(infolotto, out esistente, out strMsgErrore))
                    {
                        if (esistente == null)
                        {
                            if (CreaLotto(ref infolottopar, out strMsgErrore))
                            {
                                strMsgErrore = "Lotto creato. " + strMsgErrore + System.Environment.NewLine;
                                // After a successful insert the lot just created is used for
                                // adding documents.
                                esistente = infolottopar.Lotto;
                                if (bRiportaErroriInLog)
                                    ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);

                            }
                            else
                            {
                                esistente = null;
                                strMsgErrore = "Non è stasto possibile creare il lotto. Err " + strMsgErrore + System.Environment.NewLine;
                                ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                            }
                        }
                        else
                        {
                            // Only a lot in state "C" is reopened; a lot in any other state is
                            // used as it is, and a failed reopen skips the lot.
                            if (esistente.Stato == "C")
                            {
                                if (!esistente.ApriLotto(out strMsgErrore))
                                {
                                    strMsgErrore = "Non è stasto possibile riaprire il  il lotto chiuso. " + strMsgErrore + System.Environment.NewLine;
                                    ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                                    esistente = null;
                                }
                                else
                                {
                                    strMsgErrore = "Lotto riaperto. " + System.Environment.NewLine;
                                    if (bRiportaErroriInLog)
                                        ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                                }
                            }
                        }

                        if (esistente != null)
                        {
                            string strlog = "";
                            Boolean bErroriLog = false;
                            // A document search error ends the whole run with false and clears the
                            // log path, even though earlier lots are already done.
                            List<Documento> documenti = GetDocumentiFromFiltroXml(infolotto, out strlog, out bErroriLog);
                            if (strlog != string.Empty)
                            {
                                if (bErroriLog)
                                {
                                    strMsgErrore = "Errore nell'estrazione dei documenti:  " + strlog;
                                }
                                else
                                    strMsgErrore = strlog;

                                ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                            }

                            if (bErroriLog)
                            {
                                ClsGestoreFiles.LogFilePath = "";
                                return false;
                            }

                            // Documents the current user may not see are skipped; strMsgErrore
                            // keeps growing across documents, so each log write also carries the
                            // earlier lines of this lot.
                            foreach (Documento documentoItem in documenti)
                            {
                                ClsDocumento doc = ClsDocumento.GetDocumentoById(documentoItem.idCategoria, documentoItem.idDocumento);
                                if (doc != null)
                                {
                                    if (doc.PermessoDoc == ClsStrutture.enumPermessi.Nega)
                                    {
                                        strMsgErrore = strMsgErrore + System.Environment.NewLine + "Documento - id:" + doc.IdDocumento + " non visibile all'utente " + System.Environment.NewLine;
                                        ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                                        continue;
                                    }
                                    Boolean berrore = false;
                                    string strMsgErrore_b = "";
                                    strMsgErrore = strMsgErrore + System.Environment.NewLine + "Documento -  id:" + doc.IdDocumento + System.Environment.NewLine;
                                    // InsertIntoLotto is called on the document alone, with no lot
                                    // passed in.
                                    if (!doc.InsertIntoLotto(out strMsgErrore_b))
                                    {
                                        strMsgErrore = strMsgErrore + strMsgErrore_b + System.Environment.NewLine;
                                        berrore = true;
                                    }
                                    else
                                        strMsgErrore = strMsgErrore + "Inserimento in lotto effettuato.";

                                    if (bRiportaErroriInLog || berrore)
                                        ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                                }
                            }

                            // The lot is read again by its code before closing, so ChiudiLotto
                            // works on the stored state after the inserts; a close failure is only
                            // logged.
                            esistente = ClsASLottiTestata.GetByPk(esistente.Codice);
                            List<Documento> doclog = new List<Documento>();
                            string errorelocale = "";
                            if (!esistente.ChiudiLotto(out doclog, ref errorelocale, out strMsgErrore))
                            {
                                ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                            }
                        }
                    }
                    else
                    {
                        strMsgErrore = "Non è stasto possibile validare il lotto. " + strMsgErrore + System.Environment.NewLine;
                        ClsGestoreFiles.CustomLog(strMsgErrore + System.Environment.NewLine, false);
                    }
                }
                // The shared log path is cleared once all lots are processed.
                ClsGestoreFiles.LogFilePath = "";
                return true;
            }
            catch (Exception ex)
            {

                strMsgErrore = "Errore nell'elaborazione. err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds, for each category of the lot, a filter list made of the current ditta, "Ultima
        /// Revisione" = "S" when the category has that field, and every XML filter mapped to a
        /// category field, then collects the matching ids. The result is the union over categories;
        /// any invalid category, operator, mapping, or a category with no match returns null with
        /// bErrori set.
        /// </summary>
        private static List<Documento> GetDocumentiFromFiltroXml(infoLotto _lotto, out string log, out Boolean bErrori)
        {
            log = "";
            bErrori = false;
            try
            {

                List<Documento> docList = new List<Documento>();

                // A lot read without a DocDaAggiungere element has no category list here; the loop
                // then fails and the catch reports it as an error.
                foreach (infoCategoria infocategoria in _lotto.ListainfoCategoria)
                {
                    List<ClsFiltroGenerico> fl = new List<ClsFiltroGenerico>();
                    
                    ClsCategoria classeCat = new ClsCategoria(null);

                    if (!classeCat.ValorizzaClasseCategoriaByCodice(infocategoria.codCategoria))
                    {
                        log += " Categoria con codice " + infocategoria.codCategoria + " inesistente";
                        bErrori = true;
                        return null;
                    }

                    ClsFiltroGenerico f = new ClsFiltroGenerico();

                    // Every category is expected to have a CodiceDitta column, whose filter ties
                    // the search to the current ditta; a category without one throws and the catch
                    // returns null.
                    CorpoCategoria corpoctg = classeCat.GetCorpoByNomeColonna("CodiceDitta");


                    f.NomeFiltro = corpoctg.Nome;
                    f.Tipo = Tipo.GetTipoGenericByLettera(corpoctg.Tipo);
                    f.Operatore = "=";
                    f.Valore = ClsFramework.CodiceDitta;

                    fl.Add(f);

                    ClsFiltroGenerico f2 = new ClsFiltroGenerico();

                    // The revision filter is added only when the category has a field named
                    // exactly "Ultima Revisione".
                    CorpoCategoria corpoctg2 = (((List<CorpoCategoria>)classeCat.CorpoCAT).Find(c => c.Nome == "Ultima Revisione"));
                    if (corpoctg2 != null)
                    {
                        f2.NomeFiltro = corpoctg2.Nome;
                        f2.Tipo = Tipo.GetTipoGenericByLettera(corpoctg2.Tipo);
                        f2.Operatore = "=";
                        f2.Valore = "S";

                        fl.Add(f2);
                    }

                    foreach (infoFiltro filtroXml in infocategoria.ListainfoFiltri)
                    {
                        // Each operator is checked before use; one bad operator rejects the whole
                        // lot.
                        if (!ClsFiltroGenerico.checkopertoreFiltro(filtroXml.operatyoreFiltro))
                        {
                            log += " operatore filtro :" + filtroXml.operatyoreFiltro + " non valido.";
                            bErrori = true;
                            return null;
                        }


                        // The XML tag name of the filter is looked up in the mapping table to find
                        // the category field number, which is then matched against NumCampo.
                        ClsXMLGestMappaturaTagFiltriCampiCategorie campoCategoria = ClsXMLGestMappaturaTagFiltriCampiCategorie.GetCorpo(infocategoria.codCategoria, filtroXml.campoFiltro);
                        if (campoCategoria != null)
                        {
                            ClsFiltroGenerico ff = new ClsFiltroGenerico();
                            CorpoCategoria corpofiltro = ((List<CorpoCategoria>)classeCat.CorpoCAT).Find(x => x.NumCampo == campoCategoria.CodCampoCategoria);
                            if (corpofiltro != null)
                            {
                                ff.NomeFiltro = corpofiltro.Nome;
                                ff.Tipo = Tipo.GetTipoGenericByLettera(corpofiltro.Tipo);
                                ff.Operatore = filtroXml.operatyoreFiltro;

                                // For between, the value is lower-cased and split on single
                                // spaces: "10 20" gives 10 and 20, "Abc Def" gives abc and def,
                                // and "10  20" gives 10 and an empty second bound, since the empty
                                // middle entry is kept; a value without a space is rejected.
                                if (ff.Operatore.Trim().ToLower() != "between")
                                {
                                    ff.Valore = filtroXml.valoreFiltro;
                                }
                                else
                                {
                                    if (filtroXml.valoreFiltro.Trim().ToLower().Contains(" "))
                                    {
                                        string[] valori = filtroXml.valoreFiltro.ToLower().Split(" ".ToCharArray());
                                        ff.Valore = valori[0].Trim();
                                        ff.Valore2 = valori[1].Trim();
                                    }
                                    else
                                    {
                                        log += " operatore filtro :" + filtroXml.operatyoreFiltro + " non valido.";
                                        bErrori = true;
                                        return null;
                                    }

                                }
                                fl.Add(ff);
                            }
                            else
                            {
                                log += " Categoria con codice :" + infocategoria.codCategoria + " tag xml:" + filtroXml.campoFiltro + "  corrispondente a codice campo categoria : " + campoCategoria.CodCampoCategoria + " inesistente in categoria";
                                bErrori = true;
                                return null;
                            }
                        }
                        else
                        {
                            log += " Categoria con codice :" + infocategoria.codCategoria + " tag xml:" + filtroXml.campoFiltro + "  non presenti in mappatura xml";
                            bErrori = true;
                            return null;
                        }
                    }

                    // A null or empty result for any category rejects the whole lot, so each
                    // category must match at least one document.
                    List<int> listaId = ClsDocumento.GetListaDocumenti(infocategoria.codCategoria, fl);
                    if (listaId != null)
                    {
                        if (listaId.Count > 0)
                        {
                            for (int i = 0; i < listaId.Count; i++)
                            {
                                Documento tempD = new Documento();
                                tempD.idDocumento = listaId[i];
                                tempD.idCategoria = infocategoria.codCategoria;
                                docList.Add(tempD);
                            }
                            // Ids found for this category are added and the loop moves to the next
                            // category.
                            continue;
                        }
                        else
                        {
                            log += " Categoria con codice " + infocategoria.codCategoria + " i filtri impostati non hanno prodotto risultati.";
                            bErrori = true;
                            return null;
                        }
                    }

                    log += " Categoria con codice " + infocategoria.codCategoria + " i filtri impostati non hanno prodotto risultati.";
                    bErrori = true;
                    return null;
                }
                return docList;
            }
            catch (Exception ex)
            {
                // On exception bErrori is set with no text added to log.
                bErrori = true;
                return null;
            }
        }

        /// <summary>
        /// Validates and inserts the lot with the message mode switched to Message, so validation
        /// errors are collected and joined into msgError, one per line; the saved mode is restored
        /// before returning after Valida or Insert.
        /// </summary>
        private static Boolean CreaLotto(ref infoLotto lotto, out string msgError)
        {
            msgError = "";
            try
            {
                ClsStrutture.enumMessaggeType enumTipoMessaggioScrittoTmp = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Message;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                if (!lotto.Lotto.Valida())
                {
                    msgError = "Errore nella validazione del lotto: ";
                    List<ClsErrore> lista = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (lista != null)
                    {
                        foreach (ClsErrore erroreLotto in lista)
                        {
                            msgError = msgError + erroreLotto.Descrizione + System.Environment.NewLine;
                        }
                    }
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = enumTipoMessaggioScrittoTmp;
                    return false;
                }

                // Insert returning -1 counts as failure; any other value counts as success.
                bool bRiusci = lotto.Lotto.Insert() != -1 ? true : false;
                ClsGestioneMessaggi.TipoMessaggio = enumTipoMessaggioScrittoTmp;
                return bRiusci;
            }
            catch (Exception ex)
            {
                msgError = ex.Message;
                return false;
            }

        }
        /// <summary>
        /// Looks up a lot by the trimmed descriptive code and returns the first match, if any; no
        /// match still returns true with lottoEsistente null.
        /// </summary>
        private static Boolean ValidaDati(infoLotto _Lotto, out ClsASLottiTestata lottoEsistente, out string strMsgErrore)
        {
            strMsgErrore = "";
            lottoEsistente = null;
            try
            {

                strMsgErrore = "";
                // A null descriptive code throws on Trim and ends in the catch with false.
                if (string.IsNullOrEmpty(_Lotto.Lotto.CodDescrittivo.Trim()))
                {
                    strMsgErrore = "Il codice descrittivo lotto non è stato impostato";
                    return false;
                }

                ClsASLottiTestata_Collection listaLottoEsistente = ClsASLottiTestata.GetbyCodDescrittivo(_Lotto.Lotto.CodDescrittivo.Trim());
                if (listaLottoEsistente != null)
                {
                    if (((List<ClsASLottiTestata>)listaLottoEsistente).Count > 0)
                    {
                        lottoEsistente = ((List<ClsASLottiTestata>)listaLottoEsistente)[0];
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                strMsgErrore = "Errore nella validazione dei dati. Err:" + ex.Message;
                return false;
            }

        }

        /// <summary>
        /// Parses every Lotto element into an infoLotto: descriptive code, numeric document type,
        /// optional grouping class, tax year, ditta code, skip flags, note and the optional
        /// categories with their filters. Any missing required tag or bad number returns false with
        /// a message; load errors and exceptions go to the shared error list instead.
        /// </summary>
        private static Boolean GetDatiFromXml_lotti(string pathXml, ref ClsBusSalvataggio obj, ref string pathFileDaArchiviare, out List<infoLotto> listaLotto, ref string strMsgErrore)
        {
            listaLotto = new List<infoLotto>();
            try
            {
                XDocument xml = null;
                try
                {
                    xml = XDocument.Load(pathXml);
                }
                catch (Exception exLoad)
                {
                    // A load failure is reported through the message system and leaves
                    // strMsgErrore as it was.
                    ClsGestioneMessaggi.GeneraErrore(null, "", "Errore in fase di lettura file xml per aggiunta file a lotti: " + pathXml, ClsStrutture.enumTipoErrore.Bloccante);
                    return false;
                }

                // cerco il tag listado lotti
                if (!xml.Descendants(TAG_LOTTI_LISTA_LOTTI).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag ListaLottimancante";
                    return false;
                }
                if (!xml.Descendants(TAG_LOTTI_LOTTO).Any())
                {
                    strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag Lotto mancante";
                    return false;
                }
                // Lotto elements are taken from anywhere in the document, not only under
                // ListaLotti.
                List<XElement> listaXMLLotto = xml.Descendants(TAG_LOTTI_LOTTO).ToList();
                listaLotto = new List<infoLotto>();
                foreach (XElement itemLottoItem in listaXMLLotto)
                {
                    infoLotto infolotto = new infoLotto();
                    ClsASLottiTestata lotto = new ClsASLottiTestata();

                    // Required tags are checked among all descendants but read as direct children
                    // of the Lotto.
                    if (!itemLottoItem.Descendants(TAG_LOTTI_CODDESCRITTIVO).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodDescrittivo mancante";
                        return false;
                    }

                    string strTemp = itemLottoItem.Element(TAG_LOTTI_CODDESCRITTIVO).Value.ToString();
                    lotto.CodDescrittivo = strTemp;

                    if (!itemLottoItem.Descendants(TAG_LOTTI_TIPOLOGIADOC).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag TipologiaDocumento mancante";
                        return false;
                    }

                    strTemp = itemLottoItem.Element(TAG_LOTTI_TIPOLOGIADOC).Value.ToString();
                    int tipoDoc = 0;
                    if (!int.TryParse(strTemp, out tipoDoc))
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  TipologiaDocumento non numerico";
                        return false;
                    }
                    lotto.TipoDocumento = tipoDoc;

                    if (itemLottoItem.Descendants(TAG_LOTTI_CLASSERAGGR).Any())
                    {
                        // The grouping class is optional and may be blank; when filled it must
                        // parse as an int, but it is stored as the trimmed string, e.g. " 12 " is
                        // kept as "12".
                        string strTemp2 = itemLottoItem.Element(TAG_LOTTI_CLASSERAGGR).Value.ToString().Trim();
                        int classeRaggr = 0;
                        if (!string.IsNullOrEmpty(strTemp2))
                        {
                            if (!int.TryParse(strTemp2, out classeRaggr))
                            {
                                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  ClasseRaggruppamento non numerico";
                                return false;
                            }
                            lotto.ClasseRaggruppamento = strTemp2;
                        }
                    }

                    if (!itemLottoItem.Descendants(TAG_LOTTI_ANNOIMPRONTA).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag AnnoImpostaImprontaInf mancante";
                        return false;
                    }

                    // The year may be blank, leaving the property unset; otherwise it must fit a
                    // short, from -32768 to 32767, so "2a" or "70000" are rejected.
                    strTemp = itemLottoItem.Element(TAG_LOTTI_ANNOIMPRONTA).Value.ToString().Trim();
                    short anno = 0;
                    if (!string.IsNullOrEmpty(strTemp))
                    {
                        if (!short.TryParse(strTemp, out anno))
                        {
                            strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " c'è un tag  AnnoImpostaImprontaInf non numerico";
                            return false;
                        }
                        lotto.AnnoImpostaImprontaInf = anno;
                    }

                    if (!itemLottoItem.Descendants(TAG_LOTTI_CODANAGRAFICADITTAIMPRINF).Any())
                    {
                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodAnagraficaDittaImprInf mancante";
                        return false;
                    }

                    lotto.CodiceAnagraficaDittaImprontaInf = itemLottoItem.Element(TAG_LOTTI_CODANAGRAFICADITTAIMPRINF).Value.ToString();

                    if (itemLottoItem.Descendants(TAG_LOTTI_SALTACONTROLLOPROGR).Any())
                    {
                        // Only an exact "S" sets a skip flag, so "s" means false here, unlike the
                        // Principale attribute of descriptors; an absent tag leaves the property
                        // as built.
                        lotto.SaltaControlliProgrConAltriLotti = itemLottoItem.Element(TAG_LOTTI_SALTACONTROLLOPROGR).Value.ToString() == "S" ? true : false;
                    }
                    if (itemLottoItem.Descendants(TAG_LOTTI_SALTACONTROLLOPROGRINLOTTO).Any())
                    {
                        lotto.SaltaControlliProgrInLotto = itemLottoItem.Element(TAG_LOTTI_SALTACONTROLLOPROGRINLOTTO).Value.ToString() == "S" ? true : false;
                    }
                    if (itemLottoItem.Descendants(TAG_LOTTI_NOTE).Any())
                    {
                        lotto.Note = itemLottoItem.Element(TAG_LOTTI_NOTE).Value.ToString();
                    }

                    infolotto.Lotto = lotto;
                    // DocDaAggiungere is optional; when present it needs at least one Categoria,
                    // searched anywhere below the Lotto.
                    if (itemLottoItem.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE).Any())
                    {
                        //rcerco tag infolotti
                        if (!itemLottoItem.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_CATEGORIA).Any())
                        {
                            strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag Categoria mancante";
                            return false;
                        }

                        List<XElement> categorie = itemLottoItem.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_CATEGORIA).ToList();

                        List<infoCategoria> infoctg = new List<infoCategoria>();
                        foreach (XElement itemctg in categorie)
                        {
                            if (!itemctg.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_CODCATEGORIA).Any())
                            {
                                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodCategoria mancante";
                                return false;
                            }
                            infoCategoria inforitem = new infoCategoria();

                            string strTemp2 = itemctg.Element(TAG_LOTTI_DOCDAAGGIUNGERE_CODCATEGORIA).Value.ToString().Trim();
                            int codictg = 0;
                            if (!int.TryParse(strTemp2, out codictg))
                            {
                                strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " tag CodCategoria non correttamente valorizzato.";
                                return false;
                            }
                            inforitem.codCategoria = codictg;

                            // Filtri is optional; each child element is one filter named by its
                            // tag, e.g. <NumReg><operatore>between</operatore><valore>1
                            // 9</valore></NumReg> gives field NumReg, operator between, value "1
                            // 9", both trimmed.
                            if (itemctg.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI).Any())
                            {
                                List<infoFiltro> infoFiltri = new List<infoFiltro>();
                                foreach (XElement itemFiltro in itemctg.Element(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI).Elements().ToList())
                                {
                                    if (!itemFiltro.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_OPERATORE).Any())
                                    {
                                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " Filtro senza operatore impostato tag operatore mancante";
                                        return false;
                                    }
                                    if (!itemFiltro.Descendants(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_VALORE).Any())
                                    {
                                        strMsgErrore = "Errore in fase di lettura file xml" + pathXml + " Filtro senza operatore impostato tag valore mancante";
                                        return false;
                                    }
                                    infoFiltro ftritem = new infoFiltro();
                                    ftritem.campoFiltro = itemFiltro.Name.LocalName;
                                    ftritem.operatyoreFiltro = itemFiltro.Element(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_OPERATORE).Value.ToString().Trim();
                                    ftritem.valoreFiltro = (itemFiltro.Element(TAG_LOTTI_DOCDAAGGIUNGERE_FILTRI_VALORE).Value.ToString()).Trim();
                                    infoFiltri.Add(ftritem);
                                }
                                // The filter list is set only when Filtri exists.
                                inforitem.ListainfoFiltri = infoFiltri;
                            }
                            infoctg.Add(inforitem);
                        }
                        infolotto.ListainfoCategoria = infoctg;
                    }
                    listaLotto.Add(infolotto);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, "", "Errore in fase di lettura file xml per aggiunta file a lotti. " + ex.Message, ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }

        }

        #endregion

        /// <summary>
        /// Copies the descriptor data into the ClsInfoBus used by documents; the key list and
        /// attribute dictionary are assigned by reference, so both objects share and see changes to
        /// the same collections.
        /// </summary>
        public static ClsInfoBus SetBusSalvataggio(ClsBusSalvataggio busSalvataggioSDK)
        {
            ClsInfoBus busSalvataggio = new ClsInfoBus();
            busSalvataggio.ListaInfoSalvataggio = busSalvataggioSDK.ListaInfoSalvataggio;
            busSalvataggio.DataRowMappatura = busSalvataggioSDK.DataRowMappatura;
            busSalvataggio.AggiornamentoListaCampiDaMappatua = busSalvataggioSDK.AggiornamentoListaCampiDaMappatua;
            busSalvataggio.AziendaBus = busSalvataggioSDK.AziendaBus;
            busSalvataggio.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
            busSalvataggio.DittaBUS = busSalvataggioSDK.DittaBUS;
            busSalvataggio.Provenienza = busSalvataggioSDK.Provenienza;
            busSalvataggio.Registro = busSalvataggioSDK.Registro;
            busSalvataggio.Serie = busSalvataggioSDK.Serie;
            busSalvataggio.Tipo = busSalvataggioSDK.Tipo;
            busSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
            busSalvataggio.UtenteBUS = busSalvataggioSDK.UtenteBUS;
            busSalvataggio.ListCampiCategoriaValore = busSalvataggioSDK.ListCampiCategoriaValore;
            return busSalvataggio;
        }
    }
}
