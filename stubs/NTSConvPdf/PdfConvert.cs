// Stand-in for NTSConvPdf (HTML to PDF converter): PdfDocument, PdfOutput and PdfConvert.ConvertHtmlToPdf as the callers use them; the page's text, not its look.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using HtmlAgilityPack;
using UglyToad.PdfPig.Core;
using UglyToad.PdfPig.Fonts.Standard14Fonts;
using UglyToad.PdfPig.Content;
using UglyToad.PdfPig.Writer;

namespace NTSConvPdf
{
    /// <summary>The page to convert: Url is a file path or a file:// address of an HTML page.</summary>
    public class PdfDocument
    {
        public string Url { get; set; }
    }

    /// <summary>Where the PDF goes.</summary>
    public class PdfOutput
    {
        public string OutputFilePath { get; set; }
    }

    public static class PdfConvert
    {
        private const double Margine = 40, AltezzaRiga = 12, Carattere = 10;
        private const int CaratteriPerRiga = 95;

        private static readonly HashSet<string> Blocchi = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "p", "div", "br", "tr", "li", "h1", "h2", "h3", "h4", "h5", "h6", "table", "title"
        };

        /// <summary>Writes the text of the HTML page, line by line, to the PDF file of the output.</summary>
        public static void ConvertHtmlToPdf(PdfDocument document, PdfOutput output)
        {
            string percorso = document.Url.StartsWith("file:", StringComparison.OrdinalIgnoreCase) ? new Uri(document.Url).LocalPath : document.Url;
            HtmlDocument html = new HtmlDocument();
            html.Load(percorso, true);

            StringBuilder testo = new StringBuilder();
            Raccogli(html.DocumentNode, testo);

            PdfDocumentBuilder builder = new PdfDocumentBuilder();
            PdfDocumentBuilder.AddedFont font = builder.AddStandard14Font(Standard14Font.Helvetica);
            PdfPageBuilder pagina = null;
            double y = 0;
            foreach (string riga in Righe(testo.ToString()))
            {
                if (pagina == null || y < Margine)
                {
                    pagina = builder.AddPage(PageSize.A4);
                    y = pagina.PageSize.Height - Margine;
                }
                pagina.AddText(Latino(riga), Carattere, new PdfPoint(Margine, y), font);
                y -= AltezzaRiga;
            }
            if (pagina == null)
                builder.AddPage(PageSize.A4);
            File.WriteAllBytes(output.OutputFilePath, builder.Build());
        }

        private static void Raccogli(HtmlNode nodo, StringBuilder testo)
        {
            if (nodo.Name == "script" || nodo.Name == "style")
                return;
            if (nodo.NodeType == HtmlNodeType.Text)
                testo.Append(HtmlEntity.DeEntitize(nodo.InnerText));
            foreach (HtmlNode figlio in nodo.ChildNodes)
                Raccogli(figlio, testo);
            if (Blocchi.Contains(nodo.Name))
                testo.Append('\n');
            else if (nodo.Name == "td" || nodo.Name == "th")
                testo.Append(' ');
        }

        /// <summary>The standard Helvetica font has the ASCII letters only: accents are dropped (è -> e), other signs become '?'.</summary>
        private static string Latino(string riga)
        {
            StringBuilder testo = new StringBuilder();
            foreach (char c in riga.Normalize(NormalizationForm.FormD))
            {
                if (System.Globalization.CharUnicodeInfo.GetUnicodeCategory(c) != System.Globalization.UnicodeCategory.NonSpacingMark)
                    testo.Append(c >= ' ' && c <= '~' ? c : '?');
            }
            return testo.ToString();
        }

        private static IEnumerable<string> Righe(string testo)
        {
            foreach (string grezza in testo.Split('\n'))
            {
                string riga = string.Join(" ", grezza.Split(new[] { ' ', '\t', '\r', '\u00a0' }, StringSplitOptions.RemoveEmptyEntries));
                if (riga.Length == 0)
                    continue;
                for (int inizio = 0; inizio < riga.Length; inizio += CaratteriPerRiga)
                    yield return riga.Substring(inizio, Math.Min(CaratteriPerRiga, riga.Length - inizio));
            }
        }
    }
}
