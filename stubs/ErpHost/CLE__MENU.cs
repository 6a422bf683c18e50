// Stand-in for the host ERP's menu CLE__MENU (opens programs, keeps settings) and its parameter objects CLE__CLDP, CLE__EVNT, CLE__PATB.
using System;
using System.Data;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
    /// <summary>Parameters a program is opened with (a lookup's parameters too).</summary>
    public class CLE__CLDP : CLE__PATB
    {
        public string strParam = "";
        public string strPar1 = "", strPar2 = "", strPar3 = "", strPar4 = "", strPar5 = "";
        public object ctlPar1, ctlPar2, ctlPar3, ctlPar4, ctlPar5;
        public decimal dPar1, dPar2, dPar3, dPar4, dPar5;
        public bool bPar1, bPar2, bPar3, bPar4, bPar5;
        public string strNomProg = "";
        public string Ditta = "";
        /// <summary>How a lookup of accounts is shown.</summary>
        public bool bVisGriglia, bTipoProposto;
        public int nMastro;
    }

    /// <summary>Controls a form shares with the programs it opens.</summary>
    public class CLE__EVNT { }

    /// <summary>Parameters and result of a lookup (zoom).</summary>
    public class CLE__PATB
    {
        public string strIn = "";
        public string strOut = "";
        public string strDescr = "";
        public string strCodPdc = "";
        public string strTipo = "";
        public int nAnno, nEscomp, lContoCF, lCommessa;
        public bool bFlag1;
        public object oParam;
    }

    /// <summary>The host's standard lookups of ERP tables (ZOOMANAGRA, ...).</summary>
    public class NTSZOOM
    {
        /// <summary>The code chosen by the last lookup (and the one it starts from).</summary>
        public static string strIn = "";

        /// <summary>The stand-in host has no standard lookups of ERP tables: the lookup ends as if cancelled, strIn unchanged.</summary>
        public static bool ZoomStrIn(string strNomeZoom, string strDitta, object oParam) => false;

        /// <summary>No program manages the records of a standard lookup in the stand-in host.</summary>
        public static string GetNomeProgForGest(string strNomeZoom) => "";
    }

    /// <summary>Crystal Reports engine of the ERP (not present: printing jobs are not available).</summary>
    public class CLE__CRPE
    {
        public bool NTSPROJECT_bForceNoViewFormMultireport;
    }

    public class CLE__MENU
    {
        public CLE__MENU(CLE__APP app)
        {
            App = app;
            app.oMenu = this;
        }

        public CLE__APP App { get; }
        public object oCleComm;
        public CLE__CRPE oCrpe = new CLE__CRPE();
        public bool ReportbPDF;

        internal static string GetSetting(CLE__APP app, string prog, string section, string sub, string key, string ditta, string ifMissing)
        {
            return app != null && app.Settings.TryGetValue(CLE__APP.SettingKey(prog, section, sub, key, ditta), out var v) ? v : ifMissing;
        }

        internal static bool SaveSetting(CLE__APP app, string prog, string section, string sub, string key, string value, string ditta)
        {
            if (app == null) return false;
            app.Settings[CLE__APP.SettingKey(prog, section, sub, key, ditta)] = value ?? "";
            return true;
        }

        /// <summary>A program setting (kept for the session); strValoreSeAssente when never saved.</summary>
        public string GetSettingBus(string strProg, string strSezione, string strSottoSezione, string strChiave, string strDefault, string strDitta, string strValoreSeAssente)
            => GetSetting(App, strProg, strSezione, strSottoSezione, strChiave, strDitta, strValoreSeAssente);

        public bool SaveSettingBus(string strProg, string strSezione, string strSottoSezione, string strChiave, string strValore, string strDitta, object o1, object o2, object o3)
            => SaveSetting(App, strProg, strSezione, strSottoSezione, strChiave, strValore, strDitta);

        /// <summary>The stand-in host runs every program in its own process.</summary>
        public bool Remoting(string strNomeProg, ref string strRemoteServer, ref string strRemotePort) => false;

        public bool ValCodiceDb(string strCodice, string strDitta, string strTabella, string strTipo, ref string strCampoDescr, ref DataTable dtt,
            string strFiltro1 = "", string strFiltro2 = "", string strFiltro3 = "")
        {
            var cld = new CLD__BASE();
            cld.Init(App);
            return cld.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, ref strCampoDescr, ref dtt, strFiltro1, strFiltro2, strFiltro3);
        }

        /// <summary>
        /// Opens program strChild: form SytaVan.strChild, initialised with Init(menu, parameters, company) (strParam goes in the parameters' strParam),
        /// shown modal or not. False when the program is not there or its Init fails.
        /// </summary>
        public bool RunChild(string strDll, string strChild, string strTitolo = "", string strDitta = "", string strPar5 = "", string strDest = "",
            CLE__CLDP oPar = null, string strParam = "", bool bModale = false, bool bNuovaIstanza = true)
        {
            var t = CLN__STD.FindType(strChild, App.ServerDir, App.NetDir);
            if (t == null || !typeof(Form).IsAssignableFrom(t))
            {
                App.MsgBoxErr("Programma " + strChild + " non disponibile");
                return false;
            }
            if (oPar == null) oPar = new CLE__CLDP();
            if (!string.IsNullOrEmpty(strParam)) oPar.strParam = strParam;
            var frm = (Form)Activator.CreateInstance(t);
            if (frm is FRM__CHIL chil) chil.strNomeFile = strDest ?? "";
            var ok = Conversions.ToBoolean(NewLateBinding.LateGet(frm, null, "Init", new object[] { this, oPar, strDitta ?? "" }, null, null, null));
            if (!ok) { frm.Dispose(); return false; }
            if (!string.IsNullOrEmpty(strTitolo)) frm.Text = strTitolo;
            if (bModale) { frm.ShowDialog(); frm.Dispose(); }
            else frm.Show();
            return true;
        }

        /// <summary>Report jobs of a Crystal Reports file: the stand-in host has no report engine, so no job (a 3 x 0 array).</summary>
        public Array ReportPEInit(string strDitta, object oForm, string strProg, string strSezione, string strX, int nX, int nDestin, string strReport,
            bool bX, string strTitolo, bool bY) => Array.CreateInstance(typeof(object), 3, 0);

        public void ReportImposta(object oForm) { }
        public bool PESetSelectionFormula(int nJob, string strFormula) => false;
        public bool PESetFormula(int nJob, string strNome, string strValore) => false;
        public int ReportPEVai(int nJob) => 0;
        public int ReportPEVaiPDF(int nJob) => 0;
        public bool ReportPDF(int nJob, string strFile) => false;
        public void ReportPEClosePDF(int nJob) { }
    }
}
