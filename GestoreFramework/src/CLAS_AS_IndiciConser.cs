/*
 * Maps rows of the AS_IndiciConser table to business objects and back. The twelve stored values
 * include a batch code, document type, file name, notification fields, category, field and company
 * code. ClsAS_IndiciConser copies them to and from DB.AS_IndiciConser through ValorizzaRecord and
 * ValorizzaClasseByDB, and each database method builds a fresh DB record from the current values.
 * Insert assigns a new Id as one past the table's current maximum and writes it back into the
 * instance. GetAllByPadre returns the child rows of a parent document identified by company,
 * category and document id. Read errors go to ClsGestioneMessaggi and yield null, while write
 * errors are appended to the caller's string.
 */
using System;
using System.Collections.Generic;
using Utility;
using System.Linq.Expressions;
using GestoreMessaggi;


namespace GestoreFramework
{
	/// <summary>
	/// Business Logic class for the ClsAS_IndiciConser class of the AS_IndiciConser table
	/// </summary>
	public class ClsAS_IndiciConser : Cls_Base
	{
        const string NomeClasse = "ClsAS_IndiciConser";
        #region Proprietà

        //-- Id --
        private int? _Id;
        /// <summary>
        /// Key used by GetByPk; Insert overwrites any value set here with GetMaxCodice() + 1.
        /// </summary>
        public int? Id
        {
            get { return _Id; }
            set { _Id = value; }
        }

        //-- CodiceLotto --
        private int? _CodiceLotto;
        public int? CodiceLotto
        {
            get { return _CodiceLotto; }
            set { _CodiceLotto = value; }
        }

        //-- CodiceTipoDocumento --
        private int? _CodiceTipoDocumento;
        public int? CodiceTipoDocumento
        {
            get { return _CodiceTipoDocumento; }
            set { _CodiceTipoDocumento = value; }
        }

        //-- NomeFile --
        private string _NomeFile;
        public string NomeFile
        {
            get { return _NomeFile; }
            set { _NomeFile = value; }
        }

        //-- Id_Notifica --
        private int? _Id_Notifica;
        public int? Id_Notifica
        {
            get { return _Id_Notifica; }
            set { _Id_Notifica = value; }
        }

        //-- Id_PadreNotifica --
        private string _Id_PadreNotifica;
        public string Id_PadreNotifica
        {
            get { return _Id_PadreNotifica; }
            set { _Id_PadreNotifica = value; }
        }

        //-- MessageId --
        private string _MessageId;
        public string MessageId
        {
            get { return _MessageId; }
            set { _MessageId = value; }
        }

        //-- DataNotifica --
        private DateTime? _DataNotifica;
        public DateTime? DataNotifica
        {
            get { return _DataNotifica; }
            set { _DataNotifica = value; }
        }
        /// <summary>
        /// String view of the same _DataNotifica field: reading formats it with
        /// TnetConvert.ToDataString, and writing replaces it with the ToDatetimeOrNull result, so
        /// this property and DataNotifica can never disagree.
        /// </summary>
        public String DataNotifica_Str
        {
            get { return TnetConvert.ToDataString(_DataNotifica); }
            set { _DataNotifica = TnetConvert.ToDatetimeOrNull(value); }
        }

        //-- Tipo --
        private string _Tipo;
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        //-- IdCategoria --
        private int? _IdCategoria;
        public int? IdCategoria
        {
            get { return _IdCategoria; }
            set { _IdCategoria = value; }
        }

        //-- IdCampo --
        private int? _IdCampo;
        public int? IdCampo
        {
            get { return _IdCampo; }
            set { _IdCampo = value; }
        }

        //-- CodiceDitta --
        private string _CodiceDitta;
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        #endregion

        #region Construction

