/*
 * Configures the inherited EntityQuery for WF_Mod_Testa_Categorie by giving it the base SELECT
 * text and each column's SqlDbType. Its results are built by passing the generated command to
 * WF_Mod_Testa_Categorie.GetByDataReader.
 */
using System.Web;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	public class WF_Mod_Testa_Categorie_Query : EntityQuery
	{
		public WF_Mod_Testa_Categorie_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM WF_Mod_Testa_Categorie) AS WF_Mod_Testa_Categorie";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Mod_Testa_Categorie) AS WF_Mod_Testa_Categorie";

			EntityQuery_ColumnSqlDbType df = new EntityQuery_ColumnSqlDbType();
			
			df.Add("wmp_CodiceWmt", SqlDbType.Int);
			df.Add("wmp_CodiceTp", SqlDbType.Int);
			df.Add("wmp_flgObblig", SqlDbType.VarChar);
			
			this.ColumnCollectionSqldbtype = df;
		}

		public WF_Mod_Testa_Categorie_Collection GetCollection()
		{
			return WF_Mod_Testa_Categorie.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// TotaleRighePerPaginazione is filled only if the paged command returns a totaleRigheQuery
		/// column.
		/// </summary>
		public WF_Mod_Testa_Categorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return WF_Mod_Testa_Categorie.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
        }}
