// Stand-in for the host ERP's NTS grid controls: the DevExpress (stand-in) grid, plus editing of the current row through its BindingSource.
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace SytaVan
{
    public class NTSGrid : GridControl { }

    /// <summary>A grid column whose NTSSetParam* calls say what kind of value it edits.</summary>
    public class NTSGridColumn : GridColumn
    {
        public string NTSCaption { get; set; } = "";
        public string NTSZoomName { get; set; } = "";
        public int NTSTabella { get; set; }
        /// <summary>Kind of value set by NTSSetParam*: S text, N number, D date, C check, B choice.</summary>
        public string NTSTipoColonna { get; set; } = "";
        public System.Drawing.StringAlignment ImageAlignment { get; set; }
        public RepositoryItemLookUpEdit NTSRepositoryComboBox { get; set; }
        public RepositoryItemCheckEdit NTSRepositoryItemCheck { get; set; }
        public RepositoryItemMemoEdit NTSRepositoryItemMemo { get; set; }
        public RepositoryItemTextEdit NTSRepositoryItemText { get; set; }

        /// <summary>False makes the column read-only.</summary>
        public bool Enabled
        {
            get => OptionsColumn.AllowEdit && !OptionsColumn.ReadOnly;
            set { OptionsColumn.AllowEdit = value; OptionsColumn.ReadOnly = !value; }
        }

        /// <summary>The kind and caption of the column; a column given no field shows the field it is named after (as the ERP names its columns).</summary>
        private void Param(string strCaption, string strTipo)
        {
            NTSTipoColonna = strTipo;
            NTSCaption = strCaption;
            if (string.IsNullOrEmpty(Caption)) Caption = strCaption;
            if (string.IsNullOrEmpty(FieldName) && !string.IsNullOrEmpty(Name)) FieldName = Name;
        }

        public bool NTSForzaVisZoom { get; set; }

        /// <summary>Marks the column as required (bold header).</summary>
        public void NTSSetRichiesto() { AppearanceHeader.Font = new System.Drawing.Font(System.Drawing.SystemFonts.DefaultFont, System.Drawing.FontStyle.Bold); }

        public void NTSSetParamSTR(CLE__MENU oMenu, string strCaption, int nMaxLen = 0, bool bMultiLine = false, bool bX = false)
        {
            Param(strCaption, "S");
            if (bMultiLine) ColumnEdit = NTSRepositoryItemMemo = new RepositoryItemMemoEdit();
        }

        public void NTSSetParamSTRTabe(CLE__MENU oMenu, string strCaption, int nTabella, bool bX = false) { Param(strCaption, "S"); NTSTabella = nTabella; }
        public void NTSSetParamNUM(CLE__MENU oMenu, string strCaption, string strFormat, int nDigits, decimal dMin = decimal.MinValue, decimal dMax = decimal.MaxValue) { Param(strCaption, "N"); }
        public void NTSSetParamNUMTabe(CLE__MENU oMenu, string strCaption, int nTabella) { Param(strCaption, "N"); NTSTabella = nTabella; }
        public void NTSSetParamDATA(CLE__MENU oMenu, string strCaption, bool bAmmettiVuota = true) { Param(strCaption, "D"); }

        /// <summary>A check column storing strCheck / strUnCheck.</summary>
        public void NTSSetParamCHK(CLE__MENU oMenu, string strCaption, string strCheck, string strUnCheck)
        {
            Param(strCaption, "C");
            ColumnEdit = NTSRepositoryItemCheck = new RepositoryItemCheckEdit { ValueChecked = strCheck, ValueUnchecked = strUnCheck };
        }

        /// <summary>A column choosing among the rows of dtt: it shows strDisplay and stores strValue.</summary>
        public void NTSSetParamCMB(CLE__MENU oMenu, string strCaption, DataTable dtt, string strDisplay, string strValue)
        {
            Param(strCaption, "B");
            ColumnEdit = NTSRepositoryComboBox = new RepositoryItemLookUpEdit { DataSource = dtt, DisplayMember = strDisplay, ValueMember = strValue };
        }

        public void NTSSetParamZoom(string strNomeZoom) { NTSZoomName = strNomeZoom; }
    }

    /// <summary>A grid view editing the rows of its grid's BindingSource: new, save, restore and delete of the current row.</summary>
    public class NTSGridView : GridView
    {
        private bool allowInsert = true, allowUpdate = true;
        private int lastRow = GridControl.InvalidRowHandle;
        public string NTSCaption { get; set; } = "";
        /// <summary>Makes the grid editable or read-only.</summary>
        public bool NTSAllowUpdate { get => allowUpdate; set { allowUpdate = value; OptionsBehavior.Editable = value; } }
        public bool NTSAllowDelete { get; set; } = true;
        /// <summary>Lets the user add rows: a view given no new-item row takes one at the bottom.</summary>
        public bool NTSAllowInsert { get => allowInsert; set { allowInsert = value; if (value && OptionsView.NewItemRowPosition == NewItemRowPosition.None) OptionsView.NewItemRowPosition = NewItemRowPosition.Bottom; ApplyOptions(); } }
        public int NTSForceShowGroupPanel { get; set; }
        public string NTSPictureChecked { get; set; } = "";
        public string NTSPictureUnchecked { get; set; } = "";
        /// <summary>The sub-menu shown on a right click in the grid.</summary>
        public DevExpress.XtraBars.BarSubItem NTSMenuContext { get; set; }
        private bool enabled = true;
        /// <summary>False makes the grid read-only: its rows can still be gone through (a list the user picks from, a log to read).</summary>
        public new bool Enabled { get => enabled; set { enabled = value; ApplyOptions(); } }
        public override bool Editable => base.Editable && NTSAllowUpdate && Enabled;
        protected override bool AllowNewRows => allowInsert;

        public event RowAllowEventHandler NTSBeforeRowUpdate;
        public event FocusedRowChangedEventHandler NTSFocusedRowChanged;
        public event NTSRowColChangeEventHandler NTSRowColChange;
        public event EventHandler NTSNewRow;

        private CLE__APP app;
        public void NTSSetParam(CLE__MENU oMenu, string strCaption) { NTSCaption = strCaption; app = oMenu?.App; }

        /// <summary>Asks the user; a batch session (no user) takes the default button, Yes.</summary>
        private DialogResult Chiedi(string strTesto, MessageBoxButtons buttons)
            => app != null && app.Batch ? DialogResult.Yes : MessageBox.Show(strTesto, NTSCaption, buttons, MessageBoxIcon.Question);

        private BindingSource Source => GridControl?.DataSource as BindingSource;
        private string sortSospeso;

        /// <summary>The filter on the grid's rows.</summary>
        public string RowFilter => Source?.Filter ?? (GridControl?.DataSource as DataView)?.RowFilter ?? "";

        /// <summary>Takes the sort off the rows (so writing the sorted column does not move them) until EnableColumnSortFilter.</summary>
        public void DisableColumnSortFilter()
        {
            if (Source == null) return;
            sortSospeso = Source.Sort;
            Source.RemoveSort();
        }

        public void EnableColumnSortFilter()
        {
            if (Source != null && !string.IsNullOrEmpty(sortSospeso)) Source.Sort = sortSospeso;
            sortSospeso = null;
        }

        /// <summary>The data row of the focused row (Nothing when none).</summary>
        public DataRow NTSGetCurrentDataRow()
        {
            var r = GetDataRow(FocusedRowHandle);
            if (r != null) return r;
            return (Source?.Current as DataRowView)?.Row;
        }

        protected override void OnAttached(GridControl grid)
        {
            base.OnAttached(grid);
            grid.RowValidating += (s, e) =>
            {
                var r = GetDataRow(e.RowIndex);
                if (!grid.IsCurrentRowDirty && !(r != null && (r.RowState == DataRowState.Added || r.RowState == DataRowState.Modified || r.HasVersion(DataRowVersion.Proposed)))) return;
                var a = new RowAllowEventArgs(e.RowIndex, true);
                NTSBeforeRowUpdate?.Invoke(this, a);
                if (!a.Allow) e.Cancel = true;
            };
            grid.UserDeletingRow += (s, e) => { if (!NTSAllowDelete) e.Cancel = true; };
            grid.DefaultValuesNeeded += (s, e) => NTSNewRow?.Invoke(this, EventArgs.Empty);
            grid.MouseUp += (s, e) => { if (e.Button == MouseButtons.Right && NTSMenuContext != null) NTSMenuContext.CreateContextMenu().Show(grid, e.Location); };
        }

        protected override void OnFocusedRowChanged(FocusedRowChangedEventArgs e)
        {
            base.OnFocusedRowChanged(e);
            var rc = new NTSRowColChangeEventArgs(lastRow, e.FocusedRowHandle);
            lastRow = e.FocusedRowHandle;
            NTSRowColChange?.Invoke(this, ref rc);
            // Raised for a row of data (the handlers read the focused row's cells): the stand-in's grid passes through no row while it binds
            if (GetDataRow(e.FocusedRowHandle) != null) NTSFocusedRowChanged?.Invoke(this, e);
        }

        /// <summary>A row the user adds below the others is added as the toolbar's New adds it.</summary>
        protected override void AddNewItemRow() => NTSNuovo("");

        /// <summary>Adds a row to the grid's data and focuses it.</summary>
        public void NTSNuovo(string strPar)
        {
            if (!NTSAllowInsert || GridControl == null) return;
            GridControl.EndEdit();
            if (Source != null) { Source.EndEdit(); Source.AddNew(); }
            else if (GridControl.DataSource is DataTable dt) dt.Rows.Add(dt.NewRow());
            else return;
            FocusedRowHandle = RowCount - 1;
            NTSNewRow?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>
        /// Ends the edit of the current row; with changes asks (bChiedi) whether to save: Yes, No (restore) or Cancel. Ignore when nothing changed;
        /// Cancel (the row left unsaved) when the cell being edited holds a value its column can't take.
        /// </summary>
        public DialogResult NTSSalvaRigaCorrente(BindingSource dc, bool bChanged, bool bChiedi)
        {
            if (GridControl != null && !GridControl.EndEdit()) return DialogResult.Cancel;
            dc?.EndEdit();
            if (!bChanged) return DialogResult.Ignore;
            if (!bChiedi) return DialogResult.Yes;
            return Chiedi("Salvare le modifiche?", MessageBoxButtons.YesNoCancel);
        }

        /// <summary>Before restoring the current row: ends its edit, asking first when bChiedi. False when the user says no.</summary>
        public bool NTSRipristinaRigaCorrenteBefore(BindingSource dc, bool bChiedi)
        {
            if (bChiedi && Chiedi("Ripristinare i valori originali?", MessageBoxButtons.YesNo) != DialogResult.Yes) return false;
            GridControl?.CancelEdit();
            dc?.CancelEdit();
            return true;
        }

        /// <summary>After the entity restored the row: shows the data again.</summary>
        public void NTSRipristinaRigaCorrenteAfter() => GridControl?.Refresh();

        /// <summary>
        /// Deletes the current row (asking first when bChiedi); False when there is none, deleting is not allowed or the user says no.
        /// The row comes back in oPar as it was (its current and original values: callers read either), out of the grid's data.
        /// </summary>
        public bool NTSDeleteRigaCorrente(BindingSource dc, bool bChiedi, ref object oPar)
        {
            if (!NTSAllowDelete || dc == null || dc.Current == null) return false;
            if (bChiedi && Chiedi("Confermi la cancellazione della riga?", MessageBoxButtons.YesNo) != DialogResult.Yes) return false;
            GridControl?.CancelEdit();
            var r = (dc.Current as DataRowView)?.Row;
            if (r != null) { var copia = r.Table.Clone(); copia.ImportRow(r); oPar = copia.Rows.Count > 0 ? copia.Rows[0] : null; }
            dc.RemoveCurrent();
            return true;
        }

        /// <summary>Focuses the first column of the first row.</summary>
        public void NTSMoveFirstRowColunn()
        {
            if (RowCount == 0) return;
            FocusedRowHandle = 0;
            var first = Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).FirstOrDefault();
            if (first != null) FocusedColumn = first;
        }

        /// <summary>Moves to the next column (committing the cell being edited).</summary>
        public void NTSMoveNextColunn()
        {
            var g = GridControl;
            if (g?.CurrentCell == null) return;
            g.EndEdit();
            var next = g.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible && c.DisplayIndex > g.CurrentCell.OwningColumn.DisplayIndex).OrderBy(c => c.DisplayIndex).FirstOrDefault();
            if (next != null) g.CurrentCell = g.Rows[g.CurrentCell.RowIndex].Cells[next.Index];
        }
    }
}
