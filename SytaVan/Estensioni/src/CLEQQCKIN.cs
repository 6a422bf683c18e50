using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
using System.Reflection;


namespace SytaVan {
	public class CLEQQCKIN : CLE__BASE {
		
		public const  string EVENTO_APERTURA_FILE_SBC = "hhntsp_apri_file_sbc";
		public string PATH_LOG;
		public CLEHHBUSF ocleBusF;
		
		public CLEQQCKIN() : base() {
			PATH_LOG = "hhntspj_check_integrazione.txt";
			ocleBusF = null;
		}
		
		
		
		/// <summary>
		/// Inizializzazione della business logic
		/// </summary>
		public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bRemoting, string strRemoteServer, string strRemotePort) {
			bool functionReturnValue = false;
			try {
				if (!base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)) {
					functionReturnValue = false;
					return functionReturnValue;
				}
				functionReturnValue = true;
			} catch (Exception e) {
				ProjectData.SetProjectError(e);
				object oThis;
				if (CLN__STD.GestErrorCallThrow()) {
  					oThis = this;
					throw new NTSException(CLN__STD.GestError(e, ref oThis, "", this.oApp.InfoError, "", false));
				} else {
					oThis = this;
					NTSEventArgs gaEvent = new NTSEventArgs("", CLN__STD.GestError(e, ref oThis, "", this.oApp.InfoError, "", false));
					base.ThrowRemoteEvent(ref gaEvent);
				}
				ProjectData.ClearProjectError();
			}
  
