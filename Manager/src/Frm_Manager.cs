/*
 * Shows the activated-module records for a chosen machine and module, and lets the user delete one
 * module's record or a whole machine's, refresh the list, or open a licence-info window. On Load
 * the form checks the database connection, fills the two drop-downs from ClsKEYModuliAttivati,
 * fills the grid, and then requires a login by an administrator, closing itself otherwise.
 * LoadGriglia is the single refresh path: the combo change handlers, the refresh button and both
 * delete handlers all call it. Each handler sets NomeMetodo before calling GetChiamante, and
 * exceptions are passed to ClsGestioneMessaggi.GeneraErrore rather than rethrown.
 */
using System;
using System.Windows.Forms;
using System.Data;
using System.Drawing;
using UtilityInterfaccia;
using GestoreMessaggi;
using Utility;
using GestoreFramework;
using Login;


namespace Manager
{	
	public class Frm_Manager : TelerikBase
	{
		/// <summary>
		/// Used as the class part of every GetChiamante call and also assigned as the form's Name
		/// in InitializeComponent.
		/// </summary>
		private const string NomeClasse = "Frm_Manager";
		private System.ComponentModel.IContainer components;
		private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
		private Telerik.WinControls.UI.SplitPanel splitPanel1;
		private Telerik.WinControls.UI.RadMenuItem btnEliminaModulo;
		private Telerik.WinControls.UI.RadMenuItem btnEliminaMacchina;
		private Telerik.WinControls.UI.RadMenuItem btnInfoLicenza;
		private Telerik.WinControls.UI.RadMenuItem btnAggiornaElenco;
		private Telerik.WinControls.UI.RadMenuItem btnEsci;
		private Telerik.WinControls.UI.SplitPanel splitPanel2;
		private Telerik.WinControls.UI.SplitPanel splitPanel3;
		private Telerik.WinControls.UI.RadDropDownList cmbNomeModulo;
		private Telerik.WinControls.UI.RadLabel lblNomeModulo;
		private Telerik.WinControls.UI.RadDropDownList cmbNomeMacchina;
		private Telerik.WinControls.UI.RadLabel lblNomeMacchina;
		private Telerik.WinControls.UI.RadGridView grdModuliAttivi;
		private Telerik.WinControls.UI.RadMenu radMenuMetadato;
		
		public Frm_Manager()
		{
			InitializeComponent();
		}
		
