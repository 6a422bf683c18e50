/*
 * Lets the user view and edit which users may see which accounting states for the current company,
 * all held as rows of one shared DataSet table. Init connects the data-access object, and Apri
 * loads the rows, sets column defaults and hooks the column events. From then on the DataTable
 * events keep bHasChanges up to date. Salva validates added and modified rows and passes the table
 * to the data-access object to be written. The table name and the data-access object are shared by
 * every method, so Init and then Apri must run before any other call.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Linq;
using System.Collections.Generic;

namespace SytaVan
{
	public class CLEQQVIUT : CLE__BASN
	{
		private int Moduli_P;
		private int ModuliExt_P;
		private int ModuliSup_P;
		private int ModuliSupExt_P;
		private int ModuliPtn_P;
		private int ModuliPtnExt_P;
		public CLDQQVIUT oCldViut;
		public DataSet dsShared;
		public bool bHasChanges;
		// Subpartitas
		public DataSet dsSprtShared;
		public bool bSprtHasChanges;
		
		private string strSprtPrevCelValue;
		public string strActLog;
		public string strActLogProg;
		public string strActLogNomOggLog;
		public string strActLogDesLog;
		
		public CLEQQVIUT()
		{
			
			// The Moduli* values are set once here and only read back by the read-only properties
			// below.
			Moduli_P = 0x4;
			ModuliExt_P = 0x20 | 0x1000;
			ModuliSup_P = 0x0;
			ModuliSupExt_P = 0x0;
			ModuliPtn_P = 0x0;
			ModuliPtnExt_P = 0x0;
			bHasChanges = false;
			strSprtPrevCelValue = "";
			
			strActLog = "";
			strActLogProg = "";
			strActLogNomOggLog = "";
			strActLogDesLog = "";



		}
		public int Moduli
		{
			get
			{
				return Moduli_P;
			}
		}
		
		public int ModuliExt
		{
			get
			{
				return ModuliExt_P;
			}
		}
		public int ModuliSup
		{
			get
			{
				return ModuliSup_P;
			}
		}
		
		public int ModuliSupExt
		{
			get
			{
				return ModuliSupExt_P;
			}
		}
		public int ModuliPtn
		{
			get
			{
				return ModuliPtn_P;
			}
		}
		
		public int ModuliPtnExt
		{
			get
			{
				return ModuliPtnExt_P;
			}
		}

		
		public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref Object oCleLbmenu, string strTabella, bool bFiller1 = false, string strFiller1 = "", string strFiller2 = "")
		{
			// The name is replaced before base.Init runs, so that base.Init sees the new name; the
			// cast below expects ocldBase to be a CLDQQVIUT.
			if (strNomeDal == "BD__BASE")
			{
				strNomeDal = "BDQQVIUT";
			}



			base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella);

		
			oCldViut = ((CLDQQVIUT) ocldBase);
			oCldViut.Init(oApp);
			
			
			return true;
		}

		public virtual bool Apri(string strDitta, ref DataSet ds)
		{
			bool Apri = default(bool);
			try
			{
				// Must be set before SetDefaultValue, which uses it as the default for the ditta
				// column.
				strDittaCorrente = strDitta;

				if (oCldViut.Apri(strDittaCorrente, ref ds) == false)
				{
					return false;
				}

				oCldViut.SetTableDefaultValueFromDB("HHNTSPJ_FE_StatiContabili_Visibilita", ref ds);
				SetDefaultValue(ref ds);
				
				dsShared = ds;
				
				// The handlers are attached only after the defaults are set and bHasChanges is
				// reset, so loading does not count as a user change.
				dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].ColumnChanging += BeforeColUpdate;
				dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].ColumnChanged += AfterColUpdate;
				
				
				bHasChanges = false;
				
				Apri = true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				// On any exception the error goes to GestErr and the method returns false.
				CLN__STD.GestErr(ex, ref oThis, "");
			}
			
			return Apri;
		}
		
		public virtual bool GetDatiCombo(ref DataSet ds, ref string strErrore)
		{
			return oCldViut.GetDatiCombo(ref ds, ref strErrore);
			

		}
		

		
		public virtual bool Salva(bool bDelete)
		{
			bool Salva = default;
			try
			{
				// A delete skips validation, since the rows it removes need not be valid.
				if (bDelete == false)
				{ 
				    //Eseguo standard controlli per valori obbligatori e se non ok esco
					if (TestPreSalva() == false)
					{
						Salva = false;
						return Salva;
					}
				}

				Salva = oCldViut.SalvaVisibilita(dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"]);
				if(Salva == true)
				{
						// Cleared only on success; a failed save leaves the flag set so the edits
						// still count as pending.
						bHasChanges = false;
				}
						
				return Salva;

			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
			return Salva;
		}
		
		public virtual void Nuovo()
		{
			try
			{
				// The new row gets ditta from the column default set in SetDefaultValue. Adding a
				// row fires no ColumnChanged event, so the flag is set by hand.
				dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Rows.Add(dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].NewRow());
		
				bHasChanges = true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}


		
		public virtual bool Ripristina(int nRow, string strFilter)
		{
			bool Ripristina = default;
			try
			{
				// nRow indexes the rows that match strFilter, in Select order. An index out of
				// range, or any other exception, falls into the empty catch and returns false. On
				// success the flag is cleared for the whole table.
				dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Select(strFilter)[nRow].RejectChanges();
				bHasChanges = false;
				
				Ripristina = true;
			}
			catch (Exception)
			{
			}
			return Ripristina;
		}
		
		public bool RecordIsChanged
		{
			get
			{
				return bHasChanges;
			}
		}
		
		public virtual void SetDefaultValue(ref DataSet ds)
		{
			object oThis = this;
			try
			{
				// The setting is read with "0" as its default. When the result is a single space
				// and oApp.ScriviActlogD is true, "-1" is used instead.
				strActLog = oCldViut.GetSettingBus("BSQQVIUT", "OPZIONI", ".", "ScriviActlog", "0", " ", " ");
				
				if ((strActLog == " ") && oApp.ScriviActlogD)
				{
					strActLog = "-1";
				}
				
				strActLogProg = "BSQQVIUT";
				strActLogNomOggLog = "HHNTSPJ_FE_StatiContabili_Visibilita";
				strActLogDesLog = oApp.Tr(ref oThis, 128133325163650671, "dati relativi alla visibilità degli stati contabili");
				
				ds.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Columns["ditta"].DefaultValue = strDittaCorrente;
			}
			catch (Exception ex)
			{
				oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}

		public virtual void BeforeColUpdate(System.Object sender, System.Data.DataColumnChangeEventArgs e)
		{
			string strErr = "";

			try
			{
				// When the proposed value equals the current one, the column name plus ";" is
				// stored so AfterColUpdate can recognise the write and skip it. For example,
				// writing "ROSSI" over "ROSSI" in utente stores "UTENTE;".
				if (CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row[e.Column.ColumnName].ToString()))
				{
					strPrevCelValue = e.Column.ColumnName.ToUpper() + ";";
					return;
				}

				if (CLN__STD.CheckCellaShort(ref e, ref strErr) == false)
					throw (new NTSException(strErr));

				// GetMethod finds a public method named, for example, BeforeColUpdate_utente on
				// the runtime type, so a subclass can add per-column checks just by declaring one.
				string strFunctionName = "BeforeColUpdate_" + e.Column.ColumnName.ToLower();
				System.Reflection.MethodInfo method = this.GetType().GetMethod(strFunctionName);

				if (!(method == null))
				{
					method.Invoke(this, new Object[] {sender, e});
				}

			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		
		public virtual void AfterColUpdate(System.Object sender, System.Data.DataColumnChangeEventArgs e)
		{
			try
			{
				// The marker left by BeforeColUpdate is removed here, so an unchanged write
				// neither sets the flag nor raises the event.
				if(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";") > -1)
				{
					strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"), e.Column.ColumnName.ToUpper().Length + 1);
					return;
				}
				
				bHasChanges = true;
				
	    		
				
				//Notifico un evento per segnalare l'avvenuto aggiornamento di un campo (utilizzato per aggornare griglia su richiesta client vcl)
				NTSEventArgs arg = new NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName);
				// The argument carries the table and column joined by "§", for example
				// "HHNTSPJ_FE_StatiContabili_Visibilita§utente".
				ThrowRemoteEvent(ref arg);

				
				e.Row.EndEdit();
				e.Row.EndEdit();

			

				// Works the same way as the hook lookup in BeforeColUpdate, with the prefix
				// AfterColUpdate_.
				string strFunctionName = "AfterColUpdate_" + e.Column.ColumnName.ToLower();
				System.Reflection.MethodInfo method = this.GetType().GetMethod(strFunctionName);

				if (!(method == null))
				{
					method.Invoke(this, new Object[] {sender, e});
				}
			}
			catch (Exception ex)
			{
				object oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}
		}
		
		public virtual bool TestPreSalva()
		{
			object oThis = this;

			try
			{
				

				DataRow[] aRigheNuoveUtentiVisBilia;
				// Only added and modified rows are checked. Rows already in the database and
				// unchanged are taken as valid.
				aRigheNuoveUtentiVisBilia = dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Select(null, null, DataViewRowState.Added | DataViewRowState.ModifiedCurrent);
				for (int i = 0; i <= aRigheNuoveUtentiVisBilia.Length - 1; i++)
				{
					// Only the value 0 is rejected here.
					if (aRigheNuoveUtentiVisBilia[i]["id_statocontabile"].ToString() == "0") 
                    {
                        oThis = this;
                        NTSEventArgs arg = new NTSEventArgs("", oApp.Tr(ref oThis,
128411428716127581,
"Inserire un ID stato contabile compreso tra 1 e 9999 oppure -1 per tutti gli stati"));
                        ThrowRemoteEvent(ref arg);
						return false;
					}
					
					if (CLN__STD.NTSCStr(aRigheNuoveUtentiVisBilia[i]["utente"]).Trim() == "")
					{
                        oThis = this;
                        NTSEventArgs arg = new NTSEventArgs("", oApp.Tr(ref oThis,
128187923353143134,
"Utente obbligatorio."));
						ThrowRemoteEvent(ref arg);
						return false;
					}
					// ctrl su operatore coincidente con quello di SBS
					string strNomeOP = "Opnome";
					DataTable dt_M0OP = null;
					// The row is rejected whenever the lookup returns false, using the filter
					// Opinuso='S'.
					if ((oCldViut.ValCodiceDb(CLN__STD.NTSCStr(aRigheNuoveUtentiVisBilia[i]["utente"]), strDittaCorrente, "OPERAT", "A", ref strNomeOP, ref dt_M0OP, "Opinuso='S'") == false))
                    {
						oThis = this;
						NTSEventArgs arg = new NTSEventArgs("", oApp.Tr(ref oThis, 131926273198673535, "Utente non esistente"));
                        ThrowRemoteEvent(ref arg);
						return false;
					}
					// ctrl incrociato nome utente+stato contabile
					if (CLN__STD.NTSCInt(dsShared.Tables["HHNTSPJ_FE_StatiContabili_Visibilita"].Compute("COUNT(id)", "ditta=" + CLN__STD.CStrSQL(strDittaCorrente) + " AND utente=" + CLN__STD.CStrSQL(aRigheNuoveUtentiVisBilia[i]["utente"]) + " AND id_statoContabile=" + CLN__STD.NTSCInt(aRigheNuoveUtentiVisBilia[i]["id_statocontabile"]))) > 1)
                    {
						oThis = this;
						NTSEventArgs arg = new NTSEventArgs("", oApp.Tr(ref oThis,
131926241779250732, "Visibilità Utente/Stato Contabile già presente"));
                        ThrowRemoteEvent(ref arg);
						return false;
					}
				}

				// Returns true only when every checked row passes. The first failing row raises
				// one message event and returns false.
				return true;
			}
			catch (Exception ex)
			{
				oThis = this;
				CLN__STD.GestErr(ex, ref oThis, "");
			}

			return false;

		}

		

	} // end class

} // end namespace
