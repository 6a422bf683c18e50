using System;
using Telerik.WinControls.UI;

namespace UtilityInterfaccia
    {
    public partial class ClsUtilityTelerik
        {
        /// <summary>
        /// Colonne data della griglia in formato gg/mm/aaaa, come i RadDateTimePicker
        /// </summary>
        public static void ImpostaData(RadGridView gridCorrente)
            {
            foreach (GridViewDataColumn gCol in gridCorrente.Columns)
                {
                if (gCol.DataType == typeof(DateTime))
                    gCol.FormatString = "{0:dd/MM/yyyy}";
                }
            }

        /// <summary>
        /// "Reset della griglia": il layout salvato viene cancellato alla chiusura (clsLayoutGriglie, Tag "RESET")
        /// </summary>
        private static void ResetGriglia_Click(object sender, EventArgs e)
            {
            RadGridView grd = (RadGridView)((RadMenuItem)sender).Tag;
            grd.Tag = "RESET";
            }
        }
    }
