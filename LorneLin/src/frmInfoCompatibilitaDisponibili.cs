// Written from its callers (frmImpostazioniConnessioni): shows a table, the integrations available for the installed versions
// of Business or, with bLog, the log of the last update of the integration.
using System.Data;
using System.Windows.Forms;
using UtilityInterfaccia;

namespace LorneLin
{
    public class frmInfoCompatibilitaDisponibili : TelerikBase
    {
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadGridView grdDati;

        /// <summary>
        /// Defaults to the table of available integrations, the same view as bLog set to false.
        /// </summary>
        public frmInfoCompatibilitaDisponibili(DataTable dt) : this(dt, false)
        {
        }

        public frmInfoCompatibilitaDisponibili(DataTable dt, bool bLog)
        {
            InitializeComponent();

            // Only the title differs between the two uses; the same grid is bound to dt in both.
            this.Text = bLog ? "Log aggiornamento integrazione" : "Integrazioni disponibili";
            this.grdDati.DataSource = dt;
        }

        /// <summary>
        /// The grid fills the form and refuses adding, deleting and editing rows, so the dialog
        /// only displays the table.
        /// </summary>
        private void InitializeComponent()
        {
            this.grdDati = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.grdDati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grdDati
            // 
            this.grdDati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDati.MasterTemplate.AllowAddNewRow = false;
            this.grdDati.MasterTemplate.AllowDeleteRow = false;
            this.grdDati.MasterTemplate.AllowEditRow = false;
            this.grdDati.Name = "grdDati";
            this.grdDati.ReadOnly = true;
            this.grdDati.ThemeName = "ThemeBF";
            // 
            // frmInfoCompatibilitaDisponibili
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(760, 420);
            this.Controls.Add(this.grdDati);
            this.Name = "frmInfoCompatibilitaDisponibili";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.grdDati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
