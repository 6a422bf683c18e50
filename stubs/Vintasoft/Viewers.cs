// Stand-in for Vintasoft.Imaging.UI (ImageViewer, ThumbnailViewer, FocusedIndexChangedEventArgs): WinForms controls that draw the
// pages of their ImageCollection with System.Drawing; the image viewer shows the focused page at its zoom, the thumbnail viewer lists the pages.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Vintasoft.Imaging.UI
{
    public class FocusedIndexChangedEventArgs : EventArgs
    {
        public FocusedIndexChangedEventArgs(int oldValue, int focusedIndex)
        {
            OldValue = oldValue;
            FocusedIndex = focusedIndex;
        }

        public int OldValue { get; }
        public int FocusedIndex { get; }
    }

    /// <summary>Base comune: la collezione di pagine e la pagina corrente.</summary>
    public abstract class ImageViewerBase : ScrollableControl
    {
        private int focusedIndex = -1;

        protected ImageViewerBase()
        {
            DoubleBuffered = true;
            BackColor = SystemColors.AppWorkspace;
            Images = new ImageCollection();
            Images.Cambiata += (s, e) =>
            {
                if (focusedIndex >= Images.Count || (focusedIndex < 0 && Images.Count > 0))
                    FocusedIndex = Images.Count > 0 ? Math.Min(Math.Max(focusedIndex, 0), Images.Count - 1) : -1;
                AggiornaArea();
            };
        }

        public ImageCollection Images { get; }

        public int FocusedIndex
        {
            get { return focusedIndex; }
            set
            {
                int nuovo = Images.Count == 0 ? -1 : Math.Max(-1, Math.Min(value, Images.Count - 1));
                if (nuovo == focusedIndex) return;
                int vecchio = focusedIndex;
                focusedIndex = nuovo;
                AggiornaArea();
                FocusedIndexChanged?.Invoke(this, new FocusedIndexChangedEventArgs(vecchio, nuovo));
            }
        }

        public event EventHandler<FocusedIndexChangedEventArgs> FocusedIndexChanged;

        public VintasoftImage Image
        {
            get { return focusedIndex >= 0 ? Images[focusedIndex] : null; }
        }

        internal void AggiornaArea()
        {
            AutoScrollMinSize = DimensioneArea();
            Invalidate();
        }

        protected abstract Size DimensioneArea();

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            AggiornaArea();
        }
    }

    public class ImageViewer : ImageViewerBase
    {
        private float zoom = 100;

        public ImageViewer()
        {
            AutoScroll = true;
        }

        // il sostituto disegna nel thread dell'interfaccia
        public int MaxThreadsForRendering { get; set; }

        /// <summary>Ingrandimento in percentuale della pagina corrente.</summary>
        public float Zoom
        {
            get { return zoom; }
            set
            {
                zoom = Math.Max(1, value);
                AggiornaArea();
            }
        }

        protected override Size DimensioneArea()
        {
            VintasoftImage pagina = Image;
            if (pagina == null || pagina.Bitmap == null) return Size.Empty;
            return new Size((int)(pagina.Width * zoom / 100), (int)(pagina.Height * zoom / 100));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            VintasoftImage pagina = Image;
            if (pagina == null || pagina.Bitmap == null) return;
            Size area = DimensioneArea();
            int x = Math.Max(0, (ClientSize.Width - area.Width) / 2) + AutoScrollPosition.X;
            int y = Math.Max(0, (ClientSize.Height - area.Height) / 2) + AutoScrollPosition.Y;
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic;
            e.Graphics.DrawImage(pagina.Bitmap, new Rectangle(x, y, area.Width, area.Height));
        }
    }

    public class ThumbnailViewer : ImageViewerBase
    {
        private const int Margine = 6;
        private Size thumbnailSize = new Size(100, 100);

        public ThumbnailViewer()
        {
            AutoScroll = true;
            BackColor = SystemColors.Window;
        }

        public Size ThumbnailSize
        {
            get { return thumbnailSize; }
            set
            {
                thumbnailSize = value;
                AggiornaArea();
            }
        }

        public ContextMenuStrip ThumbnailContextMenu { get; set; }

        private int Colonne
        {
            get { return Math.Max(1, (ClientSize.Width - Margine) / (thumbnailSize.Width + Margine)); }
        }

        private Rectangle Riquadro(int indice)
        {
            int colonna = indice % Colonne, riga = indice / Colonne;
            return new Rectangle(Margine + colonna * (thumbnailSize.Width + Margine) + AutoScrollPosition.X,
                                 Margine + riga * (thumbnailSize.Height + Margine) + AutoScrollPosition.Y,
                                 thumbnailSize.Width, thumbnailSize.Height);
        }

        protected override Size DimensioneArea()
        {
            int righe = (Images.Count + Colonne - 1) / Colonne;
            return new Size(0, Margine + righe * (thumbnailSize.Height + Margine));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            for (int i = 0; i < Images.Count; i++)
            {
                Rectangle riquadro = Riquadro(i);
                if (!riquadro.IntersectsWith(e.ClipRectangle) || Images[i].Bitmap == null) continue;
                Bitmap pagina = Images[i].Bitmap;
                float scala = Math.Min((float)riquadro.Width / pagina.Width, (float)riquadro.Height / pagina.Height);
                int w = (int)(pagina.Width * scala), h = (int)(pagina.Height * scala);
                e.Graphics.DrawImage(pagina, riquadro.X + (riquadro.Width - w) / 2, riquadro.Y + (riquadro.Height - h) / 2, w, h);
                using (Pen bordo = new Pen(i == FocusedIndex ? SystemColors.Highlight : SystemColors.ControlDark, i == FocusedIndex ? 3 : 1))
                {
                    e.Graphics.DrawRectangle(bordo, riquadro);
                }
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            for (int i = 0; i < Images.Count; i++)
            {
                if (Riquadro(i).Contains(e.Location))
                {
                    FocusedIndex = i;
                    if (e.Button == MouseButtons.Right && ThumbnailContextMenu != null)
                        ThumbnailContextMenu.Show(this, e.Location);
                    return;
                }
            }
        }
    }
}
