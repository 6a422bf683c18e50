/*
 * Runs SQL script files embedded in the assembly against one of two databases, and reads release
 * bookkeeping from the HHNTSPJ_FE_Release and HHNTSPJ_FE_ReleaseProgrammi tables.
 * AggiornaBloccoScript opens the chosen connection and starts one transaction. It passes each
 * script through SplitBloccoScript and executes every non-empty block on that connection. A
 * failure rolls back and reports which script failed. LeggiEsistenzaTabellaFERelease adds the
 * hh_prog_dll column when it is missing, which LeggiProgrScript then selects. The read methods
 * report errors by throwing NTSException built by GestError.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Reflection;
using System.Text.RegularExpressions;

namespace SytaVan
{
    // Indica il tipo di database sul quale effettuare operazioni SQL
    // Azienda: database dei dati firmati dalla procedura java
    // Archproc: databse delle tabelle HHNTS_
    public enum EnumTipoConnDb
    {
        /// <summary>
        /// AZIENDA is set to 1, so ARCPROC takes 2.
        /// </summary>
        AZIENDA = 1,
        ARCPROC
    }


    public class CLDQQAGDB : CLD__BASE
    {
        /// <summary>
        /// Reassigned on each AggiornaBloccoScript call to the running assembly, against which
        /// script resource names are resolved.
        /// </summary>
        public Assembly oAssembly;
        public CLDQQAGDB()
        {
        }


        /// <summary>
        /// Returns true only after every block of every listed resource has run and the transaction
        /// has been committed. On failure it returns false with strError filled, instead of
        /// throwing. An empty list commits an empty transaction and returns true.
        /// </summary>
        public virtual bool AggiornaBloccoScript(List<string> strScriptSQL, EnumTipoConnDb TipoDb, ref string strError)
        {
            bool AggiornaBloccoScriptRet = default;
            DbConnection cnDb = null;
            string strScript = "";
            strError = "";

            oAssembly = Assembly.GetExecutingAssembly();

            // Only ARCPROC selects the process-archive database; any other value falls back to
            // AZIENDA, and the same mapping is repeated for Execute below.
            if (TipoDb == EnumTipoConnDb.ARCPROC)
            {
                cnDb = ApriDB(CLE__APP.DBTIPO.ARCPROC);
            }
            else
            {
                cnDb = ApriDB(CLE__APP.DBTIPO.AZIENDA);
            }

            // The transaction is opened on the same connection passed to every Execute, so all
            // scripts commit or roll back together.
            ApriTrans(cnDb);

            try
            {

                foreach (string strFilePath in strScriptSQL)
                {
                    // Kept outside the try body so the catch can name the resource being processed
                    // when the error occurred.
                    strScript = strFilePath;

                    // Each list entry is a manifest resource name, not a path on disk.
                    Stream stmRead = oAssembly.GetManifestResourceStream(strFilePath);

                    string strScriptFile = new StreamReader(stmRead).ReadToEnd();

                    // Devo splittare il singolo script per blocchi
                    string[] strBlocchiScript = SplitBloccoScript(strScriptFile);

                    if (strBlocchiScript != null)
                    {
                        foreach (string strBloccoScript in strBlocchiScript)
                        {
                            // Pieces that convert to an empty string are skipped, such as the
                            // empty text after a GO at the very end of a script.
                            if (CLN__STD.NTSCStr(strBloccoScript) != "")
                            {
                                if (TipoDb == EnumTipoConnDb.ARCPROC)
                                {
                                    Execute(strBloccoScript, CLE__APP.DBTIPO.ARCPROC, cnDb);
                                }
                                else
                                {
                                    Execute(strBloccoScript, CLE__APP.DBTIPO.AZIENDA, cnDb);
                                }
                            }
                        }
                    }
                }
                // Committed once, after all resources, so a failure in a later script also undoes
                // earlier ones.
                ChiudiTrans();
                AggiornaBloccoScriptRet = true;
            }
            catch (Exception exc)
            {
                // A rollback is attempted only while a transaction is still reported active, since
                // the exception may come from ChiudiTrans itself.
                if (IsInTrans)
                {
                    AnnullaTrans();
                }

                if (cnDb.State == System.Data.ConnectionState.Open)
                {
                    cnDb.Close();
                }

                // For example, a failing resource named a.sql gives "a.sql", a line break, then
                // the full exception text.
                strError = strScript + "\r\n" + exc.ToString();
            }
            return AggiornaBloccoScriptRet;
        }

        public virtual string[] SplitBloccoScript(string strBloccoScript)
        {
            string[] SplitBloccoScript;
            string strCallerName = "";
            // Matches GO only as a whole, case-sensitive word. "SELECT 1\nGO\nSELECT 2" splits
            // into two blocks, while GOTO, LOGO or lowercase go do not split.
            string strSql = "(?<![\\w\\d])GO(?![\\w\\d])"; // Regular Expression
            try
            {
                // Blocchi di script SQL sono delimitati dalla parola GO
                // con posso splittare la stringa dello script nei singoli blocchi

                SplitBloccoScript = Regex.Split(strBloccoScript, strSql);

            }
            catch (Exception ex)
            {
                object oThis = this;
                // strCallerName is never assigned, so GestError receives an empty caller name
                // here.
                throw (new NTSException(CLN__STD.GestError(ex, ref oThis, strCallerName, this.oApp.InfoError, "", false)));
            }

            return SplitBloccoScript;
        }

        /// <summary>
        /// The return value is true whenever no exception occurs; the actual answer is in bEsiste.
        /// </summary>
        public virtual bool LeggiEsistenzaTabellaFERelease(ref bool bEsiste)
        {
            bool LeggiEsistenzaTabellaFERelease;
            string strSql = "";
            DbConnection cnDb = null;

            bEsiste = false;

            try
            {
                // type 'U' restricts the match to user tables in the dbo schema.
                strSql = "SELECT 1 FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[HHNTSPJ_FE_Release]') AND type IN (N'U')";
                DataTable dTb = OpenRecordset(strSql);

                if (dTb.Rows.Count > 0)
                {
                    strSql = "SELECT 1 FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'HHNTSPJ_FE_Release' AND COLUMN_NAME = 'hh_prog_dll'";
                    dTb = OpenRecordset(strSql);

                    // Controllo se esiste il campo hh_prog_dll
                    if (dTb.Rows.Count == 0)
                    {
                        // The ALTER runs on an explicitly opened AZIENDA connection. Existing rows
                        // get 0 through the default, which lets the column be NOT NULL.
                        cnDb = ApriDB(CLE__APP.DBTIPO.AZIENDA);
                        Execute("ALTER TABLE HHNTSPJ_FE_Release ADD hh_prog_dll INT NOT NULL DEFAULT(0)", CLE__APP.DBTIPO.AZIENDA, cnDb);
                    }

                    bEsiste = true;
                }

                LeggiEsistenzaTabellaFERelease = true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, this.oApp.InfoError, "", false));
            }
            return LeggiEsistenzaTabellaFERelease;
        }

        /// <summary>
        /// Only the first row is read. If the table is empty, both ref values keep what the caller
        /// passed in.
        /// </summary>
        public virtual bool LeggiProgrScript(ref int lProgressivoAzienda, ref int lProgressivoProgrammi)
        {
            bool LeggiProgrScript;
            string strSql = "";
            DataTable dTbProg = null;

            try
            {
                strSql = "SELECT hh_prog, hh_prog_dll FROM HHNTSPJ_FE_Release";
                dTbProg = OpenRecordset(strSql);
                if (dTbProg.Rows.Count > 0)
                {
                    lProgressivoAzienda = CLN__STD.NTSCInt(dTbProg.Rows[0]["hh_prog"]);
                    lProgressivoProgrammi = CLN__STD.NTSCInt(dTbProg.Rows[0]["hh_prog_dll"]);
                }

                LeggiProgrScript = true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw (new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, this.oApp.InfoError, "", false)));
            }
            return LeggiProgrScript;
        }

        public virtual bool LeggiVersioneDll(string strNomeDll, ref string strNuovaVersioneDll)
        {
            bool LeggiVersioneDll;
            string strSql = "";
            DataTable dTb = null;
            try
            {
                // The program name is quoted through CStrSQL, and only rows tagged BUSNET are
                // considered.
                strSql = "SELECT hh_versione " +
                                "FROM HHNTSPJ_FE_ReleaseProgrammi " +
                                "WHERE hh_nomeprog = " + CLN__STD.CStrSQL(strNomeDll) +
                                " AND hh_busversione = 'BUSNET'";
                dTb = OpenRecordset(strSql);

                // With no matching row, strNuovaVersioneDll is left unchanged and the method still
                // returns true.
                if (dTb.Rows.Count > 0)
                {
                    strNuovaVersioneDll = CLN__STD.NTSCStr(dTb.Rows[0]["hh_versione"]);
                }

                LeggiVersioneDll = true;

            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSql, this.oApp.InfoError, "", false));
            }

            return LeggiVersioneDll;
        }
    }
}
