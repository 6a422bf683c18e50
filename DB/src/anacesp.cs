/*
 * Maps rows of the anacesp table to objects with one nullable field per column, and moves them to
 * and from SQL Server through SqlClient. Reads build a SqlCommand, which GetByDataReader runs on
 * its own connection, turning each row into an object through GetByReaderRow and collecting the
 * objects in an anacesp_Collection. Writes go through Save, which picks Insert or Update from
 * IsNew. Both first run Verifica's length checks and then AddParameters, whose parameter names the
 * SQL text relies on. The composite key codditt plus ae_codcesp selects the row in GetByPk, Update
 * and Delete, and IsNew is the state that ties loading and saving together.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
		///<summary>
		/// Class that maps the table anacesp.
		///</summary>
		public class anacesp : EntityGeneric
		{
                        
                        #region Fields
                        /// <summary>
                        /// Together with _ae_codcesp this forms the key used in the WHERE clauses
                        /// of the update and delete commands and in GetByPk. The constructor leaves
                        /// both null, so a new object must have them set before Insert, otherwise
                        /// both parameters go out as DBNull.
                        /// </summary>
                        private string _codditt;
			/// <summary>
			/// Second key column. It is sent as SqlDbType.Int and read with Convert.ToInt32.
			/// </summary>
			private int? _ae_codcesp;
			private string _ae_descr1;
			private string _ae_descr2;
			private string _ae_descr3;
			/// <summary>
			/// Nullable numeric fields like this one hold null only when a caller sets them so.
			/// GetByReaderRow keeps the constructor's 0 when the column is DBNull.
			/// </summary>
			private short? _ae_codcace;
			/// <summary>
			/// Single-character string columns such as this are limited to one character by
			/// Verifica and GetLength. The constructor fills each of them with "N" or "S".
			/// </summary>
			private string _ae_speseman;
			private string _ae_ammtok;
			private string _ae_ammant;
			private string _ae_ammacc;
			private string _ae_ammrid;
			private string _ae_fisdim;
			private string _ae_cividim;
			/// <summary>
			/// AddParameters writes decimal fields with an explicit SqlDbType instead of the type
			/// inferred from the value: Float for this group, Decimal for _ae_maxdedfisc.
			/// </summary>
			private decimal? _ae_alminis;
			private decimal? _ae_alantic;
			private decimal? _ae_alamacc;
			private decimal? _ae_alamrid;
			private decimal? _ae_civalminis;
			private decimal? _ae_civalantic;
			private decimal? _ae_civalamacc;
			private decimal? _ae_civalamrid;
			private string _ae_nuousa;
			private short? _ae_status;
			private decimal? _ae_percindfisc;
			private decimal? _ae_maxdedfisc;
			private short? _ae_annoacq;
			private short? _ae_aniniz;
			private int? _ae_codcepr;
			private short? _ae_civstatus;
			private short? _ae_tipoamm;
			private short? _ae_civtipoamm;
			/// <summary>
			/// Like _ae_descr2 and _ae_descr3, this field gets no constructor default. It stays
			/// null until set or loaded, so it is sent as DBNull on insert.
			/// </summary>
			private string _ae_matric;
			private int? _ae_locaz;
			private string _ae_tipoce;
			private string _ae_punto;
			private string _ae_tipbene;
			private decimal? _ae_alsim;
			private decimal? _ae_civalsim;
			private decimal? _ae_alorig;
			private string _ae_usoprom;
			private short? _ae_codlmup;
			private string _ae_spesab;
			private string _ae_civspesab;
			private int? _ae_conto;
			private decimal? _ae_percmr;
			private string _ae_soggcanm;
			private string _ae_investim;
			private string _ae_agev388;
			private string _ae_ricavstu;
			private short? _ae_coce;
			private short? _ae_codtpce;
            /// <summary>
            /// Both dates default to 1 January 1900 in the constructor. They are also exposed as
            /// strings through ae_dataacq_Str and ae_datainiz_Str, which share these same backing
            /// fields.
            /// </summary>
            private DateTime? _ae_dataacq;
            private DateTime? _ae_datainiz;
            private short? _ae_mincalcut;		
			/// <summary>
			/// True for objects built by the constructor, and false once an object is loaded from a
			/// reader or saved through Save. Save and GetSaveCommand use it to choose between
			/// INSERT and UPDATE.
			/// </summary>
			private bool _IsNew;
			#endregion
			

			
			#region Public Properties
			
			/// <summary>
			/// Key property. GetUpdateCommand never puts codditt or ae_codcesp in its SET list and
			/// uses their current values in the WHERE clause. Changing either on a loaded object
			/// therefore makes Update and Delete address the row with the new key, not the row the
			/// object was read from.
			/// </summary>
			public string codditt
			{
				get { return _codditt; }
				set { _codditt = value; }
			}
			
			public int? ae_codcesp
			{
				get { return _ae_codcesp; }
				set { _ae_codcesp = value; }
			}
			
			public string ae_descr1
			{
				get { return _ae_descr1; }
				set { _ae_descr1 = value; }
			}
			
			public string ae_descr2
			{
				get { return _ae_descr2; }
				set { _ae_descr2 = value; }
			}
			
			public string ae_descr3
			{
				get { return _ae_descr3; }
				set { _ae_descr3 = value; }
			}
			
			public short? ae_codcace
			{
				get { return _ae_codcace; }
				set { _ae_codcace = value; }
			}
			
			public string ae_speseman
			{
				get { return _ae_speseman; }
				set { _ae_speseman = value; }
			}
			
			public string ae_ammtok
			{
				get { return _ae_ammtok; }
				set { _ae_ammtok = value; }
			}
			
			public string ae_ammant
			{
				get { return _ae_ammant; }
				set { _ae_ammant = value; }
			}
			
			public string ae_ammacc
			{
				get { return _ae_ammacc; }
				set { _ae_ammacc = value; }
			}
			
			public string ae_ammrid
			{
				get { return _ae_ammrid; }
				set { _ae_ammrid = value; }
			}
			
			public string ae_fisdim
			{
				get { return _ae_fisdim; }
				set { _ae_fisdim = value; }
			}
			
			public string ae_cividim
			{
				get { return _ae_cividim; }
				set { _ae_cividim = value; }
			}
			
			public decimal? ae_alminis
			{
				get { return _ae_alminis; }
				set { _ae_alminis = value; }
			}
			
			public decimal? ae_alantic
			{
				get { return _ae_alantic; }
				set { _ae_alantic = value; }
			}
			
			public decimal? ae_alamacc
			{
				get { return _ae_alamacc; }
				set { _ae_alamacc = value; }
			}
			
			public decimal? ae_alamrid
			{
				get { return _ae_alamrid; }
				set { _ae_alamrid = value; }
			}
			
			public decimal? ae_civalminis
			{
				get { return _ae_civalminis; }
				set { _ae_civalminis = value; }
			}
			
			public decimal? ae_civalantic
			{
				get { return _ae_civalantic; }
				set { _ae_civalantic = value; }
			}
			
			public decimal? ae_civalamacc
			{
				get { return _ae_civalamacc; }
				set { _ae_civalamacc = value; }
			}
			
			public decimal? ae_civalamrid
			{
				get { return _ae_civalamrid; }
				set { _ae_civalamrid = value; }
			}
			
			public string ae_nuousa
			{
				get { return _ae_nuousa; }
				set { _ae_nuousa = value; }
			}
			
			public short? ae_status
			{
				get { return _ae_status; }
				set { _ae_status = value; }
			}
			
			public decimal? ae_percindfisc
			{
				get { return _ae_percindfisc; }
				set { _ae_percindfisc = value; }
			}
			
			public decimal? ae_maxdedfisc
			{
				get { return _ae_maxdedfisc; }
				set { _ae_maxdedfisc = value; }
			}
			
			public short? ae_annoacq
			{
				get { return _ae_annoacq; }
				set { _ae_annoacq = value; }
			}
			
			public short? ae_aniniz
			{
				get { return _ae_aniniz; }
				set { _ae_aniniz = value; }
			}
			
			public int? ae_codcepr
			{
				get { return _ae_codcepr; }
				set { _ae_codcepr = value; }
			}
			
			public short? ae_civstatus
			{
				get { return _ae_civstatus; }
				set { _ae_civstatus = value; }
			}
			
			public short? ae_tipoamm
			{
				get { return _ae_tipoamm; }
				set { _ae_tipoamm = value; }
			}
			
			public short? ae_civtipoamm
			{
				get { return _ae_civtipoamm; }
				set { _ae_civtipoamm = value; }
			}
			
			public string ae_matric
			{
				get { return _ae_matric; }
				set { _ae_matric = value; }
			}
			
			public int? ae_locaz
			{
				get { return _ae_locaz; }
				set { _ae_locaz = value; }
			}
			
			public string ae_tipoce
			{
				get { return _ae_tipoce; }
				set { _ae_tipoce = value; }
			}
			
			public string ae_punto
			{
				get { return _ae_punto; }
				set { _ae_punto = value; }
			}
			
			public string ae_tipbene
			{
				get { return _ae_tipbene; }
				set { _ae_tipbene = value; }
			}
			
			public decimal? ae_alsim
			{
				get { return _ae_alsim; }
				set { _ae_alsim = value; }
			}
			
			public decimal? ae_civalsim
			{
				get { return _ae_civalsim; }
				set { _ae_civalsim = value; }
			}
			
			public decimal? ae_alorig
			{
				get { return _ae_alorig; }
				set { _ae_alorig = value; }
			}
			
			public string ae_usoprom
			{
				get { return _ae_usoprom; }
				set { _ae_usoprom = value; }
			}
			
			public short? ae_codlmup
			{
				get { return _ae_codlmup; }
				set { _ae_codlmup = value; }
			}
			
			public string ae_spesab
			{
				get { return _ae_spesab; }
				set { _ae_spesab = value; }
			}
			
			public string ae_civspesab
			{
				get { return _ae_civspesab; }
				set { _ae_civspesab = value; }
			}
			
			public int? ae_conto
			{
				get { return _ae_conto; }
				set { _ae_conto = value; }
			}
			
			public decimal? ae_percmr
			{
				get { return _ae_percmr; }
				set { _ae_percmr = value; }
			}
			
			public string ae_soggcanm
			{
				get { return _ae_soggcanm; }
				set { _ae_soggcanm = value; }
			}
			
			public string ae_investim
			{
				get { return _ae_investim; }
				set { _ae_investim = value; }
			}
			
			public string ae_agev388
			{
				get { return _ae_agev388; }
				set { _ae_agev388 = value; }
			}
			
			public string ae_ricavstu
			{
				get { return _ae_ricavstu; }
				set { _ae_ricavstu = value; }
			}
			
			public short? ae_coce
			{
				get { return _ae_coce; }
				set { _ae_coce = value; }
			}
			
			public short? ae_codtpce
			{
				get { return _ae_codtpce; }
				set { _ae_codtpce = value; }
			}
			
			/// <summary>
			/// Holds the date as read from the reader or set by a caller. The string property
			/// ae_dataacq_Str reads and writes this same field.
			/// </summary>
			public DateTime? ae_dataacq
			{
				get { return _ae_dataacq; }
				set { _ae_dataacq = value; }
			}
			
			public DateTime? ae_datainiz
			{
				get { return _ae_datainiz; }
				set { _ae_datainiz = value; }
			}
			
			public short? ae_mincalcut
			{
				get { return _ae_mincalcut; }
				set { _ae_mincalcut = value; }
			}
			#endregion
			
		
			#region Custom Properies
            /// <summary>
            /// String view of _ae_dataacq. The getter formats through TnetConvert.ToDataString. The
            /// setter replaces the stored date with whatever TnetConvert.ToDatetimeOrNull returns
            /// for the text, so assigning it overwrites ae_dataacq.
            /// </summary>
            public string ae_dataacq_Str
            {
                get { return TnetConvert.ToDataString(_ae_dataacq); }
                set { _ae_dataacq = TnetConvert.ToDatetimeOrNull(value); }
            }
            /// <summary>
            /// Same pairing as ae_dataacq_Str, applied to _ae_datainiz, so writing the string
            /// replaces ae_datainiz.
            /// </summary>
            public string ae_datainiz_Str
            {
                get { return TnetConvert.ToDataString(_ae_datainiz); }
                set { _ae_datainiz = TnetConvert.ToDatetimeOrNull(value); }
            }

			/// <summary>
			/// The int? is boxed to object for Convert.ToInt32. A null field therefore reaches
			/// Convert as a null reference and yields 0, while a stored 42 yields 42. The catch
			/// returning 0 covers only conversions that throw. Every NN_ numeric property below
			/// follows this pattern with its own target type.
			/// </summary>
			public int NN_ae_codcesp
			{
				get { try { return Convert.ToInt32(_ae_codcesp);} catch{ return 0;}}
			}

			/// <summary>
			/// Convert.ToInt16 on a boxed short cannot go out of range, so the result equals the
			/// stored value, or 0 when the field is null.
			/// </summary>
			public short NN_ae_codcace
			{
				get { try { return Convert.ToInt16(_ae_codcace);} catch{ return 0;}}
			}

			/// <summary>
			/// Decimal version of the same pattern: null gives 0 and a stored 12.5 gives 12.5.
			/// </summary>
			public decimal NN_ae_alminis
			{
				get { try { return Convert.ToDecimal(_ae_alminis);} catch{ return 0;}}
			}

			public decimal NN_ae_alantic
			{
				get { try { return Convert.ToDecimal(_ae_alantic);} catch{ return 0;}}
			}

			public decimal NN_ae_alamacc
			{
				get { try { return Convert.ToDecimal(_ae_alamacc);} catch{ return 0;}}
			}

			public decimal NN_ae_alamrid
			{
				get { try { return Convert.ToDecimal(_ae_alamrid);} catch{ return 0;}}
			}

			public decimal NN_ae_civalminis
			{
				get { try { return Convert.ToDecimal(_ae_civalminis);} catch{ return 0;}}
			}

			public decimal NN_ae_civalantic
			{
				get { try { return Convert.ToDecimal(_ae_civalantic);} catch{ return 0;}}
			}

			public decimal NN_ae_civalamacc
			{
				get { try { return Convert.ToDecimal(_ae_civalamacc);} catch{ return 0;}}
			}

			public decimal NN_ae_civalamrid
			{
				get { try { return Convert.ToDecimal(_ae_civalamrid);} catch{ return 0;}}
			}

			public short NN_ae_status
			{
				get { try { return Convert.ToInt16(_ae_status);} catch{ return 0;}}
			}

			public decimal NN_ae_percindfisc
			{
				get { try { return Convert.ToDecimal(_ae_percindfisc);} catch{ return 0;}}
			}

			public decimal NN_ae_maxdedfisc
			{
				get { try { return Convert.ToDecimal(_ae_maxdedfisc);} catch{ return 0;}}
			}

			public short NN_ae_annoacq
			{
				get { try { return Convert.ToInt16(_ae_annoacq);} catch{ return 0;}}
			}

			public short NN_ae_aniniz
			{
				get { try { return Convert.ToInt16(_ae_aniniz);} catch{ return 0;}}
			}

			public int NN_ae_codcepr
			{
				get { try { return Convert.ToInt32(_ae_codcepr);} catch{ return 0;}}
			}

			public short NN_ae_civstatus
			{
				get { try { return Convert.ToInt16(_ae_civstatus);} catch{ return 0;}}
			}

			public short NN_ae_tipoamm
			{
				get { try { return Convert.ToInt16(_ae_tipoamm);} catch{ return 0;}}
			}

			public short NN_ae_civtipoamm
			{
				get { try { return Convert.ToInt16(_ae_civtipoamm);} catch{ return 0;}}
			}

			public int NN_ae_locaz
			{
				get { try { return Convert.ToInt32(_ae_locaz);} catch{ return 0;}}
			}

			public decimal NN_ae_alsim
			{
				get { try { return Convert.ToDecimal(_ae_alsim);} catch{ return 0;}}
			}

			public decimal NN_ae_civalsim
			{
				get { try { return Convert.ToDecimal(_ae_civalsim);} catch{ return 0;}}
			}

			public decimal NN_ae_alorig
			{
				get { try { return Convert.ToDecimal(_ae_alorig);} catch{ return 0;}}
			}

			public short NN_ae_codlmup
			{
				get { try { return Convert.ToInt16(_ae_codlmup);} catch{ return 0;}}
			}

			public int NN_ae_conto
			{
				get { try { return Convert.ToInt32(_ae_conto);} catch{ return 0;}}
			}

			public decimal NN_ae_percmr
			{
				get { try { return Convert.ToDecimal(_ae_percmr);} catch{ return 0;}}
			}

			public short NN_ae_coce
			{
				get { try { return Convert.ToInt16(_ae_coce);} catch{ return 0;}}
			}

			public short NN_ae_codtpce
			{
				get { try { return Convert.ToInt16(_ae_codtpce);} catch{ return 0;}}
			}

			/// <summary>
			/// A set date is returned unchanged. A null date is boxed to a null reference, for
			/// which Convert.ToDateTime returns DateTime.MinValue. The catch yields 1 January 1900
			/// only when the conversion throws.
			/// </summary>
			public DateTime NN_ae_dataacq
			{
				get { try { return Convert.ToDateTime(_ae_dataacq);} catch{ return new DateTime(1900,1,1);}}
			}

			public DateTime NN_ae_datainiz
			{
				get { try { return Convert.ToDateTime(_ae_datainiz);} catch{ return new DateTime(1900,1,1);}}
			}

			public short NN_ae_mincalcut
			{
				get { try { return Convert.ToInt16(_ae_mincalcut);} catch{ return 0;}}
			}


			/// <summary>
			/// Set by the constructor, GetByReaderRow and Save. Callers that run GetSaveCommand or
			/// Insert themselves must update it, or the next Save repeats the INSERT.
			/// </summary>
			public bool IsNew
			{set { _IsNew = value; }get { return _IsNew; }}
			#endregion
		
		
			#region Constructors
        		/// <summary>
        		/// Gives a new, unsaved object the column defaults. IsNew is true, numeric columns
        		/// start at 0, single-character flags start at "N" or "S", ae_descr1 and ae_punto
        		/// start as one space, and both dates start at 1 January 1900. codditt, ae_codcesp,
        		/// ae_descr2, ae_descr3 and ae_matric are left null.
        		/// </summary>
        		public anacesp()
			{
				_IsNew = true;
				// ae_descr1 starts as one space rather than null, so a new object sends a non-null
				// description even if none is set.
				_ae_descr1 = " ";
				_ae_codcace = 0;
				_ae_speseman = "N";
				_ae_ammtok = "S";
				_ae_ammant = "S";
				_ae_ammacc = "S";
				_ae_ammrid = "S";
				_ae_fisdim = "S";
				_ae_cividim = "S";
				_ae_alminis = 0;
				_ae_alantic = 0;
				_ae_alamacc = 0;
				_ae_alamrid = 0;
				_ae_civalminis = 0;
				_ae_civalantic = 0;
				_ae_civalamacc = 0;
				_ae_civalamrid = 0;
				_ae_nuousa = "N";
				_ae_status = 0;
				_ae_percindfisc = 0;
				_ae_maxdedfisc = 0;
				_ae_annoacq = 0;
				_ae_aniniz = 0;
				_ae_codcepr = 0;
				_ae_civstatus = 0;
				_ae_tipoamm = 0;
				_ae_civtipoamm = 0;
				_ae_locaz = 0;
				_ae_tipoce = "P";
				_ae_punto = " ";
				_ae_tipbene = "M";
				_ae_alsim = 0;
				_ae_civalsim = 0;
				_ae_alorig = 0;
				_ae_usoprom = "N";
				_ae_codlmup = 0;
				_ae_spesab = "N";
				_ae_civspesab = "N";
				_ae_conto = 0;
				_ae_percmr = 0;
				_ae_soggcanm = "N";
				_ae_investim = "N";
				_ae_agev388 = "N";
				_ae_ricavstu = "N";
				_ae_coce = 0;
				_ae_codtpce = 0;
				// The text is parsed with the it-IT culture, which reads the day first. With day
				// and month both 1, the result is 1 January 1900. Passing false creates the
				// culture without user overrides, so local settings cannot change the parse.
				_ae_dataacq = DateTime.Parse(@"01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
				_ae_datainiz = DateTime.Parse(@"01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
				_ae_mincalcut = 0;
			}
		
			///<summary>
			///Restituisce un oggetto anacesp a partire dal reader
			///</summary>
			private static anacesp GetByReaderRow(SqlDataReader rd)
			{
				// Starts from a constructor-built object and overwrites only the columns that are
				// not DBNull. A NULL in the table therefore shows up as the constructor default: a
				// NULL ae_speseman becomes "N" and a NULL ae_status becomes 0, while a NULL
				// codditt or ae_descr2 stays null. Every column read here must be present in the
				// reader's result set, because the indexer throws for an unknown name.
				anacesp col = new anacesp();				
		        if (rd["codditt"] != DBNull.Value) col.codditt = Convert.ToString(rd["codditt"]);
		        // Convert.ToInt32 accepts any numeric column type, but throws if the stored value
		        // does not fit in an int.
		        if (rd["ae_codcesp"] != DBNull.Value) col.ae_codcesp = Convert.ToInt32(rd["ae_codcesp"]);
		        if (rd["ae_descr1"] != DBNull.Value) col.ae_descr1 = Convert.ToString(rd["ae_descr1"]);
		        if (rd["ae_descr2"] != DBNull.Value) col.ae_descr2 = Convert.ToString(rd["ae_descr2"]);
		        if (rd["ae_descr3"] != DBNull.Value) col.ae_descr3 = Convert.ToString(rd["ae_descr3"]);
		        // Convert.ToInt16 throws OverflowException for values outside -32768 to 32767.
		        // That exception aborts the whole read in GetByDataReader.
		        if (rd["ae_codcace"] != DBNull.Value) col.ae_codcace = Convert.ToInt16(rd["ae_codcace"]);
		        if (rd["ae_speseman"] != DBNull.Value) col.ae_speseman = Convert.ToString(rd["ae_speseman"]);
		        if (rd["ae_ammtok"] != DBNull.Value) col.ae_ammtok = Convert.ToString(rd["ae_ammtok"]);
		        if (rd["ae_ammant"] != DBNull.Value) col.ae_ammant = Convert.ToString(rd["ae_ammant"]);
		        if (rd["ae_ammacc"] != DBNull.Value) col.ae_ammacc = Convert.ToString(rd["ae_ammacc"]);
		        if (rd["ae_ammrid"] != DBNull.Value) col.ae_ammrid = Convert.ToString(rd["ae_ammrid"]);
		        if (rd["ae_fisdim"] != DBNull.Value) col.ae_fisdim = Convert.ToString(rd["ae_fisdim"]);
		        if (rd["ae_cividim"] != DBNull.Value) col.ae_cividim = Convert.ToString(rd["ae_cividim"]);
		        // Convert.ToDecimal also accepts float columns and converts them to decimal. A
		        // value outside decimal's range would throw.
		        if (rd["ae_alminis"] != DBNull.Value) col.ae_alminis = Convert.ToDecimal(rd["ae_alminis"]);
		        if (rd["ae_alantic"] != DBNull.Value) col.ae_alantic = Convert.ToDecimal(rd["ae_alantic"]);
		        if (rd["ae_alamacc"] != DBNull.Value) col.ae_alamacc = Convert.ToDecimal(rd["ae_alamacc"]);
		        if (rd["ae_alamrid"] != DBNull.Value) col.ae_alamrid = Convert.ToDecimal(rd["ae_alamrid"]);
		        if (rd["ae_civalminis"] != DBNull.Value) col.ae_civalminis = Convert.ToDecimal(rd["ae_civalminis"]);
		        if (rd["ae_civalantic"] != DBNull.Value) col.ae_civalantic = Convert.ToDecimal(rd["ae_civalantic"]);
		        if (rd["ae_civalamacc"] != DBNull.Value) col.ae_civalamacc = Convert.ToDecimal(rd["ae_civalamacc"]);
		        if (rd["ae_civalamrid"] != DBNull.Value) col.ae_civalamrid = Convert.ToDecimal(rd["ae_civalamrid"]);
		        if (rd["ae_nuousa"] != DBNull.Value) col.ae_nuousa = Convert.ToString(rd["ae_nuousa"]);
		        if (rd["ae_status"] != DBNull.Value) col.ae_status = Convert.ToInt16(rd["ae_status"]);
		        if (rd["ae_percindfisc"] != DBNull.Value) col.ae_percindfisc = Convert.ToDecimal(rd["ae_percindfisc"]);
		        if (rd["ae_maxdedfisc"] != DBNull.Value) col.ae_maxdedfisc = Convert.ToDecimal(rd["ae_maxdedfisc"]);
		        if (rd["ae_annoacq"] != DBNull.Value) col.ae_annoacq = Convert.ToInt16(rd["ae_annoacq"]);
		        if (rd["ae_aniniz"] != DBNull.Value) col.ae_aniniz = Convert.ToInt16(rd["ae_aniniz"]);
		        if (rd["ae_codcepr"] != DBNull.Value) col.ae_codcepr = Convert.ToInt32(rd["ae_codcepr"]);
		        if (rd["ae_civstatus"] != DBNull.Value) col.ae_civstatus = Convert.ToInt16(rd["ae_civstatus"]);
		        if (rd["ae_tipoamm"] != DBNull.Value) col.ae_tipoamm = Convert.ToInt16(rd["ae_tipoamm"]);
		        if (rd["ae_civtipoamm"] != DBNull.Value) col.ae_civtipoamm = Convert.ToInt16(rd["ae_civtipoamm"]);
		        if (rd["ae_matric"] != DBNull.Value) col.ae_matric = Convert.ToString(rd["ae_matric"]);
		        if (rd["ae_locaz"] != DBNull.Value) col.ae_locaz = Convert.ToInt32(rd["ae_locaz"]);
		        if (rd["ae_tipoce"] != DBNull.Value) col.ae_tipoce = Convert.ToString(rd["ae_tipoce"]);
		        if (rd["ae_punto"] != DBNull.Value) col.ae_punto = Convert.ToString(rd["ae_punto"]);
		        if (rd["ae_tipbene"] != DBNull.Value) col.ae_tipbene = Convert.ToString(rd["ae_tipbene"]);
		        if (rd["ae_alsim"] != DBNull.Value) col.ae_alsim = Convert.ToDecimal(rd["ae_alsim"]);
		        if (rd["ae_civalsim"] != DBNull.Value) col.ae_civalsim = Convert.ToDecimal(rd["ae_civalsim"]);
		        if (rd["ae_alorig"] != DBNull.Value) col.ae_alorig = Convert.ToDecimal(rd["ae_alorig"]);
		        if (rd["ae_usoprom"] != DBNull.Value) col.ae_usoprom = Convert.ToString(rd["ae_usoprom"]);
		        if (rd["ae_codlmup"] != DBNull.Value) col.ae_codlmup = Convert.ToInt16(rd["ae_codlmup"]);
		        if (rd["ae_spesab"] != DBNull.Value) col.ae_spesab = Convert.ToString(rd["ae_spesab"]);
		        if (rd["ae_civspesab"] != DBNull.Value) col.ae_civspesab = Convert.ToString(rd["ae_civspesab"]);
		        if (rd["ae_conto"] != DBNull.Value) col.ae_conto = Convert.ToInt32(rd["ae_conto"]);
		        if (rd["ae_percmr"] != DBNull.Value) col.ae_percmr = Convert.ToDecimal(rd["ae_percmr"]);
		        if (rd["ae_soggcanm"] != DBNull.Value) col.ae_soggcanm = Convert.ToString(rd["ae_soggcanm"]);
		        if (rd["ae_investim"] != DBNull.Value) col.ae_investim = Convert.ToString(rd["ae_investim"]);
		        if (rd["ae_agev388"] != DBNull.Value) col.ae_agev388 = Convert.ToString(rd["ae_agev388"]);
		        if (rd["ae_ricavstu"] != DBNull.Value) col.ae_ricavstu = Convert.ToString(rd["ae_ricavstu"]);
		        if (rd["ae_coce"] != DBNull.Value) col.ae_coce = Convert.ToInt16(rd["ae_coce"]);
		        if (rd["ae_codtpce"] != DBNull.Value) col.ae_codtpce = Convert.ToInt16(rd["ae_codtpce"]);
		        // Convert.ToDateTime receives the DateTime that the reader returns for a datetime
		        // column and keeps it as is.
		        if (rd["ae_dataacq"] != DBNull.Value) col.ae_dataacq = Convert.ToDateTime(rd["ae_dataacq"]);
		        if (rd["ae_datainiz"] != DBNull.Value) col.ae_datainiz = Convert.ToDateTime(rd["ae_datainiz"]);
		        if (rd["ae_mincalcut"] != DBNull.Value) col.ae_mincalcut = Convert.ToInt16(rd["ae_mincalcut"]);
					
    				
				// Marks the object as existing, so a later Save issues an UPDATE keyed on codditt
				// and ae_codcesp instead of an INSERT.
				col.IsNew = false;
				return col;
			}
		
			///<summary>
			///Restituisce una Collection con TUTTI i dati della tabella
			///</summary>
			public static anacesp_Collection GetAllCollection()
			{
				// No WHERE or ORDER BY clause. Rows come in whatever order SQL Server returns
				// them, and the whole table is loaded into memory through GetByDataReader.
				SqlCommand cmd = new SqlCommand(@"SELECT * FROM anacesp ");
				return anacesp.GetByDataReader(cmd);
			}
			
			///<summary>
			///Restituisce una Collection con TUTTI i dati della tabella 
			///</summary>
			///<param name='ColsOrder'>Colonne di Ordinamento. Può essere lasciato vuoto</param>
			public static anacesp_Collection GetAllCollection_Ord(string ColsOrder)
			{
				// ColsOrder is appended only after VerificaOrdinamento accepts it. For example,
				// "ae_descr1 DESC, ae_codcesp" gives ORDER BY ae_descr1 DESC, ae_codcesp, and a
				// null or empty value omits the clause. An invalid value throws ArgumentException
				// before any query runs.
				SqlCommand cmd = new SqlCommand(@"SELECT * FROM anacesp " + (String.IsNullOrEmpty(ColsOrder) ? "" : "ORDER BY " + VerificaOrdinamento(ColsOrder)) + " ");
				return anacesp.GetByDataReader(cmd);
			}
		
			
			///<summary>
			///Restituisce un DataTable con TUTTI i dati della tabella
			///</summary>
			public static DataTable GetAllDatatable()
			{
			    // Returns a DataTable from TnetSql.ExecuteReader instead of entity objects. The
			    // rows never pass through GetByReaderRow, so the constructor defaults are not
			    // applied to them.
			    string strSQL = @"SELECT * FROM anacesp";
			    return TnetSql.ExecuteReader(strSQL);
			}

			///<summary>
			///Restituisce un DataTable con TUTTI i dati della tabella 
			///</summary>
			///<param name='ColsOrder'>Colonne di Ordinamento. Può essere lasciato vuoto</param>
			public static DataTable GetAllDatatable_Ord(string ColsOrder)
			{
			    // Same ORDER BY handling as GetAllCollection_Ord, including the ArgumentException
			    // for text the check rejects.
			    string strSQL = @"SELECT * FROM anacesp " + (String.IsNullOrEmpty(ColsOrder) ? "" : "ORDER BY " + VerificaOrdinamento(ColsOrder)) + " ";
			    return TnetSql.ExecuteReader(strSQL);
			}

			///<summary>
			///Controlla che l'ordinamento contenga solo nomi di colonna seguiti da ASC o DESC
			///</summary>
			private static string VerificaOrdinamento(string ColsOrder)
			{
				// A null or empty value passes through unchanged. Both callers already skip ORDER
				// BY in that case.
				if (String.IsNullOrEmpty(ColsOrder)) return ColsOrder;
				// Accepts a comma-separated list in which each item is one or more letters,
				// digits, underscores, dots or square brackets, optionally followed by whitespace
				// and ASC or DESC in any case. "[ae_codcesp] desc,codditt" matches. "ae_codcesp;"
				// fails on the semicolon, and "ae_codcesp DESC x" fails on the trailing word.
				if (!Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				return ColsOrder;
			}

		
			///<summary>
			///Restituisce una Collection di anacesp 
			///</summary>
            public static anacesp_Collection GetByDataReader(SqlCommand cmd)
			{
                // Fills the collection row by row. The caller's SqlCommand gets its Connection
                // replaced by a new connection built from TnetSql.ConnectionString, so any
                // connection set on the command beforehand is not used.
                anacesp_Collection col = new anacesp_Collection();
				SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
                SqlDataReader rd = null;
                cmd.Connection = cn;
                // The connection is opened before the try block, so a failure in Open propagates
                // as it is rather than being wrapped below.
                cn.Open();
                // This flag makes the paging total be read from the first row only.
                bool primoGiro = true;
                try
                {
                    rd = cmd.ExecuteReader();
                    while (rd.Read())
                    {
                        if (primoGiro)
                        {
                            primoGiro = false;
                            try
                            {
                                // When the query returns a totaleRigheQuery column, its first-row
                                // value becomes the paging total. The direct (int) cast needs the
                                // column to come back as a SQL int. A missing column, or a column
                                // of another type, throws here and is ignored, leaving
                                // TotaleRighePerPaginazione at the collection's own value.
                                col.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                            }
                            catch
                            {
                                //non faccio nulla
                            }
                            
                        }
                        // Each row becomes a fresh entity with IsNew false, appended in reader
                        // order.
                        col.Add(GetByReaderRow(rd));
                    }
                }
                catch (SqlException ex)
                {
                    // SqlException and every other failure are both rethrown as a plain Exception
                    // with the same message and the original as InnerException. Callers that need
                    // the SqlException must look at InnerException.
                    throw new Exception(ex.Message, ex);
                }
                catch (Exception ex)
                {
                    throw new Exception(ex.Message, ex);
                }
                finally
                {
                    // Runs on both success and failure. The reader is closed if it was created,
                    // then the connection is closed and disposed, so the returned entities hold no
                    // open connection.
                    if (rd != null && !rd.IsClosed) rd.Close();
                    cn.Close();
                    cn.Dispose();
                }
                return col;
			}


			

			///<summary>
			///Restituisce un'entità anacesp 
			///</summary>
			public static anacesp GetByPk(object par_codditt, object par_ae_codcesp)
			{
                // Builds an equality filter on both key columns through anacesp_Query and returns
                // the first matching row, or null when none matches.
                anacesp_Query q = new anacesp_Query();
                q.AddWhereUguale("codditt", par_codditt);
                q.AddWhereUguale("ae_codcesp", par_ae_codcesp);
                anacesp_Collection coll = q.GetCollection();
                // The Count check guards the indexer. If more than one row matches, only the first
                // one returned is used.
                if (coll.Count > 0) return coll[0];
                else return null;
			}

				
			private void AddParameters(SqlCommand cmd)
			{

				SqlParameter par_codditt;
				if (_codditt == null) par_codditt = new SqlParameter("@codditt", DBNull.Value);
				else par_codditt = new SqlParameter("@codditt", _codditt);

				// Setting SqlDbType after construction overrides the type SqlClient would infer
				// from the value. The same pattern repeats for every column below.
				par_codditt.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_codditt);

				SqlParameter par_ae_codcesp;
				if (_ae_codcesp == null) par_ae_codcesp = new SqlParameter("@ae_codcesp", DBNull.Value);
				else par_ae_codcesp = new SqlParameter("@ae_codcesp", _ae_codcesp);

				par_ae_codcesp.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(par_ae_codcesp);

				SqlParameter par_ae_descr1;
				if (_ae_descr1 == null) par_ae_descr1 = new SqlParameter("@ae_descr1", DBNull.Value);
				else par_ae_descr1 = new SqlParameter("@ae_descr1", _ae_descr1);

				par_ae_descr1.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_descr1);

				SqlParameter par_ae_descr2;
				if (_ae_descr2 == null) par_ae_descr2 = new SqlParameter("@ae_descr2", DBNull.Value);
				else par_ae_descr2 = new SqlParameter("@ae_descr2", _ae_descr2);

				par_ae_descr2.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_descr2);

				SqlParameter par_ae_descr3;
				if (_ae_descr3 == null) par_ae_descr3 = new SqlParameter("@ae_descr3", DBNull.Value);
				else par_ae_descr3 = new SqlParameter("@ae_descr3", _ae_descr3);

				par_ae_descr3.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_descr3);

				SqlParameter par_ae_codcace;
				if (_ae_codcace == null) par_ae_codcace = new SqlParameter("@ae_codcace", DBNull.Value);
				else par_ae_codcace = new SqlParameter("@ae_codcace", _ae_codcace);

				par_ae_codcace.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_codcace);

				SqlParameter par_ae_speseman;
				if (_ae_speseman == null) par_ae_speseman = new SqlParameter("@ae_speseman", DBNull.Value);
				else par_ae_speseman = new SqlParameter("@ae_speseman", _ae_speseman);

				par_ae_speseman.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_speseman);

				SqlParameter par_ae_ammtok;
				if (_ae_ammtok == null) par_ae_ammtok = new SqlParameter("@ae_ammtok", DBNull.Value);
				else par_ae_ammtok = new SqlParameter("@ae_ammtok", _ae_ammtok);

				par_ae_ammtok.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_ammtok);

				SqlParameter par_ae_ammant;
				if (_ae_ammant == null) par_ae_ammant = new SqlParameter("@ae_ammant", DBNull.Value);
				else par_ae_ammant = new SqlParameter("@ae_ammant", _ae_ammant);

				par_ae_ammant.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_ammant);

				SqlParameter par_ae_ammacc;
				if (_ae_ammacc == null) par_ae_ammacc = new SqlParameter("@ae_ammacc", DBNull.Value);
				else par_ae_ammacc = new SqlParameter("@ae_ammacc", _ae_ammacc);

				par_ae_ammacc.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_ammacc);

				SqlParameter par_ae_ammrid;
				if (_ae_ammrid == null) par_ae_ammrid = new SqlParameter("@ae_ammrid", DBNull.Value);
				else par_ae_ammrid = new SqlParameter("@ae_ammrid", _ae_ammrid);

				par_ae_ammrid.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_ammrid);

				SqlParameter par_ae_fisdim;
				if (_ae_fisdim == null) par_ae_fisdim = new SqlParameter("@ae_fisdim", DBNull.Value);
				else par_ae_fisdim = new SqlParameter("@ae_fisdim", _ae_fisdim);

				par_ae_fisdim.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_fisdim);

				SqlParameter par_ae_cividim;
				if (_ae_cividim == null) par_ae_cividim = new SqlParameter("@ae_cividim", DBNull.Value);
				else par_ae_cividim = new SqlParameter("@ae_cividim", _ae_cividim);

				par_ae_cividim.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_cividim);

				SqlParameter par_ae_alminis;
				if (_ae_alminis == null) par_ae_alminis = new SqlParameter("@ae_alminis", DBNull.Value);
				else par_ae_alminis = new SqlParameter("@ae_alminis", _ae_alminis);

				// The decimal fields in this group are declared as Float. Changing this SqlDbType
				// changes how SqlClient converts the value before sending it.
				par_ae_alminis.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_alminis);

				SqlParameter par_ae_alantic;
				if (_ae_alantic == null) par_ae_alantic = new SqlParameter("@ae_alantic", DBNull.Value);
				else par_ae_alantic = new SqlParameter("@ae_alantic", _ae_alantic);

				par_ae_alantic.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_alantic);

				SqlParameter par_ae_alamacc;
				if (_ae_alamacc == null) par_ae_alamacc = new SqlParameter("@ae_alamacc", DBNull.Value);
				else par_ae_alamacc = new SqlParameter("@ae_alamacc", _ae_alamacc);

				par_ae_alamacc.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_alamacc);

				SqlParameter par_ae_alamrid;
				if (_ae_alamrid == null) par_ae_alamrid = new SqlParameter("@ae_alamrid", DBNull.Value);
				else par_ae_alamrid = new SqlParameter("@ae_alamrid", _ae_alamrid);

				par_ae_alamrid.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_alamrid);

				SqlParameter par_ae_civalminis;
				if (_ae_civalminis == null) par_ae_civalminis = new SqlParameter("@ae_civalminis", DBNull.Value);
				else par_ae_civalminis = new SqlParameter("@ae_civalminis", _ae_civalminis);

				par_ae_civalminis.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_civalminis);

				SqlParameter par_ae_civalantic;
				if (_ae_civalantic == null) par_ae_civalantic = new SqlParameter("@ae_civalantic", DBNull.Value);
				else par_ae_civalantic = new SqlParameter("@ae_civalantic", _ae_civalantic);

				par_ae_civalantic.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_civalantic);

				SqlParameter par_ae_civalamacc;
				if (_ae_civalamacc == null) par_ae_civalamacc = new SqlParameter("@ae_civalamacc", DBNull.Value);
				else par_ae_civalamacc = new SqlParameter("@ae_civalamacc", _ae_civalamacc);

				par_ae_civalamacc.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_civalamacc);

				SqlParameter par_ae_civalamrid;
				if (_ae_civalamrid == null) par_ae_civalamrid = new SqlParameter("@ae_civalamrid", DBNull.Value);
				else par_ae_civalamrid = new SqlParameter("@ae_civalamrid", _ae_civalamrid);

				par_ae_civalamrid.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_civalamrid);

				SqlParameter par_ae_nuousa;
				if (_ae_nuousa == null) par_ae_nuousa = new SqlParameter("@ae_nuousa", DBNull.Value);
				else par_ae_nuousa = new SqlParameter("@ae_nuousa", _ae_nuousa);

				par_ae_nuousa.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_nuousa);

				SqlParameter par_ae_status;
				if (_ae_status == null) par_ae_status = new SqlParameter("@ae_status", DBNull.Value);
				else par_ae_status = new SqlParameter("@ae_status", _ae_status);

				par_ae_status.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_status);

				SqlParameter par_ae_percindfisc;
				if (_ae_percindfisc == null) par_ae_percindfisc = new SqlParameter("@ae_percindfisc", DBNull.Value);
				else par_ae_percindfisc = new SqlParameter("@ae_percindfisc", _ae_percindfisc);

				par_ae_percindfisc.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_percindfisc);

				SqlParameter par_ae_maxdedfisc;
				if (_ae_maxdedfisc == null) par_ae_maxdedfisc = new SqlParameter("@ae_maxdedfisc", DBNull.Value);
				else par_ae_maxdedfisc = new SqlParameter("@ae_maxdedfisc", _ae_maxdedfisc);

				// Among the decimal fields, this column alone is sent as SqlDbType.Decimal.
				par_ae_maxdedfisc.SqlDbType = SqlDbType.Decimal;
				cmd.Parameters.Add(par_ae_maxdedfisc);

				SqlParameter par_ae_annoacq;
				if (_ae_annoacq == null) par_ae_annoacq = new SqlParameter("@ae_annoacq", DBNull.Value);
				else par_ae_annoacq = new SqlParameter("@ae_annoacq", _ae_annoacq);

				par_ae_annoacq.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_annoacq);

				SqlParameter par_ae_aniniz;
				if (_ae_aniniz == null) par_ae_aniniz = new SqlParameter("@ae_aniniz", DBNull.Value);
				else par_ae_aniniz = new SqlParameter("@ae_aniniz", _ae_aniniz);

				par_ae_aniniz.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_aniniz);

				SqlParameter par_ae_codcepr;
				if (_ae_codcepr == null) par_ae_codcepr = new SqlParameter("@ae_codcepr", DBNull.Value);
				else par_ae_codcepr = new SqlParameter("@ae_codcepr", _ae_codcepr);

				par_ae_codcepr.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(par_ae_codcepr);

				SqlParameter par_ae_civstatus;
				if (_ae_civstatus == null) par_ae_civstatus = new SqlParameter("@ae_civstatus", DBNull.Value);
				else par_ae_civstatus = new SqlParameter("@ae_civstatus", _ae_civstatus);

				par_ae_civstatus.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_civstatus);

				SqlParameter par_ae_tipoamm;
				if (_ae_tipoamm == null) par_ae_tipoamm = new SqlParameter("@ae_tipoamm", DBNull.Value);
				else par_ae_tipoamm = new SqlParameter("@ae_tipoamm", _ae_tipoamm);

				par_ae_tipoamm.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_tipoamm);

				SqlParameter par_ae_civtipoamm;
				if (_ae_civtipoamm == null) par_ae_civtipoamm = new SqlParameter("@ae_civtipoamm", DBNull.Value);
				else par_ae_civtipoamm = new SqlParameter("@ae_civtipoamm", _ae_civtipoamm);

				par_ae_civtipoamm.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_civtipoamm);

				SqlParameter par_ae_matric;
				if (_ae_matric == null) par_ae_matric = new SqlParameter("@ae_matric", DBNull.Value);
				else par_ae_matric = new SqlParameter("@ae_matric", _ae_matric);

				par_ae_matric.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_matric);

				SqlParameter par_ae_locaz;
				if (_ae_locaz == null) par_ae_locaz = new SqlParameter("@ae_locaz", DBNull.Value);
				else par_ae_locaz = new SqlParameter("@ae_locaz", _ae_locaz);

				par_ae_locaz.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(par_ae_locaz);

				SqlParameter par_ae_tipoce;
				if (_ae_tipoce == null) par_ae_tipoce = new SqlParameter("@ae_tipoce", DBNull.Value);
				else par_ae_tipoce = new SqlParameter("@ae_tipoce", _ae_tipoce);

				par_ae_tipoce.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_tipoce);

				SqlParameter par_ae_punto;
				if (_ae_punto == null) par_ae_punto = new SqlParameter("@ae_punto", DBNull.Value);
				else par_ae_punto = new SqlParameter("@ae_punto", _ae_punto);

				par_ae_punto.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_punto);

				SqlParameter par_ae_tipbene;
				if (_ae_tipbene == null) par_ae_tipbene = new SqlParameter("@ae_tipbene", DBNull.Value);
				else par_ae_tipbene = new SqlParameter("@ae_tipbene", _ae_tipbene);

				par_ae_tipbene.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_tipbene);

				SqlParameter par_ae_alsim;
				if (_ae_alsim == null) par_ae_alsim = new SqlParameter("@ae_alsim", DBNull.Value);
				else par_ae_alsim = new SqlParameter("@ae_alsim", _ae_alsim);

				par_ae_alsim.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_alsim);

				SqlParameter par_ae_civalsim;
				if (_ae_civalsim == null) par_ae_civalsim = new SqlParameter("@ae_civalsim", DBNull.Value);
				else par_ae_civalsim = new SqlParameter("@ae_civalsim", _ae_civalsim);

				par_ae_civalsim.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_civalsim);

				SqlParameter par_ae_alorig;
				if (_ae_alorig == null) par_ae_alorig = new SqlParameter("@ae_alorig", DBNull.Value);
				else par_ae_alorig = new SqlParameter("@ae_alorig", _ae_alorig);

				par_ae_alorig.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_alorig);

				SqlParameter par_ae_usoprom;
				if (_ae_usoprom == null) par_ae_usoprom = new SqlParameter("@ae_usoprom", DBNull.Value);
				else par_ae_usoprom = new SqlParameter("@ae_usoprom", _ae_usoprom);

				par_ae_usoprom.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_usoprom);

				SqlParameter par_ae_codlmup;
				if (_ae_codlmup == null) par_ae_codlmup = new SqlParameter("@ae_codlmup", DBNull.Value);
				else par_ae_codlmup = new SqlParameter("@ae_codlmup", _ae_codlmup);

				par_ae_codlmup.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_codlmup);

				SqlParameter par_ae_spesab;
				if (_ae_spesab == null) par_ae_spesab = new SqlParameter("@ae_spesab", DBNull.Value);
				else par_ae_spesab = new SqlParameter("@ae_spesab", _ae_spesab);

				par_ae_spesab.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_spesab);

				SqlParameter par_ae_civspesab;
				if (_ae_civspesab == null) par_ae_civspesab = new SqlParameter("@ae_civspesab", DBNull.Value);
				else par_ae_civspesab = new SqlParameter("@ae_civspesab", _ae_civspesab);

				par_ae_civspesab.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_civspesab);

				SqlParameter par_ae_conto;
				if (_ae_conto == null) par_ae_conto = new SqlParameter("@ae_conto", DBNull.Value);
				else par_ae_conto = new SqlParameter("@ae_conto", _ae_conto);

				par_ae_conto.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(par_ae_conto);

				SqlParameter par_ae_percmr;
				if (_ae_percmr == null) par_ae_percmr = new SqlParameter("@ae_percmr", DBNull.Value);
				else par_ae_percmr = new SqlParameter("@ae_percmr", _ae_percmr);

				par_ae_percmr.SqlDbType = SqlDbType.Float;
				cmd.Parameters.Add(par_ae_percmr);

				SqlParameter par_ae_soggcanm;
				if (_ae_soggcanm == null) par_ae_soggcanm = new SqlParameter("@ae_soggcanm", DBNull.Value);
				else par_ae_soggcanm = new SqlParameter("@ae_soggcanm", _ae_soggcanm);

				par_ae_soggcanm.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_soggcanm);

				SqlParameter par_ae_investim;
				if (_ae_investim == null) par_ae_investim = new SqlParameter("@ae_investim", DBNull.Value);
				else par_ae_investim = new SqlParameter("@ae_investim", _ae_investim);

				par_ae_investim.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_investim);

				SqlParameter par_ae_agev388;
				if (_ae_agev388 == null) par_ae_agev388 = new SqlParameter("@ae_agev388", DBNull.Value);
				else par_ae_agev388 = new SqlParameter("@ae_agev388", _ae_agev388);

				par_ae_agev388.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_agev388);

				SqlParameter par_ae_ricavstu;
				if (_ae_ricavstu == null) par_ae_ricavstu = new SqlParameter("@ae_ricavstu", DBNull.Value);
				else par_ae_ricavstu = new SqlParameter("@ae_ricavstu", _ae_ricavstu);

				par_ae_ricavstu.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_ae_ricavstu);

				SqlParameter par_ae_coce;
				if (_ae_coce == null) par_ae_coce = new SqlParameter("@ae_coce", DBNull.Value);
				else par_ae_coce = new SqlParameter("@ae_coce", _ae_coce);

				par_ae_coce.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_coce);

				SqlParameter par_ae_codtpce;
				if (_ae_codtpce == null) par_ae_codtpce = new SqlParameter("@ae_codtpce", DBNull.Value);
				else par_ae_codtpce = new SqlParameter("@ae_codtpce", _ae_codtpce);

				par_ae_codtpce.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_codtpce);

				SqlParameter par_ae_dataacq;
				if (_ae_dataacq == null) par_ae_dataacq = new SqlParameter("@ae_dataacq", DBNull.Value);
				else par_ae_dataacq = new SqlParameter("@ae_dataacq", _ae_dataacq);

				// Dates are sent as DateTime. The constructor default of 1 January 1900 lies
				// inside SQL Server's datetime range, so a new object's dates can be written
				// unchanged.
				par_ae_dataacq.SqlDbType = SqlDbType.DateTime;
				cmd.Parameters.Add(par_ae_dataacq);

				SqlParameter par_ae_datainiz;
				if (_ae_datainiz == null) par_ae_datainiz = new SqlParameter("@ae_datainiz", DBNull.Value);
				else par_ae_datainiz = new SqlParameter("@ae_datainiz", _ae_datainiz);

				par_ae_datainiz.SqlDbType = SqlDbType.DateTime;
				cmd.Parameters.Add(par_ae_datainiz);

				SqlParameter par_ae_mincalcut;
				if (_ae_mincalcut == null) par_ae_mincalcut = new SqlParameter("@ae_mincalcut", DBNull.Value);
				else par_ae_mincalcut = new SqlParameter("@ae_mincalcut", _ae_mincalcut);

				par_ae_mincalcut.SqlDbType = SqlDbType.SmallInt;
				cmd.Parameters.Add(par_ae_mincalcut);

			}


			/// <summary>
			/// Checks only string columns against their maximum lengths. It throws a plain
			/// Exception naming the first field over its limit, and null or empty strings skip the
			/// check. For example, a 51-character ae_descr1 throws while 50 characters pass.
			/// Numeric and date fields are not checked, and the limits must stay equal to those
			/// GetLength returns.
			/// </summary>
			private void Verifica()
			{
				// Checks run in column order starting with codditt at 12 characters, so when
				// several fields are too long only the first one is reported.
				if (!String.IsNullOrEmpty(this._codditt) && this._codditt.Length > 12) throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_descr1) && this._ae_descr1.Length > 50) throw new Exception("Campo ae_descr1: la lunghezza eccede i 50 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_descr2) && this._ae_descr2.Length > 50) throw new Exception("Campo ae_descr2: la lunghezza eccede i 50 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_descr3) && this._ae_descr3.Length > 50) throw new Exception("Campo ae_descr3: la lunghezza eccede i 50 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_speseman) && this._ae_speseman.Length > 1) throw new Exception("Campo ae_speseman: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_ammtok) && this._ae_ammtok.Length > 1) throw new Exception("Campo ae_ammtok: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_ammant) && this._ae_ammant.Length > 1) throw new Exception("Campo ae_ammant: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_ammacc) && this._ae_ammacc.Length > 1) throw new Exception("Campo ae_ammacc: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_ammrid) && this._ae_ammrid.Length > 1) throw new Exception("Campo ae_ammrid: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_fisdim) && this._ae_fisdim.Length > 1) throw new Exception("Campo ae_fisdim: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_cividim) && this._ae_cividim.Length > 1) throw new Exception("Campo ae_cividim: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_nuousa) && this._ae_nuousa.Length > 1) throw new Exception("Campo ae_nuousa: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_matric) && this._ae_matric.Length > 30) throw new Exception("Campo ae_matric: la lunghezza eccede i 30 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_tipoce) && this._ae_tipoce.Length > 1) throw new Exception("Campo ae_tipoce: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_punto) && this._ae_punto.Length > 8) throw new Exception("Campo ae_punto: la lunghezza eccede i 8 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_tipbene) && this._ae_tipbene.Length > 1) throw new Exception("Campo ae_tipbene: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_usoprom) && this._ae_usoprom.Length > 1) throw new Exception("Campo ae_usoprom: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_spesab) && this._ae_spesab.Length > 1) throw new Exception("Campo ae_spesab: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_civspesab) && this._ae_civspesab.Length > 1) throw new Exception("Campo ae_civspesab: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_soggcanm) && this._ae_soggcanm.Length > 1) throw new Exception("Campo ae_soggcanm: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_investim) && this._ae_investim.Length > 1) throw new Exception("Campo ae_investim: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_agev388) && this._ae_agev388.Length > 1) throw new Exception("Campo ae_agev388: la lunghezza eccede i 1 caratteri consentiti");				if (!String.IsNullOrEmpty(this._ae_ricavstu) && this._ae_ricavstu.Length > 1) throw new Exception("Campo ae_ricavstu: la lunghezza eccede i 1 caratteri consentiti");			}
		
			///<summary>
			///Restituisce la lunghezza in caratteri ammessa per il campo
			///Ritorna -1 se il campo(o la tabella) non esiste
			///</summary>
			public static int GetLength(string campo)
			{
				// Returns the limits Verifica enforces, matched by exact, case-sensitive column
				// name: "ae_punto" gives 8 and "ae_matric" gives 30. Numeric and date columns such
				// as ae_codcesp, and names in another case such as "CODDITT", fall to default and
				// return -1 even though they exist in the table.
				switch(campo)
				{
					case ("codditt"):
						return 12;
					case ("ae_descr1"):
						return 50;
					case ("ae_descr2"):
						return 50;
					case ("ae_descr3"):
						return 50;
					case ("ae_speseman"):
						return 1;
					case ("ae_ammtok"):
						return 1;
					case ("ae_ammant"):
						return 1;
					case ("ae_ammacc"):
						return 1;
					case ("ae_ammrid"):
						return 1;
					case ("ae_fisdim"):
						return 1;
					case ("ae_cividim"):
						return 1;
					case ("ae_nuousa"):
						return 1;
					case ("ae_matric"):
						return 30;
					case ("ae_tipoce"):
						return 1;
					case ("ae_punto"):
						return 8;
					case ("ae_tipbene"):
						return 1;
					case ("ae_usoprom"):
						return 1;
					case ("ae_spesab"):
						return 1;
					case ("ae_civspesab"):
						return 1;
					case ("ae_soggcanm"):
						return 1;
					case ("ae_investim"):
						return 1;
					case ("ae_agev388"):
						return 1;
					case ("ae_ricavstu"):
						return 1;
					default:
						return -1;
				}
			}			
		
		
			///<summary>
			///Restituisce un'entità anacesp 
			///</summary>
			public static anacesp GetByPk(object par_codditt, object par_ae_codcesp,string idDb)
			{
				// Same lookup as the two-argument GetByPk, except that Query.GetCollection
				// receives idDb, so the row is read from the database that identifier selects.
				anacesp_Query Query = new anacesp_Query();
				
				Query.AddWhereUguale("codditt", par_codditt);
				Query.AddWhereUguale("ae_codcesp", par_ae_codcesp);
				anacesp_Collection Collection = Query.GetCollection(idDb);
			
				// With several matches only the first returned row is used, and with none the
				// result is null.
				if(Collection.Count>0) return Collection[0];
				else return null;
			}		
		
			///<summary>
			///Restituisce una Collection di anacesp 
			///</summary>            
            public static anacesp_Collection GetByDataReader(SqlCommand cmd,string idDb)
			{
				// Same reading loop, paging total and error wrapping as the single-argument
				// GetByDataReader. Only the connection string differs: it comes from
				// TnetSql.GetScringaconnessioneDbAlternativo for idDb.
				anacesp_Collection col = new anacesp_Collection();
				SqlConnection cn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
				SqlDataReader rd = null;
                cmd.Connection = cn;
                // Opened outside the try, as in the other overload, so an Open failure is not
                // wrapped.
                cn.Open();
                bool primoGiro = true;
                try
                {
                    rd = cmd.ExecuteReader();
                    while (rd.Read())
                    {
                        if (primoGiro)
                       {
                           primoGiro = false;
                           try
                           {
                               col.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                           }
                           catch
                           {
                               //non faccio nulla
                           }
                           
                       }
                       col.Add(GetByReaderRow(rd));
                    }
                }
                catch (SqlException ex)
                {
                    throw new Exception(ex.Message, ex);
                }
                catch (Exception ex)
                {
                    throw new Exception(ex.Message, ex);
                }
                finally
                {
                    if (rd != null && !rd.IsClosed) rd.Close();
                    cn.Close();
                    cn.Dispose();
                }
                return col;
			}					
		
			#endregion
        	
		
			#region Nested type: Columns
			
			/// <summary>
			/// Constants equal to the table's column names, one per field, for building filters or
			/// ordering text without string literals. They must match the names GetByReaderRow
			/// reads and the names used in the insert and update SQL.
			/// </summary>
			public struct Columns
			{
				public const string codditt = @"codditt";
				public const string ae_codcesp = @"ae_codcesp";
				public const string ae_descr1 = @"ae_descr1";
				public const string ae_descr2 = @"ae_descr2";
				public const string ae_descr3 = @"ae_descr3";
				public const string ae_codcace = @"ae_codcace";
				public const string ae_speseman = @"ae_speseman";
				public const string ae_ammtok = @"ae_ammtok";
				public const string ae_ammant = @"ae_ammant";
				public const string ae_ammacc = @"ae_ammacc";
				public const string ae_ammrid = @"ae_ammrid";
				public const string ae_fisdim = @"ae_fisdim";
				public const string ae_cividim = @"ae_cividim";
				public const string ae_alminis = @"ae_alminis";
				public const string ae_alantic = @"ae_alantic";
				public const string ae_alamacc = @"ae_alamacc";
				public const string ae_alamrid = @"ae_alamrid";
				public const string ae_civalminis = @"ae_civalminis";
				public const string ae_civalantic = @"ae_civalantic";
				public const string ae_civalamacc = @"ae_civalamacc";
				public const string ae_civalamrid = @"ae_civalamrid";
				public const string ae_nuousa = @"ae_nuousa";
				public const string ae_status = @"ae_status";
				public const string ae_percindfisc = @"ae_percindfisc";
				public const string ae_maxdedfisc = @"ae_maxdedfisc";
				public const string ae_annoacq = @"ae_annoacq";
				public const string ae_aniniz = @"ae_aniniz";
				public const string ae_codcepr = @"ae_codcepr";
				public const string ae_civstatus = @"ae_civstatus";
				public const string ae_tipoamm = @"ae_tipoamm";
				public const string ae_civtipoamm = @"ae_civtipoamm";
				public const string ae_matric = @"ae_matric";
				public const string ae_locaz = @"ae_locaz";
				public const string ae_tipoce = @"ae_tipoce";
				public const string ae_punto = @"ae_punto";
				public const string ae_tipbene = @"ae_tipbene";
				public const string ae_alsim = @"ae_alsim";
				public const string ae_civalsim = @"ae_civalsim";
				public const string ae_alorig = @"ae_alorig";
				public const string ae_usoprom = @"ae_usoprom";
				public const string ae_codlmup = @"ae_codlmup";
				public const string ae_spesab = @"ae_spesab";
				public const string ae_civspesab = @"ae_civspesab";
				public const string ae_conto = @"ae_conto";
				public const string ae_percmr = @"ae_percmr";
				public const string ae_soggcanm = @"ae_soggcanm";
				public const string ae_investim = @"ae_investim";
				public const string ae_agev388 = @"ae_agev388";
				public const string ae_ricavstu = @"ae_ricavstu";
				public const string ae_coce = @"ae_coce";
				public const string ae_codtpce = @"ae_codtpce";
				public const string ae_dataacq = @"ae_dataacq";
				public const string ae_datainiz = @"ae_datainiz";
				public const string ae_mincalcut = @"ae_mincalcut";
			}
			#endregion
		
			#region FixedMethod
			/// <summary>
			/// Names of the string date properties ae_dataacq_Str and ae_datainiz_Str. These are
			/// not table columns and cannot appear in SQL text.
			/// </summary>
			public struct ColumnsFix
			{
				public const string ae_dataacq_Str = @"ae_dataacq_Str";
				public const string ae_datainiz_Str = @"ae_datainiz_Str";
			}
			#endregion

    		/// <summary>
    		/// Runs Verifica first, so an overlong string throws before any command exists. The
    		/// returned command has no connection: Insert hands it to TnetSql.ExecuteNonQuery, and
    		/// a caller running it elsewhere must attach one. IsNew is not changed.
    		/// </summary>
    		public SqlCommand GetInsertCommand()
    		{
        		Verifica();
                SqlCommand cmd = new SqlCommand();
                // Parameters are added before CommandText is set. SqlClient binds them by name
                // when the command executes, so this order does not matter.
                AddParameters(cmd);
                // The column list and the VALUES list pair up by position. Adding a column means
                // adding it at the same place in both lists, and in AddParameters under the same
                // @name.
                cmd.CommandText = @"INSERT INTO anacesp(codditt, ae_codcesp, ae_descr1, ae_descr2, ae_descr3, ae_codcace, ae_speseman, ae_ammtok, ae_ammant, ae_ammacc, ae_ammrid, ae_fisdim, ae_cividim, ae_alminis, ae_alantic, ae_alamacc, ae_alamrid, ae_civalminis, ae_civalantic, ae_civalamacc, ae_civalamrid, ae_nuousa, ae_status, ae_percindfisc, ae_maxdedfisc, ae_annoacq, ae_aniniz, ae_codcepr, ae_civstatus, ae_tipoamm, ae_civtipoamm, ae_matric, ae_locaz, ae_tipoce, ae_punto, ae_tipbene, ae_alsim, ae_civalsim, ae_alorig, ae_usoprom, ae_codlmup, ae_spesab, ae_civspesab, ae_conto, ae_percmr, ae_soggcanm, ae_investim, ae_agev388, ae_ricavstu, ae_coce, ae_codtpce, ae_dataacq, ae_datainiz, ae_mincalcut) VALUES (@codditt, @ae_codcesp, @ae_descr1, @ae_descr2, @ae_descr3, @ae_codcace, @ae_speseman, @ae_ammtok, @ae_ammant, @ae_ammacc, @ae_ammrid, @ae_fisdim, @ae_cividim, @ae_alminis, @ae_alantic, @ae_alamacc, @ae_alamrid, @ae_civalminis, @ae_civalantic, @ae_civalamacc, @ae_civalamrid, @ae_nuousa, @ae_status, @ae_percindfisc, @ae_maxdedfisc, @ae_annoacq, @ae_aniniz, @ae_codcepr, @ae_civstatus, @ae_tipoamm, @ae_civtipoamm, @ae_matric, @ae_locaz, @ae_tipoce, @ae_punto, @ae_tipbene, @ae_alsim, @ae_civalsim, @ae_alorig, @ae_usoprom, @ae_codlmup, @ae_spesab, @ae_civspesab, @ae_conto, @ae_percmr, @ae_soggcanm, @ae_investim, @ae_agev388, @ae_ricavstu, @ae_coce, @ae_codtpce, @ae_dataacq, @ae_datainiz, @ae_mincalcut)";
                return cmd;
    		}

        	/// <summary>
        	/// Returns whatever TnetSql.ExecuteNonQuery returns for the command. Unlike Save, it
        	/// leaves IsNew true, so a following Save would attempt a second INSERT.
        	/// </summary>
        	public int Insert()
        	{
                return (TnetSql.ExecuteNonQuery(GetInsertCommand()));
        	}

    		public SqlCommand GetUpdateCommand()
    		{
        		// Same validation and full parameter set as the insert command, including the two
        		// key parameters the WHERE clause needs.
        		Verifica();
                SqlCommand cmd = new SqlCommand();
                AddParameters(cmd);
                // SET covers every non-key column, while codditt and ae_codcesp appear only in the
                // WHERE clause. The row matched is the one whose key equals the object's current
                // key values. If none matches, the statement changes nothing and raises no error.
                cmd.CommandText = @"UPDATE anacesp SET ae_descr1 = @ae_descr1,ae_descr2 = @ae_descr2,ae_descr3 = @ae_descr3,ae_codcace = @ae_codcace,ae_speseman = @ae_speseman,ae_ammtok = @ae_ammtok,ae_ammant = @ae_ammant,ae_ammacc = @ae_ammacc,ae_ammrid = @ae_ammrid,ae_fisdim = @ae_fisdim,ae_cividim = @ae_cividim,ae_alminis = @ae_alminis,ae_alantic = @ae_alantic,ae_alamacc = @ae_alamacc,ae_alamrid = @ae_alamrid,ae_civalminis = @ae_civalminis,ae_civalantic = @ae_civalantic,ae_civalamacc = @ae_civalamacc,ae_civalamrid = @ae_civalamrid,ae_nuousa = @ae_nuousa,ae_status = @ae_status,ae_percindfisc = @ae_percindfisc,ae_maxdedfisc = @ae_maxdedfisc,ae_annoacq = @ae_annoacq,ae_aniniz = @ae_aniniz,ae_codcepr = @ae_codcepr,ae_civstatus = @ae_civstatus,ae_tipoamm = @ae_tipoamm,ae_civtipoamm = @ae_civtipoamm,ae_matric = @ae_matric,ae_locaz = @ae_locaz,ae_tipoce = @ae_tipoce,ae_punto = @ae_punto,ae_tipbene = @ae_tipbene,ae_alsim = @ae_alsim,ae_civalsim = @ae_civalsim,ae_alorig = @ae_alorig,ae_usoprom = @ae_usoprom,ae_codlmup = @ae_codlmup,ae_spesab = @ae_spesab,ae_civspesab = @ae_civspesab,ae_conto = @ae_conto,ae_percmr = @ae_percmr,ae_soggcanm = @ae_soggcanm,ae_investim = @ae_investim,ae_agev388 = @ae_agev388,ae_ricavstu = @ae_ricavstu,ae_coce = @ae_coce,ae_codtpce = @ae_codtpce,ae_dataacq = @ae_dataacq,ae_datainiz = @ae_datainiz,ae_mincalcut = @ae_mincalcut WHERE codditt = @codditt AND ae_codcesp = @ae_codcesp";
                return cmd;
    		}

        	/// <summary>
        	/// Runs GetUpdateCommand through TnetSql.ExecuteNonQuery and returns its result. IsNew
        	/// is left as it is.
        	/// </summary>
        	public int Update()
        	{
                return TnetSql.ExecuteNonQuery(GetUpdateCommand());            	
           }

        	/// <summary>
        	/// Builds a DELETE with only the two key parameters, typed as in AddParameters. No
        	/// Verifica call is made, since no other field is sent.
        	/// </summary>
        	public SqlCommand GetDeleteCommand()
        	{
                SqlCommand cmd = new SqlCommand();
				SqlParameter par_codditt;
				if (_codditt == null) par_codditt = new SqlParameter("@codditt", DBNull.Value);
				else par_codditt = new SqlParameter("@codditt", _codditt);

				par_codditt.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(par_codditt);

				SqlParameter par_ae_codcesp;
				if (_ae_codcesp == null) par_ae_codcesp = new SqlParameter("@ae_codcesp", DBNull.Value);
				else par_ae_codcesp = new SqlParameter("@ae_codcesp", _ae_codcesp);

				par_ae_codcesp.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(par_ae_codcesp);

                // Uses the DELETE table WHERE form, which SQL Server accepts without FROM. A null
                // key field is sent as DBNull, and under SQL Server's default ANSI_NULLS setting =
                // does not match NULL, so such a delete removes nothing.
                cmd.CommandText = @"DELETE anacesp WHERE codditt = @codditt AND ae_codcesp = @ae_codcesp";
                return cmd;
        	}

            /// <summary>
            /// Returns the TnetSql.ExecuteNonQuery result and leaves IsNew unchanged, so the object
            /// keeps its key and state after deletion.
            /// </summary>
            public int Delete() 
            {
                return TnetSql.ExecuteNonQuery(GetDeleteCommand());            	
            }         
			public void Save()
        	{
            	// IsNew is cleared only after Insert returns, so a failed insert leaves the object
            	// new and a retry inserts again. Once cleared, later calls go to Update.
            	if(IsNew) { Insert(); IsNew = false; }
            	else Update();
        	}
        	public SqlCommand GetSaveCommand()
        	{
            	// Picks the command the same way Save does, but executes nothing and does not
            	// clear IsNew. After running an insert command obtained here, the caller has to
            	// set IsNew to false.
            	if(IsNew) return GetInsertCommand();
            	else return GetUpdateCommand();
        	}
		}
}
