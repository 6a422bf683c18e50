/*
 * Maps document-type association rows between ClsFE_Entity and DB.FE_TipoDocumento, choosing the
 * table by an FE_TabellaDecodifica value of which only FE_TipoDocumento is handled. Insert, Update
 * and Delete each build the DB object through GetObj and treat -1 as failure. GetAllCollection
 * reads the whole table into entities marked IsNew false, and ChekEsistenza tests a key through
 * GetByPk. Valida checks the two required fields, and errors are turned into false or null after
 * being reported through ClsGestioneMessaggi.
 */
using System;
using System.Data;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;
using DB;


namespace GestoreFramework
{
	#region classi di appoggio per GENERICS

	/// <summary>
	/// Classe Collezione per gestire le associazioni dei tipi documento
	/// 
	/// </summary>
	[Serializable()]
	public class ClsFE_Entity_Collection : List<ClsFE_Entity>
	{
		/// <summary>
		/// Settable paging total, independent of Count.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public ClsFE_Entity_Collection()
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

	public class ClsFE_Entity : Cls_Base
	{
		#region Proprietà

		/// <summary>
		/// No property exposes this field, and neither GetObj nor GetAllCollection copies it.
		/// </summary>
		private string _CodGestionale = "";
		private string _CodFE = "";
		/// <summary>
		/// 0 means no category, and Valida rejects it.
		/// </summary>
		private int _CodCategoria = 0;
		/// <summary>
		/// An empty or null value fails Valida; the on-screen message names * as the default.
		/// </summary>
		private string _Serie = "";
		/// <summary>
		/// Each NumCampoDoc field is null when the loaded column text does not parse as an integer.
		/// </summary>
		private int? _NumCampoDocData = null;
		private int? _NumCampoDocNum = null;
		private int? _NumCampoDocTipo = null;
		private int? _NumCampoDocCliente = null;
		private int? _NumCampoDocClienteRagioneSociale = null;
		private int? _NumCampoDocSerie = null;
		private string _idCartellaDocEasy = "";
		private int _idTipoDocumento = 0;

		/// <summary>
		/// Starts true on new instances, and GetAllCollection sets it to false on every entity it
		/// loads. No method of this class reads it.
		/// </summary>
		private bool _IsNew = true;

		/// <summary>
		/// TipoDocumento AdE
		/// </summary>
		public string CodFE
		{
			get { return _CodFE; }
			set { _CodFE = value; }
		}
		/// <summary>
		/// Codice categoria Documento Easy
		/// </summary>
		public int CodCategoria
		{
			get { return _CodCategoria; }
			set { _CodCategoria = value; }
		}
		/// <summary>
		/// Serie Documento Easy
		/// </summary>
		public string Serie
		{
			get { return _Serie; }
			set { _Serie = value; }
		}
		/// <summary>
		/// Indice Campo Documento Easy Data
		/// </summary>
		public int? NumCampoDocData
		{
			get { return _NumCampoDocData; }
			set { _NumCampoDocData = value; }
		}
		/// <summary>
		/// Indice Campo Documento Easy Numero
		/// </summary>
		public int? NumCampoDocNum
		{
			get { return _NumCampoDocNum; }
			set { _NumCampoDocNum = value; }
		}
		/// <summary>
		/// Indice Campo Documento Easy Tipo Documento
		/// </summary>
		public int? NumCampoDocTipo
		{
			get { return _NumCampoDocTipo; }
			set { _NumCampoDocTipo = value; }
		}
		/// <summary>
		/// Indice Campo Documento Easy Codice Cliente Fornitore
		/// </summary>
		public int? NumCampoDocCliente
		{
			get { return _NumCampoDocCliente; }
			set { _NumCampoDocCliente = value; }
		}
		/// <summary>
		/// Indice Campo Documento Easy Cliente Fornitore - Ragione Sociale
		/// </summary>
		public int? NumCampoDocClienteRagioneSociale
		{
			get { return _NumCampoDocClienteRagioneSociale; }
			set { _NumCampoDocClienteRagioneSociale = value; }
		}
		/// <summary>
		/// Indice Campo Documento Easy Serie
		/// </summary>
		public int? NumCampoDocSerie
		{
			get { return _NumCampoDocSerie; }
			set { _NumCampoDocSerie = value; }
		}
		/// <summary>
		/// ID Cartella Easy
		/// </summary>
		public string idCartellaDocEasy
		{
			get { return _idCartellaDocEasy; }
			set { _idCartellaDocEasy = value; }
		}
		/// <summary>
		/// ID Tipo Documento
		/// </summary>
		public int IdTipoDocumento
		{
			get { return _idTipoDocumento; }
			set { _idTipoDocumento = value; }
		}


		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}


