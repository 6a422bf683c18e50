// Stand-in for the host ERP's StandardConversions: CLN__STD's converters and SQL literal helpers under that name.
using System;

namespace SytaVan
{
    /// <summary>A plain class, not a module, so unqualified calls keep finding CLN__STD.</summary>
    public static class StandardConversions
    {
        public static string NTSCStr(object o) => CLN__STD.NTSCStr(o);
        public static int NTSCInt(object o) => CLN__STD.NTSCInt(o);
        public static decimal NTSCDec(object o) => CLN__STD.NTSCDec(o);
        public static DateTime NTSCDate(object o) => CLN__STD.NTSCDate(o);
        public static string CStrSQL(object o) => CLN__STD.CStrSQL(o);
        public static string CDataSQL(object o) => CLN__STD.CDataSQL(o);
        public static string CDblSQL(object o) => CLN__STD.CDblSQL(o);
        public static string GestError(Exception ex, ref object obj, string strMsg = "", string strInfoError = "", string strLogFile = "", bool bShowMsg = false)
            => CLN__STD.GestError(ex, ref obj, strMsg, strInfoError, strLogFile, bShowMsg);
    }
}
