// Stand-in for the host ERP's standard module CLN__STD: value converters, SQL literal helpers, error handling and entity loading.
using System;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
    [StandardModule]
    public static class CLN__STD
    {
        /// <summary>Constants of the ERP.</summary>
        public static class AppConst
        {
            /// <summary>The editing state of an entity (its nEditMode).</summary>
            public enum EditMode { Browse = 0, Edit = 1, New = 2 }
        }

        private static readonly CultureInfo It = CultureInfo.GetCultureInfo("it-IT");
        /// <summary>The "no date" of the ERP.</summary>
        public static readonly DateTime DataVuota = new DateTime(1900, 1, 1);

        private static bool IsEmpty(object o) => o == null || o is DBNull || (o is string s && s.Trim() == "");

        private static bool TryDecimal(object o, out decimal d)
        {
            d = 0;
            if (IsEmpty(o)) return false;
            if (o is bool b) { d = b ? -1 : 0; return true; }
            if (o is IConvertible && !(o is string) && !(o is char)) { try { d = Convert.ToDecimal(o, CultureInfo.InvariantCulture); return true; } catch { return false; } }
            var s = Convert.ToString(o).Trim();
            return decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, out d) || decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, out d);
        }

        public static string NTSCStr(object o) => IsEmpty(o) && !(o is string) ? "" : Convert.ToString(o);
        public static int NTSCInt(object o) => TryDecimal(o, out var d) ? (int)Math.Round(d, MidpointRounding.ToEven) : 0;
        public static short NTSCShort(object o) => TryDecimal(o, out var d) ? (short)Math.Round(d, MidpointRounding.ToEven) : (short)0;
        public static long NTSCLng(object o) => TryDecimal(o, out var d) ? (long)Math.Round(d, MidpointRounding.ToEven) : 0L;
        public static decimal NTSCDec(object o) => TryDecimal(o, out var d) ? d : 0m;

        /// <summary>A date, or 01/01/1900 when the value is empty or no date (strings in the Italian form dd/MM/yyyy too).</summary>
        public static DateTime NTSCDate(object o)
        {
            if (o is DateTime dt) return dt;
            if (IsEmpty(o)) return DataVuota;
            var s = Convert.ToString(o).Trim().Trim('#');
            if (DateTime.TryParse(s, It, DateTimeStyles.None, out dt)) return dt;
            if (DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, out dt)) return dt;
            if (DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out dt)) return dt;
            return DataVuota;
        }

        /// <summary>A date written dd/MM/yyyy.</summary>
        public static DateTime IntSetDate(string s) => NTSCDate(s);

        /// <summary>Rounds to the given decimals (half away from zero, as money is rounded).</summary>
        public static decimal ArrDbl(object value, int decimals = 2) => Math.Round(NTSCDec(value), decimals, MidpointRounding.AwayFromZero);

        /// <summary>A string as an SQL literal: 'text' with its quotes doubled.</summary>
        public static string CStrSQL(object o) => "'" + NTSCStr(o).Replace("'", "''") + "'";

        /// <summary>A date as an SQL literal 'yyyy-MM-dd' (with the time when it has one).</summary>
        public static string CDataSQL(object o)
        {
            var d = NTSCDate(o);
            return "'" + d.ToString(d.TimeOfDay == TimeSpan.Zero ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + "'";
        }

        /// <summary>A date and time as an SQL literal 'yyyy-MM-dd HH:mm:ss'.</summary>
        public static string CDataOraSQL(object o) => "'" + NTSCDate(o).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) + "'";

        /// <summary>A text as a string of a report formula: "text" with its quotes doubled.</summary>
        public static string ConvStrRpt(object o) => "\"" + NTSCStr(o).Replace("\"", "\"\"") + "\"";

        /// <summary>A value of the ERP's registry (its activation key too): the stand-in host has no registry, so strDefault.</summary>
        public static string GetSettingReg(string strApp, string strSezione, string strChiave, string strDefault) => strDefault;

        /// <summary>Check digit of a PVR/ESR reference number (recursive modulo 10).</summary>
        public static string calcolaPVRCheck(string strNumero)
        {
            int[] t = { 0, 9, 4, 6, 8, 2, 7, 1, 3, 5 };
            int carry = 0;
            foreach (var c in strNumero ?? "") if (char.IsDigit(c)) carry = t[(carry + (c - '0')) % 10];
            return ((10 - carry) % 10).ToString();
        }

        /// <summary>A number as an SQL literal (point as decimal separator).</summary>
        public static string CDblSQL(object o) => NTSCDec(o).ToString(CultureInfo.InvariantCulture);

        public static bool ValoriUguali(object a, object b) => NTSCStr(a) == NTSCStr(b);

        /// <summary>Checks that a string proposed for a column fits its length.</summary>
        public static bool CheckCellaShort(ref DataColumnChangeEventArgs e, ref string strErr)
        {
            if (e.Column.DataType == typeof(string) && e.Column.MaxLength > 0 && NTSCStr(e.ProposedValue).Length > e.Column.MaxLength)
            {
                strErr = "Il campo '" + e.Column.ColumnName + "' accetta al massimo " + e.Column.MaxLength + " caratteri";
                return false;
            }
            return true;
        }

        /// <summary>False: errors of entities go to their form as events (ThrowRemoteEvent) rather than as exceptions.</summary>
        public static bool GestErrorCallThrow() => false;

        /// <summary>Writes the error to the log, shows it when asked, and gives back its text.</summary>
        public static string GestError(Exception ex, ref object obj, string strMsg = "", string strInfoError = "", string strLogFile = "", bool bShowMsg = false)
        {
            var text = (strMsg ?? "") + (string.IsNullOrEmpty(strMsg) ? "" : Environment.NewLine) + ex.Message;
            var app = AppOf(obj);
            var log = string.IsNullOrEmpty(strLogFile) ? app?.ErrorLogFile : strLogFile;
            try
            {
                if (!string.IsNullOrEmpty(log))
                    File.AppendAllText(log, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + (obj?.GetType().Name ?? "") + " " + strInfoError + Environment.NewLine + ex + Environment.NewLine);
            }
            catch (IOException) { }
            catch (UnauthorizedAccessException) { }
            if (bShowMsg)
            {
                if (app != null) app.MsgBoxErr(text);
                else System.Windows.Forms.MessageBox.Show(text);
            }
            return text;
        }

        /// <summary>Handles an error where it happens: logged and shown.</summary>
        public static string GestErr(Exception ex, ref object obj, string strMsg = "") => GestError(ex, ref obj, strMsg, "", "", true);

        private static CLE__APP AppOf(object o) =>
            o is CLE__BASN e ? e.oApp : o is CLD__BASE d ? d.oApp : o is FRM__CHIL f ? f.oApp : null;

        /// <summary>The host runs on the user's own machine, not in Business In Sharing.</summary>
        public static bool IsBis() => false;

        /// <summary>
        /// Creates the entity of a host library: BExxxxxx names class SytaVan.CLExxxxxx (BDxxxxxx: CLDxxxxxx, BNxxxxxx: FRMxxxxxx),
        /// looked for in the loaded assemblies, the ones they reference, and the assemblies of the server and network folders.
        /// </summary>
        public static bool NTSIstanziaDll(string strServerDir, string strNetDir, string strChiamante, string strNomeDll, ref object oObj, ref string strErr,
            bool bRemoting = false, string strRemoteServer = "", string strRemotePort = "")
        {
            try
            {
                var t = FindType(ClassName(strNomeDll), strServerDir, strNetDir);
                if (t == null) { strErr = "Classe " + ClassName(strNomeDll) + " (" + strNomeDll + ") non trovata"; return false; }
                oObj = Activator.CreateInstance(t);
                return true;
            }
            catch (Exception ex)
            {
                strErr = (ex.InnerException ?? ex).Message;
                return false;
            }
        }

        internal static string ClassName(string nomeDll)
        {
            var n = (nomeDll ?? "").Trim().ToUpperInvariant();
            if (n.EndsWith(".DLL")) n = n.Substring(0, n.Length - 4);
            if (n.Length < 2) return n;
            switch (n.Substring(0, 2))
            {
                case "BE": return "CLE" + n.Substring(2);
                case "BD": return "CLD" + n.Substring(2);
                case "BN": return "FRM" + n.Substring(2);
                default: return n;
            }
        }

        /// <summary>A class of namespace SytaVan by name (no case), in the loaded assemblies or those of the given folders.</summary>
        internal static Type FindType(string className, params string[] dirs)
        {
            var full = "SytaVan." + className;
            Type Look(Assembly a) { try { return a.GetType(full, false, true); } catch { return null; } }
            var loaded = AppDomain.CurrentDomain.GetAssemblies();
            Type Usable(Type t) => t != null && !t.IsAbstract ? t : null;
            foreach (var a in loaded) { var t = Usable(Look(a)); if (t != null) return t; }
            foreach (var a in loaded.ToList())
                foreach (var r in SafeReferences(a))
                {
                    if (AppDomain.CurrentDomain.GetAssemblies().Any(x => x.FullName == r.FullName)) continue;
                    try { var t = Usable(Look(Assembly.Load(r))); if (t != null) return t; } catch { }
                }
            foreach (var dir in dirs.Concat(new[] { AppDomain.CurrentDomain.BaseDirectory }).Where(d => !string.IsNullOrEmpty(d) && Directory.Exists(d)).Distinct())
                foreach (var f in Directory.GetFiles(dir, "*.dll"))
                {
                    try
                    {
                        var name = AssemblyName.GetAssemblyName(f);
                        if (AppDomain.CurrentDomain.GetAssemblies().Any(x => x.FullName == name.FullName)) continue;
                        var t = Usable(Look(Assembly.LoadFrom(f)));
                        if (t != null) return t;
                    }
                    catch { }
                }
            return null;
        }

        private static AssemblyName[] SafeReferences(Assembly a)
        {
            try { return a.GetReferencedAssemblies(); } catch { return new AssemblyName[0]; }
        }
    }
}
