/*
 * Builds queries for T_Tmp_Multifile on top of EntityQuery. The constructor sets the base SELECT
 * text over a derived table aliased with the table's own name, plus a Top 1 variant, and records
 * the SqlDbType of each of the six columns. GetCollection and GetCollectionPaged pass the command
 * the base class builds to T_Tmp_Multifile.GetByDataReader for mapping.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB {
	/// <summary> 
	/// Query di T_Tmp_Multifile.
	/// </summary>
	public class T_Tmp_Multifile_Query: EntityQuery
	{
		public T_Tmp_Multifile_Query():base()
		{
			select="SELECT * " + 
"FROM (SELECT * FROM T_Tmp_Multifile) AS T_Tmp_Multifile" + 
"";
			selectTop1="SELECT * " + 
"FROM (SELECT Top 1 * FROM T_Tmp_Multifile) AS T_Tmp_Multifile" + 
"";
        
        EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
	    c.Add("Id_Key_Tmp", System.Data.SqlDbType.UniqueIdentifier);
	    c.Add("Utente", System.Data.SqlDbType.NVarChar);
	    c.Add("ValoreNumerico", System.Data.SqlDbType.Int);
	    c.Add("ValoreStringa", System.Data.SqlDbType.NVarChar);
	    c.Add("ValoreDecimale", System.Data.SqlDbType.Float);
	    c.Add("ValoreData", System.Data.SqlDbType.DateTime);
			ColumnCollectionSqldbtype = c;
  
		}
		
		public T_Tmp_Multifile_Collection GetCollection() 
		{ 
			
			return T_Tmp_Multifile.GetByDataReader(GetSqlCommand() ); 
		} 
		
		public T_Tmp_Multifile_Collection GetCollectionPaged(int? numPagina , int dimPagina , string ordineGriglia  )
		{
			return T_Tmp_Multifile.GetByDataReader(GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ) );
		}

	}
}
