/*
 * Builds an editable Telerik grid that stretches with the window, with Save and Cancel buttons
 * pinned bottom-right. When the form loads it calls the overridable Carica. Save commits any
 * pending cell edit, then calls the overridable Salva and closes only if that returns true. Cancel
 * closes without calling Salva.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Finestra con una griglia da modificare e i pulsanti Salva e Annulla: base delle finestre di impostazione
    /// che ricevono i dati da caricare e li salvano alla conferma
    /// </summary>
    public class FrmGrigliaModifica : TelerikBase
    {
        /// <summary>
        /// Protected so subclasses can fill and read the grid in their Carica and Salva overrides.
        /// </summary>
        protected RadGridView grd;
        private RadButton btnSalva;
        private RadButton btnAnnulla;

        public FrmGrigliaModifica()
        {
            this.grd = new RadGridView();
            this.btnSalva = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            this.grd.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.grd.Location = new System.Drawing.Point(12, 12);
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            this.grd.Name = "grd";
            this.grd.Size = new System.Drawing.Size(600, 320);
            this.grd.TabIndex = 0;
            this.btnSalva.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnSalva.Location = new System.Drawing.Point(434, 342);
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Size = new System.Drawing.Size(86, 24);
            this.btnSalva.TabIndex = 1;
            this.btnSalva.Text = "&Salva";
            // EndEdit commits a cell still being edited before Salva reads the grid. Without it
            // the last typed value could be missed. A false result keeps the form open so the user
            // can correct the data.
            this.btnSalva.Click += (sender, e) => { grd.EndEdit(); if (Salva()) Close(); };
            this.btnAnnulla.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAnnulla.Location = new System.Drawing.Point(526, 342);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 2;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += (sender, e) => Close();
            // Pressing Escape triggers Annulla, which closes without saving.
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(624, 378);
            this.Controls.AddRange(new Control[] { this.grd, this.btnSalva, this.btnAnnulla });
            this.StartPosition = FormStartPosition.CenterParent;
            // Carica runs on Load, not in the constructor, so a subclass override can rely on
            // fields its own constructor has already set.
            this.Load += (sender, e) => Carica();
            this.ResumeLayout(false);
        }

        /// <summary>Carica i dati nella griglia</summary>
        protected virtual void Carica()
        {
        }

        /// <summary>Salva i dati della griglia; falso se non salvati</summary>
        protected virtual bool Salva()
        {
            // With no override, Salva reports success and Save simply closes the form.
            return true;
        }
    }
}
