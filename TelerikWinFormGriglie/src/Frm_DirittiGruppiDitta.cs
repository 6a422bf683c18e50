/*
 * Shows a list of ClsDirittiGruppiDitta rows in a Telerik grid so the Lettura, Scrittura and
 * ConservazioneSost flags can be edited, then saves them. The caller must first call
 * SetListaDirittiGruppiDitta, Provenienza and PassaGruppo or PassaCodiceDitta, because Load binds
 * that list and lays out the columns by provenance (GRUPPO or DITTA). Menu commands set flags in
 * bulk, reload from storage or save through ClsDirittiGruppiDitta, using the group or company code
 * that matches the provenance. The window size is saved through ClsRecent on close and restored on
 * the next load. Each handler reports its exceptions through ClsGestioneMessaggi.GeneraErrore
 * instead of rethrowing them.
 */
#region Namespace

    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using GestoreFramework;
    using UtilityInterfaccia;
    using GestoreMessaggi;
    using Utility;
    using Telerik.WinControls;
    using Telerik.WinControls.Data;
    using Telerik.WinControls.UI;

#endregion Namespace

namespace TelerikWinFormGriglie
{
     public class Frm_DirittiGruppiDitta:TelerikBase
        {
        #region Membri

         /// <summary>
         /// The list bound to grd. FlagPermessi and the ReloadGrid overloads that take
         /// ClsDirittiGruppiDitta replace it, and Salva persists whatever it holds at the time of
         /// the save.
         /// </summary>
         private List<ClsDirittiGruppiDitta> listaDirittiGruppiDitta;
         /// <summary>
         /// Used only in GRUPPO mode: it is shown in the header text box, it is the key for
         /// reloading, and it is passed to the save routine.
         /// </summary>
         private string codGruppo;
         /// <summary>
         /// The DITTA-mode counterpart of codGruppo: header text, reload key and save key.
         /// </summary>
         private string codDitta;
         private int lfmHeight;
         private int lfmWidth;
         /// <summary>
         /// Chooses the column layout, reload query and save routine. If the value is neither
         /// GRUPPO nor DITTA, ImpostazioniGriglia and Salva do nothing, and ReloadGrid only
         /// reapplies the layout.
         /// </summary>
         private ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte provenienzaChiamata;
    
         private const string NomeClasse = "Frm_DirittiGruppiDitta";
         #endregion
        #region Delegati

        /// <summary>
        /// Must be called before the form is shown, because the Load handler binds this list to the
        /// grid.
        /// </summary>
        public void SetListaDirittiGruppiDitta(List<ClsDirittiGruppiDitta> list)
        {
            listaDirittiGruppiDitta = list;
        }

        /// <summary>
        /// Stores the provenance and returns it unchanged, so a caller can set it and read it in
        /// one expression.
        /// </summary>
        public ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte Provenienza(
        ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte provChiamata)
        {
            provenienzaChiamata = provChiamata;
            return provenienzaChiamata;
        }

        public void PassaGruppo(string gruppo)
        {
            codGruppo = gruppo;
        }

        public void PassaCodiceDitta(string codiceDitta)
        {
            codDitta = codiceDitta;
        }


        #endregion

        #region Dichiarazione variabili

        /// <summary>
        /// Used by Load to read the saved size. FormClosed creates its own ClsRecent instance to
        /// write the size.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        #endregion  

        #region Costruttore

