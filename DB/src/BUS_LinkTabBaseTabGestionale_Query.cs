/*
 * Sets up a BUS_LinkTabBaseTabGestionale query object on top of EntityQuery. The constructor gives
 * the base SELECT texts and the SQL type of each of the seven columns. GetCollection and
 * GetCollectionPaged pass the command built by the base class to
 * BUS_LinkTabBaseTabGestionale.GetByDataReader, which returns mapped entities and the paging
 * total.
 */
using System.Data;

namespace DB
{
	public class BUS_LinkTabBaseTabGestionale_Query: EntityQuery 
	{
		
        public BUS_LinkTabBaseTabGestionale_Query() 
		{

            // Wrapping the table as a derived table aliased with its own name lets the base class
            // add conditions against that alias.
            select = "SELECT * FROM (SELECT * FROM BUS_LinkTabBaseTabGestionale) AS BUS_LinkTabBaseTabGestionale";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_LinkTabBaseTabGestionale) AS BUS_LinkTabBaseTabGestionale";

			EntityQuery_ColumnSqlDbType eQc = new EntityQuery_ColumnSqlDbType();
	eQc.Add("AziendaBusiness", SqlDbType.VarChar);
eQc.Add("CodTabBase", SqlDbType.Int);
eQc.Add("DescrTabBase", SqlDbType.VarChar);
eQc.Add("TabellaGestionale", SqlDbType.VarChar);
eQc.Add("FiltroWhere", SqlDbType.VarChar);
eQc.Add("CampoCodiceDittaGestionale", SqlDbType.VarChar);
eQc.Add("Attivo", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = eQc;
		}
		public BUS_LinkTabBaseTabGestionale_Collection GetCollection() 
		{
            return BUS_LinkTabBaseTabGestionale.GetByDataReader(GetSqlCommand());
		}

        /// <summary>
        /// When the paged command returns a totaleRigheQuery column, GetByDataReader stores its
        /// first-row value in the collection's TotaleRighePerPaginazione.
        /// </summary>
        public BUS_LinkTabBaseTabGestionale_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return BUS_LinkTabBaseTabGestionale.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
	}
}
