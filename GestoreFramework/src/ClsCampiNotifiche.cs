/*
 * Maps notification rules between the DB.CampiNotifiche data layer and an editable object, and
 * wraps insert, update, delete and lookups around that mapping. Instance methods copy the object's
 * properties into a new DB record through ValorizzaRecordByDB and hand the write to that record.
 * Static readers turn DB rows back into objects through GetDB. Insert and Update run Valida first.
 * Every method catches exceptions, reports them through ClsGestioneMessaggi.GeneraErrore and
 * returns -1, false or null instead of throwing.
 */
using System;
using System.Data.OleDb;
using System.Collections.Generic;
using System.Xml.Serialization;

// ReSharper disable once CheckNamespace
namespace GestoreFramework
{
	public class ClsCampiNotifiche : Cls_Base
	{
		/// <summary>
		/// Sender used for error reports by the static methods. Being static, it is shared by every
		/// instance.
		/// </summary>
		public static Object senderStatico;
		/// <summary>
		/// Combined with each method name by GetChiamante to label the caller in error reports.
		/// </summary>
		private const string NomeClasse = "ClsCampiNotifiche";
		#region variabili private

		#endregion
		#region proprieta

		private string _CodiceDitta;

		private Nullable<int> _CodScheda;

		private Nullable<int> _NumCampo;

		/// <summary>
		/// Sequence number within a company, card and field group. Insert always overwrites it, so
		/// a value set before Insert is discarded.
		/// </summary>
		private Nullable<int> _Progressivo;

		private string _ValoreCampo;

		private string _TestoOggetto;

		private string _TestoEmail;
                
        private string _indirizziEmail;
                
		public ClsCampiNotifiche()
		{

		}
		/// <summary>
		/// Instance methods report errors against senderPerGestore, inherited from Cls_Base, rather
		/// than against senderStatico.
		/// </summary>
		public ClsCampiNotifiche(Object sender) : base(sender)
		{
		}

        public string CodiceDitta
		{
			get
			{
				return _CodiceDitta; 
			}
			set
			{
				_CodiceDitta = value; 
			}
		}
                
        public Nullable<int> CodScheda
		{
			get
			{
				return _CodScheda; 
			}
			set
			{
				_CodScheda = value; 
			}
		}
                
        public Nullable<int> NumCampo
		{
			get
			{
				return _NumCampo; 
			}
			set
			{
				_NumCampo = value; 
			}
		}
                
        public Nullable<int> Progressivo
		{
			get
			{
				return _Progressivo; 
			}
			set
			{
				_Progressivo = value; 
			}
		}
                
        public string ValoreCampo
		{
			get
			{
				return _ValoreCampo; 
			}
			set
			{
				_ValoreCampo = value; 
			}
		}
                
        public string TestoOggetto
		{
			get
			{
				return _TestoOggetto; 
			}
			set
			{
				_TestoOggetto = value; 
			}
		}
                
        public string TestoEmail
		{
			get
			{
				return _TestoEmail; 
			}
			set
			{
				_TestoEmail = value; 
			}
		}
                
        /// <summary>
        /// Required by Valida. ClsNotifiche passes it unchanged to MailMessage.To.Add, which
        /// accepts several addresses separated by commas.
        /// </summary>
        public string indirizziEmail
		{
			get
			{
				return _indirizziEmail; 
			}
			set
			{
				_indirizziEmail = value; 
			}
		}

		/// <summary>
		/// Copies every column of a DB row into a new object. On an exception it reports against
		/// senderStatico and returns null, so the collections built from it can hold null entries.
		/// </summary>
		private static ClsCampiNotifiche GetDB(DB.CampiNotifiche db)
		{
			const string metodo = "GetDB";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{  
				return new ClsCampiNotifiche
				{
								CodiceDitta = db.CodiceDitta, 
								CodScheda = db.CodScheda, 
								indirizziEmail = db.indirizziEmail, 
								NumCampo = db.NumCampo, 
								Progressivo = db.Progressivo, 
								ValoreCampo = db.ValoreCampo, 
								TestoOggetto = db.TestoOggetto, 
								TestoEmail = db.TestoEmail 
				}; 
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString()); 
				return null; 
			}	 
		}
				
