/*
 * Configures the generic query for WF_Email: both SELECT texts wrap the table in a derived table
 * aliased with its name, and all three columns are typed NVarChar in ColumnCollectionSqldbtype.
 * GetCollection and GetCollectionPaged turn the base class's command into entities through
 * WF_Email.GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	public class WF_Email_Query : EntityQuery
	{
		public WF_Email_Query():base()
		{
			this.select = "SELECT * FROM (SELECT * FROM WF_Email) AS WF_Email";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Email) AS WF_Email";
			EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
			c.Add("wfe_CodiceEmail", SqlDbType.NVarChar);
			c.Add("Testo", SqlDbType.NVarChar);
			c.Add("Corpo", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }

        public WF_Email_Collection GetCollection()
        {
            return WF_Email.GetByDataReader(GetSqlCommand());
        }
        public WF_Email_Collection GetCollectionPaged(int? numPagina, int dimPagina, String ordineGriglia)
        {
            return WF_Email.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        } 
        
	}
}
