/*
 * Manages document folders, each made of a head record and body rows that link documents by
 * category and key. It loads a folder, lists the documents in it that the current user may see,
 * finds the code of an automatic folder from business keys, locks folders, checks the user's group
 * rights, and maps the head data to a database row for insert or update. DuplicaFascicolo chooses
 * which categories to import and hands off to ImportFascicolo, which lists the source documents
 * through GetDocumentiPerFascicolo and then either copies each document or links it to the target
 * folder. The batch methods share the global ClsGestioneMessaggi state: they mute messages and
 * clear its error list, then restore the message type they found. Static methods report errors
 * through the shared senderStatico.
 */
namespace GestoreFramework
{
    #region Using

    using GestoreMessaggi;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Utility;
    using DB;
    using System.Data;
    #endregion Using

    /// <summary>
    /// <br/> Sommario         : Classe Fascicolo
    /// </summary>
    public class ClsFascicolo : Cls_Base
    {
        #region Costanti

        /// <summary>
        /// Passed with each method name to GetChiamante, which builds the caller label attached to
        /// every error raised by this class.
        /// </summary>
        private const string NomeClasse = "ClsFascicolo";

        #endregion

        /// <summary>
        /// Static and shared by all callers; every static method here reports errors with it, and
        /// ControllaDirittiUtente passes it to ClsSecurity. Set it before calling those methods if
        /// errors must reach a specific handler.
        /// </summary>
        public static object senderStatico;

        #region Field
        /// <summary>
        /// Folder head data, filled by ValorizzaClsFascicoloByCodice or through the property, and
        /// read by GetFascicoloByCls when Insert or Update builds the database row.
        /// </summary>
        private TestaFascicolo testaFascicolo;
        /// <summary>
        /// Body rows of the folder, loaded for the current company by
        /// ValorizzaClsFascicoloByCodice.
        /// </summary>
        private List<CorpoFascicolo> listaFascicoli;
        /// <summary>
        /// Exposed only through DirittiGruppi; no method of this class reads or writes it.
        /// </summary>
        private List<ClsDirittiGruppi> _lstDirittiGruppi;
        #endregion

