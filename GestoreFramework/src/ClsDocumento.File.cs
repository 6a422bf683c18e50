/*
 * Provides the file side of ClsDocumento: removing the stored file with its database record,
 * building the display file name from the category's naming rules, reading signature data, copying
 * files for lot signing, and moving working copies between the archive and local folders. The
 * deletion flow calls CancellaRecord after the blocking checks, and it relocates the indexed and
 * signed files to the user's CartellaScollegati tree. Downloads record their destination in
 * pathCompletoFileDowload, which a later save reloads through LoadStreamFromfile and
 * DeleteDowloadFile removes. Signature methods build a ClsDigitalSign that shares this object's
 * message sender, and initialise and instantiate it before use.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using Utility;
using System.IO;
using System.IO.Compression;
using GestoreMessaggi;
using GestoreFiles;
using VELTADEX_Utility_Cript;

namespace GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        #region Metodi Privati

        //***************************************************************************
        //** METODI PRIVATI
        //***************************************************************************



        //***************************************************************************
        /// <summary>
        /// CancellaRecord
        /// 
        /// Esegue la cancellazione del documento nella Categoria
        /// </summary>
        //***************************************************************************
        private bool CancellaRecord(string nomeCategoria, string pathFileAssociato_Relativo, int codLottoAssociato)
        {
            #region Dichiarazioni
            // Deletes the document record and then relocates its files. On failure, the XML result
            // from the database layer is placed in the error message. After a successful delete, a
            // GDPR event is logged. The indexed file, and for signed documents its .p7m, .tsd and
            // plain signed versions, are then passed to the file layer with a target path under
            // the user's CartellaScollegati.
            const string NomeMetodo = "CancellaRecord";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            #endregion
            try
            {
                #region Istruzioni
                string XMLRisultato = String.Empty;
                // The first argument tells the database layer whether the current login is an
                // administrator; the lot code is -1 when no lot applies.
                if (!DB.EntityDinamica.EseguiCancellazioneDocumento(ClsSecurity.IsUtenteAmministratore(ClsFramework.Login),
                                                                    ClsFramework.Login,
                                                                    ClsFramework.CodiceDitta,
                                                                    nomeCategoria,
                                                                    Convert.ToInt32(this.idCategoria), 
                                                                    Convert.ToInt32(this.idDocumento), 
                                                                    codLottoAssociato, 
                                                                    out XMLRisultato))
                {
                     ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_CANCELLAZIONE_RECORD, XMLRisultato), ClsStrutture.enumTipoErrore.ERRORE);
                    return false;
                }
                //Inserimento eventi LOG GDPR
                ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.CancellazioneFileArchivioSostitutivo, IdCategoria.Value, idDocumento.Value);


                #endregion

                //****************************************************
                //** 09/09/2020 - Se necessario cancella file 
                //** dalle cartelle file 
                //** 1) File indicizzato 
                //** 2) Cartella file spostati se previsti 
                //** 3) File firmato se previsto 
                //****************************************************
                int intIdCategoria = Convert.ToInt32(this.IdCategoria);
                String selectPathRelativo = GestoreFiles.ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(this.IdCategoria), Convert.ToInt32(this.IdDocumento), ClsFramework.CodiceDitta);
                string pathFileScollegati = string.Empty;
                string nomeFile = string.Empty;

                //Recupero informazioni login
                ClsUtenti log = new ClsUtenti();
                // The current user's profile supplies CartellaScollegati, the base of the target
                // paths below.
                log.GetUtenteCorrente();            

                // The indexed file path is the base folder plus the relative path stored on the
                // document, joined with a backslash.
                if (GestoreFiles.ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out nomeFile))
                {
                    nomeFile = nomeFile + "\\" + pathFileAssociato_Relativo;
                    //Cartella file scollegati
                    if (string.IsNullOrEmpty(log.CartellaScollegati))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, clsErrori.enumTipoErrore.CARTELLA_SCOLLEGATI_NON_SPECIFICATA, ClsStrutture.enumTipoErrore.ERRORE);
                        return false;
                    }
                    pathFileScollegati = GestoreFiles.ClsGestoreFiles.GetPathFileScollegati(intIdCategoria, log.CartellaScollegati, nomeFile, true);
                    GestoreFiles.ClsGestoreFiles.DeleteCopiaFileNochekCripato(nomeFile, pathFileScollegati, TipoImpersonator.SYSTEM);
                }

                //Cancellazione file firmato 
                if (this.IsFirmato)
                {
                    if (GestoreFiles.ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out nomeFile))
                    {
                        String nomeFileTemp = String.Empty;
                        // Signed copies live in a parallel tree: the relative path has 'Cartella
                        // Indicizzati' replaced by 'Cartella Firmati'. Each variant is handled
                        // only if it exists, so a document with only a .p7m envelope handles just
                        // that file.
                        nomeFile = nomeFile + "\\" + pathFileAssociato_Relativo.Replace("Cartella Indicizzati", "Cartella Firmati");

                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeFile + ".p7m", true))
                        {
                            String fileChecked_nomefile = nomeFile + ".p7m";
                            String ScollegatiDaEliminare_File = GestoreFiles.ClsGestoreFiles.GetPathFileScollegati(intIdCategoria, log.CartellaScollegati, nomeFile + ".p7m", true);

                            GestoreFiles.ClsGestoreFiles.DeleteCopiaFileNochekCripato(fileChecked_nomefile, ScollegatiDaEliminare_File, TipoImpersonator.SYSTEM);
                        }

                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeFile + (".tsd"), true))
                        {
                            String fileChecked_nomefile = nomeFile + (".tsd");
                            String pathFile = GestoreFiles.ClsGestoreFiles.GetPathFileScollegati(intIdCategoria, log.CartellaScollegati, nomeFile + (".tsd"), true);

                            GestoreFiles.ClsGestoreFiles.DeleteCopiaFileNochekCripato(fileChecked_nomefile, pathFile, TipoImpersonator.SYSTEM);
                        }

                        // The plain signed file is sent to pathFileScollegati, the target computed
                        // for the indexed file above, through DeleteCopiaFile rather than
                        // DeleteCopiaFileNochekCripato.
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeFile, true))
                        {
                            String strPath = nomeFile;
                           
                            String pathDestinazione = pathFileScollegati;
                            GestoreFiles.ClsGestoreFiles.DeleteCopiaFile(strPath, pathDestinazione, TipoImpersonator.SYSTEM);
                        }
                    }
                }

                log = null;
                //Fine 

                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, "Si è verificata la seguente eccezione nella routine di cancellazione record da Categoria:" + exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        //***************************************************************************
        /// <summary>
        /// CompressioneFile 
        /// 
        /// Comprime il file segnalato
        /// ritorna:
        /// .True se la compressione è avvenuta
        /// .False se la compressione non è avvenuta
        /// bFileCompresso se la compressione è avvenuta 
        /// </summary>
        //***************************************************************************
        public bool CompressioneFile(string pathFileOriginale, string estensione, out string pathFileFinale, out bool bFileCompresso)
        {
            #region Dichiarazioni
            const string NomeMetodo = "CompressioneFile";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            #endregion

            #region Istruzioni
            // Non-PDF files and disabled compression both return true, with pathFileFinale set to
            // the input path and bFileCompresso false. The extension test is an exact,
            // case-sensitive match on '.pdf', so '.PDF' counts as not PDF.
            pathFileFinale = String.Empty;

            //Step di default 
            bFileCompresso = false;
            #endregion

            try
            {
                if (!(estensione.Equals(".pdf")))
                {
                    pathFileFinale = pathFileOriginale;
                    return true;
                }

                bool bComprimiInArchiviazione;
                int sogliaCompressioneInKByte;

                // Recupero parametri comuni  
                this.GetParametriCompressione(out bComprimiInArchiviazione, out sogliaCompressioneInKByte);

                //*****************************
                //* Verifica dei parametri    *
                //*****************************
                if (!bComprimiInArchiviazione)
                {
                    pathFileFinale = pathFileOriginale;
                    return true;
                }            

                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, "Si è verificata la seguente eccezione nella routine di verifica compressione file:" + exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }

        //***************************************************************************
        /// <summary>
        /// GetParametriCompressione
        /// </summary>
        //***************************************************************************
        public bool GetParametriCompressione(out bool bComprimiInArchiviazione, out int sogliaCompressioneInKByte)
        {
            #region Dichiarazioni
            // Reads the compression settings. bComprimiInArchiviazione is true only when the
            // parameter is exactly 'S'. The threshold in kilobytes is converted from the stored
            // parameter, and a non-integer value makes Convert.ToInt32 throw. The catch then sets
            // false and 0, raises the error and returns false.
            const string NomeMetodo = "GetParametriCompressione";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            string selectString = string.Empty;
            #endregion
            try
            {

                if (DB.Parametri.GetComprimiFileInArchiviazione().Equals("S"))
                {
                    bComprimiInArchiviazione = true;
                }
                else
                {
                    bComprimiInArchiviazione = false;
                }

                sogliaCompressioneInKByte = Convert.ToInt32(DB.Parametri.GetSogliaCompressione());

                //Messaggio compressione non riuscita
                string mex = DB.Parametri.GetMessaggioCompressioneNonRiuscita();


                return true;
            }
            catch (Exception exc)
            {
                bComprimiInArchiviazione = false;
                sogliaCompressioneInKByte = 0;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }
        }
        //***************************************************************************
        /// <summary>
        /// validaSalvataggioDocumento
        /// </summary>
        //***************************************************************************
        public bool ValidaSalvataggioDocumento(bool bInserimento)
        {
            // An insert is always allowed; an update is refused while the file is linked to lots
            // that are not open.
            if (!bInserimento)
            {
                if (ClsArchiviazSostitutiva.IsFileCollegatoALottiNonAperti(Convert.ToInt32(IdCategoria), Convert.ToInt32(IdDocumento)))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Validates each body field's value against its data type and replaces it with the
        /// converted text. It stops at the first invalid field and returns false, so fields before
        /// it have already been rewritten while later ones are untouched.
        /// </summary>
        private bool ValidaCampo()
        {
            foreach(ValoriCorpoDocumento vcd in _valoriCorpo)
            {
                string valoreConvertito = String.Empty;
                bool valCampo = vcd.ValidaTipoDato(out valoreConvertito);
                if (!valCampo)
                {
                  return false;
                }
                vcd.Valore = valoreConvertito;
            }
            return true;
        }

        #endregion

        #region STATIC
        public static DateTime GetDataInizioValiditaCategoriaInLottiDiUnaTipologiaImprontaInformatica(string nomeCategoria, string nomeCampo, string nomeCampoId, int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta, int codCategoria)
        {
            // Pure delegation to the database layer; no checks are made here.
            return DB.EntityDinamica.GetDataInizioValiditaCategoriaInLottiDiUnaTipologiaImprontaInformatica(nomeCategoria, nomeCampo, nomeCampoId, annoFiscale, codiceDitta, codAnagrafeDittaImprInf, codTipoDocImpronta, codCategoria);
        }

        public static DateTime GetDataFineValiditaCategoriaInLottiDiUnaTipologiaImprontaInformatica(string nomeCategoria, string nomeCampo, string nomeCampoId, int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta, int codCategoria)
        {
            // Counterpart of the start-date lookup above, returning the end of validity for the
            // same arguments.
            return DB.EntityDinamica.GetDataFineValiditaCategoriaInLottiDiUnaTipologiaImprontaInformatica(nomeCategoria, nomeCampo, nomeCampoId, annoFiscale, codiceDitta, codAnagrafeDittaImprInf, codTipoDocImpronta, codCategoria);
        }
        #endregion

        #region METODI PUBLICI

        /// <summary>
        /// getNomeFile
        /// </summary>
        public string getNomeFile()
        {
            // Default form: the name with its extension, with the rules applied when the category
            // has any.
            return getNomeFile(true);
        }
        public string getNomeFile(bool conEstensione)
        {
            return getNomeFile(conEstensione, false);
        }
        public string getNomeFile(bool conEstensione, bool IgnoraPathFile)
        {
            #region Dichiarazioni
            const string NomeMetodo = "getNomeFile";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            #endregion

            try
            {
                // The base name comes from PathCompletoFile or, with IgnoraPathFile, from the
                // 'NomeFileOriginale' field (empty when that field is missing). This base is used
                // only when the category has no naming rules; with rules, the name is built piece
                // by piece instead.
                string value = "";
                if (!IgnoraPathFile)
                {
                    value = System.IO.Path.GetFileName(this.PathCompletoFile);
                    if (!conEstensione)
                    {
                        value = System.IO.Path.GetFileNameWithoutExtension(this.PathCompletoFile);
                    }
                }
                else
                {
                    //colonna NomeFileOriginale (reperisco e leggo campi corpo)
                    ValoriCorpoDocumento vc = this.ValoriCorpo.Find(delegate(ValoriCorpoDocumento c)
                    {
                        return c.CorpoCat.Nome.Equals("NomeFileOriginale");
                    });
                    if (vc != null)
                        value = vc.Valore;
                }
                List<ClsRegolaNomeFile> regoleNomeFile = null;
                if (this.idCategoria.HasValue)
                {
                    regoleNomeFile = ClsRegolaNomeFile.GetRegolaFile(this.idCategoria.Value);
                }
                //non ci sono regole - copio nome del file
                if (regoleNomeFile == null)
                {
                    // Without rules, the base name is returned through GetFileWithoutENCR and the
                    // extension handling at the end does not run. With IgnoraPathFile false and
                    // conEstensione false, the name is already without extension.
                    return VELTADEX_Utility_Cript.ClsHelperCripty.GetFileWithoutENCR(value);
                } 
                //verifico che almeno ci sia un parametro impostato altrimenti propongo nome del file normalmente estratto dal path
                if (regoleNomeFile.Count == 0)
                {
                    return VELTADEX_Utility_Cript.ClsHelperCripty.GetFileWithoutENCR(value);
                }

                /////////////////////////////////////////////////////////////////
                //ciclo costruzione nome file in base alle regole sulla categoria
                //estraggo i valori in base alle regole 
                /////////////////////////////////////////////////////////////////
                System.String nomeFile = string.Empty;
                string NomeFileValoreTemp = "";
                // Each rule appends one piece, in list order. CAT appends a field value, DF1 a
                // date as day-month-year, DF2 a date as year-month-day, and COS a constant. A rule
                // whose field is missing, or whose date does not parse, is skipped through
                // continue, which moves to the next rule. Other Utilizzo codes add nothing.
                foreach (ClsRegolaNomeFile rnf in regoleNomeFile)
                {
                    switch (rnf.Utilizzo)
                {
                    case "CAT": // Campo
                            // aggiungo pezzo definito                        
                            ValoriCorpoDocumento val_Campo = this.ValoriCorpo.Find(delegate(ValoriCorpoDocumento x)
                            {
                                return x.CorpoCat.NumCampo == rnf.NumCampo;
                            });
                            if (val_Campo == null)
                                continue;

                            NomeFileValoreTemp = val_Campo.Valore;

                            //logica per gestire il campo "NomeFileDaCostruire" da far recuperare all'utente dalla lettura di "NomeFileOriginale"
                            if (val_Campo.CorpoCat.Nome == "NomeFileOriginale")
                            {
                                // For the 'NomeFileOriginale' field the stored value is reduced to
                                // a file name without extension, so a stored path adds only the
                                // bare name.
                                NomeFileValoreTemp = ClsGestoreFiles.GetNomeFilesFromPathWithoutEst(val_Campo.Valore);
                            }
                            // Values at least Lunghezza long are cut to Lunghezza for types 'A'
                            // and 'D' and kept whole for other types. Shorter values are padded to
                            // Lunghezza with '0' for types 'N' and 'V', and kept as they are
                            // otherwise. Example: with Lunghezza 5, 'ABCDEFG' of type 'A' adds
                            // 'ABCDE', and '42' of type 'N' adds a five-character string padded
                            // with '0'. A null Lunghezza makes the comparison false and sends the
                            // value to the shorter branch.
                            if (NomeFileValoreTemp.Length >= rnf.Lunghezza)
                            {
                                // se il valore è di tipo alfanumerico 
                                if (val_Campo.CorpoCat.Tipo.Equals("A") || val_Campo.CorpoCat.Tipo.Equals("D"))
                                {
                                    // exec le prime x lettere 
                                    nomeFile = nomeFile + NomeFileValoreTemp.Substring(0, rnf.Lunghezza.Value);
                                }
                                else // caso di tipo numerico 
                                {
                                    nomeFile = nomeFile + NomeFileValoreTemp;
                                }
                            }
                            else
                            {
                                // se il valore è di tipo numerico aggiungo zero
                                // frontali 
                                if (val_Campo.CorpoCat.Tipo.Equals("N") || val_Campo.CorpoCat.Tipo.Equals("V"))
                                {
                                    string strValCampo = ClsFunzioni.GetStringaLunghezzaFissa(NomeFileValoreTemp, rnf.Lunghezza.Value, '0');
                                    nomeFile = nomeFile + strValCampo;
                                }
                                else
                                {
                                    nomeFile = nomeFile + NomeFileValoreTemp;
                                }
                            }

                        break;

                    case "DF1": // Dato Fisso 1                       
                            // aggiungo pezzo definito                        
                            ValoriCorpoDocumento val_df1 = this.ValoriCorpo.Find(delegate(ValoriCorpoDocumento x)
                            {
                                return x.CorpoCat.NumCampo == rnf.NumCampo;
                            });
                            if (val_df1 == null)
                                continue;

                       
                            DateTime dataConvert = DateTime.MinValue;
                            if (!DateTime.TryParse(val_df1.Valore, out dataConvert))
                                continue;
                            // The date becomes eight characters: two-digit day, two-digit month
                            // and four-digit year. A Lunghezza of 4 keeps only day and month, and
                            // 2 only the day.
                            string sgg1 = ClsFunzioni.GetStringaLunghezzaFissa(dataConvert.Day.ToString(), 2, '0');
                            string smm1 = ClsFunzioni.GetStringaLunghezzaFissa(dataConvert.Month.ToString(), 2, '0');
                            string syyyy1 = ClsFunzioni.GetStringaLunghezzaFissa(dataConvert.Year.ToString(), 4, '0');
                            String strVal = sgg1 + smm1 + syyyy1;
                            if (strVal.Length >= rnf.Lunghezza)
                                nomeFile = nomeFile + strVal.Substring(0, rnf.Lunghezza.Value);
                            else
                                nomeFile = nomeFile + strVal;

                        break;

                    case "DF2": // Dato Fisso 2
                            // aggiungo pezzo definito                        
                            ValoriCorpoDocumento val_df2 = this.ValoriCorpo.Find(delegate(ValoriCorpoDocumento x)
                            {
                                return x.CorpoCat.NumCampo == rnf.NumCampo;
                            });
                            if (val_df2 == null)
                                continue;

                            DateTime dataConvert_2 = DateTime.MinValue;
                            if (!DateTime.TryParse(val_df2.Valore, out dataConvert_2))
                                continue;

                            // Here the order is year, month, day, so a Lunghezza of 4 keeps just
                            // the year and 6 keeps the year and month.
                            string syyyy2 = ClsFunzioni.GetStringaLunghezzaFissa(dataConvert_2.Year.ToString(), 4, '0');
                            string smm2 = ClsFunzioni.GetStringaLunghezzaFissa(dataConvert_2.Month.ToString(), 2, '0');
                            string sgg2 = ClsFunzioni.GetStringaLunghezzaFissa(dataConvert_2.Day.ToString(), 2, '0');
                            String strVal2 = syyyy2 + smm2 + sgg2;
                            if (strVal2.Length >= rnf.Lunghezza)
                                nomeFile = nomeFile + strVal2.Substring(0, rnf.Lunghezza.Value);
                            else
                                nomeFile = nomeFile + strVal2;

                        break;

                    // The constant rnf.Valore is appended as it stands, with no length handling.
                    case "COS": // Costante - Valore da utilizzare costantemente
                        // aggiungo pezzo definito    
                            nomeFile = nomeFile + rnf.Valore;

                        break;
                }
                }
                if (conEstensione)
                {
                    // The stored file's extension is appended. If the result then contains that
                    // extension twice in a row (ignoring case), the name from before appending is
                    // kept. Example: rules building 'INV.pdf' for a '.pdf' file give
                    // 'INV.pdf.pdf', which contains '.pdf.pdf', so 'INV.pdf' is returned.
                    string sPrima = nomeFile;
                    nomeFile = nomeFile + System.IO.Path.GetExtension(this.PathCompletoFile);
                    string sgg = System.IO.Path.GetExtension(this.PathCompletoFile) + System.IO.Path.GetExtension(this.PathCompletoFile);
                    if (nomeFile.ToLower().Contains(sgg.ToLower()))
                    {
                        nomeFile = sPrima;
                    }
                }
               
                return nomeFile;
            }
            catch (Exception exc)
            {
                // On an error the message is raised and the plain file name from PathCompletoFile
                // is returned, with its extension regardless of conEstensione.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
                return System.IO.Path.GetFileName(this.PathCompletoFile);
            }
        }

        /// <summary>
        /// GetInfoFile 
        /// </summary>
        public string getInfoFile(bool bImpersonator)
        {
            #region Dichiarazioni
            // Returns descriptive text about the stored file. It adds an 'original name' line when
            // the 'NomeFileOriginale' field exists and is not empty, followed by the file-system
            // details from ClsGestoreFiles. A missing file yields a fixed not-found sentence, and
            // an exception yields an empty string.
            const string NomeMetodo = "getInfoFile";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            string infoFile = string.Empty;
            #endregion


            #region Istruzioni

            try
            {
                // bImpersonator is passed to both the existence check and the details call, so
                // both run under the same account.
                if (ClsGestoreFiles.EsistenzaFile(this.pathCompletoFile, bImpersonator))
                {
                    FileInfo infile = new FileInfo(this.pathCompletoFile);
                    //****************************************
                    //** 30/11/2020 - Aggiunto campo nome file 
                    //** originale 
                    //****************************************
                    ValoriCorpoDocumento vc = this.ValoriCorpo.Find(delegate(ValoriCorpoDocumento c)
                    {
                        return c.CorpoCat.Nome.Equals("NomeFileOriginale");
                    });
                    if (vc != null)
                        if (!vc.Valore.Equals(string.Empty))
                            infoFile = infoFile + "Nome file originale: " + vc.Valore.ToString() + Environment.NewLine;


                    infoFile = infoFile + ClsGestoreFiles.GetInfoFileSystem(this.pathCompletoFile, bImpersonator);
                }
                else
                {
                    infoFile = "File non trovato o rimosso da file system. ";
                }
                return infoFile;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
                return "";
            }
            #endregion
        }

        public string getExtensionFile()
        {
            #region Dichiarazioni
            const string NomeMetodo = "geExtensionFile";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            #endregion
            try
            {
                // Extension of the stored file name including the dot, or empty when the name has
                // none.
                return System.IO.Path.GetExtension(System.IO.Path.GetFileName(this.PathCompletoFile));
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Sorgente, exc.ToString(), ClsStrutture.enumTipoErrore.ERRORE);
                return System.IO.Path.GetFileName(this.PathCompletoFile);
            }
        }

        public bool GetDataScadenzaCertificato(string pathFile, bool bImpersonat, out Nullable<DateTime> dataOraScadenza, out string errore)
        {
            #region Dichiarazioni
            // Reads the certificate expiry from a signed file. For .p7m and .tsd (ignoring case),
            // the computer must be enabled for the FIRMADIGITALE module; otherwise false is
            // returned with errore left empty. Any other extension than these or .xml returns
            // false with an explanatory errore.
            const string NomeMetodo = "TrovaDataScadenzaCerificato";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            dataOraScadenza = null;
            errore = "";
            #endregion

            #region Istruzioni
            try
            {
                // The sender is set again through the Cls_Base cast, so the signature object
                // reports messages to the same target as this document.
                ClsDigitalSign objFD = new ClsDigitalSign(base.senderPerGestore);
                ((Cls_Base)(objFD)).senderPerGestore = base.senderPerGestore;
                if (Path.GetExtension(pathFile).ToUpper() == (".p7m").ToUpper() ||
                    Path.GetExtension(pathFile).ToUpper() == (".tsd").ToUpper())
                {
                    ClsSecurity objSecurity = new ClsSecurity(null);
                    if (objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FIRMADIGITALE))
                    {
                        objFD.InizializzaOggettoFirmaDigitale();
                        if (objFD.IstanziaOggettoFirmaDigitale())
                        {
                            return (objFD.GetDataScadenzaCerificato(pathFile, bImpersonat, out dataOraScadenza, ref errore));
                        }
                        else
                        {
                            errore = "Errore nell'inizializzazione della Digital Sign";
                            return false;
                        }
                    }
                    else
                    {
                        return false;
                    }
                }
                // XML files skip both the module check and the initialise-and-instantiate step,
                // using a separate routine on the same instance.
                if (Path.GetExtension(pathFile).ToUpper() == (".xml").ToUpper())
                {
                    return objFD.GetDataScadenzaCerificatoXml(pathFile, bImpersonat, out dataOraScadenza, ref errore);
                }
                errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni sulla data.";
                return false;

            }
            catch (Exception exc)
            {
                errore = "Errore nella copia dei file. Err: " + exc.ToString();
                return false;
            }
            #endregion
        }


        public bool TrovaCodiceFiscaleByFirma(string pathFile, bool bImpersonat, out string CodFiscale, out string Nome, out string Cognome, out string Paese, ref string errore)
        {
            #region Dichiarazioni
            // Reads tax code, first name, surname and country from the signature. Unlike the
            // expiry lookup there is no module check: .p7m and .tsd go through the instantiated
            // ClsDigitalSign, and .xml through a static routine. All outputs start empty, so
            // callers get blank strings on any failure.
            const string NomeMetodo = "TrovaDataChiuTrovaCodiceFiscaleByFirmasuraImpInf";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";
            errore = "";
            #endregion

            #region Istruzioni
            try
            {
                if (Path.GetExtension(pathFile).ToUpper() == (".p7m").ToUpper() ||
                    Path.GetExtension(pathFile).ToUpper() == (".tsd").ToUpper())
                { // busta crittografica oppure timbro di rinnovo

                    ClsDigitalSign objFD = new ClsDigitalSign(base.senderPerGestore);
                    ((Cls_Base)(objFD)).senderPerGestore = base.senderPerGestore;

                    objFD.InizializzaOggettoFirmaDigitale();
                    if (objFD.IstanziaOggettoFirmaDigitale())
                    {
                        return (objFD.GetCodFiscale_Nome_CognomeByFirma(pathFile, bImpersonat, out CodFiscale, out Nome, out Cognome, out Paese, ref errore));
                    }
                    else
                    {
                        // The instantiation error text is kept after the fixed prefix, on a new
                        // line.
                        errore = "Errore nell'inizializzazione della Digital Sign" + Environment.NewLine + errore;
                        return false;
                    }
                }
                else if (Path.GetExtension(pathFile).ToUpper() == (".xml").ToUpper())
                {
                    return ClsDigitalSign.GetCodFiscale_Nome_CognomeByFirmaXML(pathFile, bImpersonat, out CodFiscale, out Nome, out Cognome, out Paese, ref errore);
                }
                else
                {
                    errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni Codice fiscale, cognome e nome";
                    return false;
                }

            }
            catch (Exception exc)
            {
                errore = "Errore nella copia dei file. Err: " + exc.ToString();
                return false;
            }
            #endregion
        }

        public bool TrovaInfoByFirma(string pathFile, bool bImpersonat, out Nullable<DateTime> dataOraFirma, out string errore)
        {
            #region Dichiarazioni
            // Reads the signing date and time, with the same extension dispatch as
            // TrovaCodiceFiscaleByFirma. dataOraFirma stays null unless the signature routine sets
            // it.
            const string NomeMetodo = "TrovaDataChiusuraImpInf";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            dataOraFirma = null;
            errore = "";
            #endregion

            #region Istruzioni
            try
            {
                if (Path.GetExtension(pathFile).ToUpper() == (".p7m").ToUpper() ||
                    Path.GetExtension(pathFile).ToUpper() == (".tsd").ToUpper())
                { // busta crittografica oppure timbro di rinnovo

                    ClsDigitalSign objFD = new ClsDigitalSign(base.senderPerGestore);
                    ((Cls_Base)(objFD)).senderPerGestore = base.senderPerGestore;

                    objFD.InizializzaOggettoFirmaDigitale();
                    if (objFD.IstanziaOggettoFirmaDigitale())
                    {
                        return (objFD.GetDataOraFirma(pathFile, bImpersonat, out dataOraFirma, ref errore));
                    }
                    else
                    {
                        errore = "Errore nell'inizializzazione della Digital Sign";
                        return false;
                    }
                }
                else if (Path.GetExtension(pathFile).ToUpper() == (".xml").ToUpper())
                {
                    return ClsDigitalSign.GetDataOraXML(pathFile, bImpersonat, out dataOraFirma, ref errore);
                }
                else
                {
                    errore += "Per il tipo file non è possibile estrarre dalla firma le informazioni sulla data.";
                    return false;
                }

            }
            catch (Exception exc)
            {
                errore = "Errore nella copia dei file. Err: " + exc.ToString();
                return false;
            }
            #endregion
        }

        public Object TrovaImprontaFile(out string errore)
        {
            // Without a path, the signed file's path is used; the two-argument form impersonates
            // by default.
            return this.TrovaImprontaFile(this.PathCompletoFileFirmato, out errore);
        }

        public Object TrovaImprontaFile(string pathFile, out string errore)
        {
            return this.TrovaImprontaFile(pathFile, out errore, true);
        }

        public Object TrovaImprontaFile(string pathFile, out string errore, bool bImpersonate)
        {
            #region Dichiarazioni
            const string NomeMetodo = "TrovaImprontaFile";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            string FileStringaImpronta = string.Empty;
            errore = "";
            #endregion

            #region Istruzioni
            // Returns the fingerprint object that ImprontaFile places in its out argument. It
            // returns null when the signature object cannot be instantiated or an exception
            // occurs, with the reason in errore.
            try
            {

                ClsDigitalSign objFD = new ClsDigitalSign(base.senderPerGestore);
                ((Cls_Base)(objFD)).senderPerGestore = base.senderPerGestore;
                objFD.InizializzaOggettoFirmaDigitale();
                if (objFD.IstanziaOggettoFirmaDigitale())
                {
                    Object objReturn = null;
                    objFD.ImprontaFile(pathFile, out objReturn, bImpersonate);
                    return objReturn;
                }
                else
                {
                    errore = "errore nell'inizializzazione del digital sign.";
                    return null;
                }

            }
            catch (Exception exc)
            {
                errore = "Errore nella copia dei file. Err: " + exc.ToString();
                return null;
            }
            #endregion
        }

        public bool CopiaFilePerFirma(string pathLottoFirmato, string NomeF, bool bCopiaFile, out string indexFile, out string nomeFileFirmato, out string nomeFile, out string errore)
        {
            #region Dichiarazioni
            // Copies the indexed file into a signing lot folder and, for signed documents, the
            // signed version into the lot's VersFirmataFiles subfolder. The copy source is the
            // indexed file and the destination is pathLottoFirmato joined with NomeF. With
            // bCopiaFile false, the indexed copy is skipped but the signed copy still happens, and
            // nomeFile is returned empty.
            const string NomeMetodo = "CopiaFilePerFirma";
            string Sorgente = GetChiamante(NomeClasse, NomeMetodo);
            String FileStringaImpronta = String.Empty;
            errore = "";
            nomeFileFirmato = "";
            nomeFile = "";
            #endregion

            #region Istruzioni
            try
            {
                bool returnValue = false;
                string sRelativeIndexPath = GestoreFiles.ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento), ClsFramework.CodiceDitta);
                // sFileIndexPath joins the base folder for indexed files with this document's
                // relative path using a backslash.
                string sFileIndexPath = DB.Parametri.GetPathBaseFileIndicizzati() + "\\" + sRelativeIndexPath;
                string nomeSrcFileDaCrypt = pathLottoFirmato + "\\" + NomeF;
                indexFile = "";
                // If the destination name is already taken, a counter is added. The files in that
                // folder matching name*extension are counted, and '(count)' is inserted before the
                // extension. Example: with 'A.pdf' present and no other match, NomeF becomes
                // 'A(1).pdf' and indexFile '(1)'. The count also includes any file whose name
                // merely starts with the same text.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(nomeSrcFileDaCrypt, true))
                {
                    // ammessi lotti di una stessa giornata
                    string nomelf = Path.GetFileNameWithoutExtension(nomeSrcFileDaCrypt);
                    String PerricerraFileExist = nomelf + "*" + GestoreFiles.ClsGestoreFiles.FileInfoExtension(nomeSrcFileDaCrypt, true);
                    System.IO.DirectoryInfo di = new DirectoryInfo(GestoreFiles.ClsGestoreFiles.FileInfoDirectoryFullName(nomeSrcFileDaCrypt, true));
                    string conta = "(" + di.GetFiles(PerricerraFileExist).Count().ToString() + ")";
                    NomeF = nomelf + conta + Path.GetExtension(nomeSrcFileDaCrypt);
                    nomeSrcFileDaCrypt = Path.Combine(GestoreFiles.ClsGestoreFiles.FileInfoDirectoryFullName(nomeSrcFileDaCrypt, true), NomeF);
                    indexFile = conta.ToString();
                }

                if (bCopiaFile)
                {
                    returnValue = GestoreFiles.ClsGestoreFiles.CopiaFile(sFileIndexPath, nomeSrcFileDaCrypt, TipoImpersonator.ADMIN);
                }
                else
                {
                    returnValue = true;
                    nomeFile = "";
                }

                //Se il file è stato copiato correttamente proseguo
                if (returnValue && this.IsFirmato)
                {
                    // The signed copy is looked up in the 'Cartella Firmati' tree under three
                    // names in turn: file plus '.p7m.tsd', file plus '.p7m', then the bare name.
                    // If none exists, errore is set and false is returned.
                    sRelativeIndexPath = sRelativeIndexPath.Replace("Cartella Indicizzati", "Cartella Firmati");
                    string sNomeFile = System.IO.Path.GetFileName(sFileIndexPath);
                    string sPathRelativoFilefirmato = System.IO.Path.GetDirectoryName(DB.RALVENIA_Parametri.GetPathBaseFileFirmati() + "\\" + sRelativeIndexPath) + "\\";

                    string strEstensionefile = ".p7m.tsd";
                    string sFileFirmatoDaCopiare = sPathRelativoFilefirmato + sNomeFile + strEstensionefile;
                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(sFileFirmatoDaCopiare, true))
                    {
                        // prova con altra estensione 
                        strEstensionefile = ".p7m";
                        sFileFirmatoDaCopiare = sPathRelativoFilefirmato + sNomeFile + strEstensionefile;
                        if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(sFileFirmatoDaCopiare, true))
                        {
                            strEstensionefile = "";
                            sFileFirmatoDaCopiare = sPathRelativoFilefirmato + sNomeFile;
                            if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(sFileFirmatoDaCopiare, true))
                            {
                                errore = "File firmato non trovato.";
                                return false;
                            }
                        }
                    }

                    // The found suffix is appended to NomeF unless NomeF's last extension equals
                    // it. Path.GetExtension returns only the last segment, so a '.p7m.tsd' suffix
                    // is always appended.
                    if (Path.GetExtension(NomeF).ToLower() != strEstensionefile.ToLower())
                        nomeFileFirmato = NomeF + strEstensionefile;
                    else
                        nomeFileFirmato = NomeF;
                    nomeFile = NomeF;


                    returnValue = GestoreFiles.ClsGestoreFiles.CopiaFile(sFileFirmatoDaCopiare, pathLottoFirmato + "\\" + "VersFirmataFiles" + "\\" + nomeFileFirmato, TipoImpersonator.ADMIN);
                    if (!bCopiaFile)
                        nomeFile = "";
                }

                // The result reflects the last copy made: the signed copy for a signed document,
                // otherwise the indexed copy.
                return returnValue;
            }
            catch (Exception exc)
            {
                indexFile = "";
                errore = "Errore nella copia dei file. Err: " + exc.ToString();
                return false;
            }
            #endregion
        }


        /// <summary>
        /// Replaces the in-memory streamFile with the bytes of pathFile. The field is cleared
        /// first, so a missing file or an IOException leaves it null. InserimentoFileArchiviato
        /// then saves whatever StreamFile holds.
        /// </summary>
        public void LoadStreamFromfile(string pathFile, bool bImpersonator = false)
        {
            try
            {
                streamFile = null;
                if (ClsGestoreFiles.EsistenzaFile(pathFile, bImpersonator))
                {
                    byte[] bytesFile = new ClsGestoreFiles().LoadStreamFromfile(pathFile, bImpersonator);
                    if (streamFile != null)
                    {
                        streamFile.Dispose();
                    }
                    streamFile = new MemoryStream(bytesFile);
                    bytesFile = null;
                }
            }
            catch (IOException exc)
            {
                this.streamFile = null;
            }
            catch (Exception exc)
            {
            }
        }

        public string GetPath_APPOGGIO()
        {
            // The working folder is an 'App' subfolder of the application path, created on first
            // use.
            string PathAppoggio = ClsFramework.PATH_APPLICAZIONE + "\\App";
            if (!(GestoreFiles.ClsGestoreFiles.EsistenzaCartella(PathAppoggio, false)))
            {
                GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);
            }
            return PathAppoggio;
        }

        public string GetPath_File_APPOGGIO()
        {
            // Keeps the stored file's name, so documents with the same file name share one working
            // path.
            return GetPath_APPOGGIO() + "\\" + Path.GetFileName(this.PathCompletoFile);
        }

        /// <summary>
        /// DowloadFile - copia il file 
        /// </summary>
        public bool DowloadFile()
        {
            // The default destination is the working folder, using the stored file's name.
            string nomeFile = GetPath_File_APPOGGIO();
            return DowloadFile(nomeFile, false);
        }
        /// <summary>
        /// DowloadFile - copia il file secondo path specificato
        /// </summary>
        public bool DowloadFile(string PathDestinazione, bool bImpersonator = false)
        {
            // Copies the stored file to PathDestinazione, deleting any file already there first.
            // On success the destination is remembered in pathCompletoFileDowload, which
            // InserimentoFileArchiviato reloads on save and DeleteDowloadFile removes.
            string nomeFile = PathDestinazione;
            if (ClsGestoreFiles.EsistenzaFile(PathDestinazione, bImpersonator))
            {
                ClsGestoreFiles.DeleteFile(PathDestinazione, bImpersonator);
            }

            TipoImpersonator impersonator = TipoImpersonator.SYSTEM;
            if (bImpersonator) impersonator = TipoImpersonator.ADMIN;
            // The account is ADMIN when bImpersonator is true, LOGGED_USER when it is false and
            // IdDocumento is 0, and SYSTEM otherwise.
            if (!bImpersonator && this.IdDocumento == 0)
                impersonator = TipoImpersonator.LOGGED_USER;
            if (ClsGestoreFiles.CopiaFile(this.PathCompletoFile, PathDestinazione, impersonator))
            {
                pathCompletoFileDowload = PathDestinazione;
                return true;
            }
            return false;
        }

        public bool DowloadFileFirmatoAs(string nomefile, ref string pathFile)
        {
            try
            {
                // Places the signed copy in the working folder under the given name. Unlike
                // DowloadFileAs, it does not set pathCompletoFileDowload, and any exception gives
                // false.
                pathFile = Path.Combine(this.GetPath_APPOGGIO(), nomefile);
                return DowloadFileFirmato(this.PathCompletoFileFirmato, pathFile, false);
            }
            catch (Exception exc)
            {
                return false;
            }
        }

        public bool DowloadFileAs(string nomefile, ref string pathFile)
        {
            try
            {
                // Uses the working folder with a caller-chosen name; success sets
                // pathCompletoFileDowload through DowloadFile.
                pathFile = Path.Combine(this.GetPath_APPOGGIO(), nomefile);
                return DowloadFile(pathFile, false);
            }
            catch (Exception exc)
            {
                return false;
            }
        }

        public void DeleteFileFirmato(string nomefile)
        {
            try
            {
                // Removes a file of that name from the working folder if present; errors are
                // ignored.
                string path = Path.Combine(this.GetPath_APPOGGIO(), nomefile);
                if (ClsGestoreFiles.EsistenzaFile(path, false))
                {
                    ClsGestoreFiles.DeleteFile(path, false);
                }
            }
            catch (Exception exc)
            {
            }
        }

        public bool DowloadFileFirmato(string pathCompletoFileFirmato, string PathDestinazione, bool bImpersonatorDestinazione)
        {
            // Any existing destination is deleted first. The copy then runs as ADMIN when
            // bImpersonatorDestinazione is true and as SYSTEM otherwise, with no logged-user case.
            if (ClsGestoreFiles.EsistenzaFile(PathDestinazione, bImpersonatorDestinazione))
            {
                ClsGestoreFiles.DeleteFile(PathDestinazione, bImpersonatorDestinazione);
            }
            TipoImpersonator impersonator = TipoImpersonator.SYSTEM;
            if (bImpersonatorDestinazione)
                impersonator = TipoImpersonator.ADMIN;

            if (ClsGestoreFiles.CopiaFile(pathCompletoFileFirmato, PathDestinazione, impersonator))
            {
                return true;
            }
            return false;
        }

        public bool DowloadFileInPath(string sPath, out string PathCompleto, bool bImpersonator)
        {
            // The destination name is the rule-built name from getNomeFile(), so the copy in sPath
            // can be named differently from the stored file. Path.GetFileName drops any folder
            // part of that name.
            PathCompleto = sPath + "\\" + Path.GetFileName(this.getNomeFile());
            return this.DowloadFile(PathCompleto, bImpersonator);

        }

        public void DeleteDowloadFile()
        {
            try
            {
                // The read-only attribute is removed before each delete. Both the download copy
                // and pathCartellaLocaleUtente are handled, and errors are ignored.
                if (pathCompletoFileDowload != String.Empty)
                {
                    GestoreFiles.ClsGestoreFiles.UnsetFileReadonly(pathCompletoFileDowload);
                    GestoreFiles.ClsGestoreFiles.DeleteFile(pathCompletoFileDowload, false);
                }

                if (!String.IsNullOrEmpty(pathCartellaLocaleUtente))
                {
                    GestoreFiles.ClsGestoreFiles.UnsetFileReadonly(pathCartellaLocaleUtente);
                    GestoreFiles.ClsGestoreFiles.DeleteFile(pathCartellaLocaleUtente, false);
                }

            }
            catch (Exception exc)
            {

            }
        }

        public void UploadFileModificati()
        {
            // Copies the stored file into the current user's CartellaModificati tree, at the path
            // GetPathFileModificati derives for this category and file. Any exception is ignored.
            try
            {
                //Recupero informazioni login
                ClsUtenti log = new ClsUtenti();
                log.GetUtenteCorrente();
                string pathlocale = GestoreFiles.ClsGestoreFiles.GetPathFileModificati(this.idCategoria.Value, log.CartellaModificati, PathCompletoFile, true);
                if (pathlocale != String.Empty)
                {
                    // The copy is made only when the target path is non-empty and differs from
                    // PathCompletoFile, and any file already at the target is deleted first.
                    if (this.PathCompletoFile != String.Empty && pathlocale != this.PathCompletoFile)
                    {
                        GestoreFiles.ClsGestoreFiles.CancellaFile(pathlocale, false);
                        GestoreFiles.ClsGestoreFiles.CopiaFile(this.PathCompletoFile, pathlocale, TipoImpersonator.SYSTEM, false);
                    }
                }
            }
            catch (Exception exc)
            {

            }
        }

        #endregion


    }
}
