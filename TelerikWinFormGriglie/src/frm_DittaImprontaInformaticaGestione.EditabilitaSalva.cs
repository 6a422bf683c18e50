/*
 * Keeps the company detail form's group boxes and electronic-invoicing (FE) fields enabled or
 * disabled, cleared or kept, according to the selected subject types, option buttons and "present"
 * checkboxes, and saves the company. Value-change handlers copy single values straight into the
 * shared Ditta and DittaFE objects, while selection and toggle handlers call Editabilita or the
 * Imposta* methods, which end up in ImpostaCheck to sync option buttons with the text already
 * typed. The save buttons go through Salva. Salva validates Ditta, then DittaFE when bModuloFE is
 * set, and writes in that order. It then writes new delegate rows through SalvaDelegato and
 * finally raises currentDittaChanged. Ditta is written before DittaFE and the delegates because
 * both take Ditta.Codice as their link.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Docking;

using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class frm_DittaImprontaInformaticaGestione : UtilityInterfaccia.TelerikBase
    {
        #region Metodi

        /// <summary>
        /// Imposta l'editabilità dei controlli di dettaglio della ditta
        /// </summary>
        private void Editabilita()
        {
            // When bGestisciEditabilita is false, all five detail group boxes are enabled and the
            // method returns before the subject-type rules and ImpostaCheck run.
            if (!bGestisciEditabilita)
            {
                radgbTitPersonaGiuridica.Enabled            = true;
                radgbTitPersonaFisica.Enabled               = true;
                radgbResConPersonaGiuridica.Enabled         = true;
                radgbResConPersonaFisica.Enabled            = true;
                rgbIntermediario.Enabled                    = true;
                return;
            }

           
            // SelectedValue may be either a plain string or a KeyValuePair<string, string>, and in
            // the second case only its Key is compared. With no selection the value stays empty,
            // so it is handled like any key other than "F".
            string SelezTitContab_TipoSogg = "";
            if (ddlTitContab_TipoSoggetto.SelectedValue != null)
                if (ddlTitContab_TipoSoggetto.SelectedValue is string)
                    SelezTitContab_TipoSogg = ddlTitContab_TipoSoggetto.SelectedValue.ToString();
                else
                    SelezTitContab_TipoSogg = ((KeyValuePair<string, string>)ddlTitContab_TipoSoggetto.SelectedValue).Key;


            // Only the exact key "F" enables the natural-person group and disables the
            // legal-person one. Any other key does the reverse, so exactly one of the two titular
            // groups is enabled after this step.
            if (SelezTitContab_TipoSogg == "F")
            {
                radgbTitPersonaGiuridica.Enabled = false;
                radgbTitPersonaFisica.Enabled = true;
            }
            else
            {
                radgbTitPersonaGiuridica.Enabled = true;
                radgbTitPersonaFisica.Enabled = false;
            }

            // Same rule as above, applied to the conservation-responsible dropdown and its two
            // group boxes.
            string SelezRespConserv_TipoSoggetto = "";
            if (ddlRespConserv_TipoSoggetto.SelectedValue != null)
                if (ddlRespConserv_TipoSoggetto.SelectedValue is string)
                    SelezRespConserv_TipoSoggetto = ddlRespConserv_TipoSoggetto.SelectedValue.ToString();
                else
                    SelezRespConserv_TipoSoggetto = ((KeyValuePair<string, string>)ddlRespConserv_TipoSoggetto.SelectedValue).Key;

            if (SelezRespConserv_TipoSoggetto == "F")
            {
                radgbResConPersonaGiuridica.Enabled = false;
                radgbResConPersonaFisica.Enabled = true;
            }
            else
            {
                radgbResConPersonaGiuridica.Enabled = true;
                radgbResConPersonaFisica.Enabled = false;
            }
            // In managed mode the intermediary group is disabled whatever the intermediary
            // checkbox says. ImpostaCheck then realigns the FE option buttons with the text
            // already present.
            rgbIntermediario.Enabled = false;
            ImpostaCheck();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // Delegates the restore entirely to VisualizzaDitta, which redisplays the company in
            // the form.
            VisualizzaDitta();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // The form closes only when Salva returns true. After a validation or write failure it
            // stays open with the user's edits.
            if (Salva())
                this.Close();
        }

        /// <summary>
        /// Returns true only when Ditta validates, its insert or update succeeds and, with
        /// bModuloFE set, the DittaFE write also succeeds. The delegate save affects only which
        /// message is shown, not the result. Any exception is reported as a blocking error and
        /// gives false.
        /// </summary>
        private bool Salva()
        {
            NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Moving the active control to lblCodice makes the control being edited lose focus
                // before validation starts. This happens only when the form holds the focus.
                if (this.ContainsFocus)
                    this.ActiveControl = lblCodice;
                               
                Ditta.senderPerGestore = this;
                if (Ditta.Valida())
                {
                    // A new DittaFE is linked to the company code before it is validated. When
                    // validation fails, the message is the error text plus one closing line chosen
                    // by bBloccaInserimento. Example: with bBloccaInserimento false and
                    // TitContab_FatturazioneElettronica false, no message is shown and the save
                    // goes on. With bBloccaInserimento true the message is always shown and Salva
                    // returns false before anything is written.
                    if (bModuloFE)
                    {
                        bool bBloccaInserimento = false;
                        string Errori = "";
                        if (DittaFE.IsNew)
                            DittaFE.DittaImprontaInf = Ditta.Codice;

                        if (!DittaFE.Valida(out Errori, out bBloccaInserimento))
                        {
                            Errori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ditta_controlli_FE_errori, Errori);

                            if (bBloccaInserimento)
                            {
                                Errori += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Vuoi_salvare_lo_stesso);
                            }
                            else
                            {
                                Errori += Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Salvare_Lo_Stesso_No_FE);
                            }

                            if (Ditta.TitContab_FatturazioneElettronica || bBloccaInserimento)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Errori, ClsStrutture.enumTipoErrore.Attenzione);
                            }
                            if (bBloccaInserimento)
                                return false;
                        }
                    }
                    // Insert and Update count as failed only when they return -1. Any other value
                    // is taken as success.
                    bool bRisultato = false;
                    if (Ditta.IsNew)
                    {
                        bRisultato = (Ditta.Insert() != -1);
                    }
                    else
                    {
                        bRisultato = (Ditta.Update() != -1);
                    }

                    // DittaFE is written only after Ditta succeeded. If this write fails, Salva
                    // returns false even though Ditta is already stored. Ditta.IsNew is still true
                    // at that point and txtCodice still enabled, because both are reset only
                    // further down.
                    if (bModuloFE & bRisultato)
                    {
                        if (DittaFE.IsNew)
                        {
                            // Clearing DittaFE.IsNew after a successful insert sends the next save
                            // down the Update path.
                            if (DittaFE.Insert())
                                DittaFE.IsNew = false;
                            else
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.errore_DL_Non_definito);
                                return false;
                            }
                        }
                        else
                        {
                            if (!DittaFE.Update())
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.errore_DL_Non_definito);
                                return false;
                            }
                        }
                    }

                    // After a successful write the code box is locked and Ditta.IsNew cleared, so
                    // later saves update the same code instead of inserting it again.
                    if (bRisultato)
                    {
                        txtCodice.Enabled = false;
                        Ditta.IsNew = false;
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.errore_DL_Non_definito);
                        return false;
                    }

                    // Delegates are saved only after Ditta is written, because new rows take
                    // Ditta.Codice. Either way a message is shown and Salva still returns true.
                    if (SalvaDelegato())
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.i_delegati_sono_stati_salvati, ClsStrutture.enumTipoErrore.Attenzione);
                    else
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.i_delegati_non_sono_riusciti_a_essere_salvati);
                    

                    // Listeners are notified only on a successful save, after the delegates have
                    // been processed.
                    if (currentDittaChanged != null)  //per gli eventi dei delegati
                        currentDittaChanged(this, new EventArgs());

                    return true;
                }
                else
                {
                    return false;
                }


            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore_Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Each change of the titular subject type reapplies all of Editabilita, including the
        /// ImpostaCheck call at its end.
        /// </summary>
        private void ddlTitContab_TipoSoggetto_SelectedValueChanged(object sender, EventArgs e)
        {
            Editabilita();
        }

        private void ddlRespConserv_TipoSoggetto_SelectedValueChanged(object sender, EventArgs e)
        {
            Editabilita();
        }

        #endregion

        /// <summary>
        /// Toggling the intermediary checkbox reruns Editabilita. In managed mode that disables
        /// rgbIntermediario whatever the checkbox state.
        /// </summary>
        private void chbIntermediarioTrasm_Usato_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            Editabilita();
        }

        /// <summary>
        /// Cancels the edit when another delegate with the same IdDelegato is already in
        /// collDelegatiAssociati, which keeps the cell in edit mode. A null value or a null
        /// collection skips the check.
        /// </summary>
        private void grdDelegati_CellValidating(object sender, CellValidatingEventArgs e)
        {
            if (e.Value == null)
                return;

            if (collDelegatiAssociati == null)
                return;

            if (e.Value == e.OldValue)
                return;


            // Convert.ToInt32(e.Value) runs once per element inside the predicate. With an empty
            // collection it never runs, and the value is accepted.
            List<ClsASImprontaInfDitteDelegati> lista = collDelegatiAssociati.FindAll(x => x.IdDelegato == Convert.ToInt32(e.Value));
            if (lista != null)
            {
                if (lista.Count > 0)
                {
                    e.Cancel = true;                    
                }
            }
        }

        /// <summary>
        /// Walks every grid row. A row whose bound delegate has an empty CodiceAnagrafeDittaImprInf
        /// counts as new: it gets Ditta.Codice and is inserted. Rows that already carry a code are
        /// left untouched. Insert results are not checked, so the method returns true unless an
        /// exception stops the loop, and inserts done before the exception remain.
        /// </summary>
        private bool SalvaDelegato()
        {
            NomeMetodo = "SalvaDelegato";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                foreach (GridViewRowInfo riga in grdDelegati.MasterView.Rows)
                {
                    if (riga != null)
                    {
                        ClsASImprontaInfDitteDelegati de = (ClsASImprontaInfDitteDelegati)riga.DataBoundItem;
                        if (de != null) 
                        {
                            if (string.IsNullOrEmpty(de.CodiceAnagrafeDittaImprInf))
                            {
                                de.CodiceAnagrafeDittaImprInf = Ditta.Codice;
                                de.Insert();
                            }
                        }
                    }
                }

                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore_Bloccante);
                return false;
            }
        }

        /// <summary>
        /// Removes the current row's delegate through its own Delete, then drops the row from the
        /// grid. This runs only when at least one row is selected and a current row exists. It acts
        /// on CurrentRow, not on the selected rows.
        /// </summary>
        private void radMenuItem5_Click(object sender, EventArgs e)
        {
            NomeMetodo = "Elimina";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (grdDelegati.SelectedRows.Count > 0)
                {
                    if (grdDelegati.MasterView.CurrentRow != null)
                    {
                        ClsASImprontaInfDitteDelegati d = (ClsASImprontaInfDitteDelegati)grdDelegati.MasterView.CurrentRow.DataBoundItem;
                        if (d != null)
                        {
                            d.Delete();
                            grdDelegati.MasterView.CurrentRow.Delete();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore_Bloccante);
            }
        }

        /// <summary>
        /// Copies the checkbox state into DittaFE and then toggles the fields in the checkbox's
        /// group. Any exception, such as a failed cast of sender or of its parent, is swallowed and
        /// the rest of the handler is skipped.
        /// </summary>
        private void chkFE_Cedente_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                RadCheckBox ch = (RadCheckBox)sender;
                DittaFE.Cedente_Organiz_Presente = ch.Checked;
                ImposteEditFE(ch);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// The checkbox's parent must be a RadGroupBox. If that group holds a nested RadGroupBox,
        /// only the first one found is processed and the outer group's own fields are left alone.
        /// Otherwise the parent group itself is processed.
        /// </summary>
        private void ImposteEditFE(RadCheckBox ch)
        {
            try
            {
                RadGroupBox g = (RadGroupBox)ch.Parent;
                foreach (Control c in g.Controls)
                {
                    // Types are matched by their exact class name in lower case, so a subclass
                    // with another name is not recognised.
                    if (c.GetType().Name.ToLower().Trim() == "radgroupbox")
                    {
                        EditControlliFE(ch, (RadGroupBox)c);
                        return;
                    }
                }
                EditControlliFE(ch, g);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Each direct RadTextBox and RadDropDownList child follows the checkbox: enabled when
        /// checked, and emptied and disabled when unchecked. Checking again does not restore the
        /// cleared values. Plain GroupBox children are handled one level deeper by
        /// EditControlliFEGB.
        /// </summary>
        private static void EditControlliFE(RadCheckBox ch, RadGroupBox gr)
        {
            foreach (Control c in gr.Controls)
            {
                if (c.GetType().Name.ToLower().Trim() == "radtextbox")
                {
                    RadTextBox r = (RadTextBox)c;
                    r.Enabled = ch.Checked;
                    if (!ch.Checked)
                    {
                        r.Text = "";//se è diventato non checked lo reimposto a blank nel controllo
                    }
                }
                if (c.GetType().Name.ToLower().Trim() == "raddropdownlist")
                {
                    RadDropDownList r = (RadDropDownList)c;
                    r.Enabled = ch.Checked;
                    if (!ch.Checked)
                    {
                        try
                        {
                            // Setting an empty SelectedValue may be rejected by the list, so a
                            // failure here is ignored and the previous selection stays while the
                            // list is disabled.
                            r.SelectedValue = "";//se è diventato non checked lo reimposto a blank nel controllo
                        }
                        catch (Exception)
                        {
                        }
                    }
                }
                if (c.GetType().Name.ToLower().Trim() == "groupbox")
                {
                    EditControlliFEGB(ch, (GroupBox)c);
                }
            }
        }

        /// <summary>
        /// Same enable-and-clear rule as EditControlliFE, but it does not descend into any further
        /// nested containers.
        /// </summary>
        private static void EditControlliFEGB(RadCheckBox ch, GroupBox gr)
        {
            foreach (Control c in gr.Controls)
            {
                if (c.GetType().Name.ToLower().Trim() == "radtextbox")
                {
                    RadTextBox r = (RadTextBox)c;
                    r.Enabled = ch.Checked;
                    if (!ch.Checked)
                    {
                        r.Text = "";//se è diventato non checked lo reimposto a blank nel controllo
                    }
                }
                if (c.GetType().Name.ToLower().Trim() == "raddropdownlist")
                {
                    RadDropDownList r = (RadDropDownList)c;
                    r.Enabled = ch.Checked;
                    if (!ch.Checked)
                    {
                        try
                        {
                            r.SelectedValue = "";//se è diventato non checked lo reimposto a blank nel controllo
                        }
                        catch (Exception)
                        {
                        }
                    }
                }                
            }
        }

        /// <summary>
        /// Unlike the contact, representative and third-party handlers below, this one does not
        /// call ImpostaCheck after toggling.
        /// </summary>
        private void chkFE_Cedente_Rea_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                RadCheckBox ch = (RadCheckBox)sender;
                DittaFE.Cedente_Rea_Presente = ch.Checked;
                ImposteEditFE(ch);

            }
            catch (Exception)
            {
            }
        }

        private void chkFE_Cedente_Contatti_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                RadCheckBox ch = (RadCheckBox)sender;
                DittaFE.Cedente_Contatti_Presente = ch.Checked;
                ImposteEditFE(ch);
                // ImpostaCheck runs after the fields are toggled, so option buttons are re-derived
                // from whatever text the toggle left behind.
                ImpostaCheck();

            }
            catch (Exception)
            {
            }
        }
        
        private void chkFE_Rappresent_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                RadCheckBox ch = (RadCheckBox)sender;
                DittaFE.Rappresent_Presente = ch.Checked;
                ImposteEditFE(ch);
                ImpostaCheck();

            }
            catch (Exception)
            {
            }
        }
        
        private void chkFE_Terzo_Presente_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            try
            {
                RadCheckBox ch = (RadCheckBox)sender;
                DittaFE.Terzo_Presente = ch.Checked;
                ImposteEditFE(ch);
                ImpostaCheck();

            }
            catch (Exception)
            {
            }
        }

        private void txtRespConserv_DataNascita_ValueChanged(object sender, EventArgs e)
        {
            // The date picker's Value is copied straight into Ditta on every change, with no
            // further check.
            Ditta.RespConserv_DataNascita = txtRespConserv_DataNascita.Value;
        }

        private void dtFE_Cedente_DataIscrizioneAlbo_ValueChanged(object sender, EventArgs e)
        {
            DittaFE.Cedente_DataIscrizioneAlbo = dtFE_Cedente_DataIscrizioneAlbo.Value;
        }
        
        private void txtFE_Cedente_Rea_Capitale_TextChanged(object sender, EventArgs e)
        {
            decimal importo;
            // decimal.TryParse uses the current culture. Text that does not parse, including an
            // empty box, leaves the previous Cedente_Rea_Capitale in DittaFE unchanged.
            if (decimal.TryParse(this.txtFE_Cedente_Rea_Capitale.Text, out importo))
            {
                DittaFE.Cedente_Rea_Capitale = importo;
            }
        }

        private void txtFE_Cedente_Rea_Capitale_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                // Accepts control keys, digits, '.' and ','. Every other key is marked handled and
                // never reaches the text. A '.' is also rejected when the sender, read as a
                // TextBox, already contains one. Errors in this check are ignored.
                if (!Char.IsControl(e.KeyChar)
                        && !Char.IsDigit(e.KeyChar)
                        && e.KeyChar != '.' && e.KeyChar != ',')
                        {
                            e.Handled = true;
                        }

                        // only allow one decimal point
                        if (e.KeyChar == '.'
                            && (sender as TextBox).Text.IndexOf('.') > -1)
                        {
                            e.Handled = true;
                        }


            }
            catch (Exception)
            {
            }
        }

        private void txtFE_PEC_maxDimInBytes_TextChanged(object sender, EventArgs e)
        {
            int id;
            // Only a text that parses as an int updates maxDimInBytes. Empty text or a value
            // beyond int range leaves the previous value.
            if (int.TryParse(this.txtFE_PEC_maxDimInBytes.Text, out id))
            {
                DittaFE.maxDimInBytes = (id);
            }
        }

        private void txtFE_PEC_maxDimInBytes_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                // Only digits and control keys get through.
                if (!Char.IsControl(e.KeyChar)
                        && !Char.IsDigit(e.KeyChar)
                        )
                {
                    e.Handled = true;
                }
            }
            catch (Exception)
            {
            }
        }

        private void dtIntermediarioTrasm_DataImpegno_ValueChanged(object sender, EventArgs e)
        {
            Ditta.IntermediarioTrasm_DataImpegno = dtIntermediarioTrasm_DataImpegno.Value;
        }

        private void txtTitContab_DataNascita_ValueChanged(object sender, EventArgs e)
        {
            Ditta.TitContab_DataNascita = txtTitContab_DataNascita.Value;
        }

        private void cmbProtConnessioneSmtp_SelectedValueChanged(object sender, EventArgs e)
        {
            // Convert.ToInt32 turns a null SelectedValue into 0, so with no selection
            // DittaFE.ProtSMTP becomes 0.
            DittaFE.ProtSMTP = Convert.ToInt32(cmbProtConnessioneSmtp.SelectedValue);
        }

        private void opDenominazione_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaCedendeDenominazioneNomeCognome();
        }

        /// <summary>
        /// Denomination and name/surname are mutually exclusive. The chosen side is enabled, and
        /// the other side is disabled and cleared both on screen and in DittaFE. Both option
        /// handlers call this method, and the result depends only on opDenominazione.Checked.
        /// </summary>
        private void ImpostaCedendeDenominazioneNomeCognome()
        {
            if (opDenominazione.Checked)
            {
                txtFE_Cedente_Denominazione.Enabled = true;

                txtFE_Cedente_Nome.Text = "";
                DittaFE.Cedente_Nome = "";
                txtFE_Cedente_Nome.Enabled = false;

                txtFE_Cedente_Cognome.Text = "";
                DittaFE.Cedente_Cognome = "";
                txtFE_Cedente_Cognome.Enabled = false;
            }
            else
            {
                txtFE_Cedente_Denominazione.Enabled = false;
                txtFE_Cedente_Denominazione.Text = "";
                DittaFE.Cedente_Denominazione = "";

                txtFE_Cedente_Nome.Enabled = true;

                txtFE_Cedente_Cognome.Enabled = true;
            }
        }

        private void optNomeCognome_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaCedendeDenominazioneNomeCognome();
        }

        /// <summary>
        /// Derives the option buttons from the text already present. Non-empty text checks the
        /// matching option. Empty text with the option unchecked disables the related fields.
        /// Setting Checked can raise the CheckedChanged handlers above, which clear the opposite
        /// fields. Because of that, when both a denomination and a name are filled, the
        /// denomination check runs first and its handler may clear the name before it is tested.
        /// </summary>
        private void ImpostaCheck()
        {
            if (txtFE_Cedente_Denominazione.Text != "")
                opDenominazione.Checked = true;
            else
            {
                if (!opDenominazione.Checked)
                    txtFE_Cedente_Denominazione.Enabled = false;
            }

            if (txtFE_Cedente_Nome.Text != "" || txtFE_Cedente_Cognome.Text != "")
                optNomeCognome.Checked = true;
            else
            {
                if (!optNomeCognome.Checked)
                {
                    txtFE_Cedente_Nome.Enabled = false;
                    txtFE_Cedente_Cognome.Enabled = false;
                }
            }

            if (txtFE_Rappresent_Denominazione.Text != "")
                optRappDenominazione.Checked = true;
            else
            {
                if (!optRappDenominazione.Checked)
                    txtFE_Rappresent_Denominazione.Enabled = false;
            }

            if (txtFE_Rappresent_Nome.Text != "" || txtFE_Rappresent_Cognome.Text != "")
                optRapNomeCognome.Checked = true;
            else
            {
                if (!optRapNomeCognome.Checked)
                {
                    txtFE_Rappresent_Nome.Enabled = false;
                    txtFE_Rappresent_Cognome.Enabled = false;
                }
            }

            if (txtFE_Terzo_Denominazione.Text != "")
                optTerzoDenominazione.Checked = true;
            else
            {
                if (!optTerzoDenominazione.Checked)
                    txtFE_Terzo_Denominazione.Enabled = false;
            }

            if (txtFE_Terzo_Nome.Text != "" || txtFE_Terzo_Cognome.Text != "")
                optTerzoNomeCognome.Checked = true;
            else
            {
                if (!optTerzoNomeCognome.Checked)
                {
                    txtFE_Terzo_Nome.Enabled = false;
                    txtFE_Terzo_Cognome.Enabled = false;
                }
            }

            // Here the ID fields are also enabled explicitly, because their option may already be
            // checked and then setting Checked raises no change event.
            if (txtFE_Terzo_IdPaese.Text != "" || txtFE_Terzo_IdCodice.Text != "")
            {
                optTerzoPartitaIva.Checked = true;
                txtFE_Terzo_IdPaese.Enabled = true;
                txtFE_Terzo_IdCodice.Enabled = true;
            }
            else
            {
                if (!optTerzoPartitaIva.Checked)
                {
                    txtFE_Terzo_IdPaese.Enabled = false;
                    txtFE_Terzo_IdCodice.Enabled = false;
                }
            }

            if (txtFE_Terzo_CodiceFiscale.Text != "")
                optTerzoCodFisc.Checked = true;
            else
            {
                if (!optTerzoCodFisc.Checked)
                    txtFE_Terzo_CodiceFiscale.Enabled = false;
            }
        }

        private void optRappDenominazione_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaRappresentDenominazioneNomeCognome();
        }

        /// <summary>
        /// Unlike the cedente and third-party versions, this first checks the representative's
        /// "present" checkbox. When it is unchecked, name and surname are cleared and everything is
        /// disabled, but the denomination text is kept here.
        /// </summary>
        private void ImpostaRappresentDenominazioneNomeCognome()
        {
            if (!chkFE_Rappresent_Presente.Checked)
            {
                txtFE_Rappresent_Denominazione.Enabled = false;

                txtFE_Rappresent_Nome.Text = "";
                DittaFE.Rappresent_Nome = "";
                txtFE_Rappresent_Nome.Enabled = false;

                txtFE_Rappresent_Cognome.Text = "";
                DittaFE.Rappresent_Cognome = "";
                txtFE_Rappresent_Cognome.Enabled = false;
            }
            else
            {
                if (optRappDenominazione.Checked)
                {
                    txtFE_Rappresent_Denominazione.Enabled = true;

                    txtFE_Rappresent_Nome.Text = "";
                    DittaFE.Rappresent_Nome = "";
                    txtFE_Rappresent_Nome.Enabled = false;

                    txtFE_Rappresent_Cognome.Text = "";
                    DittaFE.Rappresent_Cognome = "";
                    txtFE_Rappresent_Cognome.Enabled = false;
                }
                else
                {
                    txtFE_Rappresent_Denominazione.Enabled = false;
                    txtFE_Rappresent_Denominazione.Text = "";
                    DittaFE.Rappresent_Denominazione = "";

                    txtFE_Rappresent_Nome.Enabled = true;

                    txtFE_Rappresent_Cognome.Enabled = true;
                }
            }
        }

        private void optRapNomeCognome_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaRappresentDenominazioneNomeCognome();
        }

        private void optTerzoDenominazione_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaTerzoDenominazioneNomeCognome();
        }

        /// <summary>
        /// Same exclusive rule as ImpostaCedendeDenominazioneNomeCognome, applied to the third
        /// party's denomination and name/surname fields and to the matching DittaFE values.
        /// </summary>
        private void ImpostaTerzoDenominazioneNomeCognome()
        {
            if (optTerzoDenominazione.Checked)
            {
                txtFE_Terzo_Denominazione.Enabled = true;

                txtFE_Terzo_Nome.Text = "";
                DittaFE.Terzo_Nome = "";
                txtFE_Terzo_Nome.Enabled = false;

                txtFE_Terzo_Cognome.Text = "";
                DittaFE.Terzo_Cognome = "";
                txtFE_Terzo_Cognome.Enabled = false;
            }
            else
            {
                txtFE_Terzo_Denominazione.Enabled = false;
                txtFE_Terzo_Denominazione.Text = "";
                DittaFE.Terzo_Denominazione = "";

                txtFE_Terzo_Nome.Enabled = true;

                txtFE_Terzo_Cognome.Enabled = true;
            }
        }

        private void optTerzoId_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaTerzoIdRagioneSociale();
        }

        /// <summary>
        /// VAT ID and fiscal code are exclusive. Unless optTerzoPartitaIva is checked, the
        /// fiscal-code side wins and IdPaese and IdCodice are cleared in both the box and DittaFE.
        /// </summary>
        private void ImpostaTerzoIdRagioneSociale()
        {
            if (optTerzoPartitaIva.Checked)
            {
                txtFE_Terzo_IdPaese.Enabled = true;
                txtFE_Terzo_IdCodice.Enabled = true;

                txtFE_Terzo_CodiceFiscale.Enabled = false;
                txtFE_Terzo_CodiceFiscale.Text = "";
                DittaFE.Terzo_CodiceFiscale = "";
            }
            else
            {
                txtFE_Terzo_IdPaese.Enabled = false;
                txtFE_Terzo_IdPaese.Text = "";
                DittaFE.Terzo_IdPaese = "";
                txtFE_Terzo_IdCodice.Enabled = false;
                txtFE_Terzo_IdCodice.Text = "";
                DittaFE.Terzo_IdCodice = "";

                txtFE_Terzo_CodiceFiscale.Enabled = true;
            }
        }

        private void optTerzoCodFisc_CheckedChanged(object sender, EventArgs e)
        {
            ImpostaTerzoIdRagioneSociale();
        }

        private void pgDitta_PageIndexChanged(object sender, Telerik.WinControls.UI.RadPageViewIndexChangedEventArgs e)
        {
        }

        private void pgDitta_SelectedPageChanged(object sender, EventArgs e)
        {
            // Switching page re-derives the option buttons from the current text.
            ImpostaCheck();
        }

        private void txtCodice_TextChanged(object sender, EventArgs e)
        {
            
        }

        private void txtDescrizione_TextChanged(object sender, EventArgs e)
        {
            
        }

        private void txtTitContab_DomFisc_Provincia_TextChanged(object sender, EventArgs e)
        {
            
        }

        private void txtFE_Cedente_Nazione_TextChanged(object sender, EventArgs e)
        {
            
        }

        private void txtFE_Cedente_Organiz_Cap_TextChanged(object sender, EventArgs e)
        {
            
        }

        private void txtPassive_MaxDimFattInBytes_TextChanged(object sender, EventArgs e)
        {
            int id;
            // Unlike maxDimInBytes, a value that fails to parse is wiped from the box while
            // DittaFE keeps its old value. Example: typing "12a" empties the box, and
            // Passive_MaxDimFattInBytes stays at its previous number.
            if (int.TryParse(this.txtPassive_MaxDimFattInBytes.Text, out id))
            {
                DittaFE.Passive_MaxDimFattInBytes = (id);
            }
            else
                this.txtPassive_MaxDimFattInBytes.Text = "";
        }

        private void cmbPassive_ProtocolloSmtp_SelectedValueChanged(object sender, EventArgs e)
        {
            // As with ProtSMTP, a null selection is stored as 0.
            DittaFE.Passive_ProtocolloSmtp = Convert.ToInt32(cmbPassive_ProtocolloSmtp.SelectedValue);
        }

        protected override void Dispose(bool disposing)
        {
            // The designer's components container is disposed only on explicit disposal (disposing
            // true). The base class always runs afterwards.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
