// Stand-in for the host ERP's application object CLE__APP: the session (company, user, database, folders) and its message boxes.
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace SytaVan
{
    /// <summary>The ERP database of the session.</summary>
    public class CLA__DBAS
    {
        /// <summary>Name of the company database.</summary>
        public string Nome { get; set; } = "";
        public string Ditta { get; set; } = "";
    }

    public class CLE__APP
    {
        /// <summary>The ERP's databases. The stand-in host has one database, the one the Business File framework uses: every value opens it.</summary>
        public enum DBTIPO { DBAZI, DBPRC, BASE, AZIENDA, DBPRINCIPALE, ARCPROC, DBPROG, DBAZIEN, DBAPPO }

        public class CLE__USER
        {
            public string Nome { get; set; } = "";
        }

        /// <summary>Connection string of the database the host opens for every DBTIPO (set by the host to the framework's own).</summary>
        public string ConnectionString { get; set; } = "";
        public CLA__DBAS Db { get; } = new CLA__DBAS();
        public CLE__USER User { get; } = new CLE__USER();
        public string Ditta { get; set; } = "";
        public string Profilo { get; set; } = "";
        public string NomeProcedura { get; set; } = "Business";
        public string ValutaCorrente { get; set; } = "EUR";
        public string InputMode { get; set; } = "";
        public string FormatSconti { get; set; } = "#,##0.00";
        public string FormatPrzUn { get; set; } = "#,##0.00000";
        public string AvvioProgrammaParametri { get; set; } = "";
        public bool ScriviActlogD { get; set; }
        /// <summary>True when the session has no user at the screen: message boxes are not shown.</summary>
        public bool Batch { get; set; }
        public string InfoError { get; set; } = "";
        public string ServerDir { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string NetDir { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string ChildImageDir { get; set; } = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images");
        public string AscDir { get; set; } = Path.GetTempPath();
        public string ErrorLogFile { get; set; } = Path.Combine(Path.GetTempPath(), "BusNet_errors.log");
        /// <summary>The session's menu (a CLE__MENU).</summary>
        public object oMenu { get; set; }

        /// <summary>Settings of the programs (GetSettingBus/SaveSettingBus), kept for the session.</summary>
        internal readonly Dictionary<string, string> Settings = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Translation of a text of a form or entity: the stand-in has one language, the text comes back as it is.</summary>
        public string Tr(ref object obj, long id, string text) => text;

        private DialogResult Box(string text, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton def, DialogResult batch)
        {
            if (Batch) return batch;
            return MessageBox.Show(text, NomeProcedura, buttons, icon, def);
        }

        public DialogResult MsgBoxInfo(string text) => Box(text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, DialogResult.OK);
        public DialogResult MsgBoxErr(string text) => Box(text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, DialogResult.OK);
        public DialogResult MsgBoxInfoYesNo_DefYes(string text) => Box(text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, DialogResult.Yes);
        public DialogResult MsgBoxInfoYesNo_DefNo(string text) => Box(text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, DialogResult.No);
        public DialogResult MsgBoxInfoYesNoCancel_DefNo(string text) => Box(text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, DialogResult.No);
        public DialogResult MsgBoxInfoOkCancel_DefCancel(string text) => Box(text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, DialogResult.Cancel);

        /// <summary>Settings are kept per program, section and key (the stand-in host serves one company).</summary>
        internal static string SettingKey(string prog, string section, string sub, string key, string ditta) => string.Join("|", prog, section, sub, key);
    }
}
