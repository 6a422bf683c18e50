/*
 * Configures the generic query for WF_Attivita_Gruppi. Both SELECT texts wrap the table in a
 * derived table aliased with its own name, and each column is registered with its SqlDbType in
 * ColumnCollectionSqldbtype. GetCollection and GetCollectionPaged turn the base class's command
 * into entities through WF_Attivita_Gruppi.GetByDataReader, which also reads the paging total.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	public class WF_Attivita_Gruppi_Query : EntityQuery
	{
		public WF_Attivita_Gruppi_Query():base()
		{
			this.select = "SELECT * FROM (SELECT * FROM WF_Attivita_Gruppi) AS WF_Attivita_Gruppi";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Attivita_Gruppi) AS WF_Attivita_Gruppi";
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			c.Add("wmc_codice", SqlDbType.Int);
			c.Add("CodGruppo", SqlDbType.NVarChar);
			c.Add("Permesso", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public WF_Attivita_Gruppi_Collection GetCollection()
        {
            return WF_Attivita_Gruppi.GetByDataReader(GetSqlCommand());
        }
        public WF_Attivita_Gruppi_Collection GetCollectionPaged(int? numPagina, int dimPagina, String ordineGriglia)
        {
            return WF_Attivita_Gruppi.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        } 
        
	}
}
