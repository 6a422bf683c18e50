/*
 * Shows and edits read, write and copy-file rights in one grid, either for groups or for
 * companies, over a TabellaBase, Categoria or Fascicolo object. Before the form loads, the caller
 * sets it up through the Set methods. SetTipoGestione picks the object kind and its one-letter
 * code, and SetProvenienza picks which list is bound, how the grid is laid out and which save call
 * runs. The list setters supply rows or load them. Saves and bulk changes rebuild a fresh list
 * from the grid rows, change it and rebind it, so the grid holds the current data. The handlers
 * keep write rights implying read rights.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

using Telerik.WinControls.UI;
using Telerik.WinControls;
using Telerik.WinControls.Data;

using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Utility;


namespace TelerikWinFormGriglie
{
    public partial class Frm_DirittiGruppo : TelerikBase
    {

        #region variabili
        private const string NomeClasse = "Frm_DirittiGruppo";
        /// <summary>
        /// Rows for the group-based callers. Salva replaces it with the list read back from the
        /// grid.
        /// </summary>
        private List<ClsDirittiGruppi> listaDirittiGruppi;
        /// <summary>
        /// Rows for the company-based callers. Salva replaces it with the list read back from the
        /// grid.
        /// </summary>
        private List<ClsDirittiDitta> listaDirittiDitta;
        /// <summary>
        /// Shown read-only above the grid and used as the key when saving rights of one group.
        /// </summary>
        private string codGruppo;
        /// <summary>
        /// Shown read-only above the grid and used as the key when saving rights of one company.
        /// </summary>
        private string codDitta;
        private string soggetto;
        /// <summary>
        /// One-letter code, T, C or F, passed to the data layer and used in the title. It is set by
        /// SetTipoGestione and stays unchanged for any other object kind.
        /// </summary>
        private string identificatoreTipologia;
        private int iCodiceTabellaBase;
        private int iCodiceCategoria;
        private int iCodiceFascicolo;
        /// <summary>
        /// Chooses the bound list, the grid layout, the save call and the title. Every method
        /// compares it against the same four values and does nothing for any other value.
        /// </summary>
        private ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie provenienzaChiamata;
        private ClsStrutture.enumOggettiPerDiritti tipoGestito;
        private ClsDirittiGruppi Corrente = new ClsDirittiGruppi();
        private ClsRecent rec = new ClsRecent();
        #endregion




        public List<ClsDirittiDitta> GetListaDirittiDitta()
        {
            return this.listaDirittiDitta;
        }

        public List<ClsDirittiGruppi> GetListaDirittiGruppi()
        {
            return this.listaDirittiGruppi;
        }

        /// <summary>
        /// A null or empty list makes the form load rights itself for the object given to
        /// SetCodiceTabellaBase or SetCodiceCategoria. So SetTipoGestione and the code setter must
        /// be called before this. For Fascicolo nothing is loaded and the field keeps its previous
        /// value.
        /// </summary>
        public void SetListaDirittiGruppi(List<ClsDirittiGruppi> list)
        {
            if (list == null || list.Count == 0)
            {
                if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.TabellaBase)
                {
                    this.listaDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", this.iCodiceTabellaBase);
                }
                else if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                {
                    this.listaDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", this.iCodiceCategoria);
                }
                return;
            }
            this.listaDirittiGruppi = list;
        }

        /// <summary>
        /// Same rule as for groups, but it loads rights for the current company
        /// ClsFramework.CodiceDitta. For Fascicolo the field is left as it was.
        /// </summary>
        public void SetListaDirittiDitta(List<ClsDirittiDitta> list)
        {
            if (list == null || list.Count == 0)
            {
                if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.TabellaBase)
                {
                    this.listaDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", this.iCodiceTabellaBase);
                }
                else if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                {
                    this.listaDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", this.iCodiceCategoria);
                }
                return;
            }
            this.listaDirittiDitta = list;
        }

        /// <summary>
        /// Returns the value just stored, so the call can be used inside an expression.
        /// </summary>
        public ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie provChiamata)
        {
            this.provenienzaChiamata = provChiamata;
            return this.provenienzaChiamata;
        }

        public void SetCodiceTabellaBase(int iCodice)
        {
            this.iCodiceTabellaBase = iCodice;
        }

        public void SetCodiceCategoria(int iCodice)
        {
            this.iCodiceCategoria = iCodice;
        }

        public void SetCodiceFascicolo(int iCodice)
        {
            this.iCodiceFascicolo = iCodice;
        }

        /// <summary>
        /// Besides storing the kind, derives the code used by loads, saves and the title:
        /// TabellaBase gives T, Categoria gives C, Fascicolo gives F.
        /// </summary>
        public void SetTipoGestione(ClsStrutture.enumOggettiPerDiritti tipo)
        {
            this.tipoGestito = tipo;
            if (tipo == ClsStrutture.enumOggettiPerDiritti.TabellaBase)
            {
                this.identificatoreTipologia = "T";
                return;
            }
            if (tipo == ClsStrutture.enumOggettiPerDiritti.Categoria)
            {
                this.identificatoreTipologia = "C";
                return;
            }
            if (tipo == ClsStrutture.enumOggettiPerDiritti.Fascicolo)
            {
                this.identificatoreTipologia = "F";
            }
        }

        public void SetGruppo(string gruppo)
        {
            this.codGruppo = gruppo;
        }

        public void SetCodiceDitta(string codiceDitta)
        {
            this.codDitta = codiceDitta;
        }



        /// <summary>
        /// Errors while building the controls are reported instead of thrown, so the constructor
        /// still returns a form.
        /// </summary>
        public Frm_DirittiGruppo()
        {
            this.NomeMetodo = "Frm_DirittiGruppo";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                this.InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, "Eccezione nel caricamento form:" + ex.Message, ClsStrutture.enumTipoErrore.Error);
            }
        }

        private void Frm_DirittiGruppi_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "Frm_DirittiGruppi_FormClosed";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                // Stores the size under FORM_DIRITTI_GRUPPI, so Frm_DirittiGruppo_Load restores it
                // next time.
                this.rec.SetRecent(ClsFramework.Login, "FORM_DIRITTI_GRUPPI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, "Errore in chiusura form: " + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.Error);
            }
        }

        private void Frm_DirittiGruppo_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "Frm_DirittiGruppo_Load";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                this.Text = this.CostruisciTitoloForm();
                // The two group callers bind the group list and the two company callers bind the
                // company list. With any other caller the grid stays unbound.
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
                {
                    this.grd.DataSource = this.listaDirittiGruppi;
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti)
                {
                    this.grd.DataSource = this.listaDirittiDitta;
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi)
                {
                    this.grd.DataSource = this.listaDirittiGruppi;
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi)
                {
                    this.grd.DataSource = this.listaDirittiDitta;
                }

                // The layout is applied only when rows exist. An empty grid keeps its default
                // columns and the buttons keep their designer visibility.
                if (grd.Rows.Count > 0)
                {
                    this.ImpostazioniGriglia();
                }
                
                int iWidth;
                int iHeight;
                // A stored size replaces the designer size, and the window is re-centred for it.
                if (this.rec.GetRecent(ClsFramework.Login, "FORM_DIRITTI_GRUPPI", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    this.CenterToScreen();
                }

                // While browsing history, every editing command is disabled, so the rights can
                // only be viewed.
                if (ClsBackUpNavigazione.bNavigazioneStorico)
                {
                    this.btnSalvaEsci.Enabled = false;
                    this.btnRipristina.Enabled = false;
                    this.btnDeselezionaCopia.Enabled = false;
                    this.btnDeselezionaLettura.Enabled = false;
                    this.btnDeselezionaScrittura.Enabled = false;
                    this.btnSalvaRiga.Enabled = false;
                    this.btnSelezionaCopia.Enabled = false;
                    this.btnSelezionaLettura.Enabled = false;
                    this.btnSelezionaScrittura.Enabled = false;
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, "Si è verificata la seguente eccezione nel caricamento form impostazione diritti oggetti:" + ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Example: caller UtenteDiritti with code C gives "Diritti Ditta  - Categoria". An unknown
        /// caller or code leaves its part of the title empty.
        /// </summary>
        private string CostruisciTitoloForm()
        {
            this.NomeMetodo = "CostruisciTitoloForm";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            string strTitolo1 = string.Empty;
            if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
            {
                strTitolo1 = "Diritti Gruppo  ";
            }
            else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti)
            {
                strTitolo1 = "Diritti Ditta  ";
            }
            else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi)
            {
                strTitolo1 = "Diritti Gruppo  ";
            }
            else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi)
            {
                strTitolo1 = "Diritti Ditta  ";
            }

            string strTitolo2 = string.Empty;
            if (this.identificatoreTipologia == "T")
                strTitolo2 = "- Tabella Base";
            if (this.identificatoreTipologia == "C")
                strTitolo2 = "- Categoria";
            if (this.identificatoreTipologia == "F")
                strTitolo2 = "- Fascicolo";
            return strTitolo1 + strTitolo2;
        }

        /// <summary>
        /// Has an effect only while a cell is being edited; see AnnullaModifiche.
        /// </summary>
        private void rdmRipristina_Click(object sender, EventArgs e)
        {
            this.AnnullaModifiche(this.grd);
        }

        private void rdmDeselezionaLettura_Click(object sender, EventArgs e)
        {
            this.FlagPermessi("Lettura", false);
        }

        private void rdmSelezionaLettura_Click(object sender, EventArgs e)
        {
            this.FlagPermessi("Lettura", true);
        }

        private void rdmDeselezionaScrittura_Click(object sender, EventArgs e)
        {
            this.FlagPermessi("Scrittura", false);
        }

        private void rdmSelezionaScrittura_Click(object sender, EventArgs e)
        {
            this.FlagPermessi("Scrittura", true);
        }

        /// <summary>
        /// Leaves the current row first, so its edit is committed before Salva reads the grid rows.
        /// The form then closes even when saving reported an error.
        /// </summary>
        private void rdmSaveQuit_Click(object sender, EventArgs e)
        {
            this.SalvaRiga();
            this.Salva();
            this.Close();
        }

        private void rdmQuit_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Commits the current row only; the data layer is written only by Save and quit.
        /// </summary>
        private void rdmSave_Click(object sender, EventArgs e)
        {
            this.SalvaRiga();
        }

        private void rdmSelezionaCopia_Click(object sender, EventArgs e)
        {
            this.FlagCopia(true);
        }

        private void rdmDeselezionaCopia_Click(object sender, EventArgs e)
        {
            this.FlagCopia(false);
        }

        private void SalvaRiga()
        {
            this.NomeMetodo = "SalvaRiga";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                // Moving to the next row ends the edit of the current one, so its values are in
                // the row cells when they are read.
                ClsWinFormGriglie.MoveCursorToNextRow(this.grd);
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Column names used here must match the properties bound to the grid. A missing column
        /// throws, is reported, and leaves the rest of the layout unapplied. It runs again after
        /// every reload.
        /// </summary>
        private void ImpostazioniGriglia()
        {
            this.NomeMetodo = "ImpostazioniGriglia";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                // The description column is titled after the object kind for every caller, even in
                // the views that later hide it.
                if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.TabellaBase)
                    this.grd.Columns["DescrizioneOggetto"].HeaderText = "Tabella Base";
                else if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                    this.grd.Columns["DescrizioneOggetto"].HeaderText = "Categoria";
                else if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Fascicolo)
                    this.grd.Columns["DescrizioneOggetto"].HeaderText = "Fascicolo";

                // Rights of one group over many objects. The read-only description comes first and
                // rows are sorted by it. The fixed group code is shown above the grid.
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
                {
                    this.grd.Columns["CodGruppo"].IsVisible = false;
                    this.grd.Columns["Tipo"].IsVisible = false;
                    this.grd.Columns["Codice"].IsVisible = false;
                    this.grd.Columns["CopiaFile"].IsVisible = false;
                    this.grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    this.grd.Columns.Move(this.grd.Columns["DescrizioneOggetto"].Index, 0);
                    this.grd.Columns["Lettura"].Width = 100;
                    this.grd.Columns["Scrittura"].Width = 100;
                    this.grd.Columns["DescrizioneOggetto"].Width = 150;
                    SortDescriptor sortDescriptor = new SortDescriptor();
                    sortDescriptor.PropertyName = "DescrizioneOggetto";
                    sortDescriptor.Direction = ListSortDirection.Ascending;
                    this.grd.SortDescriptors.Add(sortDescriptor);

                    this.btnDeselezionaCopia.Visibility = ElementVisibility.Hidden;
                    this.btnSelezionaCopia.Visibility = ElementVisibility.Hidden;
                    // Copy-file rights exist only for categories, so only then are the column,
                    // moved to position 6, and its two bulk buttons shown.
                    if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                    {
                        this.grd.Columns["CopiaFile"].IsVisible = true;
                        this.grd.Columns.Move(this.grd.Columns["CopiaFile"].Index, 6);
                        this.grd.Columns["CopiaFile"].HeaderText = "Copia File";
                        this.grd.Columns["CopiaFile"].Width = 100;
                        this.btnDeselezionaCopia.Visibility = ElementVisibility.Visible;
                        this.btnSelezionaCopia.Visibility = ElementVisibility.Visible;
                    }

                    this.lblGruppo_CodDitta.Text = "Gruppo:";
                    this.lblGruppo_CodDitta.Visible = true;
                    this.txtGruppo_CodDitta.Visible = true;
                    this.txtGruppo_CodDitta.Text = this.codGruppo;
                    this.txtGruppo_CodDitta.ReadOnly = true;
                    this.btnRipristina.Visibility = ElementVisibility.Visible;
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti)
                {
                    // Rights of one company over many objects. Same layout as the group view, but
                    // without the copy column or sorting, and with the company code shown above
                    // the grid.
                    this.grd.Columns["Ditta"].IsVisible = false;
                    this.grd.Columns["Tipo"].IsVisible = false;
                    this.grd.Columns["Codice"].IsVisible = false;
                    this.grd.Columns["DescrizioneOggetto"].IsVisible = true;
                    this.grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    this.grd.Columns.Move(this.grd.Columns["DescrizioneOggetto"].Index, 0);
                    this.grd.Columns["Lettura"].Width = 100;
                    this.grd.Columns["Scrittura"].Width = 100;
                    this.grd.Columns["DescrizioneOggetto"].Width = 150;

                    this.btnDeselezionaCopia.Visibility = ElementVisibility.Hidden;
                    this.btnSelezionaCopia.Visibility = ElementVisibility.Hidden;

                    this.lblGruppo_CodDitta.Text = "Ditta:";
                    this.lblGruppo_CodDitta.Visible = true;
                    this.txtGruppo_CodDitta.Visible = true;
                    this.txtGruppo_CodDitta.Text = this.codDitta;
                    this.txtGruppo_CodDitta.ReadOnly = true;
                    this.btnRipristina.Visibility = ElementVisibility.Visible;
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi)
                {
                    // Rights of many groups over one object. The group code is shown read-only,
                    // and the description is hidden because every row refers to the same object.
                    this.grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                    this.grd.Columns["CodGruppo"].Width = 150;
                    this.grd.Columns["CodGruppo"].IsVisible = true;
                    this.grd.Columns["CodGruppo"].ReadOnly = true;
                    this.grd.Columns["Tipo"].IsVisible = false;
                    this.grd.Columns["Codice"].IsVisible = false;
                    this.grd.Columns["CopiaFile"].IsVisible = false;
                    this.grd.Columns["Lettura"].Width = 100;
                    this.grd.Columns["Scrittura"].Width = 100;
                    this.grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    this.grd.Columns["DescrizioneOggetto"].IsVisible = false;

                    // As in the per-group view, the copy column and its buttons appear only for
                    // Categoria. Otherwise the column is hidden, read-only and untitled.
                    if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                    {
                        this.grd.Columns["CopiaFile"].IsVisible = true;
                        this.grd.Columns["CopiaFile"].ReadOnly = false;
                        this.grd.Columns["CopiaFile"].HeaderText = "Copia file";
                        this.btnSelezionaCopia.Visibility = ElementVisibility.Visible;
                        this.btnDeselezionaCopia.Visibility = ElementVisibility.Visible;
                    }
                    else
                    {
                        this.grd.Columns["CopiaFile"].IsVisible = false;
                        this.grd.Columns["CopiaFile"].ReadOnly = true;
                        this.grd.Columns["CopiaFile"].HeaderText = string.Empty;
                        this.btnDeselezionaCopia.Visibility = ElementVisibility.Hidden;
                        this.btnSelezionaCopia.Visibility = ElementVisibility.Hidden;
                    }

                    this.lblGruppo_CodDitta.Visible = false;
                    this.txtGruppo_CodDitta.Visible = false;
                    // With the header label and box hidden, the grid moves up to where the label
                    // was.
                    this.grd.Top = this.lblGruppo_CodDitta.Top;
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi)
                {
                    // Rights of many companies over one object. Widths come from the shared
                    // helper, and the company code is read-only.
                    ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                    this.grd.Columns["Ditta"].ReadOnly = true;
                    this.grd.Columns["Tipo"].IsVisible = false;
                    this.grd.Columns["Codice"].IsVisible = false;
                    this.grd.Columns["DescrizioneOggetto"].ReadOnly = true;
                    this.grd.Columns["DescrizioneOggetto"].IsVisible = false;

                    this.btnDeselezionaCopia.Visibility = ElementVisibility.Hidden;
                    this.btnSelezionaCopia.Visibility = ElementVisibility.Hidden;

                    this.lblGruppo_CodDitta.Visible = false;
                    this.txtGruppo_CodDitta.Visible = false;
                    this.grd.Top = this.lblGruppo_CodDitta.Top;
                    this.btnRipristina.Visibility = ElementVisibility.Visible;
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, "Si è verificata la seguente eccezione nella routine di settaggio form impostazione diritti oggetti:" + ex.Message, ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Reads the edited rows back from the grid and sends them with the call that matches the
        /// caller. Per-object callers save by object code, while per-group and per-company callers
        /// save by group or company code. A false result is reported as an error. Exceptions are
        /// caught, so Save and quit still closes the form.
        /// </summary>
        private void Salva()
        {
            this.NomeMetodo = "Salva";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                string msgToShow = string.Empty;
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi)
                {
                    // For this caller only TabellaBase and Categoria are sent. For Fascicolo no
                    // call is made and impostati stays false, so the error path runs.
                    this.listaDirittiGruppi = this.GetListaGruppiByGrid(this.grd);
                    // Gives the data layer this form as its static sender before the save call.
                    ClsDirittiGruppi.senderStatico = this;
                    bool impostati = false;
                    if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.TabellaBase)
                        impostati = ClsDirittiGruppi.SetDirittiGruppoDaOggetto(this.listaDirittiGruppi, this.identificatoreTipologia, this.iCodiceTabellaBase);
                    else if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                        impostati = ClsDirittiGruppi.SetDirittiGruppoDaOggetto(this.listaDirittiGruppi, this.identificatoreTipologia, this.iCodiceCategoria);

                    if (!impostati)
                        ClsGestioneMessaggi.GeneraErrore(this, strChiamante, msgToShow, ClsStrutture.enumTipoErrore.Error);
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi)
                {
                    this.listaDirittiDitta = this.GetListaDitteByGrid(this.grd);
                    ClsDirittiDitta.senderStatico = this;
                    if (!ClsDirittiDitta.SetDirittiDittaDaOggetto(this.listaDirittiDitta, this.identificatoreTipologia, this.iCodiceTabellaBase, out msgToShow))
                        ClsGestioneMessaggi.GeneraErrore(this, strChiamante, msgToShow, ClsStrutture.enumTipoErrore.Error);
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
                {
                    this.listaDirittiGruppi = this.GetListaGruppiByGrid(this.grd);
                    ClsDirittiGruppi.senderStatico = this;
                    if (!ClsDirittiGruppi.SetDirittiGruppoDaGruppo(this.listaDirittiGruppi, this.identificatoreTipologia, this.codGruppo))
                        ClsGestioneMessaggi.GeneraErrore(this, strChiamante, msgToShow, ClsStrutture.enumTipoErrore.Error);
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti)
                {
                    this.listaDirittiDitta = this.GetListaDitteByGrid(this.grd);
                    ClsDirittiDitta.senderStatico = this;
                    if (!ClsDirittiDitta.SetDirittiDittaDaDitta(this.listaDirittiDitta, this.identificatoreTipologia, this.codDitta, out msgToShow))
                        ClsGestioneMessaggi.GeneraErrore(this, strChiamante, msgToShow, ClsStrutture.enumTipoErrore.Error);
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Reloads from the data layer and then reapplies the layout. Only the two group callers
        /// reload; the company callers keep their current data source.
        /// </summary>
        public void ReloadGrid(RadGridView grid)
        {
            this.NomeMetodo = "ReloadGrid";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi)
                {
                    // Any kind other than Categoria uses the base table code.
                    int codiceOggetto = this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria ? this.iCodiceCategoria : this.iCodiceTabellaBase;
                    grid.DataSource = ClsDirittiGruppi.GetDirittiGruppiDaOggetto(this.identificatoreTipologia, codiceOggetto);
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
                {
                    grid.DataSource = ClsDirittiGruppi.GetDirittiGruppiDaGruppi(this.identificatoreTipologia, this.codGruppo);
                }

                this.ImpostazioniGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
            }
        }

        /// <summary>
        /// Rebinds to a list built by the caller, such as FlagPermessi, and reapplies the layout
        /// without touching the data layer.
        /// </summary>
        public void ReloadGrid(RadGridView grid, List<ClsDirittiGruppi> lstDirittiGruppi)
        {
            this.NomeMetodo = "ReloadGrid";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            grid.DataSource = lstDirittiGruppi;
            this.ImpostazioniGriglia();
        }

        public void ReloadGrid(RadGridView grid, List<ClsDirittiDitta> lstDirittiDitta)
        {
            this.NomeMetodo = "ReloadGrid";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            grid.DataSource = lstDirittiDitta;
            this.ImpostazioniGriglia();
        }

        /// <summary>
        /// Sets one permission on every row and keeps write implying read. Selecting write also
        /// selects read, selecting read leaves write alone, and clearing read skips rows that still
        /// have write. Example: a row with read and write both true, after FlagPermessi("Lettura",
        /// false), keeps read true. Any other permission name changes nothing but still rebinds the
        /// grid.
        /// </summary>
        public void FlagPermessi(string permesso, bool bSeleziona)
        {
            this.NomeMetodo = "FlagPermessi";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
                {
                    // Works on objects rebuilt from the grid rows, which then become the new data
                    // source; the stored lists are not touched.
                    List<ClsDirittiGruppi> lstGruppi = this.GetListaGruppiByGrid(this.grd);
                    for (int index = 0; index < lstGruppi.Count<ClsDirittiGruppi>(); ++index)
                    {
                        if (permesso.Equals("Scrittura"))
                        {
                            if (bSeleziona)
                                lstGruppi.ElementAt<ClsDirittiGruppi>(index).Lettura = bSeleziona;
                            lstGruppi.ElementAt<ClsDirittiGruppi>(index).Scrittura = bSeleziona;

                        }
                        if (permesso.Equals("Lettura"))
                        {
                            if (!bSeleziona)
                            {
                                if (!lstGruppi.ElementAt<ClsDirittiGruppi>(index).Scrittura)
                                    lstGruppi.ElementAt<ClsDirittiGruppi>(index).Lettura = bSeleziona;
                            }
                            else
                                lstGruppi.ElementAt<ClsDirittiGruppi>(index).Lettura = bSeleziona;
                        }
                    }
                    this.ReloadGrid(this.grd, lstGruppi);
                }
                else if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti)
                {
                    List<ClsDirittiDitta> lstDitte = this.GetListaDitteByGrid(this.grd);
                    for (int index = 0; index < lstDitte.Count<ClsDirittiDitta>(); ++index)
                    {
                        if (permesso.Equals("Scrittura"))
                        {
                            if (bSeleziona)
                                lstDitte.ElementAt<ClsDirittiDitta>(index).Lettura = bSeleziona;
                            lstDitte.ElementAt<ClsDirittiDitta>(index).Scrittura = bSeleziona;
                        }
                        if (permesso.Equals("Lettura"))
                        {
                            if (!bSeleziona)
                            {
                                if (!lstDitte.ElementAt<ClsDirittiDitta>(index).Scrittura)
                                    lstDitte.ElementAt<ClsDirittiDitta>(index).Lettura = bSeleziona;
                            }
                            else
                                lstDitte.ElementAt<ClsDirittiDitta>(index).Lettura = bSeleziona;
                        }
                    }
                    this.ReloadGrid(this.grd, lstDitte);
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Sets the copy-file flag on every row, only for the group callers managing a Categoria.
        /// In every other case nothing happens.
        /// </summary>
        private void FlagCopia(bool bSeleziona)
        {
            this.NomeMetodo = "FlagCopia";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella)
                {
                    if (this.tipoGestito == ClsStrutture.enumOggettiPerDiritti.Categoria)
                    {
                        List<ClsDirittiGruppi> lstGruppi = this.GetListaGruppiByGrid(this.grd);
                        for (int index = 0; index < lstGruppi.Count<ClsDirittiGruppi>(); ++index)
                        {
                            if (bSeleziona)
                                lstGruppi.ElementAt<ClsDirittiGruppi>(index).CopiaFile = bSeleziona;
                            lstGruppi.ElementAt<ClsDirittiGruppi>(index).CopiaFile = bSeleziona;
                        }
                        this.ReloadGrid(this.grd, lstGruppi);
                    }
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Builds new objects from the cell values by column name. A null code, group or type cell,
        /// or a flag that is not a bool, throws. The error is reported and the method returns null
        /// instead of a partial list. A null description becomes an empty string.
        /// </summary>
        private List<ClsDirittiGruppi> GetListaGruppiByGrid(RadGridView grd)
        {
            this.NomeMetodo = "GetListaGruppiByGrid";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            List<ClsDirittiGruppi> list = new List<ClsDirittiGruppi>();
            try
            {
                foreach (GridViewRowInfo row in grd.Rows)
                {
                    ClsDirittiGruppi dirittoGruppo = new ClsDirittiGruppi();
                    dirittoGruppo.CodGruppo = row.Cells["CodGruppo"].Value.ToString();
                    dirittoGruppo.DescrizioneOggetto = row.Cells["DescrizioneOggetto"].Value == null ? string.Empty : row.Cells["DescrizioneOggetto"].Value.ToString();
                    dirittoGruppo.Codice = (int)row.Cells["Codice"].Value;
                    dirittoGruppo.CopiaFile = (bool)row.Cells["CopiaFile"].Value;
                    dirittoGruppo.Lettura = (bool)row.Cells["Lettura"].Value;
                    dirittoGruppo.Scrittura = (bool)row.Cells["Scrittura"].Value;
                    dirittoGruppo.Tipo = row.Cells["Tipo"].Value.ToString();
                    list.Add(dirittoGruppo);
                }
                return list;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return (List<ClsDirittiGruppi>)null;
            }
        }

        /// <summary>
        /// Same conversion for company rows. A null company or description becomes an empty string,
        /// while code, flags and type must be present.
        /// </summary>
        private List<ClsDirittiDitta> GetListaDitteByGrid(RadGridView grd)
        {
            this.NomeMetodo = "GetListaDitteByGrid";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            List<ClsDirittiDitta> list = new List<ClsDirittiDitta>();
            try
            {
                foreach (GridViewRowInfo row in grd.Rows)
                {
                    ClsDirittiDitta dirittoDitta = new ClsDirittiDitta();
                    dirittoDitta.Ditta = row.Cells["Ditta"].Value == null ? string.Empty : row.Cells["Ditta"].Value.ToString();
                    dirittoDitta.Codice = (int)row.Cells["Codice"].Value;
                    dirittoDitta.Lettura = (bool)row.Cells["Lettura"].Value;
                    dirittoDitta.Scrittura = (bool)row.Cells["Scrittura"].Value;
                    dirittoDitta.DescrizioneOggetto = row.Cells["DescrizioneOggetto"].Value == null ? string.Empty : row.Cells["DescrizioneOggetto"].Value.ToString();
                    dirittoDitta.Tipo = row.Cells["Tipo"].Value.ToString();
                    list.Add(dirittoDitta);
                }
                return list;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return (List<ClsDirittiDitta>)null;
            }
        }

        /// <summary>
        /// Does nothing unless a cell is being edited. Otherwise it drops that edit, reloads from
        /// the data layer through ReloadGrid, and selects the previous row.
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            this.NomeMetodo = "AnnullaModifiche";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                if (!grid.IsInEditMode)
                    return;                    
                grid.CancelEdit();
                this.ReloadGrid(grid);
                grid.GridNavigator.SelectPreviousRow(1);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
            }
        }

        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
        }

        /// <summary>
        /// Keeps the pair consistent when a value changes: write set true forces read true, and
        /// read set false forces write false. The sender type is compared by name because the event
        /// can come from the cell info or from the check-box element. Grids without both columns
        /// are ignored, and any error is dropped silently.
        /// </summary>
        private void grd_CellValueChanged(object sender, GridViewCellEventArgs e)
        {
            try
            {
                if (!(this.grd.Columns.Contains("Scrittura") && this.grd.Columns.Contains("Lettura")))
                    return;

                if (sender.GetType().ToString() == "Telerik.WinControls.UI.GridViewCellInfo")
                {
                    if (((GridViewCellInfo)sender).ColumnInfo.FieldName == "Scrittura" && Convert.ToBoolean(e.Value))
                        e.Row.Cells["Lettura"].Value = true;
                    if (((GridViewCellInfo)sender).ColumnInfo.FieldName == "Lettura" && !Convert.ToBoolean(e.Value))
                        e.Row.Cells["Scrittura"].Value = false;
                }
                else if (sender.GetType().ToString() == "Telerik.WinControls.UI.GridCheckBoxCellElement")
                {
                    if (((GridCellElement)sender).ColumnInfo.FieldName == "Scrittura" && Convert.ToBoolean(e.Value))
                        e.Row.Cells["Lettura"].Value = true;
                    if (((GridCellElement)sender).ColumnInfo.FieldName == "Lettura" && !Convert.ToBoolean(e.Value))
                        e.Row.Cells["Scrittura"].Value = false;
                }                   
             }
            catch (Exception e1)
            {
            }
        }

        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            this.NomeMetodo = "grd_CellClick";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                // A cell with a null value is ignored.
                if (e.Value == null)
                    return;
                if (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi || (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti))
                {
                    // When the current cell is Scrittura, a false value makes sure read is true,
                    // and a true value sets write false. An empty value stops the handler.
                    if (((GridViewCellInfo)this.grd.CurrentRow.Cells["Scrittura"]).IsCurrent)
                    {
                        if (e.Value.ToString() == "")
                            return;
                        if (!Convert.ToBoolean(e.Value))
                        {
                            if (!Convert.ToBoolean(this.grd.CurrentRow.Cells["Lettura"].Value))
                                this.grd.CurrentRow.Cells["Lettura"].Value = true;
                        }
                        else
                            this.grd.CurrentRow.Cells["Scrittura"].Value = false;
                    }
                    // When the current cell is Lettura and both the value and read are false,
                    // write is cleared.
                    if (((GridViewCellInfo)this.grd.CurrentRow.Cells["Lettura"]).IsCurrent)
                    {
                        if (e.Value.ToString() == "")
                            return;

                        if (!Convert.ToBoolean(e.Value) && !Convert.ToBoolean(this.grd.CurrentRow.Cells["Lettura"].Value))
                            this.grd.CurrentRow.Cells["Scrittura"].Value = false;
                    }
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }

        /// <summary>
        /// Space on the write cell toggles write directly. Turning it on also turns read on, while
        /// turning it off leaves read as it was.
        /// </summary>
        private void grd_KeyPress(object sender, KeyPressEventArgs e)
        {
            this.NomeMetodo = "grd_CellClick";
            string strChiamante = GetChiamante("Frm_DirittiGruppo", this.NomeMetodo);
            try
            {
                if ((this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppoGestDirittiGruppi || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.AnagGruppiUtentiDitteGruppi || (this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.GestAccessoRestrizioniTabella || this.provenienzaChiamata == ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.UtenteDiritti)) && (e.KeyChar.ToString().Equals(" ") && ((GridViewCellInfo)this.grd.CurrentRow.Cells["Scrittura"]).IsCurrent))
                {
                    if (!Convert.ToBoolean(this.grd.CurrentRow.Cells["Scrittura"].Value))
                    {
                        this.grd.CurrentRow.Cells["Scrittura"].Value = true;
                        if (!Convert.ToBoolean(this.grd.CurrentRow.Cells["Lettura"].Value))
                            this.grd.CurrentRow.Cells["Lettura"].Value = true;
                    }
                    else
                        this.grd.CurrentRow.Cells["Scrittura"].Value = false;
                }
                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Error);
                return;
            }
        }
    }
}
