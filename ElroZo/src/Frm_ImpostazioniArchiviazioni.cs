/*
 * Shows a Windows Forms dialog that archives one email and the files extracted from it, either by
 * a Business File category or by a business object with key values. The constructor copies the
 * mail data from OutlookIntegrazione into the header labels and objOutlook. It also loads any
 * preset business-object keys into busSalvataggioObj and any preset category attributes into
 * ElencoCampi, and can lock the choice panels. Load lists the extracted files and restores saved
 * size and checkbox state; it can also run the archiving at once without showing the form.
 * Choosing an object in cmbOggetto builds input controls tagged "B" inside grdControlli, which
 * GetElencoChiavi reads back and SetElencoChiavi fills. LanciaElaborazione deletes the files the
 * user unticked, logs, and hands everything to IntegrazioneOutlook.
 */
using IntegrazioneSdk;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using GestoreFramework;
using System.Data;
using UtilityInterfaccia;
using UtilityOutlook;
using Utility;
using TelerikWinFormGriglie;
using GestoreMessaggi;


namespace ElroZo
{
    /// <summary>
    /// Derives from TelerikBase, which must supply NomeMetodo and GetChiamante, since FormClosed
    /// uses both and neither is declared in this class.
    /// </summary>
    public class Frm_ImpostazioniArchiviazioni : TelerikBase
    {
        /// <summary>
        /// Passed to GetChiamante together with the current method name when the form closes.
        /// </summary>
        private const string NomeClasse = "Frm_ImpostazioniArchiviazioni";

        /// <summary>
        /// Stores the window size and the auto-save checkbox per login under two keys; read in
        /// Load, written in FormClosed, then set to null.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Name of the per-mail subfolder that Load looks for, and the message id handed to both
        /// integration calls and to the log.
        /// </summary>
        string Id_Msg = "";
        string NomeFileEmail = "";

        /// <summary>
        /// Stays 0 unless the input category has a positive code; ElencoCampi is filled only when
        /// it becomes positive.
        /// </summary>
        int codiceCategoria = 0;
        /// <summary>
        /// Set to true when the constructor locks the selection panels; btnSalva passes it to
        /// LanciaElaborazione as the automatic flag.
        /// </summary>
        bool bIntegrazioneAutomatico = false;
        /// <summary>
        /// True only when UsaCategoriaForzata, trimmed and upper-cased, equals "S"; passed
        /// unchanged to both integration calls.
        /// </summary>
        public bool bForzaCategoria = false;

        /// <summary>
        /// When a caller sets this before the form loads, Load hides the form and runs
        /// LanciaElaborazione straight away.
        /// </summary>
        public bool ElaborazioneNonVisibile = false;

        /// <summary>
        /// Category attribute values keyed by field number; a repeated field number makes Add
        /// throw, and the constructor's catch reports it.
        /// </summary>
        Dictionary<int, string> ElencoCampi = new Dictionary<int, string>();
        /// <summary>
        /// Dropdown values recorded by SetElencoChiavi while this is not null; Load applies them to
        /// controls of the same name, then sets it to null so later calls record nothing.
        /// </summary>
        Dictionary<string, string> ValoriComboXML = new Dictionary<string, string>();

        /// <summary>
        /// Passed to ClsIntegrazioneSdk.TabellaEsistente before every integration or verification
        /// call.
        /// </summary>
        readonly string CRC = "<CRC_KEY_PLACEHOLDER>";

        #region proprietà
        /// <summary>
        /// Root temp folder; Load first looks for a subfolder named after Id_Msg inside it.
        /// </summary>
        string PathCartellaTmp = "";
        string PathFile = "";

        /// <summary>
        /// One entry per file found by Load; grdFile is bound to this list, so ticking a row
        /// changes Selezionati here.
        /// </summary>
        List<FileSelezionati> listaFile = new List<FileSelezionati>();
        /// <summary>
        /// Grid row: file name shown, full path used for deletion, and a tick that decides whether
        /// the file is kept.
        /// </summary>
        public class FileSelezionati
        {
            public string NomeFile { get; set; }
            public string PathFile { get; set; }
            /// <summary>
            /// False means LanciaElaborazione deletes the file before calling the integration.
            /// </summary>
            public bool Selezionati { get; set; }
        }

        /// <summary>
        /// Mail metadata built by the constructor; passed to both integration calls and read by the
        /// log for date and sender.
        /// </summary>
        public ClsOutlook objOutlook = new ClsOutlook();

        /// <summary>
        /// Holds one ClsInfoSalvataggio per BUSNESS item from the input, plus the object code taken
        /// from the principal item.
        /// </summary>
        public ClsBusSalvataggio busSalvataggioObj = new ClsBusSalvataggio();
        #endregion proprietà

