/*
 * Static file-system layer for the document archive. It turns relative archive paths into absolute
 * ones using base folders read from the DB parameters, hands out numbered per-category folders and
 * names for new files, and saves, reads, copies, moves, detaches and deletes files. Many methods
 * share one pattern: when the caller's flag is false or ClsFramework.SicurezzaAbilitata is off,
 * they act as the program; otherwise they act inside an Impersonator, and only if its
 * bUtenteValido is true. A file whose name contains ENCR_ and whose folder lies under the indexed
 * or signed base is treated as encrypted, and the main read and copy methods decrypt it through
 * ClsEncryptionSecurity unless a NoDecript variant is used. Images and PDFs get a thumbnail named
 * <name>_thumb beside them, with PDF pages rendered by the Vintasoft imaging library. Many
 * failures are caught, reported through ClsGestioneMessaggi.GeneraErrore with the shared
 * senderStatico, and returned as false, null or an empty string.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;

using Vintasoft.Imaging;
using Vintasoft.Imaging.Codecs.Decoders;
using Vintasoft.Imaging.Codecs.ImageFiles.Tiff;
using Vintasoft.Imaging.Pdf;
using Utility;
using DB;
using GestoreMessaggi;
using GestoreFramework;
using System.Xml.Schema;
using AccessoDB;

using System.Security.Cryptography;

namespace GestoreFiles
{
	/// <summary>
	/// Inherits Cls_Base for shared infrastructure such as GetChiamante. Apart from the two
	/// LoadStreamFromfile overloads every member is static, and instances are created only to call
	/// those.
	/// </summary>
	public class ClsGestoreFiles:GestoreFramework.Cls_Base
	{
		/// <summary>
		/// Sender passed to every GeneraErrore call in this class. Being static, whatever a caller
		/// assigns is shared by all later calls.
		/// </summary>
		public static object senderStatico;
		/// <summary>
		/// Combined with each method's NomeFunzione by GetChiamante to label error reports.
		/// </summary>
		private const string NomeClasse = "ClsGestoreFiles";

        /// <summary>
        /// Writes a thumbnail next to pathFile, built from the stream's contents. For a PDF, the
        /// first page is rendered at 72 dpi into &lt;name&gt;_thumb.jpg. For the listed image
        /// types, the image goes to &lt;name&gt;_thumb&lt;ext&gt;, so photo.png gives
        /// photo_thumb.png. Images are scaled down to fit 100x100 and JPEG-encoded. Returns false
        /// for encrypted PDFs, unlisted extensions and any exception.
        /// </summary>
        public static bool GeneraThumbnail(Stream file, string pathFile)
        {
            string NomeFunzione = "GeneraThumbnail";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            bool bRet = false;
            try
            {
                Stream byteImage = null;
                string estensione = "";
                // TrovaEstensione returns the last extension already lowercased, or an empty
                // string when there is none; an empty string matches no case below and leaves bRet
                // false.
                TrovaEstensione(pathFile, out estensione);
                switch (estensione.ToLower())
                {
                    case ".pdf":
                        {
                            // se il pdf è criptato ESCO senza mettere anteprima
                            using (PdfDocument doc = new PdfDocument(file))
                            {
                                if (doc.IsEncrypted)
                                {
                                    return bRet;
                                }
                            }

                            // Renders only page 0 into an in-memory TIFF that Image.FromStream can
                            // load; ImageToByteArray then shrinks it to at most 100x100.
                            ConvertTiffToPdf(file, out byteImage, 72);
                            byteImage = new MemoryStream(ImageToByteArray(Image.FromStream(byteImage)));
                            // The extension is cut off by its length, so report.pdf becomes
                            // report_thumb.jpg. The save impersonates and does not encrypt.
                            bRet = SalvaFileByPathAssoluto(byteImage, pathFile.Substring(0, pathFile.Length - estensione.Length) + "_thumb.jpg", true, false);
                        }
                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tif":
                    case ".tiff":
                    case ".tga":
                        // The original extension stays in the thumbnail name, but ImageToByteArray
                        // always produces JPEG bytes.
                        byteImage = new MemoryStream(ImageToByteArray(Image.FromStream(file)));
                        bRet = SalvaFileByPathAssoluto(byteImage, pathFile.Substring(0, pathFile.Length - estensione.Length) + "_thumb" + estensione, true, false);
                        break;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            return bRet;
        }

        /// <summary>
        /// Builds a preview in memory instead of on disk. The box defaults to 400x400 and is
        /// replaced only when both maxWidth and maxHeight are nonzero. For PDFs, numPagePdf is the
        /// zero-based page to render and pages receives the page count. On failure the error is
        /// logged and streamOut stays null.
        /// </summary>
        public static void GeneraThumbnail(Stream streamIn, out Stream streamOut, string extFile, short numPagePdf, int maxWidth, int maxHeight, out int pages)
        {
            string NomeFunzione = "GeneraThumbnail";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            int Width = 400;
            int Height = 400;
            const int maxValoreResolution = 72;
            streamOut = null;
            pages = 0;
            try
            {
                // A single zero disables both limits: (300, 0) keeps the 400x400 default.
                if (maxWidth != 0 && maxHeight != 0)
                {
                    Width = maxWidth;
                    Height = maxHeight;
                }

                if (extFile.ToLower() == ".pdf")
                {
                    // An out-of-range page makes the helper return a null stream. Image.FromStream
                    // then throws, the catch logs it and streamOut stays null, while pages still
                    // holds the count the helper already wrote.
                    ConvertTiffToPdfByNumPage(streamIn, out streamOut, maxValoreResolution, numPagePdf, out pages);
                    streamOut = new MemoryStream(ImageToByteArray(Image.FromStream(streamOut), Width, Height));
                }
                else
                {
                    // Non-PDF input is treated as an image GDI+ can decode; anything else throws
                    // and is logged.
                    streamOut = new MemoryStream(ImageToByteArray(Image.FromStream(streamIn), Width, Height));
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        /// <summary>
        /// Deletes the thumbnail that GeneraThumbnail would have made for pathFile, using the same
        /// naming. For a listed extension it returns true once the delete has been attempted,
        /// because DeleteFile logs its own errors and its bool is not read here. Any other
        /// extension, or none, gives false.
        /// </summary>
        public static bool EliminaThumbnail(string pathFile, bool bImpersonator)
        {
            string NomeFunzione = "EliminaThumbnail";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            bool bRet = false;
            try
            {
                string estensione;
                TrovaEstensione(pathFile, out estensione);
                // Only the extensions listed below are handled; any other value falls through and
                // returns false.
                switch (estensione.ToLower())
                {
                    case ".pdf":
                        try
                        {
                            DeleteFile(pathFile.Substring(0, pathFile.Length - estensione.Length) + "_thumb.jpg", bImpersonator);
                            bRet = true;
                        }
                        catch
                        {
                            bRet = false;
                        }
                            break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tiff":
                    case ".tga":
                        try
                        {
                            DeleteFile(pathFile.Substring(0, pathFile.Length - estensione.Length) + "_thumb" + estensione, bImpersonator);
                            bRet = true;
                        }
                        catch
                        {
                            bRet = false;
                        }
                        break;
                }
                return bRet;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return bRet;
            }
        }

        /// <summary>
        /// Moves the thumbnail of pathSorgente to follow pathDest, deriving both names by replacing
        /// the extension text with _thumb plus the thumbnail extension. An exception from the move
        /// becomes false.
        /// </summary>
        private static bool SpostaThumbnail(string pathSorgente, string pathDest, TipoImpersonator _tipoImpersonator)
        {
            string NomeFunzione = "EliminaThumbnail";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            bool bRet = false;
            try
            {
                string estensione;
                TrovaEstensione(pathSorgente, out estensione);
                switch (estensione.ToLower())
                {
                    case ".pdf":
                        try
                        {
                            MoveFile(pathSorgente.Replace(".pdf", "_thumb.jpg"), pathDest.Replace(".pdf", "_thumb.jpg"), _tipoImpersonator);
                            bRet = true;
                        }
                        catch
                        {
                            bRet = false;
                        }
                        break;
                    case ".jpg":
                    case ".jpeg":
                    case ".gif":
                    case ".png":
                    case ".bmp":
                    case ".tiff":
                    case ".tga":
                        try
                        {
                            MoveFile(pathSorgente.Replace(estensione, "_thumb" + estensione), pathDest.Replace(estensione, "_thumb" + estensione), _tipoImpersonator);
                            bRet = true;
                        }
                        catch
                        {
                            bRet = false;
                        }
                        break;
                }

                return bRet;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return bRet;
            }
        }

        /// <summary>
        /// Scales the image to fit inside maxWidth x maxHeight, keeping its aspect ratio and never
        /// enlarging it, and returns JPEG bytes at quality 60. Width is clamped first, then height.
        /// 800x600 into 100x100: the width clamps to 100 and the height becomes 75, which fits,
        /// giving 100x75. 600x800: the width step gives 100x133.3, then the height clamps to 100
        /// and the width to 75, giving 75x100. Returns null after logging if anything fails.
        /// </summary>
        private static byte[] ImageToByteArray(Image imageIn, int maxWidth, int maxHeight)
        {
            string NomeFunzione = "ImageToByteArray";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            using (MemoryStream ms = new MemoryStream())
            {
                try
                {
                    // rimpicciolisce immagine
                    // Get and save resized bitmap
                    double imgWidth = imageIn.Width;
                    double imgHeight = imageIn.Height;
                    double newWidth = imgWidth;
                    double newHeight = imgHeight;
                    double aspectRatio = newWidth / newHeight;

                    if (newWidth > maxWidth)
                    {
                        newWidth = maxWidth;
                        newHeight = newWidth / aspectRatio;
                    }
                    if (newHeight > maxHeight)
                    {
                        // The ratio is recomputed from the already clamped size before the height
                        // clamp; the int casts below then truncate the fractional sizes.
                        aspectRatio = newWidth / newHeight;
                        newHeight = maxHeight;
                        newWidth = newHeight * aspectRatio;
                    }

                    // This Bitmap constructor draws the source image scaled to the given size.
                    Bitmap resized = new Bitmap(imageIn, new Size((int)newWidth, (int)newHeight));

                    // Save as JPEG
                    EncoderParameters encoderParameters = new EncoderParameters(1);
                    encoderParameters.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 60L);
                    // GetEncoderInfo returns null when no installed encoder has this MIME type.
                    ImageCodecInfo jpegCodec = GetEncoderInfo(@"image/jpeg");
                    resized.Save(ms, jpegCodec, encoderParameters);

                    // ToArray copies the buffer out before the using block disposes the stream.
                    return ms.ToArray();
                }
                catch (Exception ex)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                    return null;
                }
            }
        }

        /// <summary>
        /// First installed GDI+ encoder whose MIME type matches exactly, or null.
        /// </summary>
        private static ImageCodecInfo GetEncoderInfo(string mimeType)
        {
            return ImageCodecInfo.GetImageEncoders().FirstOrDefault(t => t.MimeType == mimeType);
        }

        /// <summary>
        /// 100x100 box used by the file-based GeneraThumbnail.
        /// </summary>
        private static byte[] ImageToByteArray(Image imageIn)
        {
            return ImageToByteArray(imageIn, 100, 100);
        }

        /// <summary>
        /// Renders the first page of the PDF in the stream, at dpi on both axes, into an
        /// uncompressed little-endian TIFF held in a MemoryStream. byteImage receives that stream,
        /// or null after a logged error. A PDF with no pages makes Pages[0] throw, which is logged.
        /// </summary>
        private static void ConvertTiffToPdf(Stream pdf, out Stream byteImage, float dpi)
        {
            string NomeFunzione = "ConvertTiffToPdf";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            using (PdfDocument doc = new PdfDocument(pdf))
            {
                MemoryStream outStream = new MemoryStream();
                try
                {
                    doc.RenderingSettings.Resolution = new Resolution(dpi, dpi);
                    doc.RenderingSettings.RenderingMode = PdfRenderingMode.MaximumQuality;

                    using (TiffFile filetosave = new TiffFile(TiffFileFormat.LittleEndian, TiffFileVersion.StandardTIFF))
                    {
                        filetosave.Pages.EncoderSettings.Compression = TiffCompression.Uncompressed;
                        // The loop runs exactly once, so only page 0 is rendered and saved.
                        for (int i = 0; i < 1; ++i)
                        {
                            filetosave.Pages.Add(doc.Pages[i].Render());
                            filetosave.SaveChanges(outStream);
                        }
                    }

                    // The stream is handed to the caller, which owns it; it is not disposed here.
                    byteImage = outStream;
                }
                catch (Exception ex)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                    byteImage = null;
                }
            }
        }

        /// <summary>
        /// Same rendering as ConvertTiffToPdf for a chosen zero-based page. Valid pages run from 0
        /// to Count-1: for a 3-page PDF, numPage 3 or -1 yields a null byteImage and no error is
        /// logged.
        /// </summary>
        private static void ConvertTiffToPdfByNumPage(Stream pdf, out Stream byteImage, float dpi, short numPage, out int pages)
        {
            string NomeFunzione = "ConvertTiffToPdfByNumPage";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            pages = 0;
            using (PdfDocument doc = new PdfDocument(pdf))
            {
                MemoryStream outStream = new MemoryStream();
                // Set before the try, so the caller gets the count even if rendering fails.
                pages = doc.Pages.Count;
                try
                {
                    doc.RenderingSettings.Resolution = new Resolution(dpi, dpi);
                    doc.RenderingSettings.RenderingMode = PdfRenderingMode.MaximumQuality;

                    using (TiffFile filetosave = new TiffFile(TiffFileFormat.LittleEndian, TiffFileVersion.StandardTIFF))
                    {
                        filetosave.Pages.EncoderSettings.Compression = TiffCompression.Uncompressed;
                        if (numPage >= doc.Pages.Count || numPage < 0)
                        {
                            outStream = null;
                        }
                        else
                        {
                            filetosave.Pages.Add(doc.Pages[numPage].Render());
                            filetosave.SaveChanges(outStream);
                        }
                    }

                    byteImage = outStream;
                }
                catch (Exception ex)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                    byteImage = null;
                }
            }

        }


        #region Log
        /// <summary>
        /// Shared writer slot: each WriteErrorLog call opens, writes and closes a new writer, so no
        /// file stays open between calls.
        /// </summary>
        static System.IO.StreamWriter sw = null;
        /// <summary>
        /// Custom log path; empty means the default file from GetLogFilePath.
        /// </summary>
        protected static string strLogFilePath = string.Empty;

        public static string LogFilePath
        {
            get { return ClsGestoreFiles.strLogFilePath; }
            set { ClsGestoreFiles.strLogFilePath = value; }
        }

        /// <summary>
        /// Appends Msg as one line to the log file, creating the file and its folder if needed.
        /// With bReset true an existing log is deleted first, so the message starts a new file.
        /// Returns false when the folder cannot be made or the write fails; a failing
        /// GetLogFilePath yields an empty path, which the write then fails on.
        /// </summary>
        public static bool CustomLog(string Msg, bool bReset = false)
        {
            // mi prendo il path rel dell'eseguibile 

            string strPathName = string.Empty;

            if (ClsGestoreFiles.strLogFilePath.Equals(string.Empty))
            {
                // mi prendo il path rel dell'eseguibile 
                strPathName = GetLogFilePath();
                // In this branch GetLogFilePath has just created the file, so a reset deletes it
                // and the append below creates it again.
                if (bReset && System.IO.File.Exists(strPathName)) System.IO.File.Delete(strPathName);
            }
            else
            {
                if (bReset && System.IO.File.Exists(ClsGestoreFiles.strLogFilePath)) System.IO.File.Delete(ClsGestoreFiles.strLogFilePath);

                if (!System.IO.File.Exists(ClsGestoreFiles.strLogFilePath))
                {
                    if (!CheckDirectory(ClsGestoreFiles.strLogFilePath))
                        return false;
                    // Creates an empty file and closes it at once, so the append below can open
                    // it.
                    new System.IO.FileStream(ClsGestoreFiles.strLogFilePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite).Close();
                }
                strPathName = ClsGestoreFiles.strLogFilePath;
            }

            bool bRet = true;
            if (!WriteErrorLog(strPathName, Msg))
            {
                bRet = false;
            }


            return bRet;
        }

        /// <summary>
        /// Opens in append mode, writes one line, flushes and closes. Any exception gives false,
        /// and the message is lost.
        /// </summary>
        private static bool WriteErrorLog(string strPathName, string Msg)
        {
            bool bRet = false;
            string strMsg = string.Empty;

            try
            {
                sw = new StreamWriter(strPathName, true);
                sw.WriteLine(Msg);
                sw.Flush();
                sw.Close();
                bRet = true;
            }
            catch (Exception)
            {
                bRet = false;
            }
            return bRet;
        }

        /// <summary>
        /// Returns PATH_APPLICAZIONE + "Log\LogFile.txt", creating the folder and an empty file if
        /// missing. The parts are joined with no separator, so PATH_APPLICAZIONE must end with a
        /// backslash for the file to land inside it. Returns an empty string on failure.
        /// </summary>
        public static string GetLogFilePath()
        {
            try
            {
                // mi prendo il path rel dell'eseguibile 
                string strFileLog = ClsFramework.PATH_APPLICAZIONE + "Log" + "\\LogFile.txt";
                if (System.IO.File.Exists(strFileLog))
                    return strFileLog;

                if (!CheckDirectory(strFileLog))
                    return string.Empty;

                new System.IO.FileStream(strFileLog, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite).Close();

                return strFileLog;

            }
            catch (Exception)
            {
                return string.Empty;
            }

        }

        /// <summary>
        /// Makes sure the folder part of a file path exists, taking everything before the last
        /// backslash: C:\App\Log\LogFile.txt gives C:\App\Log. A path with no backslash makes
        /// Substring throw, which returns false.
        /// </summary>
        private static bool CheckDirectory(string strLogPath)
        {
            try
            {
                int ind = strLogPath.Trim().LastIndexOf("\\");
                string strDirPath = strLogPath.Trim().Substring(0, ind);
                if (!System.IO.Directory.Exists(strDirPath))
                    System.IO.Directory.CreateDirectory(strDirPath);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Serializes objSerializie to pathfile, overwriting it, with an xml declaration and an
        /// xml-stylesheet instruction pointing at fileindice2.xslt written ahead of the serializer
        /// output. Under impersonation nothing is written if the user is not valid.
        /// </summary>
        public static void SerializileStreamWriteWithAddProcessessing(string pathfile, object objSerializie, XmlSerializer serializer, bool bImpersonator)
		{
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                using (System.IO.StreamWriter writer = new System.IO.StreamWriter(pathfile))
                {
                    XmlTextWriter pxmlWriter = new XmlTextWriter(writer);

                    // The declaration is written by hand as a processing instruction; the encoding
                    // it names matches the StreamWriter's default UTF-8.
                    pxmlWriter.WriteProcessingInstruction("xml", @"version=""1.0"" encoding=""utf-8""");
                    pxmlWriter.WriteProcessingInstruction("xml-stylesheet", @"type=""text/xsl"" href=""fileindice2.xslt""");
                    serializer.Serialize(pxmlWriter, objSerializie);
                }
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    using (System.IO.StreamWriter writer = new System.IO.StreamWriter(pathfile))
                    {
                        XmlTextWriter pxmlWriter = new XmlTextWriter(writer);

                        pxmlWriter.WriteProcessingInstruction("xml", @"version=""1.0"" encoding=""utf-8""");
                        pxmlWriter.WriteProcessingInstruction("xml-stylesheet", @"type=""text/xsl"" href=""fileindice2.xslt""");
                        serializer.Serialize(pxmlWriter, objSerializie);
                    }
                }
                imp.Dispose();
            }

		}

		/// <summary>
		/// Serializes to pathFile with ISO-8859-1, truncating any existing file, and the serializer
		/// names that encoding in the declaration it writes. Follows the usual rule: it writes as
		/// the program when bImpersonator is off or security is disabled, otherwise only if the
		/// Impersonator reports a valid user.
		/// </summary>
		public static void SerializeStreamWrite(string  pathFile, object objSerializie, XmlSerializer ser, bool bImpersonator = false)
		{
            System.Text.Encoding enc = System.Text.Encoding.GetEncoding("ISO-8859-1");
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                using (StreamWriter fileWrite = new StreamWriter(pathFile, false, enc))
                {
                    ser.Serialize(fileWrite, objSerializie);
                }
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    using (StreamWriter fileWrite = new StreamWriter(pathFile, false, enc))
                    {
                        ser.Serialize(fileWrite, objSerializie);
                    }
                }
                imp.Dispose();
            }
		}

		/// <summary>
		/// Page count of a PDF stream, or 0 when the stream is not a readable PDF, so image files
		/// report 0 pages.
		/// </summary>
		public static int GetPagesCount(Stream pdfFileName)
		{
			try
			{	
				using(PdfDocument doc = new PdfDocument(pdfFileName))
				{
					return doc.Pages.Count;
				}
			}
			catch(Exception)
			{
				return 0;
			}
		}

		/// <summary>
		/// ASCII encoding turns every non-ASCII character into '?', so accented text does not
		/// survive.
		/// </summary>
		public static void FileWriteAllText(string path, string contents, bool bImpersonator)
		{
			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                System.IO.File.WriteAllText(path, contents, System.Text.Encoding.ASCII);
            }
			else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido) System.IO.File.WriteAllText(path, contents, System.Text.Encoding.ASCII);
                imp.Dispose();
            }
		}
		/// <summary>
		/// AppendAllText creates the file if it is missing and writes UTF-8.
		/// </summary>
		public static void FileAppendAllText(string path, string contents, bool bImpersonator = false)
		{
			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                System.IO.File.AppendAllText(path, contents, System.Text.Encoding.UTF8);
            }
			else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido) System.IO.File.AppendAllText(path, contents, System.Text.Encoding.UTF8);
                imp.Dispose();
            }
		}

		/// <summary>
		/// OR-ing in the flag keeps the file's other attributes; every error, a missing file
		/// included, is swallowed.
		/// </summary>
		public static void SetFileReadonly(string pathNomeFile)
		{
			try
			{
				System.IO.FileAttributes attributes = System.IO.File.GetAttributes(pathNomeFile);
				attributes = attributes | System.IO.FileAttributes.ReadOnly;
				System.IO.File.SetAttributes(pathNomeFile, attributes);
			}
			catch(Exception)
			{
			}
		}

		/// <summary>
		/// AND with the complement clears ReadOnly only, leaving the other attributes as they are.
		/// </summary>
		public static void UnsetFileReadonly(string pathNomeFile)
		{
			try
			{
				if(System.IO.File.Exists(pathNomeFile))
				{
					System.IO.FileAttributes attributes = System.IO.File.GetAttributes(pathNomeFile);
                    attributes = attributes & ~System.IO.FileAttributes.ReadOnly;
					System.IO.File.SetAttributes(pathNomeFile, attributes);
				}
			}
			catch(Exception)
			{
			}
		}

		/// <summary>
		/// Overload without overwrite, so an existing target file makes the copy fail.
		/// </summary>
		public static bool CopiaDirectory(string sourceDirName, string destDirName, bool bCopiaSottodirectory, ref string error, bool bImpersonator)
		{
			return CopiaDirectory(sourceDirName, destDirName, bCopiaSottodirectory, ref error, bImpersonator, false);
        }

		/// <summary>
		/// Copies a folder's files, and optionally its subfolders, into destDirName, creating it as
		/// needed. Impersonation is decided once here and covers the whole recursive copy. Returns
		/// false with error set when the copy fails, and false with error untouched when the
		/// impersonated user is not valid.
		/// </summary>
		public static bool CopiaDirectory(string sourceDirName, string destDirName, bool bCopiaSottodirectory, ref string error, bool bImpersonator, bool overwrite)
		{
			bool bRet = false;
			if(!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				return baseCopiaDirectory(sourceDirName, destDirName, bCopiaSottodirectory, overwrite, ref error);
			else
			{
				Impersonator imp = new Impersonator();
				if(imp.bUtenteValido)
				{
					bRet = baseCopiaDirectory(sourceDirName, destDirName, bCopiaSottodirectory, overwrite, ref error); 
				}
				imp.Dispose();
				return bRet;
			}
			
		}

		/// <summary>
		/// Recursive worker that copies the files first, then each subfolder into
		/// destDirName\&lt;subfolder name&gt;. An exception stops the copy at that point, leaves
		/// the files already copied in place, and returns false with the exception message in
		/// error.
		/// </summary>
		private static bool baseCopiaDirectory(string sourceDirName, string destDirName, bool bCopiaSottodirectory, bool overwrite, ref string error)
		{
			try
			{
				// Get the subdirectories for the specified directory.
				DirectoryInfo dir = new DirectoryInfo(sourceDirName);
				DirectoryInfo[] dirs = dir.GetDirectories();

				if (!dir.Exists)
				{
					error = "Cartella di origine non trovata o non raggiungibile. Path: " + sourceDirName;
					return false;
				}

				// If the destination directory doesn't exist, create it.
				baseDirectoryCreateDirectory(destDirName);

				// Get the files in the directory and copy them to the new location.
				FileInfo[] files = dir.GetFiles();
				foreach (FileInfo file in files)
				{
					string temppath = Path.Combine(destDirName, file.Name);
					// File.Copy cannot overwrite a read-only target, so the ReadOnly flag is
					// cleared first; when the target does not exist, GetAttributes throws and the
					// empty catch moves on.
					if (overwrite)
					{
						try
						{
							FileAttributes attributes = File.GetAttributes(temppath);
							if ((attributes & FileAttributes.ReadOnly) == FileAttributes.ReadOnly)
							{
								attributes = RemoveAttribute(attributes, FileAttributes.ReadOnly);
								File.SetAttributes(temppath, attributes);
							}
						}
						catch
						{
						}
					}
					file.CopyTo(temppath, overwrite);
				}

				// copia anche le sottodir
				if (bCopiaSottodirectory)
				{
					foreach (DirectoryInfo subdir in dirs)
					{
						string temppath = Path.Combine(destDirName, subdir.Name);
						// Recurses with the same flags, so overwrite and subfolder copying apply
						// at every depth.
						baseCopiaDirectory(subdir.FullName, temppath, bCopiaSottodirectory, overwrite, ref error);
					}
				}
				return true;
			}
			catch (Exception e)
			{
				error = e.Message;
				return false;
			}
		}

		/// <summary>
		/// Clears the given flags and keeps all others.
		/// </summary>
		private static FileAttributes RemoveAttribute(FileAttributes attributes, FileAttributes attributesToRemove)
		{
			return attributes & ~attributesToRemove;
		}

		/// <summary>
		/// Resets every attribute to Normal so a later delete or overwrite is not blocked by
		/// ReadOnly; errors and missing files are ignored.
		/// </summary>
		public static void SetAttributesNormal(string pathFile, bool bImpersonator)
		{
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    if (File.Exists(pathFile)) File.SetAttributes(pathFile, FileAttributes.Normal);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido && File.Exists(pathFile)) File.SetAttributes(pathFile, FileAttributes.Normal);
                    }
                }
            }
            catch { }
			
		}

		/// <summary>
		/// CreateDirectory also builds any missing parent folders.
		/// </summary>
		private static void baseDirectoryCreateDirectory(string destDirName)
		{
			if (!Directory.Exists(destDirName)) Directory.CreateDirectory(destDirName);
		}

		/// <summary>
		/// Looks up the stored relative path of document codDocumento in category codCategoria for
		/// company codiceDitta. It queries the category with two equality filters, CodiceDitta as
		/// type A and IdCampo as type N, and the current user's permission on the category sets the
		/// query's default flag. Returns the PathFile column of the first row, or an empty string
		/// when codDocumento is 0, when no row or an empty value comes back, or after a logged
		/// error.
		/// </summary>
		public static string GetPathRelativo(int codCategoria, int codDocumento, string codiceDitta)
		{
			string NomeFunzione = "GetPathRelativo";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				string PathRelativo = string.Empty;
				if (codDocumento != 0)
				{
					List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>();

					ClsFiltroGenerico clsFiltroGenerico = new ClsFiltroGenerico();
					clsFiltroGenerico.NomeFiltro = "CodiceDitta";
					clsFiltroGenerico.Operatore = "=";
					clsFiltroGenerico.Valore = codiceDitta;
					clsFiltroGenerico.Tipo = Tipo.GetTipoGenericByLettera("A");
					ClsFiltroGenerico clsFiltroGenerico2 = new ClsFiltroGenerico();
					clsFiltroGenerico2.NomeFiltro = "IdCampo";
					clsFiltroGenerico2.Operatore = "=";
					clsFiltroGenerico2.Valore = codDocumento.ToString();
					clsFiltroGenerico2.Tipo = Tipo.GetTipoGenericByLettera("N");

					listaFiltri.Add(clsFiltroGenerico);
					listaFiltri.Add(clsFiltroGenerico2);

					string Err = string.Empty;
					ClsStrutture.enumPermessi permcategoria = GestoreFramework.ClsSecurity.GetPermesso(GestoreFramework.ClsFramework.Login, GestoreFramework.ClsFramework.CodiceDitta, ClsStrutture.enumTipoDiOggetto.Categoria, codCategoria);

					bool bDefaut = true;
					// Only OO_NO_Default turns the default flag off; every other permission keeps
					// it on.
					if (permcategoria == ClsStrutture.enumPermessi.OO_NO_Default) bDefaut = false;

					DataTable dt = DB.EntityDinamica.GetCategoria(true, codCategoria, listaFiltri, string.Empty, string.Empty, " AND ", bDefaut, GestoreFramework.ClsFramework.Login, codCategoria, out Err);
					if (!Err.Equals(string.Empty))
					{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err, ClsStrutture.enumTipoErrore.BLOCCANTE);
						return string.Empty;
					}
					if (dt.Rows.Count > 0)
					{
						if (!dt.Rows[0]["PathFile"].ToString().Equals(string.Empty))
						{
							PathRelativo = dt.Rows[0]["PathFile"].ToString();
						}
					}
				}

				return PathRelativo;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return string.Empty;
			}
		}
	
		/// <summary>
		/// Joins the archive base folder with pathrelativo. Signed files use the signed base,
		/// falling back to the indexed base when that is empty. One trailing backslash is dropped
		/// from the base, and a separator is added only when the relative path lacks a leading one:
		/// base D:\Arch\ with Cat\a.pdf and with \Cat\a.pdf both give D:\Arch\Cat\a.pdf. Returns
		/// null with an error when no base is configured.
		/// </summary>
		public static string GetPathAssoluto(string pathrelativo, bool bFirmato)
		{
			string NomeFunzione = "GetPathAssoluto";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				string PathBase;
				if (bFirmato)
				{
					PathBase = DB.RALVENIA_Parametri.GetPathBaseFileFirmati();
					if (string.IsNullOrEmpty(PathBase))
						PathBase = DB.Parametri.GetPathBaseFileIndicizzati();
				}
				else
					PathBase = DB.Parametri.GetPathBaseFileIndicizzati();

				if (PathBase != null && !PathBase.Equals(string.Empty))
				{
					if (PathBase.EndsWith("\\")) PathBase = PathBase.Substring(0, PathBase.Length - 1);
					if (pathrelativo.StartsWith("\\"))
					{
						PathBase += pathrelativo;
					}
					else
					{
						PathBase = PathBase + "\\" + pathrelativo;
					}
				}
				else
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_FILEINDICIZZATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return null;
				}

				return PathBase;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return null;
			}
		}

		/// <summary>
		/// Clears subfolders as well.
		/// </summary>
		public static void clearFolder(string FolderName)
		{
			clearFolder(FolderName, true);
		}

		/// <summary>
		/// Deletes every file under FolderName, recursively, but keeps the folder itself.
		/// Subfolders are removed only when bDelsubDirectory is true; the non-recursive Delete
		/// works because each subfolder has already been emptied. The first error stops the walk
		/// silently.
		/// </summary>
		public static void clearFolder(string FolderName, bool bDelsubDirectory)
		{
			try
			{
				DirectoryInfo dir = new DirectoryInfo(FolderName);

				foreach (FileInfo fi in dir.GetFiles())
				{
					fi.Delete();
				}

				foreach (DirectoryInfo di in dir.GetDirectories())
				{
					clearFolder(di.FullName, bDelsubDirectory);
					if (bDelsubDirectory)
					{
						di.Delete();
					}
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Resolves pathrelativo to an absolute path and loads the whole file into a MemoryStream,
		/// decrypting ENCR_ files. A missing file returns null with no message, because bViewMsg is
		/// passed as false.
		/// </summary>
		public static Stream GetStreamByPathRelativo(string pathrelativo, bool bCriptato, bool bFirmato, bool bImpersonator)
		{
			string NomeFunzione = "GetStreamByPathRelativo";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				string pathassoluto = GetPathAssoluto(pathrelativo, bFirmato);
				return GetStreamDaPathAbs(pathassoluto, false, bImpersonator);

			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return null;
			}
		}

		/// <summary>
		/// Shows the not-found message when the file is missing.
		/// </summary>
		public static Stream GetStreamDaPathAbs(string pathassoluto, bool bImpersonator)
		{
			return GetStreamDaPathAbs(pathassoluto, true, bImpersonator);
		}
			
		/// <summary>
		/// Returns the file's contents in a new MemoryStream positioned at 0, read entirely into
		/// memory through LoadStreamFromfile, which decrypts ENCR_ archive files. Returns null when
		/// the file is missing, with a message only if bViewMsg is set. A failed decryption gives a
		/// null array, the MemoryStream constructor throws, and null is returned after a logged
		/// error.
		/// </summary>
		public static Stream GetStreamDaPathAbs(string pathassoluto, bool bViewMsg, bool bImpersonator)
		{
			string NomeFunzione = "GetStreamDaPathAbs";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);


			try
			{
				if (!EsistenzaFile(pathassoluto, bImpersonator))
				{
					if (bViewMsg)
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATHASSOLUTO_FILE_NONTROVATO, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return null;
				}

				GestoreFiles.ClsGestoreFiles cls = new ClsGestoreFiles();
				return new MemoryStream(cls.LoadStreamFromfile(pathassoluto, bImpersonator)); ;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return null;
			}
		}

		/// <summary>
		/// Returns PATH_APPLICAZIONE\App, creating the App folder if it is missing. The path is
		/// returned even if creation fails, since CreaCartellaSeInesistente reports that itself;
		/// only an exception gives an empty string, with a message appended to Err.
		/// </summary>
		public static string GetPath_Appoggio(ref string Err)
		{
			try
			{
				string Path = GestoreFramework.ClsFramework.PATH_APPLICAZIONE + "\\App";
				if (!EsistenzaCartella(Path, false))
				{
					CreaCartellaSeInesistente(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "App", false);
				}
				return Path;
			}
			catch (Exception ex)
			{
				Err = Err + " Attenzione errore nella creazione cartella di appoggio. Err: " + ex.Message;
				return string.Empty;
			}
		}

		/// <summary>
		/// File.Exists under the requested identity. Gives false when the impersonated user is not
		/// valid, and false plus a logged error on an exception. File.Exists itself answers false
		/// for bad or inaccessible paths rather than throwing.
		/// </summary>
		public static bool EsistenzaFile(string path, bool bImpersonator = false)
		{
			string NomeFunzione = "EsistenzaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    return File.Exists(path);
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    bool bRet = false;
                    if (imp.bUtenteValido)
                    {
                        bRet = File.Exists(path);
                    }
                    imp.Dispose();
                    return bRet;
                }
                    
            }
            catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Formats the file's creation time, last access time and size as three lines. The size is
		/// bytes/1024/1024 with two decimals, so 1,572,864 bytes shows 1.50 MB, and the dates use
		/// the current culture. Nothing here catches exceptions, so a missing file's Length error
		/// reaches the caller; with an invalid impersonated user the result is empty.
		/// </summary>
		public static string GetInfoFileSystem(string pathCompletoFile, bool bImpersonator)
		{
			string strRetApp = "";

			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
			{
				FileInfo file_info = new FileInfo(pathCompletoFile);

				strRetApp += "Data creazione   : " + file_info.CreationTime.ToString() + System.Environment.NewLine;
				strRetApp += "Ultimo accesso   : " + file_info.LastAccessTime.ToString() + System.Environment.NewLine;
				strRetApp += "Dimensione       : " + (file_info.Length / 1024f / 1024f).ToString("0.00") + " MB" + System.Environment.NewLine;
			}
			else
			{
				Impersonator imp = new Impersonator();
				if (imp.bUtenteValido)
				{
					FileInfo file_info = new FileInfo(pathCompletoFile);

					strRetApp += "Data creazione   : " + file_info.CreationTime.ToString() + System.Environment.NewLine;
					strRetApp += "Ultimo accesso   : " + file_info.LastAccessTime.ToString() + System.Environment.NewLine;
					strRetApp += "Dimensione       : " + (file_info.Length / 1024f / 1024f).ToString("0.00") + " MB" + System.Environment.NewLine;
				}
				imp.Dispose();
			}

			return strRetApp;
		}

		/// <summary>
		/// Stores streamFile in the archive at pathrelativo, resolved against the indexed base or,
		/// when firmato is set, the signed base. The file is encrypted only when bcriptato is set
		/// and the license has the GDPR module with GDPR_Modulo enabled. In that case the file name
		/// gets the ENCR_ prefix, otherwise any ENCR_ is removed, and pathrelativo is updated by
		/// ref so the caller stores the real name (doc.pdf becomes ENCR_doc.pdf). numPagFile
		/// receives the PDF page count, or 0.
		/// </summary>
		public static bool SalvaFileByPathRelativo(Stream streamFile, bool bcriptato, 
            ref string pathrelativo, bool firmato, bool creaThumb, ref bool bArchiviatofileCriptato,
            ref int numPagFile)
		{
			string NomeFunzione = "SalvaFileByPathRelativo";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);


			try
			{
				bool bRet = false;
				string pathassoluto = "";
                // Counted before saving; GetPagesCount returns 0 for anything that is not a PDF.
                numPagFile = GetPagesCount(streamFile);
                bool bCriptoFileStatic = false;

                if (bcriptato)
                {
                    using (GestoreFramework.ClsSecurity clsSec = new GestoreFramework.ClsSecurity(null))
                    {
                        if (clsSec.IsModuloPresenteSuLic(ClsStrutture.enumModuli.GDPR))
                        {
                            if (GestoreFramework.ClsEncryptionSecurity.GDPR_Modulo.Value)
                            {
                                bCriptoFileStatic = true;
                            }
                        }
                    }
                }

				// Both flags must hold, and bCriptoFileStatic can only be set inside the bcriptato
				// branch above.
				if (bcriptato & bCriptoFileStatic)
				{
					Stream byteFileCriptato = null;
					string strerrore = "";
					// EncryptFile receives the caller's bArchiviatofileCriptato by ref and may
					// change it.
					System.IO.Stream inputStream = streamFile;

					//Cripto il file
					if (!ClsEncryptionSecurity.EncryptFile(inputStream, ref byteFileCriptato, ref bArchiviatofileCriptato, ref strerrore))
					{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, strerrore, ClsStrutture.enumTipoErrore.BLOCCANTE);
						return false;
					}

					// Contains looks anywhere in the name, so a name that already holds ENCR_ is
					// not prefixed a second time.
					if (!Path.GetFileName(pathrelativo).Contains("ENCR_"))
					{
						string NomeFile = "ENCR_" + Path.GetFileName(pathrelativo);
						pathrelativo = Path.Combine(Path.GetDirectoryName(pathrelativo), NomeFile);
					}
					pathassoluto = GetPathAssoluto(pathrelativo, firmato);
					// The stream is already encrypted, so bCripta is false to avoid encrypting it
					// again.
					bRet = SalvaFileByPathAssoluto(byteFileCriptato, pathassoluto, true, false);
				}
				else
				{
					if (Path.GetFileName(pathrelativo).Contains("ENCR_"))
					{
						// Replace removes every ENCR_ occurrence, so the file is stored under its
						// plain name.
						string NomeFile = Path.GetFileName(pathrelativo).Replace("ENCR_", "");
						pathrelativo = Path.Combine(Path.GetDirectoryName(pathrelativo), NomeFile);
					}

					pathassoluto = GetPathAssoluto(pathrelativo, firmato);
					bRet = SalvaFileByPathAssoluto(streamFile, pathassoluto, true, false);
				}

				try
				{
					if (bRet)
					{
						if (creaThumb)
						{
							string Errore = "";
							// A thumbnail needs the imaging library registered. If registration
							// fails the thumbnail is skipped with no error, and the save still
							// counts as done.
							if (Utility.utilityVisualizzatore.RegistrazioneVintaSoft(ref Errore))
							{
								// Built from the original streamFile, not the encrypted copy; its
								// result does not affect bRet.
								GeneraThumbnail(streamFile, pathassoluto);
							}
						}
					}
				}
				catch (Exception ex)
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Non è stato possibile generare le anteprime. Err:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				}
				return bRet;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Copies input from its start, whatever its current position, into output at output's
		/// current position, in 8 KB chunks. input must support seeking.
		/// </summary>
		public static void CopyStream(Stream input, Stream output)
		{
			byte[] buffer = new byte[8 * 1024];
			input.Seek(0, SeekOrigin.Begin);
			int len;
			while ((len = input.Read(buffer, 0, buffer.Length)) > 0)
			{
				output.Write(buffer, 0, len);
			}
		}

		/// <summary>
		/// Writes customerSchema to _Path\nomeSchema, replacing any existing file. On an exception
		/// Errore receives the full exception text and false is returned; with an invalid
		/// impersonated user nothing is written.
		/// </summary>
		public static bool ScriviXsd(string _Path, string nomeSchema, XmlSchema customerSchema, bool bImpersonator, ref string Errore)
		{
			string NomeFunzione = "ScriviXsd";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);


			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					TextWriter w = new StreamWriter(Path.Combine(_Path, nomeSchema));
					customerSchema.Write(w);
					w.Close();
				}
				else
				{
					using (Impersonator imp = new Impersonator())
					{
						if (imp.bUtenteValido)
						{
							TextWriter w = new StreamWriter(Path.Combine(_Path, nomeSchema));
							customerSchema.Write(w);
							w.Close();
						}
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				Errore = ex.ToString();				
				return false;
			}
		}

		/// <summary>
		/// Finds the file's stored relative path from its document id, then hands it to the
		/// relative-path removal below.
		/// </summary>
		public static bool CancellaFileByid(int codCategoria, int codDocumento, string codiceDitta, bool bFirmato, bool bImpersonator)
		{
			string pathrelativo = GetPathRelativo(codCategoria, codDocumento, codiceDitta);
			if (CancellaFileByPathRelativo(pathrelativo, bFirmato, bImpersonator))
				return true;
			return false;
		}

		/// <summary>
		/// Resolves the absolute path, using the signed base when bFirmato is set, and passes it to
		/// CancellaFileByPathAssoluto.
		/// </summary>
		public static bool CancellaFileByPathRelativo(string pathrelativo, bool bFirmato, bool bImpersonator)
		{
			// trovo il path assoluto
			string path_completo = GetPathAssoluto(pathrelativo, bFirmato);
			if (CancellaFileByPathAssoluto(path_completo, bImpersonator))
				return true;
			return false;
		}

		/// <summary>
		/// Removal goes through ScollegaFile, which first copies the file into a detached-files
		/// folder and only then deletes the original.
		/// </summary>
		public static bool CancellaFileByPathAssoluto(string pathassoluto, bool bImpersonator)
		{
			string PathDeassociatiRimossi = string.Empty;
			bool CartellaScollegatiInesistente = false;

			if (ScollegaFile(pathassoluto, PathDeassociatiRimossi, CartellaScollegatiInesistente, bImpersonator))
				return true;

			return false;
		}

		/// <summary>
		/// True when the folder has no files directly inside it; subfolders and their files are not
		/// checked. A blank path counts as empty, and an error such as a missing folder gives false
		/// after logging.
		/// </summary>
		public static bool IsCartellaVuota(string cartellaDaControllare)
		{
			string NomeFunzione = "IsCartellaVuota";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				if (cartellaDaControllare.Trim() == "") return true;
				string[] cartella = Directory.GetFiles(cartellaDaControllare, "*.*", System.IO.SearchOption.TopDirectoryOnly);
				if (cartella.Length > 0) return false;
				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Detaches a file: copies it under the same name into pathFileDeassociati, then resets its
		/// attributes and deletes it. The copy comes first, so the original is not deleted when the
		/// copy fails. Returns false if the source is missing or if the copy or the delete fails.
		/// </summary>
		public static bool ScollegaFile(string pathassoluto, string pathFileDeassociati, bool bCartellaScollegatiInesistente, bool bImpersonator)
		{
			string NomeFunzione = "ScollegaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				if (!EsistenzaFile(pathassoluto, bImpersonator)) return false;

				// An empty or missing detached-files folder is reported here; the copy below then
				// decides the outcome.
				if (pathFileDeassociati.Equals(string.Empty))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_FILEDEASSOCIATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					bCartellaScollegatiInesistente = true;
				}
				if (!EsistenzaCartella(pathFileDeassociati, false))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.CARTELLADEASSOCIATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE, new string[] { pathFileDeassociati });
					bCartellaScollegatiInesistente = true;
				}

				string nomefile = string.Empty;
				if (!ClsGestoreFiles.TrovaNomeFileInPath(pathassoluto, out nomefile)) return false;

				// SoloSorgente impersonates only for reading the source, and bChekCriptato false
				// keeps encrypted content encrypted in the copy.
				if (!CopiaFile(pathassoluto, pathFileDeassociati + "\\" + nomefile, TipoImpersonator.SoloSorgente, false)) return false;

				SetAttributesNormal(pathassoluto, bImpersonator);
				bool bCancella = CancellaFile(pathassoluto, bImpersonator);
				if (!bCancella) return false;

			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}

			return true;
		}

		/// <summary>
		/// Resets the file's attributes so ReadOnly cannot block the delete, then deletes it if
		/// present. A missing file still returns true. Unlike DeleteFile, it leaves any thumbnail
		/// in place.
		/// </summary>
		public static bool CancellaFile(string file, bool bImpersonator = false)
		{
			string NomeFunzione = "CancellaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				SetAttributesNormal(file, bImpersonator);
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					if (System.IO.File.Exists(file))
						System.IO.File.Delete(file);
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						if (System.IO.File.Exists(file))
							System.IO.File.Delete(file);
					}
					imp.Dispose();
				}
				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Never impersonates.
		/// </summary>
		public static bool CancellaFile(string file, ref string msgErrore)
		{
			try
			{
				return CancellaFile(file, false);
			}
			catch (Exception ex)
			{
				msgErrore = ex.ToString();
				return false;
			}
		}

		/// <summary>
		/// Metodo di ricerca path assoluto del file firmato dato quello del file originale.
		/// </summary>
		/// <param name="codCategoria">Categoria sulla quale si trova il file.</param>
		/// <param name="chiaveRecord">Per consentire al messaggio di errore di fornire informazioni utili. Puo' assumere una stringa vuota se non è nota.</param>
		/// <param name="pathFileIndicizzato_Relativo">Path relativo del file originale.</param>
		/// <param name="bCreaPathFirmatiSeInesistente">Indica se creare le cartelle dei file firmati se inesistenti.</param>
		/// <param name="pathFileFirmato_Assoluto">Parametro di ritorno con il path assoluto del file firmato.</param>
		/// <param name="bFileGiaMarcatoTemporalmente">Parametro di ritorno con valore true se il file firmato è già marcato temporalmente, false altrimenti.</param>
		/// <returns>true se l'operazione è andata a buon fine, false altrimenti</returns>
		/// <remarks>Il chiamante è tenuto a verificare se pathFileFirmato_Assoluto è stringa vuota per accertarsi che il file firmato non è gestito in assoluto.</remarks>
		public static bool TrovaPathAssolutoFileFirmato(int codCategoria, string chiaveRecord, bool bPathRelativoFileIndicizzatoPassato, string pathFileIndicizzato_Relativo, bool bCreaPathFirmatiSeInesistente, out string pathFileFirmato_Assoluto, out bool bFileGiaMarcatoTemporalmente, bool bImpersonator)
		{
			string NomeFunzione = "TrovaPathAssolutoFileFirmato";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			pathFileFirmato_Assoluto = string.Empty;
			bFileGiaMarcatoTemporalmente = false;

			try
			{
				string PercorsoPartenzaFile = string.Empty;
				string _cartellaFile = string.Empty;

				// An empty relative path, or, when no relative path was passed, an unknown
				// category, is not an error: true comes back with an empty result, which the
				// caller has to test.
				if (bPathRelativoFileIndicizzatoPassato)
				{
					if (pathFileIndicizzato_Relativo.Trim().Equals(string.Empty))
					{
						pathFileFirmato_Assoluto = string.Empty;
						return true;
					}
				}
				else
				{
					if (DB.EntityDinamica.TrovaNomeCategoria(codCategoria).Equals(string.Empty))
					{
						pathFileFirmato_Assoluto = string.Empty;
						return true;
					}
					if (pathFileIndicizzato_Relativo.Trim().Equals(string.Empty))
					{
						pathFileFirmato_Assoluto = string.Empty;
						return true;
					}
				}

				if (!TrovaPathDestinazioneCategoria_Firmati(codCategoria, pathFileIndicizzato_Relativo, out PercorsoPartenzaFile, bCreaPathFirmatiSeInesistente))
					return false;

				PercorsoPartenzaFile = ClsGestoreFiles.QualifyPath(PercorsoPartenzaFile) + _cartellaFile;

				string NomeFile;
				if (!ClsGestoreFiles.TrovaNomeFileInPath(pathFileIndicizzato_Relativo, out NomeFile))
					return false;

				// The time-stamped variant is preferred. For doc.pdf, doc.pdf.p7m.tsd is tried
				// first; if it does not exist, the result is doc.pdf.p7m, whose existence is not
				// checked.
				pathFileFirmato_Assoluto =  ClsGestoreFiles.QualifyPath(PercorsoPartenzaFile) + NomeFile + ClsGestoreFiles.GetEstensioneFileFirmato() + ClsGestoreFiles.GetEstensioneFileMarcatoTemporalmente();
				if (!EsistenzaFile(pathFileFirmato_Assoluto, bImpersonator))
				{
					pathFileFirmato_Assoluto = ClsGestoreFiles.QualifyPath(PercorsoPartenzaFile) + NomeFile + ClsGestoreFiles.GetEstensioneFileFirmato();
					bFileGiaMarcatoTemporalmente = false;
				}
				else
				{
					bFileGiaMarcatoTemporalmente = true;
				}

				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di ricerca path assoluto file firmato:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Suffix of a signed and time-stamped file, appended after .p7m.
		/// </summary>
		public static string GetEstensioneFileMarcatoTemporalmente()
		{
			return ".tsd";
		}
		
		/// <summary>
		/// Suffix of a signed file; GetNewPathRelativo strips it by its length of 4.
		/// </summary>
		public static string GetEstensioneFileFirmato()
		{
			return ".p7m";
		}

		private static bool TrovaPathDestinazioneCategoria_Firmati(int codCategoria, string pathFileIndicizzato_Relativo, out string pathDest, bool bcreaSeInesistente)
		{
			string NomeFunzione = "TrovaPathDestinazioneCategoria_Firmati";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			string pathBaseCategoria = string.Empty;
			string SottocartellaCategoria = string.Empty;
			string nomeCategoria = string.Empty;

			pathDest = string.Empty;

			try
			{
				pathDest = SottocartellaCategoria;
				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Builds pathUtenteScollegati\Categoria_&lt;codCategoria&gt;\, creating it when missing.
		/// The original file's name is appended only when that file exists: with category 7 and an
		/// existing a.pdf the result ends in Categoria_7\a.pdf, otherwise it is the folder path
		/// with its trailing backslash. Returns an empty string if the folder cannot be created.
		/// </summary>
		public static string GetPathFileScollegati(int codCategoria, string pathUtenteScollegati, string PathFileOriginale, bool bImpersonete)
		{
			string PathFile = string.Empty;
			PathFile = pathUtenteScollegati + "\\Categoria_" + codCategoria + "\\";
			if (!EsistenzaCartella(PathFile, false))
			{
				if (!CreaCartella(pathUtenteScollegati, "\\Categoria_" + codCategoria + "\\", false))
				{
					return "";
				}
			}

			if (EsistenzaFile(PathFileOriginale, bImpersonete))
				PathFile = PathFile + GetNomeFilesFromPath(PathFileOriginale);

			return PathFile;
		}

		/// <summary>
		/// Folder part of PathFile, or an empty string when the file does not exist or the
		/// impersonated user is not valid.
		/// </summary>
		public static string GetPathFromFile(string PathFile, bool bImpersonator = false)
		{
			string ret = "";
			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
			{
				if (System.IO.File.Exists(PathFile))
					ret = Path.GetDirectoryName(PathFile);
			}
			else
			{
				Impersonator imp = new Impersonator();
				if (imp.bUtenteValido)
				{
					if (System.IO.File.Exists(PathFile))
						ret = Path.GetDirectoryName(PathFile);
				}
				imp.Dispose();
			}
			return ret;
		}

		/// <summary>
		/// Same layout as GetPathFileScollegati, under the user's modified-files base; an empty
		/// base is reported and returns an empty string.
		/// </summary>
		public static string GetPathFileModificati(int codCategoria, string pathUtenteModificati, string PathFileOriginalie, bool bImpersonator)
		{
			if (string.IsNullOrEmpty(pathUtenteModificati))
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, "", "Il path Base File Modificati non esiste per l'utente corrente.", ClsStrutture.enumTipoErrore.BLOCCANTE);
				return "";
			}

			string PathFile = string.Empty;
			PathFile = pathUtenteModificati + "\\Categoria_" + codCategoria + "\\";
			if (!EsistenzaCartella(PathFile, false))
			{
				if (!CreaCartella(pathUtenteModificati,"\\Categoria_" + codCategoria + "\\", false))
				{
					return "";
				}
			}

			if (EsistenzaFile(PathFileOriginalie, bImpersonator))
				PathFile = PathFile + GetNomeFilesFromPath(PathFileOriginalie);

			return PathFile;
		}

		/// <summary>
		/// Creates the folder that will hold filename, including every missing level. Returns false
		/// only on an exception, so it is also true when an invalid impersonated user meant nothing
		/// was created.
		/// </summary>
		public static bool CreaCartelle(string filename, bool bImpersonator = false)
		{
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
			        // Determine whether the directory exists.
                    string path = System.IO.Path.GetDirectoryName(filename);

					if (!Directory.Exists(path))
						Directory.CreateDirectory(path);
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						// Determine whether the directory exists.
						string path = System.IO.Path.GetDirectoryName(filename);

						if (!Directory.Exists(path))
							Directory.CreateDirectory(path);
					}
					imp.Dispose();
				}
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}

		/// <summary>
		/// Restituisce, per il dialogo, il path relativo del file indicizzato, dato il codice della categoria e trovato il nome del file in una cartella intenzionalmente vuota
		/// </summary>
		/// <param name="codCategoria">Codice della categoria alla quale è associato il file.</param>
		/// <param name="nomeFile">Nome del file.</param>
		/// <param name="bFirmato">Indica se il file è firmato.</param>
		/// <param name="bModuloAttivo">Indica se il modulo Zero Paper è attivo.</param>
		/// <param name="pathRelativoFinale">Parametro di ritorno, il path relativo finale del file.</param>
		/// <returns>true se l'operazione è riuscita, false altrimenti.</returns>
		public static bool GetNewPathRelativo(int codCategoria, string nomeFile, bool bFirmato, bool bModuloAttivo, out string pathRelativoFinale, out string pathRelativoFinaleFirmato)
		{
			string NomeFunzione = "GetNewPathRelativo";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			pathRelativoFinaleFirmato = string.Empty;

			pathRelativoFinale = string.Empty;
			try
			{
				// Output layout, relative to the bases: \Cartella
				// Indicizzati\Categoria_<cod>\<n>\<stamp><ext>, and for signed files the same
				// under \Cartella Firmati. Here <n> is the category's current folder number and
				// <stamp> the formatted system date. Each folder on the way is created under
				// impersonation when missing, and any failure returns false.
				string PathBase = string.Empty;
				string estensione = string.Empty;
				string estensioneTot = string.Empty;
				string pathRelativo = string.Empty;
				string pathBaseIndicizzati = string.Empty;
				string pathBaseFirmati = string.Empty;
				string cartellaIndicizzati = string.Empty;
				string cartellaFirmati = string.Empty;
				string cartellaCategoria = string.Empty;
				string cartellaCategoriaFirmati = string.Empty;
				string CartellaCorrenteStringa = string.Empty;

				pathBaseIndicizzati = DB.Parametri.GetPathBaseFileIndicizzati();
				if (pathBaseIndicizzati != null && pathBaseIndicizzati.Equals(string.Empty))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_FILEINDICIZZATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return false;
				}

				PathBase = pathBaseIndicizzati;
				if (bFirmato)
				{
					pathBaseFirmati = DB.RALVENIA_Parametri.GetPathBaseFileFirmati();
					if (string.IsNullOrEmpty(pathBaseFirmati))
						pathBaseFirmati = PathBase;

					if (pathBaseFirmati != null && pathBaseFirmati.Equals(string.Empty))
					{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_FILEFIRMATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
						return false;
					}

					PathBase = pathBaseFirmati;
				}

				cartellaIndicizzati = pathBaseIndicizzati + "\\Cartella Indicizzati";
				if (!EsistenzaCartella(cartellaIndicizzati, true))
				{
					if (!CreaCartella(pathBaseIndicizzati, "Cartella Indicizzati", true)) return false;
				}
				pathRelativo += "\\Cartella Indicizzati";

				if (bFirmato)
				{
					cartellaFirmati = pathBaseFirmati + "\\Cartella Firmati";
					if (!EsistenzaCartella(cartellaFirmati, true))
					{
						if (!CreaCartella(pathBaseFirmati, "Cartella Firmati", true)) return false;
					}
					pathRelativoFinaleFirmato += "\\Cartella Firmati";
				}

				cartellaCategoria = cartellaIndicizzati + "\\Categoria_" + codCategoria;
				if (!EsistenzaCartella(cartellaCategoria, true))
				{
					if (!CreaCartella(cartellaIndicizzati, "Categoria_" + codCategoria, true)) return false;
				}
				pathRelativo = pathRelativo + "\\Categoria_" + codCategoria;
				if (bFirmato)
				{
					cartellaCategoriaFirmati = cartellaFirmati + "\\Categoria_" + codCategoria;
					if (!EsistenzaCartella(cartellaCategoriaFirmati, true))
					{
						if (!CreaCartella(cartellaFirmati, "Categoria_" + codCategoria, true)) return false;
					}
					pathRelativoFinaleFirmato = pathRelativoFinaleFirmato + "\\Categoria_" + codCategoria;
				}

				string CartellaNomeCorrente = string.Empty;
				// CartellaCorrente on the category row is the folder number that new files go
				// into.
				DB.TestataProspettiva tp = TestataProspettiva.GetByPk(codCategoria);
				if (tp != null)
				{
					CartellaCorrenteStringa = tp.CartellaCorrente.ToString();
				}
				string CartellaCorrente = cartellaCategoria + "\\" + CartellaCorrenteStringa;
				if (!EsistenzaCartella(CartellaCorrente, true))
				{
					if (!CreaCartella(cartellaCategoria, CartellaCorrenteStringa, true)) return false;
				}
				// The path up to the category is kept so that a rollover can swap in the next
				// folder number.
				string pathRelativoFinaleApp = pathRelativo;
				pathRelativo = pathRelativo + "\\" + CartellaCorrenteStringa;

				string pathRelativoFinaleFirmatoApp = string.Empty;
				if (bFirmato)
				{
					if (!EsistenzaCartella(cartellaCategoriaFirmati + "\\" + CartellaCorrenteStringa, true))
					{
						if (!CreaCartella(cartellaCategoriaFirmati, CartellaCorrenteStringa, true)) return false;
					}
					pathRelativoFinaleFirmatoApp = pathRelativoFinaleFirmato;
					pathRelativoFinaleFirmato = pathRelativoFinaleFirmato + "\\" + CartellaCorrenteStringa;			
				}

				//Determino il numero di files indicizzati nella cartella contenente la cat ed il numero massimo consentito
				int? MaxNumFileIndicizzatiSuCartella = DB.Parametri.GetMaxFileIndicizzatiSuCartella();

				// Files are counted only when the per-folder cap from the parameters is set and
				// nonzero.
				int NumFile = 0;
				if (MaxNumFileIndicizzatiSuCartella != null && MaxNumFileIndicizzatiSuCartella != 0)
					NumFile = GetNumFile(CartellaCorrente, true);

				// se il numero di file raggiunge MaxNumFileIndicizzatiSuCartella devo creare un'altra cartella
				if (NumFile >= MaxNumFileIndicizzatiSuCartella)
				{
					tp.CartellaCorrente = tp.CartellaCorrente + 1;
					tp.Update();

					CartellaCorrenteStringa = tp.CartellaCorrente.ToString();

					CartellaCorrente = cartellaCategoria + "\\" + CartellaCorrenteStringa;
					if (!EsistenzaCartella(CartellaCorrente, true))
					{
						if (!CreaCartella(cartellaCategoria, CartellaCorrenteStringa, true)) return false;
					}
					pathRelativo = pathRelativoFinaleApp + "\\" + CartellaCorrenteStringa;

					if (bFirmato)
					{
						if (!EsistenzaCartella(cartellaCategoriaFirmati + "\\" + CartellaCorrenteStringa, true))
						{
							if (!CreaCartella(cartellaCategoriaFirmati, CartellaCorrenteStringa, true)) return false;
						}
						pathRelativoFinaleFirmato = pathRelativoFinaleFirmatoApp + "\\" + CartellaCorrenteStringa;
					}
				}

				// Last extension of nomeFile, lowercased, for example .pdf.
				if (!TrovaEstensione(nomeFile, out estensione)) return false;

				if (bFirmato)
				{
					// For signed files the outer suffix is examined, and 4 is the length of .p7m
					// and .tsd. x.pdf.p7m gives estensione .pdf and estensioneTot .p7m;
					// x.pdf.p7m.tsd is stripped twice, giving .pdf and an estensioneTot of
					// .p7m.tsd.
					if (!TrovaEstensione(nomeFile, out estensioneTot)) return false;
					//se presente lo tolgo e fisso l'estensione
					if (estensioneTot.Equals(ClsGestoreFiles.GetEstensioneFileFirmato()))
					{
						if (!TrovaEstensione(nomeFile.Substring(0, nomeFile.Length - 4), out estensione)) return false;
					}
					if (estensioneTot.Equals(ClsGestoreFiles.GetEstensioneFileMarcatoTemporalmente()))
					{
						string nomeFileTemp = nomeFile.Substring(0, nomeFile.Length - 4);
						if (!TrovaEstensione(nomeFileTemp, out estensione)) return false;
						nomeFileTemp = nomeFileTemp.Substring(0, nomeFileTemp.Length - 4);
						if (!TrovaEstensione(nomeFileTemp, out estensione)) return false;

						estensioneTot = ClsGestoreFiles.GetEstensioneFileFirmato() + ClsGestoreFiles.GetEstensioneFileMarcatoTemporalmente();
					}
				}

				string stringa = ClsFramework.GetDataSistemaFormattata();
				pathRelativoFinale = pathRelativo + "\\" + stringa + estensione;
                // With the module off, the signed suffix is also kept on the indexed name, as in
                // <stamp>.pdf.p7m; an outer .xml extension is never appended here.
                if (!bModuloAttivo && bFirmato && estensioneTot.ToLower() != ".xml")
                {
                    pathRelativoFinale = pathRelativoFinale + estensioneTot;
                }

				if (bFirmato)
				{
					// An XML file whose outer extension is also .xml keeps the bare <stamp>.xml in
					// the signed folder; any other gets <stamp><ext><outer>, such as
					// <stamp>.pdf.p7m.
					if (estensione.ToLower().Equals(".xml") && estensioneTot.ToLower().Equals(".xml"))
						pathRelativoFinaleFirmato = pathRelativoFinaleFirmato + "\\" + stringa + estensione;
					else
						pathRelativoFinaleFirmato = pathRelativoFinaleFirmato + "\\" + stringa + estensione + estensioneTot;
				}

				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Number of files directly in the folder, subfolders excluded, or 0 when the impersonated
		/// user is not valid. A missing folder throws to the caller.
		/// </summary>
		private static int GetNumFile(string pathCartellaCorrente, bool bImpersonator)
		{

			int NumFile = 0;

			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
			{
				DirectoryInfo dirInfo = new DirectoryInfo(pathCartellaCorrente);
				NumFile = dirInfo.GetFiles().Length;

			}
			else
			{
				Impersonator imp = new Impersonator();
				if (imp.bUtenteValido)
				{
					DirectoryInfo dirInfo = new DirectoryInfo(pathCartellaCorrente);
					NumFile = dirInfo.GetFiles().Length;
				}
				imp.Dispose();
			}

			return NumFile;

		}

		/// <summary>
		/// Files matching *&lt;estensione&gt; (.pdf gives *.pdf), at the top level or in all
		/// subfolders, read without impersonation; null on any error.
		/// </summary>
		public static List<string> GetFilesFromPath(string pathCartellaCorrente, string estensione, bool bSottocartelle)
		{
			string[] fileEntries = null;
			try
			{
				if (bSottocartelle)
				{
					fileEntries = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, System.IO.SearchOption.AllDirectories);
				}
				else
				{
					fileEntries = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, System.IO.SearchOption.TopDirectoryOnly);
				}
			}
			catch (Exception)
			{
				return null;
			}
			if (fileEntries != null)
			{
				return fileEntries.ToList<string>();
			}
			else
				return null;
		}

		/// <summary>
		/// Like GetFilesFromPath, but it impersonates whenever security is enabled, with no caller
		/// flag, and an empty extension becomes the pattern *.*. Returns null when the impersonated
		/// user is not valid or on error.
		/// </summary>
		public static List<string> GetFilesFromPathImpersonate(string pathCartellaCorrente, string estensione, bool bSottocartelle)
		{
			string[] fileEntries = null;
			try
			{

				if (!GestoreFramework.ClsFramework.SicurezzaAbilitata)
				{
					if (string.IsNullOrEmpty(estensione))
						estensione = ".*";
					if (bSottocartelle)
					{
						fileEntries = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, System.IO.SearchOption.AllDirectories);
					}
					else
					{
						fileEntries = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, System.IO.SearchOption.TopDirectoryOnly);
					}
				}
				else
				{
					using (GestoreFramework.Impersonator imp = new GestoreFramework.Impersonator())
					{
						if (imp.bUtenteValido)
						{
							if (string.IsNullOrEmpty(estensione))
								estensione = ".*";
							if (bSottocartelle)
							{
								fileEntries = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, System.IO.SearchOption.AllDirectories);
							}
							else
							{
								fileEntries = Directory.GetFiles(pathCartellaCorrente, "*" + estensione, System.IO.SearchOption.TopDirectoryOnly);
							}
						}
					}
				}
			}
			catch (Exception)
			{
				return null;
			}
			if (fileEntries != null)
			{
				return fileEntries.ToList<string>();
			}
			else
				return null;
		}

		/// <summary>
		/// Top-level files of the folder, or null on error.
		/// </summary>
		public static string[] GetFilesFromPath(string pathCartellaCorrente)
		{
			string[] fileEntries = null;
			try
			{
				fileEntries = Directory.GetFiles(pathCartellaCorrente);
			}
			catch (Exception)
			{
			}
			return fileEntries;
		}

		/// <summary>
		/// File name and extension after the last separator; does not touch the file system.
		/// </summary>
		public static string GetNomeFilesFromPath(string pathfile)
		{
			return Path.GetFileName(pathfile);
		}

		/// <summary>
		/// Returns an empty string when Path rejects the input.
		/// </summary>
		public static string GetNomeFilesFromPathWithoutEst(string pathfile)
		{
			try
			{
				return Path.GetFileNameWithoutExtension(pathfile);
			}
			catch (Exception)
			{
				return "";
			}
		}

		/// <summary>
		/// Deletes the folder and all its contents; every error, a missing folder included, is
		/// swallowed.
		/// </summary>
		public static void DeletePath(string pathfile, bool bImpersonator)
		{
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					Directory.Delete(pathfile, true);
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						Directory.Delete(pathfile, true);
					}
					imp.Dispose();
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Deletes the files in the folder, then its direct subfolders with a non-recursive Delete.
		/// A subfolder that is not empty throws, which ends the method silently and leaves the
		/// remaining entries in place. Errors are never reported.
		/// </summary>
		public static void GetDeleteAllFilesInPath(string pathfile, bool bImpersonator)
		{
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					DirectoryInfo dirInfo = new DirectoryInfo(pathfile);
					foreach (FileInfo file in dirInfo.GetFiles())
					{
						file.Delete();
					}
					foreach (DirectoryInfo subDirInfo in dirInfo.GetDirectories())
					{
						subDirInfo.Delete();
					}
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						DirectoryInfo dirInfo = new DirectoryInfo(pathfile);
						foreach (FileInfo file in dirInfo.GetFiles())
						{
							file.Delete();
						}
						foreach (DirectoryInfo subDirInfo in dirInfo.GetDirectories())
						{
							subDirInfo.Delete();
						}
					}
					imp.Dispose();
				}
			}
			catch (Exception)
			{
			}
		}

		/// <summary>
		/// Ensures a trailing backslash: C:\A becomes C:\A\, while C:\A\ is returned unchanged.
		/// Throws on null.
		/// </summary>
		public static string QualifyPath(string sPath)
		{
			if (sPath.EndsWith("\\"))
				return sPath;
			else
				return sPath + "\\";
		}

		/// <summary>
		/// Probes by creating a randomly named file with DeleteOnClose, so nothing is left behind;
		/// any failure counts as not writable.
		/// </summary>
		public static bool IsDirectoryWritable(string dirPath)
		{
			try
			{
				using (File.Create(Path.Combine(dirPath, Path.GetRandomFileName()), 1, FileOptions.DeleteOnClose)) { }
				return true;
			}
			catch
			{ return false; }
		}

		/// <summary>
		/// Folder existence under the requested identity; false when the impersonated user is not
		/// valid, or after a logged error.
		/// </summary>
		public static bool EsistenzaCartella(string path, bool bImpersonator = false)
		{
			string NomeFunzione = "EsistenzaCartella";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			bool bRet = false;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					bRet = ExistsPath(path, bImpersonator);
				}
				else
				{
					using (Impersonator imp = new Impersonator())
					{
						if (imp.bUtenteValido)
						{
							// ExistsPath impersonates again with the same flag, so a second
							// Impersonator is nested inside this one.
							bRet = ExistsPath(path, bImpersonator);
						}
					}
				}
			}
			catch (Exception ex)
			{				
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
			return bRet;
		}

		private static bool ExistsPath(string path, bool bImpersonator)
		{
			bool bRet = false;
			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
			{
				bRet = System.IO.Directory.Exists(path);
			}
			else
			{
				using (Impersonator imp2 = new Impersonator())
				{
					if (imp2.bUtenteValido)
					{
						bRet = System.IO.Directory.Exists(path);
					}
				}
			}
			return bRet;
		}

		/// <summary>
		/// Recreates percorsoBase\cartellaDaCreare as an empty folder, deleting an existing one
		/// recursively first. The delete runs as the program and has no catch, so its exceptions
		/// reach the caller.
		/// </summary>
		public static bool CreaCartellaEliminaSeEsistente(string percorsoBase, string cartellaDaCreare, bool bImpersonator)
		{
			string percorsoCompleto = percorsoBase + "\\" + cartellaDaCreare;
			
			if (EsistenzaCartella(percorsoCompleto, bImpersonator))
			{
				bool recursive = true;
				DirectoryInfo dir = new DirectoryInfo(percorsoCompleto);
				dir.Delete(recursive);
				dir.Refresh();
			}
			return CreaCartellaSeInesistente(percorsoBase, cartellaDaCreare, bImpersonator);
		}
		
		/// <summary>
		/// Creates percorsoBase\cartellaDaCreare when missing. The base must already exist, or
		/// false is returned with an error naming it. Success is confirmed by checking existence
		/// again afterwards, and each failure is logged with its own error code and path.
		/// </summary>
		public static bool CreaCartellaSeInesistente(string percorsoBase, string cartellaDaCreare, bool bImpersonator = false)
		{
			string NomeFunzione = "CreaCartellaSeInesistente";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
		
			try
			{
				string percorsoCompleto = percorsoBase + "\\" + cartellaDaCreare;
			
				if (!EsistenzaCartella(percorsoBase, bImpersonator))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.CARTELLA_PERCORSO_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE, new string[] { percorsoBase });
					return false;
				}

				if (!EsistenzaCartella(percorsoCompleto, bImpersonator))
				{
					SetAttributesNormal(percorsoBase, bImpersonator);
					if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
					{
						baseDirectoryCreateDirectory(percorsoCompleto);
					}
					else
					{
						using (Impersonator imp = new Impersonator())
						{
							if (imp.bUtenteValido)
							{
								baseDirectoryCreateDirectory(percorsoCompleto);
							}
						}
					}
				}

				if (!EsistenzaCartella(percorsoCompleto, bImpersonator))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERRORE_CREAZIONE_CARTELLA, ClsStrutture.enumTipoErrore.BLOCCANTE, new string[] { percorsoCompleto });
					return false;
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di creazione della cartella " + cartellaDaCreare + " nel percorso " + percorsoBase + ":" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
			return true;
		}

		/// <summary>
		/// Reserves a slot in the category's numbered subfolder under percorsoBase\pathRelCat and
		/// returns pathRelCat\&lt;number&gt;, for example Cat\3; null on failure.
		/// </summary>
		private static string TrovaPathDestinazionecategoria_Indicizzazione(string percorsoBase, string pathRelCat, long codCategoria, bool bImpersonator)
		{
			string NomeFunzione = "TrovaPathDestinazionecategoria_Indicizzazione";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				long codiceSottocartellaCategoria;
				string sottocartellaCategoria = string.Empty;
				string pathCartellaCategoria = string.Empty;

				pathCartellaCategoria = percorsoBase + "\\" + pathRelCat;
				if (!TrovaSottocartellaCategoria(codCategoria, pathCartellaCategoria, out codiceSottocartellaCategoria, bImpersonator))
					return null;
				
				return pathRelCat + "\\" + codiceSottocartellaCategoria.ToString();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return null;
			}
		}
		
        /// <summary>
        /// Picks the numbered subfolder for the next file from two counters on the category row:
        /// CartellaCorrente, the current folder, and ProgressivoFile, the files already assigned to
        /// it. With a cap of 500, progressivo 499 in folder 3 stays in folder 3 and becomes 500.
        /// The next call sees 500, which is not below the cap, so it creates folder 4 and stores
        /// progressivo 1 and folder 4. The folder is created before the counters are saved, so a
        /// failed creation leaves the row unchanged. Needs a nonzero cap and an existing category.
        /// </summary>
        private static bool TrovaSottocartellaCategoria(long codCategoria, string pathBaseCategoria, out long codiceSottocartellaCategoria, bool bImpersonator)
		{
			string NomeFunzione = "TrovaSottocartellaCategoria";
		    string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

		    codiceSottocartellaCategoria = -1;
		    try
		    {
		        int? progressivoFile = -1;
		        TestataProspettiva tp = null;
				int? MaxNumFileIndicizzatiSuCartella = DB.Parametri.GetMaxFileIndicizzatiSuCartella();
				if(MaxNumFileIndicizzatiSuCartella!= null && MaxNumFileIndicizzatiSuCartella!=0)
					tp = TestataProspettiva.GetByPk(codCategoria);
				else
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MASSIMO_NUMERO_ATTESO_FILE_SU_CARTELLA_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return false;			
				}
                if (tp == null)
					{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.CATEGORIA_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE, new string[] { codCategoria.ToString(), GestoreFramework.ClsFramework.TipoProgramma.ToString() });
						return false;
				}
		        progressivoFile = tp.ProgressivoFile;
		        codiceSottocartellaCategoria = Convert.ToInt64(tp.CartellaCorrente);
		        if (progressivoFile < MaxNumFileIndicizzatiSuCartella)
		        {
		            if (!CreaCartellaSeInesistente(pathBaseCategoria, codiceSottocartellaCategoria.ToString(), bImpersonator))
						return false;
				    progressivoFile = progressivoFile + 1;
		            tp.ProgressivoFile = progressivoFile;
		            tp.Update();
		        }
		        else
		        {
		            //crea la prossima cartella e imposta i valori
		            codiceSottocartellaCategoria++;
		            if (!CreaCartellaSeInesistente(pathBaseCategoria, codiceSottocartellaCategoria.ToString(), bImpersonator))
						return false;
		            progressivoFile = 1;
		            tp.ProgressivoFile = progressivoFile;
		            tp.CartellaCorrente = Convert.ToInt32(codiceSottocartellaCategoria);
		            tp.Update();
		        }
		        return true;
		    }
		    catch (Exception ex)
		    {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di ricerca sottocartella categoria:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
		        return false;
		    }
		}
		
		/// <summary>
		/// Thin wrapper over CreaCartellaSeInesistente that logs its own message on an exception.
		/// </summary>
		private static bool CreaCartella(string percorsoBase, string cartellaDaCreare, bool bImpersonator)
		{
			string NomeFunzione = "CreaCartella";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
		
			try
			{
				if (!CreaCartellaSeInesistente(percorsoBase, cartellaDaCreare, bImpersonator))
					return false;
				return true;
			}
			catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di creazione cartella destinazione file:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}
		
		/// <summary>
		/// Creates percorsoBase\cartellaDaCreare, then reserves the next slot in its numbered
		/// subfolder; pathFinale receives the relative path from
		/// TrovaPathDestinazionecategoria_Indicizzazione.
		/// </summary>
		private static bool CreaCartellaDestinazione(string percorsoBase, string cartellaDaCreare, long codCategoria, out string pathFinale, bool bImpersonator)
		{
			string NomeFunzione = "CreaCartellaDestinazione";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			pathFinale=string.Empty;
		
			try
			{
				if (!CreaCartellaSeInesistente(percorsoBase, cartellaDaCreare, bImpersonator))
					return false;
				pathFinale = TrovaPathDestinazionecategoria_Indicizzazione(percorsoBase, cartellaDaCreare, codCategoria, bImpersonator);
				return true;
			}
			catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di creazione cartella destinazione file:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Restituisce la cartella che ospita i file scollegati.
		/// </summary>
		/// <returns></returns>
		/// <remarks>Il NON ritornare una stringa vuota indica che l'operazione  è riuscita.</remarks>
		public static bool TrovaCartellaFileDeassociati(out string path, ClsStrutture.enumTipoScollegamento tipoScollegamento)
		{
			string NomeFunzione = "TrovaDescrizioneDitta";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			path = string.Empty;
			try
			{
				string arrOutputParams = string.Empty;
                string returnValue = string.Empty;
                // Err true means failure, with the details in arrOutputParams; otherwise
                // returnValue is the detached-files folder configured for the current login.
                bool Err = DB.EntityDinamica.GetCartellaScollegatiByUtenteCorrente(GestoreFramework.ClsFramework.Login, out returnValue, out arrOutputParams);
		        if (Err)
		        {
		            ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificato il seguente errore in fase di ricerca della Cartella Scollegati:" + Environment.NewLine + arrOutputParams, ClsStrutture.enumTipoErrore.BLOCCANTE);
		        }
		        else
		        {
		            path = returnValue;
		        }

		        // An empty setting and a missing folder both give false, so the caller should use
		        // the path only on true.
		        if (path.Equals(string.Empty))
				{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_CARTELLA_SCOLLEGAMENTI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return false;
				}


				if (!EsistenzaCartella(path, false))
				{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.CARTELLA_FILESCOLLEGATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return false;
				}
				return true;
			}
			catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Restituisce la cartella base dei file indicizzati
		/// </summary>
		/// <returns></returns>
		/// <remarks>Il NON ritornare una stringa vuota indica che l'operazione  è riuscita.</remarks>
		public static bool TrovaCartellaBaseFileIndicizzati(out string path)
		{
			string NomeFunzione = "TrovaCartellaBaseFileIndicizzati";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			path = string.Empty;
			try
			{
                Parametri_Collection col = DB.Parametri.GetAllCollection();

                if (col.Count == 0)
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_BASE_FILEINDICIZZATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return false;
				}

				// Only the first parameters row is used.
				path = col[0].PathBaseFileIndicizzati;
				if (path.Equals(string.Empty))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_BASE_FILEINDICIZZATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
					return false;
				}


				// A missing folder is reported, but true is still returned with the configured
				// path.
				if (!ClsGestoreFiles.EsistenzaCartella(path, true))
				{
					ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.CARTELLA_BASE_FILEINDICIZZATI_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE);
				}
				return true;
			}
			catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Apre il file di log puntando al file con nomeFile,eventualmente in coda.
		/// </summary>
		/// <param name="bOpenInAppend">Indica se il file di log è da aprirsi in coda o da ricrearsi, l'opzione ha validita' solo se il file di log esiste gia'</param>
		/// <param name="nomeFile_Relativo">Nome del file di log che sarà di formato (Data evasione + ideFile.txt).</param>
		/// <param name="ideFile">Identificatore del file corrente.</param>
		/// <param name="nomeFile_Assoluto">Path completo del file di log.</param>
		/// <returns>true se il file di log è stato aperto, false altrimenti.</returns>
		/// <remarks>Nota la funzione è preposta all'apertura del file di log.</remarks>
		public static bool Log_ApriFileDiLog(string nomeFile_Relativo, long ideFile, bool bOpenInAppend, string nomeFile_Assoluto, bool bVisMsg)
		{
			string NomeFunzione = "Log_ApriFileDiLog";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			bool bRet = false;
			try
			{
				string nomefileLog = string.Empty;

				if (!ClsGestoreFiles.CreaCartellaSeInesistente(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "Log", false))
				{
					if (bVisMsg)
					{
						string strPath = QualifyPath(GestoreFramework.ClsFramework.PATH_APPLICAZIONE) + "Log";
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.PATH_CARTELLA_LOG_FILE_INESISTENTE, ClsStrutture.enumTipoErrore.BLOCCANTE, strPath);
					}
				}

				// The name becomes PATH_APPLICAZIONE\Log\<nomeFile_Relativo>.txt. With an empty
				// name nomefileLog stays empty, and the File calls below throw into the catch.
				if (!nomeFile_Relativo.Equals(string.Empty))
				{
					nomefileLog = QualifyPath(GestoreFramework.ClsFramework.PATH_APPLICAZIONE) + QualifyPath("Log") + nomeFile_Relativo + ".txt";
				}
				// Only this branch touches the file and sets bRet; when bOpenInAppend is false the
				// method returns false without opening anything.
				if (bOpenInAppend)
				{
					// An existing file is opened in Append mode and closed at once, which keeps
					// its content; otherwise OpenOrCreate below makes an empty file.
					if (!System.IO.File.Exists(nomefileLog))
						bOpenInAppend = false;
					else
					{
						//aprilo in apend
						System.IO.File.Open(nomefileLog, System.IO.FileMode.Append).Close();
					}

					if (!bOpenInAppend)
					{
						//crea cartella log e apri file log
						System.IO.File.Open(nomefileLog, System.IO.FileMode.OpenOrCreate).Close();
					}

					nomeFile_Assoluto = nomefileLog;

					bRet = true;

				}
			}
			catch (Exception ex)
			{
				if (bVisMsg)
				{
					GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di apertura file di log:" + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				}
			}
			return bRet;
		}

		/// <summary>
		/// Raises the informational message when no extension is found.
		/// </summary>
		public static bool TrovaEstensione(string file, out string estensione)
		{
			return TrovaEstensione(file, out estensione, true);
		}		
		
		/// <summary>
		/// Returns the text after the last dot, with the dot and lowercased: Report.Final.PDF gives
		/// .pdf. A null input, a name with no dot, or a trailing dot gives false and an empty
		/// string; only the no-dot and trailing-dot cases raise the informational message, and only
		/// when stampaMessaggio is true.
		/// </summary>
		public static bool TrovaEstensione(string file, out string estensione, bool stampaMessaggio)
		{
			string NomeFunzione = "TrovaEstensione";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{		
				
				if( file == null )
				{
					estensione = "";
					return false;
				}
		
				if (file.Contains(".") && !file.EndsWith("."))
				{
					string[] nomeSplittato = file.Split('.');
					estensione = "." + nomeSplittato[nomeSplittato.Count() - 1];
                    estensione = estensione.ToLower();
                    return true;
				}
				else
				{
                    if (stampaMessaggio)
					    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.ERRORE_RICERCA_ESTENSIONE_FILE, ClsStrutture.enumTipoErrore.INFORMATIVO);
		            estensione = string.Empty;
                    return false;
				}
			}
			catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di ricerca estensione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
		        estensione = string.Empty;
		        return false;
		    }
		}

        /// <summary>
        /// Replaces the destination by moving the source onto it, decrypting ENCR_ files on the
        /// way.
        /// </summary>
        public static bool DeleteCopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
            return DeleteCopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, true);
        }
        /// <summary>
        /// Same replacement, keeping encrypted bytes as they are.
        /// </summary>
        public static bool DeleteCopiaFileNochekCripato(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
            return DeleteCopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, false);
        }

        /// <summary>
        /// Moves fileDaCopiare onto pathFileDestinazione behind a backup. An existing destination
        /// is first moved to &lt;destination&gt;.old. If the move then fails, the backup is copied
        /// back and removed, and false is returned; on success the backup is deleted. bRet first
        /// records whether a destination existed. For example, an existing a.pdf becomes a.pdf.old,
        /// the new file lands as a.pdf, and a.pdf.old is then deleted.
        /// </summary>
        private static bool DeleteCopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator, bool CheckCriptafile)
        {
			string NomeFunzione = "DeleteCopiaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            bool bRet = false;
            // Source-side and destination-side impersonation both come from the single mode, and
            // SorgenteDestinazione turns on both.
            bool bImpSorgente = (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione || _tipoImpersonator == TipoImpersonator.SoloSorgente);
            bool bImpDestinazione = (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione || _tipoImpersonator == TipoImpersonator.SoloDestinazione);
            try
            {
                string estensione = string.Empty;

                string file_old = "";
                if (ClsGestoreFiles.EsistenzaFile(pathFileDestinazione, bImpDestinazione))
                {
                    bRet = true;//contrassegna che preesisteva il file
                    file_old = pathFileDestinazione + ".old";
                    ClsGestoreFiles.MoveFile(pathFileDestinazione, file_old, _tipoImpersonator, CheckCriptafile);
                }

                try
                {
                    if (!ClsGestoreFiles.MoveFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, CheckCriptafile))
                        throw new IOException("Spostamento file non riuscito: " + fileDaCopiare);
                    ClsGestoreFiles.EliminaThumbnail(fileDaCopiare, bImpSorgente);
                }
                catch (Exception)
                {
                    if (bRet)
                    { 
                        ClsGestoreFiles.CopiaFile(file_old, pathFileDestinazione, _tipoImpersonator, CheckCriptafile);
                        ClsGestoreFiles.DeleteFile(file_old, bImpSorgente);
                        ClsGestoreFiles.EliminaThumbnail(file_old, bImpSorgente);
                    }
                    return false;
                }
                if (bRet)
                {
                    ClsGestoreFiles.DeleteFile(file_old, bImpSorgente);
                    ClsGestoreFiles.EliminaThumbnail(file_old, bImpSorgente);
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

		/// <summary>
		/// Full path of the file's parent folder, or an empty string on failure.
		/// </summary>
		public static string FileInfoDirectoryFullName(string path, bool bImpersonator = false)
		{
			string NomeFunzione = "FileInfoExtension";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			string Ext = string.Empty;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					FileInfo finf = new FileInfo(path);
					Ext = finf.Directory.FullName;
				}
				else
				{
					string extRet = "";
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
							FileInfo finf = new FileInfo(path);
							extRet = finf.Directory.FullName;
						}
						catch (Exception)
						{

						}
					}
					imp.Dispose();
					Ext = extRet;
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				Ext = "";
			}
			return Ext;
		}

		/// <summary>
		/// Extension with its dot in its original case, such as .PDF; empty when there is none or
		/// on failure.
		/// </summary>
		public static string FileInfoExtension(string path, bool bImpersonator = false)
		{
			string NomeFunzione = "FileInfoExtension";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			string Ext = string.Empty;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					FileInfo finf = new FileInfo(path);
					Ext = finf.Extension;
				}
				else
				{
					string extRet = "";
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
							FileInfo finf = new FileInfo(path);
							extRet = finf.Extension;
						}
						catch (Exception)
						{

						}
					}
					imp.Dispose();
					Ext = extRet;
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				Ext = "";
			}
			return Ext;
		}

		/// <summary>
		/// Path.GetDirectoryName only works on the string, so impersonation does not change the
		/// result.
		/// </summary>
		public static string PathGetDirectoryName(string path, bool bImpersonator)
		{
			string NomeFunzione = "DeleteFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			string Ext = string.Empty;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					Ext = Path.GetDirectoryName(path);
				}
				else
				{
					string extRet = "";
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
							extRet = Path.GetDirectoryName(path);
						}
						catch (Exception)
						{

						}
					}
					imp.Dispose();
					Ext = extRet;
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				Ext = "";
			}
			return Ext;
		}


		/// <summary>
		/// Uppercased extension: C:\a.pdf gives .PDF, and a path without an extension gives an
		/// empty string.
		/// </summary>
		public static string GetExtensionFile(string path, bool bImpersonator)
		{
			string NomeFunzione = "DeleteFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			string Ext = string.Empty;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					Ext = Path.GetExtension(path).ToUpper();
				}
				else
				{
					string extRet = "";
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
							extRet = Path.GetExtension(path).ToUpper();
						}
						catch (Exception)
						{

						}
					}
					imp.Dispose();
					Ext = extRet;
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				Ext = "";
			}
			return Ext;
		}

		/// <summary>
		/// Top-level files of the folder; null when listing fails or the impersonated user is not
		/// valid.
		/// </summary>
		public static string[] GetFilesDirectories(string path, bool bImpersonator = false)
		{
			string NomeFunzione = "DeleteFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			string[] Ext = null;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					try
					{
						Ext = Directory.GetFiles(path);
                    }
					catch (Exception)
					{

					}
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
							Ext = Directory.GetFiles(path);
						}
						catch (Exception)
						{

						}
					}
					imp.Dispose();
				}
				return Ext;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return Ext;
			}
		}

        /// <summary>
        /// Same, with the search pattern and depth passed straight to Directory.GetFiles.
        /// </summary>
        public static string[] GetFilesDirectories(string path, string searchPattern, SearchOption searchOption, bool bImpersonator)
        {
            string NomeFunzione = "DeleteFile";
            string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            string[] Ext = null;
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    try
                    {
                        Ext = Directory.GetFiles(path, searchPattern, searchOption);
                    }
                    catch (Exception)
                    {

                    }
                }
                else
                {
                    Impersonator imp = new Impersonator();
                    if (imp.bUtenteValido)
                    {
                        try
                        {
                            Ext = Directory.GetFiles(path, searchPattern, searchOption);
                        }
                        catch (Exception)
                        {

                        }
                    }
                    imp.Dispose();
                }
                return Ext;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
                return Ext;
            }
        }

        /// <summary>
        /// Direct subfolders. Without impersonation a listing error is logged and null is returned;
        /// under impersonation it is swallowed and also leaves null.
        /// </summary>
        public static string[] GetSubDirectories(string path, bool bImpersonator)
		{
			string NomeFunzione = "DeleteFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			string[] Ext = null;
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					Ext = Directory.GetDirectories(path);
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
							Ext = Directory.GetDirectories(path);
						}
						catch (Exception)
						{

						}
					}
					imp.Dispose();
				}
				return Ext;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return Ext;
			}
		}

        /// <summary>
        /// Renames within the same folder, so newname is a file name only. A missing source does
        /// nothing, and an existing target is deleted first because File.Move does not overwrite.
        /// </summary>
        private static void RenameFile(string pathFile, string newname)
        {
            //RINOMINA IL FILE
            string newpath = Path.Combine(Path.GetDirectoryName(pathFile), newname);

            if (!File.Exists(pathFile))
                return;

            if (File.Exists(newpath))
                File.Delete(newpath);

            File.Move(pathFile, newpath);

        }


        /// <summary>
        /// Returns false when the rename throws; with an invalid impersonated user nothing happens
        /// and true is returned.
        /// </summary>
        public static bool RenameFile(string pathFile, string newname, bool bImpersonator)
		{
			string NomeFunzione = "DeleteFile";
			GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			try
			{

				bool retBool = true;
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
                    RenameFile(pathFile, newname);
				}
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						try
						{
                            RenameFile(pathFile, newname);
						}
						catch (Exception)
						{
							retBool = false;
						}
					}
					imp.Dispose();
				}
				return retBool;
			}
			catch (Exception)
			{
				return false;
			}
		}

		/// <summary>
		/// Recursive delete. Without impersonation errors are logged; under impersonation they are
		/// swallowed.
		/// </summary>
		public static void DeleteDirectory(string path, bool bImpersonator = false)
		{
			string NomeFunzione = "DeleteDirectory";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			try
			{
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
					Directory.Delete(path, true);
				}
				else
				{
					using (Impersonator imp = new Impersonator())
					{
						if (imp.bUtenteValido)
						{
							try
							{
								Directory.Delete(path, true);
							}
							catch { }
						}
					}
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
			}
		}

        /// <summary>
        /// Resets every file below the folder to Normal, subfolders first. Folder attributes are
        /// left alone, and an error stops the walk silently.
        /// </summary>
        public static void CancellaAttributiFile(string percorsoCartella)
        {
            try
            {
                if (Directory.Exists(percorsoCartella))
                {
                // Prima le sottocartelle
                foreach (string percorsoSottoCartella in Directory.GetDirectories(percorsoCartella))
                {
                    CancellaAttributiFile(percorsoSottoCartella);
                }

                    // Qui annulliamo il readonly di tutti i files 
                    foreach (string percorsoFile in Directory.GetFiles(percorsoCartella))
                {
                    System.IO.File.SetAttributes(percorsoFile, FileAttributes.Normal);
                }
                }
            }
            catch
            {
            }

         }

		/// <summary>
		/// Deletes the file and its thumbnail; a missing file returns true without touching
		/// thumbnails. The thumbnail delete calls back into this method for the thumbnail, which
		/// then looks for the thumbnail's own thumbnail. The chain ends at the first name that does
		/// not exist: a.pdf, then a_thumb.jpg, then a_thumb_thumb.jpg.
		/// </summary>
		public static bool DeleteFile(string file, bool bImpersonator = false)
		{
			string NomeFunzione = "DeleteFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			try
			{
				if (EsistenzaFile(file, bImpersonator))
				{
					SetAttributesNormal(file, bImpersonator);

					if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
					{
						System.IO.File.Delete(file);
					}
					else
					{
						Impersonator imp = new Impersonator();
						if (imp.bUtenteValido)
						{
							System.IO.File.Delete(file);
						}
						imp.Dispose();
					}
					EliminaThumbnail(file, bImpersonator);
				}
				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di eliminazione file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Text after the last backslash: C:\A\b.pdf gives b.pdf, and a path ending in a backslash
		/// gives an empty name. Forward slashes are not split on, and a null path throws and gives
		/// false.
		/// </summary>
		public static bool TrovaNomeFileInPath(string path, out string nomeFile)
		{
			string NomeFunzione = "TrovaNomeFileInPath";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
		        string[] arrPath = path.Split('\\');
				nomeFile = arrPath[arrPath.Count() - 1];
		        return true;
			}
			catch (Exception ex)
			{
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di ricerca nome file in path:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
		        nomeFile = string.Empty;
		        return false;
		    }
		}

		
		#region IsFileInUso
		/// <summary>
		/// Tries an exclusive read open, and an IOException counts as in use. A missing file raises
		/// FileNotFoundException, which is also an IOException, so it counts as in use too.
		/// Access-denied errors are not caught and reach the caller.
		/// </summary>
		public static bool IsFileInUso(string fileName)
		{	
			System.IO.Stream stream = null;
			try
			{
				stream = System.IO.File.Open(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None);
				return false;
			}
			catch (System.IO.IOException)
			{
				return true;
			}
			finally
			{
				if (stream!=null)
				{
					stream.Close();
					stream.Dispose();
				}
			}
		}
		#endregion IsFileInUso

        /// <summary>
        /// True when the lowercased path contains the indexed, signed or signed-lots base path,
        /// also lowercased; a plain substring test, so any path under those bases matches.
        /// </summary>
        public static bool UseImpersonate(string path)
        {
            string pathlow = path.ToLower();
            string pathfileindicizzati = DB.Parametri.GetPathBaseFileIndicizzati().ToLower();
            if (pathlow.Contains(pathfileindicizzati))
                return true;

            string pathfileFirmate = DB.RALVENIA_Parametri.GetPathBaseFileFirmati().ToLower();
            if (pathlow.Contains(pathfileFirmate))
                return true;
            string pathfileLotti = DB.RALVENIA_Parametri.GetPathBaseLottiFirmati().ToLower();
            if (pathlow.Contains(pathfileLotti))
                return true;
            return false;

        }
        /// <summary>
        /// All lines of the file as a list. With an invalid impersonated user rec stays null and
        /// ToList throws to the caller.
        /// </summary>
        public static List<string> ReadAllLinesFromfile(string pathFile, bool bImpersonator)
        {
            string[] rec = null;
            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                rec = File.ReadAllLines(pathFile);

                return rec.ToList<string>();
            }
            else
            {

                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    rec =File.ReadAllLines(pathFile);
                }
                imp.Dispose();
                return rec.ToList<string>();
            }
           
        }

		/// <summary>
		/// Moves the file into cartellaDestinazione under its own name. An existing target makes
		/// File.Move throw, giving false and the exception text.
		/// </summary>
		public static bool SpostaFile(string file, string cartellaDestinazione, ref string msgErrore)
		{
			try
			{
                System.IO.File.Move(file, Path.Combine(cartellaDestinazione, Path.GetFileName(file)));
				return true;
			}
			catch (Exception ex)
			{
				msgErrore = ex.ToString();
				return false;
			}
		}

		/// <summary>
		/// Writes text as UTF-8, replacing the file, and can then open it with its associated
		/// program through Process.Start.
		/// </summary>
		public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, ref string msgErrore)
		{
			try
			{
				System.IO.File.WriteAllText(Path.Combine(cartella, nomeFile), text, System.Text.Encoding.UTF8);
				if(bApriFile)
					Process.Start(Path.Combine(cartella, nomeFile));
				return true;
			}
			catch (Exception ex)
			{
				msgErrore = ex.ToString();
				return false;
			}
		}

		/// <summary>
		/// Appends unless bCreaFile is set. A missing file forces creation, so the first call for a
		/// new name always writes the file from scratch.
		/// </summary>
		public static bool ScriviFile(string cartella, string nomeFile, string text, bool bApriFile, bool bCreaFile, ref string msgErrore)
		{
			try
			{
				string pathFileCreare = System.IO.Path.Combine(cartella, nomeFile);
				if (!System.IO.File.Exists(pathFileCreare))
					bCreaFile = true;
				if (bCreaFile)
				{
					System.IO.File.WriteAllText(pathFileCreare, text, System.Text.Encoding.UTF8);
				}
				else
				{
					System.IO.File.AppendAllText(pathFileCreare, text, System.Text.Encoding.UTF8);
				}
				if (bApriFile)
					Process.Start(Path.Combine(cartella, nomeFile));
				return true;
			}
			catch (Exception ex)
			{
				msgErrore = ex.ToString();
				return false;
			}
		}

		

		/// <summary>
		/// Move that decrypts ENCR_ archive files at the destination.
		/// </summary>
		public static bool MoveFile(string fileOrigine, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
		{
			return MoveFile(fileOrigine, pathFileDestinazione, _tipoImpersonator, true);

		}
		/// <summary>
		/// Moves by copy-then-delete rather than File.Move, so each side can run under its own
		/// identity. The source is deleted, with source-side impersonation, only after a successful
		/// copy, so a failed copy leaves it in place.
		/// </summary>
		private static bool MoveFile(string fileOrigine, string pathFileDestinazione, TipoImpersonator _tipoImpersonator, bool bChekCriptato)
		{
			bool bRet = CopiaFile(fileOrigine, pathFileDestinazione, _tipoImpersonator, bChekCriptato);
			if (bRet)
			{
				bool bImpSorgente = (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione || _tipoImpersonator == TipoImpersonator.SoloSorgente);
				ClsGestoreFiles.DeleteFile(fileOrigine, bImpSorgente);
			}
			return bRet;
		}
		/// <summary>
		/// Reads the whole file with no minimum buffer size.
		/// </summary>
		public byte[] LoadStreamFromfile(string pathFile, bool bImpersonator)
		{
			return LoadStreamFromfile(pathFile, bImpersonator, 0);
		}

		/// <summary>
		/// Copia un file da una posizione ad un altra.
		/// </summary>
		/// <param name="fileDaCopiare">File da copiare.</param>
		/// <param name="pathFileDestinazione">Path destinazione.</param>
		/// <param name="_tipoImpersonator">TIpo impersonator da utilizzare.</param>

		/// <returns>True se l'operazione è avvenuta con successo.</returns>
        public static bool CopiaFileDeleteDest(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
			string NomeFunzione = "DeleteCopiaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
            {
                string strErrore = string.Empty;
                bool bImpDestinazione = (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione || _tipoImpersonator == TipoImpersonator.SoloDestinazione);
                // The destination is deleted first, so a failing copy leaves no file there at all.
                if (EsistenzaFile(pathFileDestinazione, bImpDestinazione))
                {
                    ClsGestoreFiles.DeleteFile(pathFileDestinazione, bImpDestinazione);
                }

                try
                {
                    if (!ClsGestoreFiles.CopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator))
                        return false;
                }
                catch (Exception)
                {
                    return false;
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Writes the bytes, replacing any file. Returns false on an exception, without touching
        /// strErrore; with an invalid impersonated user nothing is written and true is returned.
        /// </summary>
        public static bool FileWriteAllBytes(byte[] _file, string pathNomeFile, bool bImpersonator, ref string strErrore)
        {
            try
            {
                if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
                {
                    File.WriteAllBytes(pathNomeFile, _file);
                }
                else
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            File.WriteAllBytes(pathNomeFile, _file);
                        }
                    }
                }
                return true;
            }
            catch (Exception )
            {
                return false;
            }
        }
        /// <summary>
        /// Decrypts a file in place: it reads the file, decrypts it with
        /// ClsEncryptionSecurity.DecryptByte, deletes it, and writes the plain bytes back under the
        /// same name. It impersonates only for the source side of the mode, and only when security
        /// is enabled. Between the delete and the write, the file does not exist.
        /// </summary>
        private static bool DecriptaFile(string Pathfile, TipoImpersonator _tipoImpersonator, ref string strErrore)
        {
            try
            {
                bool bImp = false;
                if (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione || _tipoImpersonator == TipoImpersonator.SoloSorgente)
                {
                    if (ClsFramework.SicurezzaAbilitata)
                    {
                        bImp = true;
                    }
                }
                ClsGestoreFiles cls = new ClsGestoreFiles();
                byte[] fileCriptato = cls.LoadStreamFromfile(Pathfile, bImp);
                byte[] fileDecifrato = null;
                if (!ClsEncryptionSecurity.DecryptByte(fileCriptato, ref fileDecifrato, ref strErrore))
                {
                    return false;
                }
                //Cancello il file criptato
                if (!DeleteFile(Pathfile, bImp))
                {
                    strErrore = "Errore nella cancellazione del file: " + Pathfile;
                    return false;
                }
                //Salvo il file decifrato con lo stesso nome
                if (!FileWriteAllBytes(fileDecifrato, Pathfile, bImp, ref strErrore))
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Copia un file da una posizione ad un altra SENZA decriptare il file.
        /// </summary>
        /// <param name="fileDaCopiare">File da copiare.</param>
        /// <param name="pathFileDestinazione">Path destinazione.</param>
        /// <param name="_tipoImpersonator">TIpo impersonator da utilizzare.</param>

        /// <returns>True se l'operazione è avvenuta con successo.</returns>
        public static bool CopiaFileNoDecript(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator)
        {
			string NomeFunzione = "CopiaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                string strErrore = string.Empty;
                bool bImp = false;
                byte[] fileCopiati = null;
                if (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione
                    || _tipoImpersonator == TipoImpersonator.SoloSorgente)
                {
                    bImp = true;
                }

                if(!ClsFramework.SicurezzaAbilitata)
                {
                    bImp = false;
                }
                // The source's attributes are reset to Normal before copying.
                SetAttributesNormal(fileDaCopiare, bImp);

                // The mode chooses which side runs impersonated. NativoProgramma copies as the
                // program, and SorgenteDestinazione does one impersonated File.Copy. SoloSorgente
                // reads impersonated and writes as the program, while SoloDestinazione reads as
                // the program and writes impersonated. With security disabled, every mode copies
                // as the program.
                if (_tipoImpersonator == TipoImpersonator.NativoProgramma || !ClsFramework.SicurezzaAbilitata)
                {
                    System.IO.File.Copy(fileDaCopiare, pathFileDestinazione, true);
                }
                else if (_tipoImpersonator == TipoImpersonator.SorgenteDestinazione)
                {
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            File.Copy(fileDaCopiare, pathFileDestinazione, true);
                        }
                    }
                }
                else if (_tipoImpersonator == TipoImpersonator.SoloSorgente)
                {
                    // A null read, from an invalid impersonated user or a swallowed read error,
                    // makes this return false.
                    fileCopiati = FileReadAllBytesNoDecript(fileDaCopiare, true);
                    if (fileCopiati != null)
                    {
                        File.WriteAllBytes(pathFileDestinazione, fileCopiati);
                    }
                    else
                    {
                        return false;
                    }

                }
                else if (_tipoImpersonator == TipoImpersonator.SoloDestinazione)
                {
                    fileCopiati = FileReadAllBytesNoDecript(fileDaCopiare, false);
                    using (Impersonator imp = new Impersonator())
                    {
                        if (imp.bUtenteValido)
                        {
                            File.WriteAllBytes(pathFileDestinazione, fileCopiati);
                        }
                    }
                }

                return true;
            }
            catch (Exception)
            {
            	// Every exception is reported with the same not-found-or-unreachable text and both
            	// paths.
            	ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + " File non trovato o non raggiungibile"+ Environment.NewLine + " File da copiare: '" + fileDaCopiare + "' File destinazione: '" + pathFileDestinazione + "'" , ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }

        }
		/// <summary>
		/// Reads the whole file into a byte array. A nonzero MaxLeght larger than the file enlarges
		/// the array and the extra bytes stay zero: a 1000-byte file with MaxLeght 4096 gives 4096
		/// bytes, the last 3096 of them zero. A smaller MaxLeght is ignored. An ENCR_ file inside
		/// the archive bases is then decrypted, and null is returned if decryption fails.
		/// </summary>
		public byte[] LoadStreamFromfile(string pathFile, bool bImpersonator, int MaxLeght)
		{
			byte[] ba = null;
			if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
			{
				System.IO.FileStream fs = new System.IO.FileStream(pathFile, System.IO.FileMode.Open, System.IO.FileAccess.Read);
				long Lunghezza = fs.Length;
				if (MaxLeght != 0)
				{
					if(MaxLeght > Lunghezza)
						Lunghezza=MaxLeght;
				}
				ba = new byte[Lunghezza];
				fs.Read(ba, 0, (int)fs.Length);

				fs.Dispose();
				fs.Close();
			}
			else
			{
				Impersonator imp = new Impersonator();
				if (imp.bUtenteValido)
				{
					System.IO.FileStream fs = new System.IO.FileStream(pathFile, System.IO.FileMode.Open, System.IO.FileAccess.Read);
					long Lunghezza = fs.Length;
					if (MaxLeght != 0)
					{
						if (MaxLeght > Lunghezza)
							Lunghezza = MaxLeght;
					}
		            ba = new byte[Lunghezza];
					fs.Read(ba, 0, (int)fs.Length);

					fs.Dispose();
					fs.Close();
				}
				imp.Dispose();
			}
			if (ChekFileCriptato(pathFile))
			{
				byte[] DecBa = null;
				string strErrore = "";
				if (!ClsEncryptionSecurity.DecryptByte(ba, ref DecBa, ref strErrore))
				{
					return null;
				}
				ba = DecBa;
			}
			return ba;
		}

		/// <summary>
		/// Copia il file dato nella cartela data.
		/// </summary>
		/// <param name="NomefileDaCopiare">Percorso del file da copiare.</param>
		/// <param name="CartellaFileDestinazione">Destinazione.</param>
		/// <param name="NomeFileNew">Parametro di ritorno contenente il nuovo nome del file copiato.</param>
		/// <param name="_tipoImpersonator">Indica se utilizzare o meno l'impersonator.</param>
		/// <returns>True se l'operazione è avvenuta con successo.</returns>
		public static bool CopiaFile(string NomefileDaCopiare, string CartellaFileDestinazione, out string NomeFileNew, TipoImpersonator _tipoImpersonator)
		{
			// Decrypts ENCR_ archive files at the destination.
			return CopiaFile(NomefileDaCopiare, CartellaFileDestinazione, out NomeFileNew, _tipoImpersonator, true);

		}
		/// <summary>
		/// Copies into the folder CartellaFileDestinazione, keeping the file name; NomeFileNew
		/// returns the full target path.
		/// </summary>
		public static bool CopiaFile(string NomefileDaCopiare, string CartellaFileDestinazione, out string NomeFileNew, TipoImpersonator _tipoImpersonator,bool bchekCriptato)
		{
			string NomeFunzione = "CopiaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
			NomeFileNew = "";
			try
			{
				NomeFileNew = System.IO.Path.Combine(CartellaFileDestinazione, System.IO.Path.GetFileName(NomefileDaCopiare));
				return CopiaFile(NomefileDaCopiare, NomeFileNew, _tipoImpersonator, bchekCriptato);
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return	false;
			}
		}

		/// <summary>
		/// Copies into the folder under NomeFileNew; the parameter is reused to hold the full
		/// target path.
		/// </summary>
		public static bool CopiaFileASNewName(string NomefileDaCopiare, string CartellaFileDestinazione, string NomeFileNew, TipoImpersonator _tipoImpersonator, bool bchekCriptato)
		{
			string NomeFunzione = "CopiaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				NomeFileNew = System.IO.Path.Combine(CartellaFileDestinazione, NomeFileNew);
				return CopiaFile(NomefileDaCopiare, NomeFileNew, _tipoImpersonator, bchekCriptato);
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}
		}

		/// <summary>
		/// Plain copy as the program without overwrite; an existing target gives false and the
		/// exception text.
		/// </summary>
		public static bool CopiaFileNoMsgVideo(string file, string pathDestinazione, ref string msgErrore)
		{
			try
			{
				System.IO.File.Copy(file, pathDestinazione);
				return true;
			}
			catch (Exception ex)
			{
				msgErrore = ex.ToString();
				return false;
			}
		}
		/// <summary>
		/// Copia un file da una posizione ad un altra.
		/// </summary>
		/// <param name="fileDaCopiare">File da copiare.</param>
		/// <param name="pathFileDestinazione">Path destinazione.</param>
		/// <param name="_tipoImpersonator">TIpo impersonator da utilizzare.</param>
		/// <returns>True se l'operazione è avvenuta con successo.</returns>
		public static bool CopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator = TipoImpersonator.NativoProgramma)
		{
			// Decrypts by default.
			return CopiaFile(fileDaCopiare, pathFileDestinazione, _tipoImpersonator, true);
		}

		/// <summary>
		/// Copies the raw bytes, then decrypts the copy in place when bChekCriptato is set and the
		/// source is an ENCR_ file under an archive base. The check uses the source path, so the
		/// destination may be anywhere, and it keeps the name given, even if that name contains
		/// ENCR_.
		/// </summary>
		public static bool CopiaFile(string fileDaCopiare, string pathFileDestinazione, TipoImpersonator _tipoImpersonator,bool bChekCriptato)
		{
			string NomeFunzione = "CopiaFile";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				bool bRet = CopiaFileNoDecript(fileDaCopiare, pathFileDestinazione, _tipoImpersonator);
				//Decripto il file se presente nome ENCR
				if ((bChekCriptato) && (bRet))
				{
					if (ChekFileCriptato(fileDaCopiare))
					{
						string strErrore = "";
						if (!DecriptaFile(pathFileDestinazione, _tipoImpersonator, ref strErrore))
						{
							ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + " File non trovato o non raggiungibileFile da copiare: '" + fileDaCopiare + "' File destinazione: '" + pathFileDestinazione + "'  Errore: " + strErrore, ClsStrutture.enumTipoErrore.BLOCCANTE);
							return false;
						}
					}
				}
				return bRet;
			}
			catch 
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Si è verificata la seguente eccezione nella routine di copia file:" + Environment.NewLine + " File non trovato o non raggiungibileFile da copiare: '" + fileDaCopiare + "' File destinazione: '" + pathFileDestinazione + "'", ClsStrutture.enumTipoErrore.BLOCCANTE);
				return false;
			}

		}
        /// <summary>
        /// Canonical form for comparisons: absolute, with no trailing separator, in upper case, so
        /// d:\arch\ gives D:\ARCH. The path must be absolute, since the Uri constructor rejects
        /// relative ones.
        /// </summary>
        public static string NormalizePath(string path)
        {
            return Path.GetFullPath(new Uri(path).LocalPath)
                       .TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
                       .ToUpperInvariant();
        }
        /// <summary>
        /// True only when the file's normalized folder contains the normalized indexed or signed
        /// base and the file name contains ENCR_. D:\Arch\Cat\ENCR_a.pdf with base D:\Arch is
        /// encrypted; the same name under C:\Temp is not. The base paths are read from the
        /// parameters on every call.
        /// </summary>
        public static bool ChekFileCriptato(string filePath)
        {

			bool bRet = false;
            string pathIndicizzati = DB.Parametri.GetPathBaseFileIndicizzati();
            if (!string.IsNullOrEmpty(pathIndicizzati))
            {
                pathIndicizzati = NormalizePath(pathIndicizzati);
            }
            string pathFiles = DB.RALVENIA_Parametri.GetPathBaseFileFirmati();
            if (!string.IsNullOrEmpty(pathFiles))
            {
                pathFiles = NormalizePath(pathFiles);
            }
            string _dir = Path.GetDirectoryName(filePath);
            if (!string.IsNullOrEmpty(_dir))
            {
                _dir = NormalizePath(_dir);
            }
            if (!string.IsNullOrEmpty(pathFiles) && _dir.Contains(pathFiles))
            {
                bRet = true;
            }
            if (!string.IsNullOrEmpty(pathIndicizzati) && _dir.Contains(pathIndicizzati))
            {
                bRet = true;
            }


            if (!bRet)
                return false;


            string _filenome = Path.GetFileName(filePath);
			if (_filenome.Contains("ENCR_"))
				return true;
			
			return false;
        }

		/// <summary>
		/// The folder test of ChekFileCriptato, without the name test.
		/// </summary>
		public static bool ChekFileImpersonate(string filePath)
        {

			bool bRet = false;
            
            string pathIndicizzati = DB.Parametri.GetPathBaseFileIndicizzati();
            if (!string.IsNullOrEmpty(pathIndicizzati))
            {
                pathIndicizzati = NormalizePath(pathIndicizzati);
            }
            string pathFiles = DB.RALVENIA_Parametri.GetPathBaseFileFirmati();
            if (!string.IsNullOrEmpty(pathFiles))
            {
                pathFiles = NormalizePath(pathFiles);
            }
            string _dir = Path.GetDirectoryName(filePath);
            if (!string.IsNullOrEmpty(_dir))
            {
                _dir = NormalizePath(_dir);
            }
            if (!string.IsNullOrEmpty(pathFiles) && _dir.Contains(pathFiles))
            {
                bRet = true;
            }
            if (!string.IsNullOrEmpty(pathIndicizzati) && _dir.Contains(pathIndicizzati))
            {
                bRet = true;
            }
            return bRet;
        }

        /// <summary>
        /// Reads all bytes and decrypts ENCR_ archive files, returning null when decryption fails.
        /// Without impersonation read errors propagate; under impersonation they are swallowed and
        /// leave null.
        /// </summary>
        public static byte[] FileReadAllBytes(string pathNomeFile, bool bImpersonator)
        {
            byte[] _file = null;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                _file = File.ReadAllBytes(pathNomeFile);
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    try
                    {
                        _file = File.ReadAllBytes(pathNomeFile);
                    }
                    catch (Exception)
                    {

                    }
                }
                imp.Dispose();
            }
            if (ChekFileCriptato(pathNomeFile))
            {
                byte[] fileDecifrato = null;
                string strErr = "";
                if (!ClsEncryptionSecurity.DecryptByte(_file, ref fileDecifrato, ref strErr))
                {
					return null;
                }
                _file = fileDecifrato;
            }
            return _file;
        }

        /// <summary>
        /// Same read, with no decryption.
        /// </summary>
        public static byte[] FileReadAllBytesNoDecript(string pathNomeFile, bool bImpersonator)
        {
            byte[] _file = null;

            if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
            {
                _file = File.ReadAllBytes(pathNomeFile);
            }
            else
            {
                Impersonator imp = new Impersonator();
                if (imp.bUtenteValido)
                {
                    try
                    {
                        _file = File.ReadAllBytes(pathNomeFile);
                    }
                    catch (Exception)
                    {

                    }
                }
                imp.Dispose();
            }           

            return _file;
        }

		/// <summary>
		/// Writes stream to pathassoluto, replacing any existing file. With bCripta the content is
		/// first encrypted through ClsEncryptionSecurity.EncryptFile. CopyStream rewinds the
		/// source, so the caller's stream position does not matter. An invalid impersonated user is
		/// reported and returns false.
		/// </summary>
		public static bool SalvaFileByPathAssoluto(Stream stream, string pathassoluto, bool bImpersonator, bool bCripta)
		{
			string NomeFunzione = "SalvaFileByPathAssoluto";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);


			try
			{

				if (bCripta)
				{
					Stream byteFileCriptato = null;
					string strerrore = "";
					//Cripto il file
					bool bArchiviatofileCriptato = false;
					if (!ClsEncryptionSecurity.EncryptFile(stream, ref byteFileCriptato, ref bArchiviatofileCriptato, ref strerrore))
					{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, strerrore, ClsStrutture.enumTipoErrore.BLOCCANTE);
						return false;
					}
					stream = byteFileCriptato;
				}
				if (!bImpersonator || !ClsFramework.SicurezzaAbilitata)
				{
                    using (Stream file = System.IO.File.Create(pathassoluto))
                    {
                        CopyStream(stream, file);
                    }
                }
				else
				{
					Impersonator imp = new Impersonator();
					if (imp.bUtenteValido)
					{
						using (Stream file = System.IO.File.Create(pathassoluto))
						{
							CopyStream(stream, file);
						}
					}
					else
					{
						ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante,"Utente senza diritti di accesso", ClsStrutture.enumTipoErrore.BLOCCANTE);
						return false;
					}
					imp.Dispose();
								   
				}

				return true;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
				stream = null;
				return false;
			}
		}
        /// <summary>
        /// Empties PATH_APPLICAZIONE\App: files anywhere below it are deleted and subfolders are
        /// kept; every error is ignored.
        /// </summary>
        public static void ClearApp()
        {
            try
            {
                String path = Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "App");
                if (Directory.Exists(path))
                {
                    clearFolder(path, false);
                }
            }
            catch (Exception )
            {
            }
            
        }

        /// <summary>
        /// Sets Normal on every file and folder below di, depth-first, including di itself; unlike
        /// CancellaAttributiFile it also resets folders.
        /// </summary>
        private static void RemoveReadOnlyFlag(DirectoryInfo di)
        {
            foreach (DirectoryInfo di2 in di.GetDirectories())
            { RemoveReadOnlyFlag(di2); }
            foreach (FileInfo fi in di.GetFiles())
            { fi.Attributes = FileAttributes.Normal; }
            di.Attributes = FileAttributes.Normal;
        }
    
        /// <summary>
        /// An error stops the walk and returns false with the exception text.
        /// </summary>
        public static bool RemoveDirectoryReadOnly(String path, ref string strErrore)
        {
            try
            {
                RemoveReadOnlyFlag(new DirectoryInfo(path));
                return true;
            }
            catch (Exception ex)
            {
                strErrore = ex.ToString();
                return false;
            }
        }

		/// <summary>
		/// Restituisce la chiave MD5 del file indicizzato.
		/// </summary>
		/// <param name="pathFile">Percorso del file.</param>
		/// <param name="impersonator">Indica se utilizzare o meno l'impersonator.</param>
		/// <param name="md5checksum">Parametro in uscita contenente l'md5 del file.</param>
		/// <param name="errore">Parametro in uscita contenente l'errore occorso durante l'esecuzione dell'operazione.</param>
		/// <returns>True se l'operazione è avvenuta con successo.</returns>
        public static bool GetMD5Checksum(string pathFile, bool impersonator, out string md5checksum, out long dimensioneByte, out string errore)
        {
			string NomeFunzione = "GetMD5Checksum";
			string Chiamante = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
		
			errore = string.Empty;
			md5checksum = string.Empty;
			dimensioneByte = 0;
			try
			{
				using (var files = new GestoreFiles.ClsGestoreFiles())
				{
					// The hash covers the content as LoadStreamFromfile returns it, which for
					// ENCR_ archive files is the decrypted content, and dimensioneByte is that
					// length rather than the stored size.
					Byte[] fileByte = files.LoadStreamFromfile(pathFile, impersonator);
					System.Security.Cryptography.MD5 v_md5 = System.Security.Cryptography.MD5.Create();
					// The 16 hash bytes become 32 lower-case hex digits: BitConverter yields pairs
					// such as AB-CD, the dashes are removed and the text is lowercased.
					md5checksum = BitConverter.ToString(v_md5.ComputeHash(fileByte)).Replace("-", String.Empty).ToLower();
					dimensioneByte = fileByte.Length;
				}
				return true;
			}
			catch (Exception ex)
			{
				errore = "Si è verificata la seguente eccezione nella routine " + NomeFunzione + " :" + ex.Message;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, errore, ClsStrutture.enumTipoErrore.BLOCCANTE);
			}
			return false;
        }
	}
}
