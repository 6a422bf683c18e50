/*
 * Adds a ribbon tab with one button to Outlook's mail-read window. The button archives the message
 * that BFAddIn captured and hands it to an external executable. A click snapshots
 * BFAddIn.ObjMailItem, builds a borderless wait dialog, starts a BackgroundWorker, then blocks in
 * the dialog's ShowDialog. The worker builds a file-safe ID from the first recipient, the sender
 * and the creation time, and saves the message under LOG_EMAIL. It saves a pdf plus attachments,
 * or a .msg when ArchiviaEmail is set. It then serializes an OutlookIntegrazione record beside it
 * as XML and starts the executable with that XML path. bw_ElaboraCompleted closes the dialog: the
 * worker calls it directly on several exits and when the process starts, and the worker's
 * completion event calls it too.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Serialization;
using System.IO;
using System.Diagnostics;
using Outlook = Microsoft.Office.Interop.Outlook;

namespace IntegrazioneBusinessFile
{
    public class MenuBF : Microsoft.Office.Tools.Ribbon.RibbonBase
    {
        /// <summary>
        /// Snapshot of BFAddIn.ObjMailItem taken at click time, so the worker keeps using this item
        /// even if the add-in's static field changes or is cleared while it runs.
        /// </summary>
        private Outlook.MailItem oMailItemInterna;
        /// <summary>
        /// Wait dialog recreated by SetDialogMessage on each click; the click handler shows it
        /// modally and bw_ElaboraCompleted closes it.
        /// </summary>
        Form msgForm;
        private const string constCaptionIndicizza = "Indicizza";
        private const string constCaptionElaborazione = "In esecuzione...";
        private const string constDialogMessage = "Caricamento in corso...";
        /// <summary>
        /// Written by SalvaEmailAllegati (the LOG_EMAIL folder) and read afterwards into
        /// PathCartellaTmp, so the save must run before the XML record is filled.
        /// </summary>
        private string pathEmail = string.Empty;
        private StringBuilder sbLog = new StringBuilder();

        private System.ComponentModel.IContainer components = null;
        internal Microsoft.Office.Tools.Ribbon.RibbonTab tabBusFile;
        internal Microsoft.Office.Tools.Ribbon.RibbonGroup BusinessFile;
        internal Microsoft.Office.Tools.Ribbon.RibbonButton btnBusFile;

        public MenuBF() : base(Globals.Factory.GetRibbonFactory())
        {
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            Microsoft.Office.Tools.Ribbon.RibbonDialogLauncher ribbonDialogLauncher = this.Factory.CreateRibbonDialogLauncher();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MenuBF));
            this.tabBusFile = this.Factory.CreateRibbonTab();
            this.BusinessFile = this.Factory.CreateRibbonGroup();
            this.btnBusFile = this.Factory.CreateRibbonButton();
            this.tabBusFile.SuspendLayout();
            this.BusinessFile.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabBusFile
            // 
            this.tabBusFile.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office;
            this.tabBusFile.Groups.Add(this.BusinessFile);
            this.tabBusFile.Label = "Business File";
            this.tabBusFile.Name = "tabBusFile";
            // 
            // BusinessFile
            // 
            this.BusinessFile.DialogLauncher = ribbonDialogLauncher;
            this.BusinessFile.Items.Add(this.btnBusFile);
            this.BusinessFile.Label = "Business File";
            this.BusinessFile.Name = "BusinessFile";
            // 
            // btnBusFile
            // 
            this.btnBusFile.Image = ((System.Drawing.Image)(resources.GetObject("btnBusFile.Image")));
            this.btnBusFile.Label = constCaptionIndicizza;
            this.btnBusFile.Name = "btnBusFile";
            this.btnBusFile.ShowImage = true;
            this.btnBusFile.SuperTip = "Premere per indicizzare l'e-mail in Business File";
            this.btnBusFile.Click += new Microsoft.Office.Tools.Ribbon.RibbonControlEventHandler(this.btnBusFile_Click);
            // 
            // MenuBF
            // 
            this.Name = "MenuBF";
            this.RibbonType = "Microsoft.Outlook.Mail.Read";
            this.Tabs.Add(this.tabBusFile);
            this.Load += new Microsoft.Office.Tools.Ribbon.RibbonUIEventHandler(this.MenuBF_Load);
            this.tabBusFile.ResumeLayout(false);
            this.tabBusFile.PerformLayout();
            this.BusinessFile.ResumeLayout(false);
            this.BusinessFile.PerformLayout();
            this.ResumeLayout(false);
        }

        private void MenuBF_Load(object sender, Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs e)
        {

        }

        /// <summary>
        /// Save the mail and his attachments
        /// </summary>
        /// <param name="mailItem">MailItem</param>
        /// <param name="strMsgID">Msg ID</param>
        /// <param name="pathEmailPdf">Return the full path of the Email saved (.pdf or .msg)</param>
        /// <param name="err">Return errors</param>
        /// <returns>true o false Success Operation</returns>
        private bool SalvaEmailAllegati(Outlook.MailItem mailItem,
                                string strMsgID, ref string pathEmailPdf, ref string err)
        {

            // Any exception from folder handling or saving lands in the catch below and yields
            // false, leaving err as it was.
            try
            {
                #region crea directory su cui memorizzare il tutto

                pathEmail = System.IO.Path.Combine(BFAddIn.PathDllIntegrazione, "LOG_EMAIL");
                if (!System.IO.Directory.Exists(pathEmail))
                { System.IO.Directory.CreateDirectory(pathEmail); }

                // One subfolder per message ID; deleting it first means a repeated run for the
                // same ID starts from an empty folder rather than mixing in older files.
                string pathMsgID = System.IO.Path.Combine(pathEmail, strMsgID);
                if (System.IO.Directory.Exists(pathMsgID))
                { System.IO.Directory.Delete(pathMsgID, true); }

                System.IO.Directory.CreateDirectory(pathMsgID);

                #endregion

                #region salva in directory gli allegati

                bool retBool = true;

                // ArchiviaEmail false: attachments go to disk separately and the body becomes a
                // pdf; true: the whole message is kept as a single .msg file.
                if (!BFAddIn.ArchiviaEmail)
                {
                    string fullDir = pathMsgID;

                    //prima mailItem.Attachments
                    foreach (Outlook.Attachment oAttachment in mailItem.Attachments)
                    {
                        // GetFileName drops any directory part of the attachment name, so every
                        // file lands directly in the message folder.
                        string fullFile = System.IO.Path.Combine(fullDir, System.IO.Path.GetFileName(oAttachment.FileName));

                        // Save in file system.
                        oAttachment.SaveAsFile(fullFile);
                    }

                    // File .pdf Output
                    pathEmailPdf = System.IO.Path.Combine(pathMsgID, strMsgID + ".pdf");
                    string comparefile = System.IO.Path.Combine(pathMsgID, strMsgID + ".html");
                    string newHtmlFile = pathMsgID + @"\";

                    // The HTML export is only an intermediate step: it is the input for the pdf
                    // conversion and is deleted right after.
                    mailItem.SaveAs(comparefile, Outlook.OlSaveAsType.olHTML);

                    // The conversion's result becomes this method's return value, and its error
                    // text flows back to the caller through err.
                    retBool = UtilityOutlook.ClsUtility.GeneraPdFromHtml(comparefile, pathEmailPdf, out err);

                    try
                    {
                        // Cleanup failures are swallowed so that a leftover HTML file cannot turn
                        // a successful conversion into a failure.
                        File.Delete(comparefile);
                    }
                    catch { }

                }
                else
                {

                    string msgPathNome = strMsgID;
                    char[] invalidFileChars = System.IO.Path.GetInvalidFileNameChars();
                    char[] invalidPathChars = System.IO.Path.GetInvalidPathChars();
                    // Both the file-name and the path invalid sets are stripped here, on top of
                    // the file-name characters the caller already removed from the ID.
                    string invalidChars = new String(invalidFileChars) + new String(invalidPathChars);
                    foreach (char c in invalidChars)
                    {
                        msgPathNome = msgPathNome.Replace(c.ToString(), "");
                    }

                    pathEmailPdf = System.IO.Path.Combine(pathMsgID, msgPathNome + ".msg");
                    mailItem.SaveAs(pathEmailPdf, Type.Missing);

                }

                #endregion

                return retBool;

            }
            catch
            {
                return false;
            }
        }

        private static string GetHtmlString(string PathFile)
        {
            StringBuilder itemBodyAppened = new StringBuilder();

            StreamReader itemBodyReader = new StreamReader(PathFile);

            string itemBodyBuffer;

            while ((itemBodyBuffer = itemBodyReader.ReadLine()) != null)
            {
                if (itemBodyBuffer.ToLower().Contains("<hr"))
                {
                    int positionInitialLine = itemBodyBuffer.ToLower().IndexOf("<hr");
                    int positionEndLine = itemBodyBuffer.ToLower().IndexOf(">", positionInitialLine);

                    string newBuffer = "";
                    if (positionInitialLine > 0)
                    {
                        newBuffer = itemBodyBuffer.Substring(0, (positionInitialLine - 1));

                    }

                    if (positionEndLine != itemBodyBuffer.Length)
                    {
                        newBuffer += itemBodyBuffer.Substring(positionEndLine);
                    }

                    itemBodyBuffer = newBuffer;
                }

                itemBodyAppened.Append(itemBodyBuffer + Environment.NewLine);
            }

            itemBodyReader.Close();

            string retVal = itemBodyAppened.ToString();

            return retVal;
        }

        /// <summary>
        /// Runs on the UI thread: the worker does the saving while ShowDialog below keeps this
        /// handler blocked until the dialog is closed.
        /// </summary>
        private void btnBusFile_Click(object sender, Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs e)
        {
            oMailItemInterna = BFAddIn.ObjMailItem;

            SetDialogMessage();

            System.ComponentModel.BackgroundWorker bw = new System.ComponentModel.BackgroundWorker();
            bw.DoWork += new System.ComponentModel.DoWorkEventHandler(bw_Elabora);
            bw.RunWorkerCompleted +=
                      new System.ComponentModel.RunWorkerCompletedEventHandler(bw_ElaboraCompleted);

            try
            {
                bw.RunWorkerAsync();

                // Returns only once bw_ElaboraCompleted closes the form, either from the worker or
                // from the RunWorkerCompleted event.
                msgForm.ShowDialog();


            }
            catch (System.Exception ex)
            {
                MessageBox.Show(ex.ToString(), "Business File Outlook add -in");
            }
        }

        //Avvia l'elaborazione
        private void bw_Elabora(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // The button shows the running caption and stays disabled for the whole run, including
            // the wait for the external process; the finally block restores both.
            Cursor.Current = Cursors.WaitCursor;
            btnBusFile.Label = constCaptionElaborazione;
            btnBusFile.Enabled = false;

            if (string.IsNullOrEmpty(BFAddIn.PathDllIntegrazione))
            {
                // Closes the wait dialog before the message box so that the modal ShowDialog in
                // the click handler returns.
                bw_ElaboraCompleted(this, new System.ComponentModel.RunWorkerCompletedEventArgs(null, null, false));
                MessageBox.Show("PathDllIntegrazione non trovato!", "Business File Outlook add -in");
                return;
            }

            Outlook.MailItem mailItem = this.oMailItemInterna;

            try
            {

                #region Nome da assegnare alla cartella temporanea

                string strMsgID = "";

                if (mailItem == null)
                {
                    bw_ElaboraCompleted(this, new System.ComponentModel.RunWorkerCompletedEventArgs(null, null, false));
                    MessageBox.Show("Messaggio di Posta elettronica non selezionato!", "Business File Outlook add -in");
                    return;
                }

                string senderSMTPAddress = BFAddIn.GetSenderSMTPAddress(mailItem);
                if (string.IsNullOrEmpty(senderSMTPAddress))
                {
                    senderSMTPAddress = mailItem.SenderEmailAddress;
                }

                if (string.IsNullOrEmpty(senderSMTPAddress))
                {
                    senderSMTPAddress = "";
                }

                List<string> recipientsSMTPAddress = BFAddIn.GetSMTPAddressForRecipients(mailItem);
                if ((recipientsSMTPAddress == null || recipientsSMTPAddress.Count == 0) && (!string.IsNullOrEmpty(mailItem.ReceivedByName)))
                {
                    recipientsSMTPAddress = new List<string>();
                    recipientsSMTPAddress.Add(mailItem.ReceivedByName);
                }

                if ((recipientsSMTPAddress == null || recipientsSMTPAddress.Count == 0) && (!string.IsNullOrEmpty(mailItem.To)))
                {
                    recipientsSMTPAddress = new List<string>();
                    recipientsSMTPAddress.Add(mailItem.To);
                }

                string recipient1 = "";
                if (recipientsSMTPAddress != null && recipientsSMTPAddress.Count > 0)
                {
                    recipient1 = recipientsSMTPAddress[0];
                }
                // The ID is first recipient, dash, sender, dash, creation time as year, month,
                // day, 12-hour hour, minutes and the AM/PM designator. For example, 14:05 gives
                // 0205 followed by PM in an English culture.
                strMsgID = recipient1 + @"-" + senderSMTPAddress + @"-" + mailItem.CreationTime.ToString("yyyyMMddhhmmtt");

                // pulizia ' / , e spazi
                strMsgID = strMsgID.Replace("'", "");
                strMsgID = strMsgID.Replace("/", "");
                strMsgID = strMsgID.Replace(",", "");
                // For example, a recipient written as Ufficio, Acquisti becomes UfficioAcquisti:
                // the comma and the space are both removed.
                strMsgID = strMsgID.Replace(" ", "").Trim();

                // rimozione dei caratteri non ammessi nei nomi di file
                foreach (char c in System.IO.Path.GetInvalidFileNameChars())
                {
                    strMsgID = strMsgID.Replace(c.ToString(), "");
                }

                #endregion

                #region salvataggio dell'email come pdf e schiavataggio allegati

                string mailSavedPath = "";
                string EmailBody = mailItem.Body;
                string errSalva = "";
                // On this exit the dialog stays up under the message box until the worker returns
                // and RunWorkerCompleted closes it.
                if (!SalvaEmailAllegati(mailItem, strMsgID, ref mailSavedPath, ref errSalva))
                {
                    MessageBox.Show("Non è statpo possibile generare il file pdf dall'email. Err: '" + errSalva + "'", "Business File Outlook add -in");
                    return;
                }

                #endregion

                #region lancio del programma di InteropDB

                string appNameWithoutEx = BFAddIn.PathDllIntegrazione + "\\" + "ElroZo.exe";
                if (!File.Exists(appNameWithoutEx))
                {
                    bw_ElaboraCompleted(this, new System.ComponentModel.RunWorkerCompletedEventArgs(null, null, false));
                    MessageBox.Show("Business File non risulta completamente installato. File mancante: '" + appNameWithoutEx + "'", "Business File Outlook add -in");
                    return;
                }

                #region path to whom redirect the log file

                string mailSubject = "-";
                if (!string.IsNullOrEmpty(mailItem.Subject))
                {
                    mailSubject = mailItem.Subject.Replace("'", "").Replace("''", "");
                }

                // The record handed to the external executable: every field is a string or a
                // string array, filled from the message and from the saved file's location.
                UtilityOutlook.OutlookIntegrazione mStruct = new UtilityOutlook.OutlookIntegrazione();
                mStruct.MsgID = string.Format(strMsgID);
                // Current time in the current culture's default format, while MailCreationTime
                // below uses a fixed day, month, year and 24-hour time layout.
                mStruct.DataCreazione = System.DateTime.Now.ToString();
                mStruct.PathFile = mailSavedPath;
                mStruct.PathCartellaTmp = pathEmail;
                mStruct.Sender = senderSMTPAddress;

                sbLog.Append(string.Format("\"{0}\"", recipientsSMTPAddress));
                sbLog.Append(" ");

                mStruct.Receives = recipientsSMTPAddress.ToArray();

                mStruct.MailCreationTime = mailItem.CreationTime.ToString("dd MM yyyy HH:mm:ss");

                // S or R, as BFAddIn decided when the inspector opened, by comparing the sender
                // name with the current Outlook user.
                mStruct.MailSenderReceived = BFAddIn.ObjMailItemSenderReceived;

                mStruct.MailEntryID = mailItem.EntryID;

                mStruct.Oggetto = mailSubject;

                // Quotes, typographic quotes and angle brackets are stripped from the body before
                // it is stored in the XML record.
                mStruct.MailBody = mailItem.Body.Replace("'", "").Replace("''", "").Replace("”", "").Replace("“", "").Replace("\"", "").Replace("<", "").Replace(">", "");

                // The XML file sits in LOG_EMAIL next to the message's own folder, e.g.
                // LOG_EMAIL\ID.xml beside LOG_EMAIL\ID\ID.pdf.
                string pathXml = BFAddIn.PathDllIntegrazione + @"\LOG_EMAIL\" + strMsgID + @".xml";

                if (File.Exists(pathXml))
                {
                    File.Delete(pathXml);
                }

                XmlSerializer ser = new XmlSerializer(typeof(UtilityOutlook.OutlookIntegrazione));

                // Written as UTF-8 with overwrite, although any existing file was already deleted
                // just above.
                using (StreamWriter w = new StreamWriter(pathXml, false, Encoding.UTF8))
                using (System.Xml.XmlWriter xmlWriter = new System.Xml.XmlTextWriter(w))
                {
                    ser.Serialize(xmlWriter, mStruct);
                }

                //Azzero log
                sbLog.Clear();

                #endregion

                Process process = new Process();
                ProcessStartInfo pi = new ProcessStartInfo();
                pi.FileName = System.IO.Path.GetFileName(appNameWithoutEx);
                pi.WorkingDirectory = System.IO.Path.GetDirectoryName(appNameWithoutEx);
                // The XML path is quoted so that a folder with spaces reaches the executable as a
                // single argument.
                pi.Arguments = string.Format("\"{0}\"", pathXml);

                process.StartInfo = pi;

                if (process.Start())
                {
                    // The wait dialog closes as soon as the process starts, but the worker stays
                    // inside WaitForExit, so the button remains disabled until the executable
                    // exits.
                    bw_ElaboraCompleted(this, new System.ComponentModel.RunWorkerCompletedEventArgs(null, null, false));
                }

                process.WaitForExit();

                if (process != null)
                {
                    process.Close();
                }
                #endregion



            }
            catch (Exception ex)
            {
                // Any failure after the dialog opened closes it first, then reports the full
                // exception text.
                bw_ElaboraCompleted(this, new System.ComponentModel.RunWorkerCompletedEventArgs(null, null, false));
                MessageBox.Show(ex.ToString(), "Business File Outlook add -in");
            }
            finally
            {
                mailItem = null;
                btnBusFile.Label = constCaptionIndicizza;
                btnBusFile.Enabled = true;
                Cursor.Current = Cursors.Default;
            }
        }

        //Ripristina la view di origine
        private void bw_ElaboraCompleted(object sender,
                                         System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // Read into a local so the null check and the close act on the same instance.
            Form form = msgForm;
            if (form != null)
            {
                // True when called from the worker thread; BeginInvoke queues Close on the form's
                // UI thread without waiting for it.
                if (form.InvokeRequired)
                {
                    form.BeginInvoke(new MethodInvoker(form.Close));
                }
                else
                {
                    form.Close();
                }
            }
        }


        /// <summary>
        /// Builds a 300 by 100 borderless, topmost, screen-centred form. The label sits at left 10
        /// with width 280, so 10 pixels stay free on each side of the 300-pixel form.
        /// </summary>
        private void SetDialogMessage()
        {
            msgForm = new Form();
            msgForm.Width = 300;
            msgForm.Height = 100;
            msgForm.TopMost = true;
            msgForm.FormBorderStyle = FormBorderStyle.None;
            //Label per il messaggio
            Label msgLabel = new Label();
            msgLabel.Text = constDialogMessage;
            msgLabel.Width = 280;
            msgLabel.Left = 10;
            msgLabel.Top = 40;
            msgLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            msgLabel.Font = new System.Drawing.Font(new System.Drawing.Font("Microsoft Sans Serif", 10F), System.Drawing.FontStyle.Bold);
            msgForm.Controls.Add(msgLabel);
            msgForm.MaximizeBox = false;
            msgForm.MinimizeBox = false;
            msgForm.ShowIcon = false;
            msgForm.StartPosition = FormStartPosition.CenterScreen;
        }
    }
}
