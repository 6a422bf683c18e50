/*
 * Fills a thumbnail viewer with one item for each file directly inside a chosen folder. Each item
 * is the first-page thumbnail for a graphic file, or a drawn sheet with the file extension for any
 * other file or when the thumbnail fails. Every item keeps its file path in its Tag.
 */
using System;
using System.Drawing;
using System.IO;
using Vintasoft.Imaging;
using Vintasoft.Imaging.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Miniature dei file di una cartella: una miniatura per file (la prima pagina dei file grafici, un'icona per gli altri),
    /// ciascuna con il nome del file nel Tag
    /// </summary>
    public class FolderThumbnailViewer : ThumbnailViewer
    {
        /// <summary>
        /// Tag object for each thumbnail, so the viewer's user can get back to the file an item was
        /// made from.
        /// </summary>
        public class FileIconTagData
        {
            public FileIconTagData(string filename)
            {
                Filename = filename;
            }

            public string Filename { get; private set; }
        }

        private string selectedFolder;

        /// <summary>
        /// Cartella di cui si vedono i file; null o vuota svuota le miniature
        /// </summary>
        public string SelectedFolder
        {
            get { return selectedFolder; }
            set
            {
                selectedFolder = value;
                // The old items are cleared and disposed before anything else. A null, empty or
                // missing folder therefore leaves the viewer empty and not showing the previous
                // folder.
                Images.ClearAndDisposeItems();
                if (string.IsNullOrEmpty(value) || !Directory.Exists(value))
                    return;
                // Only the top level of the folder is read, in the order Directory.GetFiles
                // returns, and each path is the folder value joined with the file name.
                foreach (string file in Directory.GetFiles(value))
                {
                    VintasoftImage miniatura = new VintasoftImage(CreaMiniatura(file));
                    miniatura.Tag = new FileIconTagData(file);
                    Images.Add(miniatura);
                }
            }
        }

        private Bitmap CreaMiniatura(string file)
        {
            // Any exception while the thumbnail is made is swallowed on purpose, so a broken
            // graphic file still gets the extension sheet and does not stop the folder from
            // loading.
            if (UserControlViewer_Base.IsFileGrafico(file))
            {
                try
                {
                    using (FileStream stream = File.OpenRead(file))
                    {
                        Stream miniatura;
                        int pagine;
                        // Page 0 at the viewer's thumbnail size is asked for. A null stream also
                        // falls through to the extension sheet.
                        GestoreFiles.ClsGestoreFiles.GeneraThumbnail(stream, out miniatura, Path.GetExtension(file), 0, ThumbnailSize.Width, ThumbnailSize.Height, out pagine);
                        if (miniatura != null)
                            return new Bitmap(miniatura);
                    }
                }
                catch (Exception)
                {
                }
            }
            // file non grafico: un foglio con l'estensione del file
            Bitmap icona = new Bitmap(ThumbnailSize.Width, ThumbnailSize.Height);
            // Font height is one sixth of the thumbnail height, with a floor of 6 pixels. A
            // 120-pixel thumbnail gives 20 px; a 24-pixel one gives 4, raised to 6.
            using (Graphics g = Graphics.FromImage(icona))
            using (Font font = new Font(FontFamily.GenericSansSerif, Math.Max(6, ThumbnailSize.Height / 6f), GraphicsUnit.Pixel))
            {
                g.Clear(Color.White);
                g.DrawRectangle(Pens.Gray, 0, 0, icona.Width - 1, icona.Height - 1);
                StringFormat centro = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
                // The extension is shown without its dot and in upper case, so "doc.pdf" gives
                // "PDF". A file with no extension gets a blank bordered sheet.
                g.DrawString(Path.GetExtension(file).TrimStart('.').ToUpper(), font, Brushes.DimGray, new RectangleF(0, 0, icona.Width, icona.Height), centro);
            }
            return icona;
        }
    }
}
