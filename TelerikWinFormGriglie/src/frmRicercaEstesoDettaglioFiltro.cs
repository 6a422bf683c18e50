/*
 * Shows in a grid the rows that an extended search finds for one category. The caller passes the
 * search header, category id and found count to the public LoadDati. LoadDati keeps them in
 * fields, so the refresh menu item and Enter in txtTop can rerun the search with a new row limit
 * without resetting column widths. Clicking an image cell downloads that row's document through a
 * viewer control. A double-click opens frm_Visualizzatore over every result row. The window size
 * is stored per login on close and restored on load.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using GestoreFramework;
using GestoreFiles;
using System.Windows.Forms;
using System.Drawing;
using UtilityInterfaccia;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaEstesoDettaglioFiltro : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Combined with the method name by GetChiamante to tag error messages with their origin.
        /// </summary>
        private const string NomeClasse = "frmRicercaEstesoDettaglioFiltro";

        public GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();
        /// <summary>
        /// Category, count and search header from the last LoadDati, reused when the refresh menu
        /// item or Enter in txtTop reruns the search.
        /// </summary>
        int idCategoriaCorrente = 0;
        int numeroElemtiTrovatiCorrente = 0;
        GestoreFramework.ClsRicercaTestata ricercaTestataCorrente = new GestoreFramework.ClsRicercaTestata();
        /// <summary>
        /// Its dtCategoria is the source of the document list on double-click. It is replaced only
        /// when a search returns at least one result, so an empty search keeps the previous one.
        /// </summary>
        GestoreFramework.ClsRicercaRisultati risultatiCorrente = new GestoreFramework.ClsRicercaRisultati();
        frm_Visualizzatore _frm_Visualizzatore = null;


        public frmRicercaEstesoDettaglioFiltro()
        {
            this.NomeMetodo = frmRicercaEstesoDettaglioFiltro.NomeClasse;
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);

            try
            {
                InitializeComponent();
                // Handlers are attached after InitializeComponent, because the grid only exists
                // once that call has run.
                grdElencoCategorie.CellFormatting += grdElncoCategorie_CellFormatting;
                grdElencoCategorie.CellClick += grdElncoCategorie_CellClick;
            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.CriticalError);
            }

        }

        //carico i dati nel peccio di grafico
        private void grdElncoCategorie_CellClick(object sender, GridViewCellEventArgs e)
        {
            // Acts only on non-empty cells of an image column; the column type is matched by its
            // class name.
            if (e.Row != null && e.Row.Cells[e.Column.Index] != null && e.Row.Cells[e.Column.Index].Value != null && e.Row.Cells[e.Column.Index].ColumnInfo.GetType().Name == "GridViewImageColumn")
            {

                //imagine

                if (e.Row.Cells[e.Column.Index].Value is byte[])
                {
                    UserControlViewer_Base _ctr = new UserControlViewer_Base();
                    if (_ctr != null)
                    {
                        // The document id comes from the grid's CurrentRow (DocumentoCorrenteID),
                        // not from e.Row. It is looked up together with the current category.
                        GestoreFramework.ClsDocumento _documentoCorrente = GestoreFramework.ClsDocumento.GetDocumentoById(this.idCategoriaCorrente, DocumentoCorrenteID, false);
                        if (_documentoCorrente != null)
                        {
                            _ctr.LoadFile(_documentoCorrente,true);

                            GestoreFramework.ClsUtenti _utenteOperatore = new ClsUtenti();
                            // Check-in/out settings are applied only when the logged-in user is
                            // found and check-in/out control is enabled. Otherwise the control
                            // keeps its own defaults.
                            if (_utenteOperatore.GetUtente(GestoreFramework.ClsFramework.Login, out _utenteOperatore) && GestoreFramework.ClsParametri.getControlloCheckInOut())
                            {
                                bool AbilitaAnteprima = true;
                                // If this parameter cannot be read, the failure is ignored and
                                // AbilitaAnteprima stays true.
                                try
                                {
                                    AbilitaAnteprima = GestoreFramework.ClsParametri.getControlloCheckInOut_FileGrafici(); //se true disabilito lo visualizzatore grafico acla pdf
                                }
                                catch (Exception exDisabilitaAnteprima)
                                {

                                }
                                string utenteEstratto = _utenteOperatore.Login;
                                string pathCartellaEstratti = string.Empty;
                                // A user with no extract folder falls back to the App folder under
                                // the application path.
                                if (string.IsNullOrEmpty(_utenteOperatore.CartellaEstratti))
                                {
                                    pathCartellaEstratti = GestoreFramework.ClsFramework.PATH_APPLICAZIONE + "\\App";
                                }
                                else
                                {
                                    pathCartellaEstratti = _utenteOperatore.CartellaEstratti;
                                }
                                _ctr.IsAbilitatoCheckInOut = AbilitaAnteprima;
                                _ctr.UtenteFileEstratto = utenteEstratto;
                                _ctr.PathCartellaEstratti = pathCartellaEstratti;
                            }


                            // The download runs whether or not the check-in/out settings were
                            // applied.
                            _ctr.ScaricaDocumento();
                        }
                        _documentoCorrente = null;
                    }
                    // The control is used only for the download and is disposed right after it.
                    _ctr.Dispose();

                }

            }

        }

        private void grdElncoCategorie_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            this.NomeMetodo = "grdElncoCategorie_CellFormatting";
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);

            try
            {
                // Same image-column test as the click handler; it sizes the row so the picture is
                // shown at its natural height.
                if (e.Row.Cells[e.Column.Index] != null && e.Row.Cells[e.Column.Index].Value != null && e.Row.Cells[e.Column.Index].ColumnInfo.GetType().Name == "GridViewImageColumn")
                {

                    //imagine

                    if (e.Row.Cells[e.Column.Index].Value is byte[])
                    {
                        byte[] imageBytes = e.Row.Cells[e.Column.Index].Value as byte[];

                        if (imageBytes != null)
                        {
                            // The bytes are decoded as an image only to read its height.
                            // ImageLayout.None draws the image unscaled, and the row height is set
                            // to match it. Bytes that do not form an image make Image.FromStream
                            // throw, and the catch below reports that.
                            using (var ms = new MemoryStream(imageBytes))
                            {
                                if (imageBytes != null)
                                {
                                    Image image = Image.FromStream(ms);

                                    e.Row.Cells[e.Column.Index].ColumnInfo.ImageLayout = ImageLayout.None;//System.Windows.Forms.ImageLayout.Stretch
                                    e.Row.Cells[e.Column.Index].RowInfo.Height = image.Height;

                                    image.Dispose();
                                }

                            }
                        }

                    }

                }
            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.CriticalError);
            }

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Public entry point. It first resets txtTop from the grid top parameter, so any limit
        /// typed earlier is discarded. It then loads with a full column layout reset.
        /// </summary>
        public void LoadDati(GestoreFramework.ClsRicercaTestata ricercaTestata, int idCategoria, int numeroElemtiTrovati)
        {
            this.NomeMetodo = "LoadDati";
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);

            try
            {
                txtTop.Text = GestoreFramework.ClsParametri.GetTopGriglia().ToString();
                LoadDati(ricercaTestata, idCategoria, numeroElemtiTrovati, true);

            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

        /// <summary>
        /// bResetLayaout is true only from the public overload. Refreshes pass false, so column
        /// widths set by the user survive.
        /// </summary>
        private void LoadDati(GestoreFramework.ClsRicercaTestata ricercaTestata, int idCategoria, int numeroElemtiTrovati, bool bResetLayaout)
        {
            this.NomeMetodo = "LoadDati";
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);

            try
            {
                this.Text = "RICERCA ESTESA DETTAGLIO FILTRO CATEGORIA: " + GestoreFramework.ClsCategoria.TrovaNomeCategoria(idCategoria);
                ricercaTestataCorrente = ricercaTestata;
                idCategoriaCorrente = idCategoria;
                numeroElemtiTrovatiCorrente = numeroElemtiTrovati;

                // Old filters are cleared so they cannot hide rows of the new data.
                this.grdElencoCategorie.FilterDescriptors.Clear();
                // Shows the count passed by the caller, not the number of rows returned by this
                // search.
                txtVisibili.Text = numeroElemtiTrovati.ToString();

                //effettuo la ricerca
                int Top = 0;
                // A non-numeric box falls back to the parameter. Example: txtTop "abc" with a
                // parameter of 500 gives Top 500. With no parameter, Top stays at 0, the value
                // TryParse left on failure. An empty box (parameter without value) takes the same
                // path.
                if (!int.TryParse(txtTop.Text, out Top))
                {
                    if (GestoreFramework.ClsParametri.GetTopGriglia().HasValue)
                    {
                        Top = GestoreFramework.ClsParametri.GetTopGriglia().Value;                        
                    }
                    
                }                                                

                // Only the first entry of the returned list is used.
                List<GestoreFramework.ClsRicercaRisultati> risultati = ricercaTestata.EseguiRicerca(false, idCategoria, Top, true);
                if (risultati != null && risultati.Count > 0)
                {
                    DataTable dtCategoria = risultati[0].dtCategoria;
                    ClsUtilityInterfaccia.LeggiThumbnail(dtCategoria);

                    if (dtCategoria != null && dtCategoria.Columns.Contains("File Collegato"))
                    {
                        // Removed before binding, so the grid does not show this column.
                        dtCategoria.Columns.Remove("File Collegato");
                    }
                    grdElencoCategorie.DataSource = dtCategoria;
                    risultatiCorrente = new ClsRicercaRisultati();
                    risultatiCorrente = risultati[0];
                }


                // IdCampo is hidden but kept, because DocumentoCorrenteID and the double-click
                // read it.
                if (grdElencoCategorie.Columns.Contains("IdCampo"))
                {
                    grdElencoCategorie.Columns["IdCampo"].IsVisible = false;
                }

                
                if (bResetLayaout)
                {
                    base.ImpostaLarghezzaColonne(grdElencoCategorie, true);
                }

            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

        private void radMenuItem1_Click(object sender, EventArgs e)
        {
            // Reruns the last search with the limit now in txtTop and keeps the current column
            // widths.
            this.LoadDati(ricercaTestataCorrente, idCategoriaCorrente, numeroElemtiTrovatiCorrente, false);
        }

        private void txtTop_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar == (char)Keys.Enter)
            {
                // Enter in the limit box reruns the search like the refresh menu item.
                this.LoadDati(ricercaTestataCorrente, idCategoriaCorrente, numeroElemtiTrovatiCorrente, false);
            }
        }

        //METODI PUBBLICI

        public int DocumentoCorrenteID
        {
            get
            {
                // Returns 0 when there is no current row, no IdCampo column, or a value that does
                // not parse as int.
                int value = 0;
                if (grdElencoCategorie.CurrentRow != null && grdElencoCategorie.Columns.Contains("IdCampo"))
                {
                    int.TryParse(grdElencoCategorie.CurrentRow.Cells["IdCampo"].Value.ToString(), out value);
                }
                return value;
            }
        }

        private void grdElncoCategorie_Resize(object sender, EventArgs e)
        {
            base.ImpostaLarghezzaColonne(grdElencoCategorie, false);
        }

        private void frmRicercaEstesoDettaglioFiltro_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "frmRicercaEstesoDettaglioFiltro_FormClosed";
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);
            try
            {
                //memorizzo le dimensioni della finestra
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_RICERCA_ESTESA_DETTAGLIO_FILTRO", this.Width, this.Height);
            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void frmRicercaEstesoDettaglioFiltro_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "frmRicercaEstesoDettaglioFiltro_Load";
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);
            try
            {
                txtTop.Text = GestoreFramework.ClsParametri.GetTopGriglia().ToString();

                // Filtering is enabled but the filter row is hidden, so filters are set through
                // the header cell buttons.
                grdElencoCategorie.MasterTemplate.EnableFiltering = true;
                grdElencoCategorie.MasterTemplate.AutoExpandGroups = true;
                grdElencoCategorie.EnableFiltering = true;
                grdElencoCategorie.ShowFilteringRow = false;
                grdElencoCategorie.ShowHeaderCellButtons = true;

                string str = string.Empty;
                int Width, Height;

                // The size is restored only if one was saved earlier; the window is then recentred
                // for the new size.
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_RICERCA_ESTESA_DETTAGLIO_FILTRO", out Width, out Height))
                {
                    this.Width = Width;
                    this.Height = Height;
                    this.CenterToScreen();
                }
            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

        private void grdElncoCategorie_DoubleClick(object sender, EventArgs e)
        {
            //carico il visualizzatore

            this.NomeMetodo = "LoadDati";
            string NomeChiamante = GetChiamante(frmRicercaEstesoDettaglioFiltro.NomeClasse, this.NomeMetodo);
            try
            {

                // Built from every row of the last result table, including rows hidden by grid
                // filters. Each row becomes a Documento of the current category with its IdCampo.
                List<Utility.Documento> documenti = risultatiCorrente.dtCategoria.AsEnumerable().Select(x => new Utility.Documento(idCategoriaCorrente, Convert.ToInt32(x["IdCampo"]))).ToList();

                // Any viewer already open is closed first, so a single viewer shows the new list.
                UtilityInterfaccia.UtilityForm.ClosedForm(typeof(frm_Visualizzatore));

                // The viewer starts on the grid's current row.
                _frm_Visualizzatore = new frm_Visualizzatore(Utility.ClsStrutture.FormChiamante.frmRicercaEstesoDettaglioFiltro, documenti, DocumentoCorrenteID, idCategoriaCorrente);

                _frm_Visualizzatore.WindowState = FormWindowState.Normal;
                // Opens inside the same MDI parent as this form.
                _frm_Visualizzatore.MdiParent = this.MdiParent;

                _frm_Visualizzatore.Show();
                _frm_Visualizzatore.Focus();
            }
            catch (Exception exGenerale)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, NomeChiamante, exGenerale.ToString(), Utility.ClsStrutture.enumTipoErrore.CriticalError);
            }
        }

    }
}
