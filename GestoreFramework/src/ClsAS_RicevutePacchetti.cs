/*
 * Keeps receipt records in step with their database rows and stores signed delivery reports as
 * documents. ValorizzaRecord copies the object's properties into a new DB.AS_RicevutePacchetti row
 * before each Insert, Update or Delete, and ValorizzaClasseByDB builds a new object from each row
 * that is read. InsertRicevutaVersamento chains the steps: serialize the report to a file under
 * the App folder, sign it, save the signed file as a document through InsertFileRicevute, delete
 * the temporary files, then insert a receipt row that holds the report's XML text and the new
 * document's category and id. GetAllDocByCodicelotto groups a lot's receipts by document category.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using GestoreMessaggi;
using Utility;
using System.Data;

using Utility;
using DB;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsAS_RicevutePacchetti : Cls_Base
    {
        #region Property

        #region Property private campi PK
        /// <summary>
        /// Backing fields are all nullable, so an unset value passes through ValorizzaRecord to the
        /// DB row as null.
        /// </summary>
        private int? _Id_Ricevuta;
        private string _TipoRicevuta;
        private int? _Codicelotto;
        private string _CodiceDitta;
        private int? _TipoDocumento;
        private string _ClasseRaggruppamento;
        private string _Esito;
        private DateTime? _DataCreazione;
        private string _CodiceAnagraficaDittaImprontaInf;
        private int? _CodiceCategoria;
        private string _FileXml;
        private int? _IdCampo;
        #endregion


        public int? Id_Ricevuta { get => _Id_Ricevuta; set => _Id_Ricevuta = value; }
        public string TipoRicevuta { get => _TipoRicevuta; set => _TipoRicevuta = value; }
        public int? Codicelotto { get => _Codicelotto; set => _Codicelotto = value; }
        public string CodiceDitta { get => _CodiceDitta; set => _CodiceDitta = value; }
        public int? TipoDocumento { get => _TipoDocumento; set => _TipoDocumento = value; }
        public string ClasseRaggruppamento { get => _ClasseRaggruppamento; set => _ClasseRaggruppamento = value; }
        public string Esito { get => _Esito; set => _Esito = value; }
        public DateTime? DataCreazione { get => _DataCreazione; set => _DataCreazione = value; }
        public string CodiceAnagraficaDittaImprontaInf { get => _CodiceAnagraficaDittaImprontaInf; set => _CodiceAnagraficaDittaImprontaInf = value; }
        public int? CodiceCategoria { get => _CodiceCategoria; set => _CodiceCategoria = value; }
        public string FileXml { get => _FileXml; set => _FileXml = value; }
        public int? IdCampo { get => _IdCampo; set => _IdCampo = value; }


        #endregion

        #region Proprietà di sola lettura
        /// <summary>
        /// Passed to Cls_Base.GetChiamante together with each method's name, to build the caller
        /// label used in error reports.
        /// </summary>
        private const string NomeClasse = "clsAS_RicevutePacchetti";
        #endregion

        #region Costanti
        /// <summary>
        /// Fixed temporary file names under the App folder, so every call writes to and deletes the
        /// same two paths.
        /// </summary>
        private const string NOME_FILE_RAPPORTO = "RapportoDiVersamento.xml";
        private const string NOME_FILE_RAPPORTO_FIRMATO = "RapportoDiVersamento.xml.p7m";
        #endregion

        #region Costruttori

        public ClsAS_RicevutePacchetti()
        {
        }
        public ClsAS_RicevutePacchetti(object senderPerGestore)
            : base(senderPerGestore)
        {
        }


        #endregion

        #region Metodi Private
        
        /// <summary>
        /// Builds a fresh DB row from the current property values; Insert, Update and Delete each
        /// act on this copy, so changes made to the copy (such as the generated key) come back only
        /// where they are copied back explicitly.
        /// </summary>
        private DB.AS_RicevutePacchetti ValorizzaRecord()
        {
            return new DB.AS_RicevutePacchetti()
            {
                Id_Ricevuta = this.Id_Ricevuta,
                TipoRicevuta = this.TipoRicevuta,
                Codicelotto = this.Codicelotto,
                CodiceDitta = this.CodiceDitta,
                TipoDocumento = this.TipoDocumento,
                ClasseRaggruppamento = this.ClasseRaggruppamento,
                Esito = this.Esito,
                DataCreazione = this.DataCreazione,
                CodiceAnagraficaDittaImprontaInf = this.CodiceAnagraficaDittaImprontaInf,
                CodiceCategoria = this.CodiceCategoria,
                FileXml = this.FileXml,
                IdCampo = this.IdCampo
            };
        }
        
        /// <summary>
        /// Reverse mapping used by every read method; it uses the parameterless constructor, so the
        /// returned object has no sender passed to the base class.
        /// </summary>
        private static ClsAS_RicevutePacchetti ValorizzaClasseByDB(DB.AS_RicevutePacchetti objDb)
        {
            return new ClsAS_RicevutePacchetti()
            {
                Id_Ricevuta = objDb.Id_Ricevuta,
                TipoRicevuta =  objDb.TipoRicevuta,
                Codicelotto =  objDb.Codicelotto,
                CodiceDitta =  objDb.CodiceDitta,
                TipoDocumento =  objDb.TipoDocumento,
                ClasseRaggruppamento =  objDb.ClasseRaggruppamento,
                Esito =  objDb.Esito,
                DataCreazione =  objDb.DataCreazione,
                CodiceAnagraficaDittaImprontaInf =  objDb.CodiceAnagraficaDittaImprontaInf,
                CodiceCategoria =  objDb.CodiceCategoria,
                FileXml =  objDb.FileXml,
                IdCampo = objDb.IdCampo,
            };
        }
        #endregion

        #region Metodi Publici
        /// <summary>
        /// Any Id_Ricevuta already set is ignored: the key is recomputed from the table's current
        /// maximum. A result of -1 means failure; otherwise the new key is copied back into this
        /// object. Messages are appended to strError, not written over it.
        /// </summary>
        public bool Insert(ref string strError)
        {
            string NomeFunzione = "Insert";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_RicevutePacchetti objDb = ValorizzaRecord();
                // For example, with a current maximum of 41 the new receipt gets 42.
                objDb.Id_Ricevuta = DB.AS_RicevutePacchetti.GetMaxCodice() + 1;
                int result = objDb.Insert();
                if (result != -1)
                {
                    Id_Ricevuta = objDb.Id_Ricevuta;
                    return true;
                }
                else
                {
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. " + "Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Success here only means no exception was thrown; the value returned by objDb.Update is
        /// not checked.
        /// </summary>
        public bool Update(ref string strError)
        {
            string NomeFunzione = "Update";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                //Effettuo il salvataggio
                var objDb = ValorizzaRecord();

                objDb.Update();

                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. " + "Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Deletes the row first, then, if asked, the linked document found by CodiceCategoria and
        /// IdCampo. Both must have values when bDeleteFile is true, or .Value throws; the catch
        /// then returns false even though the row is already deleted. After the document call the
        /// method returns true, and err holds whatever CancellaDocumento put in it.
        /// </summary>
        public bool Delete(bool bDeleteFile, out string err)
        {
            string NomeFunzione = "Delete";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                err = "";
                DB.AS_RicevutePacchetti objDb = ValorizzaRecord();
                objDb.Delete();

                if (bDeleteFile)
                    ClsDocumento.GetDocumentoById(objDb.CodiceCategoria.Value, objDb.IdCampo.Value, false).CancellaDocumento(true, false, true, out err);

                return true;
            }
            catch (Exception e)
            {
                err = "Cancellazione non effettuata. Err: '" + e.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns null both when no row matches and when an exception occurs (which is also
        /// reported through GeneraErrore), so a null result does not tell the two cases apart.
        /// </summary>
        public static ClsAS_RicevutePacchetti GetByPk(int codice)
        {

            string NomeFunzione = "GetByPk";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                var objDb = DB.AS_RicevutePacchetti.GetByPk(codice);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sNomeClasseInCorso, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// A null result from the DB layer gives an empty collection; null is returned only after
        /// an exception.
        /// </summary>
        public static clsAS_RicevutePacchetti_Collection GetAllCollection()
        {

            string funzione = "GetAllCollection";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, funzione);
            try
            {
                var datatable = DB.AS_RicevutePacchetti.GetAllCollection();
                clsAS_RicevutePacchetti_Collection result = new clsAS_RicevutePacchetti_Collection();
                if (datatable != null)
                {
                    foreach (DB.AS_RicevutePacchetti objDb in datatable)
                    {
                        result.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return result;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sNomeClasseInCorso, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Same shape as GetAllCollection, limited to the receipts of one lot.
        /// </summary>
        public static clsAS_RicevutePacchetti_Collection GetAllByCodicelotto(int idLotto)
        {

            string funzione = "GetAllByCodicelotto";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, funzione);
            try
            {
                var datatable = DB.AS_RicevutePacchetti.GetByCodicelotto(idLotto);
                clsAS_RicevutePacchetti_Collection result = new clsAS_RicevutePacchetti_Collection();
                if (datatable != null)
                {
                    foreach (DB.AS_RicevutePacchetti objDb in datatable)
                    {
                        result.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return result;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sNomeClasseInCorso, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Maps each CodiceCategoria to the list of IdCampo values found for it in the lot.
        /// Example: receipts (5,10), (5,11), (7,3) give {5:[10,11], 7:[3]}. Every receipt must have
        /// both values set. If GetAllByCodicelotto returns null after an error, the foreach throws
        /// and nothing here catches it.
        /// </summary>
        public static Dictionary<int, List<int>> GetAllDocByCodicelotto(int idLotto)
        {
            var result = new Dictionary<int, List<int>>();
            var listaDoc = GetAllByCodicelotto(idLotto);

            foreach (ClsAS_RicevutePacchetti item in listaDoc)
            {
                if (result.Keys.Contains(item.CodiceCategoria.Value))
                {
                    // Finds the existing entry for this category and appends the id to its list.
                    result.First(x => x.Key == item.CodiceCategoria.Value).Value.Add(item.IdCampo.Value);
                }
                else
                {
                    var lstIDCampo = new List<int>();
                    lstIDCampo.Add(item.IdCampo.Value);
                    result.Add(item.CodiceCategoria.Value, lstIDCampo);

                }
            }
            return result;
        }

        /// <summary>
        /// The order of steps matters: the report must be on disk before signing, the signed file
        /// must be saved as a document before the temporary files are deleted, and the receipt row
        /// is created only afterwards because it needs the document's category and id. If the
        /// document save fails, the method returns early and the temporary files stay on disk. If
        /// an exception is thrown, it is logged to the conservation log and the message handler,
        /// and error is left unchanged.
        /// </summary>
        public static bool InsertRicevutaVersamento(RapportoDiVersamento _objRapportoDiVersamento, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, string _TipoRicevuta, int CodLotto, ref ClsAS_RicevutePacchetti ricevuta, ref string error)
        {
            try
            {
                #region Cartella e percorsi
                // Creates the App subfolder under the application path if it does not exist.
                string pathApplicazione = ClsFramework.PATH_APPLICAZIONE + "\\App";

                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathApplicazione, false))
                    GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);

                string nomeFile = Path.Combine(pathApplicazione, NOME_FILE_RAPPORTO);
                string nomeFileFirmato = Path.Combine(pathApplicazione, NOME_FILE_RAPPORTO_FIRMATO);
                #endregion
                #region Serializzo il file
                XmlSerializer xmlSer = new XmlSerializer(typeof(RapportoDiVersamento));
                GestoreFiles.ClsGestoreFiles.SerializeStreamWrite(nomeFile, _objRapportoDiVersamento, xmlSer, false);
                #endregion
                // Both ids start at 0 and are filled in by InsertFileRicevute on success.
                int idCategoria = 0;
                int idDocumento = 0;
                // Reads the unsigned XML written just above and writes the signed copy to
                // nomeFileFirmato.
                _objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, nomeFile, nomeFileFirmato, false, false);
                
                if (!ClsAS_RicevutePacchetti.InsertFileRicevute(nomeFileFirmato, CodLotto, ref idCategoria, ref idDocumento, true, ref error))
                {
                    error = "Errore in salvataggio della ricevuta nella categoria apposito: " + error;
                    return false;
                }

                GestoreFiles.ClsGestoreFiles.DeleteFile(nomeFile, false);
                GestoreFiles.ClsGestoreFiles.DeleteFile(nomeFileFirmato, false);

                #region dati da salvare nella tabella ricevute
                // Serializes the report a second time, into memory, to get the XML text stored in
                // FileXml. contenutoRap decodes the whole buffer through ToArray, so it does not
                // depend on the stream position.
                MemoryStream mStream = new MemoryStream();

                XmlTextWriter xmlTextWriter = new System.Xml.XmlTextWriter(mStream, System.Text.Encoding.UTF8);
                xmlSer.Serialize(xmlTextWriter, _objRapportoDiVersamento);
                mStream.Seek(0, SeekOrigin.Begin);
                var reader = new StreamReader(mStream, Encoding.UTF8);
                var content = reader.ReadToEnd();

                var contenutoRap = Encoding.UTF8.GetString(mStream.ToArray());
                #endregion
                ricevuta = new ClsAS_RicevutePacchetti();
                ricevuta.ClasseRaggruppamento = _objRapportoDiVersamento.DatiGenerali.ClasseRaggruppamento;
                ricevuta.CodiceAnagraficaDittaImprontaInf = _objRapportoDiVersamento.DatiGenerali.CodiceAnagraficaDittaImprontaInf;
                ricevuta.IdCampo = idDocumento;
                ricevuta.CodiceCategoria = idCategoria;
                ricevuta.CodiceDitta = _objRapportoDiVersamento.DatiGenerali.CodiceDitta;
                // The lot code comes from the report's own ID through Convert.ToInt32, not from
                // CodLotto; a value that cannot be converted throws and ends in the catch.
                ricevuta.Codicelotto = Convert.ToInt32(_objRapportoDiVersamento.DatiGenerali.ID);
                ricevuta.DataCreazione = _objRapportoDiVersamento.DatiGenerali.DataVersamento;
                ricevuta.Esito = _objRapportoDiVersamento.DatiGenerali.EsitoVersamento;
                ricevuta.FileXml = contenutoRap;
                ricevuta.TipoDocumento = _objRapportoDiVersamento.DatiGenerali.CodiceTipoDocumento;
                ricevuta.TipoRicevuta = _TipoRicevuta;
                // Insert assigns the new key, so the caller's ricevuta comes back with Id_Ricevuta
                // set.
                if (!ricevuta.Insert(ref error))
                {
                    // Replaces error with a line break, a prefix and the text Insert appended.
                    error = Environment.NewLine + "Errore in salvataggio della ricevuta nella tabella delle ricevute: " + error;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "InsertRicevutaVersamento", "InsertRicevutaVersamento: Err " + ex.ToString(), "");
                ClsGestioneMessaggi.GeneraErrore(null, "", "errore in fase di insert della ricevuta. Err: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }

        /// <summary>
        /// Stores a file as a new document in the category configured for receipts; a category of 0
        /// means none is configured and the method fails at once with idDocumento set to 0. On
        /// success idDocumento holds the saved document's id.
        /// </summary>
        private static bool InsertFileRicevute(string pathFile, int CodLotto, ref int idCategoria, ref int idDocumento, bool bMantieniFile, ref string strErrori)
        {
                try
                {
                #region imposto campi insert file
                idCategoria = ClsRALVENIAParametri.getIdCategoriaRicevute();
                if (idCategoria == 0)
                {
                    strErrori += "Categoria Ricevute non valorizzata.";
                    idDocumento = 0;
                    return false;
                }

                var objDoc = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                objDoc.LoadStreamFromfile(pathFile, true);
                objDoc.PathCompletoFile = pathFile;

                string nomeDelFoglioInserimento = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                string idPacchetto = "";
                // The package id is added only for a positive lot code, directly in front of the
                // file name with no separator; otherwise the stored name is just the file name.
                if (CodLotto > 0)
                    idPacchetto = ClsPacchettoConservazione.GetIdPacchetto(CodLotto);
                objDoc.SetNomeFile(idPacchetto + nomeDelFoglioInserimento);
                objDoc.MantieniFileOriginale = bMantieniFile;
                #endregion

                #region Insert
                // Message mode is global, so the current mode is saved, switched for the save and
                // restored on both result paths. The error list is cleared first so that on
                // failure only this save's errors are copied into strErrori.
                Utility.ClsStrutture.enumMessaggeType tipoVisualErrore = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ConMessaggioConservaSostitutiva;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if (!objDoc.SalvaDocumento())
                {
                    List<ClsErrore> lstErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (lstErrori != null)
                        foreach (ClsErrore objErrore in lstErrori)
                        {
                            strErrori += objErrore.Descrizione + Environment.NewLine;
                        }
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = tipoVisualErrore;
                    return false;
                }
                else
                {
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                    ClsGestioneMessaggi.TipoMessaggio = tipoVisualErrore;
                    // IdDocumento is read only after SalvaDocumento has succeeded.
                    idDocumento = objDoc.IdDocumento.Value;
                    return true;
                }
                #endregion
            }
                catch (Exception ex)
                {
                strErrori += "errore nella funzione di inserimento file. " + "Err:" + ex.Message;
                    return false;
                }

        }

        #endregion
    }

    /// <summary>
    /// A list of receipts with an extra paging total that no method in this class sets.
    /// </summary>
    [Serializable]
    public class clsAS_RicevutePacchetti_Collection : List<ClsAS_RicevutePacchetti>
    {
        #region Property private

        private int _totaleRighePerPaginazione;

        #endregion

        #region Costruttori

        public clsAS_RicevutePacchetti_Collection()
        {
        }

        #endregion

        #region Proprietà

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion

    }
}