		#endregion

		#region Costruttori

		/// <summary>
		/// Shared by all instances and used as the sender by the error reporting in Insert, Update,
		/// Delete and the static methods.
		/// </summary>
		public static Object senderStatico;
		private const string NomeClasse = "ClsFE_Entity";

		public ClsFE_Entity() { }
		public ClsFE_Entity(Object senderPerGestore) : base(senderPerGestore) { }
		#endregion

		#region funzioni

		/// <summary>
		/// tipo is not used. The checks run in order, so a missing category is reported before a
		/// missing series. With bVisualizzaMsg false nothing is shown and only error is set; if an
		/// exception occurs, error stays empty.
		/// </summary>
		public bool Valida(FE_TabellaDecodifica tipo, bool bVisualizzaMsg, out string error)
		{
			string sqlFunction = "Valida";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);
			error = "";
			try
			{
				if (this.CodCategoria == 0)
				{
					if (bVisualizzaMsg)
					    ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strStoredProceduredaRichiamare, "Categoria obbligatoria", ClsStrutture.enumTipoErrore.TEC);
					error =  "Categoria obbligatoria";
					return false;
				}
				if (string.IsNullOrEmpty(this.Serie))
				{
					if (bVisualizzaMsg)
						ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strStoredProceduredaRichiamare, "Serie obbligatoria (valore di default: *)", ClsStrutture.enumTipoErrore.TEC);
					error = "Serie obbligatoria";
					return false;
				}
			
