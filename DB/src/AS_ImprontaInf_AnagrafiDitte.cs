/*
 * Maps one row of the AS_ImprontaInf_AnagrafiDitte table to an object and back. Reads go through
 * GetByDataReader, which runs a SqlCommand and turns each row into an object with GetByReaderRow;
 * that marks the object as not new. Writes go through AddParameters, which builds one parameter
 * for each column, and the Insert, Update and Delete command builders run those commands through
 * TnetSql. Insert and Update call Verifica first, which throws on the first string longer than its
 * column limit. The IsNew flag is set to true by the constructor and to false when a row is
 * loaded, and Save uses it to choose between INSERT and UPDATE.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Text.RegularExpressions;

//------------------------------------------------------
//	
//	DbTable: AS_ImprontaInf_AnagrafiDitte
//	EntityClass: AS_ImprontaInf_AnagrafiDitte
//	
//------------------------------------------------------
namespace DB
{
	/// <summary>
	/// Entity for one row of the table. Every column has a private field and a property that reads
	/// or writes it directly. The static methods load rows into objects or collections. The
	/// instance methods build parameterised INSERT, UPDATE and DELETE commands keyed on Codice. The
	/// Columns struct provides the column names used both in SQL text and as parameter names.
	/// </summary>
	public class AS_ImprontaInf_AnagrafiDitte : EntityGeneric
	{
		#region ==================== Variabili di loadDb dell'EntityClass

		/// <summary>
		/// Key column: the WHERE clause of Update and Delete and the join in the associated-company
		/// queries match on it. The constructor does not set it, so on a new object it stays null
		/// until assigned, and AddParameters then sends DBNull. Verifica accepts up to 20
		/// characters.
		/// </summary>
		private string _Codice;
		/// <summary>
		/// Set to an empty string by the constructor. Verifica allows at most 20 characters.
		/// GetByDescrizione queries on this column.
		/// </summary>
		private string _Descrizione;
		/// <summary>
		/// The TitContab_ fields hold the first group of personal and address columns. Each string
		/// has its own limit in Verifica, for example 16 here, 60 for names and 2 for provinces.
		/// </summary>
		private string _TitContab_CodFiscale;
		/// <summary>
		/// Starts as "F" on a new object and is limited to one character.
		/// </summary>
		private string _TitContab_TipoSoggetto;
		private string _TitContab_Cognome;
		private string _TitContab_Nome;
		/// <summary>
		/// Starts as "M" on a new object and is limited to one character, like the other
		/// single-letter flag columns.
		/// </summary>
		private string _TitContab_Sesso;
		private string _TitContab_ComuneStatoNascita;
		private string _TitContab_Provincia;
		/// <summary>
		/// Nullable, so the column can be written as NULL. A new object starts with 1 January 1900
		/// rather than null, so an untouched new object writes that date and not NULL.
		/// </summary>
		private DateTime? _TitContab_DataNascita;
		private string _TitContab_Denominazione;
		private string _TitContab_DomFisc_ComuneStato;
		private string _TitContab_DomFisc_Provincia;
		/// <summary>
		/// Verifica allows up to 60 characters here, while the RespConserv_ and LuogoCons_ street
		/// fields are limited to 35.
		/// </summary>
		private string _TitContab_DomFisc_FrazVia;
		private string _TitContab_DomFisc_NumCivico;
		/// <summary>
		/// Limited to 5 characters. It is stored as a string, so leading zeros in the value are
		/// kept.
		/// </summary>
		private string _TitContab_DomFisc_Cap;
		/// <summary>
		/// Starts as "N" and holds one character.
		/// </summary>
		private string _TitContab_FatturazioneElettronica;
		/// <summary>
		/// The RespConserv_ fields repeat the TitContab_ layout for a second person: same types,
		/// same defaults ("F", "M", the 1900 date) and mostly the same limits.
		/// </summary>
		private string _RespConserv_CodFiscale;
		private string _RespConserv_TipoSoggetto;
		private string _RespConserv_Cognome;
		private string _RespConserv_Nome;
		private string _RespConserv_Sesso;
		private string _RespConserv_ComuneStatoNascita;
		private string _RespConserv_Provincia;
		/// <summary>
		/// Same handling as the TitContab_ birth date: nullable in the database, but 1 January 1900
		/// on a new object.
		/// </summary>
		private DateTime? _RespConserv_DataNascita;
		private string _RespConserv_Denominazione;
		private string _RespConserv_DomFisc_ComuneStato;
		private string _RespConserv_DomFisc_Provincia;
		private string _RespConserv_DomFisc_FrazVia;
		private string _RespConserv_DomFisc_NumCivico;
		private string _RespConserv_DomFisc_Cap;
		/// <summary>
		/// Verifica allows up to 16 characters. The constructor sets it to an empty string.
		/// </summary>
		private string _DatiTrasm_SoggettoObbTrasm;
		/// <summary>
		/// One-character flag that starts as "N" on a new object.
		/// </summary>
		private string _IntermediarioTrasm_Usato;
		private string _IntermediarioTrasm_CodFisc;
		/// <summary>
		/// Stored as text even though a new object starts with the digit "0". Verifica allows up to
		/// 5 characters.
		/// </summary>
		private string _IntermediarioTrasm_NumIscrCaf;
		/// <summary>
		/// The only numeric column. It maps to SqlDbType.SmallInt, so values must fit a 16-bit
		/// short. Verifica does not check it, and a new object starts at 0 rather than null.
		/// </summary>
		private short? _IntermediarioTrasm_ImpegnoTrasm;
		/// <summary>
		/// Nullable date. It starts as 1 January 1900 like the other date fields.
		/// </summary>
		private DateTime? _IntermediarioTrasm_DataImpegno;
		/// <summary>
		/// The LuogoCons_ fields are a third address block. The street part is limited to 35
		/// characters and the postcode to 5.
		/// </summary>
		private string _LuogoCons_ComuneStato;
		private string _LuogoCons_Provincia;
		private string _LuogoCons_FrazVia;
		private string _LuogoCons_NumCivico;
		private string _LuogoCons_Cap;
		/// <summary>
		/// Limited to 16 characters. It is the last column in the reader mapping, the parameter
		/// list and both SQL column lists, and those lists must stay in step.
		/// </summary>
		private string _TitContab_PartitaIva;
		/// <summary>
		/// True for an object that was never loaded from the database. Save and GetSaveCommand read
		/// it to choose INSERT or UPDATE.
		/// </summary>
		private bool _IsNew;

		#endregion
		
		#region ==================== Proprietà

		/// <summary>
		/// Changing Codice on a loaded object does not rename the row. Update and Delete match on
		/// the current value, so they act on whichever row has the new code, or on none.
		/// </summary>
		public string Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}

		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		public string TitContab_CodFiscale
		{
			get { return _TitContab_CodFiscale; }
			set { _TitContab_CodFiscale = value; }
		}

		public string TitContab_TipoSoggetto
		{
			get { return _TitContab_TipoSoggetto; }
			set { _TitContab_TipoSoggetto = value; }
		}

		public string TitContab_Cognome
		{
			get { return _TitContab_Cognome; }
			set { _TitContab_Cognome = value; }
		}

		public string TitContab_Nome
		{
			get { return _TitContab_Nome; }
			set { _TitContab_Nome = value; }
		}

		public string TitContab_Sesso
		{
			get { return _TitContab_Sesso; }
			set { _TitContab_Sesso = value; }
		}

		public string TitContab_ComuneStatoNascita
		{
			get { return _TitContab_ComuneStatoNascita; }
			set { _TitContab_ComuneStatoNascita = value; }
		}

		public string TitContab_Provincia
		{
			get { return _TitContab_Provincia; }
			set { _TitContab_Provincia = value; }
		}

		/// <summary>
		/// A null value here is written as DBNull by AddParameters. Loading a row with NULL in this
		/// column keeps the constructor's 1900 date instead.
		/// </summary>
		public DateTime? TitContab_DataNascita
		{
			get { return _TitContab_DataNascita; }
			set { _TitContab_DataNascita = value; }
		}

		/// <summary>
		/// String view of the same field; the formatting is done entirely by
		/// TnetConvert.ToDataString. Its name is listed in ColumnsFix so callers can bind to it by
		/// name.
		/// </summary>
		public string TitContab_DataNascita_Str
		{
			get
			{
				return TnetConvert.ToDataString(_TitContab_DataNascita);
			}
			set
			{
				// Parsing is delegated to TnetConvert.ToDatetimeOrNull, and whatever it returns
				// replaces the stored date. No check is made here.
				_TitContab_DataNascita = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public string TitContab_Denominazione
		{
			get { return _TitContab_Denominazione; }
			set { _TitContab_Denominazione = value; }
		}

		public string TitContab_DomFisc_ComuneStato
		{
			get { return _TitContab_DomFisc_ComuneStato; }
			set { _TitContab_DomFisc_ComuneStato = value; }
		}

		public string TitContab_DomFisc_Provincia
		{
			get { return _TitContab_DomFisc_Provincia; }
			set { _TitContab_DomFisc_Provincia = value; }
		}

		public string TitContab_DomFisc_FrazVia
		{
			get { return _TitContab_DomFisc_FrazVia; }
			set { _TitContab_DomFisc_FrazVia = value; }
		}

		public string TitContab_DomFisc_NumCivico
		{
			get { return _TitContab_DomFisc_NumCivico; }
			set { _TitContab_DomFisc_NumCivico = value; }
		}

		public string TitContab_DomFisc_Cap
		{
			get { return _TitContab_DomFisc_Cap; }
			set { _TitContab_DomFisc_Cap = value; }
		}

		public string TitContab_FatturazioneElettronica
		{
			get { return _TitContab_FatturazioneElettronica; }
			set { _TitContab_FatturazioneElettronica = value; }
		}

		public string RespConserv_CodFiscale
		{
			get { return _RespConserv_CodFiscale; }
			set { _RespConserv_CodFiscale = value; }
		}

		public string RespConserv_TipoSoggetto
		{
			get { return _RespConserv_TipoSoggetto; }
			set { _RespConserv_TipoSoggetto = value; }
		}

		public string RespConserv_Cognome
		{
			get { return _RespConserv_Cognome; }
			set { _RespConserv_Cognome = value; }
		}

		public string RespConserv_Nome
		{
			get { return _RespConserv_Nome; }
			set { _RespConserv_Nome = value; }
		}

		public string RespConserv_Sesso
		{
			get { return _RespConserv_Sesso; }
			set { _RespConserv_Sesso = value; }
		}

		public string RespConserv_ComuneStatoNascita
		{
			get { return _RespConserv_ComuneStatoNascita; }
			set { _RespConserv_ComuneStatoNascita = value; }
		}

		public string RespConserv_Provincia
		{
			get { return _RespConserv_Provincia; }
			set { _RespConserv_Provincia = value; }
		}

		public DateTime? RespConserv_DataNascita
		{
			get { return _RespConserv_DataNascita; }
			set { _RespConserv_DataNascita = value; }
		}

		/// <summary>
		/// Same text wrapper as TitContab_DataNascita_Str, applied to the RespConserv_ birth date.
		/// </summary>
		public string RespConserv_DataNascita_Str
		{
			get
			{
				return TnetConvert.ToDataString(_RespConserv_DataNascita);
			}
			set
			{
				_RespConserv_DataNascita = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public string RespConserv_Denominazione
		{
			get { return _RespConserv_Denominazione; }
			set { _RespConserv_Denominazione = value; }
		}

		public string RespConserv_DomFisc_ComuneStato
		{
			get { return _RespConserv_DomFisc_ComuneStato; }
			set { _RespConserv_DomFisc_ComuneStato = value; }
		}

		public string RespConserv_DomFisc_Provincia
		{
			get { return _RespConserv_DomFisc_Provincia; }
			set { _RespConserv_DomFisc_Provincia = value; }
		}

		public string RespConserv_DomFisc_FrazVia
		{
			get { return _RespConserv_DomFisc_FrazVia; }
			set { _RespConserv_DomFisc_FrazVia = value; }
		}

		public string RespConserv_DomFisc_NumCivico
		{
			get { return _RespConserv_DomFisc_NumCivico; }
			set { _RespConserv_DomFisc_NumCivico = value; }
		}

		public string RespConserv_DomFisc_Cap
		{
			get { return _RespConserv_DomFisc_Cap; }
			set { _RespConserv_DomFisc_Cap = value; }
		}

		public string DatiTrasm_SoggettoObbTrasm
		{
			get { return _DatiTrasm_SoggettoObbTrasm; }
			set { _DatiTrasm_SoggettoObbTrasm = value; }
		}

		public string IntermediarioTrasm_Usato
		{
			get { return _IntermediarioTrasm_Usato; }
			set { _IntermediarioTrasm_Usato = value; }
		}

		public string IntermediarioTrasm_CodFisc
		{
			get { return _IntermediarioTrasm_CodFisc; }
			set { _IntermediarioTrasm_CodFisc = value; }
		}

		public string IntermediarioTrasm_NumIscrCaf
		{
			get { return _IntermediarioTrasm_NumIscrCaf; }
			set { _IntermediarioTrasm_NumIscrCaf = value; }
		}

		/// <summary>
		/// Written as SmallInt; null becomes DBNull. Loading a row converts the column with
		/// Convert.ToInt16, which throws if the stored number is outside the short range.
		/// </summary>
		public short? IntermediarioTrasm_ImpegnoTrasm
		{
			get { return _IntermediarioTrasm_ImpegnoTrasm; }
			set { _IntermediarioTrasm_ImpegnoTrasm = value; }
		}

		public DateTime? IntermediarioTrasm_DataImpegno
		{
			get { return _IntermediarioTrasm_DataImpegno; }
			set { _IntermediarioTrasm_DataImpegno = value; }
		}

		/// <summary>
		/// Text wrapper for the date field, backed by the same two TnetConvert calls as the
		/// birth-date wrappers.
		/// </summary>
		public string IntermediarioTrasm_DataImpegno_Str
		{
			get
			{
				return TnetConvert.ToDataString(_IntermediarioTrasm_DataImpegno);
			}
			set
			{
				_IntermediarioTrasm_DataImpegno = TnetConvert.ToDatetimeOrNull(value);
			}
		}

		public string LuogoCons_ComuneStato
		{
			get { return _LuogoCons_ComuneStato; }
			set { _LuogoCons_ComuneStato = value; }
		}

		public string LuogoCons_Provincia
		{
			get { return _LuogoCons_Provincia; }
			set { _LuogoCons_Provincia = value; }
		}

		public string LuogoCons_FrazVia
		{
			get { return _LuogoCons_FrazVia; }
			set { _LuogoCons_FrazVia = value; }
		}

		public string LuogoCons_NumCivico
		{
			get { return _LuogoCons_NumCivico; }
			set { _LuogoCons_NumCivico = value; }
		}

		public string LuogoCons_Cap
		{
			get { return _LuogoCons_Cap; }
			set { _LuogoCons_Cap = value; }
		}

		public string TitContab_PartitaIva
		{
			get { return _TitContab_PartitaIva; }
			set { _TitContab_PartitaIva = value; }
		}

		/// <summary>
		/// Non-nullable view of the date. The nullable value is boxed, so null reaches
		/// Convert.ToDateTime(object) as a null reference, which returns DateTime.MinValue. The
		/// catch with the 1900 date only runs if that conversion throws.
		/// </summary>
		public DateTime NN_TitContab_DataNascita
		{
			get
			{
				try { return Convert.ToDateTime(_TitContab_DataNascita); }
				catch { return new DateTime(1900,1,1); }
			}
		}

		/// <summary>
		/// Same conversion as NN_TitContab_DataNascita: null gives DateTime.MinValue, and the catch
		/// returns 1 January 1900.
		/// </summary>
		public DateTime NN_RespConserv_DataNascita
		{
			get
			{
				try { return Convert.ToDateTime(_RespConserv_DataNascita); }
				catch { return new DateTime(1900,1,1); }
			}
		}

		/// <summary>
		/// Convert.ToInt16(object) returns 0 for a null reference, so a null field reads as 0. A
		/// set value is returned as is.
		/// </summary>
		public short NN_IntermediarioTrasm_ImpegnoTrasm
		{
			get
			{
				try { return Convert.ToInt16(_IntermediarioTrasm_ImpegnoTrasm); }
				catch { return 0; }
			}
		}

		/// <summary>
		/// Same pattern as the other NN_ date properties; a null field yields DateTime.MinValue
		/// through Convert.ToDateTime(object).
		/// </summary>
		public DateTime NN_IntermediarioTrasm_DataImpegno
		{
			get
			{
				try { return Convert.ToDateTime(_IntermediarioTrasm_DataImpegno); }
				catch { return new DateTime(1900,1,1); }
			}
		}
		/// <summary>
		/// Public setter, so callers can switch an object between insert and update mode. Save
		/// itself never changes it.
		/// </summary>
		public bool IsNew
		{
			get{ return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		#region ==================== Costruttori

		/// <summary>
		/// Gives every field except Codice a non-null default. Because of that, an object built and
		/// saved without touching a field writes an empty string, a flag letter or the 1900 date
		/// rather than NULL.
		/// </summary>
		public AS_ImprontaInf_AnagrafiDitte()
		{
			// Marks the object for INSERT. GetByReaderRow resets it to false after filling a
			// loaded object.
			_IsNew =  true;
			_Descrizione = "";			
			_TitContab_CodFiscale = "";			
			_TitContab_TipoSoggetto = "F";			
			_TitContab_Cognome = "";			
			_TitContab_Nome = "";			
			_TitContab_Sesso = "M";			
			_TitContab_ComuneStatoNascita = "";			
			_TitContab_Provincia = "";			
			// Parsed with the Italian culture, which reads day first. With 01/01 both readings
			// give 1 January 1900, so the default does not depend on the machine's culture.
			_TitContab_DataNascita = DateTime.Parse("01/01/1900", new CultureInfo( "it-IT",false ));			
			_TitContab_Denominazione = "";			
			_TitContab_DomFisc_ComuneStato = "";			
			_TitContab_DomFisc_Provincia = "";			
			_TitContab_DomFisc_FrazVia = "";			
			_TitContab_DomFisc_NumCivico = "";			
			_TitContab_DomFisc_Cap = "";			
			_TitContab_FatturazioneElettronica = "N";			
			_RespConserv_CodFiscale = "";			
			_RespConserv_TipoSoggetto = "F";			
			_RespConserv_Cognome = "";			
			_RespConserv_Nome = "";			
			_RespConserv_Sesso = "M";			
			_RespConserv_ComuneStatoNascita = "";			
			_RespConserv_Provincia = "";			
			_RespConserv_DataNascita = DateTime.Parse("01/01/1900", new CultureInfo( "it-IT",false ));			
			_RespConserv_Denominazione = "";			
			_RespConserv_DomFisc_ComuneStato = "";			
			_RespConserv_DomFisc_Provincia = "";			
			_RespConserv_DomFisc_FrazVia = "";			
			_RespConserv_DomFisc_NumCivico = "";			
			_RespConserv_DomFisc_Cap = "";			
			_DatiTrasm_SoggettoObbTrasm = "";			
			// "N" default for the intermediary flag, matching the FatturazioneElettronica default.
			_IntermediarioTrasm_Usato = "N";			
			_IntermediarioTrasm_CodFisc = "";			
			// Text default "0", within the 5-character limit Verifica applies to this field.
			_IntermediarioTrasm_NumIscrCaf = "0";			
			// Numeric default 0, so a new object sends 0 and not NULL for this SmallInt column.
			_IntermediarioTrasm_ImpegnoTrasm = 0;			
			_IntermediarioTrasm_DataImpegno = DateTime.Parse("01/01/1900", new CultureInfo( "it-IT",false ));			
			_LuogoCons_ComuneStato = "";			
			_LuogoCons_Provincia = "";			
			_LuogoCons_FrazVia = "";			
			_LuogoCons_NumCivico = "";			
			_LuogoCons_Cap = "";			
			// Last default. Codice is deliberately absent from this list and stays null.
			_TitContab_PartitaIva = "";		}

		#endregion

		#region ==================== metodi statici di loadDb

		/// <summary>
		/// Builds one entity from the reader's current row, looking up each column by name from
		/// Columns. The reader must therefore return every column: an absent name makes the
		/// SqlDataReader indexer throw. The SELECT * and Table.* queries in this class satisfy
		/// that.
		/// </summary>
		private static AS_ImprontaInf_AnagrafiDitte GetByReaderRow(SqlDataReader rd)
		{
			// Starts from a new object, so the constructor defaults are the values used for any
			// column that is NULL in the database.
			AS_ImprontaInf_AnagrafiDitte obj = new AS_ImprontaInf_AnagrafiDitte();
				
			
			// Each column is copied only when it is not DBNull. A NULL column keeps the
			// constructor default: for example, a NULL birth date comes back as 1 January 1900 and
			// a NULL flag as "N" or "M", never as null.
			if (rd[Columns.Codice] != DBNull.Value) 
				obj.Codice = Convert.ToString(rd[Columns.Codice]);
			if (rd[Columns.Descrizione] != DBNull.Value) 
				obj.Descrizione = Convert.ToString(rd[Columns.Descrizione]);
			if (rd[Columns.TitContab_CodFiscale] != DBNull.Value) 
				obj.TitContab_CodFiscale = Convert.ToString(rd[Columns.TitContab_CodFiscale]);
			if (rd[Columns.TitContab_TipoSoggetto] != DBNull.Value) 
				obj.TitContab_TipoSoggetto = Convert.ToString(rd[Columns.TitContab_TipoSoggetto]);
			if (rd[Columns.TitContab_Cognome] != DBNull.Value) 
				obj.TitContab_Cognome = Convert.ToString(rd[Columns.TitContab_Cognome]);
			if (rd[Columns.TitContab_Nome] != DBNull.Value) 
				obj.TitContab_Nome = Convert.ToString(rd[Columns.TitContab_Nome]);
			if (rd[Columns.TitContab_Sesso] != DBNull.Value) 
				obj.TitContab_Sesso = Convert.ToString(rd[Columns.TitContab_Sesso]);
			if (rd[Columns.TitContab_ComuneStatoNascita] != DBNull.Value) 
				obj.TitContab_ComuneStatoNascita = Convert.ToString(rd[Columns.TitContab_ComuneStatoNascita]);
			if (rd[Columns.TitContab_Provincia] != DBNull.Value) 
				obj.TitContab_Provincia = Convert.ToString(rd[Columns.TitContab_Provincia]);
			if (rd[Columns.TitContab_DataNascita] != DBNull.Value) 
				obj.TitContab_DataNascita = Convert.ToDateTime(rd[Columns.TitContab_DataNascita]);
			if (rd[Columns.TitContab_Denominazione] != DBNull.Value) 
				obj.TitContab_Denominazione = Convert.ToString(rd[Columns.TitContab_Denominazione]);
			if (rd[Columns.TitContab_DomFisc_ComuneStato] != DBNull.Value) 
				obj.TitContab_DomFisc_ComuneStato = Convert.ToString(rd[Columns.TitContab_DomFisc_ComuneStato]);
			if (rd[Columns.TitContab_DomFisc_Provincia] != DBNull.Value) 
				obj.TitContab_DomFisc_Provincia = Convert.ToString(rd[Columns.TitContab_DomFisc_Provincia]);
			if (rd[Columns.TitContab_DomFisc_FrazVia] != DBNull.Value) 
				obj.TitContab_DomFisc_FrazVia = Convert.ToString(rd[Columns.TitContab_DomFisc_FrazVia]);
			if (rd[Columns.TitContab_DomFisc_NumCivico] != DBNull.Value) 
				obj.TitContab_DomFisc_NumCivico = Convert.ToString(rd[Columns.TitContab_DomFisc_NumCivico]);
			if (rd[Columns.TitContab_DomFisc_Cap] != DBNull.Value) 
				obj.TitContab_DomFisc_Cap = Convert.ToString(rd[Columns.TitContab_DomFisc_Cap]);
			if (rd[Columns.TitContab_FatturazioneElettronica] != DBNull.Value) 
				obj.TitContab_FatturazioneElettronica = Convert.ToString(rd[Columns.TitContab_FatturazioneElettronica]);
			if (rd[Columns.RespConserv_CodFiscale] != DBNull.Value) 
				obj.RespConserv_CodFiscale = Convert.ToString(rd[Columns.RespConserv_CodFiscale]);
			if (rd[Columns.RespConserv_TipoSoggetto] != DBNull.Value) 
				obj.RespConserv_TipoSoggetto = Convert.ToString(rd[Columns.RespConserv_TipoSoggetto]);
			if (rd[Columns.RespConserv_Cognome] != DBNull.Value) 
				obj.RespConserv_Cognome = Convert.ToString(rd[Columns.RespConserv_Cognome]);
			if (rd[Columns.RespConserv_Nome] != DBNull.Value) 
				obj.RespConserv_Nome = Convert.ToString(rd[Columns.RespConserv_Nome]);
			if (rd[Columns.RespConserv_Sesso] != DBNull.Value) 
				obj.RespConserv_Sesso = Convert.ToString(rd[Columns.RespConserv_Sesso]);
			if (rd[Columns.RespConserv_ComuneStatoNascita] != DBNull.Value) 
				obj.RespConserv_ComuneStatoNascita = Convert.ToString(rd[Columns.RespConserv_ComuneStatoNascita]);
			if (rd[Columns.RespConserv_Provincia] != DBNull.Value) 
				obj.RespConserv_Provincia = Convert.ToString(rd[Columns.RespConserv_Provincia]);
			if (rd[Columns.RespConserv_DataNascita] != DBNull.Value) 
				obj.RespConserv_DataNascita = Convert.ToDateTime(rd[Columns.RespConserv_DataNascita]);
			if (rd[Columns.RespConserv_Denominazione] != DBNull.Value) 
				obj.RespConserv_Denominazione = Convert.ToString(rd[Columns.RespConserv_Denominazione]);
			if (rd[Columns.RespConserv_DomFisc_ComuneStato] != DBNull.Value) 
				obj.RespConserv_DomFisc_ComuneStato = Convert.ToString(rd[Columns.RespConserv_DomFisc_ComuneStato]);
			if (rd[Columns.RespConserv_DomFisc_Provincia] != DBNull.Value) 
				obj.RespConserv_DomFisc_Provincia = Convert.ToString(rd[Columns.RespConserv_DomFisc_Provincia]);
			if (rd[Columns.RespConserv_DomFisc_FrazVia] != DBNull.Value) 
				obj.RespConserv_DomFisc_FrazVia = Convert.ToString(rd[Columns.RespConserv_DomFisc_FrazVia]);
			if (rd[Columns.RespConserv_DomFisc_NumCivico] != DBNull.Value) 
				obj.RespConserv_DomFisc_NumCivico = Convert.ToString(rd[Columns.RespConserv_DomFisc_NumCivico]);
			if (rd[Columns.RespConserv_DomFisc_Cap] != DBNull.Value) 
				obj.RespConserv_DomFisc_Cap = Convert.ToString(rd[Columns.RespConserv_DomFisc_Cap]);
			if (rd[Columns.DatiTrasm_SoggettoObbTrasm] != DBNull.Value) 
				obj.DatiTrasm_SoggettoObbTrasm = Convert.ToString(rd[Columns.DatiTrasm_SoggettoObbTrasm]);
			if (rd[Columns.IntermediarioTrasm_Usato] != DBNull.Value) 
				obj.IntermediarioTrasm_Usato = Convert.ToString(rd[Columns.IntermediarioTrasm_Usato]);
			if (rd[Columns.IntermediarioTrasm_CodFisc] != DBNull.Value) 
				obj.IntermediarioTrasm_CodFisc = Convert.ToString(rd[Columns.IntermediarioTrasm_CodFisc]);
			if (rd[Columns.IntermediarioTrasm_NumIscrCaf] != DBNull.Value) 
				obj.IntermediarioTrasm_NumIscrCaf = Convert.ToString(rd[Columns.IntermediarioTrasm_NumIscrCaf]);
			if (rd[Columns.IntermediarioTrasm_ImpegnoTrasm] != DBNull.Value) 
				obj.IntermediarioTrasm_ImpegnoTrasm = Convert.ToInt16(rd[Columns.IntermediarioTrasm_ImpegnoTrasm]);
			if (rd[Columns.IntermediarioTrasm_DataImpegno] != DBNull.Value) 
				obj.IntermediarioTrasm_DataImpegno = Convert.ToDateTime(rd[Columns.IntermediarioTrasm_DataImpegno]);
			if (rd[Columns.LuogoCons_ComuneStato] != DBNull.Value) 
				obj.LuogoCons_ComuneStato = Convert.ToString(rd[Columns.LuogoCons_ComuneStato]);
			if (rd[Columns.LuogoCons_Provincia] != DBNull.Value) 
				obj.LuogoCons_Provincia = Convert.ToString(rd[Columns.LuogoCons_Provincia]);
			if (rd[Columns.LuogoCons_FrazVia] != DBNull.Value) 
				obj.LuogoCons_FrazVia = Convert.ToString(rd[Columns.LuogoCons_FrazVia]);
			if (rd[Columns.LuogoCons_NumCivico] != DBNull.Value) 
				obj.LuogoCons_NumCivico = Convert.ToString(rd[Columns.LuogoCons_NumCivico]);
			if (rd[Columns.LuogoCons_Cap] != DBNull.Value) 
				obj.LuogoCons_Cap = Convert.ToString(rd[Columns.LuogoCons_Cap]);
			if (rd[Columns.TitContab_PartitaIva] != DBNull.Value) 
				obj.TitContab_PartitaIva = Convert.ToString(rd[Columns.TitContab_PartitaIva]);
			// Set last so the object is flagged as existing. A later Save on it issues an UPDATE
			// keyed on Codice.
			obj.IsNew = false;

			return obj;
		}

		/// <summary>
		/// Checks a caller-supplied ORDER BY fragment before it is concatenated into SQL. A
		/// non-empty string must match TnetSql.ORDINAMENTO_COLONNE, ignoring case, or an exception
		/// is thrown. Null or empty input is returned unchanged without a check.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
				throw new Exception("Ordinamento non valido: " + ColsOrder);
			return ColsOrder;
		}

		/// <summary>
		/// Loads every row with SELECT * into a collection. No filter is applied, so its size is
		/// the table's row count.
		/// </summary>
		public static AS_ImprontaInf_AnagrafiDitte_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM " + AS_ImprontaInf_AnagrafiDitte_Query.Table + " "));
		}
		public static AS_ImprontaInf_AnagrafiDitte_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// For example, passing "Descrizione" produces "SELECT * FROM <table> ORDER BY
			// Descrizione " after the text passes VerificaOrdinamento. Text that does not match
			// throws before any query runs.
			return GetByDataReader(new SqlCommand("SELECT * FROM " + AS_ImprontaInf_AnagrafiDitte_Query.Table + " ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Same query as GetAllCollection, but the rows come back as a DataTable built by
		/// TnetSql.ExecuteReader instead of entity objects.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM " + AS_ImprontaInf_AnagrafiDitte_Query.Table );
		}
		/// <summary>
		/// DataTable version of GetAllCollection_Ord, with the same ordering check.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM " + AS_ImprontaInf_AnagrafiDitte_Query.Table + " ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Runs any SELECT whose columns match this table and returns one entity for each row, in
		/// reader order. It opens its own connection from TnetSql.ConnectionString and closes it in
		/// finally. No rows gives an empty collection, not null.
		/// </summary>
		public static AS_ImprontaInf_AnagrafiDitte_Collection GetByDataReader(SqlCommand cmd)
		{
			AS_ImprontaInf_AnagrafiDitte_Collection result = new AS_ImprontaInf_AnagrafiDitte_Collection();

			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader dataReader = null;
			// Whatever connection the command already had is replaced. Callers only need to supply
			// the SQL text and parameters.
			cmd.Connection = conn;
			conn.Open();
			// True until the first row has been read, so the paging total is read at most once,
			// from the first row only.
			bool b_prendiTotRighePrimaRiga =  true;
			try
			{
				dataReader = cmd.ExecuteReader();

				while (dataReader.Read()) {
					if (b_prendiTotRighePrimaRiga) {
						b_prendiTotRighePrimaRiga = false;
						try
						{
						    // Paging queries can add a totaleRigheQuery column holding the full
						    // row count. Without that column, or if its value is not an int (a
						    // bigint for example), the exception is swallowed and
						    // TotaleRighePerPaginazione keeps its current value.
						    result.TotaleRighePerPaginazione = (int)dataReader["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					// Every row, the first included, goes through GetByReaderRow. That method
					// throws if any table column is missing from the result.
					result.Add(GetByReaderRow(dataReader));				
				}
			}
			catch (SqlException errSql)
			{
				// SQL errors are rethrown as a plain Exception with the same message and the
				// original as InnerException. Callers catching SqlException directly will not see
				// it.
				throw new Exception(errSql.Message, errSql);
			}
			catch (Exception errGen)
			{
				// Any other failure, such as a cast or overflow in GetByReaderRow, is wrapped the
				// same way, so callers get a single exception type.
				throw new Exception(errGen.Message, errGen);
			}
			finally
			{
				// Runs on success and on failure: the reader is closed if it was opened, and the
				// connection is closed and disposed.
				if (dataReader != null && !dataReader.IsClosed) dataReader.Close();
				conn.Close();
				conn.Dispose();
			}

			return result;
		}

		/// <summary>
		/// Looks up one row by its key through the query helper with an equality condition on
		/// Codice. It returns the first match, or null when nothing matches.
		/// </summary>
		public static AS_ImprontaInf_AnagrafiDitte GetByPk(object par_Codice)
		{
			AS_ImprontaInf_AnagrafiDitte_Query q = new AS_ImprontaInf_AnagrafiDitte_Query();
			q.AddWhereUguale(Columns.Codice, par_Codice);
			AS_ImprontaInf_AnagrafiDitte_Collection coll = q.GetCollection();

			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}


		#endregion
		
		#region ==================== metodi di istanza di Insert - Update - Delete

		/// <summary>
		/// Adds one named parameter for every column, including Codice, so the same set serves both
		/// INSERT and UPDATE. Each name is "@" plus the column name from Columns. A null string or
		/// a nullable without a value is sent as DBNull.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			
			// Every string field follows this pattern. An empty string is not null, so it is sent
			// as an empty VarChar and not as NULL.
			if(_Codice==null)
				param = new SqlParameter("@" + Columns.Codice, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.Codice, _Codice);
			// The type is set after construction so that a DBNull value is still typed VarChar.
			// This applies to all string columns.
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_Descrizione==null)
				param = new SqlParameter("@" + Columns.Descrizione, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.Descrizione, _Descrizione);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_CodFiscale==null)
				param = new SqlParameter("@" + Columns.TitContab_CodFiscale, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_CodFiscale, _TitContab_CodFiscale);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_TipoSoggetto==null)
				param = new SqlParameter("@" + Columns.TitContab_TipoSoggetto, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_TipoSoggetto, _TitContab_TipoSoggetto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_Cognome==null)
				param = new SqlParameter("@" + Columns.TitContab_Cognome, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_Cognome, _TitContab_Cognome);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_Nome==null)
				param = new SqlParameter("@" + Columns.TitContab_Nome, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_Nome, _TitContab_Nome);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_Sesso==null)
				param = new SqlParameter("@" + Columns.TitContab_Sesso, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_Sesso, _TitContab_Sesso);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_ComuneStatoNascita==null)
				param = new SqlParameter("@" + Columns.TitContab_ComuneStatoNascita, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_ComuneStatoNascita, _TitContab_ComuneStatoNascita);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_Provincia==null)
				param = new SqlParameter("@" + Columns.TitContab_Provincia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_Provincia, _TitContab_Provincia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			// Nullable fields are tested with HasValue. Only a cleared date is written as NULL;
			// the constructor default of 1900 is written as a real date.
			if(!_TitContab_DataNascita.HasValue)
				param = new SqlParameter("@" + Columns.TitContab_DataNascita, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_DataNascita, _TitContab_DataNascita);
			// Date parameters are typed as DateTime, matching the three date columns.
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			

			if(_TitContab_Denominazione==null)
				param = new SqlParameter("@" + Columns.TitContab_Denominazione, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_Denominazione, _TitContab_Denominazione);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_DomFisc_ComuneStato==null)
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_ComuneStato, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_ComuneStato, _TitContab_DomFisc_ComuneStato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_DomFisc_Provincia==null)
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_Provincia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_Provincia, _TitContab_DomFisc_Provincia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_DomFisc_FrazVia==null)
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_FrazVia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_FrazVia, _TitContab_DomFisc_FrazVia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_DomFisc_NumCivico==null)
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_NumCivico, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_NumCivico, _TitContab_DomFisc_NumCivico);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_DomFisc_Cap==null)
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_Cap, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_DomFisc_Cap, _TitContab_DomFisc_Cap);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_FatturazioneElettronica==null)
				param = new SqlParameter("@" + Columns.TitContab_FatturazioneElettronica, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_FatturazioneElettronica, _TitContab_FatturazioneElettronica);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_CodFiscale==null)
				param = new SqlParameter("@" + Columns.RespConserv_CodFiscale, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_CodFiscale, _RespConserv_CodFiscale);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_TipoSoggetto==null)
				param = new SqlParameter("@" + Columns.RespConserv_TipoSoggetto, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_TipoSoggetto, _RespConserv_TipoSoggetto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_Cognome==null)
				param = new SqlParameter("@" + Columns.RespConserv_Cognome, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_Cognome, _RespConserv_Cognome);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_Nome==null)
				param = new SqlParameter("@" + Columns.RespConserv_Nome, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_Nome, _RespConserv_Nome);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_Sesso==null)
				param = new SqlParameter("@" + Columns.RespConserv_Sesso, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_Sesso, _RespConserv_Sesso);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_ComuneStatoNascita==null)
				param = new SqlParameter("@" + Columns.RespConserv_ComuneStatoNascita, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_ComuneStatoNascita, _RespConserv_ComuneStatoNascita);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_Provincia==null)
				param = new SqlParameter("@" + Columns.RespConserv_Provincia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_Provincia, _RespConserv_Provincia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(!_RespConserv_DataNascita.HasValue)
				param = new SqlParameter("@" + Columns.RespConserv_DataNascita, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_DataNascita, _RespConserv_DataNascita);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_Denominazione==null)
				param = new SqlParameter("@" + Columns.RespConserv_Denominazione, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_Denominazione, _RespConserv_Denominazione);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_DomFisc_ComuneStato==null)
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_ComuneStato, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_ComuneStato, _RespConserv_DomFisc_ComuneStato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_DomFisc_Provincia==null)
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_Provincia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_Provincia, _RespConserv_DomFisc_Provincia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_DomFisc_FrazVia==null)
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_FrazVia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_FrazVia, _RespConserv_DomFisc_FrazVia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_DomFisc_NumCivico==null)
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_NumCivico, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_NumCivico, _RespConserv_DomFisc_NumCivico);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_RespConserv_DomFisc_Cap==null)
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_Cap, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.RespConserv_DomFisc_Cap, _RespConserv_DomFisc_Cap);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_DatiTrasm_SoggettoObbTrasm==null)
				param = new SqlParameter("@" + Columns.DatiTrasm_SoggettoObbTrasm, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.DatiTrasm_SoggettoObbTrasm, _DatiTrasm_SoggettoObbTrasm);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_IntermediarioTrasm_Usato==null)
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_Usato, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_Usato, _IntermediarioTrasm_Usato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_IntermediarioTrasm_CodFisc==null)
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_CodFisc, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_CodFisc, _IntermediarioTrasm_CodFisc);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_IntermediarioTrasm_NumIscrCaf==null)
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_NumIscrCaf, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_NumIscrCaf, _IntermediarioTrasm_NumIscrCaf);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(!_IntermediarioTrasm_ImpegnoTrasm.HasValue)
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_ImpegnoTrasm, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_ImpegnoTrasm, _IntermediarioTrasm_ImpegnoTrasm);
			// SmallInt matches the short field. The value is sent as is, and Verifica does not
			// check it.
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			

			if(!_IntermediarioTrasm_DataImpegno.HasValue)
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_DataImpegno, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.IntermediarioTrasm_DataImpegno, _IntermediarioTrasm_DataImpegno);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			

			if(_LuogoCons_ComuneStato==null)
				param = new SqlParameter("@" + Columns.LuogoCons_ComuneStato, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.LuogoCons_ComuneStato, _LuogoCons_ComuneStato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_LuogoCons_Provincia==null)
				param = new SqlParameter("@" + Columns.LuogoCons_Provincia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.LuogoCons_Provincia, _LuogoCons_Provincia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_LuogoCons_FrazVia==null)
				param = new SqlParameter("@" + Columns.LuogoCons_FrazVia, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.LuogoCons_FrazVia, _LuogoCons_FrazVia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_LuogoCons_NumCivico==null)
				param = new SqlParameter("@" + Columns.LuogoCons_NumCivico, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.LuogoCons_NumCivico, _LuogoCons_NumCivico);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_LuogoCons_Cap==null)
				param = new SqlParameter("@" + Columns.LuogoCons_Cap, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.LuogoCons_Cap, _LuogoCons_Cap);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			

			if(_TitContab_PartitaIva==null)
				param = new SqlParameter("@" + Columns.TitContab_PartitaIva, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.TitContab_PartitaIva, _TitContab_PartitaIva);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}

		/// <summary>
		/// Validates the field lengths first, so an oversized value throws before any SQL exists.
		/// It then returns an INSERT whose parameters come from AddParameters. The command has no
		/// connection attached; Insert hands it to TnetSql.ExecuteNonQuery.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			//prima di restituire il command effettua dei controlli
			Verifica();

			// A fresh command each time, so repeated calls never add the same parameters to one
			// collection twice.
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
				
			// The column list and the VALUES list name the same columns in the same order.
			// Parameters are matched by name, so AddParameters may add them in any order, but each
			// placeholder here needs a parameter of that name.
			cmd.CommandText = "INSERT INTO " + AS_ImprontaInf_AnagrafiDitte_Query.Table + "(" +
				Columns.Codice + ", " +
				Columns.Descrizione + ", " +
				Columns.TitContab_CodFiscale + ", " +
				Columns.TitContab_TipoSoggetto + ", " +
				Columns.TitContab_Cognome + ", " +
				Columns.TitContab_Nome + ", " +
				Columns.TitContab_Sesso + ", " +
				Columns.TitContab_ComuneStatoNascita + ", " +
				Columns.TitContab_Provincia + ", " +
				Columns.TitContab_DataNascita + ", " +
				Columns.TitContab_Denominazione + ", " +
				Columns.TitContab_DomFisc_ComuneStato + ", " +
				Columns.TitContab_DomFisc_Provincia + ", " +
				Columns.TitContab_DomFisc_FrazVia + ", " +
				Columns.TitContab_DomFisc_NumCivico + ", " +
				Columns.TitContab_DomFisc_Cap + ", " +
				Columns.TitContab_FatturazioneElettronica + ", " +
				Columns.RespConserv_CodFiscale + ", " +
				Columns.RespConserv_TipoSoggetto + ", " +
				Columns.RespConserv_Cognome + ", " +
				Columns.RespConserv_Nome + ", " +
				Columns.RespConserv_Sesso + ", " +
				Columns.RespConserv_ComuneStatoNascita + ", " +
				Columns.RespConserv_Provincia + ", " +
				Columns.RespConserv_DataNascita + ", " +
				Columns.RespConserv_Denominazione + ", " +
				Columns.RespConserv_DomFisc_ComuneStato + ", " +
				Columns.RespConserv_DomFisc_Provincia + ", " +
				Columns.RespConserv_DomFisc_FrazVia + ", " +
				Columns.RespConserv_DomFisc_NumCivico + ", " +
				Columns.RespConserv_DomFisc_Cap + ", " +
				Columns.DatiTrasm_SoggettoObbTrasm + ", " +
				Columns.IntermediarioTrasm_Usato + ", " +
				Columns.IntermediarioTrasm_CodFisc + ", " +
				Columns.IntermediarioTrasm_NumIscrCaf + ", " +
				Columns.IntermediarioTrasm_ImpegnoTrasm + ", " +
				Columns.IntermediarioTrasm_DataImpegno + ", " +
				Columns.LuogoCons_ComuneStato + ", " +
				Columns.LuogoCons_Provincia + ", " +
				Columns.LuogoCons_FrazVia + ", " +
				Columns.LuogoCons_NumCivico + ", " +
				Columns.LuogoCons_Cap + ", " +
				Columns.TitContab_PartitaIva + ")" +
				" VALUES (" +
				"@" + Columns.Codice + ", " +
				"@" + Columns.Descrizione + ", " +
				"@" + Columns.TitContab_CodFiscale + ", " +
				"@" + Columns.TitContab_TipoSoggetto + ", " +
				"@" + Columns.TitContab_Cognome + ", " +
				"@" + Columns.TitContab_Nome + ", " +
				"@" + Columns.TitContab_Sesso + ", " +
				"@" + Columns.TitContab_ComuneStatoNascita + ", " +
				"@" + Columns.TitContab_Provincia + ", " +
				"@" + Columns.TitContab_DataNascita + ", " +
				"@" + Columns.TitContab_Denominazione + ", " +
				"@" + Columns.TitContab_DomFisc_ComuneStato + ", " +
				"@" + Columns.TitContab_DomFisc_Provincia + ", " +
				"@" + Columns.TitContab_DomFisc_FrazVia + ", " +
				"@" + Columns.TitContab_DomFisc_NumCivico + ", " +
				"@" + Columns.TitContab_DomFisc_Cap + ", " +
				"@" + Columns.TitContab_FatturazioneElettronica + ", " +
				"@" + Columns.RespConserv_CodFiscale + ", " +
				"@" + Columns.RespConserv_TipoSoggetto + ", " +
				"@" + Columns.RespConserv_Cognome + ", " +
				"@" + Columns.RespConserv_Nome + ", " +
				"@" + Columns.RespConserv_Sesso + ", " +
				"@" + Columns.RespConserv_ComuneStatoNascita + ", " +
				"@" + Columns.RespConserv_Provincia + ", " +
				"@" + Columns.RespConserv_DataNascita + ", " +
				"@" + Columns.RespConserv_Denominazione + ", " +
				"@" + Columns.RespConserv_DomFisc_ComuneStato + ", " +
				"@" + Columns.RespConserv_DomFisc_Provincia + ", " +
				"@" + Columns.RespConserv_DomFisc_FrazVia + ", " +
				"@" + Columns.RespConserv_DomFisc_NumCivico + ", " +
				"@" + Columns.RespConserv_DomFisc_Cap + ", " +
				"@" + Columns.DatiTrasm_SoggettoObbTrasm + ", " +
				"@" + Columns.IntermediarioTrasm_Usato + ", " +
				"@" + Columns.IntermediarioTrasm_CodFisc + ", " +
				"@" + Columns.IntermediarioTrasm_NumIscrCaf + ", " +
				"@" + Columns.IntermediarioTrasm_ImpegnoTrasm + ", " +
				"@" + Columns.IntermediarioTrasm_DataImpegno + ", " +
				"@" + Columns.LuogoCons_ComuneStato + ", " +
				"@" + Columns.LuogoCons_Provincia + ", " +
				"@" + Columns.LuogoCons_FrazVia + ", " +
				"@" + Columns.LuogoCons_NumCivico + ", " +
				"@" + Columns.LuogoCons_Cap + ", " +
				"@" + Columns.TitContab_PartitaIva + ")";

			return cmd;
		}

		/// <summary>
		/// Builds and runs the INSERT and returns the result of TnetSql.ExecuteNonQuery. It does
		/// not set IsNew to false afterwards.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		public SqlCommand GetUpdateCommand()
		{
			//prima di restituire il command effettua dei controlli
			Verifica();

			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			// Codice is not in the SET list, so an update can never change the key. Every other
			// column is overwritten with the object's current value, including defaults for fields
			// the caller never set.
			cmd.CommandText = "UPDATE " + AS_ImprontaInf_AnagrafiDitte_Query.Table +
				" SET " + Columns.Descrizione + " = @" + Columns.Descrizione + "," +
				Columns.TitContab_CodFiscale + " = @" + Columns.TitContab_CodFiscale + "," +
				Columns.TitContab_TipoSoggetto + " = @" + Columns.TitContab_TipoSoggetto + "," +
				Columns.TitContab_Cognome + " = @" + Columns.TitContab_Cognome + "," +
				Columns.TitContab_Nome + " = @" + Columns.TitContab_Nome + "," +
				Columns.TitContab_Sesso + " = @" + Columns.TitContab_Sesso + "," +
				Columns.TitContab_ComuneStatoNascita + " = @" + Columns.TitContab_ComuneStatoNascita + "," +
				Columns.TitContab_Provincia + " = @" + Columns.TitContab_Provincia + "," +
				Columns.TitContab_DataNascita + " = @" + Columns.TitContab_DataNascita + "," +
				Columns.TitContab_Denominazione + " = @" + Columns.TitContab_Denominazione + "," +
				Columns.TitContab_DomFisc_ComuneStato + " = @" + Columns.TitContab_DomFisc_ComuneStato + "," +
				Columns.TitContab_DomFisc_Provincia + " = @" + Columns.TitContab_DomFisc_Provincia + "," +
				Columns.TitContab_DomFisc_FrazVia + " = @" + Columns.TitContab_DomFisc_FrazVia + "," +
				Columns.TitContab_DomFisc_NumCivico + " = @" + Columns.TitContab_DomFisc_NumCivico + "," +
				Columns.TitContab_DomFisc_Cap + " = @" + Columns.TitContab_DomFisc_Cap + "," +
				Columns.TitContab_FatturazioneElettronica + " = @" + Columns.TitContab_FatturazioneElettronica + "," +
				Columns.RespConserv_CodFiscale + " = @" + Columns.RespConserv_CodFiscale + "," +
				Columns.RespConserv_TipoSoggetto + " = @" + Columns.RespConserv_TipoSoggetto + "," +
				Columns.RespConserv_Cognome + " = @" + Columns.RespConserv_Cognome + "," +
				Columns.RespConserv_Nome + " = @" + Columns.RespConserv_Nome + "," +
				Columns.RespConserv_Sesso + " = @" + Columns.RespConserv_Sesso + "," +
				Columns.RespConserv_ComuneStatoNascita + " = @" + Columns.RespConserv_ComuneStatoNascita + "," +
				Columns.RespConserv_Provincia + " = @" + Columns.RespConserv_Provincia + "," +
				Columns.RespConserv_DataNascita + " = @" + Columns.RespConserv_DataNascita + "," +
				Columns.RespConserv_Denominazione + " = @" + Columns.RespConserv_Denominazione + "," +
				Columns.RespConserv_DomFisc_ComuneStato + " = @" + Columns.RespConserv_DomFisc_ComuneStato + "," +
				Columns.RespConserv_DomFisc_Provincia + " = @" + Columns.RespConserv_DomFisc_Provincia + "," +
				Columns.RespConserv_DomFisc_FrazVia + " = @" + Columns.RespConserv_DomFisc_FrazVia + "," +
				Columns.RespConserv_DomFisc_NumCivico + " = @" + Columns.RespConserv_DomFisc_NumCivico + "," +
				Columns.RespConserv_DomFisc_Cap + " = @" + Columns.RespConserv_DomFisc_Cap + "," +
				Columns.DatiTrasm_SoggettoObbTrasm + " = @" + Columns.DatiTrasm_SoggettoObbTrasm + "," +
				Columns.IntermediarioTrasm_Usato + " = @" + Columns.IntermediarioTrasm_Usato + "," +
				Columns.IntermediarioTrasm_CodFisc + " = @" + Columns.IntermediarioTrasm_CodFisc + "," +
				Columns.IntermediarioTrasm_NumIscrCaf + " = @" + Columns.IntermediarioTrasm_NumIscrCaf + "," +
				Columns.IntermediarioTrasm_ImpegnoTrasm + " = @" + Columns.IntermediarioTrasm_ImpegnoTrasm + "," +
				Columns.IntermediarioTrasm_DataImpegno + " = @" + Columns.IntermediarioTrasm_DataImpegno + "," +
				Columns.LuogoCons_ComuneStato + " = @" + Columns.LuogoCons_ComuneStato + "," +
				Columns.LuogoCons_Provincia + " = @" + Columns.LuogoCons_Provincia + "," +
				Columns.LuogoCons_FrazVia + " = @" + Columns.LuogoCons_FrazVia + "," +
				Columns.LuogoCons_NumCivico + " = @" + Columns.LuogoCons_NumCivico + "," +
				Columns.LuogoCons_Cap + " = @" + Columns.LuogoCons_Cap + "," +
				Columns.TitContab_PartitaIva + " = @" + Columns.TitContab_PartitaIva +
				" WHERE " + Columns.Codice + " = @" + Columns.Codice;

			return cmd;
		}

		public int Update()
		{
			// Runs the UPDATE through TnetSql.ExecuteNonQuery and returns its result. If no row
			// has the current Codice, nothing is changed and no exception is raised here.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			
			if(_Codice==null)
				param = new SqlParameter("@" + Columns.Codice, DBNull.Value);
			else
				param = new SqlParameter("@" + Columns.Codice, _Codice);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			// T-SQL allows DELETE without FROM. With a null Codice the condition "= NULL" matches
			// no row.
			cmd.CommandText = "DELETE " + AS_ImprontaInf_AnagrafiDitte_Query.Table + " WHERE " + Columns.Codice + " = @" + Columns.Codice;

			return cmd;
		}

		/// <summary>
		/// Runs the DELETE through TnetSql.ExecuteNonQuery and returns its result. The object's
		/// fields and IsNew are left as they were.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Se l'entità è in modifica (quindi _IsNew == false) esegue una Update, altrimenti una Insert
		/// </summary>
		public void Save()
		{
			// IsNew is not changed here. After a successful insert the object stays in insert mode
			// until IsNew is set to false, so a second Save issues another INSERT with the same
			// Codice.
			if (IsNew)
				Insert();
			else
				Update();
		}


		/// <summary>
		/// Restituisce il SqlCommand di Insert se _IsNew == true, altrimenti quello di Update
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Same choice as Save, but returns the command without running it. The caller must
			// attach a connection, and can group several commands in one transaction.
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

		/// <summary>
		/// Checks each string field against its column limit in a fixed order and throws on the
		/// first one that is too long. Null and empty strings pass. Dates and the short field are
		/// not checked.
		/// </summary>
		private void Verifica()
		{
			// For example, a 21-character Codice throws here and stops the check, even if later
			// fields are also too long; exactly 20 characters passes.
			if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 20)
				throw new Exception("Campo Codice: la lunghezza eccede i 20 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 20)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 20 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_CodFiscale) && _TitContab_CodFiscale.Length > 16)
				throw new Exception("Campo TitContab_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_TipoSoggetto) && _TitContab_TipoSoggetto.Length > 1)
				throw new Exception("Campo TitContab_TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_Cognome) && _TitContab_Cognome.Length > 60)
				throw new Exception("Campo TitContab_Cognome: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_Nome) && _TitContab_Nome.Length > 60)
				throw new Exception("Campo TitContab_Nome: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_Sesso) && _TitContab_Sesso.Length > 1)
				throw new Exception("Campo TitContab_Sesso: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_ComuneStatoNascita) && _TitContab_ComuneStatoNascita.Length > 40)
				throw new Exception("Campo TitContab_ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_Provincia) && _TitContab_Provincia.Length > 2)
				throw new Exception("Campo TitContab_Provincia: la lunghezza eccede i 2 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_Denominazione) && _TitContab_Denominazione.Length > 60)
				throw new Exception("Campo TitContab_Denominazione: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_DomFisc_ComuneStato) && _TitContab_DomFisc_ComuneStato.Length > 40)
				throw new Exception("Campo TitContab_DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_DomFisc_Provincia) && _TitContab_DomFisc_Provincia.Length > 2)
				throw new Exception("Campo TitContab_DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_DomFisc_FrazVia) && _TitContab_DomFisc_FrazVia.Length > 60)
				throw new Exception("Campo TitContab_DomFisc_FrazVia: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_DomFisc_NumCivico) && _TitContab_DomFisc_NumCivico.Length > 6)
				throw new Exception("Campo TitContab_DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_DomFisc_Cap) && _TitContab_DomFisc_Cap.Length > 5)
				throw new Exception("Campo TitContab_DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_FatturazioneElettronica) && _TitContab_FatturazioneElettronica.Length > 1)
				throw new Exception("Campo TitContab_FatturazioneElettronica: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_CodFiscale) && _RespConserv_CodFiscale.Length > 16)
				throw new Exception("Campo RespConserv_CodFiscale: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_TipoSoggetto) && _RespConserv_TipoSoggetto.Length > 1)
				throw new Exception("Campo RespConserv_TipoSoggetto: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_Cognome) && _RespConserv_Cognome.Length > 60)
				throw new Exception("Campo RespConserv_Cognome: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_Nome) && _RespConserv_Nome.Length > 60)
				throw new Exception("Campo RespConserv_Nome: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_Sesso) && _RespConserv_Sesso.Length > 1)
				throw new Exception("Campo RespConserv_Sesso: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_ComuneStatoNascita) && _RespConserv_ComuneStatoNascita.Length > 40)
				throw new Exception("Campo RespConserv_ComuneStatoNascita: la lunghezza eccede i 40 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_Provincia) && _RespConserv_Provincia.Length > 2)
				throw new Exception("Campo RespConserv_Provincia: la lunghezza eccede i 2 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_Denominazione) && _RespConserv_Denominazione.Length > 60)
				throw new Exception("Campo RespConserv_Denominazione: la lunghezza eccede i 60 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_DomFisc_ComuneStato) && _RespConserv_DomFisc_ComuneStato.Length > 40)
				throw new Exception("Campo RespConserv_DomFisc_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_DomFisc_Provincia) && _RespConserv_DomFisc_Provincia.Length > 2)
				throw new Exception("Campo RespConserv_DomFisc_Provincia: la lunghezza eccede i 2 caratteri consentiti");
			// From here on the street fields use the 35-character limit, unlike the 60 allowed for
			// the TitContab_ street field.
			if (!string.IsNullOrEmpty(_RespConserv_DomFisc_FrazVia) && _RespConserv_DomFisc_FrazVia.Length > 35)
				throw new Exception("Campo RespConserv_DomFisc_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_DomFisc_NumCivico) && _RespConserv_DomFisc_NumCivico.Length > 6)
				throw new Exception("Campo RespConserv_DomFisc_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
			if (!string.IsNullOrEmpty(_RespConserv_DomFisc_Cap) && _RespConserv_DomFisc_Cap.Length > 5)
				throw new Exception("Campo RespConserv_DomFisc_Cap: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DatiTrasm_SoggettoObbTrasm) && _DatiTrasm_SoggettoObbTrasm.Length > 16)
				throw new Exception("Campo DatiTrasm_SoggettoObbTrasm: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_IntermediarioTrasm_Usato) && _IntermediarioTrasm_Usato.Length > 1)
				throw new Exception("Campo IntermediarioTrasm_Usato: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_IntermediarioTrasm_CodFisc) && _IntermediarioTrasm_CodFisc.Length > 16)
				throw new Exception("Campo IntermediarioTrasm_CodFisc: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_IntermediarioTrasm_NumIscrCaf) && _IntermediarioTrasm_NumIscrCaf.Length > 5)
				throw new Exception("Campo IntermediarioTrasm_NumIscrCaf: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_LuogoCons_ComuneStato) && _LuogoCons_ComuneStato.Length > 40)
				throw new Exception("Campo LuogoCons_ComuneStato: la lunghezza eccede i 40 caratteri consentiti");
			if (!string.IsNullOrEmpty(_LuogoCons_Provincia) && _LuogoCons_Provincia.Length > 2)
				throw new Exception("Campo LuogoCons_Provincia: la lunghezza eccede i 2 caratteri consentiti");
			if (!string.IsNullOrEmpty(_LuogoCons_FrazVia) && _LuogoCons_FrazVia.Length > 35)
				throw new Exception("Campo LuogoCons_FrazVia: la lunghezza eccede i 35 caratteri consentiti");
			if (!string.IsNullOrEmpty(_LuogoCons_NumCivico) && _LuogoCons_NumCivico.Length > 6)
				throw new Exception("Campo LuogoCons_NumCivico: la lunghezza eccede i 6 caratteri consentiti");
			if (!string.IsNullOrEmpty(_LuogoCons_Cap) && _LuogoCons_Cap.Length > 5)
				throw new Exception("Campo LuogoCons_Cap: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TitContab_PartitaIva) && _TitContab_PartitaIva.Length > 16)
				throw new Exception("Campo TitContab_PartitaIva: la lunghezza eccede i 16 caratteri consentiti");
		}
		/// <summary>
		/// Returns the maximum length for a column name given as a Columns constant. The comparison
		/// is exact and case-sensitive. Names with no entry, including the date columns and the
		/// SmallInt column, return -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == Columns.Codice)
				return 20;
			if (campo == Columns.Descrizione)
				return 20;
			if (campo == Columns.TitContab_CodFiscale)
				return 16;
			if (campo == Columns.TitContab_TipoSoggetto)
				return 1;
			if (campo == Columns.TitContab_Cognome)
				return 60;
			if (campo == Columns.TitContab_Nome)
				return 60;
			if (campo == Columns.TitContab_Sesso)
				return 1;
			if (campo == Columns.TitContab_ComuneStatoNascita)
				return 40;
			if (campo == Columns.TitContab_Provincia)
				return 2;
			if (campo == Columns.TitContab_Denominazione)
				return 60;
			if (campo == Columns.TitContab_DomFisc_ComuneStato)
				return 40;
			if (campo == Columns.TitContab_DomFisc_Provincia)
				return 2;
			// For this column GetLength returns 35, while Verifica allows 60.
			if (campo == Columns.TitContab_DomFisc_FrazVia)
				return 35;
			if (campo == Columns.TitContab_DomFisc_NumCivico)
				return 6;
			if (campo == Columns.TitContab_DomFisc_Cap)
				return 5;
			if (campo == Columns.TitContab_FatturazioneElettronica)
				return 1;
			if (campo == Columns.RespConserv_CodFiscale)
				return 16;
			if (campo == Columns.RespConserv_TipoSoggetto)
				return 1;
			if (campo == Columns.RespConserv_Cognome)
				return 60;
			if (campo == Columns.RespConserv_Nome)
				return 60;
			if (campo == Columns.RespConserv_Sesso)
				return 1;
			if (campo == Columns.RespConserv_ComuneStatoNascita)
				return 40;
			if (campo == Columns.RespConserv_Provincia)
				return 2;
			if (campo == Columns.RespConserv_Denominazione)
				return 60;
			if (campo == Columns.RespConserv_DomFisc_ComuneStato)
				return 40;
			if (campo == Columns.RespConserv_DomFisc_Provincia)
				return 2;
			if (campo == Columns.RespConserv_DomFisc_FrazVia)
				return 35;
			if (campo == Columns.RespConserv_DomFisc_NumCivico)
				return 6;
			if (campo == Columns.RespConserv_DomFisc_Cap)
				return 5;
			if (campo == Columns.DatiTrasm_SoggettoObbTrasm)
				return 16;
			if (campo == Columns.IntermediarioTrasm_Usato)
				return 1;
			if (campo == Columns.IntermediarioTrasm_CodFisc)
				return 16;
			if (campo == Columns.IntermediarioTrasm_NumIscrCaf)
				return 5;
			if (campo == Columns.LuogoCons_ComuneStato)
				return 40;
			if (campo == Columns.LuogoCons_Provincia)
				return 2;
			if (campo == Columns.LuogoCons_FrazVia)
				return 35;
			if (campo == Columns.LuogoCons_NumCivico)
				return 6;
			if (campo == Columns.LuogoCons_Cap)
				return 5;
			if (campo == Columns.TitContab_PartitaIva)
				return 16;
			// -1 for any name not listed above, including null and names in other letter case.
			return -1;
		}

		#endregion
		#region ==================== GetByPreferitoAssociato
		/// <summary>
		/// Finds the one record linked to a given company code through the link table with
		/// Predefinito equal to 'S'. The inner join on Codice and CodiceAnagrafeDittaImprInf drops
		/// link rows that have no matching record. It returns the first row, or null when none is
		/// found.
		/// </summary>
		public static AS_ImprontaInf_AnagrafiDitte GetByPreferitoAssociato(object codiceDitta)
		{
			// Selects only this table's columns (Table.*), so the result has the shape
			// GetByReaderRow expects. Predefinito is written without a table prefix, so it must
			// resolve to a single column across both joined tables.
			string sel = @"select " + AS_ImprontaInf_AnagrafiDitte_Query.Table + @".*  
            from  " + AS_ImprontaInf_DitteBFDitteImpronta_Query.Table + @" 
            inner join " + AS_ImprontaInf_AnagrafiDitte_Query.Table + @" 
            on " + AS_ImprontaInf_AnagrafiDitte_Query.Table + @"." + Columns.Codice +
            @"=" + AS_ImprontaInf_DitteBFDitteImpronta_Query.Table + "." +
            AS_ImprontaInf_DitteBFDitteImpronta.Columns.CodiceAnagrafeDittaImprInf + @" Where " +
            AS_ImprontaInf_DitteBFDitteImpronta_Query.Table + "." +
            AS_ImprontaInf_DitteBFDitteImpronta.Columns.CodiceDittaBF + "=@CodiceDittaBF"+
            " and "+AS_ImprontaInf_DitteBFDitteImpronta.Columns.Predefinito+"='S' ";

            SqlCommand cmd = new SqlCommand(sel);
            SqlParameter param;
            // The company code goes in as a VarChar parameter, never concatenated into the SQL. A
            // null code becomes DBNull, and "= NULL" matches no row, so the result is null.
            if (codiceDitta == null)
                param = new SqlParameter("@CodiceDittaBF", DBNull.Value);
            else
                param = new SqlParameter("@CodiceDittaBF", codiceDitta);
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);
            AS_ImprontaInf_AnagrafiDitte_Collection coll = GetByDataReader(cmd);
            // The query has no ORDER BY. If several link rows for the same company are marked 'S',
            // which one comes first is not defined by the query.
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        /// <summary>
        /// Same join as GetByPreferitoAssociato without the Predefinito filter, so it returns every
        /// record linked to the company code. A record linked twice appears twice.
        /// </summary>
        public static AS_ImprontaInf_AnagrafiDitte_Collection GetAsDitteAssociate(object codiceDitta)
        {
            string sel = @"select " + AS_ImprontaInf_AnagrafiDitte_Query.Table + @".*  
            from  " + AS_ImprontaInf_DitteBFDitteImpronta_Query.Table + @" 
            inner join " + AS_ImprontaInf_AnagrafiDitte_Query.Table + @" 
            on " + AS_ImprontaInf_AnagrafiDitte_Query.Table + @"." + Columns.Codice +
            @"=" + AS_ImprontaInf_DitteBFDitteImpronta_Query.Table + "." +
            AS_ImprontaInf_DitteBFDitteImpronta.Columns.CodiceAnagrafeDittaImprInf + @" Where " +
            AS_ImprontaInf_DitteBFDitteImpronta_Query.Table + "." +
            AS_ImprontaInf_DitteBFDitteImpronta.Columns.CodiceDittaBF + "=@CodiceDittaBF ";

            SqlCommand cmd = new SqlCommand(sel);
            SqlParameter param;
            if (codiceDitta == null)
                param = new SqlParameter("@CodiceDittaBF", DBNull.Value);
            else
                param = new SqlParameter("@CodiceDittaBF", codiceDitta);
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);
            // Returns the collection from GetByDataReader directly, so no match gives an empty
            // collection. The GetBy lookups below return null in that case.
            return GetByDataReader(cmd);
        }


        #endregion
        #region ==================== GetByDescrizione

        /// <summary>
        /// Equality lookup on Descrizione through the query helper. Descrizione is not a key, so
        /// several rows can match. When none match it returns null, not an empty collection, so
        /// callers must check for null before iterating.
        /// </summary>
        public static AS_ImprontaInf_AnagrafiDitte_Collection GetByDescrizione(object par_Descrizione)
        {
            AS_ImprontaInf_AnagrafiDitte_Query q = new AS_ImprontaInf_AnagrafiDitte_Query();
            q.AddWhereUguale(Columns.Descrizione, par_Descrizione);
            AS_ImprontaInf_AnagrafiDitte_Collection coll = q.GetCollection();

            if (coll.Count > 0)
                return coll;
            else
                return null;
        }
        #endregion
        #region ==================== GetByTitContab_CodFiscale

        /// <summary>
        /// Equality lookup on TitContab_CodFiscale. Like GetByDescrizione, it returns every
        /// matching row, or null when there are none.
        /// </summary>
        public static AS_ImprontaInf_AnagrafiDitte_Collection GetByTitContab_CodFiscale(object par_TitContab_CodFiscale)
        {
            AS_ImprontaInf_AnagrafiDitte_Query q = new AS_ImprontaInf_AnagrafiDitte_Query();
            q.AddWhereUguale(Columns.TitContab_CodFiscale, par_TitContab_CodFiscale);
            AS_ImprontaInf_AnagrafiDitte_Collection coll = q.GetCollection();

            if (coll.Count > 0)
                return coll;
            else
                return null;
        }
        #endregion
		#region ==================== Struttura colonne

		/// <summary>
		/// Each constant equals its column name in the table. The same string is used in SQL text,
		/// as the reader lookup key and, prefixed with "@", as the parameter name, so renaming a
		/// column means changing only the value here.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string TitContab_CodFiscale = "TitContab_CodFiscale";
			public const string TitContab_TipoSoggetto = "TitContab_TipoSoggetto";
			public const string TitContab_Cognome = "TitContab_Cognome";
			public const string TitContab_Nome = "TitContab_Nome";
			public const string TitContab_Sesso = "TitContab_Sesso";
			public const string TitContab_ComuneStatoNascita = "TitContab_ComuneStatoNascita";
			public const string TitContab_Provincia = "TitContab_Provincia";
			public const string TitContab_DataNascita = "TitContab_DataNascita";
			public const string TitContab_Denominazione = "TitContab_Denominazione";
			public const string TitContab_DomFisc_ComuneStato = "TitContab_DomFisc_ComuneStato";
			public const string TitContab_DomFisc_Provincia = "TitContab_DomFisc_Provincia";
			public const string TitContab_DomFisc_FrazVia = "TitContab_DomFisc_FrazVia";
			public const string TitContab_DomFisc_NumCivico = "TitContab_DomFisc_NumCivico";
			public const string TitContab_DomFisc_Cap = "TitContab_DomFisc_Cap";
			public const string TitContab_FatturazioneElettronica = "TitContab_FatturazioneElettronica";
			public const string RespConserv_CodFiscale = "RespConserv_CodFiscale";
			public const string RespConserv_TipoSoggetto = "RespConserv_TipoSoggetto";
			public const string RespConserv_Cognome = "RespConserv_Cognome";
			public const string RespConserv_Nome = "RespConserv_Nome";
			public const string RespConserv_Sesso = "RespConserv_Sesso";
			public const string RespConserv_ComuneStatoNascita = "RespConserv_ComuneStatoNascita";
			public const string RespConserv_Provincia = "RespConserv_Provincia";
			public const string RespConserv_DataNascita = "RespConserv_DataNascita";
			public const string RespConserv_Denominazione = "RespConserv_Denominazione";
			public const string RespConserv_DomFisc_ComuneStato = "RespConserv_DomFisc_ComuneStato";
			public const string RespConserv_DomFisc_Provincia = "RespConserv_DomFisc_Provincia";
			public const string RespConserv_DomFisc_FrazVia = "RespConserv_DomFisc_FrazVia";
			public const string RespConserv_DomFisc_NumCivico = "RespConserv_DomFisc_NumCivico";
			public const string RespConserv_DomFisc_Cap = "RespConserv_DomFisc_Cap";
			public const string DatiTrasm_SoggettoObbTrasm = "DatiTrasm_SoggettoObbTrasm";
			public const string IntermediarioTrasm_Usato = "IntermediarioTrasm_Usato";
			public const string IntermediarioTrasm_CodFisc = "IntermediarioTrasm_CodFisc";
			public const string IntermediarioTrasm_NumIscrCaf = "IntermediarioTrasm_NumIscrCaf";
			public const string IntermediarioTrasm_ImpegnoTrasm = "IntermediarioTrasm_ImpegnoTrasm";
			public const string IntermediarioTrasm_DataImpegno = "IntermediarioTrasm_DataImpegno";
			public const string LuogoCons_ComuneStato = "LuogoCons_ComuneStato";
			public const string LuogoCons_Provincia = "LuogoCons_Provincia";
			public const string LuogoCons_FrazVia = "LuogoCons_FrazVia";
			public const string LuogoCons_NumCivico = "LuogoCons_NumCivico";
			public const string LuogoCons_Cap = "LuogoCons_Cap";
			public const string TitContab_PartitaIva = "TitContab_PartitaIva";

		}
		#endregion

        #region ==================== ColumnsFix
        /// <summary>
        /// Names of the _Str string properties, matching them character for character. They are not
        /// database columns and appear in no SQL in this class.
        /// </summary>
        public struct ColumnsFix
        {
            public const string TitContab_DataNascita_Str = "TitContab_DataNascita_Str";
            public const string RespConserv_DataNascita_Str = "RespConserv_DataNascita_Str";
            public const string IntermediarioTrasm_DataImpegno_Str = "IntermediarioTrasm_DataImpegno_Str";

        }
        #endregion
	}
}
