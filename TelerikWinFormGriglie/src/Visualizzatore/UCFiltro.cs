/*
 * Builds a filter form at runtime inside a scrolling panel, one row per visible field, and reads
 * it back as a list of ClsFiltroGenerico. Each row is a label, an operator drop-down, a text box
 * or date picker for the value, and a second set of value controls for a "da … a" range.
 * VisualizzaFiltri or VisualizzaFiltriTabellaBase must run first: they store the field list and
 * create the controls. The FiltriImpostati and FiltriImpostatiTabellaBase getters then find those
 * controls again by the names that GetNome composes, so that name scheme ties the builders,
 * readers and handlers together. The shared battivaTextChange flag is lowered around every bulk
 * change, which keeps the handlers from raising currentFilterChanged while the code itself
 * rewrites controls.
 */
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie.Visualizzatore
{
    /// <summary>
    /// User control whose public surface is the two Visualizza methods, the two filter-list
    /// properties, ElencoCampi, ResetCampi and the currentFilterChanged event. Everything else
    /// works on controls found by name in panel.Controls.
    /// </summary>
    public class UCFiltro : UserControl
    {
        /// <summary>
        /// Gate for the change handlers: while false, txt_TextChanged, txt_TextChanging,
        /// chkChek_ToggleStateChanged and dtMaster_ValueChanged return at once, and
        /// cmb_SelectedIndexChanged still rearranges its row but raises no event. Each method here
        /// that lowers it sets it back to true when it finishes normally.
        /// </summary>
        public bool battivaTextChange;
        /// <summary>
        /// Categoria corrente
        /// </summary>
        private int codCategoria = -1;
        /// <summary>
        /// Categoria corrente delle tabelle base assocaite
        /// </summary>
        private int idCategoriaCorrente = -1;
        /// <summary>
        /// Imposta o restituisce le condizioni per il filtro della tabella base
        /// </summary>
        private List<ClsFiltroGenerico> filtriImpostatiTabellaBase;
        /// <summary>
        /// Restituisce i filtri impostati
        /// </summary>
        public List<ClsFiltroGenerico> FiltriImpostatiTabellaBase
        {
            get
            {
                // Each read rescans the panel, so callers get a new list each time; lists they got
                // earlier are not updated.
                this.GetFiltriImpostatiTabellaBase();
                return this.filtriImpostatiTabellaBase;
            }
        }

        /// <summary>
        /// Walks listaCampiTabellaBase, so VisualizzaFiltriTabellaBase must have run first. A field
        /// turns into a filter only when its operator drop-down has text. A non-date field also
        /// needs a non-blank text box. A date field only needs its picker to exist. For example, a
        /// numeric row with "da", 10 and 20 gives Operatore "da", Valore "10" and Valore2 "20".
        /// </summary>
        private void GetFiltriImpostatiTabellaBase()
        {

            battivaTextChange = false;

            this.filtriImpostatiTabellaBase = new List<ClsFiltroGenerico>();

            foreach (CorpoTabellaBase campo in listaCampiTabellaBase)
            {
                // Any Visibile value other than "N", compared trimmed and upper-cased, counts as
                // visible. That includes an empty string.
                if (campo.Visibile.ToUpper().Trim() != "N")
                {
                    // The new drop-down only serves to compute the name. The real control is the
                    // one found in panel.Controls, and the temporary instance is dropped.
                    RadDropDownList cmb = new RadDropDownList();
                    cmb.Name = this.GetNome("cmb", campo);
                    // The string indexer of ControlCollection returns null when no child has that
                    // name, so a field with no row is skipped.
                    if (this.panel.Controls[cmb.Name] != null)
                    {
                        cmb = (RadDropDownList)this.panel.Controls[cmb.Name];
                        if (cmb.Text.Trim() != "")
                        {
                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                            filtro.NomeFiltro = campo.Nome;
                            filtro.Operatore = cmb.Text.Trim();
                            filtro.Tipo = Tipo.GetTipoGenericByLettera(campo.Tipo);

                            if (campo.Tipo.Equals("D") == false)
                            {
                                RadTextBox txt = new RadTextBox();
                                // Removing the first three characters ("cmb") keeps the rest of
                                // the name, which starts with "_". For example,
                                // "cmb_5_Importo_Cat_3" becomes "txt_5_Importo_Cat_3", the same
                                // name GetNome("txt", …) gives.
                                txt.Name = "txt" + cmb.Name.Remove(0, 3);
                                if (this.panel.Controls[txt.Name] != null)
                                {
                                    txt = (RadTextBox)panel.Controls[txt.Name];
                                    if (txt.Text.Trim() != "")
                                    {
                                        filtro.Valore = txt.Text;

                                        RadTextBox txtA = new RadTextBox();
                                        txtA.Name = "txtA" + cmb.Name.Remove(0, 3);

                                        if (this.panel.Controls[txtA.Name] != null)
                                        {
                                            txtA = (RadTextBox)this.panel.Controls[txtA.Name];

                                            // The second box is only visible when the operator is
                                            // "da" (cmb_SelectedIndexChanged shows it), so Valore2
                                            // stays unset for every other operator.
                                            if (txtA.Visible == true)
                                                filtro.Valore2 = txtA.Text;
                                        }

                                        filtriImpostatiTabellaBase.Add(filtro);
                                    }
                                }
                            }
                            else
                            {
                                RadDateTimePicker dtCtr = new RadDateTimePicker();
                                dtCtr.Name = "dt" + cmb.Name.Remove(0, 3);
                                if (this.panel.Controls[dtCtr.Name] != null)
                                {
                                    dtCtr = (RadDateTimePicker)this.panel.Controls[dtCtr.Name];
                                    // The picker's text is taken even when the picker is hidden,
                                    // and the filter is added whenever the picker exists.
                                    filtro.Valore = dtCtr.Text;

                                    RadDateTimePicker dtCtrA = new RadDateTimePicker();
                                    dtCtrA.Name = "dtA" + cmb.Name.Remove(0, 3);

                                    if (panel.Controls[dtCtrA.Name] != null)
                                    {
                                        dtCtrA = (RadDateTimePicker)this.panel.Controls[dtCtrA.Name];
                                        if (dtCtrA.Visible == true)
                                            filtro.Valore2 = dtCtrA.Text;
                                    }
                                    filtriImpostatiTabellaBase.Add(filtro);
                                }
                            }
                        }

                    }
                }
            }
            this.battivaTextChange = true;

        }


        /// <summary>
        /// Holds the list from the last getter read or setter call. btn_Click passes it to the
        /// value-selection form, so it can be null if neither has happened yet.
        /// </summary>
        private List<ClsFiltroGenerico> filtriImpostati;
        /// <summary>
        /// Imposta o restituisce le condizioni per il filtro
        /// </summary>
        public List<ClsFiltroGenerico> FiltriImpostati
        {
            get
            {
                this.GetFiltriImpostati();
                return this.filtriImpostati;
            }
            set
            {
                // A null list is stored but nothing is written to the controls.
                this.filtriImpostati = value;
                if (this.filtriImpostati != null)
                    this.SetFiltriImpostati();
            }
        }

        /// <summary>
        /// For each filter, looks for the first visible field the user can see whose Nome equals
        /// NomeFiltro. It selects the operator item whose text equals Operatore, then writes Valore
        /// into the first text box and Valore2 into the second. Date pickers are not touched, and
        /// the second box is not made visible here. The flag is lowered so these writes raise no
        /// currentFilterChanged.
        /// </summary>
        private void SetFiltriImpostati()
        {
            this.battivaTextChange = false;
            foreach (ClsFiltroGenerico filtro in this.filtriImpostati)
            {
                foreach (ValoriCorpoDocumento campo in listaCampi)
                {
                    if (campo.CorpoCat.NascondiAdUtente == false && filtro.NomeFiltro == campo.CorpoCat.Nome && campo.CorpoCat.Visibile == true)
                    {

                        RadDropDownList cmb = new RadDropDownList();
                        cmb.Name = this.GetNome("cmb", campo.CorpoCat);
                        if (this.panel.Controls[cmb.Name] != null)
                        {
                            cmb = (RadDropDownList)panel.Controls[cmb.Name];
                            // The item is looked up by its exact text, so Operatore must be
                            // written the way CaricaCombo lists it, for example "non contiene".
                            cmb.SelectedItem = cmb.FindItemExact(filtro.Operatore.ToString(), false);
                        }
                        RadTextBox txt = new RadTextBox();
                        txt.Name = this.GetNome("txt", campo.CorpoCat);
                        if (this.panel.Controls[txt.Name] != null)
                        {
                            txt = (RadTextBox)panel.Controls[txt.Name];
                            // Percent signs are stripped before display, so a stored "%abc%" shows
                            // as "abc"; a null Valore clears the box.
                            txt.Text = filtro.Valore != null ? filtro.Valore.Replace("%", "") : "";
                            RadTextBox txtA = new RadTextBox();
                            txtA.Name = this.GetNome("txtA", campo.CorpoCat);
                            if (this.panel.Controls[txtA.Name] != null)
                            {
                                txtA = (RadTextBox)this.panel.Controls[txtA.Name];
                                if (filtro.Valore2 != null)
                                {
                                    txtA.Text = filtro.Valore2.Replace("%", "");
                                    // Both this break and the one below end the search over
                                    // fields, so only the first field that matches the name is
                                    // filled.
                                    break;
                                }
                            }
                        }
                        break;
                    }
                }
            }
            this.battivaTextChange = true;
        }

        /// <summary>
        /// Turns the rows built by VisualizzaFiltri into filters, then appends the multi-file
        /// filters. A row counts only when its operator text is non-blank and at least one of
        /// Valore or Valore2 ends up set. For example, "=" with an empty box adds nothing, and
        /// "&lt;" with "5" adds a filter with Valore "5".
        /// </summary>
        private void GetFiltriImpostati()
        {

            this.battivaTextChange = false;

            this.filtriImpostati = new List<ClsFiltroGenerico>();

            foreach (ValoriCorpoDocumento campo in listaCampi)
            {
                if (campo.CorpoCat.NascondiAdUtente == false && campo.CorpoCat.Visibile == true)
                {
                    RadDropDownList cmb = new RadDropDownList();
                    cmb.Name = this.GetNome("cmb", campo.CorpoCat);
                    if (this.panel.Controls[cmb.Name] != null)
                    {
                        cmb = (RadDropDownList)panel.Controls[cmb.Name];
                        if (cmb.Text.Trim() != "")
                        {
                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                            filtro.NomeFiltro = campo.CorpoCat.Nome;
                            filtro.Operatore = cmb.Text.Trim();
                            filtro.Tipo = Tipo.GetTipoGenericByLettera(campo.CorpoCat.Tipo);

                            if (campo.CorpoCat.Tipo.Equals("D") == false)
                            {
                                RadTextBox txt = new RadTextBox();
                                txt.Name = this.GetNome("txt", campo.CorpoCat);
                                if (this.panel.Controls[txt.Name] != null)
                                {
                                    txt = (RadTextBox)panel.Controls[txt.Name];

                                    // Unlike the second box, this text is not trimmed here, so
                                    // text made only of spaces still counts as a value.
                                    if (txt.Text != "")
                                    {
                                        filtro.Valore = txt.Text;

                                    }

                                    RadTextBox txtA = new RadTextBox();
                                    txtA.Name = this.GetNome("txtA", campo.CorpoCat);
                                    if (this.panel.Controls[txtA.Name] != null)
                                    {
                                        txtA = (RadTextBox)this.panel.Controls[txtA.Name];
                                        // The second value is taken only while the box is visible
                                        // (operator "da") and holds non-blank text.
                                        if (txtA.Visible == true & txtA.Text.Trim() != "")
                                        {
                                            filtro.Valore2 = txtA.Text;

                                        }
                                    }
                                    // A row with only the second box filled is still added, with
                                    // Valore left null.
                                    if (filtro.Valore2 != null || filtro.Valore != null) filtriImpostati.Add(filtro);
                                }
                            }
                            else
                            {

                                {
                                    RadDateTimePicker dtCtr = new RadDateTimePicker();
                                    dtCtr.Name = this.GetNome("dt", campo.CorpoCat);
                                    if (this.panel.Controls[dtCtr.Name] != null)
                                    {
                                        dtCtr = (RadDateTimePicker)panel.Controls[dtCtr.Name];

                                        // A date row's first value is the picker's text whenever
                                        // the picker exists, visible or not.
                                        filtro.Valore = dtCtr.Text;
                                    }

                                    RadDateTimePicker dtCtrA = new RadDateTimePicker();
                                    dtCtrA.Name = this.GetNome("dtA", campo.CorpoCat);
                                    if (this.panel.Controls[dtCtrA.Name] != null)
                                    {
                                        dtCtrA = (RadDateTimePicker)this.panel.Controls[dtCtrA.Name];
                                        if (dtCtrA.Visible == true)
                                            filtro.Valore2 = dtCtrA.Text;
                                    }
                                    if (filtro.Valore2 != null || filtro.Valore != null) filtriImpostati.Add(filtro);
                                }
                            }
                        }
                    }
                }
            }

            #region  Verifico se presenti controlli per associare tabelle base
            // The multi-file rows exist only when VisualizzaFiltri received a positive category.
            if (this.codCategoria > 0)
            {
                // The associated tables are fetched again, and the control names are rebuilt from
                // Descrizione and Codice. The names only match if this gives the same collection
                // that VisualizzaFiltri used to build the rows.
                clsTabelle_Collection elencoTabBase = ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(this.codCategoria);
                if (elencoTabBase != null)
                {
                    foreach (clsTabelle tabBase in elencoTabBase)
                    {
                        // The name has the same form as in VisualizzaFiltri. For example,
                        // Descrizione "Clienti" with Codice 7 gives "txt_MF_Clienti_7".
                        string nomeCol = "txt_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        if (this.panel.Controls[nomeCol] != null)
                        {
                            if (this.panel.Controls[nomeCol].Text != "")
                            {
                                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                filtro.NomeFiltro = "MultiFile_Associazione.ValoreKeyTabBase";
                                // Operator " IN " with a list of values in which semicolons become
                                // commas. For example, "3;8;12" becomes "3,8,12". The type comes
                                // from the letter "A", as for text fields.
                                filtro.Operatore = " IN ";
                                filtro.Tipo = Tipo.GetTipoGenericByLettera("A");

                                filtro.Valore = this.panel.Controls[nomeCol].Text.Replace(';', ',');
                                filtro.CodTabBase = tabBase.Codice.Value;
                                filtro.CodCategoria = this.codCategoria;
                                filtriImpostati.Add(filtro);
                            }
                        }

                        // A checked box adds a filter that carries only a name, the category and
                        // the table code, with no operator or value.
                        nomeCol = "chk_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        if (this.panel.Controls[nomeCol] != null)
                        {

                            RadCheckBox chkCtr = new RadCheckBox();
                            if ((this.panel.Controls[nomeCol] as RadCheckBox).Checked == true)
                            {
                                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                                filtro.NomeFiltro = "MultiFile_Associazione.Visualizzazione";
                                filtro.CodCategoria = this.codCategoria;
                                filtro.CodTabBase = tabBase.Codice.Value;
                                filtriImpostati.Add(filtro);
                            }
                        }
                    }

                }
            }
            #endregion


            this.battivaTextChange = true;
        }


        /// <summary>
        /// Restituisce elenco campi disponibili in colonna categoria
        /// ['NOME CAMPO'] as ['DESCRIZIONE CAMPO DA SOSTITUIRE']
        /// </summary>
        public List<string> ElencoCampi
        {
            // Null until a Visualizza method has run. VisualizzaFiltri fills it with entries such
            // as "[Importo] as [Totale]", and VisualizzaFiltriTabellaBase with entries such as
            // "[Importo] ".
            get
            { return this.elencoCampi; }
        }


        /// <summary>
        /// restituisce i campi
        /// </summary>
        private List<ValoriCorpoDocumento> listaCampi;
        /// <summary>
        /// Fields used by VisualizzaFiltriTabellaBase and GetFiltriImpostatiTabellaBase.
        /// listaCampi, above it, serves VisualizzaFiltri, GetFiltriImpostati, SetFiltriImpostati,
        /// AbilitaDisbilitaControlliTabBase and ResetCampi.
        /// </summary>
        private List<CorpoTabellaBase> listaCampiTabellaBase;
        /// <summary>
        /// Rebuilt by each Visualizza method and exposed through ElencoCampi.
        /// </summary>
        private List<string> elencoCampi;

        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Container for every generated control. All lookups go through panel.Controls, so a
        /// control placed anywhere else would never be found.
        /// </summary>
        private Telerik.WinControls.UI.RadPanel panel;
        /// <summary>
        /// The Master controls are hidden templates. Generated controls copy their X position and
        /// size, so moving a template moves that whole column.
        /// </summary>
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster2;
        private Telerik.WinControls.UI.RadDateTimePicker dtMaster;
        private System.Windows.Forms.TextBox txtMaster2;
        private System.Windows.Forms.ComboBox cmbMaster2;
        private System.Windows.Forms.TextBox txtMaster;
        private System.Windows.Forms.ComboBox cmbMaster;
        private System.Windows.Forms.Label lblMaster;
        private Telerik.WinControls.UI.RadButton btnMaster;
        private Telerik.WinControls.UI.RadButton btnMaster2;

        /// <summary>
        /// The flag is held false while the designer controls are created, so any change events
        /// fired during setup are ignored.
        /// </summary>
        public UCFiltro()
        {
            this.battivaTextChange = false;

            this.InitializeComponent();

            this.battivaTextChange = true;

        }

        #region TextBox


        /// <summary>
        /// Runs the multi-file check before raising the event, so by the time subscribers read the
        /// filters, the affected rows are already enabled or disabled.
        /// </summary>
        private void txt_TextChanged(object sender, EventArgs e)
        {
            if (!this.battivaTextChange)
                return;

            RadTextBox txt = (RadTextBox)sender;

            ChekTxtMultifile(sender);
            if (this.currentFilterChanged != null)
            {
                this.currentFilterChanged(this, new EventArgs());
            }
        }

        /// <summary>
        /// Acts only when the personalisation parameter can be read and equals "S", compared
        /// trimmed and upper-cased. The sender must be a text box named
        /// "txt_MF_&lt;Descrizione&gt;_&lt;Codice&gt;". An empty box enables that table's field
        /// rows and a filled one disables them.
        /// </summary>
        private void ChekTxtMultifile(object sender)
        {
            string val = "";
            if (!ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.PAR_ABILITA_ASSCOCIAZIONI_MULTIPLE_AGGIUNTIVE, ClsFramework.CodiceDitta, ClsFramework.Login, out val))
                return;
            if (val.Trim().ToUpper() != "S")
                return;
            RadTextBox txt = null;
            try
            {
                txt = (RadTextBox)sender;
            }
            catch (Exception)
            {
                return;
            }

            // For example, "txt_MF_Clienti_7" splits into four parts. The last part, 7, is the
            // table code, even if Descrizione itself contains underscores.
            string[] splitart = txt.Name.Split('_');
            if (splitart == null)
                return;
            if (splitart.Length < 4)
                return;

            // Field-row text boxes also start with "txt", but their second part is CodTabella, not
            // "MF", so only multi-file boxes pass this test.
            if (splitart[0] == "txt" && splitart[1] == "MF")
            {
                int codTab = 0;
                if (int.TryParse(splitart[splitart.Length - 1], out codTab) == true)
                {
                    bool abilita = string.IsNullOrEmpty((txt).Text.Trim());
                    this.AbilitaDisbilitaControlliTabBase(codTab, abilita);
                }
            }
        }

        /// <summary>
        /// Metodo che abilita o disabilita i campi delle tabelle associate (tranne quella corrente)
        /// </summary>
        private void AbilitaDisbilitaControlliTabBase(int codTabMultifile, bool Abilita)
        {
            // Codes of zero or below are ignored. For each visible field the user can see whose
            // CodTabella equals the code, it clears the text boxes, hides the second-value
            // controls and both date pickers, reloads the operator list with its default
            // selection, and sets Enabled on all of them. The flag is lowered so that clearing
            // text does not start TextChanged handling again.
            if (codTabMultifile <= 0) return;

            this.battivaTextChange = false;
            string snomeCtrl = "";

            foreach (ValoriCorpoDocumento campo in listaCampi)
            {
                if (campo.CorpoCat.NascondiAdUtente == false && campo.CorpoCat.Visibile == true)
                {
                    if (campo.CorpoCat.CodTabella == codTabMultifile)
                    {
                        //txt
                        //disabilito i controlli di tipo A
                        if (campo.CorpoCat.Tipo.Equals("D") == false)
                        {
                            snomeCtrl = this.GetNome("txt", campo.CorpoCat);
                            if (this.panel.Controls[snomeCtrl] != null)
                            {
                                // Clearing runs in both directions, so enabling a row also starts
                                // it from empty.
                                this.panel.Controls[snomeCtrl].Text = "";
                                this.panel.Controls[snomeCtrl].Enabled = Abilita;
                            }

                            snomeCtrl = this.GetNome("txtA", campo.CorpoCat);
                            if (this.panel.Controls[snomeCtrl] != null)
                            {
                                this.panel.Controls[snomeCtrl].Text = "";
                                this.panel.Controls[snomeCtrl].Visible = false;
                                this.panel.Controls[snomeCtrl].Enabled = Abilita;
                            }
                        }
                        else//dt
                        {
                            snomeCtrl = this.GetNome("dt", campo.CorpoCat);
                            if (this.panel.Controls[snomeCtrl] != null)
                            {
                                // Date pickers are hidden whether the row is being enabled or
                                // disabled.
                                this.panel.Controls[snomeCtrl].Visible = false;
                                this.panel.Controls[snomeCtrl].Enabled = Abilita;
                            }

                            snomeCtrl = this.GetNome("dtA", campo.CorpoCat);
                            if (this.panel.Controls[snomeCtrl] != null)
                            {
                                this.panel.Controls[snomeCtrl].Visible = false;
                                this.panel.Controls[snomeCtrl].Enabled = Abilita;
                            }
                        }

                        snomeCtrl = this.GetNome("cmb", campo.CorpoCat);
                        if (this.panel.Controls[snomeCtrl] != null)
                        {
                            RadDropDownList cmb = (RadDropDownList)this.panel.Controls[snomeCtrl];
                            // CaricaCombo resets the items to the type's default operator. Any
                            // SelectedIndexChanged this causes still rearranges the row, but
                            // raises no event while the flag is false.
                            cmb = this.CaricaCombo(cmb, campo.CorpoCat.Tipo);
                            this.panel.Controls[snomeCtrl].Enabled = Abilita;
                        }
                        snomeCtrl = this.GetNome("cmbA", campo.CorpoCat);
                        if (this.panel.Controls[snomeCtrl] != null)
                        {
                            this.panel.Controls[snomeCtrl].Enabled = Abilita;
                            this.panel.Controls[snomeCtrl].Visible = false;
                        }

                        snomeCtrl = this.GetNome("btn", campo.CorpoCat);
                        if (this.panel.Controls[snomeCtrl] != null)
                        {
                            this.panel.Controls[snomeCtrl].Enabled = Abilita;
                        }




                    }
                }
            }

            this.battivaTextChange = true;
        }



        /// <summary>
        /// Only boxes tagged "N" (numeric fields, see AddradTxt_TextChanging) are checked. The
        /// change is cancelled when the new text is not a number, so typing "12a" leaves the box at
        /// "12".
        /// </summary>
        private void txt_TextChanging(object sender, TextChangingEventArgs e)
        {
            if (!this.battivaTextChange)
                return;

            if (((RadTextBox)sender).Tag == "N")
            {
                if (!this.IsNumber(e.NewValue))
                {
                    e.Cancel = true;
                    return;
                }
            }
        }


        /// <summary>
        /// Returns true for null or empty text and for a lone "-", so the user can clear the box or
        /// start a negative number. Any other text must parse as a decimal in the current culture.
        /// In an Italian culture "1.000,5" passes, and "1,000.5" fails.
        /// </summary>
        private bool IsNumber(String text)
        {
            bool isNumber = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                {
                    if (!((text.Length == 1) && (text == "-")))
                    {
                        decimal.Parse(text, CultureInfo.CurrentCulture);
                    }
                }
            }
            catch
            {
                isNumber = false;
            }
            return isNumber;
        }

        #endregion

        #region ComboBox
        /// <summary>
        /// Names of the sibling controls are built by replacing the leading "cmb" of the sender's
        /// name. Four separate checks follow. "da" shows the second-value controls on this row. Any
        /// other value hides them. A non-empty value shows the date picker, if there is one,
        /// instead of the text box. An empty value shows a cleared text box and hides the rest.
        /// Layout changes happen even when the flag is false; only the event is skipped.
        /// </summary>
        private void cmb_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.SuspendLayout();
            string nomeCmb = ((RadDropDownList)sender).Name;
            //cmb
            string nomeCmbA = "cmbA" + nomeCmb.Substring(3);
            //txt
            string nomeTxtA = "txtA" + nomeCmb.Substring(3);
            //dt
            string nomeDtA = "dtA" + nomeCmb.Substring(3);
            // The second zoom button uses the prefix "btn2", which matches GetNome("btn2", …) in
            // VisualizzaFiltri.
            string nometBtn2 = "btn2" + nomeCmb.Substring(3);

            if (((RadDropDownList)sender).SelectedValue != null
                && ((RadDropDownList)sender).Text.Equals("da") == true
                )
            {
                if (this.panel.Controls[nomeCmbA] != null)
                {
                    this.panel.Controls[nomeCmbA].Visible = true;
                    // The range controls take the X of their template column and the Y of this
                    // row's operator drop-down.
                    this.panel.Controls[nomeCmbA].Location = new Point(this.cmbMaster2.Location.X, this.panel.Controls[nomeCmb].Location.Y);
                }
                if (this.panel.Controls[nomeDtA] != null)
                {
                    this.panel.Controls[nomeDtA].Visible = true;
                    this.panel.Controls[nomeDtA].Location = new Point(this.dtMaster2.Location.X, this.panel.Controls[nomeCmb].Location.Y);
                }
                else if (this.panel.Controls[nomeTxtA] != null)
                {
                    this.panel.Controls[nomeTxtA].Visible = true;
                    this.panel.Controls[nomeTxtA].Location = new Point(this.txtMaster2.Location.X, this.panel.Controls[nomeCmb].Location.Y);
                }
                if (this.panel.Controls[nometBtn2] != null)
                {
                    this.panel.Controls[nometBtn2].Visible = true;
                    this.panel.Controls[nometBtn2].Location = new Point(this.btnMaster2.Location.X, this.panel.Controls[nometBtn2].Location.Y);
                }
            }

            // Any selection other than "da" hides the range controls. For example, switching a
            // numeric row from "da" to "<" hides the "a" drop-down, the second box and the second
            // zoom button.
            if (((RadDropDownList)sender).SelectedValue != null
                && ((RadDropDownList)sender).Text.Equals("da") == false
                )
            {
                if (this.panel.Controls[nomeCmbA] != null)
                {
                    this.panel.Controls[nomeCmbA].Visible = false;
                }
                if (this.panel.Controls[nomeTxtA] != null)
                {
                    this.panel.Controls[nomeTxtA].Visible = false;
                }
                if (this.panel.Controls[nomeDtA] != null)
                {
                    this.panel.Controls[nomeDtA].Visible = false;
                }
                if (this.panel.Controls[nometBtn2] != null)
                {
                    this.panel.Controls[nometBtn2].Visible = false;
                }
            }


            // A non-empty operator on a date row swaps the text box for the picker. Non-date rows
            // have no "dt" control, so this check changes nothing for them.
            if (((RadDropDownList)sender).SelectedValue != null
                && ((RadDropDownList)sender).Text.Equals("") == false
                )
            {
                string nomeDt = "dt" + nomeCmb.Substring(3);
                if (this.panel.Controls[nomeDt] != null)
                {
                    this.panel.Controls[nomeDt].Visible = true;
                    this.panel.Controls[nomeDt].Location = new Point(this.dtMaster.Location.X, this.panel.Controls[nomeCmb].Location.Y);

                    string nomeTxt = "txt" + nomeCmb.Substring(3);
                    if (this.panel.Controls[nomeTxt] != null)
                    {
                        this.panel.Controls[nomeTxt].Visible = false;
                    }
                }
            }
            // The empty operator clears and shows the first text box and hides everything else,
            // including the pickers of a date row.
            if (((RadDropDownList)sender).SelectedValue != null
                && ((RadDropDownList)sender).Text.Equals("") == true
                )
            {
                string nomeTxt = "txt" + nomeCmb.Substring(3);
                if (this.panel.Controls[nomeTxt] != null)
                {
                    this.panel.Controls[nomeTxt].Text = "";
                    this.panel.Controls[nomeTxt].Visible = true;
                }
                if (this.panel.Controls[nomeTxtA] != null)
                {
                    this.panel.Controls[nomeTxtA].Visible = false;
                    this.panel.Controls[nomeTxtA].Text = "";
                }

                string nomeDt = "dt" + nomeCmb.Substring(3);
                if (this.panel.Controls[nomeDt] != null)
                {
                    this.panel.Controls[nomeDt].Visible = false;
                }
                if (this.panel.Controls[nomeDtA] != null)
                {
                    this.panel.Controls[nomeDtA].Visible = false;
                }
            }
            // Layout is resumed without forcing an immediate pass.
            this.ResumeLayout(false);
            if (!this.battivaTextChange)
                return;

            if (this.currentFilterChanged != null)
            {
                this.currentFilterChanged(this, new EventArgs());
            }
        }
        #endregion

        /// <summary>
        /// Stores the category and the field list, sizes the panel, then adds the multi-file rows
        /// (if any) followed by one row per visible field the user can see. Rows start at y = 10
        /// and step 23 pixels. A control is added only if no control with its name is present yet,
        /// so a second call with the same fields adds nothing and leaves the existing controls
        /// where they are.
        /// </summary>
        public void VisualizzaFiltri(List<ValoriCorpoDocumento> _listaCampi, int idCodCategoria)
        {
            this.codCategoria = idCodCategoria;
            this.battivaTextChange = false;
            this.listaCampi = _listaCampi;

            int y = 10;

            //salvo la posizione di partenza dello scroll
            Point pScroll = this.panel.AutoScrollPosition;

            try
            {
                this.SuspendLayout();
                int ctrl = 0;
                //conto i campi
                foreach (ValoriCorpoDocumento campo in listaCampi)
                {
                    if (campo.CorpoCat.NascondiAdUtente == false && campo.CorpoCat.Visibile == true)
                        ctrl++;
                }
                //adeguo l'altezza del pannello comprendendo il bordo superiore  (50)



                int panelHeight = ctrl * 25 + 50;
                // Height is 25 pixels per counted field plus 50. For example, 6 visible fields
                // give 200.
                this.panel.Height = panelHeight;

                //resetto elenco campi disponibile
                this.elencoCampi = new List<string>();

                //Distinzione tra : Tabella base associabile al multifile
                //chk che permette di visualizzare tutte le tabelle  associabili o meno
                #region   MultiFile_categoria Multifile_associazione

                clsTabelle_Collection elencoTabBase = ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(idCodCategoria);
                if (elencoTabBase != null)
                {
                    foreach (clsTabelle tabBase in elencoTabBase)
                    {
                        RadLabel lbl = new RadLabel();
                        lbl.AutoSize = false;
                        lbl.Text = tabBase.Descrizione;
                        // This name pattern is rebuilt in GetFiltriImpostati, ResetCampi and
                        // btnTab_Click, so all four must stay in step.
                        lbl.Name = "lbl_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        lbl.Location = new Point(this.lblMaster.Location.X, y);
                        lbl.Size = new Size(this.lblMaster.Size.Width, this.lblMaster.Size.Height);
                        if (this.panel.Controls[lbl.Name] == null)
                            this.panel.Controls.Add(lbl);


                        RadLabel lblu = new RadLabel();
                        lblu.AutoSize = false;
                        lblu.Text = "=";
                        lblu.Name = "lbl_MF_Ug" + tabBase.Descrizione + "_" + tabBase.Codice;
                        lblu.Location = new Point(this.cmbMaster.Location.X, y);
                        lblu.Size = new Size(this.cmbMaster.Size.Width, this.cmbMaster.Size.Height);
                        if (this.panel.Controls[lblu.Name] == null)
                            this.panel.Controls.Add(lblu);

                        RadTextBox txt = new RadTextBox();
                        txt.Name = "txt_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        txt.AutoSize = false;
                        txt.Location = new Point(this.txtMaster.Location.X, y);
                        txt.Size = new Size(this.txtMaster.Size.Width, this.txtMaster.Size.Height);
                        //aggiungo la proprietà del tag per vedere se accetta solo valori numerici
                        this.AddradTxt_TextChanging(txt, "A");
                        if (this.panel.Controls[txt.Name] == null)
                            this.panel.Controls.Add(txt);
                        //ZOOM
                        RadButton btnCtr2 = new RadButton();
                        btnCtr2.Name = "btn_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        btnCtr2.Location = new Point(this.btnMaster.Location.X, y);
                        btnCtr2.Size = new Size(this.btnMaster.Size.Width, this.btnMaster.Size.Height);
                        btnCtr2.Text = "...";
                        // btnTab_Click reads the table code from this tag.
                        btnCtr2.Tag = tabBase.Codice;
                        btnCtr2.Click += new EventHandler(btnTab_Click);
                        if (this.panel.Controls[btnCtr2.Name] == null)
                            this.panel.Controls.Add(btnCtr2);


                        RadCheckBox chkCtr = new RadCheckBox();
                        chkCtr.Name = "chk_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        // The checkbox sits 10 pixels to the right of the zoom-button column.
                        chkCtr.Location = new Point(this.btnMaster.Location.X + this.btnMaster.Width + 10, y);
                        chkCtr.AutoSize = true;
                        chkCtr.Text = "Visualizza " + tabBase.Descrizione;
                        chkCtr.Tag = tabBase.Codice;
                        chkCtr.ToggleStateChanged += new StateChangedEventHandler(this.chkChek_ToggleStateChanged);
                        if (this.panel.Controls[chkCtr.Name] == null)
                            this.panel.Controls.Add(chkCtr);

                        y = y + 23;
                    }


                }
                #endregion
                foreach (ValoriCorpoDocumento campo in listaCampi)
                {
                    if (campo.CorpoCat.NascondiAdUtente == false && campo.CorpoCat.Visibile == true)
                    {
                        // Entries are "[Nome] as [Descrizione]", with both parts trimmed. For
                        // example, " Importo " and "Totale " give "[Importo] as [Totale]".
                        this.elencoCampi.Add("[" + campo.CorpoCat.Nome.Trim() + "] as [" + campo.CorpoCat.Descrizione.Trim() + "]");

                        RadLabel lbl = new RadLabel();
                        lbl.AutoSize = false;
                        lbl.Text = campo.CorpoCat.Descrizione;
                        lbl.Name = this.GetNome("lbl", campo.CorpoCat);
                        lbl.Location = new Point(this.lblMaster.Location.X, y);
                        lbl.Size = new Size(this.lblMaster.Size.Width, this.lblMaster.Size.Height);
                        if (this.panel.Controls[lbl.Name] == null)
                            this.panel.Controls.Add(lbl);

                        RadDropDownList cmb = new RadDropDownList();
                        cmb.AutoSize = false;
                        cmb.Name = this.GetNome("cmb", campo.CorpoCat);

                        // The operator list and its default selection depend on the field type.
                        // See CaricaCombo.
                        cmb = CaricaCombo(cmb, campo.CorpoCat.Tipo);

                        //aggiunta evento per gestione fra e
                        cmb.Location = new Point(this.cmbMaster.Location.X, y);
                        cmb.Size = new Size(this.cmbMaster.Size.Width, this.cmbMaster.Size.Height);
                        cmb.DropDownStyle = RadDropDownStyle.DropDownList;
                        cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cmb_SelectedIndexChanged);
                        if (this.panel.Controls[cmb.Name] == null)
                            this.panel.Controls.Add(cmb);


                        RadDropDownList cmbA = new RadDropDownList();
                        cmbA.AutoSize = false;
                        cmbA.Name = this.GetNome("cmbA", campo.CorpoCat);
                        cmbA.DropDownStyle = RadDropDownStyle.DropDownList;
                        // The second drop-down only holds "a", the connector shown between the two
                        // values of a "da" range.
                        cmbA.DataSource = this.GetListComboA();
                        cmbA.Location = new Point(this.cmbMaster2.Location.X, y);
                        cmbA.Size = new Size(this.cmbMaster2.Size.Width, this.cmbMaster2.Size.Height);
                        cmbA.Visible = false;
                        if (this.panel.Controls[cmbA.Name] == null)
                            this.panel.Controls.Add(cmbA);


                        //ZOOM
                        RadButton btnCtr = new RadButton();
                        btnCtr.Name = this.GetNome("btn", campo.CorpoCat);
                        btnCtr.Location = new Point(this.btnMaster.Location.X, y);
                        btnCtr.Size = new Size(this.btnMaster.Size.Width, this.btnMaster.Size.Height);
                        btnCtr.Text = "...";
                        // btn_Click reads the field back from this tag to find the row's controls.
                        btnCtr.Tag = campo;
                        btnCtr.Click += new EventHandler(btn_Click);
                        if (this.panel.Controls[btnCtr.Name] == null)
                            this.panel.Controls.Add(btnCtr);

                        RadButton btnCtr2 = new RadButton();
                        // Zoom button for the second value, hidden until the operator is "da".
                        btnCtr2.Name = this.GetNome("btn2", campo.CorpoCat);
                        btnCtr2.Location = new Point(this.btnMaster2.Location.X, y);
                        btnCtr2.Size = new Size(this.btnMaster2.Size.Width, this.btnMaster2.Size.Height);
                        btnCtr2.Text = "...";
                        btnCtr2.Tag = campo;
                        btnCtr2.Click += new EventHandler(btn_Click);
                        btnCtr2.Visible = false;
                        if (this.panel.Controls[btnCtr2.Name] == null)
                            this.panel.Controls.Add(btnCtr2);

                        RadTextBox txt = new RadTextBox();
                        txt.Name = this.GetNome("txt", campo.CorpoCat);
                        txt.AutoSize = false;
                        // On date rows the text box takes the date picker's width, so switching
                        // between them keeps the columns aligned.
                        if (campo.CorpoCat.Tipo.Equals("D") == true)
                        {
                            txt.Size = new Size(this.dtMaster.Size.Width, this.dtMaster.Size.Height);
                        }
                        else
                        {
                            txt.Size = new Size(this.txtMaster.Size.Width, this.txtMaster.Size.Height);
                        }
                        txt.Location = new Point(this.txtMaster.Location.X, y);

                        //aggiungo la proprietà del tag per vedere se accetta solo valori numerici
                        this.AddradTxt_TextChanging(txt, campo.CorpoCat.Tipo);

                        if (this.panel.Controls[txt.Name] == null)
                            this.panel.Controls.Add(txt);

                        RadTextBox txtA = new RadTextBox();
                        txtA.Name = this.GetNome("txtA", campo.CorpoCat);
                        txtA.Visible = false;
                        txtA.AutoSize = false;
                        txtA.Location = new Point(this.txtMaster2.Location.X, y);
                        txtA.Size = new Size(this.txtMaster2.Size.Width, this.txtMaster2.Size.Height);
                        // The second box gets the same numeric check as the first.
                        this.AddradTxt_TextChanging(txtA, campo.CorpoCat.Tipo);
                        if (this.panel.Controls[txtA.Name] == null)
                            this.panel.Controls.Add(txtA);

                        // Only date fields get pickers. Both start hidden, and
                        // cmb_SelectedIndexChanged shows the first one once a non-empty operator
                        // is chosen.
                        if (campo.CorpoCat.Tipo.Equals("D") == true)
                        {
                            RadDateTimePicker dtCtr = new RadDateTimePicker();
                            dtCtr.AutoSize = false;
                            dtCtr.Name = this.GetNome("dt", campo.CorpoCat);
                            dtCtr.Visible = false;
                            dtCtr.Location = new Point(this.dtMaster.Location.X, y);
                            dtCtr.Size = new Size(this.dtMaster.Size.Width, this.dtMaster.Size.Height);
                            dtCtr.Format = DateTimePickerFormat.Short;
                            dtCtr.ValueChanged += new EventHandler(dtMaster_ValueChanged);

                            if (this.panel.Controls[dtCtr.Name] == null)
                                this.panel.Controls.Add(dtCtr);

                            RadDateTimePicker dtCtrA = new RadDateTimePicker();
                            dtCtrA.AutoSize = false;
                            dtCtrA.Name = this.GetNome("dtA", campo.CorpoCat);
                            dtCtrA.Visible = false;
                            dtCtrA.Location = new Point(this.dtMaster2.Location.X, y);
                            dtCtrA.Size = new Size(this.dtMaster2.Size.Width, this.dtMaster2.Size.Height);
                            dtCtrA.Format = DateTimePickerFormat.Short;
                            dtCtrA.ValueChanged += new EventHandler(dtMaster_ValueChanged);
                            if (this.panel.Controls[dtCtrA.Name] == null)
                                this.panel.Controls.Add(dtCtrA);
                        }

                        y = y + 23;
                    }
                }

                // The scroll position saved at the start is restored. AutoScrollPosition reads
                // back negative offsets but is set with positive ones, hence Math.Abs.
                this.ResumeLayout(false);
                //setto la posizione
                this.panel.AutoScrollPosition = new System.Drawing.Point(
                    Math.Abs(this.panel.AutoScrollPosition.X),
                    Math.Abs(pScroll.Y));

                this.battivaTextChange = true;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Checkbox changes only raise the event; the checked state is read later by
        /// GetFiltriImpostati.
        /// </summary>
        private void chkChek_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
            if (!this.battivaTextChange)
                return;

            if (this.currentFilterChanged != null)
            {
                this.currentFilterChanged(this, new EventArgs());
            }
        }

        /// <summary>
        /// Opens the dynamic filter form modally for the table code held in the button's tag. A
        /// non-empty ItemTabellaBase is written into the text box of the same row, found by
        /// swapping the "btn_MF_" prefix for "txt_MF_". That write fires txt_TextChanged, which
        /// runs the multi-file check and raises the event when the flag allows.
        /// </summary>
        private void btnTab_Click(object sender, EventArgs e)
        {
            RadButton btn = (RadButton)sender;
            string CodiceTabella = btn.Tag.ToString();
            frmFiltroDinamico fdin = new frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom.Master, Convert.ToInt32(CodiceTabella), true);
            fdin.ShowDialog();
            string valoreSel = fdin.ItemTabellaBase;
            // The selected value is read before the form is disposed.
            fdin.Dispose();
            if (valoreSel != null && valoreSel != string.Empty)
            {
                string nomeTxt = ((Telerik.WinControls.UI.RadButton)(sender)).Name;
                nomeTxt = nomeTxt.Replace("btn_MF_", "txt_MF_");
                if (this.panel.Controls[nomeTxt] != null)
                {
                    this.panel.Controls[nomeTxt].Text = valoreSel;
                }
            }
        }

        /// <summary>
        /// Fills a row's value from a selection form. If the sender is not the row's first zoom
        /// button, it is the "btn2" one, and the second-value controls are targeted. Any exception
        /// is swallowed, so a failing form leaves the row unchanged.
        /// </summary>
        private void btn_Click(object sender, EventArgs e)
        {
            try
            {
                RadButton btn = (RadButton)sender;
                ValoriCorpoDocumento campo = (ValoriCorpoDocumento)((Telerik.WinControls.UI.RadButton)(sender)).Tag;

                string nomeCmb = this.GetNome("cmb", campo.CorpoCat);
                string nomeTxt = this.GetNome("txt", campo.CorpoCat);
                string nomeDt = this.GetNome("dt", campo.CorpoCat);

                string btnDt = this.GetNome("btn", campo.CorpoCat);
                // The drop-down that is checked also switches to "cmbA" for the second side.
                if (((Telerik.WinControls.UI.RadButton)(sender)).Name != btnDt)
                {
                    nomeTxt = this.GetNome("txtA", campo.CorpoCat);
                    nomeDt = this.GetNome("dtA", campo.CorpoCat);
                    nomeCmb = this.GetNome("cmbA", campo.CorpoCat);
                }
                // If that drop-down exists with nothing selected, an error message is shown and no
                // form opens. A missing drop-down lets the code go on.
                if (this.panel.Controls[nomeCmb] != null && ((RadDropDownList)this.panel.Controls[nomeCmb]).SelectedValue == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.SelezionaOperatore, ClsStrutture.enumTipoErrore.Nessuno);
                    return;
                }

                // The form is placed at the sum of this control's location and the button's
                // location, and it gets the filter list last built or set.
                frm_SelezionaValoreCampo fsvc = new frm_SelezionaValoreCampo(campo, this.Location.X + btn.Location.X, this.Location.Y + btn.Location.Y, this.filtriImpostati);
                fsvc.ShowDialog(this.ParentForm);
                if (!string.IsNullOrEmpty(fsvc.ValoreSelezionato))
                {
                    // Date fields write into the picker and all others into the text box. Either
                    // write fires the usual change handler.
                    if (campo.CorpoCat.Tipo.Equals("D") == true)
                    {
                        if (this.panel.Controls[nomeDt] != null)
                            ((Telerik.WinControls.UI.RadDateTimePicker)this.panel.Controls[nomeDt]).Text = fsvc.ValoreSelezionato;
                    }
                    else
                    {
                        if (this.panel.Controls[nomeTxt] != null)
                            ((Telerik.WinControls.UI.RadTextBox)this.panel.Controls[nomeTxt]).Text = fsvc.ValoreSelezionato;
                    }
                }
                fsvc.Dispose();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Same layout as VisualizzaFiltri, for base-table fields: there is no category, no
        /// multi-file rows and no zoom buttons, and the label shows Nome. listaCampi is left
        /// untouched, so these rows are read through FiltriImpostatiTabellaBase, not
        /// FiltriImpostati or ResetCampi.
        /// </summary>
        public void VisualizzaFiltriTabellaBase(List<CorpoTabellaBase> _listaCampi)
        {
            this.listaCampiTabellaBase = _listaCampi;
            this.battivaTextChange = false;
            int y = 10;

            //salvo la posizione di partenza dello scroll
            Point pScroll = this.panel.AutoScrollPosition;
            try
            {
                this.SuspendLayout();
                int ctrl = 0;
                this.elencoCampi = new List<string>();
                //conto i campi
                foreach (CorpoTabellaBase campo in listaCampiTabellaBase)
                {
                    // Visibility is a string here: any value other than "N" counts.
                    if (campo.Visibile.ToUpper().Trim() != "N")
                        ctrl++;
                }
                //adeguo l'altezza del pannello comprendendo il bordo superiore  (50)



                int panelHeight = ctrl * 25 + 50;
                this.panel.Height = panelHeight;


                foreach (CorpoTabellaBase campoBase in listaCampiTabellaBase)
                {
                    if (campoBase.Visibile.ToUpper().Trim() != "N")
                    {
                        this.elencoCampi.Add("[" + campoBase.Nome.Trim() + "] ");
                        RadLabel lbl = new RadLabel();
                        lbl.AutoSize = false;
                        lbl.Text = campoBase.Nome.Trim();
                        lbl.Name = this.GetNome("lbl", campoBase);
                        lbl.Location = new Point(this.lblMaster.Location.X, y);
                        lbl.Size = new Size(this.lblMaster.Size.Width, this.lblMaster.Size.Height);
                        if (this.panel.Controls[lbl.Name] == null)
                            this.panel.Controls.Add(lbl);

                        RadDropDownList cmb = new RadDropDownList();
                        cmb.AutoSize = false;
                        cmb.Name = this.GetNome("cmb", campoBase);

                        cmb = CaricaCombo(cmb, campoBase.Tipo);

                        //aggiunta evento per gestione fra e
                        cmb.Location = new Point(this.cmbMaster.Location.X, y);
                        cmb.Size = new Size(this.cmbMaster.Size.Width, this.cmbMaster.Size.Height);
                        cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cmb_SelectedIndexChanged);
                        if (this.panel.Controls[cmb.Name] == null)
                            this.panel.Controls.Add(cmb);


                        RadDropDownList cmbA = new RadDropDownList();
                        cmbA.AutoSize = false;
                        cmbA.Name = this.GetNome("cmbA", campoBase);

                        cmbA.DataSource = this.GetListComboA();
                        cmbA.Location = new Point(this.cmbMaster2.Location.X, y);
                        cmbA.Size = new Size(this.cmbMaster2.Size.Width, this.cmbMaster2.Size.Height);
                        cmbA.Visible = false;
                        if (this.panel.Controls[cmbA.Name] == null)
                            this.panel.Controls.Add(cmbA);

                        RadTextBox txt = new RadTextBox();
                        txt.Name = this.GetNome("txt", campoBase);
                        txt.AutoSize = false;
                        txt.Location = new Point(this.txtMaster.Location.X, y);
                        txt.Size = new Size(this.txtMaster.Size.Width, this.txtMaster.Size.Height);
                        this.AddradTxt_TextChanging(txt, campoBase.Tipo);
                        if (this.panel.Controls[txt.Name] == null)
                            this.panel.Controls.Add(txt);

                        RadTextBox txtA = new RadTextBox();
                        txtA.Name = this.GetNome("txtA", campoBase);
                        txtA.Visible = false;
                        txtA.AutoSize = false;
                        txtA.Location = new Point(this.txtMaster2.Location.X, y);
                        txtA.Size = new Size(this.txtMaster2.Size.Width, this.txtMaster2.Size.Height);
                        this.AddradTxt_TextChanging(txtA, campoBase.Tipo);
                        if (this.panel.Controls[txtA.Name] == null)
                            this.panel.Controls.Add(txtA);

                        if (campoBase.Tipo.Equals("D") == true)
                        {
                            RadDateTimePicker dtCtr = new RadDateTimePicker();
                            dtCtr.AutoSize = false;
                            dtCtr.Name = this.GetNome("dt", campoBase);
                            dtCtr.Visible = false;
                            dtCtr.Location = new Point(this.dtMaster.Location.X, y);
                            dtCtr.Size = new Size(this.dtMaster.Size.Width, this.dtMaster.Size.Height);
                            dtCtr.Format = DateTimePickerFormat.Short;
                            if (this.panel.Controls[dtCtr.Name] == null)
                                this.panel.Controls.Add(dtCtr);
                            // The first picker's value changes raise currentFilterChanged through
                            // dtMaster_ValueChanged.
                            dtCtr.ValueChanged += new EventHandler(dtMaster_ValueChanged);
                            RadDateTimePicker dtCtrA = new RadDateTimePicker();
                            dtCtrA.AutoSize = false;
                            dtCtrA.Name = this.GetNome("dtA", campoBase);
                            dtCtrA.Visible = false;
                            dtCtrA.Location = new Point(this.dtMaster2.Location.X, y);
                            dtCtrA.Size = new Size(this.dtMaster2.Size.Width, this.dtMaster2.Size.Height);
                            if (this.panel.Controls[dtCtrA.Name] == null)
                                this.panel.Controls.Add(dtCtrA);
                        }

                        y = y + 23;
                    }
                }

                this.ResumeLayout(false);
                //setto la posizione
                this.panel.AutoScrollPosition = new System.Drawing.Point(
                    Math.Abs(this.panel.AutoScrollPosition.X),
                    Math.Abs(pScroll.Y));

                this.battivaTextChange = true;


            }
            catch { }

        }

        /// <summary>
        /// Clears and refills the operator list by type, then returns the same instance. Text ("A")
        /// gets equality and substring operators with "contiene" preselected and no "da". Dates
        /// ("D") start on the empty operator, so a new date row contributes no filter. Any other
        /// type counts as numeric, with "=" preselected and "da" for ranges. An empty operator
        /// makes the getters ignore the row.
        /// </summary>
        private RadDropDownList CaricaCombo(RadDropDownList cmb, string Tipo)
        {
            cmb.Items.Clear();
            if (Tipo.Equals("A") == true)
            {
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                RadListDataItem ctrList = new RadListDataItem("contiene", "contiene");
                ctrList.Selected = true;
                cmb.Items.Add(ctrList);
                cmb.Items.Add(new RadListDataItem("non contiene", "non contiene"));
                cmb.Items.Add(new RadListDataItem("inizia per", "inizia per"));
                cmb.Items.Add(new RadListDataItem("finisce per", "finisce per"));
                cmb.Items.Add(new RadListDataItem("", ""));
            }
            else if (Tipo.Equals("D") == true)
            {
                RadListDataItem ctrList = new RadListDataItem("", "");
                ctrList.Selected = true;
                cmb.Items.Add(ctrList);
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }
            else
            {
                cmb.Items.Add(new RadListDataItem("", ""));
                RadListDataItem ctrList = new RadListDataItem("=", "=");
                ctrList.Selected = true;
                cmb.Items.Add(ctrList);
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }
            return cmb;
        }

        /// <summary>
        /// Restituisce la lista di elementi
        /// </summary>
        private List<string> GetListComboA()
        {
            // A new single-item list on each call, so each "a" drop-down gets its own data source.
            return new List<string>() { "a" };
        }

        /// <summary>
        /// Any type other than "A" or "D" is tagged "N", which turns on the numeric check in
        /// txt_TextChanging. Both text handlers are attached on every call, whatever the type.
        /// </summary>
        private void AddradTxt_TextChanging(RadTextBox txt, string Tipo)
        {
            if (Tipo.Equals("A") == false && Tipo.Equals("D") == false)
                txt.Tag = "N";//indica che l'inserimento accetta solo numeri e vanno verificati
            txt.TextChanging += new TextChangingEventHandler(this.txt_TextChanging);
            txt.TextChanged += new EventHandler(this.txt_TextChanged);
        }

        public bool ValidaFiltri(out string Errori)
        {
            Errori = "";

            return false;
        }

        /// <summary>
        /// Returns every row of listaCampi to its starting state: default operator, empty boxes,
        /// second-value controls and pickers hidden, everything enabled. Then it clears the
        /// multi-file boxes and checkboxes. The flag stays false throughout, so no
        /// currentFilterChanged is raised for any of these changes.
        /// </summary>
        public void ResetCampi()
        {

            this.battivaTextChange = false;
            if (this.listaCampi != null)
            {
                foreach (ValoriCorpoDocumento campo in this.listaCampi)
                {
                    if (campo.CorpoCat.NascondiAdUtente == false && campo.CorpoCat.Visibile == true)
                    {
                        string nomeCampo = this.GetNome("cmb", campo.CorpoCat);
                        if (this.panel.Controls[nomeCampo] != null)
                        {
                            RadDropDownList cmb = (RadDropDownList)this.panel.Controls[nomeCampo];
                            cmb = this.CaricaCombo(cmb, campo.CorpoCat.Tipo);
                            cmb.Enabled = true;
                        }
                        nomeCampo = this.GetNome("cmbA", campo.CorpoCat);
                        if (this.panel.Controls[nomeCampo] != null)
                        {
                            this.panel.Controls[nomeCampo].Visible = false;
                            this.panel.Controls[nomeCampo].Enabled = true;
                        }
                        nomeCampo = this.GetNome("txt", campo.CorpoCat);
                        if (this.panel.Controls[nomeCampo] != null)
                        {
                            this.panel.Controls[nomeCampo].Text = "";
                            this.panel.Controls[nomeCampo].Enabled = true;
                        }
                        nomeCampo = this.GetNome("txtA", campo.CorpoCat);
                        if (this.panel.Controls[nomeCampo] != null)
                        {
                            this.panel.Controls[nomeCampo].Text = "";
                            this.panel.Controls[nomeCampo].Visible = false;
                            this.panel.Controls[nomeCampo].Enabled = true;
                        }

                        if (campo.CorpoCat.Tipo.Equals("D") == true)
                        {
                            nomeCampo = this.GetNome("dt", campo.CorpoCat);
                            if (this.panel.Controls[nomeCampo] != null)
                            {
                                this.panel.Controls[nomeCampo].Visible = false;
                                this.panel.Controls[nomeCampo].Enabled = true;
                            }
                            nomeCampo = this.GetNome("dtA", campo.CorpoCat);
                            if (this.panel.Controls[nomeCampo] != null)
                            {
                                this.panel.Controls[nomeCampo].Visible = false;
                                this.panel.Controls[nomeCampo].Enabled = true;
                            }
                        }

                        nomeCampo = this.GetNome("btn", campo.CorpoCat);
                        if (this.panel.Controls[nomeCampo] != null)
                        {
                            this.panel.Controls[nomeCampo].Enabled = true;
                        }


                    }
                }
            }

            #region   Multifile_Associazione

            if (this.codCategoria > 0)
            {
                clsTabelle_Collection elencoTabBase = ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(this.codCategoria);
                if (elencoTabBase != null)
                {
                    foreach (clsTabelle tabBase in elencoTabBase)
                    {
                        string nomeCol = "txt_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        if (this.panel.Controls[nomeCol] != null)
                        {
                            this.panel.Controls[nomeCol].Text = "";
                        }

                        nomeCol = "chk_MF_" + tabBase.Descrizione + "_" + tabBase.Codice;
                        if (this.panel.Controls[nomeCol] != null)
                        {
                            RadCheckBox chkCtr = (RadCheckBox)this.panel.Controls[nomeCol];
                            // Unchecking while the flag is false raises no event. The field rows
                            // this might otherwise have re-enabled were already enabled above.
                            chkCtr.Checked = false;
                        }
                    }

                }
            }
            #endregion

            this.battivaTextChange = true;
        }


        /// <summary>
        /// resituisce il nome del controllo
        /// </summary>
        private string GetNome(string p, CorpoCategoria corpoCategoria)
        {
            // The name is "prefix_CodTabella_Nome_CodCategoria_CodCampo". For example, "cmb" with
            // 5, "Importo", 12 and 3 gives "cmb_5_Importo_12_3". Two fields with the same four
            // values get the same name, and the builders then skip the second field's controls.
            return
                p + "_" +
                corpoCategoria.CodTabella + "_" +
                corpoCategoria.Nome + "_" +
                corpoCategoria.CodCategoria + "_" +
                corpoCategoria.CodCampo;
        }
        private string GetNome(string p, CorpoTabellaBase corpoTabella)
        {
            // Same shape as the other overload, with DescrizioneCategoria in the place of
            // CodCategoria.
            return
                p + "_" +
                corpoTabella.CodTabella + "_" +
                corpoTabella.Nome + "_" +
                corpoTabella.DescrizioneCategoria + "_" +
                corpoTabella.CodCampo;
        }


        #region Evento change
        /// <summary>
        /// Carries no details. Subscribers are expected to read FiltriImpostati or
        /// FiltriImpostatiTabellaBase to see the new state.
        /// </summary>
        [Category("Action")]
        [Description("Generato quando cambia un valore per la ricerca.")]
        public event EventHandler currentFilterChanged;
        #endregion

        private void txtMaster_TextChanged(object sender, EventArgs e)
        {

        }

        private void cmbMaster_SelectedIndexChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Shared by the template picker and the generated pickers that hook it. It only forwards
        /// the change as currentFilterChanged.
        /// </summary>
        private void dtMaster_ValueChanged(object sender, EventArgs e)
        {
            if (!this.battivaTextChange)
                return;

            if (this.currentFilterChanged != null)
            {
                this.currentFilterChanged(this, new EventArgs());
            }
        }

        protected override void Dispose(bool disposing)
        {
            // Only the components container is disposed here; the base class disposes child
            // controls.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates the fill-docked, auto-scrolling panel and the hidden template controls. Their X
        /// positions define the columns: label 3, operator 139, value 245, zoom 395, "a" 424,
        /// second value 476, second zoom 630.
        /// </summary>
        private void InitializeComponent()
        {
            this.panel = new Telerik.WinControls.UI.RadPanel();
            this.btnMaster2 = new Telerik.WinControls.UI.RadButton();
            this.btnMaster = new Telerik.WinControls.UI.RadButton();
            this.dtMaster2 = new Telerik.WinControls.UI.RadDateTimePicker();
            this.dtMaster = new Telerik.WinControls.UI.RadDateTimePicker();
            this.txtMaster2 = new System.Windows.Forms.TextBox();
            this.cmbMaster2 = new System.Windows.Forms.ComboBox();
            this.txtMaster = new System.Windows.Forms.TextBox();
            this.cmbMaster = new System.Windows.Forms.ComboBox();
            this.lblMaster = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.panel)).BeginInit();
            this.panel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).BeginInit();
            this.SuspendLayout();
            // 
            // panel
            // 
            this.panel.AutoScroll = true;
            this.panel.BackColor = System.Drawing.Color.WhiteSmoke;
            this.panel.Controls.Add(this.btnMaster2);
            this.panel.Controls.Add(this.btnMaster);
            this.panel.Controls.Add(this.dtMaster2);
            this.panel.Controls.Add(this.dtMaster);
            this.panel.Controls.Add(this.txtMaster2);
            this.panel.Controls.Add(this.cmbMaster2);
            this.panel.Controls.Add(this.txtMaster);
            this.panel.Controls.Add(this.cmbMaster);
            this.panel.Controls.Add(this.lblMaster);
            this.panel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.panel.Location = new System.Drawing.Point(0, 0);
            this.panel.Name = "panel";
            this.panel.Size = new System.Drawing.Size(659, 190);
            this.panel.TabIndex = 13;
            this.panel.ThemeName = "ThemeBF";
            // 
            // btnMaster2
            // 
            this.btnMaster2.Location = new System.Drawing.Point(630, 11);
            this.btnMaster2.Name = "btnMaster2";
            this.btnMaster2.Size = new System.Drawing.Size(20, 20);
            this.btnMaster2.TabIndex = 20;
            this.btnMaster2.Text = "...";
            this.btnMaster2.Visible = false;
            // 
            // btnMaster
            // 
            this.btnMaster.Location = new System.Drawing.Point(395, 11);
            this.btnMaster.Name = "btnMaster";
            this.btnMaster.Size = new System.Drawing.Size(20, 20);
            this.btnMaster.TabIndex = 19;
            this.btnMaster.Text = "...";
            this.btnMaster.Visible = false;
            // 
            // dtMaster2
            // 
            this.dtMaster2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster2.Location = new System.Drawing.Point(476, 10);
            this.dtMaster2.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster2.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Name = "dtMaster2";
            this.dtMaster2.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster2.Size = new System.Drawing.Size(143, 22);
            this.dtMaster2.TabIndex = 18;
            this.dtMaster2.TabStop = false;
            this.dtMaster2.Text = "venerdì 14 giugno 2013";
            this.dtMaster2.Value = new System.DateTime(2013, 6, 14, 16, 47, 46, 581);
            this.dtMaster2.Visible = false;
            // 
            // dtMaster
            // 
            this.dtMaster.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtMaster.Location = new System.Drawing.Point(245, 12);
            this.dtMaster.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtMaster.MinDate = new System.DateTime(((long)(0)));
            this.dtMaster.Name = "dtMaster";
            this.dtMaster.NullableValue = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.NullDate = new System.DateTime(((long)(0)));
            this.dtMaster.Size = new System.Drawing.Size(143, 22);
            this.dtMaster.TabIndex = 17;
            this.dtMaster.TabStop = false;
            this.dtMaster.Text = "venerdì 14 giugno 2013";
            this.dtMaster.Value = new System.DateTime(2013, 6, 14, 16, 47, 10, 996);
            this.dtMaster.Visible = false;
            this.dtMaster.ValueChanged += new System.EventHandler(this.dtMaster_ValueChanged);
            // 
            // txtMaster2
            // 
            this.txtMaster2.Location = new System.Drawing.Point(476, 10);
            this.txtMaster2.Name = "txtMaster2";
            this.txtMaster2.Size = new System.Drawing.Size(143, 22);
            this.txtMaster2.TabIndex = 16;
            this.txtMaster2.Visible = false;
            // 
            // cmbMaster2
            // 
            this.cmbMaster2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster2.FormattingEnabled = true;
            this.cmbMaster2.Items.AddRange(new object[] {
            "a"});
            this.cmbMaster2.Location = new System.Drawing.Point(424, 11);
            this.cmbMaster2.Name = "cmbMaster2";
            this.cmbMaster2.Size = new System.Drawing.Size(46, 21);
            this.cmbMaster2.TabIndex = 15;
            this.cmbMaster2.Visible = false;
            // 
            // txtMaster
            // 
            this.txtMaster.Location = new System.Drawing.Point(245, 11);
            this.txtMaster.Name = "txtMaster";
            this.txtMaster.Size = new System.Drawing.Size(143, 22);
            this.txtMaster.TabIndex = 14;
            this.txtMaster.Visible = false;
            this.txtMaster.TextChanged += new System.EventHandler(this.txtMaster_TextChanged);
            // 
            // cmbMaster
            // 
            this.cmbMaster.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbMaster.FormattingEnabled = true;
            this.cmbMaster.Location = new System.Drawing.Point(139, 11);
            this.cmbMaster.Name = "cmbMaster";
            this.cmbMaster.Size = new System.Drawing.Size(100, 21);
            this.cmbMaster.TabIndex = 13;
            this.cmbMaster.Visible = false;
            this.cmbMaster.SelectedIndexChanged += new System.EventHandler(this.cmbMaster_SelectedIndexChanged);
            // 
            // lblMaster
            // 
            this.lblMaster.Location = new System.Drawing.Point(3, 14);
            this.lblMaster.Name = "lblMaster";
            this.lblMaster.Size = new System.Drawing.Size(130, 21);
            this.lblMaster.TabIndex = 12;
            this.lblMaster.Text = "label1";
            this.lblMaster.Visible = false;
            // 
            // UCFiltro
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.AutoScroll = true;
            this.AutoScrollMargin = new System.Drawing.Size(10, 10);
            this.AutoSize = true;
            this.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Controls.Add(this.panel);
            this.Name = "UCFiltro";
            this.Size = new System.Drawing.Size(659, 190);
            ((System.ComponentModel.ISupportInitialize)(this.panel)).EndInit();
            this.panel.ResumeLayout(false);
            this.panel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnMaster)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtMaster)).EndInit();
            this.ResumeLayout(false);

        }


    }
}
