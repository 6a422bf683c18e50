// Stand-in for the host ERP's entity bases CLE__BASN (business logic of a program) and CLE__BASE (of a table), and the script engine INT__SCRIPT.
using System;
using System.Data;
using System.IO;
using System.Linq;

namespace SytaVan
{
    /// <summary>The engine of customer scripts: the stand-in host has none.</summary>
    public class INT__SCRIPT { }

    /// <summary>Base of an entity: the session, its data layer (named by strNomeDal, BDxxxxxx = CLDxxxxxx) and the events it raises to its form.</summary>
    public class CLE__BASN
    {
        public CLE__APP oApp;
        public INT__SCRIPT oScript;
        public object oCleComm;
        public string strNomeDal = "BD__BASE";
        public CLD__BASE ocldBase;
        public string strDittaCorrente = "";
        public string strNomeTabella = "";
        /// <summary>Columns ("NAME;") whose value did not change in the last edit.</summary>
        public string strPrevCelValue = "";
        public bool bRemoting;
        public string strRemoteServer = "";
        public string strRemotePort = "";

        public event NTSEventHandler RemoteEvent;

        public virtual bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bRemoting, string strRemoteServer, string strRemotePort)
        {
            oApp = App;
            oScript = oScriptEngine;
            oCleComm = oCleLbmenu;
            strNomeTabella = strTabella ?? "";
            this.bRemoting = bRemoting;
            this.strRemoteServer = strRemoteServer;
            this.strRemotePort = strRemotePort;
            strDittaCorrente = App?.Ditta ?? "";
            if (strNomeDal == "BD__BASE")
                ocldBase = new CLD__BASE();
            else
            {
                var t = CLN__STD.FindType(CLN__STD.ClassName(strNomeDal), App?.ServerDir, App?.NetDir);
                if (t == null) throw new NTSException("Classe " + CLN__STD.ClassName(strNomeDal) + " (" + strNomeDal + ") non trovata");
                ocldBase = (CLD__BASE)Activator.CreateInstance(t);
            }
            ocldBase.Init(App);
            return true;
        }

        /// <summary>Init with the table only (no remoting).</summary>
        public bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella = "")
            => Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, false, "", "");

        /// <summary>Raises an event to the form (an error when TipoEvento is empty, a question for MSG_YESNO, ...).</summary>
        public virtual void ThrowRemoteEvent(ref NTSEventArgs e)
        {
            RemoteEvent?.Invoke(this, ref e);
        }

        /// <summary>Raises a message of kind strTipo to the form; the answer (MSG_YESNO) comes back in RetValue.</summary>
        public virtual NTSEventArgs GestMessaggi(string strTipo, string strMessaggio)
        {
            var e = new NTSEventArgs(strTipo, strMessaggio);
            ThrowRemoteEvent(ref e);
            return e;
        }

        /// <summary>The ERP modules active for a company (bit mask): the stand-in host activates none.</summary>
        public virtual int ModuliDittaDitt(string strDitta) => 0;
        public virtual int ModuliExtDittaDitt(string strDitta) => 0;
        public virtual int ModuliSupDittaDitt(string strDitta) => 0;

        /// <summary>The distinct rows of dt over the given columns.</summary>
        public virtual DataTable GetDistinctDataTable(DataTable dt, string[] colonne) => dt.DefaultView.ToTable(true, colonne);

        /// <summary>The operation log: a text file in the session's AscDir, named after the operation; LogError tells whether an error went in.</summary>
        public string LogFileName = "";
        public bool LogError;

        public virtual bool LogStart(string strNomeLog, string strIntestazione, bool bAppend = false, bool bData = false)
        {
            LogError = false;
            LogFileName = Path.Combine(oApp.AscDir, strNomeLog + ".log");
            var head = (strIntestazione ?? "") + Environment.NewLine + DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") + Environment.NewLine + Environment.NewLine;
            if (bAppend) File.AppendAllText(LogFileName, head); else File.WriteAllText(LogFileName, head);
            return true;
        }

        public virtual void LogWrite(string strTesto, bool bErrore = false)
        {
            if (LogFileName == "") return;
            if (bErrore) LogError = true;
            File.AppendAllText(LogFileName, strTesto + Environment.NewLine);
        }

        public virtual void LogStop() { }
    }

    /// <summary>Base of the entity of a table: its data set, changes and the current column values.</summary>
    public class CLE__BASE : CLE__BASN
    {
        public DataSet dsShared;
        public bool bHasChanges;
        public string strActLog = "";
        public string strActLogProg = "";
        public string strActLogNomOggLog = "";
        public string strActLogDesLog = "";

        public bool RecordIsChanged => bHasChanges;

        /// <summary>Reads the entity's table (of the company, when the table has one) into ds and makes it the shared data set.</summary>
        public virtual bool Apri(string strDitta, ref DataSet ds)
        {
            strDittaCorrente = strDitta;
            ds = ocldBase.ApriTabella(strNomeTabella, strDitta, ds);
            ocldBase.SetTableDefaultValueFromDB(strNomeTabella, ref ds);
            SetDefaultValue(ref ds);
            dsShared = ds;
            dsShared.Tables[strNomeTabella].ColumnChanging += BeforeColUpdate;
            dsShared.Tables[strNomeTabella].ColumnChanged += AfterColUpdate;
            bHasChanges = false;
            return true;
        }

        /// <summary>Writes the changes of the table (all of them when bDelete, after a row was deleted).</summary>
        public virtual bool Salva(bool bDelete)
        {
            var dt = dsShared.Tables[strNomeTabella];
            var ok = strActLog != "-1" ? ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, ref dt)
                : ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, ref dt, strActLogProg, strActLogNomOggLog, strActLogDesLog);
            if (ok) bHasChanges = false;
            return ok;
        }

        /// <summary>
        /// Gives row nRow of the rows strFilter selects its saved values back, in the entity's table (or, where its tables are named otherwise,
        /// the one with changes: none when the grid's cancelled edit was the only change, and then nothing is left to restore).
        /// </summary>
        public virtual bool Ripristina(int nRow, string strFilter)
        {
            (dsShared.Tables[strNomeTabella] ?? dsShared.Tables.Cast<DataTable>().FirstOrDefault(t => t.GetChanges() != null))?.Select(strFilter)[nRow].RejectChanges();
            bHasChanges = false;
            return true;
        }

        /// <summary>Checks the rows before they are saved: the base has nothing to check.</summary>
        public virtual bool TestPreSalva() => true;

        /// <summary>Default values of the columns of a new row.</summary>
        public virtual void SetDefaultValue(ref DataSet ds) { }

        public virtual void BeforeColUpdate(object sender, DataColumnChangeEventArgs e) { }

        public virtual void AfterColUpdate(object sender, DataColumnChangeEventArgs e) { bHasChanges = true; }
    }
}
