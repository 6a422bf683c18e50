/*
 * Runs a diagnostic check of the business function module and writes the results to a text log.
 * CheckIntegrazione lists the non-framework assemblies referenced by BNHHBUSF.DLL that sit beside
 * the running executable, then passes each one not found there to CLEHHBUSF.ResolveEventHandler.
 * It does this while the log path and tested flag are set as static fields on CLEHHBUSF. The
 * handler is then hooked to AssemblyResolve, and the entity is created through IstanziaObjBusf and
 * initialized. A finally block clears the static state, disposes the entity and opens the log.
 * Events raised by the entity are forwarded through GestioneEccezioniBF.
 */
using System;
using Microsoft.VisualBasic.CompilerServices;


namespace SytaVan {
    public class CLEQQCKIN : CLE__BASE{

        #region Dichiarazione variabili
        /// <summary>
        /// Percorso log check integrazione
        /// </summary>
        public string PATH_LOG;
        /// <summary>
        /// Nome fisso dell'evento per l'apertura
        /// del file LOG del check integrazioni
        /// </summary>
        public const string EVENTO_APERTURA_FILE_SBC = "hhntsp_apri_file_sbc";
        /// <summary>
        /// Entity di BUSINESS FUNCTION
        /// </summary>
        public CLEHHBUSF ocleBusF;
        #endregion


        #region Istanza delle variabili/puntatori

        public CLEQQCKIN() {
            // This is only a file name; CheckIntegrazione combines it with the application's
            // AscDir to get the full log path.
            PATH_LOG = "hhntspj_check_integrazione.txt";
            ocleBusF = null;
        }

        #endregion


