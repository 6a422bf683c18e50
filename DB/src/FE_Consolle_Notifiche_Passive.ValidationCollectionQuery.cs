/*
 * Defines the list type and the query object for the FE_Consolle_Notifiche_Passive table. The
 * query class fixes its SELECT text and a column-to-SqlDbType map when it is constructed. Its two
 * fetch methods take the command built by the EntityQuery base, plain or paged, and pass it to
 * FE_Consolle_Notifiche_Passive.GetByDataReader, which fills the collection. The collection is a
 * plain List that also carries a total row count for paging. The validation class holds no state
 * or logic.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class FE_Consolle_Notifiche_Passive_Validation
    {
        public FE_Consolle_Notifiche_Passive_Validation()
        {
        }
    }

    [Serializable]
    public class FE_Consolle_Notifiche_Passive_Collection : System.Collections.Generic.List<FE_Consolle_Notifiche_Passive>
    {
        /// <summary>
        /// Total row count for paging, kept beside the list items; it stays 0 unless whoever fills
        /// the list sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public FE_Consolle_Notifiche_Passive_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }

    public class FE_Consolle_Notifiche_Passive_Query : EntityQuery
    {
        public FE_Consolle_Notifiche_Passive_Query()
        {
            // Both select texts wrap the table in a subquery aliased with the table's own name,
            // and the second limits that subquery to TOP 1.
            this.select = "SELECT * FROM (SELECT * FROM FE_Consolle_Notifiche_Passive) AS FE_Consolle_Notifiche_Passive";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Consolle_Notifiche_Passive) AS FE_Consolle_Notifiche_Passive";
            // Maps each column name to the SqlDbType it is bound with; the filled map is handed to
            // the base class.
            EntityQuery_ColumnSqlDbType entityQuery_ColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
            entityQuery_ColumnSqlDbType.Add("Id_Notifica", SqlDbType.Int);
            entityQuery_ColumnSqlDbType.Add("CodiceDitta", SqlDbType.VarChar);
            entityQuery_ColumnSqlDbType.Add("NomeFattura", SqlDbType.VarChar);
            entityQuery_ColumnSqlDbType.Add("Id_Sdi", SqlDbType.VarChar);
            entityQuery_ColumnSqlDbType.Add("CodiceCategoria", SqlDbType.Int);
            entityQuery_ColumnSqlDbType.Add("ChiaveRecordCategoria", SqlDbType.Int);
            entityQuery_ColumnSqlDbType.Add("Tipo", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("DataArrivoMail", SqlDbType.DateTime);
            entityQuery_ColumnSqlDbType.Add("FileXml", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("TipoPec", SqlDbType.SmallInt);
            entityQuery_ColumnSqlDbType.Add("Oggetto", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("TipoSDI", SqlDbType.SmallInt);
            entityQuery_ColumnSqlDbType.Add("Errori", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("Descrizione", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("U_IdNotifica", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("MessaggeId", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("Obsoleta", SqlDbType.NVarChar);
            entityQuery_ColumnSqlDbType.Add("SyncroPec", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = entityQuery_ColumnSqlDbType;
        }

        public FE_Consolle_Notifiche_Passive_Collection GetCollection()
        {
            return FE_Consolle_Notifiche_Passive.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// numPagina is nullable and is passed through untouched, together with the page size and
        /// grid ordering, to the base class's paged command.
        /// </summary>
        public FE_Consolle_Notifiche_Passive_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_Consolle_Notifiche_Passive.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