        #region Constructor
        /// <summary>
        /// Costruttore della classe
        /// </summary>
        /// <param name="senderPerGestore">parametro generico utilizzato nella gestione degli eventi</param>
        public ClsFascicolo(object senderPerGestore)
            : base(senderPerGestore)
        {
            // Instance methods pass this sender as the first argument to GeneraErrore when they
            // fail.
            this.senderPerGestore = senderPerGestore;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Prorpietà utilizzata per rappresentare i dat i di testata 
        /// di un fascciolo
        /// </summary>
        public TestaFascicolo TestaFascicolo
        {
            get { return testaFascicolo; }
            set { testaFascicolo = value; }
        }

        /// <summary>
        /// Proprietà utilizzata per rappresentare la lista di dati di  fascicoli
        /// </summary>
        public List<CorpoFascicolo> ListaFascicoli
        {
            get
            {
                return listaFascicoli;
            }
            set
            {
                listaFascicoli = value;
            }
        }

        /// <summary>
        /// Proprietà che mi restituisce la lista dei gruppi
        /// </summary>
        ///  <returns>list<ClsDirittiGruppi>. lista con dati relativi ai gruppi</returns>
        public List<ClsDirittiGruppi> DirittiGruppi
        {
            get
            {
                return _lstDirittiGruppi;
            }
            set
            {
                _lstDirittiGruppi = value;
            }
        }

        #endregion


        /// <summary>
        /// Metodo utilizzato per ottenere la lista di documenti
        /// associata ad un determinato fascicolo
        /// </summary>
        /// <param name="codFascicolo"></param>
        /// <returns>Lista di documenti</returns>
        public List<ClsDocumento> GetDocumentiByFascicolo(int codFascicolo)
        {
            const string MethodName = "GetDocumentiPerFascicolo";
            // The label is built before the try, so the catch below can always use it.
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                List<ClsDocumento> lstDocumenti = new List<ClsDocumento>();
                CorpoFascicoli_Collection cc = new CorpoFascicoli_Collection();
                // Reads the body rows of the folder for the current company; each row holds a
                // category code and a record key that together identify one document.
                Fascicoli_Corpo_Collection coll = Fascicoli_Corpo.GetByCodice(codFascicolo, ClsFramework.CodiceDitta);
                enumMessaggeType TipoMessaggio = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                // The current message mode is saved, then set to Mute, so errors raised while
                // loading and checking each document are collected and not shown one by one. The
                // saved mode is restored after the loop.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.Mute;
                // Clears the shared error list so that it only gathers errors from this run.
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                // A null collection yields an empty list. Rows with no category code or no record
                // key are skipped without an error.
                if (coll != null)
                    foreach (Fascicoli_Corpo c in coll)
                        if (c.CodProspettiva != null)
                            if (c.ChiaveProspettiva != null)
                                try
                                {
                                    // The body row's category and key load the full document. The
                                    // inner catch drops a row whose load or permission check
                                    // throws, and the loop moves on to the next row.
                                    ClsDocumento doc = ClsDocumento.GetDocumentoById(c.CodProspettiva.Value, c.ChiaveProspettiva.Value, false);
                                    if (doc != null)
                                    {
                                        bool bIsClienteFornitore = false;
                                        // The permission is computed for the current user on this
                                        // category and document; bIsClienteFornitore is filled by
                                        // reference but not used here.
                                        enumPermessi iPer = ClsDocumento.GetPermessoDocumento(c.CodProspettiva.Value, doc, ref bIsClienteFornitore);
                                        // Any permission other than Nessuno is enough to list the
                                        // document.
                                        if (iPer != enumPermessi.Nessuno)
                                            lstDocumenti.Add(doc);
                                    }

                                }
                                catch (Exception)
                                {
                                }

                // Puts back the message mode saved before the loop.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = TipoMessaggio;
                return lstDocumenti;
            }
            catch (Exception eee)
            {
                // An error outside the per-row handling is reported as blocking, and the method
                // returns null instead of an empty list, so callers must check for null.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, eee.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }


        /// <summary>
        /// Metodo utilizzato per ottenere la lista di documenti
        /// associata ad un determinato fascicolo
        /// </summary>
        /// <param name="codFascicolo"></param>
        /// <returns>Lista di documenti</returns>
        public List<Documento> GetDocumentiPerFascicolo(int codFascicolo, bool bCopia = false)
        {
            // Works like GetDocumentiByFascicolo, but returns light Documento pairs of category
            // and key instead of full documents, and bCopia makes the permission filter stricter.
            const string MethodName = "GetDocumentiPerFascicolo";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                List<Documento> lstDocumenti = new List<Documento>();
                CorpoFascicoli_Collection cc = new CorpoFascicoli_Collection();
                // Reads the body rows of the folder for the current company, as in
                // GetDocumentiByFascicolo.
                Fascicoli_Corpo_Collection coll = Fascicoli_Corpo.GetByCodice(codFascicolo, ClsFramework.CodiceDitta);
                enumMessaggeType TipoMessaggio = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                // Mutes messages and clears the error list for the loop; the saved mode is
                // restored before returning.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.Mute;
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if (coll != null)
                    foreach (Fascicoli_Corpo c in coll)
                        if (c.CodProspettiva != null)
                            if (c.ChiaveProspettiva != null)
                                try
                                {
                                    // The full document is loaded only to check that it exists and
                                    // to compute the user's permission on it; the list gets just
                                    // the category and key.
                                    ClsDocumento doc = ClsDocumento.GetDocumentoById(c.CodProspettiva.Value, c.ChiaveProspettiva.Value, false);
                                    if (doc != null)
                                    {
                                        bool bIsClienteFornitore = false;
                                        enumPermessi iPer = ClsDocumento.GetPermessoDocumento(c.CodProspettiva.Value, doc, ref bIsClienteFornitore);

                                        // Decides whether the document is listed. Only the
                                        // permission value is used for this choice.
                                        bool canOperazione = false;
                                        if (!bCopia)
                                        {
                                            // Without bCopia, any permission other than Nessuno
                                            // lists the document.
                                            canOperazione = (iPer != enumPermessi.Nessuno);
                                        }
                                        else
                                        {
                                            // With bCopia, only Copia or Modifica qualify. For
                                            // example, a permission of Copia is listed in both
                                            // modes, while a permission other than Nessuno, Copia
                                            // or Modifica is listed only when bCopia is false.
                                            if(iPer == enumPermessi.Copia || iPer == enumPermessi.Modifica)
                                                canOperazione = true; 
                                            else
                                                canOperazione = false;
                                        }
                                          

                                        // The new entry keeps the category code and record key of
                                        // the body row.
                                        if (canOperazione)
                                            lstDocumenti.Add(new Documento(c.CodProspettiva.Value, c.ChiaveProspettiva.Value));
                                    }
                                }
                                catch (Exception)
                                {
                                }

                // Puts back the message mode that the caller had.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = TipoMessaggio;
                return lstDocumenti;
            }
            catch (Exception eee)
            {
                // On an outer failure the result is null, which ImportFascicolo checks before
                // looping.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, eee.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }



        /// <summary>
        /// Metodo utilizzato per valorizzare l'oggetto a partire
        /// da un codice di testata
        /// </summary>
        /// <param name="iCodice">numeric. codice di riferimento</param>
        /// <returns>True in caso di buon fine. False in caso di errore</returns>
        public bool ValorizzaClsFascicoloByCodice(int iCodice)
        {
            const string MethodName = "ValorizzaClsFascicoloByCodice";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // Both loads use the same code: the head comes by primary key, and the body rows
                // come for the current company.
                this.TestaFascicolo = TestaFascicolo.GetByPk(iCodice);
                // If either load throws, the catch reports it and returns false. The head may then
                // already be replaced while the body list still holds its old value.
                ListaFascicoli = CorpoFascicolo.GetByCodice(iCodice, ClsFramework.CodiceDitta);
                return true;
            }
            catch (Exception err)
            {
                // Reports a blocking error through the sender given to the constructor.
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, err.ToString(), enumTipoErrore.Bloccante);
                return false;

            }
        }

        /// <summary>
        /// Metodo che prepara il corpo fascicolo del documento
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="codDocumento"></param>
        /// <param name="codFascicolo"></param>
        /// <returns>Sempre false</returns>
        public static bool FascicolaDocumento(int codCategoria, int codDocumento, int codFascicolo, bool bAutomatico)
        {
            CorpoFascicolo cf = new CorpoFascicolo(senderStatico);
            cf.CodCategoria = codCategoria;
            cf.CodFascicolo = codFascicolo;
            cf.CodiceDitta = ClsFramework.CodiceDitta;
            cf.DaFascicolazioneAutomatica = bAutomatico ? "S" : "N";
            cf.ChiaveProspettiva = codDocumento;
            return false;
        }

        /// <summary>
        /// Metodo utilizzato per ottenere la lista di oggetti associati
        /// ad un determinato  documento
        /// </summary>
        /// <param name="codDocumento">int. codice del documento</param>
        /// <param name="bDocumentoPresente">
        /// Bool. true: fascicoli a cui il documento nn appartiene.
        /// False: Fascicoli a cui il documento appartiene
        /// </param>
        /// <returns>Sempre null</returns>       
        public static List<TestaFascicolo> GetDatasetFascicoli(int codDocumento, bool bDocumentoPresente)
        {
            return null;
        }

        /// <summary>
        /// Funzione utilizzata per ottenere il codice di un fascicolo
        /// automatico a partire dal codice commessa passato in ingresso
        /// </summary>
        /// <param name="codDitta">string. codice della ditta</param>
        /// <param name="codAzBusiness">string. codice dell'azienda</param>
        /// <param name="codCommessa">int. codice della commessa</param>
        /// <param name="msgErrore">string output. Messaggio di errore</param>
        /// <returns>Int. Codice del fascicolo</returns>
        public static int GetCodiceFascicoloByCodCommessa(string codDitta, string codAzBusiness, int codCommessa, out string msgErrore)
        {
            // Stays 0 when no automatic folder matches or when the lookup throws, so callers
            // cannot tell "not found" from "error" by the result alone and should also read
            // msgErrore.
            int codfascicolo = 0;
            string strErr = string.Empty;

            const string MethodName = "GetCodiceFascicoloByCodCommessa";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // Looks up the automatic folder tied to this company, business company and order
                // code.
                BUS_FascicoliAutomatici busFAsc = DB.BUS_FascicoliAutomatici.GetFascicoloAutomaticoByCodCommessa(codDitta, codAzBusiness, codCommessa);

                // Both the record and its folder code must be present; otherwise 0 is returned and
                // msgErrore stays empty.
                if (busFAsc != null)
                    if (busFAsc.CodFascicolo != null)
                        codfascicolo = Convert.ToInt32(busFAsc.CodFascicolo);
            }
            catch (Exception ex)
            {
                // The full exception text goes to the caller through msgErrore and is also raised
                // as a blocking error.
                strErr = ex.ToString();
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsFascicolo.senderStatico, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
            }

            // Assigned after the try/catch, so the out parameter is set on every path, as C#
            // requires.
            msgErrore = strErr;

            return codfascicolo;
        }

