/*
 * Builds one label and one text box for each visible category field of the current document, and
 * moves values between those boxes and a list of ValoriCorpoDocumento. VisualizzaDati rebuilds the
 * panel, or only refreshes existing boxes when given a partial list. GetDatiAggiornati copies
 * editable text back into the values and validates it, and MantieniAttributi stores "keep on
 * screen" values that a later VisualizzaDati of the same category puts into empty fields. The
 * campi dictionary, keyed by field name, ties each box to its value object through the box's Tag,
 * and every lookup by field name goes through it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Attributi del documento corrente: un campo per ogni valore visibile della categoria, modificabile in inserimento/modifica
    /// </summary>
    public class UserControlDocumento : UserControl
    {
        private const string NomeClasse = "UserControlDocumento";
        private const string CAMPO_TIPO_PROTOCOLLO = "Tipo Protocollo";
        private const string CAMPO_SERIE_PROTOCOLLO = "Serie Protocollo";
        private const string CAMPO_NUMERO_PROTOCOLLO = "Numero Protocollo";

        /// <summary>
        /// Field name to text box for the fields now on screen; RimuoviCampi clears it together
        /// with the panel.
        /// </summary>
        private readonly Dictionary<string, TextBox> campi = new Dictionary<string, TextBox>();
        /// <summary>
        /// Values stored by MantieniAttributi, by field name; they are used only while the category
        /// equals idCategoriaMantenuti.
        /// </summary>
        private Dictionary<string, string> valoriMantenuti = new Dictionary<string, string>();
        private int idCategoriaCorrente;
        private int idCategoriaMantenuti;

        #region Proprietà

        public bool bInserimentoIncategoria { get; set; }
        public bool IsEditabile { get; set; }

        /// <summary>I valori mostrati (aggiornati da GetDatiAggiornati)</summary>
        public List<ValoriCorpoDocumento> ListaDatiUserControl { get; set; }

        /// <summary>I valori come erano quando sono stati mostrati</summary>
        public List<ValoriCorpoDocumento> ListaDatiUserControlOriginale { get; set; }

        #endregion

        public UserControlDocumento()
        {
            InitializeComponent();
        }

        #region Metodi pubblici

        /// <summary>
        /// Mostra i valori del documento; con i soli valori di alcuni campi già mostrati aggiorna quei campi
        /// </summary>
        public void VisualizzaDati(List<ValoriCorpoDocumento> valori, bool bModifica, int idCategoria, bool consentiCambioProtocollo)
        {
            if (valori == null)
                return;
            // A shorter list whose fields all already have a box in the same category counts as a
            // partial update. For example, with 10 values shown and a list of 2 known fields, only
            // those 2 boxes are rewritten, and the panel, edit mode and original copy stay as they
            // are.
            if (ListaDatiUserControl != null && idCategoria == idCategoriaCorrente && valori.Count < ListaDatiUserControl.Count
                && valori.All(v => campi.ContainsKey(v.CorpoCat.Nome)))
            {
                RefreshDati(valori);
                return;
            }

            pnlCampi.SuspendLayout();
            RimuoviCampi();
            idCategoriaCorrente = idCategoria;
            IsEditabile = bModifica;
            ListaDatiUserControl = valori;
            // New value objects with the same CorpoCat and text, so later writes to
            // ListaDatiUserControl leave this snapshot unchanged.
            ListaDatiUserControlOriginale = valori.Select(v => new ValoriCorpoDocumento(v.senderPerGestore) { CorpoCat = v.CorpoCat, Valore = v.Valore }).ToList();

            // Sort key is Posizione, then NumCampo, then 0. A field with Posizione 2 and one with
            // no Posizione but NumCampo 1 sort as 2 and 1, so the second field is shown first.
            foreach (ValoriCorpoDocumento valore in valori.OrderBy(v => v.CorpoCat.Posizione ?? v.CorpoCat.NumCampo ?? 0))
            {
                CorpoCategoria corpo = valore.CorpoCat;
                // Hidden fields and repeated names get no box; for a repeated name, the first one
                // in sort order keeps it. This is also why campi.Add below never meets a duplicate
                // key.
                if (corpo == null || !corpo.Visibile || corpo.NascondiAdUtente || campi.ContainsKey(corpo.Nome))
                    continue;

                bool campoProtocollo = corpo.Nome == CAMPO_TIPO_PROTOCOLLO || corpo.Nome == CAMPO_SERIE_PROTOCOLLO;
                // In edit mode system fields stay read-only, except Tipo and Serie Protocollo when
                // consentiCambioProtocollo is true. Example: bModifica true, CampoDiSistema true,
                // Serie Protocollo, consentiCambioProtocollo false gives a read-only box.
                bool editabile = bModifica && (!corpo.CampoDiSistema || (consentiCambioProtocollo && campoProtocollo));

                // in inserimento si ripropongono i valori mantenuti dal documento precedente
                string testo = valore.Valore;
                string mantenuto;
                // A kept value fills only an empty field, in edit mode, for the same category. It
                // changes the box text only; valore.Valore gets it when GetDatiAggiornati copies
                // the box back.
                if (bModifica && idCategoria == idCategoriaMantenuti && string.IsNullOrEmpty(testo) && valoriMantenuti.TryGetValue(corpo.Nome, out mantenuto))
                    testo = mantenuto;

                Label etichetta = new Label
                {
                    Text = (string.IsNullOrEmpty(corpo.Descrizione) ? corpo.Nome : corpo.Descrizione) + (corpo.Obbligatorio ? " *" : ""),
                    AutoSize = true,
                    Anchor = AnchorStyles.Left,
                    Margin = new Padding(3, 6, 3, 3)
                };
                // Tag holds the value object itself, so write-backs reach it without searching the
                // list.
                TextBox casella = new TextBox
                {
                    Text = testo,
                    ReadOnly = !editabile,
                    Dock = DockStyle.Fill,
                    Tag = valore
                };
                // A null or zero Lunghezza leaves the TextBox default length limit.
                if (corpo.Lunghezza.HasValue && corpo.Lunghezza.Value > 0)
                    casella.MaxLength = corpo.Lunghezza.Value;
                pnlCampi.Controls.Add(etichetta);
                pnlCampi.Controls.Add(casella);
                campi.Add(corpo.Nome, casella);
            }
            pnlCampi.ResumeLayout(true);
        }

        /// <summary>
        /// Riporta nei valori quanto scritto nei campi e li valida (obbligatori e tipo di dato)
        /// </summary>
        public bool GetDatiAggiornati(out List<ValoriCorpoDocumento> valori, out string msg)
        {
            string chiamante = Cls_Base.GetChiamante(NomeClasse, "GetDatiAggiornati");
            valori = ListaDatiUserControl;
            msg = string.Empty;
            if (valori == null)
            {
                msg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DOCUMENTONONSELEZIONATO);
                ClsGestioneMessaggi.GeneraErrore(ParentForm, chiamante, msg, ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
            // All editable boxes are copied back before the checks, so validation sees what was
            // typed rather than what was loaded.
            foreach (TextBox casella in campi.Values)
            {
                if (!casella.ReadOnly)
                    ((ValoriCorpoDocumento)casella.Tag).Valore = casella.Text;
            }
            foreach (ValoriCorpoDocumento valore in valori)
            {
                TextBox casella;
                // Values without an editable box (hidden, system or read-only) are not validated.
                if (!campi.TryGetValue(valore.CorpoCat.Nome, out casella) || casella.ReadOnly)
                    continue;
                string nome = string.IsNullOrEmpty(valore.CorpoCat.Descrizione) ? valore.CorpoCat.Nome : valore.CorpoCat.Descrizione;
                string valRet;
                // The mandatory check comes first, and the type check runs only on non-empty text,
                // so an empty optional field passes. Every failing field adds one line, and all of
                // them are shown in a single message.
                if (valore.CorpoCat.Obbligatorio && string.IsNullOrWhiteSpace(valore.Valore))
                    msg += "Il campo '" + nome + "' è obbligatorio" + Environment.NewLine;
                else if (!string.IsNullOrEmpty(valore.Valore) && !valore.ValidaTipoDato(out valRet))
                    msg += "Il campo '" + nome + "' non è valido: " + valRet + Environment.NewLine;
            }
            if (msg != string.Empty)
            {
                ClsGestioneMessaggi.GeneraErrore(ParentForm, chiamante, msg, ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Mantiene i valori scritti nei campi "mantieni a video" per il documento successivo della stessa categoria
        /// </summary>
        public void MantieniAttributi()
        {
            if (ListaDatiUserControl == null)
                return;
            // The store is replaced, not merged, so fields no longer marked MantieniVideo are
            // dropped.
            valoriMantenuti = new Dictionary<string, string>();
            idCategoriaMantenuti = idCategoriaCorrente;
            foreach (ValoriCorpoDocumento valore in ListaDatiUserControl.Where(v => v.CorpoCat != null && v.CorpoCat.MantieniVideo))
            {
                TextBox casella;
                // Takes the text on screen when the field has a box, otherwise the stored value.
                valoriMantenuti[valore.CorpoCat.Nome] = campi.TryGetValue(valore.CorpoCat.Nome, out casella) ? casella.Text : valore.Valore;
            }
        }

        public void RemoveAllControls(int idCategoria)
        {
            RimuoviCampi();
            ListaDatiUserControl = null;
            ListaDatiUserControlOriginale = null;
            // Kept values survive only when the next category is the one they were kept for.
            if (idCategoria != idCategoriaMantenuti)
                valoriMantenuti = new Dictionary<string, string>();
            idCategoriaCorrente = idCategoria;
        }

        /// <summary>Riporta nei campi i valori indicati</summary>
        public void RefreshDati(List<ValoriCorpoDocumento> valori)
        {
            if (valori == null)
                return;
            foreach (ValoriCorpoDocumento valore in valori)
                AggiornaDatiStringa(valore);
        }

        public void AggiornaDatiStringa(ValoriCorpoDocumento campo)
        {
            TextBox casella;
            if (campo == null || campo.CorpoCat == null || !campi.TryGetValue(campo.CorpoCat.Nome, out casella))
                return;
            casella.Text = campo.Valore;
            ValoriCorpoDocumento mostrato = (ValoriCorpoDocumento)casella.Tag;
            // When the caller passes a different object for the same field, the shown value object
            // also gets the text, so ListaDatiUserControl matches the box.
            if (mostrato != campo)
                mostrato.Valore = campo.Valore;
        }

        public void AggiornaValoriTabBase(List<ValoriCorpoDocumento> campiTabellaBase)
        {
            RefreshDati(campiTabellaBase);
        }

        public void GetNumeroTipoProtocollo(ref string numero, ref string tipo)
        {
            // Text on screen comes before the list value; if the field is in neither, the caller's
            // value stays.
            numero = ValoreMostrato(CAMPO_NUMERO_PROTOCOLLO) ?? numero;
            tipo = ValoreMostrato(CAMPO_TIPO_PROTOCOLLO) ?? tipo;
        }

        public void AggiornaNumeroProtocollo(int numero)
        {
            ValoriCorpoDocumento campo = ListaDatiUserControl == null ? null : ListaDatiUserControl.Find(c => c.CorpoCat.Nome.Equals(CAMPO_NUMERO_PROTOCOLLO));
            if (campo == null)
                return;
            // The list value is set first, then AggiornaDatiStringa writes it to the box when the
            // field is shown.
            campo.Valore = numero.ToString();
            AggiornaDatiStringa(campo);
        }

        #endregion

        #region Metodi privati

        private string ValoreMostrato(string nomeCampo)
        {
            TextBox casella;
            if (campi.TryGetValue(nomeCampo, out casella))
                return casella.Text;
            ValoriCorpoDocumento campo = ListaDatiUserControl == null ? null : ListaDatiUserControl.Find(c => c.CorpoCat.Nome.Equals(nomeCampo));
            return campo == null ? null : campo.Valore;
        }

        private void RimuoviCampi()
        {
            // The controls are copied to a list first, because disposing a control removes it from
            // the collection being enumerated.
            foreach (Control controllo in pnlCampi.Controls.Cast<Control>().ToList())
                controllo.Dispose();
            pnlCampi.Controls.Clear();
            campi.Clear();
        }

        #endregion

        #region Codice generato dalla Progettazione Windows Form

        private TableLayoutPanel pnlCampi;

        private void InitializeComponent()
        {
            this.pnlCampi = new TableLayoutPanel();
            this.SuspendLayout();
            //
            // pnlCampi
            //
            this.pnlCampi.AutoScroll = true;
            this.pnlCampi.ColumnCount = 2;
            this.pnlCampi.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            this.pnlCampi.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.pnlCampi.Dock = DockStyle.Fill;
            this.pnlCampi.GrowStyle = TableLayoutPanelGrowStyle.AddRows;
            this.pnlCampi.Name = "pnlCampi";
            //
            // UserControlDocumento
            //
            this.BackColor = Color.White;
            this.Controls.Add(this.pnlCampi);
            this.Name = "UserControlDocumento";
            this.Size = new Size(300, 500);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
