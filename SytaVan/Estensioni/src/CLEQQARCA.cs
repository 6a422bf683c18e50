/*
 * Controller for one table. It loads the table into the shared DataSet, reacts to cell edits,
 * checks rows and writes them back through the data-access object that base.Init creates. Init
 * must run before Apri, and Apri before Salva, because Apri fills dsShared and the other methods
 * read dsShared.Tables[strNomeTabella]. Column events go through BeforeColUpdate and
 * AfterColUpdate, which use reflection to call a public method named after the changed column. A
 * business-file helper is created again on each ObjBusf access. Most methods send failures through
 * CLN__STD.GestErrorCallThrow: it either throws NTSException or raises a remote event and then
 * returns the method's default result.
 */
using System;
using System.Data;
using System.Reflection;
namespace SytaVan
{
	/// <summary>
	/// Only BeforeColUpdate_hh_codart is defined as a per-column handler here, so any other
	/// column-specific logic must come from a subclass's public methods.
	/// </summary>
	public class CLEQQARCA : CLE__BASE
	{
		//**************************************************
		//Controller dell'oggetto QQARCA
		//**************************************************
		//Dichiarazione var locali oggetto
		public CLDQQARCA oCldArca;
		/// <summary>
		/// Replaced on every IstanziaObjBusf call, so it always holds the helper from the latest
		/// ObjBusf access.
		/// </summary>
		public CLEHHBUSF ocleBusF;
		public bool bInUnload;
		public bool bNonValidare;
		/// <summary>
		/// Starts true while bInUnload and bNonValidare start false.
		/// </summary>
		public bool bEndEditET;

        public CLEQQARCA()
            : base()
        {
            oCldArca = null;
            ocleBusF = null;
            bInUnload = false;
            bNonValidare = false;
            bEndEditET = true;
        }
        //'*-------------------------------------------
        //'* start 
        //'*-------------------------------------------
        ////'Inizializzazion dell'oggetto
        public override bool Init(ref CLE__APP App,ref INT__SCRIPT oScriptEngine,ref object oCleLbmenu,string strTabella,bool bRemoting,string strRemoteServer,string strRemotePort)
        {
			// Returns true only when base and data-object initialisation both complete without an
			// exception.
			bool Init=false;
			try
			{
				// The name is replaced before base.Init runs, and the cast on the following lines
				// throws InvalidCastException if ocldBase is not a CLDQQARCA.
				if((strNomeDal == "BD__BASE"))
				{
					strNomeDal = "BDQQARCA";
				};
				base.Init(ref App,ref oScriptEngine,ref oCleLbmenu,strTabella,bRemoting,strRemoteServer,strRemotePort);
				oCldArca = (CLDQQARCA)ocldBase;
				oCldArca.Init(oApp);

				Init=true;
				return Init;
			}
			catch(Exception exc)
			{
				object oThis = this;
				// When GestErrorCallThrow is false, the error goes out as a remote event with an
				// empty event type and the method falls through to return false.
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}

			// Reached only after an exception was reported as an event, so the value is still
			// false.
			return Init;

		}

		/// <summary>
		/// Reading ObjBusf loads and initialises a new helper first, so this call fails through the
		/// catch if the library cannot be created.
		/// </summary>
		public virtual bool Init_BusinessFile()
		{

			bool Init_BusinessFile = false;

			try
			{
				// An out-of-date business file is reported as false, not as an exception.
				if ( ! ObjBusf.IsBusinessFileAggiornato() )
				{
					Init_BusinessFile = false;
					return Init_BusinessFile;
				};

				Init_BusinessFile = true;

				return Init_BusinessFile;
			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}

			return Init_BusinessFile;
	}

		/// <summary>
		/// Pure delegation; both counters are passed by reference so the helper can update the
		/// caller's values.
		/// </summary>
		public virtual bool AggiornaDatabaseBusiness(ref int lProgRelease,ref int lProgReleaseDll)
	{
			return ObjBusf.AggiornaDatabaseBusiness(ref lProgRelease,ref lProgReleaseDll);
	}

		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------

