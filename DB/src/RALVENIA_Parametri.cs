/*
 * Maps rows of the RALVENIA_Parametri table to objects and back. Reads go through GetByDataReader,
 * which opens its own connection, runs a command and builds one object per row with
 * GetByReaderRow, marking each object as not new. GetByPk and the single-column getters go through
 * RALVENIA_Parametri_Query instead. Writes build commands from the object's backing fields:
 * AddParameters supplies one typed parameter per column to both the insert and the update, after
 * Verifica has checked string lengths, and Save chooses between them by the IsNew flag. Two static
 * methods read and write the CodiceChk column directly through TnetSql.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility;
using System.Globalization;
/// <summary>
/// DB_ORIGINI_RALVENIA.dbo.RALVENIA_Parametri
///</summary>
namespace DB
{
	/// <summary>
	/// One instance holds one row, with a nullable backing field per column plus the IsNew flag
	/// that decides whether Save inserts or updates. The static members load rows into
	/// RALVENIA_Parametri_Collection or DataTable objects. The instance members turn the current
	/// field values into SQL commands and run them.
	/// </summary>
	public class RALVENIA_Parametri : EntityGeneric
	{ 
    	
		#region Columns Struct
		public partial struct Columns
		{
			
			
			
			
			
			
			/// <summary>
			/// The column-name constants are the keys GetByReaderRow uses on the data reader and
			/// GetByPk passes to the query filter. Each value must match the real column name
			/// exactly, or the reader lookup fails for that column.
			/// </summary>
			public const string id = "id";
            
            
            
            
			public const string PathBaseFileFirmati = "PathBaseFileFirmati";
            
            
            
            
			public const string PathBaseLottiFirmati = "PathBaseLottiFirmati";
            
            
            
            
			public const string PathBaseLottiMasterizzati = "PathBaseLottiMasterizzati";
            
            
            
            
			public const string UltimaModificaTipiDocumento = "UltimaModificaTipiDocumento";
            
            
            
            
			public const string ControlloValiditaCertificatoFirmaDigitale = "ControlloValiditaCertificatoFirmaDigitale";
            
            
            
            
			public const string VerificaCRL = "VerificaCRL";
            
            
            
            
			public const string RichiediTimestamp = "RichiediTimestamp";
            
            
            
            
			public const string ProgrNumericiDaUno = "ProgrNumericiDaUno";
            
            
            
            
			public const string ServizioArchiviazioneSostitutiva = "ServizioArchiviazioneSostitutiva";
            
            
            
            
			public const string PathBaseFileSolrilin = "PathBaseFileSolrilin";
            
            
            
            
			public const string CreazioneXmlSolrilinInChiusuraLotti = "CreazioneXmlSolrilinInChiusuraLotti";
            
            
            
            
			public const string CodGruppo = "CodGruppo";
            
            
            
            
			public const string PathPacchettiVersamento = "PathPacchettiVersamento";
            
            
            
            
			public const string idCategorieRicevute = "idCategorieRicevute";
            
            
            
            
			public const string idCatIndicePdV = "idCatIndicePdV";
            
            
            
            
			public const string idCatIndicePdD = "idCatIndicePdD";
            
            
            
            
			public const string idCatRappContrInteg = "idCatRappContrInteg";
            
            
            
            
			public const string NumMinAnniVerif = "NumMinAnniVerif";
            
            
            
            
			public const string NumGGAvviso = "NumGGAvviso";
            
            
            
            
			public const string CodGruppoVerificatore = "CodGruppoVerificatore";
            
            
            
            
			public const string PercentualeControlloIntegrita = "PercentualeControlloIntegrita";
            
            
            
            
			public const string AmmettiTutteLeEsten = "AmmettiTutteLeEsten";
            
            
		}
		#endregion
		
		#region ColumnsFix Struct
		public partial struct ColumnsFix
		{
			
			
			
			/// <summary>
			/// This holds the name of the string view of UltimaModificaTipiDocumento. The view is a
			/// property only, with no column of its own, so it sits apart from Columns.
			/// </summary>
			public const string UltimaModificaTipiDocumento_Str = "UltimaModificaTipiDocumento_Str";
		}
		#endregion
		/// <summary>
		/// The backing fields are what AddParameters and Verifica read directly. Nullable value
		/// types let a missing value be sent as DBNull. Reference-type strings are null-checked in
		/// the same way.
		/// </summary>
		private int? _id;
		private string _PathBaseFileFirmati;
		private string _PathBaseLottiFirmati;
		private string _PathBaseLottiMasterizzati;
		private DateTime? _UltimaModificaTipiDocumento;
		private string _ControlloValiditaCertificatoFirmaDigitale;
		private string _VerificaCRL;
		private string _RichiediTimestamp;
		private string _ProgrNumericiDaUno;
		private string _ServizioArchiviazioneSostitutiva;
		private string _PathBaseFileSolrilin;
		private string _CreazioneXmlSolrilinInChiusuraLotti;
		private string _CodGruppo;
		private string _PathPacchettiVersamento;
		private int? _idCategorieRicevute;
		private int? _idCatIndicePdV;
		private int? _idCatIndicePdD;
		private int? _idCatRappContrInteg;
		private short? _NumMinAnniVerif;
		private short? _NumGGAvviso;
		private string _CodGruppoVerificatore;
		private int? _PercentualeControlloIntegrita;
		private string _AmmettiTutteLeEsten;
		/// <summary>
		/// The flag is true from the constructor and false after GetByReaderRow. Save and
		/// GetSaveCommand branch on it, and no write method changes it.
		/// </summary>
		private bool _IsNew;
        /// <summary>
        /// dbo.RALVENIA_Parametri.id
        ///</summary>
		public int? id
		{
			get
			{
				return _id;
			}
			set
			{
				_id = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.PathBaseFileFirmati
        ///</summary>
		public string PathBaseFileFirmati
		{
			get
			{
				return _PathBaseFileFirmati;
			}
			set
			{
				_PathBaseFileFirmati = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.PathBaseLottiFirmati
        ///</summary>
		public string PathBaseLottiFirmati
		{
			get
			{
				return _PathBaseLottiFirmati;
			}
			set
			{
				_PathBaseLottiFirmati = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.PathBaseLottiMasterizzati
        ///</summary>
		public string PathBaseLottiMasterizzati
		{
			get
			{
				return _PathBaseLottiMasterizzati;
			}
			set
			{
				_PathBaseLottiMasterizzati = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.UltimaModificaTipiDocumento
        ///</summary>
		public DateTime? UltimaModificaTipiDocumento
		{
			get
			{
				return _UltimaModificaTipiDocumento;
			}
			set
			{
				_UltimaModificaTipiDocumento = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.UltimaModificaTipiDocumento
        ///</summary>
        /// <param name = "value">[AAAAMMGG]</param>
		public string UltimaModificaTipiDocumento_Str
		{
			// The getter formats the same backing field that UltimaModificaTipiDocumento exposes,
			// so the two properties always show one value in two forms.
			get
			{
				return TnetConvert.ToDataString(_UltimaModificaTipiDocumento);
			}
			set
			{
				// The setter overwrites the shared DateTime field, so UltimaModificaTipiDocumento
				// changes too. Text that ToDatetimeOrNull cannot turn into a date leaves whatever
				// that helper returns, possibly null.
				_UltimaModificaTipiDocumento = TnetConvert.ToDatetimeOrNull(value);
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.ControlloValiditaCertificatoFirmaDigitale
        ///</summary>
		public string ControlloValiditaCertificatoFirmaDigitale
		{
			get
			{
				return _ControlloValiditaCertificatoFirmaDigitale;
			}
			set
			{
				_ControlloValiditaCertificatoFirmaDigitale = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.VerificaCRL
        ///</summary>
		public string VerificaCRL
		{
			get
			{
				return _VerificaCRL;
			}
			set
			{
				_VerificaCRL = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.RichiediTimestamp
        ///</summary>
		public string RichiediTimestamp
		{
			get
			{
				return _RichiediTimestamp;
			}
			set
			{
				_RichiediTimestamp = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.ProgrNumericiDaUno
        ///</summary>
		public string ProgrNumericiDaUno
		{
			get
			{
				return _ProgrNumericiDaUno;
			}
			set
			{
				_ProgrNumericiDaUno = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.ServizioArchiviazioneSostitutiva
        ///</summary>
		public string ServizioArchiviazioneSostitutiva
		{
			get
			{
				return _ServizioArchiviazioneSostitutiva;
			}
			set
			{
				_ServizioArchiviazioneSostitutiva = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.PathBaseFileSolrilin
        ///</summary>
		public string PathBaseFileSolrilin
		{
			get
			{
				return _PathBaseFileSolrilin;
			}
			set
			{
				_PathBaseFileSolrilin = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.CreazioneXmlSolrilinInChiusuraLotti
        ///</summary>
		public string CreazioneXmlSolrilinInChiusuraLotti
		{
			get
			{
				return _CreazioneXmlSolrilinInChiusuraLotti;
			}
			set
			{
				_CreazioneXmlSolrilinInChiusuraLotti = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.CodGruppo
        ///</summary>
		public string CodGruppo
		{
			get
			{
				return _CodGruppo;
			}
			set
			{
				_CodGruppo = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.PathPacchettiVersamento
        ///</summary>
		public string PathPacchettiVersamento
		{
			get
			{
				return _PathPacchettiVersamento;
			}
			set
			{
				_PathPacchettiVersamento = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.idCategorieRicevute
        ///</summary>
		public int? idCategorieRicevute
		{
			get
			{
				return _idCategorieRicevute;
			}
			set
			{
				_idCategorieRicevute = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.idCatIndicePdV
        ///</summary>
		public int? idCatIndicePdV
		{
			get
			{
				return _idCatIndicePdV;
			}
			set
			{
				_idCatIndicePdV = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.idCatIndicePdD
        ///</summary>
		public int? idCatIndicePdD
		{
			get
			{
				return _idCatIndicePdD;
			}
			set
			{
				_idCatIndicePdD = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.idCatRappContrInteg
        ///</summary>
		public int? idCatRappContrInteg
		{
			get
			{
				return _idCatRappContrInteg;
			}
			set
			{
				_idCatRappContrInteg = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.NumMinAnniVerif
        ///</summary>
		public short? NumMinAnniVerif
		{
			get
			{
				return _NumMinAnniVerif;
			}
			set
			{
				_NumMinAnniVerif = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.NumGGAvviso
        ///</summary>
		public short? NumGGAvviso
		{
			get
			{
				return _NumGGAvviso;
			}
			set
			{
				_NumGGAvviso = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.CodGruppoVerificatore
        ///</summary>
		public string CodGruppoVerificatore
		{
			get
			{
				return _CodGruppoVerificatore;
			}
			set
			{
				_CodGruppoVerificatore = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.PercentualeControlloIntegrita
        ///</summary>
		public int? PercentualeControlloIntegrita
		{
			get
			{
				return _PercentualeControlloIntegrita;
			}
			set
			{
				_PercentualeControlloIntegrita = value;
				
				
				
			}
		}
		
        /// <summary>
        /// dbo.RALVENIA_Parametri.AmmettiTutteLeEsten
        ///</summary>
		public string AmmettiTutteLeEsten
		{
			get
			{
				return _AmmettiTutteLeEsten;
			}
			set
			{
				_AmmettiTutteLeEsten = value;
				
				
				
			}
		}
		
		/// <summary>
		/// The NN_ properties give non-nullable views of the nullable fields. Convert.ToInt32 on a
		/// boxed null returns 0, so a missing id reads as 0 whether or not the catch branch runs.
		/// </summary>
		public int NN_id
		{
			get
			{
				try
				{
				return Convert.ToInt32(_id);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		public DateTime NN_UltimaModificaTipiDocumento
		{
			get
			{
				try
				{
				// Convert.ToDateTime on a boxed null returns DateTime.MinValue without throwing. A
				// null field therefore reads as DateTime.MinValue here, and the 1 January 1900
				// value below is returned only if the conversion throws.
				return Convert.ToDateTime(_UltimaModificaTipiDocumento);
				}
				catch
				{
					
					return new DateTime(1900, 1, 1);
				}
			}
		}
		public int NN_idCategorieRicevute
		{
			get
			{
				try
				{
				return Convert.ToInt32(_idCategorieRicevute);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		public int NN_idCatIndicePdV
		{
			get
			{
				try
				{
				return Convert.ToInt32(_idCatIndicePdV);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		public int NN_idCatIndicePdD
		{
			get
			{
				try
				{
				return Convert.ToInt32(_idCatIndicePdD);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		public int NN_idCatRappContrInteg
		{
			get
			{
				try
				{
				return Convert.ToInt32(_idCatRappContrInteg);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		/// <summary>
		/// Convert.ToInt16 on a boxed null gives 0, the same as the fallback. Both Int16 properties
		/// therefore read 0 for a missing value.
		/// </summary>
		public Int16 NN_NumMinAnniVerif
		{
			get
			{
				try
				{
				return Convert.ToInt16(_NumMinAnniVerif);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		public Int16 NN_NumGGAvviso
		{
			get
			{
				try
				{
				return Convert.ToInt16(_NumGGAvviso);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		public int NN_PercentualeControlloIntegrita
		{
			get
			{
				try
				{
				return Convert.ToInt32(_PercentualeControlloIntegrita);
				}
				catch
				{
					
					return 0;
				}
			}
		}
		/// <summary>
		/// The setter is public so callers can switch an object between insert and update
		/// behaviour. For example, setting it to false on a freshly constructed object with an id
		/// makes Save run an UPDATE for that id.
		/// </summary>
		public bool IsNew
		{
			get
			{
				return _IsNew;
			}
			set
			{
				_IsNew = value;
				
				
				
			}
		}
		
		
		/// <summary>
		/// The defaults set here are also the values GetByReaderRow keeps for any column that comes
		/// back as DBNull. A loaded row with NULL in PathBaseFileFirmati therefore shows "" rather
		/// than null. The id and all numeric fields stay null.
		/// </summary>
		public RALVENIA_Parametri()
		{
			// A new object starts as an insert candidate, and only GetByReaderRow or the IsNew
			// setter turns this off.
			_IsNew = true;
            
			
			
			
			
			
			
			// The path and group fields start as empty strings, not null. AddParameters therefore
			// sends "" for them, while the unset numeric fields go out as DBNull.
			_PathBaseFileFirmati = "";
			_PathBaseLottiFirmati = "";
			_PathBaseLottiMasterizzati = "";
			
			// The string is parsed with the it-IT culture, which reads it day-first. Because day
			// and month are both 01, the result is 1 January 1900 in any day/month order.
			_UltimaModificaTipiDocumento = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
			// The one-character defaults match the length limit of 1 that Verifica and GetLength
			// apply to these columns. A longer value assigned later makes Insert and Update throw.
			_ControlloValiditaCertificatoFirmaDigitale = "S";
			_VerificaCRL = "N";
			_RichiediTimestamp = "N";
			_ProgrNumericiDaUno = "S";
			_ServizioArchiviazioneSostitutiva = "B";
			_PathBaseFileSolrilin = "";
			_CreazioneXmlSolrilinInChiusuraLotti = "S";
			_CodGruppo = "";
			_PathPacchettiVersamento = "";
			
			
			
			
			
			
			
			
			
			
			// The last one-character default. The four int and two short fields in between have no
			// default and remain null until set or loaded.
			_AmmettiTutteLeEsten = "N";
			
			
			
			
		}
        
		/// <summary>
		/// This reads every listed column by name. The reader must therefore expose all of them, as
		/// SELECT * does, or the name lookup throws. A column that is DBNull is skipped, so the
		/// constructor default survives.
		/// </summary>
		static RALVENIA_Parametri GetByReaderRow(SqlDataReader rd)
		{
			RALVENIA_Parametri o = new RALVENIA_Parametri();
			// The DBNull test comes before each conversion, because Convert.ToInt32 and similar
			// calls throw InvalidCastException on DBNull.Value.
			if(rd[RALVENIA_Parametri.Columns.id] != DBNull.Value)
			{
				o.id = Convert.ToInt32(rd[RALVENIA_Parametri.Columns.id]);
			}
			if(rd[RALVENIA_Parametri.Columns.PathBaseFileFirmati] != DBNull.Value)
			{
				o.PathBaseFileFirmati = Convert.ToString(rd[RALVENIA_Parametri.Columns.PathBaseFileFirmati]);
			}
			if(rd[RALVENIA_Parametri.Columns.PathBaseLottiFirmati] != DBNull.Value)
			{
				o.PathBaseLottiFirmati = Convert.ToString(rd[RALVENIA_Parametri.Columns.PathBaseLottiFirmati]);
			}
			if(rd[RALVENIA_Parametri.Columns.PathBaseLottiMasterizzati] != DBNull.Value)
			{
				o.PathBaseLottiMasterizzati = Convert.ToString(rd[RALVENIA_Parametri.Columns.PathBaseLottiMasterizzati]);
			}
			if(rd[RALVENIA_Parametri.Columns.UltimaModificaTipiDocumento] != DBNull.Value)
			{
				o.UltimaModificaTipiDocumento = Convert.ToDateTime(rd[RALVENIA_Parametri.Columns.UltimaModificaTipiDocumento]);
			}
			if(rd[RALVENIA_Parametri.Columns.ControlloValiditaCertificatoFirmaDigitale] != DBNull.Value)
			{
				o.ControlloValiditaCertificatoFirmaDigitale = Convert.ToString(rd[RALVENIA_Parametri.Columns.ControlloValiditaCertificatoFirmaDigitale]);
			}
			if(rd[RALVENIA_Parametri.Columns.VerificaCRL] != DBNull.Value)
			{
				o.VerificaCRL = Convert.ToString(rd[RALVENIA_Parametri.Columns.VerificaCRL]);
			}
			if(rd[RALVENIA_Parametri.Columns.RichiediTimestamp] != DBNull.Value)
			{
				o.RichiediTimestamp = Convert.ToString(rd[RALVENIA_Parametri.Columns.RichiediTimestamp]);
			}
			if(rd[RALVENIA_Parametri.Columns.ProgrNumericiDaUno] != DBNull.Value)
			{
				o.ProgrNumericiDaUno = Convert.ToString(rd[RALVENIA_Parametri.Columns.ProgrNumericiDaUno]);
			}
			if(rd[RALVENIA_Parametri.Columns.ServizioArchiviazioneSostitutiva] != DBNull.Value)
			{
				o.ServizioArchiviazioneSostitutiva = Convert.ToString(rd[RALVENIA_Parametri.Columns.ServizioArchiviazioneSostitutiva]);
			}
			if(rd[RALVENIA_Parametri.Columns.PathBaseFileSolrilin] != DBNull.Value)
			{
				o.PathBaseFileSolrilin = Convert.ToString(rd[RALVENIA_Parametri.Columns.PathBaseFileSolrilin]);
			}
			if(rd[RALVENIA_Parametri.Columns.CreazioneXmlSolrilinInChiusuraLotti] != DBNull.Value)
			{
				o.CreazioneXmlSolrilinInChiusuraLotti = Convert.ToString(rd[RALVENIA_Parametri.Columns.CreazioneXmlSolrilinInChiusuraLotti]);
			}
			if(rd[RALVENIA_Parametri.Columns.CodGruppo] != DBNull.Value)
			{
				o.CodGruppo = Convert.ToString(rd[RALVENIA_Parametri.Columns.CodGruppo]);
			}
			if(rd[RALVENIA_Parametri.Columns.PathPacchettiVersamento] != DBNull.Value)
			{
				o.PathPacchettiVersamento = Convert.ToString(rd[RALVENIA_Parametri.Columns.PathPacchettiVersamento]);
			}
			if(rd[RALVENIA_Parametri.Columns.idCategorieRicevute] != DBNull.Value)
			{
				o.idCategorieRicevute = Convert.ToInt32(rd[RALVENIA_Parametri.Columns.idCategorieRicevute]);
			}
			if(rd[RALVENIA_Parametri.Columns.idCatIndicePdV] != DBNull.Value)
			{
				o.idCatIndicePdV = Convert.ToInt32(rd[RALVENIA_Parametri.Columns.idCatIndicePdV]);
			}
			if(rd[RALVENIA_Parametri.Columns.idCatIndicePdD] != DBNull.Value)
			{
				o.idCatIndicePdD = Convert.ToInt32(rd[RALVENIA_Parametri.Columns.idCatIndicePdD]);
			}
			if(rd[RALVENIA_Parametri.Columns.idCatRappContrInteg] != DBNull.Value)
			{
				o.idCatRappContrInteg = Convert.ToInt32(rd[RALVENIA_Parametri.Columns.idCatRappContrInteg]);
			}
			if(rd[RALVENIA_Parametri.Columns.NumMinAnniVerif] != DBNull.Value)
			{
				o.NumMinAnniVerif = Convert.ToInt16(rd[RALVENIA_Parametri.Columns.NumMinAnniVerif]);
			}
			if(rd[RALVENIA_Parametri.Columns.NumGGAvviso] != DBNull.Value)
			{
				o.NumGGAvviso = Convert.ToInt16(rd[RALVENIA_Parametri.Columns.NumGGAvviso]);
			}
			if(rd[RALVENIA_Parametri.Columns.CodGruppoVerificatore] != DBNull.Value)
			{
				o.CodGruppoVerificatore = Convert.ToString(rd[RALVENIA_Parametri.Columns.CodGruppoVerificatore]);
			}
			if(rd[RALVENIA_Parametri.Columns.PercentualeControlloIntegrita] != DBNull.Value)
			{
				o.PercentualeControlloIntegrita = Convert.ToInt32(rd[RALVENIA_Parametri.Columns.PercentualeControlloIntegrita]);
			}
			if(rd[RALVENIA_Parametri.Columns.AmmettiTutteLeEsten] != DBNull.Value)
			{
				o.AmmettiTutteLeEsten = Convert.ToString(rd[RALVENIA_Parametri.Columns.AmmettiTutteLeEsten]);
			}
			
			// A row that came from the database is marked as existing, so a later Save on it
			// issues an UPDATE keyed on the loaded id.
			o.IsNew = false;
			return o;
		}
		
        /// <summary>
        /// Recupera una collection tipizzata RALVENIA_Parametri_Collection restituendo tutti i records
        ///</summary>
		public static RALVENIA_Parametri_Collection GetAllCollection()
		{
			// This returns every row, in the order the server chooses, as objects built by
			// GetByDataReader. An empty table gives an empty collection.
			return GetByDataReader(new SqlCommand("SELECT * FROM RALVENIA_Parametri "));
		}
		
        /// <summary>
        /// Recupera una collection tipizzata RALVENIA_Parametri_Collection restituendo tutti i records
        ///</summary>
		public static RALVENIA_Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is placed verbatim after ORDER BY, so it must be SQL the server accepts,
			// such as "id DESC". An empty string leaves a bare ORDER BY and the command fails.
			return GetByDataReader(new SqlCommand("SELECT * FROM RALVENIA_Parametri ORDER BY " + ColsOrder + " "));
		}
		
        /// <summary>
        /// Recupera un DataTable raw restituendo tutti i records
        ///</summary>
		public static DataTable GetAllDatatable()
		{
			// This returns the raw rows as a DataTable, with no mapping, no defaults and no IsNew
			// flag, so NULL columns stay DBNull.Value.
			return TnetSql.ExecuteReader("SELECT * FROM RALVENIA_Parametri");
		}
		
        /// <summary>
        /// Recupera un DataTable raw restituendo tutti i records
        ///</summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// The ordering text is handled as in GetAllCollection_Ord, but the result is the
			// unmapped DataTable.
			return TnetSql.ExecuteReader("SELECT * FROM RALVENIA_Parametri ORDER BY " + ColsOrder + " ");
		}
		
        /// <summary>
        /// Recupera una collection tipizzata RALVENIA_Parametri_Collection restituendo il risultato di una stored procedure
        ///</summary>
        public static RALVENIA_Parametri_Collection GetByDataReader(SqlCommand cmd)
        {
            // Any command can be passed in, text or stored procedure. Its result must carry every
            // mapped column, because each row goes through GetByReaderRow.
            RALVENIA_Parametri_Collection coll = new RALVENIA_Parametri_Collection();
            // The method owns this connection and closes and disposes it in the finally block. The
            // caller's command is rebound to it, replacing any connection already set on cmd.
            SqlConnection conne = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conne;
 
            // The open happens before the try. A failure to connect therefore propagates as the
            // original exception, not wrapped in the catch blocks below.
            conne.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while(rd.Read())
                {
                    // The row count for paging is read once, from the first row only. This relies
                    // on the query returning the same total on every row.
                    if(firstRow)
                    {
                        firstRow = false;
                        try
                        {
                            // A result without a totaleRigheQuery column, or with one that does
                            // not unbox to int, throws here. The empty catch swallows that, so
                            // plain queries leave TotaleRighePerPaginazione untouched.
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch {}
                    }
                    
                    // Each row becomes a separate object, in reader order. The collection's index
                    // 0 is therefore the first row returned.
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException SqlExc)
            {
                // The exception is rethrown as a plain Exception with the same message. The
                // original SqlException is kept as InnerException, so callers that need SQL error
                // numbers must look there.
                throw new Exception(SqlExc.Message, SqlExc);
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message, exc);
            }
            finally
            {
                // The reader is closed before the connection. The finally block runs on both
                // success and failure, so the connection is released even when a row fails to map.
                if (rd != null && !rd.IsClosed) rd.Close();
                conne.Close();
                conne.Dispose();
            }
            // With no rows this is the empty collection created at the start, never null.
            return coll;
        }
		
        /// <summary>
        /// Deserializza un oggetto RALVENIA_Parametri
        ///</summary>
		public static RALVENIA_Parametri GetByPk(object par_id)
		{
			
			// The query object filters on the id column with the given value. par_id is typed
			// object, so the caller can pass an int, an int? or another convertible value.
			RALVENIA_Parametri_Query qry = new RALVENIA_Parametri_Query();
			qry.AddWhereUguale(RALVENIA_Parametri.Columns.id, par_id);
	        
			// When more than one row matches, only the first is returned and the others are
			// ignored.
			RALVENIA_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll[0];
            }
            else
            {
                // Null here means no row matched. Callers must check for it before using the
                // result.
                return null;
            }
		}
		
		
		
        /// <summary>
        /// Aggiunge tutti i parametri
        ///</summary>
		private void AddParameters(SqlCommand cmd)
		{
			
			// One parameter is built per column, named after it with an @ prefix. GetInsertCommand
			// and GetUpdateCommand both rely on this exact set of names in their SQL.
			SqlParameter prm_id;
            // A null field becomes DBNull.Value, because the SQL client does not send a parameter
            // whose Value is plain null.
            if (_id == null)
            {
                prm_id = new SqlParameter("@id", DBNull.Value);
            }
            else
            {
				prm_id = new SqlParameter("@id", _id);
            }
            // The type is set explicitly after construction so that a DBNull parameter, which
            // gives no type to infer from, still goes out as int.
            prm_id.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_id);
			
			SqlParameter prm_PathBaseFileFirmati;
            if (_PathBaseFileFirmati == null)
            {
                prm_PathBaseFileFirmati = new SqlParameter("@PathBaseFileFirmati", DBNull.Value);
            }
            else
            {
				prm_PathBaseFileFirmati = new SqlParameter("@PathBaseFileFirmati", _PathBaseFileFirmati);
            }
            // Strings go out as NVarChar. The lengths are checked earlier by Verifica, not by this
            // parameter.
            prm_PathBaseFileFirmati.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_PathBaseFileFirmati);
			
			SqlParameter prm_PathBaseLottiFirmati;
            if (_PathBaseLottiFirmati == null)
            {
                prm_PathBaseLottiFirmati = new SqlParameter("@PathBaseLottiFirmati", DBNull.Value);
            }
            else
            {
				prm_PathBaseLottiFirmati = new SqlParameter("@PathBaseLottiFirmati", _PathBaseLottiFirmati);
            }
            prm_PathBaseLottiFirmati.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_PathBaseLottiFirmati);
			
			SqlParameter prm_PathBaseLottiMasterizzati;
            if (_PathBaseLottiMasterizzati == null)
            {
                prm_PathBaseLottiMasterizzati = new SqlParameter("@PathBaseLottiMasterizzati", DBNull.Value);
            }
            else
            {
				prm_PathBaseLottiMasterizzati = new SqlParameter("@PathBaseLottiMasterizzati", _PathBaseLottiMasterizzati);
            }
            prm_PathBaseLottiMasterizzati.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_PathBaseLottiMasterizzati);
			
			SqlParameter prm_UltimaModificaTipiDocumento;
            if (_UltimaModificaTipiDocumento == null)
            {
                prm_UltimaModificaTipiDocumento = new SqlParameter("@UltimaModificaTipiDocumento", DBNull.Value);
            }
            else
            {
				prm_UltimaModificaTipiDocumento = new SqlParameter("@UltimaModificaTipiDocumento", _UltimaModificaTipiDocumento);
            }
            // A loaded or defaulted date goes out as SQL datetime. The 1 January 1900 default fits
            // that type's range, which starts at the year 1753.
            prm_UltimaModificaTipiDocumento.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(prm_UltimaModificaTipiDocumento);
			
			SqlParameter prm_ControlloValiditaCertificatoFirmaDigitale;
            if (_ControlloValiditaCertificatoFirmaDigitale == null)
            {
                prm_ControlloValiditaCertificatoFirmaDigitale = new SqlParameter("@ControlloValiditaCertificatoFirmaDigitale", DBNull.Value);
            }
            else
            {
				prm_ControlloValiditaCertificatoFirmaDigitale = new SqlParameter("@ControlloValiditaCertificatoFirmaDigitale", _ControlloValiditaCertificatoFirmaDigitale);
            }
            prm_ControlloValiditaCertificatoFirmaDigitale.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_ControlloValiditaCertificatoFirmaDigitale);
			
			SqlParameter prm_VerificaCRL;
            if (_VerificaCRL == null)
            {
                prm_VerificaCRL = new SqlParameter("@VerificaCRL", DBNull.Value);
            }
            else
            {
				prm_VerificaCRL = new SqlParameter("@VerificaCRL", _VerificaCRL);
            }
            prm_VerificaCRL.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_VerificaCRL);
			
			SqlParameter prm_RichiediTimestamp;
            if (_RichiediTimestamp == null)
            {
                prm_RichiediTimestamp = new SqlParameter("@RichiediTimestamp", DBNull.Value);
            }
            else
            {
				prm_RichiediTimestamp = new SqlParameter("@RichiediTimestamp", _RichiediTimestamp);
            }
            prm_RichiediTimestamp.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_RichiediTimestamp);
			
			SqlParameter prm_ProgrNumericiDaUno;
            if (_ProgrNumericiDaUno == null)
            {
                prm_ProgrNumericiDaUno = new SqlParameter("@ProgrNumericiDaUno", DBNull.Value);
            }
            else
            {
				prm_ProgrNumericiDaUno = new SqlParameter("@ProgrNumericiDaUno", _ProgrNumericiDaUno);
            }
            prm_ProgrNumericiDaUno.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_ProgrNumericiDaUno);
			
			SqlParameter prm_ServizioArchiviazioneSostitutiva;
            if (_ServizioArchiviazioneSostitutiva == null)
            {
                prm_ServizioArchiviazioneSostitutiva = new SqlParameter("@ServizioArchiviazioneSostitutiva", DBNull.Value);
            }
            else
            {
				prm_ServizioArchiviazioneSostitutiva = new SqlParameter("@ServizioArchiviazioneSostitutiva", _ServizioArchiviazioneSostitutiva);
            }
            prm_ServizioArchiviazioneSostitutiva.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_ServizioArchiviazioneSostitutiva);
			
			SqlParameter prm_PathBaseFileSolrilin;
            if (_PathBaseFileSolrilin == null)
            {
                prm_PathBaseFileSolrilin = new SqlParameter("@PathBaseFileSolrilin", DBNull.Value);
            }
            else
            {
				prm_PathBaseFileSolrilin = new SqlParameter("@PathBaseFileSolrilin", _PathBaseFileSolrilin);
            }
            prm_PathBaseFileSolrilin.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_PathBaseFileSolrilin);
			
			SqlParameter prm_CreazioneXmlSolrilinInChiusuraLotti;
            if (_CreazioneXmlSolrilinInChiusuraLotti == null)
            {
                prm_CreazioneXmlSolrilinInChiusuraLotti = new SqlParameter("@CreazioneXmlSolrilinInChiusuraLotti", DBNull.Value);
            }
            else
            {
				prm_CreazioneXmlSolrilinInChiusuraLotti = new SqlParameter("@CreazioneXmlSolrilinInChiusuraLotti", _CreazioneXmlSolrilinInChiusuraLotti);
            }
            prm_CreazioneXmlSolrilinInChiusuraLotti.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_CreazioneXmlSolrilinInChiusuraLotti);
			
			SqlParameter prm_CodGruppo;
            if (_CodGruppo == null)
            {
                prm_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            }
            else
            {
				prm_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            }
            prm_CodGruppo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_CodGruppo);
			
			SqlParameter prm_PathPacchettiVersamento;
            if (_PathPacchettiVersamento == null)
            {
                prm_PathPacchettiVersamento = new SqlParameter("@PathPacchettiVersamento", DBNull.Value);
            }
            else
            {
				prm_PathPacchettiVersamento = new SqlParameter("@PathPacchettiVersamento", _PathPacchettiVersamento);
            }
            prm_PathPacchettiVersamento.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_PathPacchettiVersamento);
			
			SqlParameter prm_idCategorieRicevute;
            if (_idCategorieRicevute == null)
            {
                prm_idCategorieRicevute = new SqlParameter("@idCategorieRicevute", DBNull.Value);
            }
            else
            {
				prm_idCategorieRicevute = new SqlParameter("@idCategorieRicevute", _idCategorieRicevute);
            }
            prm_idCategorieRicevute.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_idCategorieRicevute);
			
			SqlParameter prm_idCatIndicePdV;
            if (_idCatIndicePdV == null)
            {
                prm_idCatIndicePdV = new SqlParameter("@idCatIndicePdV", DBNull.Value);
            }
            else
            {
				prm_idCatIndicePdV = new SqlParameter("@idCatIndicePdV", _idCatIndicePdV);
            }
            prm_idCatIndicePdV.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_idCatIndicePdV);
			
			SqlParameter prm_idCatIndicePdD;
            if (_idCatIndicePdD == null)
            {
                prm_idCatIndicePdD = new SqlParameter("@idCatIndicePdD", DBNull.Value);
            }
            else
            {
				prm_idCatIndicePdD = new SqlParameter("@idCatIndicePdD", _idCatIndicePdD);
            }
            prm_idCatIndicePdD.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_idCatIndicePdD);
			
			SqlParameter prm_idCatRappContrInteg;
            if (_idCatRappContrInteg == null)
            {
                prm_idCatRappContrInteg = new SqlParameter("@idCatRappContrInteg", DBNull.Value);
            }
            else
            {
				prm_idCatRappContrInteg = new SqlParameter("@idCatRappContrInteg", _idCatRappContrInteg);
            }
            prm_idCatRappContrInteg.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_idCatRappContrInteg);
			
			SqlParameter prm_NumMinAnniVerif;
            if (_NumMinAnniVerif == null)
            {
                prm_NumMinAnniVerif = new SqlParameter("@NumMinAnniVerif", DBNull.Value);
            }
            else
            {
				prm_NumMinAnniVerif = new SqlParameter("@NumMinAnniVerif", _NumMinAnniVerif);
            }
            // The two short fields map to SmallInt, matching their Int16 reads in GetByReaderRow.
            prm_NumMinAnniVerif.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(prm_NumMinAnniVerif);
			
			SqlParameter prm_NumGGAvviso;
            if (_NumGGAvviso == null)
            {
                prm_NumGGAvviso = new SqlParameter("@NumGGAvviso", DBNull.Value);
            }
            else
            {
				prm_NumGGAvviso = new SqlParameter("@NumGGAvviso", _NumGGAvviso);
            }
            prm_NumGGAvviso.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(prm_NumGGAvviso);
			
			SqlParameter prm_CodGruppoVerificatore;
            if (_CodGruppoVerificatore == null)
            {
                prm_CodGruppoVerificatore = new SqlParameter("@CodGruppoVerificatore", DBNull.Value);
            }
            else
            {
				prm_CodGruppoVerificatore = new SqlParameter("@CodGruppoVerificatore", _CodGruppoVerificatore);
            }
            prm_CodGruppoVerificatore.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_CodGruppoVerificatore);
			
			SqlParameter prm_PercentualeControlloIntegrita;
            if (_PercentualeControlloIntegrita == null)
            {
                prm_PercentualeControlloIntegrita = new SqlParameter("@PercentualeControlloIntegrita", DBNull.Value);
            }
            else
            {
				prm_PercentualeControlloIntegrita = new SqlParameter("@PercentualeControlloIntegrita", _PercentualeControlloIntegrita);
            }
            prm_PercentualeControlloIntegrita.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_PercentualeControlloIntegrita);
			
			SqlParameter prm_AmmettiTutteLeEsten;
            if (_AmmettiTutteLeEsten == null)
            {
                prm_AmmettiTutteLeEsten = new SqlParameter("@AmmettiTutteLeEsten", DBNull.Value);
            }
            else
            {
				prm_AmmettiTutteLeEsten = new SqlParameter("@AmmettiTutteLeEsten", _AmmettiTutteLeEsten);
            }
            prm_AmmettiTutteLeEsten.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_AmmettiTutteLeEsten);
		}
		
        /// <summary>
        /// Restituisce un command RALVENIA_Parametri per inserimento
        ///</summary>
		public SqlCommand GetInsertCommand()
		{
			// The length check runs before any parameter is built. A PathBaseFileFirmati of 171
			// characters, for example, throws here, and no command is returned.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			// @id is added and inserted like every other column. The id written is whatever the
			// object holds, or NULL if it was never set.
			AddParameters(cmd);
			// The column list and the VALUES list are in the same order, and each name matches a
			// parameter from AddParameters. Adding a column means editing the Columns struct, the
			// fields, AddParameters, GetByReaderRow and this text together.
			cmd.CommandText = @"INSERT INTO RALVENIA_Parametri(id, PathBaseFileFirmati, PathBaseLottiFirmati, PathBaseLottiMasterizzati, UltimaModificaTipiDocumento, ControlloValiditaCertificatoFirmaDigitale, VerificaCRL, RichiediTimestamp, ProgrNumericiDaUno, ServizioArchiviazioneSostitutiva, PathBaseFileSolrilin, CreazioneXmlSolrilinInChiusuraLotti, CodGruppo, PathPacchettiVersamento, idCategorieRicevute, idCatIndicePdV, idCatIndicePdD, idCatRappContrInteg, NumMinAnniVerif, NumGGAvviso, CodGruppoVerificatore, PercentualeControlloIntegrita, AmmettiTutteLeEsten) VALUES (@id, @PathBaseFileFirmati, @PathBaseLottiFirmati, @PathBaseLottiMasterizzati, @UltimaModificaTipiDocumento, @ControlloValiditaCertificatoFirmaDigitale, @VerificaCRL, @RichiediTimestamp, @ProgrNumericiDaUno, @ServizioArchiviazioneSostitutiva, @PathBaseFileSolrilin, @CreazioneXmlSolrilinInChiusuraLotti, @CodGruppo, @PathPacchettiVersamento, @idCategorieRicevute, @idCatIndicePdV, @idCatIndicePdD, @idCatRappContrInteg, @NumMinAnniVerif, @NumGGAvviso, @CodGruppoVerificatore, @PercentualeControlloIntegrita, @AmmettiTutteLeEsten)";
			return cmd;
		} 

        /// <summary>
        /// Crea ed esegue un command personalizzato per l'inserimento su DB di RALVENIA_Parametri
        ///</summary>
		public int Insert()
		{
			// The command is built and then handed to TnetSql.ExecuteNonQuery, and its return
			// value is passed through unchanged. Verifica exceptions surface here before anything
			// reaches the database.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		} 
		
        /// <summary>
        /// Restituisce un command per l'aggiornamento 
        ///</summary>
		public SqlCommand GetUpdateCommand()
		{
			// Update applies the same length rules as insert, so an over-length field throws
			// before the database is touched.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			
			// Every non-key column is overwritten from the current fields, including those still
			// at constructor defaults. Under standard SQL null semantics a null id matches no row,
			// because id = NULL is never true.
			cmd.CommandText = @"UPDATE RALVENIA_Parametri SET PathBaseFileFirmati = @PathBaseFileFirmati,PathBaseLottiFirmati = @PathBaseLottiFirmati,PathBaseLottiMasterizzati = @PathBaseLottiMasterizzati,UltimaModificaTipiDocumento = @UltimaModificaTipiDocumento,ControlloValiditaCertificatoFirmaDigitale = @ControlloValiditaCertificatoFirmaDigitale,VerificaCRL = @VerificaCRL,RichiediTimestamp = @RichiediTimestamp,ProgrNumericiDaUno = @ProgrNumericiDaUno,ServizioArchiviazioneSostitutiva = @ServizioArchiviazioneSostitutiva,PathBaseFileSolrilin = @PathBaseFileSolrilin,CreazioneXmlSolrilinInChiusuraLotti = @CreazioneXmlSolrilinInChiusuraLotti,CodGruppo = @CodGruppo,PathPacchettiVersamento = @PathPacchettiVersamento,idCategorieRicevute = @idCategorieRicevute,idCatIndicePdV = @idCatIndicePdV,idCatIndicePdD = @idCatIndicePdD,idCatRappContrInteg = @idCatRappContrInteg,NumMinAnniVerif = @NumMinAnniVerif,NumGGAvviso = @NumGGAvviso,CodGruppoVerificatore = @CodGruppoVerificatore,PercentualeControlloIntegrita = @PercentualeControlloIntegrita,AmmettiTutteLeEsten = @AmmettiTutteLeEsten WHERE id = @id";
			return cmd;
		} 
        
        /// <summary>
        /// Crea ed esegue un command personalizzato per l'aggiornamento su DB di RALVENIA_Parametri
        ///</summary>
		public int Update()
		{
			// This returns whatever TnetSql.ExecuteNonQuery returns for the UPDATE, with no check
			// of how many rows it touched.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		} 
		
        /// <summary>
        /// Restituisce un command di delete
        ///</summary>
		public SqlCommand GetDeleteCommand()
		{
			
			// No Verifica call is made here, because only the key is sent.
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter prm_id;
            if (_id == null)
            {
                prm_id = new SqlParameter("@id", DBNull.Value);
            }
            else
            {
				prm_id = new SqlParameter("@id", _id);
            }
            prm_id.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_id);
			
			
			// The row is removed by key only. Under standard SQL null semantics a null id deletes
			// nothing.
			cmd.CommandText = @"DELETE RALVENIA_Parametri WHERE id = @id";
			return cmd;
		} 
		
		/// <summary>
        /// Crea ed esegue un command personalizzato per la cancellazione su DB un oggetto RALVENIA_Parametri
        ///</summary>
		public int Delete()
		{
			// The DELETE runs immediately. The object keeps its field values and its IsNew flag
			// afterwards.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		} 
		
        /// <summary>
        /// Insert o update in automatico in base a se l'oggetto è nuovo o da caricare
        ///</summary>
        public void Save()
		{
			
			// Neither branch changes IsNew. Its value comes only from the constructor,
			// GetByReaderRow or the public setter, so repeated calls keep taking the same branch.
			if (IsNew)
			{
			    Insert();
				return;
			}
            // This branch is reached for rows loaded from the database, or for any object whose
            // IsNew was set to false.
            Update();
		}
        /// <summary>
        /// Restituisce il comando di save (insert o update) in base
        /// allo stato new 
        ///</summary>
        public SqlCommand GetSaveCommand()
		{
			
			// This makes the same choice as Save but returns the command unexecuted, so the caller
			// supplies the connection and can run it with other commands.
			if (IsNew)
			{
				return GetInsertCommand();
			}            return GetUpdateCommand();
		}
		
        /// <summary>
        /// Lancia un'eccezione se i parametri hanno valori palesemente non validi
        ///</summary>
		private void Verifica()
		{
				//Exceeded maximum length PathBaseFileFirmati
				if(!string.IsNullOrEmpty(_PathBaseFileFirmati) && _PathBaseFileFirmati.Length > 170)
				{
					// Null and empty strings skip every check, so only non-empty values are
					// measured. Length counts UTF-16 characters, which matches the NVarChar
					// parameters.
					throw new Exception("Campo PathBaseFileFirmati: la lunghezza eccede i 170 caratteri consentiti");
				}			
				//Exceeded maximum length PathBaseLottiFirmati
				if(!string.IsNullOrEmpty(_PathBaseLottiFirmati) && _PathBaseLottiFirmati.Length > 170)
				{
					throw new Exception("Campo PathBaseLottiFirmati: la lunghezza eccede i 170 caratteri consentiti");
				}			
				//Exceeded maximum length PathBaseLottiMasterizzati
				if(!string.IsNullOrEmpty(_PathBaseLottiMasterizzati) && _PathBaseLottiMasterizzati.Length > 170)
				{
					throw new Exception("Campo PathBaseLottiMasterizzati: la lunghezza eccede i 170 caratteri consentiti");
				}			
				//Exceeded maximum length ControlloValiditaCertificatoFirmaDigitale
				if(!string.IsNullOrEmpty(_ControlloValiditaCertificatoFirmaDigitale) && _ControlloValiditaCertificatoFirmaDigitale.Length > 1)
				{
					// The one-character flag columns throw on any second character, so "SI" fails
					// where "S" passes.
					throw new Exception("Campo ControlloValiditaCertificatoFirmaDigitale: la lunghezza eccede i 1 caratteri consentiti");
				}			
				//Exceeded maximum length VerificaCRL
				if(!string.IsNullOrEmpty(_VerificaCRL) && _VerificaCRL.Length > 1)
				{
					throw new Exception("Campo VerificaCRL: la lunghezza eccede i 1 caratteri consentiti");
				}			
				//Exceeded maximum length RichiediTimestamp
				if(!string.IsNullOrEmpty(_RichiediTimestamp) && _RichiediTimestamp.Length > 1)
				{
					throw new Exception("Campo RichiediTimestamp: la lunghezza eccede i 1 caratteri consentiti");
				}			
				//Exceeded maximum length ProgrNumericiDaUno
				if(!string.IsNullOrEmpty(_ProgrNumericiDaUno) && _ProgrNumericiDaUno.Length > 1)
				{
					throw new Exception("Campo ProgrNumericiDaUno: la lunghezza eccede i 1 caratteri consentiti");
				}			
				//Exceeded maximum length ServizioArchiviazioneSostitutiva
				if(!string.IsNullOrEmpty(_ServizioArchiviazioneSostitutiva) && _ServizioArchiviazioneSostitutiva.Length > 1)
				{
					throw new Exception("Campo ServizioArchiviazioneSostitutiva: la lunghezza eccede i 1 caratteri consentiti");
				}			
				//Exceeded maximum length PathBaseFileSolrilin
				if(!string.IsNullOrEmpty(_PathBaseFileSolrilin) && _PathBaseFileSolrilin.Length > 170)
				{
					throw new Exception("Campo PathBaseFileSolrilin: la lunghezza eccede i 170 caratteri consentiti");
				}			
				//Exceeded maximum length CreazioneXmlSolrilinInChiusuraLotti
				if(!string.IsNullOrEmpty(_CreazioneXmlSolrilinInChiusuraLotti) && _CreazioneXmlSolrilinInChiusuraLotti.Length > 1)
				{
					throw new Exception("Campo CreazioneXmlSolrilinInChiusuraLotti: la lunghezza eccede i 1 caratteri consentiti");
				}			
				//Exceeded maximum length CodGruppo
				if(!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50)
				{
					// The group codes allow 50 characters. The numeric and date fields have no
					// checks at all in this method.
					throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
				}			
				//Exceeded maximum length PathPacchettiVersamento
				if(!string.IsNullOrEmpty(_PathPacchettiVersamento) && _PathPacchettiVersamento.Length > 500)
				{
					// PathPacchettiVersamento has the largest limit, 500, unlike the 170 allowed
					// for the other path columns.
					throw new Exception("Campo PathPacchettiVersamento: la lunghezza eccede i 500 caratteri consentiti");
				}			
				//Exceeded maximum length CodGruppoVerificatore
				if(!string.IsNullOrEmpty(_CodGruppoVerificatore) && _CodGruppoVerificatore.Length > 50)
				{
					throw new Exception("Campo CodGruppoVerificatore: la lunghezza eccede i 50 caratteri consentiti");
				}			
				//Exceeded maximum length AmmettiTutteLeEsten
				if(!string.IsNullOrEmpty(_AmmettiTutteLeEsten) && _AmmettiTutteLeEsten.Length > 1)
				{
					throw new Exception("Campo AmmettiTutteLeEsten: la lunghezza eccede i 1 caratteri consentiti");
				}			
		}

        /// <summary>
        ///controlla la lunghezza massima di un campo
        ///</summary>
		public static int GetLength(string campo)
		{
			// The names are compared with ==, which is ordinal and case-sensitive, so "codgruppo"
			// does not match. The limits repeat the ones hard-coded in Verifica, so a change must
			// be made in both places.
			if (campo == "PathBaseFileFirmati")
			{
				return 170;
			}
			if (campo == "PathBaseLottiFirmati")
			{
				return 170;
			}
			if (campo == "PathBaseLottiMasterizzati")
			{
				return 170;
			}
			if (campo == "ControlloValiditaCertificatoFirmaDigitale")
			{
				return 1;
			}
			if (campo == "VerificaCRL")
			{
				return 1;
			}
			if (campo == "RichiediTimestamp")
			{
				return 1;
			}
			if (campo == "ProgrNumericiDaUno")
			{
				return 1;
			}
			if (campo == "ServizioArchiviazioneSostitutiva")
			{
				return 1;
			}
			if (campo == "PathBaseFileSolrilin")
			{
				return 170;
			}
			if (campo == "CreazioneXmlSolrilinInChiusuraLotti")
			{
				return 1;
			}
			if (campo == "CodGruppo")
			{
				return 50;
			}
			if (campo == "PathPacchettiVersamento")
			{
				return 500;
			}
			if (campo == "CodGruppoVerificatore")
			{
				return 50;
			}
			if (campo == "AmmettiTutteLeEsten")
			{
				return 1;
			}
			// Any name not listed returns -1. This covers the non-string columns such as id or
			// NumGGAvviso as well as unknown names, so a caller cannot tell those cases apart by
			// this value.
			return -1;
		}

        /// <summary>
        /// Recupera il valore della colonna PathBaseFileFirmati
        ///</summary>
		public static string GetPathBaseFileFirmati()
		{
			
			// No filter is added, so the query returns every row and only the first one's value is
			// used.
			RALVENIA_Parametri_Query qry = new RALVENIA_Parametri_Query();
			RALVENIA_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
				return coll[0].PathBaseFileFirmati;
            }
            else
            {
                // Null means the table returned no rows. A row whose path is empty gives "" rather
                // than null.
                return null;
            }
		}

        /// <summary>
        /// Recupera il valore della colonna PathBaseFileSolrilin
        ///</summary>
		public static string GetPathBaseFileSolrilin()
		{
			
			RALVENIA_Parametri_Query qry = new RALVENIA_Parametri_Query();
			RALVENIA_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
				return coll[0].PathBaseFileSolrilin;
            }
            else
            {
                return null;
            }
		}

        /// <summary>
        /// Recupera il valore della colonna PathBaseLottiFirmati
        ///</summary>
		public static string GetPathBaseLottiFirmati()
		{
			
			RALVENIA_Parametri_Query qry = new RALVENIA_Parametri_Query();
			RALVENIA_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
				return coll[0].PathBaseLottiFirmati;
            }
            else
            {
                return null;
            }
		}

        /// <summary>
        /// Recupera il valore della colonna PathBaseLottiMasterizzati
        ///</summary>
		public static string GetPathBaseLottiMasterizzati()
		{
			
			RALVENIA_Parametri_Query qry = new RALVENIA_Parametri_Query();
			RALVENIA_Parametri_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
				return coll[0].PathBaseLottiMasterizzati;
            }
            else
            {
                return null;
            }
		}

		/// <summary>
		/// CodiceChk is read by its own SQL, because it is not among the mapped columns.
		/// GetByReaderRow, AddParameters and the insert and update texts therefore never touch it.
		/// </summary>
		public static string GetCodiceControllo()
		{
			string valore = null;

			// The first row's CodiceChk is the only value used. Other rows are ignored.
			DataTable tb = TnetSql.ExecuteReader("select CodiceChk from RALVENIA_Parametri");
			// A NULL cell in a DataTable holds DBNull.Value, not null, so it passes this test.
			// DBNull.ToString() gives an empty string, so the method returns "" for a NULL value
			// and null only when there are no rows.
			if (tb.Rows.Count > 0)
				if (tb.Rows[0]["CodiceChk"] != null)
					valore = tb.Rows[0]["CodiceChk"].ToString();

			return valore;
		}

		/// <summary>
		/// This reports success through the return value rather than by throwing. On failure the
		/// errore out parameter carries the full exception text.
		/// </summary>
		public static bool SetCodiceControllo(string codice, out string errore)
		{
			errore = string.Empty;
			try
			{
				SqlCommand cmd = new SqlCommand();
				// There is no WHERE clause, so every row in the table receives the same code.
				cmd.CommandText = "update RALVENIA_Parametri set CodiceChk = @codice ";
				SqlParameter par = new SqlParameter("@codice", codice);
				cmd.Parameters.Add(par);

				// The affected-row count is discarded. An empty table still counts as success and
				// returns true.
				TnetSql.ExecuteNonQuery(cmd);
				return true;
			}
			catch (Exception ex)
			{
				// ex.ToString() includes the exception type and stack trace, not just the message.
				errore = ex.ToString();
			}

			// This is reached only after the catch, so false always comes with a non-empty errore.
			return false;
		}
	}
}