		/// <summary>
		/// Builds a fresh DB record from the current properties. Insert, Update and Delete act on
		/// this copy only, so nothing the data layer changes on it flows back into this object.
		/// </summary>
		private DB.CampiNotifiche ValorizzaRecordByDB()
		{
			const string metodo = "ValorizzaRecordByDB";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{ 
				return new DB.CampiNotifiche
				{ 
								CodiceDitta = CodiceDitta, 
								CodScheda = CodScheda, 
								indirizziEmail = indirizziEmail, 
								NumCampo = NumCampo, 
								Progressivo = Progressivo, 
								ValoreCampo = ValoreCampo, 
								TestoOggetto = TestoOggetto, 
								TestoEmail = TestoEmail 
				}; 
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString()); 
				return null; 
			}	 
		}

		/// <summary>
		/// Returns the data layer's Insert result, or -1 when validation fails or an exception is
		/// caught.
		/// </summary>
		public int Insert()
		{
			const string metodo = "Insert";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{    
				if (!Valida()) 
				{ 
					return -1; 
				}

                // An empty company code falls back to the framework's current company before the
                // sequence is computed, because GetMax is scoped by company.
                if (string.IsNullOrEmpty(CodiceDitta))
                    CodiceDitta = ClsFramework.CodiceDitta;
				
				// The next progressive is one above the current maximum for this company, card and
				// field. For example, an existing maximum of 3 gives the new row 4.
				Progressivo = DB.CampiNotifiche.GetMax(CodiceDitta, CodScheda,NumCampo) + 1;

				return ValorizzaRecordByDB().Insert(); 
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString()); 
				return -1; 
			}	 
		}

		/// <summary>
		/// Validates, then updates through a fresh DB copy. Unlike Insert, it neither defaults
		/// CodiceDitta nor touches Progressivo, so the key fields must already be set.
		/// </summary>
		public int Update()
		{
			const string metodo = "Update";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{    
				if (!Valida()) 
				{ 
					return -1; 
				}
				return ValorizzaRecordByDB().Update(); 
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString()); 
				return -1; 
			}	 
		}

		/// <summary>
		/// Runs no validation. Only the values copied into the DB record decide what the data layer
		/// removes.
		/// </summary>
		public int Delete() 
		{ 
			const string metodo = "Delete";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{ 
				return ValorizzaRecordByDB().Delete(); 
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString()); 
				return -1; 
			}	 
		}

		/// <summary>
		/// Checks run in order and stop at the first failure, each reporting one message.
		/// TestoEmail may be at most 500 characters, and TestoOggetto and ValoreCampo at most 250.
		/// ValoreCampo and indirizziEmail must then be non-empty. A null TestoEmail or TestoOggetto
		/// passes.
		/// </summary>
		public bool Valida()
		{
			const string metodo = "Valida";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{ 
				if (TestoEmail != null && TestoEmail.Length > 500)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il campo Testo e.mail ha superato la lunghezza massima consentita.");
					return false;
				}

				if (TestoOggetto != null && TestoOggetto.Length > 250)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il campo Testo oggetto  ha superato la lunghezza massima consentita.");
					return false;
				}
                
                if (ValoreCampo != null && ValoreCampo.Length > 250)
                {
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il campo Testo e.mail ha superato la lunghezza massima consentita.");
					return false;
				}
				if (string.IsNullOrEmpty(ValoreCampo))
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il campo valore deve essere valorizzato.");
					return false;
				}
				if (string.IsNullOrEmpty(indirizziEmail))
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il campo indirizzi Email deve essere valorizzato.");
					return false;
				}
				return true;
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString()); 
				return false; 
			}	 
		}

		/// <summary>
		/// Converts every row returned by DB.CampiNotifiche.GetAllCollection. If anything throws,
		/// it reports the error and returns null.
		/// </summary>
		public static ClsCampiNotifiche_Collection GetAllCollection()
		{
			const string metodo = "GetAllCollection";
			string chiamante = GetChiamante(NomeClasse, metodo); 
			try 
			{ 
			    var listaDb = DB.CampiNotifiche.GetAllCollection();
				var listaCls = new ClsCampiNotifiche_Collection();

				if (listaCls != null)
					foreach (var db in listaDb){ listaCls.Add(GetDB(db)); }

				return listaCls;
			}
			catch (Exception ex) 
			{ 
			    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString()); 
				return null; 
			}	 
		}

        /// <summary>
        /// Reads the rules for one category within the framework's current company. A null DB
        /// result gives an empty collection, while an exception gives null.
        /// </summary>
        public static ClsCampiNotifiche_Collection GetByCodiceCategoria(int codCategoria)
        {
            const string metodo = "GetByCodiceCategoria";
            string chiamante = GetChiamante(NomeClasse, metodo);
            try
            {
                var listaDb = DB.CampiNotifiche.GetByCodiceCategoria(ClsFramework.CodiceDitta, codCategoria);
                var listaCls = new ClsCampiNotifiche_Collection();

                if (listaDb != null)
                    foreach (var db in listaDb) { listaCls.Add(GetDB(db)); }

                return listaCls;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString());
                return null;
            }
        }
        /// <summary>
        /// Returns the rule for a category and field number in the current company, or null when
        /// there is none or on error. ClsNotifiche asks for field -1 here.
        /// </summary>
        public static ClsCampiNotifiche GetByCodiceCategoriaNumCampo(int codCategoria,int NumCampo)
        {
            const string metodo = "GetByCodiceCategoriaNumCampo";
            string chiamante = GetChiamante(NomeClasse, metodo);
            try
            {
                var item = DB.CampiNotifiche.GetByCodiceCategoriaNumCampo(ClsFramework.CodiceDitta, codCategoria, NumCampo);

                if (item != null)
                    return GetDB(item);
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString());
                return null;
            }
        }

	}
	#endregion
	/// <summary>
	/// Serializable list of rules. TotaleRighePerPaginazione holds a total row count alongside the
	/// items, and none of the loaders above set it.
	/// </summary>
	[Serializable]
	public class ClsCampiNotifiche_Collection : List<ClsCampiNotifiche>
	{

	    private int _totaleRighePerPaginazione;

        public ClsCampiNotifiche_Collection()
			{}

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
}