		public virtual bool VerificaVersioneDll(string strNomeDll,string strVersioneDll,ref string strNuovaVersioneDll,ref bool bEseguiRiavvio)
	{
		return ObjBusf.VerificaVersioneDll(strNomeDll,strVersioneDll,ref strNuovaVersioneDll,ref bEseguiRiavvio);
	}
		//'******************************************************************************
		//'*-------------------------------------------
		//'*Proprietà ReadOnly 
		//'*-------------------------------------------
		public virtual CLEHHBUSF ObjBusf
	{
		// IstanziaObjBusf in this class returns true or throws, so null comes back only from an
		// override that returns false.
		get {
			if (!IstanziaObjBusf())
			{
				return null;
			}
			else
			{
				return ocleBusF;
			};
		}
	}

	//'*-------------------------------------------
	//'* start 
	//'*-------------------------------------------

	public virtual bool IstanziaObjBusf()
	{
			// Loads the helper library on every call, wires its events, initialises it and links
			// it back to this controller; it has no catch, so a load failure reaches the caller as
			// NTSException.
			bool IstanziaObjBusf = false;
			string strErrori = "";
			object objDLL = null;


			// strErrori collects the loader's error text and is put into the exception message
			// below.
			bool bIstanziatoOk = CLN__STD.NTSIstanziaDll(oApp.ServerDir,oApp.NetDir,"***","BEHHBUSF",ref objDLL,ref strErrori,false, "", "");
			if ( !bIstanziatoOk )
			{
				object oThis = this;
				// The message is passed through oApp.Tr together with this object and a numeric
				// text id.
				throw new NTSException(oApp.Tr(ref oThis,128607611686875000,"ERRORE in fase di creazione Entity BEHHBUSF:\r\n|" + strErrori + "|"));
			}
			else
				ocleBusF = (CLEHHBUSF)objDLL;

			// Gestisco Eccezioni
			ocleBusF.RemoteEvent -= new NTSEventHandler(GestioneEccezioniBF);
			// Removing before adding leaves exactly one subscription even if the loader hands back
			// an instance that is already wired.
			ocleBusF.RemoteEvent += new NTSEventHandler(GestioneEccezioniBF);

			// Entity is set only after Init, so the helper cannot reach this controller while it
			// initialises.
			ocleBusF.Init(ref oApp,ref oScript,ref oCleComm,"",false, "", "");
			ocleBusF.Entity = (CLE__BASN)this;
			IstanziaObjBusf = true;
			
			return IstanziaObjBusf;
	}

	//'*-------------------------------------------
	//'* end 
	//'*-------------------------------------------

	//'*-------------------------------------------
	//'* start 
	//'*-------------------------------------------

	public virtual void GestioneEccezioniBF(object sender,ref NTSEventArgs e)
		{
		// Re-inviamo alla form l'eccezione
		    
		// Nota: per evitare spiacevoli sorpese e' necessario gestire i messaggio di errore qui
		    
		switch(e.TipoEvento)
			{
			// Events of this type stop here; every other helper event is forwarded unchanged to
			// this controller's own listeners.
			case "IstanziaIntegrBF|":
				break;
			default:
				ThrowRemoteEvent(ref e);
				break;
			}
		}
		
	//'*-------------------------------------------
	//'* end 
	//'*-------------------------------------------

	//'*-------------------------------------------
	//'* start 
	//'*-------------------------------------------

	public override void BeforeColUpdate(object sender, DataColumnChangeEventArgs e)
	{
			// Runs on DataTable.ColumnChanging. A failed CheckCellaShort aborts the edit through
			// the error path before any column-specific handler runs.
			string strErrore="";
			try
			{
				//Controlli standard
				if (!CLN__STD.CheckCellaShort(ref e,ref strErrore))
				{
					throw new NTSException(strErrore);
				}
				// For a change to column HH_CODART the name becomes BeforeColUpdate_hh_codart,
				// which GetMethod finds below; columns with no matching public method are left
				// unchecked.
				String nome = "BeforeColUpdate_" + e.Column.ColumnName.ToLower();
				MethodInfo m;

				m = GetType().GetMethod(nome);
				if (m != null)
				{
					// Exceptions thrown inside the invoked handler arrive wrapped in
					// TargetInvocationException and are reported by the catch below.
					m.Invoke(this,new object[]{sender,e});
				}
			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}
			
		}

