/*
 * Edits the archiving parameters record. On load, the form binds the group and category combos,
 * then LoadDati copies the stored record into the path boxes, check boxes, combos and numeric
 * boxes. Salva reads the record again and overwrites it with the control values. It turns blank
 * selections or texts into empty codes or nulls, and writes the record only if Valida accepts it.
 * Ripristina reloads from the database and discards edits; the path buttons normalise or reset a
 * folder path through SetPath. LoadDati and Salva each fetch the record with GetRecordParametri,
 * so the form keeps no copy of it between calls.
 */
using System;
using System.Collections.Generic;
using System.Drawing.Printing;
using System.Windows.Forms;
using GestoreMessaggi;
using UtilityInterfaccia;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using System.Resources;
using System.Drawing.Imaging;
using Utility;
using GestoreFramework;
using Telerik.WinControls.Data;
using Telerik.WinControls.Layouts;
using Telerik.WinControls.UI.Localization;


namespace TelerikWinFormGriglie
{
    public partial class frm_ParametriArchiiviazioneSostitutiva : TelerikBase
    {
        #region Variabili e strutture
        // VARIABILI GLOBALI DELLA FORM
        private const string NomeClasse = "frm_ParametriArchiiviazioneSostitutiva";
        public bool bCambiamentiAvvenuti = false;
        #endregion

        #region Costruttore e Distruttore, Init - Non Toccare
        /// <summary>
        /// Funzione che gestisce il costruttore della classe
        /// </summary>
        public frm_ParametriArchiiviazioneSostitutiva()
        {

            NomeMetodo = NomeClasse;
            // sMetodo is the label passed to the error handler, so a failure during construction
            // is reported as a message rather than thrown to the caller.
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                InitializeComponent();

            }
            catch (Exception ex)
            {
                // An exception from InitializeComponent is reported as an internal error, and the
                // form object is still returned to the caller.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
            }
        }
        #endregion

