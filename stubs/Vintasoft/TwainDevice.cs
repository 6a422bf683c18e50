// Stand-in for Vintasoft.Twain.Device (a TWAIN scanner): the "file scanner" of the stand-in device manager. Its pages are the
// images of the files it was given (every frame of a TIFF, every image file of a folder in name order); the feeder hands
// back all of them at each scan, the flatbed the next one. Colour mode, brightness, contrast and resolution are applied to the
// acquired images; the pages keep the size of their file.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace Vintasoft.Twain
{
    public enum DeviceState { NotOpen, Open, Enabled }
    public enum TransferMode { Native, Memory, File }
    public enum DuplexMode { None, OnePass, TwoPass }
    public enum PixelType { BW, Gray, RGB }
    public enum DeviceCapabilityId { ICapSupportedSizes }

    public enum PageSize
    {
        A0, A0x2, A0x4, A1, A2, A3, A4, A5, A6, A7, A8, A9, A10, B3, B4, B5, B6, BusinessCard,
        C0, C1, C2, C3, C4, C5, C6, C7, C8, C9, C10,
        IsoB0, IsoB1, IsoB2, IsoB3, IsoB4, IsoB5, IsoB6, IsoB7, IsoB8, IsoB9,
        JisB0, JisB1, JisB2, JisB3, JisB4, JisB6, JisB7, JisB8, JisB9, JisB10,
        USExecutive, USLedger, USLegal, USLetter, USStatement
    }

    public struct Resolution
    {
        public Resolution(float horizontal, float vertical)
        {
            Horizontal = horizontal;
            Vertical = vertical;
        }

        public float Horizontal { get; }
        public float Vertical { get; }

        public override string ToString()
        {
            return Horizontal + "x" + Vertical + " dpi";
        }
    }

    public class DeviceInfo
    {
        internal DeviceInfo(string productName)
        {
            ProductName = productName;
        }

        public string ProductName { get; private set; }
    }

    /// <summary>A capability of the device; the file scanner declares none, so Find answers null.</summary>
    public class DeviceCapability
    {
    }

    public class DeviceCapabilityCollection
    {
        public DeviceCapability Find(DeviceCapabilityId id)
        {
            // In this stub, Find gives null for every id. The real collection returns the
            // capability when the device supports it.
            return null;
        }
    }

    public class DocumentFeeder
    {
        private readonly Device device;

        internal DocumentFeeder(Device device)
        {
            this.device = device;
        }

        public bool Enabled { get; set; }
        /// <summary>
        /// In this stub, DuplexMode is always None. The real feeder reports the duplex mode the
        /// scanner supports.
        /// </summary>
        public DuplexMode DuplexMode { get { return DuplexMode.None; } }
        public bool DuplexEnabled { get; set; }
        /// <summary>The feeder holds the pages named by the setting: loaded while at least one of them is there.</summary>
        public bool Loaded { get { return device.Pagine().Count > 0; } }
    }

    public class ImageAcquiringProgressEventArgs : EventArgs
    {
        public ImageAcquiringProgressEventArgs(int progress)
        {
            Progress = progress;
        }

        public int Progress { get; private set; }
    }

    public class ImageAcquiringEventArgs : EventArgs
    {
    }

    public class ImageAcquiredEventArgs : EventArgs
    {
        public ImageAcquiredEventArgs(AcquiredImage image)
        {
            Image = image;
        }

        public AcquiredImage Image { get; private set; }
    }

    public class ScanFailedEventArgs : EventArgs
    {
        public ScanFailedEventArgs(string errorString)
        {
            ErrorString = errorString;
        }

        public string ErrorString { get; private set; }
    }

    public class Device
    {
        private static readonly string[] Estensioni = { ".bmp", ".gif", ".jpg", ".jpeg", ".png", ".tif", ".tiff" };
        private readonly string[] percorsi;
        private int prossimaPagina;
        private bool annulla;

        internal Device(string productName, string[] percorsi)
        {
            this.percorsi = percorsi;
            Info = new DeviceInfo(productName);
            DocumentFeeder = new DocumentFeeder(this);
            Capabilities = new DeviceCapabilityCollection();
            XferCount = -1;
            PixelType = PixelType.RGB;
        }

        public event EventHandler<ImageAcquiringProgressEventArgs> ImageAcquiringProgress;
        public event EventHandler<ImageAcquiredEventArgs> ImageAcquired;
        public event EventHandler ScanCanceled;
        public event EventHandler<ScanFailedEventArgs> ScanFailed;
        public event EventHandler ScanFinished;
        public event EventHandler ScanCompleted;
        public event EventHandler UserInterfaceClosed;

        public DeviceInfo Info { get; private set; }
        public DeviceState State { get; private set; }
        public DocumentFeeder DocumentFeeder { get; private set; }
        public DeviceCapabilityCollection Capabilities { get; private set; }
        /// <summary>
        /// In this stub, HasFeeder is always true. The real device reports whether the scanner
        /// actually has a document feeder.
        /// </summary>
        public bool HasFeeder { get { return true; } }

        public bool ShowUI { get; set; }
        public bool ModalUI { get; set; }
        public bool ShowIndicators { get; set; }
        public bool DisableAfterAcquire { get; set; }
        public TransferMode TransferMode { get; set; }
        public PageSize PageSize { get; set; }
        /// <summary>Pages to acquire from the feeder; -1 = all.</summary>
        public int XferCount { get; set; }
        /// <summary>-1000..1000, 0 = as the page is.</summary>
        public int Brightness { get; set; }
        /// <summary>-1000..1000, 0 = as the page is.</summary>
        public int Contrast { get; set; }
        public Resolution Resolution { get; set; }
        public PixelType PixelType { get; set; }

        public void Open()
        {
            if (State == DeviceState.NotOpen)
                State = DeviceState.Open;
        }

        public void Close()
        {
            State = DeviceState.NotOpen;
        }

        public void Disable()
        {
            if (State == DeviceState.Enabled)
                State = DeviceState.Open;
        }

        public void CancelTransfer()
        {
            annulla = true;
        }

        /// <summary>Scans: raises ImageAcquired for each page taken, then ScanCompleted and ScanFinished (ScanFailed when there is no page).</summary>
        public void Acquire()
        {
            if (State == DeviceState.NotOpen)
                throw new TwainException("Device is not open.");

            List<Pagina> pagine = Pagine();
            if (pagine.Count == 0)
            {
                if (ScanFailed != null) ScanFailed(this, new ScanFailedEventArgs("No page found in " + DeviceManager.PagesVariable + "."));
                return;
            }
            if (DocumentFeeder.Enabled)
            {
                if (XferCount > 0 && XferCount < pagine.Count) pagine = pagine.GetRange(0, XferCount);
            }
            else
            {
                pagine = new List<Pagina> { pagine[prossimaPagina++ % pagine.Count] };
            }

            State = DeviceState.Enabled;
            annulla = false;
            for (int i = 0; i < pagine.Count; i++)
            {
                if (annulla)
                {
                    if (ScanCanceled != null) ScanCanceled(this, EventArgs.Empty);
                    return;
                }
                TwainEnvironment.Log("Acquire: " + pagine[i].File + " [" + pagine[i].Frame + "]");
                AcquiredImage immagine = new AcquiredImage(Scansiona(pagine[i]));
                if (ImageAcquiringProgress != null) ImageAcquiringProgress(this, new ImageAcquiringProgressEventArgs(100));
                if (ImageAcquired != null) ImageAcquired(this, new ImageAcquiredEventArgs(immagine));
            }
            if (DisableAfterAcquire) Disable();
            if (ScanCompleted != null) ScanCompleted(this, EventArgs.Empty);
            if (ScanFinished != null) ScanFinished(this, EventArgs.Empty);
        }

        internal class Pagina
        {
            public string File;
            public int Frame;
        }

        /// <summary>The pages the setting names, now: every frame of every image file.</summary>
        internal List<Pagina> Pagine()
        {
            List<Pagina> pagine = new List<Pagina>();
            foreach (string percorso in percorsi)
            {
                IEnumerable<string> files = Directory.Exists(percorso)
                    ? Directory.GetFiles(percorso).Where(f => Estensioni.Contains(Path.GetExtension(f).ToLowerInvariant())).OrderBy(f => f, StringComparer.OrdinalIgnoreCase)
                    : File.Exists(percorso) ? new[] { percorso } : new string[0];
                foreach (string file in files)
                {
                    using (Image immagine = Image.FromFile(file))
                    {
                        int frames = immagine.FrameDimensionsList.Contains(FrameDimension.Page.Guid) ? immagine.GetFrameCount(FrameDimension.Page) : 1;
                        for (int frame = 0; frame < frames; frame++)
                            pagine.Add(new Pagina { File = file, Frame = frame });
                    }
                }
            }
            return pagine;
        }

        /// <summary>The page as the device gives it: colour mode, brightness and contrast applied, at the resolution set.</summary>
        private Bitmap Scansiona(Pagina pagina)
        {
            using (Image originale = Image.FromFile(pagina.File))
            {
                if (pagina.Frame > 0) originale.SelectActiveFrame(FrameDimension.Page, pagina.Frame);

                float c = 1f + Contrast / 1000f;
                float b = Brightness / 1000f + (1f - c) / 2f;
                float[][] matrice;
                if (PixelType == PixelType.RGB)
                {
                    matrice = new[] { new[] { c, 0, 0, 0, 0f }, new[] { 0, c, 0, 0, 0f }, new[] { 0, 0, c, 0, 0f }, new[] { 0, 0, 0, 1, 0f }, new[] { b, b, b, 0, 1f } };
                }
                else
                {
                    float r = 0.299f * c, g = 0.587f * c, bl = 0.114f * c;
                    matrice = new[] { new[] { r, r, r, 0, 0f }, new[] { g, g, g, 0, 0f }, new[] { bl, bl, bl, 0, 0f }, new[] { 0, 0, 0, 1, 0f }, new[] { b, b, b, 0, 1f } };
                }

                Bitmap pagina24 = new Bitmap(originale.Width, originale.Height, PixelFormat.Format24bppRgb);
                using (Graphics g = Graphics.FromImage(pagina24))
                using (ImageAttributes attributi = new ImageAttributes())
                {
                    g.Clear(Color.White);
                    attributi.SetColorMatrix(new ColorMatrix(matrice));
                    g.DrawImage(originale, new Rectangle(0, 0, originale.Width, originale.Height), 0, 0, originale.Width, originale.Height, GraphicsUnit.Pixel, attributi);
                }
                if (PixelType == PixelType.BW)
                    Soglia(pagina24);

                if (Resolution.Horizontal > 0 && Resolution.Vertical > 0)
                    pagina24.SetResolution(Resolution.Horizontal, Resolution.Vertical);
                else
                    pagina24.SetResolution(originale.HorizontalResolution, originale.VerticalResolution);
                return pagina24;
            }
        }

        /// <summary>Black and white: every pixel darker than mid grey becomes black, the others white.</summary>
        private static void Soglia(Bitmap bitmap)
        {
            Rectangle area = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
            BitmapData dati = bitmap.LockBits(area, ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
            byte[] pixel = new byte[dati.Stride * dati.Height];
            System.Runtime.InteropServices.Marshal.Copy(dati.Scan0, pixel, 0, pixel.Length);
            for (int y = 0; y < dati.Height; y++)
            {
                for (int x = 0; x < dati.Width; x++)
                {
                    int i = y * dati.Stride + x * 3;
                    byte v = pixel[i] < 128 ? (byte)0 : (byte)255;
                    pixel[i] = pixel[i + 1] = pixel[i + 2] = v;
                }
            }
            System.Runtime.InteropServices.Marshal.Copy(pixel, 0, dati.Scan0, pixel.Length);
            bitmap.UnlockBits(dati);
        }
    }
}
