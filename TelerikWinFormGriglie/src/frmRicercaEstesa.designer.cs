using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Linq;
using System.Windows.Forms;
using System.Data;
using System.ComponentModel;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Utility;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using System.Drawing;
using Telerik.WinControls.Data;
using Telerik.WinControls.Documents.Primitives;
namespace TelerikWinFormGriglie
{
    public class frmRicercaEstesa : TelerikBase
    {
        public ClsRecent rec = new ClsRecent();
        #region Variabili
        private const string NomeClasse = "frmRicercaEstesa";
        private bool bAttivaCaricamento=true;
        private bool bAttivaEventi=true;
        private const string CTL_DDL_OPERATORE_SECONDO = "ddlSecondoOperatore_";
        private const string CTL_DDL_OPERATORE_PRIMO="ddlPrimoOperatore_";
        private const string CTL_CHK_FILTRO = "chkFiltro_";
        private const string CTL_DDL_RICERCARIGA = "ddlRicercaRiga_";
        private const string CTL_DDL_METADATO = "ddlMetadato_";
        private const string CTL_DDL_CAMPOSISTEMA = "ddlCampoSistema_";
        private const string CTL_LV_CATEGORIE = "lvCategorie_";
        private const string CTL_BTN_CATEGORIE = "btnCategorie_";
        private const string CTL_TXT_PRIMOVALORE="txtPrimoValore_";
        private const string CTL_TXT_SECONDOVALORE = "txtSecondoValore_";
        private const string CTL_BTN_ELIMINA_RIGA="btnEliminaRiga_";
        private const string CTL_BTN_TIPO_PROTOCOLLO = "btnTipoProtocollo_";
        private ClsRicercaTestata ricercaCorrente = new ClsRicercaTestata();
        private int numerofiltri=0;
        private ClsRicercaDettaglio_Collection filtro = new ClsRicercaDettaglio_Collection();
        private Dictionary<string, string> TipoQuery = new Dictionary<string, string>();
        private Dictionary<string, string> TipofiltroRiga = new Dictionary<string, string>();
        private ClsMetadato.Metadato_Collection collMetadati = new ClsMetadato.Metadato_Collection();
        private List<ClsRicercaRisultati> risultatoRicerca = new List<ClsRicercaRisultati>();
        private int iWidthFiltro=0;
        private frmRicercaEstesoDettaglioFiltro _frmRicercaDettaglio;
        #endregion
        #region Eventi
        private void frmRicercaEstesa_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmRicercaEstesa_Load";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostaListe();
                bAttivaCaricamento = false;
                LoadDll();
                bAttivaCaricamento = true;
                AbilitaPulsanti();
                grdRisultatiRicercaEstesa.MasterTemplate.EnableFiltering = true;
                grdRisultatiRicercaEstesa.MasterTemplate.AutoExpandGroups = true;
                grdRisultatiRicercaEstesa.EnableFiltering = true;
                grdRisultatiRicercaEstesa.ShowFilteringRow = false;
                grdRisultatiRicercaEstesa.ShowHeaderCellButtons = true;
                btnChiudiApriFiltro.ButtonElement.ToolTipText = "Chiudi pannello filtro";
                ImpostaLarghezzaColonne(grdRisultatiRicercaEstesa, true);
                clsLayoutGriglie.InizializzaLayoutGriglie(this);
                string fileLayout = string.Empty;
                int iWidth = 0;
                int iHeight = 0;
                if (rec.GetRecent(ClsFramework.Login, "FORM_RICERCA_ESTESA", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void frmRicercaEstesa_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmRicercaEstesa_FormClosed";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_RICERCA_ESTESA", this.Width, this.Height);
                clsLayoutGriglie.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);

            }
        }
        #endregion
        #region Construttori
        public frmRicercaEstesa()
        {
            NomeMetodo = NomeClasse;
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }

        #endregion
        #region Metodi
        private void ImpostaListe()
        {
            NomeMetodo = "ImpostaListe";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //preparazione dizionario per combo
                TipoQuery.Add("AND", "AND");
                TipoQuery.Add("OR", "OR");
                TipofiltroRiga.Add("M", "Metadato");
                TipofiltroRiga.Add("C", "Categoria");
                TipofiltroRiga.Add("S", "Campo di sistema");
                ClsMetadato metadato = new ClsMetadato();
                collMetadati = metadato.GetAllCollection();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void LoadDll()
        {
            NomeMetodo = "LoadDll";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Caricamento ddlRicerche
                ddlRicerche.DisplayMember = "Descrizione";
                ddlRicerche.ValueMember = "IdTestataRicerca";
                ddlRicerche.DataSource = ClsRicercaTestata.GetAllCollection();
                ddlRicerche.Text = "Seleziona Ricerca";                
                //Caricamento ddlTipofiltro
                ddlTipoFiltro.DataSource = TipoQuery;
                ddlTipoFiltro.DisplayMember = "Value";
                ddlTipoFiltro.ValueMember = "Key";
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void AbilitaPulsanti()
        {
            NomeMetodo = "AbilitaPulsanti";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                string descrizioneErrore = "";
                bool isUtenteAbilitato = ClsRicercaTestata.IsUtenteAbilitatoEditRicerche(out descrizioneErrore);
                btnSalvaRicerca.Enabled = isUtenteAbilitato;
                btnEliminaRicerca.Enabled = isUtenteAbilitato;
                ClsSecurity sec = new ClsSecurity(this);
                if (sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.RicercaEstesa) == true)
                {
                    btnSalvaRicerca.Enabled = isUtenteAbilitato;
                    btnEliminaRicerca.Enabled = isUtenteAbilitato;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void VisualizzaRicercaTestata()
        {
            NomeMetodo = "VisualizzaRicercaTestata";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ddlTipoFiltro.SelectedValue = ricercaCorrente.TipoQuery;
                txtQuery.Text = ricercaCorrente.CodificaQuery;
                chkVisualizzaVersioni.Checked = ricercaCorrente.VisualizzaRevisioni;
                ckScaduti.Checked = ricercaCorrente.VisualizzaScaduti;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void clearControlli()
        {
            NomeMetodo = "clearControlli";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                for (int i = grdFiltro1.Controls.Count - 1; i > 0; i--)
                {
                    if (grdFiltro1.Controls[i].Tag == null) grdFiltro1.Controls.Remove(grdFiltro1.Controls[i]);
                    else if (grdFiltro1.Controls[i].Tag.ToString() != "Base")
                    {
                        grdFiltro1.Controls.Remove(grdFiltro1.Controls[i]);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void VisualizzaRicercaDettaglio()
        {
            NomeMetodo = "VisualizzaRicercaDettaglio";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                bAttivaEventi = false;
                clearControlli();
                iWidthFiltro = chkFiltro.Location.Y;
                numerofiltri = 0;
                foreach (ClsRicercaDettaglio item in filtro)
                {
                    //controllo se il metadato sopravvive
                    if (item.Tipo == GestoreFramework.ClsRicercaDettaglio.Tipo_Ricerca.M && collMetadati.Find(x => x.Nome == item.NomeMetadato) == null)
                    {
                        item.deleted = true;
                    }
                    if (!item.deleted == true)
                    {
                        numerofiltri++;
                        CreaRiga(item);
                        iWidthFiltro += 5;
                        if (item.Tipo == GestoreFramework.ClsRicercaDettaglio.Tipo_Ricerca.C)
                            iWidthFiltro += (lvCategorie.Height);
                        else
                            iWidthFiltro += chkFiltro.Height;
                    }
                }
                for (int i = filtro.Count - 1; i > -1; i--)
                {
                    if (filtro[i].deleted == true)
                        filtro.Remove(filtro[i]);
                }
                bAttivaEventi = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void VisualizzaRiga(ClsRicercaDettaglio rigaRicerca, bool bSostaInAlto, bool bSostaInBasso, int yChiamante)
        {
            NomeMetodo = "VisualizzaRiga";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grdFiltro1.Controls[CTL_DDL_METADATO + rigaRicerca.IdProgressivo.ToString()].Visible = (rigaRicerca.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.M);
                grdFiltro1.Controls[CTL_DDL_CAMPOSISTEMA + rigaRicerca.IdProgressivo.ToString()].Visible = (rigaRicerca.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.S);
                grdFiltro1.Controls[CTL_LV_CATEGORIE + rigaRicerca.IdProgressivo.ToString()].Visible = (rigaRicerca.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C);
                grdFiltro1.Controls[CTL_BTN_CATEGORIE + rigaRicerca.IdProgressivo.ToString()].Visible = (rigaRicerca.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C);
                RadDropDownList ddlPrimoOperatore = (RadDropDownList)grdFiltro1.Controls[CTL_DDL_OPERATORE_PRIMO + rigaRicerca.IdProgressivo.ToString()];
                if (rigaRicerca.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C)
                {
                    bAttivaEventi = false;
                    ddlPrimoOperatore.DataSource = getListaOperatore(rigaRicerca);
                    ddlPrimoOperatore.DisplayMember = "Value";
                    ddlPrimoOperatore.ValueMember = "Key";
                    ddlPrimoOperatore.Visible = true;
                    bAttivaEventi = true;
                }
                else
                {
                    ddlPrimoOperatore.Visible = false;
                }
                grdFiltro1.Controls[CTL_DDL_OPERATORE_SECONDO + rigaRicerca.IdProgressivo.ToString()].Visible = (rigaRicerca.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C && rigaRicerca.Operatore == "da");

                string tipo = GetTipo(rigaRicerca);
                RadTextBox txtPrimoValore = (RadTextBox)grdFiltro1.Controls[CTL_TXT_PRIMOVALORE + rigaRicerca.IdProgressivo.ToString()];
                if (txtPrimoValore != null)
                {
                    txtPrimoValore.Tag = tipo;
                    txtPrimoValore.Text=rigaRicerca.ValoreRicerca1;
                    txtPrimoValore.Visible = (rigaRicerca.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C);
                }
                RadTextBox txtSecondoValore = (RadTextBox)grdFiltro1.Controls[CTL_TXT_SECONDOVALORE + rigaRicerca.IdProgressivo.ToString()];
                if (txtSecondoValore != null)
                {
                    txtSecondoValore.Tag = tipo;
                    txtSecondoValore.Text = rigaRicerca.ValoreRicerca2;
                    txtSecondoValore.Visible = (rigaRicerca.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C && rigaRicerca.Operatore == "da");
                }
                if (rigaRicerca.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.S && rigaRicerca.NomeCampoSistema == "Tipo Protocollo")
                {
                    grdFiltro1.Controls[CTL_BTN_TIPO_PROTOCOLLO + rigaRicerca.IdProgressivo.ToString()].Visible = true;
                    grdFiltro1.Controls[CTL_DDL_OPERATORE_SECONDO + rigaRicerca.IdProgressivo.ToString()].Visible = false;
                    ((RadTextBox)grdFiltro1.Controls[CTL_TXT_SECONDOVALORE + rigaRicerca.IdProgressivo.ToString()]).Visible = false;
                }
                int SpostaInBasso=0;
                if (bSostaInAlto == true)
                {
                    SpostaInBasso = (lvCategorie.Height - chkFiltro.Height);
                }
                if (bSostaInBasso == true)
                {
                    SpostaInBasso = lvCategorie.Height - chkFiltro.Height;
                }
                Sposta(rigaRicerca.IdProgressivo.Value, bSostaInAlto, bSostaInBasso, SpostaInBasso);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void Sposta(int IdProgressivo, bool bSostaInAlto, bool bSostaInBasso, int ySposta)
        {
            foreach (Control ctl in grdFiltro1.Controls)
            {
                if (GetProgressivo(ctl) > IdProgressivo)
                {
                    //Spostamento controlli normali
                    if (bSostaInAlto)
                        ctl.Location = new Point(ctl.Location.X, (ctl.Location.Y - ySposta));
                    if (bSostaInBasso)
                        ctl.Location = new Point(ctl.Location.X, (ctl.Location.Y + ySposta));
                }
                //Spostamento risultato categoria
                ClsRicercaDettaglio dett = GetRigaFiltro(ctl);
                if (dett != null && dett.Tipo ==ClsRicercaDettaglio.Tipo_Ricerca.C )
                {
                    Control ctlDdl = grdFiltro1.Controls[CTL_DDL_RICERCARIGA + dett.IdProgressivo.ToString()];          
                    Control ctlLvCategorie = grdFiltro1.Controls[CTL_LV_CATEGORIE + dett.IdProgressivo.ToString()];
                    ctlLvCategorie.Location = new Point(ctlLvCategorie.Location.X, ctlDdl.Location.Y);
                    Control ctlBtnCategorie = grdFiltro1.Controls[CTL_BTN_CATEGORIE + dett.IdProgressivo.ToString()];
                    ctlBtnCategorie.Location = new Point(ctlBtnCategorie.Location.X, ctlDdl.Location.Y);
                }
            }
        }
        private void CreaRiga(ClsRicercaDettaglio item)
        {
            //checkbox per mettere la riga nella query
            RadCheckBox chkRiga = new RadCheckBox();
            chkRiga.Size = new Size(chkFiltro.Width, chkFiltro.Height);
            chkRiga.Location = new Point(chkFiltro.Location.X, iWidthFiltro);
            chkRiga.Visible = true;
            chkRiga.Text = numerofiltri.ToString();
            chkRiga.Name = CTL_CHK_FILTRO + item.IdProgressivo.ToString();
            if (ricercaCorrente.CodificaQuery.Contains(numerofiltri.ToString()) || item.selected)
                chkRiga.Checked = true;
            else
                chkRiga.Checked = false;
            grdFiltro1.Controls.Add(chkRiga);
            //pulsante eliminazione riga
            RadButton btnElimina = new RadButton();
            btnElimina.Size = new Size(btnEliminaRiga.Width, btnEliminaRiga.Height);
            btnElimina.Location = new Point(btnEliminaRiga.Location.X, iWidthFiltro);
            btnElimina.Visible = true;
            btnElimina.Image = btnEliminaRiga.Image;
            btnElimina.Name = CTL_BTN_ELIMINA_RIGA + item.IdProgressivo.ToString();
            btnElimina.Click += new EventHandler(btnEliminaRiga1_Click);
            grdFiltro1.Controls.Add(btnElimina);
            //tipo riga
            RadDropDownList ddlRiga = new RadDropDownList();
            ddlRiga.ThemeName = ddlRicercaRiga.ThemeName;
            ddlRiga.Size = new Size(ddlRicercaRiga.Width, ddlRicercaRiga.Height);
            ddlRiga.Visible = true;
            ddlRiga.Location = new Point(ddlRicercaRiga.Location.X, iWidthFiltro);
            ddlRiga.DataSource = TipofiltroRiga;
            ddlRiga.DisplayMember = "Value";
            ddlRiga.ValueMember = "Key";
            ddlRiga.SelectedValueChanged += new EventHandler(ddlRicercaRiga1_SelectedValueChanged);
            ddlRiga.SelectedIndexChanging += new Telerik.WinControls.UI.Data.PositionChangingEventHandler(ddlRicercaRiga1_SelectedIndexChanging);
            ddlRiga.Name = CTL_DDL_RICERCARIGA + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(ddlRiga);
            ((RadDropDownList)grdFiltro1.Controls[ddlRiga.Name]).SelectedValue = item.Tipo;
            //metadati
            RadDropDownList ddlMeta = new RadDropDownList();
            ddlMeta.ThemeName = ddlMetadato.ThemeName;
            ddlMeta.Size = new Size(ddlMetadato.Width, ddlMetadato.Height);
            ddlMeta.Location = new Point(ddlMetadato.Location.X, iWidthFiltro);
            ClsMetadato metadato = new ClsMetadato();
            ddlMeta.DataSource = metadato.GetAllCollection();
            ddlMeta.DisplayMember = "Descrizione";
            ddlMeta.ValueMember = "Nome";
            ddlMeta.Visible = (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.M);
            ddlMeta.Name = CTL_DDL_METADATO + item.IdProgressivo.ToString();
            ddlMeta.SelectedValueChanged += new EventHandler(ddlMetadato1_SelectedValueChanged);
            grdFiltro1.Controls.Add(ddlMeta);
            ((RadDropDownList)grdFiltro1.Controls[ddlMeta.Name]).SelectedValue = item.NomeMetadato;
            //campi di sistema
            RadDropDownList ddlCampo = new RadDropDownList();
            ddlCampo.ThemeName = ddlMetadato.ThemeName;
            ddlCampo.Size = new Size(ddlCampoSistema.Width, ddlCampoSistema.Height);
            ddlCampo.Location = new Point(ddlCampoSistema.Location.X, iWidthFiltro);
            ddlCampo.DataSource = Utility.Tipo.CampiSistema;
            ddlCampo.DisplayMember = "Value";
            ddlCampo.ValueMember = "Key";
            ddlCampo.SelectedValueChanged += new EventHandler(ddlCampoSistema1_SelectedValueChanged);
            ddlCampo.Visible = (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.S);
            ddlCampo.Name = CTL_DDL_CAMPOSISTEMA + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(ddlCampo);
            ((RadDropDownList)grdFiltro1.Controls[ddlCampo.Name]).SelectedValue = item.NomeCampoSistema;
            //elenco categorie
            RadListView lvRiga = new RadListView();
            lvRiga.ThemeName = lvCategorie.ThemeName;
            lvRiga.Size = new Size(lvCategorie.Width, lvCategorie.Height);
            lvRiga.Location = new Point(lvCategorie.Location.X, iWidthFiltro);
            if (!String.IsNullOrEmpty(item.ElencoCategorie.Trim()))
            {
                TestaCategoria_Collection cat = TestaCategoria.GetCategorieTestataInLista(item.ElencoCategorie.Split(';').ToArray());
                lvRiga.DataSource = cat;
                lvRiga.DisplayMember = "Descrizione";
                lvRiga.ValueMember = "Codice";
                lvRiga.HorizontalScrollState = lvCategorie.HorizontalScrollState;
            }
            lvRiga.Visible = (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C);
            lvRiga.Name = CTL_LV_CATEGORIE + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(lvRiga);
            //pulsante selezione categorie
            RadButton btnCat = new RadButton();
            btnCat.ThemeName = btnCategorie.ThemeName;
            btnCat.Size = new Size(btnCategorie.Width, btnCategorie.Height);
            btnCat.Location = new Point(btnCategorie.Location.X, iWidthFiltro);
            btnCat.Text = btnCategorie.Text;
            btnCat.Image = btnCategorie.Image;
            btnCat.Visible = (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C);
            btnCat.Click += new EventHandler(btnCategorie1_Click);
            btnCat.Name = CTL_BTN_CATEGORIE + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(btnCat);
            //primo operatore
            RadDropDownList ddlOperatore1 = new RadDropDownList();
            ddlOperatore1.ThemeName = ddlPrimoOperatore.ThemeName;
            ddlOperatore1.Size = new Size(ddlPrimoOperatore.Width, ddlPrimoOperatore.Height);
            ddlOperatore1.Location = new Point(ddlPrimoOperatore.Location.X, iWidthFiltro);
            if (item.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C)
            {
                ddlOperatore1.DataSource = getListaOperatore(item);
                ddlOperatore1.DisplayMember = "Value";
                ddlOperatore1.ValueMember = "Key";
            }
            ddlOperatore1.SelectedValueChanged += new EventHandler(ddlPrimoOperatore1_SelectedValueChanged);
            ddlOperatore1.Visible = (item.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C);
            ddlOperatore1.Name = CTL_DDL_OPERATORE_PRIMO + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(ddlOperatore1);
            ((RadDropDownList)grdFiltro1.Controls[ddlOperatore1.Name]).SelectedValue = item.Operatore;
            //pulsante tipo protocollo
            RadButton btnProtocollo = new RadButton();
            btnProtocollo.ThemeName = btnTipoProtocollo.ThemeName;
            btnProtocollo.Size = new Size(btnTipoProtocollo.Width, btnTipoProtocollo.Height);
            btnProtocollo.Location = new Point(btnTipoProtocollo.Location.X, iWidthFiltro);
            btnProtocollo.Text = btnTipoProtocollo.Text;
            btnProtocollo.Image = btnTipoProtocollo.Image;
            btnProtocollo.Visible = (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.S && item.NomeCampoSistema == "Tipo Protocollo");
            btnProtocollo.Click += new EventHandler(btnTipoProtocollo1_Click);
            btnProtocollo.Name = CTL_BTN_TIPO_PROTOCOLLO + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(btnProtocollo);
            //secondo operatore
            RadDropDownList ddlOperatore2 = new RadDropDownList();
            ddlOperatore2.ThemeName = ddlSecondoOperatore.ThemeName;
            ddlOperatore2.Size = new Size(ddlSecondoOperatore.Width, ddlSecondoOperatore.Height);
            ddlOperatore2.Location = new Point(ddlSecondoOperatore.Location.X, iWidthFiltro);
            if (item.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C)
                ddlOperatore2.DataSource = GetListComboA();
            ddlOperatore2.Visible = (item.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C && item.Operatore == "da");
            ddlOperatore2.Name = CTL_DDL_OPERATORE_SECONDO + item.IdProgressivo.ToString();
            grdFiltro1.Controls.Add(ddlOperatore2);
            string tipo = "";
            tipo = GetTipo(item);
            //primo valore
            RadTextBox txtValore1 = new RadTextBox();
            txtValore1.ThemeName = txtPrimoValore.ThemeName;
            txtValore1.Size = new Size(txtPrimoValore.Width, txtPrimoValore.Height);
            txtValore1.Location = new Point(txtPrimoValore.Location.X, iWidthFiltro);
            txtValore1.Text = item.ValoreRicerca1;
            txtValore1.Visible = (item.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C);
            txtValore1.Name = CTL_TXT_PRIMOVALORE + item.IdProgressivo.ToString();
            txtValore1.TextChanged += new EventHandler(txtPrimoValore1_TextChanged);
            txtValore1.LostFocus += new EventHandler(txtPrimoValore1_LostFocus);
            txtValore1.Tag = tipo;
            grdFiltro1.Controls.Add(txtValore1);
            //secondo valore
            RadTextBox txtValore2 = new RadTextBox();
            txtValore2.ThemeName = txtSecondoValore.ThemeName;
            txtValore2.Size = new Size(txtSecondoValore.Width, txtSecondoValore.Height);
            txtValore2.Location = new Point(txtSecondoValore.Location.X, iWidthFiltro);
            txtValore2.Text = item.ValoreRicerca2;
            txtValore2.Visible = (item.Tipo != ClsRicercaDettaglio.Tipo_Ricerca.C && ddlOperatore2.Visible);
            txtValore2.Name = CTL_TXT_SECONDOVALORE + item.IdProgressivo.ToString();
            txtValore2.Tag = tipo;
            txtValore2.TextChanged += new EventHandler(txtPrimoValore1_TextChanged);
            txtValore2.LostFocus += new EventHandler(txtPrimoValore1_LostFocus);
            grdFiltro1.Controls.Add(txtValore2);
        }
        private void btnTipoProtocollo1_Click(object sender, EventArgs e)
        {
            RadButton ctl = (RadButton)sender;
            frm_SelezionaValoreCampo frm = new frm_SelezionaValoreCampo(ClsProtocolloTipo.GetAllDatatable(), this.Location.X + ctl.Location.X, this.Location.Y + ctl.Location.Y);
            frm.ShowDialog(this.ParentForm);
            if (String.IsNullOrEmpty(frm.ValoreSelezionato) == false)
            {
                ClsRicercaDettaglio rItem = GetRigaFiltro ((Control)sender );
                ((RadTextBox)grdFiltro1.Controls[CTL_TXT_PRIMOVALORE + rItem.IdProgressivo.ToString()]).Text = frm.ValoreSelezionato;
            }
            frm.Dispose();
            return;
        }
        private static string GetTipo(ClsRicercaDettaglio item)
        {
            string ret = "";
            if (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.M && item.NomeMetadato != null)
            {
                ClsMetadato metadato = ClsMetadato.GetByPK(item.NomeMetadato);
                if (metadato != null) ret = metadato.Tipo;
            }
            if (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.S)
            {
                ret = Utility.Tipo.GetTipoCampoSistema(item.NomeCampoSistema);
            }
            return ret;
        }

        private void txtPrimoValore1_LostFocus(object sender, EventArgs e)
        {
            NomeMetodo = "txtPrimoValore1_TextChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                RadTextBox ctl = (RadTextBox)sender;
                if (ctl.Text.Trim() == string.Empty)
                    return;
                if (ctl.Tag.ToString() == Utility.Tipo.GetIntero() || ctl.Tag.ToString() == "N")
                {
                    System.Text.RegularExpressions.Regex regex = new System.Text.RegularExpressions.Regex(@"^([0-9]*|\d*\.\d{1}?\d*)$");
                    if (!regex.IsMatch(ctl.Text))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.VALORE_NON_NUMERICO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                        ctl.Text = "";
                        ctl.Select();
                        return;
                    }
                }
                DateTime data;
                if (ctl.Tag.ToString() == Utility.Tipo.GetData() && (DateTime.TryParse(ctl.Text, out data) == false))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.VALORE_NON_DATA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    ctl.Text = "";
                    ctl.Select();
                    return;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void txtPrimoValore1_TextChanged(object sender, EventArgs e)
        {
            NomeMetodo = "txtPrimoValore1_TextChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                RadTextBox ctl = (RadTextBox)sender;
                if (ctl.Tag.ToString() == Utility.Tipo.GetIntero() || ctl.Tag.ToString() == "N")
                {
                    System.Text.RegularExpressions.Regex regex = new System.Text.RegularExpressions.Regex(@"^([0-9]*|\d*\.\d{1}?\d*)$");
                    if (!regex.IsMatch(ctl.Text))
                    {
                        ctl.Text = "";
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void btnEliminaRiga1_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaRiga_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int idprogr = GetProgressivo((Control)sender);
                if (idprogr > -1)
                {
                    //Eliminazione dall'array
                    ClsRicercaDettaglio item = GetRigaFiltro((Control)sender);
                    
                    int idprog = item.IdProgressivo.Value;
                    int iAltezzaRisultato = chkFiltro.Height+5;
                    if (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C)
                        iAltezzaRisultato = lvCategorie.Height + 5;
                    filtro.Remove(item);
                    //Eliminazione dalla form
                    DeleteRow(idprog, iAltezzaRisultato);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void ddlRicercaRiga1_SelectedIndexChanging(object sender, Telerik.WinControls.UI.Data.PositionChangingCancelEventArgs e)
        {
            NomeMetodo = "VisualizzaRiga";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bAttivaEventi == false) return;
                //Controlli categorie
                RadDropDownList ddl = (RadDropDownList)sender;
                if (ddl.Items[e.Position].Value.ToString() == ClsRicercaDettaglio.Tipo_Ricerca.C)
                {
                    int iCorrente = GetProgressivo((Control)sender);
                    foreach (ClsRicercaDettaglio item in filtro)
                    {
                        if ((item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C) && (item.IdProgressivo != iCorrente))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.RICERCA_ESTESA_DOPPIE_CATEGORIE, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            e.Cancel = true;
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private List<string> GetListComboA()
        {
            NomeMetodo = "GetListComboA";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<string> ListA = new List<string>();
                ListA.Add("a");
                return ListA;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
                return new List<string>();
            }
        }
        private Object getListaOperatore(ClsRicercaDettaglio item)
        {
            NomeMetodo = "getListaOperatore";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.M)
                {
                    ClsMetadato metadato = collMetadati.Find(x => x.Nome == item.NomeMetadato);
                    if (metadato != null)
                    {
                        if (metadato.Tipo == Tipo.GetAlfanumerico())
                            return Tipo.operatoreFiltroAlfanumerico;
                        if (metadato.Tipo == Tipo.GetData())
                            return Tipo.operatoreFiltroData;
                        if (metadato.Tipo == Tipo.GetIntero())
                            return Tipo.operatoreFiltroNumerico;
                        if (metadato.Tipo == Tipo.GetVirgolaMobile())
                            return Tipo.operatoreFiltroNumerico;
                    }
                }
                if (item.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.S)
                {
                    string tipo = Tipo.GetTipoCampoSistema(item.NomeCampoSistema);
                    if (tipo == Tipo.GetAlfanumerico())
                        return Tipo.operatoreFiltroAlfanumerico;
                    if (tipo == Tipo.GetData())
                        return Tipo.operatoreFiltroData;
                    if (tipo == Tipo.GetIntero())
                        return Tipo.operatoreFiltroNumerico;
                    if (tipo == Tipo.GetVirgolaMobile())
                        return Tipo.operatoreFiltroNumerico;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }
        private Control GetCtl(Control ctlFratello, string nomeRichiesto)
        {
            NomeMetodo = "GetCtl";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ctlFratello.Name.Contains( "_"))
                {
                    string[] partName = ctlFratello.Name.Split('_');
                    string nomeControlloDaRestituire = nomeRichiesto + partName[partName.Length - 1];
                    return grdFiltro1.Controls[nomeControlloDaRestituire];
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }
        private int GetProgressivo(Control ctlriga)
        {
            NomeMetodo = "GetProgressivo";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ctlriga.Name.Contains("_"))
                {
                    string[] partName = ctlriga.Name.Split('_');
                    string progr = partName[partName.Length - 1];
                    int iprg = -1;
                    Int32.TryParse(progr, out iprg);
                    return iprg;
                }
                else
                {
                    return -1;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
                return -1;
            }
        }
        private ClsRicercaDettaglio GetRigaFiltro(Control ctlriga)
        {
            NomeMetodo = "GetRigaFiltro";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int iprg = GetProgressivo(ctlriga);
                if (iprg > -1)
                {
                    return filtro.Find(x => x.IdProgressivo == iprg);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
                return null;
            }
        }
        private void ddlPrimoOperatore1_SelectedValueChanged(object sender, EventArgs e)
        {
            NomeMetodo = "ddlPrimoOperatore1_SelectedValueChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bAttivaEventi == false)
                    return;
                Control ctlSecondoOperatore = GetCtl((Control)sender, CTL_TXT_SECONDOVALORE);
                Control ctlDDLValo = GetCtl((Control)sender, CTL_DDL_OPERATORE_SECONDO);
                if (ctlSecondoOperatore == null || ctlDDLValo == null)
                    return;
                ctlSecondoOperatore.Visible = false;
                ctlDDLValo.Visible = false;
                RadDropDownList ddl = (RadDropDownList)sender;
                if (ddl.SelectedValue != null)
                {
                    if (ddl.SelectedValue.ToString().ToLower() == "da")
                    {
                        ctlSecondoOperatore.Visible = true;
                        ctlDDLValo.Visible = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void btnCategorie1_Click(object sender, EventArgs e)
        {
            if (bAttivaEventi == false)
                return;
            //Apro pannello categorie
            ClsRicercaDettaglio item = GetRigaFiltro((Control)sender);
            frmRicercaEsteseCategorie ctl = new frmRicercaEsteseCategorie( item.ElencoCategorie);
            ctl.ShowDialog();
            if (item.ElencoCategorie != ctl.sElencoCategorie)
            {
                item.ElencoCategorie = ctl.sElencoCategorie;
                string[] arrElenco = item.ElencoCategorie.Split(';').ToArray();
                RadListView ctlFiltroLVCategorie = (RadListView)grdFiltro1.Controls[CTL_LV_CATEGORIE + item.IdProgressivo.ToString()];
                TestaCategoria_Collection cat = TestaCategoria.GetCategorieTestataInLista(arrElenco);
                if (cat != null)
                {
                    ctlFiltroLVCategorie.DataSource = cat;
                    ctlFiltroLVCategorie.DisplayMember = "Descrizione";
                    ctlFiltroLVCategorie.ValueMember = "Codice";
                    ctlFiltroLVCategorie.HorizontalScrollState = lvCategorie.HorizontalScrollState;
                }
            }
            ctl.Dispose();
        }
        private void ddlCampoSistema1_SelectedValueChanged(object sender, EventArgs e)
        {
            NomeMetodo = "ddlCampoSistema1_SelectedValueChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bAttivaEventi == false)
                    return;
                ClsRicercaDettaglio item = GetRigaFiltro((Control)sender);
                item.NomeCampoSistema = ((RadDropDownList)sender).SelectedValue.ToString();
                item.ValoreRicerca1 = "";
                item.ValoreRicerca2 = "";
                item.Operatore = "";
                VisualizzaRiga(item, false, false, -1);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void ddlMetadato1_SelectedValueChanged(object sender, EventArgs e)
        {
            NomeMetodo = "ddlMetadato1_SelectedValueChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bAttivaEventi == false)
                    return;
                ClsRicercaDettaglio item = GetRigaFiltro((Control)sender);
                item.NomeMetadato = ((RadDropDownList)sender).SelectedValue.ToString();
                item.ValoreRicerca1 = "";
                item.ValoreRicerca2 = "";
                item.Operatore = "";
                VisualizzaRiga(item, false, false, -1);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void ddlRicercaRiga1_SelectedValueChanged(object sender, EventArgs e)
        {
            NomeMetodo = "ddlMetadato1_SelectedValueChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bAttivaEventi == false)
                    return;
                string NewValue = ((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).NewValue.ToString();
                string OldValue = ((Telerik.WinControls.UI.Data.ValueChangedEventArgs)e).OldValue.ToString();
                if (String.IsNullOrEmpty(NewValue) == true || String.IsNullOrEmpty(OldValue) == true)
                    return;
                if (NewValue == OldValue)
                    return;
                ClsRicercaDettaglio item = GetRigaFiltro((Control)sender);
                item.Tipo = NewValue;
                bool sostaInAlto = false;
                if (OldValue == "C")
                    sostaInAlto = true;
                bool sostaInBasso = false;
                if (NewValue == "C")
                    sostaInBasso = true;
                VisualizzaRiga(item, sostaInAlto, sostaInBasso, ((Control)sender).Location.Y);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void LoadRicerca(int IdTestataRicerca)
        {
            ricercaCorrente = new ClsRicercaTestata();
            ricercaCorrente = ClsRicercaTestata.GetByPk(IdTestataRicerca);
            filtro = new ClsRicercaDettaglio_Collection();
            filtro = ClsRicercaDettaglio.GetByTestata(IdTestataRicerca);
            VisualizzaRicercaTestata();
            VisualizzaRicercaDettaglio();
        }
        private void btnNuovaRicerca_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRicerca_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ricercaCorrente = new ClsRicercaTestata();
                ricercaCorrente.CodificaQuery = "";
                ricercaCorrente.TipoQuery = ClsRicercaTestata.tipoQuery.AND;
                ricercaCorrente.VisualizzaRevisioni = false;
                ricercaCorrente.VisualizzaScaduti = false;
                filtro = new ClsRicercaDettaglio_Collection();
                clearControlli();
                VisualizzaRicercaTestata();
                txtNuovaRicerca.Visible = true;
                txtNuovaRicerca.Text = "";
                ddlRicerche.Visible = false;
                numerofiltri = 0;
                iWidthFiltro = chkFiltro.Location.Y;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void btnAddRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAddRiga_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //per attivare il pulsante Add Riga, controllo se ci sono le condizioni
                if (ricercaCorrente == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NESSUNA_RICERCA_SELEZIONATA, ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca.HasValue == false && txtNuovaRicerca.Visible == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NESSUNA_RICERCA_SELEZIONATA, ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return;
                }
                //Inserisce un riga per l'inserimento di un filtro
                ClsRicercaDettaglio dettaglio = new ClsRicercaDettaglio();
                dettaglio.IdProgressivo = numerofiltri + 1;
                dettaglio.IdTestataRicerca = ricercaCorrente.IdTestataRicerca;
                dettaglio.Tipo = ClsRicercaDettaglio.Tipo_Ricerca.M;
                dettaglio.selected = true;

                dettaglio.ElencoCategorie = "";
                if (filtro.Count > 0)
                {
                    //data la ricerca dell'ultimo record inserito calcola l'ultimo elemento del ciclo foreach che segue
                    ClsRicercaDettaglio ultimoInserito = filtro[filtro.Count - 1];
                    //se questa riga è di tipo categoria aggiornaalla cordinata Y del controllo di categoria + la sua altezza
                    if (ultimoInserito.Tipo == ClsRicercaDettaglio.Tipo_Ricerca.C)
                    {
                        RadListView ctlFiltroLVCategorie = (RadListView)grdFiltro1.Controls[CTL_LV_CATEGORIE + ultimoInserito.IdProgressivo.ToString()];
                        if (ctlFiltroLVCategorie != null)
                        {
                            iWidthFiltro = ctlFiltroLVCategorie.Location.Y + 5 + (lvCategorie.Height);
                        }
                    }
                }
                filtro.Add(dettaglio);
                numerofiltri++;
                bAttivaEventi = false;
                CreaRiga( dettaglio);
                iWidthFiltro += 5;
                iWidthFiltro +=chkFiltro.Height;
                bAttivaEventi = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void DeleteRow(int idprogr, int ySposta)
        {
            NomeMetodo = "DeleteRow";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                for (int i = grdFiltro1.Controls.Count - 1; i > 0; i--)
                {
                    if (GetProgressivo(grdFiltro1.Controls[i]) == idprogr)
                    {
                        grdFiltro1.Controls.Remove(grdFiltro1.Controls[i]);
                    }
                }
                Sposta(idprogr, true, false, ySposta);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TECNICO);
            }
        }
        private void btnSalvaRicerca_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRicerca_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ricercaCorrente == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NESSUNA_RICERCA_SELEZIONATA, ClsStrutture.enumTipoErrore.ATTENZIONE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca.HasValue == false && txtNuovaRicerca.Visible == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NESSUNA_RICERCA_DA_SALVARE, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }

                if (ReadFiltri())
                {
                    SalvaFiltro();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void SalvaFiltro()
        {
            NomeMetodo = "SalvaFiltro";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ricercaCorrente.collFiltri = filtro;
                if (ricercaCorrente.Valida(false))//fa sola la validazione generale
                {
                    if (ricercaCorrente.IdTestataRicerca.HasValue)
                    {
                        if (ricercaCorrente.Update() != -1)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.MES_AGGIORNAMENTO_EFF, ClsStrutture.enumTipoErrore.ATTENZIONE);
                            bAttivaCaricamento = false;
                            LoadDll();
                            clearControlli();
                            ddlRicerche.SelectedValue = ricercaCorrente.IdTestataRicerca;
                            if (!String.IsNullOrEmpty(ddlRicerche.SelectedValue.ToString()))
                                LoadRicerca(Convert.ToInt32(ddlRicerche.SelectedValue));
                            bAttivaCaricamento = true;
                            return;
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.MES_NON_AGGIORNATO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            return;
                        }
                    }
                    else
                    {
                        if (ricercaCorrente.Insert() != -1)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.MES_AGGIORNAMENTO_EFF, ClsStrutture.enumTipoErrore.ATTENZIONE);
                            bAttivaCaricamento = false;
                            LoadDll();
                            clearControlli();
                            ddlRicerche.SelectedValue = ricercaCorrente.IdTestataRicerca;
                            if (!String.IsNullOrEmpty(ddlRicerche.SelectedValue.ToString()))
                                LoadRicerca(Convert.ToInt32(ddlRicerche.SelectedValue));
                            txtNuovaRicerca.Visible = false;
                            ddlRicerche.Visible = true;
                            bAttivaCaricamento = true;
                            return;
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.MES_NON_AGGIORNATO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private bool ReadFiltri()
        {
            NomeMetodo = "ReadFiltri";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (txtNuovaRicerca.Visible == true)
                {
                    ricercaCorrente.Descrizione = txtNuovaRicerca.Text;
                    ricercaCorrente.IdTestataRicerca = null;
                }
                else
                    ricercaCorrente.Descrizione = ddlRicerche.Text.ToString();
                ricercaCorrente.VisualizzaRevisioni = chkVisualizzaVersioni.Checked;
                ricercaCorrente.VisualizzaScaduti = ckScaduti.Checked;
                ricercaCorrente.TipoQuery = ddlTipoFiltro.SelectedValue.ToString();

                foreach (ClsRicercaDettaglio item in filtro)
                {
                    RadDropDownList ddlRiga;
                    ddlRiga = new RadDropDownList();
                    ddlRiga = (RadDropDownList)grdFiltro1.Controls[ddlRiga.Name];
                    if (ddlRiga != null)
                        item.Tipo = ddlRiga.SelectedValue.ToString();
                    RadDropDownList ddlMetaData = (RadDropDownList)grdFiltro1.Controls[CTL_DDL_METADATO + item.IdProgressivo];
                    item.NomeMetadato = "";
                    if (ddlMetaData != null && ddlMetaData.Visible == true)
                    {
                        if (ddlMetaData.SelectedValue != null)
                            item.NomeMetadato = ddlMetaData.SelectedValue.ToString();
                    }
                    RadDropDownList ddlCampoSis = (RadDropDownList)grdFiltro1.Controls[CTL_DDL_CAMPOSISTEMA + item.IdProgressivo];
                    item.NomeCampoSistema = "";
                    if (ddlCampoSis != null && ddlCampoSis.Visible == true)
                    {
                        if (ddlCampoSis.SelectedValue != null)
                            item.NomeCampoSistema = ddlCampoSis.SelectedValue.ToString();
                    }
                    RadListView lvcategorie = (RadListView)grdFiltro1.Controls[CTL_LV_CATEGORIE + item.IdProgressivo];
                    item.ElencoCategorie = "";
                    if (lvcategorie != null && lvcategorie.Visible == true)
                    {
                        foreach (ListViewDataItem item2 in lvcategorie.Items)
                        {
                            item.ElencoCategorie = item.ElencoCategorie + item2.Value.ToString() + ";";
                        }
                    }
                    RadDropDownList ddlOperatore1 = (RadDropDownList)grdFiltro1.Controls[CTL_DDL_OPERATORE_PRIMO + item.IdProgressivo];
                    item.Operatore = "";
                    if (ddlOperatore1 != null && ddlOperatore1.Visible == true)
                    {
                        if (ddlOperatore1.SelectedValue != null)
                            item.Operatore = ddlOperatore1.SelectedValue.ToString();
                    }
                    RadTextBox txtValore1 = (RadTextBox)grdFiltro1.Controls[CTL_TXT_PRIMOVALORE + item.IdProgressivo];
                    item.ValoreRicerca1 = "";
                    if (txtValore1 != null && txtValore1.Visible == true)
                    {
                        item.ValoreRicerca1 = txtValore1.Text;
                    }
                    RadTextBox txtValore2 = (RadTextBox)grdFiltro1.Controls[CTL_TXT_SECONDOVALORE + item.IdProgressivo];
                    item.ValoreRicerca2 = "";
                    if (txtValore2 != null && txtValore2.Visible == true)
                    {
                        item.ValoreRicerca2 = txtValore2.Text;
                    }
                }
                string textQuery = "";
                foreach (ClsRicercaDettaglio item in  filtro)
                {
                    RadCheckBox chkFiltro2 = (RadCheckBox)grdFiltro1.Controls[CTL_CHK_FILTRO + item.IdProgressivo];
                    item.selected = false;
                    if (chkFiltro2 != null && chkFiltro2.Checked == true)
                    {
                        if (String.IsNullOrEmpty(textQuery) == false)
                            textQuery += " " + ricercaCorrente.TipoQuery+ " ";
                        textQuery += chkFiltro2.Text;
                        item.selected = true;
                    }             
                }
                txtQuery.Text = textQuery;
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
                return false;
            }
        }
        private void btnElaboraRicerca_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnElaboraRicerca_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ricercaCorrente == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NESSUNA_RICERCA_SELEZIONATA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca.HasValue == false && txtNuovaRicerca.Visible == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.NESSUNA_RICERCA_SELEZIONATA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }

                if (ReadFiltri())
                {
                    //Leggo e valido i dati inseriti
                    ricercaCorrente.collFiltri = filtro;
                    if (ricercaCorrente.Valida(true))
                    {
                        //Eseguo la Ricerca
                        Cursor.Current = Cursors.WaitCursor;
                        risultatoRicerca = ricercaCorrente.EseguiRicerca(true,null);
                        Cursor.Current = Cursors.Default;
                        grdRisultatiRicercaEstesa.FilterDescriptors.Clear();
                        grdRisultatiRicercaEstesa.DataSource = risultatoRicerca;
                    }
                }
            }
            catch (Exception ex)
            {
                Cursor.Current = Cursors.Default;
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void btnEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEsci_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            if (txtNuovaRicerca.Visible == true)
            {
                txtNuovaRicerca.Visible = false;
                ddlRicerche.Visible = true ;
            }
            clearControlli();
            ddlRicerche.Items.Clear();
            bAttivaCaricamento = false;
            LoadDll();
            bAttivaCaricamento = true;
            ddlRicerche.SelectedText = "Seleziona Ricerca";
        }
        private void btnEliminaRicerca_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnEliminaRicerca_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (txtNuovaRicerca.Visible == true)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "La ricerca corrente non è stata salvata, non è possibile eliminarla.", ClsStrutture.enumTipoErrore.ECCEZIONE);
                    return;
                }
                if (ricercaCorrente == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "La ricerca corrente non è stata stata selezionata, non è possibile eliminarla.", ClsStrutture.enumTipoErrore.ECCEZIONE);
                    return;
                }
                if (ricercaCorrente.IdTestataRicerca.HasValue == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "La ricerca corrente non è stata stata selezionata, non è possibile eliminarla.", ClsStrutture.enumTipoErrore.ECCEZIONE);
                    return;
                }
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ERR_SICURO_CANCELLARE_RICERCA, ricercaCorrente.Descrizione) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    if (ricercaCorrente.Delete() != -1)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Cancellazione effettuata.", ClsStrutture.enumTipoErrore.ECCEZIONE);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Cancellazione non effettuata.", ClsStrutture.enumTipoErrore.ECCEZIONE);
                    }
                    clearControlli();
                    bAttivaCaricamento = false;
                    LoadDll();
                    bAttivaCaricamento = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void ddlRicerche_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "ddlRicerche_SelectedIndexChanged";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bAttivaCaricamento && ddlRicerche.SelectedValue != null && !String.IsNullOrEmpty(ddlRicerche.SelectedValue.ToString()))
                    LoadRicerca(Convert.ToInt32(ddlRicerche.SelectedValue));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void grdFiltro1_Scroll(object sender, ScrollEventArgs e)
        {
            NomeMetodo = "grdFiltro1_Scroll";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grdFiltro1.Refresh();
            }
            catch (Exception )
            {
            }
        }
        private void btnChiudiApriFiltro_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnChiudiApriFiltro_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ComponentResourceManager resources = new ComponentResourceManager(typeof(frmRicercaEstesa));
                if (splitPanel3.Collapsed == true)
                {
                    splitPanel3.Collapsed = false;
                    btnChiudiApriFiltro.Image = TelerikWinFormGriglie.Properties.Resources.ChiudiIlPannelloFiltri__rollOver_;
                    btnChiudiApriFiltro.ButtonElement.ToolTipText = "Chiudi pannello filtro";

                }
                else
                {
                    btnChiudiApriFiltro.Image = TelerikWinFormGriglie.Properties.Resources.ApriIlPannelloFiltri__rollOver_;
                    splitPanel3.Collapsed = true;
                    btnChiudiApriFiltro.ButtonElement.ToolTipText = "Apri pannello filtro";
                }
            }
            catch (Exception)
            {
            }
        }
        private void grdRisultatiRicercaEstesa_DoubleClick(object sender, EventArgs e)
        {
            NomeMetodo = "grdRisultatiRicercaEstesa_DoubleClick";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            //pannello di dettaglio
            try
            {
               
                if (grdRisultatiRicercaEstesa.CurrentRow == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.RICERCA_ESTESA_NON_CAT_TROVATA, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }
                if (grdRisultatiRicercaEstesa.CurrentRow.DataBoundItem == null)
                    return;
                int iCodCategoria = ((ClsRicercaRisultati)(grdRisultatiRicercaEstesa.CurrentRow.DataBoundItem)).codCategoria;
                //altrimenti può caricare in griglie vuote
                int iNumerocategorie = ((ClsRicercaRisultati)(grdRisultatiRicercaEstesa.CurrentRow.DataBoundItem)).numElementiTrovati;
                if (iNumerocategorie <= 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.RICERCA_ESTESA_NESSUN_ELEMENTO_TROVATO, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }

                if (UtilityForm.IsFormAlreadyOpen(typeof(frmRicercaEstesoDettaglioFiltro)) == null)
                {
                    _frmRicercaDettaglio = new frmRicercaEstesoDettaglioFiltro();
                }
                _frmRicercaDettaglio.WindowState = FormWindowState.Normal;
                _frmRicercaDettaglio.LoadDati( ricercaCorrente, iCodCategoria,iNumerocategorie);
                _frmRicercaDettaglio.MdiParent = this.MdiParent;
                _frmRicercaDettaglio.Show();
                _frmRicercaDettaglio.Focus();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
                return;
            }
        }
        private void grdRisultatiRicercaEstesa_Click(object sender, EventArgs e)
        {

        }
        private void grdRisultatiRicercaEstesa_Resize(object sender, EventArgs e)
        {
            ImpostaLarghezzaColonne(grdRisultatiRicercaEstesa, false);
        }
        private void btnExportRisultati_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnExport_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Compongo elenco documenti 
                List<Utility.Documento> docs = new List<Utility.Documento>();
                if (risultatoRicerca != null)
                {
                    if (risultatoRicerca.Count > 0)
                    {
                        for (int i = 0; i < risultatoRicerca.Count; i++)
                        {
                            if (risultatoRicerca[i].numElementiTrovati > 0)
                            {
                                List<ClsRicercaRisultati> ris = ricercaCorrente.EseguiRicerca(false, risultatoRicerca[i].codCategoria);
                                if (ris != null)
                                {
                                    if (ris.Count > 0)
                                    {
                                        DataTable dt = ris[0].dtCategoria;
                                        if (dt != null)
                                        {
                                            if (dt.Columns.Contains("IdCampo") && dt.Rows.Count > 0)
                                            {
                                                for (int j = 0; j < dt.Rows.Count; j++)
                                                {
                                                    string idoggetto = dt.Rows[j]["IdCampo"].ToString();
                                                    Utility.Documento doc = new Utility.Documento(risultatoRicerca[i].codCategoria, Convert.ToInt32(idoggetto));
                                                    docs.Add(doc);
                                                }
                                            }
                                        }
                                    }

                                }
                            }

                        }
                    }
                }
                if (docs == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MSG_PERCORSO_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }

                //Inizializzazione variabili
                string tempdir = "";
                string zipdir = "";
                string Codificapercorso = "";
                string CodificaNascondiCopertina = "";
                string CodificanominefilePdf = "";
                string CodificaGrandezzaMassimaZip = "";
                if (ClsZip.ControlliPreliminariZip("Export", out tempdir, out zipdir, out Codificapercorso, out CodificanominefilePdf, out CodificaNascondiCopertina, out CodificaGrandezzaMassimaZip) == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", Codificapercorso, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }
                frm_ParametriZip frm = new frm_ParametriZip(tempdir, zipdir, CodificaGrandezzaMassimaZip, CodificanominefilePdf, CodificaNascondiCopertina, docs);
                frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        private void btnExport_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnExport_Click";
            string Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //Compongo elenco documenti 
                List<Utility.Documento> docs = new List<Utility.Documento>();
                if (risultatoRicerca != null)
                {
                    if (risultatoRicerca.Count > 0)
                    {
                        for (int i = 0; i < risultatoRicerca.Count; i++)
                        {
                            if (risultatoRicerca[i].numElementiTrovati > 0)
                            {
                                List<ClsRicercaRisultati> ris = ricercaCorrente.EseguiRicerca(false, risultatoRicerca[i].codCategoria);
                                if (ris != null && ris.Count > 0)
                                {
                                    DataTable dt = ris[0].dtCategoria;
                                    if (dt != null && dt.Columns.Contains("IdCampo") && dt.Rows.Count > 0)
                                    {
                                        for (int j = 0; j < dt.Rows.Count; j++)
                                        {
                                            string idoggetto = dt.Rows[j]["IdCampo"].ToString();
                                            Utility.Documento doc = new Utility.Documento(risultatoRicerca[i].codCategoria, Convert.ToInt32(idoggetto));
                                            docs.Add(doc);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                if (docs == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MSG_PERCORSO_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }

                //Inizializzazione variabili
                string tempdir = "";
                string zipdir = "";
                string Codificapercorso = "";
                string CodificaNascondiCopertina = "";
                string CodificanominefilePdf = "";
                string CodificaGrandezzaMassimaZip = "";
                if (ClsZip.ControlliPreliminariZip("Export", out tempdir, out zipdir, out Codificapercorso, out CodificanominefilePdf, out CodificaNascondiCopertina, out CodificaGrandezzaMassimaZip) == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", Codificapercorso, ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return;
                }
                frm_ParametriZip frm = new frm_ParametriZip(tempdir, zipdir, CodificaGrandezzaMassimaZip, CodificanominefilePdf, CodificaNascondiCopertina, docs);
                frm.ShowDialog();
                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ECCEZIONE);
            }
        }
        #endregion
        #region Designer
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRicercaEstesa));
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn1 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewDecimalColumn gridViewDecimalColumn2 = new Telerik.WinControls.UI.GridViewDecimalColumn();
            Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovaRicerca = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRicerca = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAddRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnAnnulla = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElaboraRicerca = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRicerca = new Telerik.WinControls.UI.RadMenuItem();
            this.btnExportRisultati = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.btnChiudiApriFiltro = new Telerik.WinControls.UI.RadButton();
            this.chkVisualizzaVersioni = new Telerik.WinControls.UI.RadCheckBox();
            this.txtQuery = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.ddlTipoFiltro = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlRicerche = new Telerik.WinControls.UI.RadDropDownList();
            this.txtNuovaRicerca = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.grdFiltro1 = new Telerik.WinControls.UI.RadGroupBox();
            this.btnTipoProtocollo = new Telerik.WinControls.UI.RadButton();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadButton();
            this.btnCategorie = new Telerik.WinControls.UI.RadButton();
            this.lvCategorie = new Telerik.WinControls.UI.RadListView();
            this.txtSecondoValore = new Telerik.WinControls.UI.RadTextBox();
            this.txtPrimoValore = new Telerik.WinControls.UI.RadTextBox();
            this.ddlSecondoOperatore = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlPrimoOperatore = new Telerik.WinControls.UI.RadDropDownList();
            this.chkFiltro = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlMetadato = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlCampoSistema = new Telerik.WinControls.UI.RadDropDownList();
            this.lblMetadato = new Telerik.WinControls.UI.RadLabel();
            this.ddlRicercaRiga = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.grdRisultatiRicercaEstesa = new Telerik.WinControls.UI.RadGridView();
            this.ckScaduti = new Telerik.WinControls.UI.RadCheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnChiudiApriFiltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaVersioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtQuery)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipoFiltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRicerche)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNuovaRicerca)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdFiltro1)).BeginInit();
            this.grdFiltro1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnTipoProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEliminaRiga)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCategorie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSecondoValore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrimoValore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlSecondoOperatore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlPrimoOperatore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFiltro)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCampoSistema)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRicercaRiga)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultatiRicercaEstesa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultatiRicercaEstesa.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckScaduti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Controls.Add(this.splitPanel3);
            this.radSplitContainer1.Controls.Add(this.splitPanel4);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(832, 436);
            this.radSplitContainer1.TabIndex = 7;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radMenu);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MaxSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(832, 25);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 25);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // radMenu
            // 
            this.radMenu.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaRicerca,
            this.btnSalvaRicerca,
            this.btnAddRiga,
            this.btnAnnulla,
            this.btnElaboraRicerca,
            this.btnEliminaRicerca,
            this.btnExportRisultati,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(832, 28);
            this.radMenu.TabIndex = 6;
            this.radMenu.Text = "MENU ";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnNuovaRicerca
            // 
            this.btnNuovaRicerca.AccessibleDescription = "Nuova Ricerca";
            this.btnNuovaRicerca.AccessibleName = " Nuova Ricerca";
            this.btnNuovaRicerca.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRicerca.Image")));
            this.btnNuovaRicerca.Name = "btnNuovaRicerca";
            this.btnNuovaRicerca.Text = "Nuova ricerca";
            this.btnNuovaRicerca.ToolTipText = "Nuova ricerca";
            this.btnNuovaRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaRicerca.Click += new System.EventHandler(this.btnNuovaRicerca_Click);
            // 
            // btnSalvaRicerca
            // 
            this.btnSalvaRicerca.AccessibleDescription = "Salva";
            this.btnSalvaRicerca.AccessibleName = "Salva";
            this.btnSalvaRicerca.Class = "";
            this.btnSalvaRicerca.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRicerca.Image")));
            this.btnSalvaRicerca.Name = "btnSalvaRicerca";
            this.btnSalvaRicerca.Text = "Salva";
            this.btnSalvaRicerca.ToolTipText = "Salva ricerca";
            this.btnSalvaRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRicerca.Click += new System.EventHandler(this.btnSalvaRicerca_Click);
            // 
            // btnAddRiga
            // 
            this.btnAddRiga.AccessibleDescription = "Aggiungi Riga";
            this.btnAddRiga.AccessibleName = "Aggiungi Riga";
            this.btnAddRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAddRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnAddRiga.Image")));
            this.btnAddRiga.Name = "btnAddRiga";
            this.btnAddRiga.Text = "Aggiungi Riga";
            this.btnAddRiga.ToolTipText = "Aggiungi nuova riga";
            this.btnAddRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAddRiga.Click += new System.EventHandler(this.btnAddRiga_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "Annulla";
            this.btnAnnulla.AccessibleName = "Annulla";
            this.btnAnnulla.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.ToolTipText = "Annulla";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnElaboraRicerca
            // 
            this.btnElaboraRicerca.AccessibleDescription = "Elabora Ricerca";
            this.btnElaboraRicerca.AccessibleName = "Elabora Ricerca";
            this.btnElaboraRicerca.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElaboraRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnElaboraRicerca.Image")));
            this.btnElaboraRicerca.Name = "btnElaboraRicerca";
            this.btnElaboraRicerca.Text = "Elabora Ricerca";
            this.btnElaboraRicerca.ToolTipText = " Elabora Ricerca";
            this.btnElaboraRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElaboraRicerca.Click += new System.EventHandler(this.btnElaboraRicerca_Click);
            // 
            // btnEliminaRicerca
            // 
            this.btnEliminaRicerca.AccessibleDescription = "Elimina Ricerca";
            this.btnEliminaRicerca.AccessibleName = "Elimina Ricerca";
            this.btnEliminaRicerca.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRicerca.Image")));
            this.btnEliminaRicerca.Name = "btnEliminaRicerca";
            this.btnEliminaRicerca.Text = "Elimina Ricerca";
            this.btnEliminaRicerca.ToolTipText = "Elimina Ricerca";
            this.btnEliminaRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRicerca.Click += new System.EventHandler(this.btnEliminaRicerca_Click);
            // 
            // btnExportRisultati
            // 
            this.btnExportRisultati.AccessibleDescription = "Export Risultati";
            this.btnExportRisultati.AccessibleName = "Export Risultati";
            this.btnExportRisultati.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnExportRisultati.Image = TelerikWinFormGriglie.Properties.Resources.CollegamentiPredefiniti_rollOver_;
            this.btnExportRisultati.Name = "btnExportRisultati";
            this.btnExportRisultati.Text = "";
            this.btnExportRisultati.ToolTipText = "Export risultati";
            this.btnExportRisultati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnExportRisultati.Click += new System.EventHandler(this.btnExportRisultati_Click);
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
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.ckScaduti);
            this.splitPanel2.Controls.Add(this.btnChiudiApriFiltro);
            this.splitPanel2.Controls.Add(this.chkVisualizzaVersioni);
            this.splitPanel2.Controls.Add(this.txtQuery);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.ddlTipoFiltro);
            this.splitPanel2.Controls.Add(this.ddlRicerche);
            this.splitPanel2.Controls.Add(this.txtNuovaRicerca);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 28);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MaxSize = new System.Drawing.Size(0, 40);
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(832, 40);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 40);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2188082F);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 40);
            this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -78);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            // 
            // btnChiudiApriFiltro
            // 
            this.btnChiudiApriFiltro.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnChiudiApriFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudiApriFiltro.Image")));
            this.btnChiudiApriFiltro.Location = new System.Drawing.Point(727, 10);
            this.btnChiudiApriFiltro.Name = "btnChiudiApriFiltro";
            this.btnChiudiApriFiltro.Size = new System.Drawing.Size(30, 23);
            this.btnChiudiApriFiltro.TabIndex = 7;
            this.btnChiudiApriFiltro.Click += new System.EventHandler(this.btnChiudiApriFiltro_Click);
            // 
            // chkVisualizzaVersioni
            // 
            this.chkVisualizzaVersioni.BackColor = System.Drawing.Color.Transparent;
            this.chkVisualizzaVersioni.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkVisualizzaVersioni.Location = new System.Drawing.Point(397, 6);
            this.chkVisualizzaVersioni.Name = "chkVisualizzaVersioni";
            this.chkVisualizzaVersioni.Size = new System.Drawing.Size(218, 16);
            this.chkVisualizzaVersioni.TabIndex = 6;
            this.chkVisualizzaVersioni.Text = "Visualizza tutte le revisioni automatiche";
            this.chkVisualizzaVersioni.ThemeName = "ThemeBF";
            // 
            // txtQuery
            // 
            this.txtQuery.Enabled = false;
            this.txtQuery.Location = new System.Drawing.Point(526, 10);
            this.txtQuery.Name = "txtQuery";
            this.txtQuery.Size = new System.Drawing.Size(196, 20);
            this.txtQuery.TabIndex = 5;
            this.txtQuery.TabStop = false;
            this.txtQuery.Tag = "inserire descrizione nuova ricerca";
            this.txtQuery.Visible = false;
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(263, 14);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(35, 16);
            this.radLabel2.TabIndex = 4;
            this.radLabel2.Text = "Filtro:";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // ddlTipoFiltro
            // 
            this.ddlTipoFiltro.DropDownAnimationEnabled = true;
            this.ddlTipoFiltro.Location = new System.Drawing.Point(304, 14);
            this.ddlTipoFiltro.Name = "ddlTipoFiltro";
            this.ddlTipoFiltro.ShowImageInEditorArea = true;
            this.ddlTipoFiltro.Size = new System.Drawing.Size(87, 16);
            this.ddlTipoFiltro.TabIndex = 3;
            // 
            // ddlRicerche
            // 
            this.ddlRicerche.DropDownAnimationEnabled = true;
            this.ddlRicerche.Location = new System.Drawing.Point(67, 14);
            this.ddlRicerche.Name = "ddlRicerche";
            this.ddlRicerche.ShowImageInEditorArea = true;
            this.ddlRicerche.Size = new System.Drawing.Size(183, 16);
            this.ddlRicerche.TabIndex = 2;
            this.ddlRicerche.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlRicerche_SelectedIndexChanged);
            // 
            // txtNuovaRicerca
            // 
            this.txtNuovaRicerca.Location = new System.Drawing.Point(67, 10);
            this.txtNuovaRicerca.Name = "txtNuovaRicerca";
            this.txtNuovaRicerca.Size = new System.Drawing.Size(196, 20);
            this.txtNuovaRicerca.TabIndex = 1;
            this.txtNuovaRicerca.TabStop = false;
            this.txtNuovaRicerca.Tag = "inserire descrizione nuova ricerca";
            this.txtNuovaRicerca.Visible = false;
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(12, 14);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(48, 16);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Ricerca:";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // splitPanel3
            // 
            this.splitPanel3.AutoScroll = true;
            this.splitPanel3.Controls.Add(this.grdFiltro1);
            this.splitPanel3.Location = new System.Drawing.Point(0, 71);
            this.splitPanel3.Name = "splitPanel3";
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(832, 181);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.008152174F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -3);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            // 
            // grdFiltro1
            // 
            this.grdFiltro1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grdFiltro1.AutoScroll = true;
            this.grdFiltro1.BackColor = System.Drawing.Color.Transparent;
            this.grdFiltro1.Controls.Add(this.btnTipoProtocollo);
            this.grdFiltro1.Controls.Add(this.btnEliminaRiga);
            this.grdFiltro1.Controls.Add(this.btnCategorie);
            this.grdFiltro1.Controls.Add(this.lvCategorie);
            this.grdFiltro1.Controls.Add(this.txtSecondoValore);
            this.grdFiltro1.Controls.Add(this.txtPrimoValore);
            this.grdFiltro1.Controls.Add(this.ddlSecondoOperatore);
            this.grdFiltro1.Controls.Add(this.ddlPrimoOperatore);
            this.grdFiltro1.Controls.Add(this.chkFiltro);
            this.grdFiltro1.Controls.Add(this.ddlMetadato);
            this.grdFiltro1.Controls.Add(this.ddlCampoSistema);
            this.grdFiltro1.Controls.Add(this.lblMetadato);
            this.grdFiltro1.Controls.Add(this.ddlRicercaRiga);
            this.grdFiltro1.Controls.Add(this.radLabel3);
            this.grdFiltro1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdFiltro1.FooterImageIndex = -1;
            this.grdFiltro1.FooterImageKey = "";
            this.grdFiltro1.HeaderImageIndex = -1;
            this.grdFiltro1.HeaderImageKey = "";
            this.grdFiltro1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grdFiltro1.HeaderText = "Filtro ";
            this.grdFiltro1.Location = new System.Drawing.Point(0, 0);
            this.grdFiltro1.Name = "grdFiltro1";
            this.grdFiltro1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdFiltro1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grdFiltro1.Size = new System.Drawing.Size(832, 181);
            this.grdFiltro1.TabIndex = 0;
            this.grdFiltro1.Text = "Filtro ";
            this.grdFiltro1.Scroll += new System.Windows.Forms.ScrollEventHandler(this.grdFiltro1_Scroll);
            // 
            // btnTipoProtocollo
            // 
            this.btnTipoProtocollo.Location = new System.Drawing.Point(587, 49);
            this.btnTipoProtocollo.Name = "btnTipoProtocollo";
            this.btnTipoProtocollo.Size = new System.Drawing.Size(20, 20);
            this.btnTipoProtocollo.TabIndex = 25;
            this.btnTipoProtocollo.Tag = "Base";
            this.btnTipoProtocollo.Text = "...";
            this.btnTipoProtocollo.Visible = false;
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Location = new System.Drawing.Point(45, 48);
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Size = new System.Drawing.Size(20, 20);
            this.btnEliminaRiga.TabIndex = 24;
            this.btnEliminaRiga.Tag = "Base";
            this.btnEliminaRiga.Visible = false;
            // 
            // btnCategorie
            // 
            this.btnCategorie.Location = new System.Drawing.Point(413, 71);
            this.btnCategorie.Name = "btnCategorie";
            this.btnCategorie.Size = new System.Drawing.Size(20, 20);
            this.btnCategorie.TabIndex = 23;
            this.btnCategorie.Tag = "Base";
            this.btnCategorie.Text = "...";
            this.btnCategorie.Visible = false;
            // 
            // lvCategorie
            // 
            this.lvCategorie.GroupItemSize = new System.Drawing.Size(200, 20);
            this.lvCategorie.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide;
            this.lvCategorie.ItemSize = new System.Drawing.Size(200, 20);
            this.lvCategorie.Location = new System.Drawing.Point(212, 93);
            this.lvCategorie.Name = "lvCategorie";
            this.lvCategorie.Size = new System.Drawing.Size(195, 53);
            this.lvCategorie.TabIndex = 22;
            this.lvCategorie.Tag = "Base";
            this.lvCategorie.Visible = false;
            // 
            // txtSecondoValore
            // 
            this.txtSecondoValore.Enabled = false;
            this.txtSecondoValore.Location = new System.Drawing.Point(678, 49);
            this.txtSecondoValore.Name = "txtSecondoValore";
            this.txtSecondoValore.Size = new System.Drawing.Size(80, 20);
            this.txtSecondoValore.TabIndex = 21;
            this.txtSecondoValore.TabStop = false;
            this.txtSecondoValore.Tag = "Base";
            this.txtSecondoValore.Visible = false;
            // 
            // txtPrimoValore
            // 
            this.txtPrimoValore.Enabled = false;
            this.txtPrimoValore.Location = new System.Drawing.Point(492, 49);
            this.txtPrimoValore.Name = "txtPrimoValore";
            this.txtPrimoValore.Size = new System.Drawing.Size(80, 20);
            this.txtPrimoValore.TabIndex = 20;
            this.txtPrimoValore.TabStop = false;
            this.txtPrimoValore.Tag = "Base";
            this.txtPrimoValore.Visible = false;
            // 
            // ddlSecondoOperatore
            // 
            this.ddlSecondoOperatore.DropDownAnimationEnabled = true;
            this.ddlSecondoOperatore.Location = new System.Drawing.Point(587, 49);
            this.ddlSecondoOperatore.Name = "ddlSecondoOperatore";
            this.ddlSecondoOperatore.ShowImageInEditorArea = true;
            this.ddlSecondoOperatore.Size = new System.Drawing.Size(74, 16);
            this.ddlSecondoOperatore.TabIndex = 19;
            this.ddlSecondoOperatore.Tag = "Base";
            this.ddlSecondoOperatore.Visible = false;
            // 
            // ddlPrimoOperatore
            // 
            this.ddlPrimoOperatore.DropDownAnimationEnabled = true;
            this.ddlPrimoOperatore.Location = new System.Drawing.Point(412, 49);
            this.ddlPrimoOperatore.Name = "ddlPrimoOperatore";
            this.ddlPrimoOperatore.ShowImageInEditorArea = true;
            this.ddlPrimoOperatore.Size = new System.Drawing.Size(74, 16);
            this.ddlPrimoOperatore.TabIndex = 18;
            this.ddlPrimoOperatore.Tag = "Base";
            this.ddlPrimoOperatore.Visible = false;
            // 
            // chkFiltro
            // 
            this.chkFiltro.Location = new System.Drawing.Point(12, 48);
            this.chkFiltro.Name = "chkFiltro";
            this.chkFiltro.Size = new System.Drawing.Size(27, 16);
            this.chkFiltro.TabIndex = 11;
            this.chkFiltro.Tag = "Base";
            this.chkFiltro.Text = "1";
            this.chkFiltro.Visible = false;
            // 
            // ddlMetadato
            // 
            this.ddlMetadato.DropDownAnimationEnabled = true;
            this.ddlMetadato.Location = new System.Drawing.Point(211, 49);
            this.ddlMetadato.Name = "ddlMetadato";
            this.ddlMetadato.ShowImageInEditorArea = true;
            this.ddlMetadato.Size = new System.Drawing.Size(195, 16);
            this.ddlMetadato.TabIndex = 9;
            this.ddlMetadato.Tag = "Base";
            this.ddlMetadato.Visible = false;
            // 
            // ddlCampoSistema
            // 
            this.ddlCampoSistema.DropDownAnimationEnabled = true;
            this.ddlCampoSistema.Location = new System.Drawing.Point(211, 71);
            this.ddlCampoSistema.Name = "ddlCampoSistema";
            this.ddlCampoSistema.ShowImageInEditorArea = true;
            this.ddlCampoSistema.Size = new System.Drawing.Size(195, 16);
            this.ddlCampoSistema.TabIndex = 8;
            this.ddlCampoSistema.Tag = "Base";
            this.ddlCampoSistema.Visible = false;
            // 
            // lblMetadato
            // 
            this.lblMetadato.BackColor = System.Drawing.Color.Transparent;
            this.lblMetadato.Location = new System.Drawing.Point(211, 21);
            this.lblMetadato.Name = "lblMetadato";
            this.lblMetadato.Size = new System.Drawing.Size(200, 16);
            this.lblMetadato.TabIndex = 6;
            this.lblMetadato.Tag = "Base";
            this.lblMetadato.Text = "Metadato / Campo sistema / Categoria";
            this.lblMetadato.ThemeName = "ThemeBF";
            // 
            // ddlRicercaRiga
            // 
            this.ddlRicercaRiga.DropDownAnimationEnabled = true;
            this.ddlRicercaRiga.Location = new System.Drawing.Point(77, 49);
            this.ddlRicercaRiga.Name = "ddlRicercaRiga";
            this.ddlRicercaRiga.ShowImageInEditorArea = true;
            this.ddlRicercaRiga.Size = new System.Drawing.Size(114, 16);
            this.ddlRicercaRiga.TabIndex = 4;
            this.ddlRicercaRiga.Tag = "Base";
            this.ddlRicercaRiga.Visible = false;
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(77, 21);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(48, 16);
            this.radLabel3.TabIndex = 1;
            this.radLabel3.Tag = "Base";
            this.radLabel3.Text = "Ricerca:";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // splitPanel4
            // 
            this.splitPanel4.Controls.Add(this.grdRisultatiRicercaEstesa);
            this.splitPanel4.Location = new System.Drawing.Point(0, 255);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(832, 181);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.008152174F);
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 81);
            this.splitPanel4.TabIndex = 3;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // grdRisultatiRicercaEstesa
            // 
            this.grdRisultatiRicercaEstesa.AutoSizeRows = true;
            this.grdRisultatiRicercaEstesa.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRisultatiRicercaEstesa.Location = new System.Drawing.Point(0, 0);
            // 
            // grdRisultatiRicercaEstesa
            // 
            this.grdRisultatiRicercaEstesa.MasterTemplate.AllowAddNewRow = false;
            gridViewDecimalColumn1.DataType = typeof(int);
            gridViewDecimalColumn1.FieldName = "codCategoria";
            gridViewDecimalColumn1.FormatString = "";
            gridViewDecimalColumn1.HeaderText = "Codice  categoria";
            gridViewDecimalColumn1.IsAutoGenerated = true;
            gridViewDecimalColumn1.Name = "codCategoria";
            gridViewDecimalColumn1.Width = 247;
            gridViewTextBoxColumn1.FieldName = "Categoria";
            gridViewTextBoxColumn1.HeaderText = "Categoria";
            gridViewTextBoxColumn1.Name = "Categoria";
            gridViewTextBoxColumn1.Width = 74;
            gridViewDecimalColumn2.DataType = typeof(int);
            gridViewDecimalColumn2.FieldName = "numElementiTrovati";
            gridViewDecimalColumn2.FormatString = "";
            gridViewDecimalColumn2.HeaderText = "Num. elementi trovati";
            gridViewDecimalColumn2.IsAutoGenerated = true;
            gridViewDecimalColumn2.Name = "numElementiTrovati";
            gridViewDecimalColumn2.Width = 247;
            gridViewTextBoxColumn2.FieldName = "Dettaglio";
            gridViewTextBoxColumn2.FormatString = "";
            gridViewTextBoxColumn2.HeaderText = "Dettaglio";
            gridViewTextBoxColumn2.IsAutoGenerated = true;
            gridViewTextBoxColumn2.Name = "Dettaglio";
            gridViewTextBoxColumn2.Width = 247;
            this.grdRisultatiRicercaEstesa.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewDecimalColumn1,
            gridViewTextBoxColumn1,
            gridViewDecimalColumn2,
            gridViewTextBoxColumn2});
            this.grdRisultatiRicercaEstesa.MasterTemplate.EnableFiltering = true;
            this.grdRisultatiRicercaEstesa.Name = "grdRisultatiRicercaEstesa";
            this.grdRisultatiRicercaEstesa.ReadOnly = true;
            this.grdRisultatiRicercaEstesa.Size = new System.Drawing.Size(832, 181);
            this.grdRisultatiRicercaEstesa.TabIndex = 0;
            this.grdRisultatiRicercaEstesa.Text = "radGridView1";
            this.grdRisultatiRicercaEstesa.Click += new System.EventHandler(this.grdRisultatiRicercaEstesa_Click);
            this.grdRisultatiRicercaEstesa.DoubleClick += new System.EventHandler(this.grdRisultatiRicercaEstesa_DoubleClick);
            this.grdRisultatiRicercaEstesa.Resize += new System.EventHandler(this.grdRisultatiRicercaEstesa_Resize);
            // 
            // ckScaduti
            // 
            this.ckScaduti.BackColor = System.Drawing.Color.Transparent;
            this.ckScaduti.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.ckScaduti.Location = new System.Drawing.Point(397, 21);
            this.ckScaduti.Name = "ckScaduti";
            this.ckScaduti.Size = new System.Drawing.Size(190, 16);
            this.ckScaduti.TabIndex = 7;
            this.ckScaduti.Text = "Visualizza solo documenti scaduti";
            this.ckScaduti.ThemeName = "ThemeBF";
            // 
            // frmRicercaEstesa
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(832, 436);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmRicercaEstesa";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "RICERCA ESTESA";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmRicercaEstesa_FormClosed);
            this.Load += new System.EventHandler(this.frmRicercaEstesa_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnChiudiApriFiltro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaVersioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtQuery)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTipoFiltro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRicerche)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNuovaRicerca)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdFiltro1)).EndInit();
            this.grdFiltro1.ResumeLayout(false);
            this.grdFiltro1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnTipoProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnEliminaRiga)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lvCategorie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSecondoValore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPrimoValore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlSecondoOperatore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlPrimoOperatore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkFiltro)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlCampoSistema)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRicercaRiga)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultatiRicercaEstesa.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultatiRicercaEstesa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ckScaduti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        private Telerik.WinControls.UI.RadMenuItem btnNuovaRicerca;
        private Telerik.WinControls.UI.RadMenuItem btnAddRiga;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaRicerca;
        private Telerik.WinControls.UI.RadMenuItem btnElaboraRicerca;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.SplitPanel splitPanel3;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadDropDownList ddlRicerche;
        private Telerik.WinControls.UI.RadTextBox txtNuovaRicerca;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadDropDownList ddlTipoFiltro;
        private Telerik.WinControls.UI.RadTextBox txtQuery;
        private Telerik.WinControls.UI.RadDropDownList ddlRicercaRiga;
        private Telerik.WinControls.UI.RadGroupBox grdFiltro1;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadDropDownList ddlCampoSistema;
        private Telerik.WinControls.UI.RadDropDownList ddlMetadato;
        private Telerik.WinControls.UI.RadCheckBox chkFiltro;
        private Telerik.WinControls.UI.RadTextBox txtSecondoValore;
        private Telerik.WinControls.UI.RadTextBox txtPrimoValore;
        private Telerik.WinControls.UI.RadDropDownList ddlSecondoOperatore;
        private Telerik.WinControls.UI.RadDropDownList ddlPrimoOperatore;
        private Telerik.WinControls.UI.RadLabel lblMetadato;
        private Telerik.WinControls.UI.RadListView lvCategorie;
        private Telerik.WinControls.UI.RadButton btnCategorie;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadButton btnEliminaRiga;
        private Telerik.WinControls.UI.RadMenuItem btnAnnulla;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaRicerca;
        private Telerik.WinControls.UI.RadGridView grdRisultatiRicercaEstesa;
        private Telerik.WinControls.UI.RadCheckBox chkVisualizzaVersioni;
        private Telerik.WinControls.UI.RadButton btnChiudiApriFiltro;
        private Telerik.WinControls.UI.RadMenuItem btnExportRisultati;
        private Telerik.WinControls.UI.RadButton btnTipoProtocollo;
        private Telerik.WinControls.UI.RadCheckBox ckScaduti;
        #endregion
    }
}
