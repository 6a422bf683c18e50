// Stand-in for Telerik UI for WinForms: drop-down and list controls (RadDropDownList on ComboBox, RadListControl/RadListView on ListBox) and their items.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI.Data
{
    public delegate void PositionChangedEventHandler(object sender, PositionChangedEventArgs e);
    public class PositionChangedEventArgs : EventArgs
    {
        public PositionChangedEventArgs(int position) { Position = position; }
        public int Position { get; }
    }
    public class ValueChangedEventArgs : EventArgs
    {
        public ValueChangedEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; }
    }
    public delegate void PositionChangingEventHandler(object sender, PositionChangingCancelEventArgs e);
    public class PositionChangingCancelEventArgs : CancelEventArgs
    {
        public PositionChangingCancelEventArgs(int position) { Position = position; }
        public int Position { get; }
    }
}

namespace Telerik.WinControls.UI
{
    interface IRadListOwner
    {
        int IndexOf(RadListDataItem item);
        bool IsSelected(int index);
        void Select(int index, bool selected);
    }

    /// <summary>An entry of a list: its own Text/Value, or a view of a bound object.</summary>
    public class RadListDataItem
    {
        bool selected;
        internal IRadListOwner owner;
        internal int boundIndex = -1;
        public RadListDataItem() { }
        public RadListDataItem(string text) { Text = text; }
        public RadListDataItem(string text, object value) { Text = text; Value = value; }
        public string Text { get; set; }
        public object Value { get; set; }
        public object DataBoundItem { get; internal set; }
        public object Tag { get; set; }
        public Image Image { get; set; }
        public bool Enabled { get; set; } = true;
        public bool TextWrap { get; set; }
        public int RowIndex => owner?.IndexOf(this) ?? -1;
        public bool Selected
        {
            get { int i = RowIndex; return i >= 0 ? owner.IsSelected(i) : selected; }
            set { selected = value; int i = RowIndex; if (i >= 0) owner.Select(i, value); }
        }
        internal bool SelectedFlag => selected;
        public override string ToString() => Text;
    }

    public class ListViewDataItem : RadListDataItem { }

    /// <summary>The items of a ComboBox/ListBox: added items are kept as they are; with a DataSource, views of the bound rows.</summary>
    public class RadListItems<T> : IRadListOwner, IEnumerable<T> where T : RadListDataItem, new()
    {
        readonly ListControl ctl;
        readonly IList list;
        readonly Func<int, bool> isSel;
        readonly Action<int, bool> sel;
        internal RadListItems(ListControl ctl, IList list, Func<int, bool> isSel, Action<int, bool> sel) { this.ctl = ctl; this.list = list; this.isSel = isSel; this.sel = sel; }

        public int Count => list.Count;
        public T this[int index] => Wrap(list[index], index);
        T Wrap(object o, int i)
        {
            if (o is T t) { t.owner = this; return t; }
            var vm = ctl.ValueMember;
            object v = string.IsNullOrEmpty(vm) ? o : TypeDescriptor.GetProperties(o).Find(vm, true)?.GetValue(o);
            return new T { Text = ctl.GetItemText(o), Value = v, DataBoundItem = o, owner = this, boundIndex = i };
        }
        public int IndexOf(RadListDataItem item) => item.boundIndex >= 0 ? item.boundIndex : list.IndexOf(item);
        bool IRadListOwner.IsSelected(int index) => isSel(index);
        void IRadListOwner.Select(int index, bool selected) => sel(index, selected);

