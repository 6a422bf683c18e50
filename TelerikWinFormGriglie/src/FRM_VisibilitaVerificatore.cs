/*
 * Maintains a list of document type code and year pairs. The grid shows the stored rows, the
 * drop-down and year box add a pair, and the menu deletes either the current row or every loaded
 * row. Each change goes through the row's own Insert or Delete, and then LoadGriglia reloads the
 * visibiltaVeri field and rebinds the grid to it. The form's size is read on load and saved on
 * close under the same login and key.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using UtilityInterfaccia;
using GestoreMessaggi;
using Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class frm_VisibilitaVerificatore : TelerikBase
    {
        private const string NomeClasse = "frm_VisibilitaVerificatore";

        /// <summary>
        /// Holds the collection last bound to the grid. LoadGriglia replaces it and
        /// btnEliminaTutte_Click deletes from it, so it has to be reloaded after every change.
        /// </summary>
        ClsAS_VisibilitaVerificatore_Collection visibiltaVeri = new ClsAS_VisibilitaVerificatore_Collection();
        public ClsRecent rec = new ClsRecent();
        
        public frm_VisibilitaVerificatore()
        {
            InitializeComponent();
        }

        private void frm_VisibilitaVerificatore_Load(object sender, EventArgs e)
        {

            NomeMetodo = "frmImpostazioniOutlook_Load";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The combo is filled before the grid. If either step throws, control jumps to the
                // catch and the saved size is not applied.
                LoadComboTipologia();

                LoadGriglia();

                int w, h;
                // GetRecent returning false leaves the designer size of 692 by 466 and the
                // CenterScreen start position in place. The key string must match the one
                // FormClosed writes.
                if (rec.GetRecent(ClsFramework.Login, "FORM_VISIBILITA_VERIFICATORE", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                // Errore inaspettato!
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString());
            }
        }
        private void frm_VisibilitaVerificatore_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmAssociazioneMultipla_FormClosed";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Writes the current size under the same login and key that Load reads back.
                rec.SetRecent(ClsFramework.Login, "FORM_VISIBILITA_VERIFICATORE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                // Errore inaspettato!
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString());
            }
        }


        private bool LoadComboTipologia()
        {
            NomeMetodo = "LoadComboTipologia";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                TestaCategoria teCat = new TestaCategoria(this);
                this.ddlTipodocumento.Width = 200;
                this.ddlTipodocumento.DisplayMember = "Descrizione";
                this.ddlTipodocumento.ValueMember = "Codice";
                // Items display Descrizione and expose Codice as SelectedValue, which
                // cmdAggiungi_Click parses as an int type code.
                this.ddlTipodocumento.DataSource = TestaTipoDocumento.GetAllCollection();
                return true;
            }
            catch (Exception ex)
            {
                // Errore inaspettato!
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Fatal);
                return false;
            }
        }

        private void LoadGriglia()
        {
            visibiltaVeri = ClsAS_VisibilitaVerificatore.GetAllDatatableWithDesc();
            this.grGrid.DataSource = visibiltaVeri;
        }

        private void txtAnno_TextChanging(object sender, TextChangingEventArgs e)
        {
            // Cancelling rejects the keystroke or paste, so the box only ever holds text that
            // IsAnno accepts.
            e.Cancel = !IsAnno(e.NewValue);
        }
        /// <summary>
        /// Empty or null text is accepted so the box can be cleared. Otherwise the text must parse
        /// as an Int32 and be at most four characters long. For example, "2024" passes, "20245" and
        /// "abc" fail, and "-1" passes because it parses and has two characters.
        /// </summary>
        private bool IsAnno(string text)
        {
            bool ret = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                {
                    int anno = 0;
                    if (!Int32.TryParse(text, out anno))
                    {
                        return false;
                    }

                    if (text.Length > 4)
                    {
                        ret = false;
                    }
                }
            }
            catch
            {
                ret = false;
            }
            return ret;
        }
        private void cmdAggiungi_Click(object sender, EventArgs e)
        {
            if (ddlTipodocumento.SelectedValue != null)
            {
                int codiceTipo = 0;
                if (int.TryParse(ddlTipodocumento.SelectedValue.ToString(), out codiceTipo))
                {
                    // An empty year box stores 9999 as the year.
                    int anno = 9999;
                    if (txtAnno.Text != string.Empty)
                    {
                        int.TryParse(this.txtAnno.Text, out anno);
                    }

                    ClsAS_VisibilitaVerificatore tipo = ClsAS_VisibilitaVerificatore.GetByPk(codiceTipo, anno);
                    // A pair that already exists is skipped with no message and no reload.
                    if (tipo == null)
                    {
                        ClsAS_VisibilitaVerificatore vis = new ClsAS_VisibilitaVerificatore();
                        vis.Anno = anno;
                        vis.CodiceTipoDocumento = codiceTipo;
                        string strErrore = "";
                        // On failure the error is shown and the grid is left unchanged.
                        if (!vis.Insert(ref strErrore))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", strErrore, ClsStrutture.enumTipoErrore.Fatal);
                            return;
                        }
                        LoadGriglia();
                    }
                }
            }
        }
        private void btnEliminaTutte_Click(object sender, EventArgs e)
        {
            NomeMetodo = "LoadComboTipologia";
            string strChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A failed delete is reported and the loop moves on to the next row. The grid is
                // reloaded once at the end.
                foreach (ClsAS_VisibilitaVerificatore i in visibiltaVeri)
                {
                    string strErrore = "";
                    if (!i.Delete(out strErrore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, strChiamante, strErrore, ClsStrutture.enumTipoErrore.Fatal);
                    }
                }
                LoadGriglia();
            }
            catch (Exception ex)
            {
                // Errore inaspettato!
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Fatal);
            }
        }
        private void tlbCancella_Click(object sender, EventArgs e)
        {
            // The cast relies on LoadGriglia having bound a
            // ClsAS_VisibilitaVerificatore_Collection to the grid.
            ClsAS_VisibilitaVerificatore_Collection lista = (ClsAS_VisibilitaVerificatore_Collection)this.grGrid.DataSource;
            if (lista == null || lista.Count == 0)
                return;

            // Only the current row is deleted, even though the grid allows multiple selection.
            ClsAS_VisibilitaVerificatore ass = (ClsAS_VisibilitaVerificatore)this.grGrid.CurrentRow.DataBoundItem;
            string strErrore = "";
            if (!ass.Delete(out strErrore))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", strErrore);
                return;
            }

            LoadGriglia();
        }
        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }




    }
}