		/// <summary>
		/// The machine combo shows and returns NomeMacchina, while the module combo shows
		/// Descrizione but returns NomeModulo. LoadGriglia passes both SelectedValue results on to
		/// GetModuliAttivati.
		/// </summary>
		private void LoadCombo()
		{
			NomeMetodo = "LoadCombo";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				ClsKEYModuliAttivati cls = new ClsKEYModuliAttivati(this);
				
				DataTable dtMacchine = cls.GetElencoMacchine();
				// If binding raises SelectedIndexChanged here, LoadGriglia returns at once because
				// cmbNomeModulo has no DataSource yet.
				this.cmbNomeMacchina.DataSource = dtMacchine;
				this.cmbNomeMacchina.DisplayMember = "NomeMacchina";
				this.cmbNomeMacchina.ValueMember = "NomeMacchina";
				
				DataTable dtModuli = cls.GetElencoModuli();
				this.cmbNomeModulo.DataSource = dtModuli;
				this.cmbNomeModulo.DisplayMember = "Descrizione";
				this.cmbNomeModulo.ValueMember = "NomeModulo";
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		/// <summary>
		/// The order is: database connection, then combos, then grid, then login. The grid
		/// therefore holds data before the login dialog is shown.
		/// </summary>
		private void Frm_Manager_Load(object sender, System.EventArgs e)
		{
			string NomeMetodo = "FrmMenu_Load";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				// Se non ce la fa a creare connessione al DB esce...
				if (!ClsFramework.CreaConnessioneAlDb(true))
				{
					using(TelerikWinFormGriglie.Frm_ParametiConnessione frm = new TelerikWinFormGriglie.Frm_ParametiConnessione())
					{
						frm.WindowState = FormWindowState.Normal;
						frm.ShowDialog();
					}
					
					// Ritento subito dopo la chiusura del Form, poi chiude l'applicazione
					ClsFramework.TestConnessione();
					
					this.Close();
					Application.Exit();
					return;
				}
				
				// Combo
				LoadCombo();
				
				// Griglia
				LoadGriglia();
				
				// Apro la finestra modal di Login
				using (Login.FrmLogin frmLogin = new Login.FrmLogin(true, true, true))
				{
					// The dialog is skipped when a login is already stored in ClsFramework, and
					// the same stored value is checked below.
					if (ClsFramework.Login == System.String.Empty)				
					{
						frmLogin.ShowDialog();
					}
					
					try
					{
						// The form stays open only when a login is present and that user is an
						// administrator. An empty login or a non-administrator closes it.
						if (frmLogin != null && ClsFramework.Login != System.String.Empty)
						{
							// Se l'utente non è amministratore chiude
							if (!ClsFramework.IsAmministratore)
							{
								ClsGruppi utenzaLoggata = new ClsGruppi();
								this.Close();
							}
						}
						else
						{
							this.Close();
						}
					}
					catch (Exception ex)
					{
						ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella Procedura di Attivazione Form principale:" + ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
					}
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, "Si è verificata la seguente eccezione nella routine di lancio form principale del Programma:" + ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		/// <summary>
		/// Reloads the grid from the current selections of both combos. It is safe to call before
		/// LoadCombo has bound them.
		/// </summary>
		private void LoadGriglia()
		{
			NomeMetodo = "LoadGriglia";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				// Prevents a lookup while either combo is still unbound, for example while
				// LoadCombo is partway through.
				if (this.cmbNomeMacchina.DataSource == null || this.cmbNomeModulo.DataSource == null)
					return;
				
				// If a combo is bound but has no selection, SelectedValue is null and ToString
				// throws. That exception ends up in the catch below and is reported.
				string NomeMacchina = this.cmbNomeMacchina.SelectedValue.ToString();
				string NomeModulo = this.cmbNomeModulo.SelectedValue.ToString();
				
				ClsKEYModuliAttivati clk = new ClsKEYModuliAttivati(this);				
				ClsKEYModuliAttivati_Collection moduli = clk.GetModuliAttivati(NomeMacchina, NomeModulo);
				// The grid columns come from the collection's members. The delete handlers read
				// NomeMacchina, NomeModulo and IdMacchina from the rows by name.
				this.grdModuliAttivi.DataSource = moduli;
				this.grdModuliAttivi.Refresh();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		private void cmbNomeMacchina_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			NomeMetodo = "cmbNomeMacchina_SelectedIndexChanged";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		private void cmbNomeModulo_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
		{
			NomeMetodo = "cmbNomeModulo_SelectedIndexChanged";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		/// <summary>
		/// Wired to btnEliminaModulo's Click. It acts only on the first selected row, asks for
		/// confirmation with message C0041 filled with machine and module, and stops only on
		/// Cancel.
		/// </summary>
		private void btnEliminaRiga_Click(object sender, System.EventArgs e)
		{
			NomeMetodo = "btnEliminaRiga_Click";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				if (grdModuliAttivi.SelectedRows.Count == 0)
				{
					ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.T0598, ClsStrutture.enumTipoErrore.SegnalazioneApplicativa);
					return;
				}
				
				Telerik.WinControls.UI.GridViewRowInfo riga = grdModuliAttivi.SelectedRows[0];
				string NomeMacchina = riga.Cells["NomeMacchina"].Value.ToString();
				string NomeModulo = riga.Cells["NomeModulo"].Value.ToString();
				
				ClsGestioneMessaggi.DialogResultBF ret = clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.C0041, new string[]{NomeMacchina, NomeModulo});
				if (ret == ClsGestioneMessaggi.DialogResultBF.Cancel)
					return;
				
				// IdMacchina is read only after confirmation, but it comes from the same row as
				// the names shown in the message.
				string IdMacchina = riga.Cells["IdMacchina"].Value.ToString();
				
				ClsKEYModuliAttivati cls = new ClsKEYModuliAttivati(this);
				// Passes the row's module name, which makes this differ from
				// btnEliminaMacchina_Click. That handler passes String.Empty in the same position.
				cls.DeleteModuliAttivati(1, NomeMacchina, IdMacchina, NomeModulo);
				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		/// <summary>
		/// Follows the same flow as btnEliminaRiga_Click, but uses T0599 when no row is selected
		/// and C0042 showing only the machine name.
		/// </summary>
		private void btnEliminaMacchina_Click(object sender, System.EventArgs e)
		{
			NomeMetodo = "btnEliminaMacchina_Click";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				if (grdModuliAttivi.SelectedRows.Count == 0)
				{
					ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.T0599, ClsStrutture.enumTipoErrore.SegnalazioneApplicativa);
					return;
				}
				
				Telerik.WinControls.UI.GridViewRowInfo riga = grdModuliAttivi.SelectedRows[0];
				string NomeMacchina = riga.Cells["NomeMacchina"].Value.ToString();
				
				ClsGestioneMessaggi.DialogResultBF ret = clsMessaggioCustom.showOptionOKCancel(clsErrori.enumTipoErrore.C0042, new string[]{NomeMacchina});
				if (ret == ClsGestioneMessaggi.DialogResultBF.Cancel)
					return;
				
				string IdMacchina = riga.Cells["IdMacchina"].Value.ToString();
				
				ClsKEYModuliAttivati cls = new ClsKEYModuliAttivati(this);
				cls.DeleteModuliAttivati(1, NomeMacchina, IdMacchina, String.Empty);
				// Reloading with the current combo values drops the deleted rows from view.
				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		/// <summary>
		/// Opens the info window modelessly, so this form stays usable. The window is not disposed
		/// here.
		/// </summary>
		private void btnInfoLicenza_Click(object sender, System.EventArgs e)
		{
			NomeMetodo = "btnInfoLicenza_Click";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				InfoProdottoBF.Frm_Info objFormGuida = new InfoProdottoBF.Frm_Info();
				objFormGuida.WindowState = FormWindowState.Normal;
				objFormGuida.Show();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		private void btnAggiornaElenco_Click(object sender, System.EventArgs e)
		{
			NomeMetodo = "btnAggiornaElenco_Click";
			string chiamante = GetChiamante(NomeClasse, NomeMetodo);
			
			try
			{
				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Interno);
			}
		}
		
		/// <summary>
		/// Only closes this form. The failed-connection path in Load also calls Application.Exit.
		/// </summary>
		private void btnEsci_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}
		

		/// <summary>
		/// Disposes the designer container before the base form.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
					components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		/// <summary>
		/// Builds three horizontally stacked split panels: the menu, the filter row with an
		/// absolute height between 50 and 60, and the grid that fills the rest. It also wires every
		/// event handler and makes the grid read-only by disallowing new rows and row editing.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Manager));
			this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
			this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
			this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
			this.btnEliminaModulo = new Telerik.WinControls.UI.RadMenuItem();
			this.btnEliminaMacchina = new Telerik.WinControls.UI.RadMenuItem();
			this.btnAggiornaElenco = new Telerik.WinControls.UI.RadMenuItem();
			this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
			this.btnInfoLicenza = new Telerik.WinControls.UI.RadMenuItem();
			this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
			this.cmbNomeModulo = new Telerik.WinControls.UI.RadDropDownList();
			this.lblNomeModulo = new Telerik.WinControls.UI.RadLabel();
			this.cmbNomeMacchina = new Telerik.WinControls.UI.RadDropDownList();
			this.lblNomeMacchina = new Telerik.WinControls.UI.RadLabel();
			this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
			this.grdModuliAttivi = new Telerik.WinControls.UI.RadGridView();
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
			this.radSplitContainer1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
			this.splitPanel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
			this.splitPanel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.cmbNomeModulo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblNomeModulo)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbNomeMacchina)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.lblNomeMacchina)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
			this.splitPanel3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.grdModuliAttivi)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.grdModuliAttivi.MasterTemplate)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
			this.SuspendLayout();
			// 
			// radSplitContainer1
			// 
			this.radSplitContainer1.Controls.Add(this.splitPanel1);
			this.radSplitContainer1.Controls.Add(this.splitPanel2);
			this.radSplitContainer1.Controls.Add(this.splitPanel3);
			this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
			this.radSplitContainer1.Name = "radSplitContainer1";
			this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
			// 
			// 
			// 
			this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.radSplitContainer1.Size = new System.Drawing.Size(692, 466);
			this.radSplitContainer1.TabIndex = 4;
			this.radSplitContainer1.TabStop = false;
			this.radSplitContainer1.Text = "radSplitContainer1";
			// 
			// splitPanel1
			// 
			this.splitPanel1.Controls.Add(this.radMenuMetadato);
			this.splitPanel1.Location = new System.Drawing.Point(0, 0);
			this.splitPanel1.Name = "splitPanel1";
			// 
			// 
			// 
			this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel1.Size = new System.Drawing.Size(692, 25);
			this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.4372197F);
			this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -463);
			this.splitPanel1.TabIndex = 0;
			this.splitPanel1.TabStop = false;
			this.splitPanel1.Text = "splitPanel1";
			// 
			// radMenuMetadato
			// 
			this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
			this.btnEliminaModulo,
			this.btnEliminaMacchina,
			this.btnAggiornaElenco,
			this.btnEsci,
			this.btnInfoLicenza});
			this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
			this.radMenuMetadato.Name = "radMenuMetadato";
			this.radMenuMetadato.Size = new System.Drawing.Size(692, 27);
			this.radMenuMetadato.TabIndex = 4;
			this.radMenuMetadato.Text = "MENU METADATO";
			this.radMenuMetadato.ThemeName = "ThemeBF";
			// 
			// btnEliminaModulo
			// 
			this.btnEliminaModulo.AccessibleDescription = "ELIMINA RIGA";
			this.btnEliminaModulo.AccessibleName = "ELIMINA RIGA";
			this.btnEliminaModulo.Class = "";
			this.btnEliminaModulo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnEliminaModulo.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaModulo.Image")));			
			this.btnEliminaModulo.Name = "btnEliminaModulo";
			this.btnEliminaModulo.Tag = "Elimina Modulo";
			this.btnEliminaModulo.Text = "Elimina Modulo";
			this.btnEliminaModulo.ToolTipText = "Elimina Modulo";
			this.btnEliminaModulo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			// 
			// btnEliminaModulo
			// 
			this.btnEliminaModulo.Click += new System.EventHandler(this.btnEliminaRiga_Click);
			//
			// btnEliminaMacchina
			// 
			this.btnEliminaMacchina.AccessibleDescription = "ELIMINA MACCHINA";
			this.btnEliminaMacchina.AccessibleName = "ELIMINA MACCHINA";
			this.btnEliminaMacchina.Class = "";
			this.btnEliminaMacchina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnEliminaMacchina.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaMacchina.Image")));
			this.btnEliminaMacchina.Name = "btnEliminaMacchina";
			this.btnEliminaMacchina.Tag = "Elimina Macchina";
			this.btnEliminaMacchina.Text = "Elimina Macchina";
			this.btnEliminaMacchina.ToolTipText = "Elimina Macchina";
			this.btnEliminaMacchina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			// 
			// btnEliminaMacchina
			// 
			this.btnEliminaMacchina.Click += new System.EventHandler(this.btnEliminaMacchina_Click);
			//
			// btnAggiornaElenco
			// 
			this.btnAggiornaElenco.AccessibleDescription = "AGGIORNA ELENCO";
			this.btnAggiornaElenco.AccessibleName = "AGGIORNA ELENCO";
			this.btnAggiornaElenco.Class = "";
			this.btnAggiornaElenco.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnAggiornaElenco.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaElenco.Image")));
			this.btnAggiornaElenco.Name = "btnAggiornaElenco";
			this.btnAggiornaElenco.Tag = "Aggiorna Elenco";
			this.btnAggiornaElenco.Text = "Aggiorna Elenco";
			this.btnAggiornaElenco.ToolTipText = "Aggiorna Elenco";
			this.btnAggiornaElenco.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			// 
			// btnAggiornaElenco
			// 
			this.btnAggiornaElenco.Click += new System.EventHandler(this.btnAggiornaElenco_Click);
			// 
			// btnEsci
			// 
			this.btnEsci.AccessibleDescription = "ESCI";
			this.btnEsci.AccessibleName = "ESCI";
			this.btnEsci.Class = "";
			this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
			this.btnEsci.Name = "btnEsci";
			this.btnEsci.Tag = "Esci";
			this.btnEsci.Text = "Esci";
			this.btnEsci.ToolTipText = "Esci";
			this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			//
			// btnEsci
			// 
			this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
			// 
			// btnInfoLicenza
			// 
			this.btnInfoLicenza.AccessibleDescription = "INFO LICENZA";
			this.btnInfoLicenza.AccessibleName = "INFO LICENZA";
			this.btnInfoLicenza.Class = "";
			this.btnInfoLicenza.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
			this.btnInfoLicenza.Image = ((System.Drawing.Image)(resources.GetObject("btnInfoLicenza.Image")));
			this.btnInfoLicenza.Name = "btnInfoLicenza";
			this.btnInfoLicenza.Tag = "Info Licenza";
			this.btnInfoLicenza.Text = "Info Licenza";
			this.btnInfoLicenza.ToolTipText = "Info Licenza";
			this.btnInfoLicenza.Visibility = Telerik.WinControls.ElementVisibility.Visible;
			// 
			// btnInfoLicenza
			// 
			this.btnInfoLicenza.Click += new System.EventHandler(this.btnInfoLicenza_Click);
			// 
			// splitPanel2
			// 
			this.splitPanel2.Controls.Add(this.cmbNomeModulo);
			this.splitPanel2.Controls.Add(this.lblNomeModulo);
			this.splitPanel2.Controls.Add(this.cmbNomeMacchina);
			this.splitPanel2.Controls.Add(this.lblNomeMacchina);
			this.splitPanel2.Location = new System.Drawing.Point(0, 28);
			this.splitPanel2.Name = "splitPanel2";
			// 
			// 
			// 
			this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel2.Size = new System.Drawing.Size(692, 50);
			this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
			this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2381916F);
			this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 60);
			this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 50);
			this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
			this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 208);
			this.splitPanel2.TabIndex = 1;
			this.splitPanel2.TabStop = false;
			this.splitPanel2.Text = "splitPanel2";
			// 
			// cmbNomeModulo
			// 
			this.cmbNomeModulo.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
			this.cmbNomeModulo.DropDownAnimationEnabled = true;
			this.cmbNomeModulo.Location = new System.Drawing.Point(88, 14);
			this.cmbNomeModulo.Name = "cmbNomeModulo";
			this.cmbNomeModulo.ShowImageInEditorArea = true;
			this.cmbNomeModulo.Size = new System.Drawing.Size(273, 16);
			this.cmbNomeModulo.TabIndex = 22;
			this.cmbNomeModulo.ThemeName = "ThemeBF";
			this.cmbNomeModulo.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbNomeModulo_SelectedIndexChanged);
			// 
			// lblNomeModulo
			// 
			this.lblNomeModulo.BackColor = System.Drawing.Color.Transparent;
			this.lblNomeModulo.Location = new System.Drawing.Point(5, 14);
			this.lblNomeModulo.Name = "lblNomeModulo";
			this.lblNomeModulo.Size = new System.Drawing.Size(77, 16);
			this.lblNomeModulo.TabIndex = 21;
			this.lblNomeModulo.Text = "Nome Modulo";
			this.lblNomeModulo.ThemeName = "ThemeBF";
			// 
			// cmbNomeMacchina
			// 
			this.cmbNomeMacchina.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
			this.cmbNomeMacchina.DropDownAnimationEnabled = true;
			this.cmbNomeMacchina.Location = new System.Drawing.Point(489, 14);
			this.cmbNomeMacchina.Name = "cmbNomeMacchina";
			this.cmbNomeMacchina.ShowImageInEditorArea = true;
			this.cmbNomeMacchina.Size = new System.Drawing.Size(174, 16);
			this.cmbNomeMacchina.TabIndex = 20;
			this.cmbNomeMacchina.ThemeName = "ThemeBF";
			this.cmbNomeMacchina.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbNomeMacchina_SelectedIndexChanged);
			// 
			// lblNomeMacchina
			// 
			this.lblNomeMacchina.BackColor = System.Drawing.Color.Transparent;
			this.lblNomeMacchina.Location = new System.Drawing.Point(395, 14);
			this.lblNomeMacchina.Name = "lblNomeMacchina";
			this.lblNomeMacchina.Size = new System.Drawing.Size(88, 16);
			this.lblNomeMacchina.TabIndex = 19;
			this.lblNomeMacchina.Text = "Nome Macchina";
			this.lblNomeMacchina.ThemeName = "ThemeBF";
			// 
			// splitPanel3
			// 
			this.splitPanel3.Controls.Add(this.grdModuliAttivi);
			this.splitPanel3.Location = new System.Drawing.Point(0, 81);
			this.splitPanel3.Name = "splitPanel3";
			// 
			// 
			// 
			this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
			this.splitPanel3.Size = new System.Drawing.Size(692, 385);
			this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.4372197F);
			this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 255);
			this.splitPanel3.TabIndex = 2;
			this.splitPanel3.TabStop = false;
			this.splitPanel3.Text = "splitPanel3";
			// 
			// grdModuliAttivi
			// 
			this.grdModuliAttivi.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
			this.grdModuliAttivi.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Descending;
			this.grdModuliAttivi.Dock = System.Windows.Forms.DockStyle.Fill;
			this.grdModuliAttivi.Location = new System.Drawing.Point(0, 0);
			// 
			// 
			// 
			this.grdModuliAttivi.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
			this.grdModuliAttivi.MasterTemplate.AllowAddNewRow = false;
			this.grdModuliAttivi.MasterTemplate.AllowEditRow = false;
			this.grdModuliAttivi.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
			this.grdModuliAttivi.MasterTemplate.EnableAlternatingRowColor = true;
			this.grdModuliAttivi.MasterTemplate.EnableGrouping = false;
			this.grdModuliAttivi.MasterTemplate.ShowHeaderCellButtons = true;
			this.grdModuliAttivi.Name = "grdModuliAttivi";
			this.grdModuliAttivi.ShowGroupPanel = false;
			this.grdModuliAttivi.ShowHeaderCellButtons = true;
			this.grdModuliAttivi.Size = new System.Drawing.Size(692, 385);
			this.grdModuliAttivi.TabIndex = 2;
			this.grdModuliAttivi.Text = "7";
			this.grdModuliAttivi.ThemeName = "ThemeBF";
			// 
			// Frm_Manager
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(692, 466);
			this.Controls.Add(this.radSplitContainer1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.Name = NomeClasse;
			this.RootElement.ApplyShapeToControl = true;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "GESTIONE MODULI ATTIVATI";
			this.ThemeName = "ThemeBF";
			this.Load += new System.EventHandler(this.Frm_Manager_Load);
			((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
			this.radSplitContainer1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
			this.splitPanel1.ResumeLayout(false);
			this.splitPanel1.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
			this.splitPanel2.ResumeLayout(false);
			this.splitPanel2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.cmbNomeModulo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblNomeModulo)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.cmbNomeMacchina)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.lblNomeMacchina)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
			this.splitPanel3.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.grdModuliAttivi.MasterTemplate)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.grdModuliAttivi)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this)).EndInit();
			this.ResumeLayout(false);
		}
	}
}
