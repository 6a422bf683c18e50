/*
 * Lists mail parameter records in a grid, where the user can tick rows to delete or process, and
 * opens a dialog to create or edit a record. The flag passed to the constructor picks the mode.
 * Administrator archive mode loads all records, hides the processing and company buttons and
 * leaves only the selection column editable. The other mode loads records by company. Load applies
 * the button rules, binds the grid through LoadGriglia and restores the saved form size, and
 * FormClosed stores the size under the same key. Every action that changes data calls LoadGriglia
 * again. Errors are reported through GeneraErrore rather than thrown.
 */
using System;
using System.Windows.Forms;
using UtilityInterfaccia;
using GestoreFramework;
using System.Linq;
using Utility;
using TelerikWinFormGriglie.Properties;
using Telerik.WinControls.UI;
using GestoreFiles;
using System.IO;
using GestoreMessaggi;



namespace TelerikWinFormGriglie
{
	public partial class frm_ImpostazionePecMail : TelerikBase
	{
		private const string NomeClasse = "frm_ImpostazionePecMail";
		/// <summary>
		/// Fixed for the form's lifetime; read by Load, LoadGriglia and the cell edit guard.
		/// </summary>
		private bool bGestioneAmministratore;
		/// <summary>
		/// Replaced on each LoadGriglia and bound to the grid. btnElimina and btnElabora declare
		/// locals with the same name that shadow this field.
		/// </summary>
		private ClsMail_Parametri_Collection mittentiColl;
		/// <summary>
		/// Persists the form width and height per login under the key "FORM_IMPOSTAZIONI_PEC_MAIL".
		/// </summary>
		public ClsRecent rec = new ClsRecent();		

		/// <summary>
		/// Exceptions from InitializeComponent are reported, so the form can still be constructed
		/// after a failure.
		/// </summary>
		public frm_ImpostazionePecMail(bool _bGestioneAmministratore)
		{
			NomeMetodo = NomeClasse;
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				InitializeComponent();
				bGestioneAmministratore = _bGestioneAmministratore;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}
		}		

