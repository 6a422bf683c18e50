/*
 * Builds a lookup query from a base SELECT by appending an optional filter, a LIKE test on a
 * caller-named description column, grouping and ordering. It then runs the query against the
 * program or company database and returns the DataSet through the ref parameter. Errors go to the
 * shared error handler and are rethrown as NTSException.
 */
using System;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using static SytaVan.CLE__APP;

namespace SytaVan
{
    public class CLDHHZOOM : CLD__BASE
    {
        public virtual bool GetData(string strNomeZoom, ref DataSet dsHltb, string strDitta, string strDescr, string strCodPdc, int nAnno, int nEscomp, int lConto, int lCommessa, string strTipork, string StrZoom, string strWhereSql = "", string CampoDescrizioneDB = "", bool bPrc = false, string strOrderBy = "", string strGroupbySql = "")
        {
            string strDitemp = "";
            DataSet dsTmp;
            try
            {
                strDitemp = StrZoom;
                strDitemp = strDitemp + strWhereSql;
                if (strDescr != "")
                {
                    // A non-empty strWhereSql must already contain its own WHERE, because the
                    // description test is then joined to it with "and".
                    if (strWhereSql == "")
                    {
                        strDitemp = strDitemp + " WHERE " + CampoDescrizioneDB + "  LIKE " + CLN__STD.CStrSQL(strDescr);
                    }
                    else
                    {
                        strDitemp = strDitemp + " and  " + CampoDescrizioneDB + " LIKE " + CLN__STD.CStrSQL(strDescr);
                    }
                }
                // strGroupbySql is appended unchanged, so it must carry its own leading space and
                // GROUP BY keyword. Only the ordering clause gets a prefix added.
                if (CLN__STD.NTSCStr(strGroupbySql).Trim() != "") strDitemp = strDitemp + strGroupbySql;
                if (CLN__STD.NTSCStr(strOrderBy).Trim() != "") strDitemp = strDitemp + " Order By " + strOrderBy;
                // When bPrc is true the query runs on DBPROG; otherwise it runs on DBAZIEN.
                if (bPrc)
                {
                    dsTmp = null;
                    dsHltb = OpenRecordset(strDitemp, DBTIPO.DBPROG, strNomeZoom, ref dsTmp, null);
                }
                else
                {
                    dsTmp = null;
                    dsHltb = OpenRecordset(strDitemp, DBTIPO.DBAZIEN, strNomeZoom, ref dsTmp, null);
                }
                // Returns true on success. A failure throws instead of returning false.
                return true;
            }
            catch (Exception ex)
            {
                object objErr = this;
                throw new NTSException(CLN__STD.GestError(ex, ref objErr, "", oApp.InfoError, "", false));
            }
        }
    }
}
