/*
 * Sets up a query over the BackUpStorico table on top of the shared EntityQuery base. The
 * constructor supplies the full select text, a top-one variant and a map from column name to
 * SqlDbType. The two Get methods take the command the base class assembles from these and pass it
 * to BackUpStorico.GetByDataReader, which turns the rows into a BackUpStorico_Collection. A caller
 * creates the query, adds any conditions through base members, then calls GetCollection or
 * GetCollectionPaged.
 */
using System;
using System.Data;

namespace DB
{
    public class BackUpStorico_Query: EntityQuery
    {
        /// <summary>
        /// Both select strings wrap the table in a derived table aliased with the table's own name,
        /// so clauses written after the alias can still name columns as BackUpStorico.Column.
        /// </summary>
        public BackUpStorico_Query()
        {
            select = "SELECT * FROM (SELECT * FROM BackUpStorico) AS BackUpStorico" ;
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BackUpStorico) AS BackUpStorico" ;
            // Each entry pairs a column name with its SQL Server type: IdBAckUp is Int,
            // DataEsecuzione, DataInizio and DataFine are DateTime, and every other column is
            // NVarChar.
            EntityQuery_ColumnSqlDbType lColumnSqlDbType = new EntityQuery_ColumnSqlDbType() ;
            lColumnSqlDbType.Add( "IdBAckUp", SqlDbType.Int);
            lColumnSqlDbType.Add( "CodiceBackUp", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "DataEsecuzione", SqlDbType.DateTime);
            lColumnSqlDbType.Add( "Server", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "Login", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "Password", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "Db", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "TipoAutenticazione", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "CartellaBackupIndicizzati", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "DataInizio", SqlDbType.DateTime);
            lColumnSqlDbType.Add( "DataFine", SqlDbType.DateTime);
            lColumnSqlDbType.Add( "CategorieFiltroDataCreazione", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "CategorieFiltroDataModifica", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "CategoriaCancellaRecord", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "ElencoCodiciCategorie", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "FascicoliStoricizzaManuali", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "FascicoliStoricizzaAutomatici", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "FascicoliFiltroDataApertura", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "FascicoliFiltroDataChiusura", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "FascicoloCancellaNonVuoto", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "FascicoliStoricizza", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "LottiStoricizza", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "LottiCancellaDaDb", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "TabelleDiBaseStoricizza", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "LogElaborazione", SqlDbType.NVarChar);
            lColumnSqlDbType.Add( "DBCorrente", SqlDbType.NVarChar);
            // The map is handed to the base through ColumnCollectionSqldbtype only after every
            // column has been added to it.
            ColumnCollectionSqldbtype = lColumnSqlDbType ;
        }
        /// <summary>
        /// Runs the unpaged command built by the base and maps every returned row into a
        /// BackUpStorico object.
        /// </summary>
        public BackUpStorico_Collection GetCollection()
        {
            return BackUpStorico.GetByDataReader(GetSqlCommand());
        }
        /// <summary>
        /// Se il campo numPagina è vuoto viene restituita sempre la prima pagina
        /// </summary>
        /// <param name="numPagina">Num Pagina</param>
        /// <param name="dimPagina">Dimensione della pagina</param>
        /// <param name="ordineGriglia">Ordine.   Se valorizzato ha la priorità rispetto ad un ordine già inserito con ORDER BY.  Può essere nullo o vuoto</param>
        public BackUpStorico_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // Same mapping as GetCollection, but the command comes from the base's paged builder,
            // with page number, page size and optional ordering passed straight through.
            return BackUpStorico.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
