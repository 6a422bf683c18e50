/*
 * Searches fascicoli with the user's filters and shows them in a grid. The constructor picks one
 * of three modes: plain picking, where codes come back in Fascicoli; associating with one caller
 * document; or associating with a list of documents. Every filter control leads to Ricerca, which
 * builds ClsFiltroGenerico entries, applies the saved grid layout and calls LoadGriglia to fetch
 * and bind TestaFascicolo rows. In the association modes the Associato column is editable:
 * ValueChanging blocks edits on locked rows, and ValueChanged keeps the collection returned by
 * GetB_Ass in step with the ticks. btnSeleziona then either collects the selected codes or writes
 * the associations back through Aggiorna before closing.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frmRicercaFascicolo : TelerikBase
    {
        private const string NomeClasse = "frmRicercaFascicolo";
        /// <summary>
        /// Copy of the RicercaAutomaticamenteFascicoli parameter; when true, every filter control
        /// change reruns Ricerca. It is kept false while CaricaCombo fills the combos, so their
        /// initial selections do not start searches.
        /// </summary>
        private bool paramRicercaAutomatica = false;
        /// <summary>
        /// Codes of the picked fascicoli, appended by SelezionaFascicoli. btnChiudi replaces it
        /// with an empty list, so closing without choosing leaves nothing selected.
        /// </summary>
        public List<int> Fascicoli = new List<int>();
        /// <summary>
        /// Document whose associations are edited in single-document mode. It is null with the
        /// other two constructors, and that null drives most of the branching below.
        /// </summary>
        ClsDocumento docChiamante;
        /// <summary>
        /// Filled by LoadLayoutPersonalizzato through ref; on close the layout is saved only when
        /// this is not an empty string.
        /// </summary>
        string ID_Key_Griglia_Layout;
        /// <summary>
        /// Set by every constructor; when true, opening the viewer leaves this form open.
        /// </summary>
        bool FromSDK; //Indica se la udc viene usata dall'SDK

        /// <summary>
        /// Listai dei Documenti che arriva dall'esterno
        /// per instaurare associazioni eventualmente.
        /// </summary>
        List<Documento> listaDocumenti = new List<Documento>();
        /// <summary>
        /// Sono le associazioni di tutti i docuemnti.
        /// La cui particolartià è che i fascicoli sono tutti uguali.
        /// </summary>
        CorpoFascicoli_Collection FascicoliAss = new CorpoFascicoli_Collection();
        /// <summary>
        /// Guard read at the top of Ricerca. setDataTimer clears it while writing the date pickers,
        /// because their ValueChanged handlers would otherwise start searches during setup.
        /// </summary>
        bool bAttivaRicerca = true;
        IContainer components;
        /// <summary>
        /// MDI parent given to the viewer opened by btnVisualizzaFascicolo; it stays null with the
        /// first constructor.
        /// </summary>
        Form MdiPrincipale;
        RadSplitContainer radSplitContainer1;
        SplitPanel splitPanel1;
        SplitPanel splitPanel2;
        RadLabel lblFiltroDocumenti;
        RadDropDownList ddlFiltroDocumento;
        RadLabel radLabel9;
        RadLabel radLabel8;
        RadDropDownList ddlRiferimento3;
        RadTextBox txtRiferimento3;
        RadLabel radLabel10;
        RadDropDownList ddlRiferimento2;
        RadTextBox txtRiferimento2;
        RadDropDownList ddlRiferimento1;
        RadTextBox txtRiferimento1;
        RadDropDownList ddlNote;
        RadDropDownList ddlDataChiusura;
        RadDropDownList ddlDataApertura;
        RadDropDownList ddlFascicolo1;
        RadLabel radLabel6;
        RadTextBox txtNote;
        RadDateTimePicker dtDataChiusura2;
        RadDateTimePicker dtDataChiusura;
        RadDateTimePicker dtDataApertura2;
        RadTextBox txtFascicolo;
        RadLabel radLabel7;
        RadLabel radLabel2;
        RadLabel radLabel1;
        RadDateTimePicker dtDataApertura;
        SplitPanel splitPanel3;
        private RadCommandBar radCommandBar1;
        private CommandBarRowElement commandBarRowElement1;
        private CommandBarStripElement commandBarStripElement3;
        private CommandBarStripElement commandBarStripElement1;
        private CommandBarButton btnConferma;
        private CommandBarButton btnAzzeraFiltri;
        private CommandBarButton btnAlimenta;
        private CommandBarButton btnAggiornaRicerca;
        private CommandBarButton btnAnnulla;
        private CommandBarStripElement commandBarStripElement2;
        private CommandBarButton commandBarButton1;
        private CommandBarButton commandBarButton2;
        private CommandBarButton commandBarButton3;
        private CommandBarButton commandBarButton4;
        private CommandBarButton commandBarButton5;
        RadDropDownList ddlDataAperturaA;
        RadDropDownList ddlDataChiusuraA;
        CommandBarButton btnSeleziona;
        private CommandBarButton btnFiltro;
        private CommandBarButton btnRimuovifiltro;
        private CommandBarButton btnChiudi;
        private CommandBarButton btnNuovoFascicolo;
        private RadPanel pUserControl;
        private UcFascicoli ucFascicoli1;
        private RadPanel pGriglia;
        private RadGridView grdRisultati;
        private CommandBarButton btnVisualizzaFascicolo;
        private RadCheckBox chkBloccato;
        private RadCheckBox chkCompleto;
        private Telerik.WinControls.RootRadElement object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae;
        private RadTextBox txtVisibili;
        private RadLabel radLabel5;
        private RadTextBox txtNumeroFiltrati;
        private RadLabel radLabel4;
        private RadTextBox txtTop;
        private RadLabel radLabel3;

        /// <summary>
        /// Plain picking mode: the New and View buttons are disabled and there is no document.
        /// listaDocumenti stays the empty list from its initializer, so LoadGriglia drops the
        /// Associato column and Ricerca uses layout key 2.
        /// </summary>
        public frmRicercaFascicolo(bool bSdk)
        {
            InitializeComponent();

            grdRisultati.TableElement.Text = "Nessun dato da visualizzare";
            this.btnNuovoFascicolo.Enabled = false;
            this.btnVisualizzaFascicolo.Enabled = false;
            CaricaCombo();
            // The pickers start at today's date. This matters only once a date operator is chosen,
            // since an empty operator adds no date filter.
            setDataTimer();
            FromSDK = bSdk;
            // The grid layout is saved on close by frmRicercaFascicolo_FormClosed.
            FormClosed += new FormClosedEventHandler(frmRicercaFascicolo_FormClosed);
        }

        /// <summary>
        /// Bulk mode for a list of documents: ticks in the Associato column collect in
        /// FascicoliAss, and btnSeleziona applies them to every document. docChiamante is null, so
        /// CaricaFiltrodocumento preselects Tutti.
        /// </summary>
        public frmRicercaFascicolo(List<Documento> _listaDocumenti, Form _MdiPrincipale, bool bSdk)
        {
            InitializeComponent();
            this.btnNuovoFascicolo.Enabled = true;
            this.btnVisualizzaFascicolo.Enabled = true;

            MdiPrincipale = _MdiPrincipale;
            grdRisultati.TableElement.Text = "Nessun dato da visualizzare";
            CaricaCombo();
            grdRisultati.MultiSelect = true;
            ddlFiltroDocumento.Visible = true;
            lblFiltroDocumenti.Visible = true;
            // With a non-empty list, LoadGriglia keeps Associato editable and GetB_Ass hands out
            // FascicoliAss. An empty list behaves like the first constructor, except for the
            // enabled buttons and layout key 1.
            listaDocumenti = _listaDocumenti;

            setDataTimer();

            // The document filter ends up hidden, so Ricerca never builds an IN or NOT IN
            // restriction in this mode.
            lblFiltroDocumenti.Visible = false;
            ddlFiltroDocumento.Visible = false;
            docChiamante = null;
            FromSDK = bSdk;
            FormClosed += new FormClosedEventHandler(frmRicercaFascicolo_FormClosed);
        }

        /// <param name="bSdk">true se chiamata dal SDK</param>
        public frmRicercaFascicolo(ClsDocumento docCorrente, Form _MdiPrincipale, bool bSdk)
        {
            InitializeComponent();
            this.btnNuovoFascicolo.Enabled = true;
            this.btnVisualizzaFascicolo.Enabled = true;

            MdiPrincipale = _MdiPrincipale;
            grdRisultati.TableElement.Text = "Nessun dato da visualizzare";
            // The document is stored before CaricaCombo so that CaricaFiltrodocumento preselects
            // the DOC entry. The first search is then limited to fascicoli already associated with
            // the document.
            docChiamante = docCorrente;
            CaricaCombo();
            grdRisultati.MultiSelect = true;
            // The document filter stays visible only in this constructor, which is the only case
            // where Ricerca reads it.
            ddlFiltroDocumento.Visible = true;
            lblFiltroDocumenti.Visible = true;
            FromSDK = bSdk;
            setDataTimer();

            FormClosed += new FormClosedEventHandler(frmRicercaFascicolo_FormClosed);
        }

        /// <summary>
        /// Puts today's date into all four pickers with searching disabled, then enables it again.
        /// Without this, the pickers' ValueChanged would run Ricerca once per write when automatic
        /// search is on.
        /// </summary>
        private void setDataTimer()
        {
            bAttivaRicerca = false;
            dtDataApertura.Text = DateTime.Now.ToShortDateString();
            dtDataApertura2.Text = DateTime.Now.ToShortDateString();
            dtDataChiusura.Text = DateTime.Now.ToShortDateString();
            dtDataChiusura2.Text = DateTime.Now.ToShortDateString();
            bAttivaRicerca = true;
        }

        /// <summary>
        /// Fills the operator combos and the document filter with paramRicercaAutomatica forced
        /// false, so the selection changes made while filling do not run Ricerca. It then loads the
        /// real flag from the parameters record.
        /// </summary>
        private void CaricaCombo()
        {
            paramRicercaAutomatica = false;
            CaricaComboTesto(ddlFascicolo1);
            CaricaComboTesto(ddlNote);
            CaricaComboTesto(ddlRiferimento1);
            CaricaComboTesto(ddlRiferimento2);
            CaricaComboTesto(ddlRiferimento3);
            CaricaComboData(ddlDataApertura);
            CaricaComboData(ddlDataChiusura);
            this.CaricaFiltrodocumento();
            GestoreFramework.ClsParametri p = GestoreFramework.ClsParametri.GetRecordParametri();
            paramRicercaAutomatica = p.RicercaAutomaticamenteFascicoli;
        }

        /// <summary>
        /// Three fixed entries with the values TUTTI, DOC and NODOC. Ricerca maps DOC to IN and
        /// NODOC to NOT IN over the caller document's fascicolo codes; TUTTI adds no restriction.
        /// </summary>
        private void CaricaFiltrodocumento()
        {
            ddlFiltroDocumento.Items.Clear();
            RadListDataItem el = new RadListDataItem("Tutti", "TUTTI");
            if (docChiamante == null)
            {
                el.Selected = true;
            }
            ddlFiltroDocumento.Items.Add(el);
            el = new RadListDataItem("Fascicoli associati al documento", "DOC");
            if(docChiamante!=null)
            {
                el.Selected = true;
            }
            ddlFiltroDocumento.Items.Add(el);
            el = new RadListDataItem("Fascicoli non associati al documento", "NODOC");
            ddlFiltroDocumento.Items.Add(el);
        }

        /// <summary>
        /// Text operators, with contiene preselected. Ricerca copies the trimmed text of the chosen
        /// item into ClsFiltroGenerico.Operatore, so these item texts are the operator codes passed
        /// on.
        /// </summary>
        private void CaricaComboTesto(RadDropDownList ddl)
        {
            ddl.Items.Clear();
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            RadListDataItem el = new RadListDataItem("contiene", "contiene");
            el.Selected = true;
            ddl.Items.Add(el);
            ddl.Items.Add(new RadListDataItem("non contiene", "non contiene"));
            ddl.Items.Add(new RadListDataItem("", ""));
        }

        /// <summary>
        /// Date operators with the empty item preselected. Ricerca adds a date filter only when the
        /// combo text is not empty; da marks a range and reveals the second picker.
        /// </summary>
        private void CaricaComboData(RadDropDownList ddl)
        {
            ddl.Items.Clear();
            RadListDataItem el = new RadListDataItem("", "");
            el.Selected = true;
            ddl.Items.Add(el);
            ddl.Items.Add(new RadListDataItem("=", "="));
            ddl.Items.Add(new RadListDataItem("<", "<"));
            ddl.Items.Add(new RadListDataItem("<=", "<="));
            ddl.Items.Add(new RadListDataItem(">=", ">="));
            ddl.Items.Add(new RadListDataItem(">", ">"));
            ddl.Items.Add(new RadListDataItem("<>", "<>"));
            ddl.Items.Add(new RadListDataItem("da", "da"));
        }

        /// <summary>
        /// Shows the range-end controls only for da. Ricerca later reads their Visible flag to
        /// decide on BETWEEN, so hiding them also turns the range off.
        /// </summary>
        private void ddlDataApertura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (Equals(ddlDataApertura.SelectedValue, "da"))
            {
                ddlDataAperturaA.Visible = true;
                dtDataApertura2.Visible = true;
            }
            else
            {
                ddlDataAperturaA.Visible = false;
                dtDataApertura2.Visible = false;
            }
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        /// <summary>
        /// Same rules as the opening-date handler, applied to the closing date.
        /// </summary>
        private void ddlDataChiusura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (Equals(ddlDataChiusura.SelectedValue, "da"))
            {
                ddlDataChiusuraA.Visible = true;
                dtDataChiusura2.Visible = true;
            }
            else
            {
                ddlDataChiusuraA.Visible = false;
                dtDataChiusura2.Visible = false;
            }
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        /// <summary>
        /// Clears the text filters, checkboxes, date operators and range controls, and empties the
        /// grid. It does not run a search and leaves the text operator combos as they are.
        /// </summary>
        private void btnRimuovifiltro_Click(object sender, EventArgs e)
        {
            txtFascicolo.Text = string.Empty;
            txtNote.Text = string.Empty;
            txtRiferimento1.Text = string.Empty;
            txtRiferimento2.Text = string.Empty;
            txtRiferimento3.Text = string.Empty;
            ddlDataAperturaA.Visible = false;
            dtDataApertura2.Visible = false;
            ddlDataChiusuraA.Visible = false;
            dtDataChiusura2.Visible = false;
            chkBloccato.Checked = false;
            chkCompleto.Checked = false;
            ddlDataApertura.Text = string.Empty;
            ddlDataChiusura.Text = string.Empty;
            grdRisultati.DataSource = null;
            grdRisultati.Rows.Clear();
        }

        /// <summary>
        /// Leaves with an empty result list, discarding any codes appended earlier.
        /// </summary>
        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Fascicoli = new List<int>();
            this.Close();
        }

        private void btnFiltro_Click(object sender, EventArgs e)
        {
            Ricerca();
        }

        /// <summary>
        /// Builds the filter list from the form, chooses the layout, loads the grid and updates the
        /// counters. It returns at once while bAttivaRicerca is false.
        /// </summary>
        private void Ricerca()
        {
            if (!bAttivaRicerca)
            {
                return;
            }

            // The company filter always comes first, so every search is limited to
            // ClsFramework.CodiceDitta. Each further filter is added only when its field is
            // filled.
            List<ClsFiltroGenerico> filtro = new List<ClsFiltroGenerico>();
            ClsFiltroGenerico item = new ClsFiltroGenerico();
            item.NomeFiltro = "CodiceDitta";
            item.Tipo = Tipo.GetTipoGenericByLettera("A");
            item.Operatore = "=";
            item.Valore = ClsFramework.CodiceDitta;
            filtro.Add(item);
            // Text fields are tested after Trim, so blanks alone add no filter, but Valore keeps
            // the untrimmed text. Example: contiene with rossi gives NomeFiltro Descrizione,
            // Operatore contiene, Valore rossi, type A.
            if (txtFascicolo.Text.Trim() != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Descrizione";
                item.Operatore = ddlFascicolo1.Text.Trim();
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                item.Valore = txtFascicolo.Text;
                filtro.Add(item);
            }
            if (txtNote.Text.Trim() != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Note";
                item.Operatore = ddlNote.Text.Trim();
                item.Valore = txtNote.Text;
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtro.Add(item);
            }
            if (txtRiferimento1.Text.Trim() != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Riferimento1";
                item.Operatore = ddlRiferimento1.Text.Trim();
                item.Valore = txtRiferimento1.Text;
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtro.Add(item);
            }
            if (txtRiferimento2.Text.Trim() != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Riferimento2";
                item.Operatore = ddlRiferimento2.Text.Trim();
                item.Valore = txtRiferimento2.Text;
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtro.Add(item);
            }
            if (txtRiferimento3.Text.Trim() != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Riferimento3";
                item.Operatore = ddlRiferimento3.Text.Trim();
                item.Valore = txtRiferimento3.Text;
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtro.Add(item);
            }
            // A checked box filters on the value S. An unchecked box adds nothing, so it means any
            // value rather than only non-locked.
            if (chkBloccato.Checked)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Blocco";
                item.Operatore = "=";
                item.Valore = "S";
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtro.Add(item);
            }
            if (chkCompleto.Checked)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "Completo";
                item.Operatore = "=";
                item.Valore = "S";
                item.Tipo = Tipo.GetTipoGenericByLettera("A");
                filtro.Add(item);
            }
            // Date filters use type D and the picker's short date string, which follows the
            // current culture. When the range combo is visible with a non-empty choice, the
            // operator becomes BETWEEN and Valore2 comes from the second picker. For example, da
            // from 01/03 with a to 31/03 gives DataApertura BETWEEN 01/03 and 31/03. If the range
            // combo is left empty, the operator stays da.
            if (ddlDataApertura.Text != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "DataApertura";
                item.Operatore = ddlDataApertura.Text.Trim();
                item.Tipo = Tipo.GetTipoGenericByLettera("D");
                item.Valore = dtDataApertura.Value.ToShortDateString();
                if ((ddlDataAperturaA.Visible) && (ddlDataAperturaA.Text != string.Empty))
                {
                    item.Valore2 = dtDataApertura2.Value.ToShortDateString();
                    item.Operatore = "BETWEEN";
                }
                filtro.Add(item);
            }
            // The closing date follows the same rules as the opening date.
            if (ddlDataChiusura.Text != string.Empty)
            {
                item = new ClsFiltroGenerico();
                item.NomeFiltro = "DataChiusura";
                item.Operatore = ddlDataChiusura.Text.Trim();
                item.Tipo = Tipo.GetTipoGenericByLettera("D");
                item.Valore = dtDataChiusura.Value.ToShortDateString();
                if ((ddlDataChiusuraA.Visible) && (ddlDataChiusuraA.Text != string.Empty))
                {
                    item.Valore2 = dtDataChiusura2.Value.ToShortDateString();
                    item.Operatore = "BETWEEN";
                }
                filtro.Add(item);
            }

            string elencoFascicoli;
            string elencoOperatoresult;

            elencoFascicoli = string.Empty;
            elencoOperatoresult = string.Empty;
            // The document restriction is built only when the document filter is shown and a
            // caller document exists. Its codes are joined with commas, so codes 3, 7 and 12 give
            // 3,7,12; TUTTI leaves the operator empty.
            if (ddlFiltroDocumento.Visible)
            {
                if (docChiamante != null)
                {
                    if (docChiamante.Fascicolo != null)
                    {
                        foreach (var el in docChiamante.Fascicolo)
                        {
                            if (elencoFascicoli != string.Empty)
                            {
                                elencoFascicoli += ",";
                            }
                            elencoFascicoli += el.CodFascicolo.ToString();
                        }
                    }
                    if (Equals(ddlFiltroDocumento.SelectedValue, "DOC"))
                    {
                        elencoOperatoresult = "IN";
                    }
                    if (Equals(ddlFiltroDocumento.SelectedValue, "NODOC"))
                    {
                        elencoOperatoresult = "NOT IN";
                    }
                }
            }

            // Key 1 is used when New Fascicolo is enabled, which happens in both document-bound
            // constructors, and key 2 otherwise. FormClosed saves under the same rule, so the two
            // kinds of opening keep separate grid layouts.
            if (this.btnNuovoFascicolo.Enabled)
            {
                this.LoadLayoutPersonalizzato(grdRisultati, this.Name, "1", ref ID_Key_Griglia_Layout);
            }
            else
            {
                this.LoadLayoutPersonalizzato(grdRisultati, this.Name, "2", ref ID_Key_Griglia_Layout);
            }
            LoadGriglia(filtro, elencoFascicoli, elencoOperatoresult);
            // Rows.Count feeds the first box, which the designer hides; MasterView.Rows.Count
            // feeds the visible-records box.
            txtNumeroFiltrati.Text = grdRisultati.Rows.Count.ToString();
            txtVisibili.Text = grdRisultati.MasterView.Rows.Count.ToString();
        }

        /// <summary>
        /// Fetches the filtered headers, marks those already associated, binds them and sets up the
        /// Associato column. Any exception ends the load with no message, leaving whatever was
        /// bound before the failure.
        /// </summary>
        private void LoadGriglia(List<ClsFiltroGenerico> filtriImpostati, string elencoFascicoli, string Operatore)
        {
            try
            {
                // A non-numeric txtTop leaves Top at 0; txtTop_TextChanging keeps the text a
                // non-negative integer.
                int Top = 0;
                int.TryParse(txtTop.Text, out Top);
                TestaFascicolo_Collection risultati = TestaFascicolo.GetCollectionFilter(filtriImpostati,
                                                                                         elencoFascicoli,
                                                                                         Operatore, Top);
                // The association source matches GetB_Ass: the caller document's collection, or
                // FascicoliAss when a non-empty document list was given. Because FascicoliAss
                // lives on between searches, ticks made in bulk mode reappear after a new search.
                GestoreFramework.CorpoFascicoli_Collection c = null;
                if (docChiamante != null)
                {
                    c = docChiamante.Fascicolo;
                }
                else if (listaDocumenti != null)
                {
                    if (listaDocumenti.Count > 0)
                    {
                        c = FascicoliAss;
                    }
                }

                if (c != null)
                {
                    foreach (var item in c)
                    {
                        try
                        {
                            // Marks the result whose Codice matches. Associations missing from the
                            // current results are skipped, and a failed lookup affects only its
                            // own entry.
                            TestaFascicolo t = risultati.Find(x => x.Codice == item.CodFascicolo);
                            if (t != null)
                            {
                                t.Associato = true;
                            }
                        }
                        catch
                        {
                        }
                    }
                }

                grdRisultati.DataSource = risultati;
                // Associato is removed when there is nothing to associate with: no caller document
                // and a null or empty document list. Otherwise the grid becomes editable, but only
                // in that column.
                bool bAssocia = true;
                if (docChiamante == null)
                {
                    if (listaDocumenti == null)
                    {
                        grdRisultati.Columns.Remove("Associato");
                        bAssocia = false;
                    }
                    else
                    {
                        if (listaDocumenti.Count == 0)
                        {
                            bAssocia = false;
                            grdRisultati.Columns.Remove("Associato");
                        }
                    }
                }
                if (bAssocia)
                {
                    grdRisultati.AllowEditRow = true;
                    for (int i = 0; i < grdRisultati.Columns.Count; i++)
                    {
                        grdRisultati.Columns[i].ReadOnly = true;
                    }
                    grdRisultati.Columns["Associato"].ReadOnly = false;
                }
                // CodiceDitta is dropped because every row matches the company filter added first.
                if (grdRisultati.Columns.Contains("CodiceDitta"))
                {
                    grdRisultati.Columns.Remove("CodiceDitta");
                }
                grdRisultati.Refresh();
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(grdRisultati);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Appends the code of each selected row to Fascicoli without clearing it first and without
        /// any duplicate check.
        /// </summary>
        private void SelezionaFascicoli()
        {
            foreach (GridViewRowInfo r in grdRisultati.SelectedRows)
            {
                Fascicoli.Add(((TestaFascicolo)r.DataBoundItem).Codice.Value);
            }
        }

        /// <summary>
        /// Confirms the choice in a way that depends on the mode, then closes the form.
        /// </summary>
        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            // When IsComputerAbilitatoModulo reports true for the document module, the not-enabled
            // message is shown and the form stays open with nothing saved.
            ClsSecurity s = new ClsSecurity(null);
            if (s.IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.GestionaleDocumentale))
            {
                ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgAssociaFascicoliNonAbilitato, Utility.ClsStrutture.enumTipoErrore.NonBloccante);
                return;
            }
            // bSel stays true only in plain mode: no caller document and no documents in the list.
            bool bSel = true;
            if (docChiamante != null)
            {
                bSel = false;
            }
            if (listaDocumenti != null)
            {
                if (listaDocumenti.Count > 0)
                {
                    bSel = false;
                }
            }
            if (bSel)
            {
                SelezionaFascicoli();
            }
            else
            {
                // The ticks have already changed docChiamante.Fascicolo in place through GetB_Ass
                // and ValueChanged, so this step only persists it. Aggiorna runs only for a
                // non-null, non-zero IdDocumento; otherwise the form closes with no save and no
                // message.
                if (this.docChiamante != null)
                {
                    if (this.docChiamante.Fascicolo != null)
                    {
                        if (docChiamante.IdDocumento != null)
                        {
                            if (docChiamante.IdDocumento != 0)
                            {
                                if (this.docChiamante.Fascicolo.Aggiorna(docChiamante.IdCategoria.Value, docChiamante.IdDocumento.Value))
                                {
                                    ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgAssociaFascicoli, Utility.ClsStrutture.enumTipoErrore.NonBloccante);
                                }
                                else
                                {
                                    ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgAssociaFascicoliErrore, Utility.ClsStrutture.enumTipoErrore.Bloccante);
                                }
                            }
                        }
                    }
                }
                else
                {
                    // A null or empty FascicoliAss means nothing was ticked; the user is told and
                    // the form stays open.
                    if (this.FascicoliAss == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgSelezionareAlmenoUnFascicolo, Utility.ClsStrutture.enumTipoErrore.Informativo);
                        return;
                    }

                    if (this.FascicoliAss.Count == 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgSelezionareAlmenoUnFascicolo, Utility.ClsStrutture.enumTipoErrore.Informativo);
                        return;
                    }

                    // The confirmation receives the document and fascicolo counts, for example 3
                    // and 2 for three documents and two ticked fascicoli. Any answer other than
                    // Yes keeps the form open.
                    if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.msgFolderAssSelezione, new string[] { this.listaDocumenti.Count.ToString(), this.FascicoliAss.Count.ToString() }) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        return;
                    }

                    bool err = false;
                    // Each document is reloaded and gains only its missing associations; existing
                    // ones are kept, so this step adds and never removes. A failure on one
                    // document sets err, but the loop goes on with the others.
                    foreach (var Documento in listaDocumenti)
                    {
                        try
                        {
                            ClsDocumento doc = ClsDocumento.GetDocumentoById(Documento.idCategoria, Documento.idDocumento, false);
                            if (doc != null)
                            {
                                if (doc.Fascicolo == null)
                                {
                                    doc.Fascicolo = new CorpoFascicoli_Collection();
                                }
                                foreach (var fas in this.FascicoliAss)
                                {
                                    CorpoFascicolo corpoCr = null;
                                    if (doc.Fascicolo != null)
                                    {
                                        if (doc.Fascicolo.Count > 0)
                                        {
                                            try
                                            {
                                                corpoCr = doc.Fascicolo.Find(x => x.CodFascicolo == fas.CodFascicolo);
                                            }
                                            catch (Exception)
                                            { }
                                        }
                                    }
                                    if (corpoCr == null)
                                    {
                                        // A per-document copy is built because entries in
                                        // FascicoliAss carry only the code, company and the N
                                        // flag. The key and category come from the reloaded
                                        // document.
                                        corpoCr = new CorpoFascicolo();
                                        corpoCr.CodFascicolo = fas.CodFascicolo;
                                        corpoCr.ChiaveProspettiva = doc.IdDocumento;
                                        corpoCr.CodCategoria = doc.IdCategoria;
                                        corpoCr.CodiceDitta = GestoreFramework.ClsFramework.CodiceDitta;
                                        corpoCr.DaFascicolazioneAutomatica = "N";
                                        doc.Fascicolo.Add(corpoCr);
                                    }
                                }
                                // Each document is saved once, with all its new associations
                                // together.
                                if (!doc.Fascicolo.Aggiorna(doc.IdCategoria.Value, doc.IdDocumento.Value))
                                {
                                    err = true;
                                }
                            }
                        }
                        catch (Exception)
                        {
                            err = true;
                        }
                    }

                    // One message sums up the outcome for all documents.
                    if (!err)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgAssociaFascicoli, Utility.ClsStrutture.enumTipoErrore.NonBloccante);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgAssociaFascicoliErrore, Utility.ClsStrutture.enumTipoErrore.NonBloccante);
                    }
                }
            }
            // Reached by every branch that did not return early, including after an error message.
            this.Close();
        }

        /// <summary>
        /// A double click picks and closes in plain and bulk modes; in bulk mode it fills Fascicoli
        /// and closes without saving FascicoliAss. With a caller document it does nothing.
        /// </summary>
        private void grdRisultati_CellDoubleClick(object sender, GridViewCellEventArgs e)
        {
            if (docChiamante == null)
            {
                SelezionaFascicoli();
                Close();
            }
        }

        /// <summary>
        /// Sets the record cap from GetTopGriglia, or 0 when it has no value, before the first
        /// search. This load-time search runs even when automatic search is off.
        /// </summary>
        private void frmRicercaFascicolo_Load(object sender, EventArgs e)
        {
            txtTop.Text = "0";
            if (GestoreFramework.ClsParametri.GetTopGriglia().HasValue)
            {
                string top = GestoreFramework.ClsParametri.GetTopGriglia().Value.ToString();
                txtTop.Text = top;
            }
            Ricerca();
        }

        /// <summary>
        /// Saves the grid layout under the same key rule used in Ricerca, so the next opening of
        /// the same kind restores it.
        /// </summary>
        private void frmRicercaFascicolo_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmRicercaFascicolo_FormClosed";
            string _chiamante = GetChiamante(NomeClasse, NomeMetodo);
            if (ID_Key_Griglia_Layout != string.Empty)
            {
                if (btnNuovoFascicolo.Enabled)
                {
                    SaveLayoutPersonalizzatoGriglia(grdRisultati, this.Name, "1");
                }
                else
                {
                    SaveLayoutPersonalizzatoGriglia(grdRisultati, this.Name, "2");
                }
            }
        }

        /// <summary>
        /// Determina se all'apertura è da visualizzare 
        /// da classe chiamante o no.
        /// </summary>
        /// <param name="Fascicoli">associazioni fascicoli che arrivano oppure da creare</param>
        private bool GetB_Ass(ref CorpoFascicoli_Collection Fascicoli)
        {
            // Returns true with Fascicoli set to the caller document's collection, created empty
            // if missing, or to FascicoliAss in bulk mode with a non-empty list. Otherwise it
            // returns false and leaves the argument as passed. Callers edit the returned instance
            // directly, so changes reach the document or FascicoliAss.
            bool bAss = false;
            if (docChiamante != null)
            {
                if (docChiamante.Fascicolo == null)
                {
                    docChiamante.Fascicolo = new CorpoFascicoli_Collection();
                }
                Fascicoli = docChiamante.Fascicolo;
                bAss = true;
            }
            else if (listaDocumenti != null)
            {
                if (listaDocumenti.Count > 0)
                {
                    Fascicoli = FascicoliAss;
                    bAss = true;
                }
            }
            return bAss;
        }

        private void splitPanel2_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Swaps the grid for the fascicolo editor, prepared for a new entry. In bulk and plain
        /// modes Documento is set to null.
        /// </summary>
        private void btnNuovoFascicolo_Click(object sender, EventArgs e)
        {
            ucFascicoli1.Documento = this.docChiamante;
            ucFascicoli1.SetControlliForNewFascicolo();
            this.pUserControl.Visible = true;
            this.pGriglia.Visible = false;
        }

        /// <summary>
        /// After a change the results are reloaded and the grid is shown again. When the editor
        /// held a document, that document is disposed and the search form closes too.
        /// </summary>
        private void ucFascicoli1_currentFascicoloChanged(object sender, EventArgs e)
        {
            Ricerca();
            this.pUserControl.Visible = false;
            this.pGriglia.Visible = true;
            if(ucFascicoli1.Documento!=null)
            {
                ucFascicoli1.Documento.Dispose();
                this.Close();
            }
        }

        /// <summary>
        /// Cancelling the editor follows the same close rule as a change, but without reloading.
        /// </summary>
        private void ucFascicoli1_closedUc(object sender, EventArgs e)
        {
            this.pUserControl.Visible = false;
            this.pGriglia.Visible = true;
            if (ucFascicoli1.Documento != null)
            {
                ucFascicoli1.Documento.Dispose();
                this.Close();
            }
        }

        /// <summary>
        /// An insert keeps the form open and reloads, so the new fascicolo appears in the grid.
        /// </summary>
        private void ucFascicoli1_currentFascicoloInserted(object sender, EventArgs e)
        {
            Ricerca();
            this.pUserControl.Visible = false;
            this.pGriglia.Visible = true;
        }

        /// <summary>
        /// Shared by all the filter text boxes; with automatic search on, it searches on every
        /// keystroke.
        /// </summary>
        private void txt_TextChanged(object sender, EventArgs e)
        {
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        /// <summary>
        /// Shared by the text operator combos, the range combos and the document filter.
        /// </summary>
        private void ddl_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        /// <summary>
        /// Also fires for the writes made in setDataTimer, where bAttivaRicerca stops the search.
        /// </summary>
        private void dt_ValueChanged(object sender, EventArgs e)
        {
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        /// <summary>
        /// Opens the viewer for the current row, or for the first selected row when there is none,
        /// as an MDI child of MdiPrincipale. Outside SDK use the search form closes once the viewer
        /// is open; with no row, the user is asked to pick one.
        /// </summary>
        private void btnVisualizzaFascicolo_Click(object sender, EventArgs e)
        {
            try
            {
                bool bOk = false;
                TestaFascicolo testa = null;
                if (grdRisultati.CurrentRow != null)
                {
                    testa = (TestaFascicolo)grdRisultati.CurrentRow.DataBoundItem;
                    bOk = true;
                }
                if (!bOk)
                {
                    foreach (GridViewRowInfo r in grdRisultati.SelectedRows)
                    {
                        testa = (TestaFascicolo)r.DataBoundItem;
                        bOk = true;
                        break;
                    }
                }
                if (testa != null)
                {
                    frm_Visualizzatore l = new frm_Visualizzatore(Utility.ClsStrutture.FormChiamante.Fascicolo, testa);
                    l.MdiParent = MdiPrincipale;
                    l.WindowState = FormWindowState.Normal;
                    l.Show();
                    l.Focus();
                    l.Activate();
                }
                if (!bOk)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgSelezionareAlmenoUnFascicolo, Utility.ClsStrutture.enumTipoErrore.Informativo);
                }
                else if (!FromSDK)
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, string.Empty, clsErrori.enumTipoErrore.msgModificaFascicoliAttivitaErrore, Utility.ClsStrutture.enumTipoErrore.Bloccante, new string[] { ex.ToString() });
            }
        }

        /// <summary>
        /// Checkbox toggles rerun the search only when automatic search is on.
        /// </summary>
        private void chkCompleto_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        private void chkBloccato_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (paramRicercaAutomatica)
            {
                Ricerca();
            }
        }

        /// <summary>
        /// In the association modes, cancels a checkbox edit on a row whose Blocco is true, so
        /// locked fascicoli keep their association state.
        /// </summary>
        private void grdRisultati_ValueChanging(object sender, ValueChangingEventArgs e)
        {
            CorpoFascicoli_Collection Fascicoli;
            Fascicoli = new CorpoFascicoli_Collection();
            if (GetB_Ass(ref Fascicoli))
            {
                if (grdRisultati.ActiveEditor is RadCheckBoxEditor)
                {
                    TestaFascicolo t = (TestaFascicolo)grdRisultati.CurrentRow.DataBoundItem;
                    if (t != null)
                    {
                        if (t.Blocco == true)
                        {
                            e.Cancel = true;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Rejects any text that is not an integer or is negative. An empty box also fails
        /// TryParse, so the field can be overwritten but never cleared. Unexpected errors are
        /// reported as blocking.
        /// </summary>
        private void txtTop_TextChanging(object sender, TextChangingEventArgs e)
        {
            NomeMetodo = "txtTop_TextChanging";
            string _chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int num = -1;
                if (int.TryParse(e.NewValue, out num))
                {
                    if (num < 0)
                    {
                        e.Cancel = true;
                    }
                }
                else
                {
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, _chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        ///Clean up any resources being used.
        ///</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout: a horizontal split with the command bar on top, the filter fields in
        /// the middle, and at the bottom the grid panel with the hidden fascicolo editor panel in
        /// the same place. It also wires the events: filter text boxes to txt_TextChanged, most
        /// combos to ddl_SelectedIndexChanged, the two date operator combos to their own handlers,
        /// and the grid to ValueChanging, ValueChanged and CellDoubleClick.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRicercaFascicolo));
            Telerik.WinControls.UI.RadListDataItem radListDataItem1 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.RadListDataItem radListDataItem2 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.RadListDataItem radListDataItem3 = new Telerik.WinControls.UI.RadListDataItem();
            Telerik.WinControls.UI.RadListDataItem radListDataItem4 = new Telerik.WinControls.UI.RadListDataItem();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.radCommandBar1 = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSeleziona = new Telerik.WinControls.UI.CommandBarButton();
            this.btnFiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRimuovifiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.btnNuovoFascicolo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnVisualizzaFascicolo = new Telerik.WinControls.UI.CommandBarButton();
            this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.txtNumeroFiltrati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtRiferimento2 = new Telerik.WinControls.UI.RadTextBox();
            this.chkBloccato = new Telerik.WinControls.UI.RadCheckBox();
            this.chkCompleto = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlDataChiusuraA = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDataAperturaA = new Telerik.WinControls.UI.RadDropDownList();
            this.lblFiltroDocumenti = new Telerik.WinControls.UI.RadLabel();
            this.ddlFiltroDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel9 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel8 = new Telerik.WinControls.UI.RadLabel();
            this.ddlRiferimento3 = new Telerik.WinControls.UI.RadDropDownList();
            this.txtRiferimento3 = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel10 = new Telerik.WinControls.UI.RadLabel();
            this.ddlRiferimento2 = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlRiferimento1 = new Telerik.WinControls.UI.RadDropDownList();
            this.txtRiferimento1 = new Telerik.WinControls.UI.RadTextBox();
            this.ddlNote = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDataChiusura = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlDataApertura = new Telerik.WinControls.UI.RadDropDownList();
            this.ddlFascicolo1 = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel6 = new Telerik.WinControls.UI.RadLabel();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.dtDataChiusura2 = new Telerik.WinControls.UI.RadDateTimePicker();
            this.dtDataChiusura = new Telerik.WinControls.UI.RadDateTimePicker();
            this.dtDataApertura2 = new Telerik.WinControls.UI.RadDateTimePicker();
            this.txtFascicolo = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.dtDataApertura = new Telerik.WinControls.UI.RadDateTimePicker();
            this.splitPanel3 = new Telerik.WinControls.UI.SplitPanel();
            this.pUserControl = new Telerik.WinControls.UI.RadPanel();
            this.ucFascicoli1 = new UcFascicoli();
            this.pGriglia = new Telerik.WinControls.UI.RadPanel();
            this.grdRisultati = new Telerik.WinControls.UI.RadGridView();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnConferma = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAzzeraFiltri = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAlimenta = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAggiornaRicerca = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAnnulla = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement2 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarButton1 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton2 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton3 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton4 = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarButton5 = new Telerik.WinControls.UI.CommandBarButton();
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae = new Telerik.WinControls.RootRadElement();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCompleto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusuraA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataAperturaA)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFiltroDocumenti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFiltroDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataApertura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicolo1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).BeginInit();
            this.splitPanel3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pUserControl)).BeginInit();
            this.pUserControl.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pGriglia)).BeginInit();
            this.pGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati.MasterTemplate)).BeginInit();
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
            this.radSplitContainer1.Size = new System.Drawing.Size(759, 582);
            this.radSplitContainer1.TabIndex = 51;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            this.radSplitContainer1.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radCommandBar1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(759, 34);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.2743056F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -165);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // radCommandBar1
            // 
            this.radCommandBar1.AutoSize = true;
            this.radCommandBar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radCommandBar1.Location = new System.Drawing.Point(0, 0);
            this.radCommandBar1.Name = "radCommandBar1";
            this.radCommandBar1.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1});
            this.radCommandBar1.Size = new System.Drawing.Size(759, 33);
            this.radCommandBar1.TabIndex = 0;
            this.radCommandBar1.Text = "radCommandBar1";
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.DisplayName = null;
            // 
            // 
            // 
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement3});
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement3";
            this.commandBarStripElement3.FloatingForm = null;
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSeleziona,
            this.btnFiltro,
            this.btnRimuovifiltro,
            this.btnNuovoFascicolo,
            this.btnVisualizzaFascicolo,
            this.btnChiudi});
            this.commandBarStripElement3.Name = "commandBarStripElement3";
            this.commandBarStripElement3.Text = "";
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.AccessibleDescription = "Seleziona";
            this.btnSeleziona.AccessibleName = "Seleziona";
            this.btnSeleziona.DisplayName = "Seleziona";
            this.btnSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnSeleziona.Image")));
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Tag = "Salva ed esci";
            this.btnSeleziona.Text = "Salva ed esci";
            this.btnSeleziona.ToolTipText = "Salva ed esci";
            this.btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSeleziona.Click += new System.EventHandler(this.btnSeleziona_Click);
            // 
            // btnFiltro
            // 
            this.btnFiltro.AccessibleDescription = "Filtro";
            this.btnFiltro.AccessibleName = "Filtro";
            this.btnFiltro.DisplayName = "Filtro";
            this.btnFiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltro.Image")));
            this.btnFiltro.Name = "btnFiltro";
            this.btnFiltro.Tag = "Applica Filtri";
            this.btnFiltro.Text = "Applica Filtri";
            this.btnFiltro.ToolTipText = "Applica Filtri";
            this.btnFiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnFiltro.Click += new System.EventHandler(this.btnFiltro_Click);
            // 
            // btnRimuovifiltro
            // 
            this.btnRimuovifiltro.AccessibleDescription = "Rimuovi filtro";
            this.btnRimuovifiltro.AccessibleName = "Rimuovi filtro";
            this.btnRimuovifiltro.AutoSize = false;
            this.btnRimuovifiltro.Bounds = new System.Drawing.Rectangle(0, 0, 25, 26);
            this.btnRimuovifiltro.DisplayName = "Rimuovi filtro";
            this.btnRimuovifiltro.DrawText = false;
            this.btnRimuovifiltro.Image = ((System.Drawing.Image)(resources.GetObject("btnRimuovifiltro.Image")));
            this.btnRimuovifiltro.Name = "btnRimuovifiltro";
            this.btnRimuovifiltro.Tag = "Rimuovi Filtri";
            this.btnRimuovifiltro.Text = "Rimuovi Filtri";
            this.btnRimuovifiltro.ToolTipText = "Rimuovi Filtri";
            this.btnRimuovifiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRimuovifiltro.Click += new System.EventHandler(this.btnRimuovifiltro_Click);
            // 
            // btnNuovoFascicolo
            // 
            this.btnNuovoFascicolo.AccessibleDescription = "NuovoFascicolo";
            this.btnNuovoFascicolo.AccessibleName = "NuovoFascicolo";
            this.btnNuovoFascicolo.DisplayName = "commandBarButton6";
            this.btnNuovoFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovoFascicolo.Image")));
            this.btnNuovoFascicolo.Name = "btnNuovoFascicolo";
            this.btnNuovoFascicolo.Text = "Fascicoli";
            this.btnNuovoFascicolo.ToolTipText = "Nuovo Fascicolo";
            this.btnNuovoFascicolo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovoFascicolo.Click += new System.EventHandler(this.btnNuovoFascicolo_Click);
            // 
            // btnVisualizzaFascicolo
            // 
            this.btnVisualizzaFascicolo.AccessibleDescription = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.AccessibleName = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.DisplayName = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.Image = ((System.Drawing.Image)(resources.GetObject("btnVisualizzaFascicolo.Image")));
            this.btnVisualizzaFascicolo.Name = "btnVisualizzaFascicolo";
            this.btnVisualizzaFascicolo.Text = "Visualizza Fascicolo";
            this.btnVisualizzaFascicolo.ToolTipText = "Visualizza  Fascicolo";
            this.btnVisualizzaFascicolo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnVisualizzaFascicolo.Click += new System.EventHandler(this.btnVisualizzaFascicolo_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.AccessibleDescription = "Chiudi";
            this.btnChiudi.AccessibleName = "Chiudi";
            this.btnChiudi.AutoSize = true;
            this.btnChiudi.DisplayName = "Chiudi";
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Text = "Chiudi";
            this.btnChiudi.ToolTipText = "Esci";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.txtVisibili);
            this.splitPanel2.Controls.Add(this.radLabel5);
            this.splitPanel2.Controls.Add(this.txtNumeroFiltrati);
            this.splitPanel2.Controls.Add(this.radLabel4);
            this.splitPanel2.Controls.Add(this.txtTop);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.txtRiferimento2);
            this.splitPanel2.Controls.Add(this.chkBloccato);
            this.splitPanel2.Controls.Add(this.chkCompleto);
            this.splitPanel2.Controls.Add(this.ddlDataChiusuraA);
            this.splitPanel2.Controls.Add(this.ddlDataAperturaA);
            this.splitPanel2.Controls.Add(this.lblFiltroDocumenti);
            this.splitPanel2.Controls.Add(this.ddlFiltroDocumento);
            this.splitPanel2.Controls.Add(this.radLabel9);
            this.splitPanel2.Controls.Add(this.radLabel8);
            this.splitPanel2.Controls.Add(this.ddlRiferimento3);
            this.splitPanel2.Controls.Add(this.txtRiferimento3);
            this.splitPanel2.Controls.Add(this.radLabel10);
            this.splitPanel2.Controls.Add(this.ddlRiferimento2);
            this.splitPanel2.Controls.Add(this.ddlRiferimento1);
            this.splitPanel2.Controls.Add(this.txtRiferimento1);
            this.splitPanel2.Controls.Add(this.ddlNote);
            this.splitPanel2.Controls.Add(this.ddlDataChiusura);
            this.splitPanel2.Controls.Add(this.ddlDataApertura);
            this.splitPanel2.Controls.Add(this.ddlFascicolo1);
            this.splitPanel2.Controls.Add(this.radLabel6);
            this.splitPanel2.Controls.Add(this.txtNote);
            this.splitPanel2.Controls.Add(this.dtDataChiusura2);
            this.splitPanel2.Controls.Add(this.dtDataChiusura);
            this.splitPanel2.Controls.Add(this.dtDataApertura2);
            this.splitPanel2.Controls.Add(this.txtFascicolo);
            this.splitPanel2.Controls.Add(this.radLabel7);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Controls.Add(this.dtDataApertura);
            this.splitPanel2.Location = new System.Drawing.Point(0, 37);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(759, 214);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.03819443F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 39);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            this.splitPanel2.ThemeName = "ThemeBF";
            this.splitPanel2.Click += new System.EventHandler(this.splitPanel2_Click);
            // 
            // txtVisibili
            // 
            this.txtVisibili.Enabled = false;
            this.txtVisibili.Location = new System.Drawing.Point(647, 43);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.Size = new System.Drawing.Size(100, 20);
            this.txtVisibili.TabIndex = 165;
            this.txtVisibili.TabStop = false;
            // 
            // radLabel5
            // 
            this.radLabel5.BackColor = System.Drawing.Color.Transparent;
            this.radLabel5.Location = new System.Drawing.Point(438, 47);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(121, 16);
            this.radLabel5.TabIndex = 168;
            this.radLabel5.Text = "Numero Record Visibili";
            // 
            // txtNumeroFiltrati
            // 
            this.txtNumeroFiltrati.Enabled = false;
            this.txtNumeroFiltrati.Location = new System.Drawing.Point(647, 65);
            this.txtNumeroFiltrati.Name = "txtNumeroFiltrati";
            this.txtNumeroFiltrati.Size = new System.Drawing.Size(100, 20);
            this.txtNumeroFiltrati.TabIndex = 164;
            this.txtNumeroFiltrati.TabStop = false;
            this.txtNumeroFiltrati.Visible = false;
            // 
            // radLabel4
            // 
            this.radLabel4.BackColor = System.Drawing.Color.Transparent;
            this.radLabel4.Location = new System.Drawing.Point(438, 69);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(120, 16);
            this.radLabel4.TabIndex = 167;
            this.radLabel4.Text = "Numero Record Filtrati";
            this.radLabel4.Visible = false;
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(647, 21);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 163;
            this.txtTop.TabStop = false;
            this.txtTop.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtTop_TextChanging);
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(438, 25);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(203, 16);
            this.radLabel3.TabIndex = 166;
            this.radLabel3.Text = "Numero Massimo Record Visualizzabili";
            // 
            // txtRiferimento2
            // 
            this.txtRiferimento2.BackColor = System.Drawing.Color.Transparent;
            this.txtRiferimento2.Location = new System.Drawing.Point(207, 87);
            this.txtRiferimento2.Name = "txtRiferimento2";
            this.txtRiferimento2.Size = new System.Drawing.Size(188, 20);
            this.txtRiferimento2.TabIndex = 16;
            this.txtRiferimento2.TabStop = false;
            this.txtRiferimento2.ThemeName = "ThemeBF";
            this.txtRiferimento2.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // chkBloccato
            // 
            this.chkBloccato.BackColor = System.Drawing.Color.Transparent;
            this.chkBloccato.Location = new System.Drawing.Point(330, 183);
            this.chkBloccato.Name = "chkBloccato";
            this.chkBloccato.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.chkBloccato.Size = new System.Drawing.Size(65, 16);
            this.chkBloccato.TabIndex = 20;
            this.chkBloccato.Text = "Bloccato";
            this.chkBloccato.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkBloccato_ToggleStateChanged);
            // 
            // chkCompleto
            // 
            this.chkCompleto.BackColor = System.Drawing.Color.Transparent;
            this.chkCompleto.Location = new System.Drawing.Point(207, 183);
            this.chkCompleto.Name = "chkCompleto";
            this.chkCompleto.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
            this.chkCompleto.Size = new System.Drawing.Size(71, 16);
            this.chkCompleto.TabIndex = 19;
            this.chkCompleto.Text = "Completo";
            this.chkCompleto.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkCompleto_ToggleStateChanged);
            // 
            // ddlDataChiusuraA
            // 
            this.ddlDataChiusuraA.DropDownAnimationEnabled = true;
            radListDataItem1.TextWrap = true;
            radListDataItem2.Text = "a";
            radListDataItem2.TextWrap = true;
            this.ddlDataChiusuraA.Items.Add(radListDataItem1);
            this.ddlDataChiusuraA.Items.Add(radListDataItem2);
            this.ddlDataChiusuraA.Location = new System.Drawing.Point(401, 157);
            this.ddlDataChiusuraA.Name = "ddlDataChiusuraA";
            this.ddlDataChiusuraA.ShowImageInEditorArea = true;
            this.ddlDataChiusuraA.Size = new System.Drawing.Size(46, 16);
            this.ddlDataChiusuraA.TabIndex = 9;
            this.ddlDataChiusuraA.Visible = false;
            this.ddlDataChiusuraA.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // ddlDataAperturaA
            // 
            this.ddlDataAperturaA.DropDownAnimationEnabled = true;
            radListDataItem3.TextWrap = true;
            radListDataItem4.Text = "a";
            radListDataItem4.TextWrap = true;
            this.ddlDataAperturaA.Items.Add(radListDataItem3);
            this.ddlDataAperturaA.Items.Add(radListDataItem4);
            this.ddlDataAperturaA.Location = new System.Drawing.Point(401, 135);
            this.ddlDataAperturaA.Name = "ddlDataAperturaA";
            this.ddlDataAperturaA.ShowImageInEditorArea = true;
            this.ddlDataAperturaA.Size = new System.Drawing.Size(46, 16);
            this.ddlDataAperturaA.TabIndex = 5;
            this.ddlDataAperturaA.Visible = false;
            this.ddlDataAperturaA.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // lblFiltroDocumenti
            // 
            this.lblFiltroDocumenti.BackColor = System.Drawing.Color.Transparent;
            this.lblFiltroDocumenti.Location = new System.Drawing.Point(4, 3);
            this.lblFiltroDocumenti.Name = "lblFiltroDocumenti";
            this.lblFiltroDocumenti.Size = new System.Drawing.Size(64, 16);
            this.lblFiltroDocumenti.TabIndex = 145;
            this.lblFiltroDocumenti.Text = "Documento";
            this.lblFiltroDocumenti.ThemeName = "ThemeBF";
            this.lblFiltroDocumenti.Visible = false;
            // 
            // ddlFiltroDocumento
            // 
            this.ddlFiltroDocumento.DropDownAnimationEnabled = true;
            this.ddlFiltroDocumento.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFiltroDocumento.Location = new System.Drawing.Point(95, 3);
            this.ddlFiltroDocumento.Name = "ddlFiltroDocumento";
            this.ddlFiltroDocumento.ShowImageInEditorArea = true;
            this.ddlFiltroDocumento.Size = new System.Drawing.Size(300, 16);
            this.ddlFiltroDocumento.TabIndex = 0;
            this.ddlFiltroDocumento.Visible = false;
            this.ddlFiltroDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // radLabel9
            // 
            this.radLabel9.BackColor = System.Drawing.Color.Transparent;
            this.radLabel9.Location = new System.Drawing.Point(4, 91);
            this.radLabel9.Name = "radLabel9";
            this.radLabel9.Size = new System.Drawing.Size(74, 16);
            this.radLabel9.TabIndex = 144;
            this.radLabel9.Text = "Riferimento 2";
            this.radLabel9.ThemeName = "ThemeBF";
            // 
            // radLabel8
            // 
            this.radLabel8.BackColor = System.Drawing.Color.Transparent;
            this.radLabel8.Location = new System.Drawing.Point(4, 113);
            this.radLabel8.Name = "radLabel8";
            this.radLabel8.Size = new System.Drawing.Size(74, 16);
            this.radLabel8.TabIndex = 112;
            this.radLabel8.Text = "Riferimento 3";
            this.radLabel8.ThemeName = "ThemeBF";
            // 
            // ddlRiferimento3
            // 
            this.ddlRiferimento3.DropDownAnimationEnabled = true;
            this.ddlRiferimento3.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlRiferimento3.Location = new System.Drawing.Point(95, 113);
            this.ddlRiferimento3.Name = "ddlRiferimento3";
            this.ddlRiferimento3.ShowImageInEditorArea = true;
            this.ddlRiferimento3.Size = new System.Drawing.Size(106, 16);
            this.ddlRiferimento3.TabIndex = 17;
            this.ddlRiferimento3.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // txtRiferimento3
            // 
            this.txtRiferimento3.BackColor = System.Drawing.Color.Transparent;
            this.txtRiferimento3.Location = new System.Drawing.Point(207, 109);
            this.txtRiferimento3.Name = "txtRiferimento3";
            this.txtRiferimento3.Size = new System.Drawing.Size(188, 20);
            this.txtRiferimento3.TabIndex = 18;
            this.txtRiferimento3.TabStop = false;
            this.txtRiferimento3.ThemeName = "ThemeBF";
            this.txtRiferimento3.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // radLabel10
            // 
            this.radLabel10.BackColor = System.Drawing.Color.Transparent;
            this.radLabel10.Location = new System.Drawing.Point(4, 69);
            this.radLabel10.Name = "radLabel10";
            this.radLabel10.Size = new System.Drawing.Size(74, 16);
            this.radLabel10.TabIndex = 139;
            this.radLabel10.Text = "Riferimento 1";
            this.radLabel10.ThemeName = "ThemeBF";
            // 
            // ddlRiferimento2
            // 
            this.ddlRiferimento2.DropDownAnimationEnabled = true;
            this.ddlRiferimento2.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlRiferimento2.Location = new System.Drawing.Point(95, 91);
            this.ddlRiferimento2.Name = "ddlRiferimento2";
            this.ddlRiferimento2.ShowImageInEditorArea = true;
            this.ddlRiferimento2.Size = new System.Drawing.Size(106, 16);
            this.ddlRiferimento2.TabIndex = 15;
            this.ddlRiferimento2.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // ddlRiferimento1
            // 
            this.ddlRiferimento1.DropDownAnimationEnabled = true;
            this.ddlRiferimento1.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlRiferimento1.Location = new System.Drawing.Point(95, 69);
            this.ddlRiferimento1.Name = "ddlRiferimento1";
            this.ddlRiferimento1.ShowImageInEditorArea = true;
            this.ddlRiferimento1.Size = new System.Drawing.Size(106, 16);
            this.ddlRiferimento1.TabIndex = 13;
            this.ddlRiferimento1.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // txtRiferimento1
            // 
            this.txtRiferimento1.BackColor = System.Drawing.Color.Transparent;
            this.txtRiferimento1.Location = new System.Drawing.Point(207, 65);
            this.txtRiferimento1.Name = "txtRiferimento1";
            this.txtRiferimento1.Size = new System.Drawing.Size(188, 20);
            this.txtRiferimento1.TabIndex = 14;
            this.txtRiferimento1.TabStop = false;
            this.txtRiferimento1.ThemeName = "ThemeBF";
            this.txtRiferimento1.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // ddlNote
            // 
            this.ddlNote.DropDownAnimationEnabled = true;
            this.ddlNote.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlNote.Location = new System.Drawing.Point(95, 47);
            this.ddlNote.Name = "ddlNote";
            this.ddlNote.ShowImageInEditorArea = true;
            this.ddlNote.Size = new System.Drawing.Size(106, 16);
            this.ddlNote.TabIndex = 11;
            this.ddlNote.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // ddlDataChiusura
            // 
            this.ddlDataChiusura.DropDownAnimationEnabled = true;
            this.ddlDataChiusura.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDataChiusura.Location = new System.Drawing.Point(95, 157);
            this.ddlDataChiusura.Name = "ddlDataChiusura";
            this.ddlDataChiusura.ShowImageInEditorArea = true;
            this.ddlDataChiusura.Size = new System.Drawing.Size(106, 16);
            this.ddlDataChiusura.TabIndex = 7;
            this.ddlDataChiusura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlDataChiusura_SelectedIndexChanged);
            // 
            // ddlDataApertura
            // 
            this.ddlDataApertura.DropDownAnimationEnabled = true;
            this.ddlDataApertura.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlDataApertura.Location = new System.Drawing.Point(95, 135);
            this.ddlDataApertura.Name = "ddlDataApertura";
            this.ddlDataApertura.ShowImageInEditorArea = true;
            this.ddlDataApertura.Size = new System.Drawing.Size(106, 16);
            this.ddlDataApertura.TabIndex = 3;
            this.ddlDataApertura.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddlDataApertura_SelectedIndexChanged);
            // 
            // ddlFascicolo1
            // 
            this.ddlFascicolo1.DropDownAnimationEnabled = true;
            this.ddlFascicolo1.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlFascicolo1.Location = new System.Drawing.Point(95, 25);
            this.ddlFascicolo1.Name = "ddlFascicolo1";
            this.ddlFascicolo1.ShowImageInEditorArea = true;
            this.ddlFascicolo1.Size = new System.Drawing.Size(106, 16);
            this.ddlFascicolo1.TabIndex = 1;
            this.ddlFascicolo1.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.ddl_SelectedIndexChanged);
            // 
            // radLabel6
            // 
            this.radLabel6.BackColor = System.Drawing.Color.Transparent;
            this.radLabel6.Location = new System.Drawing.Point(4, 47);
            this.radLabel6.Name = "radLabel6";
            this.radLabel6.Size = new System.Drawing.Size(30, 16);
            this.radLabel6.TabIndex = 122;
            this.radLabel6.Text = "Note";
            this.radLabel6.ThemeName = "ThemeBF";
            // 
            // txtNote
            // 
            this.txtNote.BackColor = System.Drawing.Color.Transparent;
            this.txtNote.Location = new System.Drawing.Point(207, 43);
            this.txtNote.Name = "txtNote";
            this.txtNote.Size = new System.Drawing.Size(188, 20);
            this.txtNote.TabIndex = 12;
            this.txtNote.TabStop = false;
            this.txtNote.ThemeName = "ThemeBF";
            this.txtNote.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // dtDataChiusura2
            // 
            this.dtDataChiusura2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtDataChiusura2.Location = new System.Drawing.Point(453, 153);
            this.dtDataChiusura2.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtDataChiusura2.MinDate = new System.DateTime(((long)(0)));
            this.dtDataChiusura2.Name = "dtDataChiusura2";
            // 
            // 
            // 
            this.dtDataChiusura2.NullableValue = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataChiusura2.NullDate = new System.DateTime(((long)(0)));
            this.dtDataChiusura2.Size = new System.Drawing.Size(188, 20);
            this.dtDataChiusura2.TabIndex = 10;
            this.dtDataChiusura2.TabStop = false;
            this.dtDataChiusura2.Text = "giovedì 3 ottobre 2013";
            this.dtDataChiusura2.ThemeName = "ThemeBF";
            this.dtDataChiusura2.Value = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataChiusura2.Visible = false;
            this.dtDataChiusura2.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // dtDataChiusura
            // 
            this.dtDataChiusura.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtDataChiusura.Location = new System.Drawing.Point(207, 153);
            this.dtDataChiusura.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtDataChiusura.MinDate = new System.DateTime(((long)(0)));
            this.dtDataChiusura.Name = "dtDataChiusura";
            // 
            // 
            // 
            this.dtDataChiusura.NullableValue = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataChiusura.NullDate = new System.DateTime(((long)(0)));
            this.dtDataChiusura.Size = new System.Drawing.Size(188, 20);
            this.dtDataChiusura.TabIndex = 8;
            this.dtDataChiusura.TabStop = false;
            this.dtDataChiusura.Text = "giovedì 3 ottobre 2013";
            this.dtDataChiusura.ThemeName = "ThemeBF";
            this.dtDataChiusura.Value = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataChiusura.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // dtDataApertura2
            // 
            this.dtDataApertura2.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtDataApertura2.Location = new System.Drawing.Point(453, 131);
            this.dtDataApertura2.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtDataApertura2.MinDate = new System.DateTime(((long)(0)));
            this.dtDataApertura2.Name = "dtDataApertura2";
            // 
            // 
            // 
            this.dtDataApertura2.NullableValue = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataApertura2.NullDate = new System.DateTime(((long)(0)));
            this.dtDataApertura2.Size = new System.Drawing.Size(188, 20);
            this.dtDataApertura2.TabIndex = 6;
            this.dtDataApertura2.TabStop = false;
            this.dtDataApertura2.Text = "giovedì 3 ottobre 2013";
            this.dtDataApertura2.ThemeName = "ThemeBF";
            this.dtDataApertura2.Value = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataApertura2.Visible = false;
            this.dtDataApertura2.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // txtFascicolo
            // 
            this.txtFascicolo.BackColor = System.Drawing.Color.Transparent;
            this.txtFascicolo.Location = new System.Drawing.Point(207, 21);
            this.txtFascicolo.Name = "txtFascicolo";
            this.txtFascicolo.Size = new System.Drawing.Size(188, 20);
            this.txtFascicolo.TabIndex = 2;
            this.txtFascicolo.TabStop = false;
            this.txtFascicolo.ThemeName = "ThemeBF";
            this.txtFascicolo.TextChanged += new System.EventHandler(this.txt_TextChanged);
            // 
            // radLabel7
            // 
            this.radLabel7.BackColor = System.Drawing.Color.Transparent;
            this.radLabel7.Location = new System.Drawing.Point(4, 25);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(65, 16);
            this.radLabel7.TabIndex = 114;
            this.radLabel7.Text = "Descrizione";
            this.radLabel7.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.Location = new System.Drawing.Point(4, 157);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(79, 16);
            this.radLabel2.TabIndex = 113;
            this.radLabel2.Text = "Data Chiusura";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(4, 135);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(77, 16);
            this.radLabel1.TabIndex = 110;
            this.radLabel1.Text = "Data Apertura";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // dtDataApertura
            // 
            this.dtDataApertura.Format = System.Windows.Forms.DateTimePickerFormat.Long;
            this.dtDataApertura.Location = new System.Drawing.Point(207, 131);
            this.dtDataApertura.MaxDate = new System.DateTime(9998, 12, 31, 0, 0, 0, 0);
            this.dtDataApertura.MinDate = new System.DateTime(((long)(0)));
            this.dtDataApertura.Name = "dtDataApertura";
            // 
            // 
            // 
            this.dtDataApertura.NullableValue = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataApertura.NullDate = new System.DateTime(((long)(0)));
            this.dtDataApertura.Size = new System.Drawing.Size(188, 20);
            this.dtDataApertura.TabIndex = 4;
            this.dtDataApertura.TabStop = false;
            this.dtDataApertura.Text = "giovedì 3 ottobre 2013";
            this.dtDataApertura.ThemeName = "ThemeBF";
            this.dtDataApertura.Value = new System.DateTime(2013, 6, 13, 9, 54, 11, 344);
            this.dtDataApertura.ValueChanged += new System.EventHandler(this.dt_ValueChanged);
            // 
            // splitPanel3
            // 
            this.splitPanel3.Controls.Add(this.pUserControl);
            this.splitPanel3.Controls.Add(this.pGriglia);
            this.splitPanel3.Location = new System.Drawing.Point(0, 254);
            this.splitPanel3.Name = "splitPanel3";
            // 
            // 
            // 
            this.splitPanel3.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel3.Size = new System.Drawing.Size(759, 328);
            this.splitPanel3.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.2361111F);
            this.splitPanel3.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 115);
            this.splitPanel3.TabIndex = 2;
            this.splitPanel3.TabStop = false;
            this.splitPanel3.Text = "splitPanel3";
            this.splitPanel3.ThemeName = "ThemeBF";
            // 
            // pUserControl
            // 
            this.pUserControl.Controls.Add(this.ucFascicoli1);
            this.pUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pUserControl.Location = new System.Drawing.Point(0, 0);
            this.pUserControl.Name = "pUserControl";
            this.pUserControl.Size = new System.Drawing.Size(759, 328);
            this.pUserControl.TabIndex = 5;
            this.pUserControl.Text = "radPanel1";
            this.pUserControl.Visible = false;
            // 
            // ucFascicoli1
            // 
            this.ucFascicoli1.AccessibleDescription = "Fascicoli";
            this.ucFascicoli1.AccessibleName = "ucFascicoli1";
            this.ucFascicoli1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ucFascicoli1.Location = new System.Drawing.Point(0, 0);
            this.ucFascicoli1.Name = "ucFascicoli1";
            this.ucFascicoli1.Size = new System.Drawing.Size(759, 328);
            this.ucFascicoli1.TabIndex = 4;
            this.ucFascicoli1.currentFascicoloChanged += new System.EventHandler(this.ucFascicoli1_currentFascicoloChanged);
            this.ucFascicoli1.currentFascicoloInserted += new System.EventHandler(this.ucFascicoli1_currentFascicoloInserted);
            this.ucFascicoli1.closedUc += new System.EventHandler(this.ucFascicoli1_closedUc);
            // 
            // pGriglia
            // 
            this.pGriglia.Controls.Add(this.grdRisultati);
            this.pGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pGriglia.Location = new System.Drawing.Point(0, 0);
            this.pGriglia.Name = "pGriglia";
            this.pGriglia.Size = new System.Drawing.Size(759, 328);
            this.pGriglia.TabIndex = 4;
            this.pGriglia.Text = "radPanel1";
            // 
            // grdRisultati
            // 
            this.grdRisultati.AllowDrop = true;
            this.grdRisultati.AllowShowFocusCues = true;
            this.grdRisultati.AutoGenerateHierarchy = true;
            this.grdRisultati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdRisultati.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grdRisultati.MasterTemplate.AllowAddNewRow = false;
            this.grdRisultati.MasterTemplate.AllowCellContextMenu = false;
            this.grdRisultati.MasterTemplate.AllowColumnChooser = false;
            this.grdRisultati.MasterTemplate.AllowColumnHeaderContextMenu = false;
            this.grdRisultati.MasterTemplate.AllowColumnReorder = false;
            this.grdRisultati.MasterTemplate.AllowDeleteRow = false;
            this.grdRisultati.MasterTemplate.AllowDragToGroup = false;
            this.grdRisultati.MasterTemplate.AllowEditRow = false;
            this.grdRisultati.MasterTemplate.AllowRowReorder = true;
            this.grdRisultati.MasterTemplate.AllowRowResize = false;
            this.grdRisultati.Name = "grdRisultati";
            this.grdRisultati.Size = new System.Drawing.Size(759, 328);
            this.grdRisultati.TabIndex = 2;
            this.grdRisultati.Text = "c";
            this.grdRisultati.ValueChanged += new System.EventHandler(this.grdRisultati_ValueChanged);
            this.grdRisultati.ValueChanging += new Telerik.WinControls.UI.ValueChangingEventHandler(this.grdRisultati_ValueChanging);
            this.grdRisultati.CellDoubleClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grdRisultati_CellDoubleClick);
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnConferma,
            this.btnAzzeraFiltri,
            this.btnAlimenta,
            this.btnAggiornaRicerca,
            this.btnAnnulla});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // btnConferma
            // 
            this.btnConferma.AccessibleDescription = "CONFERMA";
            this.btnConferma.AccessibleName = "CONFERMA";
            this.btnConferma.DisplayName = "CONFERMA";
            this.btnConferma.Image = ((System.Drawing.Image)(resources.GetObject("btnConferma.Image")));
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Text = "";
            this.btnConferma.ToolTipText = "CONFERMA";
            this.btnConferma.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAzzeraFiltri
            // 
            this.btnAzzeraFiltri.AccessibleDescription = "AZZERA FILTRI";
            this.btnAzzeraFiltri.AccessibleName = "AZZERA FILTRI";
            this.btnAzzeraFiltri.DisplayName = "AZZERA FILTRI";
            this.btnAzzeraFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnAzzeraFiltri.Image")));
            this.btnAzzeraFiltri.Name = "btnAzzeraFiltri";
            this.btnAzzeraFiltri.Text = "commandBarButton1";
            this.btnAzzeraFiltri.ToolTipText = "AZZERA FILTRI";
            this.btnAzzeraFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAlimenta
            // 
            this.btnAlimenta.AccessibleDescription = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.AccessibleName = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.DisplayName = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.Image = ((System.Drawing.Image)(resources.GetObject("btnAlimenta.Image")));
            this.btnAlimenta.Name = "btnAlimenta";
            this.btnAlimenta.Text = "";
            this.btnAlimenta.ToolTipText = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAggiornaRicerca
            // 
            this.btnAggiornaRicerca.AccessibleDescription = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.AccessibleName = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.DisplayName = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.DrawBorder = true;
            this.btnAggiornaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaRicerca.Image")));
            this.btnAggiornaRicerca.Name = "btnAggiornaRicerca";
            this.btnAggiornaRicerca.Text = "";
            this.btnAggiornaRicerca.ToolTipText = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "ANNULLA";
            this.btnAnnulla.AccessibleName = "ANNULLA";
            this.btnAnnulla.DisplayName = "ANNULLA";
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "";
            this.btnAnnulla.ToolTipText = "ANNULLA";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarStripElement2
            // 
            this.commandBarStripElement2.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement2.FloatingForm = null;
            this.commandBarStripElement2.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.commandBarButton1,
            this.commandBarButton2,
            this.commandBarButton3,
            this.commandBarButton4,
            this.commandBarButton5});
            this.commandBarStripElement2.Name = "commandBarStripElement1";
            this.commandBarStripElement2.Text = "";
            // 
            // commandBarButton1
            // 
            this.commandBarButton1.AccessibleDescription = "CONFERMA";
            this.commandBarButton1.AccessibleName = "CONFERMA";
            this.commandBarButton1.DisplayName = "CONFERMA";
            this.commandBarButton1.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton1.Image")));
            this.commandBarButton1.Name = "commandBarButton1";
            this.commandBarButton1.Text = "";
            this.commandBarButton1.ToolTipText = "CONFERMA";
            this.commandBarButton1.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton2
            // 
            this.commandBarButton2.AccessibleDescription = "AZZERA FILTRI";
            this.commandBarButton2.AccessibleName = "AZZERA FILTRI";
            this.commandBarButton2.DisplayName = "AZZERA FILTRI";
            this.commandBarButton2.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton2.Image")));
            this.commandBarButton2.Name = "commandBarButton2";
            this.commandBarButton2.Text = "commandBarButton1";
            this.commandBarButton2.ToolTipText = "AZZERA FILTRI";
            this.commandBarButton2.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton3
            // 
            this.commandBarButton3.AccessibleDescription = "ALIMENTA TABELLA BASE IN ESAME";
            this.commandBarButton3.AccessibleName = "ALIMENTA TABELLA BASE IN ESAME";
            this.commandBarButton3.DisplayName = "ALIMENTA TABELLA BASE IN ESAME";
            this.commandBarButton3.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton3.Image")));
            this.commandBarButton3.Name = "commandBarButton3";
            this.commandBarButton3.Text = "";
            this.commandBarButton3.ToolTipText = "ALIMENTA TABELLA BASE IN ESAME";
            this.commandBarButton3.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton4
            // 
            this.commandBarButton4.AccessibleDescription = "AGGIORNA RICERCA";
            this.commandBarButton4.AccessibleName = "AGGIORNA RICERCA";
            this.commandBarButton4.DisplayName = "AGGIORNA RICERCA";
            this.commandBarButton4.DrawBorder = true;
            this.commandBarButton4.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton4.Image")));
            this.commandBarButton4.Name = "commandBarButton4";
            this.commandBarButton4.Text = "";
            this.commandBarButton4.ToolTipText = "AGGIORNA RICERCA";
            this.commandBarButton4.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // commandBarButton5
            // 
            this.commandBarButton5.AccessibleDescription = "ANNULLA";
            this.commandBarButton5.AccessibleName = "ANNULLA";
            this.commandBarButton5.DisplayName = "ANNULLA";
            this.commandBarButton5.Image = ((System.Drawing.Image)(resources.GetObject("commandBarButton5.Image")));
            this.commandBarButton5.Name = "commandBarButton5";
            this.commandBarButton5.Text = "";
            this.commandBarButton5.ToolTipText = "ANNULLA";
            this.commandBarButton5.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae
            // 
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.MinSize = new System.Drawing.Size(25, 25);
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.Name = "object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae";
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.StretchHorizontally = true;
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.StretchVertically = true;
            this.object_211c8ddd_5f3f_41f4_8ab7_1a87cc85f9ae.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // frmRicercaFascicolo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(759, 582);
            this.Controls.Add(this.radSplitContainer1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmRicercaFascicolo";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "FASCICOLI";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frmRicercaFascicolo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkBloccato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkCompleto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusuraA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataAperturaA)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblFiltroDocumenti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFiltroDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel9)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel8)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel10)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlRiferimento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRiferimento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlDataApertura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlFascicolo1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel6)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFascicolo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dtDataApertura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel3)).EndInit();
            this.splitPanel3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pUserControl)).EndInit();
            this.pUserControl.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pGriglia)).EndInit();
            this.pGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdRisultati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        /// <summary>Spuntato o tolto Associato: il fascicolo entra o esce dalle associazioni (GetB_Ass) che Seleziona salva</summary>
        private void grdRisultati_ValueChanged(object sender, EventArgs e)
        {
            CorpoFascicoli_Collection Fascicoli;
            Fascicoli = new CorpoFascicoli_Collection();
            // Runs only in the association modes and only for the checkbox editor. The editor
            // value is copied to the row, then the shared collection is searched by code. Example:
            // ticking code 12 with no entry for 12 adds one, and unticking removes it; ticking a
            // code already present adds nothing, so no duplicates arise.
            if (GetB_Ass(ref Fascicoli))
            {
                if (grdRisultati.ActiveEditor is RadCheckBoxEditor)
                {
                    TestaFascicolo t = (TestaFascicolo)grdRisultati.CurrentRow.DataBoundItem;
                    if (t != null)
                    {
                        t.Associato = Convert.ToBoolean(grdRisultati.ActiveEditor.Value);
                        CorpoFascicolo corpoCr = Fascicoli.Find(x => x.CodFascicolo == t.Codice);
                        if (t.Associato && corpoCr == null)
                        {
                            // New entries hold only the code, company and the N flag; in bulk mode
                            // btnSeleziona builds complete per-document copies from them.
                            corpoCr = new CorpoFascicolo();
                            corpoCr.CodFascicolo = t.Codice;
                            corpoCr.CodiceDitta = GestoreFramework.ClsFramework.CodiceDitta;
                            corpoCr.DaFascicolazioneAutomatica = "N";
                            Fascicoli.Add(corpoCr);
                        }
                        if (!t.Associato && corpoCr != null)
                        {
                            Fascicoli.Remove(corpoCr);
                        }
                    }
                }
            }
        }
    }
}
