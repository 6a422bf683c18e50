/*
 * Pairs a list type for FileNonVisibiliVisualizzatore rows with a query type that reads them. The
 * query's constructor fixes the base SELECT and the SQL types of the three columns. Both fetch
 * methods pass the command built by the EntityQuery base to
 * FileNonVisibiliVisualizzatore.GetByDataReader, which returns the collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{

    [Serializable()]
    public class FileNonVisibiliVisualizzatore_Collection : System.Collections.Generic.List<FileNonVisibiliVisualizzatore>
    {

        /// <summary>
        /// Row total used for paging; it stays 0 unless whatever builds the list sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    public class FileNonVisibiliVisualizzatore_Query : EntityQuery
    {

        public FileNonVisibiliVisualizzatore_Query()
            : base()
        {
            this.select = "SELECT * FROM (SELECT * FROM FileNonVisibiliVisualizzatore) AS FileNonVisibiliVisualizzatore";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FileNonVisibiliVisualizzatore) AS FileNonVisibiliVisualizzatore";
            this.ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
            this.ColumnCollectionSqldbtype.Add("ID_FileNonVisibiliVisualizzatore", SqlDbType.Int);
            this.ColumnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype.Add("Estensione", SqlDbType.NVarChar);
        }
        public FileNonVisibiliVisualizzatore_Collection GetCollection()
        {
            return FileNonVisibiliVisualizzatore.GetByDataReader(this.GetSqlCommand());
        }
        /// <summary>
        /// A null numPagina and the grid ordering string are passed unchanged to
        /// GetSqlCommandPaged.
        /// </summary>
        public FileNonVisibiliVisualizzatore_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FileNonVisibiliVisualizzatore.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

    }
}
