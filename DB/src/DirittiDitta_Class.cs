/*
 * Gives the DirittiDitta table a typed list and a query class. The query constructor sets the
 * wrapped base SELECTs and the SQL type of five columns: Codice as Int and the other four as
 * VarChar. The two collection methods pass the base class's plain or paged command to
 * DirittiDitta.GetByDataReader, which builds the entities.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{

    public class DirittiDitta_Validation
    {
        public DirittiDitta_Validation()
        {
        }
    }

    #region collection

    [Serializable]
    public class DirittiDitta_Collection : System.Collections.Generic.List<DirittiDitta>
    {
        /// <summary>
        /// Row total for paged reads, kept separate from Count, which counts only the rows actually
        /// loaded into this list.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    #endregion

    
    #region query

    public class DirittiDitta_Query : EntityQuery
    {
        public DirittiDitta_Query()
        {
            select = "SELECT * FROM (SELECT * FROM DirittiDitta) AS DirittiDitta";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DirittiDitta) AS DirittiDitta";

            // aggiungo il tipo delle colonne per parametro
            EntityQuery_ColumnSqlDbType NuovoColumnSqldbtype = new EntityQuery_ColumnSqlDbType();

            NuovoColumnSqldbtype.Add("Ditta", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Tipo", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Codice", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("Lettura", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Scrittura", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = NuovoColumnSqldbtype;
        }

        public DirittiDitta_Collection GetCollection()
        {
            return DirittiDitta.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// numPagina may be null; dimPagina and ordineGriglia are passed on unchanged to
        /// GetSqlCommandPaged.
        /// </summary>
        public DirittiDitta_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return DirittiDitta.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
