/*
 * Edits the barcode parameters record. On load it fills the category drop-down, reads the record
 * through ClsParametriBarcode.GetRecordParametri into `param`, copies its fields into the
 * controls, and restores a window size saved for the current login. Save copies the controls back
 * into `param`, validates it for an update and calls Update only when validation passes. The
 * category number box and the drop-down are kept in step by their Validated and
 * SelectedIndexChanged handlers, with code 0 shown as "---". Restore reloads the record, and
 * closing stores the current size.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class Frm_ParametriBarcode : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Set only by ImpostaFormByClsParametri. It is null until the form loads, or when no
        /// record exists. If it is null, saving throws inside ImpostaClsParametriByForm; the error
        /// is reported there and the save returns false.
        /// </summary>
        public ClsParametriBarcode param;
        /// <summary>
        /// Stores and reads back the window width and height for each login under the key
        /// "FRM_PARAMETRIBARCODE".
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        const string NomeClasse = "Frm_ParametriBarcode";
        

        /// <summary>
        /// Exceptions from InitializeComponent are reported, not rethrown, so the constructor still
        /// returns a form even if only part of it was built.
        /// </summary>
        public Frm_ParametriBarcode()        
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        #region EVENTI FORM

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Only a Yes answer reloads. The reload replaces `param` with a freshly read
                // record, so any unsaved edits in the controls are lost.
                if (UtilityInterfaccia.clsMessaggioCustom.show(Utility.clsErrori.enumTipoErrore.MsgKO111Recupero, GestoreMessaggi.ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    ImpostaFormByClsParametri();
                }
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            if (this.SalvaImpostazioni())
            {
                // The information message appears only on success; each failure path inside
                // SalvaImpostazioni has already reported its own error.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.Msg875, Utility.ClsStrutture.enumTipoErrore.Informazione);
            }
        }

        private void cmbCategoria_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbCategoria_SelectedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Index -1 is skipped because the number box handlers clear the selection when the
                // code is 0.
                if (cmbCategoria.SelectedValue != null && cmbCategoria.SelectedIndex != -1)
                {
                    // The cast assumes the "Codice" value member holds an int; any other type
                    // throws and is reported by the catch below.
                    int codice = (int)cmbCategoria.SelectedValue;
                    // The code is copied into the number box only when a category with that key
                    // exists. Otherwise the message shows the code and the box keeps its previous
                    // value.
                    if (TestaCategoria.GetByPk(codice) != null)
                    {
                        txtNumeroCategoria.Text = codice.ToString();
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Msg281, Utility.ClsStrutture.enumTipoErrore.Invariato, codice.ToString());
                    }
                }
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }

        }

        private void Frm_ParametriBarcode_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_ParametriBarcode_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The combo must be bound before ImpostaFormByClsParametri sets SelectedValue, or
                // no item would match the saved category code.
                LoadComboCategoria();
                ImpostaFormByClsParametri();
                int _width = 0;
                int _height = 0;
                // The form is resized and recentred only when a size was saved earlier. Otherwise
                // it keeps the designer size of 712x226.
                if (rec.GetRecent(ClsFramework.Login, "FRM_PARAMETRIBARCODE", out _width, out _height))
                {
                    this.Width = _width;
                    this.Height = _height;
                    this.CenterToScreen();
                }
            }
            catch (Exception exc)
            {

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void Frm_ParametriBarcode_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Runs on every close, however the form was closed, so the next load reopens it at
                // this size.
                rec.SetRecent(ClsFramework.Login, "FRM_PARAMETRIBARCODE", Width, Height); 
            }
            catch (Exception exc)
            {

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        #endregion

        #region METODI

        /// <summary>
        /// Returns true only when conversion, validation and Update all finish. An exception thrown
        /// by Update is caught and turned into false.
        /// </summary>
        private bool SalvaImpostazioni()
        {
            NomeMetodo = "SalvaImpostazioni";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ImpostaClsParametriByForm())
                {
                    string NomeCampo = string.Empty;
                    // On failure, NomeCampo names the field that failed validation, and that name
                    // is used to move focus to the matching control.
                    if (param.ValidaDati(Utility.ClsStrutture.enumOperazione.aggiorna, out NomeCampo))
                    {
                        param.Update();
                    }
                    else
                    {
                        if (NomeCampo.Equals("NumeroCategoria"))
                            txtNumeroCategoria.Focus();
                        else
                            if (NomeCampo.Equals("NumeroCategoria"))
                                txtPercentualeTolleranzaMinima.Focus();
                        // `param` already holds the form's values even though nothing was written;
                        // only Restore brings back the stored record.
                        return false;
                    }
                }
                else
                {
                    return false;
                }

                return true;

            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Si è verificata la seguente eccezione nella routine di salvataggio impostazioni parametri archiviazione tramite barcode:" + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }

        private bool LoadComboCategoria()
        {
            NomeMetodo = "LoadComboCategoria";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GestoreFramework.TestaCategoria testa = new GestoreFramework.TestaCategoria(this);

                // This width overrides the 323 set in the designer.
                cmbCategoria.Width = 200;
                // DisplayMember and ValueMember are set before DataSource so the binding uses them
                // from the start. Items are ordered by description.
                cmbCategoria.DisplayMember = "Descrizione";
                cmbCategoria.ValueMember = "Codice";
                cmbCategoria.DataSource = GestoreFramework.ClsCategoria.GetTestateOrderBy("Descrizione");

                return true;
            }
            catch (Exception exc)
            {

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }

        private bool ImpostaFormByClsParametri()
        {
            NomeMetodo = "ImpostaFormByClsParametri";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsSecurity Sec = new ClsSecurity(this);
                // A null result leaves the controls as they were, reports Msg270 and returns
                // false.
                param = ClsParametriBarcode.GetRecordParametri();

                if (param != null)
                {
                    param.senderPerGestore = this;
                    txtPercentualeTolleranzaMinima.Text = param.PercentualeTolleranza.ToString();
                    txtNumeroCategoria.Text = param.CodCategoriaArchiviazioneBarcodeGenerici.ToString();
                    chkGestisciBarcodeSpecifici.Checked = param.GestisciBarcodeSpecifici;
                    chkGestisciBarcodeGenerici.Checked = param.GestisciBarcodeGenerici;
                    chkGestisciSerieTreCaratteri.Checked = param.UtilizzaSerieTreCaratteri;
                    // This is set after the number box. Changing the selection may raise
                    // SelectedIndexChanged, which writes the same code back into the box.
                    cmbCategoria.SelectedValue = param.CodCategoriaArchiviazioneBarcodeGenerici;
                    txtNumeroMassimoPagine.Text = param.NumeroMassimoPagine.ToString();
                    return true;
                    
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Msg270, Utility.ClsStrutture.enumTipoErrore.Errore);                    
                    return false;
                }                
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Si è verificata la seguente eccezione al momento del caricamento controlli form parametri:" + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);                
                return false;
            }
        }

        private bool ImpostaClsParametriByForm()
        {
            NomeMetodo = "ImpostaClsParametriByForm";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Convert.ToInt32 throws on empty or non-numeric text. The catch then returns
                // false, but any fields already assigned stay changed in `param`.
                param.CodCategoriaArchiviazioneBarcodeGenerici = System.Convert.ToInt32(txtNumeroCategoria.Text);
                param.GestisciBarcodeGenerici = chkGestisciBarcodeGenerici.Checked;
                param.GestisciBarcodeSpecifici = chkGestisciBarcodeSpecifici.Checked;
                param.UtilizzaSerieTreCaratteri = chkGestisciSerieTreCaratteri.Checked;                
                // Convert.ToDecimal parses the text with the current culture's number format.
                param.PercentualeTolleranza = System.Convert.ToDecimal(txtPercentualeTolleranzaMinima.Text);
                short valoreConvertito = 0;
                // TryParse fails for text outside the short range. For example, "40000" reports a
                // conversion error and returns false, while the fields above remain assigned.
                if (!short.TryParse(this.txtNumeroMassimoPagine.Text, out valoreConvertito))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.MsgKO1081ErrorConversione, Utility.ClsStrutture.enumTipoErrore.Errore);
                    return false; 
                }
                param.NumeroMassimoPagine = valoreConvertito;
                return true;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Runs when focus leaves the number box. A non-zero code selects the matching combo item,
        /// and 0 clears the selection and shows "---". Non-numeric text throws and is reported as
        /// Msg282.
        /// </summary>
        private void txtNumeroCategoria_Validated(object sender, EventArgs e)
        {
            NomeMetodo = "txtNumeroCategoria_ValueChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                int codice = Convert.ToInt32(txtNumeroCategoria.Text);
                if (codice != 0)
                {
                    cmbCategoria.SelectedValue = codice;
                }
                else
                {
                    cmbCategoria.SelectedIndex = -1;
                    cmbCategoria.Text = "---";
                    cmbCategoria.SelectedValue = 0;
                }
            }
            catch
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Msg282, Utility.ClsStrutture.enumTipoErrore.Invariato);
            }
        }

        /// <summary>
        /// Reads the number box, not the combo, so leaving the combo re-aligns it with the code
        /// last accepted there. For example, code 5 selects item 5 and shows its description.
        /// </summary>
        private void cmbCategoria_Validated(object sender, EventArgs e)
        {
            NomeMetodo = "cmbCategoria_Validated";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int codice = Convert.ToInt32(txtNumeroCategoria.Text);
                if (codice != 0)
                {
                    cmbCategoria.SelectedValue = codice;
                    // If no category has this code, GetByPk's null result throws here and the
                    // catch reports Msg282.
                    cmbCategoria.Text = TestaCategoria.GetByPk(codice).Descrizione;
                }
                else
                {
                    cmbCategoria.SelectedIndex = -1;
                    cmbCategoria.Text = "---";
                    cmbCategoria.SelectedValue = 0;
                }
            }
            catch
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Msg282, Utility.ClsStrutture.enumTipoErrore.Invariato);
            }
        }

        
    }
}
