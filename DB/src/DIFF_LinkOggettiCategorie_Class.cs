/*
 * Describes the DIFF_LinkOggettiCategorie table for the shared EntityQuery machinery. A list type
 * holds its rows and carries a total row count for paged reads. A query class sets the base SELECT
 * texts and the SQL type of each filterable column, then passes the command it builds to
 * DIFF_LinkOggettiCategorie.GetByDataReader, which turns the rows into entities.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    #region collection

    [Serializable]
    public class DIFF_LinkOggettiCategorie_Collection : System.Collections.Generic.List<DIFF_LinkOggettiCategorie>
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

    public class DIFF_LinkOggettiCategorie_Query : EntityQuery
    {
        public DIFF_LinkOggettiCategorie_Query()
        {
            // Both texts wrap the table in a derived table aliased with the table's own name;
            // selectTop1 differs only in taking TOP 1 inside that wrapper.
            select = "SELECT * FROM (SELECT * FROM DIFF_LinkOggettiCategorie) AS DIFF_LinkOggettiCategorie";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DIFF_LinkOggettiCategorie) AS DIFF_LinkOggettiCategorie";

            // aggiungo il tipo delle colonne per parametro
            EntityQuery_ColumnSqlDbType NuovoColumnSqldbtype = new EntityQuery_ColumnSqlDbType();

            NuovoColumnSqldbtype.Add("AziendaBusiness", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CodOggetto", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("TipologiaOggetto", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CodCategoria", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("Serie", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Registro", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = NuovoColumnSqldbtype;
        }

        public DIFF_LinkOggettiCategorie_Collection GetCollection()
        {
            return DIFF_LinkOggettiCategorie.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// numPagina may be null while dimPagina may not; both, together with ordineGriglia, are
        /// passed unchanged to the base class's GetSqlCommandPaged.
        /// </summary>
        public DIFF_LinkOggettiCategorie_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return DIFF_LinkOggettiCategorie.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
