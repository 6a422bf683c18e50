/*
 * Shows a Windows Forms login dialog and reports the outcome to its caller through getter methods.
 * The constructor fills the company drop-down. Load checks the program and database versions,
 * restores the window size and the last user and company, and can prefill an Active Directory
 * account. Accedi checks the licence, the credentials and the user's permission on the chosen
 * company through ClsSecurity. It then stores the login in the registry and in recent data, may
 * force a password change, and closes the form. The static datiIniziali is shared by every
 * instance of the form.
 */
using Microsoft.Win32;
using System;
using System.Diagnostics;
using System.Windows.Forms;
using Utility;
using GestoreFramework;
using System.Linq;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using TelerikWinFormGriglie;

using static GestoreMessaggi.ClsGestioneMessaggi;

namespace Login
{
    public class FrmLogin : Form
    {
        #region Dati Membro

        /// <summary>
        /// Joined with a method name by GetChiamante to build the "Class.Method" label passed to
        /// error reporting.
        /// </summary>
        private const string NomeClasse = "FrmLogin";

        /// <summary>
        /// Starts as the constructor argument and becomes true only after a complete login in
        /// Accedi; the caller reads it through GetAttivaProgramma.
        /// </summary>
        private bool attivaProgramma = false;
        private bool _nascondiDitta = false;
        /// <summary>
        /// Passed unchanged to each ClsSecurity login call in Accedi.
        /// </summary>
        private bool bByPassControlliTuttiModuli = false;

        /// <summary>
        /// Set to true when the user cancels or a version check in Load fails.
        /// </summary>
        private bool annullato = false;

        /// <summary>
        /// Static, so every FrmLogin instance shares it; Load clears it and Accedi fills Login and
        /// CodiceDitta after a successful login.
        /// </summary>
        private static ClsStrutture.DatiIniziali datiIniziali;

        #region TestoFinestra

        /// <summary>
        /// {0} receives the version string in Load; the designer title is only a placeholder until
        /// then.
        /// </summary>
        private const string FORM_TITLE = "BUSINESS FILE {0} - LOGIN";

        #endregion

        #region Controlli

        private System.ComponentModel.IContainer components = null;
        private RadTextBox txtUtente;
        private RadTextBox txtPassword;
        private RadLabel lblDitta;
        private RadButton btnAccedi;
        private RadButton btnAnnulla;
        private RadLabel radLabel3;
        private RadLabel radLabel2;
        private RadDropDownList ddlCategoria;
        private RadDropDownList cmbCodiceDitta;
        private RadButton btnAccediAltro;

        #endregion

        #endregion

        #region Costruttori

        /// <summary>
        /// InitializeComponent must run before LoadComboDitte, which binds cmbCodiceDitta; the
        /// overloads below follow the same order and only store extra flags.
        /// </summary>
        public FrmLogin(bool attiva)
        {
            InitializeComponent();

            string titolo_win = "";
            LoadComboDitte();

            attivaProgramma = attiva;

        }

        public FrmLogin(bool attiva, bool nascondiDitta)
        {
            InitializeComponent();

            string titolo_win = "";
            LoadComboDitte();

            attivaProgramma = attiva;
            _nascondiDitta = nascondiDitta;

        }

        public FrmLogin(bool attiva, bool nascondiDitta, bool _bByPassControlliTuttiModulio)
        {
            InitializeComponent();

            string titolo_win = "";
            LoadComboDitte();

            attivaProgramma = attiva;
            _nascondiDitta = nascondiDitta;
            bByPassControlliTuttiModuli = _bByPassControlliTuttiModulio;

        }

        #endregion

        #region Metodi

        #region GetAttribute

        /// <summary>
        /// These getters are meant to be read by the caller once the dialog has closed.
        /// </summary>
        public bool GetAttivaProgramma()
        {
            return attivaProgramma;
        }

        public bool GetNascondiDitta()
        {
            return _nascondiDitta;
        }

        public bool GetAnnullato()
        {
            return annullato;
        }

        public ClsStrutture.DatiIniziali GetDatiIniziali()
        {
            return datiIniziali;
        }

        #endregion

        private void BtnAccedi_Click(object sender, EventArgs e)
        {
            this.Accedi();
        }

        /// <summary>
        /// Marks the dialog as cancelled before closing, then ends the whole application.
        /// </summary>
        private void BtnAnnulla_Click(object sender, EventArgs e)
        {
            annullato = true;
            this.Close();
            Application.Exit();
        }