        /// <summary>
        /// Funzione utilizzata per ottenere il codice di un fascicolo
        /// automatico a partire dal codice opportunita passato in ingresso
        /// </summary>
        /// <param name="codDitta">string. codice della ditta</param>
        /// <param name="codAzBusiness">string. codice dell'azienda</param>
        /// <param name="codOppo">int. codice dell'opportunita</param>
        /// <param name="msgErrore">string output. Messaggio di errore</param>
        /// <returns>Int. Codice del fascicolo</returns>
        public static int GetCodiceFascicoloByCodOppo(string codDitta, string codAzBusiness, int codOppo, out string msgErrore)
        {
            // Same flow as GetCodiceFascicoloByCodCommessa, with an opportunity code as the key: 0
            // means no match or a failure.
            int codfascicolo = 0;
            string strErr = string.Empty;

            const string MethodName = "GetCodiceFascicoloByCodOppo";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // Looks up the automatic folder tied to this company, business company and
                // opportunity.
                BUS_FascicoliAutomatici busFAsc = DB.BUS_FascicoliAutomatici.GetFascicoloAutomaticoByCodOppo(codDitta, codAzBusiness, codOppo);

                if (busFAsc != null)
                    if (busFAsc.CodFascicolo != null)
                        codfascicolo = Convert.ToInt32(busFAsc.CodFascicolo);
            }
            catch (Exception ex)
            {
                // The exception text is returned in msgErrore and raised as a blocking error.
                strErr = ex.ToString();
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsFascicolo.senderStatico, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
            }

