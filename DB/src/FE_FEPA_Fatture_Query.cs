using System;
using System.Data.SqlClient;
using Utility;
using System.Data;
namespace DB {
    /// <summary>
    ///Rappresenta la query da eseguire sulla table FE_FEPA_Fatture.
    ///</summary>
    public class FE_FEPA_Fatture_Query: EntityQuery {
        #region Constructors
        /// <summary>
        /// Crea una instanza della classe <see cref="FE_FEPA_Fatture_Query">FE_FEPA_Fatture_Query</see> 
        /// </summary>
        public FE_FEPA_Fatture_Query() {
            //Assegnazione dello statement sql di base
            select = "SELECT * FROM (SELECT * FROM FE_FEPA_Fatture) AS FE_FEPA_Fatture";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_FEPA_Fatture) AS FE_FEPA_Fatture";

            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("ie_nome_fattura", SqlDbType.VarChar);
            c.Add("dittabf", SqlDbType.VarChar);
            c.Add("ie_id_sdi", SqlDbType.VarChar);
            c.Add("ie_codfisc", SqlDbType.VarChar);
            c.Add("ie_piva", SqlDbType.VarChar);
            c.Add("ie_ragSoc", SqlDbType.VarChar);
            c.Add("ie_nome", SqlDbType.VarChar);
            c.Add("ie_cognome", SqlDbType.VarChar);
            c.Add("ie_contoBus", SqlDbType.Int);
            c.Add("ie_tipoDoc", SqlDbType.VarChar);
            c.Add("ie_tipoDocBus", SqlDbType.VarChar);
            c.Add("ie_numDoc", SqlDbType.VarChar);
            c.Add("ie_numDocBus", SqlDbType.Int);
            c.Add("ie_serieBus", SqlDbType.VarChar);
            c.Add("ie_dataDoc", SqlDbType.DateTime);
            c.Add("ie_numPar", SqlDbType.VarChar);
            c.Add("ie_numParBus", SqlDbType.Int);
            c.Add("ie_serieParBus", SqlDbType.VarChar);
            c.Add("ie_dataPar", SqlDbType.DateTime);
            c.Add("ie_totale", SqlDbType.Decimal);
            c.Add("ie_dataScarico", SqlDbType.DateTime);
            c.Add("ie_stato", SqlDbType.VarChar);
            c.Add("ie_accettatoDaSdi", SqlDbType.VarChar);
            c.Add("ie_file_name", SqlDbType.VarChar);
            c.Add("ie_versTracciato", SqlDbType.VarChar);
            c.Add("ie_motivo_rif", SqlDbType.VarChar);
            c.Add("ie_note", SqlDbType.VarChar);
            c.Add("ie_notificaInviata", SqlDbType.VarChar);
            c.Add("ie_msgIdComm", SqlDbType.VarChar);
            c.Add("ie_uMsgIdPec", SqlDbType.VarChar);
            c.Add("ie_legataMano", SqlDbType.VarChar);
            c.Add("ie_noteManuali", SqlDbType.VarChar);
            c.Add("ie_lotto_numFatt", SqlDbType.VarChar);
            c.Add("ie_lotto_annoFatt", SqlDbType.SmallInt);
            c.Add("ie_lotto_posizFatt", SqlDbType.SmallInt);
            c.Add("ie_id_provider", SqlDbType.VarChar);
            c.Add("ie_id_doc_provider", SqlDbType.VarChar);
            c.Add("ie_anno_protocollo", SqlDbType.Int);
            c.Add("ie_progr_protocollo", SqlDbType.Int);
            c.Add("ie_nome_lotto_rif", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = c;
        }
        #endregion

        /// <summary>
        /// Esegue lo statement e restituisce una collection di <see cref="FE_FEPA_Fatture"></see>
        /// </summary>
        public  FE_FEPA_Fatture_Collection GetCollection(){
            return FE_FEPA_Fatture.GetByDataReader(this.GetSqlCommand());
        }
        
        /// <summary>
        /// Esegue lo statement e restituisce una collection paginata di <see cref="FE_FEPA_Fatture"></see>
        /// momenclatura, i valori possibili sono:Desc Oppure Asc
        /// Ad esempio:
        ///     ordineGriglia=Nome$Asc##Cognome%Desc 
        ///     Ordina la griglia prima sul campo "Nome" in modo crescente e poi sul campo "Cognome" in modo decrescente
        /// </summary>
        
        //La collection deve comparire anche se vuota
        public  FE_FEPA_Fatture_Collection GetCollectionPaged(int? numPagina,int dimPagina, string ordineGriglia){
            return FE_FEPA_Fatture.GetByDataReader(this.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }
    }
}
