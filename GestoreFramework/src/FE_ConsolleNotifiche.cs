/*
 * Moves console notification records between this class and the DB.FE_Consolle_Notifiche data
 * class. ValorizzaRecord copies the properties into a DB object before each insert, update or
 * delete, and ValorizzaClasseByDB copies a DB row back into a new instance for every lookup. The
 * Obsoleta and SyncroPec flags are stored as "S"/"N" strings and come back true only for "S". The
 * writing methods report failure by returning false and putting text in a ref string, while most
 * static readers pass exceptions to ClsGestioneMessaggi.GeneraErrore and return null. Two
 * List-based collection classes, each with a settable paging total, hold the results.
 */
using System;
using System.Data;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;
using SytaVan;


namespace GestoreFramework
{
	/// <summary>
	/// Holds one console notification. All fields start as null or false, so an unset instance maps
	/// to a DB record with null columns and "N" flags.
	/// </summary>
	public class ClsFE_Consolle_Notifiche : Cls_Base
	{
		#region Proprietà

		/// <summary>
		/// Primary key. Both Insert overloads replace whatever is here with a freshly computed
		/// number and copy it back only after a successful insert.
		/// </summary>
		private int? _Id_Notifica = null;
		private int? _ID_Record = null;
		/// <summary>
		/// Used together with ChiaveRecordCategoria to identify the linked document. Delete needs
		/// both to have a value before it checks permission and loads the document.
		/// </summary>
		private int? _CodiceCategoria = null;
		private int? _ChiaveRecordCategoria = null;
		private string _Tipo = null;
		private DateTime? _DataArrivoMail = null;
		private string _FileXml = null;
		private short? _TipoPec = null;
		private string _Oggetto = null;
		private short? _TipoSDI = null;
		private string _Errori = null;
		private string _Descrizione = null;
		private string _U_IdNotifica = null;
		/// <summary>
		/// Not copied by ValorizzaRecord or ValorizzaClasseByDB, so it exists only in memory and is
		/// false on every instance read from the DB.
		/// </summary>
		private bool _Selezionata = false;

		/// <summary>
		/// Stored as "S" or "N". On reading, any value other than "S", including null, becomes
		/// false.
		/// </summary>
		private bool _Obsoleta = false;
		/// <summary>
		/// Same "S"/"N" mapping as Obsoleta, in both directions.
		/// </summary>
		private bool _SyncroPec = false;


		public int? Id_Notifica
		{
			get { return _Id_Notifica; }
			set { _Id_Notifica = value; }
		}

		public int? ID_Record
		{
			get { return _ID_Record; }
			set { _ID_Record = value; }
		}
		public int? CodiceCategoria
		{
			get { return _CodiceCategoria; }
			set { _CodiceCategoria = value; }
		}
		public int? ChiaveRecordCategoria
		{
			get { return _ChiaveRecordCategoria; }
			set { _ChiaveRecordCategoria = value; }
		}
		public string Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}
		public DateTime? DataArrivoMail
		{
			get { return _DataArrivoMail; }
			set { _DataArrivoMail = value; }
		}
		public string FileXml
		{
			get { return _FileXml; }
			set { _FileXml = value; }
		}
		public short? TipoPec
		{
			get { return _TipoPec; }
			set { _TipoPec = value; }
		}
		public string Oggetto
		{
			get { return _Oggetto; }
			set { _Oggetto = value; }
		}
		public short? TipoSDI
		{
			get { return _TipoSDI; }
			set { _TipoSDI = value; }
		}
		public string Errori
		{
			get { return _Errori; }
			set { _Errori = value; }
		}
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
		public string U_IdNotifica
		{
			get { return _U_IdNotifica; }
			set { _U_IdNotifica = value; }
		}
		public bool Selezionata
		{
			get { return _Selezionata; }
			set { _Selezionata = value; }
		}

