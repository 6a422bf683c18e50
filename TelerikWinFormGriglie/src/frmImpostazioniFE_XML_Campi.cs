/*
 * Maps the fields of a chosen category onto fields of the electronic invoice XML and saves that
 * mapping together with an XML version. Load binds the grid's combo column to the list of XML
 * fields and fills the category drop-down. Each category change reloads the version and the detail
 * collection into the grid. btnSalva_Click then writes back that same collection with the version
 * typed in the box. The feDettaglio field is the state shared between the selection handler and
 * the save.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Mappatura dei campi di una categoria sui campi dell'XML della fattura elettronica
    /// </summary>
    public class frmImpostazioniFE_XML_Campi : TelerikBase
    {
        private const string NomeClasse = "frmImpostazioniFE_XML_Campi";
        /// <summary>
        /// Shown in the version box when no FE header exists for the chosen category.
        /// </summary>
        private const string VersioneXmlPredefinita = "1.2";

        /// <summary>
        /// Replaced on every category change. The grid edits the rows of this collection, and
        /// btnSalva_Click saves this same instance.
        /// </summary>
        private Cls_FE_Mappature_Dettaglio_Collection feDettaglio = new Cls_FE_Mappature_Dettaglio_Collection();

        private RadLabel lblCategoria;
        private RadDropDownList cmbCategoria;
        private RadLabel lblVersione;
        private RadTextBox txtVersione;
        private RadGridView grGrid;
        private RadButton btnSalva;
        private RadButton btnEsci;

        public frmImpostazioniFE_XML_Campi()
        {
            InitializeComponent();
        }

        private void frmImpostazioniFE_XML_Campi_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmImpostazioniFE_XML_Campi_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                GridViewComboBoxColumn cb = (GridViewComboBoxColumn)grGrid.Columns["FE_Codice_Campo"];
                cb.DataSource = Cls_FE_Campi_Import.GetAllCollection();
                cb.DisplayMember = "Descizione";
                cb.ValueMember = "FE_Codice_Campo";

                // DisplayMember and ValueMember are set before DataSource, so once items are bound
                // SelectedValue already yields Codice, which the handlers convert to int.
                cmbCategoria.DisplayMember = "Descrizione";
                cmbCategoria.ValueMember = "Codice";
                cmbCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        private void cmbCategoria_SelectedIndexChanged(object sender, EventArgs e)
        {
            NomeMetodo = "cmbCategoria_SelectedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Null while no item is selected; in that case neither the version nor the grid is
                // reloaded.
                if (cmbCategoria.SelectedValue == null)
                    return;
                int codiceCategoria = Convert.ToInt32(cmbCategoria.SelectedValue);
                txtVersione.Text = VersioneXmlPredefinita;
                // Every header is scanned. The last one whose CodiceCategoria matches sets the
                // version, and with no match the default set above stays.
                foreach (Cls_FE_Mappatura_Testata testata in Cls_FE_Mappatura_Testata.GetAllCollection())
                {
                    if (testata.CodiceCategoria == codiceCategoria)
                        txtVersione.Text = testata.versioneXML;
                }
                feDettaglio = Cls_FE_Mappature_Dettaglio.GetCampiCategoriaFEDettagli(codiceCategoria);
                grGrid.DataSource = feDettaglio;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            if (cmbCategoria.SelectedValue == null)
                return;
            // Commits any cell still being edited, so its value reaches feDettaglio before the
            // save reads it.
            grGrid.EndEdit();
            string errore = string.Empty;
            // The out errore text is shown only when Salva returns false; on success an info
            // message is shown instead.
            if (Cls_FE_Mappature_Dettaglio.Salva(feDettaglio, Convert.ToInt32(cmbCategoria.SelectedValue), txtVersione.Text, out errore))
                ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(NomeClasse, "btnSalva_Click"), clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO, ClsStrutture.enumTipoErrore.Info);
            else
                ClsGestioneMessaggi.GeneraErrore(this, GetChiamante(NomeClasse, "btnSalva_Click"), errore, ClsStrutture.enumTipoErrore.Critico);
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            GridViewTextBoxColumn colCampoCategoria = new GridViewTextBoxColumn();
            GridViewComboBoxColumn colCampoXml = new GridViewComboBoxColumn();
            this.lblCategoria = new RadLabel();
            this.cmbCategoria = new RadDropDownList();
            this.lblVersione = new RadLabel();
            this.txtVersione = new RadTextBox();
            this.grGrid = new RadGridView();
            this.btnSalva = new RadButton();
            this.btnEsci = new RadButton();
            this.SuspendLayout();
            // 
            // lblCategoria, cmbCategoria, lblVersione, txtVersione
            // 
            this.lblCategoria.Location = new System.Drawing.Point(12, 15);
            this.lblCategoria.Text = "Categoria";
            this.cmbCategoria.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbCategoria.Location = new System.Drawing.Point(90, 12);
            this.cmbCategoria.Name = "cmbCategoria";
            this.cmbCategoria.Size = new System.Drawing.Size(280, 20);
            this.cmbCategoria.TabIndex = 0;
            this.cmbCategoria.SelectedIndexChanged += (s, e) => cmbCategoria_SelectedIndexChanged(s, EventArgs.Empty);
            this.lblVersione.Location = new System.Drawing.Point(390, 15);
            this.lblVersione.Text = "Versione XML";
            this.txtVersione.Location = new System.Drawing.Point(480, 12);
            this.txtVersione.Name = "txtVersione";
            this.txtVersione.Size = new System.Drawing.Size(92, 20);
            this.txtVersione.TabIndex = 1;
            // 
            // grGrid
            // 
            colCampoCategoria.FieldName = "nomeCampoCategoria";
            colCampoCategoria.HeaderText = "Campo categoria";
            colCampoCategoria.Name = "nomeCampoCategoria";
            colCampoCategoria.ReadOnly = true;
            colCampoXml.FieldName = "FE_Codice_Campo";
            colCampoXml.HeaderText = "Campo XML fattura elettronica";
            colCampoXml.Name = "FE_Codice_Campo";
            this.grGrid.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.grGrid.Location = new System.Drawing.Point(12, 44);
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AutoGenerateColumns = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grGrid.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colCampoCategoria, colCampoXml });
            this.grGrid.Name = "grGrid";
            this.grGrid.Size = new System.Drawing.Size(560, 340);
            this.grGrid.TabIndex = 2;
            // 
            // btnSalva, btnEsci
            // 
            this.btnSalva.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnSalva.Location = new System.Drawing.Point(394, 394);
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Size = new System.Drawing.Size(86, 24);
            this.btnSalva.TabIndex = 3;
            this.btnSalva.Text = "&Salva";
            this.btnSalva.Click += new EventHandler(this.btnSalva_Click);
            this.btnEsci.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnEsci.Location = new System.Drawing.Point(486, 394);
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Size = new System.Drawing.Size(86, 24);
            this.btnEsci.TabIndex = 4;
            this.btnEsci.Text = "&Esci";
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            // 
            // frmImpostazioniFE_XML_Campi
            // 
            this.ClientSize = new System.Drawing.Size(584, 430);
            this.Controls.Add(this.lblCategoria);
            this.Controls.Add(this.cmbCategoria);
            this.Controls.Add(this.lblVersione);
            this.Controls.Add(this.txtVersione);
            this.Controls.Add(this.grGrid);
            this.Controls.Add(this.btnSalva);
            this.Controls.Add(this.btnEsci);
            this.Name = "frmImpostazioniFE_XML_Campi";
            this.Text = "Impostazioni campi XML fattura elettronica";
            this.Load += new EventHandler(this.frmImpostazioniFE_XML_Campi_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
