/*
 * Lets the user pick a document type, build a row of filter controls for each of its fields,
 * search the matching records into a grid, collect checked rows into a selection, and turn that
 * selection into a signed distribution package zip. Selecting a type in ddlTipologiaDocumento
 * calls VisualizzaFiltriTipoDocumento, which creates label, operator, value, range and date
 * controls inside splitPanel2. btnFiltra_Click reads those controls back through
 * GetFiltriImpostati and binds the result table to grdMetadatiIndici. Checked rows reach
 * lstDocumentiSelezionati only through btnSalvaSelezione_Click, and btnPdV_Click builds the
 * package from that list. The battivaTextChange flag is shared by the load code and the filter
 * builders to stop the filter panel from being rebuilt while they run.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using System.Collections.Generic;
using System.Linq;
using GestoreFiles;
using System.IO;

namespace TelerikWinFormGriglie
{
    public partial class frmPacchettoDistribuzione : TelerikBase
    {
        /// <summary>
        /// Class name passed to GetChiamante so error messages identify where they were raised.
        /// </summary>
        private const string NomeClasse = "frmPacchettoDistribuzione";
        /// <summary>
        /// Riferimento Record ClsRecent
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Gate for VisualizzaFiltriTipoDocumento: while false, that method returns at once. Load
        /// and GetFiltriImpostati turn it off around work that must not rebuild the filter panel.
        /// </summary>
        public bool battivaTextChange = true;
        /// <summary>
        /// Fields of the document type currently shown as filters; null until a type has been
        /// displayed, in which case GetFiltriImpostati returns an empty list.
        /// </summary>
        private CorpoTipoDocumento_Collection collTipiDocumento_Campi;

        /// <summary>
        /// Documents saved for the package. It grows across several searches, is deduplicated by
        /// lot and file name, and is replaced by a new empty list in ResetDocumentiSelezionati.
        /// </summary>
        private List<DocumentoConservazione> lstDocumentiSelezionati = new List<DocumentoConservazione>();

        public frmPacchettoDistribuzione()
        {
            InitializeComponent();
        }

        #region Init
        private void frmPacchettoDistribuzione_Load(object sender, EventArgs e)
        {
            // The method name is stored before the try block so the catch can report it.
            NomeMetodo = "frmPacchettoDistribuzione_Load";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Binding the DataSource below fires SelectedIndexChanged; with the flag off, that
                // event does not build the filter controls, and they are built once, explicitly,
                // after the binding.
                battivaTextChange = false;

                //Inizializzazione TipologieDocumento
                ddlTipologiaDocumento.DisplayMember = "Descrizione";
                ddlTipologiaDocumento.ValueMember = "Codice";
                TestaTipoDocumento_Collection collTipodocumento = TestaTipoDocumento.GetAllCollection();
                string IDVerificatore;
                // A user counts as a verifier only when not a conservator as well, so a user who
                // holds both roles keeps the full menu and all document types.
                bool isVerificatore = !ClsASLottiTestata.IsUtenteConservatore() && ClsASLottiTestata.IsUtenteVerificatore(out IDVerificatore);
                if (isVerificatore)
                {
                    //Filtro le tipologie documento in base alla visibilità concessa all'Verificatore
                    ClsAS_VisibilitaVerificatore_Collection collVisVerificatore = ClsAS_VisibilitaVerificatore.GetAllCollection();
                    // Walks backwards so that removing an item does not shift the indexes still to
                    // be visited.
                    for (var item = collTipodocumento.Count() - 1; item >= 0; item--)
                    {
                        // A type is kept only if the verifier visibility list contains an entry
                        // with the same type code.
                        if (collVisVerificatore.Find(x => x.CodiceTipoDocumento.Value == collTipodocumento[item].Codice.Value) == null)
                        {
                            collTipodocumento.Remove(collTipodocumento[item]);
                        }
                    }
                }
                ddlTipologiaDocumento.DataSource = collTipodocumento;
                battivaTextChange = true;
                // With no types left, for example a verifier without any visibility, no filter
                // controls are built and the grid stays empty.
                if (collTipodocumento.Count > 0)
                {
                    ddlTipologiaDocumento.SelectedIndex = 0;
                    // SelectedValue is the type's Codice, bound through ValueMember; a value that
                    // does not parse as an integer leaves the filter panel unbuilt.
                    var selTipologiaDocumento = ddlTipologiaDocumento.SelectedValue.ToString();
                    int TipologiaDocumento = 0;
                    if (int.TryParse(selTipologiaDocumento, out TipologiaDocumento))
                    {
                        VisualizzaFiltriTipoDocumento(TipologiaDocumento);
                    }
                }
                grdMetadatiIndici.DataSource = null;
                // Default row limit of "0", replaced by the configured grid limit when a parameter
                // exists.
                txtTop.Text = "0";
                if (ClsParametri.GetTopGriglia().HasValue)
                {
                    var strtop = ClsParametri.GetTopGriglia().Value.ToString();
                    txtTop.Text = strtop;
                }

                // Verifiers can search and view files but cannot select rows or build packages, so
                // every selection and package action is disabled and the checkbox column is
                // hidden.
                if (isVerificatore)
                {
                    btnSalvaSelezione.Enabled = false;
                    btnSelezionatutti.Enabled = false;
                    btnPdV.Enabled = false;
                    btnDeSelezionatutti.Enabled = false;
                    btnAnnullaSelezione.Enabled = false;
                    btnVisualizzaIPdD.Enabled = false;
                    grdMetadatiIndici.Columns["Seleziona"].IsVisible = false;
                }


                int width, height;
                // Restores the last saved window size for this login under the same key that
                // FormClosed writes, then recenters the window for the new size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_PACCHETTO_DI_DISTRIBUZIONE", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    
                    this.CenterToScreen();
                }

                grdMetadatiIndici.MasterTemplate.BestFitColumns();

                // Saved grid and panel layout is applied last, after the size has been restored
                // and the columns best-fitted.
                clsLayoutGriglie.InizializzaLayoutGriglie(this);
            }
            catch (Exception exc)
            {
ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, exc.ToString());
            }
        }

        private void frmPacchettoDistribuzione_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmPacchettoDistribuzione_FormClosed";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Salvo lo stato della griglia, la dimensione della form, e la posizione del divisore pannelli
                clsLayoutGriglie.SaveLayoutGriglie(this);
                // Size is saved under the same key that Load reads.
                rec.SetRecent(ClsFramework.Login, "FORM_PACCHETTO_DI_DISTRIBUZIONE", this.Width, this.Height);

            }
            catch (Exception exc)
            {
ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, exc.ToString());
            }
        }
        #endregion
        #region funzione Interne
        /// <summary>
        /// Removes the dynamic filter controls built by VisualizzaFiltriTipoDocumento, recognised
        /// only by name prefix. Designer controls survive because their prefixes differ:
        /// "lblMaster" starts with "lblM" and "txtTop" with "txtT", neither of which is in the
        /// list.
        /// </summary>
        private void ResetControlli()
        {

            // Iterates from the end because each Remove shifts the indexes of the controls after
            // it.
            for (int i = splitPanel2.Controls.Count - 1; i >= 0; i--)
            {
                // After a removal, index i may point at another control or beyond the end, so the
                // three-letter check must be skipped for that iteration.
                bool wasRemoved = false;
                if (splitPanel2.Controls[i].Name.Length >= 4)
                {
                    var txt = splitPanel2.Controls[i].Name.Substring(0, 4);
                    if (txt == "lbl_" || txt == "cmb_" || txt == "cmbA" || txt == "txt_" || txt == "txtA")
                    {
                        splitPanel2.Controls.Remove(splitPanel2.Controls[i]);
                        wasRemoved = true;
                    }
                }
                if (!wasRemoved && splitPanel2.Controls[i].Name.Length >= 3)
                {
                    var txt = splitPanel2.Controls[i].Name.Substring(0, 3);
                    // Date pickers use three-letter prefixes such as "dt_3_7", so they are matched
                    // separately from the four-letter names.
                    if (txt == "dt_" || txt == "dtA")
                    {
                        splitPanel2.Controls.Remove(splitPanel2.Controls[i]);
                    }
                }
            }
        }

        /// <summary>
        /// Builds one filter per field of the current type by finding its controls by name through
        /// GetNome. A field whose operator is blank still yields a filter that carries only
        /// CampoSelect and Alias.
        /// </summary>
        private List<ClsFiltroGenerico> GetFiltriImpostati()
        {
            List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
            if (collTipiDocumento_Campi == null)
                return lstFiltri;
            // Turned off while the controls are read so that a rebuild triggered by an event in
            // the meantime returns early in VisualizzaFiltriTipoDocumento.
            battivaTextChange = false;
            //FILTRO SUI PARAMETRI

            foreach (CorpoTipoDocumento valore in collTipiDocumento_Campi)
            {
                ClsFiltroGenerico objFiltro = new ClsFiltroGenerico();
                // Field key as "type-field", for example type 3 and field 7 give "3-7"; the same
                // key becomes NomeFiltro once a value is present.
                objFiltro.CampoSelect = valore.CodTipoDocumento + "-" + valore.CodCampo;
                objFiltro.Alias = valore.Descrizione;
                // Temporary instance used only to compute the lookup name; it is replaced by the
                // control found in the panel.
                RadDropDownList cmb = new RadDropDownList();
                cmb.Name = GetNome("cmb", valore);
                if (splitPanel2.Controls[cmb.Name] != null)
                {
                    cmb = (RadDropDownList)splitPanel2.Controls[cmb.Name];
                    // A blank operator means the field is not filtered, so nothing else about it
                    // is read.
                    if (cmb.Text.Trim() != string.Empty)
                    {
                        objFiltro.Operatore = cmb.Text.Trim();
                        objFiltro.Tipo = Tipo.GetTipoGenericByLettera(valore.Tipo);
                        // Text and numeric fields take their value from the text box and count
                        // only when it is not blank; date fields use the picker instead.
                        if (!valore.Tipo.Equals("D"))
                        {
                            RadTextBox txt = new RadTextBox();
                            txt.Name = GetNome("txt", valore);
                            if (splitPanel2.Controls[txt.Name] != null)
                            {
                                txt = (RadTextBox)splitPanel2.Controls[txt.Name];
                                if (txt.Text.Trim() != string.Empty)
                                {
                                    objFiltro.NomeFiltro = objFiltro.CampoSelect;
                                    objFiltro.Valore = txt.Text;
                                    RadTextBox txtA = new RadTextBox();
                                    txtA.Name = GetNome("txtA", valore);
                                    if (splitPanel2.Controls[txtA.Name] != null)
                                    {
                                        txtA = (RadTextBox)splitPanel2.Controls[txtA.Name];
                                        // The second bound is read only while the range box is
                                        // visible, that is, while the operator is "da".
                                        if (txtA.Visible)
                                        {
                                            objFiltro.Valore2 = txtA.Text;
                                        }
                                    }
                                }
                            }
                        }
                        else
                        {
                            RadDateTimePicker dt = new RadDateTimePicker();
                            dt.Name = GetNome("dt", valore);
                            if (splitPanel2.Controls[dt.Name] != null)
                            {

                                dt = (RadDateTimePicker)splitPanel2.Controls[dt.Name];
                                objFiltro.NomeFiltro = objFiltro.CampoSelect;
                                // For dates the picker text is always used as the value; the
                                // picker is never blank, so no emptiness check is made.
                                objFiltro.Valore = dt.Text;
                                RadDateTimePicker dtA = new RadDateTimePicker();
                                dtA.Name = GetNome("dtA", valore);
                                if (splitPanel2.Controls[dtA.Name] != null)
                                {
                                    dtA = (RadDateTimePicker)splitPanel2.Controls[dtA.Name];
                                    if (dtA.Visible)
                                    {
                                        objFiltro.Valore2 = dtA.Text;
                                    }
                                }
                            }
                        }
                    }
                }
                lstFiltri.Add(objFiltro);
            }
            battivaTextChange = true;
            return lstFiltri;
        }

        /// <summary>
        /// Rebuilds the filter rows for a document type: one row per field holding a label, an
        /// operator list, a range list, a value box, a range box and, for date fields, two pickers.
        /// Each control copies its X position and size from a hidden designer "Master" template
        /// control.
        /// </summary>
        private void VisualizzaFiltriTipoDocumento(int codTipoDocumento)
        {
            if (!battivaTextChange)
                return;
            // Old dynamic controls go first, so the name checks below add each new control without
            // colliding with one from the previous type.
            ResetControlli();
            collTipiDocumento_Campi = CorpoTipoDocumento.GetByCodTipoDocumento(codTipoDocumento);
            int y = 35;
            // Scroll position is captured before the panel is resized so it can be restored
            // afterwards.
            Point scrollpos = this.splitPanel2.AutoScrollPosition;
            try
            {

                this.SuspendLayout();
                int count = 0;
                foreach (CorpoTipoDocumento valore in collTipiDocumento_Campi)
                {
                    count++;
                }
                // Panel height grows with the field count: 4 fields give 4 * 25 + 75 = 175 pixels.
                int newheight = (count * 25) + 75;
                splitPanel2.Height = newheight;
                foreach (CorpoTipoDocumento valore in collTipiDocumento_Campi)
                {
                    //LABEL
                    RadLabel lbl = new RadLabel();
                    lbl.AutoSize = false;
                    lbl.Text = valore.Descrizione.Trim();
                    lbl.Name = GetNome("lbl", valore);
                    lbl.Location = new Point(lblMaster.Location.X, y);
                    lbl.Size = new Size(lblMaster.Size.Width, lblMaster.Size.Height);
                    lbl.BackColor = Color.Transparent;
                    if (splitPanel2.Controls[lbl.Name] == null)
                    {
                        splitPanel2.Controls.Add(lbl);
                    }
                    //COMBOBOX CON OPERATORI
                    RadDropDownList cmb = new RadDropDownList();
                    cmb.AutoSize = false;
                    cmb.Name = GetNome("cmb", valore);
                    cmb = CaricaCombo(cmb, valore.Tipo);
                    cmb.Location = new Point(cmbMaster.Location.X, y);
                    cmb.Size = new Size(cmbMaster.Size.Width, cmbMaster.Size.Height);
                    cmb.BackColor = Color.Transparent;
                    cmb.SelectedIndexChanged += cmb_SelectedIndexChanged;
                    if (splitPanel2.Controls[cmb.Name] == null)
                    {
                        splitPanel2.Controls.Add(cmb);
                    }
                    //COMBOBOX PER RANGE
                    RadDropDownList cmbA = new RadDropDownList();
                    cmbA.AutoSize = false;
                    cmbA.Name = GetNome("cmbA", valore);
                    cmbA.DataSource = GetListComboA();
                    cmbA.Location = new Point(cmbMaster2.Location.X, y);
                    cmbA.Size = new Size(cmbMaster2.Size.Width, cmbMaster2.Size.Height);
                    cmbA.BackColor = Color.Transparent;
                    cmbA.Visible = false;
                    if (splitPanel2.Controls[cmbA.Name] == null)
                    {
                        splitPanel2.Controls.Add(cmbA);
                    }
                    //TEXTBOX CHE CONTIENE VALORE DA CERCARE
                    RadTextBox txt = new RadTextBox();
                    txt.Name = GetNome("txt", valore);
                    txt.AutoSize = false;
                    txt.Location = new Point(txtMaster.Location.X, y);
                    txt.Size = new Size(txtMaster.Size.Width, txtMaster.Size.Height);
                    txt.BackColor = Color.Transparent;
                    // Non-text, non-date fields get a "N" tag here, which restricts the box to
                    // numeric input.
                    AddradTxt_TextChanging(txt, valore.Tipo);
                    if (splitPanel2.Controls[txt.Name] == null)
                    {
                        splitPanel2.Controls.Add(txt);
                    }
                    // TXTBOX CON VALORE PER RANGE
                    RadTextBox txtA = new RadTextBox();
                    txtA.Name = GetNome("txtA", valore);
                    // Range value box starts hidden; cmb_SelectedIndexChanged shows it when the
                    // operator is "da".
                    txtA.Visible = false;
                    txtA.AutoSize = false;
                    txtA.Location = new Point(txtMaster2.Location.X, y);
                    txtA.Size = new Size(txtMaster2.Size.Width, txtMaster2.Size.Height);
                    txtA.BackColor = Color.Transparent;
                    AddradTxt_TextChanging(txtA, valore.Tipo);
                    if (splitPanel2.Controls[txtA.Name] == null)
                    {
                        splitPanel2.Controls.Add(txtA);
                    }
                    //DATETIMEPICKER
                    if (valore.Tipo.Equals("D"))
                    {
                        RadDateTimePicker dt = new RadDateTimePicker();
                        dt.AutoSize = false;
                        dt.Name = GetNome("dt", valore);
                        dt.Visible = false;
                        dt.Location = new Point(dtMaster.Location.X, y);
                        dt.Size = new Size(dtMaster.Size.Width, dtMaster.Size.Height);
                        dt.Format = DateTimePickerFormat.Short;
                        if (splitPanel2.Controls[dt.Name] == null)
                        {
                            splitPanel2.Controls.Add(dt);
                        }
                        dt.ValueChanged += dtMaster_ValueChanged;
                        RadDateTimePicker dtA = new RadDateTimePicker();
                        dtA.AutoSize = false;
                        dtA.Name = GetNome("dtA", valore);
                        dtA.Visible = false;
                        dtA.Location = new Point(dtMaster2.Location.X, y);
                        dtA.Size = new Size(dtMaster2.Size.Width, dtMaster2.Size.Height);
                        dtA.Format = DateTimePickerFormat.Short;
                        if (splitPanel2.Controls[dtA.Name] == null)
                        {
                            splitPanel2.Controls.Add(dtA);
                        }
                    }
                    // Rows start at y = 35 and step by 23 pixels: 35, 58, 81 and so on.
                    y = y + 23;
                }
                this.ResumeLayout(false);
                // AutoScrollPosition reads back negative offsets but is set with positive ones,
                // hence Math.Abs when the saved position is restored.
                splitPanel2.AutoScrollPosition = new Point(Math.Abs(splitPanel2.AutoScrollPosition.X), Math.Abs(scrollpos.Y));
            }
            catch { }
        }

        private void dtMaster_ValueChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Shows or hides the companion controls of a field row when its operator changes. The
        /// companion names are derived from the list's own name: "cmb_3_7".Substring(3) is "_3_7",
        /// giving "cmbA_3_7", "txtA_3_7", "dtA_3_7" and "dt_3_7".
        /// </summary>
        private void cmb_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.SuspendLayout();
            string nameCmb = ((RadDropDownList)sender).Name;
            string namecmbA = "cmbA" + nameCmb.Substring(3);
            string nametxtA = "txtA" + nameCmb.Substring(3);
            string namedtA = "dtA" + nameCmb.Substring(3);
            string namebtn2 = "btn2" + nameCmb.Substring(3);
            // "da" is the range operator: it shows the range list and the second bound, a picker
            // for date fields (which have "dtA_") and a text box otherwise.
            if (((RadDropDownList)sender).SelectedValue != null && ((RadDropDownList)sender).Text.Equals("da"))
            {

                if (splitPanel2.Controls[namecmbA] != null)
                {
                    splitPanel2.Controls[namecmbA].Visible = true;
                    splitPanel2.Controls[namecmbA].Location = new Point(cmbMaster2.Location.X, splitPanel2.Controls[nameCmb].Location.Y);
                }
                if (splitPanel2.Controls[namedtA] != null)
                {
                    splitPanel2.Controls[namedtA].Visible = true;
                    splitPanel2.Controls[namedtA].Location = new Point(dtMaster2.Location.X, splitPanel2.Controls[nameCmb].Location.Y);

                }
                else if (splitPanel2.Controls[nametxtA] != null)
                {
                    splitPanel2.Controls[nametxtA].Visible = true;
                    splitPanel2.Controls[nametxtA].Location = new Point(txtMaster2.Location.X, splitPanel2.Controls[nameCmb].Location.Y);
                }
                if (splitPanel2.Controls[namebtn2] != null)
                {
                    splitPanel2.Controls[namebtn2].Visible = true;
                    splitPanel2.Controls[namebtn2].Location = new Point(btnMaster2.Location.X, splitPanel2.Controls[namebtn2].Location.Y);
                }
            }
            // Any other operator hides every range control, so GetFiltriImpostati ignores the
            // second bound, since it reads it only when visible.
            if (((RadDropDownList)sender).SelectedValue != null && !((RadDropDownList)sender).Text.Equals("da"))
            {

                if (splitPanel2.Controls[namecmbA] != null)
                {
                    splitPanel2.Controls[namecmbA].Visible = false;
                }

                if (splitPanel2.Controls[nametxtA] != null)
                {
                    splitPanel2.Controls[nametxtA].Visible = false;
                }
                if (splitPanel2.Controls[namedtA] != null)
                {
                    splitPanel2.Controls[namedtA].Visible = false;
                }
                if (splitPanel2.Controls[namebtn2] != null)
                {
                    splitPanel2.Controls[namebtn2].Visible = false;
                }
            }
            // Only date fields have a "dt_" picker, so for any non-blank operator a date row swaps
            // its text box for the picker, while other rows keep their text box.
            if (((RadDropDownList)sender).SelectedValue != null && !((RadDropDownList)sender).Text.Equals(""))
            {
                var namedt = "dt" + nameCmb.Substring(3);
                if (splitPanel2.Controls[namedt] != null)
                {
                    splitPanel2.Controls[namedt].Visible = true;
                    splitPanel2.Controls[namedt].Location = new Point(dtMaster.Location.X, splitPanel2.Controls[nameCmb].Location.Y);
                    var nametxt = "txt" + nameCmb.Substring(3);
                    if (splitPanel2.Controls[nametxt] != null)
                    {
                        splitPanel2.Controls[nametxt].Visible = false;
                    }
                }
            }
            // A blank operator returns the row to its initial state: the value box is cleared and
            // shown, and the range box and both pickers are hidden and emptied where applicable.
            if (((RadDropDownList)sender).SelectedValue != null && ((RadDropDownList)sender).Text.Equals(""))
            {
                if (splitPanel2.Controls["txt" + nameCmb.Substring(3)] != null)
                {
                    splitPanel2.Controls["txt" + nameCmb.Substring(3)].Text = "";
                    splitPanel2.Controls["txt" + nameCmb.Substring(3)].Visible = true;
                }
                if (splitPanel2.Controls["txtA" + nameCmb.Substring(3)] != null)
                {
                    splitPanel2.Controls["txtA" + nameCmb.Substring(3)].Visible = false;
                    splitPanel2.Controls["txtA" + nameCmb.Substring(3)].Text = "";
                }
                var namedt = "dt" + nameCmb.Substring(3);
                if (splitPanel2.Controls[namedt] != null)
                {
                    splitPanel2.Controls[namedt].Visible = false;
                }
                if (splitPanel2.Controls[namedtA] != null)
                {
                    splitPanel2.Controls[namedtA].Visible = false;
                }
            }
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Marks numeric boxes with the "N" tag and attaches the input handlers; type "A" (text)
        /// and "D" (date) boxes stay untagged and accept any text.
        /// </summary>
        private void AddradTxt_TextChanging(RadTextBox txt, string Tipo)
        {
            if (!Tipo.Equals("A") && !Tipo.Equals("D"))
            {
                txt.Tag = "N";
            }
            txt.TextChanged += new EventHandler(txt_TextChanged);
            txt.TextChanging += txt_TextChanging;
        }

        /// <summary>
        /// Rejects an edit to an "N"-tagged box when the new text fails IsNumber, leaving the
        /// previous text in place.
        /// </summary>
        private void txt_TextChanging(object sender, TextChangingEventArgs e)
        {
            if (((RadTextBox)sender).Tag == "N")
            {
                if (!IsNumber(e.NewValue))
                {
                    e.Cancel = true;
                    return;
                }
            }
        }

        /// <summary>
        /// Treats empty text and a lone "-" as valid, so the box can be cleared or a negative
        /// number started; anything else must parse as a decimal in the current culture, so "12,5"
        /// passes under an Italian culture while "abc" fails.
        /// </summary>
        private bool IsNumber(string text)
        {
            bool returnValue = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                {
                    if (text.Length != 1 || text != "-")
                    {
                        decimal.Parse(text, System.Globalization.CultureInfo.CurrentCulture);
                    }
                }
            }
            catch
            {
                returnValue = false;
            }
            return returnValue;
        }

        private void txt_TextChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Source for each range list, which therefore always holds the single entry "a".
        /// </summary>
        private List<string> GetListComboA()
        {
            return new List<string>() { "a" };
        }

        /// <summary>
        /// Builds a control name from a prefix and the field's type and field codes, for example
        /// "txtA" with 3 and 7 gives "txtA_3_7"; every lookup in this class relies on this scheme.
        /// </summary>
        private static string GetNome(string intestazione, CorpoTipoDocumento v)
        {
            return intestazione + "_" + v.CodTipoDocumento.ToString() + "_" + v.CodCampo.ToString();
        }

        /// <summary>
        /// Fills the operator list according to the field type. Text fields default to "contiene"
        /// and have no range; dates default to blank (no filter); any other type is numeric,
        /// defaults to "=" and, like dates, also offers the range "da".
        /// </summary>
        private RadDropDownList CaricaCombo(RadDropDownList cmb, string Tipo)
        {
            cmb.Items.Clear();
            if (Tipo.Equals("A"))
            {
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                var x = new RadListDataItem("contiene", "contiene");
                x.Selected = true;
                cmb.Items.Add(x);
                cmb.Items.Add(new RadListDataItem("non contiene", "non contiene"));
                cmb.Items.Add(new RadListDataItem("inizia per", "inizia per"));
                cmb.Items.Add(new RadListDataItem("finisce per", "finisce per"));
                // The blank entry lets a text field be left out of the search.
                cmb.Items.Add(new RadListDataItem("", ""));
            }
            else if (Tipo.Equals("D"))
            {
                var x = new RadListDataItem("", "");
                x.Selected = true;
                cmb.Items.Add(x);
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
                var x = new RadListDataItem("=", "=");
                x.Selected = true;
                cmb.Items.Add(x);
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }
            return cmb;
        }
        #endregion
        #region Event Handler
        private void ddlTipologiaDocumento_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // The grid is cleared before the new type is checked, so results from the previous
            // type never remain under the new type's filters.
            grdMetadatiIndici.DataSource = null;
            if (ddlTipologiaDocumento.SelectedValue == null)
                return;

            string selTipologiaDocumento = ddlTipologiaDocumento.SelectedValue.ToString();
            int TipologiaDocumento = 0;
            if (int.TryParse(selTipologiaDocumento, out TipologiaDocumento))
            {
                VisualizzaFiltriTipoDocumento(TipologiaDocumento);
            }
        }

        private void btnFiltra_Click(object sender, EventArgs e)
        {
            // Filters are read from the panel before the type is checked, so they always match the
            // controls currently shown.
            List<ClsFiltroGenerico> lstFiltri = GetFiltriImpostati();
            DataTable tabMetadatiIndici = new DataTable();
            string message = "";


            if (ddlTipologiaDocumento.SelectedValue == null)
                return;

            string selTipologiaDocumento = ddlTipologiaDocumento.SelectedValue.ToString();
            int TipologiaDocumento = 0;
            // Type and row limit fall back to 0 when their text does not parse.
            int.TryParse(selTipologiaDocumento, out TipologiaDocumento);

            int Top = 0;
            int.TryParse(txtTop.Text, out Top);

            // The query fills the table and the message by reference; on failure the message is
            // shown and the grid keeps whatever it held before.
            if (!ClsPacchettoDistribuzione.GetMetadatiFiltrati(TipologiaDocumento, lstFiltri, Top, ref tabMetadatiIndici, ref message))
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, message);
                return;
            }

            grdMetadatiIndici.DataSource = tabMetadatiIndici;
            grdMetadatiIndici.MasterTemplate.BestFitColumns();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Accepts only text that parses as a non-negative integer, so negative, non-numeric and
        /// empty edits are all cancelled.
        /// </summary>
        private void txtTop_TextChanging(object sender, TextChangingEventArgs e)
        {
            NomeMetodo = "txtTop_TextChanging";
            string NomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int valTop = -1;
                if (int.TryParse(e.NewValue, out valTop))
                {
                    if (valTop < 0)
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                else
                {
                    e.Cancel = true;
                }
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoChiamante, exc.ToString(), ClsStrutture.enumTipoErrore.Controllato);
            }
        }

        /// <summary>
        /// Genero il pacchetto di distribuzione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnPdV_Click(object sender, EventArgs e)
        {
            // Builds the package from the saved selection only; rows that are checked in the grid
            // but not saved with btnSalvaSelezione are ignored.
            radMenu.Focus();
            if (lstDocumentiSelezionati.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.elm_NessunDocumentoSelezionato);
                return;
            }
            var message = "";
            DateTime myDt = DateTime.Now;
            // Suggested zip name built from the current time without zero padding, so hour 9 and
            // minute 5 end the name in "_9_5.zip".
            frm_ParametriZip frmParametriZip = new frm_ParametriZip("PdD_" + myDt.Year + "_" + myDt.Month + "_" + myDt.Day + "_" + myDt.Hour + "_" + myDt.Minute + ".zip", true);
            frmParametriZip.ShowDialog();
            var PathFileZip = frmParametriZip.PathFileZip;
            // An empty path means the parameters dialog was closed without a choice, so nothing
            // else happens.
            if (string.IsNullOrEmpty(PathFileZip))
            {
                frmParametriZip.Dispose();
                return;
            }
            var Motivazione = frmParametriZip.Motivazione;
            //Richiedo la firma mediante DigitalSign
            frm_DigitaSignLogin frmDigitSign = new frm_DigitaSignLogin(true, true);
            frmDigitSign.ShowDialog();
            ClsDigitalSign objClsDigitalSign = frmDigitSign.objDigitalSign;
            int idCertificatoFirmaDigitalSign = frmDigitSign.idCertificatoFirmaDigitalSign;
            // Package creation goes ahead only after the signature check succeeds; both dialogs
            // are disposed on this and every other exit path.
            if (!frmDigitSign.bChekFirmaDigitalSign)
            {
                var MessageFirma = "Firma non verificata." + Environment.NewLine + "Elaborazione sospesa";
                ClsGestioneMessaggi.GeneraErrore(this, "", MessageFirma, ClsStrutture.enumTipoErrore.Controllato);
                frmParametriZip.Dispose();
                frmDigitSign.Dispose();
                return;
            }
            // With notifications checked, the child index records of each selected document are
            // added as extra documents.
            if (chkNotifiche.Checked)
            {
                List<DocumentoConservazione> newLstDocumentiSelezionati = new List<DocumentoConservazione>();
                foreach (DocumentoConservazione doc in lstDocumentiSelezionati)
                {
                    var objIndiciConser = ClsAS_IndiciConser.GetAllByPadre(doc.CodiceDitta, doc.idCategoria, doc.idDocumento);
                    if (objIndiciConser != null)
                    {
                        foreach (var dr in objIndiciConser)
                        {
                            DocumentoConservazione objDocumentoConservazioneFigli = new DocumentoConservazione();
                            objDocumentoConservazioneFigli.nomeFile = dr.NomeFile;
                            objDocumentoConservazioneFigli.IdLotto = dr.CodiceLotto.Value;
                            objDocumentoConservazioneFigli.CodiceDitta = dr.CodiceDitta;
                            objDocumentoConservazioneFigli.idCategoria = dr.IdCategoria.Value;
                            objDocumentoConservazioneFigli.idDocumento = dr.IdCampo.Value;
                            // A child is added only if no document with the same lot and trimmed,
                            // case-insensitive file name is already in the selection or in the
                            // pending list, so "A.pdf" and " a.PDF" count as one file.
                            if (lstDocumentiSelezionati.Find(x => x.IdLotto == objDocumentoConservazioneFigli.IdLotto && x.nomeFile.Trim().ToLower() == objDocumentoConservazioneFigli.nomeFile.Trim().ToLower()) == null)
                            {
                                if (newLstDocumentiSelezionati.Find(y => y.IdLotto == objDocumentoConservazioneFigli.IdLotto && y.nomeFile.Trim().ToLower() == objDocumentoConservazioneFigli.nomeFile.Trim().ToLower()) == null)
                                {
                                    newLstDocumentiSelezionati.Add(objDocumentoConservazioneFigli);
                                }
                            }
                        }
                    }
                }
                // Children are appended after the scan so the list is not changed while it is
                // being enumerated; they stay in lstDocumentiSelezionati even when creation then
                // fails.
                foreach (var itemvaluenewLstDocumentiSelezionati in newLstDocumentiSelezionati)
                {
                    lstDocumentiSelezionati.Add(itemvaluenewLstDocumentiSelezionati);
                }
            }
            if (!ClsPacchettoDistribuzione.CreaPacchettoDistribuzione(lstDocumentiSelezionati, objClsDigitalSign,
                idCertificatoFirmaDigitalSign, frmDigitSign.bApplicaMarcheTemporali, PathFileZip, Motivazione, ref message))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", message);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.elm_PacchettoCreatoCorrettamenteInPercorso);
                // Only a successful package clears the selection; after a failure the selection,
                // including any added children, stays for another attempt.
                ResetDocumentiSelezionati();
                frmParametriZip.Dispose();
                frmDigitSign.Dispose();
                return;
            }
            frmParametriZip.Dispose();
            frmDigitSign.Dispose();
        }

        /// <summary>
        /// Only unchecks the grid cells; documents already saved in lstDocumentiSelezionati remain
        /// selected.
        /// </summary>
        private void btnDeSelezionatutti_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            foreach (GridViewRowInfo item in grdMetadatiIndici.Rows)
            {
                item.Cells["Seleziona"].Value = false;
            }
        }

        /// <summary>
        /// Only checks the grid cells; btnSalvaSelezione must still be used to add them to the
        /// selection.
        /// </summary>
        private void btnSelezionatutti_Click(object sender, EventArgs e)
        {
            radMenu.Focus();
            foreach (GridViewRowInfo item in grdMetadatiIndici.Rows)
            {
                item.Cells["Seleziona"].Value = true;
            }
        }

        private void btnSalvaSelezione_Click(object sender, EventArgs e)
        {
            // Commits any checkbox edit still in progress so that the last click is included in
            // the values read below.
            grdMetadatiIndici.EndEdit();
            foreach (GridViewRowInfo item in grdMetadatiIndici.Rows)
            {
                // A null cell value counts as unchecked.
                if (item.Cells["Seleziona"].Value != null && (bool)item.Cells["Seleziona"].Value == true)
                {
                    DocumentoConservazione doc = new DocumentoConservazione();
                    doc.nomeFile = item.Cells["NomeFile"].Value.ToString();
                    doc.IdLotto = (int)item.Cells["CodiceLotto"].Value;
                    doc.CodiceDitta = item.Cells["CodiceDitta"].Value.ToString();
                    doc.idCategoria = (int)item.Cells["IdCategoria"].Value;
                    doc.idDocumento = (int)item.Cells["IdCampo"].Value;
                    // Duplicates are skipped by lot and normalised file name, so saving the same
                    // rows again, or after a new search, does not inflate the count.
                    if (lstDocumentiSelezionati.Find(x => x.IdLotto == doc.IdLotto && x.nomeFile.Trim().ToLower() == doc.nomeFile.Trim().ToLower()) == null)
                    {
                        lstDocumentiSelezionati.Add(doc);
                    }
                }
            }
            txtNumDocSelezionati.Text = lstDocumentiSelezionati.Count().ToString();
        }

        /// <summary>
        /// Rebuilds the filter controls for the current type, which puts every operator back to its
        /// default, and clears the grid, the count box and the row limit; the saved selection list
        /// is not touched.
        /// </summary>
        private void btnFiltraRimuovi_Click(object sender, EventArgs e)
        {
            grdMetadatiIndici.DataSource = null;
            if (ddlTipologiaDocumento.SelectedValue == null)
                return;
            string selTipologiaDocumento = ddlTipologiaDocumento.SelectedValue.ToString();
            int TipologiaDocumento = 0;
            if (int.TryParse(selTipologiaDocumento, out TipologiaDocumento))
            {
                VisualizzaFiltriTipoDocumento(TipologiaDocumento);
            }
            txtNumDocSelezionati.Text = string.Empty;
            txtTop.Text = string.Empty;
        }

        private void btnAnnullaSelezione_Click(object sender, EventArgs e)
        {
            ResetDocumentiSelezionati();
        }

        /// <summary>
        /// Replaces the selection with a new empty list and shows a count of 0.
        /// </summary>
        private void ResetDocumentiSelezionati()
        {
            lstDocumentiSelezionati = new List<DocumentoConservazione>();
            txtNumDocSelezionati.Text = "0";
        }


        /// <summary>
        /// Opens the file of the double-clicked data row in a viewer through a temporary copy,
        /// which is deleted once the viewer closes.
        /// </summary>
        private void grdMetadatiIndici_CellDoubleClick(object sender, GridViewCellEventArgs e)
        {
            if (!(e.Row is GridViewDataRowInfo) || e.Row.Cells["NomeFile"].Value == null)
                return;
            //Recupero il path dell'applicazione
            var pathApp = ClsFramework.PATH_APPLICAZIONE + "\\App";
            if (!ClsGestoreFiles.EsistenzaCartella(pathApp))
            {
                ClsGestioneMessaggi.GeneraErrore("", "", clsErrori.enumTipoErrore.elm_PercorsoVisualizzazioneFileNonTrovato);
                return;
            }
            //Creo la cartella di view e elimino il contenuto
            var directory_tmp = "PdD_Tmp_View";
            // The temporary folder is deleted and recreated so that it holds only the file being
            // viewed.
            if (ClsGestoreFiles.EsistenzaCartella(Path.Combine(pathApp, directory_tmp)))
            {
                ClsGestoreFiles.DeleteDirectory(Path.Combine(pathApp, directory_tmp));
            }
            if (!ClsGestoreFiles.CreaCartellaSeInesistente(pathApp, directory_tmp))
            {
                ClsGestioneMessaggi.GeneraErrore("", "", clsErrori.enumTipoErrore.esc_CreazioneCartellaNonRiuscita, ClsStrutture.enumTipoErrore.NonControllato, directory_tmp);
                return;
            }
            directory_tmp = Path.Combine(pathApp, directory_tmp);
            //Copio il file dalla cartella di appoggio con la firma digitale
            string _path = e.Row.Cells["NomeFile"].Value.ToString();
            var Destinazione = Path.Combine(directory_tmp, _path);
            ClsASLottiTestata originalOut = ClsASLottiTestata.GetByPk((int)e.Row.Cells["CodiceLotto"].Value);
            // Lots in state "F" with no PDA_Stato take the signed file from the document record;
            // every other lot takes it from the versamento package folder.
            if (originalOut.Stato == "F" && (originalOut.PDA_Stato == null || originalOut.PDA_Stato == ""))
            {
                var idCategoria = e.Row.Cells["IdCategoria"].Value.ToString();
                var idCampo = e.Row.Cells["IdCampo"].Value.ToString();
                int val2 = 0;
                int val3 = 0;
                if (int.TryParse(idCategoria, out val2) && int.TryParse(idCampo, out val3))
                {
                    ClsGestoreFiles.CopiaFile(ClsDocumento.GetDocumentoById(val2, val3, false).PathCompletoFileFirmato, Destinazione, TipoImpersonator.Conservazione);
                }
            }
            else
            {
                ClsRALVENIAParametri CommonParameters = ClsRALVENIAParametri.GetRecordParametri();
                if (string.IsNullOrEmpty(CommonParameters.PathPacchettiVersamento))
                {
                    ClsGestioneMessaggi.GeneraErrore("", "", clsErrori.enumTipoErrore.esc_PathPacchettiVersamentoNoTrovato);
                    return;
                }
                if (!ClsGestoreFiles.EsistenzaCartella(CommonParameters.PathPacchettiVersamento, true))
                {
                    ClsGestioneMessaggi.GeneraErrore("", "", clsErrori.enumTipoErrore.elm_PercorsoPacchettiVersamentoNoTrovato, ClsStrutture.enumTipoErrore.NonControllato, CommonParameters.PathPacchettiVersamento);
                    return;
                }
                var Dir_Elenco = originalOut.AnnoImpostaImprontaInf.ToString() + "_PDA";
                var Path_Elenco = Path.Combine(CommonParameters.PathPacchettiVersamento, Dir_Elenco);
                Dir_Elenco = originalOut.AnnoImpostaImprontaInf.ToString() + "_PDA_" + String.Format("{0:000000000}", originalOut.Codice);
                var Path_Elenco_Actual = Path.Combine(Path.Combine(Path_Elenco, Dir_Elenco), _path);
                // When the file is not found nothing is copied, and the viewer check below then
                // skips opening it.
                if (ClsGestoreFiles.EsistenzaFile(Path_Elenco_Actual, true))
                {
                    ClsGestoreFiles.CopiaFile(Path_Elenco_Actual, Destinazione, TipoImpersonator.Conservazione);
                }
            }
            //Visualizzo il file
            if (ClsGestoreFiles.EsistenzaFile(Destinazione))
            {
                frmVisualizzatoreFileFirmato frm = new frmVisualizzatoreFileFirmato(Destinazione, directory_tmp);
                frm.ShowDialog();
                frm.Dispose();
            }
            ClsGestoreFiles.DeleteFile(Destinazione);
        }

        /// <summary>
        /// Only the "Seleziona" checkbox column can be edited; edits to every other column are
        /// cancelled.
        /// </summary>
        private void grdMetadatiIndici_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "Seleziona")
            {
                e.Cancel = true;
            }
        }

        private void splitPanel2_Click(object sender, EventArgs e)
        {

        }

        private void btnVisualizzaIPdD_Click(object sender, EventArgs e)
        {
            try
            {
                // Loads the IPdD index documents and opens the viewer only when there is at least
                // one; otherwise an informational message is shown.
                Dictionary<int, List<int>> lst = ClsAS_IndiciPacchetti.GetAllDocByTipo(ClsAS_IndiciPacchetti.TipoDoc.IPdD.ToString());
                if (lst.Count > 0)
                {
                    frm_Visualizzatore form = new frm_Visualizzatore(lst, true);
                    form.WindowState = FormWindowState.Normal;
                    form.ShowDialog();
                    form.Dispose();
                }
                else
                {
                    String message = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.elm_NOnecessarioElencoConservazionePerLotto);
                    ClsGestioneMessaggi.GeneraErrore(null, "", message, ClsStrutture.enumTipoErrore.Controllato);
                }
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.esc_Indici_Elenchi_Conservazione_Dettaglio, ClsStrutture.enumTipoErrore.Controllato, exc.ToString());
            }
        }
        #endregion
    }
}
