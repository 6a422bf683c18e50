/*
 * Lets the user map six document fields (date, number, series, type, customer, customer business
 * name) to field numbers of a category. The constructor takes the entity to edit. On load, the
 * dropdowns are filled with the fields of the entity's CodCategoria, and SelectValue then selects
 * the entity's current values. Saving parses each selected value back into the same entity and
 * closes the form. Restoring reapplies the entity's values, discarding unsaved choices.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreFramework;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_DataEntryDettaglio : TelerikBase
    {
        /// <summary>
        /// Replaced by the constructor argument; the parameterless constructor keeps this empty
        /// instance, so Load then queries with its default CodCategoria.
        /// </summary>
        private ClsFE_Entity currentOri = new ClsFE_Entity();
        private bool bAttivaEventi = true;     

        public frm_DataEntryDettaglio(ClsFE_Entity c)
        {
            InitializeComponent();          
            currentOri = c;          
        }

        /// <summary>
        /// Copies the six field-number mappings from objOri onto objDest, leaving every other
        /// property of objDest untouched.
        /// </summary>
        private void LoadDoc(ClsFE_Entity objDest, ClsFE_Entity objOri)
        {
            objDest.NumCampoDocCliente = objOri.NumCampoDocCliente;
            objDest.NumCampoDocClienteRagioneSociale = objOri.NumCampoDocClienteRagioneSociale;
            objDest.NumCampoDocData = objOri.NumCampoDocData;
            objDest.NumCampoDocNum = objOri.NumCampoDocNum;
            objDest.NumCampoDocSerie = objOri.NumCampoDocSerie;
            objDest.NumCampoDocTipo = objOri.NumCampoDocTipo;
        }
        public  frm_DataEntryDettaglio()
        {
            InitializeComponent();
        }
        private void frm_DataEntryDettaglio_Load(object sender, EventArgs e)
        {
            bAttivaEventi = false;

            ClsCategoria clsCat = new ClsCategoria(null);
            // This result only feeds the date dropdown; loadcombo runs the same query again for
            // each of the five other dropdowns.
            var listaTipo = clsCat.GetByCodice(currentOri.CodCategoria);


            loadcombo(clsCat, this.ddlNumCampoDocClienteRagioneSociale);
           
            loadcombo(clsCat, this.ddlNumCampoDocNum);
           
            loadcombo(clsCat, this.ddlNumCampoDocSerie);
           
            loadcombo(clsCat, this.ddlNumCampoDocTipo);
         
            loadcombo(clsCat, this.ddlNumCampoDocCliente);


            List<CorpoCategoria> listaTmp = new List<CorpoCategoria>();
            // Only fields whose Tipo is "D", compared case-insensitively via ToUpper, are offered
            // for the date mapping.
            foreach (CorpoCategoria item in listaTipo )
            {
                if (item.Tipo.ToUpper().Equals("D"))
                    listaTmp.Add(item);
            }
            

            ddlNumCampoDocData.DisplayMember = "Descrizione";
            ddlNumCampoDocData.ValueMember = "NumCampo";
            ddlNumCampoDocData.DataSource = listaTmp;
            // The blank item, value "", is what SelectValue picks when the date mapping is null.
            ddlNumCampoDocData.Items.Add(new RadListDataItem("", ""));


            SelectValue();
            bAttivaEventi = true;
        }

        /// <summary>
        /// Binds every field of the category, unfiltered, showing Descrizione and using NumCampo as
        /// the value, then appends a blank entry.
        /// </summary>
        private void loadcombo(ClsCategoria c ,RadDropDownList ddl)
        {
            var listaTipo = c.GetByCodice(currentOri.CodCategoria);

            ddl.DisplayMember = "Descrizione";
            ddl.ValueMember = "NumCampo";
            ddl.DataSource = listaTipo;
            ddl.Items.Add(new RadListDataItem("", ""));
        }
        private void btnEsci_Click(object sender, EventArgs e)
        {

            this.Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Each mapping is reset to null before parsing, so a null selection or a value that is
            // not an integer (such as the blank item's "") saves as null; a selected NumCampo of 7
            // saves as 7.
            int valoreIntero = 0;
            currentOri.NumCampoDocData = null;
            if (ddlNumCampoDocData.SelectedValue != null)
            {
                if (int.TryParse(ddlNumCampoDocData.SelectedValue.ToString(), out valoreIntero))
                    currentOri.NumCampoDocData = valoreIntero;
            }
            currentOri.NumCampoDocNum = null;
            if (ddlNumCampoDocNum.SelectedValue != null)
            {
                if (int.TryParse(ddlNumCampoDocNum.SelectedValue.ToString(), out valoreIntero))
                    currentOri.NumCampoDocNum = valoreIntero;
            }
            currentOri.NumCampoDocSerie = null;
            if (ddlNumCampoDocSerie.SelectedValue != null)
            {
                if (int.TryParse(ddlNumCampoDocSerie.SelectedValue.ToString(), out valoreIntero))
                    currentOri.NumCampoDocSerie = valoreIntero;
            }
            currentOri.NumCampoDocClienteRagioneSociale = null;
            if (ddlNumCampoDocClienteRagioneSociale.SelectedValue != null)
            {
                if (int.TryParse(ddlNumCampoDocClienteRagioneSociale.SelectedValue.ToString(), out valoreIntero))
                    currentOri.NumCampoDocClienteRagioneSociale = valoreIntero;
            }
            currentOri.NumCampoDocCliente = null;
            if (ddlNumCampoDocCliente.SelectedValue != null)
            {
                if (int.TryParse(ddlNumCampoDocCliente.SelectedValue.ToString(), out valoreIntero))
                    currentOri.NumCampoDocCliente = valoreIntero;
            }
            currentOri.NumCampoDocTipo = null;
            if (ddlNumCampoDocTipo.SelectedValue != null)
            {
                if (int.TryParse(ddlNumCampoDocTipo.SelectedValue.ToString(), out valoreIntero))
                    currentOri.NumCampoDocTipo = valoreIntero;
            }

            // Edits reach the caller only through currentOri; no DialogResult is set here.
            this.Close();
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            SelectValue();
        }
        /// <summary>
        /// Only the date dropdown maps null to the blank item's ""; the other five receive the
        /// nullable value as it is.
        /// </summary>
        private void SelectValue()
        {
            if (currentOri.NumCampoDocData != null)
                ddlNumCampoDocData.SelectedValue = currentOri.NumCampoDocData;
            else
                ddlNumCampoDocData.SelectedValue = "";
            ddlNumCampoDocClienteRagioneSociale.SelectedValue = currentOri.NumCampoDocClienteRagioneSociale;
            ddlNumCampoDocNum.SelectedValue = currentOri.NumCampoDocNum;
            ddlNumCampoDocSerie.SelectedValue = currentOri.NumCampoDocSerie;
            ddlNumCampoDocTipo.SelectedValue = currentOri.NumCampoDocTipo;
            ddlNumCampoDocCliente.SelectedValue = currentOri.NumCampoDocCliente;
        }

    }
}