			return functionReturnValue;
		}
		
		
		
		/// <summary>
		/// CheckIntegrazione
		/// </summary>
		public virtual void CheckIntegrazione() {
			string strNomeFilePresenti = "";
			string strDirChecker = "";
			List<string> colFilePresenti = new List<string>();
			List<string> colFileAssenti = new List<string>();
  
			// recupero il path in cui scrivere le info
			strNomeFilePresenti = System.IO.Path.Combine(this.oApp.AscDir, this.PATH_LOG);
  
			// scrivo il titolo del log
			System.IO.File.WriteAllText(strNomeFilePresenti, "CHECK INTEGRAZIONE " + DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") + "\r\n\r\n\r\n");
  
			try {
				// recupero il path della Businesslogic check
				// (the folder of the hook's assembly: under Mono the process's main module is the runtime, not the ERP's program)
				strDirChecker = System.IO.Path.GetDirectoryName(typeof(CLEHHBUSF).Assembly.Location);
  
				// recupero tutte le dll referenziate dalla BEHHBUSF.dll
				// (the hook BEHHBUSF is built into SytaVan.Programmi)
				Assembly _assembly = Assembly.ReflectionOnlyLoadFrom(typeof(CLEHHBUSF).Assembly.Location);
				AssemblyName[] All_Assemblies = _assembly.GetReferencedAssemblies();
  
				for (int i = 0; i <= All_Assemblies.Length - 1; i++) {
					AssemblyName Assembly = All_Assemblies[i];
					if (!(Assembly.Name.Contains("DevExpress.") || Assembly.Name.Contains("System.") || Assembly.Name == "System" || Assembly.Name.Contains("Microsoft.") || Assembly.Name == "mscorlib")) {
  
						//controllo se la dll referenziata nella BEHHBUSF è presente nella directory della business
						if (System.IO.File.Exists(System.IO.Path.Combine(strDirChecker, Assembly.Name + ".dll"))) {
							colFilePresenti.Add(Assembly.Name);
						} else {
							colFileAssenti.Add(Assembly.Name);
						}
  
					}
				}
  
				// stampo le info sul log
  
				System.IO.File.AppendAllText(strNomeFilePresenti, "--------------------------------------------------\r\n" + "FILE REFERENZIATI DALLA BEHHBUSF CHE SONO PRESENTI NELLA CARTELLA DI BUSINESS\r\n");
  
				//stampo i file che ha trovato
				foreach (string nomeFileRef_loopVariable in colFilePresenti) {
					string nomeFileRef = nomeFileRef_loopVariable;
					System.IO.File.AppendAllText(strNomeFilePresenti, nomeFileRef + "\r\n");
				}
  
				System.IO.File.AppendAllText(strNomeFilePresenti, "--------------------------------------------------\r\n\r\n");
  
				CLEHHBUSF.pathLogCheckIntegrazione = strNomeFilePresenti;
  
				//stampo i file che ha provato a cercare
				foreach (string nomeFileRef_loopVariable in colFileAssenti) {
					string nomeFileRef = nomeFileRef_loopVariable;
					CLEHHBUSF.ResolveEventHandler(null, new ResolveEventArgs(nomeFileRef + ","));
				}
  
				CLEHHBUSF.bResolveEventHandlerTestato = true;
				//registro il resolvEventHandler per intercettare l'evento di caricamento delle dll fuori dal path della bl
				AppDomain.CurrentDomain.AssemblyResolve -= CLEHHBUSF.ResolveEventHandler;
				AppDomain.CurrentDomain.AssemblyResolve += CLEHHBUSF.ResolveEventHandler;
  
  
				//istanzio l'oggetto per eseguire il check integrazione
				try {
					IstanziaObjBusf();
				} catch (Exception ex) {
					ProjectData.SetProjectError(ex);
					System.IO.File.AppendAllText(strNomeFilePresenti, "\r\n" + "Oggetto BEHHBUSF non creato, check integrazione non completato" + "\r\n");
					ProjectData.ClearProjectError();
					return;
				}
  
  
				this.ocleBusF.Inizializzazione();
				bool result = this.ocleBusF.IsModuloIntegrazioneAbilitato;
				return;
			} catch (Exception e) {
				ProjectData.SetProjectError(e);
				object oThis;
				if (CLN__STD.GestErrorCallThrow()) {
  					oThis = this;
					throw new NTSException(CLN__STD.GestError(e, ref oThis, "", this.oApp.InfoError, "", false));
				} else {
					oThis = this;
					NTSEventArgs gaEvent = new NTSEventArgs("", CLN__STD.GestError(e, ref oThis, "", this.oApp.InfoError, "", false));
					base.ThrowRemoteEvent(ref gaEvent);
				}
				ProjectData.ClearProjectError();
			} finally {
				CLEHHBUSF.pathLogCheckIntegrazione = "";
				CLEHHBUSF.bResolveEventHandlerTestato = false;
  
				// scarico l'oggetto
				try {
					this.ocleBusF = null;
				} catch (Exception ex) {
					ProjectData.SetProjectError(ex);
					ProjectData.ClearProjectError();
				}
  
				// se presente, viene mostrato il file di log
				if (System.IO.File.Exists(strNomeFilePresenti)) {
					if (CLEHHBUSF.IsSBC()) {
						NTSEventArgs gaEvent = new NTSEventArgs(EVENTO_APERTURA_FILE_SBC, strNomeFilePresenti);
						base.ThrowRemoteEvent(ref gaEvent);
					} else {
						Process.Start(strNomeFilePresenti);
					}
				}
			}
		}
		
		/// <summary>
		/// Mostra il file su SBC tramite la BEHHBUSF
		/// </summary>
		public virtual void IS_ShowFileOnSbcBF(object formRif, string strFileName) {
			CLEHHBUSF.IS_ShowFileOnSbcBF(RuntimeHelpers.GetObjectValue(formRif), strFileName);
		}
		
		/// <summary>
		/// Instanzia la business logic BEHHBUSF
		/// </summary>
		public virtual void IstanziaObjBusf() {
			string strEstrErrore = "";
			object objDll_Object = null;
			if (!CLN__STD.NTSIstanziaDll(this.oApp.ServerDir, this.oApp.NetDir, "***", "BEHHBUSF", ref objDll_Object, ref strEstrErrore, false, "", "")) {
				object oThis = this;
				throw new NTSException(this.oApp.Tr(ref oThis, 128607611686875000L, "ERRORE in fase di creazione Entity BEHHBUSF:\r\n|" + strEstrErrore + "|"));
			}
			this.ocleBusF = ((CLEHHBUSF)(objDll_Object));
			this.ocleBusF.RemoteEvent -= GestioneEccezioniBF;
			this.ocleBusF.RemoteEvent += GestioneEccezioniBF;
			this.ocleBusF.Init(ref this.oApp, ref this.oScript, ref this.oCleComm, "", false, "", "");
			this.ocleBusF.Entity = this;
		}
		
		
		
		/// <summary>
		/// Inoltra gli eventi remoti della BEHHBUSF, tranne IstanziaIntegrBF
		/// </summary>
		public virtual void GestioneEccezioniBF(object sender, ref NTSEventArgs e) {
  
			string tipoEvento = e.TipoEvento;
			if (!(Operators.CompareString(tipoEvento, "IstanziaIntegrBF|", false) == 0)) {
				base.ThrowRemoteEvent(ref e);
			}
  
		}
		
		
	}
	
}
