/*
 * Shows an editable Telerik grid bound to a list of invoice-console filters, one row per filter
 * with field, operator, value and end value. The caller reads the usable filters with
 * GetFiltriImpostati and clears the list with ResetFiltro. The grid and the method share the same
 * filter objects: changes made in the grid are made directly on them.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie.FatturaElettronica
{
    /// <summary>
    /// Pannello dei filtri della consolle fatture elettroniche: una riga per filtro (campo, operatore, valore, secondo valore)
    /// </summary>
    public class UC_FE_FiltroConsolle : UserControl
    {
        /// <summary>
        /// Data source of the grid: rows added, changed or removed in the grid are reflected here,
        /// and clearing this list empties the grid.
        /// </summary>
        private readonly BindingList<ClsFiltroFatturaElettronica> filtri = new BindingList<ClsFiltroFatturaElettronica>();
        private RadGridView grdFiltri;

        public UC_FE_FiltroConsolle()
        {
            GridViewComboBoxColumn colCampo = new GridViewComboBoxColumn();
            colCampo.FieldName = "Campo";
            colCampo.HeaderText = "Campo";
            // The combo offers every value of the enum, so each new column of NomeColonna becomes
            // a choosable field with no change here.
            colCampo.DataSource = Enum.GetValues(typeof(NomeColonna));
            GridViewComboBoxColumn colTipo = new GridViewComboBoxColumn();
            colTipo.FieldName = "TipoFiltro";
            colTipo.HeaderText = "Operatore";
            colTipo.DataSource = Enum.GetValues(typeof(TipoFiltro));
            GridViewTextBoxColumn colValore = new GridViewTextBoxColumn();
            colValore.FieldName = "Value";
            colValore.HeaderText = "Valore";
            GridViewTextBoxColumn colValore1 = new GridViewTextBoxColumn();
            colValore1.FieldName = "Value1";
            colValore1.HeaderText = "Valore finale";

            this.grdFiltri = new RadGridView();
            this.SuspendLayout();
            this.grdFiltri.Dock = DockStyle.Fill;
            this.grdFiltri.Name = "grdFiltri";
            // Columns are added by hand, so only these four properties of the filter appear in the
            // grid.
            this.grdFiltri.MasterTemplate.AutoGenerateColumns = false;
            this.grdFiltri.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grdFiltri.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colCampo, colTipo, colValore, colValore1 });
            this.grdFiltri.DataSource = filtri;
            this.Controls.Add(this.grdFiltri);
            this.Name = "UC_FE_FiltroConsolle";
            this.ResumeLayout(false);
        }

        /// <summary>Toglie tutti i filtri</summary>
        public void ResetFiltro()
        {
            filtri.Clear();
        }

        /// <summary>I filtri impostati; i campi data hanno i valori come date</summary>
        public List<ClsFiltroFatturaElettronica> GetFiltriImpostati()
        {
            // Commits the cell still being edited, so a value typed but not yet confirmed counts
            // as part of the filter.
            grdFiltri.EndEdit();
            List<ClsFiltroFatturaElettronica> impostati = new List<ClsFiltroFatturaElettronica>();
            foreach (ClsFiltroFatturaElettronica filtro in filtri)
            {
                // Rows with no operator or no value are skipped; an end value alone does not make
                // a row count.
                if (filtro.TipoFiltro == TipoFiltro.NessunFiltro || filtro.Value == null)
                    continue;
                // A field counts as a date when its enum name starts with "Data", or when it is
                // DocData. For example, a field named DataRicezione would be a date.
                filtro.TipoCampoData = filtro.Campo.ToString().StartsWith("Data") || filtro.Campo == NomeColonna.DocData;
                if (filtro.TipoCampoData)
                {
                    // The filter objects in the grid list are changed in place. Text that is not a
                    // date makes Convert.ToDateTime throw FormatException to the caller.
                    filtro.Value = Convert.ToDateTime(filtro.Value);
                    if (filtro.Value1 != null)
                        filtro.Value1 = Convert.ToDateTime(filtro.Value1);
                }
                impostati.Add(filtro);
            }
            return impostati;
        }
    }
}
