/*
 * Converts an HTML page, given by path or URL, into a PDF file through the NTSConvPdf library,
 * reporting failure through a false result and an error string instead of throwing.
 */
using System;

namespace UtilityOutlook
{
    static public class ClsUtility
    {
        #region Conversione Html in PDF
        static public bool GeneraPdFromHtml(string strFilePathOrig, string pathPdfEmail, out string err)
        {
            err = "";
            try
            {
                NTSConvPdf.PdfDocument doc = new NTSConvPdf.PdfDocument();
                doc.Url = strFilePathOrig;

                NTSConvPdf.PdfOutput pdfOutput = new NTSConvPdf.PdfOutput();

                pdfOutput.OutputFilePath = pathPdfEmail;

                NTSConvPdf.PdfConvert.ConvertHtmlToPdf(doc, pdfOutput);

                return true;

            }
            catch (Exception ex)
            {
                // The full exception text, including the stack trace, goes back to the caller.
                // Nothing is rethrown.
                err = ex.ToString();
                return false;
            }
        }
        #endregion
    }
}
