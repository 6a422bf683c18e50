/*
 * Builds and unpacks ZIP archives through ZipWrapper, and has two private helpers that write parts
 * into System.IO.Packaging packages. The ZipWrapper routines share one order of calls: construct
 * the wrapper from UtilityBF.PathChilkat(), unlock it with KeyChilkatDotNet4, create or open the
 * archive, add or extract content, and for new archives finish with WriteZipAndClose. Most of them
 * return false with LastErrorText at the first failing step. The document-list overload of
 * ComprimiCartella first downloads each document into a temporary folder, optionally split into
 * category subfolders, then zips that folder and writes export and GDPR log events.
 * DistribuisciZipAgg chains EstraiFileToPath with a numeric counter file to publish an update
 * package.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.IO.Packaging;
using ChilkatWrapper;
using Utility;
using GestoreFiles;
using System.IO;//Per far gironiolare i file e per la gestione del Path e per la verifica di esistenza del file o directory
using GestoreMessaggi;

namespace GestoreFramework
{    
    /// <summary>
    /// Stateless static helpers: each method that zips or unzips builds its own ZipWrapper, so
    /// calls share only the two constants below.
    /// </summary>
    public class ClsZip
    {
        /// <summary>
        /// Unlock code handed to UnlockComponent right after each ZipWrapper is built; the zip
        /// routines check this call before creating or opening an archive.
        /// </summary>
        private const string KeyChilkatDotNet4 = "CHILKAT_UNLOCK_CODE";
        /// <summary>
        /// Upper limit, in bytes, for the copy buffer in CopyStream; a file smaller than this gets
        /// a buffer exactly its own length.
        /// </summary>
        private const Int64 BUFFER_SIZE = 4096;



        /// <summary>
        /// Builds a wrapper and attempts the unlock without touching any archive; it returns true
        /// whatever the unlock outcome, so the result says nothing about whether the key was
        /// accepted.
        /// </summary>
        public static bool ChilkatTest(string pathfile)
        {
            ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
  
            if (!objZip.UnlockComponent(KeyChilkatDotNet4))
            {
                string dump = objZip.LastErrorText;
            }

            objZip.Comment ="";
            return true;
        }


        /// <summary>
        /// Zips a single file into pathFileZip. Any existing archive at pathFileZip is deleted
        /// before the source is checked, so a missing source still removes the old archive. On
        /// false, msgErrore holds either the not-found text or the wrapper's LastErrorText; on true
        /// it is left untouched.
        /// </summary>
        public static bool ComprimiFile(string pathFile, string pathFileZip, ref string msgErrore)
        {
            //se il percorso di destinazione è stato impostato ed è diverso dalla stringa vuota
            //e, inoltre, esiste il file di destinazione, viene eliminato
            if (pathFileZip != string.Empty)
            {
                //controllo se il file di destinazione esite
                try
                {
                    // Deletion errors are swallowed here, so a locked or read-only old archive
                    // does not stop the call and the following steps still run.
                    if (ClsGestoreFiles.EsistenzaFile(pathFileZip, false))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileZip, false);
                    }
                }
                catch
                { }
            }
            
            //controllo esistenza del file

            if (!ClsGestoreFiles.EsistenzaFile(pathFile, false))
            {              
                msgErrore = "File: " + pathFile + "  non trovato.";
                return false;
            }
            

            // From here each wrapper step is checked in turn, and the first failure returns false
            // with LastErrorText.
            ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
            if (!objZip.UnlockComponent(KeyChilkatDotNet4))
            {
                msgErrore = objZip.LastErrorText;
                return false;
            }

            if (!objZip.NewZip(pathFileZip))
            {
                msgErrore = objZip.LastErrorText;
                return false;
            }

            bool recurse = false;

            // With recurse false, only pathFile itself is appended, not the content of any folder.
            bool success = objZip.AppendFiles(pathFile, recurse);
            if (success == false)
            {
                msgErrore = objZip.LastErrorText;
                return false;

            }



            // Must be the last wrapper call: the entries appended above are written and the
            // archive is closed here.
            success = objZip.WriteZipAndClose();
            if (success == false)
            {
                msgErrore = objZip.LastErrorText;
                return false;

            }

            

            return true;
        }

        /// <summary>
        /// Same flow as the single-file overload, plus an optional second file and a GDPR event.
        /// PathFile2 is appended only when it is non-empty and exists, and the result of that
        /// append is not checked, so the archive can end up holding just pathFile.
        /// </summary>
        public static bool ComprimiFile(string pathFile, string PathFile2, string pathFileZip, int idCategoria, int idDocumento, ref string msgErrore)
        {
            //se il percorso di destinazione è stato impostato ed è diverso dalla stringa vuota
            //e, inoltre, esiste il file di destinazione, viene eliminato
            if (pathFileZip != string.Empty)
            {
                //controllo se il file di destinazione esite
                try
                {
                    if (ClsGestoreFiles.EsistenzaFile(pathFileZip, false))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileZip, false);
                    }
                }
                catch
                { }
            }

            //controllo esistenza del file

            if (!ClsGestoreFiles.EsistenzaFile(pathFile, false))
            {
                msgErrore = "File: " + pathFile + "  non trovato.";
                return false;
            }


            ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
            if (!objZip.UnlockComponent(KeyChilkatDotNet4))
            {
                msgErrore = objZip.LastErrorText;
                return false;
            }

            if (!objZip.NewZip(pathFileZip))
            {
                msgErrore = objZip.LastErrorText;
                return false;
            }

            bool recurse = false;

            bool success = objZip.AppendFiles(pathFile, recurse);
            if (success == false)
            {
                msgErrore = objZip.LastErrorText;
                return false;

            }

            if (!string.IsNullOrEmpty(PathFile2) && ClsGestoreFiles.EsistenzaFile(PathFile2, false))
                objZip.AppendFiles(PathFile2, recurse);

            success = objZip.WriteZipAndClose();
            if (success == false)
            {
                msgErrore = objZip.LastErrorText;
                return false;

            }

            if (idDocumento > 0)
            {
                // The DocumentoZippato event is written only after a successful close and only for
                // a positive idDocumento; for example, idDocumento 0 zips the files without
                // logging.
                ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.DocumentoZippato, idCategoria, idDocumento);
            }

            return true;
        }

        /// <summary>
        /// Zips the whole content of pathCartellaDaComprimere into nomeNuovoFileZip. Unlike the
        /// other routines, it stops early only when NewZip fails: every other failing step
        /// overwrites errore and clears successo, so the returned text belongs to the last failing
        /// step and the archive write is still attempted. Exceptions come back as e.ToString().
        /// </summary>
        public static bool ComprimiCartella(string nomeNuovoFileZip, string pathPrefisso, string pathCartellaDaComprimere, out string errore)
        {
            bool successo = true;
            errore = string.Empty;

            try
            {
                ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
                if (!objZip.UnlockComponent(KeyChilkatDotNet4))
                {
                    //se fallisce segnalo l'errore
                    errore = objZip.LastErrorText;
                    successo = false;
                }

                if (!objZip.NewZip(nomeNuovoFileZip))
                {
                    errore = objZip.LastErrorText;
                    return false;
                }
               
                 //verifico se ho trovato dei file da includere
                if (Directory.Exists(pathCartellaDaComprimere))
                {
                    var subDirs = Directory.GetDirectories(pathCartellaDaComprimere);
                    var numeroFiles = Directory.GetFiles(pathCartellaDaComprimere).Count();

                    //controllo se non ho trovato file e cartelle vuote, se così fosse avviso l'utente con un messaggio
                    if (numeroFiles == 0 && subDirs.Count() == 0)
                    {
                        // An empty folder only records the message; the archive is still written
                        // below and the method returns false.
                        errore = "Nessun file trovato ";
                        successo = false;
                    }
                }

                //se ho impostato la struttura di inclusione
                if (!string.IsNullOrEmpty(pathPrefisso))
                {
                    //Risolvo il problema delle cartelle vuote salvandole dentro lo zippo!
                    objZip.AppendNewDir(pathPrefisso);
                    // Set after AppendNewDir, so the files appended afterwards are stored under
                    // pathPrefisso inside the archive.
                    objZip.PathPrefix = pathPrefisso;
                }

                // The trailing \* with recurse true appends every file below the folder,
                // subfolders included.
                if (!objZip.AppendFiles(pathCartellaDaComprimere + @"\*", true))
                {
                    errore = objZip.LastErrorText;
                    successo = false;
                }

                if (!objZip.WriteZipAndClose())
                {
                    errore = objZip.LastErrorText;
                    successo = false;
                }

                return successo;
            }
            catch (Exception e)
            {
                errore = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Convenience overload: it passes no temp-folder suffix and discards the list of documents
        /// that failed to download.
        /// </summary>
        public static bool ComprimiCartella(List<Documento> listaDoc, string zipFilePath, bool bMantieniStruttura, bool bPassword, string Password, bool bCommenta, string commento, bool bFirmati, out string PathTmp,out string msgErrore)
        {
            List<Documento> DocNonScaricati = new List<Documento>();
            return ComprimiCartella(listaDoc, zipFilePath, bMantieniStruttura, bPassword, Password, bCommenta, commento, bFirmati,"", out PathTmp, out msgErrore, out DocNonScaricati);
        }

        /// <summary>
        /// Exports documents to a zip in three phases: optional per-category export logging,
        /// download of each document into a temporary folder next to the archive, then zipping that
        /// folder with an optional password and comment. PathTmp returns the temporary folder,
        /// which this method does not delete. DocNonScaricati lists the documents whose download
        /// failed; such a failure does not end the export. A true result can still carry a
        /// duplicate-name warning in msgErrore.
        /// </summary>
        public static bool ComprimiCartella(List<Documento> listaDoc, string zipFilePath, bool bMantieniStruttura, bool  bPassword, string  Password, bool bCommenta, string commento, bool bFirmati, string PathTmpRelativo, out string PathTmp,out string msgErrore, out List<Documento> DocNonScaricati)
        {
            DocNonScaricati = new List<Documento>(); 
            PathTmp = "";
            msgErrore = "";
            try
            {
                string LogExport = "";
                // Export logging runs only when the LOGS_EXPORT_CATEGORIE parameter equals "S"
                // after upper-casing and trimming, so " s " also enables it.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.LOGS_EXPORT_CATEGORIE, ClsFramework.CodiceDitta, ClsFramework.Login, out LogExport) && LogExport.ToUpper().Trim() == "S")
                {
                   // One ClsLogExport row is written per distinct category, with the number of its
                   // documents: categories 3, 3, 7 give two rows, category 3 with 2 files and
                   // category 7 with 1. The error text from Insert is not checked, so logging does
                   // not block the export.
                   var CategorieInseriteNelloZip = listaDoc.Select(x => x.idCategoria).Distinct();
                    if (CategorieInseriteNelloZip != null)
                    {
                        foreach (var cat in CategorieInseriteNelloZip)
                        {
                            var arrayDocDaZippare = listaDoc.FindAll(x => x.idCategoria == cat);
                            if (CategorieInseriteNelloZip != null)
                            {
                                string errore = "";

                                var logexport = new ClsLogExport
                                {
                                    CategoriaEstratta = cat,
                                    NumeroFiles = arrayDocDaZippare.Count(),
                                    DataEstrazione = DateTime.Now,
                                    login = ClsFramework.Login
                                };
                                logexport.Insert(out errore);
                                    
                            }
                            arrayDocDaZippare = null;
                        }
                    }
                }
                // GetDirectoryName returns an empty string for a bare name such as "export.zip";
                // in that case the temp folder is placed under the application path.
                string path = System.IO.Path.GetDirectoryName(zipFilePath);
                if (path == "")
                {
                    path = ClsFramework.PathApplicazione;
                }
                // PathTmpRelativo is appended to the folder name, e.g. "_42" gives TMP_ZIP_42, so
                // separate exports can use separate folders.
                string nomeDirTmp = "TMP_ZIP"+ PathTmpRelativo;

                // The temp folder is prepared before any download, and path is then switched to
                // it, so every later file operation in this method works inside it.
                ClsGestoreFiles.CreaCartellaEliminaSeEsistente(path, nomeDirTmp, false);
                path = path + @"\" + nomeDirTmp;
                PathTmp = path;

                //se devo mantenere la struttura di indicizzazzione delle categorie creo le cartelle
                if (bMantieniStruttura)
                {
                    // One subfolder is created per distinct category name so downloads can write
                    // straight into it; any that stay empty are removed before zipping.
                    foreach (var cat in listaDoc.Select(x => x.idCategoria).Distinct())
                    {
                        string nomecategoria = ClsCategoria.TrovaNomeCategoria(cat);
                        ClsGestoreFiles.CreaCartellaSeInesistente(path, nomecategoria, false);
                    }
                }

                //se il percorso di destinazione è stato impostato ed è diverso dalla stringa vuota
                //e, inoltre, esiste il file di destinazione, viene eliminato
                if (zipFilePath != string.Empty)
                {
                    //controllo se il file di destinazione esite
                    try
                    {
                        if (ClsGestoreFiles.EsistenzaFile(zipFilePath, false))
                        {
                            ClsGestoreFiles.DeleteFile(zipFilePath, false);
                        }
                    }
                    catch
                    { }
                }


                // Set as soon as any name collision is renamed; it becomes a warning only after
                // the archive has been written successfully.
                bool nomeDuplicato = false;
                foreach (var doc in listaDoc)
                {
                    // Each document is reloaded by category and id; the file name of its stored
                    // file, without the directory, becomes its name in the temp folder.
                    ClsDocumento documento = ClsDocumento.GetDocumentoById(doc.idCategoria, doc.idDocumento,false);
                    string pathFile = path;
                    if (bMantieniStruttura)
                    {
                        // The category name is looked up again for each document and has to match
                        // the folder names created above.
                        pathFile = path + @"\" + ClsCategoria.TrovaNomeCategoria(doc.idCategoria);
                    }

                    string savePathFile ="";
                    savePathFile = pathFile + @"\" + System.IO.Path.GetFileName(documento.getNomeFile());

                    //Se il nome del file è già presente nella cartella aggiungo un "(x)" ed estraggo lo stesso
                    if (ClsGestoreFiles.EsistenzaFile(savePathFile,false))
                    {
                        nomeDuplicato = true;

                        // The suffix is the count of files matching name*ext in that folder. With
                        // report.pdf present, the pattern report*.pdf finds 1 file and the new
                        // copy becomes report(1).pdf; with report.pdf and report(1).pdf present,
                        // it becomes report(2).pdf. Any other file that starts with the same name
                        // and has the same extension also adds to the count.
                        FileInfo info = new FileInfo(savePathFile);
                        string filePattern = Path.GetFileNameWithoutExtension(savePathFile) + "*" + info.Extension;

                        DirectoryInfo dir = new DirectoryInfo(info.Directory.FullName);
                        string _existingNamesCount = "(" + dir.GetFiles(filePattern).Count().ToString() + ")";

                        savePathFile = Path.Combine(info.Directory.FullName, Path.GetFileNameWithoutExtension(savePathFile) + _existingNamesCount + Path.GetExtension(savePathFile));

                    }
                    
                    // A failed download is recorded in DocNonScaricati and the loop goes on; the
                    // signed copy below is still attempted.
                    if (!documento.DowloadFile(savePathFile, false))
                    {
                        DocNonScaricati.Add(new Documento(documento.IdCategoria.Value, doc.idDocumento));
                    }

                    // Signed copies are saved beside the plain file. When the signed file's
                    // extension differs from the saved name's, it is appended: report.pdf with a
                    // signed file ending in .p7m gives report.pdf.p7m. Exceptions in this block
                    // are swallowed, so a missing signed copy does not stop the export.
                    if (bFirmati && documento.IsFirmato == true)
                    {
                        try
                        {
                            string _nomefile = Path.GetFileName(savePathFile);
                            string estensione = Path.GetExtension(_nomefile);
                            string pathfilefirmato = pathFile + @"\\" + _nomefile;
                            if (estensione.Trim().ToLower() != Path.GetExtension(documento.PathCompletoFileFirmato).Trim().ToLower())
                                pathfilefirmato += Path.GetExtension(documento.PathCompletoFileFirmato);
 
                            if(!string.IsNullOrEmpty(documento.PathCompletoFileFirmato))
                                documento.DowloadFileFirmato(documento.PathCompletoFileFirmato, pathfilefirmato, false);
                        }
                        catch (Exception) { }
                        
                    }

                    if (bMantieniStruttura)
                    {
                        string nomecategoria = ClsCategoria.TrovaNomeCategoria(doc.idCategoria);
                    }
                }

               
                // Zipping starts only after all downloads, so the archive contains what landed in
                // the temp folder.
                ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
                if (!objZip.UnlockComponent(KeyChilkatDotNet4))
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }

                if (!objZip.NewZip(zipFilePath))
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }
               
                
                //elimino le cartelle vuote (una cartella è vuota quando non contiene nessun file e nessuna sottocartella)
                if(Directory.Exists(path))
                {
                    // Only direct subfolders of the temp folder are examined. A category folder is
                    // empty when none of its documents downloaded, and removing it keeps that
                    // folder out of the archive.
                    var DirSubVuote = Directory.GetDirectories(path).Where(dir => Directory.GetFiles(dir).Count() == 0 && Directory.GetDirectories(dir).Count() == 0);
                    foreach (string DirSubVuota in DirSubVuote)
                        Directory.Delete(DirSubVuota);
                   
                }              

                //verifico se ho trovato dei file da includere
                if (Directory.Exists(path))
                {
                    // After this clean-up, a temp folder with no files and no subfolders means
                    // nothing was downloaded, and the method returns false without writing the
                    // archive.
                    string[] archivioDirSubDoc = Directory.GetDirectories(path);
                    int numeroFiles = Directory.GetFiles(path).Count();
                    
                    //controllo se non ho trovato file e cartelle vuote, se così fosse avviso l'utente con un messaggio
                    if (numeroFiles == 0 && archivioDirSubDoc.Count() == 0)
                    {
                        msgErrore = "Nessun file trovato ";
                        return false;
                    }

                }

                // The whole temp folder is appended recursively, so category subfolders keep their
                // names inside the archive.
                if (!objZip.AppendFiles(path + @"\*", true))
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }

                // The password and comment are set between AppendFiles and WriteZipAndClose; when
                // bPassword is false, the Password argument is not used.
                if (bPassword)
                {
                    objZip.EncryptPassword = Password;
                    objZip.PasswordProtect = true;
                }
                
                if (bCommenta)
                {
                    objZip.Comment = commento;

                }
                

                if (!objZip.WriteZipAndClose())
                {
                    msgErrore = objZip.LastErrorText;
                    return false;
                }
                // The warning goes into msgErrore while the method still returns true, so callers
                // have to read msgErrore on success as well.
                if (nomeDuplicato)
                    msgErrore = "Attenzione sono stati trovati dei nomi duplicati.";


                //Per ognuno dei documenti che ho zippato scrivo un Log di evento di tipo "Documento Zippato"
                foreach (var doc in listaDoc)
                {
                    // Each entry of listaDoc gets one DocumentoZippato event, written only after
                    // the archive was closed successfully.
                    ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.DocumentoZippato, doc.idCategoria, doc.idDocumento);
                }

                return true;
            }
            catch
            {
                // Any exception, including one from a download or the folder clean-up, ends here
                // with false and no exception text added to msgErrore.
                return false;
            }
        }

        /// <summary>
        /// Overload without a compression level, which leaves the wrapper's default in place.
        /// </summary>
        public static bool ComprimiPath(string PathToCompress, string nomefilezip, ref string errore)
        {
            return ComprimiPath(PathToCompress, nomefilezip, null, ref errore);
        }

        /// <summary>
        /// Zips everything under PathToCompress into nomefilezip; when CompressionLevel is given,
        /// it is set before NewZip. Failures return LastErrorText or the exception text through
        /// errore, which is left untouched on success.
        /// </summary>
        public static bool ComprimiPath(string PathToCompress, string nomefilezip, int? CompressionLevel, ref string errore)
        {
            try
            {
                ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
                if (!objZip.UnlockComponent(KeyChilkatDotNet4))
                {
                    errore = objZip.LastErrorText;
                    return false;
                }
                if (CompressionLevel != null)
                {
                    objZip.SetCompressionLevel(CompressionLevel.Value);
                }
                //nel caso si voglia modificare un file zip è possibile utilizzare OpenZip
                //alla fine di tutto occorre chiudere il file con success = objZip.WriteZipAndClose();
                if (!objZip.NewZip(nomefilezip))
                {
                    errore = objZip.LastErrorText;
                    return false;
                }

                //appendFiles -> il pattern di ricerca troverà anche file in sottocartelle. Il solo * cerca da root
                //alternativamente è possibile usare un path relativo, ad esempio "folder1\folder2\*" cercherà i file solo a partire da quel percorso.
                if (!objZip.AppendFiles(PathToCompress + @"\*", true))
                {
                    errore = objZip.LastErrorText;
                    return false;
                }

                if (!objZip.WriteZipAndClose())
                {
                    errore = objZip.LastErrorText;
                    return false;
                }
                return true;
            }
            catch (Exception e)
            {
                errore = e.ToString();
                return false;
            }

        }

        /// <summary>
        /// Adds one file at the package root through System.IO.Packaging and replaces any part with
        /// the same name. FileMode.OpenOrCreate creates the package when it is missing and opens it
        /// for update otherwise; disposing the package at the end of the using block saves the
        /// part.
        /// </summary>
        private static void AddFileToZipOld(string zipFilename, string fileToAdd)
        {
            using (Package zip = System.IO.Packaging.Package.Open(zipFilename, FileMode.OpenOrCreate))
            {
                // The part name comes only from the file name, so two files with the same name
                // taken from different folders replace each other.
                Uri uri = PackUriHelper.CreatePartUri(new Uri(@".\" + Path.GetFileName(fileToAdd), UriKind.Relative));
                if (zip.PartExists(uri))
                {
                    zip.DeletePart(uri);
                }
                // The part gets an empty content type and Normal compression; Package also keeps
                // its own content-types entry inside the archive.
                PackagePart part = zip.CreatePart(uri, "", CompressionOption.Normal);
                using (FileStream fileStream = new FileStream(fileToAdd, FileMode.Open, FileAccess.Read))
                {
                    Stream dest = part.GetStream();
                    CopyStream(fileStream, dest);
                }
            }
        }

        /// <summary>
        /// Copies inputStream to outputStream in chunks of at most BUFFER_SIZE bytes, starting at
        /// inputStream's current position; neither stream is closed here.
        /// </summary>
        public static void CopyStream(System.IO.FileStream inputStream, System.IO.Stream outputStream)
        {
            // The buffer is min(Length, 4096): a 1000-byte file uses one 1000-byte buffer and one
            // read, while a 10000-byte file is read as 4096, 4096 and 1808 bytes. An empty file
            // gives a zero-length buffer, Read returns 0 at once, and nothing is written.
            long bufferSize = inputStream.Length < BUFFER_SIZE ? inputStream.Length : BUFFER_SIZE;
            byte[] buffer = new byte[bufferSize];
            int bytesRead = 0;
            long bytesWritten = 0;

            // Read may return fewer bytes than requested, so each pass writes only bytesRead
            // bytes.
            while ((bytesRead = inputStream.Read(buffer, 0, buffer.Length)) != 0)
            {
                outputStream.Write(buffer, 0, bytesRead);
                bytesWritten += bufferSize;
            }
        }

        /// <summary>
        /// Works like AddFileToZipOld but places the file under the Directory folder inside the
        /// package. It sets the package description to commento on every call, so the last call's
        /// comment is the one kept. Spaces become underscores in the whole relative name, folder
        /// included: Directory "Anno 2" and file "nota 1.pdf" give .\Anno_2\nota_1.pdf before
        /// CreatePartUri builds the part name.
        /// </summary>
        private static void AddFileToZip(string zipFilename, string fileToAdd, string Directory, string commento)
        {
            using (Package zipNew = System.IO.Packaging.Package.Open(zipFilename, FileMode.OpenOrCreate))
            {
                zipNew.PackageProperties.Description = commento;
                Uri uri = PackUriHelper.CreatePartUri(new Uri(("." + @"\" + Directory + @"\" + System.IO.Path.GetFileName(fileToAdd)).Replace(' ', '_'), UriKind.Relative));
                if (zipNew.PartExists(uri))
                {
                    zipNew.DeletePart(uri);
                }
                PackagePart part = zipNew.CreatePart(uri, "", CompressionOption.Normal);
                using (FileStream fileStream = new FileStream(fileToAdd, FileMode.Open, FileAccess.Read))
                {
                    // The part stream is disposed right after the copy, still inside the package's
                    // using block, so its data is complete before the package closes.
                    using (System.IO.Stream dest = part.GetStream())
                    {
                        CopyStream(fileStream, dest);
                    }
                }
            }
        }

        /// <summary>
        /// Checks the parameters and prepares folders for a batch zip, returning the paths through
        /// out values, each set to an empty string first so it is defined on every return. The base
        /// folder comes from PathBaseFileIndicizzati and must be non-empty; the log and App folders
        /// are created under PATH_APPLICAZIONE when missing. DescLotto names both outputs, e.g.
        /// "Lotto5" gives App\Lotto5.zip and Lotto5.txt in the log folder.
        /// </summary>
        public static bool ControlliPreliminariZip(string DescLotto, out string pathLog, out string pathApp, out string NomeCompletoFileZip, out string NomeCompletoFileLog, out string CartellaDiBaseFileDaZippare, out string strMsgErrore)
        {
            strMsgErrore = "";
            pathLog = "";
            pathApp = "";
            NomeCompletoFileZip = "";
            NomeCompletoFileLog = "";
            CartellaDiBaseFileDaZippare = "";
            try
            {
                ClsParametri parametriZip = ClsParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(parametriZip.PathBaseFileIndicizzati) == true)
                {
                    strMsgErrore = "ATTENZIONE: non è stata impostata la cartella base per i file indicizzati e, quindi, non sarà possibile indicizzare, ricercare o effettuare altre operazioni con le categorie. Contattare l'amministratore!";
                    return false;
                }
                else
                {
                    CartellaDiBaseFileDaZippare = parametriZip.PathBaseFileIndicizzati;
                }
               
                //Creazione cartella Log
                if (!ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, ClsFramework.GetCartellaLog, false))
                {
                    strMsgErrore = "Non è stata creata la cartella dei log.";
                    return false;
                }
                pathLog = ClsFramework.PATH_APPLICAZIONE + @"\" + ClsFramework.GetCartellaLog;

                //Creazione cartella App per appoggio
               if (!ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false))
                {
                    strMsgErrore = "Non è stata creata la cartella di appoggio.";
                  
                    return false;
                }
                pathApp = ClsFramework.PATH_APPLICAZIONE + @"\App";

                // DescLotto goes into both file names unchanged, with no check on its characters.
                string Titolo = DescLotto;

                //File zip nella cartella App
                NomeCompletoFileZip = pathApp + @"\" + Titolo + ".zip";
                //File di log
                NomeCompletoFileLog = pathLog + @"\" + Titolo + ".txt";
                   
                return true;
                
               
            }
            catch (Exception eccezione)
            {
                // Exceptions are reported through GeneraErrore rather than strMsgErrore, which
                // stays empty in that case.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di avvio processo per creazione file zip. Err: " + eccezione.Message, ClsStrutture.enumTipoErrore.ErroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Extracts the archive at pathFile into PathDestinazione and returns the folder actually
        /// used through the same ref parameter, which DistribuisciZipAgg relies on. An empty
        /// PathDestinazione means a _TMP folder beside the archive: D:\in\pack.zip extracts to
        /// D:\in\_TMP.
        /// </summary>
        public static bool EstraiFileToPath(string pathFile, ref string PathDestinazione, ref string strErrore)
        {
            try
            {
                if (PathDestinazione == "")
                {
                    PathDestinazione = Path.GetDirectoryName(pathFile);
                    // The _TMP folder is prepared before extraction; if that fails, the method
                    // returns the ImpossibileCreareCartella description.
                    if (!ClsGestoreFiles.CreaCartellaEliminaSeEsistente(PathDestinazione, "_TMP", false))
                    {
                        strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ImpossibileCreareCartella, PathDestinazione, pathFile);
                        return false;
                    }

                    PathDestinazione = Path.Combine(PathDestinazione, "_TMP");

                }

                //correzione prefisso \\?\C:\Temp.
                PathDestinazione = Path.GetFullPath(PathDestinazione);

                ZipWrapper objZip = new ZipWrapper(UtilityBF.PathChilkat());
                if (!objZip.UnlockComponent(KeyChilkatDotNet4))
                {
                    strErrore = objZip.LastErrorText;
                    return false;
                }

                // OpenZip has to succeed before Extract; each failure returns LastErrorText in
                // strErrore.
                if (!objZip.OpenZip(pathFile))
                {
                    strErrore = objZip.LastErrorText;
                    return false;
                }

                if (!objZip.Extract(PathDestinazione))
                {
                    strErrore = objZip.LastErrorText;
                    return false;
                }

                objZip.Dispose();

                return true;
            }
            catch (Exception e)
            {
                strErrore = e.ToString();
                return false;
            }
        }

        /// <summary>
        /// Consente di distribuire sulle componenti dell'applicativo un nuovo zip e il relativo file di aggiornamento
        /// </summary>
        public static bool DistribuisciZipAgg(string nomeFileZip, string nomeFileAgg, out string err)
        {
            // Reads the update folder, extracts nomeFileZip from the program's folder into it,
            // then increments the integer counter kept in nomeFileAgg and copies that file back
            // next to the program. Only that full path returns true. When the update folder does
            // not exist, it returns false with err still null; when extraction fails, it returns
            // false with err from EstraiFileToPath.
            err = null;
            try
            {
                //estraggo il percorso di aggiornamento
                string pathAgg = ClsFramework.LeggiPercorsoAggiornamenti();

                //se il percorso di aggiornamento è stato popolato
                if (pathAgg != null && pathAgg.Length > 0)
                {
                    //estraggo il path corrente di esecuzione
                    string pathCorrente = Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location);  //path della directory di installazione dell'applicativo

                    //verifico se esiste la directory di aggiornamento
                    if (ClsGestoreFiles.EsistenzaCartella(pathAgg, false))
                    {
                        //path di esecuzione
                        pathCorrente = Path.Combine(pathCorrente, nomeFileZip);

                        //estraggo lo zip, se estratto correttamente il path in uscita sarà il path della cartella estratta
                        if (EstraiFileToPath(pathCorrente, ref pathAgg, ref err))
                        {
                            //cerco, in questa directory, i file che corrispondono al pattern nomeFileAgg
                            string[] resxaggFiles = Directory.GetFiles(pathAgg, nomeFileAgg);
                            // nomeFileAgg is used as a GetFiles search pattern, so it can match
                            // several files. No match creates the file with "0", which the
                            // increment below turns into 1; more than one match is an error.
                            if (resxaggFiles.Length == 0)       //il file non esiste?
                            {
                                //lo creo
                                if (!ClsGestoreFiles.ScriviFile(pathAgg, nomeFileAgg, "0", false, ref err))
                                {
                                    return false;
                                }
                            }
                            else if (resxaggFiles.Length > 1)   //i file corrispondenti sono più di uno
                            {
                                err = string.Format("Nella cartella {0} è stato trovato più di un file che corrisponde al pattern {1}", pathAgg, nomeFileAgg);
                                return false;
                            }

                            //path assoluto del file nomeFileAgg
                            string pathFileResx = Path.Combine(pathAgg, nomeFileAgg);

                            //leggo il file di aggiornamento risorse
                            string[] lines = File.ReadAllLines(pathFileResx);
                            // Only the first line is read as the version; a file holding 7 is
                            // rewritten as 8.
                            if (lines.Length == 0)
                            {
                                err = string.Format("Il file {0} è vuoto", pathFileResx);
                                return false;
                            }

                            //estraggo il numero della versione
                            int nVersione;
                            if (!int.TryParse(lines[0], out nVersione))
                            {
                                err = string.Format("Nel file {0} non è presente un valore numerico valido", pathFileResx);
                                return false;
                            }

                            //inremento di uno la versione
                            string newVersion = Convert.ToString(++nVersione);

                            //riscrivo nel file la nuova versione
                            ClsGestoreFiles.FileWriteAllText(pathFileResx, newVersion, false);

                            //copio nella directory corrente il nuovo file di aggiornamento
                            ClsGestoreFiles.CopiaFile(pathFileResx, Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location), nomeFileAgg), TipoImpersonator.none);

                            // After the copy, the counter file next to the program matches the one
                            // in the update folder.
                            return true;
                        }
                    }

                }
                else
                {
                    // A null or empty update path is the only case that sets
                    // ErroreAggiornamentoRisorse.
                    err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreAggiornamentoRisorse);
                }

            }
            catch (UnauthorizedAccessException)
            {
                // Permission errors and missing-folder errors map to descriptions from clsErrori;
                // any other exception returns its full text.
                err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.AccessoRisorse);
            }
            catch (DirectoryNotFoundException)
            {
                err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NessunFile);
            }
            catch (Exception e)
            {
                err = e.ToString();
            }


            // Branches without their own return end here with false.
            return false;
        }
    }
}