        /// <summary>
        /// Error is set, and construction stops, only when a BUSNESS item names an object missing
        /// from the loaded list. Any other exception is shown through GeneraErrore and is not
        /// reported in Error. Controls filled before the failure keep their values.
        /// </summary>
        public Frm_ImpostazioniArchiviazioni(OutlookIntegrazione impostazioniOut, ref string Error)
        {
            try
            {
                InitializeComponent();

                radlblDittaCorrente.Text = string.Empty;
                if (!string.IsNullOrEmpty(ClsFramework.CodiceDitta))
                {
                    radlblDittaCorrente.Text = ClsFramework.CodiceDitta;
                }

                //variabile globale con ID mail
                if (!string.IsNullOrEmpty(impostazioniOut.MsgID))
                    Id_Msg = impostazioniOut.MsgID;

                lblOggetto.Text = "";
                if (!string.IsNullOrEmpty(impostazioniOut.Oggetto))
                    lblOggetto.Text = impostazioniOut.Oggetto;

                lblData.Text = "";
                if (!string.IsNullOrEmpty(impostazioniOut.MailCreationTime))
                    lblData.Text = impostazioniOut.MailCreationTime;

                lblSender.Text = "";
                if (!string.IsNullOrEmpty(impostazioniOut.Sender))
                    lblSender.Text = impostazioniOut.Sender;

                if (!string.IsNullOrEmpty(impostazioniOut.PathFile))
                    NomeFileEmail = impostazioniOut.PathFile;

                //variabile globale con nome path cartella temporanea
                if (!string.IsNullOrEmpty(impostazioniOut.PathCartellaTmp))
                    PathCartellaTmp = impostazioniOut.PathCartellaTmp;

                //variabile globale con nome path file
                if (!string.IsNullOrEmpty(impostazioniOut.PathFile))
                    PathFile = impostazioniOut.PathFile;

                // Stays DateTime.MinValue when MailCreationTime is missing or cannot be parsed.
                DateTime DataCreazioneFile = new DateTime();
                if (!string.IsNullOrEmpty(impostazioniOut.MailCreationTime))
                    DateTime.TryParse(impostazioniOut.MailCreationTime, out DataCreazioneFile);

                //popola la struttura ClsOutlook con i dati ricevuti in input come classe outlookIntegrazioneImpostazioni
                objOutlook.Data = DataCreazioneFile;
                objOutlook.Mittente = impostazioniOut.Sender;
                objOutlook.Destinatario = "";

                // Each non-empty receiver is followed by ";", so receivers A and B give "A;B;".
                if (impostazioniOut.Receives != null)
                {
                    foreach (string d in impostazioniOut.Receives)
                    {
                        if (!string.IsNullOrEmpty(d))
                            objOutlook.Destinatario = objOutlook.Destinatario + d + ";";
                    }
                }

                objOutlook.Oggetto = impostazioniOut.Oggetto;

                // Any value other than "R", null included, yields "USCITA".
                objOutlook.Tipo = impostazioniOut.MailSenderReceived == "R" ? "INGRESSO" : "USCITA";

                objOutlook.IdMsgOutlook = "";
                if (!string.IsNullOrEmpty(impostazioniOut.MailEntryID))
                    objOutlook.IdMsgOutlook = impostazioniOut.MailEntryID;

                objOutlook.Testo = "";
                if (!string.IsNullOrEmpty(impostazioniOut.MailBody))
                    objOutlook.Testo = impostazioniOut.MailBody;

                //Load maschera
                ClsBusOggetti.BUS_Oggetti_Collection lstOggetti;

                // Must run before the BUSNESS loop, whose existence check searches this list.
                lstOggetti = LoadOggetti();

                // With no impostazioni the whole block is skipped and the designer defaults stay:
                // object mode on, nothing locked, form visibility untouched.
                if (impostazioniOut.impostazioni != null)
                {
                    // Only "S" ticks the checkbox; any other non-null value clears it.
                    if (impostazioniOut.impostazioni.SalvataggioAutomatico != null)
                        chkSalvataggioAutomatico.Checked = impostazioniOut.impostazioni.SalvataggioAutomatico == "S" ? true : false;

                    if (impostazioniOut.impostazioni.SalvataggioAutomatico != null)
                    {
                        // "N" turns the object option on and "S" the category option; any other
                        // value leaves both off.
                        optOggettoBusienss.ToggleState = impostazioniOut.impostazioni.ArchiviazioneByCategoria == "N" ? Telerik.WinControls.Enumerations.ToggleState.On : Telerik.WinControls.Enumerations.ToggleState.Off;
                        optCategorie.ToggleState = impostazioniOut.impostazioni.ArchiviazioneByCategoria == "S" ? Telerik.WinControls.Enumerations.ToggleState.On : Telerik.WinControls.Enumerations.ToggleState.Off;

                        // Automatic saving by category: the header, selection and object panels
                        // are disabled and btnSalva will run in automatic mode.
                        if (chkSalvataggioAutomatico.Checked && impostazioniOut.impostazioni.ArchiviazioneByCategoria == "S")
                        {
                            grboxOggettoBusiness.Enabled = false;
                            rgbIntestazione.Enabled = false;
                            rgbSeleziona.Enabled = false;
                            bIntegrazioneAutomatico = true;
                        }
                    }

                    //carica flag forza categoria
                    if (impostazioniOut.UsaCategoriaForzata != null)
                    {
                        // Read only when impostazioni is present, because it sits inside that
                        // block.
                        bForzaCategoria = impostazioniOut.UsaCategoriaForzata.ToUpper().Trim() == "S" ? true : false;
                    }

                    //controllo sul codiceBus principale, se ci sono bus Children
                    if (new ClsSecurity(null).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneOutlook))
                    {
                        // Reached only when this computer is enabled for the IntegrazioneOutlook
                        // module; otherwise no keys or category attributes are loaded.
                        if (impostazioniOut.impostazioni.BUSNESS != null)
                        {
                            // Replaces the instance created by the field initializer, so the list
                            // holds only the items of this input.
                            busSalvataggioObj = new ClsBusSalvataggio();
                            busSalvataggioObj.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                            foreach (OutlookIntegrazioneImpostazioniOggettoBUS item in impostazioniOut.impostazioni.BUSNESS)
                            {
                                // The match is trimmed and case-insensitive; items that are null
                                // or have no codOggetto skip this check.
                                if (item != null && item.codOggetto != null && lstOggetti.Find(x => x.Codice.Trim().ToLower() == item.codOggetto.ToString().Trim().ToLower()) == null)
                                {
                                    Error = "Oggetto Business non trovato.";
                                    return;
                                }

                                //lista campi valore
                                Dictionary<string, string> ElencoChiaviBusSalvataggio = new Dictionary<string, string>();

                                ClsInfoSalvataggio InfoSalvataggio = new ClsInfoSalvataggio();
                                InfoSalvataggio.bPrincipale = false;

                                // Builds the field-to-value map for this item; a field name
                                // repeated within the item makes Add throw into the constructor's
                                // catch.
                                if (item.ChiaveBus != null)
                                {
                                    OutlookIntegrazioneImpostazioniOggettoBUSAttributo[] ChiaviBus = item.ChiaveBus;
                                    if (ChiaviBus.Length > 0)
                                    {

                                        foreach (OutlookIntegrazioneImpostazioniOggettoBUSAttributo oggettoBUSAttributo in ChiaviBus)
                                        {
                                            if (oggettoBUSAttributo.nomeCampo != null)
                                            {
                                                ElencoChiaviBusSalvataggio.Add(oggettoBUSAttributo.nomeCampo, oggettoBUSAttributo.valore);
                                            }
                                        }
                                    }
                                }

                                InfoSalvataggio.ListCampiValore = ElencoChiaviBusSalvataggio;
                                // Comparison is case-insensitive, so both "s" and "S" mark the
                                // principal item.
                                if (item.principale.ToLower().ToLower() == "S".ToLower())
                                {
                                    InfoSalvataggio.bPrincipale = true;

                                    // Lets pending window messages run before the dynamic controls
                                    // are filled from the principal keys.
                                    Application.DoEvents();
                                    // false keeps VerificaOggetto from running during
                                    // construction.
                                    SetElencoChiavi(ElencoChiaviBusSalvataggio, false);

                                    bool BloccaOggettoBusiness = false;
                                    if (impostazioniOut.BloccaOggettoBusiness != null)
                                        BloccaOggettoBusiness = impostazioniOut.BloccaOggettoBusiness.Trim().ToLower() == "S".ToLower();

                                    // A locked business object forces object mode over the
                                    // category option.
                                    if (BloccaOggettoBusiness)
                                    {
                                        optCategorie.IsChecked = false;
                                        optOggettoBusienss.IsChecked = true;
                                    }

                                    // Locks the panels when auto-saving by object, or whenever
                                    // BloccaOggettoBusiness is set, whatever the checkbox says.
                                    if ((chkSalvataggioAutomatico.Checked && impostazioniOut.impostazioni.ArchiviazioneByCategoria != "S") | BloccaOggettoBusiness)
                                    {
                                        grboxOggettoBusiness.Enabled = false;
                                        rgbIntestazione.Enabled = false;
                                        rgbSeleziona.Enabled = false;
                                        bIntegrazioneAutomatico = true;
                                    }

                                    // i due radiobutton vengono disabilitati
                                    optOggettoBusienss.Enabled = false;
                                    optCategorie.Enabled = false;

                                    // The object option's caption changes whenever a principal
                                    // item is present.
                                    optOggettoBusienss.Text = "Oggetto secondario business";

                                    // The company cannot be changed once a principal item fixes
                                    // the object to use.
                                    btnCambioDitta.Enabled = false;
                                    // Clears the combo choice; with a principal item present,
                                    // LanciaElaborazione takes the object code from
                                    // busSalvataggioObj.CodiceOggetto.
                                    cmbOggetto.SelectedValue = "";
                                    // When several items are principal, the last one processed
                                    // sets the code.
                                    busSalvataggioObj.CodiceOggetto = item.codOggetto;
                                }
                                busSalvataggioObj.ListaInfoSalvataggio.Add(InfoSalvataggio);
                            }

                            if (impostazioniOut.Categoria != null)
                            {
                                // A zero or negative code leaves codiceCategoria at 0, and the
                                // attribute block below is skipped.
                                if (impostazioniOut.Categoria.CodCategoria > 0)
                                    int.TryParse(impostazioniOut.Categoria.CodCategoria.ToString(), out codiceCategoria);

                                if (codiceCategoria > 0)
                                {
                                    if (impostazioniOut.Categoria.AttributiCategoria != null)
                                    {
                                        foreach (OutlookIntegrazioneCategoriaAttributo d in impostazioniOut.Categoria.AttributiCategoria)
                                            ElencoCampi.Add((int)d.numeroCampo, d.valore);
                                    }
                                }
                            }
                        }
                    }
                    // Kept hidden until Load decides between showing the form and processing it
                    // unseen.
                    this.Visible = false;
                }
            }
            catch (Exception ex)
            {
                // Exceptions end up here as a Stop message; Error is left unchanged.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "ERR: '" + ex.ToString() + "'", ClsStrutture.enumTipoErrore.Stop);
            }
        }

        /// <summary>
        /// Reads the visible business objects and puts an empty ClsBusOggetti at index 0 as a blank
        /// first choice. The combo is bound only when the module is enabled, but the list is
        /// returned in every case so the constructor can check object codes.
        /// </summary>
        private ClsBusOggetti.BUS_Oggetti_Collection LoadOggetti()
        {
            //carica i bus oggetto dal db
            ClsBusOggetti.BUS_Oggetti_Collection lst = ClsBusOggetti.GetAllVisible(true);
            ClsBusOggetti o = new ClsBusOggetti();
            lst.Insert(0, o);

            if (new ClsSecurity(null).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneOutlook))
            {
                cmbOggetto.DataSource = null;

                if (lst.Count > 0)
                {
                    cmbOggetto.DisplayMember = "Descrizione";
                    cmbOggetto.ValueMember = "Codice";
                    cmbOggetto.DataSource = lst;
                }
            }