				return true;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return false;
			}
		}

		public bool Update(FE_TabellaDecodifica tipo)
		{
			string sqlFunction = "Insert";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				// Only FE_TipoDocumento is handled; any other tipo returns false without calling
				// the DB.
				switch (tipo)
				{
					case FE_TabellaDecodifica.FE_TipoDocumento:
						// The cast matches the DB.FE_TipoDocumento object that GetObj builds for
						// this same case, and -1 from the DB means failure.
						if (((DB.FE_TipoDocumento)GetObj(tipo)).Update() == -1)
							return false;
						return true;
				}
				return false;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return false;
			}
		}
		/// <summary>
		/// Returns null for any table type not listed. Insert, Update and Delete each switch on the
		/// same value before calling it.
		/// </summary>
		private Object GetObj(FE_TabellaDecodifica tipo)
		{
			switch (tipo)
			{
				case FE_TabellaDecodifica.FE_TipoDocumento:
					return new DB.FE_TipoDocumento()
					{
						CodFE = this.CodFE,
						CodiceCategoria = this.CodCategoria,
						Serie = this.Serie,
						NumCampoDocData = this.NumCampoDocData,
						NumCampoDocNum = this.NumCampoDocNum,
						NumCampoDocTipo = this.NumCampoDocTipo,
						NumCampoDocCliente = this.NumCampoDocCliente,
						NumCampoDocClienteRagioneSociale = this.NumCampoDocClienteRagioneSociale,
						NumCampoDocSerie = this.NumCampoDocSerie,
						idCartellaDocEasy = this.idCartellaDocEasy,
						idTipoDocumento = this.IdTipoDocumento,
					};
			}
			return null;
		}

		public bool Delete(FE_TabellaDecodifica tipo)
		{
			string sqlFunction = "Delete";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				switch (tipo)
				{
					case FE_TabellaDecodifica.FE_TipoDocumento:
						// The whole entity is copied, so the DB object carries every field and not
						// only the key.
						if (((DB.FE_TipoDocumento)GetObj(tipo)).Delete() == -1)
							return false;
						return true;
				}
				
				return false;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return false;
			}
		}

	
		public bool Insert(FE_TabellaDecodifica tipo)
		{
			string sqlFunction = "Insert";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				switch (tipo)
				{
					case FE_TabellaDecodifica.FE_TipoDocumento:
						// Same pattern as Update and Delete: a new DB object is built from the
						// current properties and -1 is treated as failure.
						if (((DB.FE_TipoDocumento)GetObj(tipo)).Insert() == -1)
							return false;
						return true;
				}
				return false;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return false;
			}
		}
		/// <summary>
		/// Funzione per estrarre tutte le associazioni dei tipi documento dal database
		/// </summary>
		/// <returns></returns>
		public static ClsFE_Entity_Collection GetAllCollection(FE_TabellaDecodifica tipo)
		{
			string sqlFunction = "GetAllCollection";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
                // Only FE_TipoDocumento loads data; other values leave dt null, which returns an
                // empty collection.
                System.Data.DataTable dt=null;
				switch (tipo)
				{
					case FE_TabellaDecodifica.FE_TipoDocumento:
						dt = DB.FE_TipoDocumento.GetAllDatatable();
						break;
				}

				

                ClsFE_Entity_Collection objDBColl = new ClsFE_Entity_Collection();
				if (dt != null && dt.Rows.Count > 0)
				{
					foreach (System.Data.DataRow dr in dt.Rows)
					{
						ClsFE_Entity objDB = new ClsFE_Entity();
						// Each column is copied only when the DataTable contains it, so a query
						// returning fewer columns still fills what it can.
						if (dt.Columns.Contains("CodFE"))
							objDB.CodFE = dr["CodFE"].ToString();
						if (dt.Columns.Contains("CodiceCategoria"))
							objDB.CodCategoria = Convert.ToInt32(dr["CodiceCategoria"].ToString());
						if (dt.Columns.Contains("NumCampoDocData"))
						{
							// The field is reset to null first and set only when the text parses.
							// A DBNull cell turns into an empty string and so leaves null.
							objDB.NumCampoDocData = null;
							int n;
							if (int.TryParse(dr["NumCampoDocData"].ToString(), out n))
								objDB.NumCampoDocData = n;
						}
						if (dt.Columns.Contains("NumCampoDocNum"))
						{
							objDB.NumCampoDocNum = null;
							int n;
							if (int.TryParse(dr["NumCampoDocNum"].ToString(), out n))
								objDB.NumCampoDocNum = n;
						}
						if (dt.Columns.Contains("NumCampoDocTipo"))
						{
							objDB.NumCampoDocTipo = null;
							int n;
							if (int.TryParse(dr["NumCampoDocTipo"].ToString(), out n))
								objDB.NumCampoDocTipo = n;
						}
						if (dt.Columns.Contains("NumCampoDocCliente"))
						{
							objDB.NumCampoDocCliente = null;
							int n;
							if (int.TryParse(dr["NumCampoDocCliente"].ToString(), out n))
								objDB.NumCampoDocCliente = n;
						}
						if (dt.Columns.Contains("NumCampoDocClienteRagioneSociale"))
						{
							objDB.NumCampoDocClienteRagioneSociale = null;
							int n;
							if (int.TryParse(dr["NumCampoDocClienteRagioneSociale"].ToString(), out n))
								objDB.NumCampoDocClienteRagioneSociale = n;
						}
						if (dt.Columns.Contains("NumCampoDocSerie"))
						{
							objDB.NumCampoDocSerie = null;
							int n;
							if (int.TryParse(dr["NumCampoDocSerie"].ToString(), out n))
								objDB.NumCampoDocSerie = n;
						}
						if (dt.Columns.Contains("idCartellaDocEasy"))
							objDB.idCartellaDocEasy = dr["idCartellaDocEasy"].ToString();
						if (dt.Columns.Contains("Serie"))
							objDB.Serie = dr["Serie"].ToString();
						if (dt.Columns.Contains("Serie"))
							objDB.Serie = dr["Serie"].ToString();
						// As with CodiceCategoria, a non-numeric value here makes the whole load
						// fail and return null.
						if (dt.Columns.Contains("IdTipoDocumento"))
							objDB.IdTipoDocumento = Convert.ToInt32(dr["IdTipoDocumento"].ToString());

						// Marks the entity as loaded from the table, unlike the true default of a
						// new instance.
						objDB.IsNew = false;

						objDBColl.Add(objDB);
					}
				}
				return objDBColl;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return null;
			}			
		}

		/// <summary>
		/// True only when GetByPk finds a row for FE_TipoDocumento. Other types and exceptions give
		/// false, so an error returns the same value as a missing row.
		/// </summary>
		public static bool ChekEsistenza(int idTipoDocumento, FE_TabellaDecodifica tipo)
		{
			string sqlFunction = "GetAllCollection";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
				switch (tipo)
				{
					case FE_TabellaDecodifica.FE_TipoDocumento:
						DB.FE_TipoDocumento doc = DB.FE_TipoDocumento.GetByPk(idTipoDocumento);
						if (doc != null)
							return true;
						break;

				}
				
				return false;
			}
			catch (Exception e)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, strStoredProceduredaRichiamare, e.ToString(), ClsStrutture.enumTipoErrore.TEC);
				return false;
			}			
		}
		#endregion

	}
}
