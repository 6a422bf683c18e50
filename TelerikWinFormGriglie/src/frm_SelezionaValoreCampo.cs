/*
 * A pop-up form that lists candidate values in a grid and hands the chosen one back through the
 * public field ValoreSelezionato, which the caller reads after the form closes. Three constructors
 * fill the grid: one binds a ready DataTable, one binds category records, and one binds base-table
 * association records. Each constructor stores the requested screen position, and the Load handler
 * applies it. Load may then replace the form's size with one saved for the current login, while
 * closing saves the size again. Double-clicking a cell or the save menu item sets the value and
 * closes; the exit item clears it.
 */
using System;
using System.Collections.Generic;
using UtilityInterfaccia;
using GestoreFramework;
using Telerik.WinControls.UI;
using Telerik.WinControls;
using GestoreMessaggi;
using System.Data;
using Utility;
using System.Windows.Forms;

namespace TelerikWinFormGriglie
{
    public partial class frm_SelezionaValoreCampo : TelerikBase
    {
        /// <summary>
        /// The given table is bound exactly as it is, with no sorting or duplicate removal.
        /// </summary>
        public frm_SelezionaValoreCampo(DataTable dtValoriAmmessi,int _LocationX,int _LocationY)
        {
            // The class name is used as the method label to build the caller string that error
            // reports carry.
            NomeMetodo = NomeClasse;

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                LocationX = _LocationX;
                LocationY = _LocationY;
                // InitializeComponent must run before the grid is touched, because the grid is
                // created there; any failure is caught below.
                InitializeComponent();
                string NomeCampo = dtValoriAmmessi.TableName;
                grdSelezionaCampo.DataSource = dtValoriAmmessi;
            }
            catch (Exception ex)
            {
                // A failure is reported as a blocking error, but the form object is still
                // constructed, possibly with an empty grid.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.bloccante);
            }

        }

        private const string NomeClasse = "frm_SelezionaValoreCampo";
        /// <summary>
        /// The position is kept until Load, which is where it is applied to Location.
        /// </summary>
        int LocationX;
        int LocationY;
        /// <summary>
        /// Stores and reads back the form's width and height for each login under a fixed key.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        public frm_SelezionaValoreCampo(ValoriCorpoDocumento valoriCampo, int _LocationX, int _LocationY, List<ClsFiltroGenerico> filtro)
        {
            NomeMetodo = NomeClasse;

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                LocationX = _LocationX;
                LocationY = _LocationY;
                DataTable dt = new DataTable();
                InitializeComponent();
                string colDesc = "";

                ClsCategoria cls = new ClsCategoria(this);
                cls.ValorizzaClasseCategoriaByCodice(valoriCampo.CorpoCat.CodCategoria.Value);
                // The filters are joined with " AND ", and the column name is passed wrapped in
                // square brackets.
                dt = cls.GetRecordCategoria(false, 0, filtro, " AND ", null, "[" + valoriCampo.CorpoCat.Nome + "]");
                colDesc = valoriCampo.CorpoCat.Nome;
                // Type "D" sorts descending and later gets a dd/MM/yyyy display format; every
                // other type sorts ascending.
                if (valoriCampo.CorpoCat.Tipo.Equals("D"))
                {
                    dt.DefaultView.Sort = colDesc + " DESC";
                }
                else
                {
                    dt.DefaultView.Sort = colDesc + " ASC";
                }
                dt.Columns[0].Caption = valoriCampo.CorpoCat.Descrizione;
                // ToTable with distinct true keeps only this column, drops duplicate values and
                // follows the view's sort; for example, values 3, 1, 3 sorted ascending become 1,
                // 3.
                grdSelezionaCampo.DataSource = dt.DefaultView.ToTable(true, new string[] { colDesc });
                if (valoriCampo.CorpoCat.Tipo.Equals("D"))
                {
                    // The format is set after binding, because the grid's columns exist only once
                    // DataSource is assigned.
                    this.grdSelezionaCampo.Columns[colDesc].FormatString = "{0:dd/MM/yyyy}"; 
                }
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.bloccante);
            }
        }

        public frm_SelezionaValoreCampo(CorpoTabellaBase valoriTabBase, int _LocationX, int _LocationY, List<ClsFiltroGenerico> lstFiltro,int IdCategoria,int IdDocumento,System.Guid KeyDinanamica,string statoDocumento)
        {
            NomeMetodo = NomeClasse;

            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                LocationX = _LocationX;
                LocationY = _LocationY;
                DataTable dt = new DataTable();
                InitializeComponent();
                string colDesc = "";

                ClsTabellaBase cls = new ClsTabellaBase(null);
                cls.ValorizzaClasseTabellaByCodice(valoriTabBase.CodTabella);
                dt = cls.GetTabellaBaseAssociazione(0, lstFiltro, " AND ",IdCategoria, IdDocumento, valoriTabBase.Nome, KeyDinanamica, statoDocumento, false);
                colDesc = valoriTabBase.Nome;
                // Unlike the category constructor, only type "D" gets a sort here, and the whole
                // table is bound without removing duplicates.
                if (valoriTabBase.Tipo.Equals("D"))
                {
                    dt.DefaultView.Sort = colDesc + " DESC";
                }

                grdSelezionaCampo.DataSource = dt;
                if (valoriTabBase.Tipo.Equals("D"))
                {
                    this.grdSelezionaCampo.Columns[colDesc].FormatString = "{0:dd/MM/yyyy}";
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.bloccante);
            }
        }
     

        /// <summary>
        /// The result read by the caller; an empty string means nothing was chosen.
        /// </summary>
        public string ValoreSelezionato = "";



        private void frm_SelezionaValoreCampo_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_SelezionaValoreCampo_Load";
            string descrizione = "FORM_SELEZIONA_VALORE_CAMPO_FILTRO";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                this.Location = new System.Drawing.Point(LocationX, LocationY);
                int i;
                int j;
                // When a size is saved for this login, it replaces the designer size, and
                // centering overrides the position set just above.
                if (rec.GetRecent(ClsFramework.Login, descrizione, out i, out j))
                {
                    this.Width = i;
                    this.Height = j;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.bloccante);
            }
        }

        private void frm_SelezionaValoreCampo_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_SelezionaValoreCampo_FormClosed";
            string descrizione = "FORM_SELEZIONA_VALORE_CAMPO_FILTRO";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The size is saved under the same key that Load reads; a failure here is reported
                // as non-blocking.
                rec.SetRecent(ClsFramework.Login, descrizione, Width, Height);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.nonBloccante);
            }
        }

        private void grdSelezionaCampo_Click(object sender, EventArgs e)
        {

        }

        private void grdSelezionaCampo_CellDoubleClick(object sender, GridViewCellEventArgs e)
        {

            try
            {


                // If the cast fails or the cell has no value, the exception is swallowed and the
                // form stays open.
                ValoreSelezionato = ((Telerik.WinControls.UI.GridDataCellElement)sender).Value.ToString();
                Close();
                
            }
            catch (Exception)
            {
                
            }

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // The value is cleared so the caller sees no selection even if a value was set
            // earlier.
            ValoreSelezionato = "";
                Close();
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            try
            {
            // With no current cell or a null value, the exception is swallowed, and the form stays
            // open keeping the previous value.
            ValoreSelezionato = grdSelezionaCampo.CurrentCell.Value.ToString();
            Close();
            }
            catch (Exception)
            {
                
            }
        }
    }
}
