/*
 * Builds by hand a dialog with a property grid that fills the window and Save and Cancel buttons
 * anchored bottom-right. Derived windows put the object to edit into prgProprieta and override
 * Salva. Save calls Salva and closes only when it returns true, while Cancel and the Escape key
 * close without saving.
 */
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Finestra che mostra le proprietà di un oggetto per modificarle, con i pulsanti Salva e Annulla:
    /// base delle finestre di impostazione che salvano un solo record
    /// </summary>
    public class FrmProprietaModifica : TelerikBase
    {
        /// <summary>
        /// Protected so that derived forms can assign the object to show, for example through its
        /// SelectedObject, and read the edited values back.
        /// </summary>
        protected PropertyGrid prgProprieta;
        private RadButton btnSalva;
        private RadButton btnAnnulla;

        public FrmProprietaModifica()
        {
            this.prgProprieta = new PropertyGrid();
            this.btnSalva = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            // Anchored on all four sides so the grid grows with the window, while the bottom-right
            // buttons keep a 10-pixel gap below it (12 + 420 = 432, buttons at 442).
            this.prgProprieta.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.prgProprieta.Location = new System.Drawing.Point(12, 12);
            this.prgProprieta.Name = "prgProprieta";
            this.prgProprieta.Size = new System.Drawing.Size(560, 420);
            this.prgProprieta.TabIndex = 0;
            this.prgProprieta.ToolbarVisible = false;
            this.btnSalva.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnSalva.Location = new System.Drawing.Point(394, 442);
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Size = new System.Drawing.Size(86, 24);
            this.btnSalva.TabIndex = 1;
            this.btnSalva.Text = "&Salva";
            // When Salva returns false the window stays open, so the user can correct the values.
            this.btnSalva.Click += (sender, e) => { if (Salva()) Close(); };
            this.btnAnnulla.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAnnulla.Location = new System.Drawing.Point(486, 442);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 2;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += (sender, e) => Close();
            // Escape triggers btnAnnulla, so it also closes without calling Salva.
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(584, 478);
            this.Controls.AddRange(new Control[] { this.prgProprieta, this.btnSalva, this.btnAnnulla });
            this.ResumeLayout(false);
        }

        /// <summary>Salva l'oggetto mostrato; falso se non salvato</summary>
        protected virtual bool Salva()
        {
            // The base version saves nothing and reports success, so unless a derived form
            // overrides it, Save just closes the window.
            return true;
        }
    }
}
