/*
 * Declares an empty validation class, a list type for Fascicoli_Testa rows that also carries a
 * paging total, and the query class for that table. The query constructor sets the SELECT text and
 * maps fifteen columns to their SQL types. GetCollection and GetCollectionPaged pass the command
 * that EntityQuery builds to Fascicoli_Testa.GetByDataReader.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class Fascicoli_Testa_Validation
    {
    }
    [Serializable]
    public class Fascicoli_Testa_Collection : List<Fascicoli_Testa>
    {
        private int _totaleRighePerPaginazione;
        public Fascicoli_Testa_Collection()
        {
        }

        /// <summary>
        /// This holds the total row count for paging. Its value is whatever the code filling the
        /// collection assigns, and it is 0 otherwise.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    public class Fascicoli_Testa_Query : EntityQuery
    {
        public Fascicoli_Testa_Query()
        {
            // The derived table keeps the table name as its alias, so filters added by EntityQuery
            // can qualify columns with Fascicoli_Testa.
            select = @"SELECT * FROM (SELECT * FROM Fascicoli_Testa) AS Fascicoli_Testa";
            selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Fascicoli_Testa) AS Fascicoli_Testa";
            // DataApertura and DataChiusura are mapped as DateTime, Codice and idWorkFlow as Int,
            // and every other column as VarChar.
            EntityQuery_ColumnSqlDbType ecsDb = new EntityQuery_ColumnSqlDbType();
            ecsDb.Add("Codice", System.Data.SqlDbType.Int);
            ecsDb.Add("CodiceDitta", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Descrizione", System.Data.SqlDbType.VarChar);
            ecsDb.Add("UtenteCreatore", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Automatico", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Temporaneo", System.Data.SqlDbType.VarChar);
            ecsDb.Add("DataApertura", System.Data.SqlDbType.DateTime);
            ecsDb.Add("DataChiusura", System.Data.SqlDbType.DateTime);
            ecsDb.Add("Note", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Riferimento1", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Riferimento2", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Riferimento3", System.Data.SqlDbType.VarChar);
            ecsDb.Add("idWorkFlow", System.Data.SqlDbType.Int);
            ecsDb.Add("Blocco", System.Data.SqlDbType.VarChar);
            ecsDb.Add("Completo", System.Data.SqlDbType.VarChar);
            ColumnCollectionSqldbtype = ecsDb;
        }
        public Fascicoli_Testa_Collection GetCollection()
        {
            return Fascicoli_Testa.GetByDataReader(GetSqlCommand());
        }
        public Fascicoli_Testa_Collection GetCollectionPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
        {
            return Fascicoli_Testa.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

}
