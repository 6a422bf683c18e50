// Stand-in for DevExpress.XtraGrid: GridControl is a DataGridView showing its data source's rows through the columns of its main GridView.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    /// <summary>
    /// Imitates the XtraGrid grid, views and columns on a WinForms DataGridView, while DevExpress's
    /// GridControl is a control of its own that paints its views. Here a GridColumn becomes a
    /// DataGridView column each time the grid rebuilds its columns, and many options and
    /// appearances are only stored, with no effect on what is drawn.
    /// </summary>
    public enum ColumnFilterMode { Value, DisplayText }
    public enum FormatConditionEnum { None, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }

    public class ControlNavigator { public string Name { get; set; } }

    /// <summary>Grid: a DataGridView bound to DataSource (a DataSet shows its first table), with the columns of MainView.</summary>
    public class GridControl : DataGridView, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;
        public const int NewItemRowHandle = int.MinValue + 1;
        private BaseView mainView;
        private bool building, keyOfList;

        public GridControl()
        {
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            RowHeadersWidth = 24;
            SelectionMode = DataGridViewSelectionMode.RowHeaderSelect;
            AutoGenerateColumns = true;
            BackgroundColor = SystemColors.Window;
        }

        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public ControlNavigator EmbeddedNavigator { get; } = new ControlNavigator();
        public object MenuManager { get; set; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public bool IsFocused => ContainsFocus;

        public BaseView MainView
        {
            get => mainView;
            set { mainView = value; if (value != null) { value.Attach(this); if (!ViewCollection.Contains(value)) ViewCollection.Add(value); } RebuildColumns(); }
        }

        public new object DataSource
        {
            get => base.DataSource;
            set
            {
                if (value is DataSet ds) { base.DataMember = ds.Tables.Count > 0 ? ds.Tables[0].TableName : ""; }
                if (value != null && BindingContext?[value, DataMember] is CurrencyManager cm)
                {
                    cm.ListChanged -= OnListReset; cm.ListChanged += OnListReset;
                    if (cm.List is IBindingList l) { l.ListChanged -= OnRowEnded; l.ListChanged += OnRowEnded; }
                }
                base.DataSource = value;
                RebuildColumns();
            }
        }

        public void BeginInit() { }
        public void EndInit() { RebuildColumns(); }

        /// <summary>
        /// A list given a shorter one keeps its position past the end while it tells its grid, and Mono's DataGridView moves there and
        /// throws: the position (the manager's protected listposition, whose setter would end the edit of that missing row) is brought within the list before.
        /// </summary>
        private void OnListReset(object sender, ListChangedEventArgs e)
        {
            var cm = (CurrencyManager)sender;
            if (cm.Count > 0 && cm.Position >= cm.Count) typeof(CurrencyManager).GetField("listposition", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(cm, cm.Count - 1);
        }

        /// <summary>
        /// A row added to the list (AddNew) is shown at once; when its edit ends the list tells of it as added again, and Mono's DataGridView adds
        /// a second, blank row for it: that row is taken off. Handled on the list, whose manager (made before) has passed the change to the grid first.
        /// </summary>
        private void OnRowEnded(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemAdded && DataSource != null && (BindingContext?[DataSource, DataMember] as CurrencyManager)?.List == sender && Rows.Count > ((System.Collections.IList)sender).Count)
                Rows.RemoveAt(Rows.Count - 1);
        }

        /// <summary>
        /// Leaving the grid ends the edit of its current row, so a row added there reaches the data. Left from its editor (Tab from the last
        /// cell), Mono's DataGridView closes the editor that held the focus and the control made active gets none: it is given it.
        /// </summary>
        protected override void OnLeave(EventArgs e)
        {
            var editorFocused = EditingControl != null && EditingControl.ContainsFocus;
            base.OnLeave(e);
            (MainView as ColumnView)?.UpdateCurrentRow();
            if (editorFocused) BeginInvoke((Action)(() => { var f = FindForm(); if (f != null && !f.ContainsFocus) f.ActiveControl?.Focus(); }));
        }

        /// <summary>A click gives the grid the focus, so what is typed next reaches it (Mono gives none where its form has lost it, as after a message box).</summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (!ContainsFocus) Focus();
            base.OnMouseDown(e);
        }

        /// <summary>
        /// When the bound list is emptied (a BindingSource given a new DataSource), Mono's DataGridView moves its current row through a
        /// CurrencyManager that still points at a row the list no longer has, which throws: the grid is then left without a current cell.
        /// Mono's DataGridView raises no RowValidating: leaving the current row for another (by a click, a key or the code; not when the list
        /// moved) raises it here, with the value of the open editor first committed to the row (as a click does), and a cancel keeps the row
        /// current and selected (the click or key selects the other cell or none after), as does a row check that reloads the list with fewer
        /// rows than the row moved to (the grid stays on the list as reloaded).
        /// </summary>
        protected override bool SetCurrentCellAddressCore(int columnIndex, int rowIndex, bool setAnchorCellAddress, bool validateCurrentCell, bool throughMouseClick)
        {
            var left = CurrentCellAddress.Y;
            if (left >= 0 && rowIndex >= 0 && rowIndex != left && left < Rows.Count && (DataSource == null || BindingContext[DataSource, DataMember].Position == left))
            {
                if (IsCurrentCellInEditMode && !EndEdit()) return false;
                var v = new DataGridViewCellCancelEventArgs(CurrentCellAddress.X, left);
                OnRowValidating(v);
                var stays = v.Cancel || rowIndex >= Rows.Count;
                if (stays && IsHandleCreated) BeginInvoke((Action)(() => { ClearSelection(); if (CurrentCell != null) CurrentCell.Selected = true; }));
                if (stays) return false;
            }
            try { return base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick); }
            catch (IndexOutOfRangeException) when (DataSource != null && BindingContext != null && rowIndex >= BindingContext[DataSource, DataMember].Count) { return false; }
        }

        /// <summary>
        /// While a choice cell's list is open, Up, Down and Return belong to the list: Mono's DataGridView hands the keys it gets to its editor
        /// and then acts on them too (moves, or adds a row below the last): for these keys it does not.
        /// </summary>
        protected override bool ProcessKeyEventArgs(ref Message m)
        {
            var key = (Keys)(int)m.WParam & Keys.KeyCode;
            keyOfList = EditingControl is ComboBox cb && cb.DroppedDown && (key == Keys.Up || key == Keys.Down || key == Keys.Return);
            try { return base.ProcessKeyEventArgs(ref m); }
            finally { keyOfList = false; }
        }

        protected override void OnKeyDown(KeyEventArgs e) { if (!keyOfList) base.OnKeyDown(e); }

        /// <summary>Makes the DataGridView columns from the visible columns of the main view (or lets the data source make them when the view has none).</summary>
        public void RebuildColumns()
        {
            var view = mainView as ColumnView;
            if (building || view == null) return;
            building = true;
            try
            {
                if (view.Columns.Count == 0) { AutoGenerateColumns = true; return; }
                AutoGenerateColumns = false;
                Columns.Clear();
                foreach (var c in view.Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex))
                {
                    Columns.Add(c.CreateGridColumn());
                }
                ReadOnly = !view.Editable;
            }
            finally { building = false; }
        }
    }

    public class StyleFormatCondition
    {
        public StyleFormatCondition() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public GridColumn Column { get; set; }
        public FormatConditionEnum Condition { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public bool ApplyToRow { get; set; }

        /// <summary>
        /// Only Equal and NotEqual are tested, both on the values' strings, so 5 and "5" match.
        /// Every other condition, including Between, Less, Greater and Expression, never matches in
        /// this stub, whereas DevExpress evaluates them all.
        /// </summary>
        internal bool Matches(object value)
        {
            switch (Condition)
            {
                case FormatConditionEnum.Equal: return Equals(Convert.ToString(value), Convert.ToString(Value1));
                case FormatConditionEnum.NotEqual: return !Equals(Convert.ToString(value), Convert.ToString(Value1));
                default: return false;
            }
        }
    }

    public class StyleFormatConditionCollection : List<StyleFormatCondition> { }
}

