/*
 * Keeps, for each company code and category, the earliest certificate expiry date recorded so far
 * in the AS_CheckScadenzaCertificato table. ClsAS_CheckScadenzaCertificato holds the three column
 * values and copies them to and from DB.AS_CheckScadenzaCertificato through ValorizzaRecord and
 * ValorizzaClasseByDB. Each database method builds a fresh DB record from the current property
 * values rather than keeping one around. ChekScadenzaValorizzata reads the row for the current
 * company and a category, inserts it when absent and lowers the stored date when an earlier one
 * arrives. Read failures are reported through ClsGestioneMessaggi and return null, while write
 * failures are appended to the caller's error string.
 */
using System;
using System.Collections.Generic;
using Utility;
using System.Linq.Expressions;
using GestoreMessaggi;


namespace GestoreFramework
{
	/// <summary>
	/// Business Logic class for the ClsAS_CheckScadenzaCertificato class of the AS_CheckScadenzaCertificato table
	/// </summary>
	public class ClsAS_CheckScadenzaCertificato : Cls_Base
	{
        /// <summary>
        /// Class name passed to GetChiamante together with each method name; the read methods also
        /// use the result to label the errors they raise.
        /// </summary>
        const string NomeClasse = "ClsAS_CheckScadenzaCertificato";
        #region Proprietà


        //-- CodiceDitta --
        private string _CodiceDitta;
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        //-- CodiceCategoria --
        private int? _CodiceCategoria;
        public int? CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        //-- DataMinimaScadenzaCertificato --
        private DateTime? _DataMinimaScadenzaCertificato;
        /// <summary>
        /// Lowest expiry date recorded for this company and category; ChekScadenzaValorizzata
        /// replaces it only with an earlier date.
        /// </summary>
        public DateTime? DataMinimaScadenzaCertificato
        {
            get { return _DataMinimaScadenzaCertificato; }
            set { _DataMinimaScadenzaCertificato = value; }
        }

        #endregion

        #region Construction

        public ClsAS_CheckScadenzaCertificato()
        {

        }
        public ClsAS_CheckScadenzaCertificato(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region Converter/Valorizzatori

        /// <summary>
        /// Converte la classe in un oggetto DB.AS_CheckScadenzaCertificato
        /// </summary>
        private DB.AS_CheckScadenzaCertificato ValorizzaRecord()
        {
            // Insert, Update and Delete all go through this copy, so whatever the properties hold
            // at call time, key fields included, is what reaches the database layer.
            return new DB.AS_CheckScadenzaCertificato()
						{ 
							CodiceCategoria = this.CodiceCategoria, 
							CodiceDitta = this.CodiceDitta, 
							DataMinimaScadenzaCertificato = this.DataMinimaScadenzaCertificato 
						};
        }

        /// <summary>
        /// Converte un oggetto del DB in un ClsAS_CheckScadenzaCertificato
        /// </summary>
        private static ClsAS_CheckScadenzaCertificato ValorizzaClasseByDB(DB.AS_CheckScadenzaCertificato objDb)
        {
            // Built with the parameterless constructor, so objects read from the database pass no
            // sender to the base class.
            return new ClsAS_CheckScadenzaCertificato()
						{
							CodiceCategoria = objDb.CodiceCategoria,
							CodiceDitta = objDb.CodiceDitta,
							DataMinimaScadenzaCertificato = objDb.DataMinimaScadenzaCertificato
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
                DB.AS_CheckScadenzaCertificato objDB = ValorizzaRecord();
                // An Insert result of -1 is treated as failure; any other value counts as success.
                if (objDB.Insert() != -1)
                {
                    return true;
                }
                else
                {
                    // Messages are appended with +=, so any text already in strError from earlier
                    // calls is kept.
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
                DB.AS_CheckScadenzaCertificato objDB = ValorizzaRecord();
                // The DB Update result is not examined, so true is returned whenever no exception
                // is thrown.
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
                // On the success path err ends as an empty string; the catch overwrites it with
                // the full ex.ToString() text rather than just the message.
                err = "";
                DB.AS_CheckScadenzaCertificato objDB = ValorizzaRecord();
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
        /// Legge un ClsAS_CheckScadenzaCertificato dal DB
        /// </summary>
        public static ClsAS_CheckScadenzaCertificato GetByPk(string par_CodiceDitta, int par_CodiceCategoria)
        {
            string NomeMetodo = "GetByPk";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_CheckScadenzaCertificato objDb = DB.AS_CheckScadenzaCertificato.GetByPk(par_CodiceDitta, par_CodiceCategoria);
                // A missing row and a read error both give null, so the return value alone does
                // not tell the two apart.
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
        /// Legge tutti gli CheckScadenzaCertificato
        /// </summary>
        /// <returns>Ritorna una collection contenente gli oggetti letti</returns>
        public static ClsAS_CheckScadenzaCertificato_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_CheckScadenzaCertificato_Collection objColDB = DB.AS_CheckScadenzaCertificato.GetAllCollection();
                ClsAS_CheckScadenzaCertificato_Collection objCol = new ClsAS_CheckScadenzaCertificato_Collection();
                // A null DB collection gives an empty collection here, while an exception gives
                // null, so callers must check for both.
                if (objColDB != null)
                {
                    foreach (DB.AS_CheckScadenzaCertificato tmp in objColDB)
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
        /// Records an expiry date for category CodCategoria under ClsFramework.CodiceDitta and
        /// keeps the minimum. Example: if the stored date is 20 days away and the incoming one is 5
        /// days away, the stored date becomes the 5-day one; an incoming 30-day date writes
        /// nothing.
        /// </summary>
        public static void ChekScadenzaValorizzata(int CodCategoria, DateTime? dataScadenzaCertificato)
        {
            // A null date leaves the table untouched: no row is read or written.
            if (dataScadenzaCertificato == null)
                return;
            string err = "";
            // GetByPk also returns null after a read error, and in that case this method goes on
            // to attempt an insert.
            ClsAS_CheckScadenzaCertificato objChek = ClsAS_CheckScadenzaCertificato.GetByPk(ClsFramework.CodiceDitta, CodCategoria);
            if (objChek == null)
            {
                objChek = new ClsAS_CheckScadenzaCertificato();
                objChek.CodiceCategoria = CodCategoria;
                objChek.CodiceDitta = ClsFramework.CodiceDitta;
                objChek.DataMinimaScadenzaCertificato = dataScadenzaCertificato;
                objChek.Insert(ref err);
            }
            else
            {
                // Lifted comparison on nullable dates: when the stored date is null the > test is
                // false, so a row whose stored date is null is not updated here.
                if (objChek.DataMinimaScadenzaCertificato > dataScadenzaCertificato)
                {
                    objChek.DataMinimaScadenzaCertificato = dataScadenzaCertificato;
                    objChek.Update(ref err);
                }              
            }
        }
        #endregion
    }

    #region Collections Class

    /// <summary>
    /// Lista degli oggetti di tipo 'ClsAS_CheckScadenzaCertificato'
    /// </summary>
    [Serializable()]
    public class ClsAS_CheckScadenzaCertificato_Collection : List<ClsAS_CheckScadenzaCertificato>
	{
		//-- Contiene il numero totale delle righe senza il filtro "TOP" per usare la paginazione --
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// Meant to hold the row count before a TOP limit for paging; GetAllCollection never sets
		/// it, so it stays 0 there.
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