	/// <summary>
	/// Runs on DataTable.ColumnChanged, after the value has been stored in the row.
	/// </summary>
	public override void AfterColUpdate(object sender,DataColumnChangeEventArgs e)
		{
		    try
		    {
		        //Controllo flag memoria chiavi
		        if(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";")>-1)
		        {
		            // strPrevCelValue lists upper-case column names, each followed by a semicolon.
		            // With "CODDITT;HH_CODART;", a change to hh_codart leaves "CODDITT;" and
		            // returns without events or the change flag, so each entry suppresses one
		            // notification.
		            strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() + ";"),e.Column.ColumnName.ToUpper().Length + 1);
		            return;
		        };
		        
		        //----------------------------------------------
		        //Invia evento di modifica a runtime
		        //----------------------------------------------
		        var eventoModifica = new NTSEventArgs("GRIAGG",e.Column.Table.TableName + "§" + e.Column.ColumnName);
		        
		        // The payload is table name and column name joined by "§".
		        ThrowRemoteEvent(ref eventoModifica);
		        
		        e.Row.EndEdit();
		        
		        e.Row.EndEdit();
		        
		        // Set only when the change was not suppressed above.
		        bHasChanges = true;

		        // Same reflection dispatch as in BeforeColUpdate, but with the AfterColUpdate_
		        // prefix.
		        String nome = "AfterColUpdate_" + e.Column.ColumnName.ToLower();

