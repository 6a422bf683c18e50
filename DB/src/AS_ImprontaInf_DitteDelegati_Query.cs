/*
 * Configures the EntityQuery base for the AS_ImprontaInf_DitteDelegati table and returns its
 * results as typed collections. After the constructor sets the select texts and column types,
 * GetCollection and GetCollectionPaged pass the base class's command to
 * AS_ImprontaInf_DitteDelegati.GetByDataReader. GetByPk, GetByIdDelegato and GetByCodiceDittaAS
 * use this class.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;


namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_DitteDelegati
	/// </summary>

	public class AS_ImprontaInf_DitteDelegati_Query : EntityQuery
	{
		public AS_ImprontaInf_DitteDelegati_Query() : base()
		{
			select = "SELECT * FROM (SELECT * FROM AS_ImprontaInf_DitteDelegati) AS AS_ImprontaInf_DitteDelegati";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_ImprontaInf_DitteDelegati) AS AS_ImprontaInf_DitteDelegati";
			EntityQuery_ColumnSqlDbType dtColumns = new EntityQuery_ColumnSqlDbType();
			// IdDelegato is registered as Int and CodiceAnagrafeDittaImprInf as VarChar, matching
			// the parameter types that AddParameters uses.
			dtColumns.Add ("IdDelegato",SqlDbType.Int);
			dtColumns.Add ("CodiceAnagrafeDittaImprInf",SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype=dtColumns;
		}
		public AS_ImprontaInf_DitteDelegati_Collection GetCollection()
		{
			return AS_ImprontaInf_DitteDelegati.GetByDataReader(this.GetSqlCommand());
		}
			public AS_ImprontaInf_DitteDelegati_Collection GetCollectionPaged( Int32? numPagina , int dimPagina , string ordineGriglia )
		{
			return AS_ImprontaInf_DitteDelegati.GetByDataReader(this.GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ));
		}
	}

}