            msgErrore = strErr;

            return codfascicolo;
        }

        /// <summary>
        /// Funzione utilizzata per ottenere il codice di un fascicolo
        /// automatico a partire dal codice offerta passato in ingresso
        /// </summary>
        /// <param name="codDitta">string. codice della ditta</param>
        /// <param name="codAzBusiness">string. codice dell'azienda</param>
        /// <param name="td_anno">short. anno del documetno</param>
        /// <param name="td_numord">int. numero ordine del documento</param>
        /// <param name="td_serie">string. serie del documento</param>
        /// <param name="td_tipork">string. tipo di offerta</param>
        /// <param name="msgErrore">string output. Messaggio di errore</param>
        /// <returns>Int. Codice del fascicolo</returns>
        public static int GetCodiceFascicoloByCodOfferta(string codDitta, string codAzBusiness, Int16 td_anno, Int32 td_numord, string td_serie, string td_tipork, out string msgErrore)
        {
            // Same flow as the other automatic folder lookups; here the offer is identified by
            // year, order number, series and type together.
            int codfascicolo = 0;
            string strErr = string.Empty;

            const string MethodName = "GetCodiceFascicoloByCodOfferta";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // All four document fields and both company codes are passed to a single lookup.
                BUS_FascicoliAutomatici busFAsc = DB.BUS_FascicoliAutomatici.GetFascicoloAutomaticoByCodOfferta(codDitta, codAzBusiness, td_anno, td_numord, td_serie, td_tipork);

                if (busFAsc != null)
                    if (busFAsc.CodFascicolo != null)
                        codfascicolo = Convert.ToInt32(busFAsc.CodFascicolo);
            }
            catch (Exception ex)
            {
                // The exception text is returned in msgErrore and raised as a blocking error.
                strErr = ex.ToString();
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsFascicolo.senderStatico, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
            }

            msgErrore = strErr;

