// Stand-in for Vintasoft.Imaging.Print (ImagePrintDocument, PrintImageEventArgs, PrintScaleMode): a PrintDocument that asks its
// PrintImage handlers for the image of each page and draws it in the margins as the scale mode says.
using System;
using System.Drawing;
using System.Drawing.Printing;

namespace Vintasoft.Imaging.Print
{
    public enum PrintScaleMode { None, BestFit, Stretch }

    public class PrintImageEventArgs : EventArgs
    {
        public VintasoftImage Image { get; set; }
        public bool HasMoreImages { get; set; }
    }

    public class ImagePrintDocument : PrintDocument
    {
        public bool Center { get; set; }
        public int DistanceBetweenImages { get; set; }
        public PrintScaleMode PrintScaleMode { get; set; }
        public int PrintedPageCount { get; private set; }

        public event EventHandler<PrintImageEventArgs> PrintImage;

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            PrintedPageCount = 0;
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            PrintImageEventArgs immagine = new PrintImageEventArgs();
            PrintImage?.Invoke(this, immagine);
            if (immagine.Image != null && immagine.Image.Bitmap != null)
            {
                Bitmap pagina = immagine.Image.Bitmap;
                Rectangle margini = e.MarginBounds;
                // dimensioni della pagina in centesimi di pollice, come le unità della stampa
                float larghezza = pagina.Width * 100f / pagina.HorizontalResolution, altezza = pagina.Height * 100f / pagina.VerticalResolution;
                if (PrintScaleMode == PrintScaleMode.Stretch)
                {
                    larghezza = margini.Width;
                    altezza = margini.Height;
                }
                else if (PrintScaleMode == PrintScaleMode.BestFit)
                {
                    float scala = Math.Min(margini.Width / larghezza, margini.Height / altezza);
                    larghezza *= scala;
                    altezza *= scala;
                }
                float x = margini.X, y = margini.Y;
                if (Center)
                {
                    x += (margini.Width - larghezza) / 2;
                    y += (margini.Height - altezza) / 2;
                }
                e.Graphics.DrawImage(pagina, x, y, larghezza, altezza);
            }
            PrintedPageCount++;
            e.HasMorePages = immagine.HasMoreImages;
            base.OnPrintPage(e);
        }
    }
}
