/*
 * Sets up the EntityQuery base class for the AS_ImprontaInf_Delegati table and turns its commands
 * into typed collections. The constructor fills in the select texts and the column types first.
 * GetCollection and GetCollectionPaged then take the SqlCommand that the base class builds and
 * pass it to AS_ImprontaInf_Delegati.GetByDataReader, which fills the collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;




namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_Delegati
	/// </summary>

	public class AS_ImprontaInf_Delegati_Query : EntityQuery
	{
		public AS_ImprontaInf_Delegati_Query() : base()
		{
			// The table is wrapped in a derived table aliased with its own name, so outer clauses
			// can refer to its columns through that alias. selectTop1 does the same around a TOP 1
			// subquery.
			select = "SELECT * FROM (SELECT * FROM AS_ImprontaInf_Delegati) AS AS_ImprontaInf_Delegati";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_ImprontaInf_Delegati) AS AS_ImprontaInf_Delegati";
			// All sixteen columns are registered with their SqlDbType. Id is the only Int and
			// DataNascita the only DateTime; every other column is VarChar.
			EntityQuery_ColumnSqlDbType dtColumns = new EntityQuery_ColumnSqlDbType();
			dtColumns.Add ("Id",SqlDbType.Int);
			dtColumns.Add ("DescrSintetica",SqlDbType.VarChar);
			dtColumns.Add ("CodFiscale",SqlDbType.VarChar);
			dtColumns.Add ("TipoSoggetto",SqlDbType.VarChar);
			dtColumns.Add ("Cognome",SqlDbType.VarChar);
			dtColumns.Add ("Nome",SqlDbType.VarChar);
			dtColumns.Add ("Sesso",SqlDbType.VarChar);
			dtColumns.Add ("ComuneStatoNascita",SqlDbType.VarChar);
			dtColumns.Add ("Provincia",SqlDbType.VarChar);
			dtColumns.Add ("DataNascita",SqlDbType.DateTime);
			dtColumns.Add ("Denominazione",SqlDbType.VarChar);
			dtColumns.Add ("DomFisc_ComuneStato",SqlDbType.VarChar);
			dtColumns.Add ("DomFisc_Provincia",SqlDbType.VarChar);
			dtColumns.Add ("DomFisc_FrazVia",SqlDbType.VarChar);
			dtColumns.Add ("DomFisc_NumCivico",SqlDbType.VarChar);
			dtColumns.Add ("DomFisc_Cap",SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype=dtColumns;
		}
		public AS_ImprontaInf_Delegati_Collection GetCollection()
		{
			return AS_ImprontaInf_Delegati.GetByDataReader(this.GetSqlCommand());
		}
			/// <summary>
			/// numPagina is nullable. It is passed, together with the page size and the grid order,
			/// to GetSqlCommandPaged without any change here.
			/// </summary>
			public AS_ImprontaInf_Delegati_Collection GetCollectionPaged( Int32? numPagina , int dimPagina , string ordineGriglia )
		{
			return AS_ImprontaInf_Delegati.GetByDataReader(this.GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ));
		}
	}
}