		public bool Obsoleta
		{
			get { return _Obsoleta; }
			set { _Obsoleta = value; }
		}
		public bool SyncroPec
		{
			get { return _SyncroPec; }
			set { _SyncroPec = value; }
		}
		#endregion

		/// <summary>
		/// Class name that each method passes to Cls_Base.GetChiamante together with its own method
		/// label.
		/// </summary>
		private const string NomeClasse = "ClsFE_Consolle_Notifiche";

		#region Costruttori
		public ClsFE_Consolle_Notifiche() { }
		public ClsFE_Consolle_Notifiche(Object senderPerGestore) : base(senderPerGestore) { }
		#endregion

		#region Funzioni/Procedure
        /// <summary>
        /// Valorizza la classe DB della singola notifica da salvare sul DB
        /// </summary>
        /// <returns></returns>
        private DB.FE_Consolle_Notifiche ValorizzaRecord()
		{
			// Copies every persisted property, including the current Id_Notifica, so the DB object
			// carries the key held by this instance. Selezionata is left out.
			DB.FE_Consolle_Notifiche objDb = new DB.FE_Consolle_Notifiche()
			{
				Id_Notifica = this.Id_Notifica,
				ID_Record = this.ID_Record,
				CodiceCategoria = this.CodiceCategoria,
				ChiaveRecordCategoria = this.ChiaveRecordCategoria,
				Tipo = this.Tipo,
				DataArrivoMail = this.DataArrivoMail,
				FileXml = this.FileXml,
				TipoPec = this.TipoPec,
				Oggetto= this.Oggetto,
				TipoSDI= this.TipoSDI,				
				Errori= this.Errori,
				Descrizione= this.Descrizione,
				U_IdNotifica= this.U_IdNotifica,
				Obsoleta = this.Obsoleta?"S":"N",
				SyncroPec = this.SyncroPec ? "S" : "N",
			};

		
			return objDb;
		}