        /// <summary>
        /// If InitializeComponent throws, the error is reported and the constructor still returns,
        /// so the form may be only partly built.
        /// </summary>
        public Frm_DirittiGruppiDitta()
        {
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , "Si è verificata la seguente eccezione nel caricamento form impostazione diritti gruppi-ditte:" + ex,ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        #endregion

        #region Eventi

        /// <summary>
        /// Saves the outer size as "width#height" under the key that Load reads. For example, an
        /// 800 by 400 window is stored as "800#400".
        /// </summary>
        private void Frm_DirittiGruppi_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "Frm_DirittiGruppi_FormClosed";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                ClsRecent rec = new ClsRecent();
                rec.AggiornaRecent(ClsFramework.Login, "FORM_DIRITTIGRUPPIDITTA", this.Width.ToString() + "#" + this.Height.ToString());
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante, ex.ToString(),ClsStrutture.enumTipoErrore.GENERICO);
            }

        }

        /// <summary>
        /// The stored size is applied and the form re-centred only when GetRecent returns true;
        /// otherwise the designer size of 742x306 client area remains.
        /// </summary>
        private void Frm_DirittiGruppo_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "Frm_DirittiGruppo_Load";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                int lg, ht;
                if (rec.GetRecent(ClsFramework.Login, "FORM_DIRITTIGRUPPIDITTA", out lg, out ht))
                {
                    this.Width = lg;
                    this.Height = ht;
                    this.CenterToScreen();
                }

                // Binding here is what creates the grid columns that ImpostazioniGriglia then
                // looks up by name.
                grd.DataSource = listaDirittiGruppiDitta;

                // Skips the layout when binding produced no columns, so the named-column lookups
                // are not attempted on an empty grid.
                if (grd.Columns.Count >0)
                {
                    ImpostazioniGriglia();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , "Si è verificata la seguente eccezione nel caricamento form impostazione diritti oggetti:" + ex,ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        #endregion

        #region Metodi

        /// <summary>
        /// Discards unsaved grid edits by reloading the list from storage for the current group or
        /// company code.
        /// </summary>
        private void rdmRipristina_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "rdmRipristina_Click";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                ReloadGrid(grd);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , ex.ToString(),ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        /// <summary>
        /// These four bulk commands differ only in the flag name and target value passed to
        /// FlagPermessi, which applies the read/write dependency rule.
        /// </summary>
        private void rdmDeselezionaLettura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Lettura", false); 
        }

        private void rdmSelezionaLettura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Lettura", true);
        }

        private void rdmDeselezionaScrittura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Scrittura", false);
        }
        
        private void rdmSelezionaScrittura_Click(object sender, EventArgs e)
        {
            FlagPermessi("Scrittura", true);
        }

        /// <summary>
        /// Salva catches and reports its own exceptions, so the form closes even if the save
        /// failed.
        /// </summary>
        private void rdmSaveQuit_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "rdmSaveQuit_Click";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                //salvo modifiche effettuate alla griglia
                Salva();
                this.Close();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , ex.ToString(),ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        private void rdmQuit_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Does not call Salva. It only moves the grid cursor to the next row through
        /// ClsWinFormGriglie.
        /// </summary>
        private void rdmSave_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "rdmSave_Click";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                ClsWinFormGriglie.MoveCursorToNextRow(grd);                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante, "Errore in inserimento nuova riga"+ ex,ClsStrutture.enumTipoErrore.GENERICO);
            }
        }
        
        /// <summary>
        /// Lays out the grid for the current provenance. The code that is fixed for this window
        /// (the group or the company) is hidden as a column and shown in the read-only header box,
        /// while the other code stays visible but read-only, so only the flag columns remain
        /// editable.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);
            try
            {
                // GRUPPO mode: every row shares codGruppo, so that column is hidden, and the rows
                // are sorted by CodiceDitta.
                if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.GRUPPO)
                {
                    //NOMI COLONNE
                    grd.Columns["CodGruppo"].IsVisible = false;
                    grd.Columns["CodiceDitta"].HeaderText = "Ditta";
                    grd.Columns["ConservazioneSost"].HeaderText = "Conservazione sost.";

                    //STILI COLONNE
                    grd.Columns["CodiceDitta"].Width = 300;
                    grd.Columns["CodiceDitta"].ReadOnly = true;
                    grd.Columns["Lettura"].Width = 100;
                    grd.Columns["Scrittura"].Width = 100;                    
                    grd.Columns["ConservazioneSost"].Width = 150;

                    //sort ascendente sul campo CodiceDitta della griglia
                    SortDescriptor sort = new SortDescriptor();
                    sort.PropertyName = "CodiceDitta";
                    sort.Direction = ListSortDirection.Ascending;
                    // Each call adds a SortDescriptor to the grid's collection. ReloadGrid and
                    // FlagPermessi both call this method again.
                    grd.SortDescriptors.Add(sort);

                    //PROPRIETA' CAMPI DI TESTO
                    lblGruppo_CodDitta.Text = "Gruppo:";
                    lblGruppo_CodDitta.Visible = true;
                    txtGruppo_CodDitta.Visible = true;
                    txtGruppo_CodDitta.Text = codGruppo;
                    txtGruppo_CodDitta.ReadOnly = true;

                    //visualizza opzione di ripristino dati
                    rdmRipristina.Visibility = ElementVisibility.Visible;

                    this.Text = "Diritti Gruppi - Ditte";
                }
                else if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.DITTA)
                {
                    //NOMI COLONNE
                    grd.Columns["CodiceDitta"].IsVisible = false;
                    grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                    grd.Columns["CodGruppo"].ReadOnly = true;
                    grd.Columns["ConservazioneSost"].HeaderText = "Conservazione sost.";

                    //STILI COLONNE
                    grd.Columns["CodGruppo"].Width = 300;
                    grd.Columns["Lettura"].Width = 100;
                    grd.Columns["Scrittura"].Width = 100;
                    grd.Columns["ConservazioneSost"].Width = 150;

                    //sort ascendente sul campo CodGruppo della griglia
                    SortDescriptor sort = new SortDescriptor();
                    sort.PropertyName = "CodGruppo";
                    sort.Direction = ListSortDirection.Ascending;
                    grd.SortDescriptors.Add(sort);


                    //PROPRIETA' CAMPI DI TESTO
                    lblGruppo_CodDitta.Text = "Ditta:";
                    lblGruppo_CodDitta.Visible = true;
                    txtGruppo_CodDitta.Visible = true;
                    txtGruppo_CodDitta.Text = codDitta;
                    txtGruppo_CodDitta.ReadOnly = true;

                    //visualizza opzione di ripristino dati
                    rdmRipristina.Visibility = ElementVisibility.Visible;

                    this.Text = "Diritti Gruppi - Ditte";
                }
            
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , "Si è verificata la seguente eccezione nella routine di settaggio form impostazione diritti oggetti:" + ex,ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        /// <summary>
        /// Sends the whole bound list to the routine for the current provenance, together with the
        /// fixed code. With any other provenance nothing is saved.
        /// </summary>
        private void Salva()
        {
            NomeMetodo = "Salva";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.GRUPPO)
                {
                    ClsDirittiGruppiDitta.SetDirittiGruppoDittaDaGruppi(listaDirittiGruppiDitta, codGruppo);
                }
                else if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.DITTA)
                {
                    ClsDirittiGruppiDitta.SetDirittiGruppoDittaDaDitta(listaDirittiGruppiDitta, codDitta);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , "Si è verificata la seguente eccezione nella routine di salvataggio di tutti i diritti da form impostazione diritti oggetti:" + ex,ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        /// <summary>
        /// Has no catch of its own, so a failed load propagates to the caller (rdmRipristina_Click
        /// reports it). The list field is replaced, which means a later Salva persists the reloaded
        /// data.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            NomeMetodo = "ReloadGrid";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.DITTA)
            {
                listaDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaDitta(codDitta);
                grid.DataSource = listaDirittiGruppiDitta;
            }
            else if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.GRUPPO)
            {
                listaDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaGruppi(codGruppo);
                grid.DataSource = listaDirittiGruppiDitta;
            }

            // Column settings are reapplied after rebinding so that the hidden, read-only and sort
            // settings match the current mode.
            ImpostazioniGriglia();
        }

        /// <summary>
        /// Makes the given list the form's list as well as the grid's source, so Salva saves
        /// exactly what is now shown.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<ClsDirittiGruppiDitta> lstDirittiGruppi)
        {
            NomeMetodo = "ReloadGrid";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                listaDirittiGruppiDitta = lstDirittiGruppi;
                grid.DataSource = listaDirittiGruppiDitta;

                ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , ex.ToString(),ClsStrutture.enumTipoErrore.GENERICO);
            }
        }

        /// <summary>
        /// Binds a ClsDirittiDitta list but leaves listaDirittiGruppiDitta unchanged, so Salva
        /// still works on the previous list. ImpostazioniGriglia expects columns named CodGruppo,
        /// CodiceDitta, Lettura, Scrittura and ConservazioneSost.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<ClsDirittiDitta> lstDirittiDitta)
        {
            grid.DataSource = lstDirittiDitta;
            ImpostazioniGriglia();
        }

        /// <summary>
        /// Seleziona o deseleziona tutti i flag selezionati in griglia
        /// </summary>
        /// <param name="permesso"></param>
        /// <param name="bSeleziona"></param>
        public void FlagPermessi(string permesso, bool bSeleziona)
        {
            // Keeps the rule that Scrittura implies Lettura for every row in grd.Rows.
            // ("Scrittura", true) on a row with both flags false sets both to true. ("Lettura",
            // false) on a row with Scrittura true leaves Lettura true. ("Scrittura", false) clears
            // only Scrittura.
            NomeMetodo = "FlagPermessi";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            // Works on copies built from the grid's current cell values, so edits not yet in the
            // bound list are included.
            List<ClsDirittiGruppiDitta> lstDirGruppi = GetListaGruppiByGrid(grd);

            for (int i = 0; i < lstDirGruppi.Count; i++)
            {
                // The comparison is exact and case-sensitive. Any other string changes no flags,
                // but the grid is still rebuilt and rebound.
                if (permesso.Equals("Scrittura"))
                {
                    //se viene selezionato il flag scrittura, aggiorna anche quello di lettura
                    if (bSeleziona)
                    {
                        lstDirGruppi[i].Lettura = bSeleziona;
                    }
                    lstDirGruppi[i].Scrittura = bSeleziona;
                }

                if (permesso.Equals("Lettura"))
                {
                    //se viene deselezionato il flag lettura, lo aggiorna solo se scrittura non è selezionato
                    if (!bSeleziona)
                    {
                        if (!lstDirGruppi[i].Scrittura)
                        {
                            lstDirGruppi[i].Lettura = bSeleziona;
                        }
                    }
                    else
                    {
                        lstDirGruppi[i].Lettura = bSeleziona;
                    }
                }
            }

            // Replaces the bound list with the rebuilt copies, so the bulk change is what Salva
            // will persist.
            ReloadGrid(grd, lstDirGruppi);
        }

        /// <summary>
        /// Builds one new ClsDirittiGruppiDitta per grid row by copying the five cell values. A
        /// null code cell or a non-bool flag cell throws; the error is reported and null is
        /// returned instead of a partial list.
        /// </summary>
        private List<ClsDirittiGruppiDitta> GetListaGruppiByGrid(RadGridView grd)
        {
            this.NomeMetodo = "GetListaGruppiByGrid";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);
            try
            {
                List<ClsDirittiGruppiDitta> lstGruppi = new List<ClsDirittiGruppiDitta>();

                foreach (GridViewRowInfo riga in grd.Rows)
                {
                    ClsDirittiGruppiDitta dirGrupDitta = new ClsDirittiGruppiDitta(this);
                    dirGrupDitta.CodGruppo = riga.Cells["CodGruppo"].Value.ToString();
                    dirGrupDitta.CodiceDitta = riga.Cells["CodiceDitta"].Value.ToString();
                    dirGrupDitta.ConservazioneSost = (bool)riga.Cells["ConservazioneSost"].Value;
                    dirGrupDitta.Lettura = (bool)riga.Cells["Lettura"].Value;
                    dirGrupDitta.Scrittura = (bool)riga.Cells["Scrittura"].Value;

                    lstGruppi.Add(dirGrupDitta);
                }

                return lstGruppi;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,chiamante , ex.ToString(),ClsStrutture.enumTipoErrore.GENERICO);
                return null;
            }
        }

        #endregion

        #region Eventi di griglia

        /// <summary>
        /// In GRUPPO mode only, any cell change on a row whose Scrittura value converts to true
        /// forces Lettura on. This is the same rule FlagPermessi applies, done per edit. The write
        /// goes to grd.CurrentRow, not to e.Row.
        /// </summary>
        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            this.NomeMetodo = "grd_CellValueChanged";
            string chiamante = GetChiamante(NomeClasse,NomeMetodo);

            if (provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.GRUPPO
                && e.Value != null
                && e.Row.Cells["Scrittura"] != null
                && e.Row.Cells["Scrittura"].Value != null
                && Convert.ToBoolean(e.Row.Cells["Scrittura"].Value))
            {
                grd.CurrentRow.Cells["Lettura"].Value = true;
            }
        }

        #endregion

        #region Designer

        /// <summary>
        /// Container for designer components. Dispose releases it only when it is not null.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private RadMenuItem rdmSaveQuit;
        private RadMenuItem rdmSave;
        private RadMenuItem rdmCancRow;
        private RadMenuItem rdmQuit;
        private RadPanel radPanel;
        private RadGridView grd;
        private RadMenuButtonItem radMenuButtonItem1;
        private RadLabel lblGruppo_CodDitta;
        private RadTextBox txtGruppo_CodDitta;
        private RadMenuItem rdmRipristina;
        private RadMenuItem rdmDeselezionaLettura;
        private RadMenuItem rdmSelezionaLettura;
        private RadMenuItem rdmDeselezionaScrittura;
        private RadMenuItem rdmSelezionaScrittura;
        private RadPanel radPanel1;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        private RadMenu radMenuMetadato;

        /// <summary>
        /// The standard WinForms dispose pattern: managed components are released only when
        /// disposing is true.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Places the menu above a horizontal split container. Its top panel has a fixed height of
        /// 40 pixels and is disabled, and it holds the label and text box; the bottom panel holds
        /// the grid. New-row insertion is turned off, and filtering and multi-select are turned on.
        /// This method wires the grid's CellValueChanged handler, the menu Click handlers, Load and
        /// FormClosed. rdmCancRow and radMenuButtonItem1 get no Click handler.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_DirittiGruppiDitta));
            this.radPanel = new RadPanel();
            this.grd = new RadGridView();
            this.lblGruppo_CodDitta = new RadLabel();
            this.txtGruppo_CodDitta = new RadTextBox();
            this.rdmCancRow = new RadMenuItem();
            this.radPanel1 = new RadPanel();
            this.radSplitContainer1 = new RadSplitContainer();
            this.splitPanel1 = new SplitPanel();
            this.splitPanel2 = new SplitPanel();
            this.radMenuMetadato = new RadMenu();
            this.rdmSaveQuit = new RadMenuItem();
            this.rdmRipristina = new RadMenuItem();
            this.rdmSave = new RadMenuItem();
            this.rdmDeselezionaLettura = new RadMenuItem();
            this.rdmSelezionaLettura = new RadMenuItem();
            this.rdmDeselezionaScrittura = new RadMenuItem();
            this.rdmSelezionaScrittura = new RadMenuItem();
            this.rdmQuit = new RadMenuItem();
            this.radMenuButtonItem1 = new RadMenuButtonItem();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.grd);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 0);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(742, 235);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.BeginEditMode = RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            this.grd.MasterTemplate.AddNewRowPosition = SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(742, 235);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellValueChanged += new GridViewCellEventHandler(this.grd_CellValueChanged);
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(24, 12);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // txtGruppo_CodDitta
            // 
            this.txtGruppo_CodDitta.Location = new System.Drawing.Point(105, 12);
            this.txtGruppo_CodDitta.Name = "txtGruppo_CodDitta";
            this.txtGruppo_CodDitta.Size = new System.Drawing.Size(150, 20);
            this.txtGruppo_CodDitta.TabIndex = 3;
            this.txtGruppo_CodDitta.TabStop = false;
            this.txtGruppo_CodDitta.ThemeName = "ThemeBF";
            // 
            // rdmCancRow
            // 
            this.rdmCancRow.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.DisplayStyle = DisplayStyle.Text;
            this.rdmCancRow.Image = null;
            this.rdmCancRow.Name = "rdmCancRow";
            this.rdmCancRow.Text = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.ToolTipText = "ANNULLA MODIFICHE RIGA";
            this.rdmCancRow.Visibility = ElementVisibility.Visible;
            // 
            // radPanel1
            // 
            this.radPanel1.BackColor = System.Drawing.Color.White;
            this.radPanel1.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel1.Controls.Add(this.txtGruppo_CodDitta);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Enabled = false;
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(742, 40);
            this.radPanel1.TabIndex = 2;
            this.radPanel1.ThemeName = "ThemeBF";
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.BackColor = System.Drawing.Color.White;
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 27);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(742, 279);
            this.radSplitContainer1.SplitterWidth = 4;
            this.radSplitContainer1.TabIndex = 2;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.BackColor = System.Drawing.Color.White;
            this.splitPanel1.Controls.Add(this.radPanel1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(742, 40);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 40);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3614865F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 40);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 40);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -107);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.BackColor = System.Drawing.Color.White;
            this.splitPanel2.Controls.Add(this.radPanel);
            this.splitPanel2.Location = new System.Drawing.Point(0, 44);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(742, 235);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3614865F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 107);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new RadItem[] {
            this.rdmSaveQuit,
            this.rdmRipristina,
            this.rdmSave,
            this.rdmCancRow,
            this.rdmDeselezionaLettura,
            this.rdmSelezionaLettura,
            this.rdmDeselezionaScrittura,
            this.rdmSelezionaScrittura,
            this.rdmQuit});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(742, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // rdmSaveQuit
            // 
            this.rdmSaveQuit.AccessibleDescription = "SALVA e ESCI";
            this.rdmSaveQuit.AccessibleName = "SALVA e ESCI";
            this.rdmSaveQuit.DisplayStyle = DisplayStyle.Text;
            this.rdmSaveQuit.Image = ((System.Drawing.Image)(resources.GetObject("rdmSaveQuit.Image")));
            this.rdmSaveQuit.Name = "rdmSaveQuit";
            this.rdmSaveQuit.Tag = "Salva ed esci";
            this.rdmSaveQuit.Text = "Salva ed esci";
            this.rdmSaveQuit.ToolTipText = "Salva ed esci";
            this.rdmSaveQuit.Visibility = ElementVisibility.Visible;
            this.rdmSaveQuit.Click += new System.EventHandler(this.rdmSaveQuit_Click);
            // 
            // rdmRipristina
            // 
            this.rdmRipristina.AccessibleDescription = "Ripristina";
            this.rdmRipristina.AccessibleName = "Ripristina";
            this.rdmRipristina.DisplayStyle = DisplayStyle.Text;
            this.rdmRipristina.Image = ((System.Drawing.Image)(resources.GetObject("rdmRipristina.Image")));
            this.rdmRipristina.Name = "rdmRipristina";
            this.rdmRipristina.Tag = "Ripristina";
            this.rdmRipristina.Text = "Ripristina";
            this.rdmRipristina.ToolTipText = "Ripristina";
            this.rdmRipristina.Visibility = ElementVisibility.Visible;
            this.rdmRipristina.Click += new System.EventHandler(this.rdmRipristina_Click);
            // 
            // rdmSave
            // 
            this.rdmSave.AccessibleDescription = "SALVA RIGA";
            this.rdmSave.AccessibleName = "SALVA RIGA";
            this.rdmSave.DisplayStyle = DisplayStyle.Text;
            this.rdmSave.Image = ((System.Drawing.Image)(resources.GetObject("rdmSave.Image")));
            this.rdmSave.Name = "rdmSave";
            this.rdmSave.Tag = "Salva riga";
            this.rdmSave.Text = "Salva riga";
            this.rdmSave.ToolTipText = "Salva riga";
            this.rdmSave.Visibility = ElementVisibility.Visible;
            this.rdmSave.Click += new System.EventHandler(this.rdmSave_Click);
            // 
            // rdmDeselezionaLettura
            // 
            this.rdmDeselezionaLettura.AccessibleDescription = "DESEL LETTURA";
            this.rdmDeselezionaLettura.AccessibleName = "DESEL LETTURA";
            this.rdmDeselezionaLettura.DisplayStyle = DisplayStyle.Text;
            this.rdmDeselezionaLettura.Image = ((System.Drawing.Image)(resources.GetObject("rdmDeselezionaLettura.Image")));
            this.rdmDeselezionaLettura.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.rdmDeselezionaLettura.Name = "rdmDeselezionaLettura";
            this.rdmDeselezionaLettura.Tag = "Deseleziona lettura";
            this.rdmDeselezionaLettura.Text = "Deseleziona lettura";
            this.rdmDeselezionaLettura.ToolTipText = "Deseleziona lettura";
            this.rdmDeselezionaLettura.Visibility = ElementVisibility.Visible;
            this.rdmDeselezionaLettura.Click += new System.EventHandler(this.rdmDeselezionaLettura_Click);
            // 
            // rdmSelezionaLettura
            // 
            this.rdmSelezionaLettura.AccessibleDescription = "SEL. LETTURA";
            this.rdmSelezionaLettura.AccessibleName = "SEL. LETTURA";
            this.rdmSelezionaLettura.DisplayStyle = DisplayStyle.Text;
            this.rdmSelezionaLettura.Image = ((System.Drawing.Image)(resources.GetObject("rdmSelezionaLettura.Image")));
            this.rdmSelezionaLettura.Name = "rdmSelezionaLettura";
            this.rdmSelezionaLettura.Tag = "Seleziona lettura";
            this.rdmSelezionaLettura.Text = "Seleziona lettura";
            this.rdmSelezionaLettura.ToolTipText = "Seleziona lettura";
            this.rdmSelezionaLettura.Visibility = ElementVisibility.Visible;
            this.rdmSelezionaLettura.Click += new System.EventHandler(this.rdmSelezionaLettura_Click);
            // 
            // rdmDeselezionaScrittura
            // 
            this.rdmDeselezionaScrittura.AccessibleDescription = "DESEL. SCRITTURA";
            this.rdmDeselezionaScrittura.AccessibleName = "DESEL. SCRITTURA";
            this.rdmDeselezionaScrittura.DisplayStyle = DisplayStyle.Text;
            this.rdmDeselezionaScrittura.Image = ((System.Drawing.Image)(resources.GetObject("rdmDeselezionaScrittura.Image")));
            this.rdmDeselezionaScrittura.Name = "rdmDeselezionaScrittura";
            this.rdmDeselezionaScrittura.Tag = "Deseleziona scrittura";
            this.rdmDeselezionaScrittura.Text = "Deseleziona scrittura";
            this.rdmDeselezionaScrittura.ToolTipText = "Deseleziona scrittura";
            this.rdmDeselezionaScrittura.Visibility = ElementVisibility.Visible;
            this.rdmDeselezionaScrittura.Click += new System.EventHandler(this.rdmDeselezionaScrittura_Click);
            // 
            // rdmSelezionaScrittura
            // 
            this.rdmSelezionaScrittura.AccessibleDescription = "SEL. SCRITTURA";
            this.rdmSelezionaScrittura.AccessibleName = "SEL. SCRITTURA";
            this.rdmSelezionaScrittura.DisplayStyle = DisplayStyle.Text;
            this.rdmSelezionaScrittura.Image = ((System.Drawing.Image)(resources.GetObject("rdmSelezionaScrittura.Image")));
            this.rdmSelezionaScrittura.Name = "rdmSelezionaScrittura";
            this.rdmSelezionaScrittura.Tag = "Seleziona scrittura";
            this.rdmSelezionaScrittura.Text = "Seleziona scrittura";
            this.rdmSelezionaScrittura.ToolTipText = "Seleziona scrittura";
            this.rdmSelezionaScrittura.Visibility = ElementVisibility.Visible;
            this.rdmSelezionaScrittura.Click += new System.EventHandler(this.rdmSelezionaScrittura_Click);
            // 
            // rdmQuit
            // 
            this.rdmQuit.AccessibleDescription = "ESCI";
            this.rdmQuit.AccessibleName = "ESCI";
            this.rdmQuit.DisplayStyle = DisplayStyle.Text;
            this.rdmQuit.Image = ((System.Drawing.Image)(resources.GetObject("rdmQuit.Image")));
            this.rdmQuit.Items.AddRange(new RadItem[] {
            this.radMenuButtonItem1});
            this.rdmQuit.Name = "rdmQuit";
            this.rdmQuit.Tag = "Esci";
            this.rdmQuit.Text = "Esci";
            this.rdmQuit.ToolTipText = "Esci";
            this.rdmQuit.Visibility = ElementVisibility.Visible;
            this.rdmQuit.Click += new System.EventHandler(this.rdmQuit_Click);
            // 
            // radMenuButtonItem1
            // 
            this.radMenuButtonItem1.AccessibleDescription = "radMenuButtonItem1";
            this.radMenuButtonItem1.AccessibleName = "radMenuButtonItem1";
            this.radMenuButtonItem1.ButtonElement.AccessibleDescription = "radMenuButtonItem1";
            this.radMenuButtonItem1.ButtonElement.AccessibleName = "radMenuButtonItem1";
            this.radMenuButtonItem1.Name = "radMenuButtonItem1";
            this.radMenuButtonItem1.Text = "radMenuButtonItem1";
            this.radMenuButtonItem1.Visibility = ElementVisibility.Visible;
            // 
            // Frm_DirittiGruppiDitta
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(742, 306);
            this.Controls.Add(this.radSplitContainer1);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_DirittiGruppiDitta";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "DIRITTI GRUPPI";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Frm_DirittiGruppi_FormClosed);
            this.Load += new System.EventHandler(this.Frm_DirittiGruppo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

       }
}//fine namespace    