		        MethodInfo m;
		        m = GetType().GetMethod(nome);
		        if (m!=null)
		        {
		            m.Invoke(this,new object[]{sender,e});
		        }
		         }
		    catch(Exception exc)
		    {
		        object oThis = this;
		        if (CLN__STD.GestErrorCallThrow())
		        {
		            throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
		        }
		        else
		        {
		            NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
		            ThrowRemoteEvent(ref eArgs);
		        }
		    }
		    
		}

	/// <summary>
	/// Guarantees dsShared exists and no longer holds a table named strNomeTabella, so Apri can
	/// attach a fresh copy.
	/// </summary>
	public virtual void RimuoviTabelleDaDsShared()
	{
			try
			{
			    if(dsShared == null){ dsShared = new DataSet();}
			
			    // The DataTableCollection name indexer returns null when the table is absent, so a
			    // missing table is skipped.
			    if (dsShared.Tables[strNomeTabella] != null)
			        dsShared.Tables.Remove(strNomeTabella);
			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}
	}
		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------

		//'*-------------------------------------------
		//'* start 
		//'*-------------------------------------------

		public virtual void AssociaEventiADsShared()
		{
			// Detaching before attaching keeps one handler pair per table when Apri runs more than
			// once; the table named strNomeTabella must already exist.
			try
			{
			    if (dsShared != null)
			    {
			        dsShared.Tables[strNomeTabella].ColumnChanging -= new DataColumnChangeEventHandler(this.BeforeColUpdate);
			        dsShared.Tables[strNomeTabella].ColumnChanged -= new DataColumnChangeEventHandler(this.AfterColUpdate);
			    }


			    dsShared.Tables[strNomeTabella].ColumnChanging += new DataColumnChangeEventHandler(this.BeforeColUpdate);
			    dsShared.Tables[strNomeTabella].ColumnChanged += new DataColumnChangeEventHandler(this.AfterColUpdate);

			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}
		}
		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------

		public override bool Apri(string strDitta,ref DataSet ds)
		{
			// Order matters: clear the old table, load rows, set defaults, publish the DataSet,
			// then hook events. Setting the defaults before hooking avoids firing column handlers.
			bool Apri = false;
			try
			{
				RimuoviTabelleDaDsShared();
				// A false result from the data layer ends the method with false and leaves
				// dsShared untouched.
				if (! oCldArca.Apri(strDitta, strNomeTabella, ref ds))
				{
					Apri = false;
					return Apri;
				};

				oCldArca.SetTableDefaultValueFromDB(strNomeTabella, ref ds);
				// New rows get strDittaCorrente in codditt without the user typing it.
				if (! (ds == null))
					ds.Tables[0].Columns["codditt"].DefaultValue = strDittaCorrente;

				// dsShared now refers to the caller's DataSet, so later edits made through ds
				// reach this controller's handlers.
				dsShared = ds;
				AssociaEventiADsShared();
				bHasChanges = false;

				Apri = true;

				return Apri;
				}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}

			return Apri;
		}

		//'*-------------------------------------------
		//'* start 
		//'*-------------------------------------------

		public virtual void BeforeColUpdate_hh_codart(object sender,DataColumnChangeEventArgs e)
		{
			// Rejects a code already used by any current row of the table.
			try
			{
				// The proposed value is converted to a string and quoted for the filter. With rows
				// "A1" and "B2", typing "B2" into the first row matches one row, so the edit is
				// reverted.
				if (dsShared.Tables[strNomeTabella].Select("hh_codart = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(e.ProposedValue)), null, DataViewRowState.CurrentRows).Length > 0)
				{
					// Putting back the row's current value cancels the change without throwing, so
					// only the message reaches the user.
					e.ProposedValue = e.Row[e.Column.ColumnName];
					NTSEventArgs eMsg = new NTSEventArgs("", "La codifica per Fattura Elettronica inserita è già stata utilizzata. Inserire un codice non utilizzato");
					ThrowRemoteEvent(ref eMsg);
				}
			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}
		}
		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------

		//'*-------------------------------------------
		//'*start 
		//'*-------------------------------------------

		public override bool TestPreSalva()
		{
			// Only added and modified rows are checked, in table order. The first row with an
			// empty hh_codart or hh_codcarb stops the loop with a message, and deleted rows are
			// never checked. An empty selection returns true.
			bool TestPreSalva = false;
			try
			{
				DataRow[] dr = dsShared.Tables[strNomeTabella].Select(null, null, DataViewRowState.Added | DataViewRowState.ModifiedCurrent);
				for (int I = 0; I <= dr.Length - 1; I++)
				{
					if (CLN__STD.NTSCStr(dr[I]["hh_codart"]).Trim() == "")
					{
						NTSEventArgs eMsg = new NTSEventArgs("", "Inserire un codice Art.");
						ThrowRemoteEvent(ref eMsg);
						TestPreSalva = false;
						return TestPreSalva;
					}
                    if (CLN__STD.NTSCStr(dr[I]["hh_codcarb"]).Trim() == "")
                    {
                        NTSEventArgs eMsg = new NTSEventArgs("", "Inserire una codifica per Fattura Elettronica");
                        ThrowRemoteEvent(ref eMsg);
                        TestPreSalva = false;
                        return TestPreSalva;
                    }

                }

				TestPreSalva = true;

				return TestPreSalva;
				}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}

			return TestPreSalva;
		}
		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------

		//'*-------------------------------------------
		//'* start 
		//'*-------------------------------------------

		public virtual bool TestPreCancella(System.Data.DataRow drRow)
		{
			// Returns true for any row; drRow is not read.
			bool TestPreCancella = false;
			try
			{
				TestPreCancella = true;
			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}
			return TestPreCancella;
		}

		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------
		//'******************************************************************************

		// '*-------------------------------------------
		// '* start 
		// '*-------------------------------------------

		public override bool Salva(bool bDelete)
		{
			// Returns the data layer's write result, or false when validation stops the save.
			bool Salva = false;
			bool bRis = false;
			try
			{
				// Deletions skip TestPreSalva, so rows can be removed even when other rows are
				// incomplete.
				if (! bDelete)
				{
					if (! TestPreSalva())
					{
						Salva = false;
						return Salva;
					};
				}

				DataTable dtTabella = dsShared.Tables[strNomeTabella];
				// When strActLog is anything but "-1", the three log arguments are passed as empty
				// strings.
				if (strActLog != "-1")
					bRis = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, ref dtTabella, "", "", "");
				else
					bRis = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, ref dtTabella, strActLogProg, strActLogNomOggLog, strActLogDesLog);

				// AcceptChanges runs only after a successful write, so a failed save keeps the row
				// states for a later attempt.
				if (bRis)
					dsShared.Tables[strNomeTabella].AcceptChanges();

				Salva = bRis;

				return Salva;
			}
			catch(Exception exc)
			{
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				else
				{
					NTSEventArgs eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
					ThrowRemoteEvent(ref eArgs);
				}
			}
			return Salva;
		}

		//'*-------------------------------------------
		//'* end 
		//'*-------------------------------------------

	}
}