		void frm_ImpostazionePecMail_Load(object sender, EventArgs e)
		{
			NomeMetodo = "frm_ImpostazionePecMail_Load";
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				// Create, edit and delete stay enabled only when the user is an administrator and
				// the form was opened in administrator mode. An administrator who opens the form
				// in company mode gets them disabled.
				if (!ClsFramework.IsAmministratore || !bGestioneAmministratore)
				{
					btnElimina.Enabled = false;
					btnEdit.Enabled = false;
					btnNuovo.Enabled = false;
				}

				if (bGestioneAmministratore)
				{
					btnElabora.Enabled = false;
					btnCambioDitta.Enabled = false;
					btnElabora.Visibility= Telerik.WinControls.ElementVisibility.Hidden;
					btnCambioDitta.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
					this.Text = "ARCHIVIAZIONE PEC E-MAIL";
				}
			
				LoadGriglia();

				int iw = 0, ih = 0;
				// The size is restored only when GetRecent returns true. Otherwise the size set in
				// InitializeComponent is kept.
				if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL", out iw, out ih))
				{
					this.Width = iw;
					this.Height = ih;
					this.CenterToScreen();
				}
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}
		}

		private void LoadGriglia()
		{
			NomeMetodo = "frm_ImpostazionePecMail_Load";
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				// The lookup lists for the combo columns and the date formats are set before the
				// grid's DataSource is assigned.
				GridViewComboBoxColumn categoriaCol = (GridViewComboBoxColumn)grdMittenti.Columns["Categoria"];
				categoriaCol.Width = 200;
				categoriaCol.WrapText = true;
				categoriaCol.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

				GridViewComboBoxColumn ditteCol = (GridViewComboBoxColumn)grdMittenti.Columns["CodiceDitta"];
				ditteCol.Width = 100;
				ditteCol.WrapText = true;
				ClsDitte testateCollection = new ClsDitte();
				ditteCol.DataSource = testateCollection.GetAllCollection();

				GridViewDateTimeColumn FineAggCol = (GridViewDateTimeColumn)grdMittenti.Columns["DataFineRecupero"];
				FineAggCol.FormatString = "{0:dd/MM/yyyy}";
				FineAggCol.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
				FineAggCol.CustomFormat = "dd/MM/yyyy";
				GridViewDateTimeColumn UltAggCol = (GridViewDateTimeColumn)grdMittenti.Columns["DataUltimoAggiornamento"];
				UltAggCol.FormatString = "{0:dd/MM/yyyy}";
				UltAggCol.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
				UltAggCol.CustomFormat = "dd/MM/yyyy";

				// Administrator mode reads every record. Otherwise the by-company query is used.
				if (bGestioneAmministratore)
				{
					mittentiColl = ClsMail_Parametri.GetAllCollection();
				}
				else
				{
					mittentiColl = ClsMail_Parametri.GetAllCollectionByDitta();
				}

				grdMittenti.DataSource = mittentiColl;
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}
		}



		void frm_ImpostazionePecMail_FormClosed(object sender, FormClosedEventArgs e)
		{
			NomeMetodo = "frm_ImpostazionePecMail_FormClosed";
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL", this.Width, this.Height);
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.nonrilevante);
			}
		}

		private void btnSelectAll_Click(object sender, EventArgs e)
		{
			cambiaSeleziona(true);
		}

		private void btnDeselezionaTutti_Click(object sender, EventArgs e)
		{
			cambiaSeleziona(false);
		}

		private void cambiaSeleziona(Boolean bSelezione)
		{
			try
			{
				// Sets the selection cell on every row. Any exception is swallowed, so a failure
				// part way leaves the earlier rows changed and shows no message.
				for (int i = 0; i < grdMittenti.Rows.Count; i++)
					grdMittenti.Rows[i].Cells["Selezionata"].Value = bSelezione;
			}
			catch (Exception)
			{
			}
		}

		private void btnChiudi_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private void btnElimina_Click(object sender, EventArgs e)
		{
			NomeMetodo = NomeClasse;
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				// Commits a pending checkbox edit so the loop below reads its current value.
				grdMittenti.EndEdit();

				ClsMail_Parametri_Collection mittentiColl = new ClsMail_Parametri_Collection();

				foreach (GridViewRowInfo tm in grdMittenti.Rows)
				{
					bool bSelected = false;
					// A null cell counts as unselected. Otherwise the value goes through ToString
					// and TryParse, so anything that does not parse as a boolean also stays false.
					if (tm.Cells["Selezionata"].Value != null)
					{
						bool.TryParse(tm.Cells["Selezionata"].Value.ToString(), out bSelected);

						if (bSelected)
						{
							mittentiColl.Add(((ClsMail_Parametri)tm.DataBoundItem));
						}

					}
				}

				// When no row is ticked, an error message is shown and the method returns without
				// reloading.
				if (mittentiColl.Count > 0)
				{
					// The confirmation shows the number of selected records, and any answer other
					// than yes aborts before anything is deleted.
					if (clsMessaggioCustom.showOptionSiNo(Utility.clsErrori.enumTipoErrore.DatiPECDaEliminare, mittentiColl.Count.ToString()) != ClsGestioneMessaggi.DialogResultBF.sì)
					{
						return;
					}

					string errori = "";
					foreach (ClsMail_Parametri testata in mittentiColl)
					{
						// Each failed delete is reported on its own and the loop continues, and
						// the grid is reloaded afterwards even if some deletes failed.
						if (!testata.Delete(out errori))
							ClsGestioneMessaggi.GeneraErrore(this, errMessage, errori, ClsStrutture.enumTipoErrore.generico);
					}
				}
				else
				{
					ClsGestioneMessaggi.GeneraErrore(this, errMessage, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.programmazioneDefaultEsistente), ClsStrutture.enumTipoErrore.generico);
					return;
				}

				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}
		}

		private void btnElabora_Click(object sender, EventArgs e)
		{
			ClsMail_Parametri_Collection mittentiColl = new ClsMail_Parametri_Collection();
			NomeMetodo = NomeClasse;
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				grdMittenti.EndEdit();

				foreach (GridViewRowInfo tm in grdMittenti.Rows)
				{
					bool bSelected = false;

					if (tm.Cells["Selezionata"].Value != null)
					{
						bool.TryParse(tm.Cells["Selezionata"].Value.ToString(), out bSelected);

						if (bSelected)
						{
							mittentiColl.Add(((ClsMail_Parametri)tm.DataBoundItem));						
						}

					}

				}

				// An empty selection is passed to ReadMailPec as null instead of as an empty
				// collection.
				if (mittentiColl.Count == 0)
					mittentiColl = null;

				string strDataOra = "";
				string strDataOra2 = "";

				ClsHelper.GetDataCompleta(ref strDataOra, ref strDataOra2);
				// Slashes become underscores and colons are removed so the timestamp can be part
				// of the log file name.
				strDataOra = strDataOra.Replace("/", "_").Replace(":", "");
				string pathLogfile = "ErroriStartBatch_" + strDataOra + ".txt";

				string NomePath;
				String Logfile = "";
				string strErrGen = "";

				NomePath = Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);
				Logfile = "";
				string strErrore = "";


				// Both outcomes write the text that ReadMailPec accumulated in Logfile to the same
				// file in the log folder, and only the header line differs. A failure returns
				// early, but the return happens after the log is written.
				if (!clsArchiviaEmailPec.ReadMailPec(NomePath, "I", null, null, 0, mittentiColl, ref Logfile, ref strErrore))
				{
					Logfile = "LOG ELABORAZIONE BATCH TERMINATA IN ERRORE" + Environment.NewLine + strDataOra + Environment.NewLine + Logfile;
					ClsGestoreFiles.ScriviFile(NomePath, pathLogfile, Logfile, true, ref strErrGen);
					return;
				}

				Logfile = "LOG ELABORAZIONE BATCH " + Environment.NewLine + strDataOra + Environment.NewLine + Logfile;
				ClsGestoreFiles.ScriviFile(NomePath, pathLogfile, Logfile, true, ref strErrGen);
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}

		}

		private void grdMittenti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
		{
			// Only the selection, recovery end date and recovery days columns can be edited.
			// Administrator mode then cancels editing of all columns except selection.
			if (e.Column.Name != "Selezionata" && e.Column.Name != "DataFineRecupero" && e.Column.Name != "NumeroGiorniRecuperoEmail")
				e.Cancel = true;

            if (bGestioneAmministratore == true && e.Column.Name != "Selezionata") {
                e.Cancel = true;
            }
        }

		private void btnNuovo_Click(object sender, EventArgs e)
		{
			NomeMetodo = "btnNuovo_Click";
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				// A new empty record goes to the dialog, and the grid is reloaded after the dialog
				// closes whatever the outcome.
				ClsMail_Parametri oMail_Parametri = new ClsMail_Parametri();

				var frm = new frmImpostazioniPecGestione(oMail_Parametri);
				frm.ShowDialog();
				frm.Dispose();

				LoadGriglia();
			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}
		}

		private void btnEdit_Click(object sender, EventArgs e)
		{
			NomeMetodo = "btnNuovo_Click";
			string errMessage = GetChiamante(NomeClasse, NomeMetodo);
			try
			{
				// Edits the record bound to the current row, and does nothing when the grid has no
				// rows or that row has no bound record.
				if (grdMittenti.Rows.Count() > 0 && (ClsMail_Parametri)grdMittenti.CurrentRow.DataBoundItem != null)
				{
					var frm = new frmImpostazioniPecGestione((ClsMail_Parametri)grdMittenti.CurrentRow.DataBoundItem);
					frm.ShowDialog();
					LoadGriglia();
					frm.Dispose();
				}

			}
			catch (Exception ex)
			{
				ClsGestioneMessaggi.GeneraErrore(this, errMessage, ex.ToString(), ClsStrutture.enumTipoErrore.generico);
			}
		}
      

		/// <summary>
		/// Reloads the grid after the company dialog closes, so the list is fetched again with the
		/// same mode.
		/// </summary>
		private void btnCambioDitta_Click(object sender, EventArgs e) {
			frm_CambioDitta frmCambioDitta = new frm_CambioDitta();
			frmCambioDitta.ShowDialog();
			frmCambioDitta.Dispose();
			LoadGriglia();
		}
	}
}
