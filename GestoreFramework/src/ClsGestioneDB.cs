/*
 * Sets up and upgrades the application database and its working folders. The public entry points
 * check the server, database and user inputs and test the connection with
 * BUS_Connessioni.TestConnessione. They then reset TnetSql and load the new parameters through
 * ClsFramework.SetParametriConnectionString, so later data-layer calls go to the database that was
 * just tested. An upgrade runs ControlliIniziali to pick a range of the update-file list, then
 * LanciaScriptAggiornamento to run those XML scripts plus password-rewrite commands, then saves
 * every category and base table again. Other methods store folder settings on the Admin user and
 * the first Parametri row, create a new database from a script file, and back up the database to
 * the server's backup folder.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using Utility;
using GestoreFiles;
using GestoreMessaggi;
using UtilityInterfaccia;

using DB;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;
 
namespace GestoreFramework
{
    public class ClsGestioneDB : Cls_Base
    {
        /// <summary>
        /// Cls_Base.GetChiamante combines this with each method's own name, and the result labels
        /// the origin of every message that method reports.
        /// </summary>
        private const string NomeClasse = "ClsGestioneDB";

        #region Costanti

        /// <summary>
        /// These are the subfolder names that the three-argument SalvaImpostazioniIniziali creates
        /// under the root folder. SalvaImpostazioniIniziali also checks existence with literal
        /// paths, and SalvaImpostazioniInizialiCartelleDb writes the same names as literals.
        /// Renaming a folder here therefore means changing those literals as well, or the stored
        /// paths will stop matching the folders on disk.
        /// </summary>
        private const string CARTELLA_SORGENTI = "Sorgente";
        private const string CARTELLA_SCOLLEGATI = "Scollegati";
        private const string CARTELLA_REINDICIZZATI = "Reindicizzati";
        private const string CARTELLA_MODIFICATI = "Modificati";

        #endregion

        #region Campi

        public static object senderStatico = null;

        #endregion

        #region Costruttori

        public ClsGestioneDB()
            : base()
        {
        }

        /// <summary>
        /// Passes the sender on to Cls_Base. BackupDb uses the parameterless constructor instead.
        /// </summary>
        public ClsGestioneDB(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Metodi Funzione

        /// <summary>
        /// Prepares the folder layout on disk from a single root folder and validates the
        /// indexed-files folder and the updates folder. Nothing is written to the database.
        /// SalvaImpostazioniInizialiCartelleDb stores the matching paths, so the two are meant to
        /// be used together.
        /// </summary>
        public bool SalvaImpostazioniIniziali(string cartellaRoot, string cartellaBaseFileIndicizzati, string cartellaAggiornamenti)
        {
            const string metodo = "SalvaImpostazioniIniziali";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // A blank root skips folder creation completely. The remaining checks on the other
                // two folders still run.
                if (cartellaRoot.Trim() != "")
                {
                    // The four subfolders are created only when the root already exists. A missing
                    // root is reported as a standard error, but the method does not return false
                    // for it and goes on to the later checks.
                    if (ClsGestoreFiles.EsistenzaCartella(cartellaRoot, false))
                    {
                        // Each subfolder is checked on its own, so a root that already holds some
                        // of the folders gets only the missing ones. For example, root "D:\Dati"
                        // with only "Sorgente" present gains Scollegati, Reindicizzati and
                        // Modificati.
                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + @"\Sorgente", false))
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_SORGENTI, false);
                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + @"\Scollegati", false))
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_SCOLLEGATI, false);
                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + @"\Reindicizzati", false))
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_REINDICIZZATI, false);
                        if (!ClsGestoreFiles.EsistenzaCartella(cartellaRoot + @"\Modificati", false))
                            ClsGestoreFiles.CreaCartellaSeInesistente(cartellaRoot, CARTELLA_MODIFICATI, false);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "La cartella " + cartellaRoot + " è inesistente", enumTipoErrore.standard);
                    }
                }

                // A blank value means the indexed-files folder is not set, and it passes. A value
                // that is not blank must name an existing folder, or the method stops with the
                // cartellaIndicizzazioneErrata message.
                if (cartellaBaseFileIndicizzati.Trim() != "" && !ClsGestoreFiles.EsistenzaCartella(cartellaBaseFileIndicizzati, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaIndicizzazioneErrata, enumTipoErrore.generico, new string[] { cartellaBaseFileIndicizzati });
                    return false;
                }

                // The updates folder goes through two gates, existence and then emptiness. Either
                // failure stops the method before ScriviNuovoFileAggNumber is called.
                if (cartellaAggiornamenti.Trim() != "")
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(cartellaAggiornamenti, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaAggiornamentiErrata, enumTipoErrore.generico, new string[] { cartellaAggiornamenti });
                        return false;
                    }

                    // A folder that already holds files is refused with
                    // cartellaAggiornamentiNonVuota. The check is skipped when the folder is
                    // blank.
                    if (!ClsGestoreFiles.IsCartellaVuota(cartellaAggiornamenti))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaAggiornamentiNonVuota, enumTipoErrore.generico, new string[] { cartellaAggiornamenti });
                        return false;
                    }

                    // This runs only after the updates folder has been confirmed to exist and to
                    // be empty.
                    ClsFramework.ScriviNuovoFileAggNumber(cartellaAggiornamenti);
                }

                // True means every non-blank path passed its checks. It can also be reached after
                // the missing-root error above.
                return true;
            }
            catch (Exception ex)
            {
                // An exception, for example from Trim on a null argument, is reported with its
                // full text and turned into false.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        /// <summary>
        /// Validates six explicit folder paths and then saves them. The four working folders go on
        /// the Admin user; the updates and indexed-files folders go on the first Parametri row.
        /// Each path may be blank, which skips its check, and the blank value is still stored.
        /// </summary>
        public bool SalvaImpostazioniIniziali(string cartellaSorgenti, string cartellaScollegati, string cartellaReindicizzati, string cartellaModificati, string cartellaBaseFileIndicizzati, string cartellaAggiornamenti)
        {
            const string metodo = "SalvaImpostazioniIniziali";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // The checks run in a fixed order and stop at the first bad path. Each one reports
                // its own clsErrori code, with the offending path as the message argument.
                if (cartellaSorgenti.Trim() != "" && !ClsGestoreFiles.EsistenzaCartella(cartellaSorgenti, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaSorgenteErrata, enumTipoErrore.generico, new string[] { cartellaSorgenti });
                    return false;
                }
                if (cartellaScollegati.Trim() != "" && !ClsGestoreFiles.EsistenzaCartella(cartellaScollegati, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaScollegatiErrata, enumTipoErrore.generico, new string[] { cartellaScollegati });
                    return false;
                }
                if (cartellaReindicizzati.Trim() != "" && !ClsGestoreFiles.EsistenzaCartella(cartellaReindicizzati, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaReindicizzatiErrata, enumTipoErrore.generico, new string[] { cartellaReindicizzati });
                    return false;
                }
                if (cartellaModificati.Trim() != "" && !ClsGestoreFiles.EsistenzaCartella(cartellaModificati, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaModificatiErrata, enumTipoErrore.generico, new string[] { cartellaModificati });
                    return false;
                }
                if (cartellaBaseFileIndicizzati.Trim() != "" && !ClsGestoreFiles.EsistenzaCartella(cartellaBaseFileIndicizzati, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaIndicizzazioneErrata, enumTipoErrore.generico, new string[] { cartellaBaseFileIndicizzati });
                    return false;
                }
                // This applies the same existence and emptiness rules as the three-argument
                // overload. Unlike that overload, nothing is written into the folder here.
                if (cartellaAggiornamenti.Trim() != "")
                {
                    if (!ClsGestoreFiles.EsistenzaCartella(cartellaAggiornamenti, false))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaAggiornamentiErrata, enumTipoErrore.generico, new string[] { cartellaAggiornamenti });
                        return false;
                    }
                    if (!ClsGestoreFiles.IsCartellaVuota(cartellaAggiornamenti))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.cartellaAggiornamentiNonVuota, enumTipoErrore.generico, new string[] { cartellaAggiornamenti });
                        return false;
                    }
                }
                // The folders are stored on the user whose key is "Admin". If that user is
                // missing, nothing at all is saved, including the Parametri values.
                Utenti objUtenti = Utenti.GetByPk("Admin");
                if (objUtenti == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.utenteAdminNonTrovato, enumTipoErrore.generico, new string[] { });
                    return false;
                }

                // These four values are copied as given, trimmed or not, because the checks above
                // used Trim only for the test.
                objUtenti.CartellaSorgente = cartellaSorgenti;
                objUtenti.CartellaScollegati = cartellaScollegati;
                objUtenti.CartellaReindicizzati = cartellaReindicizzati;
                objUtenti.CartellaModificati = cartellaModificati;
                // The user is saved before the parameters. An exception while reading or updating
                // Parametri therefore leaves the user changes committed while the method returns
                // false.
                objUtenti.Update();
                Parametri_Collection objParCollection = Parametri.GetAllCollection();
                // Only row 0 of the parameter collection is updated. With no rows, the updates and
                // indexed-files paths are not saved, yet the method still returns true.
                if (objParCollection.Count > 0)
                {
                    objParCollection[0].CartellaAggiornamenti = cartellaAggiornamenti;
                    objParCollection[0].PathBaseFileIndicizzati = cartellaBaseFileIndicizzati;
                    objParCollection[0].Update();
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        /// <summary>
        /// Stores the paths without checking the disk. Each working folder is built by appending a
        /// fixed subfolder name to the root, and the updates path and indexed-files base are copied
        /// as given.
        /// </summary>
        public bool SalvaImpostazioniInizialiCartelleDb(string cartellaRoot, string cartellaBaseFileIndicizzati, string cartellaAggiornamenti)
        {
            const string metodo = "SalvaImpostazioniInizialiCartelleDb";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                Utenti objUtenti = Utenti.GetByPk("Admin");
                if (objUtenti == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, clsErrori.enumTipoErrore.utenteAdminNonTrovato, enumTipoErrore.generico, new string[] { });
                    return false;
                }

                // Plain string concatenation is used here. For example, root "D:\Dati" gives
                // "D:\Dati\Sorgente"; a root that already ends in a backslash would give a doubled
                // separator.
                objUtenti.CartellaSorgente = cartellaRoot + @"\Sorgente";
                objUtenti.CartellaScollegati = cartellaRoot + @"\Scollegati";
                objUtenti.CartellaReindicizzati = cartellaRoot + @"\Reindicizzati";
                objUtenti.CartellaModificati = cartellaRoot + @"\Modificati";
                objUtenti.Update();
                Parametri_Collection objParCollection = Parametri.GetAllCollection();
                if (objParCollection.Count > 0)
                {
                    objParCollection[0].CartellaAggiornamenti = cartellaAggiornamenti;
                    // Unlike the six-argument overload, this also sets AggiornamentiAutomatici to
                    // "S" on the first parameter row.
                    objParCollection[0].AggiornamentiAutomatici = "S";
                    objParCollection[0].PathBaseFileIndicizzati = cartellaBaseFileIndicizzati;
                    objParCollection[0].Update();
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
            }
            // The only way to reach this line is through the catch block, because the try block
            // returns on each of its paths.
            return false;
        }

        /// <summary>
        /// Metodo che esegue l'aggiornamento delle categorie in seguito alla conversione al database di lavoro
        /// </summary>
        public bool AggiornaCategorie(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            const string metodo = "AggiornaCategorie";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // The three input checks run before any connection attempt. A blank server,
                // database, or (only for "SQLSERVER") user name is reported with a fixed message
                // and returns false.
                if (nomeServer.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome del Server obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                // A user name is required only when tipoDb is exactly "SQLSERVER". Other database
                // types may leave it blank.
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome utente obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome database obbligatorio.", enumTipoErrore.standard);
                    return false;
                }

                bool result;
                // TestConnessione writes its verdict into result. A failed test stops the method
                // before the shared connection string is touched.
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out result);
                if (!result)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Connessione al database non valida, controllare i parametri.", enumTipoErrore.standard);
                    return false;
                }

                // The cached connection string is reset before the new parameters are stored.
                // Without this, later data-layer calls could keep using a previous database.
                TnetSql.ResetStringaConnessione();
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                #region Controllo Versione Database

                double versioneDb;

                // If the version cannot be read, the method returns false without adding a message
                // of its own.
                if (!ClsFramework.TrovaVersioneDatabase(out versioneDb))
                {
                    return false;
                }
                // Categories are rebuilt only on a database whose version equals the application
                // version exactly. An older or newer database gets a warning and is left alone.
                if (versioneDb != ClsFramework.Versione_Double())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il database non è aggiornato alla versione 8.4.0" + Environment.NewLine + " Aggiornare il database prima di aggiornare le categorie.", enumTipoErrore.avviso);
                    return false;
                }

                #endregion Controllo Versione Database

                string strlistaAggiornate = String.Empty;
                string strlistaErrate = String.Empty;

                // The summary of updated and failed categories is shown inside
                // AggiornaCategorieApriChiude, so the local lists are not used afterwards. The
                // method returns true even if some categories failed to save.
                AggiornaCategorieApriChiude(chiamante, ref strlistaAggiornate, ref strlistaErrate);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        public bool AggiornaTabelleBase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            const string metodo = "AggiornaTabelleBase";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // This method performs the same validation, connection switch and exact version
                // gate as AggiornaCategorie. It then rebuilds the base tables instead of the
                // categories.
                if (nomeServer.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome del Server obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome utente obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome database obbligatorio.", enumTipoErrore.standard);
                    return false;
                }

                bool result;
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out result);
                if (!result)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Connessione al database non valida, controllare i parametri.", enumTipoErrore.standard);
                    return false;
                }

                TnetSql.ResetStringaConnessione();
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                #region Controllo Versione Database

                double versioneDb;

                if (!ClsFramework.TrovaVersioneDatabase(out versioneDb))
                {
                    return false;
                }
                if (versioneDb != ClsFramework.Versione_Double())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il database non è aggiornato alla versione 8.4.0" + Environment.NewLine + " Aggiornare il database prima di aggiornare le categorie.", enumTipoErrore.avviso);
                    return false;
                }

                #endregion Controllo Versione Database

                string strlistaAggiornate = String.Empty;
                string strlistaErrate = String.Empty;

                // Individual table failures are listed in the summary message shown by
                // AggiornaTabelleApriChiude. They do not change the true result.
                AggiornaTabelleApriChiude(chiamante, ref strlistaAggiornate, ref strlistaErrate);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        public bool ConversioneCharToNvarCharSuDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            const string metodo = "AggiornaDatabase";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Before the conversion starts, these checks and the connection test must pass and
                // the shared connection must be switched to the target database.
                if (nomeServer.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome del Server obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome utente obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome database obbligatorio.", enumTipoErrore.standard);
                    return false;
                }

                bool result;
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out result);
                if (!result)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Connessione al database non valida, controllare i parametri.", enumTipoErrore.standard);
                    return false;
                }

                TnetSql.ResetStringaConnessione();
                // The no-timeout flag is set before the conversion starts, because the upgrade
                // path itself warns that the conversion can take several minutes.
                TnetSql._bNoTimeOut = true;
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                string strErr = "";
                // Both outcomes are reported as a warning-level message, with any text from the
                // conversion appended on a new line.
                if( ClsSecurityDB.EseguiConversioneCharToNvarCharSuDatabase(nomeDb, out strErr) )
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Conversione effettuata." + Environment.NewLine + strErr, enumTipoErrore.avviso);
                else
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Conversione non  effettuata." + Environment.NewLine + strErr, enumTipoErrore.avviso);

                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        /// <summary>
        /// Metodo che esegue l'aggiornamento del database alla versione 8.4
        /// </summary>
        public bool AggiornaDatabase(bool bSimulazione, string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, out decimal ver1, out decimal ver2, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            // Runs the upgrade in non-silent mode, which means it validates the inputs, switches
            // the connection and asks for confirmation.
            bool silent = false;
            return AggiornaDatabase(silent, bSimulazione, nomeServer, nomeDb, utente, pwd, tipoDb, out ver1, out ver2, provenienza, ref RichiediCambioPassword);
        }

        public bool AggiornaDatabase(bool silent, bool bSimulazione, string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, out decimal ver1, out decimal ver2, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            const string metodo = "AggiornaDatabase";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            // Both versions start at zero, so a caller that gets false before the scripts run sees
            // 0 for ver1 and ver2.
            ver1 = 0;
            ver2 = 0;
            try
            {
                // Silent mode skips the input checks, the connection test and the
                // connection-string setup. The upgrade then runs against whatever connection is
                // already configured, and no confirmation prompts are shown.
                if (!silent)
                {
                    if (nomeServer.Trim() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome del Server obbligatorio.", enumTipoErrore.standard);
                        return false;
                    }
                    if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome utente obbligatorio.", enumTipoErrore.standard);
                        return false;
                    }
                    if (nomeDb.Trim() == "")
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome database obbligatorio.", enumTipoErrore.standard);
                        return false;
                    }

                    bool result;
                    BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out result);
                    if (!result)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Connessione al database non valida, controllare i parametri.", enumTipoErrore.standard);
                        return false;
                    }

                    TnetSql.ResetStringaConnessione();
                    // The no-timeout flag is turned on here, only in non-silent mode. It is
                    // cleared again after a refused prompt and after the script step, whichever
                    // way that step ends.
                    TnetSql._bNoTimeOut = true;
                    ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);
                }
                int indicePartenza, indiceFine;
                bool bResetPasswordUtenti, bResetPasswordDBBus;
                // ControlliIniziali decides whether an upgrade is possible and which update files
                // to run. It also decides whether user passwords and external connection passwords
                // must be rewritten.
                if (!ControlliIniziali(out indicePartenza, out indiceFine, out bResetPasswordUtenti, out bResetPasswordDBBus))
                {
                    return false;
                }

                // ver1 is read after the checks and before any script runs, so it records the
                // version the upgrade starts from.
                ver1 = ClsParametri.GetVersionedb();

                double versioneDb = 0;
                // A simulation skips the version read, the password prompts and everything done
                // after the scripts. Only the script run, in simulation mode, happens.
                if (!bSimulazione)
                {
                    ClsFramework.TrovaVersioneDatabase(out versioneDb);

                    if (!silent)
                    {
                        // The prompt appears only when ControlliIniziali asked for a user password
                        // reset. It shows the current and target versions, and answering No ends
                        // the upgrade before any script runs.
                        if (bResetPasswordUtenti &&
                            clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.avvisoResetPWDUtentiBF, versioneDb.ToString(), ClsFramework.Versione_StringConPunto()) ==
                            ClsGestioneMessaggi.DialogResultBF.DialogResultNoBF)
                        {
                            TnetSql._bNoTimeOut = false;
                            return false;
                        }

                        // This is the same confirmation for the external connection passwords,
                        // asked only when that reset is needed.
                        if (bResetPasswordDBBus &&
                            clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.avvisoResetPWDDBExtBF, versioneDb.ToString(), ClsFramework.Versione_StringConPunto()) ==
                            ClsGestioneMessaggi.DialogResultBF.DialogResultNoBF)
                        {
                            TnetSql._bNoTimeOut = false;
                            return false;
                        }
                    }
                }

                // If the script step fails, it has already shown its own message, so this path
                // only clears the no-timeout flag and returns false.
                if (!LanciaScriptAggiornamento(indicePartenza, indiceFine, bSimulazione, bResetPasswordUtenti, bResetPasswordDBBus))
                {
                    TnetSql._bNoTimeOut = false;
                    return false;
                }

                TnetSql._bNoTimeOut = false;

                if (!bSimulazione)
                {
                    // va fatto prima di AggiornaCategorieApriChiude()
                    if(versioneDb < 60100d)
                    {
                        // versioneDb was read before the scripts ran, so this test uses the
                        // starting version, not the upgraded one. A database that starts below
                        // 60100 gets the char-to-nvarchar conversion even though the scripts have
                        // already succeeded.
                        string strErr = "";
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, 
                            "Attenzione saranno convertiti i tipi dei campi del database da varchar in nvarchar. " + Environment.NewLine +
                            "L'operazione potrà richiedere alcuni minuti. " , enumTipoErrore.avviso);

                        // The conversion result is reported as a warning either way and does not
                        // affect the method's return value.
                        if( ClsSecurityDB.EseguiConversioneCharToNvarCharSuDatabase(nomeDb, out strErr) )
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Conversione effettuata." + Environment.NewLine + strErr, enumTipoErrore.avviso);
                        else
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Conversione non  effettuata." + Environment.NewLine + strErr, enumTipoErrore.avviso);
                    }

                    string strlistaAggiornate = String.Empty;
                    string strlistaErrate = String.Empty;

                    // Categories and tables are saved again only after logging in as "Admin" with
                    // the DEFAULT profile. If that login fails, the scripts have already been
                    // applied, but the method returns false and skips both rebuilds.
                    if (!ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, provenienza, ref RichiediCambioPassword))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Aggiornamento categorie non possibile in automatico.", enumTipoErrore.avviso);
                        return false;
                    }

                    // Categories are saved before tables. The lists are cleared between the two
                    // calls so that the table summary shows only table lines and not the category
                    // results again.
                    AggiornaCategorieApriChiude(chiamante, ref strlistaAggiornate, ref strlistaErrate);
                    strlistaAggiornate = String.Empty;
                    strlistaErrate = String.Empty;
                    AggiornaTabelleApriChiude(chiamante, ref strlistaAggiornate, ref strlistaErrate);
                }
                // ver2 is read after all the steps. Comparing it with ver1 lets the caller see
                // whether the stored version moved.
                ver2 = ClsParametri.GetVersionedb();
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        /// <summary>
        /// This is an older form of the upgrade. It has no silent mode and no version outputs, does
        /// not touch the no-timeout flag, and does not run the char-to-nvarchar conversion.
        /// Otherwise its order is the same: checks, prompts, scripts, login, then rebuilds.
        /// </summary>
        public bool AggiornaDatabaseOld(bool bSimulazione, string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword)
        {
            const string metodo = "AggiornaDatabase";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                if (nomeServer.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome del Server obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (utente.Trim() == "" && tipoDb == "SQLSERVER")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome utente obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome database obbligatorio.", enumTipoErrore.standard);
                    return false;
                }

                bool result;
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out result);
                if (!result)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Connessione al database non valida, controllare i parametri.", enumTipoErrore.standard);
                    return false;
                }

                TnetSql.ResetStringaConnessione();
                ClsFramework.SetParametriConnectionString(tipoDb, nomeServer, nomeDb, utente, pwd, tipoDb);

                int indicePartenza, indiceFine;
                bool bResetPasswordUtenti, bResetPasswordDBBus;
                if (!ControlliIniziali(out indicePartenza, out indiceFine, out bResetPasswordUtenti, out bResetPasswordDBBus))
                {
                    return false;
                }

                double versioneDb = 0;
                if (!bSimulazione)
                {
                    ClsFramework.TrovaVersioneDatabase(out versioneDb);

                    if (bResetPasswordUtenti && clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.avvisoResetPWDUtentiBF, versioneDb.ToString(), ClsFramework.Versione_StringConPunto()) == ClsGestioneMessaggi.DialogResultBF.DialogResultNoBF)
                    {
                        return false;
                    }

                    if (bResetPasswordDBBus && clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.avvisoResetPWDDBExtBF, versioneDb.ToString(), ClsFramework.Versione_StringConPunto()) == ClsGestioneMessaggi.DialogResultBF.DialogResultNoBF)
                    {
                        return false;
                    }
                }

                if (!LanciaScriptAggiornamento(indicePartenza, indiceFine, bSimulazione, bResetPasswordUtenti, bResetPasswordDBBus))
                {
                    return false;
                }

                if (!bSimulazione)
                {
                    string strlistaAggiornate = String.Empty;
                    string strlistaErrate = String.Empty;

                    // As in AggiornaDatabase, a failed Admin login here comes after the scripts
                    // have already run.
                    if (!ClsSecurity.ImpostaDatiLogin("Admin", "", "DEFAULT", false, false, provenienza, ref RichiediCambioPassword))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Aggiornamento categorie non possibile in automatico.", enumTipoErrore.avviso);
                        return false;
                    }

                    AggiornaCategorieApriChiude(chiamante, ref strlistaAggiornate, ref strlistaErrate);
                    AggiornaTabelleApriChiude(chiamante, ref strlistaAggiornate, ref strlistaErrate);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        //---------------------------------------------------------------------
        private void AggiornaCategorieApriChiude(string Chiamante, 
            ref string strlistaAggiornate, ref string strlistaErrate)
        {
            // Saves every category header from TestaCategoria again. Lines for successes and
            // failures are appended to the caller's strings, and one summary warning is shown at
            // the end. A null collection produces no message at all.
            TestaCategoria_Collection tstCategorieCollection = TestaCategoria.GetAllCollection();
            if (tstCategorieCollection != null)
            {
                foreach (TestaCategoria testaCategorie in tstCategorieCollection)
                {
                    // A fresh ClsCategoria is built for each header, so no state from the previous
                    // category carries over.
                    ClsCategoria objCategoria = new ClsCategoria(senderPerGestore);
                    // A category that cannot be loaded by its code counts as not updated. No save
                    // is attempted for it.
                    if (objCategoria.ValorizzaClasseCategoriaByCodice(testaCategorie.Codice.Value) == true)
                    {
                        // The category is saved as a modification with the second flag set to
                        // true. A false result adds the category to the failure list.
                        if (objCategoria.SalvaCategoria(ClsStrutture.enumOperazione.modifica, true) == true)
                        {
                            strlistaAggiornate += "Categoria: " + testaCategorie.Descrizione + "  --> Aggiornata correttamente" + Environment.NewLine;
                        }
                        else
                        {
                            strlistaErrate += "Categoria: " + testaCategorie.Descrizione + "  --> Non Aggiornata" + Environment.NewLine;
                        }
                    }
                    else
                    {
                        strlistaErrate += "Categoria: " + testaCategorie.Descrizione + "  --> Non Aggiornata" + Environment.NewLine;
                    }
                }
                // The summary shows the success lines, a separator, then the failure lines. For
                // example, two good categories and one bad one give two "Aggiornata correttamente"
                // lines above the separator and one "Non Aggiornata" line below it.
                string messaggio = "Riepilogo aggiornamento categorie: " + Environment.NewLine;
                messaggio += "------------------------------------------" + Environment.NewLine;
                messaggio += strlistaAggiornate + Environment.NewLine;
                messaggio += "------------------------------------------" + Environment.NewLine;
                messaggio += strlistaErrate;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, messaggio, enumTipoErrore.avviso);
            }
        }
        public void AggiornaTabelleApriChiude(string Chiamante,
            ref string strlistaAggiornate, ref string strlistaErrate)
        {
            // Saves every base table again, in order of description. Results are collected the
            // same way as for categories, and one summary warning is shown. This method is public,
            // unlike the category version.
            TestaTabellaBase_Collection tstTabelleBaseCollection = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
            
            if (tstTabelleBaseCollection != null)
            {
                ClsTabellaBase objTabellaBase = new ClsTabellaBase();
                foreach (TestaTabellaBase TestaTabBase in tstTabelleBaseCollection)
                {
                    // A new ClsTabellaBase is built for each table, so body rows and rights from
                    // the previous table cannot leak into this save.
                    objTabellaBase = new ClsTabellaBase();
                    objTabellaBase.CorpoTB = new List<CorpoTabellaBase>();
                    objTabellaBase.TestataTB = TestaTabBase;
                    // The body is filled from the non-system rows of this table's code. The hidden
                    // rows are kept in a separate list, and company rights and group rights are
                    // loaded with object type "T", before ModificaTabellaBase writes everything
                    // back.
                    objTabellaBase.CorpoTB.AddRange(objTabellaBase.GetAllNoSistemaByCodice(TestaTabBase.Codice.Value));
                    objTabellaBase.CorpoTBNonVisibili = objTabellaBase.GetNotVisibiliByCodice(TestaTabBase.Codice.Value);
                    objTabellaBase.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", TestaTabBase.Codice.Value);
                    objTabellaBase.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", TestaTabBase.Codice.Value);

                    // ModificaTabellaBase decides success for each table. A false result is listed
                    // under the failures and does not stop the loop.
                    if (objTabellaBase.ModificaTabellaBase() == true)
                    {
                        strlistaAggiornate += "Tabella: " + TestaTabBase.Descrizione + "  --> Aggiornata correttamente" + Environment.NewLine;
                    }
                    else
                    {
                        strlistaErrate += "Tabella: " + TestaTabBase.Descrizione + "  --> Non Aggiornata" + Environment.NewLine;
                    }
                }
                string messaggio = "Riepilogo aggiornamento tabelle: " + Environment.NewLine;
                messaggio += "------------------------------------------" + Environment.NewLine;
                messaggio += strlistaAggiornate + Environment.NewLine;
                messaggio += "------------------------------------------" + Environment.NewLine;
                messaggio += strlistaErrate;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, messaggio, enumTipoErrore.avviso);
            }
        }
        //---------------------------------------------------------------------
        private bool LanciaScriptAggiornamento(int indicePartenza, int indiceFine, bool bSimulazione, bool bResetPasswordUtenti, bool bResetPasswordDBBus)
        {
            // Builds the list of update files from the inclusive index range and reads their
            // queries from XML. It adds any password-rewrite commands, runs everything through
            // ClsSecurityDB.EseguiScriptSuDatabaseXML, and turns the returned message into the
            // result.
            const string metodo = "LanciaScriptAggiornamento";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            int i;
            List<string> lista = new List<string>();
            List<FilesAggDB> listaFiles = FilesAggDB.GetListaFiles();

            // Both ends of the range are included. For example, start 2 and end 4 load list
            // entries 2, 3 and 4, each prefixed with PATH_APPLICAZIONE. The indices refer to the
            // list returned by FilesAggDB.GetListaFiles, so that list must come back in the same
            // order that TrovaPosizioneFilePartenzaEFine used.
            for (i = indicePartenza; i <= indiceFine; i++)
            {
                string appo = ClsSecurityDB.PATH_APPLICAZIONE + listaFiles[i].NomeFile;
                lista.Add(appo);
            }
            string[] listaFilesAggiornamento = lista.ToArray();

            // The queries from all chosen files are merged into one list, in file order, before
            // anything is run.
            List<queryXml> listaQueryDaEseguire = Utility.clsFile.ReadXml(listaFilesAggiornamento);
            TnetSqlCommandCollection listaCommandAAnsi = new TnetSqlCommandCollection();

            // Each user returned by GetUtentiAggiornamento, and each scheduled login, gets a
            // password encrypted from its own login. The update commands are only queued here and
            // run together with the scripts.
            if (bResetPasswordUtenti)
            {
                string login;
                foreach (Utenti utente in Utenti.GetUtentiAggiornamento())
                {
                    login = utente.Login;
                    // ClsCrypt.GetPasswordEncrypt receives the login as both of its arguments.
                    utente.Password = Utility.ClsCrypt.GetPasswordEncrypt(login, login);
                    SqlCommand command = utente.GetUpdateCommandAggiornaPwd();
                    listaCommandAAnsi.AddCommand(command);
                }
                foreach (DIFF_Schedulazione schedulazione in DIFF_Schedulazione.GetUtentiAggiornamento())
                {
                    login = schedulazione.Login;
                    schedulazione.Password = Utility.ClsCrypt.GetPasswordEncrypt(login, login);
                    SqlCommand command = schedulazione.GetUpdateCommandAggiornaPwd();
                    listaCommandAAnsi.AddCommand(command);
                }
            }

            if (bResetPasswordDBBus)
            {
                // Each connection record gets a password encrypted from two empty strings,
                // TipoArcProc "N" and DbBusiness "S". These are queued as update commands in the
                // same batch.
                foreach (BUS_Connessioni connessione in BUS_Connessioni.GetBUS_ConnessioniAggiornamento())
                {
                    connessione.Password = Utility.ClsCrypt.GetPasswordEncrypt("", "");
                    connessione.TipoArcProc = "N";
                    connessione.DbBusiness = "S";
                    // A blank or null database type is filled with "SQLSERVER" before the update
                    // command is built, so the command carries the filled value.
                    if (connessione.TipoDatabase == null || connessione.TipoDatabase.Trim() == "")
                    {
                        //inizialmente settati come sqlserver tutti i vecchi record
                        connessione.TipoDatabase = "SQLSERVER";
                    }

                    SqlCommand command = connessione.GetUpdateCommandAggiornaPwd();
                    listaCommandAAnsi.AddCommand(command);
                }
            }

            string message = string.Empty;

            // An empty message afterwards is treated as success. Any text is treated as an error
            // and shown to the user.
            ClsSecurityDB.EseguiScriptSuDatabaseXML(listaQueryDaEseguire, listaCommandAAnsi, bSimulazione, out message);

            bool valoreRitorno = true;
            // The wording depends on the mode. A simulation reports whether it found errors, while
            // a real run reports whether the conversion was completed or cancelled. In both modes
            // the message text alone decides the result.
            if (bSimulazione)
            {
                if (message == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "La simulazione aggiornamento non ha rilevato errori.", enumTipoErrore.avviso);
                    valoreRitorno = true;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "La simulazione aggiornamento ha restituito il seguente errore: " + message, enumTipoErrore.standard);
                    valoreRitorno = false;
                }
            }

            else
            {
                if (message == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Conversione database correttamente effettuata!", enumTipoErrore.avviso);
                    valoreRitorno = true;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Conversione database annullata, errore: " + message, enumTipoErrore.standard);
                    valoreRitorno = false;
                }
            }
            return valoreRitorno;
        }
        /// <summary>
        /// Metodo che esegue una serie di controlli per verificare la possibilità di aggiornare il database.
        /// </summary>
        /// <param name="indicePartenza">Indice all'interno dell'array dei files d'aggiornamento che indica la partenza delle istruzioni da eseguire</param>
        /// <param name="indiceFine">Indice all'interno dell'array dei files d'aggiornamento che indica la fine delle istruzioni da eseguire</param>
        private bool ControlliIniziali(out int indicePartenza, out int indiceFine, out bool bResetPasswordUtenti, out bool bResetPasswordDBBus)
        {
            const string metodo = "ControlliIniziali";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);

            // The out values get defaults first, so every early false return leaves index 0 and no
            // password resets.
            indicePartenza = 0;
            indiceFine = 0;
            bResetPasswordUtenti = false;
            bResetPasswordDBBus = false;

            try
            {
                // All update files must be present before the database version is even read.
                if (!EsistenzaFilesAggiornamento(false))
                {
                    return false;
                }

                double versioneDatabase;
                if (!ClsFramework.TrovaVersioneDatabase(out versioneDatabase))
                {
                    return false;
                }
                else
                {
                    // The database version is compared with the application version. Newer is
                    // refused, equal is reported as already updated, and only an older database
                    // goes on to the password flags and the file range.
                    if (versioneDatabase > ClsFramework.Versione_Double())
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il database è di una versione superiore rispetto alla versione d'aggiornamento!", enumTipoErrore.avviso);
                        return false;
                    }
                    else if (versioneDatabase == ClsFramework.Versione_Double())
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il database è già aggiornato alla versione 8.4.0", enumTipoErrore.avviso);
                        return false;
                    }
                    else
                    {
                        // The two thresholds are independent. For example, version 35000 sets both
                        // reset flags, 45000 sets only the connection-password flag, and 50000 or
                        // above sets neither.
                        if (versioneDatabase < 40000)
                        {
                            bResetPasswordUtenti = true;
                        }
                        if (versioneDatabase < 50000)
                        {
                            bResetPasswordDBBus = true;
                        }

                        int posizionePartenza, posizioneFine;
                        // This method can still return false after the flags are set. In that case
                        // the out flags keep their values while the method reports failure.
                        if (!TrovaPosizioneFilePartenzaEFine(versioneDatabase, out posizionePartenza, out posizioneFine))
                        {
                            return false;
                        }
                        else
                        {
                            indicePartenza = posizionePartenza;
                            indiceFine = posizioneFine;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        /// <summary>
        /// Metodo ch verifica la presenza dei files necessari per l'aggiornamento.
        /// </summary>
        private bool EsistenzaFilesAggiornamento(bool bImpersonator)
        {
            const string metodo = "EsistenzaFilesAggiornamento";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                // Every entry in the update list is checked, not only the ones this upgrade will
                // run. Missing names are collected so that a single message lists all of them.
                List<FilesAggDB> listaFiles = FilesAggDB.GetListaFiles();
                string message = string.Empty;

                foreach (FilesAggDB aggiornadb in listaFiles)
                {
                    string sbiancaaninsertfinalebusinessfile = ClsSecurityDB.PATH_APPLICAZIONE + aggiornadb.NomeFile;
                    // The full path is PATH_APPLICAZIONE followed by the file name. bImpersonator
                    // is passed straight on to the existence check.
                    if (!ClsGestoreFiles.EsistenzaFile(sbiancaaninsertfinalebusinessfile, bImpersonator))
                    {
                        message += sbiancaaninsertfinalebusinessfile + Environment.NewLine;
                    }
                }

                // A non-empty message means at least one file is missing, and the upgrade is
                // refused.
                if (message != string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "E' stata rilevata la mancanza dei seguenti file(s) d'aggiornamento: " + message + " Aggiornamento non effettuabile!", enumTipoErrore.standard);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        /// <summary>
        /// Metodo che individua il punto esatto, all'interno dell'array, dei files da cui partire e il punto in cui fermarsi per l'aggiornamento.
        /// </summary>
        /// <param name="versioneDatabase">La versione del database selezionata</param>
        /// <param name="posizionePartenza">L'indice da cui partire all'interno dell'array dei files di aggiornamento</param>
        /// <param name="posizioneFine">L'indice dove fermarsi all'interno dell'array dei files di aggiornamento</param>
        private bool TrovaPosizioneFilePartenzaEFine(double versioneDatabase, out int posizionePartenza, out int posizioneFine)
        {
            const string metodo = "TrovaPosizioneFilePartenzaEFine";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);

            // -1 marks "not found" for both positions. If either one is still -1 after the scan,
            // the method reports that there is no update.
            posizionePartenza = -1;
            posizioneFine = -1;

            try
            {
                List<FilesAggDB> listaFiles = FilesAggDB.GetListaFiles();
                int i = 0;

                foreach (FilesAggDB aggiornadb in listaFiles)
                {
                    // The start is the first file whose version is above the database version; the
                    // end is the last file whose version is at or below the application version.
                    // For example, file versions 10, 20, 30, 40 with the database at 20 and the
                    // application at 30 give start 2 and end 2. The end logic assumes the list is
                    // in ascending version order.
                    if (aggiornadb.VersioneDouble > versioneDatabase && posizionePartenza == -1)
                    {
                        posizionePartenza = i;
                    }
                    if (aggiornadb.VersioneDouble <= ClsFramework.Versione_Double())
                    {
                        posizioneFine = i;
                    }
                    i++;
                }

                // With the example above, a database at 40 would find no start and be refused. If
                // the start ends up after the end, the inclusive loop in LanciaScriptAggiornamento
                // adds no file.
                if (posizionePartenza == -1 || posizioneFine == -1)
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        senderPerGestore, chiamante, 
                        "Non sono stati trovati aggiornamenti per il database corrente!",
                        enumTipoErrore.avviso);

                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(
                    senderPerGestore, chiamante, 
                    ex.ToString(), 
                    enumTipoErrore.standard);

                return false;
            }
        }

        public bool CreaNuovoDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            // The short form shows the success message and passes true for bMemorizzafileIni.
            return CreaNuovoDatabase(nomeServer, nomeDb, utente, pwd, tipoDb, true, true);
        }

        public bool CreaNuovoDatabase(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb, bool bVisualizzaMessaggio, bool bMemorizzafileIni)
        {
            const string metodo = "CreaNuovoDatabase";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                if (nomeServer.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome del Server obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                // The user rule here differs from the other methods. A user name is required for
                // every type except "SQLSERVER_INTSEC".
                if (utente.Trim() == "" && tipoDb != "SQLSERVER_INTSEC")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome utente obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                if (nomeDb.Trim() == "")
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Nome database obbligatorio.", enumTipoErrore.standard);
                    return false;
                }
                // The creation script must exist before anything is done on the server, so a
                // missing file never leaves behind an empty database.
                string fileSql = ClsFramework.PathApplicazione + "Crea database BusinessFile8_4_0.SQL";
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileSql, false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il file degli script " + fileSql + " non è stato trovato.", enumTipoErrore.standard);
                    return false;
                }

                bool result;
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out result);
                // Here a successful connection means a database with that name already exists, so
                // success is treated as an error and creation is refused.
                if (result)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Il database " + nomeDb + " è già esistente! Scegliere un altro nome di database.", enumTipoErrore.standard);
                    return false;
                }

                string mess;
                // The database is created first and the script is run on it afterwards. If the
                // script fails, the newly created database stays on the server and the method
                // returns false with the script's message.
                if (!ClsSecurityDB.CreaNuovoDatabase(nomeServer, nomeDb, utente, pwd, tipoDb, bMemorizzafileIni, out mess))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, mess, enumTipoErrore.standard);
                    return false;
                }

                if (!ClsSecurityDB.EseguiScriptSuDatabase(nomeServer, nomeDb, utente, pwd, tipoDb, fileSql, bMemorizzafileIni, out mess))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, mess, enumTipoErrore.standard);
                    return false;
                }

                // bVisualizzaMessaggio controls only the final success message. Errors are always
                // reported.
                if (bVisualizzaMessaggio)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, "Database creato correttamente.", enumTipoErrore.avviso);
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
                return false;
            }
        }

        public void SetDbBackUp(string nomeServer, string nomeDb, string utente, string pwd, string tipoDb)
        {
            const string metodo = "SetDbBackUp";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Only forwards the backup connection parameters to ClsSecurityDB. Any exception
                // is reported instead of being thrown.
                ClsSecurityDB.SetDbBackUp(nomeServer, nomeDb, utente, pwd, tipoDb);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
            }
        }

        public void ResetDbBackUp()
        {
            const string metodo = "ResetDbBackUp";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                // Clears the backup connection through ClsSecurityDB, with the same
                // report-instead-of-throw handling.
                ClsSecurityDB.ResetDbBackUp();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), enumTipoErrore.standard);
            }
        }

        public static bool BackupDb( out string err )
        {
            // err stays null on success. Every failure puts text in err instead of showing a
            // message, so the caller decides how to report it.
            err = null;
            const string metodo = "BackupDb";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                string tipoDb, nomeServer, nomeDb, utente, pwd;
                if (ClsFramework.GetParametriConnectionString(out tipoDb, out nomeServer, out nomeDb, out utente, out pwd)
                    && string.IsNullOrEmpty(tipoDb)
                    && string.IsNullOrEmpty(nomeServer)
                    && string.IsNullOrEmpty(nomeDb)
                    && string.IsNullOrEmpty(utente)
                    && string.IsNullOrEmpty(pwd))
                {
                    err = "Impossibile leggere i parametri del file AccessoDb.ini";
                    return false;
                }

                bool flag;
                // The backup goes ahead only if the stored connection parameters connect
                // successfully. Otherwise err points to the AccessoDb.ini file.
                BUS_Connessioni.TestConnessione(false, false, nomeServer, nomeDb, utente, pwd, tipoDb, out flag);
                if (!flag)
                {
                    err = "Test di connessione al database fallito! Controllare i parametri del file AccessoDb.ini";
                    return false;
                }
                // The backup connection is reset and the no-timeout flag is set before SetDbBackUp
                // fills TnetSql._strConnBackUp, which the SqlConnection below reads.
                TnetSql.ResetConnessioneBackUp();
                TnetSql._bNoTimeOut = true;
                // The ClsGestioneDB instance is needed only for the non-static SetDbBackUp call;
                // the using block disposes it when the backup finishes.
                using (var db = new ClsGestioneDB())
                {
                    db.SetDbBackUp(nomeServer, nomeDb, utente, pwd, tipoDb);
                    using (SqlConnection cn = new SqlConnection(TnetSql._strConnBackUp))
                    {
                        using (SqlCommand cmd = new SqlCommand())
                        {
                            string bkup = null;

                            // Query del BackUp (recupero la cartella di backup)
                            cmd.CommandText = "EXEC  master.dbo.xp_instance_regread  N'HKEY_LOCAL_MACHINE', N'Software\\Microsoft\\MSSQLServer\\MSSQLServer',N'BackupDirectory'";
                            cmd.CommandType = CommandType.Text;
                            cmd.Connection = cn;
                            cn.Open();
                            // Only the first row is read. Column 1, the second column, is taken as
                            // the backup directory text.
                            SqlDataReader dr = cmd.ExecuteReader();
                            dr.Read();
                            bkup = dr.GetString(1);
                            dr.Close();

                            // When a folder was read, the backup is written there. The else branch
                            // puts the server name into err.
                            if (bkup != null)
                            {
                                // The file name is the database name followed by the current date
                                // in yyyy-MM-dd form. For example, database "Archivio" gives
                                // "Archivio-<yyyy-MM-dd>.bak", so two backups on the same day
                                // target the same file.
                                string DbBackUpFileName = bkup + @"\" + string.Format("{0}-{1}.bak", nomeDb, DateTime.Now.ToString("yyyy-MM-dd"));
                                // The database name and the file path are passed as parameters
                                // instead of being concatenated into the command text.
                                using (var cmdBackUp = new SqlCommand("BACKUP DATABASE @nomeDb TO DISK=@fileBackUp", cn))
                                {
                                    cmdBackUp.Parameters.AddWithValue("@nomeDb", nomeDb);
                                    cmdBackUp.Parameters.AddWithValue("@fileBackUp", DbBackUpFileName);
                                    cmdBackUp.ExecuteNonQuery();
                                    // Returning from inside the using blocks still disposes the
                                    // command and the connection.
                                    return true;
                                }
                            }
                            else
                                err = string.Format("Non è stato possibile recuperare il percorso di Backup del server MSSQL {0}", nomeServer);
                        }
                    }
                }
            }
            catch( Exception ex )
            {
                // The full exception text, stack included, is returned in err.
                err = ex.ToString();
            }
            // This is reached after a caught exception or when no backup folder was found. In both
            // cases err already describes the cause.
            return false;
        }

        #endregion
    }
}
