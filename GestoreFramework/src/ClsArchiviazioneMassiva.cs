/*
 * Imports the files of a source folder as documents of one category, filling each document's field
 * values from pieces of its file name as an XML mapping file describes. ArchiviazioneMassivaBatch
 * reads a settings XML, logs in with the login and company it names, turns its flags into options
 * and calls ArchiviazioneMassiva. That method opens a log file and runs VerificheFormali to get
 * the accepted files and the mapping. For each file it then checks for an existing document, fills
 * fields through AggiornaAttributiDastringa and the base tables, and saves the document. Both
 * public methods switch the shared ClsGestioneMessaggi.TipoMessaggio to ScriveDb while working,
 * and set it back on completion and in their catch blocks.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Data.SqlClient;
using System.Data;

namespace GestoreFramework
{
    public static class ClsArchiviazioneMassiva
    {

        /// <summary>
        /// ArchiviazioneMassiva combines this name with the source folder path to place the run's
        /// log file.
        /// </summary>
        public const string C_NomeFileLog = "Log Elaborazione Archiviazione Massiva.log";

        public static void ArchiviazioneMassivaBatch(string pathXmlImpostazioni, bool bImpersonator,Utility.ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            // The caller's message mode is saved so it can be put back; while the batch runs,
            // messages go to the database.
            Utility.ClsStrutture.enumMessaggeType oldTipoMessaggio = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
            try
            {

              

                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ScriveDb;

                //verifico esistenza file impostazione
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathXmlImpostazioni, bImpersonator))
                {
                    // Exits before any login is attempted; the missing file is reported only
                    // through the message manager.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione file impostazioni non trovato. File:" + pathXmlImpostazioni, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return;
                }

                ELAB opbj = new ELAB();
                try
                {
                    TextReader reader = new StreamReader(pathXmlImpostazioni);


                    XmlSerializer deserializer = new XmlSerializer(typeof(ELAB));
                    // DTD processing is prohibited and no resolver is set, so the settings XML
                    // cannot pull in external entities or files.
                    opbj = (ELAB)deserializer.Deserialize(XmlReader.Create(reader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null }));
                    reader.Close();
                  
                }
                catch (Exception ex)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione file impostazioni non ben formattato. " + ex.Message, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return;
                }


                //verifico se livalido ok
                bool blogin_utente_admin = false;
                bool bNonGestireIdPasswordWindows = false;
                String loginBS = "";
                // Two steps must both succeed before any file is touched. ValidaLoginBusinessFile
                // checks LOGIN for company CODDITTABF with an empty loginBS, then ImpostaDatiLogin
                // sets up the login data. Either step may set RichiediCambioPassword, which
                // reaches the caller through ref.
                if (!ClsSecurity.ValidaLoginBusinessFile(opbj.LOGIN, loginBS, opbj.CODDITTABF, out blogin_utente_admin, false, bNonGestireIdPasswordWindows, provenienza, ref RichiediCambioPassword))
                {

                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Utente non abilitato. ", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = oldTipoMessaggio;
                    return;
                }
                if (!ClsSecurity.ImpostaDatiLogin(opbj.LOGIN, loginBS, opbj.CODDITTABF, bNonGestireIdPasswordWindows, provenienza, ref RichiediCambioPassword))
                {

                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Accesso a Business File negato. ", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = oldTipoMessaggio;
                    return;
                }

                bool bOverwrit = false;

                // OPERAZIONESUESISTENTE is upper-cased and trimmed before comparison. 'S' skips
                // files whose document already exists, and 'A' updates the existing document. Null
                // or any other value means no existence check, so a new document is always
                // created. For example, ' a' becomes 'A' and sets bUpdate.
                bool bUpdate = false;
                if (opbj.OPERAZIONESUESISTENTE != null)
                {
                    if (opbj.OPERAZIONESUESISTENTE.ToUpper().Trim() == "S")
                    {
                        bOverwrit = true;
                    }
                    if (opbj.OPERAZIONESUESISTENTE.ToUpper().Trim() == "A")
                    {
                        bUpdate  = true;
                    }
                }

                // The original file is deleted after a successful save unless ELIMINAORIGINALE is
                // present and is not 'S'. A missing element therefore deletes the file too: 'N'
                // keeps it, while 's ' or null removes it.
                bool bMantieniFile = false;
                if (opbj.ELIMINAORIGINALE != null)
                {
                    bMantieniFile= opbj.ELIMINAORIGINALE.ToUpper().Trim() != "S";
                }

                string FileLog = "";
                // bOverwrit fills the bEscludiDuplicati parameter, so 'S' makes
                // ArchiviazioneMassiva skip an existing file rather than write over it.
                ArchiviazioneMassiva(opbj.PATH, opbj.FILEMAPPA, opbj.CODCAT, bOverwrit,  bUpdate,
                    bMantieniFile, out FileLog
                   );

                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = oldTipoMessaggio;

            }
            catch (Exception)
            {
                // Any exception that reaches this point is swallowed once the message mode is
                // restored; nothing is reported.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = oldTipoMessaggio;
            }


        }
      

        /// <summary>
        /// Returns false only when the log cannot be opened, when VerificheFormali fails, or when
        /// an exception stops the run. It returns true even if every file was rejected, because
        /// outcomes per file are only counted and logged. An exception while handling one file
        /// abandons all the files that remain.
        /// </summary>
        public static bool ArchiviazioneMassiva(string pathSorgenti, string PathFileMappatura,  int idCategoria, bool bEscludiDuplicati, bool bAggiorna, bool bMantientiFile,out string FileLog)

        {
            FileLog = "";
            String oldNomeFileLoGFactory = GestoreMessaggi.ClsGestioneMessaggi.NomeFileLog;
            // The log is written inside the source folder. If it cannot be created there, the
            // message manager's previous log name is reused; with no previous name, the run stops
            // before any file is read.
            FileLog = Path.Combine(pathSorgenti, C_NomeFileLog);

            if (!GestoreMessaggi.ClsGestioneMessaggi.CreateFileLog(FileLog))
            {
            
                FileLog = oldNomeFileLoGFactory;
                if (FileLog == String.Empty)
                {
                    return false;
                }

                if (!GestoreMessaggi.ClsGestioneMessaggi.CreateFileLog(FileLog))
                {
                    return false;
                }
            }
            Utility.ClsStrutture.enumMessaggeType oldTipoMessaggio = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
            GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ScriveDb;
            try
            {

                // Each file that enters the loop raises exactly one of filInseriti or
                // filNonInseriti, so when the loop completes filElaborati equals their sum. For
                // example, 5 accepted files with 3 saved give 3 and 2.
                int filElaborati = 0;
                int filInseriti = 0;
                int filNonInseriti = 0;
                String[] ListaFile = null;

                CATEGORIA_ELAB mappaturaObject = new CATEGORIA_ELAB();
                if (!VerificheFormali(pathSorgenti, PathFileMappatura, idCategoria, ref ListaFile, ref mappaturaObject))
                {
                    return false;
                }
                // filElaborati counts only the files left after the extension filter, not every
                // entry in the folder.
                if (ListaFile != null)
                {
                    filElaborati = ListaFile.Count<String>();
                }


                //----------------------------------
                foreach (string FileToImp  in  ListaFile)
                {
                   
                    String NomeFileTrattato = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(FileToImp);

                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Elaborazione File:" + NomeFileTrattato,

                        Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);

                    bool bGiaPresente = false;
                    List<int> ListaDocTrovati = new List<int>();

                    // Runs only in skip or update mode. It looks for documents of this category
                    // for the current company whose original file name equals this file's name and
                    // which are marked as the last revision; all three filters use the type for
                    // letter "A".
                    if (bEscludiDuplicati || bAggiorna)
                    {
                        //imposto i filtri di esistenza
                        Utility.ClsFiltroGenerico filtroDit = new Utility.ClsFiltroGenerico();

                        List<Utility.ClsFiltroGenerico> ListFiltriDoc = new List<Utility.ClsFiltroGenerico>();

                        filtroDit.NomeFiltro = "CodiceDitta";
                        filtroDit.Operatore = "=";
                        filtroDit.Valore = ClsFramework.CodiceDitta;
                        filtroDit.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                        ListFiltriDoc.Add(filtroDit);

                        Utility.ClsFiltroGenerico filtroNome = new Utility.ClsFiltroGenerico();
                        filtroNome.NomeFiltro = "NomeFileOriginale";
                        filtroNome.Operatore = "=";
                        filtroNome.Valore =NomeFileTrattato;
                        filtroNome.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                        ListFiltriDoc.Add(filtroNome);

                        Utility.ClsFiltroGenerico filtroUltimaRev = new Utility.ClsFiltroGenerico();
                        filtroUltimaRev.NomeFiltro = "Ultima Revisione";
                        filtroUltimaRev.Operatore = "=";
                        filtroUltimaRev.Valore = "S";
                        filtroUltimaRev.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                        ListFiltriDoc.Add(filtroUltimaRev);

                       
                        // The lookup runs with messages going to log and screen, then the mode
                        // returns to database. If the lookup throws, the outer catch restores the
                        // caller's mode instead.
                        GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ScriveLogEScreen;
                        ListaDocTrovati = ClsDocumento.GetListaDocumenti(idCategoria, ListFiltriDoc);
                        GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ScriveDb;


                        // When matches exist, skip mode rejects the file whatever their count.
                        // Update mode rejects it only when more than one document matches, because
                        // it cannot pick one. With exactly one match in update mode, processing
                        // continues and that document is loaded below.
                        if (ListaDocTrovati != null && ListaDocTrovati.Count > 0)
                        {
                            if (bEscludiDuplicati)
                            {
                                bGiaPresente = true;

                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "",
                                    "File esitente in categoria. Elaborazione non effettuata. ", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                                filNonInseriti++;
                            }
                            else if (bAggiorna && ListaDocTrovati.Count > 1)
                            {
                                bGiaPresente = true;

                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "",
                                    "File esitente in categoria." +
                                    "Trovati numero " + ListaDocTrovati.Count +
                                    " documenti con lo stesso nome. Elaborazione non effettuata. ", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                                filNonInseriti++;
                            }
                        }

                    }


                    if (!bGiaPresente)
                    {
                        ClsDocumento doc = null;
                        // Id 0 is requested whenever no single existing document is to be updated,
                        // which includes every run where neither flag is set.
                        if (bAggiorna && ListaDocTrovati != null && ListaDocTrovati.Count == 1)
                        {
                            doc = ClsDocumento.GetDocumentoById(idCategoria, ListaDocTrovati[0], false);
                        }
                        else
                        {
                            doc = ClsDocumento.GetDocumentoById(idCategoria, 0, false);

                        }
                        // Both paths point at the source file, its content is loaded from it, and
                        // the file name without its folder becomes the document's name.
                        // MantieniFileOriginale carries the keep-or-delete choice into the
                        // document.
                        doc.PathCompletoFileDowload = FileToImp;

                        doc.PathCompletoFile = FileToImp;

                        doc.LoadStreamFromfile(FileToImp, false);

                        doc.SetNomeFile(NomeFileTrattato);
                        doc.MantieniFileOriginale = bMantientiFile;

                        //2)valorizzo i valori corpo con le sottostringhe del nome del file
                        if (AggiornaAttributiDastringa(doc, NomeFileTrattato, mappaturaObject))
                        {
                            string sMsg = "";
                            //valorizzo i valori corpo con le tabelle base
                            if (doc.AggiornaAtributiDaTabelleBase(out sMsg))
                            {

                                // A non-zero SCHESICNUMCAMPOFIDEA names a body field whose value,
                                // already filled from the name or the base tables, is used to look
                                // up articles. The lookup uses the business company and azienda
                                // linked to the current company. Each article found becomes one
                                // save entry on table artico, keyed by ar_codart and codditt. If
                                // no body value has that field number, Find returns null, the
                                // .Valore access throws, and the whole run stops.
                                if (mappaturaObject.SCHESICNUMCAMPOFIDEA != 0)
                                {
                                    String valoreSchesic = doc.ValoriCorpo.Find(x => x.CorpoCat.NumCampo.Value == mappaturaObject.SCHESICNUMCAMPOFIDEA).Valore;
                                    string codditt = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta).DittaBusiness;
                                    String codazi = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta).AziendaBusiness;
                                    DataTable ArticoliTrovati = DB.artico.GetArticoloByar_hhschesic(codditt, valoreSchesic, codazi);

                                    List<Utility.ClsInfoSalvataggio> InfoSalvataggioColl = new List<Utility.ClsInfoSalvataggio>();
                                    foreach (DataRow dr in ArticoliTrovati.Rows)
                                    {

                                        Utility.ClsInfoSalvataggio InfoArt = new Utility.ClsInfoSalvataggio();
                                        InfoArt.TabellaGestionale = "artico";

                                        InfoArt.ListCampiValore = new Dictionary<string, string>() 
                                                                    { 
                                                                        {"ar_codart",dr["ar_codart"].ToString()}
                                                                        ,{"codditt",codditt}
                                                                    };
                                       InfoSalvataggioColl.Add(InfoArt);

                                   }

                                    doc.BusSalvataggio.AziendaBus = codazi;
                                    doc.BusSalvataggio.ListaInfoSalvataggio = InfoSalvataggioColl;
                               

                                
                                }


                                //3) salvo il documento
                                if (doc.SalvaDocumento())
                                {

                                    // The original is deleted only after a successful save, and
                                    // only if it still exists, so a failed save leaves the source
                                    // file in place.
                                    if (!bMantientiFile && GestoreFiles.ClsGestoreFiles.EsistenzaFile(FileToImp, false))
                                    {
                                        GestoreFiles.ClsGestoreFiles.DeleteFile(FileToImp, false);
                                    }
                                    filInseriti++;
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Elaborazione File:" + NomeFileTrattato + " Inserimento effettuato.", Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                }
                                else
                                {
                                    filNonInseriti++;
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Elaborazione File:" + NomeFileTrattato + " Inserimento non effettuato.", Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                }
                            }
                            else
                            {
                                filNonInseriti++;
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", sMsg, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                            }
                        }
                        else
                        {
                            filNonInseriti++;


                        }
                    }
                    // Separator line between the messages of consecutive files.
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "--" , Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);

                }

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "File elaborati:" + filElaborati, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "File Inseriti:" + filInseriti, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "File non inseriti:" + filNonInseriti, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = oldTipoMessaggio;

                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione errore nell'elaborazione dei file. " + ex.Message, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = oldTipoMessaggio;
                return false;
            }
        }

        /// <summary>
        /// Splits the file name, with its extension removed, into pieces. For each mapping item it
        /// writes into the document's body values either a slice of the piece at INDICE or the
        /// fixed VALORECAMPO. It returns false, which stops that file, when a mandatory attribute
        /// gets no value or when any exception occurs. Gaps in attributes that are not mandatory
        /// are only logged and leave the field unchanged.
        /// </summary>
        private static bool AggiornaAttributiDastringa(ClsDocumento doc, String nomeFileElaborato, CATEGORIA_ELAB mappaturaObject)
        {
            try
            {
                //carico della strutture che contiene la mappatura delle sottostringhe i valori assegnati ai campi
                String imput = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(nomeFileElaborato);


                // Split() with no arguments splits on whitespace; a non-empty SEPARATORE replaces
                // that, and each of its characters separates on its own. For example,
                // 'AB12-X9.pdf' with SEPARATORE '-' gives 'AB12' and 'X9'; with '-_', an
                // underscore would split as well.
                String[] sottostringhe = imput.Split();


                if (!String.IsNullOrEmpty(mappaturaObject.SEPARATORE))
                {
                    sottostringhe = imput.Split(mappaturaObject.SEPARATORE.ToCharArray());
                }


                //ciclo in tutta la mappatura

                foreach (CATEGORIA_ELABITEM itemCategoria in mappaturaObject.ITEMS)
                {

                    // INDICE falls back to 0 when its text does not parse. A negative value passes
                    // the range check below, then throws when used as an index, and the file ends
                    // with false.
                    int indice = 0;

                    if (!String.IsNullOrEmpty(itemCategoria.INDICE.ToString()))
                    {
                        Int32.TryParse(itemCategoria.INDICE.ToString(), out indice);
                    }


                    if (indice < sottostringhe.Length)
                    {
                        String sottostringaSel = sottostringhe[indice];
                        // Body values are matched on field number. If none matches and a value is
                        // found below, the assignment throws and the file fails through the catch.
                        foreach (CATEGORIA_ELABITEMATTRIBUTO itemAttributi in itemCategoria.ATTRIBUTI)
                        {
                            //cerco nel corpo documento il valore documento
                            ValoriCorpoDocumento valoreDocAttr = doc.ValoriCorpo.Find(x =>
                                                                                                x.CorpoCat.NumCampo == itemAttributi.CODCAMPO);

                            String valore = null;

                            // With both INIZIO and LUNGHEZZA given, the value is a slice of the
                            // piece, cut short at its end. For piece 'ABC123XY' (8 characters),
                            // INIZIO 3 and LUNGHEZZA 3, 8-3=5 is at least 3, which gives '123';
                            // with LUNGHEZZA 10 it gives the rest, '123XY'. An INIZIO at or past
                            // the end falls back to VALORECAMPO.
                            if (itemAttributi.INIZIOSpecified && itemAttributi.LUNGHEZZASpecified)
                            {
                                if (sottostringaSel.Length > itemAttributi.INIZIO)
                                {
                                    if (sottostringaSel.Length - itemAttributi.INIZIO >= itemAttributi.LUNGHEZZA)
                                    {
                                        valore = sottostringaSel.Substring(itemAttributi.INIZIO, itemAttributi.LUNGHEZZA);
                                    }
                                    else
                                    {
                                        valore = sottostringaSel.Substring(itemAttributi.INIZIO);
                                    }

                                }
                                else
                                {
                                    if (!String.IsNullOrEmpty(itemAttributi.VALORECAMPO))
                                    {
                                        valore = itemAttributi.VALORECAMPO;
                                        String messaggioError = "Attenzione anomalia nell'elaborazione dei file; " + nomeFileElaborato + " Attributo valorizzato con il valore campo e non con " +
                                              " inizio e lunghezza specificati. ";

                                        messaggioError = messaggioError + " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO;
                                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "Err", messaggioError, Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                    }
                                    else
                                    {
                                        String messaggioError = "Attenzione anomalia nell'elaborazione dei file; " + nomeFileElaborato + " Attributo non trovato. ";

                                        messaggioError = messaggioError + " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO;
                                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "Err", messaggioError, Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);

                                        if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                        {
                                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Campo obbligatorio. Elaborazione del file sospesa.", Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                            return false;
                                        }

                                    }
                                }
                            }
                            else
                            {
                                if (!String.IsNullOrEmpty(itemAttributi.VALORECAMPO))
                                {
                                    valore = itemAttributi.VALORECAMPO;
                                }
                                else
                                {
                                    String messaggioError = "Attenzione anomalia nell'elaborazione dei file; " + nomeFileElaborato + " nel file xml non è stato valorizzato " +
                                         "né il valore del campo né inizio e fine. ";

                                    messaggioError = messaggioError + " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO;
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "Err", messaggioError, Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);

                                    if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                    {
                                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Campo obbligatorio. Elaborazione del file sospesa.", Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                        return false;
                                    }
                                }
                            }

                            // An empty slice or a missing value never overwrites what the field
                            // already holds.
                            if (!String.IsNullOrEmpty(valore))
                            {
                                valoreDocAttr.Valore = valore;
                            }

                        }
                    }
                    else
                    {
                        // The name has too few pieces for this INDICE, so only the fixed
                        // VALORECAMPO values can fill this item's attributes. A mandatory
                        // attribute without one fails the file; the others stay unchanged without
                        // a message.
                        String messaggioError = "Attenzione anomalia nell'elaborazione dei file; " + nomeFileElaborato + " non è stata trovata la sottostringa di indice=" + indice;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "Err", messaggioError, Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                        //devo vedere se il valore campo è valorizzato
                        foreach (CATEGORIA_ELABITEMATTRIBUTO itemAttributi in itemCategoria.ATTRIBUTI)
                        {
                            //devo vedere se il valore campo è valorizzato
                            if (!String.IsNullOrEmpty(itemAttributi.VALORECAMPO))
                            {
                                //carico le strutture per il popolamento del corpo dati
                                ValoriCorpoDocumento valoreDocAttr = doc.ValoriCorpo.Find(x =>
                                    x.CorpoCat.NumCampo == itemAttributi.CODCAMPO);
                                valoreDocAttr.Valore = itemAttributi.VALORECAMPO;
                            }
                            else
                            {
                                // A null OBBLIGATORIO throws on Trim here and in the other
                                // branches, and the catch turns that into false for the whole
                                // file.
                                if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                {
                                    messaggioError = " Item con INDICE= " + indice.ToString() + " CODCAMPO =" + itemAttributi.CODCAMPO + " Non valorizzato";
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "Err", messaggioError, Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                    if (itemAttributi.OBBLIGATORIO.Trim().ToUpper() == "S")
                                    {
                                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Campo obbligatorio. Elaborazione del file sospesa.", Utility.ClsStrutture.enumTipoErrore.ErroreNonRiconosciuto);
                                        return false;
                                    }
                                }
                            }
                        }
                    }



                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione errore nell'elaborazione dei file: " + nomeFileElaborato  + ex.Message, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                return false;
            }

        }

        /// <summary>
        /// Checks that the mapping file and the source folder exist and that the folder holds
        /// files. It keeps the files whose extension is among the current user's allowed types,
        /// then loads the mapping and checks it against the category. Each failed check is reported
        /// and returns false at once, so later checks do not run.
        /// </summary>
        private static bool VerificheFormali (string pathSorgenti, string PathFileMappatura, int  idCategoria, ref string[] ListaFile, ref CATEGORIA_ELAB mappaturaObject)
{
            try
            {
                //verifico esistenza file mappatura
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(PathFileMappatura, false))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione file mappatura non trovato.", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return false;
                }
                //verifico esistenza path
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathSorgenti, false))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione PAth sorgenti non trovati.", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return false;
                }

                String[] fileTrovati = GestoreFiles.ClsGestoreFiles.GetFilesDirectories(pathSorgenti, false);
                //controllo se ci sono i file
                if (fileTrovati.Count<String>() == 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione non trovati file nel path:" + pathSorgenti, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return false;
                }


                //Verifico se gli estensioni dei file sorgenti sono tra quelli associati al documento
                List<String> listaFileVerificati = new List<String>();
                // ListaFile is set to an empty array before filtering, so it is never null once
                // this point is reached.
                ListaFile = listaFileVerificati.ToArray();


                List<ClsTipiFileGestiti> listaExtamm = null;
                //recupero le estensioni amessi attualmente
                ClsTipiFileGestiti.GetTipiFileByUtenteCorrente(out  listaExtamm);
               
                // An entry equal to the message manager's current NomeFileLog, ignoring case and
                // surrounding spaces, is skipped. It is therefore neither imported nor reported as
                // rejected.
                foreach (String filInCartella  in  fileTrovati)
                {
                    //recupero il nome del file ed estensione
                    if (filInCartella.ToLower().Trim() != GestoreMessaggi.ClsGestioneMessaggi.NomeFileLog.ToLower().Trim())
                    {

                        String estensione = Path.GetExtension(filInCartella);

                        // The extension match ignores case. Rejected files are only reported; if
                        // every file is rejected, the checks go on and the import loop gets an
                        // empty list, ending with zero totals.
                        ClsTipiFileGestiti tipodoc =
                            listaExtamm.Find(x => x.Estensione.ToUpper() == estensione.ToUpper());
                        if (tipodoc != null)
                        {
                            listaFileVerificati.Add(filInCartella);
                        }
                        else
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione file  " + filInCartella + " scartato perchè estensione non ammessa nei tipi di file gestiti.", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                        }
                    }

                }
                ListaFile = listaFileVerificati.ToArray();


                //carico l'xml delle mappature
                try
                {
                    mappaturaObject = new CATEGORIA_ELAB();
                    TextReader reader = new StreamReader(PathFileMappatura);


                    XmlSerializer deserializer = new XmlSerializer(typeof(CATEGORIA_ELAB));
                    // Parsed with DTD processing prohibited and no resolver, like the settings
                    // file; any parse error returns false.
                    mappaturaObject = (CATEGORIA_ELAB)deserializer.Deserialize(XmlReader.Create(reader, new XmlReaderSettings { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null }));
                    reader.Close();

                }
                catch (Exception ex)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione file mappatura non ben formattata. " + ex.Message, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return false;
                }

               //parametri che riguardano una categoria
               if (mappaturaObject.CODCAT != idCategoria)
               {
                   
                     // The mapping must be written for the category being imported into, so its
                     // CODCAT has to equal idCategoria exactly.
                     GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione il codice categoria del file delle mappature e la categoria impostata non coincidono.", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                     return false;
               }

               ClsCategoria cat = new ClsCategoria(null);
               
               // Loads the category's fields so every mapped attribute can be checked against them
               // before any file is imported.
               cat.ValorizzaClasseCategoriaByCodice(idCategoria);

               foreach (CATEGORIA_ELABITEM itemCategoriaMappa in mappaturaObject.ITEMS)
               {
               
                   foreach (CATEGORIA_ELABITEMATTRIBUTO itemAttributiMappa in itemCategoriaMappa.ATTRIBUTI)
                   {
                       CorpoCategoria campoObject = cat.CorpoCAT.Find(x => x.NumCampo == itemAttributiMappa.CODCAMPO);
                       if (campoObject == null)
                       {
                    
                           GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione nella categoria :" + idCategoria +
                               " non esiste il codice campo:" + itemAttributiMappa.CODCAMPO, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                               return false;
                         
                       }
                       // An attribute's LUNGHEZZA may not exceed its field's length. For example,
                       // a field of length 10 with LUNGHEZZA 12 stops the run here.
                       if (campoObject.Lunghezza < itemAttributiMappa.LUNGHEZZA)
                       {
                           GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione nella categoria :" + idCategoria +
                               "codice campo:" + itemAttributiMappa.CODCAMPO + 
                                "ha lunghezza :" + campoObject.Lunghezza + 
                                " mentre negli attributi ha lunghezza:" + itemAttributiMappa.LUNGHEZZA + 
                               " Tale impostazione non è corretta.", Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                           return false;
                       }
                
                   }
               }




               return true;
            }
            catch (Exception ex)
            {
                  GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Errore nei controlli formali. " + ex.Message, Utility.ClsStrutture.enumTipoErrore.ErroreRiconosciuto);
                    return false;
            }
           
}



    }
    
}