            return lst;
        }

        /// <summary>
        /// Runs the archiving. Pending grid edits are committed first, so the latest ticks decide
        /// which files are deleted. After deletion, the control-table check and the first log entry
        /// run before the category or object branch. bAutomatico is forwarded to the integration
        /// call; in category mode it also makes the form close.
        /// </summary>
        private void LanciaElaborazione(bool bAutomatico)
        {
            Cursor.Current = Cursors.WaitCursor;

            // Moves focus away from the dynamic input controls before their values are read.
            radMenu.Focus();

            //QUANDO SI ELABORA UNA RIGA IN ATTESA DI OK PER UN FILE CHE VERRA' ESCLUSO DALL'ELABORAZIONE GRID FILE
            grdFile.EndEdit();

            if (optCategorie.ToggleState != Telerik.WinControls.Enumerations.ToggleState.On)
            {
                cmbOggetto.SelectedValue.ToString();
            }

            // Every file the user unticked is deleted from disk before the integration runs, so it
            // is not archived.
            foreach (FileSelezionati record in listaFile)
            {
                if (!record.Selezionati)
                {
                    try
                    {
                        // A failed delete is ignored and the file stays where it is.
                        File.Delete(record.PathFile);
                    }
                    catch
                    {

                    }
                }
            }

            //verifica esistenza tabella xe di controllo
            ClsIntegrazioneSdk objSdk = new ClsIntegrazioneSdk();
            objSdk.TabellaEsistente(CRC);

            // true marks the entry written before processing; the object branch writes a second
            // entry with false after success.
            ScriviLogOutlookAddin(true);

            // Category mode: the whole call uses the mail data, codiceCategoria and ElencoCampi;
            // no dynamic keys are read.
            if (optCategorie.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On)
            {
                string strMessaggioUtente = string.Empty;
                //provvede alla chiamata alla dll di interfaccia per il salvataggio del documento per categoria
                IntegrazioneOutlook.OUTLOOK_IntegrazioneByCategorie(Id_Msg, PathCartellaTmp, objOutlook,
                    bAutomatico, ElencoCampi, codiceCategoria, bForzaCategoria,
                    out strMessaggioUtente);

                // Any errors queued by the integration are shown together, one per line, and the
                // form stays open.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                List<GestoreMessaggi.ClsErrore> listaErrori = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
                if (listaErrori != null && listaErrori.Count > 0)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", string.Join(Environment.NewLine, listaErrori.Select(x => x.Descrizione.ToString()).ToArray()), ClsStrutture.enumTipoErrore.Stop);
                    return;
                }

                // A non-empty message from the integration is shown as information in both manual
                // and automatic mode.
                if (strMessaggioUtente.Trim() != string.Empty)
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", strMessaggioUtente, ClsStrutture.enumTipoErrore.Informazione);

                // In automatic mode the form closes after the call; an empty message produces the
                // notice that no file was selected. In manual mode the form stays open.
                if (bAutomatico)
                {
                    if (strMessaggioUtente.Trim() == string.Empty)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "Nessun file è stato selezionato per l'elaborazione!", ClsStrutture.enumTipoErrore.Informazione);
                    }

                    this.Close();
                }
            }
            else
            {
                //OGGETTI BUSINESS
                string strMessaggioUtente = "";
                string Esito = "";

                Dictionary<string, string> ElencoChiaviBusSalvataggio;
                // Becomes true when any input item was principal.
                bool bPrincipale = false;
                string stroggetto;

                if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                {
                    foreach (ClsInfoSalvataggio info in busSalvataggioObj.ListaInfoSalvataggio)
                    {
                        if (info.bPrincipale)
                        {
                            bPrincipale = true;
                        }
                    }
                }

                // With a principal item and a blank combo, keys are passed as null and the dynamic
                // controls are neither read nor checked.
                if (Convert.ToString(cmbOggetto.SelectedValue) == "" && bPrincipale)
                {
                    ElencoChiaviBusSalvataggio = null;
                }
                else
                {
                    // GetElencoChiavi has already shown its warning when it returns false.
                    if (!GetElencoChiavi(out ElencoChiaviBusSalvataggio, true))
                        return;
                }

                //stroggetto contiene l'oggetto Business da utilizzare per processare le informazioni
                stroggetto = cmbOggetto.SelectedValue.ToString();

                // A principal item always overrides the combo with its own object code.
                if (busSalvataggioObj != null && busSalvataggioObj.ListaInfoSalvataggio != null)
                {
                    foreach (ClsInfoSalvataggio info in busSalvataggioObj.ListaInfoSalvataggio)
                    {
                        if (info.bPrincipale)
                        {
                            stroggetto = busSalvataggioObj.CodiceOggetto;
                        }
                    }
                }

                // Stops here when there is neither a combo choice nor a principal code.
                if (String.IsNullOrEmpty(stroggetto))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "Selezionare un oggetto Business", ClsStrutture.enumTipoErrore.Warning);
                    return;
                }

                // On false, the integration's message is shown as Stop and the form stays open. On
                // true, Esito is shown, the second log entry is written and the form closes.
                if (!IntegrazioneOutlook.OUTLOOK_IntegrazioneByOggetto(
                    Id_Msg,
                    PathCartellaTmp,
                    stroggetto,
                    ElencoChiaviBusSalvataggio,
                    objOutlook,
                    bAutomatico,
                    ElencoCampi, codiceCategoria, bForzaCategoria,
                    busSalvataggioObj, ref strMessaggioUtente, ref Esito))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", strMessaggioUtente, ClsStrutture.enumTipoErrore.Stop);
                    return;
                }

                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessageBox;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Esito, ClsStrutture.enumTipoErrore.Informazione);

                ScriviLogOutlookAddin(false);

                Cursor.Current = Cursors.Default;
                this.Close();
            }
        }

        /// <summary>
        /// Reads every control tagged "B" in grdControlli into a map of lower-cased trimmed name to
        /// value, using SelectedValue for dropdowns and Text otherwise. Each name must be a column
        /// of the save table. Int and smallint values must parse as int, and datetime values as
        /// DateTime, but only when bChekCampiValorizzati is true. Example: a text box named "Num"
        /// holding "7" with column type "int" adds "num" -&gt; "7".
        /// </summary>
        private bool GetElencoChiavi(out Dictionary<string, string> ElencoChiaviBusSalvataggio, bool bChekCampiValorizzati)
        {
            ElencoChiaviBusSalvataggio = new Dictionary<string, string>();
            Dictionary<string, string> CampiBusSalvataggioDoc = clsKeyBusSalvataggio.GetElencoCampiBUS_SalvataggioDoc();
            Dictionary<string, string> CampiBusSalvataggioDoc2 = new Dictionary<string, string>();
            foreach (KeyValuePair<string, string> k in CampiBusSalvataggioDoc)
            {
                // Keys are normalised the same way as control names so the lookup below is
                // case-insensitive; two columns that match after lower-casing make Add throw.
                CampiBusSalvataggioDoc2.Add(k.Key.Trim().ToLower(), k.Value);
            }

            CampiBusSalvataggioDoc = CampiBusSalvataggioDoc2;

            foreach (Control ctl in grdControlli.Controls)
            {
                if ((ctl.Tag as string) == "B")
                {
                    string strNomeCampo = ctl.Name.Trim().ToLower();
                    string strValore = ctl.Text;

                    if (ctl.GetType().Name.ToLower().Trim() == "RadDropDownList".ToLower().Trim())
                    {
                        Telerik.WinControls.UI.RadDropDownList ddl = ((Telerik.WinControls.UI.RadDropDownList)ctl);
                        // A dropdown with no selection fails whatever bChekCampiValorizzati says.
                        if (ddl.SelectedValue == null)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione il campo :'" + strNomeCampo + "' deve essere valorizzato. ", ClsStrutture.enumTipoErrore.Warning);
                            return false;
                        }
                        else
                            strValore = ddl.SelectedValue.ToString();
                    }

                    string TipoCampoSql = "";
                    // A tagged control with no matching column always fails, which stops the
                    // caller.
                    if (!CampiBusSalvataggioDoc.TryGetValue(strNomeCampo, out TipoCampoSql))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", 
                            "Attenzione il campo :'" + strNomeCampo + "' non è presente nella tabella bus salvataggio doc", 
                            ClsStrutture.enumTipoErrore.Warning);
                        return false;
                    }

                    // Only int, smallint and datetime are checked; values of every other column
                    // type pass as typed.
                    TipoCampoSql = TipoCampoSql.ToLower().Trim();

                    if ((TipoCampoSql == "int") || (TipoCampoSql == "smallint"))
                    {
                        int result;
                        if (!int.TryParse(strValore, out result))
                        {
                            // With the flag false, an unparsable value is still added as typed.
                            if (bChekCampiValorizzati)
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Inserire il campo: '" 
                                    + GestoreFramework.ClsDecodifica.GetDescrizione(strNomeCampo) + "' correttamente", ClsStrutture.enumTipoErrore.Warning);
                                ctl.Focus();
                                return false;
                            }
                        }
                    }

                    if (TipoCampoSql == "datetime")
                    {
                        DateTime result;
                        if (!DateTime.TryParse(strValore, out result))
                        {
                            if (bChekCampiValorizzati)
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Inserire il campo: '" + GestoreFramework.ClsDecodifica.GetDescrizione(strNomeCampo) + "' correttamente", ClsStrutture.enumTipoErrore.Warning);
                                ctl.Focus();
                                return false;
                            }
                        }
                    }
                    ElencoChiaviBusSalvataggio.Add(strNomeCampo, strValore);
                }
            }
            return true;
        }

        /// <summary>
        /// Hidden menu item; runs with the automatic flag fixed by the constructor instead of the
        /// checkbox.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            LanciaElaborazione(bIntegrazioneAutomatico);
        }

        private void radMenuItem4_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void optOggettoBusienss_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            ImpostaVisualizzazione();
        }

        /// <summary>
        /// Both radio buttons call this, so the object panel is visible exactly when the object
        /// option is on.
        /// </summary>
        private void ImpostaVisualizzazione()
        {
            if (optOggettoBusienss.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On)
            {
                grboxOggettoBusiness.Visible = true;
            }
            else
            {
                grboxOggettoBusiness.Visible = false;
            }
        }

        private void optCategorie_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            ImpostaVisualizzazione();
        }

        /// <summary>
        /// Runs after the constructor. It forces category mode when the module is disabled, then
        /// finds the folder holding the extracted files and binds them to the grid. It then applies
        /// dropdown values collected during construction, and either processes the mail unseen or
        /// shows the form. Saved size and checkbox state are applied last.
        /// </summary>
        private void Frm_ImpostazioniArchiviazioni_Load(object sender, EventArgs e)
        {
            if (!new ClsSecurity(null).IsComputerAbilitatoModulo(ClsStrutture.enumModuli.IntegrazioneOutlook))
            {
                grboxOggettoBusiness.Visible = false;
                optCategorie.IsChecked = true;
                optOggettoBusienss.Enabled = false;
            }

            string path = "";

            // Example: temp folder T and message M give T\M when that folder exists; otherwise the
            // LOG_EMAIL folder under the application path is used, giving LOG_EMAIL\M.
            if (Directory.Exists(PathCartellaTmp))
            {
                string pathTmpID = Path.Combine(PathCartellaTmp, Id_Msg);

                if (Directory.Exists(pathTmpID))
                {
                    path = pathTmpID;
                }
            }

            if (path == "") { 
                path = Path.Combine(ClsFramework.PATH_APPLICAZIONE, "LOG_EMAIL");
                path = Path.Combine(path, Id_Msg);
            }

            // A missing folder stops Load before the grid, the dropdown values, the unseen
            // processing and the saved size are handled.
            if (path == "" || !Directory.Exists(path))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "Path inesistente: '" + path + "'", ClsStrutture.enumTipoErrore.Stop);
                return;
            }

            DirectoryInfo directory = new DirectoryInfo(path);
            foreach (var item in directory.GetFileSystemInfos())
            {
                // Entries without an extension are skipped, and so are those whose attributes
                // equal exactly Directory.
                if (!string.IsNullOrEmpty(item.Extension) && item.Attributes != FileAttributes.Directory)
                {
                    FileSelezionati record = new FileSelezionati();
                    record.NomeFile = item.Name;
                    record.PathFile = item.FullName;
                    // Files whose name contains "imag" (case-sensitive) start unticked, so they
                    // are deleted unless the user ticks them.
                    record.Selezionati = !item.Name.Contains("imag");
                    listaFile.Add(record);

                }
            }

            grdFile.DataSource = listaFile;

            // Dynamic dropdowns now exist, so values recorded by SetElencoChiavi during
            // construction can be selected by control name.
            foreach (KeyValuePair<string, string> kv in ValoriComboXML)
            {
                Control[] ctl = this.grdControlli.Controls.Find(kv.Key, true);
                if (ctl != null)
                {
                    foreach (Control radDropDownList in ctl)
                    {
                        if (radDropDownList.GetType().Name.ToLower().Trim() == "RadDropDownList".ToLower().Trim())
                        {
                            ((Telerik.WinControls.UI.RadDropDownList)radDropDownList).SelectedValue = kv.Value;
                        }
                    }

                }

            }

            // From here on SetElencoChiavi no longer records dropdown values.
            ValoriComboXML = null;

            // Unseen processing uses the checkbox state set by the constructor, because the saved
            // state is restored only below.
            if (ElaborazioneNonVisibile)
            {
                this.Visible = false;
                LanciaElaborazione(this.chkSalvataggioAutomatico.Checked);
            }
            else
                this.Visible = true;

            try
            {
                int nWidth = 0;
                int nHeight = 0;

                // GetRecent returning false keeps the designer size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE", out nWidth, out nHeight))
                {
                    this.Width = nWidth;
                    this.Height = nHeight;
                }

                // The checkbox is stored as a 1/1 or 0/0 size pair; a width of 0 means unticked.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK", out nWidth, out nHeight))
                {
                    if (nWidth == 0)
                    {
                        this.chkSalvataggioAutomatico.Checked = false;
                    }
                    else
                    {
                        this.chkSalvataggioAutomatico.Checked = true;
                    }

                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", ex.ToString(), ClsStrutture.enumTipoErrore.Stop);
            }
        }

        /// <summary>
        /// Every change of object clears the verification label and removes the previous object's
        /// controls; a blank choice leaves the panel empty.
        /// </summary>
        void cmbOggetto_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            lblInfo.Text = "";
            grdControlli.Controls.Clear();
            if ((cmbOggetto.SelectedValue != null) && (Convert.ToString(cmbOggetto.SelectedValue) != ""))
            {

                string CodiceOggetto = cmbOggetto.SelectedValue.ToString();
                LoadControlliBusOggetto(CodiceOggetto);
            }
        }

        /// <summary>
        /// Builds a row per key field of the object: labels at x 10, inputs at x 140, and rows 25
        /// px apart starting at y 10. With a document-type field and CampiSalvataggioDoc
        /// "codditt,a,b", the type dropdown sits at y 10, a at 35 and b at 60. codditt and the
        /// document-type field get no text box.
        /// </summary>
        void LoadControlliBusOggetto(string codiceOggetto)
        {
            try
            {
                grdControlli.Controls.Clear();
                ClsBusOggetti oggetto = ClsBusOggetti.GetByPK(codiceOggetto);
                if (oggetto != null)
                {
                    int incremento = 10;

                    if (oggetto.AmmetteTipoDoc == true)
                    {
                        //FACCIO EROGARE L'ECCEZIONE ALL'UTENTE (SENNO' NE STACCO SEMPRE UNA PICCOLA)
                        bool bPresente = false;
                        // The warning is shown for an object that accepts a document type but
                        // names no type field.
                        if (oggetto.CampoTipoDoc == null)
                        { GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", "Attenzione oggetto che ammette tipo documento, ma non ha valorizzato correttamete il campo TipoDocumento", ClsStrutture.enumTipoErrore.Warning); }

                        string nomecampo = oggetto.CampoTipoDoc.Trim().ToLower();
                        if (!string.IsNullOrEmpty(oggetto.CampoTipoDoc))
                        {
                            // Presence is a substring test on the whole comma-separated list,
                            // after lower-casing both sides.
                            if (oggetto.CampiSalvataggioDoc.Trim().ToLower().Contains(nomecampo))
                            {
                                bPresente = true;
                            }
                        }

                        if (bPresente)
                        {
                            string ControlName = "lbl_" + oggetto.CampoTipoDoc;
                            if (grdControlli.Controls[ControlName] == null)
                            {
                                Telerik.WinControls.UI.RadLabel namelbl = new Telerik.WinControls.UI.RadLabel();
                                namelbl.AutoSize = false;
                                namelbl.Location = new Point(10, incremento);
                                namelbl.Size = new System.Drawing.Size(120, 25);
                                namelbl.ThemeClassName = "ThemeBF";
                                namelbl.Text = ClsDecodifica.GetDescrizione(oggetto.CampoTipoDoc);
                                grdControlli.Controls.Add(namelbl);
                            }

                            Telerik.WinControls.UI.RadDropDownList ddlTipoDoc = new Telerik.WinControls.UI.RadDropDownList();

                            // The PRIMA_NOTA object lists the causals of the current business
                            // company; every other object lists its own internal codes.
                            if (oggetto.Codice.ToUpper() == "PRIMA_NOTA")
                            {
                                ddlTipoDoc.ValueMember = "tb_codcauc";
                                ddlTipoDoc.DisplayMember = "tb_descauc";
                                ddlTipoDoc.DataSource = ClsTabcauc.GetListTabCauc(ClsFramework.AziendaBusiness);
                            }
                            else
                            {
                                ddlTipoDoc.ValueMember = "TipologiaOggetto";
                                ddlTipoDoc.DisplayMember = "DescrizioneEstesa";
                                ddlTipoDoc.DataSource = ClsBus_CodificaInternaOggetti.GetByCodOggetto(oggetto.Codice);
                            }


                            ddlTipoDoc.Location = new Point(140, incremento);
                            // The dropdown's name is the type field as configured; GetElencoChiavi
                            // lower-cases it when building the key.
                            ddlTipoDoc.Name = oggetto.CampoTipoDoc;
                            ddlTipoDoc.Size = new System.Drawing.Size(160, 25);

                            ddlTipoDoc.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;


                            ddlTipoDoc.ThemeName = "ThemeBF";
                            ddlTipoDoc.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(ddl_SelectedIndexChanged);

                            // Tag "B" marks the key inputs that GetElencoChiavi, SetElencoChiavi
                            // and the log read.
                            ddlTipoDoc.Tag = "B";
                            grdControlli.Controls.Add(ddlTipoDoc);
                        }
                        // The row advances even when the type field is not among the saved fields,
                        // leaving an empty first row.
                        incremento = incremento + 25;
                    }

                    if (!string.IsNullOrEmpty(oggetto.CampiSalvataggioDoc))
                    {
                        string[] ElencoCampi = oggetto.CampiSalvataggioDoc.Split(new char[] { ',' });
                        foreach (string campo in ElencoCampi)
                        {
                            string strCampoTipo = "";
                            if (!string.IsNullOrEmpty(oggetto.CampoTipoDoc))
                            {

                                strCampoTipo = oggetto.CampoTipoDoc.Trim().ToLower();
                            }

                            // codditt never gets an input, and the type field is skipped because
                            // it already has the dropdown.
                            if (campo.Trim().ToLower() != "codditt".Trim().ToLower() &&
                                campo.Trim().ToLower() != strCampoTipo)
                            {
                                string ControlName = "lbl_" + campo;
                                if (grdControlli.Controls[ControlName] == null)
                                {
                                    Telerik.WinControls.UI.RadLabel namelbl = new Telerik.WinControls.UI.RadLabel();
                                    namelbl.AutoSize = false;
                                    namelbl.Location = new Point(10, incremento);
                                    namelbl.Size = new System.Drawing.Size(120, 25);
                                    namelbl.ThemeClassName = "ThemeBF";
                                    namelbl.Text = ClsDecodifica.GetDescrizione(campo);
                                    grdControlli.Controls.Add(namelbl);
                                }

                                ControlName = campo;
                                // An input is added only once per name; a repeated field just
                                // advances the row.
                                if (grdControlli.Controls[ControlName] == null)
                                {
                                    Telerik.WinControls.UI.RadMaskedEditBox txt = new Telerik.WinControls.UI.RadMaskedEditBox();
                                    txt.AutoSize = true;
                                    txt.Location = new Point(140, incremento);
                                    txt.Name = ControlName;
                                    txt.Size = new System.Drawing.Size(100, 25);
                                    txt.ThemeName = "ThemeBF";
                                    txt.Text = "";
                                    txt.Tag = "B";
                                    // Any edit clears the last verification result, since it no
                                    // longer matches the keys.
                                    txt.TextChanged += new EventHandler(txt_TextChanged);
                                    grdControlli.Controls.Add(txt);
                                }

                                incremento = incremento + 25;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors while building controls are shown as a warning with only the exception
                // message.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", ex.Message, ClsStrutture.enumTipoErrore.Warning);
            }
        }

        void ddl_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            lblInfo.Text = "";
        }

        void txt_TextChanged(object sender, EventArgs e)
        {
            lblInfo.Text = "";
        }

        /// <summary>
        /// Writes an audit entry only when the WriteSystemOutlookLog parameter for the current
        /// company and login is "S". In category mode it returns before writing. Content lists the
        /// object and each tagged control, e.g. object X with a = "1" and b = "Q" gives "Tipo : X|a
        /// : '1'|b : 'Q'".
        /// </summary>
        private void ScriviLogOutlookAddin(bool elaborazione)
        {
            string stato = "";
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.WriteSystemOutlookLog, ClsFramework.CodiceDitta, ClsFramework.Login, out stato))
            {
                if (stato.Trim().ToUpper() == "S")
                {
                    string Content = string.Empty;
                    string TypeTemplate = string.Empty;

                    if (optCategorie.ToggleState == Telerik.WinControls.Enumerations.ToggleState.On)
                    {
                        TypeTemplate = "CATEGORIE BF";
                        return;
                    }

                    Content = "Tipo : " + cmbOggetto.SelectedValue.ToString();
                    foreach (Control ctl in grdControlli.Controls)
                    {
                        if (ctl.Tag != null)
                        {
                            if (Convert.ToString(ctl.Tag) == "B")
                            {
                                string chiave = ctl.Name;
                                string valore = ctl.Text;
                                Content = Content + "|" + chiave + " : '" + valore + "'";
                            }
                        }
                        // Set inside the loop, so it stays empty when grdControlli has no
                        // controls.
                        TypeTemplate = "OGGETTO BUS";
                    }

                    // elaborazione is true for the entry written before processing and false for
                    // the one written after success.
                    UtilityBF.LogOutlook(Id_Msg, ClsFramework.Login, ClsFramework.CodiceDitta, objOutlook.Data, PathCartellaTmp, Content, TypeTemplate, PathFile, objOutlook.Mittente, elaborazione);

                }
            }
        }

        private void btnSalvaAutomatico_Click(object sender, EventArgs e)
        {
            // The visible save action: runs in automatic mode whenever the checkbox is ticked.
            LanciaElaborazione(chkSalvataggioAutomatico.Checked);
        }

        /// <summary>
        /// Opens the company change dialog modally, then shows the company code that is current
        /// once it closes.
        /// </summary>
        private void btnCambioDitta_Click(object sender, EventArgs e)
        {
            //apre la frm_CambioDitta
            frm_CambioDitta FormCambioDitta = new frm_CambioDitta();
            FormCambioDitta.ShowDialog();
            FormCambioDitta.Dispose();

            radlblDittaCorrente.Text = string.Empty;

            if (!string.IsNullOrEmpty(ClsFramework.CodiceDitta))
            {
                radlblDittaCorrente.Text = ClsFramework.CodiceDitta;
            }
        }

        /// <summary>
        /// Saves size and checkbox state, ignores any error doing so, and in every case releases
        /// the references to the mail data, field maps, recent store and file list.
        /// </summary>
        private void Frm_ImpostazioniArchiviazioni_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_ImpostazioniArchiviazioni_FormClosed";
            GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE", this.Width, this.Height);
                if (this.chkSalvataggioAutomatico.Checked)
                    rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK", 1, 1);
                else
                    rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK_PRINCIPALE_CHK", 0, 0);
            }
            catch
            {

            }
            finally
            {
                //svuotamento oggetti
                objOutlook = null;
                ElencoCampi = null;
                ValoriComboXML = null;
                rec = null;
                listaFile = null;
            }
        }

        /// <summary>
        /// Only acts in object mode. Reads the keys, checks the control table, asks
        /// IntegrazioneOutlook whether the object exists, and shows the returned keys in lblInfo
        /// whatever the outcome. fromBtn decides whether a failure message appears, so checks
        /// triggered by SetElencoChiavi stay silent.
        /// </summary>
        private void VerificaOggetto(bool fromBtn)
        {
            if (optCategorie.ToggleState != Telerik.WinControls.Enumerations.ToggleState.On)
            {
                Dictionary<string, string> ElencoChiaviBusSalvataggio;
                GetElencoChiavi(out ElencoChiaviBusSalvataggio, true);

                string strKeys = "";
                string strMessaggioUtente = "";
                ClsIntegrazioneSdk objSdk = new ClsIntegrazioneSdk();
                objSdk.TabellaEsistente(CRC);
                if (!IntegrazioneOutlook.OUTLOOK_VerificaOggetto(
                    cmbOggetto.SelectedValue.ToString(),
                    ElencoChiaviBusSalvataggio, ref strKeys, ref strMessaggioUtente))
                {
                    if (fromBtn)
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", strMessaggioUtente, ClsStrutture.enumTipoErrore.Warning);
                }

                lblInfo.Text = strKeys;
            }
        }

        private void btnVerificaBus_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            // Focus leaves the inputs first, as in LanciaElaborazione.
            VerificaOggetto(true);
        }

        /// <summary>
        /// Opens frm_filtro for the chosen object. Keys are read without value checks, and only the
        /// document-type key is passed on, with the control's current text as its initial value.
        /// Keys returned by the dialog are written back to the controls and verified.
        /// </summary>
        private void btnMaster2_Click(object sender, EventArgs e)
        {
            if (optCategorie.ToggleState != Telerik.WinControls.Enumerations.ToggleState.On)
            {
                //Recupera lo script anche quando viene aperto il form frm_filtro
                ClsIntegrazioneSdk objSdk = new ClsIntegrazioneSdk();
                objSdk.TabellaEsistente(CRC);

                Dictionary<string, string> ElencoChiaviBusSalvataggio;
                GetElencoChiavi(out ElencoChiaviBusSalvataggio, false);

                Dictionary<string, string> ElencoChiaviBusSalvataggioMaster2 = new Dictionary<string, string>();
                Dictionary<string, string> ValoriIniziali = new Dictionary<string, string>();

                string CodiceOggetto = cmbOggetto.SelectedValue.ToString();
                ClsBusOggetti oggetto = ClsBusOggetti.GetByPK(CodiceOggetto);

                if (oggetto != null)
                {
                    // Without a document type the dialog opens with empty filter and initial-value
                    // maps.
                    if (oggetto.AmmetteTipoDoc == true && !string.IsNullOrEmpty(oggetto.CampoTipoDoc))
                    {
                        string nomecampo = oggetto.CampoTipoDoc.Trim().ToLower();
                        if (ElencoChiaviBusSalvataggio.ContainsKey(nomecampo))
                        {
                            string valoreoggettocampotipo = ElencoChiaviBusSalvataggio[nomecampo].ToString();
                            ElencoChiaviBusSalvataggioMaster2.Add(nomecampo, valoreoggettocampotipo);
                            Control ctl = grdControlli.Controls[nomecampo];
                            if (ctl != null)
                            {
                                ValoriIniziali.Add(nomecampo, ctl.Text);
                            }
                        }
                    }

                    frm_filtro objFrm_filtro = new frm_filtro(CodiceOggetto, ElencoChiaviBusSalvataggioMaster2, ValoriIniziali, ElencoChiaviBusSalvataggio);
                    objFrm_filtro.ShowDialog();

                    // A null result means the dialog set nothing, and the controls keep their
                    // values.
                    if (objFrm_filtro.ElencoChiaviBusSalvataggioImpostate != null)
                    {
                        SetElencoChiavi(objFrm_filtro.ElencoChiaviBusSalvataggioImpostate,true);
                    }

                    objFrm_filtro.Dispose();
                }

                oggetto = null;
                ValoriIniziali = null;
                ElencoChiaviBusSalvataggioMaster2 = null;
                ElencoChiaviBusSalvataggio = null;
            }
        }

        /// <summary>
        /// Fills the tagged controls from a field-to-value map, matching names case-insensitively.
        /// It returns at once when the map has no non-blank key, so an empty map leaves the
        /// controls as they are. When verificaOggetto is true, VerificaOggetto then runs silently.
        /// </summary>
        private void SetElencoChiavi(Dictionary<string,string> ElencoChiaviBusSalvataggio,bool verificaOggetto)
        {

            bool ChiaviValue = false;
            foreach (KeyValuePair<string, string> k in ElencoChiaviBusSalvataggio) {
                if (!string.IsNullOrEmpty(k.Key.Trim()))
                {
                    ChiaviValue = true;
                    break;
                }
            }
            if (!ChiaviValue) {
                return;
            }
            //PROPAGHIAMO LA VALORIZZAZIONE
            foreach (Control ctl in grdControlli.Controls)
            {
                if ((ctl.Tag as string) == "B")
                {
                    // A control with no matching key gets the default pair, so its value becomes
                    // null.
                    var ValoreOriginale = ElencoChiaviBusSalvataggio.FirstOrDefault(x => x.Key.ToLower() == ctl.Name.ToLower());
                    if (ctl.GetType().Name.ToLower().Trim() == "RadDropDownList".ToLower().Trim())
                    {
                        ((Telerik.WinControls.UI.RadDropDownList)ctl).SelectedValue = ValoreOriginale.Value;

                        //creazione del dizionario, serve per il popolamento delle dropdown successivo
                        // nel caso del cambio oggetto in form
                        if (ValoriComboXML != null)
                        {
                            // Only the first value per control name is kept until Load applies
                            // them.
                            if (!ValoriComboXML.Keys.Contains(ctl.Name))
                                this.ValoriComboXML.Add(ctl.Name, ValoreOriginale.Value);
                        }
                    }
                    else
                    {
                        ctl.Text = ValoreOriginale.Value;
                    }

                }
            }
            if (verificaOggetto)
            {
                VerificaOggetto(false);
            }
        }

        /// <summary>
        /// Releases the designer's component container along with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Designer layout and event wiring. Of the menu items, btnSalva is hidden, so users save
        /// through btnSalvaAutomatico. The object option starts On. grdFile's two columns bind to
        /// Selezionati and the read-only NomeFile.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_ImpostazioniArchiviazioni));
            Telerik.WinControls.UI.GridViewCheckBoxColumn gridViewCheckBoxColumn1 = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.optCategorie = new Telerik.WinControls.UI.RadRadioButton();
            this.optOggettoBusienss = new Telerik.WinControls.UI.RadRadioButton();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaAutomatico = new Telerik.WinControls.UI.RadMenuItem();
            this.btnCambioDitta = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenuItem4 = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.cmbOggetto = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel22 = new Telerik.WinControls.UI.RadLabel();
            this.lblSender = new Telerik.WinControls.UI.RadLabel();
            this.rgbIntestazione = new Telerik.WinControls.UI.RadGroupBox();
            this.radlblDittaCorrente = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.chkSalvataggioAutomatico = new Telerik.WinControls.UI.RadCheckBox();
            this.lblData = new Telerik.WinControls.UI.RadLabel();
            this.lblOggetto = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.grboxOggettoBusiness = new Telerik.WinControls.UI.RadGroupBox();
            this.lblInfo = new Telerik.WinControls.UI.RadLabel();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.grdControlli = new Telerik.WinControls.UI.RadGroupBox();
            this.rgbSeleziona = new Telerik.WinControls.UI.RadGroupBox();
            this.radGroupBox3 = new Telerik.WinControls.UI.RadGroupBox();
            this.grdFile = new Telerik.WinControls.UI.RadGridView();
            this.btnVerificaBus = new Telerik.WinControls.UI.RadMenuItem();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.optCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.optOggettoBusienss)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSender)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbIntestazione)).BeginInit();
            this.rgbIntestazione.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radlblDittaCorrente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSalvataggioAutomatico)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblData)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOggetto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grboxOggettoBusiness)).BeginInit();
            this.grboxOggettoBusiness.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblInfo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdControlli)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbSeleziona)).BeginInit();
            this.rgbSeleziona.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).BeginInit();
            this.radGroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdFile.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // optCategorie
            // 
            this.optCategorie.AutoSize = true;
            this.optCategorie.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.optCategorie.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.optCategorie.Location = new System.Drawing.Point(11, 30);
            this.optCategorie.Name = "optCategorie";
            this.optCategorie.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 30, 110, 18);
            this.optCategorie.Size = new System.Drawing.Size(257, 16);
            this.optCategorie.TabIndex = 0;
            this.optCategorie.Text = "Archiviazione tramite categorie di Business File";
            this.optCategorie.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.optCategorie_ToggleStateChanged);
            // 
            // optOggettoBusienss
            // 
            this.optOggettoBusienss.AutoSize = true;
            this.optOggettoBusienss.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.optOggettoBusienss.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.optOggettoBusienss.Location = new System.Drawing.Point(11, 52);
            this.optOggettoBusienss.Name = "optOggettoBusienss";
            this.optOggettoBusienss.RootElement.ControlBounds = new System.Drawing.Rectangle(11, 52, 110, 18);
            this.optOggettoBusienss.Size = new System.Drawing.Size(215, 16);
            this.optOggettoBusienss.TabIndex = 1;
            this.optOggettoBusienss.TabStop = true;
            this.optOggettoBusienss.Text = "Archiviazione tramite oggetto Business";
            this.optOggettoBusienss.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On;
            this.optOggettoBusienss.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.optOggettoBusienss_ToggleStateChanged);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Text = "";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.Class = "";
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Text = "";
            this.btnNuovaRiga.ToolTipText = "Nuova Riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.Class = "";
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.Class = "";
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Text = "";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.Class = "";
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Text = "";
            this.btnEliminaRiga.ToolTipText = "Elimina riga ";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaAutomatico
            // 
            this.btnSalvaAutomatico.AccessibleDescription = "Archivia automaticamente";
            this.btnSalvaAutomatico.AccessibleName = "Archivia automaticamente";
            this.btnSalvaAutomatico.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaAutomatico.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaAutomatico.Image")));
            this.btnSalvaAutomatico.Name = "btnSalvaAutomatico";
            this.btnSalvaAutomatico.Text = "Salva";
            this.btnSalvaAutomatico.ToolTipText = "Salva";
            this.btnSalvaAutomatico.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaAutomatico.Click += new System.EventHandler(this.btnSalvaAutomatico_Click);
            // 
            // btnCambioDitta
            // 
            this.btnCambioDitta.AccessibleDescription = "CambioDitta";
            this.btnCambioDitta.AccessibleName = "CambioDitta";
            this.btnCambioDitta.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnCambioDitta.Image = ((System.Drawing.Image)(resources.GetObject("btnCambioDitta.Image")));
            this.btnCambioDitta.Name = "btnCambioDitta";
            this.btnCambioDitta.Text = "Cambio ditta";
            this.btnCambioDitta.ToolTipText = "Cambio ditta";
            this.btnCambioDitta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnCambioDitta.Click += new System.EventHandler(this.btnCambioDitta_Click);
            // 
            // radMenuItem4
            // 
            this.radMenuItem4.AccessibleDescription = "ESCI";
            this.radMenuItem4.AccessibleName = "ESCI";
            this.radMenuItem4.Class = "";
            this.radMenuItem4.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.radMenuItem4.Image = ((System.Drawing.Image)(resources.GetObject("radMenuItem4.Image")));
            this.radMenuItem4.Name = "radMenuItem4";
            this.radMenuItem4.Tag = "Esci";
            this.radMenuItem4.Text = "Esci";
            this.radMenuItem4.ToolTipText = "Esci";
            this.radMenuItem4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.radMenuItem4.Click += new System.EventHandler(this.radMenuItem4_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Elabora";
            this.btnSalva.ToolTipText = "Elabora";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // cmbOggetto
            // 
            this.cmbOggetto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbOggetto.AutoSize = false;
            this.cmbOggetto.DropDownAnimationEnabled = true;
            this.cmbOggetto.Location = new System.Drawing.Point(117, 18);
            this.cmbOggetto.Name = "cmbOggetto";
            this.cmbOggetto.ShowImageInEditorArea = true;
            this.cmbOggetto.Size = new System.Drawing.Size(189, 16);
            this.cmbOggetto.TabIndex = 38;
            this.cmbOggetto.ThemeName = "ThemeBF";
            this.cmbOggetto.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbOggetto_SelectedIndexChanged);
            // 
            // radLabel22
            // 
            this.radLabel22.AutoSize = false;
            this.radLabel22.Location = new System.Drawing.Point(14, 18);
            this.radLabel22.Name = "radLabel22";
            this.radLabel22.Size = new System.Drawing.Size(97, 16);
            this.radLabel22.TabIndex = 39;
            this.radLabel22.Text = "Oggetto Business";
            // 
            // lblSender
            // 
            this.lblSender.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblSender.AutoSize = false;
            this.lblSender.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.lblSender.Location = new System.Drawing.Point(128, 79);
            this.lblSender.Name = "lblSender";
            this.lblSender.Size = new System.Drawing.Size(742, 22);
            this.lblSender.TabIndex = 44;
            this.lblSender.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit.";
            // 
            // rgbIntestazione
            // 
            this.rgbIntestazione.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.rgbIntestazione.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.rgbIntestazione.Controls.Add(this.radlblDittaCorrente);
            this.rgbIntestazione.Controls.Add(this.radLabel1);
            this.rgbIntestazione.Controls.Add(this.chkSalvataggioAutomatico);
            this.rgbIntestazione.Controls.Add(this.lblData);
            this.rgbIntestazione.Controls.Add(this.lblOggetto);
            this.rgbIntestazione.Controls.Add(this.lblSender);
            this.rgbIntestazione.Controls.Add(this.radLabel8);
            this.rgbIntestazione.Controls.Add(this.radLabel9);
            this.rgbIntestazione.Controls.Add(this.radLabel10);
            this.rgbIntestazione.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.rgbIntestazione.FooterImageIndex = -1;
            this.rgbIntestazione.FooterImageKey = "";
            this.rgbIntestazione.HeaderImageIndex = -1;
            this.rgbIntestazione.HeaderImageKey = "";
            this.rgbIntestazione.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.rgbIntestazione.HeaderText = "Informazioni Email";
            this.rgbIntestazione.Location = new System.Drawing.Point(12, 33);
            this.rgbIntestazione.MinimumSize = new System.Drawing.Size(560, 0);
            this.rgbIntestazione.Name = "rgbIntestazione";
            this.rgbIntestazione.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.rgbIntestazione.RootElement.MinSize = new System.Drawing.Size(560, 0);
            this.rgbIntestazione.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.rgbIntestazione.Size = new System.Drawing.Size(874, 184);
            this.rgbIntestazione.TabIndex = 45;
            this.rgbIntestazione.Text = "Informazioni Email";
            this.rgbIntestazione.ThemeName = "ThemeBF";
            // 
            // radlblDittaCorrente
            // 
            this.radlblDittaCorrente.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.radlblDittaCorrente.AutoSize = false;
            this.radlblDittaCorrente.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radlblDittaCorrente.Location = new System.Drawing.Point(128, 24);
            this.radlblDittaCorrente.Name = "radlblDittaCorrente";
            this.radlblDittaCorrente.Size = new System.Drawing.Size(742, 22);
            this.radlblDittaCorrente.TabIndex = 48;
            this.radlblDittaCorrente.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit.";
            // 
            // radLabel1
            // 
            this.radLabel1.AutoSize = false;
            this.radLabel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel1.Location = new System.Drawing.Point(11, 24);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(98, 22);
            this.radLabel1.TabIndex = 47;
            this.radLabel1.Text = "Ditta corrente ";
            // 
            // chkSalvataggioAutomatico
            // 
            this.chkSalvataggioAutomatico.AutoSize = false;
            this.chkSalvataggioAutomatico.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.chkSalvataggioAutomatico.Location = new System.Drawing.Point(11, 148);
            this.chkSalvataggioAutomatico.Name = "chkSalvataggioAutomatico";
            this.chkSalvataggioAutomatico.Size = new System.Drawing.Size(124, 21);
            this.chkSalvataggioAutomatico.TabIndex = 46;
            this.chkSalvataggioAutomatico.Text = "Salva in automatico";
            this.chkSalvataggioAutomatico.ThemeName = "ThemeBF";
            // 
            // lblData
            // 
            this.lblData.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblData.AutoSize = false;
            this.lblData.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.lblData.Location = new System.Drawing.Point(128, 52);
            this.lblData.Name = "lblData";
            this.lblData.Size = new System.Drawing.Size(316, 22);
            this.lblData.TabIndex = 43;
            this.lblData.Text = "01/01/2099";
            // 
            // lblOggetto
            // 
            this.lblOggetto.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblOggetto.AutoSize = false;
            this.lblOggetto.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.lblOggetto.Location = new System.Drawing.Point(128, 109);
            this.lblOggetto.Name = "lblOggetto";
            this.lblOggetto.Size = new System.Drawing.Size(740, 57);
            this.lblOggetto.TabIndex = 42;
            this.lblOggetto.Text = "Lorem ipsum dolor sit amet, consectetur adipiscing elit. Fusce quis malesuada tortor. Ut in nulla elit. Cum sociis natoque penatibus et magnis dis parturient montes, nascetur ridiculus mus.";
            // 
            // radLabel8
            // 
            this.radLabel8.AutoSize = false;
            this.radLabel8.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel8.Location = new System.Drawing.Point(11, 109);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(111, 23);
            this.radLabel8.TabIndex = 45;
            this.radLabel8.Text = "Oggetto";
            this.radLabel8.ThemeName = "ThemeBF";
            // 
            // radLabel9
            // 
            this.radLabel9.AutoSize = false;
            this.radLabel9.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel9.Location = new System.Drawing.Point(11, 80);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(111, 21);
            this.radLabel9.TabIndex = 43;
            this.radLabel9.Text = "Email mittente";
            this.radLabel9.ThemeName = "ThemeBF";
            // 
            // radLabel10
            // 
            this.radLabel10.AutoSize = false;
            this.radLabel10.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radLabel10.Location = new System.Drawing.Point(11, 52);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(98, 22);
            this.radLabel10.TabIndex = 39;
            this.radLabel10.Text = "Data creazione";
            // 
            // grboxOggettoBusiness
            // 
            this.grboxOggettoBusiness.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grboxOggettoBusiness.Controls.Add(this.lblInfo);
            this.grboxOggettoBusiness.Controls.Add(this.btnMaster2);
            this.grboxOggettoBusiness.Controls.Add(this.grdControlli);
            this.grboxOggettoBusiness.Controls.Add(this.radLabel22);
            this.grboxOggettoBusiness.Controls.Add(this.cmbOggetto);
            this.grboxOggettoBusiness.FooterImageIndex = -1;
            this.grboxOggettoBusiness.FooterImageKey = "";
            this.grboxOggettoBusiness.HeaderImageIndex = -1;
            this.grboxOggettoBusiness.HeaderImageKey = "";
            this.grboxOggettoBusiness.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grboxOggettoBusiness.HeaderText = "";
            this.grboxOggettoBusiness.Location = new System.Drawing.Point(11, 74);
            this.grboxOggettoBusiness.Name = "grboxOggettoBusiness";
            this.grboxOggettoBusiness.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grboxOggettoBusiness.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grboxOggettoBusiness.Size = new System.Drawing.Size(343, 267);
            this.grboxOggettoBusiness.TabIndex = 46;
            // 
            // lblInfo
            // 
            this.lblInfo.AutoScroll = true;
            this.lblInfo.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.lblInfo.Location = new System.Drawing.Point(14, 240);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(122, 16);
            this.lblInfo.TabIndex = 55;
            this.lblInfo.Text = "lblInfo_XXXXXXXXXX";
            // 
            // btnMaster2
            // 
            this.btnMaster2.Location = new System.Drawing.Point(312, 17);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(20, 20);
            this.btnMaster2.TabIndex = 54;
            this.btnMaster2.Tag = "ORIGINALE";
            this.btnMaster2.Text = "...";
            this.btnMaster2.Click += new System.EventHandler(this.btnMaster2_Click);
            // 
            // grdControlli
            // 
            this.grdControlli.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdControlli.FooterImageIndex = -1;
            this.grdControlli.FooterImageKey = "";
            this.grdControlli.HeaderImageIndex = -1;
            this.grdControlli.HeaderImageKey = "";
            this.grdControlli.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grdControlli.HeaderText = "";
            this.grdControlli.Location = new System.Drawing.Point(14, 47);
            this.grdControlli.Name = "grdControlli";
            this.grdControlli.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdControlli.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdControlli.Size = new System.Drawing.Size(318, 178);
            this.grdControlli.TabIndex = 51;
            // 
            // rgbSeleziona
            // 
            this.rgbSeleziona.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.rgbSeleziona.Controls.Add(this.optCategorie);
            this.rgbSeleziona.Controls.Add(this.grboxOggettoBusiness);
            this.rgbSeleziona.Controls.Add(this.optOggettoBusienss);
            this.rgbSeleziona.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.rgbSeleziona.FooterImageIndex = -1;
            this.rgbSeleziona.FooterImageKey = "";
            this.rgbSeleziona.HeaderImageIndex = -1;
            this.rgbSeleziona.HeaderImageKey = "";
            this.rgbSeleziona.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.rgbSeleziona.HeaderText = "Seleziona tipo archiviazione";
            this.rgbSeleziona.Location = new System.Drawing.Point(12, 223);
            this.rgbSeleziona.Name = "rgbSeleziona";
            this.rgbSeleziona.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.rgbSeleziona.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.rgbSeleziona.Size = new System.Drawing.Size(364, 359);
            this.rgbSeleziona.TabIndex = 47;
            this.rgbSeleziona.Text = "Seleziona tipo archiviazione";
            // 
            // radGroupBox3
            // 
            this.radGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox3.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.radGroupBox3.Controls.Add(this.grdFile);
            this.radGroupBox3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.radGroupBox3.FooterImageIndex = -1;
            this.radGroupBox3.FooterImageKey = "";
            this.radGroupBox3.HeaderImageIndex = -1;
            this.radGroupBox3.HeaderImageKey = "";
            this.radGroupBox3.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox3.HeaderText = "Seleziona i file";
            this.radGroupBox3.Location = new System.Drawing.Point(382, 223);
            this.radGroupBox3.Name = "radGroupBox3";
            this.radGroupBox3.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox3.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox3.Size = new System.Drawing.Size(504, 359);
            this.radGroupBox3.TabIndex = 48;
            this.radGroupBox3.Text = "Seleziona i file";
            // 
            // grdFile
            // 
            this.grdFile.AutoScroll = true;
            this.grdFile.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grdFile.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grdFile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdFile.GroupExpandAnimationType = Telerik.WinControls.UI.GridExpandAnimationType.Slide;
            this.grdFile.Location = new System.Drawing.Point(2, 18);
            // 
            // 
            // 
            this.grdFile.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grdFile.MasterTemplate.AllowAddNewRow = false;
            this.grdFile.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            gridViewCheckBoxColumn1.FieldName = "Selezionati";
            gridViewCheckBoxColumn1.HeaderText = "Seleziona";
            gridViewCheckBoxColumn1.MaxWidth = 80;
            gridViewCheckBoxColumn1.Name = "Seleziona";
            gridViewCheckBoxColumn1.Width = 73;
            gridViewTextBoxColumn1.FieldName = "NomeFile";
            gridViewTextBoxColumn1.HeaderText = "File";
            gridViewTextBoxColumn1.Name = "File";
            gridViewTextBoxColumn1.ReadOnly = true;
            gridViewTextBoxColumn1.Width = 407;
            this.grdFile.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewCheckBoxColumn1,
            gridViewTextBoxColumn1});
            this.grdFile.MasterTemplate.EnableAlternatingRowColor = true;
            this.grdFile.MasterTemplate.EnableFiltering = true;
            this.grdFile.MasterTemplate.MultiSelect = true;
            this.grdFile.MasterTemplate.ShowFilteringRow = false;
            this.grdFile.MasterTemplate.ShowGroupedColumns = true;
            this.grdFile.MasterTemplate.ShowHeaderCellButtons = true;
            this.grdFile.Name = "grdFile";
            this.grdFile.ShowHeaderCellButtons = true;
            this.grdFile.Size = new System.Drawing.Size(500, 339);
            this.grdFile.TabIndex = 9;
            this.grdFile.ThemeName = "ThemeBF";
            // 
            // btnVerificaBus
            // 
            this.btnVerificaBus.AccessibleDescription = "Verifica";
            this.btnVerificaBus.AccessibleName = "Verifica";
            this.btnVerificaBus.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnVerificaBus.Image = ((System.Drawing.Image)(resources.GetObject("btnVerificaBus.Image")));
            this.btnVerificaBus.Name = "btnVerificaBus";
            this.btnVerificaBus.Text = "Verifica";
            this.btnVerificaBus.ToolTipText = "Verifica oggetto Business";
            this.btnVerificaBus.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVerificaBus.Click += new System.EventHandler(this.btnVerificaBus_Click);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaAutomatico,
            this.btnCambioDitta,
            this.btnVerificaBus,
            this.radMenuItem4,
            this.btnSalva});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(892, 27);
            this.radMenu.TabIndex = 21;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // Frm_ImpostazioniArchiviazioni
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(892, 596);
            this.Controls.Add(this.radGroupBox3);
            this.Controls.Add(this.rgbSeleziona);
            this.Controls.Add(this.rgbIntestazione);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "Frm_ImpostazioniArchiviazioni";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "IMPOSTAZIONI ARCHIVIAZIONE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_ImpostazioniArchiviazioni_FormClosed);
            this.Load += new System.EventHandler(this.Frm_ImpostazioniArchiviazioni_Load);
            ((System.ComponentModel.ISupportInitialize)(this.optCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.optOggettoBusienss)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel22)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblSender)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbIntestazione)).EndInit();
            this.rgbIntestazione.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radlblDittaCorrente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkSalvataggioAutomatico)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblData)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOggetto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grboxOggettoBusiness)).EndInit();
            this.grboxOggettoBusiness.ResumeLayout(false);
            this.grboxOggettoBusiness.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblInfo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdControlli)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.rgbSeleziona)).EndInit();
            this.rgbSeleziona.ResumeLayout(false);
            this.rgbSeleziona.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox3)).EndInit();
            this.radGroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdFile.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadRadioButton optCategorie;
        private Telerik.WinControls.UI.RadRadioButton optOggettoBusienss;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem radMenuItem4;
        private Telerik.WinControls.UI.RadLabel radLabel22;
        private Telerik.WinControls.UI.RadDropDownList cmbOggetto;
        private Telerik.WinControls.UI.RadLabel lblSender;
        private Telerik.WinControls.UI.RadGroupBox rgbIntestazione;
        private Telerik.WinControls.UI.RadLabel lblData;
        private Telerik.WinControls.UI.RadLabel lblOggetto;
        private Telerik.WinControls.UI.RadLabel radLabel8;
        private Telerik.WinControls.UI.RadLabel radLabel9;
        private Telerik.WinControls.UI.RadLabel radLabel10;
        private Telerik.WinControls.UI.RadGroupBox grboxOggettoBusiness;
        private Telerik.WinControls.UI.RadGroupBox rgbSeleziona;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox3;
        /// <summary>
        /// Public, so code outside the form can reach the file grid.
        /// </summary>
        public Telerik.WinControls.UI.RadGridView grdFile;
        /// <summary>
        /// Container for the input controls created at run time by LoadControlliBusOggetto.
        /// </summary>
        private Telerik.WinControls.UI.RadGroupBox grdControlli;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaAutomatico;
        private Telerik.WinControls.UI.RadMenuItem btnCambioDitta;
        private Telerik.WinControls.UI.RadCheckBox chkSalvataggioAutomatico;
        private Telerik.WinControls.UI.RadMenuItem btnVerificaBus;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadButton btnMaster2;
        private Telerik.WinControls.UI.RadLabel lblInfo;
        private Telerik.WinControls.UI.RadLabel radlblDittaCorrente;
        private Telerik.WinControls.UI.RadLabel radLabel1;
    }
}
