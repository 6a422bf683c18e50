/*
 * Runs the SQL for the visibility rows: it loads a company's rows, loads the accounting-state list
 * for a combo, and writes back the pending changes of a table. Each method builds its SQL text
 * from the values it is given and runs it through the base class's OpenRecordset or Execute.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Windows.Forms;

namespace SytaVan
{
	public class CLDQQVIUT : CLD__BASE
	{
		public CLDQQVIUT()
		{
						
		}
		public virtual bool Apri(string strDitta, ref DataSet ds)
		{
			bool Apri = default;
			string strSql = "";
			try
			{
				// Values are quoted with CStrSQL. The rows come back ordered by user.
				strSql = "SELECT *  FROM HHNTSPJ_FE_StatiContabili_Visibilita " + " WHERE ditta =" + CLN__STD.CStrSQL(strDitta) + " ORDER BY utente";
				DataSet dsTmp = null;
				ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBPRINCIPALE, "HHNTSPJ_FE_StatiContabili_Visibilita", ref dsTmp);
				Apri = true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
			
			return Apri;
		}
		public virtual bool GetDatiCombo(ref DataSet ds, ref string strErrore)
		{
			bool GetDatiCombo = default;
			string strsql = "";
			try
			{
				// The UNION adds a row with code -1 meaning "all states". Its display order of
				// -10000 places it before any state whose order value is higher.
				strsql = "SELECT tb_IdStatoContabile  as cod, tb_Descrizione as val, tb_FatturaRegistrabile, tb_OrdineVisualizzazione " + 
					" FROM HHNTSPJ_FE_StatoContabile" + 
					" UNION SELECT -1 cod, '(Tutti gli stati)' val, 'S' tb_FatturaRegistrabile, -10000 tb_OrdineVisualizzazione" + 
					" ORDER BY tb_OrdineVisualizzazione, cod ";
				
				if (ds == null)
				{
					ds = new DataSet();
				}
				else if (ds.Tables.Contains("STACON"))
				{
					ds.Tables.Remove("STACON");
				}
				
				ds = OpenRecordset(strsql, CLE__APP.DBTIPO.DBPRINCIPALE, "STACON", ref ds);
				GetDatiCombo = true;
			}
			catch (Exception ex)
			{
				// Unlike the other methods, errors are not sent to GestErr; the caller gets the
				// exception text and a false result.
				strErrore = ex.ToString();
			}
			
			return GetDatiCombo;
		}
		
		public virtual bool SalvaVisibilita(DataTable dttVisibilita)
		{
			bool SalvaVisibilita = default;
			string strsql = "";
			try {
				
			var insertedRows = dttVisibilita.Select("", "", DataViewRowState.Added);
			if (insertedRows.Length > 0) {
				for(int i = 0; i <= insertedRows.Length-1; i++) { 
					// id is left out, so the database has to supply it.
					strsql = "INSERT INTO HHNTSPJ_FE_StatiContabili_Visibilita (utente, ditta, Id_StatoContabile) VALUES (" + 
						CLN__STD.CStrSQL(insertedRows[i]["utente"]) + ", " + 
						CLN__STD.CStrSQL(insertedRows[i]["ditta"]) + ", " + 
						CLN__STD.NTSCInt(insertedRows[i]["id_statocontabile"]) + ") "
						;
					Execute(strsql);
				}
			}
				
			var modifyRows = dttVisibilita.Select("", "", DataViewRowState.ModifiedCurrent);
			for(int i = 0; i <= modifyRows.Length-1; i++) { 
				DataRow riga = modifyRows[i];
				strsql = "UPDATE HHNTSPJ_FE_StatiContabili_Visibilita " + 
					" SET utente=" + CLN__STD.CStrSQL(modifyRows[i]["utente"]) + "," + 
					" ditta=" + CLN__STD.CStrSQL(modifyRows[i]["ditta"]) + "," + 
					" Id_StatoContabile=" + CLN__STD.NTSCInt(modifyRows[i]["id_statocontabile"]) + "  WHERE id = " + 
					CLN__STD.NTSCInt(riga["id"]);
				
				Execute(strsql);
			}
				
			var deletedRows = dttVisibilita.Select("", "", DataViewRowState.Deleted);
			for(int i = 0; i <= deletedRows.Length-1; i++) { 
				strsql = "DELETE FROM HHNTSPJ_FE_StatiContabili_Visibilita " + 
					" WHERE id = " + CLN__STD.NTSCInt(deletedRows[i]["id", DataRowVersion.Original])
					;
				Execute(strsql);
			}
			
			// Reached only when every statement succeeds, so the row states are reset to match the
			// database. If any statement throws, AcceptChanges is skipped, the pending states
			// stay, and the method returns false.
			dttVisibilita.AcceptChanges();
			
			SalvaVisibilita = true;
			} catch (Exception ex) {
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
			return SalvaVisibilita;

		}
		
	}
}
