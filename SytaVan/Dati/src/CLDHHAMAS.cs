/*
 * Reads header rows from three tables (testord, testmag, testoff) for one company, document type,
 * date range, series range, number range and last-update cutoff. All three methods take the same
 * structFiltri value and build their query by concatenation, with CLN__STD helpers formatting the
 * strings and dates. Each query goes through the inherited OpenRecordset, and the resulting table
 * is handed back through the ref parameter. On success a method returns true; on any error it
 * throws an NTSException built by GestError.
 */
using System;
using Microsoft.VisualBasic;
using SytaVan;
using System.Data.Common;
using System.Data.SqlClient;
using System.Data;


namespace SytaVan
{
	public class CLDHHAMAS : CLD__BASE
	{
		/// <summary>
		/// Every field ends up in the WHERE clause, so callers must fill each one; no filter is
		/// optional.
		/// </summary>
		public struct structFiltri
		{
			public string codditt;
			public string tipork;
			public DateTime daData;
			public DateTime aData;
			public string daSerie;
			public string aSerie;
			public int daNumero;
			public int aNumero;
			/// <summary>
			/// Compared with a strict greater-than, so rows last updated exactly at this instant
			/// are left out.
			/// </summary>
			public DateTime daDataAggiornamento;
		}
		
		public CLDHHAMAS()
		{
		}
		
		/// <summary>
		/// Order headers from testord, sorted by year, series and number; returns true or throws,
		/// so false never reaches the caller.
		/// </summary>
		public virtual bool GetOrdini( CLDHHAMAS.structFiltri filtri, ref DataTable dtRet)
		{
			bool functionReturnValue = false;
			
			string strSQL = "";
			try
			{
				strSQL = "SELECT * FROM testord";
				strSQL = strSQL + " WHERE codditt=" + CLN__STD.CStrSQL(filtri.codditt);
				strSQL = strSQL + " AND td_tipork=" + CLN__STD.CStrSQL(filtri.tipork);
				strSQL = strSQL + " AND td_datord BETWEEN " + CLN__STD.CDataSQL(filtri.daData) + " AND " + CLN__STD.CDataSQL(filtri.aData);
				strSQL = strSQL + " AND td_serie BETWEEN " + CLN__STD.CStrSQL(filtri.daSerie) + " AND " + CLN__STD.CStrSQL(filtri.aSerie);
				// The integers are appended as they are: daNumero 1 and aNumero 50 give "BETWEEN 1
				// AND 50", and both bounds are included.
				strSQL = strSQL + " AND td_numord BETWEEN " + filtri.daNumero + " AND " + filtri.aNumero;
				strSQL = strSQL + " " + " AND td_ultagg >" + CLN__STD.CDataSQL(filtri.daDataAggiornamento);
				strSQL = strSQL + " ORDER BY td_anno, td_serie, td_numord";

				dtRet = OpenRecordset(strSQL);
				
				functionReturnValue = true;
			}
			catch (Exception Err)
			{
				// GestError takes the instance by ref, so this is first held in an object local;
				// strSQL is passed so the error carries the query text built so far.
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(Err, ref objThis, strSQL, oApp.InfoError, "", false));
			}
			return functionReturnValue;
		}
		
		/// <summary>
		/// Same filters on testmag, using the tm_ columns and the document date and number.
		/// </summary>
		public virtual bool GetDocumentiMagazzino( CLDHHAMAS.structFiltri filtri, ref DataTable dtRet)
		{
			bool functionReturnValue = false;

			string strSQL = "";
			try
			{
                strSQL = "SELECT * FROM testmag";
				strSQL = strSQL + " WHERE codditt=" + CLN__STD.CStrSQL(filtri.codditt);
                strSQL = strSQL + " AND tm_tipork=" + CLN__STD.CStrSQL(filtri.tipork);
                strSQL = strSQL + " AND tm_datdoc BETWEEN " + CLN__STD.CDataSQL(filtri.daData) + " AND " + CLN__STD.CDataSQL(filtri.aData);
                strSQL = strSQL + " AND tm_serie BETWEEN " + CLN__STD.CStrSQL(filtri.daSerie) + " AND " + CLN__STD.CStrSQL(filtri.aSerie);
                strSQL = strSQL + " AND tm_numdoc BETWEEN " + filtri.daNumero + " AND " + filtri.aNumero;
				strSQL = strSQL + " And tm_ultagg >" + CLN__STD.CDataSQL(filtri.daDataAggiornamento);
                strSQL = strSQL + " ORDER BY tm_anno, tm_serie, tm_numdoc";

                dtRet = OpenRecordset(strSQL);


				functionReturnValue = true;
			}
			catch (Exception Err)
			{
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(Err, ref objThis, strSQL, oApp.InfoError, "", false));
			}
			return functionReturnValue;
		}
		
		
		/// <summary>
		/// testoff uses the same td_ column names as testord, so this query matches GetOrdini
		/// except for the table.
		/// </summary>
		public virtual bool GetOfferteCRM( CLDHHAMAS.structFiltri filtri, ref DataTable dtRet)
		{
			bool functionReturnValue = false;

			string strSQL = "";
			try
			{
				strSQL = "SELECT * FROM testoff";
				strSQL = strSQL + " WHERE codditt=" + CLN__STD.CStrSQL(filtri.codditt);
				strSQL = strSQL + " AND td_tipork=" + CLN__STD.CStrSQL(filtri.tipork);
				strSQL = strSQL + " AND td_datord BETWEEN " + CLN__STD.CDataSQL(filtri.daData) + " AND " + CLN__STD.CDataSQL(filtri.aData);
				strSQL = strSQL + " AND td_serie BETWEEN " + CLN__STD.CStrSQL(filtri.daSerie) + " AND " + CLN__STD.CStrSQL(filtri.aSerie);
				strSQL = strSQL + " AND td_numord BETWEEN " + filtri.daNumero + " AND " + filtri.aNumero;
				strSQL = strSQL + " " + " AND td_ultagg >" + CLN__STD.CDataSQL(filtri.daDataAggiornamento);
				strSQL = strSQL + " ORDER BY td_anno, td_serie, td_numord";

				dtRet = OpenRecordset(strSQL);

				
				functionReturnValue = true;
			}
			catch (Exception Err)
			{
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(Err, ref objThis, strSQL, oApp.InfoError, "", false));
			}
			return functionReturnValue;
		}
	}
}
