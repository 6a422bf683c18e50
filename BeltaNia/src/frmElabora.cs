/*
 * Runs ngen.exe from a chosen runtime folder to install or uninstall native images for a fixed
 * list of assemblies and executables in a chosen folder. On load the form sets default options and
 * fills the list. Clicking Avvia clears the log and calls Elabora, which starts one hidden ngen
 * process per entry, waits for it to finish and appends the command line to the log. Annulla
 * closes the form.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;

namespace BeltaNia
{
	public partial class FrmElabora: TelerikBase
	{
		/// <summary>
		/// Filled by InizializzaComponenti. Each entry is a file name that Elabora appends to the
		/// business-file folder, and ngen runs in this order.
		/// </summary>
		public List<string> assemblies = new List<string>();
		/// <summary>
		/// Also used as the form's Name in the designer code and as the class name in error
		/// reports.
		/// </summary>
		private const string NomeClasse = "FrmElabora";

		public FrmElabora()
		{
			InitializeComponent();
		}

		private void FrmElabora_Load(object sender, EventArgs e)
		{
			InizializzaComponenti();
		}

		private void BtnAnnulla_Click(object sender, EventArgs e)
		{
			Close();
		}

		private void BtnAvvia_Click(object sender, EventArgs e)
		{
			// Elabora restores the default cursor in its finally block. Because each ngen run is
			// awaited on the UI thread, the form does not respond until the whole list is done.
			Cursor.Current = Cursors.WaitCursor;
			txtLogMultiRiga.Clear();
			Elabora();
		}

		private void InizializzaComponenti()
		{
			opInstall.IsChecked = true;
			ckQueue.Checked = false;
			ckNodependencies.Checked = false;

			opX86.IsChecked = true;
			// Defaults: the business-file folder is the working directory, and the framework
			// folder is the directory of the running runtime.
			txtPathBusinessFile.Text = Directory.GetCurrentDirectory();
			txtPathCartellaFramework.Text = RuntimeEnvironment.GetRuntimeDirectory();

			txtLogMultiRiga.Clear();

			//Librerie di terze parti
			assemblies.Add("Telerik.WinControls.dll");
			assemblies.Add("Telerik.WinControls.UI.dll");
			assemblies.Add("Telerik.WinControls.UI.Design.dll");
			assemblies.Add("TelerikCommon.dll");
			assemblies.Add("TelerikData.dll");
			assemblies.Add("RadControlSpy.dll");
			assemblies.Add("QuickStart.dll");
			assemblies.Add("TelerikWinFormGriglie.dll");
			assemblies.Add("Telerik.WinControls.GridView.dll");
			assemblies.Add("Telerik.WinControls.RadChart.dll");
			assemblies.Add("Telerik.WinControls.RadDock.dll");
			assemblies.Add("Telerik.WinControls.RadMarkupEditor.dll");
			assemblies.Add("Telerik.WinControls.Scheduler.dll");
			assemblies.Add("Telerik.WinControls.Themes.Aqua.dll");
			assemblies.Add("Telerik.WinControls.Themes.Breeze.dll");
			assemblies.Add("Telerik.WinControls.Themes.Desert.dll");
			assemblies.Add("Telerik.WinControls.Themes.HighContrastBlack.dll");
			assemblies.Add("Telerik.WinControls.Themes.Office2007Black.dll");
			assemblies.Add("Telerik.WinControls.Themes.Office2007Silver.dll");
			assemblies.Add("Telerik.WinControls.Themes.Office2010Black.dll");
			assemblies.Add("Telerik.WinControls.Themes.Office2010Blue.dll");
			assemblies.Add("Telerik.WinControls.Themes.Office2010Silver.dll");
			assemblies.Add("Telerik.WinControls.Themes.TelerikMetro.dll");
			assemblies.Add("Telerik.WinControls.Themes.TelerikMetroBlue.dll");
			assemblies.Add("Telerik.WinControls.Themes.Windows7.dll");

			//Librerie di BF che possono fare da client
			assemblies.Add("InfoProdottoBF.dll");
			assemblies.Add("BF_Twain.dll");
			assemblies.Add("UtilityInterfaccia.dll");
			assemblies.Add("SelmeNix.dll");
			assemblies.Add("GestoreBF.dll");
			assemblies.Add("GestoreArchSost.dll");
			assemblies.Add("Framework.dll");
			assemblies.Add("AccessoDB.dll");
			assemblies.Add("Utility.dll");
			assemblies.Add("BEHHCRAR.dll");
			assemblies.Add("BNHHNTSP.dll");
			assemblies.Add("VelnoZo.dll");
			assemblies.Add("VelneNex.dll");
			assemblies.Add("IntegrazioneSdk.dll");
			assemblies.Add("PelvoVia.dll");
			assemblies.Add("GestoreFiles.dll");
			assemblies.Add("Login.dll");
			assemblies.Add("GestoreMessaggi.dll");
			assemblies.Add("OutlookBusinessFile.dll");
			assemblies.Add("UtilityOutlook.dll");
			assemblies.Add("ZalvoLia.dll");
			assemblies.Add("ChilkatWrapper.dll");
			assemblies.Add("Alias.Braviro.WSG.COMProxy.dll");
			assemblies.Add("ChilkatDotNet2.dll");
			assemblies.Add("NTSConvPdf.dll");

			//Eseguibili di BF
			assemblies.Add("BusinessFile.exe");
			assemblies.Add("AlneNex.exe");
			assemblies.Add("TorleLio.exe");
			assemblies.Add("VELTADEX_ImportFE.exe");
			assemblies.Add("VELTADEX_BackUp.exe");
			assemblies.Add("TorroTia.exe");
			assemblies.Add("ElroZo.exe");
			assemblies.Add("RegistrazioneBF.exe");
			assemblies.Add("PRIRITOR_AggiornamentoTabelleBase.exe");
			assemblies.Add("CreaDataBaseBF.exe");
			assemblies.Add("LanviRa.exe");
			assemblies.Add("AggiornaDataBaseBF.exe");
			assemblies.Add("Manager.exe");
			assemblies.Add("PRIRITOR_Fe_ControllaNotifiche.exe");
			assemblies.Add("DraraNex.exe");
			assemblies.Add("VELTADEX_ExportDocumenti.exe");
		}

		private void Elabora()
		{
			const string DescrizioneMetodo = "Elabora";

			string install = string.Empty;
			string installaPerPiattaforma = string.Empty;
			const string Queue = " /queue:3";
			const string NoDependencies = " /NoDependencies";
			string comando = string.Empty;

			try
			{
				foreach(string assemblyVariabile in assemblies)
				{
					ProcessStartInfo startInfo = new ProcessStartInfo();

					startInfo.CreateNoWindow = true;
					startInfo.UseShellExecute = false;
					// The path is plain concatenation, so the folder text must end with a
					// directory separator, as the runtime-directory default does.
					startInfo.FileName = txtPathCartellaFramework.Text + "ngen.exe";
					startInfo.WindowStyle = ProcessWindowStyle.Hidden;

					//Comando quale: install | uninstall
					if(opInstall.IsChecked)
					{
						install = "install";
					}
					else
					{
						install = "uninstall";
					}

					//Parametri della riga di comando per la piattaforma a non dipendenza
					installaPerPiattaforma = string.Empty;
					// Both boxes checked gives " /queue:3 /NoDependencies"; neither gives an empty
					// string. The reset just above stops values from carrying over between
					// entries.
					if(ckQueue.Checked)
					{
						installaPerPiattaforma = Queue;
					}
					if(ckNodependencies.Checked)
					{
						installaPerPiattaforma += NoDependencies;
					}

					// Example: Install checked, folder C:\BF, entry Utility.dll and only Queue
					// checked gives: install "C:\BF\Utility.dll" /queue:3 /silent. Only the file
					// path is quoted.
					startInfo.Arguments = install + " \"" + txtPathBusinessFile.Text + "\\" + assemblyVariabile + "\"" + installaPerPiattaforma + " /silent";

					// WaitForExit keeps the runs one at a time. The exit code is not read, so the
					// log shows only that a command ran, not whether it succeeded.
					using(Process exeProcess = Process.Start(startInfo))
					{
						//attendo che si chiuda il comando ngen
						exeProcess.WaitForExit();
						comando = startInfo.FileName + " " + startInfo.Arguments;

						ScriviLog(comando);
					}
				}
			}
			catch(Exception exceSh)
			{
				// The first exception ends the loop, so the entries after the failing one are not
				// processed.
				ClsGestioneMessaggi.GeneraErrore(NomeClasse, DescrizioneMetodo, exceSh.ToString(), ClsStrutture.enumTipoErrore.Eccezione);
			}
			finally
			{
				Cursor.Current = Cursors.Default;
			}
		}

		private void ScriviLog(string comando)
		{
			// Each log entry is a local timestamp, the full command line and a blank line.
			txtLogMultiRiga.AppendText(DateTime.Now + " " + comando + Environment.NewLine + Environment.NewLine);
		}
	}
}
