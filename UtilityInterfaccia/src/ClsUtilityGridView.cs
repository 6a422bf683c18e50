/*
 * Builds preconfigured Telerik grid combo-box columns and copies cell values between two columns
 * of one grid; both helpers keep no state and act only on the objects passed in.
 */
using Telerik.WinControls.UI;

namespace UtilityInterfaccia
{
    public static class ClsUtilityGridView
    {
        public static GridViewComboBoxColumn GetComboBoxColumn(string HeaderText, string FieldName, string DisplayMember, object DataSource)
        {
            // An empty ValueMember tells the full overload to leave the column's ValueMember at
            // its default.
            return GetComboBoxColumn(HeaderText, FieldName, DisplayMember, DataSource, string.Empty);
        }
        public static GridViewComboBoxColumn GetComboBoxColumn(string HeaderText, string FieldName, string DisplayMember, object DataSource, string ValueMember)
        {
            GridViewComboBoxColumn rtnGridComboBoxColumn = new GridViewComboBoxColumn();
            rtnGridComboBoxColumn.DataSource = DataSource;
            rtnGridComboBoxColumn.HeaderText = HeaderText;
            rtnGridComboBoxColumn.FieldName = FieldName;
            rtnGridComboBoxColumn.DisplayMember = DisplayMember;
            rtnGridComboBoxColumn.SortOrder = RadSortOrder.None;
            if (ValueMember != string.Empty)
            {
                rtnGridComboBoxColumn.ValueMember = ValueMember;
            }
            return rtnGridComboBoxColumn;
        }

        public static void CopiaColonnaValue(RadGridView grd,string colonnaOrigine,string colonnaDest)
        {
            // Values are copied row by row in place, so each row's destination cell takes that
            // same row's source value with no conversion.
            for (int i = 0; i < grd.Rows.Count; i++)
            {
                grd.Rows[i].Cells[colonnaDest].Value = grd.Rows[i].Cells[colonnaOrigine].Value;
            }
        }

    }
}