        /// <summary>An item added to a bound list shows its own text beside the bound rows: the list then holds the views of its rows and the item, unbound,
        /// with the rows that were selected still selected, as Telerik's keeps them.</summary>
        void Unbind()
        {
            if (ctl.DataSource == null) return;
            var views = this.ToList();
            var chosen = Enumerable.Range(0, views.Count).Where(isSel).ToList();
            ctl.DataSource = null;
            foreach (var v in views) { v.boundIndex = -1; list.Add(v); }
            foreach (int i in chosen) sel(i, true);
        }
        public void Add(T item) { Unbind(); list.Add(item); item.owner = this; item.boundIndex = -1; if (item.SelectedFlag) sel(list.IndexOf(item), true); }
        public void Add(string text) => Add(new T { Text = text });
        public void AddRange(IEnumerable<T> items) { foreach (var i in items) Add(i); }
        public void Insert(int index, T item) { Unbind(); list.Insert(index, item); item.owner = this; item.boundIndex = -1; }
        public void Remove(T item)
        {
            // a bound row leaves the list as Telerik's does: the list then holds the views of the other rows, unbound
            if (item.boundIndex >= 0) { Unbind(); item = this.FirstOrDefault(i => i.DataBoundItem == item.DataBoundItem) ?? item; }
            list.Remove(item); item.owner = null;
        }
        public void RemoveAt(int index) => list.RemoveAt(index);
        public void Clear() => list.Clear();
        public bool Contains(T item) => IndexOf(item) >= 0;
        public IEnumerator<T> GetEnumerator() { for (int i = 0; i < list.Count; i++) yield return this[i]; }
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
    public class RadListDataItemCollection : RadListItems<RadListDataItem>
    {
        internal RadListDataItemCollection(ListControl c, IList l, Func<int, bool> isSel, Action<int, bool> sel) : base(c, l, isSel, sel) { }
    }

    public class RadDropDownListElement : RadElement
    {
        readonly Control owner;
        internal RadDropDownListElement(Control owner) { this.owner = owner; }
        public bool Focus() => owner.Focus();
    }

