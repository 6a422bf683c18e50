// Written from its callers (IntegrazioneSdk.SDKCreaPdf, used by the barcode splitting of VelneNex, and PelvoVia's splitting by xml):
// copies a range of pages of a PDF into a new PDF with PdfPig.
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using UglyToad.PdfPig.Content;
using UglyToad.PdfPig.Writer;

namespace GestoreFiles
{
    public class ClsGestorePdf
    {
        /// <summary>
        /// Crea un pdf con le pagine da daPagina ad aPagina (numerate da 1, estremi compresi) del file sorgente
        /// </summary>
        /// <param name="fileDaCopiare">file sorgente percorso completo</param>
        /// <param name="daPagina">pagina iniziale</param>
        /// <param name="aPagina">pagina finale</param>
        /// <param name="pathFinale">file destinazione</param>
        /// <param name="bSaltaPaginaBianca">se true salta le pagine bianche</param>
        /// <param name="msgErrore">errori in ritorno</param>
        public bool CreaPdf(string fileDaCopiare, int daPagina, int aPagina, string pathFinale, bool bSaltaPaginaBianca, ref string msgErrore)
        {
            return CreaPdf(fileDaCopiare, daPagina, aPagina, true, pathFinale, bSaltaPaginaBianca, ref msgErrore);
        }

        /// <summary>
        /// Come sopra; con bSovrascrivi a false un file di destinazione già presente non viene sostituito
        /// </summary>
        public bool CreaPdf(string fileDaCopiare, int daPagina, int aPagina, bool bSovrascrivi, string pathFinale, bool bSaltaPaginaBianca, ref string msgErrore)
        {
            try
            {
                if (!bSovrascrivi && File.Exists(pathFinale))
                {
                    msgErrore = "Il file " + pathFinale + " esiste già";
                    return false;
                }
                using (UglyToad.PdfPig.PdfDocument sorgente = UglyToad.PdfPig.PdfDocument.Open(File.ReadAllBytes(fileDaCopiare)))
                {
                    if (daPagina < 1 || aPagina > sorgente.NumberOfPages || daPagina > aPagina)
                    {
                        msgErrore = "Intervallo di pagine " + daPagina + "-" + aPagina + " non valido per il file " + fileDaCopiare + " di " + sorgente.NumberOfPages + " pagine";
                        return false;
                    }
                    PdfDocumentBuilder destinazione = new PdfDocumentBuilder();
                    for (int pagina = daPagina; pagina <= aPagina; pagina++)
                    {
                        if (bSaltaPaginaBianca && IsPaginaBianca(sorgente.GetPage(pagina)))
                            continue;
                        destinazione.AddPage(sorgente, pagina);
                    }
                    if (destinazione.Pages.Count == 0)
                    {
                        msgErrore = "Le pagine " + daPagina + "-" + aPagina + " del file " + fileDaCopiare + " sono tutte bianche";
                        return false;
                    }
                    File.WriteAllBytes(pathFinale, destinazione.Build());
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Una pagina è bianca se non ha testo e le sue immagini (le pagine scansionate) non hanno quasi punti scuri
        /// </summary>
        private static bool IsPaginaBianca(Page pagina)
        {
            if (pagina.Letters.Count > 0)
                return false;
            foreach (IPdfImage immagine in pagina.GetImages())
            {
                byte[] png;
                byte[] dati = immagine.TryGetPng(out png) ? png : immagine.RawMemory.ToArray();
                using (Bitmap bitmap = new Bitmap(Image.FromStream(new MemoryStream(dati))))
                {
                    int scuri = 0, punti = 0;
                    for (int y = 0; y < bitmap.Height; y += 4)
                    {
                        for (int x = 0; x < bitmap.Width; x += 4)
                        {
                            punti++;
                            if (bitmap.GetPixel(x, y).GetBrightness() < 0.5f)
                                scuri++;
                        }
                    }
                    // oltre lo 0,1% di punti scuri la pagina ha un contenuto
                    if (scuri * 1000 > punti)
                        return false;
                }
            }
            return true;
        }
    }
}
