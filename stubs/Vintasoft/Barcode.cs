// Stand-in for Vintasoft.Barcode (BarcodeReader, IBarcodeInfo, BarcodeType, ScanDirection, BarcodeGlobalSettings, PdfImageViewer) and
// Vintasoft.Barcode.GS1 (GS1Codec): ZXing.Net reads the barcodes of an image, PdfPig gives the images of a PDF page.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using UglyToad.PdfPig.Content;
using ZXing;
using ZXing.Common;

namespace Vintasoft.Barcode
{
    [Flags]
    public enum BarcodeType { None = 0, Code128 = 1, PDF417 = 2, Code39 = 4, QR = 8, DataMatrix = 16, EAN13 = 32 }

    [Flags]
    public enum ScanDirection { LeftToRight = 1, RightToLeft = 2, TopToBottom = 4, BottomToTop = 8 }

    public static class BarcodeGlobalSettings
    {
        // Il sostituto non ha funzioni soggette a licenza: la registrazione non viene verificata né sblocca nulla.
        public static void RegisterBarcodeReader(string user, string email, string registrationCode)
        {
        }
    }

    public interface IBarcodeInfo
    {
        string Value { get; }
        double Confidence { get; }
        BarcodeType BarcodeType { get; }
        bool ShowNonDataFlagsInValue { get; set; }
    }

    public class ReaderSettings
    {
        public bool AutomaticRecognition { get; set; }
        public int ScanInterval { get; set; }
        public int ExpectedBarcodes { get; set; }
        public int MinConfidence { get; set; }
        public bool TryTransmitGS1Value { get; set; }
        public ScanDirection ScanDirection { get; set; } = ScanDirection.LeftToRight;
        public BarcodeType ScanBarcodeTypes { get; set; } = BarcodeType.Code128;
    }

    public class BarcodeReader
    {
        private static readonly Dictionary<BarcodeType, BarcodeFormat> Formati = new Dictionary<BarcodeType, BarcodeFormat>
        {
            { BarcodeType.Code128, BarcodeFormat.CODE_128 }, { BarcodeType.PDF417, BarcodeFormat.PDF_417 }, { BarcodeType.Code39, BarcodeFormat.CODE_39 },
            { BarcodeType.QR, BarcodeFormat.QR_CODE }, { BarcodeType.DataMatrix, BarcodeFormat.DATA_MATRIX }, { BarcodeType.EAN13, BarcodeFormat.EAN_13 }
        };

        public ReaderSettings Settings { get; } = new ReaderSettings();

        /// <summary>I barcode dei tipi richiesti trovati nell'immagine (nella cornice attiva).</summary>
        public IBarcodeInfo[] ReadBarcodes(Image image)
        {
            List<BarcodeFormat> formati = Formati.Where(f => (Settings.ScanBarcodeTypes & f.Key) != 0).Select(f => f.Value).ToList();
            ZXing.BarcodeReader lettore = new ZXing.BarcodeReader
            {
                // le direzioni verticali e inverse si leggono ruotando l'immagine
                AutoRotate = (Settings.ScanDirection & (ScanDirection.TopToBottom | ScanDirection.BottomToTop | ScanDirection.RightToLeft)) != 0,
                Options = new DecodingOptions { PossibleFormats = formati, TryHarder = true, AssumeGS1 = Settings.TryTransmitGS1Value }
            };
            using (Bitmap bitmap = new Bitmap(image))
            {
                Result[] risultati = lettore.DecodeMultiple(bitmap) ?? new Result[0];
                return risultati.Select(r => (IBarcodeInfo)new BarcodeInfo(r)).Where(b => b.Confidence >= Settings.MinConfidence).ToArray();
            }
        }

        private class BarcodeInfo : IBarcodeInfo
        {
            private readonly string testo;
            private readonly string simbologia;

            internal BarcodeInfo(Result risultato)
            {
                testo = risultato.Text;
                object identificativo;
                simbologia = risultato.ResultMetadata != null && risultato.ResultMetadata.TryGetValue(ResultMetadataType.SYMBOLOGY_IDENTIFIER, out identificativo)
                    ? Convert.ToString(identificativo) : "";
                BarcodeType = Formati.First(f => f.Value == risultato.BarcodeFormat).Key;
            }

            // con i flag non di dati il valore porta in testa l'identificativo di simbologia GS1 (FNC1 iniziale)
            public string Value
            {
                get { return ShowNonDataFlagsInValue && GS1.GS1Codec.IsIdentificativoGS1(simbologia) && !testo.StartsWith(simbologia) ? simbologia + testo : testo; }
            }

            // ZXing restituisce solo letture verificate dal carattere di controllo o dalla correzione d'errore
            public double Confidence { get { return 101; } }
            public BarcodeType BarcodeType { get; }
            public bool ShowNonDataFlagsInValue { get; set; }
        }
    }

    /// <summary>Le immagini contenute nelle pagine di un PDF.</summary>
    public class PdfImageViewer : IDisposable
    {
        private readonly UglyToad.PdfPig.PdfDocument documento;

        public PdfImageViewer(string filename)
        {
            documento = UglyToad.PdfPig.PdfDocument.Open(File.ReadAllBytes(filename));
        }

        public int PageCount { get { return documento.NumberOfPages; } }

        /// <summary>I nomi delle immagini della pagina (indice da 0): Im0, Im1, ... nell'ordine in cui la pagina le disegna.</summary>
        public string[] GetImageNames(int pageIndex)
        {
            return Immagini(pageIndex).Select((immagine, i) => "Im" + i).ToArray();
        }

        public Image GetImage(int pageIndex, string imageName)
        {
            IPdfImage immagine = Immagini(pageIndex)[int.Parse(imageName.Substring(2))];
            byte[] png;
            byte[] dati = immagine.TryGetPng(out png) ? png : immagine.RawMemory.ToArray();
            return new Bitmap(Image.FromStream(new MemoryStream(dati)));
        }

        private List<IPdfImage> Immagini(int pageIndex)
        {
            return documento.GetPage(pageIndex + 1).GetImages().ToList();
        }

        public void Dispose()
        {
            documento.Dispose();
        }
    }
}

namespace Vintasoft.Barcode.GS1
{
    public static class GS1Codec
    {
        private static readonly string[] IdentificativiGS1 = { "]C1", "]e0", "]d2", "]Q3", "]J1" };

        internal static bool IsIdentificativoGS1(string identificativo)
        {
            return IdentificativiGS1.Contains(identificativo);
        }

        /// <summary>L'identificativo di simbologia GS1 con cui inizia il valore, null se il valore non è GS1.</summary>
        public static string GetSymbologyFormat(string value)
        {
            return value == null ? null : IdentificativiGS1.FirstOrDefault(value.StartsWith);
        }
    }
}
