// Stand-in for Vintasoft.Imaging.ImageProcessing (ProcessingCommandBase, ResizeCanvasCommand, ImageProcessingException) and
// .Transforms (RotateCommand): the commands redraw the page with System.Drawing.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Vintasoft.Imaging.ImageProcessing
{
    /// <summary>
    /// None of the commands in this stub throws this exception. The library's processing commands
    /// throw it when they cannot process an image.
    /// </summary>
    public class ImageProcessingException : Exception
    {
        public ImageProcessingException(string message) : base(message)
        {
        }
    }

    public abstract class ProcessingCommandBase
    {
        /// <summary>Il risultato del comando su una copia dell'immagine.</summary>
        protected abstract Bitmap Elabora(Bitmap sorgente);

        public VintasoftImage Execute(VintasoftImage image)
        {
            return new VintasoftImage(Elabora(image.Bitmap)) { SourceInfo = image.SourceInfo };
        }

        public void ExecuteInPlace(VintasoftImage image)
        {
            image.Sostituisci(Elabora(image.Bitmap));
        }
    }

    public class ResizeCanvasCommand : ProcessingCommandBase
    {
        private readonly int larghezza, altezza;

        public ResizeCanvasCommand(int width, int height)
        {
            larghezza = width;
            altezza = height;
        }

        public Color CanvasColor { get; set; } = Color.White;
        public Point ImagePosition { get; set; }

        protected override Bitmap Elabora(Bitmap sorgente)
        {
            Bitmap tela = new Bitmap(larghezza, altezza);
            VintasoftImage.CopiaRisoluzione(sorgente, tela);
            using (Graphics g = Graphics.FromImage(tela))
            {
                g.Clear(CanvasColor);
                g.DrawImage(sorgente, ImagePosition.X, ImagePosition.Y, sorgente.Width, sorgente.Height);
            }
            return tela;
        }
    }
}

namespace Vintasoft.Imaging.ImageProcessing.Transforms
{
    public class RotateCommand : ProcessingCommandBase
    {
        private readonly float angolo;
        private readonly Color sfondo;

        public RotateCommand(float angle, Color borderColor)
        {
            angolo = angle;
            sfondo = borderColor;
        }

        protected override Bitmap Elabora(Bitmap sorgente)
        {
            // multipli di 90 gradi: rotazione esatta dei pixel
            float normale = ((angolo % 360) + 360) % 360;
            if (normale % 90 == 0)
            {
                Bitmap copia = new Bitmap(sorgente);
                VintasoftImage.CopiaRisoluzione(sorgente, copia);
                copia.RotateFlip(normale == 90 ? RotateFlipType.Rotate90FlipNone : normale == 180 ? RotateFlipType.Rotate180FlipNone :
                                 normale == 270 ? RotateFlipType.Rotate270FlipNone : RotateFlipType.RotateNoneFlipNone);
                return copia;
            }
            double radianti = normale * Math.PI / 180;
            double cos = Math.Abs(Math.Cos(radianti)), sin = Math.Abs(Math.Sin(radianti));
            int w = (int)Math.Ceiling(sorgente.Width * cos + sorgente.Height * sin), h = (int)Math.Ceiling(sorgente.Width * sin + sorgente.Height * cos);
            Bitmap ruotata = new Bitmap(w, h);
            VintasoftImage.CopiaRisoluzione(sorgente, ruotata);
            using (Graphics g = Graphics.FromImage(ruotata))
            {
                g.Clear(sfondo);
                g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                g.TranslateTransform(w / 2f, h / 2f);
                g.RotateTransform(normale);
                g.DrawImage(sorgente, -sorgente.Width / 2f, -sorgente.Height / 2f, sorgente.Width, sorgente.Height);
            }
            return ruotata;
        }
    }
}
