// Stand-in for Telerik.WinControls.Data.FilterOperator (Telerik UI for WinForms): the filter operators of a grid column.
namespace Telerik.WinControls.Data
{
    public enum FilterOperator
    {
        None,
        IsLike,
        IsNotLike,
        IsLessThan,
        IsLessThanOrEqualTo,
        IsEqualTo,
        IsNotEqualTo,
        IsGreaterThanOrEqualTo,
        IsGreaterThan,
        StartsWith,
        EndsWith,
        Contains,
        NotContains,
        IsNull,
        IsNotNull,
        IsContainedIn,
        IsNotContainedIn
    }
}
