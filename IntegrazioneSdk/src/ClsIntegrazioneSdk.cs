/*
 * Connects codes for company group, company and operator from an external business application to
 * the internal company and user codes. It then logs in, checks that module B06 is enabled, and
 * queries, deletes, generates or archives electronic invoices. The public generation overloads
 * resolve codes through GetDatiBF and converge on one private GenerazioneFatturaElettronica. That
 * method serializes the input to an In_ XML file and checks it for size and schema. It converts it
 * to the 1.2 document, writes and checks an Out_ file, assigns the sending sequence number and
 * writes the final file. Unless the run is a simulation, it then hands the final file to
 * SDKArchiviazioneDifferitaFE, which checks configuration and mapping, may delete the previous
 * console record, saves the document and updates the console. Results travel back as a bool plus
 * the ref error string, and the static message type of ClsGestioneMessaggi is switched during
 * saving and put back afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Windows.Forms;
using System.Xml.Schema;
using System.Xml;
using Microsoft.Win32;
using System.Xml.Serialization;
using GestoreMessaggi;
using Utility;
using GestoreFiles;
using System.Xml.XPath;
using System.Xml.Xsl;
using GestoreFramework;
using TelerikWinFormGriglie;


namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Name of the subfolder under PATH_APPLICAZIONE\App where ScriviFileXml writes the In_,
        /// Out_ and final XML files.
        /// </summary>
        private const string CARTELLA_APP_FATTEL = "Fatt_Elettr";

        #region INTERNI 

        private TelerikWinFormGriglie.frm_Visualizzatore frmVisualizzatoreIntBusiness;

        private TelerikWinFormGriglie.FrmWF_Consolle frmWF_Consolle;

        private bool disposedValue;

        private Utility.ClsStrutture.enumMessaggeType TipoMessaggioCorrente;

        /// <summary>
        /// Passes straight through to ClsBusConnessioni, which fills strErrori itself when the
        /// index cannot be read.
        /// </summary>
        public int getIndiceAggiornamentoXm(ref string strErrori)
        {
            return ClsBusConnessioni.GetIndexFileAggiornamentoBusiness(ref strErrori);
        }

        /// <summary>
        /// Returns true whenever the lookup runs without an exception, even if no console record
        /// exists; callers must read bRecodTrovato to tell found from not found. The state
        /// description is filled only when the record has a state code and that code exists in
        /// ClsFE_Stati.
        /// </summary>
        public bool GetStatoDocumento(int idConsolle, ref string codstato, ref string descrizionestato, ref bool bRecodTrovato, ref string strErrori)
        {
            try
            {
                // Outputs are cleared first so that a missing record or missing state leaves empty
                // strings and false rather than stale values from the caller.
                codstato = "";
                descrizionestato = "";
                bRecodTrovato = false;
                ClsFE_Consolle fe_con = new ClsFE_Consolle();
                // GetByPk is called on a throwaway instance and its result replaces it; a null
                // result means no record with that id.
                fe_con = fe_con.GetByPk(idConsolle);
                if (fe_con != null)
                {
                    bRecodTrovato = true;
                    codstato = fe_con.StatoCodice;
                    // A record with a null state code keeps codstato null and the description
                    // empty, and no state lookup is attempted.
                    if (fe_con.StatoCodice != null)
                    {
                        ClsFE_Stati statoFe = ClsFE_Stati.GetByPk(codstato);
                        if (statoFe != null)
                        {
                            descrizionestato = statoFe.descr;
                        }
                    }
                }
                // True here only means the query ran; an exception is the only path that returns
                // false, with its message in strErrori.
                return true;
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }

        }

        /// <summary>
        /// Translates the external codes without the update check, logs in with the mapped company
        /// and user, checks B06, then delegates to the static console check. Any step that fails
        /// returns false with strErrori set by that step.
        /// </summary>
        public bool IsFatturaElettronicaCancellabile(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         int idConsolle,
                                                         ref string strErrori)
        {
            try
            {
                string dittaBf, utenteBf;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out dittaBf, out utenteBf, ref strErrori)) { return false; }

                //Login in b06
                if (!ChekLoginAndB06(ref strErrori, dittaBf, utenteBf)) { return false; }

                // The second argument is passed as false here and in the modifiable check below;
                // the result and any explanation come from ClsFE_Consolle.
                return ClsFE_Consolle.IsFatturaElettronicaCancellabile(idConsolle, false, ref strErrori);
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }

        }

        /// <summary>
        /// Same sequence as the deletable check: code mapping, login plus B06 check, then the
        /// static ClsFE_Consolle check on the given console id.
        /// </summary>
        public bool IsFatturaElettronicaModificabile(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         int idConsolle,
                                                         ref string strErrori)
        {
            try
            {
                string dittaBf, utenteBf;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out dittaBf, out utenteBf, ref strErrori)) { return false; }

                //Login in b06
                if (!ChekLoginAndB06(ref strErrori, dittaBf, utenteBf)) { return false; }

                // Exceptions from any step land in the catch and become false with the exception
                // message.
                return ClsFE_Consolle.IsFatturaElettronicaModificabile(idConsolle, false, ref strErrori);
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }

        }

        //Metodo per cancellare la fattura elettronica con @ID passato.
        public bool SDKXML_FatturaElettronicaCancella(int idConsolle, bool ForzaCancellazione, ref string strErrori)
        {
            try
            {
                // Relies on a login already done through IntegrazioneXML instead of mapping codes
                // and logging in; when that check fails the method returns false without writing
                // strErrori.
                if (!IntegrazioneXML.ChekDittaLogin()) { return false; }
                ClsFE_Consolle fe_con = new ClsFE_Consolle();
                fe_con = fe_con.GetByPk(idConsolle);
                // Unlike FatturaElettronicaCancella, a missing console id is an error here,
                // reported with the id in the message.
                if (fe_con == null)
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Id_record_console_fattura_elettronica_non_trovato, idConsolle.ToString());
                    return false;
                }
                else
                    return fe_con.Delete(ForzaCancellazione, false, ref strErrori);
            }
            catch (Exception e)
            {
                // Exceptions are sent to the message manager as a critical error instead of being
                // written into strErrori, so the caller sees only false.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella cancellazione della fattura elettronica:" + Environment.NewLine + e.Message, ClsStrutture.enumTipoErrore.Critico_ERRORE);
                return false;
            }
        }


        /// <summary>
        /// Deletes the console record for the id after code mapping, login and B06 check. A missing
        /// record counts as success, so calling it twice for the same id returns true both times.
        /// </summary>
        public bool FatturaElettronicaCancella(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         int idConsolle,
                                                         ref string strErrori)
        {
            try
            {
                string dittaBf, utenteBf;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out dittaBf, out utenteBf, ref strErrori)) { return false; }

                //Login in b06
                if (!ChekLoginAndB06(ref strErrori, dittaBf, utenteBf)) { return false; }

                ClsFE_Consolle fe_con = new ClsFE_Consolle();
                fe_con = fe_con.GetByPk(idConsolle);
                if (fe_con == null)
                {
                    // Nothing to delete is treated as already deleted.
                    return true;
                }
                else
                    return fe_con.Delete(false, false, ref strErrori);
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }

        }

        /// <summary>
        /// Esegue il LoginBusinessFle con la ditta businessfile passata 
        /// verifica l'abilitazione del modulo B06
        /// </summary>
        private bool ChekLoginAndB06(ref string strErrori, string dittaBf, string utenteBf)
        {
            // The login uses an empty password, and the same variable is passed as the last ref
            // argument; nothing written there is used, because a failed login is always reported
            // with the standard message naming user and company.
            string password = "";
            bool partitaNumerica = false;
            //Login con utente business file
            if (!LoginBusinessFile(dittaBf, utenteBf, password, false, ref partitaNumerica, ref password))
            {
                // The error message carries user first, then company, matching the order the
                // message template receives them.
                strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Login_businessfile_Errore, utenteBf, dittaBf);
                return false;
            }
            //verifica l'abilitazione del modulo b06
            if (!new ClsSecurity(null).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.B06))
            {
                // Login succeeded but this computer is not enabled for B06, so the caller gets the
                // local-enablement error and false.
                strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Non_abilitato_dettaglio_locale);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Overload without a tag/value dictionary: passes null and bFromXml false, so archiving
        /// follows the mapping path that also compares the configured category with the mapped
        /// categories.
        /// </summary>
        public bool GenerazioneFatturaElettronica(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         int idConsolleOld,
                                                         ref int idConsolle,
                                                         ref string strErrori)
        {
            // The cancellation flag and final path produced further down are not returned by this
            // overload.
            return GenerazioneFatturaElettronica(aziendaBus,
                                                         dittaBus,
                                                         operatoreBus,
                                                         dati,
                                                         null,
                                                         infoSalvataggio,
                                                         false,
                                                         idConsolleOld,
                                                         ref idConsolle,
                                                         ref strErrori);

        }

        /// <summary>
        /// Supplying a tag/value dictionary selects the XML-origin path: bFromXml is true, so
        /// archiving checks category links of the object and skips the category comparison done for
        /// non-XML input.
        /// </summary>
        public bool GenerazioneFatturaElettronica(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         Dictionary<string,string> elencoTagValoriAssociazione,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         int idConsolleOld,
                                                         ref int idConsolle,
                                                         ref string strErrori)
        {
            return GenerazioneFatturaElettronica(aziendaBus,
                                                         dittaBus,
                                                         operatoreBus,
                                                         dati,
                                                         elencoTagValoriAssociazione,
                                                         infoSalvataggio,
                                                         true,
                                                         idConsolleOld,
                                                         ref idConsolle,
                                                         ref strErrori);

        }

        /// <summary>
        /// Same as the basic overload but also returns the path of the final XML file; the
        /// cancellation flag is a local that the caller never sees.
        /// </summary>
        public bool GenerazioneFatturaElettronica(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         int idConsolleOld,
                                                         ref int idConsolle,
                                                         ref string pathXml,
                                                         ref string strErrori)
        {
            // Initial value only; the archiving step resets it to false and sets it true only
            // after deleting the previous console record.
            bool cancellazioneeffettuata = true;
            return GenerazioneFatturaElettronica(aziendaBus,
                                                         dittaBus,
                                                         operatoreBus,
                                                         dati,
                                                         infoSalvataggio,
                                                         idConsolleOld,
                                                         ref idConsolle,
                                                         ref pathXml,
                                                         ref cancellazioneeffettuata,
                                                         ref strErrori);
        }
        /// <summary>
        /// Public entry that returns both the final path and whether a previous console record was
        /// deleted. It always checks for updates of the linked program and never uses a dictionary
        /// or the XML-origin path.
        /// </summary>
        public bool GenerazioneFatturaElettronica(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         int idConsolleOld,
                                                         ref int idConsolle,
                                                         ref string pathXml,
                                                         ref bool cancellazioneeffettuata,
                                                         ref string strErrori)
        {
            try
            {
                string dittaBf, dittaImprontaInf, utenteBf;
                // Besides company and user, this GetDatiBF overload also returns the preferred
                // anagraphic code tied to the company and rejects an out-of-date program
                // installation.
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, true, out dittaBf, out dittaImprontaInf, out utenteBf, ref strErrori)) { return false; }

                // Arguments map to utente, ditta, anagrafica code, data, simulation false, no
                // dictionary, archive info, XML origin false, old id, then the ref outputs.
                return GenerazioneFatturaElettronica(utenteBf,
                                                         dittaBf,
                                                         dittaImprontaInf,
                                                         dati,
                                                         false,
                                                         null,
                                                         infoSalvataggio,
                                                         false,
                                                         idConsolleOld,
                                                         ref pathXml,
                                                         ref cancellazioneeffettuata,
                                                         ref idConsolle,
                                                         ref strErrori);
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }
        }


        public bool ArchiviaNotificheFEPAssive(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         ZalvoLia.DatiNotificheSdi nSDI,
                                                         ref string strErrori)
        {
            // The mapped codes are not used afterwards; the call only serves to reject unknown
            // company, operator or missing preferred anagraphic, or an outdated installation,
            // before the notification is stored.
            string dittaBf, dittaImprontaInf, utenteBf;
            if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, true, out dittaBf, out dittaImprontaInf, out utenteBf, ref strErrori)) { return false; }
            // This method has no try/catch, so exceptions from the mapping or the notification
            // update propagate to the caller instead of becoming strErrori text.
            return ClsFE_Consolle_Notifiche_Passive.AggiornaNotifica(nSDI, ref strErrori);
        }

        /// <summary>
        /// Inizia la procedura di generazione fattura elettronica
        /// Cioè come dati in ingresso si ha un oggetto di tipo FatturaElettronicaType, un identificativo della ditta businessfile, un utente businessfile
        /// e un oggetto di tipo ClsBusSalvataggio per l'archiviazione del documento originale
        /// idConsolleOld 0 inserimento nuovo, maggiore di 0 aggiornamento della fattura precedente
        /// </summary>
        private bool GenerazioneFatturaElettronica(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         Dictionary<string, string> elencoTagValoriAssociazione,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         bool bFromXml,
                                                         int idConsolleOld,
                                                         ref int idConsolle,
                                                         ref string strErrori)
        {
            // If generation stops before the archiving step, this flag stays true, because only
            // SDKArchiviazioneDifferitaFE resets it to false.
            bool cancellazioneeffettuata = true;
            return GenerazioneFatturaElettronica(aziendaBus,
                                                         dittaBus,
                                                         operatoreBus,
                                                         dati,
                                                         elencoTagValoriAssociazione,
                                                         infoSalvataggio,
                                                         bFromXml,
                                                         idConsolleOld,
                                                         ref cancellazioneeffettuata,
                                                         ref idConsolle,
                                                         ref strErrori);
        }

        /// <summary>
        /// Resolves the external codes with the update check, then runs the full non-simulated
        /// pipeline; the final file path is kept in a local and not returned.
        /// </summary>
        private bool GenerazioneFatturaElettronica(string aziendaBus,
                                                         string dittaBus,
                                                         string operatoreBus,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         Dictionary<string, string> elencoTagValoriAssociazione,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         bool bFromXml,
                                                         int idConsolleOld,
                                                         ref bool cancellazioneeffettuata,
                                                         ref int idConsolle,
                                                         ref string strErrori)
        {
            try
            {
                string dittaBf, dittaImprontaInf, utenteBf;
                // Fails early when the company, preferred anagraphic or operator mapping is
                // missing or the installation needs an update.
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, true, out dittaBf, out dittaImprontaInf, out utenteBf, ref strErrori)) { return false; }

                string pathXmlFinale = null;
                return GenerazioneFatturaElettronica(utenteBf,
                                                     dittaBf,
                                                     dittaImprontaInf,
                                                     dati,
                                                     false,
                                                     elencoTagValoriAssociazione,
                                                     infoSalvataggio,
                                                     bFromXml,
                                                     idConsolleOld,
                                                     ref pathXmlFinale,
                                                     ref cancellazioneeffettuata,
                                                     ref idConsolle,
                                                     ref strErrori);
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }

        }

        /// <summary>
        /// Convenience overload that always performs the update check before simulating.
        /// </summary>
        public bool SimulazioneGenerazioneFatturaElettronica(string aziendaBus,
                                                                 string dittaBus,
                                                                 string operatoreBus,
                                                                 FattElettrScambio.FatturaElettronicaType dati,
                                                                 int idConsolleOld,
                                                                 ref string strPathXmlFinale,
                                                                 ref string strErrori)
        {
            // true here is bchekAggiornamenti; the simulation flag itself is set in the overload
            // below.
            return SimulazioneGenerazioneFatturaElettronica(aziendaBus,
                                                                 dittaBus,
                                                                 operatoreBus,
                                                                 dati,
                                                                 true,
                                                                 idConsolleOld,
                                                                 ref strPathXmlFinale,
                                                                 ref strErrori);
        }

        /// <summary>
        /// Runs every file step of generation (In_/Out_ files, size and schema checks, sequence
        /// number, final file) but stops before archiving, returning the final file path.
        /// infoSalvataggio is passed as null, which is allowed only because it is read solely when
        /// simulation is off.
        /// </summary>
        public bool SimulazioneGenerazioneFatturaElettronica(string aziendaBus,
                                                                 string dittaBus,
                                                                 string operatoreBus,
                                                                 FattElettrScambio.FatturaElettronicaType dati,
                                                                 bool bchekAggiornamenti,
                                                                 int idConsolleOld,
                                                                 ref string strPathXmlFinale,
                                                                 ref string strErrori)
        {
            try
            {
                string dittaBf, dittaImprontaInf, utenteBf;
                // The caller decides whether an outdated installation blocks the simulation.
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, bchekAggiornamenti, out dittaBf, out dittaImprontaInf, out utenteBf, ref strErrori)) { return false; }
                // Local placeholder for the console id, which stays 0 because no archiving occurs.
                int iddoc = 0;
                bool cancellazioneeffettuata = true;
                return GenerazioneFatturaElettronica(utenteBf,
                                                     dittaBf,
                                                     dittaImprontaInf,
                                                     dati,
                                                     true,
                                                     null,
                                                     null,
                                                     false,
                                                     idConsolleOld,
                                                     ref strPathXmlFinale,
                                                     ref cancellazioneeffettuata,
                                                     ref iddoc,
                                                     ref strErrori);
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }

        }

        /// <summary>
        /// Resolves the external company/group pair to the internal company, its preferred
        /// anagraphic code and the internal user, in that order; the first missing link stops the
        /// method with a specific message. When bcheckAggiornamento is true it also asks whether
        /// the installation for the group needs an update.
        /// </summary>
        private bool GetDatiBF(string dittaBus, 
                               string aziendaBus,
                               string operatoreBus,
                               bool bcheckAggiornamento,
                               out string dittaBf, out string dittaImprontaInf, out string utenteBf, ref string strErrori)
        {
            // Outputs start null so every early return leaves the caller with nulls for values not
            // yet resolved.
            dittaBf = null;
            dittaImprontaInf = null;
            utenteBf = null;
            try
            {
                //Carico la ditta BED in corrispondenza della ditta Business
                ClsBusDitte ditta = ClsBusDitte.GetByDittaBusiness(dittaBus,aziendaBus);
                // The message receives group first, then company, and names both codes as passed.
                if (ditta == null) { strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Ditta_non_nel_businessfile_associata_a_businesswuiluppo, aziendaBus, dittaBus); return false; }
                dittaBf = ditta.DittaBed;
                // Each internal company needs a preferred anagraphic record; its Codice becomes
                // dittaImprontaInf, which selects parameters and the sequence number later.
                ClsASImprontaInfAnagrafiDitte preferita = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato(dittaBf);
                if (preferita == null)
                {
                    // Null codes are replaced with empty strings only for building the error
                    // message.
                    string dBed = "";
                    if (!string.IsNullOrEmpty(ditta.DittaBed)) { dBed = ditta.DittaBed; }
                    string dBus = "";
                    if (!string.IsNullOrEmpty(ditta.DittaBusiness)) { dBus = ditta.DittaBusiness; }
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Manca_preferita_associata_dittabed_dittabusiness, dBed, dBus);
                    return false;
                }
                dittaImprontaInf = preferita.Codice;
                ClsBusUtenti utente = ClsBusUtenti.GetByUtenteBusiness(operatoreBus);
                if (utente == null) { strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Operatore_non_nel_businessfile_associato_a_Businesswuiluppo, operatoreBus); return false; }
                utenteBf = utente.UtenteBed;
                bool bAggNec = false;
                // CheckAggiornamentiBusinessFile returns whether the check itself worked; bAggNec
                // then tells whether an update is needed. A failed check wraps its own strErrori
                // inside the lookup-error message, while a needed update replaces it with the
                // outdated-version message.
                if (bcheckAggiornamento)
                {
                    if (ClsBusConnessioni.CheckAggiornamentiBusinessFile(aziendaBus,ref bAggNec,ref strErrori))
                    {
                        if (bAggNec)
                        {
                            strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Il_businessFile_associato_ALL_AZIENDA_risulta_aggiornato_con_versione_vecchia, aziendaBus);
                            return false;
                        }
                    }
                    else
                    {
                        strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Ricerca_indice_aggiornamento_in_ftp_Errore,strErrori);
                        return false;
                    }
                }
                // Reached when all mappings exist and either no update check was requested or it
                // found no pending update.
                return true;
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Lighter mapping used by the query and delete methods: only company and user are
        /// resolved, with no preferred anagraphic and no update check.
        /// </summary>
        private bool GetDatiBF(string dittaBus,
                               string aziendaBus,
                               string operatoreBus,
                               out string dittaBf, 
                               out string utenteBf, ref string strErrori)
        {
            // Outputs start null so a failure on the operator step still leaves dittaBf set and
            // utenteBf null.
            dittaBf = null;
            utenteBf = null;
            try
            {
                //Carico la ditta BED in corrispondenza della ditta Business
                ClsBusDitte ditta = ClsBusDitte.GetByDittaBusiness(dittaBus, aziendaBus);
                if (ditta == null) { strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Ditta_non_nel_businessfile_associata_a_businesswuiluppo, aziendaBus, dittaBus); return false; }
                dittaBf = ditta.DittaBed;
                ClsBusUtenti utente = ClsBusUtenti.GetByUtenteBusiness(operatoreBus);
                if (utente == null) { strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Operatore_non_nel_businessfile_associato_a_Businesswuiluppo, operatoreBus); return false; }
                // Reaching here means both the company and the operator mappings were found.
                utenteBf = utente.UtenteBed;
                
                return true;
            }
            catch (Exception e)
            {
                strErrori = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Core pipeline. It logs in, checks B06 and requires a single body. It writes and checks
        /// the In_ file for size and against the exchange schema, then converts to the 1.2
        /// document. It writes and checks the Out_ file for size and against the 1.2 schema,
        /// assigns the sending number, writes and size-checks the final file and deletes the
        /// temporary files. When bSimulazione is false it then archives. Every failure returns
        /// false with strErrori set, and the finally block adds the temporary file paths for
        /// inspection.
        /// </summary>
        private bool GenerazioneFatturaElettronica(string utenteBf,
                                                         string dittaBF,
                                                         string dittaImprontaInf,
                                                         FattElettrScambio.FatturaElettronicaType dati,
                                                         bool bSimulazione,
                                                         Dictionary<string, string> elencoTagValoriAssociazione,
                                                         ClsBusSalvataggio infoSalvataggio,
                                                         bool bFromXML,
                                                         int idConsolleOld,
                                                         ref string pathFileXmlFinale,
                                                         ref bool bcancellazioneeffettuata,
                                                         ref int idConsolle,
                                                         ref string strErrori)
        {
            // Temporary paths start null so the finally block reports only files actually written;
            // the final path is reset so callers get null on early failure.
            string pathXmlAppIn = null;
            string pathXmlAppOut = null;
            pathFileXmlFinale = null;
            FattElettr_1_2.FatturaElettronicaType documento = null;
            try
            {
                string strErroriLogin = "";
                bool partitaNumericaLogin = false;
                // Login errors written to strErroriLogin are not reported; a failed login is
                // reported below with the standard message.
                bool bLogin = LoginBusinessFile(dittaBF, utenteBf, "", false, ref partitaNumericaLogin,ref strErroriLogin);
                
                bool bMemoryExecption = false;
                try 
                {
                    // Probes for attachments; any missing link (null data, empty body array, null
                    // Allegati) throws and is swallowed, leaving the flag false. With attachments
                    // present a full garbage collection runs here and again after the input object
                    // is released.
                    bMemoryExecption = dati.FatturaElettronicaBody[0].Allegati.Length > 0;
                }
                catch (Exception) { }
                if (bMemoryExecption)
                {
                    System.GC.Collect();
                }


                // The login result is evaluated only after the attachment probe and collection.
                if (!bLogin)
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Login_businessfile_Errore, utenteBf, dittaBF);
                    return false;
                }
                if (!new ClsSecurity(null).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.B06))
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Non_abilitato_dettaglio_locale);
                    return false;
                }

                // Exactly one body is accepted: two or more, or an empty array, are rejected; a
                // null body array passes this check.
                if (dati != null)
                {
                    if (dati.FatturaElettronicaBody != null && dati.FatturaElettronicaBody.Length != 1)
                    {
                        strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.INTERFACCIA_FattureElett_Non_è_possibile_gestione_piu_fatture);
                        return false;
                    }
                }

                // The input object is serialized to a timestamped In_ file so size and schema can
                // be checked on the actual XML text.
                if (!ScriviFileXml(enumTipoXml.INGRESSO, typeof(FattElettrScambio.FatturaElettronicaType), dati, ref pathXmlAppIn, ref strErrori)) { return false; }

                //contolli su dim file
                ClsFE_Parametri Param = null;
                // Parameters are read for the preferred anagraphic code; maxDimInBytes is optional
                // and, when null, all three size checks are skipped.
                if (!GetParametri(dittaImprontaInf, ref Param, ref strErrori)) { return false; }
                if (Param.maxDimInBytes.HasValue)
                {
                    FileInfo fInfoIn = new FileInfo(pathXmlAppIn);
                    // The limit is exclusive: with maxDimInBytes 5000000, a file of exactly
                    // 5000000 bytes is rejected and one of 4999999 passes.
                    if (fInfoIn.Length >= Param.maxDimInBytes.Value)
                    {
                        strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.INTERFACCIA_FattureElett_Grandezza_fattura_non_Ammissibile);
                        return false;
                    }
                }
                ClsXml xmlRead = new ClsXml();
                // The In_ file must match the exchange schema before conversion is attempted.
                if (!xmlRead.ValidazioneXml(pathXmlAppIn, xmlRead.XsdScambioDati, ref strErrori)) { return false; }

                // Converts the exchange object into the 1.2 invoice using the parameters; on
                // failure documento stays unusable and the method stops.
                if (!CreazioneOggettoFatturazioneElettronica(dati, Param, out documento, ref strErrori)) { return false; }

                // The document type is read before the input is released because archiving needs
                // it to find the type/series configuration.
                string tipoDocumento = dati.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento;
                // Dropping the reference here, then collecting when attachments were present, lets
                // the input object be freed while the converted copy is processed.
                dati = null;
                if (bMemoryExecption)
                {
                    System.GC.Collect();
                }

                // The intermediate Out_ file and its schema check run with a fixed five-character
                // value in this field; the real number is written only after validation passes.
                documento.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = "00000";
                // Unlike the final file, the Out_ name uses only a timestamp because the sequence
                // number is not yet known.
                if (!ScriviFileXml(enumTipoXml.USCITA, typeof(FattElettr_1_2.FatturaElettronicaType), documento, ref pathXmlAppOut, ref strErrori)) { return false; }

                //contolli su dim file uscita
                if (Param.maxDimInBytes.HasValue)
                {
                    FileInfo fInfo = new FileInfo(pathXmlAppOut);
                    if (fInfo.Length >= Param.maxDimInBytes.Value)
                    {
                        strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.INTERFACCIA_FattureElett_Grandezza_fattura_non_Ammissibile);
                        return false;
                    }
                }
                ClsXml xmlRead2 = new ClsXml();
                // The converted document must match the 1.2 schema; failing here means no sequence
                // number is consumed.
                if (!xmlRead2.ValidazioneXml(pathXmlAppOut, xmlRead2.XsdFatturaElettronica_v1_2, ref strErrori)) { return false; }

                // The number is written straight into the document field by ref, so the final
                // serialization below carries it.
                if (!GestioneProgressivoInvio(dittaImprontaInf, Param, ref documento.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio, ref strErrori)) 
                { return false; }
                //creazione file finale
                string strNomeFileFinale = Param.Tramisttente_IdPaese + Param.Tramisttente_IdCodice + "_" + documento.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio + ".xml";
                // Final name is country + code + underscore + sequence number, e.g. IdPaese IT,
                // IdCodice 01234567890 and number 00012 give IT01234567890_00012.xml.
                if (!ScriviFileXml(enumTipoXml.FINALE, typeof(FattElettr_1_2.FatturaElettronicaType), documento, strNomeFileFinale, ref pathFileXmlFinale, ref strErrori)) { return false; }

                //contolli su dim file uscita finale
                if (Param.maxDimInBytes.HasValue)
                {
                    // The final file is checked again because it is the one that gets archived.
                    FileInfo fInfoOut = new FileInfo(pathFileXmlFinale);
                    if (fInfoOut.Length >= Param.maxDimInBytes.Value)
                    {
                        strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.INTERFACCIA_FattureElett_Grandezza_fattura_non_Ammissibile);
                        return false;
                    }
                }

                //tutto ok --> cancello eventuali file temporanei di ingresso uscita
                try
                {
                    // Temporary files are removed only on success; on failure they remain and
                    // their paths are appended to the error text. Deletion errors are ignored.
                    File.Delete(pathXmlAppIn); 
                    File.Delete(pathXmlAppOut);
                }
                catch { }
                
                bool ritorno = true;              
                if (!bSimulazione)
                {
                    // infoSalvataggio must be non-null on this path; empty group and company
                    // fields are filled with the current group and the internal company code.
                    if (string.IsNullOrEmpty(infoSalvataggio.AziendaBus)) { infoSalvataggio.AziendaBus = AziendaBusiness; }
                    if (string.IsNullOrEmpty(infoSalvataggio.DittaBUS)) { infoSalvataggio.DittaBUS = dittaBF; ; }
                    //Gestione archiviazione
                    ritorno = SDKArchiviazioneDifferitaFE(tipoDocumento, elencoTagValoriAssociazione, infoSalvataggio, pathFileXmlFinale, dittaBF, dittaImprontaInf, bFromXML, idConsolleOld, ref bcancellazioneeffettuata, ref idConsolle, ref strErrori);
                }
                // In simulation this is always true once the final file exists; otherwise it is
                // the archiving outcome.
                return ritorno;
            }
            catch (Exception e)
            {
                // The full exception text, stack trace included, is returned rather than just the
                // message.
                strErrori = e.ToString();
                return false;
            }
            finally
            {
                // Runs on every exit: whenever strErrori is non-empty, the In_ and Out_ paths that
                // were set are appended, each after two line breaks.
                if (!string.IsNullOrEmpty(strErrori))
                {
                    if(!string.IsNullOrEmpty(pathXmlAppIn)) 
                    {
                        strErrori += string.Concat(Enumerable.Repeat(Environment.NewLine,2))+ clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Debug_File_IN, pathXmlAppIn);
                    }
                    if(!string.IsNullOrEmpty(pathXmlAppOut)) 
                    {
                        strErrori += string.Concat(Enumerable.Repeat(Environment.NewLine, 2)) + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Debug_File_OUT, pathXmlAppOut);
                    }
                }
                // Clears local references to the document and input objects.
                documento = null;
                dati = null;
            }
        }

        /// <summary>
        /// Il documento da archiviare deve essere stato prima caricato su businessfile
        /// </summary>
        private bool SDKArchiviazioneDifferitaFE(string tipoDocGestionale,
                                                 Dictionary<string, string> elencoTagValoriAssociazione,
                                                 ClsBusSalvataggio infoSalvataggio,
                                                 string pathFileDaArchiviare,
                                                 string DittaBf, string dittaImprontaInf,
                                                 bool bFromXML,
                                                 int idConsolleOld,
                                                 ref bool bcancellazioneeffettuata,
                                                 ref int idConsolle,
                                                 ref string strErrori)
        {
            //nel bus viene restituita la lower
            string serieOrignale = infoSalvataggio.Serie;
            try
            {
                // Starts false on every archiving attempt; it becomes true only after the previous
                // console record is actually deleted.
                bcancellazioneeffettuata = false;
                // Errors in this method are appended to strErrori rather than replacing it, except
                // in the catch block.
                if (!ClsGestoreFiles.EsistenzaFile(pathFileDaArchiviare, false))
                {
                    strErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Technical_error_debug_general_inconsistences, pathFileDaArchiviare);
                    return false;
                }
                //algoritmo decide l'archiviazione originale -->ricerca tipo documento e serie associata tramite versione framework
                //aggiunta del concetto di serie "*" nella configurazione soprattutto per il controllo effettuato dalla maschera di visualizzazione col punto esclamativo
                ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(tipoDocGestionale);
                // Configuration is looked up for the exact type and series first, then for series
                // "*"; e.g. type TD01 with series B and no B entry falls back to the "*" entry,
                // and with neither the method fails.
                ClsFE_TipoDocumento conf = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, infoSalvataggio.Serie);
                if (conf == null)
                {
                    conf = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, "*");
                }
                   //comunque non esiste configurazione di serie -->errore
                if (conf == null)
                {
                    strErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Technical_error_debug_general_inconsistences_tipo_documento_serie, tipoDocGestionale, infoSalvataggio.Serie);
                    return false;
                }

                // For XML-origin input the object code and type must have archiving categories
                // compatible with the configured category.
                if (bFromXML && !ClsXMLGestLinkOggettiCategorieTesta.chkCategorieArchiviazione(infoSalvataggio.CodiceOggetto, infoSalvataggio.TipoOggetto, conf.CodiceCategoria, ref strErrori))
                {
                    return false;
                }

                //----RESTA UTILE PER IL CONTROLLO DELLA MAPPATURA
                ClsDocumento cls = new ClsDocumento(null);
                // Archive info is converted to the ClsInfoBus form used by ClsDocumento and its
                // mapping checks.
                ClsInfoBus infoBus = SetBusSalvataggio(infoSalvataggio);
                cls.BusSalvataggio = infoBus;
                string categorie = "";
                if (bFromXML)
                {
                    // XML-origin path: mapping is checked with the flag false, then Serie and
                    // Registro as they stand after the check are copied back into infoBus.
                    if (!cls.ControllaMappatura(cls.BusSalvataggio, false,out categorie))
                    {
                        strErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.configurazioni_BF_ASSOCIAZIONE_xml_fattura_elettronica, categorie);
                        return false;
                    }
                    infoBus.Serie = cls.BusSalvataggio.Serie;
                    infoBus.Registro = cls.BusSalvataggio.Registro;
                    cls.BusSalvataggio = infoBus;
                }
                else
                {
                    // Non-XML path: mapping is checked with the flag true, then Serie and Registro
                    // are copied back, and the configured category must appear among the
                    // categories the mapping yields.
                    if (!cls.ControllaMappatura(cls.BusSalvataggio, true, out categorie))
                    {
                        strErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.configurazioni_BF_ASSOCIAZIONE_xml_fattura_elettronica, categorie);
                        return false;
                    }
                    infoBus.Serie = cls.BusSalvataggio.Serie;
                    infoBus.Registro = cls.BusSalvataggio.Registro;
                    cls.BusSalvataggio = infoBus;
                    //controllo se categoria da mappatura coincide con quella da configurazione
                    string docCatmap = "";
                    // serieOrignale is overwritten by this call; an empty category list is an
                    // error of its own, distinct from a list that lacks the configured category.
                    List<int> listacategorie = cls.BusSalvataggio.GetCategorieArchiviazione(out serieOrignale, out docCatmap, false, false, false);
                    if (listacategorie.Count == 0)
                    {
                        strErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Technical_error_debug_general_inconsistences_mapping_empty_default_false, categorie);
                        return false;
                    }
                    if (!listacategorie.Contains(conf.CodiceCategoria))
                    {
                        strErrori += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.configurazioni_tipo_ripart_DA_PER_SERIE_non_coincidenti_tra_BF_e_s_serie, conf.CodiceCategoria.ToString(), categorie);
                        return false;
                    }
                }
                
                //Se faccio l'aggiornamento allora prima cancello il documento mi segno il record del xmlFEconsole poi dopo che ho caricato la fattura elettronica archiver  la "notifica" 
                //in modo da mantenere la storicita della fattura cioè se Da s1 passo a s2 sul visualizzatore non appare piu la s1 se no ne apparivano 2
                if (idConsolleOld > 0)
                {
                    // An old invoice is deleted before the new one is stored so the viewer keeps
                    // one record per invoice. If it is not modifiable, or no longer exists,
                    // nothing is deleted and archiving continues.
                    if (ClsFE_Consolle.IsFatturaElettronicaModificabile(idConsolleOld, false, ref strErrori))
                    {
                        ClsFE_Consolle xmlFeConsole = new ClsFE_Consolle();
                        xmlFeConsole = xmlFeConsole.GetByPk(idConsolleOld);
                        if (xmlFeConsole != null)
                        {
                            // A failed deletion aborts before anything new is archived, so the old
                            // record is not left alongside a new one.
                            bool delete = xmlFeConsole.Delete(true,true, ref strErrori);
                            if (!delete) { return false; }
                            bcancellazioneeffettuata = true;
                        }
                    }
                }

                //ORA CHIEDO SEMPRE IN UNA SOLA OPERAZIONE CHE :1)VENGA RILEVATA LA CATEGORIA DALLA SERIE CONFIGURATA uguale quella da mappatura 2) il templete non lo devo archiviare mi restituisce cmq
                ClsDocumento conDocOrig = ClsDocumento.GetDocumentoById(conf.CodiceCategoria, 0, false, false);

                // XML-origin input archives with infoBus; otherwise the mapping-checked info on
                // cls is used.
                if (bFromXML)
                {
                    conDocOrig.BusSalvataggio = infoBus;
                }
                else
                {
                    conDocOrig.BusSalvataggio = cls.BusSalvataggio;
                }                 

                // Marks origin and source and passes the tag/value dictionary, which is null for
                // non-XML overloads.
                conDocOrig.BusSalvataggio.FromXml = bFromXML;
                conDocOrig.BusSalvataggio.Provenienza = enumTipoProvenienza.SDK;
                conDocOrig.BusSalvataggio.ListCampiCategoriaValore = elencoTagValoriAssociazione;
                // The final XML is loaded as the document content, and the on-disk original is
                // kept after saving.
                conDocOrig.LoadStreamFromfile(pathFileDaArchiviare, false);
                conDocOrig.PathCompletoFile = pathFileDaArchiviare;
                string nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaArchiviare);
                conDocOrig.SetNomeFile(nomeFile);
                conDocOrig.MantieniFileOriginale = true;

                //ORA LO ARCHVIA
                string errori = string.Empty;
                // Attributes are filled from the mapping before saving; a failure stops here.
                if (!conDocOrig.AggiornaAtributiDaMappatura(out errori)) { return false; }

                // The previous message type is saved and errors are switched to log mode with an
                // empty list, so errors raised during saving are collected in the list read below;
                // both exit paths clear the list and restore the type.
                var tipoMessaggioPrecedente = ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.LogErrori;
                
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if (!conDocOrig.SalvaDocumento()) //aggiorna idcategoriadoc alla ModSalv
                {
                    List<ClsErrore> lisrErr = ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (lisrErr != null)
                    {
                        foreach (var item in lisrErr)
                        {
                            // Every collected error description is appended to strErrori on its
                            // own line.
                            strErrori += item.Descrizione + Environment.NewLine;
                        }
                    }
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = tipoMessaggioPrecedente;

                    return false;
                }
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggioPrecedente;
                // Writes or updates the console record for the archived document and returns its
                // id through idConsolle.
                bool esito = ClsFE_Consolle.AggiornaConsolle(DittaBf, dittaImprontaInf, conf, conDocOrig, ref idConsolle, ref strErrori);
                //se la fattura archiviata è da aggiornare allora metto obsole le notifiche di quella precedente eventualmente gia archiviate
                //una fattura per essere "notificata" deve esistere osolametne una volta
                if (esito && idConsolleOld > 0)
                {
                    // When replacing an invoice, notifications already stored for the old id are
                    // marked obsolete and linked to the new id, since a notified invoice must
                    // exist only once.
                    if (!ClsFE_Consolle_Notifiche.SetNotificheObsoleteToNewIdRecord(idConsolleOld, idConsolle, ref strErrori))
                        return false;
                }

                return esito;
            }
            catch (Exception e)
            {
                // Any exception replaces the accumulated error text with a message naming the file
                // and the full exception.
                strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Fattura_elettronica_Errore_archiviazione_fattura_elettronica_documento, pathFileDaArchiviare, e.ToString());
                return false;
            }
        }

        /// <summary>
        /// Used for In_ and Out_ files, whose names come from a timestamp, so no final name is
        /// needed.
        /// </summary>
        private bool ScriviFileXml(enumTipoXml tipoXml, Type tipoOggetto, object oggetto,ref string pathFile, ref string strErrore)
        {
            return ScriviFileXml(tipoXml, tipoOggetto, oggetto, null, ref pathFile, ref strErrore);
        }

        /// <summary>
        /// Scrive l'oggetto passato nella cartella PATH_APPLICAZIONE\App\Fatt_Elettr
        /// col nome finale passato oppure con un nome che identifica il file di ingresso o uscita
        /// e contiene la marca temporale ddMMyy_hhmmss
        /// </summary>
        /// <param name="oggetto"></param>
        /// <param name="tipoOggetto"></param>
        private bool ScriviFileXml(enumTipoXml tipoXml, Type tipoOggetto, object oggetto,string nomeFileFinale, ref string pathFile, ref string strErrore)
        {
            try
            {   //PATH_FINALE IN BASE A COMPUTER
                // Creates App and then Fatt_Elettr under the application path as needed, so
                // callers need no prior setup.
                string pathFile1 = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                
                if (!ClsGestoreFiles.EsistenzaCartella(pathFile1, false))
                {
                    ClsGestoreFiles.CreaCartelle(pathFile1, false);
                }
                pathFile1 = Path.Combine(pathFile1, CARTELLA_APP_FATTEL);
                if (!ClsGestoreFiles.EsistenzaCartella(pathFile1, false))
                {
                    ClsGestoreFiles.CreaCartelle(pathFile1, false);
                }
                string nomeFile = null;
                
                if (tipoXml == enumTipoXml.FINALE)
                {
                    // For FINALE the caller's name is used as is; for the other kinds it is
                    // ignored.
                    nomeFile = nomeFileFinale;
                }
                else
                {
                    // Names use the 12-hour hh format and seconds resolution; two files of the
                    // same kind written within the same second get the same name, and
                    // WriteAllBytes overwrites the earlier one.
                    nomeFile = (tipoXml == enumTipoXml.INGRESSO ? "In_" : "Out_") + DateTime.Now.ToString("ddMMyy_hhmmss") + ".xml";
                }
                pathFile = Path.Combine(pathFile1, nomeFile);

                // The object is serialized to memory as UTF-8, read back as a string and
                // re-encoded to bytes; the reader drops the byte-order mark and GetBytes adds
                // none, so the file is written without one.
                MemoryStream ms = new MemoryStream();
                byte[] arrary;

                StreamWriter sw = new StreamWriter(ms, System.Text.Encoding.UTF8);
                System.Xml.Serialization.XmlSerializer xSer = new XmlSerializer(tipoOggetto);

                xSer.Serialize(sw, oggetto);
                ms.Seek(0, SeekOrigin.Begin);

                String result = new StreamReader(ms).ReadToEnd();

                arrary = new UTF8Encoding().GetBytes(result);
                System.IO.File.WriteAllBytes(pathFile, arrary);

                //---Verifica il file
                if (!File.Exists(pathFile))
                {
                    // Guards against a write that returned without leaving the file on disk.
                    strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.File_xml_per_log_o_fat_elettr_non_preseioduo, pathFile);
                    return false;
                }
                return true;

            }
            catch (Exception e)
            {
                // Only the exception message is returned, and pathFile may already point to the
                // intended location.
                strErrore = e.Message;
                return false;
            }

        }


      
        #endregion
    }
}
