using System.Data.SqlClient;
using Utility;
using System.Data;
namespace DB {
    /// <summary>
    ///Rappresenta la query da eseguire sulla table FE_FEPA_Lotti.
    ///</summary>
    public class FE_FEPA_Lotti_Query: EntityQuery {
        #region Constructors
        /// <summary>
        /// Crea una instanza della classe <see cref="FE_FEPA_Lotti_Query">FE_FEPA_Lotti_Query</see> 
        /// </summary>
        public FE_FEPA_Lotti_Query() {
            //Assegnazione dello statement sql di base
            select = "SELECT * FROM (SELECT * FROM FE_FEPA_Lotti) AS FE_FEPA_Lotti";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_FEPA_Lotti) AS FE_FEPA_Lotti";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("lo_nome_fattura", SqlDbType.VarChar);
            c.Add("lo_idSdi", SqlDbType.VarChar);
            c.Add("lo_versTracciato", SqlDbType.VarChar);
            c.Add("lo_file_name", SqlDbType.VarChar);
            c.Add("lo_accettatoDaSdi", SqlDbType.VarChar);
            c.Add("lo_id_provider", SqlDbType.VarChar);
            c.Add("lo_id_doc_provider", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = c;
        }
        #endregion

        /// <summary>
        /// Esegue lo statement e restituisce una collection di <see cref="FE_FEPA_Lotti"></see>
        /// </summary>
        public  FE_FEPA_Lotti_Collection GetCollection(){
            return FE_FEPA_Lotti.GetByDataReader(this.GetSqlCommand());
        }
        
        /// <summary>
        /// Esegue lo statement e restituisce una collection paginata di <see cref="FE_FEPA_Lotti"></see>
        /// momenclatura, i valori possibili sono:Desc Oppure Asc
        /// Ad esempio:
        ///     ordineGriglia=Nome$Asc##Cognome%Desc 
        ///     Ordina la griglia prima sul campo "Nome" in modo crescente e poi sul campo "Cognome" in modo decrescente
        /// </summary>
        
        //La collection deve comparire anche se vuota
        public  FE_FEPA_Lotti_Collection GetCollectionPaged(int? numPagina,int dimPagina, string ordineGriglia){
            return FE_FEPA_Lotti.GetByDataReader(this.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }
    }
}
