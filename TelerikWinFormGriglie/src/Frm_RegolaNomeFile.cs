/*
 * Edits, in a grid, the ordered parts of a category's file-name rule. SetCategoria must be called
 * before Carica runs, because Carica reads the category's field list and rules. Carica binds a
 * copy of the rule list to the grid, and Salva numbers the rows and assigns them back to the
 * category object.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using GestoreFramework;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Regola del nome file di una categoria: le parti del nome (campo della categoria, data, costante), in ordine
    /// </summary>
    public class Frm_RegolaNomeFile : FrmGrigliaModifica
    {
        private ClsCategoria categoria;
        private BindingList<ClsRegolaNomeFile> regole;

        public Frm_RegolaNomeFile()
        {
            Name = "Frm_RegolaNomeFile";
            Text = "Regola nome file";
        }

        public void SetCategoria(ClsCategoria clsCat)
        {
            categoria = clsCat;
        }

        public ClsCategoria GetCategoria()
        {
            return categoria;
        }

        protected override void Carica()
        {
            GridViewComboBoxColumn colUtilizzo = new GridViewComboBoxColumn();
            colUtilizzo.FieldName = "Utilizzo";
            colUtilizzo.HeaderText = "Utilizzo";
            colUtilizzo.DataSource = ClsRegolaNomeFile.GetValoriUtilizzo().ToList();
            colUtilizzo.DisplayMember = "Value";
            colUtilizzo.ValueMember = "Key";
            GridViewComboBoxColumn colCampo = new GridViewComboBoxColumn();
            colCampo.FieldName = "NumCampo";
            colCampo.HeaderText = "Campo";
            // The field column offers the category's fields, matched on NumCampo and shown by
            // Descrizione.
            colCampo.DataSource = categoria.CorpoCAT;
            colCampo.DisplayMember = "Descrizione";
            colCampo.ValueMember = "NumCampo";
            GridViewTextBoxColumn colValore = new GridViewTextBoxColumn();
            colValore.FieldName = "Valore";
            colValore.HeaderText = "Costante";
            GridViewDecimalColumn colLunghezza = new GridViewDecimalColumn();
            colLunghezza.FieldName = "Lunghezza";
            colLunghezza.HeaderText = "Lunghezza";
            // Automatic column generation is off, so only the four columns built above appear.
            grd.MasterTemplate.AutoGenerateColumns = false;
            grd.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] { colUtilizzo, colCampo, colValore, colLunghezza });
            // A null rule list becomes an empty one. Rows added or removed in the grid reach the
            // category's list only at Salva. The rule objects themselves are shared, so cell edits
            // change them at once.
            regole = new BindingList<ClsRegolaNomeFile>(new List<ClsRegolaNomeFile>(categoria.RegolaNomeFile ?? new List<ClsRegolaNomeFile>()));
            grd.DataSource = regole;
        }

        protected override bool Salva()
        {
            // Progressivo is renumbered from 1 in grid order on each save, so gaps left by deleted
            // rows close. For example, three rows get 1, 2 and 3. Each rule also takes the
            // category's code.
            int progressivo = 1;
            foreach (ClsRegolaNomeFile regola in regole)
            {
                regola.CodCategoria = categoria.TestataCAT.Codice;
                regola.Progressivo = progressivo++;
            }
            categoria.RegolaNomeFile = regole.ToList();
            return true;
        }
    }
}
