/*
 * Shows the contents of a text file in a form that holds a single multiline text box filling the
 * window. The constructor stores the path in a static field shared by every instance, builds the
 * controls, then reads the whole file into the box. If the file cannot be opened or read, the box
 * is left empty.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace LanviRa
{
	/// <summary>
	/// Summary description for frmVisulaizzaLog.
	/// </summary>
	public class frmVisulaizzaLog : TelerikBase
	{
		private const String NomeClasse = "frmVisulaizzaLog";
        private RadTextBox radTxFile;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		/// <summary>
		/// Static, so creating another form or setting FilePath replaces the path for all
		/// instances; only the constructor reads it into the text box.
		/// </summary>
		protected static String strFilePath = String.Empty;

        /// <summary>
        /// Proprietà FilePath
        /// </summary>
        public static String FilePath
        {
            get { return strFilePath; }
            set { strFilePath = value; }
        }

        #region Metodi Private
        /// <summary>
        /// Metodo di lettura file
        /// </summary>
        private String ReadFile()
        {
            // Any exception, such as a missing file or denied access, is caught here and becomes
            // an empty string rather than an error.
            try
            {
                String PathFile = strFilePath;
                System.IO.StreamReader sr = new System.IO.StreamReader(PathFile);
                String testo = sr.ReadToEnd();
                sr.Close();
                return testo;
            }
            catch (Exception)
            {
                return String.Empty;
            }
        }
        #endregion

        #region Costruttori
        public frmVisulaizzaLog(String PathFile)
		{
			// Required for Windows Form Designer support
            strFilePath = PathFile;
			// This must run before the next line, because it creates radTxFile, which is null
			// until then.
			InitializeComponent();
            radTxFile.Text = ReadFile();
		}
        #endregion
        
        #region Scroll

        /// <summary>
        /// Gestisce il riposizionemanto della linee al successivo scroll del testo.
        /// Utile in caso di scroll con l'utilizzo dell'elevatore della scollbar
        /// In caso contrario le linee restano immobili
        /// </summary>
        private void radTxFile_Scroll(object sender, ScrollEventArgs e)
        {
            // Redraws the box on each scroll event.
            radTxFile.Refresh();
        }

        #endregion

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Owned components are released only on an explicit Dispose, not during finalization.
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmVisulaizzaLog));
            this.radTxFile = new Telerik.WinControls.UI.RadTextBox();
            ((System.ComponentModel.ISupportInitialize)(this.radTxFile)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radTxFile
            // 
            this.radTxFile.AutoScroll = true;
            this.radTxFile.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.radTxFile.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radTxFile.Location = new System.Drawing.Point(0, 0);
            this.radTxFile.Multiline = true;
            this.radTxFile.Name = "radTxFile";
            this.radTxFile.RootElement.ControlBounds = new System.Drawing.Rectangle(0, 0, 100, 20);
            this.radTxFile.RootElement.StretchVertically = true;
            this.radTxFile.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.radTxFile.Size = new System.Drawing.Size(284, 261);
            this.radTxFile.TabIndex = 1;
            this.radTxFile.TabStop = false;
            this.radTxFile.Text = "radTbFile";
            this.radTxFile.Scroll += new System.Windows.Forms.ScrollEventHandler(this.radTxFile_Scroll);
            // 
            // frmVisulaizzaLog
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(284, 261);
            this.Controls.Add(this.radTxFile);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmVisulaizzaLog";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "VISUALIZZA LOG";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.radTxFile)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
		#endregion

	}
}
