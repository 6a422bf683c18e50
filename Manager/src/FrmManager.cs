/*
 * Shows a grid of machines and, beside it, the modules activated on the selected machine, and lets
 * an administrator delete a machine's records, delete a module or move a module to another
 * machine. Load opens the database connection, asks for a login when none exists yet, and requires
 * administrator rights. It then fills the machine grid, builds the grid context menus and restores
 * the saved window size. The menu bar buttons and the context menu items call the same handlers,
 * and each change ends in LoadGriglie, which refills both grids. On close, the window size and
 * grid layout are saved for the logged-in user.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using GestoreFramework;
using UtilityInterfaccia;
using System.Linq;
using TelerikWinFormGriglie;
using InfoProdottoBF;

namespace Manager
{
    public partial class FrmManager : TelerikBase
    {
        #region " Classi "
        /// <summary>
        /// Keeps the per-login window size under the key "FORM_MANAGER". Load reads it and
        /// FormClosed writes it.
        /// </summary>
        ClsRecent rec = new ClsRecent();
        #endregion

        #region " Costanti "
        /// <summary>
        /// Combined with each method name by GetChiamante to build the caller label passed to
        /// GeneraErrore.
        /// </summary>
        private const string NomeClasse = "FrmManager";
        #endregion

        #region " Variabili "
        /// <summary>
        /// Created only by AggiungiMenuGriglia during Load, so the ContextMenuOpening handlers rely
        /// on Load having reached that call.
        /// </summary>
        private RadContextMenu contextMenuPc;
        private RadContextMenu contextMenuModuli;
        #endregion

        #region " FormLoad "
        /// <summary>
        /// Only builds the designer controls; connection, login and grid loading wait until Load.
        /// </summary>
        public FrmManager()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The order matters: grid layouts are loaded first, then the connection and login are
        /// checked, then the grids are filled and the menus built, and the saved size is applied
        /// last.
        /// </summary>
        private void FrmManager_Load(object sender, EventArgs e)
        {
            var nomeMetodo = "FrmManager_Load";
            var nomeMetodoChiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                //CARICO IL LAYOUT DELLE GRIGLIE
                clsLayoutGriglie.InizializzaLayoutGriglie(this);
                if (ClsFramework.CreaConnessioneAlDb(true))
                {
                    //DISPLAY FORM PER SELEZIONARE LA LINGUA
                    Login.FrmLogin login = new Login.FrmLogin(true, true, true);
                    if (ClsFramework.Login == string.Empty)
                        login.ShowDialog();
                    if (login!=null && ClsFramework.Login != string.Empty)
                    {
                        // A logged-in user without administrator rights gets a new ClsGruppi
                        // instance and the form is closed.
                        if (!ClsFramework.IsAmministratore)
                        {
                            //IN QUESTO CASO NON SONO ABILITATO ALL'USO DEL MANAGER
                            new ClsGruppi();
                            Close();
                        }
                    }
                    else
                        Close();//CHIUDO IL FORM SE L'UTENTE NON SI è LOGGATO
                    // Close() does not leave this method, so the grids and menus are still built
                    // in this call even after a Close above.
                    LoadGriglie();
                    AggiungiMenuGriglia();


                    int w, h;
                    // When GetRecent returns false, the designer size of 692x566 stays. When it
                    // returns true, for example with 900x700, the form takes that size and is
                    // re-centred.
                    if (rec.GetRecent(ClsFramework.Login, "FORM_MANAGER", out w, out h))
                    {
                        this.Width = w; this.Height = h;
                        CenterToScreen();
                    }
                }
                else
                {
                    // The connection failed, so the connection parameters dialog is shown modally
                    // and the new values are tested once.
                    Form paramForm = new Frm_ParametiConnessione();
                    paramForm.WindowState = FormWindowState.Normal;
                    paramForm.ShowDialog();
                    //RIPROVO CON I PARAMETRI APPENA SETTATI
                    ClsFramework.TestConnessione();
                    this.Close();//CHIUDO IL FORM CORRENTE CHE RICARICA IL FORM SOTTOSTANTE
                    // The application ends even if the new parameters work, so they are used on
                    // the next start.
                    Application.Exit();
                }
            }
            catch (Exception ex)
            {
                // Any exception in the steps above is reported as a code error under the caller
                // label.
                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Code);
            }
        }

        /// <summary>
        /// Skipped when no login is set, so a form closed before login writes no size or layout
        /// under an empty user.
        /// </summary>
        private void FrmManager_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (!string.IsNullOrEmpty(ClsFramework.Login))
            {
                rec.SetRecent(ClsFramework.Login, "FORM_MANAGER", Width, Height);
                //SALVO LA DIMENSIONE E LA DISPOSIZIONE DELLE COLONNE DELLA GRIGLIA
                clsLayoutGriglie.SaveLayoutGriglie(this);
            }

        }

        #endregion

        #region " Eventi Base "
        /// <summary>
        /// Replaces the grid's default context menu with the machine menu and writes "frm_grdpc"
        /// into the grid's Tag.
        /// </summary>
        private void GrdPC_ContextMenuOpening(object sender, ContextMenuOpeningEventArgs e)
        {
            e.ContextMenu = contextMenuPc.DropDown;
            (sender as RadGridView).Tag = "frm_grdpc";
        }

        /// <summary>
        /// Clears the module grid first, so it stays empty when no row is selected or either value
        /// is empty. For example, a row with NomeMacchina "PC1" and IdMacchina "42" loads the
        /// modules of that name and id pair.
        /// </summary>
        private void GrdPC_SelectionChanged(object sender, EventArgs e)
        {
            GrdModuli.DataSource = null;
            if (GrdPC.SelectedRows.Count() > 0)
            {
                var nomemacchina = GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString();
                var idmacchina = GrdPC.SelectedRows[0].Cells["IdMacchina"].Value.ToString();
                if (!string.IsNullOrEmpty(nomemacchina) && !string.IsNullOrEmpty(idmacchina))
                {
                    var dt = new ClsKEYModuliAttivati(this).GetElencoModuliGrid(nomemacchina, idmacchina);
                    GrdModuli.DataSource = dt;
                }
            }
            GrdModuli.Refresh();
        }

        /// <summary>
        /// Replaces the grid's default context menu with the module menu and writes "frm_grdmoduli"
        /// into the grid's Tag.
        /// </summary>
        private void GrdModuli_ContextMenuOpening(object sender, ContextMenuOpeningEventArgs e)
        {
            e.ContextMenu = contextMenuModuli.DropDown;
            (sender as RadGridView).Tag = "frm_grdmoduli";
        }

        /// <summary>
        /// Uses only the first selected machine row. Choosing Cancel in the confirmation leaves
        /// everything unchanged.
        /// </summary>
        private void ClickMenuEliminaPc(object sender, EventArgs e)
        {
            NomeMetodo = "ClickMenuEliminaPc";
            //Ricavo in automatico il nomeMetodo con quello chiamante
            var nomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (GrdPC.SelectedRows.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.MSG_NESSUNA_MACCHINA_SELEZIONATA, Utility.ClsStrutture.enumTipoErrore.Messaggio);
                }
                else
                {
                    if (clsMessaggioCustom.showOptionOKCancel(Utility.clsErrori.enumTipoErrore.MSG_CONFERMA_ELIMINA_MACCHINA, GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString()) == ClsGestioneMessaggi.DialogResultBF.Cancel)
                        return;
                    // CANCELLO DALLA TABELLA KEY_MODULIATTIVATI i record relativi alla macchina selezionata
                    new ClsKEYModuliAttivati(this).DeleteModuliAttivati(1, GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString(), GrdPC.SelectedRows[0].Cells["IdMacchina"].Value.ToString(), string.Empty);
                    //RICARICO LE GRIGLIE
                    LoadGriglie();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Code);
            }
        }

        /// <summary>
        /// Needs a selected module, but the machine name and id come from the first selected row of
        /// GrdPC. The confirmation message shows both the machine and the module names.
        /// </summary>
        private void ClickMenuEliminaModuli(object sender, EventArgs e)
        {
            NomeMetodo = "ClickMenuEliminaModuli";
            //Ricavo in automatico il nomeMetodo con quello chiamante
            var nomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (GrdModuli.SelectedRows.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.MSG_NESSUN_MODULO_SELEZIONATO, Utility.ClsStrutture.enumTipoErrore.Messaggio);
                }
                else
                {
                    if (clsMessaggioCustom.showOptionOKCancel(Utility.clsErrori.enumTipoErrore.MSG_CONFERMA_ELIMINA_MODULO, GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString(), GrdModuli.SelectedRows[0].Cells["NomeModulo"].Value.ToString()) == ClsGestioneMessaggi.DialogResultBF.Cancel)
                        return;
                    // CANCELLO DALLA TABELLA KEY_MODULIATTIVATI i record relativi al modulo selezionato
                    new ClsKEYModuliAttivati(this).DeleteModuliAttivati(1, GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString(), GrdPC.SelectedRows[0].Cells["IdMacchina"].Value.ToString(), GrdModuli.SelectedRows[0].Cells["NomeModulo"].Value.ToString());
                    //RICARICO LE GRIGLIE
                    LoadGriglie();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Code);
            }
        }

        /// <summary>
        /// The dialog is modal, so the destination properties are read only after the user closes
        /// it. If either the destination name or id is still null, nothing is moved.
        /// </summary>
        private void ClickMenuSpostaModuli(object sender, EventArgs e)
        {
            if (GrdModuli.SelectedRows.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.MSG_NESSUN_MODULO_SELEZIONATO, Utility.ClsStrutture.enumTipoErrore.Messaggio);
                return;
            }
            var nomemacchina = GrdPC.SelectedRows[0].Cells["NomeMacchina"].Value.ToString();
            var idmacchina = GrdPC.SelectedRows[0].Cells["IdMacchina"].Value.ToString();
            var modulo = GrdModuli.SelectedRows[0].Cells["NomeModulo"].Value.ToString();
            string nomemacchinadestinazione = null;
            string idmacchinadestinazione = null;
            //mostro il form per selezionare il pc destinazione
            FrmSpostaModulo frm = new FrmSpostaModulo();
            frm.NomeMacchinaSorgente = nomemacchina;
            frm.ShowDialog();
            nomemacchinadestinazione = frm.NomeMacchinaDestinazione;
            idmacchinadestinazione = frm.IdMacchinaDestinazione;
            if (nomemacchinadestinazione != null && idmacchinadestinazione != null)
            {
                //sposto il modulo
                if (new ClsKEYModuliAttivati(this).SpostaModuloAltroPc(nomemacchina, idmacchina, nomemacchinadestinazione, idmacchinadestinazione, modulo))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.MSG_MODSPOSTATO, Utility.ClsStrutture.enumTipoErrore.Informazione, modulo, nomemacchinadestinazione);
                    LoadGriglie();
                }

            }

        }

        /// <summary>
        /// Reloads from the database, which also resets the module grid through the selection
        /// handler.
        /// </summary>
        private void BtnAggiorna_Click(object sender, EventArgs e)
        {
            LoadGriglie();
        }

        /// <summary>
        /// The menu bar buttons forward to the context menu handlers, so both paths run the same
        /// checks and confirmations.
        /// </summary>
        private void BtnEliminaModulo_Click(object sender, EventArgs e)
        {
            ClickMenuEliminaModuli(this, new EventArgs());
        }

        private void BtnSpostaModulo_Click(object sender, EventArgs e)
        {
            ClickMenuSpostaModuli(this, new EventArgs());
        }

        private void BtnEliminaPC_Click(object sender, EventArgs e)
        {
            ClickMenuEliminaPc(this, new EventArgs());
        }

        /// <summary>
        /// Shown non-modally, so the manager stays usable while the info window is open.
        /// </summary>
        private void BtnInfoLicenza_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnInfoLicenza_Click";
            //Ricavo in automatico il nomeMetodo con quello chaimante
            var nomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Frm_Info infoProdotto = new Frm_Info();
                infoProdotto.WindowState = FormWindowState.Normal;
                infoProdotto.Show();
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Code);
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            //CHIUDO IL PROGRAMMA
            Close();
        }
        #endregion

        #region " Metodi "
        /// <summary>
        /// Rebinds the machine grid, then calls the selection handler directly so the module grid
        /// follows the row selected after the rebind, or is emptied when there is none.
        /// </summary>
        private void LoadGriglie()
        {
            NomeMetodo = "LoadGriglie";
            //Ricavo in automatico il nomeMetodo con quello chiamante
            var nomeMetodoChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                var dt = new ClsKEYModuliAttivati(this).GetElencoMacchineGrid();
                GrdPC.DataSource = dt;
                GrdPC.Refresh();
                GrdPC_SelectionChanged(this, new EventArgs());
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeMetodoChiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Code);
            }
        }

        /// <summary>
        /// Builds the machine menu (delete) and the module menu (delete, move) and wires each item
        /// to the same handler as its menu bar button. Each call creates new menus and replaces the
        /// earlier ones.
        /// </summary>
        private void AggiungiMenuGriglia()
        {
            contextMenuPc = new RadContextMenu();
            contextMenuModuli = new RadContextMenu();
            RadMenuItem menuEliminaPc = new RadMenuItem(MENU_TEXT_ELIMINA_PC);
            RadMenuItem menuEliminaModuli = new RadMenuItem(MENU_TEXT_ELIMINA_MODULI);
            RadMenuItem menuSpostaModuli = new RadMenuItem(MENU_TEXT_SPOSTA_MODULI);
            RadMenuSeparatorItem separatorMenu1 = new RadMenuSeparatorItem();
            RadMenuSeparatorItem separatorMenu2 = new RadMenuSeparatorItem();
            contextMenuPc.Items.Add(menuEliminaPc);
            contextMenuPc.Items.Add(separatorMenu1);
            contextMenuModuli.Items.Add(menuEliminaModuli);
            contextMenuModuli.Items.Add(menuSpostaModuli);
            contextMenuModuli.Items.Add(separatorMenu2);

            menuEliminaPc.Click += ClickMenuEliminaPc;
            menuEliminaModuli.Click += ClickMenuEliminaModuli;
            menuSpostaModuli.Click += ClickMenuSpostaModuli;

        }
        #endregion

        #region " Costanti e Variabili di pulizia "
        // VOCI MENU'
        private const string MENU_TEXT_ELIMINA_PC = "Elimina Macchina";
        /// <summary>
        /// Item texts for the context menus built in AggiungiMenuGriglia.
        /// </summary>
        private const string MENU_TEXT_ELIMINA_MODULI = "Elimina Modulo";
        private const string MENU_TEXT_SPOSTA_MODULI = "Sposta il Modulo su altra Macchina";
        #endregion
    }
}
