/*
 * Lists the licence modules that allow activation per computer and are present on the licence,
 * each with a checkbox showing whether it is active on this machine, identified by name and
 * hardware id. Saving compares each checkbox with the state read at load: newly checked modules
 * are inserted together unless their purchased user count is already reached, and unchecked ones
 * are deleted at once. The list is then reloaded, so counts and baseline match the database.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Attivazione su questo computer dei moduli acquistati con la licenza, nei limiti degli utenti acquistati
    /// </summary>
    public class Frm_ModuliMacchina : TelerikBase
    {
        private const string NomeClasse = "Frm_ModuliMacchina";
        /// <summary>
        /// Licence id passed to every activation lookup, insert and delete.
        /// </summary>
        private const int IdLicenza = 1;

        private readonly ClsSecurity security;
        private readonly string nomeMacchina;
        private readonly string idMacchina;

        private RadLabel lblMacchina;
        private RadGridView grd;
        private RadButton btnSalva;
        private RadButton btnEsci;

        /// <summary>
        /// Grid row model: Attivo is the editable checkbox, while AttivoSuMacchina keeps the state
        /// at load and, as a field rather than a property, stays out of the bound columns.
        /// </summary>
        private class ModuloMacchina
        {
            public bool Attivo { get; set; }
            public string Modulo { get; set; }
            public string Descrizione { get; set; }
            public int Acquistati { get; set; }
            public int Attivi { get; set; }
            internal bool AttivoSuMacchina;
        }

        public Frm_ModuliMacchina()
        {
            InitializeComponent();
            security = new ClsSecurity(this);
            nomeMacchina = security.GetNomeMacchina();
            // Machine name and hardware id are read once here and used for every query this form
            // makes.
            idMacchina = security.GetHardwareId();
        }

        private void Frm_ModuliMacchina_Load(object sender, EventArgs e)
        {
            lblMacchina.Text = "Computer: " + nomeMacchina;
            CaricaModuli();
        }

        private void CaricaModuli()
        {
            NomeMetodo = "CaricaModuli";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<ModuloMacchina> moduli = new List<ModuloMacchina>();
                foreach (ClsAnagModulo anag in security.gAnagModuli)
                {
                    // Skips modules not enabled for computer activation or not present on the
                    // licence.
                    if (!anag.AttivazionePc || !security.IsModuloPresenteSuLic(anag.IdModulo))
                        continue;
                    bool attivo = DB.KEY_ModuliAttivati.GetBy_NomeModulo_IdMacchina_NomeMacchina(IdLicenza, anag.CodModulo, idMacchina, nomeMacchina) != null;
                    moduli.Add(new ModuloMacchina
                    {
                        Attivo = attivo,
                        AttivoSuMacchina = attivo,
                        Modulo = anag.CodModulo,
                        Descrizione = anag.Descrizione,
                        Acquistati = security.GetNumUtentiAcquistatiModulo(anag.CodModulo),
                        Attivi = security.GetNumUtentiAttiviModulo(anag.CodModulo)
                    });
                }
                grd.DataSource = moduli;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Commits a pending checkbox edit so the bound objects hold the final choice.
                grd.EndEdit();
                List<string> daAttivare = new List<string>();
                foreach (ModuloMacchina modulo in (List<ModuloMacchina>)grd.DataSource)
                {
                    if (modulo.Attivo && !modulo.AttivoSuMacchina)
                    {
                        // un utente in più deve stare nel numero acquistato
                        if (modulo.Acquistati > 0 && modulo.Attivi >= modulo.Acquistati)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.FRAMEWORK_MODULO_NUMEROUTENTEECCEDENTEMAX, ClsStrutture.enumTipoErrore.BLOCCANTE, modulo.Modulo);
                            continue;
                        }
                        daAttivare.Add(modulo.Modulo);
                    }
                    else if (!modulo.Attivo && modulo.AttivoSuMacchina)
                    {
                        // Deactivations go out one by one inside the loop, while activations are
                        // collected and inserted in one call.
                        DB.KEY_ModuliAttivati.DeleteModuliAttivati(IdLicenza, nomeMacchina, idMacchina, modulo.Modulo);
                    }
                }
                if (daAttivare.Count > 0)
                    DB.KEY_ModuliAttivati.InsertModuliAttivati(IdLicenza, nomeMacchina, idMacchina, daAttivare, DateTime.Now);
                // Reloading refreshes the active counts and the baseline in AttivoSuMacchina.
                CaricaModuli();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            this.lblMacchina = new RadLabel();
            this.grd = new RadGridView();
            this.btnSalva = new RadButton();
            this.btnEsci = new RadButton();
            this.SuspendLayout();
            // 
            // lblMacchina
            // 
            this.lblMacchina.Location = new System.Drawing.Point(12, 12);
            this.lblMacchina.Name = "lblMacchina";
            // 
            // grd
            // 
            this.grd.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.grd.Location = new System.Drawing.Point(12, 36);
            this.grd.Name = "grd";
            this.grd.Size = new System.Drawing.Size(560, 300);
            this.grd.TabIndex = 0;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            // 
            // btnSalva, btnEsci
            // 
            this.btnSalva.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnSalva.Location = new System.Drawing.Point(394, 346);
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Size = new System.Drawing.Size(86, 24);
            this.btnSalva.TabIndex = 1;
            this.btnSalva.Text = "&Salva";
            this.btnSalva.Click += new EventHandler(this.btnSalva_Click);
            this.btnEsci.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnEsci.Location = new System.Drawing.Point(486, 346);
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Size = new System.Drawing.Size(86, 24);
            this.btnEsci.TabIndex = 2;
            this.btnEsci.Text = "&Esci";
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            // 
            // Frm_ModuliMacchina
            // 
            this.CancelButton = this.btnEsci;
            this.ClientSize = new System.Drawing.Size(584, 382);
            this.Controls.Add(this.lblMacchina);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.btnSalva);
            this.Controls.Add(this.btnEsci);
            this.Name = "Frm_ModuliMacchina";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Moduli attivi su questo computer";
            this.Load += new EventHandler(this.Frm_ModuliMacchina_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
