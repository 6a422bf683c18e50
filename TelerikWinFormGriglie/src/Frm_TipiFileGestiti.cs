/*
 * A Telerik WinForms dialog that edits the file types (extension and description) handled by one
 * group and saves them back through ClsTipiFileGestiti. On load it fetches the group's list with
 * GetTipiFile, binds it to the grid and restores the last window size stored for the login. The
 * user edits rows in place, or imports rows from another group chosen in Frm_Seleziona, skipping
 * extensions already present. Saving rebuilds the list without null or duplicate extensions and
 * writes it with SetTipiFile. Callers must set codGruppo (SetGruppo) before the form loads,
 * because Load reads it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// NomeMetodo is not declared here and is overwritten at the start of most methods. Each method
    /// copies the GetChiamante result into its own NomeFile at once, so a nested call such as
    /// ReloadGrid changing NomeMetodo does not alter the caller's error label.
    /// </summary>
    public class Frm_TipiFileGestiti : TelerikBase
    {
        /// <summary>
        /// The grid is bound to this list object, so cell edits are written into its items. Load
        /// replaces it with the loaded list, and Salva replaces it with a deduplicated copy.
        /// </summary>
        List<ClsTipiFileGestiti> lstTipiFileGestiti = new List<ClsTipiFileGestiti>();
        /// <summary>
        /// Filled only by the import handler from Frm_Seleziona's result, then merged into
        /// lstTipiFileGestiti.
        /// </summary>
        List<ClsTipiFileGestiti> lstTipiFileGestitiDaAggiungere = new List<ClsTipiFileGestiti>();

        /// <summary>
        /// Read by Load and ImpostazioniGriglia. The import handler overwrites it with txtGruppo's
        /// text, which ImpostazioniGriglia filled from this same field.
        /// </summary>
        public string codGruppo;
        public string codGruppoFileDaAggiungere;

        private const string NomeClasse = "Frm_TipiFileGestiti";

        public void SetGruppo(string codiceGruppo)
        {
            this.codGruppo = codiceGruppo;
        }

        /// <summary>
        /// Load passes lstTipiFileGestiti as an out argument, and an out argument is always
        /// assigned by the callee. A list set here before the form loads is therefore replaced.
        /// </summary>
        public void SetListaTipiFileGestiti(List<ClsTipiFileGestiti> listaTipiFileGestiti)
        {
            this.lstTipiFileGestiti = listaTipiFileGestiti;
        }

        //AGGIUNTA il 02/02/2017 PER MEMORIZZARE L'ULTIMA MISURA DELLA FORM.
        public ClsRecent rec = new ClsRecent();

        public Frm_TipiFileGestiti()
        {
            NomeMetodo = NomeClasse;
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void Frm_TipiFileGestiti_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_TipiFileGestiti_FormClosed";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                // Stores the current size under the same key and login that Load reads back.
                rec.SetRecent(ClsFramework.Login, "FORM_TIPI_FILE_GESTITI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void Frm_TipiFileGestiti_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_TipiFileGestiti_Load";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                // The grid is bound only when GetTipiFile returns true. Otherwise it stays empty,
                // even though the out argument has still replaced the field.
                if (ClsTipiFileGestiti.GetTipiFile(this.codGruppo, out lstTipiFileGestiti))
                {
                    ReloadGrid(grd, lstTipiFileGestiti);
                }
                int Larghezza = 0;
                int Altezza = 0;
                //AGGIUNTA ROUTINE PER RIOPRIRE FORM NELLE DIMENSIONI ULTIME UTLIZZATE SUL WS
                if (rec.GetRecent(ClsFramework.Login, "FORM_TIPI_FILE_GESTITI", out Larghezza, out Altezza))
                {
                    this.Width = Larghezza;
                    this.Height = Altezza;
                    // Centring happens after the resize, so the form is centred at its restored
                    // size.
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Salva returns false when saving throws. The form then stays open and the user's
            // edits remain on screen.
            if (Salva())
            {
                this.Close();
            }
        }

        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                // Editing starts on column 0 of whichever row the cursor landed on. If CurrentRow
                // is null, the exception is reported by the catch below.
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                ClsWinFormGriglie.MoveCursorToNextRow(grd);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(grd);
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRiga();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnAggiungiFileGestitiDaAltroGruppo_Click(object sender, EventArgs e)
        {
             // AGGIUNGI FILE GESTITI DA ALTRO GRUPPO
            NomeMetodo = "btnAggiungiFileGestitiDaAltroGruppo_Click";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                Frm_Seleziona frmTFG = new Frm_Seleziona();
                // Normally this leaves the group unchanged, since txtGruppo is disabled and was
                // filled from codGruppo.
                this.codGruppo = txtGruppo.Text;
                frmTFG.SetGruppo(this.codGruppo);
                frmTFG.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.TipiFileGestiti);
                frmTFG.ShowDialog();
                // A null selection means the dialog was closed without choosing a group, so
                // nothing is merged.
                if (frmTFG.codGruppoSelezionato == null)
                {
                    return;
                }
                lstTipiFileGestitiDaAggiungere = frmTFG.GetListaTipiFile();
                // The duplicate check compares extensions exactly, case and spaces included.
                // ".PDF" from the other group is added beside an existing ".pdf"; Salva later
                // collapses the two.
                foreach (ClsTipiFileGestiti tipoFileDaAggiungere in lstTipiFileGestitiDaAggiungere)
                {
                    bool GiaPresente = false;
                    foreach (ClsTipiFileGestiti tipoFileGiaPresente in lstTipiFileGestiti)
                    {
                        if (tipoFileDaAggiungere.Estensione == tipoFileGiaPresente.Estensione)
                        {
                            GiaPresente = true;
                            break;
                        }
                    }
                    if (!GiaPresente)
                    {
                        ClsTipiFileGestiti tipoFile = tipoFileDaAggiungere;
                        // The object returned by Frm_Seleziona is reused, not copied. Its
                        // CodGruppo is rewritten to this group before it joins the list.
                        tipoFile.CodGruppo = this.codGruppo;
                        lstTipiFileGestiti.Add(tipoFile);
                    }
                }
                frmTFG.Dispose();
                // The binding is cleared first because ReloadGrid binds the same list object
                // again; this makes the grid take the grown list as a new source.
                grd.DataSource = null;
                ReloadGrid(grd, lstTipiFileGestiti);
                grd.Refresh();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                // Only an edit still in progress is discarded. Edits already committed to a row
                // are stored in the list and survive the reload.
                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    ReloadGrid(grid, lstTipiFileGestiti);
                    // After the reload, the selection moves back one row.
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Runs after every bind from ReloadGrid. The columns are looked up by the bound property
        /// names, so renaming those properties breaks this lookup.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                //imposta le proprietà della maschera
                this.Text = "TIPI FILE GESTITI";
                //imposta le proprietà delle colonne
                grd.Columns["CodGruppo"].IsVisible = false;

                grd.Columns["Estensione"].HeaderText = "Tipo file";
                txtGruppo.Enabled = false;
                txtGruppo.Text = codGruppo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        public void ReloadGrid(RadGridView grid, List<ClsTipiFileGestiti> lst)
        {
            NomeMetodo = "ReloadGrid";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                this.grd.DataSource = lst;
                // With no columns, the name lookups in ImpostazioniGriglia would find nothing, so
                // the settings are skipped.
                if (grd.Columns.Count > 0)
                {
                    ImpostazioniGriglia();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private bool Salva()
        {
            NomeMetodo = "Salva";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            bool esito = false;
            // Moving focus to the menu and ending the editor commits a cell still being typed into
            // the list before it is read below.
            radMenuMetadato.Focus();
            grd.EditorManager.EndEdit();
            try
            {
                List<ClsTipiFileGestiti> LstFile = new List<ClsTipiFileGestiti>();
                foreach (ClsTipiFileGestiti tipoFile in lstTipiFileGestiti)
                {
                    // Rows whose extension was never filled in, such as an empty new row, are
                    // dropped. An empty string is not null and is kept.
                    if (tipoFile.Estensione == null) continue;
                    // New objects are built, so the saved list shares no items with the one bound
                    // to the grid.
                    ClsTipiFileGestiti clsNew = new ClsTipiFileGestiti();
                    clsNew.CodGruppo = tipoFile.CodGruppo;
                    clsNew.Descrizione = tipoFile.Descrizione;
                    clsNew.Estensione = tipoFile.Estensione;

                    // Comparison ignores case and surrounding spaces, and the first occurrence
                    // wins. With " PDF" then "pdf", only " PDF" is kept, untrimmed as typed.
                    if (LstFile.Find(x => x.Estensione.Trim().ToLower() == clsNew.Estensione.Trim().ToLower()) == null)
                    {
                        //se l'estensione non è già nella lista, aggiungo
                        LstFile.Add(clsNew);
                    }
                }
                lstTipiFileGestiti = LstFile;
                // SetTipiFile receives the deduplicated list together with this form's group code.
                ClsTipiFileGestiti.SetTipiFile(lstTipiFileGestiti, this.codGruppo);
                esito = true;
            }
            catch (Exception eccezione)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, eccezione.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                esito = false;
            }

            return esito;
        }

        private void EliminaRiga()
        {
            NomeMetodo = "EliminaRiga";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                //gestisco solo la prima riga selezionata
                if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
                {
                    // MultiSelect is on, so with two or more rows selected nothing is deleted. The
                    // grid is then rebound to lstTipiFileGestiti.
                    grd.Rows[grd.CurrentRow.Index].Delete();
                    ReloadGrid(grd, lstTipiFileGestiti);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
        }

        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {
            NomeMetodo = "grd_CellValidated";
            string NomeFile = GetChiamante(NomeClasse, NomeMetodo) ;
            try
            {
                if (e.Row != null)
                {
                    // The error text is cleared whenever any cell is validated, so correcting the
                    // description removes the earlier message.
                    e.Row.ErrorText = String.Empty;

                    if (e.Column.FieldName.Equals("Descrizione"))
                    {
                        // A description of 101 or more characters sets the row error and shows an
                        // info-bar message. The value itself stays in the row and is saved as
                        // typed.
                        if (e.Row.Cells["Descrizione"].Value != null &&
                            e.Row.Cells["Descrizione"].Value.ToString().Length > 100)
                        {
                            e.Row.ErrorText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MaxLengthInput);
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFile, clsErrori.enumTipoErrore.MaxLengthInput, ClsStrutture.enumTipoErrore.InfBarra);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFile, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        //metodi aggiunti in automatico da Visual Studio
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Wires Load, the grid's validation events and every menu item's Click handler. The grid
        /// starts editing on a keystroke and keeps its new-row area at the bottom.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_TipiFileGestiti));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblGruppo = new Telerik.WinControls.UI.RadLabel();
            this.txtGruppo = new Telerik.WinControls.UI.RadTextBox();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnNuovaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAggiungiFileGestitiDaAltroGruppo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.lblGruppo);
            this.radPanel.Controls.Add(this.txtGruppo);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Controls.Add(this.grd);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 27);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(642, 289);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // lblGruppo
            // 
            this.lblGruppo.Location = new System.Drawing.Point(12, 9);
            this.lblGruppo.Name = "lblGruppo";
            this.lblGruppo.Size = new System.Drawing.Size(44, 16);
            this.lblGruppo.TabIndex = 4;
            this.lblGruppo.Text = "Gruppo";
            this.lblGruppo.ThemeName = "ThemeBF";
            // 
            // txtGruppo
            // 
            this.txtGruppo.Location = new System.Drawing.Point(62, 6);
            this.txtGruppo.Name = "txtGruppo";
            this.txtGruppo.Size = new System.Drawing.Size(289, 20);
            this.txtGruppo.TabIndex = 3;
            this.txtGruppo.TabStop = false;
            this.txtGruppo.ThemeName = "ThemeBF";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.grd.Location = new System.Drawing.Point(0, 32);
            // 
            // grd.MasterTemplate
            // 
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(642, 257);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristina,
            this.btnEliminaRiga,
            this.btnAggiungiFileGestitiDaAltroGruppo,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(642, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "DESEL. COPIA";
            this.btnNuovaRiga.AccessibleName = "DESEL. COPIA";
            this.btnNuovaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Tag = "Nuova riga";
            this.btnNuovaRiga.Text = "Nuova riga";
            this.btnNuovaRiga.ToolTipText = "Nuova riga";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRiga.Click += new System.EventHandler(this.btnNuovaRiga_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "Ripristina";
            this.btnRipristina.AccessibleName = "Ripristina";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnAggiungiFileGestitiDaAltroGruppo
            // 
            this.btnAggiungiFileGestitiDaAltroGruppo.AccessibleDescription = "AGGIUNGI FILE GESTITI DA ALTRO GRUPPO";
            this.btnAggiungiFileGestitiDaAltroGruppo.AccessibleName = "AGGIUNGI FILE GESTITI DA ALTRO GRUPPO";
            this.btnAggiungiFileGestitiDaAltroGruppo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAggiungiFileGestitiDaAltroGruppo.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiungiFileGestitiDaAltroGruppo.Image")));
            this.btnAggiungiFileGestitiDaAltroGruppo.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnAggiungiFileGestitiDaAltroGruppo.Name = "btnAggiungiFileGestitiDaAltroGruppo";
            this.btnAggiungiFileGestitiDaAltroGruppo.Tag = "Aggiungi file gestiti da altro gruppo";
            this.btnAggiungiFileGestitiDaAltroGruppo.Text = "Aggiungi file gestiti da altro gruppo";
            this.btnAggiungiFileGestitiDaAltroGruppo.ToolTipText = "Aggiungi file gestiti da altro gruppo";
            this.btnAggiungiFileGestitiDaAltroGruppo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiungiFileGestitiDaAltroGruppo.Click += new System.EventHandler(this.btnAggiungiFileGestitiDaAltroGruppo_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // Frm_TipiFileGestiti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(642, 316);
            this.Controls.Add(this.radPanel);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_TipiFileGestiti";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "TIPI FILE GESTITI";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.Frm_TipiFileGestiti_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        //controlli Form
        private IContainer components;

        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private RadPanel radPanel;
        /// <summary>
        /// Bound directly to lstTipiFileGestiti by ReloadGrid.
        /// </summary>
        private RadGridView grd;
        private RadLabel lblGruppo_CodDitta;
        private RadMenuItem btnRipristina;
        private RadMenuItem btnAggiungiFileGestitiDaAltroGruppo;
        private RadMenuItem btnNuovaRiga;
        /// <summary>
        /// Salva gives this menu focus so that the grid leaves edit mode before saving.
        /// </summary>
        private Telerik.WinControls.UI.RadMenu radMenuMetadato;
        private RadLabel lblGruppo;
        private RadTextBox txtGruppo;
    }
}
