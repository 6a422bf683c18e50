/*
 * Loads decoding tables as code/description pairs. GetEnum turns a table name into an
 * FE_TabellaDecodifica value, and GetAllCollection reads that table's DataTable and builds one
 * ClsFE_Decodifica per row. Errors are reported with the shared senderStatico and produce null.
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
	/// Classe Collezione per gestire le decodifiche
	/// 
	/// </summary>
	[Serializable()]
	public class ClsFE_Decodifica_Collection : List<ClsFE_Decodifica>
	{
		/// <summary>
		/// Settable paging total, kept separate from Count.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public ClsFE_Decodifica_Collection()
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

	public class ClsFE_Decodifica : Cls_Base
	{
		#region Proprietà

		private String _Codice;
		public String Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}
		private String _Descrizione;
		public String Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
		#endregion

		#region Costruttori

		/// <summary>
		/// Shared by all instances; the static GetAllCollection uses it as the sender when
		/// reporting errors.
		/// </summary>
		public static Object senderStatico;
		private const string NomeClasse = "ClsFE_Decodifica";

		public ClsFE_Decodifica() { }
		public ClsFE_Decodifica(Object senderPerGestore) : base(senderPerGestore) { }
		#endregion

		#region funzioni

		public static FE_TabellaDecodifica GetEnum(string tipo)
		{
			// Names are compared exactly after trimming. " FE_RegimeFiscale " maps to
			// FE_RegimeFiscale, while any unknown name falls back to FE_TipoDocumento.
			switch (tipo.Trim())
			{
				case "FE_TipoDocumento":
					return FE_TabellaDecodifica.FE_TipoDocumento;
				case "FE_RegimeFiscale":
					return FE_TabellaDecodifica.FE_RegimeFiscale;
				default:
					return FE_TabellaDecodifica.FE_TipoDocumento;
			}
		}
		/// <summary>
		/// Funzione per estrarre tutti i dati della tabella di decodifica richiesta
		/// </summary>
		/// <returns></returns>
		public static ClsFE_Decodifica_Collection GetAllCollection(FE_TabellaDecodifica tipo)
		{
			string sqlFunction = "GetAllCollection";
			string strStoredProceduredaRichiamare = Cls_Base.GetChiamante(NomeClasse, sqlFunction);

			try
			{
                System.Data.DataTable dt=null;
				// An enum value not listed here leaves dt null, which produces an empty
				// collection.
				switch (tipo)
				{
					case FE_TabellaDecodifica.FE_TipoDocumento:
						dt = DB.FE_DEC_TipoDocumento.GetAllDatatable();
						break;
					case FE_TabellaDecodifica.FE_RegimeFiscale:
						dt = DB.FE_DEC_RegimeFiscale.GetAllDatatable();
						break;
				}

				

                ClsFE_Decodifica_Collection objDBColl = new ClsFE_Decodifica_Collection();
				if (dt != null && dt.Rows.Count > 0)
				{
					foreach (System.Data.DataRow dr in dt.Rows)
					{
						ClsFE_Decodifica objDB = new ClsFE_Decodifica();
						objDB.Codice = dr["Codice"].ToString();
						// Descrizione shows the code, a dash and the description; a row with
						// Codice "A" and Descrizione "B" gives "A - B".
						objDB.Descrizione = dr["Codice"].ToString() + " - " + dr["Descrizione"].ToString();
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
		#endregion

	}
}
