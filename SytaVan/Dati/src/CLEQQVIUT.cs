/*
 * Business entity for the table HHNTSPJ_FE_StatiContabili_Visibilita, whose rows pair a user with
 * an accounting-state id inside the current company. Init must run first: it sets the data layer
 * name, calls the base Init and keeps the resulting CLDQQVIUT. Apri then loads the data set into
 * dsShared, applies defaults and hooks the column events; Nuovo, Ripristina and Salva all work on
 * that shared table. Edits pass through BeforeColUpdate and AfterColUpdate, which skip unchanged
 * values, set bHasChanges and raise a GRIAGG event. Salva validates added and modified rows with
 * TestPreSalva before passing the table to the data layer, and errors are thrown or raised as
 * events depending on CLN__STD.GestErrorCallThrow.
 */
namespace SytaVan;
using System;
using Microsoft.VisualBasic.CompilerServices;
using System.Data;
using System.Reflection;
using System.Runtime.CompilerServices;

    public class CLEQQVIUT : CLE__BASN
    {
        //Passo : 4128 (Valori possibili in ordine ascendente)
        // 1)Ins.Modulo
        // 2)Mod.Modulo
        //16)Ins.Riga
        //32)Del.Riga
        //64)Mod.Riga
        //256)Configuratore (Dated fine mgf)
        //4096)VisualMail

        private const int Moduli_P = 4;
        //4)Statistica Modulo
        private const int ModuliExt_P = 4128;
        /// <summary>
        /// The supplementary and partner masks are 0, so none of the listed values applies to them;
        /// 4128 above is 4096 plus 32 from the list.
        /// </summary>
        private const int ModuliSup_P = 0;
        private const int ModuliSupExt_P = 0;
        private const int ModuliPtn_P = 0;
        private const int ModuliPtnExt_P = 0;
        //0)Stampa Modulo
        //
        public CLDQQVIUT oCldViut;
        //
        public DataSet dsShared;
        /// <summary>
        /// Set by Nuovo and by any real column change; cleared by Apri, a successful Salva and
        /// Ripristina; read through RecordIsChanged.
        /// </summary>
        public bool bHasChanges;
        public bool bSprtHasChanges;
        public DataSet dsSprtShared;
        //
        // Tabellati
        private string strSprtPrevCelValue;
        //
        // Gestione errori
        // Activity Log
        public string strActLog;
        /// <summary>
        /// These activity-log fields stay empty until SetDefaultValue fills them from the BSQQVIUT
        /// settings.
        /// </summary>
        public string strActLogProg;
        public string strActLogNomOggLog;
        public string strActLogDesLog;
        //
        // *** Caricamento dati ***
        //
        public int Moduli
        {
            // Returns the fixed module mask; like the other module properties it has no setter.
            get
            {
                return Moduli_P;
            }
        }
        public int ModuliExt
        {
            get
            {
                return ModuliExt_P;
            }
        }
        public int ModuliSup
        {
            get
            {
                return ModuliSup_P;
            }
        }
        public int ModuliSupExt
        {
            get
            {
                return ModuliSupExt_P;
            }
        }
        public int ModuliPtn
        {
            get
            {
                return ModuliPtn_P;
            }
        }
        public int ModuliPtnExt
        {
            get
            {
                return ModuliPtnExt_P;
            }
        }
        public CLEQQVIUT()
        {
            // Starts with no pending changes and empty log fields; dsShared and oCldViut stay null
            // until Apri and Init run.
            bHasChanges = false;
            //
            strSprtPrevCelValue = "";
            //
            strActLog = "";
            strActLogProg = "";
            strActLogNomOggLog = "";
            strActLogDesLog = "";
        }
        //
        public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref Object oCleLbmenu, string strTabella, bool bRemoting, string strRemoteServer, string strRemotePort)
        {
            //Init delle classi
            //
            if (Operators.CompareString(strNomeDal, "BD__BASE", false) == 0)
            {
                // Only the default name is replaced, so a name set earlier is kept; the value is
                // set before base.Init, which receives it through the inherited field.
                strNomeDal = "BDQQVIUT";
            }
            //
            base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort);
            //
            oCldViut = (CLDQQVIUT)ocldBase;
            // The cast above throws InvalidCastException if the base data layer is not a
            // CLDQQVIUT; the data layer is then given the application object.
            oCldViut.Init(oApp);
            //
            return true;
        }
        //
        public virtual bool Apri(string strDitta, ref DataSet ds)
        {
            try
            {
                //
                // Memorizzazione ditta
                strDittaCorrente = strDitta;
                //
                // Apertura dataset
                if (!oCldViut.Apri(this.strDittaCorrente, ref ds))
                {
                    // The company is stored before loading so SetDefaultValue can use it as the
                    // ditta default; if the data layer fails, nothing else is set up.
                    return false;
                }
                //
                // Aggiunta valori di default
                oCldViut.SetTableDefaultValueFromDB("HHNTSPJ_FE_StatiContabili_Visibilita", ref ds);
                SetDefaultValue(ref ds);
                //
                dsShared = ds;
                //
                // Eventi dataset
                // BSQQVIUT_V.BeforeColUpdate
                dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].ColumnChanging += new DataColumnChangeEventHandler(BeforeColUpdate);
                // BSQQVIUT_V.AfterColUpdate
                dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].ColumnChanged += new DataColumnChangeEventHandler(AfterColUpdate);
                //
                bHasChanges = false;
                // The flag is cleared after the handlers are attached, so loading counts as no
                // pending change.
                return true;
                //
            }
            catch (Exception ex)
            {
                // GestErrorCallThrow decides between throwing a wrapped NTSException and raising
                // the message to the form; only in the second case does execution reach the final
                // return false. The other methods repeat this pattern.
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    object objThis = this;
                    throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    object objThis = this;
                    NTSEventArgs ntsEvent = new NTSEventArgs("", CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    ThrowRemoteEvent(ref ntsEvent);
                }
                ProjectData.ClearProjectError();
            }
            return false;
        }
        //
        public virtual bool GetDatiCombo(ref DataSet ds, ref string strErrore)
        {
            // Delegates directly to the data layer, which fills ds and strErrore.
            return oCldViut.GetDatiCombo(ref ds, ref strErrore);
        }
        //
        public virtual bool Salva(bool bDelete)
        {
            try
            {
                // Test campi obbligatori se non in delete
                if (!bDelete)
                {
                    // A delete skips the field checks, since rows being removed need not be valid.
                    if (!TestPreSalva())
                    {
                        return false;
                    }
                }
                //
                bool bSalva = oCldViut.SalvaVisibilita(dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"]);
                //
                if (bSalva)
                {
                    // The flag is cleared only when the data layer reports success, so after a
                    // failed save the changes stay pending.
                    bHasChanges = false;
                }
                //
                return bSalva;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    object objThis = this;
                    throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    object objThis = this;
                    NTSEventArgs ntsEvent = new NTSEventArgs("", CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    ThrowRemoteEvent(ref ntsEvent);
                }
                ProjectData.ClearProjectError();
            }
            return false;
        }
        public virtual void Nuovo()
        {
            try
            {
                // The new row takes the column defaults, including the current company set by
                // SetDefaultValue, and the form is flagged as changed before any field is edited.
                dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Rows.Add(dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].NewRow());
                //
                bHasChanges = true;
                //
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    object objThis = this;
                    throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    object objThis = this;
                    NTSEventArgs ntsEvent = new NTSEventArgs("", CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    ThrowRemoteEvent(ref ntsEvent);
                }
                ProjectData.ClearProjectError();
            }
        }
        //
        public virtual bool Ripristina(int nRow, string strFilter)
        {
            try
            {
                // nRow indexes the rows that match strFilter, not the whole table; filter
                // "utente='U1'" with nRow 0 reverts the first matching row. A bad filter or an
                // index out of range throws and is swallowed, giving false with no message.
                dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Select(strFilter)[nRow].RejectChanges();
                // Clears the form-wide flag after reverting a single row.
                bHasChanges = false;
                return true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return false;
        }
        //
        // Proprieta' di stato
        public bool RecordIsChanged
        {
            get
            {
                return bHasChanges;
            }
        }
        //
        public virtual void SetDefaultValue(ref DataSet ds)
        {
            //Imposta alla struttura tabella valori di default
            //
            //Parametri per l'activity log
            try
            {
                //Gestione Activity LOG
                this.strActLog = oCldViut.GetSettingBus("BSQQVIUT", "OPZIONI", ".", "ScriviActlog", "0", " ", " ");
                // The setting is read with "0" as default; when it comes back as a single space
                // and oApp.ScriviActlogD is set, logging is forced on with "-1".
                if (Operators.CompareString(this.strActLog, " ", false) == 0
                    && oApp.ScriviActlogD)
                {
                    strActLog = "-1";
                }
                //Gestione ActLog
                strActLogProg = "BSQQVIUT";
                // Program name and table name identify the activity-log entries, and the
                // description is translated text.
                strActLogNomOggLog = "HHNTSPJ_FE_StatiContabili_Visibilita";
                object objThisTr = this;
                strActLogDesLog = oApp.Tr(ref objThisTr, 128133325163650671L, "dati relativi alla visibilità degli stati contabili");
                //
                // Valori di default
                ds.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Columns["ditta"].DefaultValue = strDittaCorrente;

            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    object objThis = this;
                    throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    object objThis = this;
                    NTSEventArgs ntsEvent = new NTSEventArgs("", CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    ThrowRemoteEvent(ref ntsEvent);
                }
                ProjectData.ClearProjectError();
            }
        }
        //
        public virtual void BeforeColUpdate(object sender, DataColumnChangeEventArgs e)
        {
            string strErrore = "";
            try
            {
                // An unchanged value stores the column name plus ";" in strPrevCelValue so that
                // AfterColUpdate skips this column; an unchanged "utente" leaves "UTENTE;". The
                // assignment replaces any earlier token.
                if (CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row[e.Column.ColumnName].ToString()))
                {
                    strPrevCelValue = e.Column.ColumnName.ToUpper() + ";";
                    return;
                }
                //
                if (!CLN__STD.CheckCellaShort(ref e, ref strErrore))
                {
                    // In throwing mode the exception leaves the ColumnChanging handler and the row
                    // keeps its old value; in event mode the message is shown and the change goes
                    // ahead.
                    throw new NTSException(strErrore);
                }
                //
                string strBeforeEventX = "BeforeColUpdate_" + e.Column.ColumnName.ToLower();
                // GetType returns the runtime type, so a derived class can add per-column checks
                // as public methods named after the lowercased column. Column "Utente" looks up
                // BeforeColUpdate_utente, and a missing method is simply skipped.
                MethodInfo method = base.GetType().GetMethod(strBeforeEventX);
                if (method != null)
                {
                    method.Invoke(this, new Object[] { sender, e });
                }
                //
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    object objThis = this;
                    throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    object objThis = this;
                    NTSEventArgs ntsEvent = new NTSEventArgs("", CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    ThrowRemoteEvent(ref ntsEvent);
                }
                ProjectData.ClearProjectError();
            }
        }
        //
        public virtual void AfterColUpdate(object sender, DataColumnChangeEventArgs e)
        {
            try
            {
                // A token left by BeforeColUpdate means the value did not change: the token is
                // removed and nothing is flagged or raised. "UTENTE;" becomes "" and the method
                // returns; the removed length is the name plus one for the separator.
                if (strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > -1)
                {
                    strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), checked(e.Column.ColumnName.ToUpper().Length + 1));
                    return;
                }
                //
                bHasChanges = true;
                //
                NTSEventArgs ntsEvent = new NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName);
                // The GRIAGG event tells the form which table and column changed, joined by §.
                base.ThrowRemoteEvent(ref ntsEvent);
                // Ends any edit in progress on the row before the per-column handler runs.
                e.Row.EndEdit();
                e.Row.EndEdit();
                //
                string strAfterEventX = "AfterColUpdate_" + e.Column.ColumnName.ToLower();
                // Same reflection lookup as BeforeColUpdate, with the AfterColUpdate_ prefix.
                MethodInfo method = base.GetType().GetMethod(strAfterEventX);
                if (method != null)
                {
                    method.Invoke(this, new Object[] { sender, e });
                }
                //
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    object objThis = this;
                    throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    object objThis = this;
                    NTSEventArgs ntsEvent = new NTSEventArgs("", CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    ThrowRemoteEvent(ref ntsEvent);
                }
                ProjectData.ClearProjectError();
            }
        }
        //
        public virtual bool TestPreSalva()
        {
            //Non accetta "Update Ignorando"
            //Eseguito prima di iniziare il salvataggio dati di tabella
            //
            //Il sistema in pratica fa il test sui dati
            //delle cartelle e, alla fine torna TRUE
            //nel caso la funzione test fallisce torna FALSE
            //

            DataRow[] dRows;
            int i = 0;
            NTSEventArgs ntsEvent;
            object objThis;

            try
            {
                //
                dRows = dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Select(null, null, DataViewRowState.Added | DataViewRowState.ModifiedCurrent);
                // Only added rows and current versions of modified rows are checked, so an empty
                // selection returns true. The first failing row raises its message and returns
                // false, and later rows are not reported.
                for (i = 0; i <= checked(dRows.Length - 1); i = checked(i + 1))
                {
                    //ID stato contabile obbligatorio [-1 tutti gli stati]
                    if (Operators.CompareString(dRows[i]["id_statocontabile"].ToString(), "0", false) == 0)
                    {
                        // An id that reads as "0" is refused with a message giving the accepted
                        // ids.
                        objThis = this;
                        ntsEvent = new NTSEventArgs("", oApp.Tr(ref objThis, 128411428716127581L, "Inserire un ID stato contabile compreso tra 1 e 9999 oppure -1 per tutti gli stati"));
                        base.ThrowRemoteEvent(ref ntsEvent);
                        return false;
                    }
                    //
                    if (Operators.CompareString(CLN__STD.NTSCStr(RuntimeHelpers.GetObjectValue(dRows[i]["utente"])).Trim(), "", false) == 0)
                    {
                        // A user made only of spaces also counts as empty, because the value is
                        // trimmed.
                        objThis = this;
                        ntsEvent = new NTSEventArgs("", oApp.Tr(ref objThis, 128187923353143134L, "Utente obbligatorio."));
                        base.ThrowRemoteEvent(ref ntsEvent);
                        return false;
                    }
                    //
                    string strCampoDescr = "Opnome";
                    DataTable dttOut = null;
                    // The user must be found in OPERAT with the filter Opinuso='S'; strCampoDescr
                    // names the description column used for the lookup.
                    if (!oCldViut.ValCodiceDb(CLN__STD.NTSCStr(RuntimeHelpers.GetObjectValue(dRows[i]["utente"])), strDittaCorrente, "OPERAT", "A", ref strCampoDescr, ref dttOut, "Opinuso='S'", "", ""))
                    {
                        objThis = this;
                        ntsEvent = new NTSEventArgs("", oApp.Tr(ref objThis, 131926273198673535L, "Utente non esistente"));
                        base.ThrowRemoteEvent(ref ntsEvent);
                        return false;
                    }
                    //
                    if (Conversions.ToInteger(RuntimeHelpers.GetObjectValue(unchecked(dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Compute("COUNT(id)", "ditta=" + CLN__STD.CStrSQL(strDittaCorrente) + " AND utente=" + CLN__STD.CStrSQL(RuntimeHelpers.GetObjectValue(dRows[i]["utente"])) + " AND id_statoContabile=" + Conversions.ToString(CLN__STD.NTSCInt(RuntimeHelpers.GetObjectValue(dRows[i]["id_statocontabile"]))))))) > 1)
                    {
                        // COUNT over the whole table finds rows with the same company, user and
                        // state id, and a count above 1 means this row repeats another. Two rows
                        // for user U1 and state 5 give 2 and block the save.
                        objThis = this;
                        ntsEvent = new NTSEventArgs("", oApp.Tr(ref objThis, 131926241779250732L, "Visibilità Utente/Stato Contabile già presente"));
                        base.ThrowRemoteEvent(ref ntsEvent);
                        return false;
                    }
                    //
                }
                // Reached only when every selected row passes all four checks.
                return true;
                //
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                if (CLN__STD.GestErrorCallThrow())
                {
                    objThis = this;
                    throw new NTSException(SytaVan.CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                }
                else
                {
                    objThis = this;
                    ntsEvent = new NTSEventArgs("", SytaVan.CLN__STD.GestError(ex, ref objThis, "", oApp.InfoError, "", false));
                    base.ThrowRemoteEvent(ref ntsEvent);
                    ProjectData.ClearProjectError();
                    // Unlike the other methods, the event path returns false from inside the
                    // catch.
                    return false;
                }
            }
        }
    }
