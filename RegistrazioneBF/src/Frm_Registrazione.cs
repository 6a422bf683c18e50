/*
 * Runs the license registration window. On load it makes sure a database connection exists, asking
 * for connection parameters once if it does not, and fills the read-only fields with the machine
 * name and hardware ID. The user picks a .dat file with the browse button. LeggiFile then checks
 * the path, reads the license through ClsSecurity and, for activation, writes it to the database
 * and converts the stored password before the application exits. The info button runs the same
 * reading without any database write and shows the result in a separate window, while exitCode is
 * read by Program after the message loop ends.
 */
using System;

using System.Windows.Forms;
using Telerik.WinControls;

using UtilityInterfaccia;

using Utility;
using GestoreFramework;
using GestoreFiles;
using GestoreMessaggi;

using InfoProdottoBF;

namespace RegistrazioneBF
{
    public partial class Frm_Registrazione : TelerikBase
    {
        /// <summary>
        /// Class name passed with each method name to GetChiamante to build the caller context used
        /// in error messages.
        /// </summary>
        private const string NomeClasse = "Frm_Registrazione";

        /// <summary>
        /// Returned as the process exit code by Program. It stays 1 unless the form is closed by
        /// the user, which sets it to 0; a close through Application.Exit after a successful
        /// activation leaves it at 1.
        /// </summary>
        public int exitCode = 1;

        public Frm_Registrazione()
        {
            InitializeComponent();
        }

        private void Frm_Registrazione_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Registrazione_Load";
            GetChiamante(NomeClasse, NomeMetodo);

            ClsFramework.senderFramework = this;
            // If the first connection attempt fails, the parameters dialog is shown modally and
            // the connection is retried once; a second failure disposes the dialog and asks the
            // application to exit.
            if (!ClsFramework.CreaConnessioneAlDb(true))
            {
                Frm_ParametriConnessione frm = new Frm_ParametriConnessione();
                frm.ShowDialog();
                if (!ClsFramework.CreaConnessioneAlDb(true))
                {
                    frm.Dispose();
                    Application.Exit();
                }
                frm.Dispose();
            }

            // Fills the two disabled fields with the machine name and hardware ID, which the user
            // can read but not edit.
            ClsSecurity security = new ClsSecurity(this);
            edNomeComputer.Text = security.GetNomeMacchina();
            edIdMacchina.Text = security.GetHardwareId();
        }



