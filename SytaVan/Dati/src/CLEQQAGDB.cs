/*
 * Finds SQL scripts embedded as manifest resources in the assembly that holds CLDQQAGDB, sorts
 * them by name and sorts them into three groups by the "_arcproc", "_azienda" and "_programmi"
 * markers in the name. AggiornaDatabase clears the groups and calls ElaboraScript. ElaboraScript
 * keeps only the azienda scripts whose trailing number is above the stored progressive, applies
 * the groups through oCldAgdb, then hands back the progressives read afterwards. Init must succeed
 * first, because it sets oCldAgdb and creates oCleBfut, which is used to show messages. On
 * exceptions each public method either rethrows an NTSException or raises a remote event and
 * returns false, as CLN__STD.GestErrorCallThrow decides.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace SytaVan
{
	public class CLEQQAGDB : CLE__BASE
	{
		/// <summary>
		/// Data layer set in Init by casting ocldBase; every database read and script run in this
		/// class goes through it.
		/// </summary>
		public CLDQQAGDB oCldAgdb;

		/// <summary>
		/// Created by IstanziaObjUtilityIntegrazione during Init; ElaboraScript and
		/// ControllaVersioneDll call GestMessaggi on it, so Init must have succeeded before they
		/// run.
		/// </summary>
		public CLEQQBFUT oCleBfut = null;

		/// <summary>
		/// These lists hold resource names, not SQL text, and are refilled on each AggiornaDatabase
		/// call.
		/// </summary>
		public List<string> strScriptSQLArcProc = new List<string>();
		public List<string> strScriptSQLAzienda = new List<string>();
		public List<string> strScriptSQLProgrammi = new List<string>();

		public CLEQQAGDB()
		{
		}

		public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bRemoting, string strRemoteServer, string strRemotePort)
		{
			// Only the base placeholder name is swapped before base.Init runs, so a different name
			// already set on the entity is kept.
			if (string.CompareOrdinal(strNomeDal ?? "", "BD__BASE") == 0)
			{
				strNomeDal = "BDQQAGDB";
			}
			base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort);

			// The cast expects base.Init to have built a CLDQQAGDB; any other type makes it throw
			// InvalidCastException.
			oCldAgdb = (CLDQQAGDB) ocldBase;
			oCldAgdb.Init(oApp);

			if (!IstanziaObjUtilityIntegrazione())
			{
				return false;
			}

			return true;
		}

		public virtual bool IstanziaObjUtilityIntegrazione()
		{
			bool functionReturnValue = false;

			string strError = "";
			object objCLE__BASEN = null;

			try
			{
				// An existing instance is reused, so repeated calls do not create a second helper.
				if (!(oCleBfut == null))
				{
					return true;
				}
				if (!CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEQQAGDB", "BEQQBFUT", ref objCLE__BASEN, ref strError, false, "", ""))
				{
					object oThis = this;
					throw new NTSException(oApp.Tr(ref oThis, 128607611686875000L, "ERRORE in fase di creazione Entity:" + Environment.NewLine + "|" + strError + "|"));
				}
				oCleBfut = (CLEQQBFUT) objCLE__BASEN;

				// Removing the handler before adding it keeps a single subscription even if this
				// code runs again on the same instance.
				oCleBfut.RemoteEvent -= GestisciEventiEntityBfut;
				oCleBfut.RemoteEvent += GestisciEventiEntityBfut;

				// On a failed Init the handler is detached and the field cleared, so the next call
				// starts from scratch.
				if (! oCleBfut.Init(ref oApp, ref oScript, ref oCleComm, "", false, "", ""))
				{
					oCleBfut.RemoteEvent -= GestisciEventiEntityBfut;
					oCleBfut = null;
					return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				// With call-throw set the error propagates as NTSException; otherwise it is raised
				// as a remote event and the method falls through to return false.
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs evento = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evento);
			}
			return functionReturnValue;
		}

		public virtual void GestisciEventiEntityBfut(object sender, ref NTSEventArgs e)
		{
			// Events raised by the helper entity are passed on unchanged to this entity's own
			// listeners.
			ThrowRemoteEvent(ref e);
		}

		public virtual bool AggiornaDatabase(ref int lProgAzienda, ref int lProgProgrammi)
		{
			bool functionReturnValue = false;

			try
			{
				// Clearing first stops names collected in an earlier run from being applied again.
				strScriptSQLArcProc.Clear();
				strScriptSQLAzienda.Clear();
				strScriptSQLProgrammi.Clear();
				functionReturnValue = ElaboraScript(ref lProgAzienda, ref lProgProgrammi);
			}
			catch (Exception ex)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs evento = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evento);
			}
			return functionReturnValue;
		}

		public virtual bool VerificaVersioneDll(string strNomeDll, string strVersioneDll, ref string strNuovaVersioneDll, ref bool bEseguiRiavvio)
		{
			bool functionReturnValue = false;

			try
			{
				functionReturnValue = ControllaVersioneDll(strNomeDll, strVersioneDll, ref strNuovaVersioneDll, ref bEseguiRiavvio);
			}
			catch (Exception ex)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs evento = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evento);
			}
			return functionReturnValue;
		}

		public virtual bool EsportaScriptSQL()
		{
			bool functionReturnValue = false;
			// Folder name created under oApp.AscDir; each exported script is written there under
			// its full resource name.
			const string sPathEsportazione = "BNQQAGDB_ExportScriptSQL";

			Assembly tAssembly;
			List<string> listElementi = new List<string>();
			string percorsoEsportazione = Path.Combine(oApp.AscDir, sPathEsportazione);

			try
			{
				tAssembly = GetAssemblyByName("BDQQAGDB");
				var resources = tAssembly.GetManifestResourceNames();
				foreach (var resource in resources)
				{
					listElementi.Add(resource);
				}
				// Sorting by name fixes the order of export and of later application within each
				// group.
				listElementi.Sort();

				if (! Directory.Exists(percorsoEsportazione))
				{
					Directory.CreateDirectory(percorsoEsportazione);
				}

				for (int i = 0; i <= listElementi.Count - 1; i++)
				{
					string nomeStream = listElementi.ToArray()[i].ToString();
					// The "_arcproc" test comes first, so a name that matches more than one marker
					// lands in the earliest matching branch.
					if (nomeStream.EndsWith(".sql") && nomeStream.Contains("_arcproc"))
					{
						var stream = tAssembly.GetManifestResourceStream(nomeStream);
						string testoScript = new StreamReader(stream).ReadToEnd();
						File.WriteAllText(Path.Combine(percorsoEsportazione, nomeStream), testoScript);
					}
					else if (nomeStream.EndsWith(".sql") && nomeStream.Contains("_azienda"))
					{
						// For a name ending in "_azienda_12.sql", the text after the last
						// underscore is "12.sql" and the part before its last dot is "12"; here
						// that value is only computed, while ElaboraScript uses it to filter.
						int nIndLnPunto = CLN__STD.NTSCInt(nomeStream.LastIndexOf('_')) + 1;
						string subSostNomeStream = nomeStream.Remove(0, nIndLnPunto);
						nIndLnPunto = CLN__STD.NTSCInt(subSostNomeStream.LastIndexOf('.'));
						string versione = subSostNomeStream.Substring(0, nIndLnPunto);

						var stream = tAssembly.GetManifestResourceStream(nomeStream);
						string testoScript = new StreamReader(stream).ReadToEnd();
						File.WriteAllText(Path.Combine(percorsoEsportazione, nomeStream), testoScript);
					}
					else if (nomeStream.EndsWith(".sql") && nomeStream.Contains("_programmi"))
					{
						var stream = tAssembly.GetManifestResourceStream(nomeStream);
						string testoScript = new StreamReader(stream).ReadToEnd();
						File.WriteAllText(Path.Combine(percorsoEsportazione, nomeStream), testoScript);
					}
				}
				functionReturnValue = true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs evento = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evento);
			}
			return functionReturnValue;
		}

		private Assembly GetAssemblyByName(string name)
		{
			// The data layer BDQQAGDB, whose resources are the scripts, is built into SytaVan.Dati (no BDQQAGDB.dll).
			return name == "BDQQAGDB" ? typeof(CLDQQAGDB).Assembly : Assembly.Load(name);
		}

		private bool ElaboraScript(ref int lProgAzienda, ref int lProgProgrammi)
		{
			bool functionReturnValue = false;

			try
			{
				List<string> listElementi = new List<string>();
				string strError = "";
				int currProgrAzienda = 0, maxProgrAzienda = 0, currProgrProgrammi = 0, maxProgrProgrammi = 0;
				AppDomain.CurrentDomain.GetAssemblies();
				var resources = GetAssemblyByName("BDQQAGDB").GetManifestResourceNames();
				foreach (var resource in resources)
				{
					listElementi.Add(resource);
				}
				listElementi.Sort();

                bool existFERelease = false;
                // When the release table is missing or cannot be checked, currProgrAzienda stays 0
                // and every azienda script numbered above 0 is selected.
                if (oCldAgdb.LeggiEsistenzaTabellaFERelease(ref existFERelease))
                {
                    if (existFERelease)
                    {
                        oCldAgdb.LeggiProgrScript(ref currProgrAzienda, ref currProgrProgrammi);
                    }
                }

                for (int i = 0; i <= listElementi.Count - 1; i++)
				{
					string nomeStream = listElementi.ToArray()[i].ToString();
					if (nomeStream.EndsWith(".sql") && nomeStream.Contains("_arcproc"))
					{
						strScriptSQLArcProc.Add(nomeStream);
					}
					else if (nomeStream.EndsWith(".sql") && nomeStream.Contains("_azienda"))
					{
						int nIndLnPunto = CLN__STD.NTSCInt(nomeStream.LastIndexOf('_')) + 1;
						string subSostNomeStream = nomeStream.Remove(0, nIndLnPunto);
						nIndLnPunto = CLN__STD.NTSCInt(subSostNomeStream.LastIndexOf('.'));
						int versione = CLN__STD.NTSCInt(subSostNomeStream.Substring(0, nIndLnPunto));

						// Example: stored progressive 11 and scripts numbered 11, 12, 13 select
						// only 12 and 13; arcproc and programmi scripts are always taken.
						if (currProgrAzienda < versione)
						{
							strScriptSQLAzienda.Add(nomeStream);
						}
					}
					else if (nomeStream.EndsWith(".sql") && nomeStream.Contains("_programmi"))
					{
						strScriptSQLProgrammi.Add(nomeStream);
					}
				}

				if (strScriptSQLAzienda.Count > 0)
				{
					// The user is told before the azienda scripts run; the message appears only
					// when at least one azienda script is pending.
					oCleBfut.GestMessaggi("MSG_INFO", "Attenzione: è presente un aggiornamento per il programma corrente. Alla conferma del messaggio verrà eseguito l'aggiornamento e il programma proseguirà normalmente");
				}

				if (strScriptSQLAzienda.Count > 0)
				{
					// Groups run in the order azienda, arcproc, programmi; the first failing group
					// shows strError and returns false, and later groups are not run.
					if (! oCldAgdb.AggiornaBloccoScript(strScriptSQLAzienda, EnumTipoConnDb.AZIENDA, ref strError))
					{
						oCleBfut.GestMessaggi("", string.Format("Errore in aggiornamento del database di Business (Azienda) : {0}", strError));
						return false;
					}
				}

				if (strScriptSQLArcProc.Count > 0)
				{
					if (! oCldAgdb.AggiornaBloccoScript(strScriptSQLArcProc, EnumTipoConnDb.ARCPROC, ref strError))
					{
						oCleBfut.GestMessaggi("", string.Format("Errore in aggiornamento del database di Business (ArcProc) : {0}", strError));
						return false;
					}
				}

                if (strScriptSQLProgrammi.Count > 0)
                {
                    // Programmi scripts also run on the AZIENDA connection, like the azienda
                    // group.
                    if (! oCldAgdb.AggiornaBloccoScript(strScriptSQLProgrammi, EnumTipoConnDb.AZIENDA, ref strError))
                    {
                        oCleBfut.GestMessaggi("", string.Format("Errore in aggiornamento del database di Business (Azienda) tabella HHNTSPJ_FE_ReleaseProgrammi : {0}", strError));
                        return false;
                    }
                }

                // Progressives are re-read after the scripts so callers get the values as they
                // stand once the scripts have run.
                oCldAgdb.LeggiProgrScript(ref maxProgrAzienda, ref maxProgrProgrammi);
				lProgAzienda = maxProgrAzienda;
				lProgProgrammi = maxProgrProgrammi;

				functionReturnValue = true;
				return functionReturnValue;
			}
			catch (Exception ex)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs evento = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evento);
			}
			return functionReturnValue;
		}

		private bool ControllaVersioneDll(string strNomeDll, string strVersioneDll, ref string strNuovaVersioneDll, ref bool bEseguiRiavvio)
		{
			bool functionReturnValue = false;

			try
			{
				// Outputs are reset first, so a missing stored version leaves no new version and
				// no restart request.
				strNuovaVersioneDll = "";
				bEseguiRiavvio = false;
				// An empty stored version skips the comparison entirely.
				oCldAgdb.LeggiVersioneDll(strNomeDll, ref strNuovaVersioneDll);
				// Versions are compared as integers after dropping dots, e.g. "1.2.3" becomes 123
				// and "1.2.10" becomes 1210, so they differ and a restart is requested; any
				// difference, older or newer, triggers it, and non-numeric text throws into the
				// catch.
				if (strNuovaVersioneDll.Length > 0 && Convert.ToInt32(strVersioneDll.Replace(".", "")) != Convert.ToInt32(strNuovaVersioneDll.Replace(".", "")))
				{
					oCleBfut.GestMessaggi("MSG_INFO", string.Format("E' disponibile la nuova versione {0} per questo programma, versione corrente {1}. Occorre riavviare Business per poter utilizzare il programma aggiornato", strNuovaVersioneDll, strVersioneDll));
					bEseguiRiavvio = true;
				}

				functionReturnValue = true;
				return functionReturnValue;
			}
			catch (Exception ex)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs evento = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evento);
			}
			return functionReturnValue;
		}
	}
}
