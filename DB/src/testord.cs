/*
 * Maps rows of the testord table to objects and back: each instance holds one row in nullable
 * fields, GetByReaderRow fills a new instance from the current row of a SqlDataReader, and
 * AddParameters turns the fields into the SQL parameters used by the INSERT and UPDATE text. The
 * static readers open a connection, walk the reader one row at a time and gather the instances
 * into a testord_Collection. On the first row they also read a paging total when the query
 * supplies one. Writes run Verifica first, which enforces the same string length limits that
 * GetLength reports. The IsNew flag is true after the constructor and false after a row is read,
 * and it decides whether Save and GetSaveCommand insert or update. The five key columns codditt,
 * td_tipork, td_anno, td_serie and td_numord pick the row for UPDATE, DELETE and GetByPk.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using System.Globalization;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Holds one testord row. The constructor's defaults matter for loaded rows too, not only for
	/// new ones: GetByReaderRow starts from a constructed instance and assigns only the columns
	/// that are not NULL. A NULL in the database therefore comes back as the constructor default
	/// ("N", a single space, 0 or 1900-01-01) for the fields the constructor seeds, and as null for
	/// the fields it leaves unset.
	/// </summary>
	public class testord : EntityGeneric
	{
		/// <summary>
		/// Column-name constants, spelled exactly like the string literals in GetByReaderRow,
		/// AddParameters and the SQL text below. None of those places reads these constants, so
		/// renaming or adding a column means editing every one of them by hand.
		/// </summary>
		public struct Columns
		{
			/// <summary>
			/// codditt and the four constants td_tipork, td_anno, td_serie and td_numord name the
			/// key columns that the UPDATE and DELETE WHERE clauses and both GetByPk overloads
			/// match on.
			/// </summary>
			public const string codditt = "codditt";
			public const string td_conto = "td_conto";
			public const string td_tipork = "td_tipork";
			public const string td_anno = "td_anno";
			public const string td_serie = "td_serie";
			public const string td_numord = "td_numord";
			public const string td_datord = "td_datord";
			public const string td_riferim = "td_riferim";
			public const string td_tipobf = "td_tipobf";
			public const string td_datcons = "td_datcons";
			public const string td_codpaga = "td_codpaga";
			public const string td_datapag = "td_datapag";
			public const string td_codagen = "td_codagen";
			public const string td_listino = "td_listino";
			public const string td_controp = "td_controp";
			public const string td_scont1 = "td_scont1";
			public const string td_scont2 = "td_scont2";
			public const string td_scopag = "td_scopag";
			public const string td_magaz = "td_magaz";
			public const string td_magaz2 = "td_magaz2";
			public const string td_bolli = "td_bolli";
			public const string td_speinc = "td_speinc";
			public const string td_speacc = "td_speacc";
			public const string td_speaccv = "td_speaccv";
			public const string td_valuta = "td_valuta";
			public const string td_cambio = "td_cambio";
			public const string td_scorpo = "td_scorpo";
			public const string td_acuradi = "td_acuradi";
			public const string td_vettor = "td_vettor";
			public const string td_totcoll = "td_totcoll";
			public const string td_caustra = "td_caustra";
			public const string td_note = "td_note";
			public const string td_flevas = "td_flevas";
			public const string td_flstam = "td_flstam";
			public const string td_porto = "td_porto";
			public const string td_coddest = "td_coddest";
			public const string td_coddest2 = "td_coddest2";
			public const string td_codese = "td_codese";
			public const string td_codagen2 = "td_codagen2";
			public const string td_peso = "td_peso";
			public const string td_pesonetto = "td_pesonetto";
			public const string td_codaspe = "td_codaspe";
			public const string td_aspetto = "td_aspetto";
			public const string td_annpar = "td_annpar";
			public const string td_alfpar = "td_alfpar";
			public const string td_numpar = "td_numpar";
			public const string td_datpar = "td_datpar";
			public const string td_flspinc = "td_flspinc";
			public const string td_flboll = "td_flboll";
			public const string td_impprov = "td_impprov";
			public const string td_totprov = "td_totprov";
			public const string td_totprov2 = "td_totprov2";
			public const string td_pagato = "td_pagato";
			public const string td_abbuono = "td_abbuono";
			public const string td_totomag = "td_totomag";
			public const string td_totdoc = "td_totdoc";
			public const string td_totdocv = "td_totdocv";
			public const string td_totmerce = "td_totmerce";
			public const string td_totmercev = "td_totmercev";
			public const string td_totlordo = "td_totlordo";
			public const string td_totlordov = "td_totlordov";
			public const string td_commeca = "td_commeca";
			public const string td_subcommeca = "td_subcommeca";
			public const string td_codcena = "td_codcena";
			public const string td_abi = "td_abi";
			public const string td_cab = "td_cab";
			public const string td_blocco = "td_blocco";
			public const string td_confermato = "td_confermato";
			public const string td_rilasciato = "td_rilasciato";
			public const string td_aperto = "td_aperto";
			public const string td_magimp = "td_magimp";
			public const string td_banc1 = "td_banc1";
			public const string td_banc2 = "td_banc2";
			public const string td_sospeso = "td_sospeso";
			public const string td_soloasa = "td_soloasa";
			public const string td_ultagg = "td_ultagg";
			public const string td_vettor2 = "td_vettor2";
			public const string td_bolliv = "td_bolliv";
			public const string td_speincv = "td_speincv";
			public const string td_pagatov = "td_pagatov";
			public const string td_abbuonov = "td_abbuonov";
			public const string td_totomagv = "td_totomagv";
			public const string td_ccambiati = "td_ccambiati";
			public const string td_speimb = "td_speimb";
			public const string td_speimbv = "td_speimbv";
			public const string td_codbanc = "td_codbanc";
			public const string td_opnome = "td_opnome";
			public const string td_annotco = "td_annotco";
			public const string td_codstag = "td_codstag";
			public const string td_codcfam = "td_codcfam";
			public const string td_codchia = "td_codchia";
			public const string td_codattp = "td_codattp";
			public const string td_contfatt = "td_contfatt";
		}
		
		/// <summary>
		/// Names of the string twins of the five DateTime columns. Each *_Str property reads and
		/// writes the same backing field as its DateTime property, converting through TnetConvert.
		/// These names are not table columns, and they never appear in the SQL or in
		/// GetByReaderRow.
		/// </summary>
		public struct ColumnsFix
		{
			public const string td_datord_Str = "td_datord_Str";
			public const string td_datcons_Str = "td_datcons_Str";
			public const string td_datapag_Str = "td_datapag_Str";
			public const string td_datpar_Str = "td_datpar_Str";
			public const string td_ultagg_Str = "td_ultagg_Str";
		}
		
		/// <summary>
		/// Marks the object as new, so that Save inserts it, and seeds most non-key fields with
		/// defaults. The key fields, td_riferim, td_note, td_porto, td_aspetto, td_banc1, td_banc2
		/// and the dates td_datcons, td_datapag and td_datpar get no default. They stay null and go
		/// to the database as NULL unless the caller sets them.
		/// </summary>
		public testord()
		{
			// Within this class only GetByReaderRow sets this back to false. Save and
			// GetSaveCommand branch on it.
			_IsNew = true;
			
			// Numeric defaults are stored as real zeros, not null. A new object therefore writes 0
			// into these columns, and the NN_ getters return 0 from the stored value rather than
			// from a null.
			_td_conto = 0;
			// The text is parsed with the it-IT culture, whose pattern is day/month/year, and with
			// user overrides off, so local machine settings cannot change the parse. The result is
			// 1 January 1900, the same date the NN_ date getters return from their catch branch.
			// This date lies inside the range of SqlDbType.DateTime, which AddParameters uses for
			// this column.
			_td_datord = Convert.ToDateTime("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_td_tipobf = 0;
			_td_codpaga = 0;
			_td_codagen = 0;
			_td_listino = 0;
			_td_controp = 0;
			this._td_scont1 = 0;
			this._td_scont2 = 0;
			this._td_scopag = 0;
			_td_magaz = 0;
			_td_magaz2 = 0;
			this._td_bolli = 0;
			this._td_speinc = 0;
			this._td_speacc = 0;
			this._td_speaccv = 0;
			_td_valuta = 0;
			this._td_cambio = 0;
			// One-character flags default to "N". This fits the one-character limit that Verifica
			// enforces on td_scorpo, td_flevas, td_flstam, td_flspinc, td_flboll, td_blocco,
			// td_confermato, td_rilasciato, td_aperto, td_sospeso and td_soloasa.
			_td_scorpo = "N";
			// A few text fields default to a single space rather than null or empty: td_acuradi,
			// td_alfpar, td_subcommeca, td_opnome and td_codcfam. They go to the database as a
			// space, and one character passes each of their Verifica limits.
			_td_acuradi = " ";
			_td_vettor = 0;
			_td_totcoll = 0;
			_td_caustra = 0;
			_td_flevas = "N";
			_td_flstam = "N";
			_td_coddest = 0;
			_td_coddest2 = 0;
			_td_codese = 0;
			_td_codagen2 = 0;
			this._td_peso = 0;
			this._td_pesonetto = 0;
			_td_codaspe = 0;
			_td_annpar = 0;
			_td_alfpar = " ";
			_td_numpar = 0;
			_td_flspinc = "N";
			_td_flboll = "N";
			this._td_impprov = 0;
			this._td_totprov = 0;
			this._td_totprov2 = 0;
			this._td_pagato = 0;
			this._td_abbuono = 0;
			this._td_totomag = 0;
			this._td_totdoc = 0;
			this._td_totdocv = 0;
			this._td_totmerce = 0;
			this._td_totmercev = 0;
			this._td_totlordo = 0;
			this._td_totlordov = 0;
			_td_commeca = 0;
			_td_subcommeca = " ";
			this._td_codcena = 0;
			_td_abi = 0;
			_td_cab = 0;
			_td_blocco = "N";
			_td_confermato = "N";
			_td_rilasciato = "N";
			_td_aperto = "N";
			_td_magimp = 0;
			_td_sospeso = "N";
			_td_soloasa = "N";
			// td_ultagg gets the same 1900-01-01 default as td_datord. NN_td_ultagg therefore
			// returns that date on a new object, while the other date getters return
			// DateTime.MinValue there.
			_td_ultagg = Convert.ToDateTime("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_td_vettor2 = 0;
			this._td_bolliv = 0;
			this._td_speincv = 0;
			this._td_pagatov = 0;
			this._td_abbuonov = 0;
			this._td_totomagv = 0;
			_td_ccambiati = 0;
			this._td_speimb = 0;
			this._td_speimbv = 0;
			_td_codbanc = 0;
			_td_opnome = " ";
			_td_annotco = 0;
			_td_codstag = 0;
			_td_codcfam = " ";
			_td_codchia = 0;
			_td_codattp = 0;
			_td_contfatt = 0;
		}
		
		/// <summary>
		/// Backing fields, one per column, each named after the column shown in its trailing
		/// comment. The value types are nullable so that a missing value can be told apart from
		/// zero; AddParameters sends a null as NULL. Strings carry no length limit of their own.
		/// Verifica applies the limits only when an insert or update command is built.
		/// </summary>
		private string _codditt;	//dbo.testord.codditt
		private int? _td_conto;	//dbo.testord.td_conto
		private string _td_tipork;	//dbo.testord.td_tipork
		private short? _td_anno;	//dbo.testord.td_anno
		private string _td_serie;	//dbo.testord.td_serie
		private int? _td_numord;	//dbo.testord.td_numord
		/// <summary>
		/// The DateTime fields td_datord, td_datcons, td_datapag, td_datpar and td_ultagg are the
		/// only ones with *_Str twin properties. Changing a date through either the DateTime
		/// property or its twin changes what both return.
		/// </summary>
		private DateTime? _td_datord;	//dbo.testord.td_datord
		private string _td_riferim;	//dbo.testord.td_riferim
		private short? _td_tipobf;	//dbo.testord.td_tipobf
		private DateTime? _td_datcons;	//dbo.testord.td_datcons
		private short? _td_codpaga;	//dbo.testord.td_codpaga
		private DateTime? _td_datapag;	//dbo.testord.td_datapag
		private short? _td_codagen;	//dbo.testord.td_codagen
		private short? _td_listino;	//dbo.testord.td_listino
		private short? _td_controp;	//dbo.testord.td_controp
		/// <summary>
		/// Several amounts come in pairs, a base name and a twin ending in v (td_speacc/td_speaccv,
		/// td_bolli/td_bolliv, td_totdoc/td_totdocv and others). The code stores and sends each
		/// field of a pair on its own and never computes one from the other.
		/// </summary>
		private decimal? _td_scont1;	//dbo.testord.td_scont1
		private decimal? _td_scont2;	//dbo.testord.td_scont2
		private decimal? _td_scopag;	//dbo.testord.td_scopag
		private short? _td_magaz;	//dbo.testord.td_magaz
		private short? _td_magaz2;	//dbo.testord.td_magaz2
		private decimal? _td_bolli;	//dbo.testord.td_bolli
		private decimal? _td_speinc;	//dbo.testord.td_speinc
		private decimal? _td_speacc;	//dbo.testord.td_speacc
		private decimal? _td_speaccv;	//dbo.testord.td_speaccv
		private short? _td_valuta;	//dbo.testord.td_valuta
		private decimal? _td_cambio;	//dbo.testord.td_cambio
		private string _td_scorpo;	//dbo.testord.td_scorpo
		private string _td_acuradi;	//dbo.testord.td_acuradi
		private short? _td_vettor;	//dbo.testord.td_vettor
		private int? _td_totcoll;	//dbo.testord.td_totcoll
		private short? _td_caustra;	//dbo.testord.td_caustra
		/// <summary>
		/// td_note is the only string field with no entry in Verifica or GetLength, and the only
		/// one AddParameters sends as SqlDbType.Text.
		/// </summary>
		private string _td_note;	//dbo.testord.td_note
		private string _td_flevas;	//dbo.testord.td_flevas
		private string _td_flstam;	//dbo.testord.td_flstam
		private string _td_porto;	//dbo.testord.td_porto
		private int? _td_coddest;	//dbo.testord.td_coddest
		private int? _td_coddest2;	//dbo.testord.td_coddest2
		private short? _td_codese;	//dbo.testord.td_codese
		private short? _td_codagen2;	//dbo.testord.td_codagen2
		private decimal? _td_peso;	//dbo.testord.td_peso
		private decimal? _td_pesonetto;	//dbo.testord.td_pesonetto
		private short? _td_codaspe;	//dbo.testord.td_codaspe
		private string _td_aspetto;	//dbo.testord.td_aspetto
		private short? _td_annpar;	//dbo.testord.td_annpar
		private string _td_alfpar;	//dbo.testord.td_alfpar
		private int? _td_numpar;	//dbo.testord.td_numpar
		private DateTime? _td_datpar;	//dbo.testord.td_datpar
		private string _td_flspinc;	//dbo.testord.td_flspinc
		private string _td_flboll;	//dbo.testord.td_flboll
		private decimal? _td_impprov;	//dbo.testord.td_impprov
		private decimal? _td_totprov;	//dbo.testord.td_totprov
		private decimal? _td_totprov2;	//dbo.testord.td_totprov2
		private decimal? _td_pagato;	//dbo.testord.td_pagato
		private decimal? _td_abbuono;	//dbo.testord.td_abbuono
		private decimal? _td_totomag;	//dbo.testord.td_totomag
		private decimal? _td_totdoc;	//dbo.testord.td_totdoc
		private decimal? _td_totdocv;	//dbo.testord.td_totdocv
		private decimal? _td_totmerce;	//dbo.testord.td_totmerce
		private decimal? _td_totmercev;	//dbo.testord.td_totmercev
		private decimal? _td_totlordo;	//dbo.testord.td_totlordo
		private decimal? _td_totlordov;	//dbo.testord.td_totlordov
		private int? _td_commeca;	//dbo.testord.td_commeca
		private string _td_subcommeca;	//dbo.testord.td_subcommeca
		private decimal? _td_codcena;	//dbo.testord.td_codcena
		private int? _td_abi;	//dbo.testord.td_abi
		private int? _td_cab;	//dbo.testord.td_cab
		private string _td_blocco;	//dbo.testord.td_blocco
		private string _td_confermato;	//dbo.testord.td_confermato
		private string _td_rilasciato;	//dbo.testord.td_rilasciato
		private string _td_aperto;	//dbo.testord.td_aperto
		private short? _td_magimp;	//dbo.testord.td_magimp
		private string _td_banc1;	//dbo.testord.td_banc1
		private string _td_banc2;	//dbo.testord.td_banc2
		private string _td_sospeso;	//dbo.testord.td_sospeso
		private string _td_soloasa;	//dbo.testord.td_soloasa
		private DateTime? _td_ultagg;	//dbo.testord.td_ultagg
		private short? _td_vettor2;	//dbo.testord.td_vettor2
		private decimal? _td_bolliv;	//dbo.testord.td_bolliv
		private decimal? _td_speincv;	//dbo.testord.td_speincv
		private decimal? _td_pagatov;	//dbo.testord.td_pagatov
		private decimal? _td_abbuonov;	//dbo.testord.td_abbuonov
		private decimal? _td_totomagv;	//dbo.testord.td_totomagv
		private int? _td_ccambiati;	//dbo.testord.td_ccambiati
		private decimal? _td_speimb;	//dbo.testord.td_speimb
		private decimal? _td_speimbv;	//dbo.testord.td_speimbv
		private short? _td_codbanc;	//dbo.testord.td_codbanc
		private string _td_opnome;	//dbo.testord.td_opnome
		private short? _td_annotco;	//dbo.testord.td_annotco
		private short? _td_codstag;	//dbo.testord.td_codstag
		private string _td_codcfam;	//dbo.testord.td_codcfam
		private int? _td_codchia;	//dbo.testord.td_codchia
		private int? _td_codattp;	//dbo.testord.td_codattp
		private int? _td_contfatt;	//dbo.testord.td_contfatt

		/// <summary>
		/// This is a key property. UPDATE and DELETE use the current values of this field and the
		/// other four key fields in their WHERE clause. Changing any of them on a loaded object
		/// therefore makes Update and Delete target the row with the new key, not the row the
		/// object was read from.
		/// </summary>
		public string codditt
		{
			get { return _codditt; }
			set { _codditt = value; }
		}

		/// <summary>
		/// A plain nullable accessor. Setting it to null sends NULL on the next insert or update,
		/// while NN_td_conto reads that null as 0.
		/// </summary>
		public int? td_conto
		{
			get { return _td_conto; }
			set { _td_conto = value; }
		}

		/// <summary>
		/// A key property, limited to one character by Verifica when an insert or update is built.
		/// The delete path does not check its length.
		/// </summary>
		public string td_tipork
		{
			get { return _td_tipork; }
			set { _td_tipork = value; }
		}

		/// <summary>
		/// A key property held as short; AddParameters sends it as SmallInt. GetByReaderRow
		/// converts the stored value with Convert.ToInt16, which throws OverflowException for a
		/// value outside the short range.
		/// </summary>
		public short? td_anno
		{
			get { return _td_anno; }
			set { _td_anno = value; }
		}

		/// <summary>
		/// A key property limited to one character by Verifica. Like the other keys, its value is
		/// matched with equality in the WHERE clause, so a null here matches no row.
		/// </summary>
		public string td_serie
		{
			get { return _td_serie; }
			set { _td_serie = value; }
		}

		/// <summary>
		/// The last of the five key properties. GetByPk, UPDATE and DELETE all match on it together
		/// with codditt, td_tipork, td_anno and td_serie.
		/// </summary>
		public int? td_numord
		{
			get { return _td_numord; }
			set { _td_numord = value; }
		}

		public DateTime? td_datord
		{
			get { return _td_datord; }
			set { _td_datord = value; }
		}
		
		/// <summary>
		/// Shares _td_datord with td_datord. The getter formats the field with
		/// TnetConvert.ToDataString, and the setter replaces the field with the result of
		/// TnetConvert.ToDatetimeOrNull on the text. Writing through either property changes what
		/// the other one returns.
		/// </summary>
		public string td_datord_Str
		{
			get { return TnetConvert.ToDataString(_td_datord); }
			set { _td_datord = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// Verifica rejects more than 50 characters when an insert or update command is built. The
		/// setter itself accepts any length.
		/// </summary>
		public string td_riferim
		{
			get { return _td_riferim; }
			set { _td_riferim = value; }
		}

		public short? td_tipobf
		{
			get { return _td_tipobf; }
			set { _td_tipobf = value; }
		}

		public DateTime? td_datcons
		{
			get { return _td_datcons; }
			set { _td_datcons = value; }
		}
		
		/// <summary>
		/// The string twin of td_datcons. It works on the same field through the same TnetConvert
		/// pair as td_datord_Str.
		/// </summary>
		public string td_datcons_Str
		{
			get { return TnetConvert.ToDataString(_td_datcons); }
			set { _td_datcons = TnetConvert.ToDatetimeOrNull(value); }
		}

		public short? td_codpaga
		{
			get { return _td_codpaga; }
			set { _td_codpaga = value; }
		}

		public DateTime? td_datapag
		{
			get { return _td_datapag; }
			set { _td_datapag = value; }
		}
		
		/// <summary>
		/// The string twin of td_datapag, converting the shared field with TnetConvert in both
		/// directions.
		/// </summary>
		public string td_datapag_Str
		{
			get { return TnetConvert.ToDataString(_td_datapag); }
			set { _td_datapag = TnetConvert.ToDatetimeOrNull(value); }
		}

		public short? td_codagen
		{
			get { return _td_codagen; }
			set { _td_codagen = value; }
		}

		public short? td_listino
		{
			get { return _td_listino; }
			set { _td_listino = value; }
		}

		public short? td_controp
		{
			get { return _td_controp; }
			set { _td_controp = value; }
		}

		public decimal? td_scont1
		{
			get { return _td_scont1; }
			set { _td_scont1 = value; }
		}

		public decimal? td_scont2
		{
			get { return _td_scont2; }
			set { _td_scont2 = value; }
		}

		public decimal? td_scopag
		{
			get { return _td_scopag; }
			set { _td_scopag = value; }
		}

		public short? td_magaz
		{
			get { return _td_magaz; }
			set { _td_magaz = value; }
		}

		public short? td_magaz2
		{
			get { return _td_magaz2; }
			set { _td_magaz2 = value; }
		}

		public decimal? td_bolli
		{
			get { return _td_bolli; }
			set { _td_bolli = value; }
		}

		public decimal? td_speinc
		{
			get { return _td_speinc; }
			set { _td_speinc = value; }
		}

		public decimal? td_speacc
		{
			get { return _td_speacc; }
			set { _td_speacc = value; }
		}

		public decimal? td_speaccv
		{
			get { return _td_speaccv; }
			set { _td_speaccv = value; }
		}

		public short? td_valuta
		{
			get { return _td_valuta; }
			set { _td_valuta = value; }
		}

		public decimal? td_cambio
		{
			get { return _td_cambio; }
			set { _td_cambio = value; }
		}

		/// <summary>
		/// A one-character flag, defaulting to "N" in the constructor. A longer value is stored
		/// here but makes Verifica throw on the next insert or update.
		/// </summary>
		public string td_scorpo
		{
			get { return _td_scorpo; }
			set { _td_scorpo = value; }
		}

		public string td_acuradi
		{
			get { return _td_acuradi; }
			set { _td_acuradi = value; }
		}

		public short? td_vettor
		{
			get { return _td_vettor; }
			set { _td_vettor = value; }
		}

		public int? td_totcoll
		{
			get { return _td_totcoll; }
			set { _td_totcoll = value; }
		}

		public short? td_caustra
		{
			get { return _td_caustra; }
			set { _td_caustra = value; }
		}

		/// <summary>
		/// No length rule applies here. Verifica skips td_note, and GetLength returns -1 for it.
		/// </summary>
		public string td_note
		{
			get { return _td_note; }
			set { _td_note = value; }
		}

		public string td_flevas
		{
			get { return _td_flevas; }
			set { _td_flevas = value; }
		}

		public string td_flstam
		{
			get { return _td_flstam; }
			set { _td_flstam = value; }
		}

		public string td_porto
		{
			get { return _td_porto; }
			set { _td_porto = value; }
		}

		public int? td_coddest
		{
			get { return _td_coddest; }
			set { _td_coddest = value; }
		}

		public int? td_coddest2
		{
			get { return _td_coddest2; }
			set { _td_coddest2 = value; }
		}

		public short? td_codese
		{
			get { return _td_codese; }
			set { _td_codese = value; }
		}

		public short? td_codagen2
		{
			get { return _td_codagen2; }
			set { _td_codagen2 = value; }
		}

		public decimal? td_peso
		{
			get { return _td_peso; }
			set { _td_peso = value; }
		}

		public decimal? td_pesonetto
		{
			get { return _td_pesonetto; }
			set { _td_pesonetto = value; }
		}

		public short? td_codaspe
		{
			get { return _td_codaspe; }
			set { _td_codaspe = value; }
		}

		/// <summary>
		/// Limited to 30 characters by Verifica. It has no constructor default, so it stays null on
		/// a new object.
		/// </summary>
		public string td_aspetto
		{
			get { return _td_aspetto; }
			set { _td_aspetto = value; }
		}

		public short? td_annpar
		{
			get { return _td_annpar; }
			set { _td_annpar = value; }
		}

		public string td_alfpar
		{
			get { return _td_alfpar; }
			set { _td_alfpar = value; }
		}

		public int? td_numpar
		{
			get { return _td_numpar; }
			set { _td_numpar = value; }
		}

		public DateTime? td_datpar
		{
			get { return _td_datpar; }
			set { _td_datpar = value; }
		}
		
		/// <summary>
		/// The string twin of td_datpar. It reads and replaces _td_datpar through TnetConvert, like
		/// the other *_Str properties.
		/// </summary>
		public string td_datpar_Str
		{
			get { return TnetConvert.ToDataString(_td_datpar); }
			set { _td_datpar = TnetConvert.ToDatetimeOrNull(value); }
		}

		public string td_flspinc
		{
			get { return _td_flspinc; }
			set { _td_flspinc = value; }
		}

		public string td_flboll
		{
			get { return _td_flboll; }
			set { _td_flboll = value; }
		}

		public decimal? td_impprov
		{
			get { return _td_impprov; }
			set { _td_impprov = value; }
		}

		public decimal? td_totprov
		{
			get { return _td_totprov; }
			set { _td_totprov = value; }
		}

		public decimal? td_totprov2
		{
			get { return _td_totprov2; }
			set { _td_totprov2 = value; }
		}

		public decimal? td_pagato
		{
			get { return _td_pagato; }
			set { _td_pagato = value; }
		}

		public decimal? td_abbuono
		{
			get { return _td_abbuono; }
			set { _td_abbuono = value; }
		}

		public decimal? td_totomag
		{
			get { return _td_totomag; }
			set { _td_totomag = value; }
		}

		public decimal? td_totdoc
		{
			get { return _td_totdoc; }
			set { _td_totdoc = value; }
		}

		public decimal? td_totdocv
		{
			get { return _td_totdocv; }
			set { _td_totdocv = value; }
		}

		public decimal? td_totmerce
		{
			get { return _td_totmerce; }
			set { _td_totmerce = value; }
		}

		public decimal? td_totmercev
		{
			get { return _td_totmercev; }
			set { _td_totmercev = value; }
		}

		public decimal? td_totlordo
		{
			get { return _td_totlordo; }
			set { _td_totlordo = value; }
		}

		public decimal? td_totlordov
		{
			get { return _td_totlordov; }
			set { _td_totlordov = value; }
		}

		public int? td_commeca
		{
			get { return _td_commeca; }
			set { _td_commeca = value; }
		}

		public string td_subcommeca
		{
			get { return _td_subcommeca; }
			set { _td_subcommeca = value; }
		}

		public decimal? td_codcena
		{
			get { return _td_codcena; }
			set { _td_codcena = value; }
		}

		public int? td_abi
		{
			get { return _td_abi; }
			set { _td_abi = value; }
		}

		public int? td_cab
		{
			get { return _td_cab; }
			set { _td_cab = value; }
		}

		public string td_blocco
		{
			get { return _td_blocco; }
			set { _td_blocco = value; }
		}

		public string td_confermato
		{
			get { return _td_confermato; }
			set { _td_confermato = value; }
		}

		public string td_rilasciato
		{
			get { return _td_rilasciato; }
			set { _td_rilasciato = value; }
		}

		public string td_aperto
		{
			get { return _td_aperto; }
			set { _td_aperto = value; }
		}

		public short? td_magimp
		{
			get { return _td_magimp; }
			set { _td_magimp = value; }
		}

		/// <summary>
		/// td_banc1 and td_banc2 each allow 35 characters in Verifica and GetLength, and both have
		/// no constructor default.
		/// </summary>
		public string td_banc1
		{
			get { return _td_banc1; }
			set { _td_banc1 = value; }
		}

		public string td_banc2
		{
			get { return _td_banc2; }
			set { _td_banc2 = value; }
		}

		public string td_sospeso
		{
			get { return _td_sospeso; }
			set { _td_sospeso = value; }
		}

		public string td_soloasa
		{
			get { return _td_soloasa; }
			set { _td_soloasa = value; }
		}

		public DateTime? td_ultagg
		{
			get { return _td_ultagg; }
			set { _td_ultagg = value; }
		}
		
		/// <summary>
		/// The string twin of td_ultagg. Because the constructor seeds td_ultagg, this getter
		/// formats 1900-01-01 on a new object rather than a null.
		/// </summary>
		public string td_ultagg_Str
		{
			get { return TnetConvert.ToDataString(_td_ultagg); }
			set { _td_ultagg = TnetConvert.ToDatetimeOrNull(value); }
		}

		public short? td_vettor2
		{
			get { return _td_vettor2; }
			set { _td_vettor2 = value; }
		}

		public decimal? td_bolliv
		{
			get { return _td_bolliv; }
			set { _td_bolliv = value; }
		}

		public decimal? td_speincv
		{
			get { return _td_speincv; }
			set { _td_speincv = value; }
		}

		public decimal? td_pagatov
		{
			get { return _td_pagatov; }
			set { _td_pagatov = value; }
		}

		public decimal? td_abbuonov
		{
			get { return _td_abbuonov; }
			set { _td_abbuonov = value; }
		}

		public decimal? td_totomagv
		{
			get { return _td_totomagv; }
			set { _td_totomagv = value; }
		}

		public int? td_ccambiati
		{
			get { return _td_ccambiati; }
			set { _td_ccambiati = value; }
		}

		public decimal? td_speimb
		{
			get { return _td_speimb; }
			set { _td_speimb = value; }
		}

		public decimal? td_speimbv
		{
			get { return _td_speimbv; }
			set { _td_speimbv = value; }
		}

		public short? td_codbanc
		{
			get { return _td_codbanc; }
			set { _td_codbanc = value; }
		}

		public string td_opnome
		{
			get { return _td_opnome; }
			set { _td_opnome = value; }
		}

		public short? td_annotco
		{
			get { return _td_annotco; }
			set { _td_annotco = value; }
		}

		public short? td_codstag
		{
			get { return _td_codstag; }
			set { _td_codstag = value; }
		}

		public string td_codcfam
		{
			get { return _td_codcfam; }
			set { _td_codcfam = value; }
		}

		public int? td_codchia
		{
			get { return _td_codchia; }
			set { _td_codchia = value; }
		}

		public int? td_codattp
		{
			get { return _td_codattp; }
			set { _td_codattp = value; }
		}

		public int? td_contfatt
		{
			get { return _td_contfatt; }
			set { _td_contfatt = value; }
		}

		/// <summary>
		/// A non-nullable view of td_conto. The nullable value is boxed into
		/// Convert.ToInt32(object), which returns 0 for a null reference, so a missing value reads
		/// as 0. The catch returns 0 as well if the conversion throws. Through this property,
		/// callers cannot tell a NULL from a stored 0.
		/// </summary>
		public int NN_td_conto
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_conto);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// The same pattern for a short: a null td_anno reaches Convert.ToInt16(object) as null and
		/// yields 0. Every NN_ getter for a short field follows this shape.
		/// </summary>
		public short NN_td_anno
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_anno);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_numord
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_numord);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// The date variant. A null _td_datord reaches Convert.ToDateTime(object) as null, which
		/// returns DateTime.MinValue (1 January of year 1), not 1900. The 1900-01-01 value comes
		/// only from the catch, when the conversion throws. A new object still reads 1900-01-01
		/// here, because the constructor stores that date in the field.
		/// </summary>
		public DateTime NN_td_datord
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_td_datord);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		public short NN_td_tipobf
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_tipobf);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// td_datcons has no constructor default. On a new object, or on a row with NULL in this
		/// column, the result is therefore DateTime.MinValue from Convert.ToDateTime(null), not the
		/// 1900-01-01 of the catch branch.
		/// </summary>
		public DateTime NN_td_datcons
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_td_datcons);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		public short NN_td_codpaga
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codpaga);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// As with td_datcons, a null td_datapag yields DateTime.MinValue. The catch date is
		/// returned only if the conversion throws.
		/// </summary>
		public DateTime NN_td_datapag
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_td_datapag);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		public short NN_td_codagen
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codagen);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_listino
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_listino);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_controp
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_controp);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// The decimal variant. Convert.ToDecimal(object) returns 0 for a null reference, so null
		/// and zero read the same, and the catch also yields 0. The other decimal NN_ getters work
		/// the same way.
		/// </summary>
		public decimal NN_td_scont1
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_scont1);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_scont2
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_scont2);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_scopag
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_scopag);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_magaz
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_magaz);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_magaz2
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_magaz2);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_bolli
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_bolli);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_speinc
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_speinc);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_speacc
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_speacc);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_speaccv
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_speaccv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_valuta
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_valuta);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_cambio
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_cambio);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_vettor
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_vettor);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_totcoll
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_totcoll);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_caustra
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_caustra);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_coddest
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_coddest);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_coddest2
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_coddest2);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_codese
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codese);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_codagen2
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codagen2);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_peso
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_peso);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_pesonetto
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_pesonetto);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_codaspe
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codaspe);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_annpar
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_annpar);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_numpar
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_numpar);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// td_datpar is also left null by the constructor. This getter returns DateTime.MinValue
		/// for a new object or a NULL column.
		/// </summary>
		public DateTime NN_td_datpar
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_td_datpar);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		public decimal NN_td_impprov
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_impprov);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totprov
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totprov);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totprov2
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totprov2);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_pagato
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_pagato);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_abbuono
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_abbuono);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totomag
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totomag);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totdoc
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totdoc);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totdocv
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totdocv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totmerce
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totmerce);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totmercev
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totmercev);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totlordo
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totlordo);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totlordov
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totlordov);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_commeca
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_commeca);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// td_codcena is held as decimal in the object even though AddParameters sends it as Float.
		/// This getter reads the decimal field, with 0 for null.
		/// </summary>
		public decimal NN_td_codcena
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_codcena);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_abi
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_abi);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_cab
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_cab);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_magimp
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_magimp);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// td_ultagg is seeded to 1900-01-01 by the constructor. After a load in which the column
		/// is NULL, that default remains, because GetByReaderRow skips NULL columns, so this getter
		/// keeps returning 1900-01-01.
		/// </summary>
		public DateTime NN_td_ultagg
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_td_ultagg);
				}
				catch
				{
					return new DateTime(1900,1,1);
				}
			}
		}

		public short NN_td_vettor2
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_vettor2);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_bolliv
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_bolliv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_speincv
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_speincv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_pagatov
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_pagatov);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_abbuonov
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_abbuonov);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_totomagv
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_totomagv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_ccambiati
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_ccambiati);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_speimb
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_speimb);
				}
				catch
				{
					return 0;
				}
			}
		}

		public decimal NN_td_speimbv
		{
			get
			{
				try
				{
					return Convert.ToDecimal(_td_speimbv);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_codbanc
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codbanc);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_annotco
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_annotco);
				}
				catch
				{
					return 0;
				}
			}
		}

		public short NN_td_codstag
		{
			get
			{
				try
				{
					return Convert.ToInt16(_td_codstag);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_codchia
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_codchia);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_codattp
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_codattp);
				}
				catch
				{
					return 0;
				}
			}
		}

		public int NN_td_contfatt
		{
			get
			{
				try
				{
					return Convert.ToInt32(_td_contfatt);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Chooses between insert and update. It is set true in the constructor and false at the
		/// end of GetByReaderRow. Insert, Update and Delete leave it unchanged, so after inserting
		/// a new object the caller must set IsNew to false if a later Save should update instead of
		/// inserting again.
		/// </summary>
		private bool _IsNew;
		
		/// <summary>
		/// The setter is public, so callers can change the branch Save takes. Setting it false on a
		/// hand-built object whose key fields are filled makes Save run UPDATE on that key.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		
		/// <summary>
		/// Builds one object from the reader's current row. It starts from a constructed instance,
		/// so the defaults are in place and IsNew is true until the last step. Each column is
		/// copied through its property only when it is not DBNull. A NULL column therefore keeps
		/// the constructor default (td_flevas stays "N", td_conto stays 0), or stays null where the
		/// constructor sets nothing (td_datcons, td_note). Every listed column must be present in
		/// the result set, because the reader's name indexer throws for a missing column name.
		/// </summary>
		private static testord GetByReaderRow(SqlDataReader rd)
		{
			testord rec = new testord();
			
			// Each column is read twice through the name indexer: once for the DBNull test and
			// once for the conversion. The value is taken from the same current row both times.
			if (rd["codditt"] != System.DBNull.Value)
			{
				rec.codditt = Convert.ToString(rd["codditt"]);
			}

			if (rd["td_conto"] != System.DBNull.Value)
			{
				// Convert.ToInt32 accepts any numeric column type but throws OverflowException
				// when the stored value does not fit in an int. The Int16 conversions used for the
				// short fields throw the same way for values outside the short range.
				rec.td_conto = Convert.ToInt32(rd["td_conto"]);
			}

			if (rd["td_tipork"] != System.DBNull.Value)
			{
				rec.td_tipork = Convert.ToString(rd["td_tipork"]);
			}

			if (rd["td_anno"] != System.DBNull.Value)
			{
				rec.td_anno = Convert.ToInt16(rd["td_anno"]);
			}

			if (rd["td_serie"] != System.DBNull.Value)
			{
				rec.td_serie = Convert.ToString(rd["td_serie"]);
			}

			if (rd["td_numord"] != System.DBNull.Value)
			{
				rec.td_numord = Convert.ToInt32(rd["td_numord"]);
			}

			if (rd["td_datord"] != System.DBNull.Value)
			{
				// Convert.ToDateTime returns a boxed DateTime unchanged. Only a string column
				// would be parsed, and then with the current culture.
				rec.td_datord = Convert.ToDateTime(rd["td_datord"]);
			}

			if (rd["td_riferim"] != System.DBNull.Value)
			{
				rec.td_riferim = Convert.ToString(rd["td_riferim"]);
			}

			if (rd["td_tipobf"] != System.DBNull.Value)
			{
				rec.td_tipobf = Convert.ToInt16(rd["td_tipobf"]);
			}

			if (rd["td_datcons"] != System.DBNull.Value)
			{
				rec.td_datcons = Convert.ToDateTime(rd["td_datcons"]);
			}

			if (rd["td_codpaga"] != System.DBNull.Value)
			{
				rec.td_codpaga = Convert.ToInt16(rd["td_codpaga"]);
			}

			if (rd["td_datapag"] != System.DBNull.Value)
			{
				rec.td_datapag = Convert.ToDateTime(rd["td_datapag"]);
			}

			if (rd["td_codagen"] != System.DBNull.Value)
			{
				rec.td_codagen = Convert.ToInt16(rd["td_codagen"]);
			}

			if (rd["td_listino"] != System.DBNull.Value)
			{
				rec.td_listino = Convert.ToInt16(rd["td_listino"]);
			}

			if (rd["td_controp"] != System.DBNull.Value)
			{
				rec.td_controp = Convert.ToInt16(rd["td_controp"]);
			}

			if (rd["td_scont1"] != System.DBNull.Value)
			{
				// Convert.ToDecimal also accepts a float column. The value read from a Float
				// column is converted to decimal here and sent back as Float by AddParameters.
				rec.td_scont1 = Convert.ToDecimal(rd["td_scont1"]);
			}

			if (rd["td_scont2"] != System.DBNull.Value)
			{
				rec.td_scont2 = Convert.ToDecimal(rd["td_scont2"]);
			}

			if (rd["td_scopag"] != System.DBNull.Value)
			{
				rec.td_scopag = Convert.ToDecimal(rd["td_scopag"]);
			}

			if (rd["td_magaz"] != System.DBNull.Value)
			{
				rec.td_magaz = Convert.ToInt16(rd["td_magaz"]);
			}

			if (rd["td_magaz2"] != System.DBNull.Value)
			{
				rec.td_magaz2 = Convert.ToInt16(rd["td_magaz2"]);
			}

			if (rd["td_bolli"] != System.DBNull.Value)
			{
				rec.td_bolli = Convert.ToDecimal(rd["td_bolli"]);
			}

			if (rd["td_speinc"] != System.DBNull.Value)
			{
				rec.td_speinc = Convert.ToDecimal(rd["td_speinc"]);
			}

			if (rd["td_speacc"] != System.DBNull.Value)
			{
				rec.td_speacc = Convert.ToDecimal(rd["td_speacc"]);
			}

			if (rd["td_speaccv"] != System.DBNull.Value)
			{
				rec.td_speaccv = Convert.ToDecimal(rd["td_speaccv"]);
			}

			if (rd["td_valuta"] != System.DBNull.Value)
			{
				rec.td_valuta = Convert.ToInt16(rd["td_valuta"]);
			}

			if (rd["td_cambio"] != System.DBNull.Value)
			{
				rec.td_cambio = Convert.ToDecimal(rd["td_cambio"]);
			}

			if (rd["td_scorpo"] != System.DBNull.Value)
			{
				rec.td_scorpo = Convert.ToString(rd["td_scorpo"]);
			}

			if (rd["td_acuradi"] != System.DBNull.Value)
			{
				rec.td_acuradi = Convert.ToString(rd["td_acuradi"]);
			}

			if (rd["td_vettor"] != System.DBNull.Value)
			{
				rec.td_vettor = Convert.ToInt16(rd["td_vettor"]);
			}

			if (rd["td_totcoll"] != System.DBNull.Value)
			{
				rec.td_totcoll = Convert.ToInt32(rd["td_totcoll"]);
			}

			if (rd["td_caustra"] != System.DBNull.Value)
			{
				rec.td_caustra = Convert.ToInt16(rd["td_caustra"]);
			}

			if (rd["td_note"] != System.DBNull.Value)
			{
				rec.td_note = Convert.ToString(rd["td_note"]);
			}

			if (rd["td_flevas"] != System.DBNull.Value)
			{
				rec.td_flevas = Convert.ToString(rd["td_flevas"]);
			}

			if (rd["td_flstam"] != System.DBNull.Value)
			{
				rec.td_flstam = Convert.ToString(rd["td_flstam"]);
			}

			if (rd["td_porto"] != System.DBNull.Value)
			{
				rec.td_porto = Convert.ToString(rd["td_porto"]);
			}

			if (rd["td_coddest"] != System.DBNull.Value)
			{
				rec.td_coddest = Convert.ToInt32(rd["td_coddest"]);
			}

			if (rd["td_coddest2"] != System.DBNull.Value)
			{
				rec.td_coddest2 = Convert.ToInt32(rd["td_coddest2"]);
			}

			if (rd["td_codese"] != System.DBNull.Value)
			{
				rec.td_codese = Convert.ToInt16(rd["td_codese"]);
			}

			if (rd["td_codagen2"] != System.DBNull.Value)
			{
				rec.td_codagen2 = Convert.ToInt16(rd["td_codagen2"]);
			}

			if (rd["td_peso"] != System.DBNull.Value)
			{
				rec.td_peso = Convert.ToDecimal(rd["td_peso"]);
			}

			if (rd["td_pesonetto"] != System.DBNull.Value)
			{
				rec.td_pesonetto = Convert.ToDecimal(rd["td_pesonetto"]);
			}

			if (rd["td_codaspe"] != System.DBNull.Value)
			{
				rec.td_codaspe = Convert.ToInt16(rd["td_codaspe"]);
			}

			if (rd["td_aspetto"] != System.DBNull.Value)
			{
				rec.td_aspetto = Convert.ToString(rd["td_aspetto"]);
			}

			if (rd["td_annpar"] != System.DBNull.Value)
			{
				rec.td_annpar = Convert.ToInt16(rd["td_annpar"]);
			}

			if (rd["td_alfpar"] != System.DBNull.Value)
			{
				rec.td_alfpar = Convert.ToString(rd["td_alfpar"]);
			}

			if (rd["td_numpar"] != System.DBNull.Value)
			{
				rec.td_numpar = Convert.ToInt32(rd["td_numpar"]);
			}

			if (rd["td_datpar"] != System.DBNull.Value)
			{
				rec.td_datpar = Convert.ToDateTime(rd["td_datpar"]);
			}

			if (rd["td_flspinc"] != System.DBNull.Value)
			{
				rec.td_flspinc = Convert.ToString(rd["td_flspinc"]);
			}

			if (rd["td_flboll"] != System.DBNull.Value)
			{
				rec.td_flboll = Convert.ToString(rd["td_flboll"]);
			}

			if (rd["td_impprov"] != System.DBNull.Value)
			{
				rec.td_impprov = Convert.ToDecimal(rd["td_impprov"]);
			}

			if (rd["td_totprov"] != System.DBNull.Value)
			{
				rec.td_totprov = Convert.ToDecimal(rd["td_totprov"]);
			}

			if (rd["td_totprov2"] != System.DBNull.Value)
			{
				rec.td_totprov2 = Convert.ToDecimal(rd["td_totprov2"]);
			}

			if (rd["td_pagato"] != System.DBNull.Value)
			{
				rec.td_pagato = Convert.ToDecimal(rd["td_pagato"]);
			}

			if (rd["td_abbuono"] != System.DBNull.Value)
			{
				rec.td_abbuono = Convert.ToDecimal(rd["td_abbuono"]);
			}

			if (rd["td_totomag"] != System.DBNull.Value)
			{
				rec.td_totomag = Convert.ToDecimal(rd["td_totomag"]);
			}

			if (rd["td_totdoc"] != System.DBNull.Value)
			{
				rec.td_totdoc = Convert.ToDecimal(rd["td_totdoc"]);
			}

			if (rd["td_totdocv"] != System.DBNull.Value)
			{
				rec.td_totdocv = Convert.ToDecimal(rd["td_totdocv"]);
			}

			if (rd["td_totmerce"] != System.DBNull.Value)
			{
				rec.td_totmerce = Convert.ToDecimal(rd["td_totmerce"]);
			}

			if (rd["td_totmercev"] != System.DBNull.Value)
			{
				rec.td_totmercev = Convert.ToDecimal(rd["td_totmercev"]);
			}

			if (rd["td_totlordo"] != System.DBNull.Value)
			{
				rec.td_totlordo = Convert.ToDecimal(rd["td_totlordo"]);
			}

			if (rd["td_totlordov"] != System.DBNull.Value)
			{
				rec.td_totlordov = Convert.ToDecimal(rd["td_totlordov"]);
			}

			if (rd["td_commeca"] != System.DBNull.Value)
			{
				rec.td_commeca = Convert.ToInt32(rd["td_commeca"]);
			}

			if (rd["td_subcommeca"] != System.DBNull.Value)
			{
				rec.td_subcommeca = Convert.ToString(rd["td_subcommeca"]);
			}

			if (rd["td_codcena"] != System.DBNull.Value)
			{
				rec.td_codcena = Convert.ToDecimal(rd["td_codcena"]);
			}

			if (rd["td_abi"] != System.DBNull.Value)
			{
				rec.td_abi = Convert.ToInt32(rd["td_abi"]);
			}

			if (rd["td_cab"] != System.DBNull.Value)
			{
				rec.td_cab = Convert.ToInt32(rd["td_cab"]);
			}

			if (rd["td_blocco"] != System.DBNull.Value)
			{
				rec.td_blocco = Convert.ToString(rd["td_blocco"]);
			}

			if (rd["td_confermato"] != System.DBNull.Value)
			{
				rec.td_confermato = Convert.ToString(rd["td_confermato"]);
			}

			if (rd["td_rilasciato"] != System.DBNull.Value)
			{
				rec.td_rilasciato = Convert.ToString(rd["td_rilasciato"]);
			}

			if (rd["td_aperto"] != System.DBNull.Value)
			{
				rec.td_aperto = Convert.ToString(rd["td_aperto"]);
			}

			if (rd["td_magimp"] != System.DBNull.Value)
			{
				rec.td_magimp = Convert.ToInt16(rd["td_magimp"]);
			}

			if (rd["td_banc1"] != System.DBNull.Value)
			{
				rec.td_banc1 = Convert.ToString(rd["td_banc1"]);
			}

			if (rd["td_banc2"] != System.DBNull.Value)
			{
				rec.td_banc2 = Convert.ToString(rd["td_banc2"]);
			}

			if (rd["td_sospeso"] != System.DBNull.Value)
			{
				rec.td_sospeso = Convert.ToString(rd["td_sospeso"]);
			}

			if (rd["td_soloasa"] != System.DBNull.Value)
			{
				rec.td_soloasa = Convert.ToString(rd["td_soloasa"]);
			}

			if (rd["td_ultagg"] != System.DBNull.Value)
			{
				rec.td_ultagg = Convert.ToDateTime(rd["td_ultagg"]);
			}

			if (rd["td_vettor2"] != System.DBNull.Value)
			{
				rec.td_vettor2 = Convert.ToInt16(rd["td_vettor2"]);
			}

			if (rd["td_bolliv"] != System.DBNull.Value)
			{
				rec.td_bolliv = Convert.ToDecimal(rd["td_bolliv"]);
			}

			if (rd["td_speincv"] != System.DBNull.Value)
			{
				rec.td_speincv = Convert.ToDecimal(rd["td_speincv"]);
			}

			if (rd["td_pagatov"] != System.DBNull.Value)
			{
				rec.td_pagatov = Convert.ToDecimal(rd["td_pagatov"]);
			}

			if (rd["td_abbuonov"] != System.DBNull.Value)
			{
				rec.td_abbuonov = Convert.ToDecimal(rd["td_abbuonov"]);
			}

			if (rd["td_totomagv"] != System.DBNull.Value)
			{
				rec.td_totomagv = Convert.ToDecimal(rd["td_totomagv"]);
			}

			if (rd["td_ccambiati"] != System.DBNull.Value)
			{
				rec.td_ccambiati = Convert.ToInt32(rd["td_ccambiati"]);
			}

			if (rd["td_speimb"] != System.DBNull.Value)
			{
				rec.td_speimb = Convert.ToDecimal(rd["td_speimb"]);
			}

			if (rd["td_speimbv"] != System.DBNull.Value)
			{
				rec.td_speimbv = Convert.ToDecimal(rd["td_speimbv"]);
			}

			if (rd["td_codbanc"] != System.DBNull.Value)
			{
				rec.td_codbanc = Convert.ToInt16(rd["td_codbanc"]);
			}

			if (rd["td_opnome"] != System.DBNull.Value)
			{
				rec.td_opnome = Convert.ToString(rd["td_opnome"]);
			}

			if (rd["td_annotco"] != System.DBNull.Value)
			{
				rec.td_annotco = Convert.ToInt16(rd["td_annotco"]);
			}

			if (rd["td_codstag"] != System.DBNull.Value)
			{
				rec.td_codstag = Convert.ToInt16(rd["td_codstag"]);
			}

			if (rd["td_codcfam"] != System.DBNull.Value)
			{
				rec.td_codcfam = Convert.ToString(rd["td_codcfam"]);
			}

			if (rd["td_codchia"] != System.DBNull.Value)
			{
				rec.td_codchia = Convert.ToInt32(rd["td_codchia"]);
			}

			if (rd["td_codattp"] != System.DBNull.Value)
			{
				rec.td_codattp = Convert.ToInt32(rd["td_codattp"]);
			}

			if (rd["td_contfatt"] != System.DBNull.Value)
			{
				rec.td_contfatt = Convert.ToInt32(rd["td_contfatt"]);
			}

			
			// Marks the result as loaded, so that Save and GetSaveCommand produce an UPDATE keyed
			// on the values just read.
			rec.IsNew = false;
			return rec;
		}
		
		#region static
		
		#region Generated Select Methods
		
		/// <summary>
		/// Reads every row of testord through GetByDataReader on the default connection string. The
		/// whole table is built into objects and held in the collection at once.
		/// </summary>
		public static testord_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM testord ");
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		/// Appends the caller's column list to ORDER BY as text, after VerificaOrdinamento has
		/// checked it. A list that fails the check throws ArgumentException before any connection
		/// is opened. Example: "td_anno DESC, td_numord" passes and produces ORDER BY td_anno DESC,
		/// td_numord.
		/// </summary>
		public static testord_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM testord ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}
		
		/// <summary>
		/// Runs the same query as GetAllCollection but returns the DataTable from
		/// TnetSql.ExecuteReader. The rows do not pass through GetByReaderRow, so the constructor
		/// defaults are not applied to NULL columns.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM testord");
		}
		
		/// <summary>
		/// The DataTable counterpart of GetAllCollection_Ord. The order list goes through the same
		/// VerificaOrdinamento check before it is appended.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM testord ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		
		/// <summary>
		/// Accetta solo elenchi di colonne con ASC/DESC opzionale per la clausola ORDER BY
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null or empty list is returned unchanged, without any check.
			if (string.IsNullOrEmpty(ColsOrder)) return ColsOrder;
			// Each comma-separated item is tested on its own, so no item can contain a comma.
			// Spaces around an item are accepted by the pattern.
			foreach (string col in ColsOrder.Split(','))
			{
				// An item must be a single run of letters, digits, underscores, dots or square
				// brackets, optionally followed by whitespace and ASC or DESC in any case. For
				// example "dbo.testord.td_anno asc" and "[td_numord]" pass, while "td_anno + 1"
				// and "LEN(td_note)" fail. The exception message quotes the whole list.
				if (!Regex.IsMatch(col, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase))
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
			}
			// The original string is returned untouched, spacing included, so the SQL receives
			// exactly what the caller passed.
			return ColsOrder;
		}
		
		/// <summary>
		/// Esegue una query in modalitŕ ESTESA e NON BUFFERED
		/// (le righe vengono lette dopo una ad una, quindi č pi¨
		/// IO intensive ma' meno  Mem0ry intensive.)
		/// </summary>
		/// <remarks>
		/// Utilizza Sempre il Pool delle connessioni.
		/// </remarks>
		public static testord_Collection GetByDataReader(SqlCommand cmd)
		{
			// Runs cmd on a new connection built from TnetSql.ConnectionString, replacing any
			// connection already set on cmd, and turns each row into an object through
			// GetByReaderRow. The command must return every testord column by name. It may also
			// return an int column named totaleRigheQuery, which carries a total used for paging.
			testord_Collection coll = new testord_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			// The connection is opened before the try block. A failure to open therefore
			// propagates as the original exception rather than the wrapped one below, and the
			// finally block is not reached for it.
			cn.Open();
			// This flag limits the paging-column lookup to the first row. Later rows are not
			// checked for it.
			bool primaRiga = true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if(primaRiga)
					{
						//prova a vedere se c'e' la colonna con il totale record 
						primaRiga=false;
						try
						{
							// The indexer throws for an absent column, and the cast throws if the
							// value is not a boxed int, for example a bigint or a NULL. In either
							// case the empty catch leaves TotaleRighePerPaginazione unset and
							// reading continues.
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
							//è una query che non supporta la paginazione
						}
					}
					// Rows are added in the order the reader yields them, so any ORDER BY in cmd
					// carries over into the collection.
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both handlers rethrow a plain Exception with the same message and the original
				// exception as InnerException. Callers looking for SqlException details must
				// inspect InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Closes the reader before the connection. This runs on success and on failure
				// alike, so the connection is released even when reading or converting a row
				// throws.
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close(); cn.Dispose();
			}
			// An empty result returns an empty collection, not null.
			return coll;
		}
		
		/// <summary>
		/// Looks up one row by its five key values through testord_Query, passing each value to
		/// AddWhereUguale as an object, with no conversion here. It returns the first object in the
		/// collection, or null when nothing matched. If several rows matched, only the first, in
		/// the collection's order, is returned, and the rest are dropped.
		/// </summary>
		public static testord GetByPk(
		object par_codditt
		,       object par_td_tipork
		,       object par_td_anno
		,       object par_td_serie
		,       object par_td_numord
		)
		{
			testord_Query qry = new testord_Query();
			qry.AddWhereUguale("codditt", par_codditt);
			qry.AddWhereUguale("td_tipork", par_td_tipork);
			qry.AddWhereUguale("td_anno", par_td_anno);
			qry.AddWhereUguale("td_serie", par_td_serie);
			qry.AddWhereUguale("td_numord", par_td_numord);
			testord_Collection coll = qry.GetCollection();
			// The loop returns on its first element, so it acts as "first or null". An empty
			// collection falls through to the null below.
			foreach(testord rec in coll)
			{
				return rec;
			}
			return null;
		}
		
		
		/// <summary>
		/// Adds one parameter per field, named @ followed by the column name, for both the INSERT
		/// and UPDATE text. A null field becomes DBNull.Value, because a parameter whose Value is
		/// null counts as not supplied. SqlDbType is set after construction, so it replaces the
		/// type the constructor infers from the value. UPDATE references every parameter, the key
		/// ones in its WHERE clause, so one set serves both commands.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			// A key column. Its parameter, together with the other four key parameters, is also
			// what the UPDATE WHERE clause compares against.
			if (_codditt == null)
			param = new SqlParameter("@codditt", System.DBNull.Value);
			else
			param = new SqlParameter("@codditt", _codditt);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_conto == null)
			param = new SqlParameter("@td_conto", System.DBNull.Value);
			else
			param = new SqlParameter("@td_conto", _td_conto);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_tipork == null)
			param = new SqlParameter("@td_tipork", System.DBNull.Value);
			else
			param = new SqlParameter("@td_tipork", _td_tipork);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_anno == null)
			param = new SqlParameter("@td_anno", System.DBNull.Value);
			else
			param = new SqlParameter("@td_anno", _td_anno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_serie == null)
			param = new SqlParameter("@td_serie", System.DBNull.Value);
			else
			param = new SqlParameter("@td_serie", _td_serie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_numord == null)
			param = new SqlParameter("@td_numord", System.DBNull.Value);
			else
			param = new SqlParameter("@td_numord", _td_numord);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_datord == null)
			param = new SqlParameter("@td_datord", System.DBNull.Value);
			else
			param = new SqlParameter("@td_datord", _td_datord);
			// Dates go as SqlDbType.DateTime, whose range starts in 1753. The 1900-01-01 default
			// fits, but DateTime.MinValue, which the NN_ date getters can return, would be
			// rejected by the server if assigned back into one of these fields.
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			if (_td_riferim == null)
			param = new SqlParameter("@td_riferim", System.DBNull.Value);
			else
			param = new SqlParameter("@td_riferim", _td_riferim);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_tipobf == null)
			param = new SqlParameter("@td_tipobf", System.DBNull.Value);
			else
			param = new SqlParameter("@td_tipobf", _td_tipobf);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_datcons == null)
			param = new SqlParameter("@td_datcons", System.DBNull.Value);
			else
			param = new SqlParameter("@td_datcons", _td_datcons);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			if (_td_codpaga == null)
			param = new SqlParameter("@td_codpaga", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codpaga", _td_codpaga);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_datapag == null)
			param = new SqlParameter("@td_datapag", System.DBNull.Value);
			else
			param = new SqlParameter("@td_datapag", _td_datapag);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			if (_td_codagen == null)
			param = new SqlParameter("@td_codagen", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codagen", _td_codagen);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_listino == null)
			param = new SqlParameter("@td_listino", System.DBNull.Value);
			else
			param = new SqlParameter("@td_listino", _td_listino);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_controp == null)
			param = new SqlParameter("@td_controp", System.DBNull.Value);
			else
			param = new SqlParameter("@td_controp", _td_controp);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_scont1 == null)
			param = new SqlParameter("@td_scont1", System.DBNull.Value);
			else
			param = new SqlParameter("@td_scont1", _td_scont1);
			// td_scont1, td_scont2, td_scopag, td_cambio, td_peso, td_pesonetto and td_codcena are
			// sent as Float, while the other decimal fields use Decimal. A change to a column's
			// SQL type has to be mirrored here by hand.
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_scont2 == null)
			param = new SqlParameter("@td_scont2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_scont2", _td_scont2);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_scopag == null)
			param = new SqlParameter("@td_scopag", System.DBNull.Value);
			else
			param = new SqlParameter("@td_scopag", _td_scopag);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_magaz == null)
			param = new SqlParameter("@td_magaz", System.DBNull.Value);
			else
			param = new SqlParameter("@td_magaz", _td_magaz);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_magaz2 == null)
			param = new SqlParameter("@td_magaz2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_magaz2", _td_magaz2);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_bolli == null)
			param = new SqlParameter("@td_bolli", System.DBNull.Value);
			else
			param = new SqlParameter("@td_bolli", _td_bolli);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_speinc == null)
			param = new SqlParameter("@td_speinc", System.DBNull.Value);
			else
			param = new SqlParameter("@td_speinc", _td_speinc);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_speacc == null)
			param = new SqlParameter("@td_speacc", System.DBNull.Value);
			else
			param = new SqlParameter("@td_speacc", _td_speacc);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_speaccv == null)
			param = new SqlParameter("@td_speaccv", System.DBNull.Value);
			else
			param = new SqlParameter("@td_speaccv", _td_speaccv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_valuta == null)
			param = new SqlParameter("@td_valuta", System.DBNull.Value);
			else
			param = new SqlParameter("@td_valuta", _td_valuta);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_cambio == null)
			param = new SqlParameter("@td_cambio", System.DBNull.Value);
			else
			param = new SqlParameter("@td_cambio", _td_cambio);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_scorpo == null)
			param = new SqlParameter("@td_scorpo", System.DBNull.Value);
			else
			param = new SqlParameter("@td_scorpo", _td_scorpo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_acuradi == null)
			param = new SqlParameter("@td_acuradi", System.DBNull.Value);
			else
			param = new SqlParameter("@td_acuradi", _td_acuradi);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_vettor == null)
			param = new SqlParameter("@td_vettor", System.DBNull.Value);
			else
			param = new SqlParameter("@td_vettor", _td_vettor);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_totcoll == null)
			param = new SqlParameter("@td_totcoll", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totcoll", _td_totcoll);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_caustra == null)
			param = new SqlParameter("@td_caustra", System.DBNull.Value);
			else
			param = new SqlParameter("@td_caustra", _td_caustra);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_note == null)
			param = new SqlParameter("@td_note", System.DBNull.Value);
			else
			param = new SqlParameter("@td_note", _td_note);
			// td_note goes as Text, the only parameter of that type. No length check runs on it
			// before sending.
			param.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(param);
			
			if (_td_flevas == null)
			param = new SqlParameter("@td_flevas", System.DBNull.Value);
			else
			param = new SqlParameter("@td_flevas", _td_flevas);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_flstam == null)
			param = new SqlParameter("@td_flstam", System.DBNull.Value);
			else
			param = new SqlParameter("@td_flstam", _td_flstam);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_porto == null)
			param = new SqlParameter("@td_porto", System.DBNull.Value);
			else
			param = new SqlParameter("@td_porto", _td_porto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_coddest == null)
			param = new SqlParameter("@td_coddest", System.DBNull.Value);
			else
			param = new SqlParameter("@td_coddest", _td_coddest);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_coddest2 == null)
			param = new SqlParameter("@td_coddest2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_coddest2", _td_coddest2);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_codese == null)
			param = new SqlParameter("@td_codese", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codese", _td_codese);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_codagen2 == null)
			param = new SqlParameter("@td_codagen2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codagen2", _td_codagen2);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_peso == null)
			param = new SqlParameter("@td_peso", System.DBNull.Value);
			else
			param = new SqlParameter("@td_peso", _td_peso);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_pesonetto == null)
			param = new SqlParameter("@td_pesonetto", System.DBNull.Value);
			else
			param = new SqlParameter("@td_pesonetto", _td_pesonetto);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_codaspe == null)
			param = new SqlParameter("@td_codaspe", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codaspe", _td_codaspe);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_aspetto == null)
			param = new SqlParameter("@td_aspetto", System.DBNull.Value);
			else
			param = new SqlParameter("@td_aspetto", _td_aspetto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_annpar == null)
			param = new SqlParameter("@td_annpar", System.DBNull.Value);
			else
			param = new SqlParameter("@td_annpar", _td_annpar);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_alfpar == null)
			param = new SqlParameter("@td_alfpar", System.DBNull.Value);
			else
			param = new SqlParameter("@td_alfpar", _td_alfpar);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_numpar == null)
			param = new SqlParameter("@td_numpar", System.DBNull.Value);
			else
			param = new SqlParameter("@td_numpar", _td_numpar);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_datpar == null)
			param = new SqlParameter("@td_datpar", System.DBNull.Value);
			else
			param = new SqlParameter("@td_datpar", _td_datpar);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			if (_td_flspinc == null)
			param = new SqlParameter("@td_flspinc", System.DBNull.Value);
			else
			param = new SqlParameter("@td_flspinc", _td_flspinc);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_flboll == null)
			param = new SqlParameter("@td_flboll", System.DBNull.Value);
			else
			param = new SqlParameter("@td_flboll", _td_flboll);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_impprov == null)
			param = new SqlParameter("@td_impprov", System.DBNull.Value);
			else
			param = new SqlParameter("@td_impprov", _td_impprov);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totprov == null)
			param = new SqlParameter("@td_totprov", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totprov", _td_totprov);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totprov2 == null)
			param = new SqlParameter("@td_totprov2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totprov2", _td_totprov2);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_pagato == null)
			param = new SqlParameter("@td_pagato", System.DBNull.Value);
			else
			param = new SqlParameter("@td_pagato", _td_pagato);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_abbuono == null)
			param = new SqlParameter("@td_abbuono", System.DBNull.Value);
			else
			param = new SqlParameter("@td_abbuono", _td_abbuono);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totomag == null)
			param = new SqlParameter("@td_totomag", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totomag", _td_totomag);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totdoc == null)
			param = new SqlParameter("@td_totdoc", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totdoc", _td_totdoc);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totdocv == null)
			param = new SqlParameter("@td_totdocv", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totdocv", _td_totdocv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totmerce == null)
			param = new SqlParameter("@td_totmerce", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totmerce", _td_totmerce);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totmercev == null)
			param = new SqlParameter("@td_totmercev", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totmercev", _td_totmercev);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totlordo == null)
			param = new SqlParameter("@td_totlordo", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totlordo", _td_totlordo);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totlordov == null)
			param = new SqlParameter("@td_totlordov", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totlordov", _td_totlordov);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_commeca == null)
			param = new SqlParameter("@td_commeca", System.DBNull.Value);
			else
			param = new SqlParameter("@td_commeca", _td_commeca);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_subcommeca == null)
			param = new SqlParameter("@td_subcommeca", System.DBNull.Value);
			else
			param = new SqlParameter("@td_subcommeca", _td_subcommeca);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_codcena == null)
			param = new SqlParameter("@td_codcena", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codcena", _td_codcena);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);
			
			if (_td_abi == null)
			param = new SqlParameter("@td_abi", System.DBNull.Value);
			else
			param = new SqlParameter("@td_abi", _td_abi);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_cab == null)
			param = new SqlParameter("@td_cab", System.DBNull.Value);
			else
			param = new SqlParameter("@td_cab", _td_cab);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_blocco == null)
			param = new SqlParameter("@td_blocco", System.DBNull.Value);
			else
			param = new SqlParameter("@td_blocco", _td_blocco);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_confermato == null)
			param = new SqlParameter("@td_confermato", System.DBNull.Value);
			else
			param = new SqlParameter("@td_confermato", _td_confermato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_rilasciato == null)
			param = new SqlParameter("@td_rilasciato", System.DBNull.Value);
			else
			param = new SqlParameter("@td_rilasciato", _td_rilasciato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_aperto == null)
			param = new SqlParameter("@td_aperto", System.DBNull.Value);
			else
			param = new SqlParameter("@td_aperto", _td_aperto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_magimp == null)
			param = new SqlParameter("@td_magimp", System.DBNull.Value);
			else
			param = new SqlParameter("@td_magimp", _td_magimp);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_banc1 == null)
			param = new SqlParameter("@td_banc1", System.DBNull.Value);
			else
			param = new SqlParameter("@td_banc1", _td_banc1);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_banc2 == null)
			param = new SqlParameter("@td_banc2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_banc2", _td_banc2);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_sospeso == null)
			param = new SqlParameter("@td_sospeso", System.DBNull.Value);
			else
			param = new SqlParameter("@td_sospeso", _td_sospeso);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_soloasa == null)
			param = new SqlParameter("@td_soloasa", System.DBNull.Value);
			else
			param = new SqlParameter("@td_soloasa", _td_soloasa);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_ultagg == null)
			param = new SqlParameter("@td_ultagg", System.DBNull.Value);
			else
			param = new SqlParameter("@td_ultagg", _td_ultagg);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			if (_td_vettor2 == null)
			param = new SqlParameter("@td_vettor2", System.DBNull.Value);
			else
			param = new SqlParameter("@td_vettor2", _td_vettor2);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_bolliv == null)
			param = new SqlParameter("@td_bolliv", System.DBNull.Value);
			else
			param = new SqlParameter("@td_bolliv", _td_bolliv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_speincv == null)
			param = new SqlParameter("@td_speincv", System.DBNull.Value);
			else
			param = new SqlParameter("@td_speincv", _td_speincv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_pagatov == null)
			param = new SqlParameter("@td_pagatov", System.DBNull.Value);
			else
			param = new SqlParameter("@td_pagatov", _td_pagatov);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_abbuonov == null)
			param = new SqlParameter("@td_abbuonov", System.DBNull.Value);
			else
			param = new SqlParameter("@td_abbuonov", _td_abbuonov);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_totomagv == null)
			param = new SqlParameter("@td_totomagv", System.DBNull.Value);
			else
			param = new SqlParameter("@td_totomagv", _td_totomagv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_ccambiati == null)
			param = new SqlParameter("@td_ccambiati", System.DBNull.Value);
			else
			param = new SqlParameter("@td_ccambiati", _td_ccambiati);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_speimb == null)
			param = new SqlParameter("@td_speimb", System.DBNull.Value);
			else
			param = new SqlParameter("@td_speimb", _td_speimb);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_speimbv == null)
			param = new SqlParameter("@td_speimbv", System.DBNull.Value);
			else
			param = new SqlParameter("@td_speimbv", _td_speimbv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);
			
			if (_td_codbanc == null)
			param = new SqlParameter("@td_codbanc", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codbanc", _td_codbanc);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_opnome == null)
			param = new SqlParameter("@td_opnome", System.DBNull.Value);
			else
			param = new SqlParameter("@td_opnome", _td_opnome);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_annotco == null)
			param = new SqlParameter("@td_annotco", System.DBNull.Value);
			else
			param = new SqlParameter("@td_annotco", _td_annotco);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_codstag == null)
			param = new SqlParameter("@td_codstag", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codstag", _td_codstag);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_codcfam == null)
			param = new SqlParameter("@td_codcfam", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codcfam", _td_codcfam);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_codchia == null)
			param = new SqlParameter("@td_codchia", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codchia", _td_codchia);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_codattp == null)
			param = new SqlParameter("@td_codattp", System.DBNull.Value);
			else
			param = new SqlParameter("@td_codattp", _td_codattp);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			if (_td_contfatt == null)
			param = new SqlParameter("@td_contfatt", System.DBNull.Value);
			else
			param = new SqlParameter("@td_contfatt", _td_contfatt);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
		}
		
		/// <summary>
		/// Metodo che restituisce il comando di insert object
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// Runs Verifica first, so an over-long string throws before any parameter is built.
			// The returned command has no connection or transaction attached, so whoever executes
			// it must supply them.
			Verifica();
			
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The column list and the VALUES list follow the same order and name every column,
			// keys included. Adding a column means editing both lists, as well as AddParameters,
			// GetByReaderRow, the fields and the Columns struct.
			cmd.CommandText = "INSERT INTO testord(codditt, td_conto, td_tipork, td_anno, td_serie, td_numord, td_datord, td_riferim, td_tipobf, td_datcons, td_codpaga, td_datapag, td_codagen, td_listino, td_controp, td_scont1, td_scont2, td_scopag, td_magaz, td_magaz2, td_bolli, td_speinc, td_speacc, td_speaccv, td_valuta, td_cambio, td_scorpo, td_acuradi, td_vettor, td_totcoll, td_caustra, td_note, td_flevas, td_flstam, td_porto, td_coddest, td_coddest2, td_codese, td_codagen2, td_peso, td_pesonetto, td_codaspe, td_aspetto, td_annpar, td_alfpar, td_numpar, td_datpar, td_flspinc, td_flboll, td_impprov, td_totprov, td_totprov2, td_pagato, td_abbuono, td_totomag, td_totdoc, td_totdocv, td_totmerce, td_totmercev, td_totlordo, td_totlordov, td_commeca, td_subcommeca, td_codcena, td_abi, td_cab, td_blocco, td_confermato, td_rilasciato, td_aperto, td_magimp, td_banc1, td_banc2, td_sospeso, td_soloasa, td_ultagg, td_vettor2, td_bolliv, td_speincv, td_pagatov, td_abbuonov, td_totomagv, td_ccambiati, td_speimb, td_speimbv, td_codbanc, td_opnome, td_annotco, td_codstag, td_codcfam, td_codchia, td_codattp, td_contfatt) VALUES (@codditt, @td_conto, @td_tipork, @td_anno, @td_serie, @td_numord, @td_datord, @td_riferim, @td_tipobf, @td_datcons, @td_codpaga, @td_datapag, @td_codagen, @td_listino, @td_controp, @td_scont1, @td_scont2, @td_scopag, @td_magaz, @td_magaz2, @td_bolli, @td_speinc, @td_speacc, @td_speaccv, @td_valuta, @td_cambio, @td_scorpo, @td_acuradi, @td_vettor, @td_totcoll, @td_caustra, @td_note, @td_flevas, @td_flstam, @td_porto, @td_coddest, @td_coddest2, @td_codese, @td_codagen2, @td_peso, @td_pesonetto, @td_codaspe, @td_aspetto, @td_annpar, @td_alfpar, @td_numpar, @td_datpar, @td_flspinc, @td_flboll, @td_impprov, @td_totprov, @td_totprov2, @td_pagato, @td_abbuono, @td_totomag, @td_totdoc, @td_totdocv, @td_totmerce, @td_totmercev, @td_totlordo, @td_totlordov, @td_commeca, @td_subcommeca, @td_codcena, @td_abi, @td_cab, @td_blocco, @td_confermato, @td_rilasciato, @td_aperto, @td_magimp, @td_banc1, @td_banc2, @td_sospeso, @td_soloasa, @td_ultagg, @td_vettor2, @td_bolliv, @td_speincv, @td_pagatov, @td_abbuonov, @td_totomagv, @td_ccambiati, @td_speimb, @td_speimbv, @td_codbanc, @td_opnome, @td_annotco, @td_codstag, @td_codcfam, @td_codchia, @td_codattp, @td_contfatt)";
			return cmd;
		}
		
		/// <summary>
		/// Esegue l'insert dell'oggetto
		/// </summary>
		public int Insert()
		{
			// Builds the INSERT and passes it to TnetSql.ExecuteNonQuery, returning that call's
			// int result. IsNew stays true afterwards.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		/// <summary>
		/// Metodo che restituisce il comando di update object
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			// Validates exactly like the insert path, then reuses the full parameter set from
			// AddParameters.
			Verifica();
			
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Sets every non-key column and matches the row on the current values of the five key
			// fields. The WHERE clause uses equality, so a key field holding NULL matches no row
			// under ANSI NULL comparison, and nothing is updated.
			cmd.CommandText = "UPDATE testord SET td_conto = @td_conto, td_datord = @td_datord, td_riferim = @td_riferim, td_tipobf = @td_tipobf, td_datcons = @td_datcons, td_codpaga = @td_codpaga, td_datapag = @td_datapag, td_codagen = @td_codagen, td_listino = @td_listino, td_controp = @td_controp, td_scont1 = @td_scont1, td_scont2 = @td_scont2, td_scopag = @td_scopag, td_magaz = @td_magaz, td_magaz2 = @td_magaz2, td_bolli = @td_bolli, td_speinc = @td_speinc, td_speacc = @td_speacc, td_speaccv = @td_speaccv, td_valuta = @td_valuta, td_cambio = @td_cambio, td_scorpo = @td_scorpo, td_acuradi = @td_acuradi, td_vettor = @td_vettor, td_totcoll = @td_totcoll, td_caustra = @td_caustra, td_note = @td_note, td_flevas = @td_flevas, td_flstam = @td_flstam, td_porto = @td_porto, td_coddest = @td_coddest, td_coddest2 = @td_coddest2, td_codese = @td_codese, td_codagen2 = @td_codagen2, td_peso = @td_peso, td_pesonetto = @td_pesonetto, td_codaspe = @td_codaspe, td_aspetto = @td_aspetto, td_annpar = @td_annpar, td_alfpar = @td_alfpar, td_numpar = @td_numpar, td_datpar = @td_datpar, td_flspinc = @td_flspinc, td_flboll = @td_flboll, td_impprov = @td_impprov, td_totprov = @td_totprov, td_totprov2 = @td_totprov2, td_pagato = @td_pagato, td_abbuono = @td_abbuono, td_totomag = @td_totomag, td_totdoc = @td_totdoc, td_totdocv = @td_totdocv, td_totmerce = @td_totmerce, td_totmercev = @td_totmercev, td_totlordo = @td_totlordo, td_totlordov = @td_totlordov, td_commeca = @td_commeca, td_subcommeca = @td_subcommeca, td_codcena = @td_codcena, td_abi = @td_abi, td_cab = @td_cab, td_blocco = @td_blocco, td_confermato = @td_confermato, td_rilasciato = @td_rilasciato, td_aperto = @td_aperto, td_magimp = @td_magimp, td_banc1 = @td_banc1, td_banc2 = @td_banc2, td_sospeso = @td_sospeso, td_soloasa = @td_soloasa, td_ultagg = @td_ultagg, td_vettor2 = @td_vettor2, td_bolliv = @td_bolliv, td_speincv = @td_speincv, td_pagatov = @td_pagatov, td_abbuonov = @td_abbuonov, td_totomagv = @td_totomagv, td_ccambiati = @td_ccambiati, td_speimb = @td_speimb, td_speimbv = @td_speimbv, td_codbanc = @td_codbanc, td_opnome = @td_opnome, td_annotco = @td_annotco, td_codstag = @td_codstag, td_codcfam = @td_codcfam, td_codchia = @td_codchia, td_codattp = @td_codattp, td_contfatt = @td_contfatt WHERE codditt = @codditt AND td_tipork = @td_tipork AND td_anno = @td_anno AND td_serie = @td_serie AND td_numord = @td_numord";
			return cmd;
		}
		
		/// <summary>
		/// Esegue l'update dell'oggetto
		/// </summary>
		public int Update()
		{
			// Returns the int from TnetSql.ExecuteNonQuery. This method does not check that value,
			// so a key that matches no row is not reported here.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		///<summary>
		///Metodo che restituisce il comando di delete object
		///</summary>
		public SqlCommand GetDeleteCommand()
		{
			// Builds only the five key parameters, with the same null-to-DBNull rule and the same
			// types as AddParameters. Verifica is not run, so key values longer than their limits
			// reach the server unchecked.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			
			if (_codditt == null)
			param = new SqlParameter("@codditt", System.DBNull.Value);
			else
			param = new SqlParameter("@codditt", _codditt);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_tipork == null)
			param = new SqlParameter("@td_tipork", System.DBNull.Value);
			else
			param = new SqlParameter("@td_tipork", _td_tipork);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_anno == null)
			param = new SqlParameter("@td_anno", System.DBNull.Value);
			else
			param = new SqlParameter("@td_anno", _td_anno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			
			if (_td_serie == null)
			param = new SqlParameter("@td_serie", System.DBNull.Value);
			else
			param = new SqlParameter("@td_serie", _td_serie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			
			if (_td_numord == null)
			param = new SqlParameter("@td_numord", System.DBNull.Value);
			else
			param = new SqlParameter("@td_numord", _td_numord);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			// SQL Server accepts DELETE without FROM. The WHERE clause matches the same five key
			// columns as UPDATE.
			cmd.CommandText = "DELETE testord WHERE codditt = @codditt AND td_tipork = @td_tipork AND td_anno = @td_anno AND td_serie = @td_serie AND td_numord = @td_numord";
			return cmd;
		}
		
		/// <summary>
		/// Esegue il delete dell'oggetto
		/// </summary>
		public int Delete()
		{
			// Runs the DELETE and returns the int from TnetSql.ExecuteNonQuery. IsNew and the
			// fields are left as they were, so a later Save with IsNew false would run an UPDATE
			// against the deleted key.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		/// <summary>
		/// insert or update - in base al valore di IsNew
		/// </summary>
		public void Save()
		{
			// Inserts when IsNew is true and updates otherwise, and discards the int returned by
			// either. Example: a freshly constructed object saves with INSERT, and an object
			// returned by GetByPk saves with UPDATE.
			if (IsNew)
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}
		
		
		/// <summary>
		/// Metodo che restituisce il comando di save object
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Makes the same choice as Save but returns the command without running it. Verifica
			// still runs while the command is built, so length errors surface here rather than at
			// execution.
			if (IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
		
		#endregion
		
		#region storeProcedure
		/// <summary>
		/// Throws on the first string field that is longer than its limit, checking in the order
		/// listed. Null and empty strings pass. Example: a 13-character codditt throws with the
		/// codditt message even if later fields also exceed their limits. Numbers, dates and
		/// td_note are not checked, and the limits here must stay equal to those in GetLength.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_codditt) && _codditt.Length > 12) throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_tipork) && _td_tipork.Length > 1) throw new Exception("Campo td_tipork: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_serie) && _td_serie.Length > 1) throw new Exception("Campo td_serie: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_riferim) && _td_riferim.Length > 50) throw new Exception("Campo td_riferim: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_scorpo) && _td_scorpo.Length > 1) throw new Exception("Campo td_scorpo: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_acuradi) && _td_acuradi.Length > 1) throw new Exception("Campo td_acuradi: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_flevas) && _td_flevas.Length > 1) throw new Exception("Campo td_flevas: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_flstam) && _td_flstam.Length > 1) throw new Exception("Campo td_flstam: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_porto) && _td_porto.Length > 1) throw new Exception("Campo td_porto: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_aspetto) && _td_aspetto.Length > 30) throw new Exception("Campo td_aspetto: la lunghezza eccede i 30 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_alfpar) && _td_alfpar.Length > 1) throw new Exception("Campo td_alfpar: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_flspinc) && _td_flspinc.Length > 1) throw new Exception("Campo td_flspinc: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_flboll) && _td_flboll.Length > 1) throw new Exception("Campo td_flboll: la lunghezza eccede i 1 caratteri consentiti");
			// td_subcommeca allows 2 characters, so its one-space constructor default passes.
			if (!string.IsNullOrEmpty(_td_subcommeca) && _td_subcommeca.Length > 2) throw new Exception("Campo td_subcommeca: la lunghezza eccede i 2 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_blocco) && _td_blocco.Length > 1) throw new Exception("Campo td_blocco: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_confermato) && _td_confermato.Length > 1) throw new Exception("Campo td_confermato: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_rilasciato) && _td_rilasciato.Length > 1) throw new Exception("Campo td_rilasciato: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_aperto) && _td_aperto.Length > 1) throw new Exception("Campo td_aperto: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_banc1) && _td_banc1.Length > 35) throw new Exception("Campo td_banc1: la lunghezza eccede i 35 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_banc2) && _td_banc2.Length > 35) throw new Exception("Campo td_banc2: la lunghezza eccede i 35 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_sospeso) && _td_sospeso.Length > 1) throw new Exception("Campo td_sospeso: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_td_soloasa) && _td_soloasa.Length > 1) throw new Exception("Campo td_soloasa: la lunghezza eccede i 1 caratteri consentiti");
			// td_opnome allows 20 characters. The single space it gets from the constructor
			// passes.
			if (!string.IsNullOrEmpty(_td_opnome) && _td_opnome.Length > 20) throw new Exception("Campo td_opnome: la lunghezza eccede i 20 caratteri consentiti");
			// td_codcfam allows 4 characters, and its one-space default passes.
			if (!string.IsNullOrEmpty(_td_codcfam) && _td_codcfam.Length > 4) throw new Exception("Campo td_codcfam: la lunghezza eccede i 4 caratteri consentiti");
		}
		/// <summary>
		/// Ritorna la lunghezza di un campo specifico ( il valore passato č il nome del campo)
		/// </summary>
		public static int GetLength(string campo)
		{
			// Returns the maximum length for a string column name, using the same limits as
			// Verifica. The comparisons are exact and case-sensitive. Example:
			// GetLength("td_riferim") is 50, while GetLength("TD_RIFERIM") is -1.
			if (campo == "codditt") return 12;
			if (campo == "td_tipork") return 1;
			if (campo == "td_serie") return 1;
			if (campo == "td_riferim") return 50;
			if (campo == "td_scorpo") return 1;
			if (campo == "td_acuradi") return 1;
			if (campo == "td_flevas") return 1;
			if (campo == "td_flstam") return 1;
			if (campo == "td_porto") return 1;
			if (campo == "td_aspetto") return 30;
			if (campo == "td_alfpar") return 1;
			if (campo == "td_flspinc") return 1;
			if (campo == "td_flboll") return 1;
			if (campo == "td_subcommeca") return 2;
			if (campo == "td_blocco") return 1;
			if (campo == "td_confermato") return 1;
			if (campo == "td_rilasciato") return 1;
			if (campo == "td_aperto") return 1;
			if (campo == "td_banc1") return 35;
			if (campo == "td_banc2") return 35;
			if (campo == "td_sospeso") return 1;
			if (campo == "td_soloasa") return 1;
			if (campo == "td_opnome") return 20;
			if (campo == "td_codcfam") return 4;
			// -1 is returned for every other name, including numeric and date columns, td_note,
			// and names not in this table.
			return -1;
		}
		#endregion
		#region Generated Update Methods
		/// <summary>
		/// Reads from the nncontras table, not testord, filtering on codditt and nnc_numcontr. It
		/// returns the DataTable from TnetSql.ExecuteReaderBus for the database identified by idDb.
		/// The rows do not pass through GetByReaderRow and are not turned into testord objects.
		/// </summary>
		public static DataTable GetByPK_FOR_CS_Contratti(
            object par_codditt
            , object par_nnc_numcontr
            , string idDb)
        {
            string strCommand = @"Select * from  nncontras
                    WHERE codditt=@codditt
                        AND nnc_numcontr=@nnc_numcontr";
            SqlCommand cmd = new System.Data.SqlClient.SqlCommand{CommandText = strCommand} ;
            // The values are assigned as objects under the fixed types VarChar and Int. A C# null
            // Value leaves a parameter unsupplied, so a missing value has to be passed in as
            // DBNull.Value.
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@nnc_numcontr", SqlDbType.Int).Value = par_nnc_numcontr;
            return TnetSql.ExecuteReaderBus(cmd, idDb);        
        }
        
        /// <summary>
        /// The same five-key lookup as the other GetByPk. Here the collection comes from
        /// testord_Query.GetCollection(idDb), so it reads the database chosen by idDb. It also
        /// returns the first match, or null.
        /// </summary>
        public static testord GetByPk(
		object par_codditt
		,       object par_td_tipork
		,       object par_td_anno
		,       object par_td_serie
		,       object par_td_numord
		, string idDb)
		{
			testord_Query qry = new testord_Query();
			qry.AddWhereUguale("codditt", par_codditt);
			qry.AddWhereUguale("td_tipork", par_td_tipork);
			qry.AddWhereUguale("td_anno", par_td_anno);
			qry.AddWhereUguale("td_serie", par_td_serie);
			qry.AddWhereUguale("td_numord", par_td_numord);
			testord_Collection coll = qry.GetCollection(idDb);
			foreach(testord rec in coll)
			{
				return rec;
			}
			return null;
		}
		
		/// <summary>
		/// Esegue una query in modalitŕ ESTESA e NON BUFFERED
		/// (le righe vengono lette dopo una ad una, quindi č pi¨
		/// IO intensive ma' meno  Mem0ry intensive.)
		/// </summary>
		/// <remarks>
		/// Utilizza Sempre il Pool delle connessioni.
		/// </remarks>
		public static testord_Collection GetByDataReader(SqlCommand cmd, string idDb)
		{
			// Identical to the single-argument GetByDataReader, except that the connection string
			// comes from TnetSql.GetScringaconnessioneDbAlternativo(idDb). Any change to the
			// reading, paging or error logic has to be made in both copies.
			testord_Collection coll = new testord_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			bool primaRiga = true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if(primaRiga)
					{
						//prova a vedere se c'e' la colonna con il totale record 
						primaRiga=false;
						try
						{
							// The same first-row paging probe as the default overload. A missing
							// column, or one that is not an int, is ignored.
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
							//è una query che non supporta la paginazione
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Wraps the error the same way as the default overload, keeping the original
				// exception as InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Closes the reader and releases the alternate connection whether reading
				// succeeded or threw.
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close(); cn.Dispose();
			}
			return coll;
		}
		
		
		#endregion
		
		
		#endregion
	}
}
