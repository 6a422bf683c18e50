// Stand-in for the host ERP's NTS toolbar controls: the DevExpress (stand-in) bars, with the image taken from a file (GlyphPath).
using System.Drawing;
using System.IO;
using System.Linq;
using DevExpress.XtraBars;

namespace SytaVan
{
    public class NTSBarManager : BarManager
    {
        public NTSBarManager() { }
        public NTSBarManager(System.ComponentModel.IContainer container) : base(container) { }
    }

    public class NTSBar : Bar
    {
        /// <summary>The image in a file (a Windows path too), or Nothing when there is none.</summary>
        internal static Image ImageFile(string path)
        {
            if (string.IsNullOrEmpty(path)) return null;
            if (!File.Exists(path)) path = path.Replace('\\', Path.DirectorySeparatorChar);
            return File.Exists(path) ? Image.FromFile(path) : null;
        }

        /// <summary>Gives each item of the bar its caption as tooltip when it has no hint.</summary>
        public void NTSSetToolTip()
        {
            foreach (var l in LinksPersistInfo.Where(l => l.Item != null && string.IsNullOrEmpty(l.Item.Hint))) l.Item.Hint = l.Item.Caption;
        }
    }

    public class NTSBarButtonItem : BarButtonItem
    {
        private string glyphPath = "";
        /// <summary>File of the item's image (none when the file is not there).</summary>
        public string GlyphPath { get => glyphPath; set { glyphPath = value; Glyph = NTSBar.ImageFile(value) ?? Glyph; } }
        public Image _Glyph { get => Glyph; set => Glyph = value; }
        public bool NTSIsCheckBox { get; set; }
    }

    /// <summary>A menu item; with NTSIsCheckBox a click also checks or clears it (CheckedChanged).</summary>
    public class NTSBarMenuItem : BarCheckItem
    {
        private string glyphPath = "";
        public string GlyphPath { get => glyphPath; set { glyphPath = value; Glyph = NTSBar.ImageFile(value) ?? Glyph; } }
        public Image _Glyph { get => Glyph; set => Glyph = value; }
        public bool NTSIsCheckBox { get; set; }
        protected override void OnClick() { if (NTSIsCheckBox) base.OnClick(); }
    }

    public class NTSBarSubItem : BarSubItem
    {
        private string glyphPath = "";
        public string GlyphPath
        {
            get => glyphPath;
            set { glyphPath = value; Glyph = NTSBar.ImageFile(value) ?? Glyph; }
        }
    }
}