            return codfascicolo;
        }

        /// <summary>
        /// Funzione utilizzata per eseguire il blocco del fascicolo
        /// </summary>
        /// <param name="codFasc">int. codice del fascicolo</param>
        /// <param name="isBloccato">bool. true o false se il fascocilo è bloccato o meno</param>
        /// <param name="msgErrore">string output. Messaggio di errore</param>
        /// <returns>True in caso di buon fine. False in caso di errore</returns>
        public static bool SetBloccoFascicolo(int codFasc, bool isBloccato, out string msgErrore)
        {
            // Returns false both when the database call reports no success and when it throws;
            // only in the second case is msgErrore filled.
            bool bOk = false;
            string strErr = string.Empty;

            const string MethodName = "SetBloccoFascicolo";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                Fascicoli_Testa fascicolo = new Fascicoli_Testa();

                // isBloccato true sets the lock on folder codFasc, and false removes it.
                bOk = Fascicoli_Testa.SetBloccoFascicolo(codFasc, isBloccato);
            }
            catch (Exception ex)
            {
                strErr = ex.ToString();
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsFascicolo.senderStatico, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
            }

            msgErrore = strErr;

            return bOk;
        }



        /// <summary>
        /// Funzione utilizzata per duplicare il fascicolo
        /// </summary>
        /// <param name="codFasc">int. codice del fascicolo</param>
        /// <param name="idFascicoloDestinazione"></param>
        /// <param name="msgErrore">string output. Messaggio di errore</param>
        /// <returns>True in caso di buon fine. False in caso di errore</returns>
        public static bool DuplicaFascicolo(int codFasc, int idFascicoloDestinazione, bool IsDuplica, out string msgErrore)
        {
            // Keeps false if the target folder head is not found, so the import is not attempted.
            bool bEsito = false;
            // True means all categories are imported. It is set to false only when the target's
            // workflow exists and has no category lock; the import is then limited to the
            // categories that filtro returns for the source folder.
            bool bIsCategorieImportate = true;

            string strErr = string.Empty;

            const string MethodName = "DuplicaFascicolo";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                List<Categoria> lstCat = new List<Categoria>();
                // The target folder's head is read to find the workflow that governs it.
                TestaFascicolo tf = TestaFascicolo.GetByPk(idFascicoloDestinazione);
                if (tf != null)
                {
                    // If the head has no workflow id, reading .Value throws, and the catch below
                    // reports it with a false result.
                    clsWF_MTesta workFlow = clsWF_MTesta.GetByPk(tf.idWorkFlow.Value);
                    // A null workflow, or one with flgBloccoFascCat set, leaves lstCat empty and
                    // the flag true, so every category of the source folder is imported.
                    if (workFlow != null && !workFlow.flgBloccoFascCat)
                    {
                        lstCat = filtro.GetListaCategorieByFascicolo(ClsFramework.CodiceDitta, codFasc);
                        // For example, a workflow with no category lock and a source folder whose
                        // filtro list holds two categories imports only documents from those two
                        // categories.
                        bIsCategorieImportate = false;
                    }

                    // in modo da prendere tutti i documenti da copiare se il workflow non ha il blocco fasciolo
                    bEsito = ImportFascicolo(lstCat, codFasc, idFascicoloDestinazione, IsDuplica, bIsCategorieImportate, out strErr);
                }
            }
            catch (Exception ex)
            {
                // The exception text goes back in msgErrore, and the error is raised as blocking.
                strErr = ex.ToString();
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsFascicolo.senderStatico, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
            }

            msgErrore = strErr;

            return bEsito;
        }

        /// <summary>
        /// Moves the documents of folder icodFasc into folder IdFascicoloDestinazione. With
        /// bDuplica it creates new copies of the documents and files; otherwise it only adds a link
        /// from each existing document to the target folder. A document is taken when its category
        /// is in lstCategorieDImportare or when IsTutteCategorie is true.
        /// </summary>
        public static bool ImportFascicolo(List<Categoria> lstCategorieDImportare, int icodFasc, int IdFascicoloDestinazione, bool bDuplica, bool IsTutteCategorie, out string strErrore)
        {
            // Starts empty; per-document errors are added to it line by line, and on an exception
            // it is replaced with a summary.
            strErrore = "";
            // The caller's message mode is read before the try, so both the success path and the
            // catch can restore it.
            enumMessaggeType TipoMessaggio = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;

            try
            {
                // Muting lets every failure during the import be collected in the error list,
                // which is turned into strErrore at the end.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.Mute;
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                // A temporary instance with a null sender is made only to call the instance method
                // GetDocumentiPerFascicolo.
                ClsFascicolo fascio = new ClsFascicolo(null);
                // bCopia is false, so any document the user can see is a candidate, whatever its
                // exact permission.
                List<Documento> lstDocCategoria = fascio.GetDocumentiPerFascicolo(icodFasc, false);

                // A null list, meaning the listing failed, imports nothing but still reaches the
                // error collection below and returns true.
                if (lstDocCategoria != null)
                {
                    foreach (Documento item in lstDocCategoria)
                    {
                        // The single bar evaluates both sides, so the category search runs even
                        // when IsTutteCategorie is already true. Either side is enough to import
                        // the document.
                        if ((lstCategorieDImportare.Find(x => x.idCategoria == item.idCategoria) != null) | IsTutteCategorie)
                        {
                            // categoria di partenza

                            ClsDocumento doc_partenza = ClsDocumento.GetDocumentoById(item.idCategoria, item.idDocumento, false);
                            // With bDuplica a new document is created from a copy of the source
                            // file; without it, the existing document only gains a link to the
                            // target folder.
                            if (bDuplica)
                            {
                                // The source file is downloaded first, because its local path
                                // becomes the content and name of the new document.
                                doc_partenza.DowloadFile();
                                // creo senza chiave un documento
                                ClsDocumento doc_destinazione = ClsDocumento.GetDocumentoById(item.idCategoria, 0, false);
                                // The same local path serves as the new document's load source,
                                // its full path and its download path.
                                string sPath = doc_partenza.PathCompletoFileDowload;

                                // The new document starts with no business binding; it is assigned
                                // further down, after the source and target bindings are compared.
                                doc_destinazione.BusSalvataggio = null;

                                // The file content is read from the downloaded path into the new
                                // document.
                                doc_destinazione.LoadStreamFromfile(sPath, false);
                                doc_destinazione.PathCompletoFile = sPath;
                                doc_destinazione.PathCompletoFileDowload = sPath;
                                string NomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(sPath);
                                doc_destinazione.SetNomeFile(NomeFile);
                                doc_destinazione.MantieniFileOriginale = false;
                                // A body row links the new document to the target folder as a
                                // manual entry, with DaFascicolazioneAutomatica set to "N".
                                CorpoFascicolo cf = new CorpoFascicolo();
                                cf.CodFascicolo = IdFascicoloDestinazione;
                                cf.ChiaveProspettiva = doc_destinazione.IdDocumento;
                                cf.CodCategoria = doc_destinazione.IdCategoria;
                                cf.CodiceDitta = ClsFramework.CodiceDitta;
                                cf.DaFascicolazioneAutomatica = "N";
                                doc_destinazione.Fascicolo.Add(cf);

                                // Stays null unless the source's main binding matches the target
                                // folder's binding, and the new document is saved with this value.
                                ClsInfoBus infoBid = null;
                                //controllo bid fascicolo destinazione              
                                if (doc_partenza.BusSalvataggio != null)
                                {
                                    // Gets a copy of the key and value pairs of the source's main
                                    // binding, or stays null when there is no main entry.
                                    Dictionary<string, string> tempCampiValore = null;

                                    // ricerco un eventuale BID di partenza,ancorato suoppure no ad un fascicolo
                                    foreach (ClsInfoSalvataggio infoSalv in doc_partenza.BusSalvataggio.ListaInfoSalvataggio)
                                        if (infoSalv.bPrincipale)
                                        {
                                            // A new dictionary is filled so that
                                            // RimuoviNonChiaveBusiness removes keys from this copy
                                            // and not from the source document's own data.
                                            tempCampiValore = new Dictionary<string, string>();

                                            foreach (KeyValuePair<string, string> item1 in infoSalv.ListCampiValore)
                                                tempCampiValore.Add(item1.Key, item1.Value);

                                            // Only the first entry marked bPrincipale is used.
                                            break;
                                        }

                                    // se ho un BID principale di partenza
                                    if (tempCampiValore != null)
                                    {
                                        // passo una copia dei campi per poi eseguire eventuali controlli.
                                        RimuoviNonChiaveBusiness(tempCampiValore);

                                        // ricerco il BID anche nel fascicolo destinazione
                                        ClsInfoBus infobidFascDest = ClsInfoBus.GetByIdFascicolo(IdFascicoloDestinazione);
                                        if (infobidFascDest.ListaInfoSalvataggio != null && infobidFascDest.ListaInfoSalvataggio.Count > 0)
                                        {
                                            // ricerco un eventuale BID di destinazione
                                            Dictionary<string, string> tempCampiValore_Destiazione = infobidFascDest.ListaInfoSalvataggio[0].ListCampiValore;
                                            // This dictionary belongs to infobidFascDest itself,
                                            // so its keys are removed in place. infoBid is later
                                            // read with a separate GetByIdFascicolo call.
                                            RimuoviNonChiaveBusiness(tempCampiValore_Destiazione);

                                            // se ho lo stesso numero di chiavi nel Bid
                                            if (tempCampiValore.Count == tempCampiValore_Destiazione.Count)
                                            {
                                                // The bindings count as identical only if the counts
                                                // match and every target key is in the source with
                                                // the same value. For example, source {Cliente:"A",
                                                // Numero:"7"} and target {Cliente:"A", Numero:"7"}
                                                // match; a target Numero of "8" does not.
                                                bool IdenticatoBid = true;

                                                // passo per tutte le chiavi andando a verificare che siano uguali in tutto
                                                foreach (KeyValuePair<string, string> item11 in tempCampiValore_Destiazione)
                                                    if (tempCampiValore.Keys.Contains(item11.Key) == false || tempCampiValore[item11.Key] != item11.Value)
                                                    {
                                                        IdenticatoBid = false;  //differenza di bid
                                                        break;
                                                    }

                                                // identico allora ancoro il doc al fasc corrente
                                                if (IdenticatoBid)
                                                {
                                                    // On a match the new document takes the target
                                                    // folder's binding, so it joins the same business
                                                    // record as the folder.
                                                    infoBid = ClsInfoBus.GetByIdFascicolo(IdFascicoloDestinazione);
                                                }
                                            }
                                        }
                                    }
                                }

                                // null when the source had no main binding, the target has none,
                                // or the two differ.
                                doc_destinazione.BusSalvataggio = infoBid;

                                // The body values of the source document are carried over to the
                                // copy before saving.
                                doc_destinazione.ValoriCorpo = doc_partenza.ValoriCorpo;
                                // A failed save adds a blocking error to the muted list, naming
                                // the source document id; the loop goes on with the next document.
                                if (!doc_destinazione.SalvaDocumento())
                                {
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Documento non copiato. IdCampo: " + doc_partenza.IdDocumento.Value.ToString(), enumTipoErrore.Bloccante);
                                }
                                else
                                {
                                    string strErr = "";
                                    // The saved document is read again by its new category and id,
                                    // so the mapping steps below work on the stored state.
                                    doc_destinazione = GestoreFramework.ClsDocumento.GetDocumentoById(doc_destinazione.IdCategoria.Value, doc_destinazione.IdDocumento.Value, false);
                                    // Loads the business company settings for the current company;
                                    // without them, or without a business company code, no mapping
                                    // is applied.
                                    ClsBusDitte busDitta = ClsBusDitte.GetByDittaBed(GestoreFramework.ClsFramework.CodiceDitta);

                                    if (busDitta != null)
                                    {
                                        List<string> lstCodiceOggetto = new List<string>();

                                        // The business company code limits the search to object
                                        // codes mapped to this category.
                                        if (!string.IsNullOrEmpty(busDitta.AziendaBusiness))
                                        {
                                            // lettura dati di associazione categoria per creazione tag xml  all'interno di UpdDatiBusinessSuFileFisico
                                            lstCodiceOggetto = ClsTestaAssociazioneCategoriaGestionale.GetOggettiByCodCategoria(doc_destinazione.IdCategoria.Value, busDitta.AziendaBusiness);

                                            // Mapping is applied only when exactly one object code
                                            // matches; zero codes or several codes leave the
                                            // business fields unchanged.
                                            if (lstCodiceOggetto != null && lstCodiceOggetto.Count == 1)
                                            {
                                                doc_destinazione.BusSalvataggio.AziendaBus = busDitta.AziendaBusiness;
                                                doc_destinazione.BusSalvataggio.DittaBUS = busDitta.DittaBusiness;
                                                doc_destinazione.BusSalvataggio.CodiceOggetto = lstCodiceOggetto[0];

                                                // The object type, series and register come from the
                                                // association row for this business company, object
                                                // code and category.
                                                ClsTestaAssociazioneCategoriaGestionale testAssoc = ClsTestaAssociazioneCategoriaGestionale.GetTipoOggetto(doc_destinazione.BusSalvataggio.AziendaBus, doc_destinazione.BusSalvataggio.CodiceOggetto, doc_destinazione.IdCategoria.Value);
                                                if (testAssoc != null)
                                                {
                                                    doc_destinazione.BusSalvataggio.TipoOggetto = testAssoc.TipologiaOggetto;
                                                    doc_destinazione.BusSalvataggio.Serie = testAssoc.Serie;
                                                    doc_destinazione.BusSalvataggio.Registro = testAssoc.Registro;
                                                    // Writes the mapped attributes for the new document;
                                                    // its error text goes into strErr and is not added
                                                    // to strErrore.
                                                    doc_destinazione.AggiornaAtributiDaMappatura( out strErr);   //ATTENZIONE AL SALVATAGGIO FILE FISICO
                                                }
                                            }
                                        }
                                    }
                                }

                            }
                            else
                            {
                                // Checks the source document's existing links so that a document
                                // already in the target folder is not linked again.
                                List<CorpoFascicolo> lstcf = doc_partenza.Fascicolo.FindAll(x => x.CodFascicolo == IdFascicoloDestinazione);
                                if(lstcf == null || lstcf.Count == 0)
                                {
                                    // The new link reuses the document's own category and key, and
                                    // is marked as manual with "N".
                                    CorpoFascicolo cf = new CorpoFascicolo();
                                    cf.CodFascicolo = IdFascicoloDestinazione;
                                    cf.ChiaveProspettiva = doc_partenza.IdDocumento;
                                    cf.CodCategoria = doc_partenza.IdCategoria;
                                    cf.CodiceDitta = ClsFramework.CodiceDitta;
                                    cf.DaFascicolazioneAutomatica = "N";
                                    doc_partenza.Fascicolo.Add(cf);

                                    // Saves the document's folder links for its category and key.
                                    doc_partenza.Fascicolo.Aggiorna(doc_partenza.IdCategoria.Value, doc_partenza.IdDocumento.Value);                                    
                                }
                            }
                        }
                    }
                }

                // Gathers every error raised while messages were muted, including failed saves of
                // copies.
                List<ClsErrore> lstMessaggiErrore = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();

                if (lstMessaggiErrore != null)
                {
                    foreach (ClsErrore errore in lstMessaggiErrore)
                    {
                        // Each error description becomes one line of strErrore. For example, two
                        // failed copies give two lines, each ending with Environment.NewLine.
                        strErrore = strErrore + errore.Descrizione + System.Environment.NewLine;
                    }
                }

                // The list is cleared and the caller's message mode restored, so the muted errors
                // are not reported again later.
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = TipoMessaggio;

                // true means the loop finished; any per-document failures show up only as text in
                // strErrore.
                return true;
            }
            catch (Exception ex)
            {
                // Only the exception message is kept here, not the stack trace. The message mode
                // is restored, but the error list is not cleared on this path.
                strErrore = " Attenzione errore in fase di import. Err: " + ex.Message;
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = TipoMessaggio;
                return false;
            }
        }

        /// <summary>
        /// Strips record, category, flag, company and folder keys from a binding, so that only the
        /// remaining business key fields are compared. Remove on a key that is absent does nothing,
        /// so partial dictionaries are accepted.
        /// </summary>
        private static void RimuoviNonChiaveBusiness(Dictionary<string, string> elencocampi)
        {
            // rimuovo tutti i campi business che non mi servono nel controllo
            elencocampi.Remove("Id");
            elencocampi.Remove("CodiceCategoria");
            elencocampi.Remove("ChiaveRecordCategoria");
            elencocampi.Remove("DaArchiviazioneAutomatica");
            elencocampi.Remove("DaAssociazioneDifferita");
            elencocampi.Remove("AziendaBusiness");
            elencocampi.Remove("codditt");
            elencocampi.Remove("DaArchiviazioneConBarcode");
            elencocampi.Remove("PRINCIPALE");
            elencocampi.Remove("CodFascicolo");
        }

        /// <summary>
        /// Metodo utilizzato per verificare se l'utente ha sufficenti 
        /// diritti per lavorare sui fascicoli.
        /// </summary>
        /// <returns></returns>
        public static bool ControllaDirittiUtente()
        {
            const string MethodName = "ControllaDirittiUtente";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // Reads the groups that the current login belongs to.
                Gruppi_AssociazioneUtenti_Collection docs = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login);

                foreach (Gruppi_AssociazioneUtenti utenteDelGruppo in docs)
                {
                    // For each group, the rights for the current company are read; only the first
                    // row's Scrittura column is checked.
                    DataTable dtDirittiGruppo = DB.DirittiGruppiDitta.GetByGruppi_Permessi(utenteDelGruppo.CodGruppo, ClsFramework.CodiceDitta);
                    if (dtDirittiGruppo != null)
                        if (dtDirittiGruppo.Rows.Count > 0)
                            if (dtDirittiGruppo.Rows[0]["Scrittura"].ToString().Equals("S"))
                            {
                                ClsSecurity ss = new ClsSecurity(senderStatico);
                                if (ss.IsComputerAbilitatoModulo(enumModuli.Fascicoli))
                                    return false;
                                else
                                    return true;
                            }
                }
                // Reached when the user is in no group, or no group has a first row with Scrittura
                // equal to "S". The first group that has "S" ends the loop, so later groups are
                // not checked.
                return false;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsFascicolo.senderStatico, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
                // Any failure, such as a database error, gives false after reporting a blocking
                // error.
                return false;
            }
        }

        /// <summary>
        /// Builds a database head row from the head data of the given instance, which is read from
        /// its private field. isNuovo chooses between a new key and the existing key. If that head
        /// data is null, the access throws, the error is reported, and null is returned.
        /// </summary>
        public Fascicoli_Testa GetFascicoloByCls(ClsFascicolo fascicolo, bool isNuovo)
        {
            const string MethodName = "GetFascicoloByCls";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // A new row is built each time, and nothing is read from the database except, for
                // new folders, the highest code.
                Fascicoli_Testa testa = new Fascicoli_Testa();
                testa.DataApertura = fascicolo.testaFascicolo.DataApertura;
                testa.DataChiusura = fascicolo.testaFascicolo.DataChiusura;
                testa.Descrizione = fascicolo.testaFascicolo.Descrizione;
                testa.Note = fascicolo.testaFascicolo.Note;
                testa.Riferimento1 = fascicolo.testaFascicolo.Riferimento1;
                testa.Riferimento2 = fascicolo.testaFascicolo.Riferimento2;
                // Riferimento3 is always written as an empty string, whatever the head data holds.
                testa.Riferimento3 = string.Empty;
                testa.UtenteCreatore = fascicolo.testaFascicolo.UtenteCreatore;
                // Boolean flags are stored as "S" for true and "N" for false.
                testa.Temporaneo = fascicolo.testaFascicolo.Temporaneo ? "S" : "N";
                testa.Automatico = fascicolo.testaFascicolo.Automatico ? "S" : "N";
                // A new folder gets the current company and the next code; an existing folder
                // keeps the company and code it already has.
                if (isNuovo)
                {
                    testa.CodiceDitta = ClsFramework.CodiceDitta;
                    // Uses nullable arithmetic: a highest code of 41 gives 42, a null gives null,
                    // and the 0 that GetMaxCodice returns on error gives 1.
                    testa.Codice = GetMaxCodice() + 1;
                }
                else
                {
                    // Keeping the existing company and code lets Update target the same record.
                    testa.CodiceDitta = fascicolo.testaFascicolo.CodiceDitta;
                    testa.Codice = fascicolo.testaFascicolo.Codice;
                }
                return testa;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Returns the highest folder code, which can be null, or 0 after reporting an error.
        /// </summary>
        public int? GetMaxCodice()
        {
            const string MethodName = "GetMaxCodice";
            string chiamante = GetChiamante(NomeClasse, MethodName);

            try
            {
                // The highest code is read when it is needed, so two inserts that run close
                // together can compute the same next code.
                return Fascicoli_Testa.GetMaxCodice();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
                // Returning 0 after an error lets GetFascicoloByCls go on and compute code 1.
                return 0;
            }
        }

        /// <summary>
        /// Inserts this instance's head data as a new folder with the next code and the current
        /// company. The result is whatever the row's Insert returns, or 0 after an error.
        /// </summary>
        public int Insert()
        {
            const string MethodName = "Insert";
            string chiamante = GetChiamante(NomeClasse, MethodName);
            try
            {
                // A null row from GetFascicoloByCls makes this call throw, and the catch then
                // returns 0.
                return GetFascicoloByCls(this, true).Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
                return 0;
            }
        }

        /// <summary>
        /// Writes this instance's head data over the record that has the same company and code. The
        /// result is whatever the row's Update returns, or 0 after an error.
        /// </summary>
        public int Update()
        {
            const string MethodName = "Update";
            string chiamante = GetChiamante(NomeClasse, MethodName);
            try
            {
                // isNuovo is false, so the existing key is kept and no new code is computed.
                return GetFascicoloByCls(this, false).Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.Bloccante);
                return 0;
            }
        }
    }
}
