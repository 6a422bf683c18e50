/*
 * Keeps package-index rows (IPdV, IPdD and check reports) in step with the documents that hold
 * their files. ValorizzaRecord and ValorizzaClasseByDB copy all thirteen fields between this
 * object and a DB.AS_IndiciPacchetti record, and every save, delete and read goes through them.
 * InsertIndice copies an incoming file into the App folder for IPdV and IPdD, or uses it in place
 * for IPdCHECK, and stores it as a document through InsertFileIndici in the category set for that
 * type. It then removes the working copy and inserts an index row that points at the category and
 * the new document id. The GetAllDoc methods read rows back and group their document ids by
 * category.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Entity for one index row; the nullable properties map one to one onto the fields of
    /// DB.AS_IndiciPacchetti.
    /// </summary>
    public class ClsAS_IndiciPacchetti : Cls_Base
    {
        /// <summary>
        /// Passed with each method name to GetChiamante to build the label that the read methods
        /// hand to GeneraErrore.
        /// </summary>
        private const string NomeClasse = "ClsAS_IndiciPacchetti";

        #region Proprieta' dell'Entità

        private Int32? _Id_Indice;
        public Int32? Id_Indice
        {
            get { return _Id_Indice; }
            set { _Id_Indice = value; }
        }

        /// <summary>
        /// Holds the TipoDoc name as text; InsertIndice writes it with _Tipo.ToString(), so the
        /// values are "IPdV", "IPdD" or "IPdCHECK".
        /// </summary>
        private string _Tipo;
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        /// <summary>
        /// Lot code, copied from ClsASLottiTestata.Codice by InsertIndice; it stays null when no
        /// lot is passed.
        /// </summary>
        private Int32? _Codicelotto;
        public Int32? Codicelotto
        {
            get { return _Codicelotto; }
            set { _Codicelotto = value; }
        }

        private string _CodiceDitta;
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        
        private int? _TipoDocumento;
        public int? TipoDocumento
        {
            get { return _TipoDocumento; }
            set { _TipoDocumento = value; }
        }

        private string _ClasseRaggruppamento;
        public string ClasseRaggruppamento
        {
            get { return _ClasseRaggruppamento; }
            set { _ClasseRaggruppamento = value; }
        }

        /// <summary>
        /// InsertIndice sets "VERSATO" for IPdV and IPdD and "CONTROLLO_SUPERATO" for IPdCHECK.
        /// </summary>
        private string _Esito;
        public string Esito
        {
            get { return _Esito; }
            set { _Esito = value; }
        }

        private DateTime? _DataCreazione;
        public DateTime? DataCreazione
        {
            get { return _DataCreazione; }
            set { _DataCreazione = value; }
        }
        
        private string _CodiceAnagraficaDittaImprontaInf;
        public string CodiceAnagraficaDittaImprontaInf
        {
            get { return _CodiceAnagraficaDittaImprontaInf; }
            set { _CodiceAnagraficaDittaImprontaInf = value; }
        }
      
        /// <summary>
        /// Together with IdCampo this identifies the stored document, and Delete and the GetAllDoc
        /// groupings use the pair; both are cast to int there, so a null in either makes those
        /// casts throw.
        /// </summary>
        private Int32? _CodiceCategoria;
        public Int32? CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        private string _FileXml;
        public string FileXml
        {
            get { return _FileXml; }
            set { _FileXml = value; }
        }

        private Int32? _IdCampo;
        public Int32? IdCampo
        {
            get { return _IdCampo; }
            set { _IdCampo = value; }
        }

        private string _Motivazione;
        public string Motivazione
        {
            get { return _Motivazione; }
            set { _Motivazione = value; }
        }
	   
      
        #endregion

        #region Costruttori

        public ClsAS_IndiciPacchetti() : base()
        { }

        public ClsAS_IndiciPacchetti(Object senderPerGestore) : base(senderPerGestore)
        { }

        #endregion

        #region geststione db

        /// <summary>
        /// Builds a new DB record from the current field values, Id_Indice included. Update and
        /// Delete pass the record on exactly as built here.
        /// </summary>
        private DB.AS_IndiciPacchetti ValorizzaRecord()
        {
            DB.AS_IndiciPacchetti Item = new DB.AS_IndiciPacchetti();

            Item.Id_Indice = this.Id_Indice;
            Item.Tipo = this.Tipo;
            Item.Codicelotto = this.Codicelotto;
            Item.CodiceDitta = this.CodiceDitta;
            Item.TipoDocumento = this.TipoDocumento;
            Item.ClasseRaggruppamento = this.ClasseRaggruppamento;
            Item.Esito = this.Esito;
            Item.DataCreazione = this.DataCreazione;
            Item.CodiceAnagraficaDittaImprontaInf = this.CodiceAnagraficaDittaImprontaInf;
            Item.CodiceCategoria = this.CodiceCategoria;
            Item.FileXml = this.FileXml;
            Item.IdCampo = this.IdCampo;
            Item.Motivazione = this.Motivazione;
            return Item;
        }

        /// <summary>
        /// Reverse copy; each loaded row becomes a new instance made with the parameterless
        /// constructor.
        /// </summary>
        private static ClsAS_IndiciPacchetti ValorizzaClasseByDB(DB.AS_IndiciPacchetti objDb)
        {
            ClsAS_IndiciPacchetti Item = new ClsAS_IndiciPacchetti();

            Item.Id_Indice = objDb.Id_Indice;
            Item.Tipo = objDb.Tipo;
            Item.Codicelotto = objDb.Codicelotto;
            Item.CodiceDitta = objDb.CodiceDitta;
            Item.TipoDocumento = objDb.TipoDocumento;
            Item.ClasseRaggruppamento = objDb.ClasseRaggruppamento;
            Item.Esito = objDb.Esito;
            Item.DataCreazione = objDb.DataCreazione;
            Item.CodiceAnagraficaDittaImprontaInf = objDb.CodiceAnagraficaDittaImprontaInf;
            Item.CodiceCategoria = objDb.CodiceCategoria;
            Item.FileXml = objDb.FileXml;
            Item.IdCampo = objDb.IdCampo;
            Item.Motivazione = objDb.Motivazione;

            return Item;
        }

        /// <summary>
        /// Gives the new row a key one above the current maximum and writes that key back to this
        /// object only on success. Failure text is appended to strError, so text the caller already
        /// put there is kept.
        /// </summary>
        public Boolean Insert(ref String strError)
        {
            string MetodoCorrente = "Insert";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);

            try
            {
                DB.AS_IndiciPacchetti Item = this.ValorizzaRecord();
                // Example: if the highest Id_Indice in the table is 41, the new row gets 42. The
                // key comes from that read, not from the database at insert time.
                Item.Id_Indice = DB.AS_IndiciPacchetti.GetMaxCodice() + 1;
                if (Item.Insert() != -1)
                {
                    this.Id_Indice = Item.Id_Indice;
                    return true;
                }
                else
                {
                    // Reached when Item.Insert() returns -1; no exception is raised in that case.
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception e)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. Err: " + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns true whenever Item.Update() does not throw, because its return value is not
        /// checked. Errors are appended to strError.
        /// </summary>
        public Boolean Update(ref String strError)
        {
            string MetodoCorrente = "Update";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_IndiciPacchetti Item = this.ValorizzaRecord();
                Item.Update();
                return true;
            }
            catch (Exception e)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + e.Message;
                return false;
            }
        }

        /// <summary>
        /// Removes the row first and then, if asked, the linked document. err is set to "" up front
        /// so the out parameter is assigned on every path.
        /// </summary>
        public Boolean Delete(Boolean bDeleteFile, out string err)
        {
            string MetodoCorrente = "Delete";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                err = "";
                DB.AS_IndiciPacchetti Item = this.ValorizzaRecord();
                Item.Delete();
                if (bDeleteFile)
                {
                    // The document is found from the copied CodiceCategoria and IdCampo. If either
                    // is null the cast throws after the row is already deleted, and the catch
                    // returns false.
                    ClsDocumento _doc = ClsDocumento.GetDocumentoById((int)Item.CodiceCategoria, (int)Item.IdCampo, false);
                    // The outcome of CancellaDocumento reaches the caller only through err; the
                    // method still returns true afterwards.
                    _doc.CancellaDocumento(true, false, true, out err);
                }
                return true;
            }
            catch (Exception e)
            {
                err = "Cancellazione non effettuata. Err: '" + e.ToString() + "'";
                return false;
            }
        }
                 
        /// <summary>
        /// Returns null both when no row matches and when an exception occurs; only the exception
        /// is reported through GeneraErrore.
        /// </summary>
        public static ClsAS_IndiciPacchetti GetByPk(int codice)
        {
            string MetodoCorrente = "GetByPk";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_IndiciPacchetti objDb = DB.AS_IndiciPacchetti.GetByPk(codice);
                if (objDb != null)
                    return ValorizzaClasseByDB(objDb);
                else
                    return null;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Metodo, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// A null result from the DB layer gives an empty collection, while an exception gives
        /// null. Callers that iterate the result directly must allow for null.
        /// </summary>
        public static ClsAS_IndiciPacchetti_Collection GetAllCollection()
        {
            string MetodoCorrente = "GetAllCollection";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_IndiciPacchetti_Collection col = DB.AS_IndiciPacchetti.GetAllCollection();
                ClsAS_IndiciPacchetti_Collection Collection = new ClsAS_IndiciPacchetti_Collection();
                if (col != null)
                {
                    foreach (DB.AS_IndiciPacchetti objDb in col)
                        Collection.Add(ClsAS_IndiciPacchetti.ValorizzaClasseByDB(objDb));
                }
                return Collection;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Metodo, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// The enum member chooses the target file name and the parameter category in InsertIndice,
        /// and its name is stored in Tipo.
        /// </summary>
        public enum TipoDoc { IPdV, IPdD, IPdCHECK };

        /// <summary>
        /// Fixed name for the IPdV working copy; IPdD copies keep the source file name, and
        /// IPdCHECK is not copied.
        /// </summary>
        private const string NOME_FILE_INDICE_PDV = "IPdV.xml.p7m";
        private const string NOME_FILE_INDICE_PDD_FIRMATO = "IPdD.xml.p7m";
        public const string NOME_FILE_INDICE_PDD = "IPdD.xml";
        public const string NOME_FILE_RAPPORTO_INTEGRITA = "RapportoDiIntegrita.xml";
        private const string NOME_FILE_INDICE_CHECK = "IndiceCheck.xml.p7m";

        #region selezioni personalizzate 

        /// <summary>
        /// Rows of one lot with the given Tipo, with the same empty and null rules as
        /// GetAllCollection.
        /// </summary>
        public static ClsAS_IndiciPacchetti_Collection GetAllByCodicelotto(int idLotto, string Tipo)
        {
            string MetodoCorrente = "GetAllByCodicelotto";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_IndiciPacchetti_Collection col = DB.AS_IndiciPacchetti.GetByCodicelottoTipo(idLotto, Tipo);
                ClsAS_IndiciPacchetti_Collection Collection = new ClsAS_IndiciPacchetti_Collection();
                if (col != null)
                {
                    foreach (DB.AS_IndiciPacchetti objDb in col)
                        Collection.Add(ClsAS_IndiciPacchetti.ValorizzaClasseByDB(objDb));
                }
                return Collection;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Metodo, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }


        /// <summary>
        /// Filters on Tipo alone across all lots. The label passed to GetChiamante is
        /// "GetAllByCodicelotto", so errors from here are reported under that name.
        /// </summary>
        public static ClsAS_IndiciPacchetti_Collection GetAllDocByTipoDB(string Tipo)
        {
            string MetodoCorrente = "GetAllByCodicelotto";
            string Metodo = GetChiamante(NomeClasse, MetodoCorrente);
            try
            {
                DB.AS_IndiciPacchetti_Collection col = DB.AS_IndiciPacchetti.GetByTipo(Tipo);
                ClsAS_IndiciPacchetti_Collection Collection = new ClsAS_IndiciPacchetti_Collection();
                if (col != null)
                {
                    foreach (DB.AS_IndiciPacchetti objDb in col)
                        Collection.Add(ClsAS_IndiciPacchetti.ValorizzaClasseByDB(objDb));
                }
                return Collection;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Metodo, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Restituisce la lista di tutti i documenti con le liste di idDocumento per categoria
        /// </summary>
        /// <param name="idLotto"></param>
        /// <param name="Tipo"></param>
        /// <returns></returns>
        public static Dictionary<int, List<int>> GetAllDocByCodicelottoTipo(int idLotto, string Tipo)
        {
            Dictionary<int, List<int>> ris = new Dictionary<int, List<int>>();
            // If GetAllByCodicelotto returned null after an exception, this foreach throws a
            // NullReferenceException.
            foreach (ClsAS_IndiciPacchetti item in ClsAS_IndiciPacchetti.GetAllByCodicelotto(idLotto, Tipo))
            {
                // The first row of a category creates its list and later rows append to it.
                // Example: rows (cat 5, doc 10), (cat 7, doc 11), (cat 5, doc 12) give {5: [10,
                // 12], 7: [11]}. Duplicate ids are kept in the order the rows arrive.
                if (!ris.Keys.Contains((int)item.CodiceCategoria))
                {
                    List<int> lstDocumenti = new List<int>();
                    lstDocumenti.Add((int)item.IdCampo);
                    ris.Add((int)item.CodiceCategoria, lstDocumenti);
                }
                else
                {

                    // Finds the existing entry by scanning the pairs; the result is the same as
                    // indexing ris by the category.
                    ris.Where(x => x.Key == item.CodiceCategoria).First().Value.Add((int)item.IdCampo);


                }
            }
            return ris;
        }


        /// <summary>
        /// Restituisce la lista di tutti i documenti con le liste di idDocumento per categoria
        /// </summary>
        /// <param name="Tipo"></param>
        /// <returns></returns>
        public static Dictionary<int, List<int>> GetAllDocByTipo(string Tipo)
        {
            Dictionary<int, List<int>> ris = new Dictionary<int, List<int>>();
            // Same grouping as GetAllDocByCodicelottoTipo, but across every lot of the given Tipo.
            foreach (ClsAS_IndiciPacchetti item in ClsAS_IndiciPacchetti.GetAllDocByTipoDB(Tipo))
            {
                if (!ris.Keys.Contains((int)item.CodiceCategoria))
                {
                    List<int> lstDocumenti = new List<int>();
                    lstDocumenti.Add((int)item.IdCampo);
                    ris.Add((int)item.CodiceCategoria, lstDocumenti);
                }
                else
                {

                    ris.Where(x => x.Key == item.CodiceCategoria).First().Value.Add((int)item.IdCampo);


                }
            }
            return ris;
        }

        /// <summary>
        /// Replaces _indice with the newly inserted row and returns the result of its Insert. All
        /// errors come back through error, and exceptions are also written to the conservation log
        /// and GeneraErrore.
        /// </summary>
        public static Boolean InsertIndice(string pathFile, ClsASLottiTestata _lotto, ClsAS_IndiciPacchetti.TipoDoc _Tipo, ref ClsAS_IndiciPacchetti _indice, ref string error)
        {
            try
            {
                // Working folder for copies, created under the application path when it is
                // missing.
                string FolderIndiciCrittografato = ClsFramework.PATH_APPLICAZIONE + "\\App";
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(FolderIndiciCrittografato, false))
                {
                    GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false); //non è un percorso di rete
                }

                string nuovoPath = FolderIndiciCrittografato;
                int idCategoria = 0;
                // IPdV and IPdD get a target path inside App. IPdCHECK clears nuovoPath, so the
                // caller's file is used where it lies.
                switch (_Tipo)
                {
                    case ClsAS_IndiciPacchetti.TipoDoc.IPdV:
                        nuovoPath = Path.Combine(nuovoPath, NOME_FILE_INDICE_PDV);
                        idCategoria = ClsRALVENIAParametri.getidCatIndicePdV();
                        break;
                    case ClsAS_IndiciPacchetti.TipoDoc.IPdD:
                        nuovoPath = Path.Combine(nuovoPath, Path.GetFileName(pathFile));
                        idCategoria = ClsRALVENIAParametri.getidCatIndicePdD();
                        break;
                    case ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK:
                        nuovoPath = "";
                        idCategoria = ClsRALVENIAParametri.getidCatRappContrInteg();
                        break;
                }

                // idCategoria stays 0 when the parameter for the chosen type returns 0 or when
                // _Tipo matches no case, and nothing is copied or saved in either case.
                if (idCategoria == 0)
                {
                    error += "Categoria Ricevute non valorizzata.";
                    return false;
                }
                if (nuovoPath != "")
                {
                    GestoreFiles.ClsGestoreFiles.CopiaFile(pathFile, nuovoPath, TipoImpersonator.NtService);
                }
                else
                {
                    nuovoPath = pathFile;
                }
                int idDocumento = 0;
                string PrefissoNomeFile = "";

                // The package id of the lot becomes a prefix of the stored file name with no
                // separator. Without a lot the prefix is empty and only the file name is used.
                if (_lotto != null)
                    PrefissoNomeFile = ClsPacchettoConservazione.GetIdPacchetto((int)_lotto.Codice);

                // idDocumento receives the id of the saved document. bMantieniFile is passed as
                // true.
                if (!InsertFileIndici(nuovoPath, PrefissoNomeFile, ref idCategoria, ref idDocumento, true, ref error))
                {
                    // Replaces error with a fixed prefix followed by the text that
                    // InsertFileIndici built up.
                    error = "Errore in salvataggio della ricevuta nella categoria apposito: " + error;
                    return false;
                }

                // Deletes only the working copy in App; for IPdCHECK nuovoPath is the caller's own
                // file, so it is left in place.
                if (_Tipo != ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK)
                    GestoreFiles.ClsGestoreFiles.DeleteFile(nuovoPath, false);

                _indice = new ClsAS_IndiciPacchetti();
                // Lot fields are filled only when a lot is given; otherwise they stay null in the
                // row.
                if (_lotto != null)
                {
                    _indice.ClasseRaggruppamento = _lotto.ClasseRaggruppamento;
                    _indice.CodiceAnagraficaDittaImprontaInf = _lotto.CodiceAnagraficaDittaImprontaInf;
                    _indice.Codicelotto = _lotto.Codice;
                    _indice.TipoDocumento = _lotto.TipoDocumento;
                }
                _indice.IdCampo = idDocumento;
                _indice.CodiceCategoria = idCategoria;
                _indice.CodiceDitta = ClsFramework.CodiceDitta;
                _indice.DataCreazione = System.DateTime.Now;
                if (_Tipo != ClsAS_IndiciPacchetti.TipoDoc.IPdCHECK)
                    _indice.Esito = "VERSATO";
                else
                    _indice.Esito = "CONTROLLO_SUPERATO";

                _indice.Tipo = _Tipo.ToString();
             
                return _indice.Insert(ref error);
            }
            catch (Exception ex)
            {
                // The exception text goes both to the conservation log and to the message handler
                // before the method returns false.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                RisultatoOperazione.NonEffettuato,
                    "InsertRicevutaVersamento",
                    "InsertRicevutaVersamento: Err " + ex.ToString(),
                "");
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "errore in fase di insert della ricevuta. Err: " + ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return false;
            }

        }


        /// <summary>
        /// metodo di inserimento file di indice in categoria ad Hoc
        /// </summary>
        /// <param name="pathFile">percorso file</param>
        /// <param name="idCategoria">int ref</param>
        /// <param name="idDocumento">int ref</param>
        /// <param name="strErrori"></param>
        /// <returns></returns>
        private static bool InsertFileIndici(string pathFile, string prefissoNome, ref int idCategoria, ref int idDocumento, Boolean bMantieniFile, ref string strErrori)
        {
            try
            {
                // The document object is obtained for the category with id 0 and filled from the
                // file. After SalvaDocumento succeeds, its IdDocumento is read back as the new id.
                ClsDocumento _Documento = ClsDocumento.GetDocumentoById(idCategoria, 0, false);
                _Documento.LoadStreamFromfile(pathFile, false); //non è un percorso file di rete

                _Documento.PathCompletoFile = pathFile;
                String nomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(pathFile);
                // The stored name is the prefix joined directly to the file name taken from the
                // path.
                _Documento.SetNomeFile(prefissoNome + nomeFile);
                _Documento.MantieniFileOriginale = bMantieniFile;

                // The message type is switched to XML and the error list cleared, so the list
                // holds only messages raised while saving. Both return paths clear it again and
                // restore the previous type.
                Utility.ClsStrutture.enumMessaggeType tipoMessaggioAttuale = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.XML;
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();


                if (!_Documento.SalvaDocumento())
                {
                    // Each collected error description is appended to strErrori on its own line.
                    List<GestoreMessaggi.ClsErrore> erroriTmp = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (erroriTmp != null)
                    {
                        foreach (GestoreMessaggi.ClsErrore item in erroriTmp)
                        {
                            strErrori += item.Descrizione + System.Environment.NewLine;
                        }
                    }
                    GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = tipoMessaggioAttuale;
                    return false;
                }
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = tipoMessaggioAttuale;

                idDocumento = (int)_Documento.IdDocumento;

                return true;
            }
            catch (System.Exception ex)
            {
                strErrori += "errore nella funzione di inserimento file. Err:" + ex.Message;
                return false;
            }
        }

        #endregion

        #endregion

    }

    /// <summary>
    /// A list of index entities with an extra TotaleRighePerPaginazione value for paging.
    /// </summary>
    [Serializable()]
    public class ClsAS_IndiciPacchetti_Collection : List<ClsAS_IndiciPacchetti>
    {
        #region Constructors

        public ClsAS_IndiciPacchetti_Collection() : base() { }

        #endregion

        #region Virtual Properties

        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion

    }
}