        private void Frm_Registrazione_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Close() from BtnEsci and the window's close box both arrive as UserClosing, so they
            // mark the run as cancelled; Application.Exit arrives as ApplicationExitCall and keeps
            // the default.
            if (e.CloseReason == CloseReason.UserClosing)
            {
                exitCode = 0;
            }
        }

        private void BtnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void BtnElabora_Click(object sender, EventArgs e)
        {
            // A non-null result means the license was read and written to the database, so the
            // tool ends; on failure LeggiFile has already shown a message or returned quietly, and
            // the form stays open.
            if(LeggiFile(true) != null)
            {                
                Application.Exit();                
            }
        }

        /// <summary>
        /// Returns the license data read from the file named in edFileLicenza, or null on an empty
        /// path, a missing file, a failed read or, when bScriviDB is true, a failed database write.
        /// With bScriviDB false nothing is written.
        /// </summary>
        private ClsDatiLicenza LeggiFile(bool bScriviDB)
        {

            bool bProceduraAggiornamento = false;

            NomeMetodo = "LeggiFile";
            string sTmp = GetChiamante(NomeClasse, NomeMetodo);

            // indica la versione contenuta nel DB prima dell'update
            double dVersioneDaLettura = 0;
            try
            {
                // Reads the current database version; any exception is swallowed and the value
                // stays 0.
                ClsFramework.TrovaVersioneDatabase(out dVersioneDaLettura);
            }
            catch (Exception)
            {

            }

            // Set unconditionally, so the password conversion below runs after every successful
            // database write.
            bProceduraAggiornamento = true;
            



            // File Licenza
            if (edFileLicenza.Text.Trim() == "")
            {
                ClsGestioneMessaggi.GeneraErrore(this, sTmp, clsErrori.enumTipoErrore.ECO_Errore0371, ClsStrutture.enumTipoErrore.Errore_Avviso);
                return null;
            }
            // The path is checked only for existence, and message 0372 includes it.
            if (!ClsGestoreFiles.EsistenzaFile(edFileLicenza.Text, false))
            {
                ClsGestioneMessaggi.GeneraErrore(this, sTmp, clsErrori.enumTipoErrore.ECO_Errore0372, ClsStrutture.enumTipoErrore.Errore_NonBloccante, edFileLicenza.Text);
                return null;
            }

            ClsSecurity s = new ClsSecurity(this);
            bool bLettura = s.LeggiLicenzaDaFile(edFileLicenza.Text);
            if (bLettura)
            {
                if (bScriviDB)
                {
                    // After the write succeeds, ConvertiPwd converts the stored password. Its
                    // failure is reported with the returned error text but does not stop the flow,
                    // and message 0373 is shown either way before the data is returned.
                    if (s.ScriviLicenzaSuDB())
                    {
                        if (bProceduraAggiornamento)
                        {
                            // conversione hash
                            string sPwdDecriptata = "";
                            string sErrore = "";
                            if (!ClsGDPR_Helper.ConvertiPwd(ref sPwdDecriptata, ref sErrore))
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, null, sErrore, ClsStrutture.enumTipoErrore.Errore_Bloccante);
                            }

                        }
                        ClsGestioneMessaggi.GeneraErrore(this, sTmp, clsErrori.enumTipoErrore.ECO_Errore0373, ClsStrutture.enumTipoErrore.Errore_Bloccante);
                    }
                    else
                    {
                        // errore scrittura
                        ClsGestioneMessaggi.GeneraErrore(this, sTmp, clsErrori.enumTipoErrore.ECO_Errore0374, ClsStrutture.enumTipoErrore.Errore_NonBloccante);
                        return null;
                    }
                }
            }
            else
            {
                if (bScriviDB)
                {
                    // A read failure is reported only during activation; the info path returns
                    // null quietly.
                    ClsGestioneMessaggi.GeneraErrore(this, sTmp, clsErrori.enumTipoErrore.ECO_Errore0885, ClsStrutture.enumTipoErrore.Errore_NonBloccante);
                }
                return null;
            }
            return s.GetdatiLicenza();
        }


        private void BtnInfoLicenza_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnInfoLicenza_Click";
            string sTmp = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Reads the file without touching the database; null means a check message was
                // shown or the read failed, so no window opens.
                ClsDatiLicenza licenza = LeggiFile(false);
                if(licenza == null)
                {
                    return;
                }
                Frm_Info frm = new Frm_Info();
                frm.datiLicenzaExt = licenza;
                frm.WindowState = FormWindowState.Normal;
                // Show is non-modal, so the info window stays open alongside this form.
                frm.Show();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sTmp, ex.ToString(), ClsStrutture.enumTipoErrore.Errore_NonBloccante);
            }
        }

        private void CmdCercaFile_Click(object sender, EventArgs e)
        {
            NomeMetodo = "cmdCercaFile_Click";
            string sTmp = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // FilterIndex 1 preselects the .dat filter, and RestoreDirectory puts the working
                // directory back after the dialog closes.
                OpenFileDialog fileDialog = new OpenFileDialog();

                fileDialog.Title = "Seleziona File di attivazione";
                fileDialog.Filter = "Licenze files (*.dat)|*.dat|All files (*.*)|*.*";
                fileDialog.FilterIndex = 1;
                fileDialog.RestoreDirectory = true;
                if (fileDialog.ShowDialog() == DialogResult.OK)
                {
                    // The field changes only when a file is confirmed; cancelling keeps the
                    // previous path.
                    edFileLicenza.Text = fileDialog.FileName;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sTmp, ex.ToString(), ClsStrutture.enumTipoErrore.Errore_NonBloccante);
            }
        }
    }

}
