using System.Data;
using System.Data.SqlClient;

namespace DB
{    
    #region ElencoParametri_Query
    ///<summary>
    ///Classe di utilità per estrarre una collezione di elementi di tipo ElencoParametri
    ///</summary>
    public class ElencoParametri_Query : EntityQuery
    {
        #region Costruttore
        public ElencoParametri_Query()
        {            
            select = "SELECT * FROM (SELECT * FROM ElencoParametri) AS ElencoParametri";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM ElencoParametri) AS ElencoParametri";        

            EntityQuery_ColumnSqlDbType ecsbt = new EntityQuery_ColumnSqlDbType();
			ecsbt.Add("IdParametro", System.Data.SqlDbType.Int);
			ecsbt.Add("DescrizioneParametro", System.Data.SqlDbType.NVarChar);
            ColumnCollectionSqldbtype = ecsbt;
        }
        #endregion

        #region Metodi 
        ///<summary>
        ///Ritorna una collezione di elementi di tipo ElencoParametri
        ///</summary>
        public ElencoParametri_Collection GetCollection()
        {           
            return ElencoParametri.GetByDataReader(GetSqlCommand());
        }

        ///<summary>
        ///Ritorna una collezione paginata di elementi di tipo ElencoParametri 
        ///</summary>
        ///<param name="numPagina">numero della pagina corrente</param>
		///<param name="dimPagina">dimensione della pagina</param>
		///<param name="ordineGriglia">colonne di ordinamento</param>
        public ElencoParametri_Collection GetCollectionPaged(int? numPagina ,int dimPagina,string ordineGriglia)
        {           
            return ElencoParametri.GetByDataReader(GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }
        #endregion
        
    }
    #endregion
}