        /// <summary>
        /// Binds the company list so that Descrizione is displayed and Codice becomes
        /// SelectedValue, which Accedi and SalvaUltimaDitta use. An empty list or an exception
        /// reports an error and calls Application.Exit.
        /// </summary>
        private void LoadComboDitte()
        {
            const string NomeMetodo = "LoadComboDitte";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                cmbCodiceDitta.Items.Clear();

                ClsDitte myDitte = new ClsDitte();
                cmbCodiceDitta.DisplayMember = "Descrizione";
                cmbCodiceDitta.ValueMember = "Codice";
                cmbCodiceDitta.DataSource = myDitte.GetAllCollection();

                if (myDitte == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.ErrLoginNessunaDittaPresente);

                    Application.Exit();
                }

                // A count of zero means there is no company to log into.
                if (myDitte.GetAllCollection().Count== 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.ErrLoginNessunaDittaPresente);

                    Application.Exit();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Si è verificata la seguente eccezione al momento del caricamento della lista delle Ditte:" + ex.ToString(), ClsStrutture.enumTipoErrore.Critico);

                Application.Exit();
            }
        }

        /// <summary>
        /// Selecting all text on focus lets typing replace the previous value.
        /// </summary>
        private void txtUtente_Enter(object sender, EventArgs e)
        {
            txtUtente.SelectAll();
        }

        private void txtPassword_Enter(object sender, EventArgs e)
        {
            txtPassword.SelectAll();
        }



        /// <summary>
        /// Escape ends the application directly, without setting annullato.
        /// </summary>
        private void FrmLogin_KeyDown(object sender, KeyEventArgs e)
        {
            
            if (e.KeyCode == Keys.Escape)
                Application.Exit();
        }

        /// <summary>
        /// Order matters: the version checks run first and return early, then the size and the last
        /// values are restored, then the Active Directory prefill may override the user name.
        /// </summary>
        private void Frm_Login_Load(object sender, EventArgs e)
        {
            const string NomeMetodo = "Frm_Login_Load";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            UtilityInterfaccia.ClsUtilityTelerik.InizializzaThemiOggetti(this);

            string ultimoLogin = "";
            string ultimaDitta = "";

            string nomeSistemaOperativo = string.Empty;

            /* Controllo se programma BF è aggiornato*/
            if (!ClsFramework.IsProgrammaAggiornato())
            {
                // Outdated program: mark the login cancelled, close, start an external executable
                // and exit; return skips the rest of Load.
                annullato = true;
                this.Close();
                Process.Start("DraraNex.exe");
                Application.Exit();
                return;
            }

            /* Controllo se il database di BF è aggiornato*/
            if (!ClsFramework.IsVersionedatabaseCorretta())
            {
                // Wrong database version: same exit path, but nothing is started.
                annullato = true;
                this.Close();
                Application.Exit();
                return;
            }

            int larghezza = 0, altezza = 0; 
            // The form is resized only when a recent entry is found; otherwise the designer size
            // stays.
            if (new ClsRecent().GetRecentLogin(ClsFramework.Login, "FORM_LOGIN", out ultimaDitta, out ultimoLogin, out larghezza, out altezza) == true)
            {
                this.Width = larghezza;
                this.Height = altezza;
            }

            this.Text = string.Format(FORM_TITLE, ClsFramework.VersioneConFix_StringConPunto());

            // Registry values overwrite the user and company returned by GetRecentLogin just
            // above.
            this.LeggiUltimoLogin(out ultimoLogin, out ultimaDitta);

            // Hidden by default and shown only when an Active Directory account is resolved below.
            this.btnAccediAltro.Visible = false;

            txtUtente.Text = ultimoLogin;
            txtUtente.Enabled = true;
            txtPassword.Enabled = true;
            if (ClsParametri.getAbilitaActiveDirectory())
            {
                string dominio = "";
                string account = "";

                // On success both fields are disabled; Accedi reads the disabled user box as an
                // Active Directory login.
                if (clsActiveDirectory.GetCurrentUser(ref dominio, ref account) == true)
                {
                    txtUtente.Text = account;
                    this.btnAccediAltro.Visible = true;
                    txtUtente.Enabled = false;
                    txtPassword.Enabled = false;
                }
            }

            // Matched against ValueMember, so the stored value must be a company code.
            cmbCodiceDitta.SelectedValue = ultimaDitta;

            // Cleared here so that a login that never completes leaves empty values for the
            // caller.
            datiIniziali.Login = String.Empty;
            datiIniziali.CodiceDitta = String.Empty;
            datiIniziali.NomeDitta = String.Empty;
            datiIniziali.bAmministratore = false;

            if (_nascondiDitta == true)
            {
                cmbCodiceDitta.Visible = false;
                lblDitta.Visible = false;
            }
            else
            {
                cmbCodiceDitta.Visible = true;
                lblDitta.Visible = true;
            }
        }

        /// <summary>
        /// Reads LastLogin and LastDitta from the main key, with an empty default when a value is
        /// absent; any exception is swallowed and leaves both outputs empty.
        /// </summary>
        private void LeggiUltimoLogin(out string ultimoLogin, out string ultimaDitta)
        {
            ultimaDitta = "";
            ultimoLogin = "";

            try
            {
                string strRegKey = "";
                RegistryKey LocHK = GestoreFramework.ClsFramework.GetKeyPrincipale(out strRegKey);

                string nulla = string.Empty;
                ultimoLogin = LocHK.GetValue("LastLogin", nulla).ToString();
                ultimaDitta = LocHK.GetValue("LastDitta", nulla).ToString();

                LocHK.Close();
            }
            catch
            {
            }
        }

        /// <summary>
        /// Reads through GetKeyPrincipale but writes through
        /// Registry.LocalMachine.CreateSubKey(strRegKey), so strRegKey is the subkey path under
        /// HKEY_LOCAL_MACHINE. Any exception is ignored, so a failed save never blocks the login.
        /// </summary>
        private void SalvaUltimoLogin(string login)
        {
            try
            {
                string strRegKey = "";
                RegistryKey LocHK = GestoreFramework.ClsFramework.GetKeyPrincipale(out strRegKey);
                string nulla = string.Empty;
                String strElemento = LocHK.GetValue("LastLogin", nulla).ToString();

                LocHK.Close();

                // Writes only when the stored value is empty or different: stored "user1" with
                // login "user1" skips the write.
                if (strElemento.Equals(string.Empty) || strElemento != login)
                {
                    RegistryKey LocDb = Registry.LocalMachine.CreateSubKey(strRegKey);
                    LocDb.SetValue("LastLogin", login);
                    LocDb.Close();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Same read-then-write pattern as SalvaUltimoLogin, storing the company code under
        /// LastDitta; the comparison uses the displayed text of the selected item.
        /// </summary>
        private void SalvaUltimaDitta(string ditta)
        {
            try
            {
                string strRegKey = "";
                RegistryKey LocHK = GestoreFramework.ClsFramework.GetKeyPrincipale(out strRegKey);
                string nulla = string.Empty;
                String strElemento = LocHK.GetValue("LastDitta", nulla).ToString();

                LocHK.Close();

                if (strElemento.Equals(string.Empty) || (cmbCodiceDitta.SelectedItem.Text != strElemento))
                {
                    RegistryKey LocDb = Registry.LocalMachine.CreateSubKey(strRegKey);
                    LocDb.SetValue("LastDitta", ditta);
                    LocDb.Close();
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// For example, ("FrmLogin", "LoadComboDitte") gives "FrmLogin.LoadComboDitte".
        /// </summary>
        public static string GetChiamante(string NomeClasse, string NomeMetodo)
        {
            return NomeClasse + "." + NomeMetodo;
        }

        #endregion

        /// <summary>
        /// Enter in the password box submits the login.
        /// </summary>
        private void txtPassword_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyValue == (char)Keys.Enter)
                this.Accedi();
        }

        /// <summary>
        /// Walks the current call stack and compares each method name, lowercased, with the
        /// argument, so the argument must be lowercase to match.
        /// </summary>
        private bool IsLoadFromExe(string formLoadNomeEvento)
        {
            StackTrace stack = new StackTrace();
            foreach (StackFrame sf in stack.GetFrames())
            {
                if (sf.GetMethod().Name.ToLower() == formLoadNomeEvento)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Runs the steps in order: licence, credentials, permission on the company, login setup,
        /// persistence, optional password change, alert check, close. Each failure returns with
        /// attivaProgramma still unchanged.
        /// </summary>
        private void Accedi()
        {
            const string NomeMetodo = "BtnAccedi_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            ClsStrutture.enumPermessi eLivello;
            bool bUtenteInesistente = default;

            try
            {

                // Without a valid licence the form closes and attivaProgramma is not set to true.
                if(new ClsSecurity(this).LeggiLicenzaDaDB() == false)
                {
                    this.Close();
                    return;
                }

                string username = txtUtente.Text.Trim();
                string password = txtPassword.Text;
                ClsSecurity.senderStatico = this;
                bool utenteDaAD = this.txtUtente.Enabled;
                // IsActiveDirectoryUser is true when the user box is disabled, which Load does for
                // a resolved Active Directory account.
                ClsFramework.IsActiveDirectoryUser = !this.txtUtente.Enabled;

                bool isCambiaPassword = false;

                // isCambiaPassword is passed by ref through all three ClsSecurity calls, so any of
                // them can ask for a password change.
                if (!ClsSecurity.ValidaLoginBusinessFile(
                                                          username,
                                                          password,
                                                          cmbCodiceDitta.SelectedValue.ToString(),
                                                          out bUtenteInesistente,
                                                          true, //abilitaControlloPassword 
                                                          utenteDaAD, // bUtenzaDaActiveDirectory
                                                          true,
                                                          bByPassControlliTuttiModuli,
                                                          ClsStrutture.enumTipoProvenienzaLog.BF,
                                                          ref isCambiaPassword
                                                        ))
                {

                    // Unknown user: No closes the form; Yes opens the modules dialog, and the
                    // return after it leaves the login form open.
                    if (bUtenteInesistente)
                    {
                        if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.LoginUtenzaInesistente) == ClsGestioneMessaggi.DialogResultBF.No)
                        {
                            this.Close();
                            return;
                        }

                        TelerikWinFormGriglie.Frm_ModuliMacchina frm = new TelerikWinFormGriglie.Frm_ModuliMacchina();
                        frm.ShowDialog();
                    }
                    else
                    {
                        // Known user with wrong credentials: the error is shown and the form stays
                        // open for another try.
                        GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.LoginCredenzialiNonValide, ClsStrutture.enumTipoErrore.Critico);
                    }

                    return;
                }

                eLivello = ClsSecurity.GetPermessoUtenteVersoDitta(username, cmbCodiceDitta.SelectedValue.ToString());

                // Only Amministratore and Normale may continue; any other level reports the user
                // and the company code as message arguments.
                if ((eLivello == ClsStrutture.enumPermessi.Amministratore) || (eLivello == ClsStrutture.enumPermessi.Normale))
                {
                    // If ImpostaDatiLogin returns false nothing more happens and the form stays
                    // open.
                    if (ClsSecurity.ImpostaDatiLogin(username,
                                                     password,
                                                     cmbCodiceDitta.SelectedValue.ToString(),
                                                     utenteDaAD,
                                                     true,
                                                     bByPassControlliTuttiModuli,
                                                     ClsStrutture.enumTipoProvenienzaLog.BF,
                                                     ref isCambiaPassword) == true)
                    {
                        ClsSecurity.InizializzaDatiAvvio(username,
                                                         password,
                                                         cmbCodiceDitta.SelectedValue.ToString(),
                                                         utenteDaAD,
                                                         bByPassControlliTuttiModuli,
                                                         ClsStrutture.enumTipoProvenienzaLog.BF,
                                                         ref isCambiaPassword);

                        datiIniziali.Login = username;
                        datiIniziali.CodiceDitta = cmbCodiceDitta.SelectedValue.ToString();

                        SalvaUltimoLogin(datiIniziali.Login);
                        SalvaUltimaDitta(datiIniziali.CodiceDitta);

                        attivaProgramma = true;

                        ClsRecent myRecent = new ClsRecent();

                        string temp = string.Empty;
                        // Stores "user#code#width#height", for example "user1#01#482#183"; Load
                        // reads this entry back through GetRecentLogin with the same login and
                        // "FORM_LOGIN" key.
                        myRecent.AggiornaRecent(ClsFramework.Login, "FORM_LOGIN"
                                                  , txtUtente.Text + "#" +
                                                    cmbCodiceDitta.SelectedValue.ToString() + "#" +
                                                    this.Width.ToString() + "#" +
                                                    this.Height.ToString());


                        // When a password change is required and the user does not complete it,
                        // the application exits instead of closing the login form.
                        if (isCambiaPassword)
                        {
                            frm_cambioPassword frm_cambio = new frm_cambioPassword();
                            frm_cambio.StartPosition = FormStartPosition.CenterScreen;
                            frm_cambio.ShowDialog();

                            if (frm_cambio.bPwdCambiata == false)
                            {
                                frm_cambio.Dispose();
                                Application.Exit();
                                return;
                            }
                        }

                        ClsAS_Allert.AlertCheckLottiConControlloIntegritaInScadenza();
                        this.Close();
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.LoginNessunPermessoConLaDitta, default(ClsStrutture.enumTipoErrore), new string[] { username, cmbCodiceDitta.SelectedValue.ToString() });
                }

            }
            catch (Exception ex)
            {
                // Any exception during the login is reported as critical and the form stays open.
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Si è verificata la seguente eccezione al momento del caricamento della conferma login:" + ex.ToString(), ClsStrutture.enumTipoErrore.Critico);
            }
        }

        /// <summary>
        /// Enter in the user box moves focus to the password box.
        /// </summary>
        private void txtUtente_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)Keys.Enter)
            {
                this.txtPassword.Select();
            }
        }

        /// <summary>
        /// Lets the user replace the Active Directory prefill by re-enabling both fields; the
        /// account text is kept, and Accedi then treats the login as a manual one.
        /// </summary>
        private void btnAccediAltro_Click(object sender, EventArgs e)
        {
            this.txtUtente.Enabled = true;
            this.txtPassword.Enabled = true;
        }

        #region Designer

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates and places the controls and wires every event handler used above, including
        /// Load, the form KeyDown, and the Enter and key handlers of the text boxes.
        /// </summary>
        private void InitializeComponent()
        {
            this.txtUtente = new Telerik.WinControls.UI.RadTextBox();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.lblDitta = new Telerik.WinControls.UI.RadLabel();
            this.btnAccedi = new Telerik.WinControls.UI.RadButton();
            this.btnAccediAltro = new Telerik.WinControls.UI.RadButton();
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.ddlCategoria = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbCodiceDitta = new Telerik.WinControls.UI.RadDropDownList();
            ((System.ComponentModel.ISupportInitialize)(this.txtUtente)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccedi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccediAltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta)).BeginInit();
            this.SuspendLayout();
            // 
            // txtUtente
            // 
            this.txtUtente.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.txtUtente.ForeColor = System.Drawing.Color.Transparent;
            this.txtUtente.Location = new System.Drawing.Point(157, 50);
            this.txtUtente.Name = "txtUtente";
            this.txtUtente.RootElement.ControlBounds = new System.Drawing.Rectangle(157, 50, 100, 20);
            this.txtUtente.RootElement.StretchVertically = true;
            this.txtUtente.Size = new System.Drawing.Size(186, 20);
            this.txtUtente.TabIndex = 1;
            this.txtUtente.TabStop = false;
            this.txtUtente.ThemeName = "ThemeBF";
            this.txtUtente.Enter += new System.EventHandler(this.txtUtente_Enter);
            this.txtUtente.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtUtente_KeyPress);
            // 
            // txtPassword
            // 
            this.txtPassword.BackColor = System.Drawing.Color.White;
            this.txtPassword.ForeColor = System.Drawing.Color.Black;
            this.txtPassword.Location = new System.Drawing.Point(157, 76);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.RootElement.ControlBounds = new System.Drawing.Rectangle(157, 76, 100, 20);
            this.txtPassword.RootElement.StretchVertically = true;
            this.txtPassword.Size = new System.Drawing.Size(186, 20);
            this.txtPassword.TabIndex = 3;
            this.txtPassword.TabStop = false;
            this.txtPassword.ThemeName = "ThemeBF";
            this.txtPassword.Enter += new System.EventHandler(this.txtPassword_Enter);
            this.txtPassword.KeyDown += new System.Windows.Forms.KeyEventHandler(this.txtPassword_KeyDown);
            // 
            // lblDitta
            // 
            this.lblDitta.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.lblDitta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblDitta.ForeColor = System.Drawing.Color.Black;
            this.lblDitta.Location = new System.Drawing.Point(88, 102);
            this.lblDitta.Name = "lblDitta";
            this.lblDitta.Size = new System.Drawing.Size(30, 16);
            this.lblDitta.TabIndex = 4;
            this.lblDitta.Text = "Ditta";
            this.lblDitta.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.lblDitta.ThemeName = "ThemeBF";
            // 
            // btnAccedi
            // 
            this.btnAccedi.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnAccedi.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAccedi.ForeColor = System.Drawing.Color.Black;
            this.btnAccedi.Location = new System.Drawing.Point(157, 135);
            this.btnAccedi.Name = "btnAccedi";
            this.btnAccedi.RootElement.ControlBounds = new System.Drawing.Rectangle(157, 135, 130, 24);
            this.btnAccedi.Size = new System.Drawing.Size(86, 24);
            this.btnAccedi.TabIndex = 6;
            this.btnAccedi.Text = "&Accedi";
            this.btnAccedi.ThemeName = "ControlDefault";
            this.btnAccedi.Click += new System.EventHandler(this.BtnAccedi_Click);
            // 
            // btnAccediAltro
            // 
            this.btnAccediAltro.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnAccediAltro.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAccediAltro.ForeColor = System.Drawing.Color.Black;
            this.btnAccediAltro.Location = new System.Drawing.Point(341, 135);
            this.btnAccediAltro.Name = "btnAccediAltro";
            this.btnAccediAltro.RootElement.ControlBounds = new System.Drawing.Rectangle(341, 135, 130, 24);
            this.btnAccediAltro.Size = new System.Drawing.Size(101, 24);
            this.btnAccediAltro.TabIndex = 8;
            this.btnAccediAltro.Text = "A&ltro Utente";
            this.btnAccediAltro.ThemeName = "ControlDefault";
            this.btnAccediAltro.Click += new System.EventHandler(this.btnAccediAltro_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.btnAnnulla.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnAnnulla.ForeColor = System.Drawing.Color.Black;
            this.btnAnnulla.Location = new System.Drawing.Point(249, 135);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.RootElement.ControlBounds = new System.Drawing.Rectangle(249, 135, 130, 24);
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 7;
            this.btnAnnulla.Text = "A&nnulla";
            this.btnAnnulla.ThemeName = "ThemeBF";
            this.btnAnnulla.Click += new System.EventHandler(this.BtnAnnulla_Click);
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radLabel2.ForeColor = System.Drawing.Color.Black;
            this.radLabel2.Location = new System.Drawing.Point(88, 50);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(40, 16);
            this.radLabel2.TabIndex = 0;
            this.radLabel2.Text = "Utente";
            this.radLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radLabel3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radLabel3.ForeColor = System.Drawing.Color.Black;
            this.radLabel3.Location = new System.Drawing.Point(88, 76);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(56, 16);
            this.radLabel3.TabIndex = 2;
            this.radLabel3.Text = "Password";
            this.radLabel3.TextAlignment = System.Drawing.ContentAlignment.MiddleRight;
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // ddlCategoria
            // 
            this.ddlCategoria.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.ddlCategoria.DropDownAnimationEnabled = true;
            this.ddlCategoria.Location = new System.Drawing.Point(137, 6);
            this.ddlCategoria.Name = "ddlCategoria";
            this.ddlCategoria.RootElement.ControlBounds = new System.Drawing.Rectangle(137, 6, 106, 20);
            this.ddlCategoria.RootElement.StretchVertically = true;
            this.ddlCategoria.ShowImageInEditorArea = true;
            this.ddlCategoria.Size = new System.Drawing.Size(213, 16);
            this.ddlCategoria.TabIndex = 26;
            this.ddlCategoria.ThemeName = "ThemeBF";
            // 
            // cmbCodiceDitta
            // 
            this.cmbCodiceDitta.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.cmbCodiceDitta.DropDownAnimationEnabled = true;
            this.cmbCodiceDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbCodiceDitta.Location = new System.Drawing.Point(157, 102);
            this.cmbCodiceDitta.Name = "cmbCodiceDitta";
            this.cmbCodiceDitta.RootElement.ControlBounds = new System.Drawing.Rectangle(157, 102, 106, 20);
            this.cmbCodiceDitta.RootElement.StretchVertically = true;
            this.cmbCodiceDitta.ShowImageInEditorArea = true;
            this.cmbCodiceDitta.Size = new System.Drawing.Size(186, 16);
            this.cmbCodiceDitta.TabIndex = 5;
            this.cmbCodiceDitta.ThemeName = "ThemeBF";
            // 
            // FrmLogin
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 18F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(482, 183);
            this.Controls.Add(this.cmbCodiceDitta);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.btnAnnulla);
            this.Controls.Add(this.btnAccedi);
            this.Controls.Add(this.btnAccediAltro);
            this.Controls.Add(this.lblDitta);
            this.Controls.Add(this.txtPassword);
            this.Controls.Add(this.txtUtente);
            this.Font = new System.Drawing.Font("Arial", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.LightGray;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Margin = new System.Windows.Forms.Padding(4);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FrmLogin";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "BUSINESS FILE 0.0.0.0 - LOGIN";
            this.Load += new System.EventHandler(this.Frm_Login_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.FrmLogin_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.txtUtente)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccedi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAccediAltro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCategoria)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCodiceDitta)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
