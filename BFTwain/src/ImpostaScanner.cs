/*
 * Scans pages from a TWAIN source, previews them and saves them to files, with the scan settings
 * taken from an embedded parameters control and stored per user profile. The constructor builds
 * the layout and a DeviceManager bound to the form, and Load opens the manager, fills the device
 * list and restores the user's last profile and device. A scan starts in btnNuovaScanzione_Click
 * and goes through AcquireImage, which configures and starts the selected Device; the _device_*
 * handlers then append each delivered page to _images and show it. Navigation and deletion share
 * _images and _imageIndex and end in SetCurrentImage, which refreshes the preview and the button
 * states. Salva() writes either one combined file or one file per image, then raises
 * ImmagineSalvata with the written paths.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;
using Vintasoft.Twain;
using Application = System.Windows.Forms.Application;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using GestoreFramework;
using UtilityInterfaccia;
using Utility;

namespace BF_Twain
{      
    /// <summary>
    /// Form that owns the device manager, the current device and the acquired images for its whole
    /// lifetime; ImpostaScanner_FormClosed closes or disposes all three.
    /// </summary>
    public class ImpostaScanner : TelerikBase
    {
        #region PROPRIETA
        /// <summary>
        /// Built in the constructor and added to the settings panel; GetParametriScanner is the
        /// source of every scan and profile save, and SetParametriScannerProfili loads a profile
        /// into it.
        /// </summary>
        private UcParametriScanner ucParametriScanner1;
        /// <summary>
        /// Created once in the constructor, then opened and closed repeatedly by OpenDevice and by
        /// the TWAIN 2 checkbox, and disposed in FormClosed.
        /// </summary>
        private DeviceManager _deviceManager;
        /// <summary>
        /// Null until the first AcquireImage finds a device; the form's device event handlers are
        /// attached only to this device and are moved to the new one on each acquisition.
        /// </summary>
        private Device _currentDevice;
        private bool _isImageAcquiring;
        /// <summary>
        /// When true, the ImageAcquired handler cancels the transfer and drops the delivered page
        /// instead of adding it.
        /// </summary>
        private bool _cancelTransferBecauseFormIsClosing;
        private const string NomeClasse = "ImpostaScanner";

        /// <summary>
        /// Acquisition type of the last started scan, kept for Salva after AcquireImage returns;
        /// the value 1 makes Salva put all images into one file.
        /// </summary>
        private int TipoAcquisizioneCorrente;
        /// <summary>
        /// Captured at scan start so the ImageAcquired handler, which runs later, knows whether to
        /// deskew each page.
        /// </summary>
        private bool DeskewCorrente;
        private bool EliminaPagineBiancheCorrente;
        /// <summary>
        /// Checked by the UserInterfaceClosed and ScanCanceled handlers; when true they close the
        /// form instead of updating the UI.
        /// </summary>
        private bool _isFormClosing;

        /// <summary>
        /// Pages in acquisition order; the form disposes them when one is deleted, when all are
        /// cleared and when the form closes.
        /// </summary>
        private AcquiredImageCollection _images = new AcquiredImageCollection();
        /// <summary>
        /// Position in _images of the previewed page, or -1 when none is shown; Salva also moves it
        /// as a cursor while writing one file per image.
        /// </summary>
        private int _imageIndex = -1;
        /// <summary>
        /// Reset to false at the start of Salva, set true just before writing and set false again
        /// by any failed write; callers clear the images only when it is still true, so a cancelled
        /// dialog keeps them.
        /// </summary>
        private bool _salvataggioRiuscito;

        /// <summary>
        /// Raised at the end of Salva with a ScannerEventArgs holding the written file paths; the
        /// sender is a new object, not the form.
        /// </summary>
        public event EventHandler ImmagineSalvata;
        
        /// <summary>
        /// Stored profiles of the logged-in user plus one extra newly constructed profile appended
        /// by LoadProfili; bound to cmbProfili.
        /// </summary>
        private ClsAcquisizione_Profili.ClsAcquisizione_Profili_Collection ElencoProfili = new ClsAcquisizione_Profili.ClsAcquisizione_Profili_Collection();
        /// <summary>
        /// Destination folder; empty means the user is asked. In the one-file-per-image branch a
        /// folder chosen through the dialog is stored here and reused by later saves.
        /// </summary>
        private string PathFileScanner = string.Empty;

        #endregion

        #region CONTROLLI
        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnNuovaScanzione;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaFileCorrente;
        private Telerik.WinControls.UI.RadMenuItem btnEliminaTutti;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private System.Windows.Forms.SaveFileDialog saveFileDialog1;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer2;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.SplitPanel splitPanel4;
        private Telerik.WinControls.UI.SplitPanel splitPanel5;
        private Telerik.WinControls.UI.RadDropDownList devicesComboBox;
        private Telerik.WinControls.UI.RadCheckBox stretchImageCheckBox;
        private Telerik.WinControls.UI.RadDropDownList cmbProfili;
        private System.Windows.Forms.NumericUpDown imageCountNumericUpDown;
        private System.Windows.Forms.Label imageCountLabel;
        private System.Windows.Forms.Label imageInfoLabel;
        private Telerik.WinControls.UI.RadProgressBar actionProgressBar;
        private Telerik.WinControls.UI.RadButton btnUltimoDocumento;
        private Telerik.WinControls.UI.RadButton nextImageButton;
        private Telerik.WinControls.UI.RadButton previousImageButton;
        private Telerik.WinControls.UI.RadButton primoImageButton;
        private Telerik.WinControls.UI.Design.DesignTimeTreeView designTimeTreeView1;
        private Telerik.WinControls.UI.RadPanel pictureBoxPanel;
        private System.Windows.Forms.PictureBox pictureBox1;
        private Telerik.WinControls.UI.RadMenuItem Impostazioni;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        private System.Windows.Forms.Label label1;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.Design.DesignTimeTreeView designTimeTreeView2;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadCheckBox radchkDimensioniReali;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaProfilo;
        private System.Windows.Forms.CheckBox twain2CompatibleCheckBox;
        #endregion

        #region SCANNER

        #region IMPOSTA SCANNER

       //////////////////////////////////////////////////////////////////////////////////////////
        // init
        //////////////////////////////////////////////////////////////////////////////////////////
        public ImpostaScanner(string PathFile)
        {
            PathFileScanner = PathFile;
            // register TWAIN SDK
            const string companyName = "Example Company";
            const string email = "licensing@company.example";
            const string serialNumber = "YOUR_VINTASOFT_SERIAL_NUMBER";
            // Runs before InitializeComponent and before the DeviceManager is created below, so
            // the library is registered before any TWAIN object exists.
            new TwainGlobalSettings().Register(companyName, email, serialNumber);

            InitializeComponent();

            // The parameters control is created here rather than in InitializeComponent and goes
            // into splitPanel1, which the designer starts collapsed; SplitCollapsed reveals it.
            ucParametriScanner1 = new UcParametriScanner();

            splitPanel1.Controls.Add(ucParametriScanner1);

            // Keeps the top toolbar panel at its fixed absolute height instead of letting it scale
            // with the form.
            splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;

            // get appropriate country and language codes
            CountryCode country;
            LanguageType language;
            GetCountryAndLanguage(out country, out language);

            // The manager is bound to this form but not opened here; Load opens it through
            // openDeviceManager.
            _deviceManager = new DeviceManager(this);

            // At this point _images is empty and _imageIndex is -1, so previous, next, last, save
            // and delete all start disabled: -1 > 0 and -1 < -1 are both false, and the count is
            // 0.
            UpdateUI();

        }

        /// <summary>
        /// Opens the manager and fills the device list before restoring preferences, because the
        /// last device is found by matching names already in the list; profile restoring only runs
        /// when a login is set.
        /// </summary>
        private void ImpostaScanner_Load(object sender, EventArgs e)
        {
            openDeviceManager();


            if (ClsFramework.Login != null)
            {
                // The profile list is bound with Descrizione shown and Codice as the value, so
                // SelectedValue below is matched against profile codes.
                LoadProfili();

                cmbProfili.DataSource = this.ElencoProfili;
                cmbProfili.DisplayMember = "Descrizione";
                cmbProfili.ValueMember = "Codice";

                //seelziono profilo:device utente e profilo
                ClsAcquisizione_PreferenzeUtenti prefUtente = new ClsAcquisizione_PreferenzeUtenti();
                // GetByLogin yields null when the user has no stored preference; that case selects
                // the first profile instead.
                prefUtente = prefUtente.GetByLogin(ClsFramework.Login);
                if (prefUtente != null)
                {
                    // Any failure while restoring is ignored, leaving whatever profile and device
                    // selection already exists.
                    try
                    {
                        // Changing the selection raises cmbProfili_SelectedIndexChanged, which
                        // loads the stored parameters of that profile into the parameters control.
                        cmbProfili.SelectedValue = prefUtente.LastProfilo;

                        // Matches on the product name, the same text openDeviceManager puts in the
                        // list and SalvaPreferenzeUtente stores; the first match wins, and with no
                        // match the default device chosen by openDeviceManager stays selected.
                        for (int i = 0; i < this.devicesComboBox.Items.Count; i++)
                        {
                            if (this.devicesComboBox.Items[i].Text == prefUtente.LastPeriferica)
                            {
                                this.devicesComboBox.SelectedIndex = i;
                                break;
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
                else
                {
                    try
                    {
                        cmbProfili.SelectedIndex = 0;
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }

        /// <summary>
        /// Replaces ElencoProfili with the user's stored profiles and appends one newly constructed
        /// profile after them. If the lookup throws, the assignment never happens and the previous
        /// list is kept.
        /// </summary>
        private void LoadProfili()
        {
            try
            {
                ClsAcquisizione_Profili Profilo = new ClsAcquisizione_Profili();
                ElencoProfili = Profilo.GetByPKlogin(ClsFramework.Login);
                this.ElencoProfili.Add(new ClsAcquisizione_Profili());

            }
            catch (Exception )
            {
            }
        }
        #endregion

        /// <summary>
        /// Attaches all seven handlers; AcquireImage always calls UnsubscribeFromDeviceEvents on
        /// the previous device first, so scanning twice with the same device does not attach each
        /// handler twice.
        /// </summary>
        private void SubscribeToDeviceEvents(Device device)
        {
            device.ImageAcquiringProgress += _device_ImageAcquiringProgress;
            device.ImageAcquired += _device_ImageAcquired;
            device.ScanCanceled += _device_ScanCanceled;
            device.ScanFailed += _device_ScanFailed;
            device.ScanFinished += _device_ScanFinished;
            device.ScanCompleted += _device_ScanCompleted;
            device.UserInterfaceClosed += _device_UserInterfaceClosed;
        }

        /// <summary>
        /// Must remove the same seven handlers SubscribeToDeviceEvents adds; the order of removal
        /// does not matter.
        /// </summary>
        private void UnsubscribeFromDeviceEvents(Device device)
        {
            device.ImageAcquiringProgress -= _device_ImageAcquiringProgress;
            device.ImageAcquired -= _device_ImageAcquired;
            device.ScanFailed -= _device_ScanFailed;
            device.ScanFinished -= _device_ScanFinished;
            device.ScanCanceled -= _device_ScanCanceled;
            device.ScanCompleted -= _device_ScanCompleted;
            device.UserInterfaceClosed -= _device_UserInterfaceClosed;
        }
        /// <summary>
        /// Opens the device manager rather than a device: it closes an already opened manager,
        /// takes the TWAIN interface version from the checkbox and, when that version is
        /// unavailable, tries the other one. Example: checkbox unchecked and only a TWAIN 2 manager
        /// present, so the first check fails, the flag flips to true and Open succeeds. Returns
        /// true when Open succeeds; on TwainDeviceManagerException it closes the manager, shows the
        /// message and returns false.
        /// </summary>
        private bool OpenDevice()
        {
            //If the DeviceManager is opened, close him
            if (_deviceManager.State == DeviceManagerState.Opened)
            {
                _deviceManager.Close();
                // Also switches off library debug logging whenever an opened manager is reset.
                SetLogging(false, false);
            }

            // set Twain interface version
            _deviceManager.IsTwain2Compatible = this.twain2CompatibleCheckBox.Checked;

            // if TWAIN interface is not available with current Twain version
            if (!_deviceManager.IsTwainAvailable)
                // invert Twain version
                _deviceManager.IsTwain2Compatible = !_deviceManager.IsTwain2Compatible;

            // Reached only after both versions were tried; the messages are shown but Open is
            // still attempted below, so its exception path reports the final failure.
            if (!_deviceManager.IsTwainAvailable)
            {
                if (_deviceManager.IsTwain2Compatible)
                    MessageBox.Show("TWAIN 2 device manager NON TROVATO.");

                // restore Twain version
                _deviceManager.IsTwain2Compatible = _deviceManager.IsTwain2Compatible;

                // if TWAIN interface is not available with restored Twain version
                if (!_deviceManager.IsTwainAvailable)
                    MessageBox.Show("TWAIN device manager NON TROVATO.");

            }

            try
            {
                // Only TwainDeviceManagerException is handled here; any other exception from Open
                // propagates to the caller.
                _deviceManager.Open();
                return true;
            }
            catch (TwainDeviceManagerException ex)
            {
                _deviceManager.Close();
                MessageBox.Show(ex.Message, "TWAIN device manager", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
        }

        /// <summary>
        /// Clears the preview and the device list, opens the manager and, on success, lists every
        /// device by product name in the manager's order, selecting the one equal to the manager's
        /// default device. If OpenDevice fails the list stays empty and nothing else changes.
        /// </summary>
        private void openDeviceManager()
        {
            SetLogging(false, false);
            DisposeImageOfPictureBox();
            devicesComboBox.Items.Clear();
            if (!OpenDevice())
                return;

            // Logging is switched off again after the manager is opened.
            SetLogging(false, false);

            DeviceCollection devices = _deviceManager.Devices;
            for (int i = 0; i < devices.Count; i++)
            {
                this.devicesComboBox.Items.Add(devices[i].Info.ProductName);
                if (devices[i] == _deviceManager.DefaultDevice)
                    devicesComboBox.SelectedIndex = i;
            }
            // Only the preview index is reset; _images itself is left as it is, so its pages are
            // kept but not shown.
            _imageIndex = -1;

            SetCurrentImage(_imageIndex);
            SetStateOfImageProcessingButtons();
            UpdateUI();
        }

        /// <summary>
        /// Recomputes button states from _imageIndex and _images.Count. Example with 3 images: at
        /// index 0 previous is off while next and last are on; at index 2 next and last are off;
        /// save, delete and stretch are on whenever the count is above 0.
        /// </summary>
        private void UpdateUI()
        {
            int scannersCount = _deviceManager.State == DeviceManagerState.Opened ? _deviceManager.Devices.Count : 0;

            // The device list stays enabled in every state.
            devicesComboBox.Enabled = true;
            if (_imageIndex > 0)
                previousImageButton.Enabled = true;
            else
                previousImageButton.Enabled = false;

            if (_imageIndex < _images.Count - 1)
            {
                nextImageButton.Enabled = true;
                btnUltimoDocumento.Enabled = true;
            }
            else
            {
                nextImageButton.Enabled = false;
                btnUltimoDocumento.Enabled = false;
            }

            btnSalva.Enabled = _images.Count > 0;
            btnSalvaEsci.Enabled = _images.Count > 0;
            btnEliminaFileCorrente.Enabled = _images.Count > 0;
            btnEliminaTutti.Enabled = _images.Count > 0;

            stretchImageCheckBox.Enabled = _images.Count > 0;
        }


        /// <summary>
        /// Applies the same enablement rules as UpdateUI; the navigation handlers call it after
        /// SetCurrentImage, and any exception is ignored.
        /// </summary>
        private void SetStateOfImageProcessingButtons()
        {
            try
            {
                int imagesCount = _images.Count;

                if (_imageIndex > 0)
                {
                    previousImageButton.Enabled = true;
                    previousImageButton.Enabled = true;
                }
                else
                {
                    previousImageButton.Enabled = false;
                    previousImageButton.Enabled = false;
                }

                if (_imageIndex < imagesCount - 1)
                {
                    nextImageButton.Enabled = true;
                    btnUltimoDocumento.Enabled = true;
                }
                else
                {
                    nextImageButton.Enabled = false;
                    btnUltimoDocumento.Enabled = false;
                }

                btnSalva.Enabled = imagesCount > 0;
                btnSalvaEsci.Enabled = imagesCount > 0;
                btnEliminaFileCorrente.Enabled = imagesCount > 0;
                btnEliminaTutti.Enabled = imagesCount > 0;

                stretchImageCheckBox.Enabled = imagesCount > 0;
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Builds the status text from the library's image info; the index is shown as given, so
        /// the first of three pages reads "Immagine 0 di 3" followed by width, height, bits per
        /// pixel and resolution.
        /// </summary>
        private string GetCurrentImageInfo(int index, AcquiredImage acquiredImage)
        {
            ImageInfo info = acquiredImage.ImageInfo;
            return string.Format("Immagine {0} di {1} ({2} x {3}, {4} bpp, {5})",
                index, _images.Count, info.Width, info.Height, info.BitCount, info.Resolution);
        }

        /// <summary>
        /// Central place where the preview changes: the old bitmap is disposed, then a negative
        /// index clears the preview and sets _imageIndex to -1, while a non-negative index is used
        /// directly on _images, so callers must keep it below _images.Count. UpdateUI always runs
        /// at the end.
        /// </summary>
        private void SetCurrentImage(int index)
        {
            // Serialises preview updates so the dispose of the old bitmap and the assignment of
            // the new one are not interleaved.
            lock (this)
            {
                //creo anteprima
                if (pictureBox1.Image != null)
                {
                    // The previous bitmap came from GetAsBitmap and belongs to the picture box, so
                    // it is disposed here before being replaced.
                    pictureBox1.Image.Dispose();
                    pictureBox1.Image = null;
                }
                // Collapses the box before the new image is sized by SetImageScrolls; with no
                // image it stays at zero size.
                pictureBox1.Size = new Size(0, 0);
                if (index >= 0)
                {
                    // get acquired image by index
                    AcquiredImage acquiredImage = _images[index];

                    // set image to PictureBox
                    pictureBox1.Image = acquiredImage.GetAsBitmap(true);

                    // set image scroll bars
                    SetImageScrolls();

                    // show info about current image
                    imageInfoLabel.Text = GetCurrentImageInfo(index, acquiredImage);

                    // The index is stored only after the image and label were set, so a failure
                    // earlier in the branch leaves the previous index.
                    _imageIndex = index;
                }
                else
                {
                    // clear info about current image
                    imageInfoLabel.Text = "No images";

                    _imageIndex = -1;
                }

                // Runs after _imageIndex is final so the button states match the shown page.
                UpdateUI();
            }
        }
        /// <summary>
        /// Toggling image scrolling bars
        /// </summary>
        private void SetImageScrolls()
        {
            // if image size can be changed 
            if (stretchImageCheckBox.Checked)
            {
                // set normal size of PictureBox
                pictureBox1.Size = new Size(pictureBoxPanel.Size.Width - 2, pictureBoxPanel.Size.Height - 2);
                // stretch image
                pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage;
                

                // Stretch and real size are exclusive: while stretch is on, real size is unchecked
                // and disabled. Unchecking it raises its toggle handler, which runs this method
                // again in the stretch branch; the box is already unchecked then, so that inner
                // call only disables it.
                if (radchkDimensioniReali.Checked)
                {
                    radchkDimensioniReali.Checked = false;
                }

                radchkDimensioniReali.Enabled = false;
            }
            // if image size can not be changed 
            else
            {
                // Real size uses AutoSize, so the box takes the image's own size and the panel's
                // AutoScroll shows scroll bars; otherwise the box is fitted to the panel minus 2
                // pixels and Zoom keeps the aspect ratio.
                radchkDimensioniReali.Enabled = true;
                // if real image size needed
                if (radchkDimensioniReali.Checked)
                {
                    // show actual image size
                    pictureBox1.SizeMode = PictureBoxSizeMode.AutoSize;
                }
                else
                {
                    // set the normal size of PictureBox
                    pictureBox1.Size = new Size(pictureBoxPanel.Size.Width - 2, pictureBoxPanel.Size.Height - 2);
                    // stretch image
                    pictureBox1.SizeMode = PictureBoxSizeMode.Zoom;
                }
            }
        }

        /// <summary>
        /// The stretched and zoomed sizes are derived from the panel size, so they are recomputed
        /// on every form resize.
        /// </summary>
        private void ImpostaScanner_Resize(object sender, EventArgs e)
        {
            SetImageScrolls();
        }

        /// <summary>
        /// A device that rejects the brightness capability keeps its own value and the scan goes
        /// on; other exception types propagate to AcquireImage.
        /// </summary>
        private void SetBrightness(int brightness, Device device)
        {
            try
            {
                device.Brightness = brightness;
            }
            catch (TwainDeviceCapabilityException)
            {
            }
        }

        /// <summary>
        /// A device that rejects the contrast capability keeps its own value and the scan goes on;
        /// other exception types propagate to AcquireImage.
        /// </summary>
        private void SetContrast(int contrast, Device device)
        {
            try
            {
                device.Contrast = contrast;
            }
            catch (TwainDeviceCapabilityException)
            {
            }
        }

        #endregion

        #region COMANDI DI INTERFACCIA

        #region ToolStripComando

        

        /// <summary>
        /// Starts a scan with the current parameters. Each flag is true only for the exact string
        /// "S", so "N", lower-case "s" or null all give false.
        /// </summary>
        private void btnNuovaScanzione_Click(object sender, EventArgs e)
        {
            try
            {
                _isImageAcquiring = true;

                // SplitCollapsed toggles every panel, so it is called only when the settings panel
                // is open, to switch back to the preview layout.
                if (!splitPanel1.Collapsed)
                {
                    SplitCollapsed();
                }

                ClsAcquisizioneValori datiScanner = ucParametriScanner1.GetParametriScanner();

                bool Deskew = datiScanner.Deskew == "S";
                bool Duplex = datiScanner.Duplex == "S";
                bool EliminaPagineBianche = datiScanner.EliminaPagineBianche == "S";

                // The button is disabled while AcquireImage runs; any exception from reading the
                // values or from AcquireImage lands in the catch, which re-enables it.
                btnNuovaScanzione.Enabled = false;
               
                AcquireImage(datiScanner.Alimentazione.Value, datiScanner.TipoImmagine.Value, datiScanner.Luminosita.Value, datiScanner.Contrasto.Value, datiScanner.Risoluzione.Value, datiScanner.TipoAcquisizione.Value, datiScanner.FormatoPagina, Deskew, Duplex, EliminaPagineBianche);
                
                btnNuovaScanzione.Enabled = true;
            }
            catch (Exception)
            {
                btnNuovaScanzione.Enabled = true;
            }
        }

        /// <summary>
        /// Replaces the user's stored preference instead of editing it: the existing record is
        /// deleted and a new one is inserted with the selected profile code and the current
        /// device's product name. The ImageAcquired handler calls it for every delivered page.
        /// </summary>
        private void SalvaPreferenzeUtente()
        {
            // gestione errori        
            string NomeMetodo = "SalvaPreferenzeUtente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsAcquisizione_PreferenzeUtenti prefUtente = new ClsAcquisizione_PreferenzeUtenti();
                prefUtente = prefUtente.GetByLogin(ClsFramework.Login);
                if (prefUtente != null)
                {
                    prefUtente.Delete();
                }

                prefUtente = new ClsAcquisizione_PreferenzeUtenti();
                prefUtente.Utente = ClsFramework.Login;

                int profilo = 0;

                // TryParse leaves 0 when the selected value is not an integer; a null selection
                // throws and ends in the information message below.
                int.TryParse(cmbProfili.SelectedValue.ToString(), out profilo);

                prefUtente.LastProfilo = profilo;
                // _currentDevice is always set here, because this runs from the ImageAcquired
                // handler of a device that AcquireImage selected.
                prefUtente.LastPeriferica = this._currentDevice.Info.ProductName;
                prefUtente.Insert();
            }
            catch (Exception)
            {
                // A failed save is reported as information, so the scan itself is not interrupted.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ImpossibileSalvarePreferenzeUtente, ClsStrutture.enumTipoErrore.Information);
            }

        }

        /// <summary>
        /// Finds the device whose product name matches the selected entry, moves event
        /// subscriptions to it and reopens it with its own UI hidden and native transfer. It then
        /// applies page size, feeder and duplex, contrast, brightness, resolution and pixel type
        /// before calling Acquire, and pages then arrive through the ImageAcquired handler. It
        /// returns early when the device is not found, when Open fails, or when the feeder is
        /// empty.
        /// </summary>
        private void AcquireImage(int Alimentazione, int TipoImmagine, int Luminosita, int Contrasto, int Risoluzione, int TipoAcquisizione, string FormatoPagina, bool Deskew, bool Duplex, bool EliminaPagineBianche)
        {
            // gestione errori        
            string NomeMetodo = "AcquireImage";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            _isImageAcquiring = true;
            UpdateUI();
            try
            {
                // unsubscribe from events of previous device
                if (_currentDevice != null)
                    UnsubscribeFromDeviceEvents(_currentDevice);

                // find new a device by device name in scannersComboBox
                string deviceName = devicesComboBox.SelectedItem.Text;

                // The lookup uses the display text, which openDeviceManager filled from each
                // device's product name.
                var dev = _deviceManager.Devices.Find(deviceName);

                // if new device does not found
                if (dev == null)
                {

                    _isImageAcquiring = false;
                    MessageBox.Show(string.Format("Device '{0}' is not found.", deviceName),
                        "TWAIN device", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }


                // get new device
                _currentDevice = dev;
                // subscribe to events of new device
                SubscribeToDeviceEvents(_currentDevice);

                // if data source manager is opened
                if (_currentDevice.State != DeviceState.NotOpen)
                    // close data source manager
                    _currentDevice.Close();

                // Stored before the scan starts because the event handlers and Salva read them
                // after this method has returned.
                DeskewCorrente = Deskew;
                EliminaPagineBiancheCorrente = EliminaPagineBianche;
                TipoAcquisizioneCorrente = TipoAcquisizione;
                // hide UI
                dev.ShowUI = false;
                dev.ModalUI = false;
                dev.ShowIndicators = false;
                // The device is not disabled automatically here; DeviveClose disables it after
                // ScanCompleted when ShowUI is false.
                dev.DisableAfterAcquire = false;
                _currentDevice.TransferMode = TransferMode.Native;
                // open data source manager
                try
                {
                    // Settings can only be applied to an opened device, so an Open failure returns
                    // before any of them.
                    dev.Open();
                }
                catch (TwainException ex)
                {
                    _isImageAcquiring = false;
                    MessageBox.Show(ex.Message, "TWAIN device", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }


                // The page size is set only when the device reports the supported sizes
                // capability; otherwise the device keeps its own size.
                if (_currentDevice.Capabilities.Find(DeviceCapabilityId.ICapSupportedSizes) != null)
                    dev.PageSize = GetPageSize(FormatoPagina);

                //IMPOSTAZIONI AVANZATE
                _currentDevice.XferCount = -1;

                //carta
                try { dev.DocumentFeeder.Enabled = false; }
                catch { }

                //if automatic document feed is ON
                if (Alimentazione == 0 && dev.HasFeeder)
                {
                    // Alimentazione 0 with a feeder present selects the document feeder; any other
                    // value leaves it disabled, as set just above. A transfer count of -1 is the
                    // TWAIN value for as many pages as the source delivers.
                    dev.XferCount = -1;
                    dev.DocumentFeeder.Enabled = true;

                    // Duplex is enabled only when it was requested and the feeder reports a duplex
                    // mode other than None.
                    if (Duplex && dev.DocumentFeeder.DuplexMode != DuplexMode.None)
                    {
                        dev.DocumentFeeder.DuplexEnabled = true;
                    }



                    // if feeder is empty
                    if (!dev.DocumentFeeder.Loaded)
                    {
                        // With an empty feeder the user gets a message and the method returns
                        // without calling Acquire.
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ImpossibileProseguireErrore, ClsStrutture.enumTipoErrore.Information);
                        return;
                    }
                }



                //brillantezza
                SetContrast(Contrasto, dev);
                // Contrast is applied before brightness; each one is skipped silently if the
                // device rejects it.
                SetBrightness(Luminosita, dev);

                //risoluzione
                try
                {
                    // The same value is used for horizontal and vertical resolution; if the device
                    // rejects it, it keeps its current resolution.
                    dev.Resolution = new Resolution(Risoluzione, Risoluzione);
                }
                catch (Exception)
                {
                }

                //colore immagine
                if (TipoImmagine == 0) dev.PixelType = PixelType.RGB;
                // TipoImmagine 0 gives RGB, 1 grayscale and 2 black and white; any other value
                // leaves the device's pixel type unchanged.
                if (TipoImmagine == 1) dev.PixelType = PixelType.Gray;
                if (TipoImmagine == 2) dev.PixelType = PixelType.BW;

                // acquire document
                dev.Acquire();

            }
            catch (TwainException ex)
            {
                // A TWAIN failure after the device was chosen is shown, the acquiring flag is
                // cleared and DeviveClose disables and closes the device, which also runs the
                // automatic save.
                ClsGestioneMessaggi.GeneraErrore(null, "", ex.Message, ClsStrutture.enumTipoErrore.Errore);
                _isImageAcquiring = false;

                DeviveClose();
            }

        }

        /// <summary>
        /// Maps a stored format code to the library page size by exact, case-sensitive match on
        /// upper-case codes; anything else, including null, gives A4. Example: "A3" gives A3, while
        /// "usletter" or "Letter" give A4.
        /// </summary>
        private PageSize GetPageSize(string FormatoPagina)
        {
            switch (FormatoPagina)
            {
                case "A1":
                    return PageSize.A1;
                case "A2":
                    return PageSize.A2;
                case "A3":
                    return PageSize.A3;
                case "A4":
                    return PageSize.A4;
                case "A5":
                    return PageSize.A5;
                case "A6":
                    return PageSize.A6;
                // A0, A0x2, A0x4, A10, A7, A8, A9
                case "A0":
                    return PageSize.A0;
                case "A0x2":
                    return PageSize.A0x2;
                case "A0x4":
                    return PageSize.A0x4;
                case "A10":
                    return PageSize.A10;
                case "A7":
                    return PageSize.A7;
                case "A8":
                    return PageSize.A8;
                case "A9":
                    return PageSize.A9;

                //B3, B4, B5, B6
                case "B3":
                    return PageSize.B3;
                case "B4":
                    return PageSize.B4;
                case "B5":
                    return PageSize.B5;
                case "B6":
                    return PageSize.B6;
                //BusinessCard
                case "BUSINESSCARD":
                    return PageSize.BusinessCard;
                //C0, C1, C10, C2, C3, C4, C5, C6, C7, C8, C9
                case "C0":
                    return PageSize.C0;
                case "C1":
                    return PageSize.C1;
                case "C10":
                    return PageSize.C10;
                case "C2":
                    return PageSize.C2;
                case "C3":
                    return PageSize.C3;
                case "C4":
                    return PageSize.C4;
                case "C5":
                    return PageSize.C5;
                case "C6":
                    return PageSize.C6;
                case "C7":
                    return PageSize.C7;
                case "C8":
                    return PageSize.C8;
                case "C9":
                    return PageSize.C9;
                //ISOB0, ISOB1, ISOB2, ISOB3, ISOB4, ISOB5, ISOB6, ISOB7, ISOB8, ISOB9
                case "ISOB0":
                    return PageSize.IsoB0;
                case "ISOB1":
                    return PageSize.IsoB1;
                case "ISOB2":
                    return PageSize.IsoB2;
                case "ISOB3":
                    return PageSize.IsoB3;
                case "ISOB4":
                    return PageSize.IsoB4;
                case "ISOB5":
                    return PageSize.IsoB5;
                case "ISOB6":
                    return PageSize.IsoB6;
                case "ISOB7":
                    return PageSize.IsoB7;
                case "ISOB8":
                    return PageSize.IsoB8;
                case "ISOB9":
                    return PageSize.IsoB9;
                //JISB0, JISB1, JISB10, JISB2, JISB3, JISB4, JISB6, JISB7, JISB8, JISB9,
                case "JISB0":
                    return PageSize.JisB0;
                case "JISB1":
                    return PageSize.JisB1;
                case "JISB10":
                    return PageSize.JisB10;
                case "JISB2":
                    return PageSize.JisB2;
                case "JISB3":
                    return PageSize.JisB3;
                case "JISB4":
                    return PageSize.JisB4;
                case "JISB6":
                    return PageSize.JisB6;
                case "JISB7":
                    return PageSize.JisB7;
                case "JISB8":
                    return PageSize.JisB8;
                case "JISB9":
                    return PageSize.JisB9;
                //USExecutive, USLedger, USLegal, USLetter, USStatement
                case "USEXECUTIVE":
                    return PageSize.USExecutive;
                case "USLEDGER":
                    return PageSize.USLedger;
                case "USLEGAL":
                    return PageSize.USLegal;
                case "USLETTER":
                    return PageSize.USLetter;
                case "USSTATEMENT":
                    return PageSize.USStatement;
                default:
                    return PageSize.A4;
            }
        }


        //CANCELLA FILE CORRENTE
        private void btnEliminaFileCorrente_Click(object sender, EventArgs e)
        {
            // Disposes and removes the shown page, then keeps the index where it is unless it
            // would run past the end. With 3 pages, deleting index 2 leaves 2 pages and shows
            // index 1; deleting index 0 shows the former second page at index 0; deleting the only
            // page gives -1 and clears the preview. The button is disabled when there are no
            // pages, so the index is valid here.
            _images[_imageIndex].Dispose();
            _images.RemoveAt(_imageIndex);

            // Clamps to the new last position; when the list became empty this yields -1.
            if (_imageIndex >= _images.Count - 1)
            {
                _imageIndex = _images.Count - 1;
            }
            SetCurrentImage(_imageIndex);
        }



        private void btnEliminaTutti_Click(object sender, EventArgs e)
        {
            EliminaImmagini();
        }

        /// <summary>
        /// Disposes every page and clears the preview; any exception is ignored.
        /// </summary>
        private void EliminaImmagini()
        {
            try
            {
                _images.ClearAndDisposeItems();

                _imageIndex = -1;

                SetCurrentImage(_imageIndex);

            }
            catch (Exception)
            {
            }
        }
        #endregion

        private void devicesComboBox_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
        }

        /// <summary>
        /// The preview layout depends on this checkbox, so it is recomputed on every toggle.
        /// </summary>
        private void stretchImageCheckBox_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            SetImageScrolls();
        }
        
        private void Impostazioni_Click(object sender, EventArgs e)
        {
            SplitCollapsed();
        }

        /// <summary>
        /// Switches between two layouts: settings panel shown with info and preview hidden, or the
        /// reverse. btnSalvaProfilo is flipped along with it, which works because the designer
        /// starts the settings panel collapsed and that button disabled. The tooltip names the
        /// layout the next click will show.
        /// </summary>
        private void SplitCollapsed()
        {
            splitPanel1.Collapsed = !splitPanel1.Collapsed;
            splitPanel4.Collapsed = !splitPanel4.Collapsed;
            this.splitPanel5.Collapsed = !this.splitPanel5.Collapsed;

            this.btnSalvaProfilo.Enabled = !this.btnSalvaProfilo.Enabled;
            if (this.Impostazioni.ToolTipText == "Impostazioni")
            {
                this.Impostazioni.ToolTipText = "Scanner";
            }
            else
            {
                this.Impostazioni.ToolTipText = "Impostazioni";
            }
        }

        /// <summary>
        /// SelectedValue can be an Int32 when resolved through ValueMember, or the profile object
        /// itself; both yield the profile code that is passed to the parameters control.
        /// </summary>
        private void cmbProfili_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            object t = this.cmbProfili.SelectedValue;
            int codice = 0;

            if (t.GetType().Name == "Int32")
            {
                codice = Convert.ToInt32(t);
            }
            else
            {
                codice = ((ClsAcquisizione_Profili)this.cmbProfili.SelectedValue).Codice;
            }

            // Loads that profile's stored scan parameters into the parameters control.
            this.ucParametriScanner1.SetParametriScannerProfili(codice);
        }

        /// <summary>
        /// Closing the form runs ImpostaScanner_FormClosed, which releases the device, the manager
        /// and the images.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// The form closes whatever the save result; images left in memory are disposed by
        /// FormClosed.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            Salva();
            this.Close();
        }

        /// <summary>
        /// The preview layout depends on this checkbox, so it is recomputed on every toggle.
        /// </summary>
        private void radchkDimensioniReali_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            SetImageScrolls();
        }

        /// <summary>
        /// Saves the parameters shown in the control into the selected profile. A positive code
        /// updates that profile's description and loads its current and default value records;
        /// otherwise a description is required and a new profile is inserted, taking its code from
        /// Insert. Both value records are then filled from the control, written, and the list is
        /// reloaded with the profile reselected. Example: typing a new name on an entry whose code
        /// is not positive inserts a profile, and if Insert returns 7, both records are created
        /// with code 7.
        /// </summary>
        private void btnSalvaProfilo_Click(object sender, EventArgs e)
        {

            ClsAcquisizioneValori datiScanner = this.ucParametriScanner1.GetParametriScanner();
            ClsAcquisizioneValoriCorrenti datiAcquisizioneCorrente = new ClsAcquisizioneValoriCorrenti();
            ClsAcquisizioneValoriDefault datiAcquisizioneDefault = new ClsAcquisizioneValoriDefault();

            // Codes of zero or below take the new-profile path below.
            int CodiceProfilo = Convert.ToInt32(cmbProfili.SelectedValue);

                if (CodiceProfilo > 0)
                {
                    ClsAcquisizione_Profili profile = new ClsAcquisizione_Profili();

                    profile = profile.GetByPK(CodiceProfilo, ClsFramework.Login);
                    if (profile != null)
                    {
                        profile.Descrizione = this.cmbProfili.Text;
                        profile.Update();

                        // Either lookup may give null when no record exists for the profile; those
                        // nulls are replaced by new records further down.
                        datiAcquisizioneCorrente = datiAcquisizioneCorrente.GetByPK(CodiceProfilo, ClsFramework.Login);
                        datiAcquisizioneDefault = datiAcquisizioneDefault.GetByPK(CodiceProfilo, ClsFramework.Login);

                    }
                }
                else
                {
                    if (string.IsNullOrEmpty(this.cmbProfili.Text.Trim()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", "inserire la descrizione del profilo.", ClsStrutture.enumTipoErrore.Errore);
                        return ; 
                    }

                    ClsAcquisizione_Profili profile = new ClsAcquisizione_Profili();

                    profile.Descrizione = cmbProfili.Text;
                    profile.Utente = ClsFramework.Login;
                    CodiceProfilo = profile.Insert();

                    // Forces new value records for the newly inserted profile.
                    datiAcquisizioneCorrente = null;
                    datiAcquisizioneDefault = null;
                }


                if (datiAcquisizioneCorrente == null)
                {
                    datiAcquisizioneCorrente = new ClsAcquisizioneValoriCorrenti();
                    // The record field takes a short, so the code is narrowed; a code above 32767
                    // would not keep its value.
                    datiAcquisizioneCorrente.CodiceProfilo = (short)CodiceProfilo;
                }
                if (datiAcquisizioneDefault == null)
                {
                    datiAcquisizioneDefault = new ClsAcquisizioneValoriDefault();
                    datiAcquisizioneDefault.CodiceProfilo = (short)CodiceProfilo;
                }

                // Both records receive the same values from the control.
                ReadValori(datiScanner, datiAcquisizioneCorrente, datiAcquisizioneDefault);

                datiAcquisizioneCorrente.Update();
                datiAcquisizioneDefault.Update();

                // Reloads and rebinds the list so a new profile appears; selecting its code raises
                // SelectedIndexChanged, which loads the saved values back into the control.
                LoadProfili();
                try
                {
                    cmbProfili.DataSource = this.ElencoProfili;
                }
                catch (Exception)
                {
                }
                cmbProfili.SelectedValue = CodiceProfilo;

                // The confirmation goes through the same message helper with the Errore type.
                ClsGestioneMessaggi.GeneraErrore(null, "", "Aggiornamento effettuato.", ClsStrutture.enumTipoErrore.Errore);
          
        }

        /// <summary>
        /// Copies the ten scan settings from the control's values into both the current and the
        /// default record and stamps both with the logged-in user, so the two records end up
        /// identical.
        /// </summary>
        private static void ReadValori(ClsAcquisizioneValori valoriInseriti,ClsAcquisizioneValoriCorrenti valoricorrenti,ClsAcquisizioneValoriDefault valoriDefault)
        {
            valoricorrenti.Alimentazione = valoriInseriti.Alimentazione;
            valoricorrenti.Contrasto = valoriInseriti.Contrasto;
            valoricorrenti.Deskew = valoriInseriti.Deskew;
            valoricorrenti.Duplex = valoriInseriti.Duplex;
            valoricorrenti.EliminaPagineBianche = valoriInseriti.EliminaPagineBianche;
            valoricorrenti.FormatoPagina = valoriInseriti.FormatoPagina;
            valoricorrenti.Luminosita = valoriInseriti.Luminosita;
            valoricorrenti.Risoluzione = valoriInseriti.Risoluzione;
            valoricorrenti.TipoAcquisizione = valoriInseriti.TipoAcquisizione;
            valoricorrenti.TipoImmagine = valoriInseriti.TipoImmagine;
            valoricorrenti.Utente = ClsFramework.Login;

            valoriDefault.Alimentazione = valoriInseriti.Alimentazione;
            valoriDefault.Contrasto = valoriInseriti.Contrasto;
            valoriDefault.Deskew = valoriInseriti.Deskew;
            valoriDefault.Duplex = valoriInseriti.Duplex;
            valoriDefault.EliminaPagineBianche = valoriInseriti.EliminaPagineBianche;
            valoriDefault.FormatoPagina = valoriInseriti.FormatoPagina;
            valoriDefault.Luminosita = valoriInseriti.Luminosita;
            valoriDefault.Risoluzione = valoriInseriti.Risoluzione;
            valoriDefault.TipoAcquisizione = valoriInseriti.TipoAcquisizione;
            valoriDefault.TipoImmagine = valoriInseriti.TipoImmagine;
            valoriDefault.Utente = ClsFramework.Login;
        }

        /// <summary>
        /// The manager has to be closed before its TWAIN version can change; openDeviceManager then
        /// reopens it, rebuilds the device list, and OpenDevice may still flip the version if the
        /// chosen one is unavailable.
        /// </summary>
        private void twain2CompatibleCheckBox_CheckedChanged(object sender, EventArgs e)
        {
            // close device and device manager
            CloseDeviceAndDeviceManager();

            // open new device manager with a different Twain version
            _deviceManager.IsTwain2Compatible = twain2CompatibleCheckBox.Checked;
            openDeviceManager();
        }

        /// <summary>
        /// Closes the current device and device manager.
        /// </summary>
        private void CloseDeviceAndDeviceManager()
        {
            // if data source is opened
            if (_currentDevice != null &&
                _currentDevice.State != DeviceState.NotOpen)
                // close current device
                _currentDevice.Close();

            // if device manager is opened
            if (_deviceManager.State != DeviceManagerState.NotOpen)
                // close device manager
                _deviceManager.Close();
        }

        /// <summary>
        /// Gets the country and the language of current region settings.
        /// </summary>
        /// <param name="country">The country.</param>
        /// <param name="language">The language.</param>
        private void GetCountryAndLanguage(out CountryCode country, out LanguageType language)
        {
            // USA is the fallback. The switch looks at the parent of the UI culture, so "it-IT"
            // gives "it" and selects Italy and Italian, while a neutral culture such as "it" has
            // the invariant culture as parent with an empty tag and falls back to USA.
            country = CountryCode.USA;
            language = LanguageType.USA;
            switch (CultureInfo.CurrentUICulture.Parent.IetfLanguageTag)
            {
                case "de":
                    country = CountryCode.Germany;
                    language = LanguageType.German;
                    break;
                case "es":
                    country = CountryCode.Spain;
                    language = LanguageType.SpainSpanish;
                    break;
                case "fr":
                    country = CountryCode.France;
                    language = LanguageType.French;
                    break;
                case "it":
                    country = CountryCode.Italy;
                    language = LanguageType.Italian;
                    break;
                case "pt":
                    country = CountryCode.Portugal;
                    language = LanguageType.PortugueseIMB;
                    break;
                case "ru":
                    country = CountryCode.Russia;
                    language = LanguageType.Russian;
                    break;
            }
        }

        /// <summary>
        /// form was closed
        /// </summary>
        private void ImpostaScanner_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Handlers are removed before the device is closed so events raised while closing do
            // not reach the closing form; the device is closed before the manager, and the manager
            // is then disposed.
            if (_currentDevice != null)
            {
                UnsubscribeFromDeviceEvents(_currentDevice);
                _currentDevice.Close();
                _currentDevice = null;
            }

            _deviceManager.Close();

            // release resources
            _deviceManager.Dispose();
            // Disposes every remaining page, saved or not.
            _images.ClearAndDisposeItems();
        }

        /// <summary>
        /// Clears the pages only when every write succeeded; a cancelled dialog or a failed write
        /// keeps them for another try.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
            if (_salvataggioRiuscito)
                EliminaImmagini();
        }
        
        /// <summary>
        /// Chooses the file layout. With acquisition type 1 or exactly one image, every image goes
        /// into one file, named by the save dialog or built as the folder plus a timestamp and
        /// "_1.pdf". Otherwise each image gets its own file, with the timestamp followed by its
        /// position: with 3 images the names end in "_0.pdf", "_1.pdf" and "_2.pdf". Afterwards an
        /// optional confirmation is shown and ImmagineSalvata is raised.
        /// </summary>
        private void Salva()
        {
            // gestione errori        
            string NomeMetodo = "saveImageButton_Click";
            _salvataggioRiuscito = false;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            //  save dialog per selezione cartella
            List<string> stringheFilePath = new List<string>();
            string filename = "";
            string valParametro;

            // mono file
            // if scan time is MultiPage or _images.Count = 1
            if (this.TipoAcquisizioneCorrente== 1 || this._images.Count == 1)
            {
                if (this.PathFileScanner == string.Empty)
                {
                    saveFileDialog1.FileName = "";
                    // A cancelled dialog returns before any write, message or event, leaving
                    // _salvataggioRiuscito false.
                    if (saveFileDialog1.ShowDialog() != DialogResult.OK)
                        return;

                    bool FileEsiste = File.Exists(saveFileDialog1.FileName);

                    filename = saveFileDialog1.FileName;

                }
                else
                {
                    // Automatic names always end in "_1.pdf" in the single-file case.
                    filename = PathFileScanner + "\\" + DateTime.Now.ToString("yyyyMMddhhmmss") + "_" + 1 + ".pdf";
                }
                // The wait cursor is reset by Salva(filename, saveAllImages) on both success and
                // failure.
                this.Cursor = Cursors.WaitCursor;
                // Set before the write; the inner Salva resets it to false if the write throws.
                _salvataggioRiuscito = true;
                Salva(filename, true);

                stringheFilePath.Add(filename);
            }
            else
            {
                //open file browser per selezionare la path
                if (this.PathFileScanner == string.Empty)
                {
                    // If the folder dialog is cancelled, PathFileScanner stays empty, nothing is
                    // written, and the code still goes on to the message and raises
                    // ImmagineSalvata with an empty list.
                    FolderBrowserDialog folderBrowserDialog = new FolderBrowserDialog();
                    if (folderBrowserDialog.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                    {
                        this.PathFileScanner = folderBrowserDialog.SelectedPath;
                    }
                }

                if (this.PathFileScanner != string.Empty)
                {
                    _salvataggioRiuscito = true;
                    for (int s = 0; s < this._images.Count; s++)
                    {
                        // The preview index doubles as the cursor for Salva(filename, false);
                        // after the loop it points at the last page without refreshing the
                        // preview.
                        this._imageIndex = s;
                        filename = PathFileScanner + "\\" + DateTime.Now.ToString("yyyyMMddhhmmss") + "_" + s + ".pdf";
                        // A failed write sets _salvataggioRiuscito to false but the loop continues
                        // with the remaining images.
                        Salva(filename, false);
                        stringheFilePath.Add(filename);

                    }
                }
            }

            valParametro = "";

            // A parameter value of "N" in any case suppresses the confirmation; an empty value or
            // anything else shows it.
            ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.MessaggioSalvataggioDocumenti, ClsFramework.CodiceDitta, ClsFramework.Login, out valParametro);

            bool Messaggio = true;

            if (!string.IsNullOrEmpty(valParametro))
            {
                if (valParametro.ToString().ToUpper() == "N")
                {
                    Messaggio = false;
                }
            }

            if (Messaggio)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.OperazioneCompletataDocumenti, ClsStrutture.enumTipoErrore.Information);
            }

            // Lets pending window messages run before subscribers are notified.
            Application.DoEvents();

            if ((ImmagineSalvata != null))
            {
                ScannerEventArgs args = new ScannerEventArgs(stringheFilePath);
                ImmagineSalvata(new object(), args);
            }

        }

        /// <summary>
        /// Saves automatically only when pages exist and the parameter is "S" in any case, then
        /// clears the pages if the save succeeded. DeviveClose and the ScanCanceled handler call it
        /// after each scan.
        /// </summary>
        private void SalvataggioAutomatico()
        {
            string valParametro = "";

            if (this._images.Count > 0)
            {
                ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.SalvataggioAutomaticoScansione, ClsFramework.CodiceDitta, ClsFramework.Login, out valParametro);
                if (!string.IsNullOrEmpty(valParametro))
                {
                    if (valParametro.ToString().ToUpper() == "S")
                    {
                        Salva();
                        if (_salvataggioRiuscito)
                            EliminaImmagini();
                    }
                }
            }
        }

        /// <summary>
        /// With saveAllImages true, each image is saved in order to the same file name; with false,
        /// only the page at _imageIndex is saved. The cursor is restored to the default in both
        /// outcomes.
        /// </summary>
        private void Salva(string filename,bool saveAllImages)
        {
            // gestione errori        
            string NomeMetodo = "Salva";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (saveAllImages == true)
                {
                    this._images[0].Save(filename);
                    for (int i = 1; i < this._images.Count; i++)
                    {
                        this._images[i].Save(filename);
                    }
                }
                else
                    this._images[this._imageIndex].Save(filename);

                this.Cursor = Cursors.Default;
            }
            catch (Exception ex)
            {
                // A failed write marks the whole save as failed, which stops the callers from
                // clearing the pages, and reports the exception text.
                _salvataggioRiuscito = false;
                this.Cursor = Cursors.Default;
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.ImpossibileSalvarePDF, ClsStrutture.enumTipoErrore.Errore, ex.Message);
            }
        }

        /// <summary>
        /// The button is enabled only when _imageIndex is above 0, so the move stays in range;
        /// exceptions are ignored.
        /// </summary>
        private void previousImageButton_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(_imageIndex - 1);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception )
            {
            }
        }

        /// <summary>
        /// Shows the first page; any exception is ignored.
        /// </summary>
        private void primoImageButton_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(0);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception )
            {
            }
        }

        /// <summary>
        /// The button is enabled only when a later page exists; exceptions are ignored.
        /// </summary>
        private void btnNextDocumento_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(_imageIndex + 1);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception )
            {
            }
        }

        /// <summary>
        /// Count - 1 is the last page, or -1 for an empty list, which clears the preview.
        /// </summary>
        private void btnUltimoDocumento_Click(object sender, EventArgs e)
        {
            try
            {
                SetCurrentImage(_images.Count - 1);
                SetStateOfImageProcessingButtons();
            }
            catch (Exception )
            {
            }
        }

        /// <summary>
        /// End of a successful scan: DeviveClose disables and closes the device and then runs the
        /// automatic save.
        /// </summary>
        private void _device_ScanCompleted(object sender, EventArgs e)
        {
            DeviveClose();
        }

        /// <summary>
        /// Disables the device when it is still enabled with its UI hidden, closes it when open,
        /// then runs the automatic save. Reached from ScanCompleted and from the TwainException
        /// path in AcquireImage.
        /// </summary>
        private void DeviveClose()
        {
            if (_currentDevice.State == DeviceState.Enabled && !_currentDevice.ShowUI)
                // disable device
                _currentDevice.Disable();
            // if device is opened
            if (_currentDevice.State == DeviceState.Open)
                // close device
                _currentDevice.Close();

            // if user interface is not shown
            if (!_currentDevice.ShowUI)
                SetStateOfUI(false);

            SalvataggioAutomatico();
        }
        
        /// <summary>
        /// When the form is closing, the form is closed instead of refreshing the UI.
        /// </summary>
        private void _device_UserInterfaceClosed(object sender, EventArgs e)
        {
            // if form is closed
            if (_isFormClosing)
            {
                Close();
                return;
            }
            // if data source is opened
            if (_currentDevice.State == DeviceState.Open)
                // close data source
                _currentDevice.Close();
            // update available actions in the UI
            SetStateOfUI(false);
        }

        /// <summary>
        /// Closes the device without checking its state, clears the acquiring flag and refreshes
        /// the buttons.
        /// </summary>
        private void _device_ScanFinished(object sender, EventArgs e)
        {
            _currentDevice.Close();
            _isImageAcquiring = false;
            UpdateUI();
        }

        /// <summary>
        /// Pages delivered before the cancel stay in _images, and the automatic save below can
        /// still write them.
        /// </summary>
        private void _device_ScanCanceled(object sender, EventArgs e)
        {
            // if form is closed
            if (_isFormClosing)
            {
                Close();
                return;
            }

            // if data source is opened
            if (_currentDevice.State == DeviceState.Open)
                // close data source
                _currentDevice.Close();
            // update available actions in the UI
            SetStateOfUI(false);

            _isImageAcquiring = false;

            SalvataggioAutomatico();
        }

        private void device_ScanFinished(object sender, EventArgs e)
        {
            _currentDevice.Close();
            _isImageAcquiring = false;
            UpdateUI();
        }

        /// <summary>
        /// Closes the device when it is open and shows a generic message; the details in the event
        /// arguments are not shown.
        /// </summary>
        private void _device_ScanFailed(object sender, ScanFailedEventArgs e)
        {
            // if data source is open
            if (_currentDevice.State == DeviceState.Open)
                // close data source
                _currentDevice.Close();
            // update available actions in the UI
            SetStateOfUI(false);

            ClsGestioneMessaggi.GeneraErrore(null, "", "Scan failed", ClsStrutture.enumTipoErrore.Errore);
        }

        private void _device_AcquiredImages_Cleared(object sender, EventArgs e)
        {
            SetCurrentImage(-1);
        }

        /// <summary>
        /// Sets the state of UI.
        /// </summary>
        /// <param name="isImageAcquiring">true if image is acquiring; otherwise, false.</param>
        private void SetStateOfUI(bool isImageAcquiring)
        {
            devicesComboBox.Enabled = true;
        }

        #region Deque Events
        // show progress
        private void _device_ImageAcquiringProgress(object sender, ImageAcquiringProgressEventArgs e)
        {
            // The bar is reset when a page reaches 100, so it starts empty for the next page, and
            // DoEvents lets it repaint during the transfer.
            actionProgressBar.Value1 = e.Progress;

            if (actionProgressBar.Value1 == 100)
                actionProgressBar.Value1 = 0;

            Application.DoEvents();
        }

        // get acquired image
        private void _device_ImageAcquired(object sender, ImageAcquiredEventArgs e)
        {
            // if form is closed
            if (_cancelTransferBecauseFormIsClosing)
            {
                // The transfer is cancelled and the delivered page is not added.
                _currentDevice.CancelTransfer();
                return;
            }

            // Deskew errors are ignored, so the page is kept as delivered.
            try
            {
                //delayTime: A value of 10 is suggested. It specifies the minimum amount of time the algorithm looks for a contiguous line before considering it the deskew target.
                //threshold: A value of 10 is suggested. It specifies the minimum width in pixels of black and white bits that the function will recognize as a line.
                if (DeskewCorrente == true)
                {
                    int delayTime = 10;
                    int threshold = 10;
                    e.Image.Deskew(BorderColor.White, delayTime, threshold);
                }
            }
            catch (Exception)
            {
            }

            // Each page is appended at the end and immediately shown as the current page.
            _images.Add(e.Image);
            // show the last image in the collection

            SetCurrentImage(_images.Count - 1);

            // Preferences are rewritten for every page, so the profile and device are stored as
            // soon as the first page arrives.
            SalvaPreferenzeUtente();

            Application.DoEvents();
        }
        #endregion

        #endregion

        #region LOGGING
        // internal path to log file
        string _logFilePath = string.Empty;

        /// <summary>
        /// Enables or disables logging.
        /// </summary>
        /// <param name="enableLogging">true - to enable logging; otherwise, false.</param>
        /// <param name="extendedLogging">true - to enable extended logging; otherwise, false.</param>
        private void SetLogging(bool enableLogging, bool extendedLogging)
        {
            // disable logging
            if (TwainEnvironment.IsDebuggingEnabled)
                TwainEnvironment.DisableDebugging();

            // if logging must be enabled
            if (enableLogging)
            {
                // if log file path is not specified
                if (_logFilePath == string.Empty)
                {
                    // get path of current directory
                    string exeDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly().ManifestModule.FullyQualifiedName);
                    // create log file path
                    _logFilePath = Path.Combine(exeDir, "vstwain.log");
                }

                // enable debugging
                TwainEnvironment.EnableDebugging(_logFilePath);

                // if extended logging needed
                if (extendedLogging)
                    // set maximum debug level of Twain
                    TwainEnvironment.DebugLevel = DebugLevel.Max;
            }
        }

        #endregion

        /// <summary>
        /// Disposes an image of the PictureBox.
        /// </summary>
        private void DisposeImageOfPictureBox()
        {
            // if PictureBox contains an image
            if (pictureBox1.Image != null)
            {
                // dispose image
                pictureBox1.Image.Dispose();
                // clear PictureBox
                pictureBox1.Image = null;
            }
        }

        private void _device_ImageAcquiring(object sender, ImageAcquiringEventArgs e)
        {

        }

        #region LAYOUT

        /// <summary>
        /// Disposes the designer's component container before the base form is disposed.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout and wires every event handler of the form, so renaming a handler means
        /// changing it here too. The designer starts the settings panel collapsed and
        /// btnSalvaProfilo disabled, the pair that SplitCollapsed flips together. The save dialog
        /// defaults to its third filter, JPEG, while automatic names end in ".pdf".
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ImpostaScanner));
            this.designTimeTreeView1 = new Telerik.WinControls.UI.Design.DesignTimeTreeView();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnNuovaScanzione = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaFileCorrente = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaTutti = new Telerik.WinControls.UI.RadMenuItem();
            this.Impostazioni = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaProfilo = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.saveFileDialog1 = new System.Windows.Forms.SaveFileDialog();
            this.radSplitContainer2 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.twain2CompatibleCheckBox = new System.Windows.Forms.CheckBox();
            this.radchkDimensioniReali = new Telerik.WinControls.UI.RadCheckBox();
            this.btnUltimoDocumento = new Telerik.WinControls.UI.RadButton();
            this.nextImageButton = new Telerik.WinControls.UI.RadButton();
            this.previousImageButton = new Telerik.WinControls.UI.RadButton();
            this.primoImageButton = new Telerik.WinControls.UI.RadButton();
            this.actionProgressBar = new Telerik.WinControls.UI.RadProgressBar();
            this.imageCountNumericUpDown = new System.Windows.Forms.NumericUpDown();
            this.label1 = new System.Windows.Forms.Label();
            this.imageCountLabel = new System.Windows.Forms.Label();
            this.stretchImageCheckBox = new Telerik.WinControls.UI.RadCheckBox();
            this.cmbProfili = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.designTimeTreeView2 = new Telerik.WinControls.UI.Design.DesignTimeTreeView();
            this.devicesComboBox = new Telerik.WinControls.UI.RadDropDownList();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel4 = new Telerik.WinControls.UI.SplitPanel();
            this.imageInfoLabel = new System.Windows.Forms.Label();
            this.splitPanel5 = new Telerik.WinControls.UI.SplitPanel();
            this.pictureBoxPanel = new Telerik.WinControls.UI.RadPanel();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            ((System.ComponentModel.ISupportInitialize)(this.designTimeTreeView1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).BeginInit();
            this.radSplitContainer2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radchkDimensioniReali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnUltimoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.nextImageButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.previousImageButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.primoImageButton)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.actionProgressBar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCountNumericUpDown)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.stretchImageCheckBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            this.radLabel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.designTimeTreeView2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.devicesComboBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            this.radLabel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).BeginInit();
            this.splitPanel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).BeginInit();
            this.splitPanel5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxPanel)).BeginInit();
            this.pictureBoxPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // designTimeTreeView1
            // 
            this.designTimeTreeView1.Location = new System.Drawing.Point(85, 16);
            this.designTimeTreeView1.Name = "designTimeTreeView1";
            this.designTimeTreeView1.Size = new System.Drawing.Size(150, 250);
            this.designTimeTreeView1.SpacingBetweenNodes = -1;
            this.designTimeTreeView1.TabIndex = 0;
            this.designTimeTreeView1.Text = "designTimeTreeView1";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnNuovaScanzione,
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnEliminaFileCorrente,
            this.btnEliminaTutti,
            this.Impostazioni,
            this.btnSalvaProfilo,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(772, 27);
            this.radMenu.TabIndex = 1;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnNuovaScanzione
            // 
            this.btnNuovaScanzione.AccessibleDescription = "NUOVA SCANZIONE";
            this.btnNuovaScanzione.AccessibleName = "NUOVA SCANZIONE";
            this.btnNuovaScanzione.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnNuovaScanzione.Image = global::BF_Twain.Properties.Resources.AcquisizioneDocumenti_rollOver_;
            this.btnNuovaScanzione.Name = "btnNuovaScanzione";
            this.btnNuovaScanzione.Tag = "Nuova scanzione";
            this.btnNuovaScanzione.Text = "Nuova scansione";
            this.btnNuovaScanzione.ToolTipText = "Nuova scansione";
            this.btnNuovaScanzione.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnNuovaScanzione.Click += new System.EventHandler(this.btnNuovaScanzione_Click);
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = global::BF_Twain.Properties.Resources.Salva_rollOver_;
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Tag = "Salva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaEsci.Image = global::BF_Twain.Properties.Resources.SalvaEsci_rollOver_;
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnEliminaFileCorrente
            // 
            this.btnEliminaFileCorrente.AccessibleDescription = "Elimina File Corrente";
            this.btnEliminaFileCorrente.AccessibleName = "Elimina File Corrente";
            this.btnEliminaFileCorrente.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaFileCorrente.Image = global::BF_Twain.Properties.Resources.CancellaFileFirmato_rollOver_;
            this.btnEliminaFileCorrente.Name = "btnEliminaFileCorrente";
            this.btnEliminaFileCorrente.Tag = "Elimina File Corrente";
            this.btnEliminaFileCorrente.Text = "Elimina File Corrente";
            this.btnEliminaFileCorrente.ToolTipText = "Elimina Immagine Corrente";
            this.btnEliminaFileCorrente.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaFileCorrente.Click += new System.EventHandler(this.btnEliminaFileCorrente_Click);
            // 
            // btnEliminaTutti
            // 
            this.btnEliminaTutti.AccessibleDescription = "Elimina tutti i file";
            this.btnEliminaTutti.AccessibleName = "Elimina tutti i file";
            this.btnEliminaTutti.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEliminaTutti.Image = global::BF_Twain.Properties.Resources.DeselezionaFlagLettura_rollOver_;
            this.btnEliminaTutti.Name = "btnEliminaTutti";
            this.btnEliminaTutti.Tag = "Elimina tutti i file";
            this.btnEliminaTutti.Text = "Elimina tutti i file";
            this.btnEliminaTutti.ToolTipText = "Elimina tutte le immagine";
            this.btnEliminaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaTutti.Click += new System.EventHandler(this.btnEliminaTutti_Click);
            // 
            // Impostazioni
            // 
            this.Impostazioni.AccessibleDescription = "Impostazioni";
            this.Impostazioni.AccessibleName = "Impostazioni";
            this.Impostazioni.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.Impostazioni.Image = global::BF_Twain.Properties.Resources.DuplicaImpostazioniTuttiGliOggettiTraAziende__rollOver_;
            this.Impostazioni.Name = "Impostazioni";
            this.Impostazioni.Tag = "Impostazioni";
            this.Impostazioni.Text = "Impostazioni";
            this.Impostazioni.ToolTipText = "Impostazioni";
            this.Impostazioni.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.Impostazioni.Click += new System.EventHandler(this.Impostazioni_Click);
            // 
            // btnSalvaProfilo
            // 
            this.btnSalvaProfilo.AccessibleDescription = "Salva Profilo";
            this.btnSalvaProfilo.AccessibleName = "Salva Profilo";
            this.btnSalvaProfilo.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaProfilo.Enabled = false;
            this.btnSalvaProfilo.Image = global::BF_Twain.Properties.Resources.Salva_rollOver_;
            this.btnSalvaProfilo.Name = "btnSalvaProfilo";
            this.btnSalvaProfilo.Text = "Salva Profilo";
            this.btnSalvaProfilo.ToolTipText = "Salva profilo";
            this.btnSalvaProfilo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaProfilo.Click += new System.EventHandler(this.btnSalvaProfilo_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = global::BF_Twain.Properties.Resources.EsciSenzaSalvare_rollOver_;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // saveFileDialog1
            // 
            this.saveFileDialog1.FileName = "doc1";
            this.saveFileDialog1.Filter = "BMP image|*.bmp|GIF image|*.gif|JPEG image|*.jpg|PNG image|*.png|TIFF image|*.tif|PDF document|*.pdf";
            this.saveFileDialog1.FilterIndex = 3;
            // 
            // radSplitContainer2
            // 
            this.radSplitContainer2.Controls.Add(this.splitPanel2);
            this.radSplitContainer2.Controls.Add(this.splitPanel1);
            this.radSplitContainer2.Controls.Add(this.splitPanel4);
            this.radSplitContainer2.Controls.Add(this.splitPanel5);
            this.radSplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer2.Location = new System.Drawing.Point(0, 27);
            this.radSplitContainer2.Name = "radSplitContainer2";
            this.radSplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.radSplitContainer2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer2.Size = new System.Drawing.Size(772, 622);
            this.radSplitContainer2.TabIndex = 3;
            this.radSplitContainer2.TabStop = false;
            this.radSplitContainer2.Text = "radSplitContainer2";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.twain2CompatibleCheckBox);
            this.splitPanel2.Controls.Add(this.radchkDimensioniReali);
            this.splitPanel2.Controls.Add(this.btnUltimoDocumento);
            this.splitPanel2.Controls.Add(this.nextImageButton);
            this.splitPanel2.Controls.Add(this.previousImageButton);
            this.splitPanel2.Controls.Add(this.primoImageButton);
            this.splitPanel2.Controls.Add(this.actionProgressBar);
            this.splitPanel2.Controls.Add(this.imageCountNumericUpDown);
            this.splitPanel2.Controls.Add(this.label1);
            this.splitPanel2.Controls.Add(this.imageCountLabel);
            this.splitPanel2.Controls.Add(this.stretchImageCheckBox);
            this.splitPanel2.Controls.Add(this.cmbProfili);
            this.splitPanel2.Controls.Add(this.radLabel4);
            this.splitPanel2.Controls.Add(this.devicesComboBox);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Location = new System.Drawing.Point(0, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(772, 99);
            this.splitPanel2.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 99);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1806002F);
            this.splitPanel2.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -196);
            this.splitPanel2.TabIndex = 0;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // twain2CompatibleCheckBox
            // 
            this.twain2CompatibleCheckBox.BackColor = System.Drawing.Color.Transparent;
            this.twain2CompatibleCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.twain2CompatibleCheckBox.Location = new System.Drawing.Point(494, 11);
            this.twain2CompatibleCheckBox.Name = "twain2CompatibleCheckBox";
            this.twain2CompatibleCheckBox.Size = new System.Drawing.Size(163, 17);
            this.twain2CompatibleCheckBox.TabIndex = 110;
            this.twain2CompatibleCheckBox.Text = "TWAIN 2.0 compatibile";
            this.twain2CompatibleCheckBox.UseVisualStyleBackColor = false;
            this.twain2CompatibleCheckBox.CheckedChanged += new System.EventHandler(this.twain2CompatibleCheckBox_CheckedChanged);
            // 
            // radchkDimensioniReali
            // 
            this.radchkDimensioniReali.BackColor = System.Drawing.Color.Transparent;
            this.radchkDimensioniReali.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radchkDimensioniReali.Location = new System.Drawing.Point(490, 67);
            this.radchkDimensioniReali.Name = "radchkDimensioniReali";
            this.radchkDimensioniReali.Size = new System.Drawing.Size(101, 16);
            this.radchkDimensioniReali.TabIndex = 109;
            this.radchkDimensioniReali.Text = "Dimensioni reali";
            this.radchkDimensioniReali.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.radchkDimensioniReali_ToggleStateChanged);
            // 
            // btnUltimoDocumento
            // 
            this.btnUltimoDocumento.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.btnUltimoDocumento.ForeColor = System.Drawing.Color.Transparent;
            this.btnUltimoDocumento.Image = ((System.Drawing.Image)(resources.GetObject("btnUltimoDocumento.Image")));
            this.btnUltimoDocumento.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnUltimoDocumento.Location = new System.Drawing.Point(93, 60);
            this.btnUltimoDocumento.Name = "btnUltimoDocumento";
            this.btnUltimoDocumento.Size = new System.Drawing.Size(25, 25);
            this.btnUltimoDocumento.TabIndex = 107;
            this.btnUltimoDocumento.ThemeName = "ThemeBF";
            this.btnUltimoDocumento.Click += new System.EventHandler(this.btnUltimoDocumento_Click);
            // 
            // nextImageButton
            // 
            this.nextImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.nextImageButton.ForeColor = System.Drawing.Color.Transparent;
            this.nextImageButton.Image = ((System.Drawing.Image)(resources.GetObject("nextImageButton.Image")));
            this.nextImageButton.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.nextImageButton.Location = new System.Drawing.Point(67, 60);
            this.nextImageButton.Name = "nextImageButton";
            this.nextImageButton.Size = new System.Drawing.Size(25, 25);
            this.nextImageButton.TabIndex = 108;
            this.nextImageButton.ThemeName = "ThemeBF";
            this.nextImageButton.Click += new System.EventHandler(this.btnNextDocumento_Click);
            // 
            // previousImageButton
            // 
            this.previousImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.previousImageButton.ForeColor = System.Drawing.Color.Black;
            this.previousImageButton.Image = ((System.Drawing.Image)(resources.GetObject("previousImageButton.Image")));
            this.previousImageButton.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.previousImageButton.Location = new System.Drawing.Point(41, 60);
            this.previousImageButton.Name = "previousImageButton";
            this.previousImageButton.Size = new System.Drawing.Size(25, 25);
            this.previousImageButton.TabIndex = 105;
            this.previousImageButton.ThemeName = "ThemeBF";
            this.previousImageButton.Click += new System.EventHandler(this.previousImageButton_Click);
            // 
            // primoImageButton
            // 
            this.primoImageButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None;
            this.primoImageButton.Image = ((System.Drawing.Image)(resources.GetObject("primoImageButton.Image")));
            this.primoImageButton.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter;
            this.primoImageButton.Location = new System.Drawing.Point(15, 60);
            this.primoImageButton.Name = "primoImageButton";
            this.primoImageButton.Size = new System.Drawing.Size(25, 25);
            this.primoImageButton.TabIndex = 106;
            this.primoImageButton.Tag = "Vai al primo elemento selezionato";
            this.primoImageButton.ThemeName = "ThemeBF";
            this.primoImageButton.Click += new System.EventHandler(this.primoImageButton_Click);
            // 
            // actionProgressBar
            // 
            this.actionProgressBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.actionProgressBar.ImageIndex = -1;
            this.actionProgressBar.ImageKey = "";
            this.actionProgressBar.ImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.actionProgressBar.Location = new System.Drawing.Point(612, 65);
            this.actionProgressBar.Name = "actionProgressBar";
            this.actionProgressBar.SeparatorColor1 = System.Drawing.Color.White;
            this.actionProgressBar.SeparatorColor2 = System.Drawing.Color.White;
            this.actionProgressBar.SeparatorColor3 = System.Drawing.Color.White;
            this.actionProgressBar.SeparatorColor4 = System.Drawing.Color.White;
            this.actionProgressBar.Size = new System.Drawing.Size(98, 23);
            this.actionProgressBar.TabIndex = 104;
            this.actionProgressBar.Text = "radProgressBar1";
            this.actionProgressBar.Visible = false;
            // 
            // imageCountNumericUpDown
            // 
            this.imageCountNumericUpDown.Enabled = false;
            this.imageCountNumericUpDown.Location = new System.Drawing.Point(273, 65);
            this.imageCountNumericUpDown.Name = "imageCountNumericUpDown";
            this.imageCountNumericUpDown.ReadOnly = true;
            this.imageCountNumericUpDown.Size = new System.Drawing.Size(75, 20);
            this.imageCountNumericUpDown.TabIndex = 102;
            this.imageCountNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // label1
            // 
            this.label1.BackColor = System.Drawing.Color.Transparent;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.label1.Location = new System.Drawing.Point(150, 67);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(117, 17);
            this.label1.TabIndex = 103;
            this.label1.Text = "Numero immagini:";
            // 
            // imageCountLabel
            // 
            this.imageCountLabel.BackColor = System.Drawing.Color.Transparent;
            this.imageCountLabel.Location = new System.Drawing.Point(150, 67);
            this.imageCountLabel.Name = "imageCountLabel";
            this.imageCountLabel.Size = new System.Drawing.Size(117, 17);
            this.imageCountLabel.TabIndex = 103;
            this.imageCountLabel.Text = "Numero immagini:";
            // 
            // stretchImageCheckBox
            // 
            this.stretchImageCheckBox.BackColor = System.Drawing.Color.Transparent;
            this.stretchImageCheckBox.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.stretchImageCheckBox.Location = new System.Drawing.Point(376, 67);
            this.stretchImageCheckBox.Name = "stretchImageCheckBox";
            this.stretchImageCheckBox.Size = new System.Drawing.Size(108, 16);
            this.stretchImageCheckBox.TabIndex = 19;
            this.stretchImageCheckBox.Text = "Stretch immagine";
            this.stretchImageCheckBox.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.stretchImageCheckBox_ToggleStateChanged);
            // 
            // cmbProfili
            // 
            this.cmbProfili.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbProfili.DropDownAnimationEnabled = true;
            this.cmbProfili.Location = new System.Drawing.Point(150, 35);
            this.cmbProfili.Name = "cmbProfili";
            this.cmbProfili.ShowImageInEditorArea = true;
            this.cmbProfili.Size = new System.Drawing.Size(338, 16);
            this.cmbProfili.TabIndex = 18;
            this.cmbProfili.ThemeName = "ThemeBF";
            this.cmbProfili.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbProfili_SelectedIndexChanged);
            // 
            // radLabel4
            // 
            this.radLabel4.BackColor = System.Drawing.Color.Transparent;
            this.radLabel4.Controls.Add(this.designTimeTreeView2);
            this.radLabel4.Location = new System.Drawing.Point(12, 33);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(119, 16);
            this.radLabel4.TabIndex = 1;
            this.radLabel4.Text = "Profilo di acquisizione:";
            // 
            // designTimeTreeView2
            // 
            this.designTimeTreeView2.Location = new System.Drawing.Point(85, 16);
            this.designTimeTreeView2.Name = "designTimeTreeView2";
            this.designTimeTreeView2.Size = new System.Drawing.Size(150, 250);
            this.designTimeTreeView2.SpacingBetweenNodes = -1;
            this.designTimeTreeView2.TabIndex = 0;
            this.designTimeTreeView2.Text = "designTimeTreeView1";
            // 
            // devicesComboBox
            // 
            this.devicesComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.devicesComboBox.DropDownAnimationEnabled = true;
            this.devicesComboBox.Location = new System.Drawing.Point(150, 11);
            this.devicesComboBox.Name = "devicesComboBox";
            this.devicesComboBox.ShowImageInEditorArea = true;
            this.devicesComboBox.Size = new System.Drawing.Size(338, 16);
            this.devicesComboBox.TabIndex = 17;
            this.devicesComboBox.ThemeName = "ThemeBF";
            this.devicesComboBox.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.devicesComboBox_SelectedIndexChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.BackColor = System.Drawing.Color.Transparent;
            this.radLabel3.Location = new System.Drawing.Point(12, 9);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(135, 16);
            this.radLabel3.TabIndex = 0;
            this.radLabel3.Text = "Periferica di acquisizione:";
            // 
            // radLabel2
            // 
            this.radLabel2.Controls.Add(this.designTimeTreeView1);
            this.radLabel2.Location = new System.Drawing.Point(12, 33);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(119, 16);
            this.radLabel2.TabIndex = 1;
            this.radLabel2.Text = "Profilo di acquisizione:";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 9);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(135, 16);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Periferica di acquisizione:";
            // 
            // splitPanel1
            // 
            this.splitPanel1.AutoScroll = true;
            this.splitPanel1.Collapsed = true;
            this.splitPanel1.Location = new System.Drawing.Point(0, 95);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(979, 69);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.1385299F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -67);
            this.splitPanel1.TabIndex = 3;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // splitPanel4
            // 
            this.splitPanel4.AutoScroll = true;
            this.splitPanel4.Controls.Add(this.imageInfoLabel);
            this.splitPanel4.Location = new System.Drawing.Point(0, 102);
            this.splitPanel4.Name = "splitPanel4";
            this.splitPanel4.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel4.Size = new System.Drawing.Size(772, 25);
            this.splitPanel4.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 25);
            this.splitPanel4.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.4524715F);
            this.splitPanel4.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel4.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -469);
            this.splitPanel4.TabIndex = 1;
            this.splitPanel4.TabStop = false;
            this.splitPanel4.Text = "splitPanel4";
            // 
            // imageInfoLabel
            // 
            this.imageInfoLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imageInfoLabel.Location = new System.Drawing.Point(0, 0);
            this.imageInfoLabel.Name = "imageInfoLabel";
            this.imageInfoLabel.Size = new System.Drawing.Size(772, 25);
            this.imageInfoLabel.TabIndex = 95;
            this.imageInfoLabel.Text = "Nessuna Immagine";
            this.imageInfoLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // splitPanel5
            // 
            this.splitPanel5.AutoScroll = true;
            this.splitPanel5.Controls.Add(this.pictureBoxPanel);
            this.splitPanel5.Location = new System.Drawing.Point(0, 130);
            this.splitPanel5.Name = "splitPanel5";
            this.splitPanel5.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel5.Size = new System.Drawing.Size(772, 492);
            this.splitPanel5.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.002004008F);
            this.splitPanel5.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 732);
            this.splitPanel5.TabIndex = 2;
            this.splitPanel5.TabStop = false;
            this.splitPanel5.Text = "splitPanel5";
            // 
            // pictureBoxPanel
            // 
            this.pictureBoxPanel.AutoScroll = true;
            this.pictureBoxPanel.Controls.Add(this.pictureBox1);
            this.pictureBoxPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pictureBoxPanel.Location = new System.Drawing.Point(0, 0);
            this.pictureBoxPanel.Name = "pictureBoxPanel";
            this.pictureBoxPanel.Size = new System.Drawing.Size(772, 492);
            this.pictureBoxPanel.TabIndex = 0;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Dock = System.Windows.Forms.DockStyle.Top;
            this.pictureBox1.Location = new System.Drawing.Point(0, 0);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(772, 492);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pictureBox1.TabIndex = 2;
            this.pictureBox1.TabStop = false;
            // 
            // ImpostaScanner
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(772, 649);
            this.Controls.Add(this.radSplitContainer2);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "ImpostaScanner";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "IMPOSTA SCANNER";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.ImpostaScanner_FormClosed);
            this.Load += new System.EventHandler(this.ImpostaScanner_Load);
            this.Resize += new System.EventHandler(this.ImpostaScanner_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.designTimeTreeView1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer2)).EndInit();
            this.radSplitContainer2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radchkDimensioniReali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnUltimoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.nextImageButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.previousImageButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.primoImageButton)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.actionProgressBar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imageCountNumericUpDown)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.stretchImageCheckBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbProfili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            this.radLabel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.designTimeTreeView2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.devicesComboBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            this.radLabel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel4)).EndInit();
            this.splitPanel4.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel5)).EndInit();
            this.splitPanel5.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBoxPanel)).EndInit();
            this.pictureBoxPanel.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
    }
}
