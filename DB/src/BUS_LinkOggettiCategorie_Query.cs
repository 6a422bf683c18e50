/*
 * Sets up a BUS_LinkOggettiCategorie query object on top of EntityQuery. The constructor supplies
 * the base SELECT texts and a map from column names to SQL types. The two Get methods take the
 * command the base class builds, either plain or paged, and turn it into a typed collection
 * through BUS_LinkOggettiCategorie.GetByDataReader.
 */
using System.Data;

namespace DB
{
	public class BUS_LinkOggettiCategorie_Query: EntityQuery 
	{
		
        public BUS_LinkOggettiCategorie_Query() 
		{

            // The table is wrapped in a derived table aliased with its own name, so anything the
            // base class appends refers to the same name as the plain table.
            select = "SELECT * FROM (SELECT * FROM BUS_LinkOggettiCategorie) AS BUS_LinkOggettiCategorie";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_LinkOggettiCategorie) AS BUS_LinkOggettiCategorie";

			// Each column name is paired with its SQL type. The map is then handed to the base
			// class through ColumnCollectionSqldbtype.
			EntityQuery_ColumnSqlDbType eQc = new EntityQuery_ColumnSqlDbType();
	eQc.Add("AziendaBusiness", SqlDbType.VarChar);
eQc.Add("CodOggetto", SqlDbType.VarChar);
eQc.Add("ProgressivoTipo", SqlDbType.Int);
eQc.Add("CodCategoria", SqlDbType.Int);
eQc.Add("TipologiaOggetto", SqlDbType.VarChar);
eQc.Add("ArchiviazioneAutomatica", SqlDbType.VarChar);
eQc.Add("Serie", SqlDbType.VarChar);
eQc.Add("FascicoloAutomatico", SqlDbType.VarChar);
eQc.Add("TabellaGestionale", SqlDbType.VarChar);
eQc.Add("ArchiviazioneConBarcode", SqlDbType.VarChar);
eQc.Add("Registro", SqlDbType.VarChar);
// FiltroWhere is the only column registered as NVarChar; the other text columns are VarChar.
eQc.Add("FiltroWhere", SqlDbType.NVarChar);
eQc.Add("wmt_Codice", SqlDbType.Int);
eQc.Add("FascicoliAutomaticiContabilizzazione", SqlDbType.VarChar);
eQc.Add("ArchiviazioneAutomaticaMassiva", SqlDbType.VarChar);
			this.ColumnCollectionSqldbtype = eQc;
		}
		public BUS_LinkOggettiCategorie_Collection GetCollection() 
		{
            return BUS_LinkOggettiCategorie.GetByDataReader(GetSqlCommand());
		}

        /// <summary>
        /// numPagina is nullable and dimPagina is not; both, along with the ordering string, go
        /// straight to the base class's GetSqlCommandPaged.
        /// </summary>
        public BUS_LinkOggettiCategorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return BUS_LinkOggettiCategorie.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
	}
}
