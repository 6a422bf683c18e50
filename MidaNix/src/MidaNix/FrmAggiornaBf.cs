/*
 * Runs a fixed sequence of setup or update steps for a database-backed installation and shows one
 * grid row per step with its outcome. Once the form is shown, a worker thread waits 3 seconds and
 * marshals InstallazioneSetup onto the UI thread, which calls the Step_ methods in order. Most
 * steps launch a console tool through StartProcess; two call library routines directly. Each step
 * adds a row at the shared index posizioneRow, and EndProcess rewrites that row and decides
 * whether the sequence continues. The Param_ flags must be set before the form loads, because they
 * choose both the window title and which steps run.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Diagnostics;
using Telerik.WinControls.UI;
using Utility;
using GestoreMessaggi;
using UtilityInterfaccia;

namespace MidaNix
{
  public class FrmAggiornaBf : TelerikBase
  {
    /// <summary>
    /// Result texts for the Risultato column; UpdatePassaggioInstallazione picks the cell colour by
    /// comparing against these exact strings.
    /// </summary>
    private const string MSG_RISULTATO_WAIT = "in corso...";
    private const string MSG_RISULTATO_OK = "Successo";
    private const string MSG_RISULTATO_KO = "Fallito";
    private const string MSG_RISULTATO_WARNING = "Avviso";

    private const string PROC_CREAZIONEDATABASE_FILENAME = "CreaDataBaseBF.exe";
    private const string PROC_CREAZIONEDATABASE_OPERAZIONE = "Creazione del database";

    private const string PROC_REGISTRAZIONE_FILENAME = "RegistrazioneBF.exe";
    private const string PROC_REGISTRAZIONE_OPERAZIONE = "Registrazione Business File";

    private const string PROC_COPIADATABASE_FILENAME = "";
    private const string PROC_COPIADATABASE_OPERAZIONE = "Copia del database";

    private const string PROC_AGGIORNADATABASE_FILENAME = "AggiornaDataBaseBF.exe";
    private const string PROC_AGGIORNADATABASE_OPERAZIONE = "Aggiornamento del database";

    private const string PROC_INTEGRAZIONE_FILENAME = "LorneLin.exe";
    private const string PROC_INTEGRAZIONE_OPERAZIONE = "Integrazione con Business";

    private const string PROC_DISTRIBUZIONEAGG_FILENAME = "";
    private const string PROC_DISTRIBUZIONEAGG_OPERAZIONE = "Distribuzione degli aggiornamenti";

    private const string PROC_INTEGRAZIONE_DITTE_FILENAME = "QuateRa.exe";
    private const string PROC_INTEGRAZIONE_DITTE_OPERAZIONE = "Integrazione Ditte con Business";

    /// <summary>
    /// File names handed to the zip distribution routine in step 6.
    /// </summary>
    private const string NOME_FILE_AGGIORNAMENTI = "VELTADEXAggNumber.txt";
    private const string NOME_FILE_ZIP = "VELTADEXAggZip.zip";

    /// <summary>
    /// Set by BtnFine just before Close so the exit confirmation in FormClosing is skipped.
    /// </summary>
    private bool continuaFormClosing;
    /// <summary>
    /// Grid index where the next step row is inserted; it starts at 0 and only
    /// UpdatePassaggioInstallazione advances it, once per finished step.
    /// </summary>
    private int posizioneRow;

    // Componenti della maschera
    private System.ComponentModel.IContainer components;
    private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
    private Telerik.WinControls.UI.SplitPanel splitPanel1;
    private Telerik.WinControls.UI.SplitPanel splitPanel2;
    private Telerik.WinControls.UI.RadButton BtnFine;
    private Telerik.WinControls.UI.RadGridView GridPassaggi;

    // Parametri
    public bool Param_NuovaInstallazione { get; set; }
    /// <summary>
    /// Param_CreaDb has an effect only together with Param_NuovaInstallazione, and then gates both
    /// step 1 and step 2.
    /// </summary>
    public bool Param_CreaDb { get; set; }
    /// <summary>
    /// Gates the backup in step 3, which runs only when Param_NuovaInstallazione is false.
    /// </summary>
    public bool Param_BackupDb { get; set; }
    /// <summary>
    /// Gates step 4, which also runs only when Param_NuovaInstallazione is false.
    /// </summary>
    public bool Param_AggiornaDb { get; set; }
    /// <summary>
    /// Gates step 5 and, combined with the other flags, step 7.
    /// </summary>
    public bool Param_Integrazione { get; set; }
    /// <summary>
    /// Gates step 6; Param_NuovaInstallazione is not consulted for it.
    /// </summary>
    public bool Param_DistribuisciAgg { get; set; }
    /// <summary>
    /// Selects the tool arguments in steps 4 and 5 and, on an update, excludes step 7.
    /// </summary>
    public bool Param_InstallazioneStandard { get; set; }
    /// <summary>
    /// Cleared by the first failing step, which skips every later step. EndProcess can also clear
    /// it when a registration it launched fails.
    /// </summary>
    private bool continuaEsecuzioneInstall = true;

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Costruttore classe
    /// </summary>
    //------------------------------------------------------------------------------------------------
    public FrmAggiornaBf()
    {
      // INIZIALIZZA I COMPONENTI DELLA MASCHERA
      InitializeComponent();
      // INIZIALIZZA I PROPRI COMPONENTI
      InizializzaComponenti();
    }

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Evento OnLoad della maschera
    /// </summary>
    //------------------------------------------------------------------------------------------------
    protected override void OnLoad(EventArgs e)
    {
      // The base call raises Load, so FrmAggiornaBf_Load sets the title and disables BtnFine
      // before the worker thread starts.
      base.OnLoad(e);

      // 26/11/2013 (avvio in nuovo thread con attesa)
      System.Threading.Thread t = new System.Threading.Thread(() =>
      {
        // This pause runs on the worker thread, so the form can appear and paint before the
        // blocking steps begin.
        System.Threading.Thread.Sleep(3000);
        try
        {
          // Invoke runs the whole sequence on the UI thread, because it touches the grid and the
          // form. The UI stays responsive only through the DoEvents calls. The two catches absorb
          // the exceptions Invoke raises when the form was closed or disposed during the wait, so
          // the sequence is then silently skipped.
          Invoke((Action)(() =>
          {
            InstallazioneSetup();
          }));
        }
        catch (ObjectDisposedException)
        {
        }
        catch (InvalidOperationException)
        {
        }
      });
      t.Start();
    }

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Evento al caricamento della maschera
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    //------------------------------------------------------------------------------------------------
    protected void FrmAggiornaBf_Load(object sender, EventArgs e)
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        this.Text = (Param_NuovaInstallazione ? "INSTALLAZIONE BUSINESS FILE" : "AGGIORNAMENTO BUSINESS FILE");
        // Stays disabled until the finally block of InstallazioneSetup, so during the run the only
        // way out is the close box, which asks for confirmation.
        BtnFine.Enabled = false;
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "FrmAggiornaBf_Load", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
    }

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Evento alla chiusura della maschera
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    //------------------------------------------------------------------------------------------------
    private void FrmAggiornaBf_FormClosing(object sender, FormClosingEventArgs e)
    {

      // Only closes started by the user are questioned. Closes through BtnFine, and closes for any
      // other reason, pass straight through.
      if ((e.CloseReason == CloseReason.UserClosing) && (!continuaFormClosing))
      {
        // Answering No cancels the close and leaves the form open.
        if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DOMANDA_USCITA, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.No)
        {
          e.Cancel = true;
        }
      }

    }

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Evento al click del pulsante rientra
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    //------------------------------------------------------------------------------------------------
    protected void BtnFine_Click(object sender, EventArgs e)
    {
      continuaFormClosing = true;
      Close();
    }

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Evento al CELL DOUBLE CLICK sulla griglia dei passaggi
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    //------------------------------------------------------------------------------------------------
    private void GridPassaggi_CellDoubleClick(object sender, GridViewCellEventArgs e)
    {
      // column3 is the multiline Dettaglio column, so a double click shows that cell's full text
      // in a warning message.
      if (e.Column.Name == "column3")
      {
        ClsGestioneMessaggi.GeneraErrore(null, "GridPassaggi_CellDoubleClick", e.Value.ToString(), ClsStrutture.enumTipoErrore.AVVISO);
      }
    }

    //------------------------------------------------------------------------------------------------
    /// <summary>
    /// Inizializza i componenti del form
    /// </summary>
    //------------------------------------------------------------------------------------------------
    private void InizializzaComponenti()
    {

      StartPosition = FormStartPosition.CenterScreen;
      HelpButton = true;
      MaximizeBox = false;
      MinimizeBox = false;
      MinimumSize = new Size(700, 300);
      // Load is attached here rather than in InitializeComponent. CellDoubleClick is the only grid
      // event wired by the designer code.
      Load += new EventHandler(this.FrmAggiornaBf_Load);
      FormClosing += (FrmAggiornaBf_FormClosing);
      BtnFine.Click += (BtnFine_Click);

    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// INSTALLAZIONE
    /// </summary>
    //-------------------------------------------------------------------------------------
    private void InstallazioneSetup()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        #region 1) Creazione Database (solo in caso di Nuova installazione)

        // Steps 1 and 2 need the same pair of flags, so registration runs only when database
        // creation ran and succeeded.
        if (Param_NuovaInstallazione && Param_CreaDb)
        {
          if (!Step_CreazioneDatabase())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        #region 2) Registrazione (solo in caso di Nuova installazione)

        if (Param_NuovaInstallazione && Param_CreaDb && continuaEsecuzioneInstall)
        {
          if (!Step_Registrazione())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        #region 3) Copia Database (solo in caso di Aggiornamento)

        // Steps 3 and 4 are update-only, and each runs only if every earlier step that ran
        // returned true.
        if (!Param_NuovaInstallazione && Param_BackupDb && continuaEsecuzioneInstall)
        {
          if (!Step_CopiaDatabase())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        #region 4) Aggiornamento Database (solo in caso di Aggiornamento)

        if (!Param_NuovaInstallazione && Param_AggiornaDb && continuaEsecuzioneInstall)
        {
          if (!Step_AggiornaDatabase())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        #region 5) Integrazione (sia Installazione che Aggiornamento)

        if (Param_Integrazione && continuaEsecuzioneInstall)
        {
          if (!Step_Integrazione())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        #region 6) Distribuzione Aggiornamenti (solo in caso di Aggiornamento)

        // Only Param_DistribuisciAgg and the continuation flag are checked, so with the flag set
        // this also runs on a new installation.
        if (Param_DistribuisciAgg && continuaEsecuzioneInstall)
        {
          if (!Step_DistribuzioneAgg())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        #region 7) Integrazione Ditte (sia in caso di Installazione che di Aggiornamento)

        // Equivalent to Param_Integrazione && (Param_NuovaInstallazione ||
        // !Param_InstallazioneStandard). For example, an update with InstallazioneStandard true
        // skips this step, while a new installation with integration runs it whatever
        // InstallazioneStandard is.
        if (
             ((Param_NuovaInstallazione && Param_Integrazione) ||
              (!Param_NuovaInstallazione && !Param_InstallazioneStandard && Param_Integrazione)) &&
             (continuaEsecuzioneInstall)
           )
        {
          if (!Step_IntegrazioneDitte())
          {
            continuaEsecuzioneInstall = false;
          }
        }
        #endregion

        // The flag may also have been cleared inside EndProcess, which returns true even when the
        // registration it launched fails; that case ends here as a failure.
        if (continuaEsecuzioneInstall)
        {
          ClsGestioneMessaggi.GeneraErrore(this, "InstallazioneSetup", clsErrori.enumTipoErrore.OPERAZIONE_BF_TERMINATA, ClsStrutture.enumTipoErrore.AVVISO);
        }
        else
        {
          ClsGestioneMessaggi.GeneraErrore(this, "InstallazioneSetup", clsErrori.enumTipoErrore.OPERAZIONE_BF_FALLITA, ClsStrutture.enumTipoErrore.BLOCCANTE);
        }
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "InstallazioneSetup", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        // Runs after success, failure or exception, so the user can always leave through BtnFine
        // once the sequence ends.
        BtnFine.Enabled = true;
        Cursor.Current = Cursors.Default;
      }
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 1) - Creazione Database
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_CreazioneDatabase()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        // StartProcess adds the row, runs the tool and rewrites the row. If it throws, for
        // instance because the tool cannot be started, the catch reports the exception and the row
        // keeps showing the wait text.
        return (
          StartProcess(posizioneRow, string.Empty,
            PROC_CREAZIONEDATABASE_FILENAME, PROC_CREAZIONEDATABASE_OPERAZIONE,
            MSG_RISULTATO_WAIT, string.Empty
          )
        );
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_CreazioneDatabase", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      // Reached only after an exception, so a thrown step counts as a failed step.
      return false;
    }


    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 2) - Registrazione (solo in caso di Nuova Installazione)
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_Registrazione()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        // Besides step 2, this is also called from EndProcess when another tool exits with EXECUTE
        // and names the registration tool.
        return (
          StartProcess(posizioneRow, string.Empty,
            PROC_REGISTRAZIONE_FILENAME, PROC_REGISTRAZIONE_OPERAZIONE,
            MSG_RISULTATO_WAIT, string.Empty
          )
        );
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_Registrazione", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 3) - Copia Database (solo in caso di Aggiornamento)
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_CopiaDatabase()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        var exitCode = EnumExitCode.SUCCESSO;
        // Adds the row and pumps messages so it paints before the backup call blocks the UI
        // thread.
        AddPassaggioInstallazione(posizioneRow, PROC_COPIADATABASE_OPERAZIONE, MSG_RISULTATO_WAIT, string.Empty);
        Application.DoEvents();
        string errore;

        // A failed backup maps to ERRORE, so EndProcess marks the row Fallito and the sequence
        // stops. On success the exit code stays SUCCESSO, and the row reads Nessuno even if errore
        // holds text.
        if (!GestoreFramework.ClsGestioneDB.BackupDb(out errore))
        {
          exitCode = EnumExitCode.ERRORE;
        }

        return EndProcess(posizioneRow, PROC_COPIADATABASE_OPERAZIONE, errore, exitCode);
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_CopiaDatabase", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 4) - Aggiornamento Database
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_AggiornaDatabase()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        var arguments = string.Empty;
        if (Param_InstallazioneStandard)
          arguments = "/s";   // aggiornamento silente standard
        else
          arguments = "/p";		// aggiornamento silente personalizzato

        return (
          StartProcess(posizioneRow, arguments,
            PROC_AGGIORNADATABASE_FILENAME, PROC_AGGIORNADATABASE_OPERAZIONE,
            MSG_RISULTATO_WAIT, string.Empty
          )
        );
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_AggiornaDatabase", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 5) - Integrazione
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_Integrazione()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        var arguments = string.Empty;
        if (Param_InstallazioneStandard)
          arguments = "/s"; // non esiste REINSTALLA !!!!!
        else
          arguments = "/d";   // attesa estrazione di IntegraBus

        return (
          StartProcess(posizioneRow, arguments,
            PROC_INTEGRAZIONE_FILENAME, PROC_INTEGRAZIONE_OPERAZIONE,
            MSG_RISULTATO_WAIT, string.Empty
          )
        );
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_Integrazione", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 6) - Distribuzione Aggiornamenti (solo in caso di Aggiornamento)
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_DistribuzioneAgg()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        var exitCode = EnumExitCode.SUCCESSO;

        AddPassaggioInstallazione(posizioneRow, PROC_DISTRIBUZIONEAGG_OPERAZIONE, MSG_RISULTATO_WAIT, string.Empty);
        Application.DoEvents();
        string errore;

        // A failure maps to WARNING rather than ERRORE, so EndProcess returns true and the
        // sequence goes on. With a non-empty errore the row shows Avviso in navy; with an empty
        // one it shows Successo.
        if (!GestoreFramework.ClsZip.DistribuisciZipAgg(NOME_FILE_ZIP, NOME_FILE_AGGIORNAMENTI, out errore))
        {
          exitCode = EnumExitCode.WARNING;
        }

        return EndProcess(posizioneRow, PROC_DISTRIBUZIONEAGG_OPERAZIONE, errore, exitCode);
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_DistribuzioneAgg", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// STEP 7) - Integrazione Ditte
    /// </summary>
    /// <returns></returns>
    //-------------------------------------------------------------------------------------
    private bool Step_IntegrazioneDitte()
    {
      Cursor.Current = Cursors.WaitCursor;
      try
      {
        // Always silent standard mode here, whatever Param_InstallazioneStandard says.
        var arguments = "/s";    // aggiornamento silente standard

        return (
          StartProcess(posizioneRow, arguments,
            PROC_INTEGRAZIONE_DITTE_FILENAME, PROC_INTEGRAZIONE_DITTE_OPERAZIONE,
            MSG_RISULTATO_WAIT, string.Empty
          )
        );
      }
      catch (Exception er)
      {
        ClsGestioneMessaggi.GeneraErrore(this, "Step_IntegrazioneDitte", er.ToString(), ClsStrutture.enumTipoErrore.BLOCCANTE);
      }
      finally
      {
        Cursor.Current = Cursors.Default;
      }
      return false;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Aggiunge una riga nella griglia dei passaggi di installazione
    /// </summary>
    //-------------------------------------------------------------------------------------
    private void AddPassaggioInstallazione(int pos, string operazione, string risultato, string errore)
    {

      // Cell indexes 0, 1 and 2 follow the column order column1 to column3 set in
      // InitializeComponent.
      var row = new GridViewDataRowInfo(this.GridPassaggi.MasterView);
      row.Cells[0].Value = operazione;
      row.Cells[1].Value = risultato;
      row.Cells[2].Value = errore;
      // The row is inserted at pos rather than appended, and UpdatePassaggioInstallazione later
      // rewrites this same index.
      GridPassaggi.Rows.Insert(pos, row);

    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Aggiorna una riga nella griglia dei passaggi di installazione
    /// </summary>
    //-------------------------------------------------------------------------------------
    private void UpdatePassaggioInstallazione(int pos, string operazione, string risultato, string errore)
    {
      // Rewrites the row inserted for this step at the same pos, replacing the wait text with the
      // final outcome.
      GridPassaggi.Rows[pos].Cells[0].Value = operazione;
      GridPassaggi.Rows[pos].Cells[1].Style.ForeColor = Color.Black; // sempre default
      GridPassaggi.Rows[pos].Cells[1].Value = risultato;
      GridPassaggi.Rows[pos].Cells[2].Value = errore;

      // Any text other than the failure and warning constants, including Successo, is shown in
      // green.
      if (risultato == MSG_RISULTATO_KO)
      {
        GridPassaggi.Rows[pos].Cells[1].Style.ForeColor = Color.Red;
      }
      else if (risultato == MSG_RISULTATO_WARNING)
      {
        GridPassaggi.Rows[pos].Cells[1].Style.ForeColor = Color.Navy;
      }
      else
      {
        GridPassaggi.Rows[pos].Cells[1].Style.ForeColor = Color.Green;
      }
      // Advances the shared index, not pos. Callers always pass posizioneRow, so the next step
      // inserts just below. A registration started from EndProcess therefore gets its own row
      // after the one just closed.
      posizioneRow++;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Decodifica il messaggio di errore
    /// </summary>
    //-------------------------------------------------------------------------------------
    private string DecodificaErrore(string processError)
    {
      string tmpErrore = null;
      // Null or empty output yields null. Otherwise every "$$" is removed and the result is
      // trimmed, so "$$Errore$$\r\n" becomes "Errore", while output made only of "$$" becomes
      // empty and counts as no message in EndProcess.
      if (processError != null && processError.Length > 0)
      {
        tmpErrore = processError.Replace("$$", "").Trim();
      }
      return tmpErrore;
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Controlla l'esito della procedura di installazione
    /// </summary>
    //-------------------------------------------------------------------------------------
    private enum EnumExitCode
    {
      /// <summary>
      /// Values are compared with tool exit codes after the sbyte cast in StartProcess. ANNULLATO
      /// counts as a failure only when the tool also wrote output.
      /// </summary>
      ANNULLATO = 0,
      SUCCESSO = 1,
      ERRORE = -1,
      WARNING = -2,
      EXECUTE = -3 // uscita condizionata, prosegue con passaggio successivo
    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Lancio del processo con cattura dell'uscita (exit code)
    /// </summary>
    //-------------------------------------------------------------------------------------
    private bool StartProcess(int posizione, string arguments, string fileName, string operazione, string risultato, string errore)
    {

      var exitCode = EnumExitCode.SUCCESSO;
      string processError = null;
      bool esito = false;

      // The row shows the wait text while the tool runs; EndProcess replaces it when the tool
      // exits.
      AddPassaggioInstallazione(posizione, operazione, risultato, errore);

      // UseShellExecute must be false for standard output to be redirected. FileName is a bare
      // executable name with no directory.
      var processStartInfo = new ProcessStartInfo
      {
        CreateNoWindow = true,
        UseShellExecute = false,
        FileName = fileName,
        WindowStyle = ProcessWindowStyle.Hidden,
        RedirectStandardOutput = true
      };

      // An empty string leaves Arguments unset, so the tool starts with no arguments.
      if (arguments != string.Empty)
      {
        processStartInfo.Arguments = arguments;
      }

      using (var processHandle = Process.Start(processStartInfo))
      {
        // One message pump so the new row paints. After that the UI thread blocks until the tool
        // exits.
        Application.DoEvents();
        // All of standard output becomes the detail message. Reading it to the end before
        // WaitForExit keeps the child from blocking on a full pipe while this thread waits.
        processError = DecodificaErrore(processHandle.StandardOutput.ReadToEnd());
        processHandle.WaitForExit();
        // Only the low byte survives, sign-extended. For example 255 becomes -1 (ERRORE), 254
        // becomes -2 (WARNING), 253 becomes -3 (EXECUTE) and 256 becomes 0 (ANNULLATO). A code
        // such as 2 yields an undefined enum value, which EndProcess treats as success.
        exitCode = (EnumExitCode)(sbyte)(processHandle.ExitCode); // Unix passes the exit code on as one byte (-1 as 255)
        esito = EndProcess(posizione, operazione, processError, exitCode);
      }

      return esito;

    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Fine del processo di Installazione
    /// </summary>
    //-------------------------------------------------------------------------------------
    private bool EndProcess(int posizione, string operazione, string processError, EnumExitCode exitCode)
    {

      // The literal 0 here is ANNULLATO. For example, exit 0 with output "Errore" gives Fallito,
      // ERRORE fails with or without output, and exit 0 with no output falls through to Successo.
      if (
            ((processError != null && processError.Length > 0) && (exitCode == 0)) ||
            (exitCode == EnumExitCode.ERRORE)
         )
      {
        UpdatePassaggioInstallazione(posizione, operazione, MSG_RISULTATO_KO, processError ?? string.Empty);
        return false;
      }

      // A warning is shown only when the tool also wrote text; WARNING with empty output reads
      // Successo.
      if (
          (processError != null && processError.Length > 0) &&
          (exitCode == EnumExitCode.WARNING)
         )
      {
        UpdatePassaggioInstallazione(posizione, operazione + "...completato", MSG_RISULTATO_WARNING, processError);
      }
      else
      {
        // Covers every other combination, including SUCCESSO with output, EXECUTE and undefined
        // codes; any output is replaced by Nessuno in the detail cell.
        UpdatePassaggioInstallazione(posizione, operazione + "...completato", MSG_RISULTATO_OK, "Nessuno");
      }

      // EXECUTE - prosegue con ulteriore esecuzione esecutando la procedura indicata, 28/08/2014
      if ((processError != null && processError.Length > 0) &&
           (exitCode == EnumExitCode.EXECUTE) &&
           processError.ToLower().Equals(PROC_REGISTRAZIONE_FILENAME.ToLower()))
      {
        processError = string.Empty;
        // Runs only for EXECUTE when the decoded output matches the registration tool name,
        // ignoring case. The registration gets its own row. If it fails, only the shared flag is
        // cleared, because this method still returns true below.
        if (!Step_Registrazione())
        {
          continuaEsecuzioneInstall = false;
        }
      }

      // True means the step did not fail; a warning or an EXECUTE outcome also counts as success
      // to the caller.
      return true;

    }

    //-------------------------------------------------------------------------------------
    /// <summary>
    /// Rilascia le risorse utilizzate
    /// </summary>
    //-------------------------------------------------------------------------------------
    protected override void Dispose(bool disposing)
    {
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Windows Form Designer generated code

    /// <summary>
    /// Builds the grid with columns column1 to column3 (Operazione, Risultato, Dettaglio). Their
    /// order matches the cell indexes used by the row methods, and the third column's name is the
    /// one the double-click handler tests.
    /// </summary>
    private void InitializeComponent()
    {
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn1 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn2 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      Telerik.WinControls.UI.GridViewTextBoxColumn gridViewTextBoxColumn3 = new Telerik.WinControls.UI.GridViewTextBoxColumn();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmAggiornaBf));
      this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
      this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
      this.GridPassaggi = new Telerik.WinControls.UI.RadGridView();
      this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
      this.BtnFine = new Telerik.WinControls.UI.RadButton();
      ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
      this.radSplitContainer1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
      this.splitPanel1.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.GridPassaggi)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.GridPassaggi.MasterTemplate)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
      this.splitPanel2.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.BtnFine)).BeginInit();
      ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
      this.SuspendLayout();
      // 
      // radSplitContainer1
      // 
      this.radSplitContainer1.Controls.Add(this.splitPanel1);
      this.radSplitContainer1.Controls.Add(this.splitPanel2);
      this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
      this.radSplitContainer1.Location = new System.Drawing.Point(0, 0);
      this.radSplitContainer1.Name = "radSplitContainer1";
      this.radSplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
      this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
      this.radSplitContainer1.Size = new System.Drawing.Size(692, 266);
      this.radSplitContainer1.TabIndex = 5;
      this.radSplitContainer1.TabStop = false;
      this.radSplitContainer1.Text = "radSplitContainer1";
      // 
      // splitPanel1
      // 
      this.splitPanel1.Controls.Add(this.GridPassaggi);
      this.splitPanel1.Location = new System.Drawing.Point(0, 0);
      this.splitPanel1.Name = "splitPanel1";
      this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
      this.splitPanel1.Size = new System.Drawing.Size(692, 213);
      this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3610039F);
      this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 187);
      this.splitPanel1.TabIndex = 0;
      this.splitPanel1.TabStop = false;
      this.splitPanel1.Text = "Panel_Griglia";
      // 
      // GridPassaggi
      // 
      this.GridPassaggi.Dock = System.Windows.Forms.DockStyle.Fill;
      this.GridPassaggi.Location = new System.Drawing.Point(0, 0);
      // 
      // 
      // 
      this.GridPassaggi.MasterTemplate.AllowAddNewRow = false;
      this.GridPassaggi.MasterTemplate.AllowColumnReorder = false;
      this.GridPassaggi.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
      gridViewTextBoxColumn1.HeaderText = "Operazione";
      gridViewTextBoxColumn1.Name = "column1";
      gridViewTextBoxColumn1.Width = 290;
      gridViewTextBoxColumn2.HeaderText = "Risultato";
      gridViewTextBoxColumn2.MaxWidth = 100;
      gridViewTextBoxColumn2.Name = "column2";
      gridViewTextBoxColumn2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter;
      gridViewTextBoxColumn2.Width = 100;
      gridViewTextBoxColumn3.HeaderText = "Dettaglio";
      gridViewTextBoxColumn3.Multiline = true;
      gridViewTextBoxColumn3.Name = "column3";
      gridViewTextBoxColumn3.Width = 283;
      gridViewTextBoxColumn3.WrapText = true;
      this.GridPassaggi.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            gridViewTextBoxColumn1,
            gridViewTextBoxColumn2,
            gridViewTextBoxColumn3});
      this.GridPassaggi.MasterTemplate.EnableGrouping = false;
      this.GridPassaggi.Name = "GridPassaggi";
      this.GridPassaggi.ReadOnly = true;
      this.GridPassaggi.Size = new System.Drawing.Size(692, 213);
      this.GridPassaggi.TabIndex = 1;
      this.GridPassaggi.Text = "radGridView1";
      this.GridPassaggi.ThemeName = "ThemeBF";
      this.GridPassaggi.CellDoubleClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.GridPassaggi_CellDoubleClick);
      // 
      // splitPanel2
      // 
      this.splitPanel2.Controls.Add(this.BtnFine);
      this.splitPanel2.Location = new System.Drawing.Point(0, 216);
      this.splitPanel2.Name = "splitPanel2";
      this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
      this.splitPanel2.Size = new System.Drawing.Size(692, 50);
      this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3610039F);
      this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 50);
      this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 50);
      this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -187);
      this.splitPanel2.TabIndex = 1;
      this.splitPanel2.TabStop = false;
      this.splitPanel2.Text = "Panel_Pulsanti";
      // 
      // BtnFine
      // 
      this.BtnFine.Location = new System.Drawing.Point(550, 13);
      this.BtnFine.Name = "BtnFine";
      this.BtnFine.Size = new System.Drawing.Size(130, 24);
      this.BtnFine.TabIndex = 2;
      this.BtnFine.Text = "&Fine";
      // 
      // FrmAggiornaBf
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(692, 266);
      this.Controls.Add(this.radSplitContainer1);
      this.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F, System.Drawing.FontStyle.Bold);
      this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
      this.MaximizeBox = false;
      this.MinimizeBox = false;
      this.MinimumSize = new System.Drawing.Size(700, 300);
      this.Name = "FrmAggiornaBf";
      // 
      // 
      // 
      this.RootElement.ApplyShapeToControl = true;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
      this.Text = "BUSINESS FILE";
      this.ThemeName = "ThemeBF";
      ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
      this.radSplitContainer1.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
      this.splitPanel1.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.GridPassaggi.MasterTemplate)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.GridPassaggi)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
      this.splitPanel2.ResumeLayout(false);
      ((System.ComponentModel.ISupportInitialize)(this.BtnFine)).EndInit();
      ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
      this.ResumeLayout(false);

    }

    #endregion

  }
}
