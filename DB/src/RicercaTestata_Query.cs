/*
 * Builds queries for RicercaTestata on top of EntityQuery. The constructor sets the base SELECT
 * text, which reads from a derived table aliased with the table's own name, plus a Top 1 variant,
 * and records the SqlDbType of each of the six columns. GetCollection and GetCollectionPaged take
 * the command the base class builds and pass it to RicercaTestata.GetByDataReader for mapping.
 */
using System.Data.SqlClient;
using System.Data;

namespace DB {
	/// <summary> 
	/// Query di RicercaTestata.
	/// </summary>
	public class RicercaTestata_Query: EntityQuery
	{
		public RicercaTestata_Query():base()
		{
			select="SELECT * " + 
"FROM (SELECT * FROM RicercaTestata) AS RicercaTestata" + 
"";
			selectTop1="SELECT * " + 
"FROM (SELECT Top 1 * FROM RicercaTestata) AS RicercaTestata" + 
"";
        
        EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
	    c.Add("IdTestataRicerca", System.Data.SqlDbType.Int);
	    c.Add("Descrizione", System.Data.SqlDbType.NVarChar);
	    c.Add("TipoQuery", System.Data.SqlDbType.NVarChar);
	    c.Add("CodificaQuery", System.Data.SqlDbType.NVarChar);
	    c.Add("VisualizzaRevisioni", System.Data.SqlDbType.NVarChar);
	    c.Add("VisualizzaScaduti", System.Data.SqlDbType.NVarChar);
			ColumnCollectionSqldbtype = c;
  
		}
		
		/// <summary>
		/// Each call builds a fresh command from the base class's current state, and the rows come
		/// back as mapped objects.
		/// </summary>
		public RicercaTestata_Collection GetCollection() 
		{ 
			
			return RicercaTestata.GetByDataReader(GetSqlCommand() ); 
		} 
		
		/// <summary>
		/// The paged command goes through the same GetByDataReader, which picks up totaleRigheQuery
		/// from the first row when the result has that column.
		/// </summary>
		public RicercaTestata_Collection GetCollectionPaged(int? numPagina , int dimPagina , string ordineGriglia  )
		{
			return RicercaTestata.GetByDataReader(GetSqlCommandPaged(numPagina , dimPagina , ordineGriglia ) );
		}

	}
}
