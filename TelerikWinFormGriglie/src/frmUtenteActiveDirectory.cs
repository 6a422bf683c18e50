/*
 * Lets the user pick Active Directory accounts and import them into the application's users, with
 * the window size remembered per login. On load, LoadDati fills three lists: the application users
 * (the "Utente master" list), the groups for the current Windows account, and the destination
 * groups. It also pre-fills the domain and user boxes, and those values become the baseline that
 * the Validated handlers compare against. Changing the domain, user or password reloads the group
 * list with the typed credentials. Saving runs a chain of checks that stop at the first failure:
 * master user chosen, authentication, user lookup, non-empty result. Then it calls the import and
 * closes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public class frmUtenteActiveDirectory : TelerikBase
    {
        private const string NomeClasse = "frmUtenteActiveDirectory";

        private IContainer components;
        private RadMenu radMenu;
        private RadMenuItem btnSalva;
        private RadMenuItem btnEsci;
        private RadLabel radLabel3;
        private RadDropDownList cmbGruppi;
        private RadTextBox txtPassword;
        private RadLabel radLabel2;
        private RadTextBox txtUser;
        private RadLabel radLabel1;
        private RadTextBox txtDominio;
        private RadLabel Dominio;
        private RadGroupBox radGroupBox1;
        private RadLabel radLabel4;
        private RadDropDownList cmbGruppoBusinessFile;
        private RadLabel lbl;
        private RadDropDownList cmb;

        /// <summary>
        /// Baseline values for the Validated handlers. password is never assigned in this code, so
        /// it stays "" and any non-empty password counts as changed.
        /// </summary>
        private string dominio = "";
        private string password = "";
        private string user = "";

        /// <summary>
        /// Stores and reads the window size under the key "FORM_ACTIVE_DIRECTORY" for the current
        /// login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public frmUtenteActiveDirectory()
        {
            this.InitializeComponent();
        }

        private void frmUtenteActiveDirectory_Load(object sender, EventArgs e)
        
        {
            NomeMetodo = "frmUtenteActiveDirectory_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Lists are loaded before the saved size is applied, so a failure here skips the
                // resize and reaches the BLOCCANTE handler.
                LoadDati();

                int iWidth;
                int iHeight;
                // The size is applied and the window re-centred only when GetRecent returns true.
                // Otherwise the designer size of 453x287, centred, is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ACTIVE_DIRECTORY",
                                     out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(),
                                                 ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }
        private void LoadDati()
        {
            string sUtente = string.Empty;
            
            List<ClsUtenti> utentisistema;
            // The master list is bound only when the lookup returns true. Otherwise cmb stays
            // empty, and btnSalva then stops at its null-selection check.
            if (new ClsUtenti().GetUtentiTranneCorrente(sUtente, out utentisistema))
            {
                cmb.Width = 200;
                cmb.DisplayMember = "Login";
                cmb.ValueMember = "Login";
                cmb.DataSource = utentisistema;
                cmb.DropDownListElement.Focus();
                // Set after binding, because binding selects the first item. Clearing it forces
                // the user to pick a master user explicitly.
                cmb.SelectedIndex = -1;
            }

            // Fills the dominio and user fields through ref, which become the baseline checked by
            // txtDominio_Validated and txtUser_Validated.
            clsActiveDirectory.GetCurrentUser(ref this.dominio,ref this.user);
            txtDominio.Text = this.dominio;
            txtUser.Text = this.user;

            LoadGruppi(true);

            ClsGruppi g = new ClsGruppi();
            List<ClsGruppi> listGruppi;
            g.GetGruppi(out listGruppi);
            // Appends a default-constructed group at the end of the destination list.
            listGruppi.Add(new ClsGruppi());
            
            cmbGruppoBusinessFile.SelectedValue = "";
            cmbGruppoBusinessFile.DisplayMember = "DescrizioneEstesa";
            cmbGruppoBusinessFile.ValueMember = "CodGruppo";
            cmbGruppoBusinessFile.DataSource = listGruppi;

        }

        /// <summary>
        /// Reloads the group list. With true it passes empty credentials and the current-account
        /// flag. With false it uses the three text boxes. "Tutti" is appended last and selected, so
        /// the default means no group filter when saving.
        /// </summary>
        private void LoadGruppi(bool bUtenteCorrente)
        {
            // The list is unbound before Items.Clear so the old items can be removed and the new
            // list rebound.
            cmbGruppi.DataSource = null;
            cmbGruppi.Items.Clear();
            List<String> lstGruppi;
            if (bUtenteCorrente)
            {
                lstGruppi = clsActiveDirectory.GetElencoGruppo("", "","", true);
            }
            else
            {
                lstGruppi = clsActiveDirectory.GetElencoGruppo(txtDominio.Text, txtUser.Text, txtPassword.Text, false);
            }
            lstGruppi.Add("Tutti");
            cmbGruppi.DataSource = lstGruppi;

            cmbGruppi.SelectedValue = "Tutti";
            
        }

        private void frmUtenteActiveDirectory_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmUtenteActiveDirectory_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Runs on every close, including the one after a successful import, so the size is
                // saved either way. A failure only raises AVVISO_ERRORE.
                rec.SetRecent(ClsFramework.Login, "FORM_ACTIVE_DIRECTORY", this.Width,
                                            this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(),
                                                 ClsStrutture.enumTipoErrore.AVVISO_ERRORE);
            }
        }
        private void txtDominio_TextChanged(object sender, EventArgs e)
        {
            
        }
        private void btnSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalva_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (cmb.SelectedValue == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, chiamante, Utility.clsErrori.enumTipoErrore.SELEZIONA_UTENTE, ClsStrutture.enumTipoErrore.CONFERMA);
                    return;
                }
                bool bAut = clsActiveDirectory.Authenticate(txtDominio.Text, txtUser.Text, txtPassword.Text);
                if (!bAut)
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, chiamante, Utility.clsErrori.enumTipoErrore.ERRORE_AUTENTICAZIONE, ClsStrutture.enumTipoErrore.AVVISO_ERRORE);
                    return;
                }


                // "" stands for every user: it is used when nothing is selected or when "Tutti" is
                // selected.
                string sGruppoSelezionato = "";
                if (cmbGruppi.SelectedValue != null)
                {
                    if (cmbGruppi.SelectedValue.ToString() != "Tutti")
                    {
                        sGruppoSelezionato = cmbGruppi.SelectedValue.ToString();
                    }
                }
                
                // A non-empty sErr after GetAllADUsers means failure, whatever list comes back. It
                // is then reused as the out error of the import call.
                string sErr = "";
                List<string> utenti = clsActiveDirectory.GetAllADUsers(txtDominio.Text, txtUser.Text, txtPassword.Text,
                                                              sGruppoSelezionato,
                                                              ref sErr);
                if (!String.IsNullOrEmpty(sErr))
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, chiamante, Utility.clsErrori.enumTipoErrore.ERRORE_RECUPERO_UTENTI, ClsStrutture.enumTipoErrore.BLOCCANTE,sErr);
                    return;
                }

                if (utenti.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, chiamante, Utility.clsErrori.enumTipoErrore.NESSUN_UTENTE_IMPORTATO, ClsStrutture.enumTipoErrore.AVVISO_ERRORE);
                    return;
                }

                // Left as "" when the destination list has no selection.
                string sGruppoDestinazione = "";
                if (cmbGruppoBusinessFile.SelectedValue != null)
                {
                    sGruppoDestinazione = cmbGruppoBusinessFile.SelectedValue.ToString();
                }

                // Passes the AD logins, the selected master login and the destination code. On
                // success a confirmation is shown and the form closes. On failure the form stays
                // open and shows sErr.
                if (ClsUtenti.ImportUtentiDaActiveDirectory(utenti,cmb.SelectedValue.ToString(),sGruppoDestinazione, out sErr))
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, chiamante, Utility.clsErrori.enumTipoErrore.UTENTI_IMPORTATI, ClsStrutture.enumTipoErrore.CONFERMA);

                    this.Close();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(
                        this, chiamante, Utility.clsErrori.enumTipoErrore.ERRORE_IMPORTAZIONE, ClsStrutture.enumTipoErrore.BLOCCANTE,sErr);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(),
                                                 ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        /// <summary>
        /// Validated fires once focus leaves the box. If the domain still matches the load-time
        /// value, no Active Directory call is made.
        /// </summary>
        private void txtDominio_Validated(object sender, EventArgs e)
        {
            if (txtDominio.Text != this.dominio)
            {
                this.LoadGruppi(false);
            }
        }

        private void txtUser_Validated(object sender, EventArgs e)
        {
            if (txtUser.Text != this.user)
            {
                this.LoadGruppi(false);
            }
        }

        /// <summary>
        /// Because password is always "", any typed password reloads the groups with the three
        /// boxes' credentials.
        /// </summary>
        private void txtPassword_Validated(object sender, EventArgs e)
        {
            if (txtPassword.Text != this.password)
            {
                this.LoadGruppi(false);
            }
        }

        /// <summary>
        /// Closing raises FormClosed, which saves the current size.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout and wires Load, FormClosed, the two menu Click handlers and the
        /// Validated handlers of the three text boxes. The domain, user and password boxes have
        /// TabStop set to false.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(frmUtenteActiveDirectory));
            this.radMenu = new RadMenu();
            this.btnSalva = new RadMenuItem();
            this.btnEsci = new RadMenuItem();
            this.radLabel3 = new RadLabel();
            this.cmbGruppi = new RadDropDownList();
            this.txtPassword = new RadTextBox();
            this.radLabel2 = new RadLabel();
            this.txtUser = new RadTextBox();
            this.radLabel1 = new RadLabel();
            this.txtDominio = new RadTextBox();
            this.Dominio = new RadLabel();
            this.radGroupBox1 = new RadGroupBox();
            this.radLabel4 = new RadLabel();
            this.cmbGruppoBusinessFile = new RadDropDownList();
            this.lbl = new RadLabel();
            this.cmb = new RadDropDownList();
            ((ISupportInitialize)(this.radMenu)).BeginInit();
            ((ISupportInitialize)(this.radLabel3)).BeginInit();
            ((ISupportInitialize)(this.cmbGruppi)).BeginInit();
            ((ISupportInitialize)(this.txtPassword)).BeginInit();
            ((ISupportInitialize)(this.radLabel2)).BeginInit();
            ((ISupportInitialize)(this.txtUser)).BeginInit();
            ((ISupportInitialize)(this.radLabel1)).BeginInit();
            ((ISupportInitialize)(this.txtDominio)).BeginInit();
            ((ISupportInitialize)(this.Dominio)).BeginInit();
            ((ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((ISupportInitialize)(this.radLabel4)).BeginInit();
            ((ISupportInitialize)(this.cmbGruppoBusinessFile)).BeginInit();
            ((ISupportInitialize)(this.lbl)).BeginInit();
            ((ISupportInitialize)(this.cmb)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new RadItem[] {
            this.btnSalva,
            this.btnEsci});
            this.radMenu.Location = new Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new Size(453, 27);
            this.radMenu.TabIndex = 22;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = DisplayStyle.Text;
            this.btnSalva.Image = ((Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = ElementVisibility.Visible;
            this.btnSalva.Click += new EventHandler(this.btnSalva_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = DisplayStyle.Text;
            this.btnEsci.Image = ((Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = ElementVisibility.Visible;
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new Point(12, 137);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new Size(44, 16);
            this.radLabel3.TabIndex = 6;
            this.radLabel3.Text = "Gruppo";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // cmbGruppi
            // 
            this.cmbGruppi.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.cmbGruppi.DropDownAnimationEnabled = true;
            this.cmbGruppi.DropDownStyle = RadDropDownStyle.DropDownList;
            this.cmbGruppi.Location = new Point(80, 137);
            this.cmbGruppi.Name = "cmbGruppi";
            this.cmbGruppi.ShowImageInEditorArea = true;
            this.cmbGruppi.Size = new Size(356, 16);
            this.cmbGruppi.TabIndex = 7;
            this.cmbGruppi.Tag = "\\";
            this.cmbGruppi.ThemeName = "ThemeBF";
            // 
            // txtPassword
            // 
            this.txtPassword.Location = new Point(80, 102);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new Size(356, 20);
            this.txtPassword.TabIndex = 5;
            this.txtPassword.TabStop = false;
            this.txtPassword.Tag = "\\";
            this.txtPassword.ThemeName = "ThemeBF";
            this.txtPassword.Validated += new EventHandler(this.txtPassword_Validated);
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new Point(12, 106);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new Size(56, 16);
            this.radLabel2.TabIndex = 4;
            this.radLabel2.Text = "Password";
            // 
            // txtUser
            // 
            this.txtUser.Location = new Point(80, 71);
            this.txtUser.Name = "txtUser";
            this.txtUser.Size = new Size(356, 20);
            this.txtUser.TabIndex = 3;
            this.txtUser.TabStop = false;
            this.txtUser.Tag = "\\";
            this.txtUser.ThemeName = "ThemeBF";
            this.txtUser.Validated += new EventHandler(this.txtUser_Validated);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new Point(12, 75);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new Size(40, 16);
            this.radLabel1.TabIndex = 2;
            this.radLabel1.Text = "Utente";
            // 
            // txtDominio
            // 
            this.txtDominio.Location = new Point(80, 40);
            this.txtDominio.Name = "txtDominio";
            this.txtDominio.Size = new Size(356, 20);
            this.txtDominio.TabIndex = 1;
            this.txtDominio.TabStop = false;
            this.txtDominio.Tag = "\\";
            this.txtDominio.ThemeName = "ThemeBF";
            this.txtDominio.Validated += new EventHandler(this.txtDominio_Validated);
            // 
            // Dominio
            // 
            this.Dominio.Location = new Point(12, 44);
            this.Dominio.Name = "Dominio";
            this.Dominio.Size = new Size(48, 16);
            this.Dominio.TabIndex = 0;
            this.Dominio.Text = "Dominio";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.radLabel4);
            this.radGroupBox1.Controls.Add(this.cmbGruppoBusinessFile);
            this.radGroupBox1.Controls.Add(this.lbl);
            this.radGroupBox1.Controls.Add(this.cmb);
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new Padding(0);
            this.radGroupBox1.HeaderText = "Parametri di Business File";
            this.radGroupBox1.Location = new Point(12, 177);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new Padding(2, 18, 2, 2);
            this.radGroupBox1.RootElement.Padding = new Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new Size(424, 98);
            this.radGroupBox1.TabIndex = 8;
            this.radGroupBox1.Text = "Parametri di Business File";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new Point(15, 53);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new Size(123, 16);
            this.radLabel4.TabIndex = 11;
            this.radLabel4.Text = "Gruppo di destinazione";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // cmbGruppoBusinessFile
            // 
            this.cmbGruppoBusinessFile.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.cmbGruppoBusinessFile.DropDownAnimationEnabled = true;
            this.cmbGruppoBusinessFile.DropDownStyle = RadDropDownStyle.DropDownList;
            this.cmbGruppoBusinessFile.Location = new Point(144, 53);
            this.cmbGruppoBusinessFile.Name = "cmbGruppoBusinessFile";
            this.cmbGruppoBusinessFile.ShowImageInEditorArea = true;
            this.cmbGruppoBusinessFile.Size = new Size(206, 16);
            this.cmbGruppoBusinessFile.TabIndex = 12;
            this.cmbGruppoBusinessFile.ThemeName = "ThemeBF";
            // 
            // lbl
            // 
            this.lbl.Location = new Point(15, 31);
            this.lbl.Name = "lbl";
            this.lbl.Size = new Size(77, 16);
            this.lbl.TabIndex = 9;
            this.lbl.Text = "Utente master";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // cmb
            // 
            this.cmb.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            this.cmb.DropDownAnimationEnabled = true;
            this.cmb.DropDownStyle = RadDropDownStyle.DropDownList;
            this.cmb.Location = new Point(144, 31);
            this.cmb.Name = "cmb";
            this.cmb.ShowImageInEditorArea = true;
            this.cmb.Size = new Size(206, 16);
            this.cmb.TabIndex = 10;
            this.cmb.ThemeName = "ThemeBF";
            // 
            // frmUtenteActiveDirectory
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(453, 287);
            this.Controls.Add(this.radGroupBox1);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.cmbGruppi);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.txtPassword);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.txtUser);
            this.Controls.Add(this.txtDominio);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.Dominio);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new Padding(2);
            this.Name = "frmUtenteActiveDirectory";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Tag = "\\";
            this.Text = "IMPORTA UTENTI ACTIVE DIRECTORY";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new FormClosedEventHandler(this.frmUtenteActiveDirectory_FormClosed);
            this.Load += new EventHandler(this.frmUtenteActiveDirectory_Load);
            ((ISupportInitialize)(this.radMenu)).EndInit();
            ((ISupportInitialize)(this.radLabel3)).EndInit();
            ((ISupportInitialize)(this.cmbGruppi)).EndInit();
            ((ISupportInitialize)(this.txtPassword)).EndInit();
            ((ISupportInitialize)(this.radLabel2)).EndInit();
            ((ISupportInitialize)(this.txtUser)).EndInit();
            ((ISupportInitialize)(this.radLabel1)).EndInit();
            ((ISupportInitialize)(this.txtDominio)).EndInit();
            ((ISupportInitialize)(this.Dominio)).EndInit();
            ((ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((ISupportInitialize)(this.radLabel4)).EndInit();
            ((ISupportInitialize)(this.cmbGruppoBusinessFile)).EndInit();
            ((ISupportInitialize)(this.lbl)).EndInit();
            ((ISupportInitialize)(this.cmb)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
