/*
 * Records, for each user and company, which expiry alerts have been raised, using the AS_Allert
 * table. ClsAS_Allert maps its six fields to DB.AS_Allert and back and offers the same insert,
 * update, delete and read methods as the other table classes, with Insert assigning AS_AllertID as
 * one past the current maximum. AlertCheckLottiConControlloIntegritaInScadenza runs two separate
 * checks for the logged-in user: one for batches whose integrity check has expired and one for
 * expired certificates. A check is skipped when DB.AS_Allert.GetByUtenteTipoToDay already returns
 * a row for that user, company and alert type. Otherwise, when the DB layer reports expired items,
 * the check raises an info message through ClsGestioneMessaggi and stores a new alert row.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using System.Linq.Expressions;
using GestoreMessaggi;


namespace GestoreFramework
{
	/// <summary>
	/// Business Logic class for the ClsAS_Allert class of the AS_Allert table
	/// </summary>
	public class ClsAS_Allert : Cls_Base
	{
        /// <summary>
        /// These values are written to TipoAllert and passed to GetByUtenteTipoToDay, so stored
        /// rows and the lookup have to use the same text for the skip to work.
        /// </summary>
        protected const string C_ALLERT_LOTTI_SCADENZA = "LottiScadenza";
        protected const string C_ALLERT_CERTIFICATI_SCADENZA = "CertificatiScadenza";

        const string NomeClasse = "ClsAS_Allert";
        #region Proprietà

        //-- ID --
        private int? _AS_AllertID;
        public int? AS_AllertID
        {
            get { return _AS_AllertID; }
            set { _AS_AllertID = value; }
        }

        //-- Login --
        private string _Login;
        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        //-- CodiceDitta --
        private string _CodiceDitta;
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        //-- DataAllert --
        private DateTime? _DataAllert;
        public DateTime? DataAllert
        {
            get { return _DataAllert; }
            set { _DataAllert = value; }
        }
        /// <summary>
        /// String view of _DataAllert: the getter formats the field through
        /// TnetConvert.ToDataString and the setter overwrites it with TnetConvert.ToDatetimeOrNull.
        /// </summary>
        public String DataAllert_Str
        {
            get { return TnetConvert.ToDataString(_DataAllert); }
            set { _DataAllert = TnetConvert.ToDatetimeOrNull(value); }
        }

        //-- TipoAllert --
        private string _TipoAllert;
        public string TipoAllert
        {
            get { return _TipoAllert; }
            set { _TipoAllert = value; }
        }

        //-- Messaggio --
        private string _Messaggio;
        public string Messaggio
        {
            get { return _Messaggio; }
            set { _Messaggio = value; }
        }

        #endregion

        #region Construction

		public ClsAS_Allert()
		{

		}
        public ClsAS_Allert(object senderPerGestore)
            : base(senderPerGestore)
        {
        }

        #endregion

        #region Converter/Valorizzatori

        /// <summary>
        /// Converte la classe in un oggetto DB.AS_Allert
        /// </summary>
        private DB.AS_Allert ValorizzaRecord()
        {
            // AS_AllertID is copied too, so Update and Delete work on the key this instance
            // currently holds.
            return new DB.AS_Allert()
						{ 
							AS_AllertID = this.AS_AllertID, 
							Login = this.Login, 
							CodiceDitta = this.CodiceDitta, 
							DataAllert = this.DataAllert, 
							TipoAllert = this.TipoAllert, 
							Messaggio = this.Messaggio 
						};
        }

        /// <summary>
        /// Converte un oggetto del DB in un ClsAS_Allert
        /// </summary>
        private static ClsAS_Allert ValorizzaClasseByDB(DB.AS_Allert objDb)
        {
            return new ClsAS_Allert()
						{
							AS_AllertID = objDb.AS_AllertID,
							Login = objDb.Login,
							CodiceDitta = objDb.CodiceDitta,
							DataAllert = objDb.DataAllert,
							TipoAllert = objDb.TipoAllert,
							Messaggio = objDb.Messaggio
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
                DB.AS_Allert objDB = ValorizzaRecord();
                // The new key is the current maximum plus one; for example, with 117 as the
                // highest AS_AllertID, the row gets 118.
                objDB.AS_AllertID = DB.AS_Allert.GetMaxCodice() + 1;
                if (objDB.Insert() != -1)
                {
                    // The key is written back only on success, so a failed insert leaves
                    // AS_AllertID unchanged.
                    this.AS_AllertID = objDB.AS_AllertID;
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
                DB.AS_Allert objDB = ValorizzaRecord();
                // The DB Update result is not checked; true is returned unless an exception is
                // thrown.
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
                // The success path leaves err empty; the catch sets it to the full exception text.
                err = "";
                DB.AS_Allert objDB = ValorizzaRecord();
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
        /// Legge un ClsAS_Allert dal DB
        /// </summary>
        public static ClsAS_Allert GetByPk(int codice)
        {
            string NomeMetodo = "GetByPk";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_Allert objDb = DB.AS_Allert.GetByPk(codice);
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
        /// Legge tutti gli Allert
        /// </summary>
        /// <returns>Ritorna una collection contenente gli oggetti letti</returns>
        public static ClsAS_Allert_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A null DB collection gives an empty collection, while an exception gives null.
                DB.AS_Allert_Collection objColDB = DB.AS_Allert.GetAllCollection();
                ClsAS_Allert_Collection objCol = new ClsAS_Allert_Collection();
                if (objColDB != null)
                {
                    foreach (DB.AS_Allert tmp in objColDB)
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
        /// Controlli utenti abilitati a firmare e se l'utente ha ricevuto già l'allert
        /// </summary>
        public static void AlertCheckLottiConControlloIntegritaInScadenza()
        {
            // When the user is not enabled for batch signing, the method returns before both
            // checks, so the certificate check is skipped as well.
            string strErr = "";
            // Controlli utenti abilitati a firmare
            if (!ClsUtenti.IsUtenteAbilitatoFirmaLotti(out strErr))
                return;

            // Controlli allert in data odierna
            DB.AS_Allert objAl = DB.AS_Allert.GetByUtenteTipoToDay(ClsFramework.Login, ClsFramework.CodiceDitta, C_ALLERT_LOTTI_SCADENZA);
            // The batch list is queried only when no alert of this type was returned for this
            // login and company.
            if (objAl == null)// Non ha riceuto ancora allert
            {
                // Recupero lotti scaduti
                List<string> lstLottiScaduti = new List<string>();
                // BchekLottiConVerificaIntegritaScaduti fills lstLottiScaduti through ref; the
                // message is raised and the row stored only when it returns true.
                if (DB.AS_Allert.BchekLottiConVerificaIntegritaScaduti(ClsFramework.CodiceDitta, ref lstLottiScaduti))
                {
                    // The same comma-separated list is both the message detail and the stored
                    // Messaggio.
                    ClsGestioneMessaggi.GeneraErrore("", "AlertCheckLottiConControlloIntegritaInScadenza_" + ClsFramework.Login, clsErrori.enumTipoErrore.LottiConVerificaIntegritaScaduti, Utility.ClsStrutture.enumTipoErrore.info, string.Join(", ", lstLottiScaduti.ToArray()));
                    // creo record
                    ClsAS_Allert objAlNew = new ClsAS_Allert();
                    objAlNew.CodiceDitta = ClsFramework.CodiceDitta;
                    objAlNew.Login = ClsFramework.Login;
                    // DateTime.Now is local time with the time of day included, not just the date.
                    objAlNew.DataAllert = DateTime.Now;
                    objAlNew.Messaggio = string.Join(", ", lstLottiScaduti.ToArray());
                    // A list longer than 500 characters is cut to its first 499; for example, a
                    // 620-character list is stored as 499 characters and may end partway through a
                    // code.
                    if (objAlNew.Messaggio.Length > 500)
                        objAlNew.Messaggio = objAlNew.Messaggio.Substring(0, 499);
                    objAlNew.TipoAllert = C_ALLERT_LOTTI_SCADENZA;
                    string err = "";
                    // Neither the boolean result nor err is read after this insert.
                    objAlNew.Insert(ref err);                   
                }
            }
           // Verifico scadena certificati
            objAl = DB.AS_Allert.GetByUtenteTipoToDay(ClsFramework.Login, ClsFramework.CodiceDitta, C_ALLERT_CERTIFICATI_SCADENZA);
            // Runs whatever the outcome of the batch check, reusing objAl for the certificate
            // lookup.
            if (objAl == null)// Non ha riceuto ancora allert
            {
                // Recupero certificati scaduti
                List<string> lstCertificatScaduti = new List<string>();
                // BchekCertificatiScaduti fills lstCertificatScaduti through ref; nothing is
                // raised or stored unless it returns true.
                if (DB.AS_Allert.BchekCertificatiScaduti(ClsFramework.CodiceDitta, ref lstCertificatScaduti))
                {
                    // Uses the same source label as the batch alert, with CertificatiScaduti as
                    // the message type.
                    ClsGestioneMessaggi.GeneraErrore("", "AlertCheckLottiConControlloIntegritaInScadenza_" + ClsFramework.Login, clsErrori.enumTipoErrore.CertificatiScaduti, Utility.ClsStrutture.enumTipoErrore.info, string.Join(", ", lstCertificatScaduti.ToArray()));
                    // creo record
                    ClsAS_Allert objAlNew = new ClsAS_Allert();
                    objAlNew.CodiceDitta = ClsFramework.CodiceDitta;
                    objAlNew.Login = ClsFramework.Login;
                    objAlNew.DataAllert = DateTime.Now;
                    objAlNew.Messaggio = string.Join(", ", lstCertificatScaduti.ToArray());
                    // Same cut as for batches: anything above 500 characters is stored as its
                    // first 499.
                    if (objAlNew.Messaggio.Length > 500)
                        objAlNew.Messaggio = objAlNew.Messaggio.Substring(0, 499);
                    objAlNew.TipoAllert = C_ALLERT_CERTIFICATI_SCADENZA;
                    string err = "";
                    objAlNew.Insert(ref err);
                }
            }
        }

        #endregion
    }

    #region Collections Class

    /// <summary>
    /// Lista degli oggetti di tipo 'ClsAS_Allert'
    /// </summary>
    [Serializable()]
    public class ClsAS_Allert_Collection : List<ClsAS_Allert>
	{
		//-- Contiene il numero totale delle righe senza il filtro "TOP" per usare la paginazione --
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// Paging total for rows before a TOP limit; GetAllCollection leaves it at 0.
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
