/*
 * Checks whether each business connection can take the integration package matching the framework
 * database version, then applies it. GetCompatibilita picks the standard catalogue entry for the
 * version (from disk or a passed XmlDocument) and the first custom entry; the private
 * VerificaCompatibilita turns them into one ClsIntegrazioneBF_BUS per connection with paths,
 * release id and blocking reasons. AggiornaIntegrazionBF runs that check, extracts the packages,
 * copies DLL, image, script and report folders, restores saved custom script sections, updates
 * each business and bumps Aggnumber. A shared error flag skips every later step once set; progress
 * goes out through ElaborazioneIntegrazione.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Xml;
using System.IO;

namespace GestoreFramework
{
    public class ClsBusIntegra
    {
        /// <summary>
        /// Start and end markers of the block that EliminaClasse_T comments out in .nts scripts.
        /// Both values begin with an apostrophe, so a line matches only where the marker text
        /// follows an apostrophe. A marker line that has already been prefixed with another
        /// apostrophe still matches.
        /// </summary>
        const string C_TNET_INIMOD_CLASS_T = "'TNET_INIMOD_CLASS_T";
        const string C_TNET_FINEMOD_CLASS_T = "'TNET_FINEMOD_CLASS_T";
        /// <summary>
        /// Start and end markers of a custom section inside script files. ReadScriptEsistenti
        /// matches them anywhere in a line, with no apostrophe required. replaceReference instead
        /// looks for the start marker with an apostrophe in front when it puts a saved section
        /// back.
        /// </summary>
        const string C_VELTADEX_PERS_REFERENCE_INIZIO = "VELTADEX_PERS_REFERENCE_INIZIO";
        const string C_VELTADEX_PERS_REFERENCE_FINE = "VELTADEX_PERS_REFERENCE_FINE";

        #region DECLARE EVENT

        /// <summary>
        /// Progress notification for AggiornaIntegrazionBF. It is declared with plain EventHandler,
        /// but every raise passes an EventArgsElaborazione carrying a step number and a
        /// description, so handlers must cast the arguments to read them.
        /// </summary>
        public event EventHandler ElaborazioneIntegrazione;

        /// <summary>
        /// Raises ElaborazioneIntegrazione only when a handler is attached, so the update runs the
        /// same with no listener. Being virtual, a subclass can override it to observe each step.
        /// </summary>
        protected virtual void OnElaborazioneIntegrazione(EventArgsElaborazione e)
        {
            if (ElaborazioneIntegrazione != null)
                this.ElaborazioneIntegrazione(this, e);
        }

        #endregion

        #region PUBLIC METHODS

        /// <summary>
        /// Fills dt with the releases that the standard catalogue declares for the current
        /// framework database version, followed by those listed in the custom catalogue. Columns
        /// are release id, business name and a flag: S for standard rows and N for custom rows.
        /// Passing null for XMLIntegrazioniSt makes GetCompatibilita read the standard catalogue
        /// from disk. Returns false with strErrore set when the version cannot be found, no
        /// standard entry matches, or any exception occurs.
        /// </summary>
        public static Boolean GetElencoCompatibilita(XmlDocument XMLIntegrazioniSt, ref System.Data.DataTable dt, ref String strErrore)
        {
            try
            {
                // The ref table is replaced, so a table passed in is dropped rather than extended;
                // on a later failure the caller still gets the new, possibly empty, table.
                dt = new System.Data.DataTable();

                dt.Columns.Add("ID Rilascio", typeof(string));
                dt.Columns.Add("Versione Business", typeof(string));
                dt.Columns.Add("Standard", typeof(string));

                IntegrazioniBusinessFile objIntegrazioneVerBF_ST = null;
                IntegrazioniBusinessFile objIntegrazioneVerBF_PERS = null;

                double versioneDatabase;
                // Without the database version no catalogue entry can be chosen, so the method
                // stops here with the ERRORES1609 description.
                if (!ClsFramework.TrovaVersioneDatabase(out versioneDatabase))
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1609);
                    return false;
                }

                // Resolves the standard entry whose vers equals the database version, and the
                // first entry of the custom catalogue when that file exists; errors come back
                // already described in strErrore.
                if (!GetCompatibilita(XMLIntegrazioniSt, versioneDatabase, ref objIntegrazioneVerBF_ST, ref objIntegrazioneVerBF_PERS, ref strErrore))
                    return false;

                // Standard rows are added before custom ones. The custom entry stays null when the
                // custom catalogue file is absent, and then only standard rows appear.
                AddRowToCompatibilita(dt, "S", objIntegrazioneVerBF_ST);
                if (objIntegrazioneVerBF_PERS != null)
                    AddRowToCompatibilita(dt, "N", objIntegrazioneVerBF_PERS);

                objIntegrazioneVerBF_PERS = null;
                objIntegrazioneVerBF_ST = null;

                return true;
            }
            catch (Exception ex)
            {
                // The exception text is appended, so a message already present in strErrore is
                // kept in front of it.
                strErrore = strErrore + ex.ToString() + Environment.NewLine;
                return false;
            }

        }

        /// <summary>
        /// Checks every business connection against a version number given by the caller instead of
        /// the one read from the database, so any version can be tested. After the shared check,
        /// each entry that did not match the catalogue is also marked as blocked. The result is
        /// false when any entry is incompatible or blocked, or when the shared check itself failed.
        /// </summary>
        public static Boolean VerificaCompatibilitaPreIstallazione(XmlDocument XMLIntegrazioniSt, double versioneDatabase, ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref String strErrore)
        {
            // A fresh list is set first because the inner call returns before building its own
            // list when no standard catalogue entry matches; the loop below then sees an empty
            // list rather than null.
            collIntegrazioni = new List<ClsIntegrazioneBF_BUS>();

            Boolean bRes = VerificaCompatibilita(XMLIntegrazioniSt, versioneDatabase, ref collIntegrazioni, ref strErrore);
            foreach (ClsIntegrazioneBF_BUS integrazione in collIntegrazioni)
            {
                if (!integrazione.Compatibile)
                {
                    bRes = false;
                    integrazione.AggiornamentoBloccato = true;
                    // The generic text is used only when no reason was recorded for the entry yet,
                    // so a more specific reason written by the checks is never overwritten.
                    if (string.IsNullOrEmpty(integrazione.Dettaglio))
                        integrazione.Dettaglio = "Database non compatibile";
                    // An incompatible entry has already turned the result false, so the blocked
                    // test below is skipped for it.
                    continue;
                }
                if (integrazione.AggiornamentoBloccato)
                    bRes = false;
            }
            return bRes;
        }

        /// <summary>
        /// Convenience overload: reads the current database version and checks it against the
        /// standard catalogue file on disk, since it passes a null document.
        /// </summary>
        public static Boolean VerificaCompatibilita(ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref String strErrore)
        {
            double versioneDB;
            if (!ClsFramework.TrovaVersioneDatabase(out versioneDB))
            {
                strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1609);
                return false;
            }
            return VerificaCompatibilita(null, versioneDB, ref collIntegrazioni, ref strErrore);
        }

        /// <summary>
        /// Resolves the standard and custom catalogue entries for versioneBF, then builds one
        /// ClsIntegrazioneBF_BUS per business connection through the private overload. A failure to
        /// resolve the entries returns false before the list is touched.
        /// </summary>
        public static Boolean VerificaCompatibilita(XmlDocument XMLIntegrazioniSt, double versioneBF, ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref String strErrore)
        {
            IntegrazioniBusinessFile objIntegrazioneVerBF_ST = null;
            IntegrazioniBusinessFile objIntegrazioneVerBF_PERS = null;

            if (!GetCompatibilita(XMLIntegrazioniSt, versioneBF, ref objIntegrazioneVerBF_ST, ref objIntegrazioneVerBF_PERS, ref strErrore))
                return false;

            return VerificaCompatibilita(objIntegrazioneVerBF_ST, objIntegrazioneVerBF_PERS, ref collIntegrazioni, ref strErrore);
        }

        /// <summary>
        /// Passes both log ids unchanged to the database layer. AggiornaIntegrazionBF returns such
        /// a pair through its ref arguments.
        /// </summary>
        public static DataTable GetLogAggiornamentoIntegrazioneBus(Int32 id_Inizio, Int32 id_Fine)
        {
            return DB.LOG_ATTIVITA_BUSINESSFILE.GetLogAggiornamentoIntegrazioneBus(id_Inizio, id_Fine);
        }

        /// <summary>
        /// Full update: passing false for aggiornaSoloScript keeps the DLL and image copies, the
        /// Aggnumber increment and the version file rewrite in the run.
        /// </summary>
        public Boolean AggiornaIntegrazionBF(ref Boolean baggiornamentoEffettuato, ref Int32 id_Inizio_log, ref Int32 id_Fine_log, ref String strErrore)
        {
            return AggiornaIntegrazionBF(ref baggiornamentoEffettuato, ref id_Inizio_log, ref id_Fine_log, false, ref strErrore);
        }

        /// <summary>
        /// Runs the whole integration update. It returns true with baggiornamentoEffettuato false
        /// when the pre-checks, the package extraction or the read-only reset fail, since nothing
        /// has been copied yet; false when a step of the update phase fails or an exception
        /// escapes; true with baggiornamentoEffettuato true only when every step succeeds. With
        /// aggiornaSoloScript true, DLL and image copies and the Aggnumber and version-file step
        /// are skipped, while scripts, reports, business updates and menus still run.
        /// </summary>
        public Boolean AggiornaIntegrazionBF(ref Boolean baggiornamentoEffettuato, ref Int32 id_Inizio_log, ref Int32 id_Fine_log, bool aggiornaSoloScript, ref String strErrore)
        {

            // Receives any error from the logging calls; it is never checked, so a logging failure
            // does not stop the update. The menu step near the end reuses it for its own error
            // text.
            String errore = "";
            // Outputs are reset at entry, so values left in them by an earlier call are lost even
            // when the method returns early.
            baggiornamentoEffettuato = false;
            strErrore = "";
            id_Inizio_log = 0;
            id_Fine_log = 0;
            try
            {
                // Step counter sent with each progress event. The second event, after the checks,
                // reuses step 1; the counter only rises once the copy phase starts.
                Int32 passo = 1;
                String descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1629);
                OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                // Only this first log call writes through id_Inizio_log; every later call passes
                // id_Fine_log, so whatever LogAttivita returns through the ref for later rows
                // keeps overwriting that one variable.
                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Inizio_log, ref errore);

                //ELENCO DI VERIFICHE_DA_ESEGUIRE STANDARD E PERSONALIZZATO...
                List<ClsIntegrazioneBF_BUS> collIntegrazioni = null;
                // Builds the per-business list against the current database version and the
                // standard catalogue file. On failure strErrore already holds the reasons recorded
                // by the check.
                if (!VerificaCompatibilita(ref collIntegrazioni, ref strErrore))
                {
                    //NON RITORNARE FALSE PERCHE BLOCCA IL PROCESSO DI ARCPROC MIGRATIONI
                    baggiornamentoEffettuato = false;
                    return true;
                }

                // The loop notes whether any entry was matched in the custom catalogue, which
                // decides whether the custom package must be extracted, and gathers the detail of
                // every entry that cannot be updated so all reasons are reported together.
                Boolean impossibileAggiornareAlmenoUnBusiness = false;
                bool bElencoIntegrazioniPers = false;
                foreach (ClsIntegrazioneBF_BUS integrazione in collIntegrazioni)
                {
                    if (integrazione.Personalizzato)
                        bElencoIntegrazioniPers = true;
                    if (!integrazione.Compatibile || integrazione.AggiornamentoBloccato)
                    {
                        strErrore = strErrore + integrazione.Dettaglio + Environment.NewLine;
                        impossibileAggiornareAlmenoUnBusiness = true;
                    }
                }

                //SE ALMENO UN BUSINESS NON E IN UNO STATO POSITIVO PER EFFETTUARE L'AGGIORNAMENTO ESCO
                if (impossibileAggiornareAlmenoUnBusiness)
                {
                    //NON RITORNARE FALSE PERCHE BLOCCA IL PROCESSO DI ARCPROC MIGRATIONI
                    baggiornamentoEffettuato = false;
                    return true;
                }

                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1630);
                OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1631);
                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                // The standard package always sits at INTEGRAZIONE\IntegrazioneBusStd.zip under
                // the application path; the extraction folder comes back through the ref argument.
                String pathZipFileST = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE");
                pathZipFileST = Path.Combine(pathZipFileST, "IntegrazioneBusStd.zip");
                String pathEstrattoIntegrazioneBF = "";

                if (!ClsZip.EstraiFileToPath(pathZipFileST, ref pathEstrattoIntegrazioneBF, ref strErrore))
                {
                    baggiornamentoEffettuato = false;
                    return true;
                }

                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1649, pathZipFileST, pathEstrattoIntegrazioneBF);
                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                // Failure here is handled like a failed extraction: no business has been touched,
                // so the method returns true with no update made.
                if (!GestoreFiles.ClsGestoreFiles.RemoveDirectoryReadOnly(pathEstrattoIntegrazioneBF, ref strErrore))
                {
                    baggiornamentoEffettuato = false;
                    return true;
                }

                // The standard package must contain a top folder named IntegrazioneBusStd; every
                // relative path from the catalogue is resolved under it. Example: PathDllZip
                // Dll\Net resolves to the extraction folder plus IntegrazioneBusStd\Dll\Net.
                String PathEstrattoIntegrazioneBFST = Path.Combine(pathEstrattoIntegrazioneBF, "IntegrazioneBusStd");
                String pathZipFilePERS = "";
                String pathEstrattoIntegrazioneBFPERS = "";
                String pathEstrattoIntegrazioneBFPERSBF = "";

                // The custom package is extracted only when at least one entry was matched in the
                // custom catalogue; otherwise its paths stay empty and the final cleanup skips it.
                if (bElencoIntegrazioniPers)
                {
                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1650);
                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                    pathZipFilePERS = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                    pathZipFilePERS = Path.Combine(pathZipFilePERS, "IntegrazioneBusPers.zip");

                    if (!ClsZip.EstraiFileToPath(pathZipFilePERS, ref pathEstrattoIntegrazioneBFPERS, ref strErrore))
                    {
                        baggiornamentoEffettuato = false;
                        return true;
                    }

                    // Only the script copy reads from the custom tree; a custom entry still takes
                    // its DLL, image and report folders from the standard package.
                    pathEstrattoIntegrazioneBFPERSBF = Path.Combine(pathEstrattoIntegrazioneBFPERS, "IntegrazioneBusPers");
                    if (!GestoreFiles.ClsGestoreFiles.RemoveDirectoryReadOnly(pathEstrattoIntegrazioneBFPERS, ref strErrore))
                    {
                        baggiornamentoEffettuato = false;
                        return true;
                    }

                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1651, pathZipFilePERS, pathEstrattoIntegrazioneBFPERS);
                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                }

                // Stop flag shared by the rest of the run: once any step sets it, each later step
                // for this and every following business is skipped, though the loops keep
                // iterating. The extraction cleanup and the final log row still run.
                Boolean bErroreDurantePhaseAggiornamento = false;
                String ultimoErroreAggiornamento = "";
                passo += 1;
                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1633);
                OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                // Per-business file phase in fixed order: DLLs, images, scripts, reports. Each
                // step runs only if the flag is still clear, so a failed DLL copy for the second
                // business leaves it and every later business with no images, scripts or reports
                // copied.
                foreach (ClsIntegrazioneBF_BUS integrazioneBF in collIntegrazioni)
                {
                    // SE UNA COPIA NON E ANDATA MI FERMO,...
                    if (!bErroreDurantePhaseAggiornamento)
                    {
                        ultimoErroreAggiornamento = "";
                        passo += 1;
                        descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1634, integrazioneBF.ArcProc);
                        OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                        DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                    }

                    if (!bErroreDurantePhaseAggiornamento && !aggiornaSoloScript)
                    {
                        // DLLs go into PathAgg, or into its Pers subfolder when that subfolder
                        // already exists. Example: with PathAgg D:\Bus\Agg and D:\Bus\Agg\Pers
                        // present, the files land in D:\Bus\Agg\Pers; without Pers they land in
                        // D:\Bus\Agg.
                        String WorkPathDLL = Path.Combine(PathEstrattoIntegrazioneBFST, integrazioneBF.PathDllZip);
                        String PatharcProcAggDLL = integrazioneBF.PathAgg;
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(Path.Combine(PatharcProcAggDLL, "Pers"), false))
                            PatharcProcAggDLL = Path.Combine(PatharcProcAggDLL, "Pers");

                        if (!GestoreFiles.ClsGestoreFiles.CopiaDirectory(WorkPathDLL, PatharcProcAggDLL, true, ref ultimoErroreAggiornamento, false, true))
                        {
                            // The message names PathAgg itself, not the Pers subfolder used as the
                            // target.
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1642, integrazioneBF.ArcProc, integrazioneBF.PathAgg, ultimoErroreAggiornamento);
                            strErrore = strErrore + descrizionePasso + Environment.NewLine;
                            bErroreDurantePhaseAggiornamento = true;
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }
                        else
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1635, integrazioneBF.ArcProc, integrazioneBF.PathAgg);
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }

                    }

                    if (!bErroreDurantePhaseAggiornamento && !aggiornaSoloScript)
                    {
                        // Images follow the same target rule as the DLLs: PathAgg, or its Pers
                        // subfolder when present.
                        String WorkPathIMG = Path.Combine(PathEstrattoIntegrazioneBFST, integrazioneBF.PathImgZip);
                        String PatharcProcAggIMG = integrazioneBF.PathAgg;
                        if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(Path.Combine(PatharcProcAggIMG, "Pers"), false))
                            PatharcProcAggIMG = Path.Combine(PatharcProcAggIMG, "Pers");
                        if (!GestoreFiles.ClsGestoreFiles.CopiaDirectory(WorkPathIMG, PatharcProcAggIMG, true, ref ultimoErroreAggiornamento, false, true))
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1637, integrazioneBF.ArcProc, integrazioneBF.PathAgg, ultimoErroreAggiornamento);
                            strErrore = strErrore + descrizionePasso + Environment.NewLine;
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                            // An image copy failure adds two lines to strErrore: the formatted
                            // description and a plain line with the business name and the copy
                            // error.
                            strErrore = strErrore + "Aggiornamento ArcProc in corso. Arc Proc: '" + integrazioneBF.ArcProc + "' Errore: " + ultimoErroreAggiornamento + Environment.NewLine;
                            bErroreDurantePhaseAggiornamento = true;
                        }
                        else
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1636, integrazioneBF.ArcProc, integrazioneBF.PathAgg);
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }
                    }

                    if (!bErroreDurantePhaseAggiornamento)
                    {
                        //PATH DEI NUOVI SCRIPT.
                        String PathScriptAggiornamentoBF = Path.Combine(PathEstrattoIntegrazioneBFST, integrazioneBF.PathScriptZip);
                        // Custom entries take their new scripts from the custom package, using the
                        // same relative script path from the catalogue.
                        if (integrazioneBF.Personalizzato)
                            PathScriptAggiornamentoBF = Path.Combine(pathEstrattoIntegrazioneBFPERSBF, integrazioneBF.PathScriptZip);

                        //PATH DEI VECCCHI SCRIT.
                        String pathCartellaScripDestinazione = Path.GetDirectoryName(integrazioneBF.PathRpt);
                        // The script folder is the Script folder beside the report folder: PathRpt
                        // D:\Bus\Rpt gives D:\Bus\Script. The compatibility check validated SCRIPT
                        // in the same parent, which names this folder where paths are
                        // case-insensitive.
                        pathCartellaScripDestinazione = Path.Combine(pathCartellaScripDestinazione, "Script");

                        //VARIABILE I TIPO LIST PER MEMORIZZARE EVENTUALI INTEGRAZIONI PERSONALIZZATE PRESENTI NEI VECCHI AGGIORNAMENTI BF.
                        List<Script> ElencodScriptPersonalizzati = new List<Script>();

                        // Custom sections are read from the current scripts before anything is
                        // overwritten, so they can be put back into the new scripts after the
                        // copy.
                        if (!ReadScriptEsistenti(pathCartellaScripDestinazione, ref ElencodScriptPersonalizzati, ref ultimoErroreAggiornamento))
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1639, integrazioneBF.ArcProc, pathCartellaScripDestinazione, ultimoErroreAggiornamento);
                            strErrore = strErrore + descrizionePasso + Environment.NewLine;
                            bErroreDurantePhaseAggiornamento = true;
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }

                        if (!bErroreDurantePhaseAggiornamento)
                        {
                            // The backup lives inside the script folder itself; a backup from an
                            // earlier run is removed first, so the backup holds the scripts as
                            // they were just before this run.
                            String pathScripBackup = Path.Combine(pathCartellaScripDestinazione, "SCRIPT_BACKUP");
                            if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathScripBackup, false))
                            {
                                //PRIMA CANCELLO GLI ATTRIBUTI READONLY DELLA CARTELLA...
                                GestoreFiles.ClsGestoreFiles.CancellaAttributiFile(pathScripBackup);
                                //POI LA CANCELLO FISICAMENTE...
                                GestoreFiles.ClsGestoreFiles.DeleteDirectory(pathScripBackup, false);
                            }

                            //BACKUP DEI VECCHI SCRIP
                            Boolean bElimina = false;
                            if (!GestoreFiles.ClsGestoreFiles.CopiaDirectory(pathCartellaScripDestinazione, pathScripBackup, bElimina, ref ultimoErroreAggiornamento, false, true))
                            {
                                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1639, integrazioneBF.ArcProc, pathCartellaScripDestinazione, ultimoErroreAggiornamento);
                                strErrore = strErrore + descrizionePasso + Environment.NewLine;
                                bErroreDurantePhaseAggiornamento = true;
                                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                            }

                            if (!bErroreDurantePhaseAggiornamento)
                            {
                                //COPIO I NUOVI SCRIPT IN QUELLO DI DESTINAZIONE 
                                bElimina = false;
                                // New scripts are copied over the live script folder only after
                                // the backup has succeeded.
                                if (!GestoreFiles.ClsGestoreFiles.CopiaDirectory(PathScriptAggiornamentoBF, pathCartellaScripDestinazione, bElimina, ref ultimoErroreAggiornamento, false, true))
                                {
                                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1639, integrazioneBF.ArcProc, pathCartellaScripDestinazione, ultimoErroreAggiornamento);
                                    strErrore = strErrore + descrizionePasso + Environment.NewLine;
                                    bErroreDurantePhaseAggiornamento = true;
                                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                }
                                else
                                {
                                    String err = "";

                                    // The _T block is commented out only for businesses that are
                                    // not SBC; for SBC businesses the copied scripts are left as
                                    // delivered.
                                    if (!integrazioneBF.IsSBC)
                                    {
                                        if (!EliminaClasse_T(pathCartellaScripDestinazione, ref err))
                                        {
                                            strErrore = strErrore + err + Environment.NewLine;
                                            bErroreDurantePhaseAggiornamento = true;
                                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, err, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                        }
                                    }

                                    // Runs after the _T step, so saved custom sections are put
                                    // back whether or not any _T block was found; a failure in
                                    // either step sets the stop flag for everything after this
                                    // block.
                                    if (!replaceReference(pathCartellaScripDestinazione, ElencodScriptPersonalizzati, ref err))
                                    {
                                        strErrore = strErrore + err + Environment.NewLine;
                                        bErroreDurantePhaseAggiornamento = true;
                                        DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, err, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                    }

                                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1638, integrazioneBF.ArcProc, pathCartellaScripDestinazione);
                                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                }

                            }
                        }

                    }

                    if (!bErroreDurantePhaseAggiornamento)
                    {
                        ultimoErroreAggiornamento = "";

                        String WorkPathRPT = Path.Combine(PathEstrattoIntegrazioneBFST, integrazioneBF.PathRptZip);
                        // Reports always go into the Pers subfolder of PathRpt; unlike the DLL and
                        // image steps there is no check that Pers already exists.
                        String PathRPT = Path.Combine(integrazioneBF.PathRpt, "Pers");

                        if (!GestoreFiles.ClsGestoreFiles.CopiaDirectory(WorkPathRPT, PathRPT, true, ref ultimoErroreAggiornamento, false, true))
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1641, integrazioneBF.ArcProc, PathRPT, ultimoErroreAggiornamento);
                            strErrore = strErrore + descrizionePasso + Environment.NewLine;
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                            bErroreDurantePhaseAggiornamento = true;
                        }
                        else
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1640, integrazioneBF.ArcProc, PathRPT);
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }

                    }

                }

                // One instance serves both update passes below: first for each checked entry, then
                // for every connection in the list it returns itself.
                ClsBusConnessioni objBusConnessioni = new ClsBusConnessioni();

                if (!bErroreDurantePhaseAggiornamento)
                {
                    passo += 1;
                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1652);
                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                    OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                    passo += 1;
                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1653);
                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                    OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                    // NumeroGiorniRecuperoEmailFePassive is filled at most once per run, and only
                    // when the parameter record exists and still has no value. The first business
                    // whose update succeeds and whose query yields a number sets it; later
                    // businesses then leave it alone.
                    Boolean updateEmailFePassive = false;
                    ClsParametri pAm = ClsParametri.GetRecordParametri();
                    if (pAm != null && pAm.NumeroGiorniRecuperoEmailFePassive == null)
                        updateEmailFePassive = true;

                    foreach (ClsIntegrazioneBF_BUS integrazioneBF in collIntegrazioni)
                    {
                        ultimoErroreAggiornamento = "";
                        if (!bErroreDurantePhaseAggiornamento)
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1643, integrazioneBF.ArcProc);
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                            // Updates the business named by ArcProc; a failure sets the stop flag,
                            // so the businesses after it in the list are skipped for the rest of
                            // this loop.
                            if (objBusConnessioni.AggiornamentoBusiness(integrazioneBF.ArcProc, false, true, ref ultimoErroreAggiornamento))
                            {
                                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1644, integrazioneBF.ArcProc);
                                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                                if (updateEmailFePassive)
                                {
                                    String gg = "";
                                    String emailSDI = "";
                                    if (ClsBusConnessioni.BusGetValoreGGMaxGiorniFAEP(integrazioneBF.ArcProc, ref gg, ref emailSDI))
                                    {
                                        // An empty value falls back to 30 days, so a business that
                                        // returns no value still fills the parameter. A value that
                                        // is not a whole number leaves it empty and the next
                                        // business is tried.
                                        if (string.IsNullOrEmpty(gg))
                                            gg = "30";

                                        if (!string.IsNullOrEmpty(gg))
                                        {
                                            Int32 intScaricaFE = 0;
                                            if (Int32.TryParse(gg, out intScaricaFE))
                                            {
                                                pAm.NumeroGiorniRecuperoEmailFePassive = intScaricaFE;
                                                pAm.Update();
                                                updateEmailFePassive = false;
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                strErrore = strErrore + ultimoErroreAggiornamento + Environment.NewLine;
                                // The logged description carries the whole accumulated strErrore,
                                // not only this business's error.
                                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1655, integrazioneBF.ArcProc, strErrore);
                                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                bErroreDurantePhaseAggiornamento = true;
                            }
                        }
                    }
                }

                // Second pass over the connection list returned by GetAllCollection(false). Unlike
                // the loop above, a failure here does not skip the remaining connections: each one
                // is still updated and checked for links, and only the overall result is affected.
                if (!bErroreDurantePhaseAggiornamento)
                {
                    foreach (ClsBusConnessioni objBus in objBusConnessioni.GetAllCollection(false))
                    {
                        ultimoErroreAggiornamento = "";

                        descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1645, objBus.AziendaBusiness);
                        DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);

                        if (objBusConnessioni.AggiornamentoBusiness(objBus.AziendaBusiness, false, false, ref ultimoErroreAggiornamento))
                        {
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1646, objBus.AziendaBusiness);
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }
                        else
                        {
                            strErrore = strErrore + ultimoErroreAggiornamento + Environment.NewLine;
                            bErroreDurantePhaseAggiornamento = true;
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1656, objBus.AziendaBusiness, strErrore);
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }

                        ClsTestaAssociazioneCategoriaGestionale objClsTestaAssociazioneCategoriaGestionale = new ClsTestaAssociazioneCategoriaGestionale(this);
                        DB.BUS_LinkOggettiCategorie_Collection collOggCat = DB.BUS_LinkOggettiCategorie.GetAllCollection(objBus.AziendaBusiness);
                        DB.BUS_LinkTabBaseTabGestionale_Collection collTabBaseTabGest = DB.BUS_LinkTabBaseTabGestionale.GetAllCollection(objBus.AziendaBusiness);
                        // Database links are created only when the business has rows in neither
                        // link table, so a business that already has links of either kind is left
                        // as it is.
                        if (collTabBaseTabGest == null || collTabBaseTabGest.Count == 0)
                        {
                            if (collOggCat == null || collOggCat.Count == 0)
                            {
                                if (objBusConnessioni.CreaCollegamentiDatabaseBusiness(objBus.AziendaBusiness))
                                {
                                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1666, objBus.AziendaBusiness);
                                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                }
                                else
                                {
                                    strErrore = strErrore + ultimoErroreAggiornamento + Environment.NewLine;
                                    bErroreDurantePhaseAggiornamento = true;
                                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1665, objBus.AziendaBusiness, strErrore);
                                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                                }
                            }
                        }
                    }
                }

                // Skipped when only scripts are updated, so Aggnumber and the version file then
                // keep their previous content.
                if (!bErroreDurantePhaseAggiornamento && !aggiornaSoloScript)
                {
                    passo += 1;
                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1654);
                    OnElaborazioneIntegrazione(new EventArgsElaborazione(passo, descrizionePasso));

                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                    // ////////////////////////////////////////////////////////////////////
                    // INCREMENTO DI UN UNITA IL NUMERO DI AGGIORNAMENTO DEL BUSINESS NEL FILE AGGNUMBER...
                    // ////////////////////////////////////////////////////////////////////
                    foreach (ClsIntegrazioneBF_BUS integrazioneBF in collIntegrazioni)
                    {
                        try
                        {
                            // Aggnumber holds a counter followed by optional text. The leading
                            // digits are split off at the first non-digit, incremented and written
                            // back with the rest unchanged. Examples: 41 gives 42; 41a gives 42a.
                            // A file that starts with a letter, or an empty file, fails to parse
                            // and stops the run. The content is trimmed first, so surrounding
                            // whitespace and line breaks are not written back.
                            String righProgressivo = File.ReadAllText(integrazioneBF.PathFileAggNumber);
                            righProgressivo = righProgressivo.Trim();
                            Int32 posSplit = 0;
                            foreach (var c in righProgressivo)
                            {
                                Int32 ret = 0;
                                if (!Int32.TryParse(c.ToString(), out ret))
                                {
                                    // IndexOf finds the first occurrence of this character; every
                                    // character before it is a digit, so that first occurrence is
                                    // the current position.
                                    posSplit = righProgressivo.IndexOf(c);
                                    break;
                                }
                            }
                            String n1 = "";
                            String n2 = "";
                            // A split position of zero means either all characters are digits or
                            // the very first one is not; both cases send the whole text to the
                            // parse.
                            if (posSplit > 0)
                            {
                                n1 = righProgressivo.Substring(0, posSplit);
                                n2 = righProgressivo.Substring(posSplit);
                            }
                            else
                            {
                                n1 = righProgressivo;
                            }
                            Int32 totale = 0;
                            if (Int32.TryParse(n1, out totale))
                            {
                                totale += 1;
                                righProgressivo = totale.ToString() + n2;

                                File.WriteAllText(integrazioneBF.PathFileAggNumber, righProgressivo);
                                passo += 1;
                                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1647, integrazioneBF.PathFileAggNumber);
                                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                            }
                            else
                            {
                                descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1648, integrazioneBF.PathFileAggNumber, "");
                                strErrore = strErrore + descrizionePasso + Environment.NewLine;
                                bErroreDurantePhaseAggiornamento = true;
                                DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                            }

                        }
                        catch (Exception ex)
                        {
                            // Each business has its own catch, so a read or write error on one
                            // Aggnumber file sets the stop flag without leaving the loop; the
                            // version file below is still rewritten for that business and the
                            // later ones.
                            descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1648, integrazioneBF.PathFileAggNumber, ex.ToString());
                            strErrore = strErrore + descrizionePasso + Environment.NewLine;
                            bErroreDurantePhaseAggiornamento = true;
                            DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                        }

                        // ////////////////////////////////////////////////////////////////////
                        // CANCELLO IL FILE DELLA VERSIONE 
                        // ////////////////////////////////////////////////////////////////////
                        String strPathFile = Path.GetDirectoryName(integrazioneBF.PathRpt);
                        // The version file sits beside the scripts as
                        // Script\IntegrazioneBusFile.txt. It is deleted first and rewritten only
                        // when the database version can be read; if that lookup fails the business
                        // is left with no version file. The number is formatted with the current
                        // culture, so 3.5 is written as BF:3,5 under a culture that uses a decimal
                        // comma.
                        strPathFile = Path.Combine(strPathFile, "Script");
                        strPathFile = Path.Combine(strPathFile, "IntegrazioneBusFile.txt");

                        if (File.Exists(strPathFile))
                            File.Delete(strPathFile);

                        Double numVersioneBus = 0;
                        if (ClsFramework.TrovaVersioneDatabase(out numVersioneBus))
                        {
                            String strTextToWrite = "BF:" + numVersioneBus.ToString() + Environment.NewLine;
                            File.WriteAllText(strPathFile, strTextToWrite);
                        }

                        //fine ciclo business...
                    }
                }

                if (!bErroreDurantePhaseAggiornamento)
                {
                    // Menus are built for every connection from GetAllCollection(true) that has a
                    // menu position; a failure is recorded and the loop goes on with the remaining
                    // connections.
                    ClsBusConnessioni objBusConnessioniCreaMenuFE = new ClsBusConnessioni();
                    foreach (ClsBusConnessioni objBus in objBusConnessioniCreaMenuFE.GetAllCollection(true))
                    {
                        errore = "";
                        if (!String.IsNullOrEmpty(objBus.PosMenuFeBus))
                        {
                            if (!DB.QueryCustom.BusCreaMenuFE(objBus.PosMenuFeBus, objBus.AziendaBusiness, ref errore))
                            {
                                bErroreDurantePhaseAggiornamento = true;
                                strErrore = strErrore + "Errore in fase di creazione dei menu, nel database :'" + objBus.AziendaBusiness + "' Errore: '" + errore + "' " + Environment.NewLine;
                            }
                        }
                    }
                }

                // The extracted folders are removed whether the update phase succeeded or failed,
                // as long as no exception escaped it.
                GestoreFiles.ClsGestoreFiles.DeleteDirectory(pathEstrattoIntegrazioneBF, false);
                if (pathEstrattoIntegrazioneBFPERS != "")
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(pathEstrattoIntegrazioneBFPERS, false);

                // The final log row records success or the full accumulated error text; false here
                // reports a failure inside the update phase, unlike the early returns above.
                if (!bErroreDurantePhaseAggiornamento)
                {
                    baggiornamentoEffettuato = true;
                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1116);
                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                    return true;
                }
                else
                {
                    descrizionePasso = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1117, strErrore);
                    DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(ClsFramework.CodiceDitta, ClsFramework.Login, DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN, descrizionePasso, "", DB.LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString(), ref id_Fine_log, ref errore);
                    return false;
                }
            }
            catch (Exception ex)
            {
                // An exception anywhere above ends the run with false and skips the extraction
                // cleanup and the final log row.
                strErrore = strErrore + ex.ToString() + Environment.NewLine;
                baggiornamentoEffettuato = false;
                return false;
            }
        }
        #endregion

        #region PRIVATE METHODS

        /// <summary>
        /// Collects, for each file in the script folder, the custom section marked by the start and
        /// end markers. All files are scanned, not only .nts ones. The last line containing each
        /// marker is used, and the text kept runs from the start-marker line up to the line before
        /// the end marker. A file with no start marker, no end marker or nothing between the two
        /// adds nothing. A missing folder or unreadable file returns false with err set.
        /// </summary>
        private Boolean ReadScriptEsistenti(String pathScripDestinazione, ref List<Script> ElencodScriptPersonalizzati, ref String err)
        {
            try
            {
                //VARIABILE I TIPO LIST PER MEMORIZZARE EVENTUALI INTEGRAZIONI PERSONALIZZATE PRESENTI NEI VECCHI AGGIORNAMENTI BF.

                ElencodScriptPersonalizzati = new List<Script>();

                //PATH DEI VECCCHI SCRIT.
                DirectoryInfo dir = new DirectoryInfo(pathScripDestinazione);

                //LOOP DEI FILE ALL'INTERNO DELLA CARTELLA SCRIPT, PER TROVARE LE EVENTUALI MODIFICHE PERSONALIZZATE. 

                foreach (FileInfo file in dir.GetFiles())
                {
                    //STRINGA IN CUI SALVO LE MODIFICHE PERSONALIZZATE
                    String personalizzazione = "";

                    //BOOLEAN DI VERIFICA SE LO SCRIP E STATO PERSONALIZZATO O MENO
                    if (File.ReadAllLines(file.FullName).Any(line => line.Contains(C_VELTADEX_PERS_REFERENCE_INIZIO)))
                    {

                        //VARIABILE DI TIPO ARRAY PER TROVARE LA POSIZIONE DELLA SCRINGA IN CUI TROVO VELTADEX_PERS_REFERENCE_INIZIO
                        string[] lines = File.ReadAllLines(file.FullName);

                        //INDICE DELLE RIGHE , DOVE CONTASEGNALA IL NUMERO DELLA RIGA
                        Int32 indexRowPersonalizzazioneInizio = -1;
                        Int32 indexRowPersonalizzazioneFine = -1;

                        // Each loop keeps the last matching line, so with a marker repeated in a
                        // file only its last occurrence counts; a missing end marker leaves -1 and
                        // fails the test below.
                        foreach (var item in lines.Select((text, index) => new { text, index = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_PERS_REFERENCE_INIZIO)))
                        {
                            //INDICE DI RIGA DOVE TROVO VELTADEX_PERS_REFERENCE_INIZIO
                            indexRowPersonalizzazioneInizio = item.index;
                        }
                        foreach (var item in lines.Select((text, index) => new { text, index = index + 1 }).Where(x => x.text.Contains(C_VELTADEX_PERS_REFERENCE_FINE)))
                        {
                            //INDICE DI RIGA DOVE TROVO VELTADEX_PERS_REFERENCE_FINE
                            indexRowPersonalizzazioneFine = item.index;
                        }

                        if (indexRowPersonalizzazioneFine > (indexRowPersonalizzazioneInizio + 1))
                        {
                            //Stringa alla variabile "Personalizzazione"
                            for (int i = indexRowPersonalizzazioneInizio - 1; i < indexRowPersonalizzazioneFine - 1; i++)
                            {
                                if (personalizzazione != "")
                                {
                                    personalizzazione += Environment.NewLine;
                                }
                                personalizzazione += lines[i];
                            }
                        }

                        // The text is empty only when the range test failed, since a range that is
                        // taken always includes the start-marker line.
                        if (personalizzazione.ToString().Trim() == "")
                            continue;
                        //aggiungo nella lista , la personalizzazio piu il nome del file nts personalizzato
                        ElencodScriptPersonalizzati.Add(new Script(file.Name, personalizzazione));
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella lettura dei file .Nts Path: '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Comments out, in each .nts file of the script folder, the block from the last line
        /// containing the start marker through the last line containing the end marker, both
        /// included, by putting an apostrophe at the start of each line. Files without the start
        /// marker, without an end marker, or with the end before the start are left untouched. A
        /// folder or file error returns false with err set.
        /// </summary>
        private Boolean EliminaClasse_T(String pathScripDestinazione, ref String err)
        {
            try
            {
                //PATH DEI VECCCHI SCRIT.
                DirectoryInfo dir = new DirectoryInfo(pathScripDestinazione);

                //LOOP DEI FILE .NTS ALL'INTERNO DELLA CARTELLA SCRIPT, PER TROVARE LA CLASSE _T. 
                foreach (FileInfo file in dir.GetFiles("*.nts"))
                {
                    if (File.ReadAllLines(file.FullName).Any(line => line.Contains(C_TNET_INIMOD_CLASS_T)))
                    {

                        //VARIABILE DI TIPO ARRAY PER TROVARE LA POSIZIONE DELLA SCRINGA IN CUI TROVO TNET_INIMOD_CLASS_T
                        string[] lines = File.ReadAllLines(file.FullName);

                        //INDICE DELLE RIGHE , DOVE CONTASEGNALA IL NUMERO DELLA RIGA
                        Int32 indexRowPersonalizzazioneInizio = -1;
                        Int32 indexRowPersonalizzazioneFine = -1;

                        foreach (var item in lines.Select((text, index) => new { text, index = index + 1 }).Where(x => x.text.Contains(C_TNET_INIMOD_CLASS_T)))
                        {
                            //INDICE DI RIGA DOVE TROVO TNET_INIMOD_CLASS_T
                            indexRowPersonalizzazioneInizio = item.index;
                        }
                        foreach (var item in lines.Select((text, index) => new { text, index = index + 1 }).Where(x => x.text.Contains(C_TNET_FINEMOD_CLASS_T)))
                        {
                            //INDICE DI RIGA DOVE TROVO TNET_FINEMOD_CLASS_T
                            indexRowPersonalizzazioneFine = item.index;
                        }

                        if (indexRowPersonalizzazioneFine > indexRowPersonalizzazioneInizio)
                        {
                            //COMMENTO LE RIGHE DELLA CLASSE _T
                            for (int i = indexRowPersonalizzazioneInizio - 1; i < indexRowPersonalizzazioneFine; i++)
                            {
                                lines[i] = "'" + lines[i];
                            }

                            // The file is rewritten only when a block was found; other files are
                            // not written at all.
                            File.WriteAllLines(file.FullName, lines);
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella modifica dei file.nts per la classe _T in '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Puts each saved custom section back into the new script with the same file name. If the
        /// new text already contains the section, its text is written back unchanged; otherwise
        /// every occurrence of the start marker preceded by an apostrophe is replaced by the saved
        /// section, which itself begins with the old start-marker line. Example: new lines START,
        /// END with saved lines START, foo, bar give START, foo, bar, END. A saved file name
        /// missing from the new scripts throws, returns false and leaves the later sections
        /// unapplied.
        /// </summary>
        private Boolean replaceReference(String pathScripDestinazione, List<Script> ElencodScriptPersonalizzati, ref String err)
        {
            try
            {
                // A null or empty list means no custom sections were found, and the method returns
                // true without touching any file.
                if(ElencodScriptPersonalizzati != null && ElencodScriptPersonalizzati.Count > 0)
                {
                    foreach(Script S in ElencodScriptPersonalizzati)
                    {
                        String nomeScript = Path.Combine(pathScripDestinazione, S.NomeScript);
                        String text = File.ReadAllText(nomeScript);

                        String personalizzazioneIniziale = "'VELTADEX_PERS_REFERENCE_INIZIO";
                        if (!text.Contains(S.Personalizzazione))
                            text = text.Replace(personalizzazioneIniziale, S.Personalizzazione);

                        File.WriteAllText(nomeScript, text);
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = "Errore nella modifica dei file.nts per la classe _T in '" + pathScripDestinazione + "'. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Looks up objInt.ID_Rilascio in the standard catalogue entry, in both its BusNet and
        /// BusCube lists. Only when neither list holds the id is the custom entry searched, and a
        /// match there marks the business as custom. A match sets the relative package paths and
        /// the business name and marks the entry compatible; no match blocks it with a version
        /// message. Returns false only when an exception occurs, with its text in errore.
        /// </summary>
        private static Boolean FindVersione(IntegrazioniBusinessFile objIntegrazioneVerBF, IntegrazioniBusinessFile objIntegrazioneVerBF_PERS, ref ClsIntegrazioneBF_BUS objInt, ref String errore)
        {
            try
            {
                Int32 idBusInetgrazione = objInt.ID_Rilascio;
                IntegrazioniBusinessFileBusNetBus objBusNet = null;
                IntegrazioniBusinessFileBusCubeBus objBusCube = null;

                if (objIntegrazioneVerBF != null)
                {
                    if (objIntegrazioneVerBF.BusNet != null && objIntegrazioneVerBF.BusNet.Bus != null)
                        objBusNet = objIntegrazioneVerBF.BusNet.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);

                    if (objIntegrazioneVerBF.BusCube != null && objIntegrazioneVerBF.BusCube.Bus != null)
                        objBusCube = objIntegrazioneVerBF.BusCube.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);
                }

                if (objBusNet == null && objBusCube == null)
                {
                    if (objIntegrazioneVerBF_PERS != null)
                    {
                        if (objIntegrazioneVerBF_PERS.BusNet != null && objIntegrazioneVerBF_PERS.BusNet.Bus != null)
                            objBusNet = objIntegrazioneVerBF_PERS.BusNet.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);

                        if (objIntegrazioneVerBF_PERS.BusCube != null && objIntegrazioneVerBF_PERS.BusCube.Bus != null)
                            objBusCube = objIntegrazioneVerBF_PERS.BusCube.Bus.FirstOrDefault(x => x.ID_RILASCIO == idBusInetgrazione);
                    }

                    if (objBusNet != null || objBusCube != null)
                        objInt.Personalizzato = true;
                }

                // Each relative path starts from the section-level value and is replaced by the
                // business-level one when that is not empty. The section values are read from the
                // standard entry even for a custom match. The script path has no section default,
                // so it keeps its earlier value when the business gives none.
                if (objBusNet != null)
                {
                    objInt.PathDllZip = objIntegrazioneVerBF.BusNet.PathRelativoDll.Trim();
                    objInt.PathImgZip = objIntegrazioneVerBF.BusNet.PathRelativoImg.Trim();
                    objInt.PathRptZip = objIntegrazioneVerBF.BusNet.PathRelativoReport.Trim();

                    // Example: id 120 in BusNet with an empty PathRelativoDll, under a section
                    // whose PathRelativoDll is Dll, gives PathDllZip Dll.
                    if (!string.IsNullOrEmpty(objBusNet.PathRelativoDll))
                        objInt.PathDllZip = objBusNet.PathRelativoDll.Trim();
                    if (!string.IsNullOrEmpty(objBusNet.PathRelativoImg))
                        objInt.PathImgZip = objBusNet.PathRelativoImg.Trim();
                    if (!string.IsNullOrEmpty(objBusNet.PathRelativoReport))
                        objInt.PathRptZip = objBusNet.PathRelativoReport.Trim();
                    if (!string.IsNullOrEmpty(objBusNet.PathRelativoScript))
                        objInt.PathScriptZip = objBusNet.PathRelativoScript.Trim();

                    objInt.VersioneBusiness = objBusNet.NOME;
                    objInt.Compatibile = true;
                }

                // When the id appears in both lists, BusCube is applied after BusNet, so its paths
                // and name are the ones kept.
                if (objBusCube != null)
                {
                    objInt.PathDllZip = objIntegrazioneVerBF.BusCube.PathRelativoDll.Trim();
                    objInt.PathImgZip = objIntegrazioneVerBF.BusCube.PathRelativoImg.Trim();
                    objInt.PathRptZip = objIntegrazioneVerBF.BusCube.PathRelativoReport.Trim();

                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoDll))
                        objInt.PathDllZip = objBusCube.PathRelativoDll.Trim();
                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoImg))
                        objInt.PathImgZip = objBusCube.PathRelativoImg.Trim();
                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoReport))
                        objInt.PathRptZip = objBusCube.PathRelativoReport.Trim();
                    if (!string.IsNullOrEmpty(objBusCube.PathRelativoScript))
                        objInt.PathScriptZip = objBusCube.PathRelativoScript.Trim();

                    objInt.VersioneBusiness = objBusCube.NOME;
                    objInt.Compatibile = true;
                }

                // Within this method Compatibile is set only by a match above, so an id found in
                // neither catalogue blocks the entry and appends the version message to any
                // earlier detail.
                if (!objInt.Compatibile)
                {
                    objInt.AggiornamentoBloccato = true;
                    objInt.Dettaglio = objInt.Dettaglio + "Versione non compatibile." + Environment.NewLine;
                }

                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Builds one ClsIntegrazioneBF_BUS per connection returned by GetAllCollection(true),
        /// filling business name, paths and SBC flag and recording in Dettaglio every reason the
        /// business cannot be updated. Every entry is built even when some fail, so callers can
        /// list them all. The result is false when any entry is blocked or incompatible, or when a
        /// connection from GetAllCollection(false) fails validation. An empty list from either call
        /// stops early with its own message.
        /// </summary>
        private static Boolean VerificaCompatibilita(IntegrazioniBusinessFile objIntegrazioneVerBF, IntegrazioniBusinessFile objIntegrazioneVerBF_PERS, ref List<ClsIntegrazioneBF_BUS> collIntegrazioni, ref String strErrore)
        {
            try
            {
                collIntegrazioni = new List<ClsIntegrazioneBF_BUS>();
                ClsBusConnessioni objbusConnTutte = new ClsBusConnessioni();
                ClsBusConnessioni.BUS_Connessioni_Collection collBusConnTutte = objbusConnTutte.GetAllCollection(true);
                if (collBusConnTutte == null || collBusConnTutte.Count == 0)
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1615);
                    return false;
                }

                ClsBusConnessioni.BUS_Connessioni_Collection collBusConnSoloOK = objbusConnTutte.GetAllCollection(false);
                if (collBusConnSoloOK == null || collBusConnSoloOK.Count == 0)
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1627);
                    return false;
                }

                // The first pass validates the connections from GetAllCollection(false) and
                // collects one message per failing business; the loop below validates again per
                // entry, so a failing connection present in both lists fails the whole check and
                // also blocks its own entry.
                Boolean bErroreConnessioneCheck = true;
                //PRIMA FACCIO LA VERIFICA CHE TUTTI SIANO OK, POI BLOCCO ANCHE IL SINGOLO AGGIORNAMENTO
                foreach (ClsBusConnessioni b in collBusConnSoloOK)
                {
                    if (!b.ValidaConnessione())
                    {
                        strErrore = strErrore + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1628, b.AziendaBusiness) + Environment.NewLine;
                        bErroreConnessioneCheck = false;
                    }
                }

                ClsIntegrazioneBF_BUS objIntegrazioneBF_BUS = new ClsIntegrazioneBF_BUS();
                foreach (ClsBusConnessioni b in collBusConnTutte)
                {
                    objIntegrazioneBF_BUS = new ClsIntegrazioneBF_BUS();

                    objIntegrazioneBF_BUS.ArcProc = b.AziendaBusiness;
                    objIntegrazioneBF_BUS.PathRpt = b.PathRpt;
                    objIntegrazioneBF_BUS.PathAgg = b.PathAgg;
                    objIntegrazioneBF_BUS.IsSBC = b.IsSBC;

                    if (!b.ValidaConnessione())
                    {
                        objIntegrazioneBF_BUS.AggiornamentoBloccato = true;
                        objIntegrazioneBF_BUS.Dettaglio = objIntegrazioneBF_BUS.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES232) + Environment.NewLine;
                    }

                    String pathBusAggServer = "";

                    // PathAgg must be present, existing and writable. Then busaggserver.txt, which
                    // carries the release id, and Aggnumber.txt, which is incremented after a
                    // successful update, must both exist there; missing either blocks the entry
                    // and clears pathBusAggServer so the release lookup below is skipped.
                    if (VerificaPath(b.PathAgg, true, ref objIntegrazioneBF_BUS))
                    {
                        pathBusAggServer = Path.Combine(b.PathAgg, "busaggserver.txt");
                        if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathBusAggServer, false))
                        {
                            objIntegrazioneBF_BUS.AggiornamentoBloccato = true;
                            objIntegrazioneBF_BUS.Dettaglio = objIntegrazioneBF_BUS.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1623, pathBusAggServer);
                            pathBusAggServer = "";
                        }
                        if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(Path.Combine(b.PathAgg, "Aggnumber.txt"), false))
                        {
                            objIntegrazioneBF_BUS.AggiornamentoBloccato = true;
                            objIntegrazioneBF_BUS.Dettaglio = objIntegrazioneBF_BUS.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1624, Path.Combine(b.PathAgg, "Aggnumber.txt"));
                            //CI VUOLE IL FILE PER INCREMENTARE DOPO L'AGGIORNAMENTO...
                            pathBusAggServer = "";
                        }
                        else
                        {
                            objIntegrazioneBF_BUS.PathFileAggNumber = Path.Combine(b.PathAgg, "Aggnumber.txt");
                        }
                    }

                    // The report folder must exist, be writable and have a parent, because scripts
                    // live in the SCRIPT folder beside it; that folder is checked with the same
                    // rules, and its result matters only through the flag and detail it records.
                    if (VerificaPath(b.PathRpt, false, ref objIntegrazioneBF_BUS))
                    {
                        if (Directory.GetParent(b.PathRpt) == null)
                        {
                            objIntegrazioneBF_BUS.AggiornamentoBloccato = true;
                            objIntegrazioneBF_BUS.Dettaglio = objIntegrazioneBF_BUS.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1620) + Environment.NewLine;
                        }
                        else
                        {
                            VerificaPath(Path.Combine(Directory.GetParent(b.PathRpt).FullName, "SCRIPT"), false, ref objIntegrazioneBF_BUS);
                        }
                    }

                    // The release lookup runs only when PathAgg passed every check above, since
                    // any failure there leaves pathBusAggServer empty.
                    if (!String.IsNullOrEmpty(pathBusAggServer))
                    {
                        String errore = "";
                        String versioneBus = "";

                        if (!getVersioneBUS(pathBusAggServer, ref versioneBus, ref errore))
                        {
                            objIntegrazioneBF_BUS.AggiornamentoBloccato = true;
                            objIntegrazioneBF_BUS.Dettaglio = objIntegrazioneBF_BUS.Dettaglio + errore;
                        }
                        else
                        {
                            // A release value that is not a whole number throws here; the
                            // method-level catch then returns false with strErrore replaced by the
                            // exception text and the list holding only the entries built so far.
                            objIntegrazioneBF_BUS.ID_Rilascio = Convert.ToInt32(versioneBus);

                            if (!FindVersione(objIntegrazioneVerBF, objIntegrazioneVerBF_PERS, ref objIntegrazioneBF_BUS, ref errore))
                            {
                                objIntegrazioneBF_BUS.Dettaglio = objIntegrazioneBF_BUS.Dettaglio + errore;
                                objIntegrazioneBF_BUS.AggiornamentoBloccato = true;
                            }
                        }
                    }

                    collIntegrazioni.Add(objIntegrazioneBF_BUS);
                }


                // The overall result is false when the list is empty or any entry is blocked or
                // incompatible, and also when the pre-check found an invalid connection.
                Boolean bValida = true;

                if (collIntegrazioni != null && collIntegrazioni.Count > 0)
                {
                    foreach (ClsIntegrazioneBF_BUS integrazione in collIntegrazioni)
                    {
                        if (integrazione.AggiornamentoBloccato || !integrazione.Compatibile)
                        {
                            bValida = false;
                        }
                    }
                }
                else
                {
                    bValida = false;
                }

                if (bValida && !bErroreConnessioneCheck)
                {
                    bValida = false;
                }


                return bValida;
            }
            catch (Exception ex)
            {
                // strErrore is replaced, not appended, so connection messages gathered earlier in
                // this method are lost on an exception.
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Returns the text after FRAM= on the first line of the file that contains it. Example: a
        /// line FRAM=120 gives 120. Every FRAM= in that line is removed, not only the first, and
        /// anything before it stays in the value. A file without such a line returns false with
        /// ERRORES1625; a read error returns false with the exception text.
        /// </summary>
        private static Boolean getVersioneBUS(String pathFileVersioneBF, ref String versioneBus, ref String errore)
        {
            try
            {
                versioneBus = "";
                var line = File.ReadAllLines(pathFileVersioneBF).ToList().FirstOrDefault(stringToCheck => stringToCheck.Contains("FRAM="));

                if (line != null)
                {
                    versioneBus = line.ToString().Replace("FRAM=", "");
                    return true;
                }

                errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1625, pathFileVersioneBF) + Environment.NewLine;
                return false;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Returns true only when the path is non-empty, exists and is writable. Each failing case
        /// blocks the entry and appends one detail line. bAgg matters only for an empty path,
        /// choosing the message for the update folder or the report folder.
        /// </summary>
        private static Boolean VerificaPath(String PathVerificare, Boolean bAgg, ref ClsIntegrazioneBF_BUS objInt)
        {
            Boolean bRetVal = true;

            if (String.IsNullOrEmpty(PathVerificare))
            {
                objInt.AggiornamentoBloccato = true;
                bRetVal = false;
                if (bAgg)
                    objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1619) + Environment.NewLine;
                else
                    objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1620) + Environment.NewLine;
            }
            else
            {
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(PathVerificare, false))
                {
                    bRetVal = false;
                    objInt.AggiornamentoBloccato = true;
                    objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1621, PathVerificare) + Environment.NewLine;
                }
                else
                {
                    if (!GestoreFiles.ClsGestoreFiles.IsDirectoryWritable(PathVerificare))
                    {
                        bRetVal = false;
                        objInt.AggiornamentoBloccato = true;
                        objInt.Dettaglio = objInt.Dettaglio + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1622, PathVerificare) + Environment.NewLine;
                    }
                }
            }
            return bRetVal;
        }

        /// <summary>
        /// Adds one row per business listed in the entry: BusCube businesses first, then BusNet
        /// ones, each tagged with the given S or N flag. Only BusNet names are trimmed.
        /// </summary>
        private static void AddRowToCompatibilita(DataTable dt, String Standart, IntegrazioniBusinessFile objIntegrazioneVerBF)
        {
            if (objIntegrazioneVerBF.BusCube != null)
            {
                foreach (IntegrazioniBusinessFileBusCubeBus objBus in objIntegrazioneVerBF.BusCube.Bus)
                {
                    dt.Rows.Add(objBus.ID_RILASCIO, objBus.NOME, Standart);
                }
            }

            if (objIntegrazioneVerBF.BusNet != null)
            {
                foreach (IntegrazioniBusinessFileBusNetBus objBus in objIntegrazioneVerBF.BusNet.Bus)
                {
                    dt.Rows.Add(objBus.ID_RILASCIO, objBus.NOME.Trim(), Standart);
                }
            }
        }

        /// <summary>
        /// Reads the standard catalogue from INTEGRAZIONE\IntegrazioneBusStd.xml under the
        /// application path. A missing file returns false with ERRORES1610; a parse error returns
        /// false with the exception text.
        /// </summary>
        private static Boolean ReadFileCompatibilitaST(ref Integrazioni objBusIntegrazioni, ref String strErrore)
        {
            try
            {
                String strPathBFIntegrazioni = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE");
                strPathBFIntegrazioni = Path.Combine(strPathBFIntegrazioni, "IntegrazioneBusStd.xml");

                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(strPathBFIntegrazioni, false))
                {
                    strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1610);
                    return false;
                }

                objBusIntegrazioni = (Integrazioni)Utility.ClsUtilityXml.DeSerializeFromFile(strPathBFIntegrazioni, typeof(Integrazioni));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Same as the file reader but deserializes a catalogue already loaded into an XmlDocument;
        /// any exception becomes the error text.
        /// </summary>
        private static Boolean ReadFileCompatibilitaSTByStream(XmlDocument XMLIntegrazioniSt, ref Integrazioni objBusIntegrazioni, ref String strErrore)
        {
            try
            {
                objBusIntegrazioni = Utility.ClsUtilityXml.Deserialize<Integrazioni>(XMLIntegrazioniSt, typeof(Integrazioni));

                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reads the custom catalogue from INTEGRAZIONE_PERS\IntegrazioneBusPers.xml. A missing
        /// file is not an error: the method returns true and leaves objBusIntegrazioni as it was
        /// passed, which GetCompatibilita sets to null, so no custom entry is used.
        /// </summary>
        private static Boolean ReadFileCompatibilitaPERS(ref Integrazioni objBusIntegrazioni, ref String strErrore)
        {
            try
            {
                String strPathBFIntegrazioni = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                strPathBFIntegrazioni = Path.Combine(strPathBFIntegrazioni, "IntegrazioneBusPers.xml");

                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(strPathBFIntegrazioni, false))
                    objBusIntegrazioni = (Integrazioni)Utility.ClsUtilityXml.DeSerializeFromFile(strPathBFIntegrazioni, typeof(Integrazioni));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Picks the standard entry whose vers equals the given version and the first entry of the
        /// custom catalogue. A null document means the standard catalogue is read from disk.
        /// Returns false when the standard catalogue cannot be read or has no matching version; the
        /// custom reference is left untouched when the custom file is absent.
        /// </summary>
        private static bool GetCompatibilita(XmlDocument XMLIntegrazioniSt, double versione, ref IntegrazioniBusinessFile objIntegrazioneVerBF_ST, ref IntegrazioniBusinessFile objIntegrazioneVerBF_PERS, ref String strErrore)
        {
            Integrazioni objIntegrazioniBF = null;
            if(XMLIntegrazioniSt == null)
            {
                if (!ReadFileCompatibilitaST(ref objIntegrazioniBF, ref strErrore))
                {
                    objIntegrazioniBF = null;
                    return false;
                }
            }
            else
            {
                if (!ReadFileCompatibilitaSTByStream(XMLIntegrazioniSt, ref objIntegrazioniBF, ref strErrore))
                {
                    objIntegrazioniBF = null;
                    return false;
                }
            }


            objIntegrazioneVerBF_ST = objIntegrazioniBF.BusinessFile.FirstOrDefault(x => Convert.ToDouble(x.vers) == versione);
            if (objIntegrazioneVerBF_ST == null)
            {
                objIntegrazioneVerBF_ST = null;
                strErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ERRORES1611);
                return false;
            }

            objIntegrazioniBF = null;
            if (!ReadFileCompatibilitaPERS(ref objIntegrazioniBF, ref strErrore))
                return false;

            if (objIntegrazioniBF != null)
            {
                // The custom entry is taken without any version check: the first BusinessFile in
                // the custom catalogue is used whatever its vers.
                objIntegrazioneVerBF_PERS = objIntegrazioniBF.BusinessFile.FirstOrDefault();
            }

            objIntegrazioniBF = null;

            return true;
        }

        #endregion

    }
}
