/*
 * A user control that builds its own layout in code and edits one set of scanner acquisition
 * parameters. SetParametriScannerProfili loads a profile's current values for the logged-in user
 * and maps them onto the controls, using built-in defaults for missing or out-of-range values.
 * GetParametriScanner reads the controls back into a new ClsAcquisizioneValori. Both directions
 * share the list arrays. A stored code is the position in its array, while resolution and page
 * format are stored as the text itself.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreFramework;

namespace BF_Twain
{
    /// <summary>
    /// Parametri di acquisizione dello scanner: mostra i valori correnti di un profilo e restituisce quelli impostati
    /// </summary>
    public class UcParametriScanner : UserControl
    {
        // Codici salvati nelle tabelle Acquisizione_ValoriCorrenti/Default: la posizione nell'elenco è il codice
        private static readonly string[] TipiAcquisizione = { "Un file per pagina", "Un file multipagina" };
        private static readonly string[] Alimentazioni = { "Alimentatore automatico", "Piano di scansione" };
        private static readonly string[] TipiImmagine = { "Colori", "Scala di grigi", "Bianco e nero" };
        /// <summary>
        /// Stored as the number, not as the position in the list. The list restricts the choice to
        /// these values.
        /// </summary>
        private static readonly string[] Risoluzioni = { "75", "100", "150", "200", "300", "400", "600" };
        /// <summary>
        /// Stored as the text. A stored value that is not in this list is shown as A4.
        /// </summary>
        private static readonly string[] FormatiPagina =
        {
            "A4", "A3", "A5", "A6", "A0", "A0x2", "A0x4", "A1", "A2", "A7", "A8", "A9", "A10", "B3", "B4", "B5", "B6", "BUSINESSCARD",
            "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "C10",
            "ISOB0", "ISOB1", "ISOB2", "ISOB3", "ISOB4", "ISOB5", "ISOB6", "ISOB7", "ISOB8", "ISOB9",
            "JISB0", "JISB1", "JISB2", "JISB3", "JISB4", "JISB6", "JISB7", "JISB8", "JISB9", "JISB10",
            "USEXECUTIVE", "USLEDGER", "USLEGAL", "USLETTER", "USSTATEMENT"
        };

        private RadDropDownList cmbTipoAcquisizione;
        private RadDropDownList cmbAlimentazione;
        private RadDropDownList cmbTipoImmagine;
        private RadDropDownList cmbRisoluzione;
        private RadDropDownList cmbFormatoPagina;
        private RadSpinEditor spnLuminosita;
        private RadSpinEditor spnContrasto;
        private RadCheckBox chkDeskew;
        private RadCheckBox chkDuplex;
        private RadCheckBox chkEliminaPagineBianche;

        public UcParametriScanner()
        {
            InitializeComponent();
            // -1 skips the lookup, so a new control shows the defaults until a profile is set.
            SetParametriScannerProfili(-1);
        }

        /// <summary>
        /// Mostra i valori correnti del profilo dell'utente collegato; senza profilo (o valori) mostra quelli iniziali
        /// </summary>
        public void SetParametriScannerProfili(int codiceProfilo)
        {
            ClsAcquisizioneValori valori = null;
            // Only a positive profile code with a login set is looked up. Zero, a negative code or
            // a null login goes straight to the defaults.
            if (codiceProfilo > 0 && ClsFramework.Login != null)
            {
                valori = new ClsAcquisizioneValoriCorrenti().GetByPK(codiceProfilo, ClsFramework.Login);
            }
            // A null result from the lookup falls back to empty values, which the mapping below
            // turns into defaults.
            if (valori == null)
            {
                valori = new ClsAcquisizioneValori();
            }

            // Acquisition type defaults to 1, the multipage file, while feed and image type
            // default to 0. For example, a stored image type of 5 is out of range and shows
            // "Colori".
            cmbTipoAcquisizione.SelectedIndex = Indice(valori.TipoAcquisizione, TipiAcquisizione.Length, 1);
            cmbAlimentazione.SelectedIndex = Indice(valori.Alimentazione, Alimentazioni.Length, 0);
            cmbTipoImmagine.SelectedIndex = Indice(valori.TipoImmagine, TipiImmagine.Length, 0);
            // A missing resolution means 200, which is index 3. A stored value not in the list,
            // such as 250, gives IndexOf -1, which is clamped to 0, so "75" is shown.
            cmbRisoluzione.SelectedIndex = Math.Max(0, Array.IndexOf(Risoluzioni, (valori.Risoluzione ?? 200).ToString()));
            cmbFormatoPagina.SelectedIndex = Math.Max(0, Array.IndexOf(FormatiPagina, valori.FormatoPagina ?? "A4"));
            // Brightness and contrast are clamped to the spinner range of -1000 to 1000. For
            // example, 1500 shows as 1000, and null shows as 0.
            spnLuminosita.Value = Math.Max(spnLuminosita.Minimum, Math.Min(spnLuminosita.Maximum, valori.Luminosita ?? 0));
            spnContrasto.Value = Math.Max(spnContrasto.Minimum, Math.Min(spnContrasto.Maximum, valori.Contrasto ?? 0));
            // Only exactly "S" ticks a box. "s", "N" or null leave it unticked.
            chkDeskew.Checked = valori.Deskew == "S";
            chkDuplex.Checked = valori.Duplex == "S";
            chkEliminaPagineBianche.Checked = valori.EliminaPagineBianche == "S";
        }

        /// <summary>
        /// Valori impostati (senza profilo né utente, che valorizza il chiamante)
        /// </summary>
        public ClsAcquisizioneValori GetParametriScanner()
        {
            ClsAcquisizioneValori valori = new ClsAcquisizioneValori();
            valori.TipoAcquisizione = (short)cmbTipoAcquisizione.SelectedIndex;
            valori.Alimentazione = (short)cmbAlimentazione.SelectedIndex;
            valori.TipoImmagine = (short)cmbTipoImmagine.SelectedIndex;
            // Parsing succeeds because the list holds only numbers and its DropDownList style
            // prevents typing other text.
            valori.Risoluzione = short.Parse(cmbRisoluzione.Text);
            valori.FormatoPagina = cmbFormatoPagina.Text;
            valori.Luminosita = (int)spnLuminosita.Value;
            valori.Contrasto = (int)spnContrasto.Value;
            // Written as "S" or "N", the same values that SetParametriScannerProfili reads back.
            valori.Deskew = chkDeskew.Checked ? "S" : "N";
            valori.Duplex = chkDuplex.Checked ? "S" : "N";
            valori.EliminaPagineBianche = chkEliminaPagineBianche.Checked ? "S" : "N";
            return valori;
        }

        /// <summary>
        /// Returns the code when it is a valid position in a list of quanti items, otherwise
        /// predefinito. For example, codice 2 with quanti 2 gives predefinito.
        /// </summary>
        private static int Indice(short? codice, int quanti, int predefinito)
        {
            return codice.HasValue && codice.Value >= 0 && codice.Value < quanti ? codice.Value : predefinito;
        }

        /// <summary>
        /// Controls are created and placed in code in ten rows 28 pixels apart, so the control's
        /// height is 12 + 10 * 28 = 292. AutoScroll lets the rows scroll when the control is docked
        /// into a smaller area.
        /// </summary>
        private void InitializeComponent()
        {
            this.cmbTipoAcquisizione = Elenco(TipiAcquisizione);
            this.cmbAlimentazione = Elenco(Alimentazioni);
            this.cmbTipoImmagine = Elenco(TipiImmagine);
            this.cmbRisoluzione = Elenco(Risoluzioni);
            this.cmbFormatoPagina = Elenco(FormatiPagina);
            this.spnLuminosita = new RadSpinEditor { Minimum = -1000, Maximum = 1000, Increment = 50 };
            this.spnContrasto = new RadSpinEditor { Minimum = -1000, Maximum = 1000, Increment = 50 };
            this.chkDeskew = new RadCheckBox { Text = "Raddrizza le pagine" };
            this.chkDuplex = new RadCheckBox { Text = "Fronte/retro" };
            this.chkEliminaPagineBianche = new RadCheckBox { Text = "Elimina le pagine bianche" };
            this.SuspendLayout();

            int riga = 0;
            Riga("Tipo acquisizione", this.cmbTipoAcquisizione, riga++);
            Riga("Alimentazione", this.cmbAlimentazione, riga++);
            Riga("Tipo immagine", this.cmbTipoImmagine, riga++);
            Riga("Risoluzione (dpi)", this.cmbRisoluzione, riga++);
            Riga("Formato pagina", this.cmbFormatoPagina, riga++);
            Riga("Luminosità", this.spnLuminosita, riga++);
            Riga("Contrasto", this.spnContrasto, riga++);
            Riga("", this.chkDeskew, riga++);
            Riga("", this.chkDuplex, riga++);
            Riga("", this.chkEliminaPagineBianche, riga++);

            this.Name = "UcParametriScanner";
            this.Dock = DockStyle.Fill;
            this.AutoScroll = true;
            this.Size = new Size(340, 12 + riga * 28);
            this.ResumeLayout(false);
        }

        private static RadDropDownList Elenco(string[] voci)
        {
            RadDropDownList elenco = new RadDropDownList();
            // The DropDownList style limits the text to the listed items, which
            // GetParametriScanner relies on when it parses the resolution.
            elenco.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            foreach (string voce in voci)
            {
                elenco.Items.Add(voce);
            }
            return elenco;
        }

        private void Riga(string etichetta, Control controllo, int riga)
        {
            // Checkbox rows pass an empty caption and get no label, because the checkbox shows its
            // own text.
            if (etichetta != "")
            {
                // The label is placed 4 pixels lower than its control (y 14 against y 10), in a
                // column at x 10 to the left of the controls at x 130.
                this.Controls.Add(new RadLabel { Text = etichetta, Location = new Point(10, 14 + riga * 28), AutoSize = true });
            }
            controllo.Location = new Point(130, 10 + riga * 28);
            controllo.Size = new Size(200, 22);
            // The row index keeps names unique. For example, the resolution list in row 3 becomes
            // "RadDropDownList3".
            controllo.Name = controllo.GetType().Name + riga;
            this.Controls.Add(controllo);
        }
    }
}
