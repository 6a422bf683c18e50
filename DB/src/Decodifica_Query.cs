/*
 * Reads Decodifica rows, which have only the Codice and Descrizione columns: the constructor sets
 * the inherited select texts and type map, and the Get methods pass the inherited commands to
 * Decodifica.GetByDataReader.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class Decodifica_Query : EntityQuery
    {
        public Decodifica_Query()
            : base()
        {
            // The derived table keeps the alias Decodifica, so outer clauses can still use that
            // name.
            this.select = "SELECT * FROM (SELECT * FROM Decodifica) AS Decodifica";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Decodifica) AS Decodifica";
            EntityQuery_ColumnSqlDbType ColumnCollection = new EntityQuery_ColumnSqlDbType();
            ColumnCollection.Add("Codice", SqlDbType.VarChar);
            ColumnCollection.Add("Descrizione", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ColumnCollection;
        }

        public Decodifica_Collection GetCollection()
        {
            return Decodifica.GetByDataReader(this.GetSqlCommand());
        }

        public Decodifica_Collection GetCollectionPaged(Int32? numPagina, int dimPagina, string ordineGriglia)
        {
             return Decodifica.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
