// Stand-in for Telerik UI for WinForms: filter operators and the sort and filter descriptors of a grid (Telerik.WinControls.Data).
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;

namespace Telerik.WinControls.Data
{
    public enum FilterOperator
    {
        None, IsLike, IsNotLike, IsLessThan, IsLessThanOrEqualTo, IsEqualTo, IsNotEqualTo, IsGreaterThanOrEqualTo, IsGreaterThan,
        StartsWith, EndsWith, Contains, NotContains, IsNull, IsNotNull, IsContainedIn, IsNotContainedIn
    }

    public class SortDescriptor
    {
        public SortDescriptor() { }
        public SortDescriptor(string propertyName, ListSortDirection direction) { PropertyName = propertyName; Direction = direction; }
        public string PropertyName { get; set; }
        public ListSortDirection Direction { get; set; }
    }

    public class FilterDescriptor
    {
        public FilterDescriptor() { }
        public FilterDescriptor(string propertyName, FilterOperator filterOperator, object value) { PropertyName = propertyName; Operator = filterOperator; Value = value; }
        public string PropertyName { get; set; }
        public FilterOperator Operator { get; set; }
        public object Value { get; set; }
        /// <summary>
        /// Joins the property name, the operator's enum name and the value with spaces, whereas
        /// Telerik's Expression is a filter expression string in its own syntax.
        /// </summary>
        public string Expression => PropertyName + " " + Operator + " " + Value;

        /// <summary>Whether a cell value passes this filter.</summary>
        internal bool Accepts(object v)
        {
            if (Operator == FilterOperator.None) return true;
            if (Operator == FilterOperator.IsNull) return v == null || v is DBNull;
            if (Operator == FilterOperator.IsNotNull) return !(v == null || v is DBNull);
            string s = Convert.ToString(v) ?? "", f = Convert.ToString(Value) ?? "";
            switch (Operator)
            {
                // IsLike and IsNotLike are a plain case-insensitive substring test here, whereas
                // Telerik's treat the value as a pattern with wildcards.
                case FilterOperator.Contains: case FilterOperator.IsLike: return s.IndexOf(f, StringComparison.OrdinalIgnoreCase) >= 0;
                case FilterOperator.NotContains: case FilterOperator.IsNotLike: return s.IndexOf(f, StringComparison.OrdinalIgnoreCase) < 0;
                case FilterOperator.StartsWith: return s.StartsWith(f, StringComparison.OrdinalIgnoreCase);
                case FilterOperator.EndsWith: return s.EndsWith(f, StringComparison.OrdinalIgnoreCase);
                case FilterOperator.IsContainedIn: return f.IndexOf(s, StringComparison.OrdinalIgnoreCase) >= 0;
                case FilterOperator.IsNotContainedIn: return f.IndexOf(s, StringComparison.OrdinalIgnoreCase) < 0;
            }
            int c;
            try { c = v is IComparable a && v != null ? a.CompareTo(Convert.ChangeType(Value, v.GetType())) : string.Compare(s, f, StringComparison.OrdinalIgnoreCase); }
            catch (Exception) { c = string.Compare(s, f, StringComparison.OrdinalIgnoreCase); }
            switch (Operator)
            {
                case FilterOperator.IsEqualTo: return c == 0;
                case FilterOperator.IsNotEqualTo: return c != 0;
                case FilterOperator.IsLessThan: return c < 0;
                case FilterOperator.IsLessThanOrEqualTo: return c <= 0;
                case FilterOperator.IsGreaterThan: return c > 0;
                default: return c >= 0;
            }
        }
    }

    /// <summary>A list of descriptors whose owner re-applies them on each change.</summary>
    public class DescriptorCollection<T> : Collection<T>
    {
        internal Action Changed;
        public void AddRange(params T[] items) { foreach (var i in items) base.Add(i); }
        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Changed?.Invoke(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(); }
    }

    public class SortDescriptorCollection : DescriptorCollection<SortDescriptor>
    {
        public void Add(string propertyName, ListSortDirection direction) => Add(new SortDescriptor(propertyName, direction));
        public bool Contains(string propertyName) => this.Any(d => d.PropertyName == propertyName);
    }

    public class FilterDescriptorCollection : DescriptorCollection<FilterDescriptor>
    {
        public void Add(string propertyName, FilterOperator filterOperator, object value) => Add(new FilterDescriptor(propertyName, filterOperator, value));
        public bool Contains(string propertyName) => this.Any(d => d.PropertyName == propertyName);
    }
}
