/*
 * Sets up the query builder for CampiTabella by supplying the base SELECT statements and a
 * SqlDbType for each of the fourteen columns in ColumnCollectionSqldbtype. Both plain and paged
 * results are mapped through CampiTabella.GetByDataReader, so they share the same row mapping and
 * null handling.
 */
using System.Xml.Serialization;
using System.Data;

namespace DB {
	public class CampiTabella_Query : EntityQuery {
		#region Costruttori

		public CampiTabella_Query() {
			// Both statements select from a derived table aliased CampiTabella, and selectTop1
			// limits the inner query to one row.
			select = "SELECT * FROM (SELECT * FROM CampiTabella) AS CampiTabella";
			
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM CampiTabella) AS CampiTabella"; 
			EntityQuery_ColumnSqlDbType cols = new EntityQuery_ColumnSqlDbType();
			cols.Add("CodTabella", SqlDbType.Int);
		cols.Add("CodCampo", SqlDbType.Int);
		cols.Add("Posizione", SqlDbType.Int);
		cols.Add("Nome", SqlDbType.VarChar);
		cols.Add("Tipo", SqlDbType.VarChar);
		cols.Add("Lunghezza", SqlDbType.SmallInt);
		cols.Add("ChiavePrimaria", SqlDbType.VarChar);
		cols.Add("ValDefault", SqlDbType.VarChar);
		cols.Add("Univoco", SqlDbType.VarChar);
		cols.Add("Obbligatorio", SqlDbType.VarChar);
		cols.Add("Visibile", SqlDbType.VarChar);
		cols.Add("Autoincrementante", SqlDbType.VarChar);
		cols.Add("Metadato", SqlDbType.VarChar);
		cols.Add("CampoOggettoBus", SqlDbType.VarChar);
		this.ColumnCollectionSqldbtype = cols;
		}

		#endregion

		#region Get Collection

		public CampiTabella_Collection GetCollection() {
			return CampiTabella.GetByDataReader(this.GetSqlCommand());
		}
		/// <summary>
		/// Passes numPagina, dimPagina and ordineGriglia to GetSqlCommandPaged. If the resulting
		/// rows include totaleRigheQuery, GetByDataReader stores it in TotaleRighePerPaginazione.
		/// </summary>
		public CampiTabella_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia) {
			return CampiTabella.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}

		#endregion
	}
}
