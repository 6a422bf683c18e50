/*
 * Builds filtered reads of AS_LogConservazione on top of EntityQuery. The constructor sets the
 * base SELECT texts and each column's SQL type, and filters are added through the base class. The
 * resulting command is handed to AS_LogConservazione.GetByDataReader, which turns the rows into
 * entities.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{	
	/// <summary> 
    /// Classe Query per oggetto AS_LogConservazione
    /// </summary> 
    public class AS_LogConservazione_Query:EntityQuery
        {

        public AS_LogConservazione_Query():base()
            {
            // The table is wrapped in a derived table that keeps the table name as its alias, so
            // the outer query sees the same column names.
            this.select = "SELECT * FROM (SELECT * FROM AS_LogConservazione) AS AS_LogConservazione";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_LogConservazione) AS AS_LogConservazione";

            // Maps each column name to the same SQL type that AS_LogConservazione.AddParameters
            // binds for it.
            EntityQuery_ColumnSqlDbType colType = new EntityQuery_ColumnSqlDbType();
            colType.Add(AS_LogConservazione.Columns.LogConservazioneID, System.Data.SqlDbType.Int);
            colType.Add(AS_LogConservazione.Columns.Utente, System.Data.SqlDbType.NVarChar);
            colType.Add(AS_LogConservazione.Columns.Ditta, System.Data.SqlDbType.NVarChar);
            colType.Add(AS_LogConservazione.Columns.DittaImprontaInformatica, System.Data.SqlDbType.NVarChar);
            colType.Add(AS_LogConservazione.Columns.Data, System.Data.SqlDbType.DateTime);
            colType.Add(AS_LogConservazione.Columns.Parametri, System.Data.SqlDbType.NVarChar);
            colType.Add(AS_LogConservazione.Columns.Descrizione, System.Data.SqlDbType.NVarChar);
            colType.Add(AS_LogConservazione.Columns.Risultato, System.Data.SqlDbType.NVarChar);
            colType.Add(AS_LogConservazione.Columns.TipoElaborazione, System.Data.SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = colType;
			}

        public AS_LogConservazione_Collection GetCollection()
            {
            return AS_LogConservazione.GetByDataReader(this.GetSqlCommand());
            }

        public AS_LogConservazione_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
            {
            // Reads a page through the base class's paged command. When that command returns a
            // totaleRigheQuery column, GetByDataReader copies it into the collection's
            // TotaleRighePerPaginazione.
            return AS_LogConservazione.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
            }
        }
}
