/*
 * A Telerik form that lets the user choose a business object, one company or all of them, some
 * entries from a list, and a start/end range, and then runs the VelnoZo.clsLD_Engine linking
 * engine over them. Load binds the object and company combos, sets the date range to run from the
 * start of the current year to now, and restores a saved size. Changing the object rebinds the
 * list view and shows either the date pickers or the code text boxes, depending on the type of the
 * object's search field. The run button reads whichever range pair is visible, calls CD_Engine and
 * shows the processed and linked document counts.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utility;
using UtilityInterfaccia;
using GestoreMessaggi;
using GestoreFramework;
using Framework = Utility.ClsStrutture;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace TorroTia {
   /// <summary>
   /// Form per l'elaborazione dei collegamenti dei documenti del gestionale
   /// </summary>
   public partial class Frm_ElaboraLink : UtilityInterfaccia.TelerikBase {
       #region Costanti

       /// <summary>
       /// Stores and restores the form width and height per login under the key "FORM_ELABORALINK";
       /// Load reads it and FormClosed writes it.
       /// </summary>
       public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Passed to GetChiamante so error messages name this class.
        /// </summary>
        private const String NomeClasse = "Frm_ElaboraLink";

       #endregion Costanti   

       #region Variabili
       /// <summary>
       /// Companies returned by GetDitte plus the extra "ALL" entry; it is the combo's DataSource,
       /// which the run handler casts back to List&lt;ClsDitte&gt;.
       /// </summary>
       private List<ClsDitte> lstDitte;
        /// <summary>
        /// Rows bound to the list view when the selected object is PRIMA_NOTA.
        /// </summary>
        private List<ClsTabcauc> lstCauc;
       /// <summary>
       /// Rows bound to the list view for every other object code.
       /// </summary>
       private List<ClsBus_CodificaInternaOggetti> lst;
       #endregion Variabili

       #region Controlli
       private System.ComponentModel.IContainer components;
       private Telerik.WinControls.UI.RadMenuItem btnElabora;
       private Telerik.WinControls.UI.RadMenuItem btnEsci;
       private Telerik.WinControls.UI.RadPanel radPanel;
       private Telerik.WinControls.UI.RadLabel lblGruppo_CodDitta;
       private Telerik.WinControls.UI.RadMenuItem radMenuItem1;
       private Telerik.WinControls.UI.RadMenuItem radMenuItem2;
       private Telerik.WinControls.UI.RadMenuItem AbilitaFiltri;
       private Telerik.WinControls.UI.RadMenuItem DisabilitaFiltri;
       private Telerik.WinControls.UI.RadDropDownList cmbOggettiBusiness;
       private Telerik.WinControls.UI.RadDropDownList cmbDitteBusinessFile;
       private Telerik.WinControls.UI.RadLabel radLabel3;
       private Telerik.WinControls.UI.RadLabel lblDitte;
       private Telerik.WinControls.UI.RadLabel lbDatFine;
       private Telerik.WinControls.UI.RadListView lstCodOggettiInterna;
       private Telerik.WinControls.UI.RadMenu radMenuMetadato;
       private Telerik.WinControls.UI.RadCheckBox ckAssocMultipla;
       private Telerik.WinControls.UI.RadTextBox txtcodini;
       private Telerik.WinControls.UI.RadLabel lbcodFine;
       private Telerik.WinControls.UI.RadLabel lbCodIni;
       private Telerik.WinControls.UI.RadLabel lbDatIni;
       private Telerik.WinControls.UI.RadTextBox txtcodfine;
       private Telerik.WinControls.UI.RadDateTimePicker DatFine;
       private Telerik.WinControls.UI.RadDateTimePicker DatIni;
       #endregion Controlli

       #region Eventi
       /// <summary>
       /// Imposta il nome del metodo in variabile globale e inizializza i componenti
       /// </summary>
       public Frm_ElaboraLink() {
          NomeMetodo = NomeClasse;
          string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
         try {
            // If InitializeComponent throws, the error is reported as blocking but not rethrown,
            // so the constructor still returns a form.
            InitializeComponent();   
         } catch ( Exception ex ) {
            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
               "Eccezione nel caricamento della form:" + Environment.NewLine +
               ex.ToString(), Framework.enumTipoErrore.BloccoEsecuzione );
         }
      }

      /// <summary>
      /// Salvataggio delle dimensioni della form
      /// </summary>
      private void Frm_Ditte_FormClosed(object sender, FormClosedEventArgs e) {
         NomeMetodo = NomeClasse;
         String NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
         try {
             // Uses the same login and key that Load passes to GetRecent.
             rec.SetRecent(ClsFramework.Login, "FORM_ELABORALINK", this.Width, this.Height);
         } catch ( Exception ex ) {
            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), 
                                             Framework.enumTipoErrore.BloccoEsecuzione);
         }
      }

      /// <summary>
      /// Caricamento combo
      /// </summary>
      private void Frm_Ditte_Load(object sender, EventArgs e) {
         NomeMetodo = "Frm_ElaboraLink_Load";
         String NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
         try {
            // The boolean results are ignored; on failure a combo is simply left unbound.
            LoadComboOggetti();
            LoadComboDitte();

            DatFine.Text = DateTime.Now.ToShortDateString();
            DatFine.Value = DateTime.Now;
            // The default start is midnight on the first of January of the current year, and the
            // end is the current moment.
            DateTime ini = new DateTime(DateTime.Now.Year, 1, 1);
            DatIni.Text  = ini.ToString();
            DatIni.Value = ini;

            this.StartPosition = FormStartPosition.CenterParent;
            int width;
            int height;
            // GetRecent returns false when nothing is saved, and the form then keeps its designer
            // size and CenterParent position.
            if (rec.GetRecent(ClsFramework.Login, "FORM_ELABORALINK", out width, out height))
            {
                this.Width  = width;
                this.Height = height;
                CenterToScreen();
            }

         } catch ( Exception ex ) {
            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), 
                                             Framework.enumTipoErrore.BloccoEsecuzione);
         }
      }

      private bool LoadComboOggetti()
      {
          NomeMetodo = "LoadComboOggetti";
          String NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

          try
          {
              // The DataSource is cleared first, so an empty result or an exception leaves the
              // combo without items.
              cmbOggettiBusiness.DataSource = null;
              ClsBusOggetti.BUS_Oggetti_Collection tAllBusOgg = ClsBusOggetti.GetAllFl_Diff(true);

              // With no objects returned, a DIFF_NessunOggettoAbilitato warning is shown and the
              // combo stays unbound.
              if (tAllBusOgg.Count == 0)
              {
                  ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                      clsErrori.enumTipoErrore.DIFF_NessunOggettoAbilitato,
                      ClsStrutture.enumTipoErrore.Avviso);
                  return false;
              }
              // With these members, items show Descrizione and SelectedValue yields Codice, which
              // the other handlers compare against.
              cmbOggettiBusiness.DisplayMember = "Descrizione";
              cmbOggettiBusiness.ValueMember = "Codice";
              cmbOggettiBusiness.DataSource = tAllBusOgg;
              return true;
          }
          catch (Exception ex)
          {
              ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), Framework.enumTipoErrore.BloccoEsecuzione);
              return false;
          }
      }

      private bool LoadComboDitte()
      {
          NomeMetodo = "LoadComboDitte";
          String NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
          try
          {
              cmbDitteBusinessFile.DataSource = null;
              List<ClsDitte> lstTutte = new List<ClsDitte>();
              // When GetDitte returns false the combo stays unbound, yet the method still returns
              // true.
              if (new ClsDitte().GetDitte(out lstTutte))
              {
                  // The "ALL" entry is appended last, and the run handler expands it into every
                  // other company in this list.
                  lstTutte.Add(new ClsDitte("ALL", "(Tutte)"));
                  lstDitte = lstTutte;
                  cmbDitteBusinessFile.DisplayMember = "Descrizione";
                  cmbDitteBusinessFile.ValueMember = "Codice";
                  cmbDitteBusinessFile.DataSource = lstDitte;
                  // Preselects the current company from ClsFramework.CodiceDitta.
                  cmbDitteBusinessFile.SelectedValue = ClsFramework.CodiceDitta;
              }
              return true;
          }
          catch (Exception ex)
          {
              ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                  "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), 
                  Framework.enumTipoErrore.BloccoEsecuzione);
              return false;
          }
      }

      private void btnSalvaEsci_Click(object sender, EventArgs e)
      {
          ClsBusOggetti oggettoSelezionato = null;
          try
          {
              Cursor.Current = Cursors.WaitCursor;

              // Answering No returns before the engine is created; the finally block still
              // restores the cursor.
              if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DIFF_Conferma, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No) return;

              VelnoZo.clsLD_Engine C_engine = new VelnoZo.clsLD_Engine();
              // The bounds come from whichever pair the object handler made visible: dates become
              // DateTime.ToString text, codes are the raw text box contents, and both reach the
              // engine as strings.
              string min = DatIni.Visible ? DatIni.Value.ToString() : txtcodini.Text;
              string max = DatFine.Visible ? DatFine.Value.ToString() : txtcodfine.Text;
              C_engine.assMultipla = ckAssocMultipla.Checked;
              // The processing type is always "M" from this form.
              C_engine.tipoElaborazione = "M";
              List<ClsDitte> lstDitteESel = new List<ClsDitte>();

              // With "ALL" selected, every entry except "ALL" is used; otherwise a single ClsDitte
              // is built from the selected code and the shown text.
              if (cmbDitteBusinessFile.SelectedValue.ToString() == "ALL")
              {
                  lstDitteESel = ((List<ClsDitte>)cmbDitteBusinessFile.DataSource).FindAll(d => d.Codice != "ALL");
              }
              else
              {
                  lstDitteESel.Add(new ClsDitte(cmbDitteBusinessFile.SelectedValue.ToString(), cmbDitteBusinessFile.Text));
              }

              // Copies the object whose Codice equals the selected value into a new ClsBusOggetti;
              // if none matches, oggettoSelezionato stays null and is passed as null.
              foreach (ClsBusOggetti ogg in (List<ClsBusOggetti>)cmbOggettiBusiness.DataSource)
              {
                  if (ogg.Codice == cmbOggettiBusiness.SelectedValue.ToString())
                  {
                      oggettoSelezionato = new ClsBusOggetti(ogg.Codice, ogg.Descrizione.ToString(),
                          ogg.TabellaGestionale.ToString(), ogg.CampoRicerca, ogg.CampoTipoDoc,
                          ogg.AmmetteTipoDoc, ogg.CampoSerie, ogg.AmmetteSerie, ogg.CampiSalvataggioDoc);
                      break;
                  }

              }

              // estratto elementi selezionati
              List<object> oggettiSelezionati = new List<object>();
              // The bound items are ClsTabcauc rows for PRIMA_NOTA and
              // ClsBus_CodificaInternaOggetti rows otherwise; with nothing selected, an empty list
              // is passed.
              foreach (ListViewDataItem item in lstCodOggettiInterna.SelectedItems)
              {
                  oggettiSelezionati.Add(item.DataBoundItem);
              }

              C_engine.CD_Engine(lstDitteESel, oggettoSelezionato, oggettiSelezionati, min, max, false);
              
              // The processed and linked counts read from the engine after the run are passed as
              // message parameters of a Messaggio-type notice.
              ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.DIFF_NumeroDocumentiElaborati, ClsStrutture.enumTipoErrore.Messaggio, C_engine.getDocElaborati.ToString(), C_engine.getDocCollegati.ToString());

          }
          catch (Exception ex)
          {
              ClsGestioneMessaggi.GeneraErrore(this, "btnSalvaEsci_Click", "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), Framework.enumTipoErrore.BloccoEsecuzione);
          }
          finally
          {
              // Restores the cursor on every path: normal end, No answer, or exception.
              Cursor.Current = Cursors.Default;
          }
      }
     

      private void btnEsci_Click(object sender, EventArgs e) {
         this.Close();
      }


      private void cmbOggettiBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
      {
          try
          {
              String codOggetto = cmbOggettiBusiness.SelectedValue.ToString();
              // Clearing the DataSource first drops the rows and selections that belonged to the
              // previous object.
              lstCodOggettiInterna.DataSource = null;
              if (codOggetto == "PRIMA_NOTA")
              {
                  // An empty AziendaBusiness throws here; the catch reports it, and the list and
                  // range controls are left as they were before this call.
                  if (ClsFramework.AziendaBusiness.Length == 0)
                  { throw new Exception("TAbella BUS_Ditte non valorizzata!"); }
                  lstCauc = ClsTabcauc.GetListTabCauc(ClsFramework.AziendaBusiness);
                  lstCodOggettiInterna.DisplayMember = "tb_Descauc"; 
                  lstCodOggettiInterna.ValueMember = "tb_Codcauc";

                  lstCodOggettiInterna.Refresh();
                  lstCodOggettiInterna.DataSource = lstCauc;
              }
              else
              {
                  // For codes other than PRIMA_NOTA, the rows come from GetByCodOggetto for that
                  // code.
                  lst = ClsBus_CodificaInternaOggetti.GetByCodOggetto(codOggetto);
                  lstCodOggettiInterna.DisplayMember = "DescrizioneEstesa";
                  lstCodOggettiInterna.ValueMember = "CodiceOggetto";

                  lstCodOggettiInterna.Refresh();
                  lstCodOggettiInterna.DataSource = lst;
              }

              //reset visibilita
              lbDatIni.Visible = false;
              // Every range control is hidden first, so a failure further down leaves no range
              // pair showing.
              DatIni.Visible = false;
              lbDatFine.Visible = false;
              DatFine.Visible = false;
              lbCodIni.Visible = false;
              lbDatFine.Visible = false;
              txtcodini.Visible = false;
              txtcodfine.Visible = false;

              // Reloads the object by key to get its table and search field for the type check.
              ClsBusOggetti oc = ClsBusOggetti.GetByPK(codOggetto);
              if (oc != null)
              {
                  clsDIFF_Schedulazione scna = new clsDIFF_Schedulazione();
                  // checkField is given the object's table and search field; its text result is
                  // uppercased, so "datetime" in any case selects the date pickers.
                  String CampoType = scna.checkField(oc.TabellaGestionale, oc.CampoRicerca);
                  if (CampoType.ToUpper().Equals("DATETIME"))
                  {
                      // With the pickers visible, the run handler reads DatIni and DatFine values
                      // instead of the text boxes.
                      lbDatIni.Visible = true;
                      DatIni.Visible = true;
                      lbDatFine.Visible = true;
                      DatFine.Visible = true;
                      lbCodIni.Visible = false;
                      lbcodFine.Visible = false;
                  }
                  else
                  {
                      // With the text boxes visible, the run handler reads txtcodini and
                      // txtcodfine as the range.
                      lbCodIni.Visible = true;
                      txtcodini.Visible = true;
                      txtcodfine.Visible = true;
                      lbcodFine.Visible = true;
                      lbDatFine.Visible = false;
                      lbDatIni.Visible = false;
                  }
              }
              else
              {
                  // An unknown code becomes an exception, which the catch below reports as a
                  // blocking error.
                  throw new Exception("Codice oggetto" + codOggetto + " presenta delle eccezioni!");
              }
          }
          catch (Exception ex)
          {
              ClsGestioneMessaggi.GeneraErrore(this, "cmbOggettiBusiness_SelectedIndexChanged", "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti: " + ex.ToString(), Framework.enumTipoErrore.BloccoEsecuzione);
          }
          finally
          {
              Cursor.Current = Cursors.Default;
          }
      }

       #endregion Eventi   

      private void DatIni_ValueChanged(object sender, EventArgs e)
      {

      }

      /// <summary>
      /// Releases the designer's components container, when it exists, before the base form
      /// disposes itself.
      /// </summary>
      protected override void Dispose(bool disposing)
      {
          if (disposing && components != null)
          {
              components.Dispose();
          }
          base.Dispose(disposing);
      }
   }
}
