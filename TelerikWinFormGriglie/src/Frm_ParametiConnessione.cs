/*
 * Lets the user view, test and save the database connection parameters: server, database, login,
 * password and an authentication type. On load, the type list gets two entries and the stored
 * parameters fill the fields; Ripristina reloads them the same way. Test and Salva both build a
 * ClsBusConnessioni from the current field values, and use SQLSERVER when no type is selected.
 * Salva writes the parameters through ClsFramework and then exits the application. Choosing the
 * integrated type blanks and disables the login and password fields.
 */
using System;
using System.Windows.Forms;
using UtilityInterfaccia;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using Utility;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    public partial class Frm_ParametiConnessione : TelerikBase
    {
        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to build the caller label passed to every error
        /// and information message.
        /// </summary>
        private const string NomeClasse = "Frm_ParametriConnessione";

        public Frm_ParametiConnessione()
        {
            InitializeComponent();
        }

        private void Frm_ParametiConnessione_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "Frm_ParametiConnessione_Load";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Each item's display text differs from its value; the value is what gets stored,
                // compared in the selection handler and handed to ClsBusConnessioni.
                cmbTipoDB.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
                cmbTipoDB.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));

                // The items must already exist here, because LeggiIni selects one of them by
                // value.
                this.LeggiIni(Chiamante);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.errore);
            }

        }

        /// <summary>
        /// Fills the fields from the stored connection parameters, or reports LEGGI_CONNESSIONE if
        /// they cannot be read; used both on load and by Ripristina.
        /// </summary>
        private void LeggiIni(string Chiamante)
        {
            // Cleared first so that a failed read leaves empty fields rather than the user's
            // earlier edits.
            this.txtDATABASE.Text = string.Empty;
            this.txtPASSWORD.Text = string.Empty;
            this.txtServer.Text = string.Empty;
            this.txtUTENTE.Text = string.Empty;

            string TipoDatabase;
            string Server;
            string Database;
            string Login;
            string Password ;

            if (ClsFramework.GetParametriConnectionString(out TipoDatabase, out Server, out Database, out Login, out Password))
            {
                this.txtDATABASE.Text = Database;
                this.txtPASSWORD.Text = Password;
                this.txtServer.Text = Server;
                this.txtUTENTE.Text = Login;

                // Set after the text fields: if this selects SQLSERVER_INTSEC, the selection
                // handler then blanks login and password, which the opposite order would refill.
                this.cmbTipoDB.SelectedValue = TipoDatabase;
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante,  clsErrori.enumTipoErrore.LEGGI_CONNESSIONE, ClsStrutture.enumTipoErrore.errore);
            }
        }
        

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnRipristina_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                this.LeggiIni(Chiamante);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.errore);
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                ClsBusConnessioni TestConnessione = new ClsBusConnessioni();
                TestConnessione.DataBase = this.txtDATABASE.Text;
                TestConnessione.Server = this.txtServer.Text;
                TestConnessione.Login = this.txtUTENTE.Text;
                TestConnessione.Password = this.txtPASSWORD.Text;
                // Starts empty so that a missing selection falls through to the SQLSERVER default
                // below.
                TestConnessione.TipoDatabase = "";

                if (this.cmbTipoDB.SelectedValue != null)
                {
                    TestConnessione.TipoDatabase = this.cmbTipoDB.SelectedValue.ToString();
                }

                if (TestConnessione.TipoDatabase == string.Empty)
                {
                    // Selecting SQLSERVER in the list as well keeps SelectedValue non-null for the
                    // save call further down.
                    this.cmbTipoDB.SelectedValue = "SQLSERVER";
                    TestConnessione.TipoDatabase = "SQLSERVER";
                }
               

                bool ConnessioneValida = false;
                // A failed test does not block saving on its own: the user is asked, and any
                // answer but Yes leaves without saving.
                if (!TestConnessione.TestConnessione(out ConnessioneValida))
                {
                    if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.CONNECTION_STRING, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        return;
                    }
                }

                // The type value goes in as both the first and the last argument; on success an
                // information message is shown and the whole application exits.
                if (ClsFramework.SetParametriConnectionString(this.cmbTipoDB.SelectedValue.ToString(), this.txtServer.Text, this.txtDATABASE.Text, this.txtUTENTE.Text, this.txtPASSWORD.Text, this.cmbTipoDB.SelectedValue.ToString()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SET_CONNESSIONE, ClsStrutture.enumTipoErrore.information);

                    Application.Exit();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.errore);
            }
        }

        private void radMenuItem1_Click(object sender, EventArgs e)
        {
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Same parameter build as in Salva, but here the outcome is only reported and
                // nothing is saved.
                ClsBusConnessioni TestConnessione = new ClsBusConnessioni();
                TestConnessione.DataBase = this.txtDATABASE.Text;
                TestConnessione.Server = this.txtServer.Text;
                TestConnessione.Login = this.txtUTENTE.Text;
                TestConnessione.Password = this.txtPASSWORD.Text;
                TestConnessione.TipoDatabase = "";

                if (this.cmbTipoDB.SelectedValue != null)
                {
                    TestConnessione.TipoDatabase = this.cmbTipoDB.SelectedValue.ToString();
                }

                if (TestConnessione.TipoDatabase == string.Empty)
                {
                    this.cmbTipoDB.SelectedValue = "SQLSERVER";
                    TestConnessione.TipoDatabase = "SQLSERVER";
                }

                bool ConnessioneValida = false;
                if (TestConnessione.TestConnessione(out ConnessioneValida))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TEST_CONNECTION, ClsStrutture.enumTipoErrore.information);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ERRORE_TEST_CONNECTION, ClsStrutture.enumTipoErrore.errore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.errore);
            }
        }

        private void cmbTipoDB_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                // Re-enabled first so that switching back from the integrated type restores both
                // fields.
                this.txtPASSWORD.Enabled = true;
                this.txtUTENTE.Enabled = true;

                // If SelectedValue is null, ToString throws and the empty catch leaves both fields
                // enabled.
                if (this.cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    this.txtPASSWORD.Text = "";
                    this.txtPASSWORD.Enabled = false;
                    this.txtUTENTE.Text = "";
                    this.txtUTENTE.Enabled =false;
                }
            }
            catch (Exception  )
            {
                
            }
        }
      
    }
}
