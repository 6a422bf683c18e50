/*
 * Routes error messages to one of three sinks chosen by the static mode gTipoMessaggio: a modal
 * custom dialog (UILibrary), an in-memory list (Array) or an appended text log (FileLog). All
 * state is static and shared by every caller, so a mode switch affects the whole process.
 * SetMessaggiArray and GettMessaggiArray bracket a section of work: the first saves the mode and
 * visibility and diverts messages into the list, the second restores them and returns the
 * collected text. CreateFileLog must set the log path before FileLog mode can write anything.
 */
using System;
using System.Windows.Forms;
using System.IO;
using System.Resources;
using Utility;
using System.Collections.Generic;

using UtilityInterfaccia;
using static GestoreMessaggi.ClsGestioneMessaggi;

using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace GestoreMessaggi
{
    public partial class ClsGestioneMessaggi
    {

        public static bool bThemiInizializzati = false;

        /// <summary>
        /// Shared error list. AddErrore and GetListaMessaggiErrore hand back this same instance, so
        /// a caller's reference also sees later additions and clears.
        /// </summary>
        public static List<ClsErrore> lstErrore = new List<ClsErrore>();

        public static ClsStrutture.enumMessaggeType TipoMessaggioAttuale { get; set; }
        /// <summary>
        /// Backing field for TipoMessaggio, read directly by GeneraErrore to pick the sink.
        /// </summary>
        internal static ClsStrutture.enumMessaggeType gTipoMessaggio;
        public static ClsStrutture.enumMessaggeType TipoMessaggio
        {
            get { return gTipoMessaggio; }
            set { gTipoMessaggio = value; }
        }
        /// <summary>
        /// When false, the six-argument GeneraErrore queues messages in the list instead of showing
        /// them.
        /// </summary>
        internal static bool bVisualizzaMessaggio = true;
        public static bool VisualizzaMessaggio
        {
            get { return bVisualizzaMessaggio; }
            set { bVisualizzaMessaggio = value; }
        }
        public static string NomeFileLog
        {
            get;
            set;
        }

        /// <summary>
        /// Opening with OpenOrCreate and closing at once leaves an existing file untouched or an
        /// empty new one. Any I/O failure returns false instead of throwing.
        /// </summary>
        private static bool CreateFile(string retFilePath)
        {
            try
            {
                new System.IO.FileStream(retFilePath, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite).Close();
                return true;
            }
            catch (System.Exception )
            {
                return false;
            }
        }

        /// <summary>
        /// The log path is stored first, so it is kept even if a later step fails. Any old file is
        /// then deleted, so each session starts with an empty log.
        /// </summary>
        public static bool CreateFileLog(string pathFile)
        {
            try
            {

                NomeFileLog = pathFile;
                if (System.IO.File.Exists(pathFile))
                {
                    System.IO.File.Delete(pathFile);
                }
                return CreateFile(pathFile);

            }
            catch (System.Exception )
            {
                return false;
            }
        }
        /// <summary>
        /// Each entry is prefixed with CRLF rather than followed by it, so a fresh log begins with
        /// a blank line. Errors, including a null NomeFileLog, are swallowed and the message is
        /// lost.
        /// </summary>
        public static void AddErrToFile(string descrizione)
        {
            try
            {
                {
                    System.IO.StreamWriter sw = System.IO.File.AppendText(NomeFileLog);
                    sw.Write("\r\n");
                    sw.Write(descrizione);
                    sw.Close();
                }
              

            }
            catch (System.Exception )
            {
            }
        }

        public static void AzzeraListaMessaggiErrore()
        {
            lstErrore.Clear();
        }



        public static List<ClsErrore> AddErrore(string chiamante, string messaggio)
        {
            
                // Stamps the entry with the local time. TipoErrore is not set, so it keeps the
                // enum's default.
                ClsErrore errore = new ClsErrore();
                errore.Data = DateTime.Now;
                errore.Chiamante = chiamante;
                errore.Descrizione = messaggio;

            lstErrore.Add(errore);

            return lstErrore;
        }
        public static List<ClsErrore> GetListaMessaggiErrore()
        {
            return lstErrore;
        }

        /// <summary>
        /// Saved mode and visibility that GettMessaggiArray restores. They hold one level only: a
        /// second SetMessaggiArray before the matching GettMessaggiArray saves Array and hidden as
        /// the state to return to.
        /// </summary>
        private static ClsStrutture.enumMessaggeType _TipoMessaggioCorrente = ClsStrutture.enumMessaggeType.UILibrary;
        private static bool _VisualizzaMessaggioCorrente = true;
        public static void SetMessaggiArray(bool bResetArrayList)
        {
                _TipoMessaggioCorrente = TipoMessaggio;
                TipoMessaggio = ClsStrutture.enumMessaggeType.Array;
                TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.Array;
                if (bResetArrayList)
                {
                    AzzeraListaMessaggiErrore();
                }
                _VisualizzaMessaggioCorrente = VisualizzaMessaggio;
                VisualizzaMessaggio = false;
        }

        public static string GettMessaggiArray(bool bResetArrayList)
        {
            
                TipoMessaggio = _TipoMessaggioCorrente;
                VisualizzaMessaggio = _VisualizzaMessaggioCorrente;
                TipoMessaggioAttuale = _TipoMessaggioCorrente;
                // Example: with entries A and B the result is A, NewLine, B, NewLine, and an empty
                // list gives an empty string. The list is cleared only when bResetArrayList is
                // true; otherwise its entries stay for the next call.
                List<ClsErrore> lst = GetListaMessaggiErrore();
                string str = "";
                if (lst != null)
                {
                    if (lst.Count > 0)
                    {
                        foreach (ClsErrore l in lst)
                        {
                            str = str + l.Descrizione + Environment.NewLine;
                        }

                    }
                }



                if (bResetArrayList)
                {
                    AzzeraListaMessaggiErrore();
                }
                return str;
        }

        public static void GeneraErrore(object senderPerGestore, string chiamante, string messaggio, ClsStrutture.enumTipoErrore tipoErrore = ClsStrutture.enumTipoErrore.ERRORE)
        {
            GeneraErrore(senderPerGestore, chiamante, messaggio, tipoErrore, false, false);
        }
        /// <summary>
        /// Returns the text the user entered in the dialog (retInserita). Every other path returns
        /// an empty string: list, file, empty message, an unlisted mode or a failure.
        /// </summary>
        public static string GeneraErrore(object senderPerGestore, string chiamante, string messaggio, ClsStrutture.enumTipoErrore tipoErrore, bool bAllineaTestoSinistra, bool bEditing)
        {
            // Array mode or hidden messages take priority, so the message is queued even when the
            // mode is UILibrary.
            if (gTipoMessaggio == ClsStrutture.enumMessaggeType.Array || VisualizzaMessaggio == false)
            {
                AddErrore(chiamante, messaggio);
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.UILibrary)
            {
                try
                {
                    // An empty message shows nothing and falls through to return an empty string.
                    if (messaggio != string.Empty)
                    {

                        frm_Messaggio_Custom fError = new frm_Messaggio_Custom(messaggio, MessageBoxButtonsBF.OK, tipoErrore, bAllineaTestoSinistra, bEditing);

                        // The wait cursor is cleared for the dialog and put back afterwards if it
                        // was showing before, so a long operation keeps its busy cursor.
                        Application.UseWaitCursor = false;
                        bool bOldState = Cursor.Current == Cursors.WaitCursor;
                        fError.ShowDialog();
                        Cursor.Current = bOldState == true ? Cursors.WaitCursor : Cursors.Default;

                        string strRetInserita = fError.retInserita;
                        fError.Dispose();
                        return strRetInserita;

                    }
                }
                catch
                {
                    // If the custom dialog cannot be built or shown, the plain Windows Forms
                    // message box is the fallback.
                    if (TipoMessaggio != ClsStrutture.enumMessaggeType.Array)
                        MessageBox.Show(messaggio);
                }
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.FileLog)
            {
                AddErrToFile(messaggio);
            }
            return "";
        }

        /// <summary>
        /// Resolves a coded message through clsErrori.GetErrorDescription with args and reports it
        /// as ERRORE.
        /// </summary>
        public static void GeneraErrore(object senderPerGestore, string chiamante, clsErrori.enumTipoErrore t, params string[] args)
        {
            GeneraErrore(senderPerGestore, chiamante, t, ClsStrutture.enumTipoErrore.ERRORE, args);
        }

        public static void GeneraErrore(object senderPerGestore, string chiamante, clsErrori.enumTipoErrore t, ClsStrutture.enumTipoErrore tipoErrore, params string[] args)
        {
            string messaggio = clsErrori.GetErrorDescription(t, args);
            if (gTipoMessaggio == ClsStrutture.enumMessaggeType.UILibrary)
            {
                // Unlike the six-argument overload, hidden messages in UILibrary mode are dropped,
                // not added to the list. Dialog failures here are silently ignored.
                if (!VisualizzaMessaggio) return;
                try
                {
                    frm_Messaggio_Custom fError = new frm_Messaggio_Custom(messaggio, MessageBoxButtonsBF.OK, tipoErrore);

                    Application.UseWaitCursor = false;
                    bool bOldState = Cursor.Current == Cursors.WaitCursor;
                    fError.ShowDialog();
                    Cursor.Current = bOldState == true ? Cursors.WaitCursor : Cursors.Default;
                }
                catch
                { }
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.Array)
            {
                AddErrore(chiamante, messaggio);
            }
            else if (gTipoMessaggio == ClsStrutture.enumMessaggeType.FileLog)
            {
                AddErrToFile(messaggio);
            }

        }






    }


}