namespace DevExpress.XtraGrid.Columns
{
    public enum FilterPopupMode { Default, List, CheckedList, DateSmart, Date }
    public enum ColumnSortOrder { None, Ascending, Descending }

    public class OptionsColumn
    {
        internal Action Changed;
        private bool allowEdit = true, readOnly;
        public bool AllowEdit { get => allowEdit; set { allowEdit = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
        /// <summary>
        /// AllowSort reaches the DataGridView column's sort mode. AllowFocus, AllowMove and
        /// AllowSize are kept but change nothing here, unlike DevExpress, where they keep the
        /// column from being focused, dragged or resized.
        /// </summary>
        public bool AllowSort { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowSize { get; set; } = true;
    }

    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public FilterPopupMode FilterPopupMode { get; set; }
    }

    /// <summary>A column of a view: the field it shows, its caption, place and width; shown as a DataGridView column.</summary>
    public class GridColumn : Component
    {
        private string caption, fieldName;
        private bool visible;
        private int visibleIndex = -1, width = 75;
        private RepositoryItem columnEdit;
        internal DataGridViewColumn Shown;

        public GridColumn() { OptionsColumn.Changed = ApplyReadOnly; }
        public ColumnView View { get; internal set; }
        public string Name { get; set; }
        public string FieldName { get => fieldName; set { fieldName = value; Refresh(); } }
        public string Caption { get => caption; set { caption = value; if (Shown != null) Shown.HeaderText = value; } }
        public bool Visible { get => visible; set { if (visible == value) return; visible = value; if (value && visibleIndex < 0) visibleIndex = View?.Columns.Count ?? 0; Refresh(); } }
        /// <summary>The place among the shown columns: setting it puts the column there and moves the columns from there on one place right.</summary>
        public int VisibleIndex
        {
            get => visible ? visibleIndex : -1;
            set
            {
                if (value >= 0 && View != null)
                    foreach (var c in View.Columns) if (c != this && c.visible && c.visibleIndex >= value) c.visibleIndex++;
                visibleIndex = value; visible = value >= 0; Refresh();
            }
        }
        public int Width { get => Shown?.Width ?? width; set { width = value; if (Shown != null) Shown.Width = value; } }
        public int AbsoluteIndex => View?.Columns.IndexOf(this) ?? -1;
        public RepositoryItem ColumnEdit { get => columnEdit; set { columnEdit = value; Refresh(); } }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public DevExpress.XtraGrid.ColumnFilterMode FilterMode { get; set; }
        /// <summary>
        /// SortOrder is only stored in this stub: setting it sorts nothing, and SortedColumns never
        /// reads it. In DevExpress, setting it sorts the view's rows by the column.
        /// </summary>
        public ColumnSortOrder SortOrder { get; set; }
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public GridColumnSummaryItem SummaryItem { get; } = new GridColumnSummaryItem();
        public object Tag { get; set; }
        public override string ToString() => caption ?? fieldName ?? Name ?? "";

        protected void Refresh() { if (View?.GridControl != null) View.GridControl.RebuildColumns(); }

        private void ApplyReadOnly() { if (Shown != null) Shown.ReadOnly = !OptionsColumn.AllowEdit || OptionsColumn.ReadOnly; }

        internal DataGridViewColumn CreateGridColumn()
        {
            DataGridViewColumn c;
            if (columnEdit is RepositoryItemCheckEdit chk)
                c = new DataGridViewCheckBoxColumn { CellTemplate = new CheckCell { TrueValue = chk.ValueChecked, FalseValue = chk.ValueUnchecked, IndeterminateValue = chk.ValueGrayed } };
            else if (columnEdit is RepositoryItemLookUpEdit lu)
                c = new DataGridViewComboBoxColumn { CellTemplate = new LookUpCell(), DataSource = lu.DataSource, DisplayMember = lu.DisplayMember, ValueMember = lu.ValueMember, DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing };
            else
                c = new DataGridViewTextBoxColumn();
            c.DataPropertyName = fieldName;
            c.Name = string.IsNullOrEmpty(Name) ? fieldName : Name;
            c.HeaderText = caption ?? fieldName;
            c.Width = width;
            c.Tag = this;
            c.SortMode = OptionsColumn.AllowSort ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable;
            if (columnEdit is RepositoryItemMemoEdit) c.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            if (AppearanceCell.Options.UseTextOptions && AppearanceCell.TextOptions.HAlignment == HorzAlignment.Far) c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            if (AppearanceCell.Options.UseTextOptions && AppearanceCell.TextOptions.HAlignment == HorzAlignment.Center) c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            Shown = c;
            ApplyReadOnly();
            return c;
        }
    }

    /// <summary>A choice cell showing the description (DisplayMember) of the code it holds (ValueMember): Mono's combo cell shows and commits the text as it is.</summary>
    internal class LookUpCell : DataGridViewComboBoxCell
    {
        private object Map(object v, string from, string to)
        {
            var list = (DataSource as IListSource)?.GetList() ?? DataSource as System.Collections.IList;
            if (list == null || string.IsNullOrEmpty(from) || string.IsNullOrEmpty(to)) return v;
            foreach (var item in list)
            {
                var p = TypeDescriptor.GetProperties(item);
                if (p[from] != null && p[to] != null && Convert.ToString(p[from].GetValue(item)) == Convert.ToString(v)) return p[to].GetValue(item);
            }
            return v;
        }

        protected override object GetFormattedValue(object value, int rowIndex, ref DataGridViewCellStyle cellStyle, TypeConverter valueTypeConverter, TypeConverter formattedValueTypeConverter, DataGridViewDataErrorContexts context)
            => base.GetFormattedValue(Map(value, ValueMember, DisplayMember), rowIndex, ref cellStyle, valueTypeConverter, formattedValueTypeConverter, context);

        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
            => base.ParseFormattedValue(Map(formattedValue, DisplayMember, ValueMember), cellStyle, formattedValueTypeConverter, valueTypeConverter);

        /// <summary>The editor opens on the cell's choice (Mono's opens a bound list on its first item, which leaving it would store).</summary>
        public override void InitializeEditingControl(int rowIndex, object initialFormattedValue, DataGridViewCellStyle dataGridViewCellStyle)
        {
            base.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle);
            if (DataGridView.EditingControl is ComboBox cb) cb.SelectedIndex = cb.FindStringExact(Convert.ToString(initialFormattedValue));
        }
    }

