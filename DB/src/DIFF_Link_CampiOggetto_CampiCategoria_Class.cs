/*
 * Supports the DIFF_Link_CampiOggetto_CampiCategoria table through the shared EntityQuery
 * mechanism. The query class sets the wrapped SELECT texts and the SQL type of each of its eight
 * filterable columns, and the list type carries the rows plus a total for paged reads. The query
 * class also has a static reader method that opens a connection, maps rows through
 * DIFF_Link_CampiOggetto_CampiCategoria.GetByReaderRow and closes everything. GetCollection and
 * GetCollectionPaged send their commands to DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{

    public class DIFF_Link_CampiOggetto_CampiCategoria_Validation
    {
        public DIFF_Link_CampiOggetto_CampiCategoria_Validation()
        {
        }
    }

    #region collection

    [Serializable]
    public class DIFF_Link_CampiOggetto_CampiCategoria_Collection : System.Collections.Generic.List<DIFF_Link_CampiOggetto_CampiCategoria>
    {
        /// <summary>
        /// Filled from the first row's totaleRigheQuery column when that column is present;
        /// otherwise it keeps its default of 0.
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

    public class DIFF_Link_CampiOggetto_CampiCategoria_Query : EntityQuery
    {
        public DIFF_Link_CampiOggetto_CampiCategoria_Query()
        {
            select = "SELECT * FROM (SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria) AS DIFF_Link_CampiOggetto_CampiCategoria";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DIFF_Link_CampiOggetto_CampiCategoria) AS DIFF_Link_CampiOggetto_CampiCategoria";

            // aggiungo il tipo delle colonne per parametro
            EntityQuery_ColumnSqlDbType NuovoColumnSqldbtype = new EntityQuery_ColumnSqlDbType();

            NuovoColumnSqldbtype.Add("AziendaBusiness", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CodOggetto", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("TipologiaOggetto", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CodCategoria", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("NomeCampoBus", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("CodiceCampoBed", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("Serie", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Registro", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = NuovoColumnSqldbtype;
        }

        /// <summary>
        /// Attaches a new connection built from TnetSql.ConnectionString to the given command,
        /// opens it and reads every row into the collection. Reader and connection are closed in
        /// finally, both on success and on error, and an empty result gives an empty collection
        /// with a total of 0.
        /// </summary>
        public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByDataReader(SqlCommand cmd)
        {
            DIFF_Link_CampiOggetto_CampiCategoria_Collection collection = new DIFF_Link_CampiOggetto_CampiCategoria_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader result = null;
            cmd.Connection = cn;
            cn.Open();
            // Limits the paging-total lookup to the first row read.
            bool chiamataUnica = true;
            try
            {
                result = cmd.ExecuteReader();
                while (result.Read())
                {
                    // alla prima iterazione vado a prendere
                    // il valore della colonna totaleRigheQuery ma solo se esiste,
                    // questa colonna esiste quando sto usando la paginazione (che è
                    // trasparente all'utente e l'ho implementata io)
                    if (chiamataUnica)
                    {
                        chiamataUnica = false;
                        // A missing totaleRigheQuery column, or a value that is not an Int32,
                        // throws here and is swallowed, so unpaged reads keep the total at 0.
                        try
                        {
                            collection.TotaleRighePerPaginazione = (Int32)result["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    collection.Add(DIFF_Link_CampiOggetto_CampiCategoria.GetByReaderRow(result));
                }
                return collection;
            }
            catch (SqlException e)
            {
                throw (new Exception(e.Message, e));
            }
            catch (Exception e)
            {
                throw (new Exception(e.Message, e));
            }
            finally
            {
                // result is still null if ExecuteReader threw, so only a reader that was actually
                // opened gets closed.
                if (result != null && !(result.IsClosed))
                    result.Close();
                cn.Close();
                cn.Dispose();
            }
        }

        public DIFF_Link_CampiOggetto_CampiCategoria_Collection GetCollection()
        {
            return DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader(GetSqlCommand());
        }

        public DIFF_Link_CampiOggetto_CampiCategoria_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return DIFF_Link_CampiOggetto_CampiCategoria.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
