/*
 * Gives the DirittiGruppi table a typed list and a query class. The query constructor sets the
 * wrapped base SELECTs and registers the SQL type of six columns. Its two collection methods pass
 * the base class's plain or paged command to DirittiGruppi.GetByDataReader, which turns the rows
 * into entities.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{

    public class DirittiGruppi_Validation
    {
        public DirittiGruppi_Validation()
        {
        }
    }

    #region collection

    [Serializable]
    public class DirittiGruppi_Collection : System.Collections.Generic.List<DirittiGruppi>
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

    public class DirittiGruppi_Query : EntityQuery
    {
        public DirittiGruppi_Query()
        {
            select = "SELECT * FROM (SELECT * FROM DirittiGruppi) AS DirittiGruppi";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DirittiGruppi) AS DirittiGruppi";

            // aggiungo il tipo delle colonne per parametro
            EntityQuery_ColumnSqlDbType NuovoColumnSqldbtype = new EntityQuery_ColumnSqlDbType();

            NuovoColumnSqldbtype.Add("CodGruppo", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Tipo", SqlDbType.VarChar);
            // Codice is the only Int column in this table; the other five, including the CopiaFile
            // flag, are registered as VarChar.
            NuovoColumnSqldbtype.Add("Codice", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("Lettura", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Scrittura", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CopiaFile", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = NuovoColumnSqldbtype;
        }

        public DirittiGruppi_Collection GetCollection()
        {
            return DirittiGruppi.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// numPagina may be null, and dimPagina and ordineGriglia are passed on unchanged to
        /// GetSqlCommandPaged; the full-query total lands in the returned list's
        /// TotaleRighePerPaginazione.
        /// </summary>
        public DirittiGruppi_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return DirittiGruppi.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
