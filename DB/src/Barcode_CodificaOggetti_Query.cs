using System.Data;

namespace DB
{
    public class Barcode_CodificaOggetti_Query: EntityQuery
    {
        public Barcode_CodificaOggetti_Query()
        {
            select = "SELECT * FROM (SELECT * FROM Barcode_CodificaOggetti) AS Barcode_CodificaOggetti" ;
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Barcode_CodificaOggetti) AS Barcode_CodificaOggetti" ;
            EntityQuery_ColumnSqlDbType lColumnSqlDbType = new EntityQuery_ColumnSqlDbType() ;
            lColumnSqlDbType.Add( "CodiceOggetto", SqlDbType.VarChar);
            lColumnSqlDbType.Add( "CodicePerBarcode", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = lColumnSqlDbType ;
        }
        public Barcode_CodificaOggetti_Collection GetCollection()
        {
            return Barcode_CodificaOggetti.GetByDataReader(GetSqlCommand());
        }
        /// <summary>
        /// Se il campo numPagina è vuoto viene restituita sempre la prima pagina
        /// </summary>
        /// <param name="numPagina">Num Pagina</param>
        /// <param name="dimPagina">Dimensione della pagina</param>
        /// <param name="ordineGriglia">Ordine.   Se valorizzato ha la priorità rispetto ad un ordine già inserito con ORDER BY.  Può essere nullo o vuoto</param>
        public Barcode_CodificaOggetti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return Barcode_CodificaOggetti.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
