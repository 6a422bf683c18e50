/*
 * Edits how the body rows of a category/document-type association map onto document-type fields,
 * showing them in a grid beside two dropdowns. The constructor fills the document-type and
 * grouping-class dropdowns from their full collections and preselects the codes held by the
 * association. It then binds the association's CorpoAssociazione list to the grid.
 * ValorizzaDataSource binds that list and adds three lookup combo columns; ImpostazioniGriglia
 * then hides, relabels, locks and orders the columns, so it must run after binding. Picking
 * another document type asks the user to confirm; iIndexTipoDocumento holds the last accepted
 * index so a refusal can revert. The Load and FormClosed handlers restore and store the window
 * size through ClsRecent.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;
using clsGridUtility = UtilityInterfaccia.ClsUtilityTelerik;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public partial class Frm_AssociaCampiArchSost : TelerikBase
    {
        /// <summary>
        /// Passed to GetChiamante to build the caller string that every catch block hands to
        /// GeneraErrore; the constructor also uses it as its own method name.
        /// </summary>
        private const string NomeClasse = "Frm_AssociaCampiArchSost";

        /// <summary>
        /// Working association that every method reads. Its TestaAssociazione.Codice drives the
        /// document-type check, its ClasseRaggruppamento preselects the grouping class, and its
        /// CorpoAssociazione feeds the grid.
        /// </summary>
        GestoreFramework.ClsAssCategoriaTipoDocumento clsAssCategoriaTipoDocumento;
        /// <summary>
        /// Holds the association reference passed in by the caller. Salva points it at the working
        /// association again.
        /// </summary>
        GestoreFramework.ClsAssCategoriaTipoDocumento clsAssParamCatTipoDocumento;

        /// <summary>
        /// Index of the last accepted document type. It is set in LoadTipoDocumento after
        /// preselection and again at the end of every SelectedIndexChanged call, and it is the
        /// target when the user refuses a change.
        /// </summary>
        int iIndexTipoDocumento;

        /// <summary>
        /// Replaces the working association without reloading the dropdowns or the grid; a later
        /// ReloadGrid call is needed for the grid to show it.
        /// </summary>
        public void SetClsAssociazione(ClsAssCategoriaTipoDocumento ass)
        {
            clsAssCategoriaTipoDocumento = ass;
        }

        public ClsAssCategoriaTipoDocumento GetClsAssociazione()
        {
            return clsAssCategoriaTipoDocumento;
        }

        /// <summary>
        /// Per-login store of the form's size, read on Load and written on FormClosed under the
        /// same key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public Frm_AssociaCampiArchSost(ClsAssCategoriaTipoDocumento clsAssCatTipoDocumento)
        {
            // NomeMetodo is inherited shared state that each method overwrites at entry. Because
            // chiamante is captured locally right away, each catch still reports its own method
            // even after nested calls change NomeMetodo.
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                InitializeComponent();

                // This instance is replaced on the lines below by the caller's association, so
                // both fields end up sharing the caller's object.
                clsAssCategoriaTipoDocumento = new ClsAssCategoriaTipoDocumento(this);
                clsAssParamCatTipoDocumento = clsAssCatTipoDocumento;
                clsAssCategoriaTipoDocumento = clsAssCatTipoDocumento;
                // Order matters: the document-type combo must have a selected value before
                // ReloadGrid, because ValorizzaDataSource uses it to choose which fields the
                // mapping column offers. LoadTipoDocumento also clears the grid rows, so it must
                // run before binding.
                LoadTipoDocumento();
                LoadClasseRaggruppamento();

                ReloadGrid(grd, clsAssCategoriaTipoDocumento.CorpoAssociazione);
            }
            catch (Exception ex)
            {
                // Any failure during setup is reported as a blocking error, and the form is still
                // constructed with whatever parts loaded.
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        private void cmbTipoDocumento_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            if (clsAssCategoriaTipoDocumento != null)
            {
                // Convert.ToInt32 turns a null SelectedValue into 0, so an empty selection is
                // compared against the header code as zero.
                if ((clsAssCategoriaTipoDocumento.TestaAssociazione.Codice != Convert.ToInt32(cmbTipoDocumento.SelectedValue)))
                {
                    // Fires only when the user picks a code that differs from the association's
                    // header code; choosing the header's own code passes straight through.
                    if (clsMessaggioCustom.show((clsErrori.enumTipoErrore.ModificaAssAttivaPerContenuti), ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        clsAssCategoriaTipoDocumento.EliminaAssociazioniEsistenti();
                    }
                    else
                    {
                        // Setting SelectedIndex raises this event again while the handler is
                        // attached, so the nested call repeats the check for the restored index.
                        // Example: index 2 accepted, user picks 5 and answers No, the index
                        // returns to 2 and iIndexTipoDocumento ends at 2.
                        cmbTipoDocumento.SelectedIndex = iIndexTipoDocumento;
                    }
                }
            }
            // Runs after either branch, so the next refusal reverts to the most recently accepted
            // selection.
            iIndexTipoDocumento = cmbTipoDocumento.SelectedIndex;
        }

        private void Frm_AssociaCampiArchSost_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_AssociaCampiArchSost_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                // Saves the current size under a fixed key per logged-in user; the Load handler
                // reads the same key back.
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_CATEGORIE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        private void Frm_AssociaCampiArchSost_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_AssociaCampiArchSost_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                // Applies the stored size only when GetRecent reports an earlier entry; otherwise
                // the designer size of 811 by 478 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_CATEGORIE", out int width, out int height))
                {
                    this.Width = width;
                    this.Height = height;
                    // Re-centres because the new size would otherwise leave the window off-centre
                    // from its start position.
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        /// <summary>
        /// Returns true once the combo is bound and preselected, or false after reporting the
        /// error; the constructor ignores the result.
        /// </summary>
        private bool LoadTipoDocumento()
        {
            NomeMetodo = "LoadTipoDocumento";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                TestaTipoDocumento_Collection confValori = TestaTipoDocumento.GetAllCollection();

                cmbTipoDocumento.Width = 200;
                
                // Detached while the data source is assigned and the header code preselected.
                // Binding changes the selected index, and the handler would otherwise prompt the
                // user and could delete the existing associations.
                cmbTipoDocumento.SelectedIndexChanged -= cmbTipoDocumento_SelectedIndexChanged;
                cmbTipoDocumento.DisplayMember = "Descrizione";
                cmbTipoDocumento.ValueMember = "Codice";
                cmbTipoDocumento.DataSource = confValori;

                //se si carica un'assegnazione esistente si visuallizza il tipo documento assegnato
                //alla categoria passata dal chiamante.
                if (clsAssCategoriaTipoDocumento != null)
                {
                    // The read-only text box shows the raw numeric code next to the combo's
                    // description.
                    txtTipoDocumento.Text = clsAssCategoriaTipoDocumento.TestaAssociazione.Codice.ToString();
                    cmbTipoDocumento.SelectedValue = clsAssCategoriaTipoDocumento.TestaAssociazione.Codice;
                }
                // Records the preselected index as the baseline before the handler is attached
                // again, so the first refusal has a valid index to return to.
                iIndexTipoDocumento = cmbTipoDocumento.SelectedIndex;
                cmbTipoDocumento.SelectedIndexChanged += cmbTipoDocumento_SelectedIndexChanged;

                
                // Removes any rows from an earlier binding. The constructor fills the grid only
                // afterwards, through ReloadGrid.
                grd.Rows.Clear();
                
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
                return false;
            }
        }

        /// <summary>
        /// Same pattern as LoadTipoDocumento, but no selection handler is attached to this combo,
        /// so binding needs no detach. Returns false after reporting an error.
        /// </summary>
        private bool LoadClasseRaggruppamento()
        {
            NomeMetodo = "LoadClasseRaggruppamento";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                ClsClassiRaggruppamento_Collection confValori = ClsClassiRaggruppamento.GetAllCollection();
                
                cmbClasseRaggruppamento.Width = 200;
                
                cmbClasseRaggruppamento.DisplayMember = "Descrizione";
                cmbClasseRaggruppamento.ValueMember = "Codice";
                cmbClasseRaggruppamento.DataSource = confValori;

                //se si carica un'assegnazione esistente si vissualizza la classe di raggruppamento
                //assegnata al tipo documento passato dal chiamante.
                if (clsAssCategoriaTipoDocumento != null)
                {
                    cmbClasseRaggruppamento.SelectedValue = clsAssCategoriaTipoDocumento.ClasseRaggruppamento.Codice;
                    // The grouping-class code is assigned to Text directly, so it is a string,
                    // unlike the numeric document-type code.
                    txtClasseRaggruppamento.Text = clsAssCategoriaTipoDocumento.ClasseRaggruppamento.Codice;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
                return false;
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaEsci_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                //Nel caso in cui ci fossero modifiche in corso in qualche riga, validando si sposta il cursore pronto per salvare o annullare
                ClsWinFormGriglie.MoveCursorToNextRow(grd);

                // The form closes only when Salva reports success; on failure it stays open with
                // its edits.
                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        /// <summary>
        /// Only commits a pending row edit through MoveCursorToNextRow; it writes nothing to the
        /// association itself.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------
            try
            {
                //Nel caso in cui ci fossero modifiche in corso in qualche riga, validando si sposta il cursore pronto per salvare o annullare
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRiga();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Binding has to come first because ImpostazioniGriglia looks columns up by name, and
        /// those columns exist only once the list is bound.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<CorpoAssCategoriaTipoDocumento> lst)
        {
            NomeMetodo = "ReloadGrid";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------------
            try
            {                              
                ValorizzaDataSource(grid, lst);
                ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        /// <summary>
        /// Binds the list and adds the three combo columns. It is called again after each row
        /// deletion, so it has to leave the grid in the same shape on every call.
        /// </summary>
        public void ValorizzaDataSource(RadGridView grid, List<CorpoAssCategoriaTipoDocumento> lst)
        {
            NomeMetodo = "ValorizzaDataSource";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------------
            try
            { 
                // Clearing the source first detaches the earlier binding before the new list is
                // assigned.
                grid.DataSource = null;

                if (lst == null)
                {
                    // A null list becomes an empty one, so the grid still binds to a list of the
                    // expected element type and ImpostazioniGriglia finds its columns.
                    lst = new List<CorpoAssCategoriaTipoDocumento>();
                }

                grid.DataSource = lst;

                // Removes the combo columns from any earlier call before adding them again, so
                // repeated reloads do not stack duplicate columns.
                grid.Columns.Remove("cmbDescrizioneTipoDocumento");
                grid.Columns.Remove("cmbTipoCategoria");
                grid.Columns.Remove("cmbTipoTipoDocumento");

                GridViewComboBoxColumn cmbDescTipoDoc = new GridViewComboBoxColumn();
                cmbDescTipoDoc.FieldName = "cmbDescrizioneTipoDocumento";
                grd.Columns.Add(cmbDescTipoDoc);

                // Offers only the fields of the document type currently selected in the header
                // combo. The cell stores CodCampo and displays Descrizione.
                cmbDescTipoDoc.DataSource = CorpoTipoDocumento.GetByCodTipoDocumento(cmbTipoDocumento.SelectedValue);
                cmbDescTipoDoc.Width = 100;
                cmbDescTipoDoc.DisplayMember = "Descrizione";
                cmbDescTipoDoc.ValueMember = "CodCampo";

                GridViewComboBoxColumn cmbTipoCategoria = new GridViewComboBoxColumn();
                cmbTipoCategoria.FieldName = "cmbTipoCategoria";
                grd.Columns.Add(cmbTipoCategoria);
                // Both type combos share the same lookup list. Their cells hold the type letter
                // and show its description.
                cmbTipoCategoria.DataSource = Tipo.GetTipoGeneric();
                
                cmbTipoCategoria.Width = 100;
                cmbTipoCategoria.DisplayMember = "Descrizione";
                cmbTipoCategoria.ValueMember = "Lettera";

                GridViewComboBoxColumn cmbTipoTipoDocumento = new GridViewComboBoxColumn();
                cmbTipoTipoDocumento.FieldName = "cmbTipoTipoDocumento";
                grd.Columns.Add(cmbTipoTipoDocumento);
                cmbTipoTipoDocumento.DataSource = Tipo.GetTipoGeneric();

                cmbTipoTipoDocumento.Width = 100;
                cmbTipoTipoDocumento.DisplayMember = "Descrizione";
                cmbTipoTipoDocumento.ValueMember = "Lettera";

                // Copies each row's stored codes into the matching combo cells so the combos
                // display descriptions. For example, a TPCodCampoTipoDocumento value is shown as
                // the Descrizione of the field with that CodCampo.
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    grid.Rows[i].Cells["cmbDescrizioneTipoDocumento"].Value = grid.Rows[i].Cells["TPCodCampoTipoDocumento"].Value;
                    grid.Rows[i].Cells["cmbTipoCategoria"].Value = grid.Rows[i].Cells["CatTipo"].Value;
                    grid.Rows[i].Cells["cmbTipoTipoDocumento"].Value = grid.Rows[i].Cells["TPTipo"].Value;
                    
                    // Set inside the loop, so with zero rows the loop body never runs and this
                    // line never executes.
                    grd.Columns["TPDescrizione"].IsVisible = false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        /// <summary>
        /// Shapes the grid after binding. A column name missing from the bound type makes the
        /// indexer throw, and the error is reported through the catch.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------------
            try
            {
                this.Text = "IMPOSTAZIONE PER ARCHIVIAZIONE SOSTITUTIVA";

                // Codes, flags and other internal properties are hidden; the visible columns are
                // the descriptive ones and the combo columns that stand in for the hidden code
                // columns.
                grd.Columns["CatCodCategoria"].IsVisible = false;
                grd.Columns["CatNumCampo"].IsVisible = false;
                grd.Columns["CatPosizione"].IsVisible = false;
                grd.Columns["CatCampoDiSistema"].IsVisible = false;
                grd.Columns["CatCodTabella"].IsVisible = false;
                grd.Columns["CatCodCampo"].IsVisible = false;
                grd.Columns["CatCodGruppo"].IsVisible = false;
                grd.Columns["CatNome"].IsVisible = false;
                grd.Columns["CatTipo"].IsVisible = false;
                grd.Columns["CatValDefault"].IsVisible = false;
                grd.Columns["CatCampoAggiuntivo"].IsVisible = false;
                grd.Columns["CatUnivoco"].IsVisible = false;
                grd.Columns["CatObbligatorio"].IsVisible = false;
                grd.Columns["CatVisibile"].IsVisible = false;
                grd.Columns["CatMetadato"].IsVisible = false;
                grd.Columns["CatNascondiAdUtente"].IsVisible = false;
                grd.Columns["TPCodTipoDocumento"].IsVisible = false;
                grd.Columns["TPCodCampoTipoDocumento"].IsVisible = false;
                grd.Columns["TPTipo"].IsVisible = false;
                grd.Columns["TPCampoRottura"].IsVisible = false;
                grd.Columns["TPObbligatorio"].IsVisible = false;
                grd.Columns["TPCampoControlloProgrLottoPrecedenti"].IsVisible = false;

                grd.Columns["TPCodiceMetadatoSolrilin"].IsVisible = false;
                grd.Columns["TPDataInizioValiditaDocumenti"].IsVisible = false;
                grd.Columns["TPDataFineValiditaDocumenti"].IsVisible = false;

                grd.Columns["CatDescrizione"].HeaderText = "Campo cat.";
                grd.Columns["cmbTipoCategoria"].HeaderText = "Tipo Cat.";
                grd.Columns["CatLunghezza"].HeaderText = "Lunghezza Cat.";
                grd.Columns["TPLunghezza"].HeaderText = "Lunghezza Cat.";
                grd.Columns["cmbDescrizioneTipoDocumento"].HeaderText = "Campo tipo documento";
                grd.Columns["cmbTipoTipoDocumento"].HeaderText = "Tipo documento";
                grd.Columns["TPProgressivoNumerico"].HeaderText = "Progr. Numerico";
                grd.Columns["TPProgressivoDataDa"].HeaderText = "Progr. Data Iniz.";
                grd.Columns["TPProgressivoDataA"].HeaderText = "Progr. Data Fin.";
                grd.Columns["CatChiavePrimaria"].HeaderText = "Chiave Primaria";
                grd.Columns["CatTabellaBaseProvenienza"].HeaderText = "Tabella Base prov.";
                
                // Every category column is locked, so the category side of each mapping can only
                // be viewed.
                grd.Columns["CatCodCategoria"].ReadOnly = true;
                grd.Columns["CatNumCampo"].ReadOnly = true;
                grd.Columns["CatPosizione"].ReadOnly = true;
                grd.Columns["CatCodTabella"].ReadOnly = true;
                grd.Columns["CatCodCampo"].ReadOnly = true;
                grd.Columns["CatCampoDiSistema"].IsVisible = false;
                grd.Columns["CatCodGruppo"].ReadOnly = true;
                grd.Columns["CatNome"].ReadOnly = true;
                grd.Columns["CatTipo"].ReadOnly = true;
                grd.Columns["cmbTipoCategoria"].ReadOnly = true;
                grd.Columns["CatLunghezza"].ReadOnly = true;
                grd.Columns["CatChiavePrimaria"].ReadOnly = true;
                grd.Columns["CatValDefault"].ReadOnly = true;
                grd.Columns["CatCampoAggiuntivo"].ReadOnly = true;
                grd.Columns["CatDescrizione"].ReadOnly = true;
                grd.Columns["CatUnivoco"].ReadOnly = true;
                grd.Columns["CatObbligatorio"].ReadOnly = true;
                grd.Columns["CatVisibile"].ReadOnly = true;
                grd.Columns["CatMetadato"].ReadOnly = true;                
                grd.Columns["CatTabellaBaseProvenienza"].ReadOnly = true;
                grd.Columns["CatNascondiAdUtente"].ReadOnly = true;
                grd.Columns["TPCodTipoDocumento"].ReadOnly = true;
                grd.Columns["TPCodCampoTipoDocumento"].ReadOnly = true;
                grd.Columns["TPDescrizione"].ReadOnly = true;


                // This is the only column these lines make editable: the user chooses which
                // document-type field each category field maps to.
                grd.Columns["cmbDescrizioneTipoDocumento"].ReadOnly = false;
                grd.Columns["TPTipo"].ReadOnly = true;
                grd.Columns["cmbTipoTipoDocumento"].ReadOnly = true;
                
                grd.Columns["TPLunghezza"].ReadOnly = true;
                grd.Columns["TPProgressivoNumerico"].ReadOnly = true;
                grd.Columns["TPProgressivoDataDa"].ReadOnly = true;
                grd.Columns["TPProgressivoDataA"].ReadOnly = true;
                grd.Columns["TPCampoRottura"].ReadOnly = true;
                grd.Columns["TPObbligatorio"].ReadOnly = true;
                grd.Columns["TPCampoControlloProgrLottoPrecedenti"].ReadOnly = true;
                grd.Columns["TPCodiceMetadatoSolrilin"].ReadOnly = true;
                grd.Columns["TPDataInizioValiditaDocumenti"].ReadOnly = true;
                grd.Columns["TPDataFineValiditaDocumenti"].ReadOnly = true;

                // Widths are set before reordering, so the moves below change only the positions
                // of columns, not their sizes.
                clsGridUtility.ImpostaLarghezza(grd);

                //Con indipendenza di traduzione, setta l'ordine delle colonne.
                grd.Columns.Move(grd.Columns["CatDescrizione"].Index, 0);
                // Each Move places a column at an index after the earlier ones are already in
                // place, so the first eleven columns end in exactly the listed order whatever
                // order binding produced.
                grd.Columns.Move(grd.Columns["cmbTipoCategoria"].Index, 1);
                grd.Columns.Move(grd.Columns["CatLunghezza"].Index, 2);
                grd.Columns.Move(grd.Columns["cmbDescrizioneTipoDocumento"].Index, 3);
                grd.Columns.Move(grd.Columns["cmbTipoTipoDocumento"].Index, 4);
                grd.Columns.Move(grd.Columns["TPLunghezza"].Index, 5);
                grd.Columns.Move(grd.Columns["TPProgressivoNumerico"].Index, 6);
                grd.Columns.Move(grd.Columns["TPProgressivoDataDa"].Index, 7);
                grd.Columns.Move(grd.Columns["TPProgressivoDataA"].Index, 8);
                grd.Columns.Move(grd.Columns["CatChiavePrimaria"].Index, 9);
                grd.Columns.Move(grd.Columns["CatTabellaBaseProvenienza"].Index, 10);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        /// <summary>
        /// Re-points the caller reference at the working association and returns true; it returns
        /// false only if that step throws. Grid edits are not copied here.
        /// </summary>
        private bool Salva()
        {
            bool bOk = false;

            NomeMetodo = "Salva";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //---------------------------------------------------------------------------------------
            try
            {
                clsAssParamCatTipoDocumento = clsAssCategoriaTipoDocumento;
                bOk = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
                bOk = false;
            }

            return bOk;
        }

        private void EliminaRiga()
        {
            NomeMetodo = "EliminaRiga";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            //-----------------------------------------------------------------------------
            try
            {
                //La riga passata, e selezionata nella grd
                if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
                {
                    // Deletes through the grid's row for the current index, then rebinds from
                    // CorpoAssociazione so the grid and its combo columns are rebuilt from the
                    // list's contents after the delete.
                    grd.Rows[grd.CurrentRow.Index].Delete();
                    ReloadGrid(grd, clsAssCategoriaTipoDocumento.CorpoAssociazione);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), enumTipoErrore.BaseBloccante);
            }
        }

        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
        }

        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
        }
    }
}
