/*
 * Holds one workflow activity record as a business object and copies it to and from the
 * DB.WF_Attivita data-layer record. GetDB builds an object from a record, and ValorizzaRecordByDB
 * builds a record from the object. Insert, Update and Delete each build a fresh record and hand it
 * to the data layer. The static queries wrap data-layer collections into
 * ClsWF_Attivita_Collection, and that collection numbers new rows from DB.WF_Attivita.GetMax
 * before a batch write. Failures are caught and turned into -1, null or false, and most are also
 * reported through GestoreMessaggi: static methods report with the shared senderStatico, instance
 * methods with the sender kept by the base class.
 */
using System;
using System.Collections.Generic;


namespace GestoreFramework
{
    #region Classe ClsWF_Attivita
    /// <summary>
    /// Every column is held in a nullable field where the record allows an absent value, so a
    /// missing date or code stays null instead of becoming a default.
    /// </summary>
    public class ClsWF_Attivita : Cls_Base
    {
        #region Variabili e Property

        /// <summary>
        /// Shared by all instances and used as the sender of error reports from static methods such
        /// as GetDB, GetByPk and the Get queries; until it is assigned elsewhere those reports
        /// carry null.
        /// </summary>
        public static object senderStatico;

        /// <summary>
        /// Objects made by GetDB use this constructor, so this code gives them no sender for their
        /// later error reports.
        /// </summary>
        public ClsWF_Attivita()
        {
        }

        /// <summary>
        /// Passes the sender to the base class, where the instance methods read it back as
        /// senderPerGestore when reporting errors.
        /// </summary>
        public ClsWF_Attivita(object senderPerGestore)
        : base(senderPerGestore)
        {
        }

        #endregion

        #region Variabili

        /// <summary>
        /// Combined with each method's name through GetChiamante to label the caller in error
        /// reports.
        /// </summary>
        private const string NomeClasse = "ClsWF_Attivita";

        /// <summary>
        /// Primary key; it is filled from GetMax when inserting, not by the caller.
        /// </summary>
        int _IdAttivitaWorkFlow;
        int? _IdAttivitaWorkFlowPadre;
        string _CodiceDitta;
        int? _wmt_Codice;
        int? _codiceFascicolo;
        int? _wmc_codice;
        DateTime? _dataCreazione;
        DateTime? _dataPrevistaChiusura;
        DateTime? _dataChiusura;
        string _CodGruppoInCarico;
        string _UtenteChiusura;
        string _UtenteApertura;
        string _Stato;
        string _NotePerRespinta;
        string _NoteUtente;
        /// <summary>
        /// Read by ClsWF_Attivita_Collection.InsertUpdateAll to decide whether the row gets a new
        /// key, and copied both ways with the record.
        /// </summary>
        bool _IsNew;
        #endregion



        #region Properties

        public int IdAttivitaWorkFlow
        {
            get { return _IdAttivitaWorkFlow; }
            set { _IdAttivitaWorkFlow = value; }
        }
        public int? IdAttivitaWorkFlowPadre
        {
            get { return _IdAttivitaWorkFlowPadre; }
            set { _IdAttivitaWorkFlowPadre = value; }
        }
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        public int? wmt_Codice
        {
            get { return _wmt_Codice; }
            set { _wmt_Codice = value; }
        }
        public int? codiceFascicolo
        {
            get { return _codiceFascicolo; }
            set { _codiceFascicolo = value; }
        }
        public int? wmc_codice
        {
            get { return _wmc_codice; }
            set { _wmc_codice = value; }
        }
        public DateTime? dataCreazione
        {
            get { return _dataCreazione; }
            set { _dataCreazione = value; }
        }
        public DateTime? dataPrevistaChiusura
        {
            get { return _dataPrevistaChiusura; }
            set { _dataPrevistaChiusura = value; }
        }
        public DateTime? dataChiusura
        {
            get { return _dataChiusura; }
            set { _dataChiusura = value; }
        }
        public string CodGruppoInCarico
        {
            get { return _CodGruppoInCarico; }
            set { _CodGruppoInCarico = value; }
        }
        public string UtenteChiusura
        {
            get { return _UtenteChiusura; }
            set { _UtenteChiusura = value; }
        }
        public string UtenteApertura
        {
            get { return _UtenteApertura; }
            set { _UtenteApertura = value; }
        }
        public string Stato
        {
            get { return _Stato; }
            set { _Stato = value; }
        }
        public string NotePerRespinta
        {
            get { return _NotePerRespinta; }
            set { _NotePerRespinta = value; }
        }
        public string NoteUtente
        {
            get { return _NoteUtente; }
            set { _NoteUtente = value; }
        }

