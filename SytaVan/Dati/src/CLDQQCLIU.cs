/*
 * Builds and runs SQL against the company database for the electronic-invoicing customer extension
 * table HHNTSPJ_FE_AnagraExt and its view. Read methods compose a SELECT and open it through the
 * inherited OpenRecordset. Write methods run UPDATE statements or a stored procedure through the
 * inherited Execute and ExecuteSP. Text values are quoted with CLN__STD.CStrSQL before they are
 * concatenated into the statement. Test_TableExist and GetCodiceDestNonValidi turn failures into
 * false; the other methods wrap an exception in NTSException together with the SQL text that was
 * running.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.Common;

namespace SytaVan
{
    public class CLDQQCLIU : CLD__BASE
    {
        public CLDQQCLIU()
        {
        }

        /// <summary>
        /// Reports whether the table structure can be read: false when GetTableStructure returns
        /// false or throws, true otherwise.
        /// </summary>
        public virtual bool Test_TableExist(string sTab, bool bArcproc)
        {
            System.Data.DataTable dt = new DataTable();
            bool ReturnGlobal = true;
            try
            {
                 if(!this.GetTableStructure(sTab, false, ref dt, null))
                    ReturnGlobal = false;
            }
            catch
            {
                ReturnGlobal = false;  
            }
            return ReturnGlobal;
        }
        #region Colonnine custom per creare lo SQL di codici spesa2.0 compresa privati solo se attivi.
        /// <summary>
        /// Restituisce I dati (Selec SQL) che servono per fare un excel con l'elenco di codici spesa20 e se il privato è attivo lo includo
        /// </summary>
        /// <param name="strDitta">COdice di ditta</param>
        /// <param name="iDaConto">se è uguale a 0 non considero il dal cliente altrimenti filtro da... in poi</param>
        /// <param name="iAConto">se è uguale a 0 non considero il al cliente altrimenti filtro dal... in poi</param>
        /// <param name="ds">Record set di ritorno</param>
        /// <returns></returns>
        public virtual bool GetData(string strDitta, int iDaConto, int iAConto, string strTipoCliente, string strStato, ref DataSet ds)
        {
            string strSql = "";
            string strWhere = "";
            try
            {
                // Each view row is joined to the extension table on company, account and
                // destination, and xx_stato is taken from that table. The destination name comes
                // from Destdiv through a left join, so rows without a Destdiv entry keep a null
                // xx_destdiv.
                strSql = "SELECT r1.*, r1.xx_descr1 as xx_conto, dd.dd_nomdest as xx_destdiv, EX.hh_stato as xx_stato " +
                        "FROM HHNTSPJ_vw_AnagraExt as r1 " +
                        "Inner join HHNTSPJ_FE_AnagraExt as EX " +
                        "     on r1.codditt = EX.codditt " +
                        "     and r1.hh_conto = EX.hh_conto " +
                        "     and r1.hh_destdiv = EX.hh_destdiv " +
                        "LEFT JOIN Destdiv as dd  " +
                        "       ON r1.codditt = dd.codditt AND r1.hh_conto = dd.dd_conto AND r1.hh_destdiv=dd.dd_coddest" +
                        " WHERE r1.codditt = " + CLN__STD.CStrSQL(strDitta);


                // A zero bound means no limit on that side; for example, iDaConto 100 and iAConto
                // 0 add only "hh_conto >= 100".
                if (iDaConto != 0)
                    strWhere += " and r1.hh_conto >= " + CLN__STD.NTSCInt(iDaConto);

                if (iAConto != 0)
                    strWhere += " and r1.hh_conto <= " + CLN__STD.NTSCInt(iAConto);

                // "TT" skips the type filter. "PA" and "PR" map to types 'A' and 'P', an empty
                // string selects rows with an empty type, and any other code adds no filter.
                if (strTipoCliente != "TT")
                {
                    if (strTipoCliente == "PA")
                        strWhere += " and r1.hh_tipo = 'A'";
                    if (strTipoCliente == "PR")
                        strWhere += " and r1.hh_tipo = 'P'";

                    if (strTipoCliente == "")
                        strWhere += " and r1.hh_tipo = ''";
                }

                // An empty state means all states; otherwise the quoted value must match exactly.
                if (strStato != "")
                {
                    strWhere += " and r1.hh_stato = " + CLN__STD.CStrSQL(strStato);
                }
                strSql += strWhere;
                strSql += " Order by r1.hh_conto, r1.hh_destdiv";
                DataSet dsTmp = null;
                // The rows are loaded into a table named HHNTSPJ_FE_AnagraExt and the returned
                // data set replaces ds; true is returned whenever no exception occurs.
                ds = this.OpenRecordset(strSql, CLE__APP.DBTIPO.BASE, "HHNTSPJ_FE_AnagraExt", ref dsTmp, null);
                return true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                // The SQL text is passed to GestError so the wrapped error shows the statement
                // that was running.
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, oApp.InfoError, "", false));
            }
        }

        /// <summary>
        /// Restituisce I dati (Selec SQL) che servono per fare un excel con l'elenco di 
        /// chi era nei documenti Console ed ora non è abilitato nella FE_AnagraEXT.
        /// </summary>
        /// <param name="ds">Record set di ritorno</param>
        /// <returns></returns>
        public virtual bool GetDataDaImportatiInConsole(ref DataSet ds)
        {
            string strSql = "";

            try
            {
                // Returns each view row once when its company and account appear on an accounting
                // entry whose account is not of type 'S'. That entry must be linked, through
                // registration date and number, to a stock document listed in HHNTSPJ_FE_Ricerca.
                // The CASE matches the destination: when the document account differs from the
                // entry account only destination 0 matches (document account 200 and entry account
                // 300 pair with hh_destdiv 0); otherwise the document's destination is used. Only
                // rows with state 'C' are kept.
                strSql = "SELECT DISTINCT r1.*, r1.xx_descr1 as xx_conto, dd.dd_nomdest as xx_destdiv" +
                        " FROM HHNTSPJ_vw_AnagraExt as r1   LEFT JOIN Destdiv as dd         ON r1.codditt = dd.codditt AND r1.hh_conto = dd.dd_conto AND r1.hh_destdiv=dd.dd_coddest"+
                   	" INNER JOIN "+
	                "(HHNTSPJ_FE_Ricerca ric "+
		            "inner join dbo.testmag AS tm "+
		            "on ric.codditt = tm.codditt And ric.tm_tipork = tm.tm_tipork And ric.tm_anno = tm.tm_anno And ric.tm_serie = tm.tm_serie And ric.tm_numdoc = tm.tm_numdoc  "+
		            " INNER JOIN dbo.prinot AS pn "+
			        "   ON tm.codditt = pn.codditt AND tm.tm_datregef = pn.pn_datreg AND tm.tm_numregef = pn.pn_numreg "+
			        "INNER JOIN dbo.anagra ON pn.codditt = dbo.anagra.codditt And pn.pn_conto = dbo.anagra.an_conto And dbo.anagra.an_tipo <> 'S') "+
	            "ON pn.codditt=r1.codditt And pn.pn_conto = r1.hh_conto " +
                "And CASE WHEN tm.tm_conto<>pn.pn_conto THEN 0 ELSE tm.tm_coddest END = r1.hh_destdiv  "+
                " WHERE r1.hh_stato = 'C' Order by r1.hh_conto, r1.hh_destdiv";
                DataSet dsTmp = null;
                ds = this.OpenRecordset(strSql, CLE__APP.DBTIPO.BASE, "HHNTSPJ_FE_AnagraExt", ref dsTmp, null);
                return true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, oApp.InfoError, "", false));
            }
        }

        #endregion

        /// <summary>
        /// Runs the update stored procedure for the current company only; the company comes from
        /// oApp.Ditta, not from an argument.
        /// </summary>
        public virtual bool EseguiImportDaAnagrafica()
        {
            string strSql = "";
            DbProviderFactory oFactory = null;
            DbCommand cmd = null;

            try
            {
                strSql = "SP_HHNTSPJ_FE_AnagraExt_Aggiorna";
                oFactory = GetFactory(CLE__APP.DBTIPO.BASE);
                cmd = oFactory.CreateCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = strSql;
                // Passed as a string parameter of size 12.
                cmd.Parameters.Add(CreateParam(oFactory, "@codditt", DbType.String, 12, oApp.Ditta));
                ExecuteSP(ref cmd, CLE__APP.DBTIPO.BASE, null);
                return true;
            }

            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, oApp.InfoError, "", false));
            }
        }
        public virtual bool AttivaDisattivaPrivati(string strDitta, string strAzione, string strTipoCli)
        {
            string strSql = "";
            string strAttivaDisattiva = "";
            string strTipoCliFiltro = "";
            try
            {
                strAttivaDisattiva = strAzione.Trim().ToUpper();
                strTipoCliFiltro = strTipoCli.Trim().ToUpper();
                // Values are trimmed and uppercased first, so " a " counts as "A". An action other
                // than A or N, or a type other than A, P or empty, returns false without touching
                // the database. A null argument throws inside the try and is rethrown as
                // NTSException.
                if (!(strAttivaDisattiva == "A" || strAttivaDisattiva == "N")) return false;
                if (!(strTipoCliFiltro == "A" || strTipoCliFiltro == "P" || strTipoCliFiltro == "")) return false;
                // Rows that already have the requested state are excluded, so their last-modified
                // date stays unchanged.
                strSql = "UPDATE [HHNTSPJ_FE_AnagraExt] " +
                          " SET hh_stato=" + CLN__STD.CStrSQL(strAttivaDisattiva) + " ,hh_dataultimamodifica=Getdate()" +
                          " WHERE codditt=" + CLN__STD.CStrSQL(strDitta) + 
                          " AND hh_stato<>" + CLN__STD.CStrSQL(strAttivaDisattiva);
                // An empty type updates every customer type of the company.
                if(strTipoCliFiltro!="")
                    strSql += " AND hh_tipo=" + CLN__STD.CStrSQL(strTipoCliFiltro);
                Execute(strSql, CLE__APP.DBTIPO.BASE, null);
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, oApp.InfoError, "", false));
            }
            return true;
        }
        public virtual bool SetNoRecapForAllNoCong(string strDitta, string strAzione, string strTipoCli)
        {
            string strSql = "";
            string strAttivaDisattiva ="";
            string strTipoCliFiltro = "";
            try
            {
                strAttivaDisattiva = strAzione.Trim().ToUpper();
                strTipoCliFiltro = strTipoCli.Trim().ToUpper();
                // Same normalisation as AttivaDisattivaPrivati, but the action accepts S or N.
                if (!(strAttivaDisattiva == "S" || strAttivaDisattiva == "N")) return false;
                if (!(strTipoCliFiltro == "A" || strTipoCliFiltro == "P" || strTipoCliFiltro == "")) return false;
                // Besides setting the no-address flag, the update resets the destination code to
                // seven zeros and clears the private PEC value on every matched row. It only
                // touches rows whose state in the view is 'C'.
                strSql = "UPDATE AXT"+
                         " SET AXT.hh_norecapiti=" + CLN__STD.CStrSQL(strAttivaDisattiva) +" ," +
                         " AXT.hh_coddest='0000000' ," +
                         " AXT.hh_pec_privato='' ," +
                         " AXT.hh_dataultimamodifica=Getdate()" +
                         " FROM   [HHNTSPJ_FE_AnagraExt] AXT INNER JOIN [HHNTSPJ_vw_AnagraExt] AXV " +                 
                         "   ON AXT.codditt = AXV.codditt" +
                         "   AND AXT.hh_conto = AXV.hh_conto" +
                         "   AND AXT.hh_destdiv = AXV.hh_destdiv" +
                         " WHERE AXT.codditt=" + CLN__STD.CStrSQL(strDitta) +
                         " AND AXV.hh_stato ='C'";
                              
                // The type filter uses the extension table's own hh_tipo.
                if (strTipoCliFiltro != "")
                    strSql += " AND AXT.hh_tipo=" + CLN__STD.CStrSQL(strTipoCliFiltro);
                Execute(strSql, CLE__APP.DBTIPO.BASE, null);
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, oApp.InfoError, "", false));
            }
            return true;
        }
        public virtual bool GetCodiceDestNonValidi(string strDitta, ref DataTable dttCodiciNonValidi)
        {
            string strSql = "";
            // A null table is replaced first, so the caller gets a table even when the query
            // fails.
            if (dttCodiciNonValidi == null)
                dttCodiciNonValidi = new System.Data.DataTable();
            try
            {
                // Lists customers (an_tipo 'C') of the company whose status is not 'P' and whose
                // trimmed an_coduffpa, with null read as empty, is longer than 7 characters. For
                // example, "12345678" is returned and "1234567" is not. The single-row dummy table
                // under CROSS APPLY just yields the inner rows unchanged.
                strSql = "select an.an_conto, an.an_descr1 " +
                    " from (SELECT '' AS an_coduffpa) AS dummy" +
                    "   CROSS APPLY" +
                    "   (Select an_conto, an_descr1, rtrim(ltrim(isnull(an_coduffpa,''))) as cod_dest " +
                    "    FROM anagra" +
                    "    where an_tipo = 'C'" +
                    "      and an_status <> 'P'" +
                    "      and codditt = " + CLN__STD.CStrSQL(strDitta) + ") as an where len(an.cod_dest) > 7";

                dttCodiciNonValidi = OpenRecordset(strSql, CLE__APP.DBTIPO.BASE, null);
                return true;
            }
            catch
            {
                // Unlike the other methods, errors are not reported here; the caller only sees
                // false.
                return false;
            }
        }
    }
}
