/*
 * Defines how rows of the WF_Attivita table are queried. The constructor sets the base SELECT, a
 * one-row variant, and the SQL type of each column, all handed to the inherited EntityQuery state.
 * GetCollection and GetCollectionPaged take the command built from that state by the inherited
 * GetSqlCommand or GetSqlCommandPaged. They pass it to WF_Attivita.GetByDataReader, which returns
 * the rows as a collection.
 */
using System;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// classe per la generazione della query da passare all'oggetto WF_Attivita
	/// </summary>
	[SerializableAttribute()]
	public class WF_Attivita_Query : EntityQuery
	{
		public WF_Attivita_Query()
		{
			// The inner SELECT sits in a derived table aliased with the table's own name, so text
			// built on top of it can still refer to WF_Attivita and its columns.
			select = "SELECT * FROM (SELECT * FROM WF_Attivita) AS WF_Attivita";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM WF_Attivita) AS WF_Attivita";
			// tipi delle colonne per i parametri
			EntityQuery_ColumnSqlDbType colonneTipizzate = new EntityQuery_ColumnSqlDbType();
			colonneTipizzate.Add("IdAttivitaWorkFlow",System.Data.SqlDbType.Int);
			colonneTipizzate.Add("IdAttivitaWorkFlowPadre",System.Data.SqlDbType.Int);
			colonneTipizzate.Add("CodiceDitta",System.Data.SqlDbType.VarChar);
			colonneTipizzate.Add("wmt_Codice",System.Data.SqlDbType.Int);
			colonneTipizzate.Add("codiceFascicolo",System.Data.SqlDbType.Int);
			colonneTipizzate.Add("wmc_codice",System.Data.SqlDbType.Int);
			colonneTipizzate.Add("dataCreazione",System.Data.SqlDbType.DateTime);
			colonneTipizzate.Add("dataPrevistaChiusura",System.Data.SqlDbType.DateTime);
			colonneTipizzate.Add("dataChiusura",System.Data.SqlDbType.DateTime);
			colonneTipizzate.Add("CodGruppoInCarico",System.Data.SqlDbType.VarChar);
			colonneTipizzate.Add("UtenteChiusura",System.Data.SqlDbType.VarChar);
			colonneTipizzate.Add("UtenteApertura",System.Data.SqlDbType.VarChar);
			colonneTipizzate.Add("Stato",System.Data.SqlDbType.VarChar);
			colonneTipizzate.Add("NotePerRespinta",System.Data.SqlDbType.NVarChar);
			colonneTipizzate.Add("NoteUtente",System.Data.SqlDbType.NVarChar);
			colonneTipizzate.Add("wmc_CodicePadre",System.Data.SqlDbType.Int);
			// Hands the name-to-type map to the base class, where the inherited command builders
			// can read it.
			ColumnCollectionSqldbtype = colonneTipizzate;
		}
		
		public WF_Attivita_Collection GetCollection()
		{
			return WF_Attivita.GetByDataReader(GetSqlCommand());
		}
		
		/// <summary>
		/// All three arguments are passed through unchanged; numPagina may be null.
		/// </summary>
		public WF_Attivita_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return WF_Attivita.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
