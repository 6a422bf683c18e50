/*
 * Imports signed electronic-invoice files in two passes through a working folder. PreElaborazione
 * scans a source folder for .xml.p7m files and skips those already archived in the category. For
 * each remaining file it reads the transmission header from the extracted content, copies the
 * signed file into PathAppoggio\XML under a header-based name, and moves the source into
 * Elaborati. ElaborazioneFile then needs that XML folder: it builds a ClsDocumento for each file
 * via ClsFE_Consolle, saves it, registers it in the FE console as RECUPERATO, and moves it to
 * ElaboratiFE. Per-file problems go only to the log.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.IO;
using DB;
namespace GestoreFramework
{
    public class clsImportUtility
    {
        /// <summary>
        /// Signed-files folder: the base path from RALVENIA_Parametri with a fixed "Cartella
        /// Firmati" subfolder appended.
        /// </summary>
        public static string GetPathFileFirmati()
        {
            return Path.Combine(RALVENIA_Parametri.GetPathBaseFileFirmati(), "Cartella Firmati");
        }

        /// <summary>
        /// Builds one filter, PathFile like '%'+nomefile, so any document in the category whose
        /// stored path ends with the name counts; e.g. IT01_1.xml matches ...\old\IT01_1.xml. A
        /// null or empty result means not archived.
        /// </summary>
        private bool chekFileArchiviato(string nomefile , int idcategoria)
        {
            List<Utility.ClsFiltroGenerico> filtri = new List<Utility.ClsFiltroGenerico>();
            Utility.ClsFiltroGenerico filtro = new Utility.ClsFiltroGenerico();
            filtro.NomeFiltro = "PathFile";
            filtro.Operatore = "like";

            filtro.Valore = "%" + nomefile;
            filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
            filtri.Add(filtro);

            List<int> docFirmati = ClsDocumento.GetListaDocumenti(idcategoria, filtri);
            if (docFirmati != null)
            {
                if (docFirmati.Count > 0)
                {
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Progress notifications. OnElaborazione raises the event with an EventArgsElaborazione
        /// and does nothing when no handler is attached.
        /// </summary>
        public event EventHandler Elaborazione;
        protected virtual void OnElaborazione(EventArgsElaborazione e)
        {
            if (Elaborazione != null)
                Elaborazione(this, e);
        }
        /// <summary>
        /// Returns false only when a working folder already exists or an exception escapes;
        /// otherwise it returns true, with each file's outcome recorded in logElaborazione.
        /// logElaborazione is reassigned, not appended to, once the files are listed.
        /// </summary>
        public bool PreElaborazione(string pathFirmati, string PathAppoggio, int idcategoria,   ref string errore , ref string logElaborazione)
        {
            try
            {
                OnElaborazione(new EventArgsElaborazione(0, 0, "Controlli"));
                ClsSecurity objCheckUtility = new ClsSecurity();
                // Both XML and Elaborati must be absent, since their presence is taken as a
                // previous run not yet cleared. A run that stops at the Elaborati check has
                // already created XML, so the next run stops at this first check.
                string DirXML = System.IO.Path.Combine(PathAppoggio, "XML");
                if (Directory.Exists(DirXML))
                {
                    errore = "Path: " + DirXML + " esistente, elaborazione sospesa";
                    return false;
                }
                else
                    Directory.CreateDirectory(DirXML);

                string DirElab = System.IO.Path.Combine(PathAppoggio, "Elaborati");
                if (Directory.Exists(DirElab))
                {
                    errore = "Path: " + DirElab + " esistente, elaborazione sospesa";
                    return false;
                }
                else
                    Directory.CreateDirectory(DirElab);



                // The listing is recursive, so files in subfolders of pathFirmati are included.
                // Its length fixes the count used by the progress events.
                string[] Files = System.IO.Directory.GetFiles(pathFirmati, "*.*", SearchOption.AllDirectories);
                OnElaborazione(new EventArgsElaborazione(0, Files.Length, "Elaborazione File"));
                logElaborazione = "Numero file da elaborare: " + Files.Length + Environment.NewLine;
                int i = 0;
                foreach (string FileElaborazione in Files)
                {
                    i++;
                    OnElaborazione(new EventArgsElaborazione(Files.Length, i, "Elaborazione File"));
                    string sEstenzioneFile = "";
                    // A file is accepted only when its last eight characters equal .xml.p7m
                    // ignoring case; e.g. INV.XML.P7M passes. Paths of eight characters or fewer
                    // keep an empty suffix and are rejected with a log line.
                    if (FileElaborazione.Length > 8)
                        sEstenzioneFile = FileElaborazione.Substring(FileElaborazione.Length - 8);
                    if (sEstenzioneFile.Trim().ToLower() != ".xml.p7m".Trim().ToLower())
                    {
                        logElaborazione += "Elaborazione nome file: " + FileElaborazione + " uniche estenzioni ammesse .xml.p7m ." + Environment.NewLine;
                    }
                    else
                    {
                        // Removes only the final .p7m; e.g. IT01_1.xml.p7m gives IT01_1.xml. That
                        // value is both the name looked up in the archive and the source of ExtSrc
                        // (.xml).
                        string FileOriginario = System.IO.Path.GetFileNameWithoutExtension(FileElaborazione);

                        //verifico se è stato già archiviato il file
                        if (chekFileArchiviato(FileOriginario  , idcategoria))
                        {
                            logElaborazione += "Elaborazione nome file: " + FileElaborazione + " File presente nel database." + Environment.NewLine;
                            continue;
                        }

                        logElaborazione += "Elaborazione nome file: " + FileElaborazione + ". ";
                        string FileDaArchiviare;
                        string ExtSrc = System.IO.Path.GetExtension(FileOriginario);
                        // Extraction runs with the module-bypass flag set and without
                        // impersonation. When it returns false, nothing is logged beyond the file
                        // name already written, and the file stays where it is.
                        if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(FileElaborazione, out FileDaArchiviare, ExtSrc, true, false))
                        {

                            if (string.IsNullOrEmpty(FileDaArchiviare))
                            {
                                logElaborazione += "Errore nell'estrazione del file in chiaro. " + Environment.NewLine;
                            }
                            else
                            {
                                //Cerco di decodificare il nome file con il formato  dei file xml delle fatture
                                XmlTextReader xtareader = new XmlTextReader(FileDaArchiviare);
                                xtareader.XmlResolver = null;
                                XmlDocument wXDoc = new XmlDocument();
                                wXDoc.Load(xtareader);
                                xtareader.Close();
                                XmlElement root = wXDoc.DocumentElement;
                                // The XPath expressions are relative to the document element and
                                // use no namespace manager, so they match only unprefixed
                                // children. If any of the three nodes is missing, the file is
                                // skipped and stays in pathFirmati.
                                XmlNode xCodTrasmittente = root.SelectSingleNode("FatturaElettronicaHeader/DatiTrasmissione/IdTrasmittente/IdCodice");
                                XmlNode xPaeseTrasmittente = root.SelectSingleNode("FatturaElettronicaHeader/DatiTrasmissione/IdTrasmittente/IdPaese");
                                XmlNode xPrognotivoInvio = root.SelectSingleNode("FatturaElettronicaHeader/DatiTrasmissione/ProgressivoInvio");
                                if (xCodTrasmittente == null || xPaeseTrasmittente == null || xPrognotivoInvio == null)
                                {
                                    logElaborazione += "ATTENZIONE dati di trasmissione mancanti nel file. Il file non è stato importato" + Environment.NewLine;
                                    continue;
                                }
                                // Target name is country + code + "_" + progressive; e.g. IT,
                                // 01234567890 and 00001 give IT01234567890_00001.xml.p7m.
                                string sNomeFile = xPaeseTrasmittente.InnerText + xCodTrasmittente.InnerText + "_" + xPrognotivoInvio.InnerText + ".xml.p7m";
                                sNomeFile = System.IO.Path.Combine(DirXML, sNomeFile);
                                // The name comes from file content, so the combined path is
                                // resolved and its folder compared with the XML folder. A value
                                // containing separators or .. that resolves elsewhere is rejected
                                // instead of written.
                                string sCartellaDestinazione = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(sNomeFile));
                                string sCartellaXML = System.IO.Path.GetFullPath(DirXML).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar);

                                if (!string.Equals(sCartellaDestinazione, sCartellaXML, StringComparison.OrdinalIgnoreCase))
                                {
                                    logElaborazione += "ATTENZIONE il nome file ricavato dai dati di trasmissione non è valido: '" + sNomeFile + "'. Il file non è stato importato" + Environment.NewLine;
                                }
                                else if (File.Exists(sNomeFile))
                                {
                                    logElaborazione += "ATTENZIONE esiste già un file con lo stesso nome file: '" + sNomeFile + "'. Il file non è stato importato" + Environment.NewLine;
                                }
                                else
                                {
                                    // The signed file is copied, not the extracted content, and
                                    // the source is then moved into Elaborati under its own name.
                                    // If Elaborati already holds that name, File.Move throws and
                                    // the outer catch ends the whole run.
                                    File.Copy(FileElaborazione, sNomeFile);
                                    string sNewPath = System.IO.Path.Combine(DirElab, System.IO.Path.GetFileName(FileElaborazione));
                                    File.Move(FileElaborazione, sNewPath);
                                    logElaborazione += " File elaborato correttamente ('" + sNomeFile + "'." + Environment.NewLine;
                                }
                            }
                        }
                    }



                }

                // True even when every file was skipped or failed; callers must read
                // logElaborazione for per-file results.
                return true;

            }
            catch (Exception ex)
            {
                // Appended, so any text already in errore is kept.
                errore += Environment.NewLine + "ERRORE:" + ex.ToString();
                return false;
            }

        }

        /// <summary>
        /// Second pass over the files PreElaborazione placed in PathAppoggio\XML.
        /// bRinominafileParametro is only passed on to the import call.
        /// </summary>
        public bool ElaborazioneFile(string PathAppoggio, int idcategoria, ref string errore, ref string logElaborazione , bool bRinominafileParametro)
        {
            try
            {
                OnElaborazione(new EventArgsElaborazione(0, 0, "Controlli"));
              
                ClsSecurity objCheckUtility = new ClsSecurity();

                // Unlike PreElaborazione, this pass stops unless the ARCHSOST module is enabled on
                // the computer.
                if (objCheckUtility.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.ARCHSOST) == false)
                {
                    errore = "Modulo bf non abilitato";
                    return false;
                }

                // The XML folder must already exist, as PreElaborazione creates it, while
                // ElaboratiFE must not, so ElaboratiFE must be cleared before the next run.
                string DirXML = System.IO.Path.Combine(PathAppoggio, "XML");
                if (!Directory.Exists(DirXML))
                {
                    errore = "Path: " + DirXML + "non  esistente, elaborazione sospesa";
                    return false;
                }

                string DirElab = System.IO.Path.Combine(PathAppoggio, "ElaboratiFE");
                if (Directory.Exists(DirElab))
                {
                    errore = "Path: " + DirElab + " esistente, elaborazione sospesa";
                    return false;
                }
                else
                    Directory.CreateDirectory(DirElab);


                string[] Files = System.IO.Directory.GetFiles(DirXML, "*.*", SearchOption.AllDirectories);
                OnElaborazione(new EventArgsElaborazione(0, Files.Length, "Elaborazione File"));
                logElaborazione = "Numero file da elaborare: " + Files.Length + Environment.NewLine;

                // Declared once and reset for every accepted file below, so values filled by
                // reference for one file do not carry into the next. IdFE_Consolle is not reset
                // here; it is passed by reference to AggiornaConsollePostImport.
                string Err;
                ClsDocumento oDocOut = new ClsDocumento();
                string TsumEnte = "";
                bool PresenteCondominio;
                ClsFE_TipoDocumento oFE_TipoDocumento = new ClsFE_TipoDocumento();
                DateTime DataProtocollo;
                string NumeroProtocollo;
                string ErrorWs;
                string Fe_Utente;

                string Fe_Password;
                string Fe_IdCodiceAOO;
                string FatturaElettronicaBody_IdFE;
                int IdFE_Consolle = 0;

                #region OnElaborazione
                int i = 0;
                #endregion
                foreach (string sPathFileElaborazione in Files)
                {
                    #region OnElaborazione
                    i++;
                    OnElaborazione(new EventArgsElaborazione(Files.Length, i, "Elaborazione File"));
                    #endregion
                    string sEstenzioneFile = "";
                    if (sPathFileElaborazione.Length > 8)
                        sEstenzioneFile = sPathFileElaborazione.Substring(sPathFileElaborazione.Length - 8);

                    if (sEstenzioneFile.Trim().ToLower() != ".xml.p7m".Trim().ToLower())
                    {
                        logElaborazione += "Elaborazione nome file: " + sPathFileElaborazione + " uniche estenzioni ammesse .xml.p7m ." + Environment.NewLine;
                    }
                    else
                    {

                        Err = "";
                        oDocOut = new ClsDocumento();
                        TsumEnte = "";
                        PresenteCondominio = false;
                        oFE_TipoDocumento = new ClsFE_TipoDocumento();
                        DataProtocollo = new System.DateTime();
                        NumeroProtocollo = "";
                        ErrorWs = "";
                        Fe_Utente = "";

                        Fe_Password = "";
                        Fe_IdCodiceAOO = "";
                        FatturaElettronicaBody_IdFE = "";

                        // Parses the file into oDocOut and fills the type, protocol, credential
                        // and identifier outputs by reference. On a false result the file is
                        // logged and stays in the XML folder.
                        if (ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(sPathFileElaborazione, true,
                                                                                  true,
                                                                                  ref TsumEnte, ref PresenteCondominio, ref oFE_TipoDocumento, ref Err, ref oDocOut, ref DataProtocollo, ref NumeroProtocollo, ref ErrorWs, ref Fe_Utente, ref Fe_Password, ref Fe_IdCodiceAOO, ref FatturaElettronicaBody_IdFE, bRinominafileParametro))
                        {
                            // The saved document keeps the signed file: its stream, full path and
                            // name all come from the .xml.p7m path, and MantieniFileOriginale is
                            // set before saving.
                            oDocOut.LoadStreamFromfile(sPathFileElaborazione, false);
                            oDocOut.PathCompletoFile = sPathFileElaborazione;
                            string Nome = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(sPathFileElaborazione);
                            oDocOut.SetNomeFile(Nome);

                            oDocOut.MantieniFileOriginale = true;

                            string sqlErr = "";
                            if (!oDocOut.SalvaDocumento())
                            {
                                logElaborazione += "Elaborazione nome file: " + sPathFileElaborazione + " Errore nel salvataggio del file ." + Environment.NewLine;
                            }
                            else
                            {

                                // When the body carries an IdFE value, a matching
                                // ClsASImprontaInfAnagrafiDitte record replaces the TsumEnte
                                // returned by the import; with no match, the import's value stays.
                                if (FatturaElettronicaBody_IdFE != string.Empty)
                                {
                                    ClsASImprontaInfAnagrafiDitte Aff = ClsASImprontaInfAnagrafiDitte.GetByTitContab_CodFiscale(FatturaElettronicaBody_IdFE);
                                    if (Aff != null)
                                    {
                                        TsumEnte = Aff.Codice;
                                    }
                                }


                                logElaborazione += "Elaborazione nome file: " + sPathFileElaborazione + " salvataggio del file effettuato. ";
                                // On success IdFE_Consolle identifies the console row, which is
                                // then reloaded and tagged RECUPERATO.
                                if (!ClsFE_Consolle.AggiornaConsollePostImport(false, TsumEnte, PresenteCondominio, oFE_TipoDocumento, oDocOut, ref IdFE_Consolle, ref Err))
                                {
                                    logElaborazione += " Errore nellinserimento in consolle FE. Err:" + Err + Environment.NewLine;
                                }
                                else
                                {
                                    ClsFE_Consolle objFeConsolle = new ClsFE_Consolle();
                                    ClsFE_Consolle FeConsolle = objFeConsolle.GetByPk(IdFE_Consolle);
                                    FeConsolle.DocTipo = "RECUPERATO";
                                    FeConsolle.Update(ref sqlErr);

                                    // Only files that reached the console are moved to
                                    // ElaboratiFE. A file saved as a document but not inserted in
                                    // the console stays in XML and is listed again by a later run.
                                    string sNewPath = System.IO.Path.Combine(DirElab, System.IO.Path.GetFileName(sPathFileElaborazione));
                                    File.Move(sPathFileElaborazione, sNewPath);

                                    logElaborazione += " Inserimento in consolle FE effettuato." + Environment.NewLine;
                                }
                            }


                        }
                        else
                        {
                            logElaborazione += "Elaborazione nome file: " + sPathFileElaborazione + " uniche estenzioni ammesse .xml.p7m ." + Environment.NewLine;
                        }
                    }



                }

                // True regardless of per-file results, as in PreElaborazione.
                return true;

            }
            catch (Exception ex)
            {
                errore += Environment.NewLine + "ERRORE:" + ex.ToString();
                return false;
            }

        }
    }
}
