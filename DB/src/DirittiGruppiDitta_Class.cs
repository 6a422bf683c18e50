/*
 * Gives the DirittiGruppiDitta table a typed list and a query class. The query constructor sets
 * the wrapped base SELECTs and registers the SQL type of five columns. Its two collection methods
 * send the base class's plain or paged command to DirittiGruppiDitta.GetByDataReader, which builds
 * the entities and fills the list's paging total.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{

    public class DirittiGruppiDitta_Validation
    {
        public DirittiGruppiDitta_Validation()
        {
        }
    }

    #region collection

    [Serializable]
    public class DirittiGruppiDitta_Collection : System.Collections.Generic.List<DirittiGruppiDitta>
    {
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    #endregion

    
    #region query

    public class DirittiGruppiDitta_Query : EntityQuery
    {
        public DirittiGruppiDitta_Query()
        {
            select = "SELECT * FROM (SELECT * FROM DirittiGruppiDitta) AS DirittiGruppiDitta";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DirittiGruppiDitta) AS DirittiGruppiDitta";

            // aggiungo il tipo delle colonne per parametro
            EntityQuery_ColumnSqlDbType NuovoColumnSqldbtype = new EntityQuery_ColumnSqlDbType();

            // Every column of this table is registered as VarChar, including the Lettura,
            // Scrittura and ConservazioneSost flags, so no Int type is declared here.
            NuovoColumnSqldbtype.Add("CodiceDitta", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CodGruppo", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Lettura", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Scrittura", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("ConservazioneSost", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = NuovoColumnSqldbtype;
        }

        public DirittiGruppiDitta_Collection GetCollection()
        {
            return DirittiGruppiDitta.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// numPagina may be null, and dimPagina and ordineGriglia are passed on unchanged; the row
        /// total for the full query ends up in the returned list's TotaleRighePerPaginazione.
        /// </summary>
        public DirittiGruppiDitta_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return DirittiGruppiDitta.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