        #region Routine Interne - Non Toccare se non necessario
        // Salva Parametri
        private bool Salva()
        {
            NomeMetodo = "Salva";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            ClsRALVENIAParametri oParametri = new ClsRALVENIAParametri(this);
            try
            {
                // The record is re-read from the database, so fields this form does not show keep
                // their stored values when Update writes it back.
                oParametri = ClsRALVENIAParametri.GetRecordParametri();
                oParametri.senderPerGestore = this;
                oParametri.PathBaseFileFirmati = txtPathBaseFileFirmati.Text;
                oParametri.PathBaseLottiFirmati = txtPathBaseLottiFirmati.Text;
                oParametri.PathBaseLottiMasterizzati = txtPathBaseLottiMasterizzati.Text;
                oParametri.PathPacchettiVersamento = txtArchiviazioneSostitutiva.Text;
                oParametri.CreazioneXmlSolrilinInChiusuraLotti = chkFileFirmatiInLottiChiusi.Checked;
                oParametri.ControlloValiditaCertificatoFirmaDigitale = chkControllaValiditaCertificatoFirma.Checked;
                oParametri.ControlloValiditaCertificatoFirmaDigitale = chkControllaValiditaCertificatoFirma.Checked;
                oParametri.ProgrNumericiDaUno = chkProgressiviPartonoDaUno.Checked;
                oParametri.RichiediTimestamp = chkRichiediTimestamp.Checked;
                oParametri.VerificaCRL = chkVerificaCRL.Checked;
                oParametri.AmmettiTutteLeEsten = chkAmmettiTutteLeEsten.Checked;
                // An empty group selection is stored as an empty code, not null; LoadDati maps an
                // empty code back to the blank entry added in the Load handler.
                if (cmbGruppo.SelectedValue != null)
                {
                    oParametri.CodGruppo = cmbGruppo.SelectedValue.ToString();
                }
                else
                {
                    oParametri.CodGruppo = "";
                }

                if (cmbVerificatore.SelectedValue != null)
                {
                    oParametri.CodGruppoVerificatore = cmbVerificatore.SelectedValue.ToString();
                }
                else
                {
                    oParametri.CodGruppoVerificatore = "";
                }
                // The four category ids and the two counters are reset to null first, so any combo
                // or box left blank is saved as null instead of keeping the value read from the
                // record.
                oParametri.idCategorieRicevute = null;
                oParametri.idCatIndicePdV = null;
                oParametri.idCatIndicePdD = null;
                oParametri.idCatRappContrInteg = null;
                oParametri.NumMinAnniVerif = null;
                oParametri.NumGGAvviso = null;

                // Ricevute only checks for a non-empty value, so a selected value of 0 is saved as
                // category 0, unlike the three combos below.
                if (cmbRicevute.SelectedValue != null && !string.IsNullOrEmpty(cmbRicevute.SelectedValue.ToString()))
                {
                    oParametri.idCategorieRicevute = Convert.ToInt32(cmbRicevute.SelectedValue.ToString()); ;
                } 

                // Here a value of 0 also counts as no selection: SelectedValue 0 leaves
                // idCatIndicePdV null, while SelectedValue 7 stores 7.
                if (cmbIndicePdV.SelectedValue != null && Convert.ToInt32(cmbIndicePdV.SelectedValue) != 0 && !string.IsNullOrEmpty(cmbIndicePdV.SelectedValue.ToString()))
                {
                    oParametri.idCatIndicePdV = Convert.ToInt32(cmbIndicePdV.SelectedValue.ToString());
                } 

                if (cmbIndicePdD.SelectedValue != null && Convert.ToInt32(cmbIndicePdD.SelectedValue) != 0 && !string.IsNullOrEmpty(cmbIndicePdD.SelectedValue.ToString()))
                {
                    oParametri.idCatIndicePdD = Convert.ToInt32(cmbIndicePdD.SelectedValue.ToString());
                }

                if (cmbRappControlloInteg.SelectedValue != null && Convert.ToInt32(cmbRappControlloInteg.SelectedValue) != 0 && !string.IsNullOrEmpty(cmbRappControlloInteg.SelectedValue.ToString()))
                {
                    oParametri.idCatRappContrInteg = Convert.ToInt32(cmbRappControlloInteg.SelectedValue.ToString());
                }

                // Convert.ToInt16 throws on non-numeric text or on values outside -32768..32767,
                // such as "40000". The catch below then reports an internal error, and Salva
                // returns false without calling Update.
                if (!string.IsNullOrEmpty(txtNumMinAnniVerif.Text))
                {
                    oParametri.NumMinAnniVerif = Convert.ToInt16(txtNumMinAnniVerif.Text);
                } 

                if (!string.IsNullOrEmpty(txtNumGGAvviso.Text))
                {
                    oParametri.NumGGAvviso = Convert.ToInt16(txtNumGGAvviso.Text);
                } 

                // Unlike the fields cleared above, this value is not reset first, so an empty box
                // leaves the percentage already in the record. A conversion failure goes to the
                // catch like the counters.
                if(!string.IsNullOrEmpty(txtPercentuleControllo.Text))
                {
                    oParametri.PercentualeControlloIntegrita = Convert.ToInt32(txtPercentuleControllo.Text);
                }

                // Only a record accepted by Valida is written and confirmed to the user. A
                // rejected one makes Salva return false, which keeps the form open in
                // btnSalvaEsci_Click.
                if(oParametri.Valida())
                {
                    oParametri.Update();
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodo, clsErrori.enumTipoErrore.OPERAZIONE_COMPLETATA_CORRETTAMENTE, ClsStrutture.enumTipoErrore.MESSAGGIO_ALLUTENTE, new string[0]);
                    return true;
                }

                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
                return false;
            }
            finally
            {
                oParametri = null;
            }
        }
        #endregion

        #region Eventi Click - Non Toccare se non necessario
        /// <summary>
        /// Chiude la finestra
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {

            this.Close();
        }

        /// <summary>
        /// Richiama la funzione per caricare i dati
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Reloads the stored record into every control, discarding edits not yet saved.
            LoadDati();
        }

        /// <summary>
        /// Salva e chiude la form
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {

            // The form closes only when Salva returns true; after a validation or conversion
            // failure it stays open with the user's input still in place.
            if (Salva())
            {
                this.Close();
            }
        }

        /// <summary>
        /// Gestisce il salvataggio delle informazioni in tabella
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        /// <summary>
        /// Checks a folder path typed in a text box. If the folder exists, the check being made
        /// with bImpersonator passed on to EsistenzaCartella, the text is replaced by the form
        /// ClsFunzioni.ImpostaCartella returns for it. Otherwise the user is told the directory
        /// could not be created, focus goes back to the box and the text is reset to
        /// ImpostaCartella of an empty string.
        /// </summary>
        private void SetPath(RadTextBox txt, bool bImpersonator)
        {
            NomeMetodo = "btnPathBaseFileSalvati_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (!txt.Text.Equals(string.Empty))
                {
                    if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(txt.Text, bImpersonator))
                    {
                        txt.Text = ClsFunzioni.ImpostaCartella(txt.Text);
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMetodo, Utility.clsErrori.enumTipoErrore.NON_ERA_POSSIBILE_CREARE_DIRECTORY, Utility.ClsStrutture.enumTipoErrore.MESSAGGIO_ALLUTENTE, new string[] { txt.Text });
                        // Focus is moved to the inner text box hosted by the Telerik control, so
                        // the user can retype the path at once.
                        txt.TextBoxElement.TextBoxItem.HostedControl.Select();
                        txt.Text = ClsFunzioni.ImpostaCartella("");
                    }
                }
                else
                {
                    txt.Text = ClsFunzioni.ImpostaCartella(txtPathBaseFileFirmati.Text); /* rinnova il path inserito nelle textbox */
                }
            }
            catch (Exception ex)
            {
                // Errors while checking the folder are reported as internal errors instead of
                // propagating to the button handler.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
                txtPathBaseFileFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Setta il path in txtPathBaseFileFirmati
        /// </summary>
        private void btnPathBaseFileSalvati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnPathBaseFileSalvati_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Each path button calls SetPath with bImpersonator true; only the text box being
                // checked differs.
                SetPath(txtPathBaseFileFirmati, true);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
                txtPathBaseFileFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Setta il path in txtPathBaseLottiFirmati
        /// </summary>
        private void btnPathBaseLottiFirmati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnPathBaseLottiFirmati_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                SetPath(txtPathBaseLottiFirmati, true);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
                txtPathBaseFileFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }

        /// <summary>
        /// Setta il path in txtPathBaseLottiMasterizzati
        /// </summary>
        private void btnPathBaseLottiMasterizzati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnPathBaseLottiMasterizzati_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                SetPath(txtPathBaseLottiMasterizzati, true);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
                txtPathBaseFileFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }
        }
        #endregion

        #region Altri Eventi
        /// <summary>
        /// Init pagina
        /// </summary>
        private void frm_ParametriArchiiviazioneSostitutiva_Load(object sender, EventArgs e)
        {
            // Group lists come from ClsGruppi through out parameters: all groups for cmbGruppo,
            // non-administrator groups for the verifier combo.
            List<ClsGruppi> oListGruppi;
            new ClsGruppi().GetGruppi(out oListGruppi);

            // Selecting by code in LoadDati and reading the code in Salva both rely on CodGruppo
            // being the ValueMember.
            cmbGruppo.ValueMember = "CodGruppo";
            cmbGruppo.DisplayMember = "DescrizioneEstesa";
            cmbGruppo.DataSource = oListGruppi;
            // An item with empty text and value is appended so that an empty CodGruppo, as saved
            // by Salva, has an entry LoadDati can select.
            cmbGruppo.Items.Add(new Telerik.WinControls.UI.RadListDataItem("", ""));

            List<ClsGruppi> oListGruppiNonAmministratori;
            new ClsGruppi().GetGruppiNonAmministratori(out oListGruppiNonAmministratori);

            cmbVerificatore.ValueMember = "CodGruppo";
            cmbVerificatore.DisplayMember = "DescrizioneEstesa";
            cmbVerificatore.DataSource = oListGruppiNonAmministratori;
            cmbVerificatore.Items.Add(new Telerik.WinControls.UI.RadListDataItem("", ""));

            // The category list is fetched separately for each of the four combos, and each list
            // gets an extra TestaCategoria appended as a blank choice.
            List<TestaCategoria> oListCategorieRicevute = GestoreFramework.ClsCategoria.GetTestateOrderBy("Descrizione");
            List<TestaCategoria> oListCategoriePdvPdd = GestoreFramework.ClsCategoria.GetTestateOrderBy("Descrizione");
            List<TestaCategoria> oListCategorieRappControllo = GestoreFramework.ClsCategoria.GetTestateOrderBy("Descrizione");
            List<TestaCategoria> oListCategorieRapport = GestoreFramework.ClsCategoria.GetTestateOrderBy("Descrizione");

            oListCategorieRicevute.Add(new TestaCategoria(this));
            oListCategoriePdvPdd.Add(new TestaCategoria(this));
            oListCategorieRappControllo.Add(new TestaCategoria(this));
            oListCategorieRapport.Add(new TestaCategoria(this));

            cmbRicevute.DisplayMember = "Descrizione";
            cmbRicevute.ValueMember = "Codice";
            cmbRicevute.DataSource = oListCategorieRicevute;
            // Each category combo starts at value 0 before LoadDati applies the stored ids.
            cmbRicevute.SelectedValue = 0;

            cmbIndicePdV.DisplayMember = "Descrizione";
            cmbIndicePdV.ValueMember = "Codice";
            cmbIndicePdV.DataSource = oListCategoriePdvPdd;
            cmbIndicePdV.SelectedValue = 0;

            cmbIndicePdD.DisplayMember = "Descrizione";
            cmbIndicePdD.ValueMember = "Codice";
            cmbIndicePdD.DataSource = oListCategorieRappControllo;
            cmbIndicePdD.SelectedValue = 0;

            cmbRappControlloInteg.DisplayMember = "Descrizione";
            cmbRappControlloInteg.ValueMember = "Codice";
            cmbRappControlloInteg.DataSource = oListCategorieRapport;
            cmbRappControlloInteg.SelectedValue = 0;

            // LoadDati runs last because it selects values that must already exist in the bound
            // lists.
            LoadDati();

        }

        //metodo per impostare nei controlli le informazioni dalla base dati.
        private void LoadDati()
        {

            NomeMetodo = "LoadDati";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            ClsRALVENIAParametri oParametri = new ClsRALVENIAParametri();

            try
            {
                // Values flow the opposite way to Salva: each nullable id or counter that is null
                // becomes an empty selection or empty text, so a record saved with blanks reloads
                // as blanks.
                oParametri = ClsRALVENIAParametri.GetRecordParametri();
                oParametri.senderPerGestore = this;
                txtPathBaseFileFirmati.Text = oParametri.PathBaseFileFirmati;
                txtPathBaseLottiFirmati.Text = oParametri.PathBaseLottiFirmati;
                txtPathBaseLottiMasterizzati.Text = oParametri.PathBaseLottiMasterizzati;
                txtArchiviazioneSostitutiva.Text = oParametri.PathPacchettiVersamento;
                chkControllaValiditaCertificatoFirma.Checked = oParametri.ControlloValiditaCertificatoFirmaDigitale;
                chkFileFirmatiInLottiChiusi.Checked = oParametri.CreazioneXmlSolrilinInChiusuraLotti;
                chkProgressiviPartonoDaUno.Checked = oParametri.ProgrNumericiDaUno;
                chkRichiediTimestamp.Checked = oParametri.RichiediTimestamp;
                chkVerificaCRL.Checked = oParametri.VerificaCRL;
                chkAmmettiTutteLeEsten.Checked = oParametri.AmmettiTutteLeEsten;

                if (!string.IsNullOrEmpty(oParametri.CodGruppo))
                {
                    cmbGruppo.SelectedValue = oParametri.CodGruppo;
                }
                else
                {
                    cmbGruppo.SelectedValue = "";
                }

                if (!string.IsNullOrEmpty(oParametri.CodGruppoVerificatore))
                {
                    cmbVerificatore.SelectedValue = oParametri.CodGruppoVerificatore;
                }
                else
                {
                    cmbVerificatore.SelectedValue = "";
                }

                if (oParametri.idCategorieRicevute != null)
                {
                    // Convert.ToInt32 unwraps the nullable id, so the combo is searched with an
                    // int value, the same kind Salva reads back with Convert.ToInt32.
                    cmbRicevute.SelectedValue = Convert.ToInt32(oParametri.idCategorieRicevute);
                }
                else
                {
                    cmbRicevute.SelectedValue = "";
                }

                if (oParametri.idCatIndicePdV != null)
                {
                    cmbIndicePdV.SelectedValue = Convert.ToInt32(oParametri.idCatIndicePdV);
                }
                else
                {
                    cmbIndicePdV.SelectedValue = "";
                }

                if (oParametri.idCatIndicePdD != null)
                {
                    cmbIndicePdD.SelectedValue = Convert.ToInt32(oParametri.idCatIndicePdD);
                }
                else
                {
                    cmbIndicePdD.SelectedValue = "";
                }

                if (oParametri.idCatRappContrInteg != null)
                {
                    cmbRappControlloInteg.SelectedValue = Convert.ToInt32(oParametri.idCatRappContrInteg);
                }
                else
                {
                    cmbRappControlloInteg.SelectedValue = "";
                }

                if(oParametri.NumMinAnniVerif != null)
                {
                    txtNumMinAnniVerif.Text = oParametri.NumMinAnniVerif.ToString();
                }
                else
                {
                    txtNumMinAnniVerif.Text = "";
                }

                if (oParametri.NumGGAvviso != null)
                {
                    txtNumGGAvviso.Text = oParametri.NumGGAvviso.ToString();
                }
                else
                {
                    txtNumGGAvviso.Text = "";
                }

                if (oParametri.PercentualeControlloIntegrita != null)
                {
                    txtPercentuleControllo.Text = oParametri.PercentualeControlloIntegrita.ToString();
                }
                else
                {
                    txtPercentuleControllo.Text = "";
                }
            }
            catch (Exception ex)
            {
                // A failure while filling the controls is reported; controls set before the
                // failure keep the loaded values, and the rest keep what they showed before.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
            }
            finally
            {
                oParametri = null;
            }
        }

        /// <summary>
        /// The CRL check option is usable only while the certificate validity check is on. Turning
        /// that check off disables the option but leaves it ticked or not, and Salva still saves
        /// its state.
        /// </summary>
        private void chkControllaValiditaCertificatoFirma_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (args.ToggleState == Telerik.WinControls.Enumerations.ToggleState.Off)
            {
                chkVerificaCRL.Enabled = false;
            }
            else
            {
                chkVerificaCRL.Enabled = true;
            }
        }



        private void btnArchiviazioneSostitutiva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnArchiviazioneSostitutiva_Click";
            string sMetodo = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Same path handling as the other path buttons, for the folder saved as
                // PathPacchettiVersamento.
                SetPath(txtArchiviazioneSostitutiva, true);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMetodo, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_INTERNO);
                txtPathBaseFileFirmati.TextBoxElement.TextBoxItem.HostedControl.Select();
            }

        }
        #endregion
    }
}
