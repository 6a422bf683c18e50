/*
 * Reads rows of the BUS_Oggetti table into typed collections. BUS_Oggetti_Query fills the select
 * texts and column type map it inherits from EntityQuery. Its two read methods take a command from
 * the base class, plain or paged, and pass it to BUS_Oggetti.GetByDataReader, which builds the
 * BUS_Oggetti_Collection returned to the caller. The collection adds a total-row count alongside
 * the rows it holds, so a paged read can report the full size.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    [Serializable]
    public class BUS_Oggetti_Collection : List<BUS_Oggetti>
    {
        /// <summary>
        /// Plain stored value: it is never derived from the list's Count, so it stays zero unless
        /// the code filling the collection sets it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public BUS_Oggetti_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    public class BUS_Oggetti_Query : EntityQuery
    {
        public BUS_Oggetti_Query()
        {
            // The table is wrapped in a derived table under its own name, so outer text can still
            // refer to BUS_Oggetti and its columns.
            select = "SELECT * FROM (SELECT * FROM BUS_Oggetti) AS BUS_Oggetti";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_Oggetti) AS BUS_Oggetti";
            // Maps each of the 25 column names to the SQL type used for it; every entry here is
            // NVarChar, including flag-like columns such as Visibile and Fl_Diff.
            EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
                ColumnCollectionSqldbtype.Add("Codice", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("Descrizione", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("Visibile", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("TabellaGestionale", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("Fl_Diff", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteSerie", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteTipoDoc", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteArchAuto", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteFascAuto", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("CampiSalvataggioDoc", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteArchConBarcode", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteRegistro", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("CampoRicerca", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("CampoTipoDoc", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("CampoSerie", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("AmmetteWhere", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("FunzioneNomeFascicolo", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("CampoRegistro", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("DescNomeCampoTabPrincipale", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("DescTabDecodifica", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("DescKeyTabDecodifica", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("DescNomeCampoTabDecodifica", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("DescNomeCampoRestituito", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("SelectCampiAggiuntivi", SqlDbType.NVarChar);
                ColumnCollectionSqldbtype.Add("WhereFiltro", SqlDbType.NVarChar);
            // Stores the local map in the inherited field.
            this.ColumnCollectionSqldbtype = ColumnCollectionSqldbtype;
        }

        public BUS_Oggetti_Collection GetCollection()
        {
            // Loads every row the base command selects, without paging.
            return BUS_Oggetti.GetByDataReader(GetSqlCommand());
        }

        public BUS_Oggetti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Passes numPagina, dimPagina and ordineGriglia unchanged to the base class, which
            // shapes the paged command.
            return BUS_Oggetti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

    }
}
