/*
 * Configures the EntityQuery base for the AS_ImprontaInf_TipiDocumento table and returns typed
 * collections. The constructor sets the select texts and column types. GetCollection and
 * GetCollectionPaged then hand the base class's command to
 * AS_ImprontaInf_TipiDocumento.GetByDataReader, and GetByPk uses GetCollection to look up one
 * Codice.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;




namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_TipiDocumento
	/// </summary>

	public class AS_ImprontaInf_TipiDocumento_Query : EntityQuery
	{
		public AS_ImprontaInf_TipiDocumento_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM AS_ImprontaInf_TipiDocumento) AS AS_ImprontaInf_TipiDocumento";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_ImprontaInf_TipiDocumento) AS AS_ImprontaInf_TipiDocumento";
			EntityQuery_ColumnSqlDbType dtColumns = new EntityQuery_ColumnSqlDbType();
			// Codice is registered as SmallInt, which matches its short property and parameter
			// type. Descrizione and ValoreTagXml are VarChar.
			dtColumns.Add ("Codice",SqlDbType.SmallInt);
			dtColumns.Add ("Descrizione",SqlDbType.VarChar);
			dtColumns.Add ("ValoreTagXml",SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype=dtColumns;
		}
		public AS_ImprontaInf_TipiDocumento_Collection GetCollection()
		{
			return AS_ImprontaInf_TipiDocumento.GetByDataReader(this.GetSqlCommand());
		}
			public AS_ImprontaInf_TipiDocumento_Collection GetCollectionPaged( Int32? numPagina , int dimPagina , string ordineGriglia )
		{
			return AS_ImprontaInf_TipiDocumento.GetByDataReader(this.GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ));
		}
	}
}
