/*
 * Lets the user pick a fascicolo from a dropdown or a search dialog, list its categories in a
 * multi-select grid, and import the chosen categories through ClsFascicolo.ImportFascicolo
 * alongside the form's own fascicolo IdFascicolo. Choosing a fascicolo, on load, from the dropdown
 * or from the search, always ends in Selezione, which reloads the grid's binding source. Saving
 * gathers the selected grid rows, checks them in valida against the workflow of IdFascicolo, asks
 * for confirmation and then imports. bImportEffettuato records whether an import succeeded before
 * the form closed.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using Utility;
using UtilityInterfaccia;
using Telerik.WinControls.UI.Docking;

namespace TelerikWinFormGriglie
{
    public partial class FrmSelezionaFascicoloCategoriaImport : TelerikBase
    {
        /// <summary>
        /// Code of the form's own fascicolo; it is passed to the import as the third argument and
        /// may never equal the fascicolo picked through the search button.
        /// </summary>
        private int IdFascicolo;
        /// <summary>
        /// Set to true only after ImportFascicolo reports success; otherwise it keeps its default
        /// of false.
        /// </summary>
        public bool bImportEffettuato;
        public Dictionary<int, string> dElencoFascicoliAssociabili = new Dictionary<int, string>();

        public FrmSelezionaFascicoloCategoriaImport(Dictionary<int, string> _dElencoFascicoliAssociabili,int _IdFascicolo)
        {
            dElencoFascicoliAssociabili = _dElencoFascicoliAssociabili;
            IdFascicolo = _IdFascicolo;
            InitializeComponent();
        }

        private void FrmSelezionaFascicoloCategoriaImport_Load(object sender, EventArgs e)
        {
            if (dElencoFascicoliAssociabili != null && dElencoFascicoliAssociabili.Count > 0)
            {
                // The dictionary is wrapped in a BindingSource so each KeyValuePair becomes an
                // item, showing Value (the description) and returning Key (the code) as
                // SelectedValue.
                ddlFascicoliImportabili.DataSource = new BindingSource(dElencoFascicoliAssociabili, null);
                ddlFascicoliImportabili.DisplayMember = "Value";
                ddlFascicoliImportabili.ValueMember = "Key";
                ddlFascicoliImportabili.Enabled = true;
                // Called explicitly so the grid shows the categories of the first entry as soon as
                // the form opens.
                Selezione();
            }
            else
            {
                // With no candidates the dropdown stays disabled and the grid stays empty until a
                // fascicolo is chosen through the search button.
                ddlFascicoliImportabili.Enabled = false;
            }
        }

        private void ddlCategorie_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            
        }

        private void ddlFascicoliImportabili_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            Selezione();
        }

        private void Selezione()
        {
            try
            {
                int idFascicoloSelezionato = 0;
                // If the value does not parse, the id stays 0 and categories are still requested
                // for 0.
                int.TryParse(ddlFascicoliImportabili.SelectedValue.ToString(), out idFascicoloSelezionato);
                // Replacing the DataSource rebinds grdCategorie, whose single column shows
                // DescrizioneCategoria.
                categoriaBindingSource.DataSource = TestaCategoria.GetListaCategorieByFascicolo(idFascicoloSelezionato);
            }
            catch (Exception e)
            { }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        { 
            try
            {
                // Builds the list shown in the confirmation; for selected categories A and B it
                // becomes newline, A, newline, B, newline.
                string Selezione = Environment.NewLine;
                List<Categoria> lstCategorieDImportare = new List<Categoria>();
                // The grid allows multiple selection, so every selected row contributes its bound
                // Categoria.
                foreach (GridViewRowInfo categoriaSelezionata in grdCategorie.SelectedRows)
                {
                    Categoria t = (Categoria)categoriaSelezionata.DataBoundItem;
                    lstCategorieDImportare.Add(t);
                    Selezione = Selezione + t.DescrizioneCategoria + Environment.NewLine;

                }

                if (!valida(lstCategorieDImportare))
                    return;
                
                int idFascicoloDaImportare = 0;
                // Unlike Selezione, a value that does not parse stops the save with a
                // dropdown-not-set error.
                if (! int.TryParse(ddlFascicoliImportabili.SelectedValue.ToString(), out idFascicoloDaImportare))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DDL_NON_IMPOSTATA);
                    return;
                }

                var fascicoloInArray = TestaFascicolo.GetByPk(IdFascicolo);
                // The confirmation names the selected categories and the description of
                // IdFascicolo's fascicolo; any answer other than Yes stops the save.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.SI_NO_STESSO_OGGETTO, Selezione, fascicoloInArray.Descrizione) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    return;

                string messaggio = "";
                // The checkbox decides whether documents are duplicated; messaggio is filled by
                // the import and shown in both outcomes.
                if (ClsFascicolo.ImportFascicolo(lstCategorieDImportare, idFascicoloDaImportare, IdFascicolo, chDuplicaFile.Checked, false, out messaggio))
                {
                    bImportEffettuato = true;
                    if (!string.IsNullOrEmpty(messaggio))
                        ClsGestioneMessaggi.GeneraErrore(this, "", messaggio, ClsStrutture.enumTipoErrore.INFORMATION);
                    // The form closes only on success, so on failure the user can change the
                    // selection and try again.
                    Close();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", messaggio, ClsStrutture.enumTipoErrore.INFORMATION);
                }
            }
            catch(Exception ex)
            {
                 // Shows the inner exception when one exists, otherwise the exception itself.
                 ClsGestioneMessaggi.GeneraErrore(this, "", "Errore: " + (ex.InnerException ?? ex).ToString(), ClsStrutture.enumTipoErrore.INFORMATION);
            }
        }

        /// <summary>
        /// Returns false after showing the matching message when no category is selected,
        /// IdFascicolo's fascicolo is not found, or the workflow does not allow a selected
        /// category.
        /// </summary>
        private bool valida(List<Categoria> lstCategorieDImportare)
        {
            if (lstCategorieDImportare.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CATEGORIA_NON_SELEZIONATA);
                return false;
            }

            TestaFascicolo objFascicolo = TestaFascicolo.GetByPk(IdFascicolo);
            if (objFascicolo == null)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.FASCICOLO_PER_IMPORT_NULL);
                return false;
            }

            // The workflow check runs only when the fascicolo has a workflow, the workflow record
            // exists and its flgBloccoFascCat flag is false; in every other case validation
            // passes.
            if (objFascicolo.idWorkFlow.HasValue)
            {
                clsWF_MTesta objWorkflow = clsWF_MTesta.GetByPk(objFascicolo.idWorkFlow.Value);
                if (objWorkflow != null && !objWorkflow.flgBloccoFascCat)
                {
                    
                    string messaggio = "";
                    var CategorieAbilitate = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(objFascicolo.idWorkFlow.Value);
                    if (CategorieAbilitate == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.NESSUNA_CATEGORIA_COLLEGATA_WORKFLOW, ClsStrutture.enumTipoErrore.AVVISO, new string[] { objWorkflow.Descrizione }); return false;
                    }
                    else
                    {
                        foreach (var categoria in lstCategorieDImportare)
                        {
                            // A category is allowed when its idCategoria matches the CodiceTp of
                            // some workflow category entry.
                            var categoriaAttiva = CategorieAbilitate.FindAll(x => x.CodiceTp == categoria.idCategoria);
                            if (categoriaAttiva == null || categoriaAttiva.Count == 0)
                            {
                                // Every category that is not allowed is collected, so one message
                                // lists all of them instead of stopping at the first.
                                messaggio = messaggio + Environment.NewLine + " Categoria non prevista: " + categoria.DescrizioneCategoria;
                            }
                        }

                        if (!string.IsNullOrEmpty(messaggio))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.CATEGORIE_NON_CONFIGURATE_PER_WORKFLOW, ClsStrutture.enumTipoErrore.AVVISO, new string[] { objWorkflow.Descrizione, messaggio });

                            return false;
                        }
                    }

                }
            }
            return true;
        }

        private void btnSelezionaFascicolo_Click(object sender, EventArgs e)
        {
            var Search = new frmRicercaFascicolo(false);
            Search.ShowDialog();

            // Only the first code returned by the search is used; an empty result leaves the
            // dropdown and the grid unchanged.
            if (Search.Fascicoli != null)
            {
                TestaFascicolo objFascicolo = new TestaFascicolo(this);
                if (Search.Fascicoli.Count > 0)
                {
                    objFascicolo = TestaFascicolo.GetByPk(Search.Fascicoli[0]);
                    // Rejects a pick equal to the form's own fascicolo.
                    if (this.IdFascicolo == objFascicolo.Codice.Value)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", "Attenzione il fascicolo di origine e destinazione non possono essere coincidenti. ", ClsStrutture.enumTipoErrore.INFORMATION);
                        return;
                    }
                    var dt = new Dictionary<int, string>();
                    dt.Add(objFascicolo.Codice.Value,objFascicolo.Descrizione);
                    // The dropdown is rebound to just the picked fascicolo and disabled, so the
                    // original candidates are no longer offered.
                    ddlFascicoliImportabili.DataSource = new BindingSource(dt, null);
                    ddlFascicoliImportabili.DisplayMember = "Value";
                    ddlFascicoliImportabili.ValueMember = "Key";
                    ddlFascicoliImportabili.Enabled = false;
                    Selezione();
                }
            }
            Search.Dispose();
        }
    }
}
