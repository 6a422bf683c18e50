/*
 * Defines FE_Consolle_Collection, a list of FE_Consolle rows that also carries a row total for
 * paging, and FE_Consolle_Query, which fills in its SQL text and column type map in its
 * constructor. GetCollection and GetCollectionPaged build a command through the inherited
 * EntityQuery methods and pass it to FE_Consolle.GetByDataReader, which returns the filled
 * collection.
 */
#region Using

using System;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;

	
#endregion

namespace DB
{
	#region Collection

	/// <summary>
	/// Raccolta di oggetti FE_Consolle.
	/// </summary>
	[Serializable]
	public class FE_Consolle_Collection : System.Collections.Generic.List< FE_Consolle >
	{
			
		/// <summary>
		/// Defaults to zero until something assigns it through TotaleRighePerPaginazione.
		/// </summary>
		private int _totaleRighePerPaginazione;	
		public FE_Consolle_Collection() { }

		public int TotaleRighePerPaginazione {
		get {
				return _totaleRighePerPaginazione;				
		}
		set {
				_totaleRighePerPaginazione = value;				
		  	}
		}		
	}

	#endregion


	public class FE_Consolle_Query : EntityQuery
	{
		//2 costruttore
		public FE_Consolle_Query()
		{
			// The inner select is aliased as FE_Consolle, so the outer query still exposes the
			// table name to anything appended to it.
			this.select  = "SELECT * FROM (SELECT * FROM FE_Consolle) AS FE_Consolle";
			// TOP 1 is applied inside the subquery with no ORDER BY, so which row comes back is
			// not fixed by this text.
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Consolle) AS FE_Consolle";

			// Maps each FE_Consolle column name to its SqlDbType, so names here must match the
			// table columns, including the lowercase dataregistrazione and numeroregistrazione.
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();			
			c.Add("ID_Record", System.Data.SqlDbType.Int);
			c.Add("CodiceCategoria", System.Data.SqlDbType.Int);
			c.Add("ChiaveRecordCategoria", System.Data.SqlDbType.Int);
			c.Add("CodiceDitta", System.Data.SqlDbType.NVarChar);
			c.Add("CodiceDittaImprontaInformatica", System.Data.SqlDbType.NVarChar);
			c.Add("StatoCodice", System.Data.SqlDbType.NVarChar);
			c.Add("StatoSDI", System.Data.SqlDbType.NVarChar);
			c.Add("StatoPA", System.Data.SqlDbType.NVarChar);
			c.Add("NomeFileOriginale", System.Data.SqlDbType.NVarChar);
			c.Add("IdSdi", System.Data.SqlDbType.NVarChar);
			c.Add("DataInvioSdi", System.Data.SqlDbType.DateTime);
			c.Add("DataPresaInCaricoPA", System.Data.SqlDbType.DateTime);
			c.Add("U_MsgIdPec", System.Data.SqlDbType.NVarChar);
			c.Add("DataGenerazioneXML", System.Data.SqlDbType.DateTime);
			c.Add("Note", System.Data.SqlDbType.NVarChar);
			c.Add("DocData", System.Data.SqlDbType.DateTime);
			c.Add("DocNum", System.Data.SqlDbType.NVarChar);
			c.Add("DocTipo", System.Data.SqlDbType.NVarChar);
			c.Add("DocCliente", System.Data.SqlDbType.NVarChar);
			c.Add("DocClienteRagioneSociale", System.Data.SqlDbType.NVarChar);
			c.Add("DocSerie", System.Data.SqlDbType.NVarChar);
			c.Add("LoginModStatoManuale", System.Data.SqlDbType.NVarChar);
			c.Add("TipoArchiviazione", System.Data.SqlDbType.NVarChar);
			c.Add("StatoDocEasy", System.Data.SqlDbType.NVarChar);
			c.Add("IdProvider", System.Data.SqlDbType.Int);
			c.Add("NomeFileInvioProvider", System.Data.SqlDbType.NVarChar);
			c.Add("dataregistrazione", System.Data.SqlDbType.DateTime);
			c.Add("numeroregistrazione", System.Data.SqlDbType.Int);

			// The map takes effect only once it is assigned to the inherited
			// ColumnCollectionSqldbtype.
			this.ColumnCollectionSqldbtype = c;
		}	
		
		// Restituisce la lista di FE_Consolle
		// USO: var v = new FE_Consolle_Query().GetCollection();
		public FE_Consolle_Collection GetCollection()
		{ 
			return FE_Consolle.GetByDataReader(this.GetSqlCommand());		
		}

			// versione per paginazione con parametri in input
		public FE_Consolle_Collection GetCollectionPaged(System.Nullable<int> numPagina, int dimPagina , string ordineGriglia)
		{ 
			// numPagina may be null and is passed on unchanged, together with page size and the
			// grid's sort order.
			return FE_Consolle.GetByDataReader(this.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));		
		}

	}
}