        public ClsAS_IndiciConser()
        {

        }
        public ClsAS_IndiciConser(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region Converter/Valorizzatori

        /// <summary>
        /// Converte la classe in un oggetto DB.AS_IndiciConser
        /// </summary>
        private DB.AS_IndiciConser ValorizzaRecord()
        {
            // Id is copied along with the other eleven values, so Update and Delete act on the key
            // held by this instance.
            return new DB.AS_IndiciConser()
						{ 
							Id = this.Id, 
							CodiceLotto = this.CodiceLotto, 
							CodiceTipoDocumento = this.CodiceTipoDocumento, 
							NomeFile = this.NomeFile, 
							Id_Notifica = this.Id_Notifica, 
							Id_PadreNotifica = this.Id_PadreNotifica, 
							MessageId = this.MessageId, 
							DataNotifica = this.DataNotifica, 
							Tipo = this.Tipo, 
							IdCategoria = this.IdCategoria, 
							IdCampo = this.IdCampo, 
							CodiceDitta = this.CodiceDitta 
						};
        }

        /// <summary>
        /// Converte un oggetto del DB in un ClsAS_IndiciConser
        /// </summary>
        private static ClsAS_IndiciConser ValorizzaClasseByDB(DB.AS_IndiciConser objDb)
        {
            // Mirrors ValorizzaRecord field by field; a column added to one mapping has to be
            // added to the other, or it is lost on a read-then-update round trip.
            return new ClsAS_IndiciConser()
						{
							Id = objDb.Id,
							CodiceLotto = objDb.CodiceLotto,
							CodiceTipoDocumento = objDb.CodiceTipoDocumento,
							NomeFile = objDb.NomeFile,
							Id_Notifica = objDb.Id_Notifica,
							Id_PadreNotifica = objDb.Id_PadreNotifica,
							MessageId = objDb.MessageId,
							DataNotifica = objDb.DataNotifica,
							Tipo = objDb.Tipo,
							IdCategoria = objDb.IdCategoria,
							IdCampo = objDb.IdCampo,
							CodiceDitta = objDb.CodiceDitta
						};
        }

        #endregion

        #region Metodi Database

        /// <summary>
        /// Inserisce il record nel database
        /// </summary>
        /// <returns>Ritorna true se l'inserimento è riuscito</returns>
        public bool Insert(ref string strError)
        {
            string NomeMetodo = "Insert";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_IndiciConser objDB = ValorizzaRecord();
                // The new key is the current maximum plus one; for example, if the highest Id is
                // 41, the record is written with 42.
                objDB.Id = DB.AS_IndiciConser.GetMaxCodice() + 1;
                if (objDB.Insert() != -1)
                {
                    // The assigned key is copied back only after a successful insert, so on
                    // failure this.Id keeps whatever it held before.
                    this.Id = objDB.Id;
                    return true;
                }
                else
                {
                    // Appended with += so earlier text in strError survives.
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Effettua l'update del record
        /// </summary>
        public bool Update(ref string strError)
        {
            string NomeMetodo = "Update";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_IndiciConser objDB = ValorizzaRecord();
                // The DB Update result is ignored; only an exception makes this method return
                // false.
                objDB.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Cancella il record
        /// </summary> 
        public bool Delete(out string err)
        {
            string NomeMetodo = "Delete";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The success path leaves err empty; the catch replaces it with the full exception
                // text including the stack trace.
                err = "";
                DB.AS_IndiciConser objDB = ValorizzaRecord();
                objDB.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Legge un ClsAS_IndiciConser dal DB
        /// </summary>
        public static ClsAS_IndiciConser GetByPk(int codice)
        {
            string NomeMetodo = "GetByPk";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Looks up by the single integer key, unlike the composite company and category
                // key of the certificate table.
                DB.AS_IndiciConser objDb = DB.AS_IndiciConser.GetByPk(codice);
                if (objDb != null) return ValorizzaClasseByDB(objDb);
                else return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeFunzioneChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.db);
                return null;
            }
        }

        /// <summary>
        /// Legge tutti gli IndiciConser
        /// </summary>
        /// <returns>Ritorna una collection contenente gli oggetti letti</returns>
        public static ClsAS_IndiciConser_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_IndiciConser_Collection objColDB = DB.AS_IndiciConser.GetAllCollection();
                ClsAS_IndiciConser_Collection objCol = new ClsAS_IndiciConser_Collection();
                // A null DB collection yields an empty collection, while an exception yields null.
                if (objColDB != null)
                {
                    foreach (DB.AS_IndiciConser tmp in objColDB)
                    {
                        objCol.Add(ValorizzaClasseByDB(tmp));
                    }
                }
                return objCol;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeFunzioneChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.db);
                return null;
            }
        }

        #endregion


        #region metodi statici

        /// <summary>
        /// Restituisce i documenti figli del documento padre
        /// </summary>
        public static ClsAS_IndiciConser_Collection GetAllByPadre(string par_CodDittaPadre, int idCategoriaPadre, int idDocumentoPadre)
        {
            // Follows the same contract as GetAllCollection: an empty collection when the DB layer
            // returns null, and null after an exception.
            string NomeMetodo = "GetAllByPadre";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The parent category and document ids are converted to strings because GetFigli
                // takes them as text; the parent company code is passed as given rather than taken
                // from ClsFramework.CodiceDitta.
                DB.AS_IndiciConser_Collection objColDB = DB.AS_IndiciConser.GetFigli(par_CodDittaPadre, idCategoriaPadre.ToString(), idDocumentoPadre.ToString());
                ClsAS_IndiciConser_Collection objCol = new ClsAS_IndiciConser_Collection();
                if (objColDB != null)
                {
                    foreach (DB.AS_IndiciConser tmp in objColDB)
                    {
                        objCol.Add(ValorizzaClasseByDB(tmp));
                    }
                }
                return objCol;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeFunzioneChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.db);
                return null;
            }
        }

        #endregion
    }

    #region Collections Class

    /// <summary>
    /// Lista degli oggetti di tipo 'ClsAS_IndiciConser'
    /// </summary>
    [Serializable()]
    public class ClsAS_IndiciConser_Collection : List<ClsAS_IndiciConser>
	{
		//-- Contiene il numero totale delle righe senza il filtro "TOP" per usare la paginazione --
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// Paging total for rows before a TOP limit; neither GetAllCollection nor GetAllByPadre
		/// sets it, so it stays 0 on collections they return.
		/// </summary>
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
