/*
 * Lets the user view, test and save database connection parameters. On load the type list gets two
 * items and the fields are filled from ClsFramework.GetParametriConnectionString; Ripristina
 * refills them the same way, discarding edits. Test and Salva both copy the fields into a
 * ClsBusConnessioni, default an empty type to SQLSERVER and call TestConnessione. Salva then
 * writes the fields through SetParametriConnectionString, asking first when the test fails.
 * Choosing SQLSERVER_INTSEC clears and disables user and password.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls;
using UtilityInterfaccia;
using GestoreMessaggi;
using Utility;
using GestoreFramework;
using GestoreFiles;
using InfoProdottoBF;

namespace RegistrazioneBF
{
    public partial class Frm_ParametriConnessione : TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to label the messages raised by this form.
        /// </summary>
        private const string NomeClasse = "Frm_ParametiConnessione";

        public Frm_ParametriConnessione()
        {
            InitializeComponent();
        }


        private void Frm_ParametiConnessione_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_ParametiConnessione_Load";

            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // The items must exist before LeggiIni runs, so that setting SelectedValue to the
                // stored type can match an item value; the second argument is the value that is
                // saved and compared.
                cmbTipoDB.Items.Add(new Telerik.WinControls.UI.RadListDataItem("MSSQL Server", "SQLSERVER"));
                cmbTipoDB.Items.Add(new Telerik.WinControls.UI.RadListDataItem("Integrata", "SQLSERVER_INTSEC"));

                //*** determino nome del database
                LeggiIni(Chiamante);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.UNHANDLED);
            }
        }

        private void LeggiIni(String Chiamante)
        {
            // Clearing first means a failed read leaves blank fields rather than the user's
            // earlier edits.
            txtDATABASE.Text = String.Empty;
            txtPASSWORD.Text = String.Empty;
            txtServer.Text = String.Empty;
            txtUTENTE.Text = String.Empty;
     
            string TipoDatabase, Server, DataBase, Login, Password;

            if(ClsFramework.GetParametriConnectionString( out TipoDatabase, out Server, out DataBase, out Login, out Password))
            {
                 //*** imposto la connessione al database   
                txtDATABASE.Text = DataBase;
                txtPASSWORD.Text = Password;
                txtServer.Text = Server;
                // Changing the selection here can fire cmbTipoDB_SelectedIndexChanged; for
                // SQLSERVER_INTSEC it clears the password just set and disables both boxes, and
                // the next line then writes Login back into the disabled user box.
                cmbTipoDB.SelectedValue = TipoDatabase;
                txtUTENTE.Text = Login;
            }
            else
            {
                // On a failed read only a warning is shown; the fields stay empty.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ERRORE_LETTURA_INI, ClsStrutture.enumTipoErrore.WARNING);                
            }
        }

        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //*** determino nome del database
                LeggiIni(Chiamante);
           
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.UNHANDLED);
            }

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);
           
            ClsBusConnessioni bus = new ClsBusConnessioni();

            bus.DataBase = txtDATABASE.Text;
            bus.Server = txtServer.Text;
            bus.Login = txtUTENTE.Text;
            bus.Password = txtPASSWORD.Text;
            // Example: with nothing selected, SelectedValue is null, TipoDatabase stays empty and
            // the block below sets both the combo and the bus to SQLSERVER.
            bus.TipoDatabase = "";
            if (cmbTipoDB.SelectedValue != null)
            {
                bus.TipoDatabase = cmbTipoDB.SelectedValue.ToString();
            }

            // imposta valore di default in caso di empty value
            if (bus.TipoDatabase == string.Empty)
            {
                cmbTipoDB.SelectedValue = "SQLSERVER";
                bus.TipoDatabase = "SQLSERVER";
            }

            //*** testo la connessione
            bool pbFile = false;
            // Because of the short-circuit the question appears only when the test fails; Yes goes
            // on to save anyway, any other answer returns without saving.
            if (!bus.TestConnessione(out pbFile) && clsMessaggioCustom.show(clsErrori.enumTipoErrore.ERRORE_CONNESSIONE_DATABASE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) != ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                return;
            }
              

            //*** salvo parametri di connessione                
            if (ClsFramework.SetParametriConnectionString( cmbTipoDB.SelectedValue.ToString(), txtServer.Text, txtDATABASE.Text, txtUTENTE.Text, txtPASSWORD.Text, cmbTipoDB.SelectedValue.ToString()))
            {
                // Reached only when SetParametriConnectionString reports success, then the form
                // closes; on failure it stays open with no message from this handler.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.MODIFICA_PARAMETRI_CONNESSIONE_SUCCESS, ClsStrutture.enumTipoErrore.INFORMATIONAL);
                this.Close();
            }
        }

        private void radMenuItem1_Click(object sender, EventArgs e)
        {
            String Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            //*** imposto la connessione al database   
            ClsBusConnessioni bus = new ClsBusConnessioni();

            bus.DataBase = txtDATABASE.Text;
            bus.Server = txtServer.Text;
            bus.Login = txtUTENTE.Text;
            bus.Password = txtPASSWORD.Text;
            // Same defaulting as in btnSalva_Click: a null selection becomes SQLSERVER in both the
            // bus and the combo.
            bus.TipoDatabase = cmbTipoDB.SelectedValue != null ? cmbTipoDB.SelectedValue.ToString() : string.Empty;

            if (bus.TipoDatabase == string.Empty)
            {
                cmbTipoDB.SelectedValue = "SQLSERVER";
                bus.TipoDatabase = "SQLSERVER";
            }

            //*** testo la connessione
            bool pbFile = false;
            // Only reports the outcome; nothing is saved here.
            if (bus.TestConnessione(out pbFile))
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TEST_CONNESSIONE_DATABASE_SUCCESS, ClsStrutture.enumTipoErrore.INFORMATIONAL);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.TEST_CONNESSIONE_DATABASE_ERROR, ClsStrutture.enumTipoErrore.INFORMATIONAL);
            }
        }

        private void cmbTipoDB_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            // abilito / disabilito user e password a seconda del tipo seelzionato 
            try
            {
                // Enabling first means switching away from integrated security turns the boxes
                // back on, though their cleared text is not restored.
                txtPASSWORD.Enabled = true;
                txtUTENTE.Enabled = true;

                // If the selection is null, ToString throws and the empty catch ignores it,
                // leaving both boxes enabled.
                if(cmbTipoDB.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    txtPASSWORD.Text = "";
                    txtPASSWORD.Enabled = false;
                    txtUTENTE.Text = "";
                    txtUTENTE.Enabled = false;
                }
               
            }
            catch (Exception)
            {
                
            }
            
        }
    }
}