        public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bFiller1, string strFiller1, string strFiller2) {
            bool functionReturnValue = false;
            try {
                // The caller's filler arguments are ignored, and the base is always called with
                // false and empty strings. If the base fails, this returns false; any exception is
                // reported through GestErr and also gives false.
                if (base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, false, "", "") == false) {
                    functionReturnValue = false;
                    return functionReturnValue;
                }
                functionReturnValue = true;
            }
            catch (Exception exc) {
                ProjectData.SetProjectError(exc);
                object oThis = this;
                CLN__STD.GestErr(exc, ref oThis, "");
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }
        /// <summary>
        /// Check integrazioni
        /// </summary>
        public virtual void CheckIntegrazione() {
            string PATH_LOG_COMPLETO = "";
            string PATH_BEHHBUSF = "";
            System.Collections.Generic.List<string> lstAssembliesPresenti = new System.Collections.Generic.List<string>();
            System.Collections.Generic.List<string> lstAssembliesNonPresenti = new System.Collections.Generic.List<string>();

            PATH_LOG_COMPLETO = System.IO.Path.Combine(this.oApp.AscDir, PATH_LOG);
            // WriteAllText replaces any earlier log. Because this runs before the try, a write
            // failure reaches the caller rather than GestErr. The three line breaks sit inside the
            // custom format string and are copied to the output as literal characters.
            System.IO.File.WriteAllText(PATH_LOG_COMPLETO, "CHECK INTEGRAZIONE " + DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss" + "\r\n\r\n\r\n"));
            try {

                // Reference files are looked for in the folder of the current process's
                // executable, not in AscDir.
                PATH_BEHHBUSF = System.IO.Path.GetDirectoryName(System.Diagnostics.Process.GetCurrentProcess().MainModule.FileName);


                // A reflection-only load reads metadata without running the DLL;
                // GetReferencedAssemblies returns only its direct references.
                System.Reflection.AssemblyName[] array = System.Reflection.Assembly.ReflectionOnlyLoadFrom(System.IO.Path.Combine(PATH_BEHHBUSF, "BNHHBUSF.DLL")).GetReferencedAssemblies();
                for (int i = 0; i < array.Length; i++) {
                    System.Reflection.AssemblyName oAssemblyName = array[i];
                    // The filter uses Contains, so a name such as "Foo.System.Bar" is skipped as
                    // well as framework and DevExpress names.
                    if (!oAssemblyName.Name.Contains("DevExpress.") && !oAssemblyName.Name.Contains("System.") && oAssemblyName.Name != "System" && !oAssemblyName.Name.Contains("Microsoft.") && oAssemblyName.Name != "mscorlib") {
                        // Only a ".dll" file with exactly the reference's simple name in that
                        // folder counts as present.
                        if (System.IO.File.Exists(System.IO.Path.Combine(PATH_BEHHBUSF, oAssemblyName.Name + ".dll"))) {
                            lstAssembliesPresenti.Add(oAssemblyName.Name);
                        }
                        else {
                            lstAssembliesNonPresenti.Add(oAssemblyName.Name);
                        }
                    }
                }

                System.IO.File.AppendAllText(PATH_LOG_COMPLETO, "--------------------------------------------------" + "\r\n" + "FILE REFERENZIATI DALLA BEHHBUSF CHE SONO PRESENTI NELLA CARTELLA DI BUSINESS" + "\r\n");
                foreach (string assemblyName in lstAssembliesPresenti) {
                    System.IO.File.AppendAllText(PATH_LOG_COMPLETO, assemblyName + "\r\n");
                }
                System.IO.File.AppendAllText(PATH_LOG_COMPLETO, "--------------------------------------------------" + "\r\n" + "\r\n");

                CLEHHBUSF.pathLogCheckIntegrazione = PATH_LOG_COMPLETO;
                //TESTIAMO PRIMA LA RICERCA DEGLI ASSEMBLY CHE NON ESISTONO NELLA CARTELLA DI BUSINESS
                foreach (string assemblyName in lstAssembliesNonPresenti) {
                    // The trailing comma lets the simple name be passed where a display-style name
                    // is expected.
                    CLEHHBUSF.ResolveEventHandler(null, new ResolveEventArgs(assemblyName + ","));
                }
                // The flag is set after the probing loop and before the handler is attached for
                // real loads.
                CLEHHBUSF.bResolveEventHandlerTestato = true;
                AppDomain.CurrentDomain.AssemblyResolve += new ResolveEventHandler(CLEHHBUSF.ResolveEventHandler);

                try {
                    // If creation fails, a note is appended to the log and the method returns; the
                    // finally block still runs.
                    IstanziaObjBusf();
                }
                catch (Exception ex) {
                    ProjectData.SetProjectError(ex);
                    System.IO.File.AppendAllText(PATH_LOG_COMPLETO, "\r\nOggetto BEHHBUSF non creato, check integrazione non completato\r\n");
                    ProjectData.ClearProjectError();
                    return;
                }

                this.ocleBusF.Inizializzazione();
                // If the module is disabled, the method stops here; the log is opened in either
                // case.
                if (this.ocleBusF.IsModuloIntegrazioneAbilitato == false) return;
            }
            catch (Exception exc1) {
                ProjectData.SetProjectError(exc1);
                Exception exc3 = exc1;
                object oThis = this;
                CLN__STD.GestErr(exc3, ref oThis, "");
                ProjectData.ClearProjectError();
                return;
            }
            finally {
                CLEHHBUSF.pathLogCheckIntegrazione = "";
                CLEHHBUSF.bResolveEventHandlerTestato = false;
                try {
                    // If the entity was never created, ocleBusF is null, and the resulting
                    // exception is swallowed by the empty catch.
                    ocleBusF.Dispose();
                    ocleBusF = null;
                }
                catch (Exception exc) {
                    ProjectData.SetProjectError(exc);
                    ProjectData.ClearProjectError();
                }
                if (System.IO.File.Exists(PATH_LOG_COMPLETO)) {
                    // In SBC mode, the log path is sent as a remote event with the fixed event
                    // name; otherwise the shell opens the file locally.
                    if (CLEHHBUSF.IsSBC()) {
                        NTSEventArgs e = new NTSEventArgs(EVENTO_APERTURA_FILE_SBC, PATH_LOG_COMPLETO);
                        ThrowRemoteEvent(ref e);
                    }
                    else {
                        System.Diagnostics.Process.Start(PATH_LOG_COMPLETO);
                    }
                }
            }
        }

        /// <summary>
        /// Istanzio la business function se non è stato già fatto
        /// </summary>
        public virtual void IstanziaObjBusf() {
            string errTmp = "";
            object ocleBusFTmp = null;

            // On failure, the text in errTmp is put between pipe characters inside a translated
            // NTSException message.
            if (!CLN__STD.NTSIstanziaDll(this.oApp.ServerDir, this.oApp.NetDir, "***", "BEHHBUSF", ref ocleBusFTmp, ref errTmp, false, "", "")) {
                object oThis = this;
                throw new NTSException(oApp.Tr(ref oThis, 128607611686875000L, "ERRORE in fase di creazione Entity BEHHBUSF:" + "\r\n" + "|" + errTmp + "|"));
            }

            ocleBusF = (CLEHHBUSF)ocleBusFTmp;
            // Removing the handler before adding it keeps a single subscription if this method is
            // called again; removing a delegate that is absent has no effect.
            this.ocleBusF.RemoteEvent -= new NTSEventHandler(GestioneEccezioniBF);
            this.ocleBusF.RemoteEvent += new NTSEventHandler(GestioneEccezioniBF);
            // The entity shares this object's application, script engine and oCleComm, and Entity
            // links it back to this instance.
            ocleBusF.Init(ref this.oApp, ref this.oScript, ref this.oCleComm, "", false, "", "");
            ocleBusF.Entity = this;
        }


        /// <summary>
        /// Gestione eccezioni
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public virtual void GestioneEccezioniBF(object sender, ref NTSEventArgs e) {
            string Evento = e.TipoEvento;

            switch (Evento) {
                // Only this event type is absorbed; every other event is re-raised to this
                // entity's own listeners with the same arguments.
                case "IstanziaIntegrBF|":
                    break;
                default:
                    this.ThrowRemoteEvent(ref e);
                    break;
            }
        }

    }
}