    /// <summary>A ComboBox with Telerik's item list, SelectedValue for bound and unbound items, and the changing/changed position events.</summary>
    public class RadDropDownList : ComboBox, ISupportInitialize
    {
        int last = -1;
        bool busy;
        public RadDropDownList()
        {
            Items = new RadListDataItemCollection(this, base.Items, i => SelectedIndex == i, (i, b) => { if (b) SelectedIndex = i; else if (SelectedIndex == i) SelectedIndex = -1; });
            DropDownListElement = new RadDropDownListElement(this);
            RemovedBindings.Unhook(this);
            FormattingEnabled = true;
        }
        /// <summary>An item whose display field is null shows empty, as in Telerik (Mono's list shows its ToString(), the class name).</summary>
        protected override void OnFormat(ListControlConvertEventArgs e) { if (FilterItemOnProperty(e.ListItem, DisplayMember) == null) e.Value = ""; base.OnFormat(e); }
        /// <summary>A see-through colour (Telerik's designer sets Transparent) keeps the default; the box inside cannot show it.</summary>
        public override Color BackColor { get => base.BackColor; set => base.BackColor = value.A < 255 ? Color.Empty : value; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public new RadListDataItemCollection Items { get; }
        public RadDropDownListElement DropDownListElement { get; }
        /// <summary>Telerik binds any enumerable (a dictionary too); ComboBox takes only a list: such items are copied into one.</summary>
        public new object DataSource
        {
            get => base.DataSource;
            set => base.DataSource = value is IEnumerable e && !(value is IList) && !(value is IListSource) && !(value is string) ? e.Cast<object>().ToList() : value;
        }
        /// <summary>A text that names no item selects none and is shown, as in Telerik (Mono's box shows it over the item still chosen).</summary>
        public override string Text
        {
            get => base.Text;
            set { if (value != null && SelectedIndex >= 0 && FindStringExact(value) < 0) SelectedIndex = -1; base.Text = value; }
        }
        public new RadDropDownStyle DropDownStyle
        {
            get => base.DropDownStyle == ComboBoxStyle.DropDownList ? RadDropDownStyle.DropDownList : RadDropDownStyle.DropDown;
            set => base.DropDownStyle = value == RadDropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
        }
        public new RadListDataItem SelectedItem
        {
            get => SelectedIndex >= 0 ? Items[SelectedIndex] : null;
            set => SelectedIndex = value == null ? -1 : Items.IndexOf(value);
        }
        public new object SelectedValue
        {
            get => DataSource != null ? base.SelectedValue : SelectedItem?.Value;
            set
            {
                // bound with no ValueMember the values are the bound items (Mono's ComboBox cannot select by them); null selects nothing
                if (DataSource != null && !string.IsNullOrEmpty(ValueMember) && value != null) { base.SelectedValue = value; return; }
                SelectedIndex = Items.ToList().FindIndex(i => Equals(i.Value, value));
            }
        }
        public IEnumerable<RadListDataItem> SelectedItems => SelectedIndex >= 0 ? new[] { SelectedItem } : new RadListDataItem[0];
        public RadListDataItem FindItemExact(string text, bool caseSensitive) =>
            Items.FirstOrDefault(i => string.Equals(i.Text, text, caseSensitive ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase));
        // Telerik's look and helpers: kept, not applied.
        public string AutoCompleteDisplayMember { get; set; }
        public string AutoCompleteValueMember { get; set; }
        public bool DropDownAnimationEnabled { get; set; }
        public bool ShowImageInEditorArea { get; set; }
        public SortStyle SortStyle { get; set; }

        public new event PositionChangedEventHandler SelectedIndexChanged;
        /// <summary>Raised after a change of selection with the old and new value (a ValueChangedEventArgs).</summary>
        public new event EventHandler SelectedValueChanged;
        public event PositionChangingEventHandler SelectedIndexChanging;
        object ValueAt(int i) => i >= 0 && i < Items.Count ? Items[i].Value : null;
        protected override void OnSelectedValueChanged(EventArgs e) { if (!busy) base.OnSelectedValueChanged(e); }
        /// <summary>A BindingSource's records read again (given a new list) show its current record, as Telerik's do (Mono's box shows none).</summary>
        protected override void SetItemsCore(IList value)
        {
            base.SetItemsCore(value);
            if (DataSource is BindingSource && DataManager != null && DataManager.Position >= 0 && DataManager.Position < Items.Count) SelectedIndex = DataManager.Position;
        }
        /// <summary>A list bound before it is put, hidden, on a form already shown has its rows, as Telerik's (Mono's reads them only if it is created there).</summary>
        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); if (DataSource != null && DataManager == null) OnBindingContextChanged(e); }
        /// <summary>Escape and Enter close the list and write nothing: their characters (WM_CHAR) do not reach Mono's box, which takes them for typing and drops the selection.</summary>
        protected override bool ProcessKeyPreview(ref Message m) => m.Msg == 0x102 && ((int)m.WParam == (int)Keys.Escape || (int)m.WParam == (int)Keys.Enter) || base.ProcessKeyPreview(ref m);
        /// <summary>A click gives the box the keys, as in .NET (Mono's leaves them where a closed message box left them, on no control).</summary>
        protected override void OnMouseDown(MouseEventArgs e) { if (!Focused) Focus(); base.OnMouseDown(e); }
        /// <summary>Telerik's completion (Append, SuggestAppend): the letters typed complete to the first item, in the list's order, that starts with them,
        /// and that item is selected, the rest of its text marked so that the next letter replaces it; erasing completes nothing. The list of
        /// suggestions is not shown. Mono's own completion stays off: it sorts the items and selects one only when the box is left.</summary>
        public new AutoCompleteMode AutoCompleteMode { get; set; }
        bool typed;
        protected override void OnKeyPress(KeyPressEventArgs e) { typed = !char.IsControl(e.KeyChar); base.OnKeyPress(e); }
        protected override void OnTextUpdate(EventArgs e)
        {
            base.OnTextUpdate(e);
            bool append = typed && (AutoCompleteMode == AutoCompleteMode.Append || AutoCompleteMode == AutoCompleteMode.SuggestAppend);
            typed = false;
            string text = Text;
            int i = append && text.Length > 0 ? Items.ToList().FindIndex(it => it.Text != null && it.Text.StartsWith(text, StringComparison.OrdinalIgnoreCase)) : -1;
            if (i < 0) return;
            SelectedIndex = i;
            if (SelectedIndex != i) return; // kept by SelectedIndexChanging
            if (Text != Items[i].Text) Text = Items[i].Text;
            Select(text.Length, Text.Length - text.Length);
        }
        /// <summary>A bound SelectedValue goes back to its field once the selection changed, as in .NET; Mono's binding writes it at each
        /// validation, nothing chosen as DBNull, which a text field refuses: the validation fails and the focus and the form stay.
        /// A list still showing its field's value (nothing chosen for a value not in the list) writes nothing, nor does one whose rows'
        /// position has no record left (its list emptied behind the BindingSource): no current record is read; nothing chosen otherwise
        /// writes "" into a text field, as .NET's binding (formatting off) converts a null SelectedValue, and the screen's checks refuse it.</summary>
        protected override void OnValidating(CancelEventArgs e)
        {
            var bound = DataBindings.Cast<Binding>().Where(b => b.PropertyName == "SelectedValue").ToList();
            var kept = bound.Where(b => b.DataSourceUpdateMode == DataSourceUpdateMode.OnValidation && ShowsField(b)).ToList();
            ConvertEventHandler none = (s, a) => { if (SelectedValue == null && a.DesiredType == typeof(string)) a.Value = ""; };
            foreach (var b in kept) b.DataSourceUpdateMode = DataSourceUpdateMode.Never;
            foreach (var b in bound) b.Parse += none;
            try { base.OnValidating(e); }
            finally { foreach (var b in kept) b.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation; foreach (var b in bound) b.Parse -= none; }
        }
        bool ShowsField(Binding b)
        {
            var m = b.BindingManagerBase;
            if (m != null && m.Position >= m.Count) return true; // no record there: nothing to write
            if (m == null || m.Position < 0 || m.Current == null) return false;
            var p = TypeDescriptor.GetProperties(m.Current).Find(b.BindingMemberInfo.BindingField, true);
            if (p == null) return false;
            object v = p.GetValue(m.Current);
            return Items.ToList().FindIndex(i => Equals(i.Value, v)) == SelectedIndex;
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            if (busy) return;
            int now = base.SelectedIndex;
            object old = ValueAt(last);
            if (now != last && SelectedIndexChanging != null)
            {
                // The handler sees the old selection, as before a change, and may keep it.
                var a = new PositionChangingCancelEventArgs(now);
                busy = true;
                try { base.SelectedIndex = last < Items.Count ? last : -1; SelectedIndexChanging(this, a); if (!a.Cancel) base.SelectedIndex = now; }
                finally { busy = false; }
                if (a.Cancel) return;
            }
            last = now;
            // no selection on a bound list stays none (Mono's list would move its rows' position back to the first row); nor does Mono's list
            // move a position left past the end of a plain list that shrank unseen: it would read the row there to leave it and fail (.NET's passes it by)
            if ((now >= 0 || DataSource == null) && !(DataManager?.Position >= DataManager?.Count)) base.OnSelectedIndexChanged(e);
            SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(now));
            var v = SelectedValue;
            if (!Equals(old, v)) SelectedValueChanged?.Invoke(this, new ValueChangedEventArgs(old, v));
        }
    }

    /// <summary>A ListBox with Telerik's item list.</summary>
    public class RadListControl : ListBox, ISupportInitialize
    {
        public RadListControl()
        {
            Items = new RadListDataItemCollection(this, base.Items, i => GetSelected(i), (i, b) => SetSelected(i, b));
        }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public new RadListDataItemCollection Items { get; }
        public new IEnumerable<RadListDataItem> SelectedItems => SelectedIndices.Cast<int>().Select(i => Items[i]).ToList();
    }

    public enum ScrollState { AutoHide, AlwaysShow, AlwaysHide }
    public class ListViewDataItemCollection : RadListItems<ListViewDataItem>
    {
        internal ListViewDataItemCollection(ListControl c, IList l, Func<int, bool> isSel, Action<int, bool> sel) : base(c, l, isSel, sel) { }
    }

    /// <summary>A ListBox listing bound rows as ListViewDataItems.</summary>
    public class RadListView : ListBox, ISupportInitialize
    {
        public RadListView()
        {
            Items = new ListViewDataItemCollection(this, base.Items, i => GetSelected(i), (i, b) => SetSelected(i, b));
        }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public new ListViewDataItemCollection Items { get; }
        public new IEnumerable<ListViewDataItem> SelectedItems => SelectedIndices.Cast<int>().Select(i => Items[i]).ToList();
        public bool MultiSelect { get => SelectionMode != SelectionMode.One; set => SelectionMode = value ? SelectionMode.MultiExtended : SelectionMode.One; }
        // Look of Telerik's list view: kept, not applied.
        public ScrollState HorizontalScrollState { get; set; }
        public Size GroupItemSize { get; set; }
        public Size ItemSize { get; set; }
        public bool AllowColumnResize { get; set; }
        public bool AllowEdit { get; set; }
    }
}
