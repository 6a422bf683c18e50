using System;
using System.Data;
using Utility;

namespace DB
{	
	/// <summary>
	/// Encapsulates the 'FE_Consolle_Notifiche' table
	/// </summary>
	public class FE_Consolle_Notifiche_Query : EntityQuery
	{
		/// <summary>
		/// Class constructor
		/// </summary>
		public FE_Consolle_Notifiche_Query()
		{
			select = "SELECT * FROM (SELECT * FROM FE_Consolle_Notifiche) AS FE_Consolle_Notifiche";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Consolle_Notifiche) AS FE_Consolle_Notifiche";


            EntityQuery_ColumnSqlDbType columnsFE_Consolle_Notifiche = new EntityQuery_ColumnSqlDbType();

            columnsFE_Consolle_Notifiche.Add("Id_Notifica", SqlDbType.Int);
            columnsFE_Consolle_Notifiche.Add("ID_Record", SqlDbType.Int);
            columnsFE_Consolle_Notifiche.Add("CodiceCategoria", SqlDbType.Int);
            columnsFE_Consolle_Notifiche.Add("ChiaveRecordCategoria", SqlDbType.Int);
            columnsFE_Consolle_Notifiche.Add("Tipo", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("DataArrivoMail", SqlDbType.DateTime);
            columnsFE_Consolle_Notifiche.Add("FileXml", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("TipoPec", SqlDbType.SmallInt);
            columnsFE_Consolle_Notifiche.Add("Oggetto", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("TipoSDI", SqlDbType.SmallInt);
            columnsFE_Consolle_Notifiche.Add("Errori", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("Descrizione", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("U_IdNotifica", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("MessaggeId", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("Obsoleta", SqlDbType.NVarChar);
            columnsFE_Consolle_Notifiche.Add("SyncroPec", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = columnsFE_Consolle_Notifiche;
		}
		

		/// <summary>
		/// Method to return a typed collection based on the passed in query
		/// </summary>
		/// <returns>FE_Consolle_Notifiche_Collection</returns>
		public FE_Consolle_Notifiche_Collection GetCollection()
		{
			return FE_Consolle_Notifiche.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Method to return a typed collection based on the passed in query
		/// </summary>
		/// <param name="numPagina">Parametro Obbligatorio, passa null se non paginare</param>
		/// <param name="dimPagina">Parametro Obbligatorio</param>
		/// <returns>FE_Consolle_Notifiche_Collection</returns>
		public FE_Consolle_Notifiche_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
			return FE_Consolle_Notifiche.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