        /// <summary>
        /// Copied both ways with the record like the other columns.
        /// </summary>
        public string DescrizioneFascicolo { get; set; }
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Copies each column of the record into a new object, including wmc_CodicePadre,
        /// DescrizioneFascicolo and IsNew. A null record key becomes 0. Any exception is reported
        /// as blocking and the method returns null, so callers that add the result to a collection
        /// can receive a null entry.
        /// </summary>
        public static ClsWF_Attivita GetDB(DB.WF_Attivita db)
        {
            string NomeFunzione = "GetDB";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsWF_Attivita obj = new ClsWF_Attivita();
                obj.IdAttivitaWorkFlow = db.IdAttivitaWorkFlow == null ? 0 : db.IdAttivitaWorkFlow.GetValueOrDefault();
                obj.IdAttivitaWorkFlowPadre = db.IdAttivitaWorkFlowPadre;
                obj.CodiceDitta = db.CodiceDitta;
                obj.wmt_Codice = db.wmt_Codice;
                obj.wmc_CodicePadre = db.wmc_CodicePadre;
                obj.codiceFascicolo = db.codiceFascicolo;
                obj.wmc_codice = db.wmc_codice;
                obj.dataCreazione = db.dataCreazione;
                obj.dataPrevistaChiusura = db.dataPrevistaChiusura;
                obj.dataChiusura = db.dataChiusura;
                obj.CodGruppoInCarico = db.CodGruppoInCarico;
                obj.UtenteChiusura = db.UtenteChiusura;
                obj.UtenteApertura = db.UtenteApertura;
                obj.Stato = db.Stato;
                obj.NotePerRespinta = db.NotePerRespinta;
                obj.NoteUtente = db.NoteUtente;
                obj.DescrizioneFascicolo = db.DescrizioneFascicolo;
                obj.IsNew = db.IsNew;
                return obj;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsWF_Attivita.senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Copied both ways by GetDB and ValorizzaRecordByDB, so it persists like the fields above.
        /// </summary>
        private int? _wmc_CodicePadre;
        public int? wmc_CodicePadre
        {
            get { return _wmc_CodicePadre; }
            set { _wmc_CodicePadre = value; }
        }


        /// <summary>
        /// Builds a new data-layer record from the current property values; the returned record is
        /// independent of this object, so later property changes need another call. Returns null
        /// after reporting a blocking error.
        /// </summary>
        public DB.WF_Attivita ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.WF_Attivita obj = new DB.WF_Attivita();
                obj.IdAttivitaWorkFlow = this.IdAttivitaWorkFlow;
                obj.IdAttivitaWorkFlowPadre = this.IdAttivitaWorkFlowPadre;
                obj.CodiceDitta = this.CodiceDitta;
                obj.wmt_Codice = this.wmt_Codice;
                obj.codiceFascicolo = this.codiceFascicolo;
                obj.wmc_codice = this.wmc_codice;
                obj.wmc_CodicePadre = this.wmc_CodicePadre;
                obj.dataCreazione = this.dataCreazione;
                obj.dataPrevistaChiusura = this.dataPrevistaChiusura;
                obj.dataChiusura = this.dataChiusura;
                obj.CodGruppoInCarico = this.CodGruppoInCarico;
                obj.UtenteChiusura = this.UtenteChiusura;
                obj.UtenteApertura = this.UtenteApertura;
                obj.Stato = this.Stato;
                obj.NotePerRespinta = this.NotePerRespinta;
                obj.NoteUtente = this.NoteUtente;
                obj.DescrizioneFascicolo = this.DescrizioneFascicolo;
                obj.IsNew = this.IsNew;

                return obj;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Returns true with no checks, so Insert and Update go on to the data layer every time.
        /// </summary>
        private bool Valida()
        {
            return true;
        }

        /// <summary>
        /// Returns true with no checks, so Delete always reaches the data layer.
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// Returns the data layer's Insert result, or -1 when validation fails or an exception is
        /// reported.
        /// </summary>
        public int Insert()
        {
            string NomeFunzione = "Insert";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (Valida() == false)
                {
                    return -1;
                }

                //GENERO IL NUOVO CODICE.
                IdAttivitaWorkFlow = DB.WF_Attivita.GetMax() + 1;

                // The key was just set to the current maximum plus one (maximum 41 gives 42) and
                // is kept on this object, so after the call IdAttivitaWorkFlow holds the key that
                // was written.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// Reports errors only through strError, not through GestoreMessaggi, and returns true once
        /// the data layer's Update returns, whatever count it reports.
        /// </summary>
        public bool Update(ref string strError)
        {
            string NomeFunzione = "Update";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (Valida() == false)
                {
                    return false;
                }
                ValorizzaRecordByDB().Update();
                return true;
            }
            catch (Exception ex)
            {
                // Appends instead of assigning, so text the caller already put in strError is
                // kept.
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns the data layer's Update result, or -1 after a failed validation or a reported
        /// blocking error.
        /// </summary>
        public int Update()
        {
            string NomeFunzione = "Update";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (Valida() == false)
                {
                    return -1;
                }

                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// The record is rebuilt from all current properties, so the key in IdAttivitaWorkFlow has
        /// to be set before calling. Returns the data layer's result, or -1.
        /// </summary>
        public int Delete()
        {
            string NomeFunzione = "Delete";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (this.ValidaCancellazione())
                {
                    return ValorizzaRecordByDB().Delete();
                }
                return -1;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return -1;
            }
        }

        //Metodi Statici
        public static ClsWF_Attivita GetByPk(object Codice)
        {
            // The Codice object is passed unchanged to the data layer. A missing row yields null
            // without any error report, and an exception also yields null but is reported, so
            // callers cannot tell the two apart from the return value.
            string NomeFunzione = "GetByPK";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.WF_Attivita objDB = DB.WF_Attivita.GetByPk(Codice);
                // Only a found record is converted; the null from the data layer is not passed to
                // GetDB.
                if (objDB != null)
                {
                    return ClsWF_Attivita.GetDB(objDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Lists activities for the current company and login, with order, row limit, open-only and
        /// all-users choices passed straight to the data layer. Returns an empty collection when
        /// the data layer returns null, and null only after an exception.
        /// </summary>
        public static ClsWF_Attivita_Collection GetAll(bool bOrderDesc, int itop, bool bSoloAperte, bool bAllUtenti)
        {
            string NomeFunzione = "GetAll";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                string _gruppisti = "";
                bool bIsSuper = false;
                // Fills bIsSuper, which the data-layer query then receives together with the login
                // and may use to widen what it returns.
                ClsUtenti.IsSuperUtenteWorkFlow(out bIsSuper, out _gruppisti);

                // CodiceDitta and Login are read from ClsFramework at call time, so results follow
                // whichever company and user are current then.
                DB.WF_Attivita_Collection objDBCollection = DB.WF_Attivita.GetAllCollection_Ord(ClsFramework.CodiceDitta, bOrderDesc, itop, bIsSuper, ClsFramework.Login, bSoloAperte, bAllUtenti);
                ClsWF_Attivita_Collection objCol = new ClsWF_Attivita_Collection();

                if (objDBCollection != null && objDBCollection != null)
                {
                    foreach (DB.WF_Attivita objDBTmp in objDBCollection)
                    {
                        objCol.Add(ClsWF_Attivita.GetDB(objDBTmp));
                    }

                }
                // Each record went through GetDB, so an entry can be null if its conversion
                // failed.
                return objCol;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }


        /// <summary>
        /// Returns the open activities of the current company for the given file, flow and activity
        /// codes. The object parameters are passed through without conversion, and an empty
        /// collection means no match, while null means an exception was reported.
        /// </summary>
        public static ClsWF_Attivita_Collection GetAperteByCodFascicoloCodFlussoCodAttivita(object codFlusso, object CodFascicolo, object CodAttivita)
        {

            string NomeFunzione = "GetAll";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {   
                DB.WF_Attivita_Collection objDBCollection = DB.WF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(ClsFramework.CodiceDitta, CodFascicolo, codFlusso, CodAttivita);
                ClsWF_Attivita_Collection objCol = new ClsWF_Attivita_Collection();

                if (objDBCollection != null && objDBCollection != null)
                {
                    foreach (DB.WF_Attivita objDBTmp in objDBCollection)
                    {
                        objCol.Add(ClsWF_Attivita.GetDB(objDBTmp));
                    }

                }
                return objCol;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Same as the method above but without the activity filter; it also returns an empty
        /// collection on no match and null after a reported exception.
        /// </summary>
        public static ClsWF_Attivita_Collection GetAperteByCodFascicoloCodFlusso(object codFlusso, object CodFascicolo)
        {

            string NomeFunzione = "GetAll";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.WF_Attivita_Collection objDBCollection = DB.WF_Attivita.GetAperteByCodFascicoloCodFlusso(ClsFramework.CodiceDitta, codFlusso, CodFascicolo);
                ClsWF_Attivita_Collection objCol = new ClsWF_Attivita_Collection();

                if (objDBCollection != null && objDBCollection != null)
                {
                    foreach (DB.WF_Attivita objDBTmp in objDBCollection)
                    {
                        objCol.Add(ClsWF_Attivita.GetDB(objDBTmp));
                    }

                }
                return objCol;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Wraps the records matching one activity code; the company code is not passed here.
        /// </summary>
        public static ClsWF_Attivita_Collection GetBywmc_codice(int _codAttivitaWF)
        {
            string NomeFunzione = "GetBywmc_codice";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.WF_Attivita_Collection objDBCollection = DB.WF_Attivita.GetBywmc_codice(_codAttivitaWF);
                ClsWF_Attivita_Collection objCol = new ClsWF_Attivita_Collection();

                if (objDBCollection != null && objDBCollection != null)
                {
                    foreach (DB.WF_Attivita objDBTmp in objDBCollection)
                    {
                        objCol.Add(ClsWF_Attivita.GetDB(objDBTmp));
                    }

                }
                return objCol;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }



        /// <summary>
        /// Wraps all activities of one file for the current company, open or closed, with the same
        /// empty and null results as the other queries.
        /// </summary>
        public static ClsWF_Attivita_Collection GetByCodFascicolo(int _codFascicolo)
        {

            string NomeFunzione = "GetAll";
            string Chiamante = ClsWF_Attivita.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.WF_Attivita_Collection objDBCollection = DB.WF_Attivita.GetByCodFascicolo(ClsFramework.CodiceDitta, _codFascicolo);
                ClsWF_Attivita_Collection objCol = new ClsWF_Attivita_Collection();

                if (objDBCollection != null && objDBCollection != null)
                {
                    foreach (DB.WF_Attivita objDBTmp in objDBCollection)
                    {
                        objCol.Add(ClsWF_Attivita.GetDB(objDBTmp));
                    }

                }
                return objCol;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        #endregion

    }
    #endregion



    /// <summary>
    /// A list of business objects that adds batch writes with key numbering, plus a row total for
    /// paging.
    /// </summary>
    [Serializable()]
    public class ClsWF_Attivita_Collection : List<ClsWF_Attivita>
    {
        /// <summary>
        /// Exposed through TotaleRighePerPaginazione; nothing in this code sets it, so it stays 0
        /// unless a caller assigns it.
        /// </summary>
        int _totaleRighePerPaginazione;

        public ClsWF_Attivita_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        /// <summary>
        /// Numbers every element as a new row and writes the batch in one data-layer call. Returns
        /// false with the exception text in errore on failure.
        /// </summary>
        public bool InsertAll(out string errore)
        {
            errore = "";
            try
            {
                DB.WF_Attivita_Collection objDBCollection = new DB.WF_Attivita_Collection();
                // Read once, so keys run consecutively: with a maximum of 10, three elements get
                // 11, 12 and 13.
                int IdChiaveStessoJob = DB.WF_Attivita.GetMax();
                foreach (ClsWF_Attivita obj in this)
                {
                    // The new key is stored on the caller's object before the batch write, so it
                    // stays changed even if InserAll then throws.
                    IdChiaveStessoJob++;
                    obj.IdAttivitaWorkFlow = IdChiaveStessoJob;
                    DB.WF_Attivita objDB = obj.ValorizzaRecordByDB();
                    objDBCollection.Add(objDB);
                }
                // Any key clash or write error lands in the catch below as a false return.
                objDBCollection.InserAll();
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Like InsertAll, but only elements marked IsNew get new keys; the others keep theirs and
        /// the data layer decides per record whether to insert or update.
        /// </summary>
        public bool InsertUpdateAll(out string errore)
        {
            errore = "";
            try
            {
                DB.WF_Attivita_Collection objDBCollection = new DB.WF_Attivita_Collection();
                // With a maximum of 10 and elements new, existing 5, new, the keys become 11, 5
                // and 12.
                int IdChiaveStessoJob = DB.WF_Attivita.GetMax();
                foreach (ClsWF_Attivita obj in this)
                {
                    // A row flagged IsNew with a key already set still gets renumbered here.
                    if (obj.IsNew)
                    {
                        IdChiaveStessoJob++;
                        obj.IdAttivitaWorkFlow = IdChiaveStessoJob;
                    }
                    DB.WF_Attivita objDB = obj.ValorizzaRecordByDB();
                    objDBCollection.Add(objDB);
                }

                // The records keep their IsNew flag, copied by ValorizzaRecordByDB, for this call
                // to read.
                objDBCollection.InsertUpdateAll();
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

    }
}