		/// <summary>
		/// Static inverse of ValorizzaRecord: builds a new instance from a DB row, and Selezionata
		/// keeps its default false.
		/// </summary>
		private static ClsFE_Consolle_Notifiche ValorizzaClasseByDB(DB.FE_Consolle_Notifiche objDb)
		{
			ClsFE_Consolle_Notifiche objCls = new ClsFE_Consolle_Notifiche()
			{
				Id_Notifica=objDb.Id_Notifica,
				ID_Record=objDb.ID_Record,
				CodiceCategoria=objDb.CodiceCategoria,
				ChiaveRecordCategoria=objDb.ChiaveRecordCategoria,
				Tipo= objDb.Tipo,
				DataArrivoMail=objDb.DataArrivoMail,
				FileXml=objDb.FileXml,
				TipoPec=objDb.TipoPec,
				Oggetto= objDb.Oggetto,
				TipoSDI=objDb.TipoSDI,				
				Errori=objDb.Errori,
				Descrizione=objDb.Descrizione,
				U_IdNotifica=objDb.U_IdNotifica,
				Obsoleta= objDb.Obsoleta == "S"?true:false,
				SyncroPec = objDb.SyncroPec == "S" ? true : false,
			};

			return objCls;
		}
		/// <summary>
		/// Funzione per il salvataggio di un record sul database
		/// </summary>
		/// <param name="strError"></param>
		/// <returns></returns>
		public bool Insert(ref string strError)
		{
			string sqlFunction = "Insert";
			// The value returned by GetChiamante is discarded here, whereas the readers keep it to
			// pass to GeneraErrore.
			Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				DB.FE_Consolle_Notifiche objNotifiche = this.ValorizzaRecord();
                // The key is the current maximum plus one, computed just before the insert. For
                // example, if the highest Id_Notifica is 41, the new record gets 42.
                objNotifiche.Id_Notifica = DB.FE_Consolle_Notifiche.GetMaxCodice() + 1;
                // The DB insert signals failure with -1. The generated key is copied back to this
                // instance only when the insert succeeds.
                if (objNotifiche.Insert() != -1)
				{
					this.Id_Notifica = objNotifiche.Id_Notifica;
					return true;
				}
				else
				{
                    
                        // The message is appended rather than assigned, so callers can collect
                        // messages from several calls in one string.
                        strError += "Errore nel salvataggio dei dati della consolle. ";

				    
					return false;
				}
			}
			catch (Exception e)
			{
				// Any exception, including one from GetMaxCodice, ends here with the same prefix
				// followed by the exception message.
				strError += "Errore nel salvataggio dei dati della consolle. " + "Err: " + e.Message;
				return false;
			}
		}


        /// <summary>
        /// Uses the DB insert overload that returns bool and can then save the parent console
        /// object in the same call.
        /// </summary>
        public bool Insert(ClsFE_Consolle objConsolle, bool bAggConsolle, ref string strError)
        {
            string sqlFunction = "Insert";
            Cls_Base.GetChiamante(NomeClasse, sqlFunction);

            try
            {
                DB.FE_Consolle_Notifiche objNotifiche = this.ValorizzaRecord();
                objNotifiche.Id_Notifica = DB.FE_Consolle_Notifiche.GetMaxCodice() + 1;
                string strErrCon = "";
                // Errors written by the DB insert go into the local strErrCon and are not passed
                // on; only the fixed message below reaches strError.
                if (objNotifiche.Insert(null,false,ref strErrCon ))
                {
                    this.Id_Notifica = objNotifiche.Id_Notifica;

                    // When bAggConsolle is true, the result is whatever objConsolle.Update
                    // returns. A notification that was saved can therefore still yield false if
                    // the console update fails.
                    if (bAggConsolle)
                    {
                        return objConsolle.Update(ref strError);
                    }
                    else
                    {
                        return true;
                    }

                }
                else
                {
                    
                        strError += "Errore nel salvataggio dei dati della consolle. ";

                 
                    return false;
                }
            }
            catch (Exception e)
            {
                strError += "Errore nel salvataggio dei dati della consolle. " + "Err: " + e.Message;
                return false;
            }
        }



        /// <summary>
        /// Funzione per l'update di un record sul database
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Update(ref string strError)
		{
			string sqlFunction = "Update";
			Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				// The return value of the DB Update is not inspected, so reaching the next line
				// always returns true. Only an exception produces false and an appended message.
				DB.FE_Consolle_Notifiche objDoc = this.ValorizzaRecord();
				objDoc.Update();
				return true;
			}
			catch (Exception e)
			{
				strError += "Errore nell'aggiornamento  dei dati della consolle. " + "Err: " + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Overload della funzione che cancella la singola notifica dal database
		/// </summary>
		/// <param name="strError"></param>
		/// <returns></returns>
		public static bool Delete(Int32 idNotifica, ref string strError)
		{
			// Loads the notification by key first. When no row exists, GetByPk returns an empty
			// instance whose category fields are null, so the instance Delete returns false and
			// adds no message.
			return ClsFE_Consolle_Notifiche.GetByPk(idNotifica).Delete(ref strError);
		}
		/// <summary>
		/// Funzione per la Cancellazione di un record sul database
		/// </summary>
		/// <param name="strError"></param>
		/// <returns></returns>
		public bool Delete(ref string strError)
		{
			string sqlFunction = "Delete";
			Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				// This flag becomes the first argument to CancellaDocumento. It starts true and is
				// turned off by either of the two parameter settings below.
				bool cancellaDocumento = true;
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.NoCancellaEliminaRevisioni)
                {
                    cancellaDocumento = false;
                }
                // The batch setting counts only when the main setting is
                // EliminaRevisioneCancellaDocOBatchWindows. For example, main
                // EliminaRevisioneCancellaDocOBatchWindows with batch NoCancellaEliminaRevisioni
                // sets the flag to false.
                if (ClsParametri.GetRecordParametri().CancellaRevisioni == ClsStrutture.enumTipoCancellazione.EliminaRevisioneCancellaDocOBatchWindows
                    && ClsParametri.GetRecordParametri().CancellaRevisioniBatch == ClsStrutture.enumTipoCancellazione.NoCancellaEliminaRevisioni)
                {
                    cancellaDocumento = false;
                }

                // Both category values must be present and the permission must be exactly
                // Cancellazione. Otherwise nothing is deleted, and false is returned with strError
                // left unchanged.
                if (this.CodiceCategoria.HasValue && this.ChiaveRecordCategoria.HasValue &&
                    ClsDocumento.GetPermessoDocumento(this.CodiceCategoria.Value, this.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.Cancellazione)
				{

                    //Mettere in Variabile appoggio
                    ClsStrutture.enumMessaggeType tipomsg = ClsGestioneMessaggi.TipoMessaggio;
                    // Clearing the list also discards any error messages collected before this
                    // delete.
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    //Forzo la scompazione degli errori in modo che nn ce ne fregiamo degli errori e andiamo avanti
                    ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Warning;
                    // The two false flags are passed to GetDocumentoById as they stand. The
                    // company code comes from ClsFramework.CodiceDitta.
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(this.CodiceCategoria.Value, this.ChiaveRecordCategoria.Value,
                    ClsFramework.CodiceDitta, false, false);
                    //Ripristino la variabile
                    ClsGestioneMessaggi.TipoMessaggio = tipomsg;
                        // A null document is not treated as an error; the console row is still
                        // deleted below.
                        if (doc != null)
                    {
                        string strErroreCancellazione;
                        // If the document deletion fails, its message is appended and the console
                        // row is kept.
                        if (!doc.CancellaDocumento(cancellaDocumento, true, true, true, out strErroreCancellazione))
						{
							strError += strErroreCancellazione;
							return false;
						}
					}
                    //Cancellazione solo se è un documento valido
					DB.FE_Consolle_Notifiche objDoc = this.ValorizzaRecord();
                    // The row is removed only after the document step succeeded or when there was
                    // no document. The result of the DB Delete is not checked.
                    objDoc.Delete();
				
					return true;
				}
				
				return false;
			}
			catch (Exception e)
			{
				strError += "Errore nella Cancellazione dei dati della consolle. " + "Err: " + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Funzione per estrarre una notifica dal database tramite la chiave primaria
		/// </summary>
		/// <returns></returns>
		public static ClsFE_Consolle_Notifiche GetByPk(int id)
		{
			string sqlFunction = "GetAllCollection";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
                DB.FE_Consolle_Notifiche objDB = DB.FE_Consolle_Notifiche.GetByPk(id);
				ClsFE_Consolle_Notifiche objCls = new ClsFE_Consolle_Notifiche();
				// When the key is absent, the method returns an empty instance rather than null.
				// It returns null only after an exception, which is also reported as a technical
				// error.
				if (objDB != null)
				{ 
					objCls=ValorizzaClasseByDB(objDB);
				}				
				return objCls;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(null, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return null;
			}
		}

		/// <summary>
		/// Funzione per estrarre le notifiche di un record del database(tabella diversa da documento)
		/// </summary>
		/// <returns></returns>
        public static ClsFE_Consolle_Notifiche_Collection GetByIdRecord(int idRecord, bool bVieObsolete)
		{
			string sqlFunction = "GetAllCollection";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
                // bVieObsolete is forwarded unchanged. Each DB row is converted through
                // ValorizzaClasseByDB, and a null DB collection yields an empty collection rather
                // than null.
                DB.FE_Consolle_Notifiche_Collection objDB = DB.FE_Consolle_Notifiche.GetByIdRecord(idRecord, bVieObsolete);
                ClsFE_Consolle_Notifiche_Collection objColl = new ClsFE_Consolle_Notifiche_Collection();
				if (objDB != null)
				{
					foreach (DB.FE_Consolle_Notifiche objDbElement in objDB)
					{
						objColl.Add(ValorizzaClasseByDB(objDbElement));
					}
				}

				return objColl;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(null, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return null;
			}
		}


		/// <summary>
		/// Overload di ricerca della notifica escludendo le obsolete
		/// </summary>
		/// <returns></returns>
		public static ClsFE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(Object CodiceCategoria,Object ChiaveRecordCategoria)
		{
			return GetByodiceCategoriaChiaveRecordCategoria(CodiceCategoria,ChiaveRecordCategoria,false);
		}
		/// <summary>
		/// Funzione per estrarre la notifica dal database dal CodiceCategoria e dalla ChiaveRecordCategoria (codice e chiave del documento ricercato)
		/// </summary>
		/// <returns></returns>
		public static ClsFE_Consolle_Notifiche GetByodiceCategoriaChiaveRecordCategoria(Object CodiceCategoria, Object ChiaveRecordCategoria,bool bIncludiObsolete)
		{
			string sqlFunction = "GetByodiceCategoriaChiaveRecordCategoria";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

            try
			{
                // Unlike GetByPk, a missing row here returns null rather than an empty instance.
                DB.FE_Consolle_Notifiche objDB = DB.FE_Consolle_Notifiche.GetByodiceCategoriaChiaveRecordCategoria(CodiceCategoria, ChiaveRecordCategoria,bIncludiObsolete);

                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }
                return null;
            }
            catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(null, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return null;
			}
		}

        public static ClsFE_Consolle_Notifiche_Collection GetnotifichePAByIdRecordTipoU_IdNotifica(int idRecord,int tipo,string U_IdNotifica)
        {
            string sqlFunction = "GetAllCollection";
            string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

            try
            {
                // Queries with the fixed letter "P" plus the caller's tipo and U_IdNotifica. The
                // rows are then converted in the same way as in GetByIdRecord.
                DB.FE_Consolle_Notifiche_Collection objDB = DB.FE_Consolle_Notifiche.PEC_GetByTipoU_IdNotifica(idRecord, "P", U_IdNotifica,tipo);
                ClsFE_Consolle_Notifiche_Collection objColl = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Consolle_Notifiche objDbElement in objDB)
                    {
                        objColl.Add(ValorizzaClasseByDB(objDbElement));
                    }
                }

                return objColl;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
                return null;
            }
        }

        public static ClsFE_Consolle_Notifiche_Collection GetNotificheSDI_ByIdRecordTipoU_IdNotifica(int idRecord, int tipo, string U_IdNotifica)
        {
            string sqlFunction = "GetAllCollection";
            string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

            try
            {
                // Same flow as the method above, but through SDI_GetByTipoU_IdNotifica with the
                // fixed letter "S".
                DB.FE_Consolle_Notifiche_Collection objDB = DB.FE_Consolle_Notifiche.SDI_GetByTipoU_IdNotifica(idRecord, "S", U_IdNotifica, tipo);
                ClsFE_Consolle_Notifiche_Collection objColl = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Consolle_Notifiche objDbElement in objDB)
                    {
                        objColl.Add(ValorizzaClasseByDB(objDbElement));
                    }
                }

                return objColl;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
                return null;
            }
        }



        /// <summary>
        /// Uses no instance state despite being an instance method. Exceptions are swallowed
        /// without any report, so a missing row and a failure both return null.
        /// </summary>
        public ClsFE_Consolle_Notifiche GetByPkDocumento(Object CodiceCategoria, Object ChiaveRecordCategoria)
        {
            string sqlFunction = "GetByPkDocumento";
            Cls_Base.GetChiamante(NomeClasse, sqlFunction);
            ClsFE_Consolle_Notifiche objCls = null;
            try
            {
                // The lookup key also includes ClsFramework.CodiceDitta.
                DB.FE_Consolle_Notifiche objDBRow = DB.FE_Consolle_Notifiche.GetByCodDoc(CodiceCategoria, ChiaveRecordCategoria, ClsFramework.CodiceDitta);
                if (objDBRow != null)
                {
                    objCls = ValorizzaClasseByDB(objDBRow);
                }
                return objCls;
            }
            catch (Exception)
            {
                return objCls;
            }
        }
        public static ClsFE_Consolle_Notifiche_Collection GetNotificheSdiByIdRecord(int idRecord)
        {
            string sqlFunction = "GetAllCollection";
            string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

            try
            {
                // Converts every row returned for idRecord. The result is empty when the DB gives
                // no rows or null, and null only after an exception.
                DB.FE_Consolle_Notifiche_Collection objDB = DB.FE_Consolle_Notifiche.GetNotificheSdiByIdRecord(idRecord);
                ClsFE_Consolle_Notifiche_Collection objColl = new ClsFE_Consolle_Notifiche_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Consolle_Notifiche objDbElement in objDB)
                    {
                        objColl.Add(ValorizzaClasseByDB(objDbElement));
                    }
                }

                return objColl;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
                return null;
            }
        }

        public static bool SetNotificheObsolete(int ID_Record,ref string strErrore)
        {
            string sqlFunction = "SetNotificheObsolete";
            Cls_Base.GetChiamante(NomeClasse, sqlFunction);
            try
            {
                DB.FE_Consolle_Notifiche.SetNotificheObsolete(ID_Record);
                return true;
            }
            catch (Exception e)
            {
                // Overwrites strErrore with the full exception text, whereas Insert, Update and
                // Delete append to their message.
                strErrore = e.ToString();
                return false;
            }
        }
        public static bool SetNotificheObsoleteToNewIdRecord(int idRecordOld, int idRecordNew, ref string strErrore)
        {
            string sqlFunction = "SetNotificheObsoleteToNewIdRecord";
            Cls_Base.GetChiamante(NomeClasse, sqlFunction);
            try
            {
                // Delegates in a single DB call, with the old and new record ids passed through
                // unchanged.
                DB.FE_Consolle_Notifiche.SetNotificheObsoleteToNewIdRecord(idRecordOld, idRecordNew);
                return true;
            }
            catch (Exception e)
            {
                strErrore = e.ToString();
                return false;
            }
        }
        public static bool GetNotificheByIdRecord(int idRecord, bool bViewObsolete, ref DataTable dtNotifiche, ref string strErrore)
        {
            string sqlFunction = "GetNotificheByIdRecord";
            Cls_Base.GetChiamante(NomeClasse, sqlFunction);
            try
            {
                // Returns the raw DataTable through the ref parameter without converting the rows.
                // On an exception, dtNotifiche keeps the value it had before the call.
                dtNotifiche = DB.FE_Consolle_Notifiche.GetNotificheByIdRecord(idRecord,bViewObsolete);
                return true;
            }
            catch (Exception e)
            {
                strErrore = e.ToString();
                return false;
            }
        }

        #endregion




    }

	#region classi di appoggio per GENERICS

	/// <summary>
	/// Classe Collezione per gestire le notifiche della consolle
	/// 
	/// </summary>
	[Serializable()]
	public class ClsFE_Consolle_Notifiche_Collection : List<ClsFE_Consolle_Notifiche>
	{
		/// <summary>
		/// A plain settable number with no link to Count, so it can hold a total larger than the
		/// rows actually in the list.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public ClsFE_Consolle_Notifiche_Collection()
		{ }

		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
			set
			{
				_totaleRighePerPaginazione = value;
			}
		}
	}
	/// <summary>
	/// Classe Collezione per gestire i record della consolle
	/// </summary>
	[Serializable()]
	public class ClsFE_Consolle_Collection : List<ClsFE_Consolle>
	{
		/// <summary>
		/// Same shape as the notification collection, typed for ClsFE_Consolle. Its paging total is
		/// likewise independent of Count.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public ClsFE_Consolle_Collection()
		{ }

		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
			set
			{
				_totaleRighePerPaginazione = value;
			}
		}
	}
	#endregion
}
