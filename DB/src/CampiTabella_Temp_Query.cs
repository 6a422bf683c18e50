/*
 * Reads CampiTabella_Temp rows: the constructor sets the inherited select texts and column-type
 * map, and each Get method takes a command from the inherited builders and passes it to
 * CampiTabella_Temp.GetByDataReader, which returns the filled collection.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class CampiTabella_Temp_Query : EntityQuery
    {
        public CampiTabella_Temp_Query()
            : base()
        {
            // Wrapping the table in a derived table with the same alias lets any clause added
            // outside the parentheses refer to the columns as CampiTabella_Temp.
            this.select = "SELECT * FROM (SELECT * FROM CampiTabella_Temp) AS CampiTabella_Temp";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM CampiTabella_Temp) AS CampiTabella_Temp";
            // Pairs each column name with its SQL Server type, so Lunghezza is SmallInt while the
            // other non-numeric columns are VarChar.
            EntityQuery_ColumnSqlDbType ColumnCollection = new EntityQuery_ColumnSqlDbType();
            ColumnCollection.Add("instid", SqlDbType.Int);
            ColumnCollection.Add("CodTabellaTemp", SqlDbType.Int);
            ColumnCollection.Add("CodCampo", SqlDbType.Int);
            ColumnCollection.Add("Nome", SqlDbType.VarChar);
            ColumnCollection.Add("Tipo", SqlDbType.VarChar);
            ColumnCollection.Add("Lunghezza", SqlDbType.SmallInt);
            ColumnCollection.Add("ChiavePrimaria", SqlDbType.VarChar);
            ColumnCollection.Add("ValDefault", SqlDbType.VarChar);
            ColumnCollection.Add("Univoco", SqlDbType.VarChar);
            ColumnCollection.Add("Obbligatorio", SqlDbType.VarChar);
            ColumnCollection.Add("Visibile", SqlDbType.VarChar);
            ColumnCollection.Add("Posizione", SqlDbType.Int);
            ColumnCollection.Add("Autoincrementante", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ColumnCollection;
        }

        public CampiTabella_Temp_Collection GetCollection()
        {
            return CampiTabella_Temp.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// The page number is nullable, and it is passed on unchanged with the page size and
        /// ordering, so GetSqlCommandPaged decides what null means.
        /// </summary>
        public CampiTabella_Temp_Collection GetCollectionPaged(Int32? numPagina, int dimPagina, string ordineGriglia)
        {
             return CampiTabella_Temp.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
