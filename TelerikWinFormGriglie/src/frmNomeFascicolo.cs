/*
 * Shows the business objects returned by ClsBusOggetti.GetAllCollectionFascicolazione in a grid so
 * the user can edit their fascicolo-name function. On load it binds that collection to the grid
 * and, when a saved size exists for the current login, resizes and centres the form; on close it
 * stores the size under the same key. Save calls Update on every object in the shared collection,
 * Restore refetches and rebinds it, and Delete blanks the current row's function and updates that
 * one object.
 */
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class frmNomeFascicolo : UtilityInterfaccia.TelerikBase
    {
        #region Fields (3)

        private const string NomeClasse = "frmNomeFascicolo";
        /// <summary>
        /// Restore replaces this field and the grid's data source together, so Save writes back the
        /// same objects the grid is editing.
        /// </summary>
        private ClsBusOggetti.BUS_Oggetti_Collection coll_BusOggetti;

        public ClsRecent rec = new ClsRecent();

        #endregion Fields


        #region Constructors (1)

        public frmNomeFascicolo()
        {
            InitializeComponent();
        }

        #endregion Constructors


        #region Methods (6)

        // Private Methods (6) 

        private void btnEsci_Click(object sender, System.EventArgs e)
        {
            Close();
        }

        private void frmNomeFascicolo_Load(object sender, System.EventArgs e)
        {
            NomeMetodo = "frmNomeFascicolo_Load";
            string Chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                coll_BusOggetti = ClsBusOggetti.GetAllCollectionFascicolazione();
                grdBusOggetti.DataSource = coll_BusOggetti;

                int Larghezza;
                int Altezza;
                // The form keeps its designer size unless GetRecent returns true.
                if (rec.GetRecent(ClsFramework.Login, "FORM_INTEGRAZIONEBUSINESS_NOMEFASCICOLI", out Larghezza, out Altezza))
                {
                    Width = Larghezza;
                    Height = Altezza;
                    CenterToScreen();
                }


            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString(),ClsStrutture.enumTipoErrore.Bloccante);
            }


        }

        private void frmNomeFascicolo_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            NomeMetodo = "frmNomeFascicolo_FormClosed";
            string Chiamante = GetChiamante(NomeClasse,NomeMetodo);

            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_INTEGRAZIONEBUSINESS_NOMEFASCICOLI", Width, Height);

            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,Chiamante, ex.ToString());
            }

        }

        private void btnSalva_Click(object sender, System.EventArgs e)
        {
            // Every object is updated, whether or not it was edited.
            foreach (ClsBusOggetti curr_ogg in coll_BusOggetti)
            {
                curr_ogg.Update();
            }
        }

        private void btnRipristina_Click(object sender, System.EventArgs e)
        {
            // Unsaved grid edits are discarded because the grid is rebound to a freshly loaded
            // collection.
            coll_BusOggetti = ClsBusOggetti.GetAllCollectionFascicolazione();

            grdBusOggetti.DataSource = coll_BusOggetti;
        }

        private void btnElimina_Click(object sender, System.EventArgs e)
        {
            try
            {
                // Only the current row is cleared, even with multiple rows selected; any
                // exception, such as having no current row, is swallowed silently.
                ClsBusOggetti cb = (ClsBusOggetti)grdBusOggetti.MasterView.CurrentRow.DataBoundItem;
                cb.FunzioneNomeFascicolo = "";
                cb.Update();
            }
            catch (System.Exception)
            {

            }

        }

        #endregion Methods
    }
}
