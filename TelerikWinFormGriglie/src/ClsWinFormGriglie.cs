/*
 * Static helpers for Telerik RadGridView grids: moving the current row, closing an open editor,
 * per-row validation checks, single-column sorting and cancelling an edit. Each validation method
 * appends its message to the row's ErrorText and returns true when the row fails. Several checks
 * can therefore run on one row, and the text accumulates across calls. The sorting and cancel
 * helpers write the shared static NomeMetodo before building the caller string. They catch every
 * exception and report it through ClsGestioneMessaggi with senderInterfaccia as sender, instead of
 * rethrowing.
 */
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public class ClsWinFormGriglie : Cls_BaseUtilityInterfaccia
    {
        /// <summary>
        /// Shared by all callers; it is passed as the sender whenever an exception from a helper is
        /// reported.
        /// </summary>
        public static object senderInterfaccia;
        private const string NomeClasse = "ClsWinFormGriglie";

        /// <summary>
        /// Selects the grid's first row through its navigator; the current column is left as it is.
        /// </summary>
        public static void MoveCursorToFirstRow(RadGridView grid)
        { grid.GridNavigator.SelectFirstRow(); }

        public static void MoveCursorToLastRow(RadGridView grid)
        {
            //Applica il focus all'ultima riga
            grid.GridNavigator.SelectLastRow();

            grid.GridNavigator.SelectNextRow(1);

            //Applica il focus alla prima cella della stessa riga
            grid.Columns[0].IsCurrent = true;
        }

        public static void MoveCursorToNextRow(RadGridView grid)
        {
            grid.GridNavigator.SelectNextRow(1);

            grid.GridNavigator.SelectPreviousRow(1);

            //Applica il focus alla prima cella della stessa riga
            grid.Columns[0].IsCurrent = true;

        }

        public static void MoveCursorToPrevRow(RadGridView grid)
        {
            grid.GridNavigator.SelectPreviousRow(1);

            grid.GridNavigator.SelectPreviousRow(1);
            
            //Applica il focus alla prima cella
            grid.Columns[0].IsCurrent = true;
        }

        public static void EndEditor(RadGridView grd)
        {
            // Does nothing unless a cell editor is open.
            if (grd.ActiveEditor != null)
            {
                grd.CloseEditor();
                // For the new-row placeholder, the closed value is committed with EndAddNewRow.
                // SendKeys.Send then posts an Escape keystroke to the active application.
                if (grd.MasterView.CurrentRow is GridViewNewRowInfo)
                {
                    ((GridViewNewRowInfo)grd.MasterView.CurrentRow).EndAddNewRow();
                    SendKeys.Send("{ESC}");
                }
            }
        }

        public static bool AnnullaIfInsertStringaVuota(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = string.Empty;

            // The cast requires the cell to hold a string or null. A value of only spaces counts
            // as empty, so "   " is rejected as well as null and "".
            if (string.IsNullOrEmpty((string)rigaCorrente.Cells[strNomeColonna].Value)
                ||( ((string)rigaCorrente.Cells[strNomeColonna].Value).Trim() == string.Empty))
            {
                // Appends to any earlier text; with empty ErrorText and column "Nome", the text
                // becomes " Colonna Nome: E' obbligatorio inserire un valore.".
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + strNomeColonna + ": E' obbligatorio inserire un valore.";
                errore = rigaCorrente.ErrorText;
                return true;
            }
            else
            {
                // Appending string.Empty leaves ErrorText unchanged, so errore still returns
                // messages from earlier checks on the row.
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + string.Empty;
                errore = rigaCorrente.ErrorText;
                return false;
            }
        }

        public static bool AnnullaIfInsertInteroVuoto(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = string.Empty;

            // Null and zero both count as missing. The unboxing cast requires a boxed int, so a
            // cell holding another numeric type throws.
            if (rigaCorrente.Cells[strNomeColonna].Value == null || (int)rigaCorrente.Cells[strNomeColonna].Value == 0)
            {
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + strNomeColonna + ": E' obbligatorio inserire un valore.";
                errore = rigaCorrente.ErrorText;
                return true;
            }
            else
            {
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + string.Empty;
                errore = rigaCorrente.ErrorText;
                return false;
            }
        }

        public static bool AnnullaIfLength(GridViewRowInfo rigaCorrente, string strNomeColonna, out string errore)
        {
            errore = string.Empty;
            // The allowed length comes from GetLengthPerson, looked up by column name.
            ClsMetadato objMetadato = new ClsMetadato();
            // Convert.ToString turns null into "", so an empty cell passes. The comparison is
            // strict: with a limit of 10, a 10-character value passes and an 11-character value
            // fails.
            if (Convert.ToString(rigaCorrente.Cells[strNomeColonna].Value).Length > objMetadato.GetLengthPerson(strNomeColonna))
            {
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + strNomeColonna + ": La lunghezza massima consentita è errata.";
                errore = rigaCorrente.ErrorText;
                return true;
            }
            else
            {
                rigaCorrente.ErrorText = rigaCorrente.ErrorText + string.Empty;
                errore = rigaCorrente.ErrorText;
                return false;
            }
        }

        /// <summary>
        /// strLunghezza is used only in the message text; the value checked always comes from the
        /// "Lunghezza" cell.
        /// </summary>
        public static bool AnnullaIfAlfanumericoHaLunghezzaNulla(GridViewRowInfo rigaCorrente, string strLunghezza, out string errore)
        {
            errore = string.Empty;

            // Applies only when the "cmbTipo" cell equals "A"; that cell must not be null, or
            // ToString throws.
            if ((rigaCorrente.Cells["cmbTipo"].Value).ToString().Equals("A"))
            {
                if (rigaCorrente.Cells["Lunghezza"].Value == null ||
                    string.IsNullOrEmpty(rigaCorrente.Cells["Lunghezza"].Value.ToString()))
                {
                    rigaCorrente.ErrorText = rigaCorrente.ErrorText + " Colonna " + strLunghezza + ": " + ClsMessaggi.ALFANUMERICO_LENGHT_NOT_NULL;
                    errore = rigaCorrente.ErrorText;
                    return true;
                }
            }
            rigaCorrente.ErrorText = rigaCorrente.ErrorText + string.Empty;
            errore = rigaCorrente.ErrorText;
            return false;
        }

        public static bool OrdinaGrid(RadGridView grid, string nomeColonna)
        {
            Cls_BaseUtilityInterfaccia.NomeMetodo = "OrdinaGrid";
            string strChiamante = GetChiamante(NomeClasse, Cls_BaseUtilityInterfaccia.NomeMetodo);
            try
            {
                // Clearing first leaves the grid sorted by this one column only, ascending.
                grid.MasterTemplate.SortDescriptors.Clear();

                SortDescriptor descriptor = new SortDescriptor();
                descriptor.PropertyName = nomeColonna;
                descriptor.Direction = ListSortDirection.Ascending;
                grid.MasterTemplate.SortDescriptors.Add(descriptor);
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderInterfaccia, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
                return false;
            }
        }

        public static bool IsGridOrdinato(RadGridView grd, string nomeColonna)
        {
            Cls_BaseUtilityInterfaccia.NomeMetodo = "IsGridOrdinato";
            string strChiamante = GetChiamante(NomeClasse, Cls_BaseUtilityInterfaccia.NomeMetodo);

            try
            {
                // An unsorted grid counts as ordered. With descriptors present, it returns true
                // only if one of them is for nomeColonna; a grid sorted only by another column
                // gives false.
                if (grd.MasterTemplate.SortDescriptors.Count > 0)
                {
                    if (!grd.MasterTemplate.SortDescriptors.Contains(nomeColonna)) return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderInterfaccia, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
                return false;
            }
        }

        public static void AnnullaModifiche(RadGridView grid)
        {
            Cls_BaseUtilityInterfaccia.NomeMetodo = "AnnullaModifiche";
            string strChiamante = TelerikBase.GetChiamante(NomeClasse, Cls_BaseUtilityInterfaccia.NomeMetodo);

            try
            {
                // Outside edit mode nothing happens. Otherwise the pending edit is discarded and
                // the selection moves one row up.
                if (grid.IsInEditMode)
                {
                    grid.CancelEdit();
                    grid.GridNavigator.SelectPreviousRow(1);
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderInterfaccia, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }
    }

}
