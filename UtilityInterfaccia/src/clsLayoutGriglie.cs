/*
 * Persists RadGridView layouts per form: InizializzaLayoutGriglie restores each grid's saved
 * layout and SaveLayoutGriglie stores them back, both walking the whole control tree and keying
 * each grid by form name plus control name. The Personalizzato pair handle one grid with an extra
 * caller-supplied key, so a grid reused for different data can keep one layout per key. Layouts
 * travel as text through ClsRecentLayout. Forms in ElencoFormNonGestite are skipped; that list is
 * filled only by InizializzaLayoutGriglie, so SaveLayoutGriglie excludes nothing until it has run
 * at least once.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;

namespace UtilityInterfaccia
    {
    public static class clsLayoutGriglie
        {
        /// <summary>
        /// Holds lowercased form names, compared against the trimmed, lowercased Name of the form.
        /// </summary>
        public static List<string> ElencoFormNonGestite = new List<string>();

        /// <summary>
        /// Ricerca all'interno del tag la griglia che si riferisce al FormPadre 
        /// e ne inizializza il layout
        /// </summary>
        /// <param name="FormPadre"></param>
        public static void InizializzaLayoutGriglie(Form FormPadre)
            {
            // Rebuilt from scratch on each call, so repeated calls don't grow the list.
            ElencoFormNonGestite.Clear();
            ElencoFormNonGestite.Add("frm_dirittigruppo");
            ElencoFormNonGestite.Add("frm_selezionavalorecampo");
            ElencoFormNonGestite.Add("frm_visualizzatore");
            ElencoFormNonGestite.Add("frm_associacategorielink");
            ElencoFormNonGestite.Add("frm_associatabellebase");
            ElencoFormNonGestite.Add("frm_associautenti");
            ElencoFormNonGestite.Add("frm_associaditte");
            ElencoFormNonGestite.Add("frm_fe_dataentry");
            ElencoFormNonGestite.Add("frmricercaestesodettagliofiltro");
            ElencoFormNonGestite.Add("frmwf_modgestione");
            ElencoFormNonGestite.Add("frmwf_taskgestione");
            ElencoFormNonGestite.Add("frmpacchettodistribuzione");
            ElencoFormNonGestite.Add("frmimpostazioniconnessioni");
            ElencoFormNonGestite.Add("fmarchiviazioneconbarcode");
            ElencoFormNonGestite.Add("frm_diffassociacategorielink");
            ElencoFormNonGestite.Add("frm_elaboralink");
            ElencoFormNonGestite.Add("frm_schedula");
            ElencoFormNonGestite.Add("frm_visualizzalog");
            ElencoFormNonGestite.Add("fmgeneraimpronta");
            ElencoFormNonGestite.Add("frm_aggiornadb");
            ElencoFormNonGestite.Add("frmselezionautenti");
            ElencoFormNonGestite.Add("impostascanner");
            ElencoFormNonGestite.Add("parametriscanner");
            ElencoFormNonGestite.Add("frm_parametridb");
            ElencoFormNonGestite.Add("frm_parametriiniziali");
            ElencoFormNonGestite.Add("frm_info");
            ElencoFormNonGestite.Add("frm_cambiopassword");
            ElencoFormNonGestite.Add("frm_cambioditta");
            ElencoFormNonGestite.Add("frm_cambiopassword");
            ElencoFormNonGestite.Add("frm_manager");
            ElencoFormNonGestite.Add("frmimpostazioni");
            ElencoFormNonGestite.Add("frmvisulaizzalog");
            ElencoFormNonGestite.Add("frmaggiornamenti");
            ElencoFormNonGestite.Add("frm_parameticonnessione");
            ElencoFormNonGestite.Add("frm_registrazione");
            ElencoFormNonGestite.Add("frm_alimentatabellabase");
            ElencoFormNonGestite.Add("frm_tipologiedocumento");
            ElencoFormNonGestite.Add("frmassociazionemultiplaespansa");
            ElencoFormNonGestite.Add("frm_gruppo");
            ElencoFormNonGestite.Add("frm_dirittigruppiditta");
            ElencoFormNonGestite.Add("frmaggiornabf");
            ElencoFormNonGestite.Add("frminfocompatibilitadisponibili");
            ElencoFormNonGestite.Add("frmfiltrodinamico");
            ElencoFormNonGestite.Add("frmviewcampitabbase");
            ElencoFormNonGestite.Add("frm_tabellebaseoggetti");
            ElencoFormNonGestite.Add("frmcategoriatabbase");
            ElencoFormNonGestite.Add("frmassociazionemultipla");
            ElencoFormNonGestite.Add("frmviewcampitabbase");
            ElencoFormNonGestite.Add("frm_associazionegruppoutenti");
            ElencoFormNonGestite.Add("frmricercafascicolo");
            ElencoFormNonGestite.Add("frm_filtro");
            ElencoFormNonGestite.Add("frm_filtro");
            //
            if (ElencoFormNonGestite.Contains(FormPadre.Name.Trim().ToLower()))
                {
                return;
                }
            //
            foreach (Control ctl in FormPadre.Controls)
                {
                // Each top-level control starts its own recursive walk, always with the form's
                // name as the key prefix.
                InizializzaLayout(ctl, FormPadre.Name);
                }
            }

        /// <summary>
        /// Builds the storage key; e.g. form "FrmClienti" and grid "grdElenco" give
        /// "frmclienti_grdelenco".
        /// </summary>
        private static string GetNomeCtl(Control ctl, string NomeForm)
            {
            return (NomeForm + "_" + ctl.Name).Trim().ToLower();
            }

        /// <summary>
        /// Inizializza il layout delle griglie presenti all'interno dei controlli a partire dal controllo passato come parametro.
        /// Questo controllo deve essere la form così che la procedura possa ricorsivamente esplorare l'albero dei controlli
        /// </summary>
        /// <param name="ctl"></param>
        private static void InizializzaLayout(Control ctl, string NomeForm)
            {
            // A layout is applied only when a non-empty one is stored; otherwise the grid keeps
            // its designer layout and its Tag is left untouched.
            if (ctl.GetType().Name == "RadGridView")
                {
                try
                    {
                    RadGridView crtGriglia = (RadGridView)ctl;
                    string _key_indentificatore = GetNomeCtl(ctl, NomeForm);
                    string __layout = ClsRecentLayout.GetLayoutByIdentificatore(_key_indentificatore);

                    if (!string.IsNullOrEmpty(__layout))
                        {
                        // The stored text is turned back into UTF-8 bytes, matching the
                        // StreamReader that read it when saving.
                        MemoryStream memoryStream = new MemoryStream(System.Text.Encoding.UTF8.GetBytes(__layout));
                        crtGriglia.LoadLayout(memoryStream);
                        // The key in Tag is what lets the ClsUtilityTelerik context menu open on
                        // this grid; filters saved with the layout are then cleared so the grid
                        // opens unfiltered.
                        crtGriglia.Tag = _key_indentificatore;
                        crtGriglia.FilterDescriptors.Clear();
                        }
                    }
                catch (Exception ex) { }
                }
            //
            if (ctl.Controls.Count > 0)
                {
                for (int j = 0; j < ctl.Controls.Count; j++)
                    {
                    InizializzaLayout(ctl.Controls[j], NomeForm);
                    }
                }
            }

        /// <summary>
        /// Ricerca all'interno del tag la griglia che si riferisce al FormPadre 
        /// e ne salva il layout
        /// </summary>
        /// <param name="FormPadre"></param>
        /// 
        public static void SaveLayoutGriglie(Form FormPadre)
            {
            if (ElencoFormNonGestite.Contains(FormPadre.Name.Trim().ToLower()))
                {
                return;
                }

            foreach (Control ctl in FormPadre.Controls)
                {
                SaveLayout(ctl, FormPadre.Name);
                }
            }

        /// <summary>
        /// Salva il layout delle griglie presenti all'interno dei controlli a partire dal controllo passato come parametro.
        /// Questo controllo deve essere la form così che la procedura possa ricorsivamente esplorare l'albero dei controlli
        /// </summary>
        /// <param name="ctl"></param>
        /// 
        private static void SaveLayout(Control ctl, string NomeForm)
            {
            //
            // Se il controllo è una griglia La salvo.
            if (ctl.GetType().Name == "RadGridView")
                {
                RadGridView crtGriglia = ctl as RadGridView;
                //
                try
                    {
                    string _key_indentificatore = GetNomeCtl(ctl, NomeForm);
                    //
                    MemoryStream memoryStream = new MemoryStream();
                    crtGriglia.SaveLayout(memoryStream);
                    //
                    memoryStream.Position = 0;
                    StreamReader reader = new StreamReader(memoryStream);
                    //
                    string __layout = reader.ReadToEnd();
                    // The reset flag is true only when the grid's Tag equals the string "RESET"; a
                    // Tag holding the layout key, or a null Tag, passes false to SetLayout.
                    bool _reset=false;
                    if (crtGriglia.Tag != null)
                        _reset= crtGriglia.Tag.Equals("RESET");
                    //
                    ClsRecentLayout.SetLayout(_key_indentificatore,  __layout, _reset);
                    }
                catch (Exception ex) { }
                }
            //
            if (ctl.Controls.Count > 0)
                {
                for (int j = 0; j < ctl.Controls.Count; j++)
                    {
                    SaveLayout(ctl.Controls[j], NomeForm);
                    }
                }
            }

        /// <summary>
        /// Salva il layout di una griglia indipendentemente dalla form sulla quale è definita.
        /// Utile per form di gestione tabelle, dove ciclicamente viene ricaricato la griglia in base alla
        /// selezione effettuata nella combobox e non sulla base di una form ben precisa.
        /// 
        /// Necessita di un identificativo unico passato come parametro
        /// </summary>
        /// <param name="ctl"></param>
        public static void SaveLayoutPersonalizzato(Control ctl, string NomeForm, string KeyOggetto)
            {
            if (ctl.GetType().Name == "RadGridView")
                {
                RadGridView crtGriglia = ctl as RadGridView;
                //
                try
                    {
                    string _key_indentificatore = GetNomeID_Pers(ctl, NomeForm, KeyOggetto);
                    //
                    MemoryStream memoryStream = new MemoryStream();
                    crtGriglia.SaveLayout(memoryStream);
                    //
                    memoryStream.Position = 0;
                    StreamReader reader = new StreamReader(memoryStream);
                    //
                    string __layout = reader.ReadToEnd();
                    bool _reset = false;
                    if (crtGriglia.Tag != null)
                        _reset = crtGriglia.Tag.Equals("RESET");
                    //
                    ClsRecentLayout.SetLayout(_key_indentificatore, __layout, _reset);
                    }
                catch { }
                }
            //
            if (ctl.Controls.Count > 0)
                {
                for (int j = 0; j < ctl.Controls.Count; j++)
                    {
                    SaveLayout(ctl.Controls[j], NomeForm);
                    }
                }
            }

        /// <summary>
        /// The out key stays empty when ctl isn't a RadGridView or the lookup throws; otherwise it
        /// holds the key even when no layout was stored. Child controls are not visited.
        /// </summary>
        public static void LoadLayoutPersonalizzato(Control ctl, string NomeForm, string KeyOggetto, out string keyIdentifificativoLayout)
            {
            keyIdentifificativoLayout = "";
            if (ctl.GetType().Name == "RadGridView")
                {
                try
                    {
                    RadGridView crtGriglia = (RadGridView)ctl;
                    //
                    string _key_indentificatore = GetNomeID_Pers(ctl, NomeForm, KeyOggetto);
                    string __layout = ClsRecentLayout.GetLayoutByIdentificatore(_key_indentificatore);
                    keyIdentifificativoLayout = _key_indentificatore;
                    //
                    if (!string.IsNullOrEmpty(__layout))
                        {
                        MemoryStream memoryStream = new MemoryStream(System.Text.Encoding.UTF8.GetBytes(__layout));
                        crtGriglia.LoadLayout(memoryStream);
                        crtGriglia.Tag = _key_indentificatore;
                        crtGriglia.FilterDescriptors.Clear();
                        }
                    }
                catch { }
                }
            }

        /// <summary>
        /// Appends "_KEY_" and KeyOggetto to the form-based key without lowercasing it; e.g.
        /// "frmclienti_grdelenco" with "Articoli" gives "frmclienti_grdelenco_KEY_Articoli".
        /// </summary>
        private static string GetNomeID_Pers(Control ctl, string NomeForm, string KeyOggetto)
            {
            return GetNomeCtl(ctl, NomeForm) + "_"+"KEY_" + KeyOggetto;
            }
        }
    }