    /// <summary>
    /// A check cell holding its editor's values (Mono's check cell draws and toggles bool values only): it shows ticked exactly when it holds
    /// ValueChecked (TrueValue), grayed when it holds ValueGrayed, and a click or Space stores ValueChecked or ValueUnchecked.
    /// </summary>
    internal class CheckCell : DataGridViewCheckBoxCell
    {
        private static bool Holds(object value, object stored) => stored != null && value != null && !(value is DBNull) && Convert.ToString(value) == Convert.ToString(stored);

        private bool Ticked(object value) => IsInEditMode ? Equals(EditingCellFormattedValue, true) : Holds(value, TrueValue);

        public override void PrepareEditingCellForEdit(bool selectAll) => EditingCellFormattedValue = Holds(Value, TrueValue);

        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
            => formattedValue is bool b ? (b ? TrueValue : FalseValue) : base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);

        private void Toggle()
        {
            if (ReadOnly) return;
            if (!IsInEditMode) DataGridView.BeginEdit(false);
            EditingCellFormattedValue = !Ticked(Value);
            EditingCellValueChanged = true;
            DataGridView.InvalidateCell(this);
        }

        protected override void OnContentClick(DataGridViewCellEventArgs e) => Toggle();

        protected override void OnKeyUp(KeyEventArgs e, int rowIndex) { if (e.KeyCode == Keys.Space) Toggle(); }

        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates elementState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts & ~DataGridViewPaintParts.ContentForeground);
            if ((paintParts & DataGridViewPaintParts.ContentForeground) == 0) return;
            var state = Ticked(value) ? System.Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal
                : Holds(value, IndeterminateValue) ? System.Windows.Forms.VisualStyles.CheckBoxState.MixedNormal : System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal;
            CheckBoxRenderer.DrawCheckBox(graphics, new Point(cellBounds.X + (cellBounds.Width - 13) / 2, cellBounds.Y + (cellBounds.Height - 13) / 2), state);
        }
    }

    /// <summary>The footer total of a column: kept, the DataGridView draws no footer.</summary>
    public class GridColumnSummaryItem
    {
        public DevExpress.Data.SummaryItemType SummaryType { get; set; } = DevExpress.Data.SummaryItemType.None;
        public string DisplayFormat { get; set; }
        public void SetSummary(DevExpress.Data.SummaryItemType type, string format) { SummaryType = type; DisplayFormat = format; }
    }

    public class GridColumnCollection : List<GridColumn>
    {
        private readonly ColumnView view;
        public GridColumnCollection(ColumnView view) { this.view = view; }
        public GridColumn this[string fieldName] => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            ?? this.FirstOrDefault(c => string.Equals(c.Name, fieldName, StringComparison.OrdinalIgnoreCase));
        public GridColumn ColumnByFieldName(string fieldName) => this[fieldName];
        public GridColumn ColumnByName(string name) => this.FirstOrDefault(c => string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase));
        /// <summary>Adds the columns not in the collection yet.</summary>
        public new void Add(GridColumn c) { c.View = view; if (!Contains(c)) base.Add(c); view.GridControl?.RebuildColumns(); }
        public new void AddRange(IEnumerable<GridColumn> cols) { foreach (var c in cols) { c.View = view; if (!Contains(c)) base.Add(c); } view.GridControl?.RebuildColumns(); }
        public GridColumn AddField(string fieldName) { var c = new GridColumn { FieldName = fieldName, Visible = true }; Add(c); return c; }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);
    public delegate void RowAllowEventHandler(object sender, RowAllowEventArgs e);

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }

    public class RowAllowEventArgs : EventArgs
    {
        public RowAllowEventArgs(int rowHandle, bool allow) { RowHandle = rowHandle; Allow = allow; }
        public int RowHandle { get; }
        public bool Allow { get; set; }
    }

    /// <summary>The view of a grid: which grid it draws in, its name and state.</summary>
    public class BaseView : Component, ISupportInitialize
    {
        /// <summary>The grid the view shows in (set by the designer or by the grid's MainView).</summary>
        public GridControl GridControl { get => grid; set { if (value != null) Attach(value); } }
        private GridControl grid;
        public string Name { get; set; }
        private bool enabled = true;
        public bool Enabled { get => enabled; set { enabled = value; if (GridControl != null) GridControl.Enabled = value; } }
        public bool Focused => GridControl != null && GridControl.ContainsFocus;
        public event EventHandler DoubleClick;
        public void Focus() => GridControl?.Focus();
        public void BeginInit() { }
        public void EndInit() { GridControl?.RebuildColumns(); }

        internal void Attach(GridControl grid)
        {
            if (this.grid == grid) return;
            this.grid = grid;
            grid.DoubleClick += (s, e) => DoubleClick?.Invoke(this, e);
            OnAttached(grid);
        }

        protected virtual void OnAttached(GridControl grid) { }
    }

    /// <summary>A view with columns over the rows of its grid: row handles are DataGridView row indexes.</summary>
    public class ColumnView : BaseView
    {
        private int lastRow = GridControl.InvalidRowHandle;
        public ColumnView() { Columns = new GridColumnCollection(this); }
        public GridColumnCollection Columns { get; }
        public StyleFormatConditionCollection FormatConditions { get; } = new StyleFormatConditionCollection();
        public bool ActiveFilterEnabled { get; set; } = true;

        /// <summary>The columns the rows are sorted by.</summary>
        public List<GridColumn> SortedColumns
        {
            get
            {
                var l = new List<GridColumn>();
                if (GridControl?.SortedColumn?.Tag is GridColumn c) l.Add(c);
                else if (GridControl?.DataSource is BindingSource bs && !string.IsNullOrEmpty(bs.Sort))
                    foreach (var part in bs.Sort.Split(','))
                    {
                        var col = Columns[part.Trim().Split(' ')[0].Trim('[', ']')];
                        if (col != null) l.Add(col);
                    }
                return l;
            }
        }
        public virtual bool Editable => true;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;

        public int RowCount => GridControl == null ? 0 : GridControl.Rows.Count - (GridControl.AllowUserToAddRows ? 1 : 0);

        public bool IsValidRowHandle(int rowHandle) => GridControl != null && rowHandle >= 0 && rowHandle < GridControl.Rows.Count;

        public int FocusedRowHandle
        {
            get
            {
                var c = GridControl?.CurrentCell;
                if (c == null) return GridControl.InvalidRowHandle;
                return GridControl.Rows[c.RowIndex].IsNewRow ? GridControl.NewItemRowHandle : c.RowIndex;
            }
            set
            {
                if (!IsValidRowHandle(value)) return;
                var col = GridControl.CurrentCell?.ColumnIndex ?? FirstVisibleColumnIndex();
                if (col >= 0) GridControl.CurrentCell = GridControl.Rows[value].Cells[col];
            }
        }

        public GridColumn FocusedColumn
        {
            get => GridControl?.CurrentCell?.OwningColumn?.Tag as GridColumn;
            set
            {
                if (value?.Shown == null || GridControl?.CurrentCell == null || !value.Shown.Visible) return;
                GridControl.CurrentCell = GridControl.Rows[GridControl.CurrentCell.RowIndex].Cells[value.Shown.Index];
            }
        }

        private int FirstVisibleColumnIndex()
        {
            foreach (DataGridViewColumn c in GridControl.Columns) if (c.Visible) return c.Index;
            return -1;
        }

        public DataRow GetDataRow(int rowHandle)
        {
            if (!IsValidRowHandle(rowHandle)) return null;
            return (GridControl.Rows[rowHandle].DataBoundItem as DataRowView)?.Row;
        }

        public object GetRow(int rowHandle) => IsValidRowHandle(rowHandle) ? GridControl.Rows[rowHandle].DataBoundItem : null;

        private string Field(object column) => column is GridColumn g ? g.FieldName : Convert.ToString(column);

        public object GetRowCellValue(int rowHandle, object column)
        {
            var f = Field(column);
            var r = GetDataRow(rowHandle);
            if (r != null) return r.Table.Columns.Contains(f) && r.RowState != DataRowState.Deleted ? r[f] : null;
            if (!IsValidRowHandle(rowHandle) || !GridControl.Columns.Contains(f)) return null;
            return GridControl.Rows[rowHandle].Cells[f].Value;
        }

        /// <summary>
        /// Gives the raw cell value as a string, so a lookup column yields its stored code and no
        /// display format applies. DevExpress gives the text the cell actually displays.
        /// </summary>
        public string GetRowCellDisplayText(int rowHandle, object column) => Convert.ToString(GetRowCellValue(rowHandle, column));

        public void SetRowCellValue(int rowHandle, object column, object value)
        {
            var f = Field(column);
            var r = GetDataRow(rowHandle);
            if (r != null) { r[f] = value ?? DBNull.Value; return; }
            if (IsValidRowHandle(rowHandle) && GridControl.Columns.Contains(f)) GridControl.Rows[rowHandle].Cells[f].Value = value;
        }

        public object GetFocusedRowCellValue(object column) => GetRowCellValue(FocusedRowHandle, column);
        public string GetFocusedRowCellDisplayText(object column) => GetRowCellDisplayText(FocusedRowHandle, column);
        public void SetFocusedRowCellValue(object column, object value) => SetRowCellValue(FocusedRowHandle, column, value);
        public DataRow GetFocusedDataRow() => GetDataRow(FocusedRowHandle);

        public object GetFocusedValue() => GridControl?.CurrentCell?.Value;

        public void SetFocusedValue(object value)
        {
            var c = GridControl?.CurrentCell;
            if (c == null) return;
            if (GridControl.IsCurrentCellInEditMode && GridControl.EditingControl != null) GridControl.EditingControl.Text = Convert.ToString(value);
            c.Value = value;
        }

        public object EditingValue
        {
            get
            {
                var c = GridControl?.CurrentCell;
                if (c == null) return null;
                return GridControl.IsCurrentCellInEditMode ? c.EditedFormattedValue : c.Value;
            }
            set => SetFocusedValue(value);
        }

        public void MoveFirst() { if (RowCount > 0) FocusedRowHandle = 0; }
        public void MoveNext() { if (FocusedRowHandle >= 0 && FocusedRowHandle + 1 < RowCount) FocusedRowHandle += 1; }
        public void MovePrev() { if (FocusedRowHandle > 0) FocusedRowHandle -= 1; }
        public void MoveLast() { if (RowCount > 0) FocusedRowHandle = RowCount - 1; }
        public void InvalidateRow(int rowHandle) { if (IsValidRowHandle(rowHandle)) GridControl.InvalidateRow(rowHandle); }
        /// <summary>
        /// Only repaints the control here, while DevExpress's RefreshData rereads the rows from the
        /// data source.
        /// </summary>
        public void RefreshData() => GridControl?.Refresh();
        public bool PostEditor() => GridControl == null || GridControl.EndEdit();
        public void CloseEditor() => GridControl?.EndEdit();
        public void UpdateCurrentRow() { GridControl?.EndEdit(); (GridControl?.CurrentRow?.DataBoundItem as DataRowView)?.EndEdit(); }
        public void BestFitColumns() => GridControl?.AutoResizeColumns();

        protected override void OnAttached(GridControl grid)
        {
            grid.CurrentCellChanged += (s, e) =>
            {
                var now = FocusedRowHandle;
                if (now == lastRow) return;
                var prev = lastRow;
                lastRow = now;
                OnFocusedRowChanged(new FocusedRowChangedEventArgs(prev, now));
            };
            grid.CellValueChanged += (s, e) =>
            {
                if (e.RowIndex >= 0 && e.ColumnIndex >= 0)
                    CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, grid.Columns[e.ColumnIndex].Tag as GridColumn, grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value));
            };
            grid.CurrentCellDirtyStateChanged += (s, e) =>
            {
                var c = grid.CurrentCell;
                if (c != null && grid.IsCurrentCellDirty)
                    CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(c.RowIndex, c.OwningColumn.Tag as GridColumn, c.EditedFormattedValue));
            };
            grid.CellFormatting += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
                var col = grid.Columns[e.ColumnIndex].Tag as GridColumn;
                var app = new AppearanceObject();
                foreach (var fc in FormatConditions)
                    if ((fc.ApplyToRow || fc.Column == col) && fc.Column != null && fc.Matches(GetRowCellValue(e.RowIndex, fc.Column))) Copy(fc.Appearance, app);
                OnRowCellStyle(e.RowIndex, col, app);
                if (app.Options.UseBackColor) e.CellStyle.BackColor = app.BackColor;
                if (app.Options.UseForeColor) e.CellStyle.ForeColor = app.ForeColor;
                if (app.Options.UseFont && app.Font != null) e.CellStyle.Font = app.Font;
            };
        }

        private static void Copy(AppearanceObject from, AppearanceObject to)
        {
            if (from.Options.UseBackColor) to.BackColor = from.BackColor;
            if (from.Options.UseForeColor) to.ForeColor = from.ForeColor;
            if (from.Options.UseFont) to.Font = from.Font;
        }

        protected virtual void OnRowCellStyle(int rowHandle, GridColumn column, AppearanceObject appearance) { }

        protected virtual void OnFocusedRowChanged(FocusedRowChangedEventArgs e) => FocusedRowChanged?.Invoke(this, e);
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum NewItemRowPosition { None, Top, Bottom }
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }

    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);
    public delegate void RowHeightEventHandler(object sender, RowHeightEventArgs e);
    public delegate void CustomRowCellEditEventHandler(object sender, CustomRowCellEditEventArgs e);

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, object cellValue, AppearanceObject appearance) { RowHandle = rowHandle; Column = column; CellValue = cellValue; Appearance = appearance; }
        public int RowHandle { get; }
        public object CellValue { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; }
    }

    public class RowHeightEventArgs : EventArgs
    {
        public RowHeightEventArgs(int rowHandle, int rowHeight) { RowHandle = rowHandle; RowHeight = rowHeight; }
        public int RowHandle { get; }
        public int RowHeight { get; set; }
    }

    public class CustomRowCellEditEventArgs : EventArgs
    {
        public CustomRowCellEditEventArgs(int rowHandle, GridColumn column, RepositoryItem item) { RowHandle = rowHandle; Column = column; RepositoryItem = item; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public RepositoryItem RepositoryItem { get; set; }
    }

    /// <summary>
    /// These appearances are kept but never applied in this stub, where cells take their colours
    /// only from format conditions and RowCellStyle handlers. DevExpress paints rows, headers and
    /// panels with them.
    /// </summary>
    public class GridViewAppearances
    {
        public AppearanceObject BandPanel { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject FixedLine { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
    }

    /// <summary>
    /// Of these options, only NewItemRowPosition does anything in this stub: it decides whether a
    /// click or Down adds a row. The others are kept but show, hide or size nothing, whereas
    /// DevExpress lays out the footer, group panel, indicator and column widths by them.
    /// </summary>
    public class GridOptionsView
    {
        internal GridView View;
        private NewItemRowPosition newItemRowPosition;
        public bool ColumnAutoWidth { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public NewItemRowPosition NewItemRowPosition { get => newItemRowPosition; set { newItemRowPosition = value; View?.ApplyOptions(); } }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowGroupedColumns { get; set; }
        public bool ShowIndicator { get; set; } = true;
        public bool RowAutoHeight { get; set; }
    }

    public class GridOptionsBehavior
    {
        internal GridView View;
        private bool editable = true;
        public bool Editable { get => editable; set { editable = value; View?.ApplyOptions(); } }
    }

    /// <summary>
    /// Neither option changes key handling in this stub. In DevExpress, Enter moves to the next
    /// column when EnterMoveNextColumn is set, and Tab moves between cells when UseTabKey is set.
    /// </summary>
    public class GridOptionsNavigation
    {
        public bool EnterMoveNextColumn { get; set; }
        public bool UseTabKey { get; set; } = true;
    }

    public class GridOptionsSelection
    {
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool MultiSelect { get; set; }
    }

    public class GridOptionsCustomization { public bool AllowRowSizing { get; set; } }
    public class GridOptionsFilter { public bool AllowFilterEditor { get; set; } = true; }

    /// <summary>The table view of a grid: columns, options and the row events of its DataGridView.</summary>
    public class GridView : ColumnView
    {
        private int rowHeight = -1;
        public GridView()
        {
            OptionsView.View = this;
            OptionsBehavior.View = this;
        }
        /// <summary>
        /// The grid argument is ignored here, so the view stays unattached until it is set as a
        /// grid's MainView or its GridControl is set. DevExpress's constructor ties the view to
        /// that grid.
        /// </summary>
        public GridView(GridControl grid) : this() { }
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public GridViewAppearances AppearancePrint { get; } = new GridViewAppearances();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public Rectangle CustomizationFormBounds { get; set; }
        public string GroupPanelText { get; set; }
        public int FooterPanelHeight { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get => OptionsView.GroupFooterShowMode; set => OptionsView.GroupFooterShowMode = value; }
        public int MinRowHeight { get; set; }
        public int DetailHeight { get; set; }
        public int ColumnPanelRowHeight { get; set; }
        public override bool Editable => OptionsBehavior.Editable;
        public event RowCellStyleEventHandler RowCellStyle;
        public event RowHeightEventHandler CalcRowHeight;
        /// <summary>
        /// CustomRowCellEdit is never raised in this stub, so a handler cannot pick a cell's
        /// editor. DevExpress raises it for cells so that a handler can do so.
        /// </summary>
        public event CustomRowCellEditEventHandler CustomRowCellEdit;

        /// <summary>The height of the rows, at least the font's height with the cell's margins (Mono's DataGridView draws no text in a lower row).</summary>
        public int RowHeight
        {
            get => rowHeight;
            set { rowHeight = value; ApplyRowHeight(); }
        }

        private void ApplyRowHeight()
        {
            if (GridControl != null && rowHeight > 0) GridControl.RowTemplate.Height = Math.Max(rowHeight, GridControl.Font.Height + 8);
        }

        /// <summary>Footer totals are not drawn by the DataGridView: nothing to refresh.</summary>
        public void UpdateSummary() { }

        /// <summary>
        /// The grid shows no new-item row (Mono's bound DataGridView fails on a row the user adds there): a click below the rows, or Down on
        /// the last one, adds a row to the data where the view has a new-item row.
        /// </summary>
        protected internal void ApplyOptions()
        {
            if (GridControl == null) return;
            GridControl.ReadOnly = !Editable;
        }

        private bool HasNewItemRow => Editable && OptionsView.NewItemRowPosition != NewItemRowPosition.None && AllowNewRows;

        protected virtual bool AllowNewRows => true;

        /// <summary>Adds a row to the grid's data and focuses it.</summary>
        protected virtual void AddNewItemRow()
        {
            GridControl.BindingContext[GridControl.DataSource, GridControl.DataMember].AddNew();
            FocusedRowHandle = RowCount - 1;
        }

        protected override void OnAttached(GridControl grid)
        {
            base.OnAttached(grid);
            ApplyRowHeight();
            grid.MouseClick += (s, e) => { if (HasNewItemRow && grid.DataSource != null && grid.HitTest(e.X, e.Y).Type == DataGridViewHitTestType.None) AddNewItemRow(); };
            grid.KeyDown += (s, e) => { if (e.KeyCode == Keys.Down && HasNewItemRow && grid.DataSource != null && FocusedRowHandle == RowCount - 1) AddNewItemRow(); };
            grid.RowPrePaint += (s, e) =>
            {
                if (CalcRowHeight == null || e.RowIndex < 0) return;
                var a = new RowHeightEventArgs(e.RowIndex, grid.Rows[e.RowIndex].Height);
                CalcRowHeight(this, a);
                if (a.RowHeight > 0 && a.RowHeight != grid.Rows[e.RowIndex].Height) grid.Rows[e.RowIndex].Height = a.RowHeight;
            };
            ApplyOptions();
        }

        protected override void OnRowCellStyle(int rowHandle, GridColumn column, AppearanceObject appearance)
        {
            RowCellStyle?.Invoke(this, new RowCellStyleEventArgs(rowHandle, column, column == null ? null : GetRowCellValue(rowHandle, column), appearance));
        }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridColumn : GridColumn { }

    public class GridBandColumnCollection : List<BandedGridColumn> { }

    public class GridBand
    {
        public string Name { get; set; }
        public string Caption { get; set; }
        public int VisibleIndex { get; set; }
        public int Width { get; set; }
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public GridBandColumnCollection Columns { get; } = new GridBandColumnCollection();
    }

    public class GridBandCollection : List<GridBand> { }

    /// <summary>A grid view whose column headers are grouped in bands; the DataGridView shows the columns only.</summary>
    public class BandedGridView : GridView
    {
        public GridBandCollection Bands { get; } = new GridBandCollection();
    }
}
