/*
 * Maps one row of the movmag table to an object and reads, inserts, updates and deletes such rows
 * with parameterized SqlClient commands. Reads go through GetByDataReader, which runs a command on
 * its own connection and turns each reader row into a movmag via GetByReaderRow, marking it IsNew
 * false. Primary-key lookups instead build a movmag_Query filter on the six key columns. Writes
 * share AddParameters, which binds every backing field by name, and Verifica, which checks string
 * lengths before the INSERT or UPDATE text is attached. Save picks INSERT or UPDATE from IsNew, so
 * a freshly constructed object inserts once and then updates; static helpers return distinct
 * commesse, centri and articoli of a document as DataTables, and the NN_ properties give
 * non-nullable views of the numeric and date fields.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// This object represents the properties and methods of a row in the movmag table.
	/// </summary>
	[Serializable()]
	public class movmag : EntityGeneric
	{ 
		/// <summary>
		/// First of the six key parts (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga)
		/// that UPDATE, DELETE and GetByPk match on. The constructor leaves it null, so it must be
		/// set before Insert; Verifica rejects more than 12 characters and AddParameters binds it
		/// as VarChar.
		/// </summary>
		private string _codditt;
		public string codditt
		{
			get { return _codditt; }
			set { _codditt = value; }
		}

		/// <summary>
		/// Second key part, null until set; Verifica allows at most 1 character. The GetDistinct
		/// queries compare it with testmag.tm_tipork when joining document heads to their lines.
		/// </summary>
		private string _mm_tipork;
		public string mm_tipork
		{
			get { return _mm_tipork; }
			set { _mm_tipork = value; }
		}

		/// <summary>
		/// Third key part, bound as SmallInt. GetByReaderRow reads it with Convert.ToInt16, so a
		/// stored value outside -32768..32767 throws OverflowException, which reaches the caller
		/// wrapped by GetByDataReader.
		/// </summary>
		private Int16? _mm_anno;
		public Int16? mm_anno
		{
			get { return _mm_anno; }
			set { _mm_anno = value; }
		}

		/// <summary>
		/// Fourth key part, null by default, at most 1 character per Verifica; the GetDistinct
		/// joins match it against testmag.tm_serie.
		/// </summary>
		private string _mm_serie;
		public string mm_serie
		{
			get { return _mm_serie; }
			set { _mm_serie = value; }
		}

		/// <summary>
		/// Fifth key part, bound as Int and null by default; NN_mm_numdoc reads 0 while it is null.
		/// </summary>
		private Int32? _mm_numdoc;
		public Int32? mm_numdoc
		{
			get { return _mm_numdoc; }
			set { _mm_numdoc = value; }
		}

		/// <summary>
		/// Last key part, which tells the lines of one document apart. The GetAllDatatable overload
		/// that takes idD filters on the other five parts only, so it returns every line of a
		/// document.
		/// </summary>
		private Int32? _mm_riga;
		public Int32? mm_riga
		{
			get { return _mm_riga; }
			set { _mm_riga = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt; if the column holds NULL, a loaded object still
		/// shows 0 because GetByReaderRow skips DBNull columns.
		/// </summary>
		private Int16? _mm_magaz;
		public Int16? mm_magaz
		{
			get { return _mm_magaz; }
			set { _mm_magaz = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt, like mm_magaz; the two are stored and bound
		/// independently.
		/// </summary>
		private Int16? _mm_magaz2;
		public Int16? mm_magaz2
		{
			get { return _mm_magaz2; }
			set { _mm_magaz2 = value; }
		}

		/// <summary>
		/// Defaults to 0, bound as SmallInt; read with Convert.ToInt16, so an out-of-range stored
		/// value throws while loading.
		/// </summary>
		private Int16? _mm_causale;
		public Int16? mm_causale
		{
			get { return _mm_causale; }
			set { _mm_causale = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt, separate from mm_causale.
		/// </summary>
		private Int16? _mm_causale2;
		public Int16? mm_causale2
		{
			get { return _mm_causale2; }
			set { _mm_causale2 = value; }
		}

		/// <summary>
		/// Starts as a single space, not null, so a new row never sends NULL for it unless set to
		/// null. Verifica caps it at 18 characters, and GetDistinctArticoli returns it aliased as
		/// ec_codart.
		/// </summary>
		private string _mm_codart;
		public string mm_codart
		{
			get { return _mm_codart; }
			set { _mm_codart = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica allows at most 3 characters and AddParameters binds
		/// it as VarChar.
		/// </summary>
		private string _mm_unmis;
		public string mm_unmis
		{
			get { return _mm_unmis; }
			set { _mm_unmis = value; }
		}

		/// <summary>
		/// No default, so it stays null and is sent as SQL NULL unless set; Verifica caps it at 40
		/// characters.
		/// </summary>
		private string _mm_descr;
		public string mm_descr
		{
			get { return _mm_descr; }
			set { _mm_descr = value; }
		}

		/// <summary>
		/// Held as decimal but bound as SqlDbType.Float by AddParameters; defaults to 0.
		/// </summary>
		private Decimal? _mm_colli;
		public Decimal? mm_colli
		{
			get { return _mm_colli; }
			set { _mm_colli = value; }
		}

		/// <summary>
		/// Held as decimal, bound as Float, default 0. A NULL in the database loads as 0, so a
		/// loaded object cannot tell NULL from zero.
		/// </summary>
		private Decimal? _mm_quant;
		public Decimal? mm_quant
		{
			get { return _mm_quant; }
			set { _mm_quant = value; }
		}

		/// <summary>
		/// Held as decimal and bound as SqlDbType.Decimal, unlike the Float-bound quantity fields;
		/// default 0.
		/// </summary>
		private Decimal? _mm_prezzo;
		public Decimal? mm_prezzo
		{
			get { return _mm_prezzo; }
			set { _mm_prezzo = value; }
		}

		/// <summary>
		/// First of six discount fields (scont1..scont6), each a decimal bound as Float with
		/// default 0.
		/// </summary>
		private Decimal? _mm_scont1;
		public Decimal? mm_scont1
		{
			get { return _mm_scont1; }
			set { _mm_scont1 = value; }
		}

		/// <summary>
		/// Bound as Float, default 0, read with Convert.ToDecimal.
		/// </summary>
		private Decimal? _mm_scont2;
		public Decimal? mm_scont2
		{
			get { return _mm_scont2; }
			set { _mm_scont2 = value; }
		}

		/// <summary>
		/// Bound as Float, default 0; mm_scont4..6 sit further down with the same handling.
		/// </summary>
		private Decimal? _mm_scont3;
		public Decimal? mm_scont3
		{
			get { return _mm_scont3; }
			set { _mm_scont3 = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_codiva;
		public Int16? mm_codiva
		{
			get { return _mm_codiva; }
			set { _mm_codiva = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_preziva;
		public Decimal? mm_preziva
		{
			get { return _mm_preziva; }
			set { _mm_preziva = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_prezvalc;
		public Decimal? mm_prezvalc
		{
			get { return _mm_prezvalc; }
			set { _mm_prezvalc = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_controp;
		public Int16? mm_controp
		{
			get { return _mm_controp; }
			set { _mm_controp = value; }
		}

		/// <summary>
		/// Decimal held in memory, bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_provv;
		public Decimal? mm_provv
		{
			get { return _mm_provv; }
			set { _mm_provv = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as Int.
		/// </summary>
		private Int32? _mm_commen;
		public Int32? mm_commen
		{
			get { return _mm_commen; }
			set { _mm_commen = value; }
		}

		/// <summary>
		/// One-character flag defaulting to "N"; Verifica rejects anything longer than 1 character,
		/// but any single character passes.
		/// </summary>
		private string _mm_flelab;
		public string mm_flelab
		{
			get { return _mm_flelab; }
			set { _mm_flelab = value; }
		}

		/// <summary>
		/// One-character flag defaulting to "N", with the same 1-character limit.
		/// </summary>
		private string _mm_flcom;
		public string mm_flcom
		{
			get { return _mm_flcom; }
			set { _mm_flcom = value; }
		}

		/// <summary>
		/// One-character flag defaulting to "N", with the same 1-character limit.
		/// </summary>
		private string _mm_flstat;
		public string mm_flstat
		{
			get { return _mm_flstat; }
			set { _mm_flstat = value; }
		}

		/// <summary>
		/// First of a group of five (tipo, anno, serie, num, riga) shaped like the row's own key;
		/// this string has no default and stays null, limit 1 character.
		/// </summary>
		private string _mm_ortipo;
		public string mm_ortipo
		{
			get { return _mm_ortipo; }
			set { _mm_ortipo = value; }
		}

		/// <summary>
		/// Year part of the or group; defaults to 0, bound as SmallInt.
		/// </summary>
		private Int16? _mm_oranno;
		public Int16? mm_oranno
		{
			get { return _mm_oranno; }
			set { _mm_oranno = value; }
		}

		/// <summary>
		/// Serie part of the or group; null by default, at most 1 character.
		/// </summary>
		private string _mm_orserie;
		public string mm_orserie
		{
			get { return _mm_orserie; }
			set { _mm_orserie = value; }
		}

		/// <summary>
		/// Number part of the or group; defaults to 0, bound as Int.
		/// </summary>
		private Int32? _mm_ornum;
		public Int32? mm_ornum
		{
			get { return _mm_ornum; }
			set { _mm_ornum = value; }
		}

		/// <summary>
		/// Line part of the or group; defaults to 0, bound as Int.
		/// </summary>
		private Int32? _mm_orriga;
		public Int32? mm_orriga
		{
			get { return _mm_orriga; }
			set { _mm_orriga = value; }
		}

		/// <summary>
		/// One-character field defaulting to "C"; mm_npsalcon and mm_pmsalcon share the same
		/// default and limit.
		/// </summary>
		private string _mm_salcon;
		public string mm_salcon
		{
			get { return _mm_salcon; }
			set { _mm_salcon = value; }
		}

		/// <summary>
		/// No default, stays null unless set; Verifica caps it at 18 characters.
		/// </summary>
		private string _mm_matric;
		public string mm_matric
		{
			get { return _mm_matric; }
			set { _mm_matric = value; }
		}

		/// <summary>
		/// One-character field defaulting to "S".
		/// </summary>
		private string _mm_stasino;
		public string mm_stasino
		{
			get { return _mm_stasino; }
			set { _mm_stasino = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_prelist;
		public Decimal? mm_prelist
		{
			get { return _mm_prelist; }
			set { _mm_prelist = value; }
		}

		/// <summary>
		/// No default; Verifica caps it at 10 characters.
		/// </summary>
		private string _mm_codnomc;
		public string mm_codnomc
		{
			get { return _mm_codnomc; }
			set { _mm_codnomc = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_massakg;
		public Decimal? mm_massakg
		{
			get { return _mm_massakg; }
			set { _mm_massakg = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_massaum2;
		public Decimal? mm_massaum2
		{
			get { return _mm_massaum2; }
			set { _mm_massaum2 = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_valstat;
		public Decimal? mm_valstat
		{
			get { return _mm_valstat; }
			set { _mm_valstat = value; }
		}

		/// <summary>
		/// No default; Verifica caps it at 2 characters.
		/// </summary>
		private string _mm_proorig;
		public string mm_proorig
		{
			get { return _mm_proorig; }
			set { _mm_proorig = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0; mm_vprovv2 is a separate Decimal-bound field.
		/// </summary>
		private Decimal? _mm_provv2;
		public Decimal? mm_provv2
		{
			get { return _mm_provv2; }
			set { _mm_provv2 = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_percvst;
		public Decimal? mm_percvst
		{
			get { return _mm_percvst; }
			set { _mm_percvst = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica caps it at 4 characters.
		/// </summary>
		private string _mm_codcfam;
		public string mm_codcfam
		{
			get { return _mm_codcfam; }
			set { _mm_codcfam = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as Int. GetDistinctCommesse returns it aliased ec_commeca,
		/// and GetDistinctCommesse_movmag leaves out rows where it is 0.
		/// </summary>
		private Int32? _mm_commeca;
		public Int32? mm_commeca
		{
			get { return _mm_commeca; }
			set { _mm_commeca = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica caps it at 2 characters.
		/// </summary>
		private string _mm_subcommeca;
		public string mm_subcommeca
		{
			get { return _mm_subcommeca; }
			set { _mm_subcommeca = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_valore;
		public Decimal? mm_valore
		{
			get { return _mm_valore; }
			set { _mm_valore = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_qtadisimp;
		public Decimal? mm_qtadisimp
		{
			get { return _mm_qtadisimp; }
			set { _mm_qtadisimp = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_coldisimp;
		public Decimal? mm_coldisimp
		{
			get { return _mm_coldisimp; }
			set { _mm_coldisimp = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0, while the quantity and colli siblings
		/// above are Float.
		/// </summary>
		private Decimal? _mm_valdisimp;
		public Decimal? mm_valdisimp
		{
			get { return _mm_valdisimp; }
			set { _mm_valdisimp = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as Int.
		/// </summary>
		private Int32? _mm_lotto;
		public Int32? mm_lotto
		{
			get { return _mm_lotto; }
			set { _mm_lotto = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_qtafatt;
		public Decimal? mm_qtafatt
		{
			get { return _mm_qtafatt; }
			set { _mm_qtafatt = value; }
		}

		/// <summary>
		/// Held as decimal and bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_contocontr;
		public Decimal? mm_contocontr
		{
			get { return _mm_contocontr; }
			set { _mm_contocontr = value; }
		}

		/// <summary>
		/// Defaults to 0, bound as Int. GetDistinctCentri returns it as ec_codcena, and the _movmag
		/// variant skips rows where it is 0.
		/// </summary>
		private Int32? _mm_codcena;
		public Int32? mm_codcena
		{
			get { return _mm_codcena; }
			set { _mm_codcena = value; }
		}

		/// <summary>
		/// No default; Verifica caps it at 40 characters, the same limit as mm_descr.
		/// </summary>
		private string _mm_desint;
		public string mm_desint
		{
			get { return _mm_desint; }
			set { _mm_desint = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_codvuo;
		public Int16? mm_codvuo
		{
			get { return _mm_codvuo; }
			set { _mm_codvuo = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0; unlike mm_provv, which is bound as Float.
		/// </summary>
		private Decimal? _mm_vprovv;
		public Decimal? mm_vprovv
		{
			get { return _mm_vprovv; }
			set { _mm_vprovv = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_vprovv2;
		public Decimal? mm_vprovv2
		{
			get { return _mm_vprovv2; }
			set { _mm_vprovv2 = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica caps it at 3 characters.
		/// </summary>
		private string _mm_ump;
		public string mm_ump
		{
			get { return _mm_ump; }
			set { _mm_ump = value; }
		}

		/// <summary>
		/// No default and no length check in Verifica or GetLength; AddParameters binds it as
		/// SqlDbType.Text.
		/// </summary>
		private string _mm_note;
		public string mm_note
		{
			get { return _mm_note; }
			set { _mm_note = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_numpac;
		public Decimal? mm_numpac
		{
			get { return _mm_numpac; }
			set { _mm_numpac = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as Int.
		/// </summary>
		private Int32? _mm_codclie;
		public Int32? mm_codclie
		{
			get { return _mm_codclie; }
			set { _mm_codclie = value; }
		}

		/// <summary>
		/// Tipo part of the pr group (tipo, anno, serie, num, riga); null by default, limit 1
		/// character.
		/// </summary>
		private string _mm_prtipo;
		public string mm_prtipo
		{
			get { return _mm_prtipo; }
			set { _mm_prtipo = value; }
		}

		/// <summary>
		/// Year part of the pr group; defaults to 0, SmallInt.
		/// </summary>
		private Int16? _mm_pranno;
		public Int16? mm_pranno
		{
			get { return _mm_pranno; }
			set { _mm_pranno = value; }
		}

		/// <summary>
		/// Serie part of the pr group; null by default, limit 1 character.
		/// </summary>
		private string _mm_prserie;
		public string mm_prserie
		{
			get { return _mm_prserie; }
			set { _mm_prserie = value; }
		}

		/// <summary>
		/// Number part of the pr group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_prnum;
		public Int32? mm_prnum
		{
			get { return _mm_prnum; }
			set { _mm_prnum = value; }
		}

		/// <summary>
		/// Line part of the pr group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_prriga;
		public Int32? mm_prriga
		{
			get { return _mm_prriga; }
			set { _mm_prriga = value; }
		}

		/// <summary>
		/// Tipo part of the cl group; null by default, limit 1 character.
		/// </summary>
		private string _mm_cltipo;
		public string mm_cltipo
		{
			get { return _mm_cltipo; }
			set { _mm_cltipo = value; }
		}

		/// <summary>
		/// Year part of the cl group; defaults to 0, SmallInt.
		/// </summary>
		private Int16? _mm_clanno;
		public Int16? mm_clanno
		{
			get { return _mm_clanno; }
			set { _mm_clanno = value; }
		}

		/// <summary>
		/// Serie part of the cl group; null by default, limit 1 character.
		/// </summary>
		private string _mm_clserie;
		public string mm_clserie
		{
			get { return _mm_clserie; }
			set { _mm_clserie = value; }
		}

		/// <summary>
		/// Number part of the cl group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_clnum;
		public Int32? mm_clnum
		{
			get { return _mm_clnum; }
			set { _mm_clnum = value; }
		}

		/// <summary>
		/// Line part of the cl group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_clriga;
		public Int32? mm_clriga
		{
			get { return _mm_clriga; }
			set { _mm_clriga = value; }
		}

		/// <summary>
		/// Tipo part of the np group, which also carries quantity, colli and value fields below;
		/// null by default, limit 1 character.
		/// </summary>
		private string _mm_nptipo;
		public string mm_nptipo
		{
			get { return _mm_nptipo; }
			set { _mm_nptipo = value; }
		}

		/// <summary>
		/// Year part of the np group; defaults to 0, SmallInt.
		/// </summary>
		private Int16? _mm_npanno;
		public Int16? mm_npanno
		{
			get { return _mm_npanno; }
			set { _mm_npanno = value; }
		}

		/// <summary>
		/// Serie part of the np group; null by default, limit 1 character.
		/// </summary>
		private string _mm_npserie;
		public string mm_npserie
		{
			get { return _mm_npserie; }
			set { _mm_npserie = value; }
		}

		/// <summary>
		/// Number part of the np group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_npnum;
		public Int32? mm_npnum
		{
			get { return _mm_npnum; }
			set { _mm_npnum = value; }
		}

		/// <summary>
		/// Line part of the np group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_npriga;
		public Int32? mm_npriga
		{
			get { return _mm_npriga; }
			set { _mm_npriga = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_npqtadis;
		public Decimal? mm_npqtadis
		{
			get { return _mm_npqtadis; }
			set { _mm_npqtadis = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_npcoldis;
		public Decimal? mm_npcoldis
		{
			get { return _mm_npcoldis; }
			set { _mm_npcoldis = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_npvaldis;
		public Decimal? mm_npvaldis
		{
			get { return _mm_npvaldis; }
			set { _mm_npvaldis = value; }
		}

		/// <summary>
		/// One-character field defaulting to "C".
		/// </summary>
		private string _mm_npsalcon;
		public string mm_npsalcon
		{
			get { return _mm_npsalcon; }
			set { _mm_npsalcon = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_nprcoleva;
		public Decimal? mm_nprcoleva
		{
			get { return _mm_nprcoleva; }
			set { _mm_nprcoleva = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_nprquaeva;
		public Decimal? mm_nprquaeva
		{
			get { return _mm_nprquaeva; }
			set { _mm_nprquaeva = value; }
		}

		/// <summary>
		/// One-character field defaulting to "C".
		/// </summary>
		private string _mm_nprflevas;
		public string mm_nprflevas
		{
			get { return _mm_nprflevas; }
			set { _mm_nprflevas = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_nprvalore;
		public Decimal? mm_nprvalore
		{
			get { return _mm_nprvalore; }
			set { _mm_nprvalore = value; }
		}

		/// <summary>
		/// First of three decimals (misura1..3), each bound as Float with default 0.
		/// </summary>
		private Decimal? _mm_misura1;
		public Decimal? mm_misura1
		{
			get { return _mm_misura1; }
			set { _mm_misura1 = value; }
		}

		/// <summary>
		/// Bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_misura2;
		public Decimal? mm_misura2
		{
			get { return _mm_misura2; }
			set { _mm_misura2 = value; }
		}

		/// <summary>
		/// Bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_misura3;
		public Decimal? mm_misura3
		{
			get { return _mm_misura3; }
			set { _mm_misura3 = value; }
		}

		/// <summary>
		/// Defaults to 1 January 1900 rather than null, so an untouched new row sends that date;
		/// bound as SqlDbType.DateTime.
		/// </summary>
		private DateTime? _mm_ultagg;
		public DateTime? mm_ultagg
		{
			get { return _mm_ultagg; }
			set { _mm_ultagg = value; }
		}
		// metodi extra
		public string mm_ultagg_Str
		{
			// Same backing field as mm_ultagg seen as text: the getter formats it with
			// TnetConvert.ToDataString and the setter parses through TnetConvert.ToDatetimeOrNull,
			// so writing either property changes both.
			get { return TnetConvert.ToDataString(_mm_ultagg); }
			set { _mm_ultagg = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// The only numeric field whose constructor default is 1 instead of 0; bound as Float.
		/// NN_mm_perqta still gives 0 if it is set to null.
		/// </summary>
		private Decimal? _mm_perqta;
		public Decimal? mm_perqta
		{
			get { return _mm_perqta; }
			set { _mm_perqta = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica allows at most 1 character.
		/// </summary>
		private string _mm_flkit;
		public string mm_flkit
		{
			get { return _mm_flkit; }
			set { _mm_flkit = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as Int.
		/// </summary>
		private Int32? _mm_ktriga;
		public Int32? mm_ktriga
		{
			get { return _mm_ktriga; }
			set { _mm_ktriga = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_prezivav;
		public Decimal? mm_prezivav
		{
			get { return _mm_prezivav; }
			set { _mm_prezivav = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_valorev;
		public Decimal? mm_valorev
		{
			get { return _mm_valorev; }
			set { _mm_valorev = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_valdisimpv;
		public Decimal? mm_valdisimpv
		{
			get { return _mm_valdisimpv; }
			set { _mm_valdisimpv = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_numpacv;
		public Decimal? mm_numpacv
		{
			get { return _mm_numpacv; }
			set { _mm_numpacv = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_npvaldisv;
		public Decimal? mm_npvaldisv
		{
			get { return _mm_npvaldisv; }
			set { _mm_npvaldisv = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_nprvalorev;
		public Decimal? mm_nprvalorev
		{
			get { return _mm_nprvalorev; }
			set { _mm_nprvalorev = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_costorel;
		public Decimal? mm_costorel
		{
			get { return _mm_costorel; }
			set { _mm_costorel = value; }
		}

		/// <summary>
		/// Defaults to 1 January 1900, bound as DateTime; mm_datini_Str below is a text view of it.
		/// </summary>
		private DateTime? _mm_datini;
		public DateTime? mm_datini
		{
			get { return _mm_datini; }
			set { _mm_datini = value; }
		}
		// metodi extra
		public string mm_datini_Str
		{
			// Formats and parses _mm_datini through TnetConvert, sharing the field with mm_datini.
			get { return TnetConvert.ToDataString(_mm_datini); }
			set { _mm_datini = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// Defaults to 1 January 1900, bound as DateTime, with the text view mm_datfin_Str.
		/// </summary>
		private DateTime? _mm_datfin;
		public DateTime? mm_datfin
		{
			get { return _mm_datfin; }
			set { _mm_datfin = value; }
		}
		// metodi extra
		public string mm_datfin_Str
		{
			// Formats and parses _mm_datfin through TnetConvert, sharing the field with mm_datfin.
			get { return TnetConvert.ToDataString(_mm_datfin); }
			set { _mm_datfin = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// Tipo part of the ac group, which has tipo, anno, serie and num but no line field; null
		/// by default, limit 1 character.
		/// </summary>
		private string _mm_actipo;
		public string mm_actipo
		{
			get { return _mm_actipo; }
			set { _mm_actipo = value; }
		}

		/// <summary>
		/// Year part of the ac group; defaults to 0, SmallInt.
		/// </summary>
		private Int16? _mm_acanno;
		public Int16? mm_acanno
		{
			get { return _mm_acanno; }
			set { _mm_acanno = value; }
		}

		/// <summary>
		/// Serie part of the ac group; null by default, limit 1 character.
		/// </summary>
		private string _mm_acserie;
		public string mm_acserie
		{
			get { return _mm_acserie; }
			set { _mm_acserie = value; }
		}

		/// <summary>
		/// Number part of the ac group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_acnum;
		public Int32? mm_acnum
		{
			get { return _mm_acnum; }
			set { _mm_acnum = value; }
		}

		/// <summary>
		/// Continues mm_scont1..3: decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_scont4;
		public Decimal? mm_scont4
		{
			get { return _mm_scont4; }
			set { _mm_scont4 = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_scont5;
		public Decimal? mm_scont5
		{
			get { return _mm_scont5; }
			set { _mm_scont5 = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_scont6;
		public Decimal? mm_scont6
		{
			get { return _mm_scont6; }
			set { _mm_scont6 = value; }
		}

		/// <summary>
		/// Tipo part of the cc group (tipo, anno, serie, num, riga); null by default, limit 1
		/// character.
		/// </summary>
		private string _mm_cctipo;
		public string mm_cctipo
		{
			get { return _mm_cctipo; }
			set { _mm_cctipo = value; }
		}

		/// <summary>
		/// Year part of the cc group; defaults to 0, SmallInt.
		/// </summary>
		private Int16? _mm_ccanno;
		public Int16? mm_ccanno
		{
			get { return _mm_ccanno; }
			set { _mm_ccanno = value; }
		}

		/// <summary>
		/// Serie part of the cc group; null by default, limit 1 character.
		/// </summary>
		private string _mm_ccserie;
		public string mm_ccserie
		{
			get { return _mm_ccserie; }
			set { _mm_ccserie = value; }
		}

		/// <summary>
		/// Number part of the cc group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_ccnum;
		public Int32? mm_ccnum
		{
			get { return _mm_ccnum; }
			set { _mm_ccnum = value; }
		}

		/// <summary>
		/// Line part of the cc group; defaults to 0, Int.
		/// </summary>
		private Int32? _mm_ccriga;
		public Int32? mm_ccriga
		{
			get { return _mm_ccriga; }
			set { _mm_ccriga = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_numpex;
		public Decimal? mm_numpex
		{
			get { return _mm_numpex; }
			set { _mm_numpex = value; }
		}

		/// <summary>
		/// One-character flag defaulting to "N".
		/// </summary>
		private string _mm_flprznet;
		public string mm_flprznet
		{
			get { return _mm_flprznet; }
			set { _mm_flprznet = value; }
		}

		/// <summary>
		/// One-character flag defaulting to "N".
		/// </summary>
		private string _mm_flforf;
		public string mm_flforf
		{
			get { return _mm_flforf; }
			set { _mm_flforf = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_verdb;
		public Int16? mm_verdb
		{
			get { return _mm_verdb; }
			set { _mm_verdb = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica caps it at 3 characters.
		/// </summary>
		private string _mm_umprz;
		public string mm_umprz
		{
			get { return _mm_umprz; }
			set { _mm_umprz = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_qtap;
		public Decimal? mm_qtap
		{
			get { return _mm_qtap; }
			set { _mm_qtap = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_przp;
		public Decimal? mm_przp
		{
			get { return _mm_przp; }
			set { _mm_przp = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_przpval;
		public Decimal? mm_przpval
		{
			get { return _mm_przpval; }
			set { _mm_przpval = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_przpiva;
		public Decimal? mm_przpiva
		{
			get { return _mm_przpiva; }
			set { _mm_przpiva = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_qtapdis;
		public Decimal? mm_qtapdis
		{
			get { return _mm_qtapdis; }
			set { _mm_qtapdis = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_npqtapdis;
		public Decimal? mm_npqtapdis
		{
			get { return _mm_npqtapdis; }
			set { _mm_npqtapdis = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_nprqtapeva;
		public Decimal? mm_nprqtapeva
		{
			get { return _mm_nprqtapeva; }
			set { _mm_nprqtapeva = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_fase;
		public Int16? mm_fase
		{
			get { return _mm_fase; }
			set { _mm_fase = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_codlavo;
		public Int16? mm_codlavo
		{
			get { return _mm_codlavo; }
			set { _mm_codlavo = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as Int.
		/// </summary>
		private Int32? _mm_pmtaskid;
		public Int32? mm_pmtaskid
		{
			get { return _mm_pmtaskid; }
			set { _mm_pmtaskid = value; }
		}

		/// <summary>
		/// One-character field defaulting to "C".
		/// </summary>
		private string _mm_pmsalcon;
		public string mm_pmsalcon
		{
			get { return _mm_pmsalcon; }
			set { _mm_pmsalcon = value; }
		}

		/// <summary>
		/// Decimal bound as Float, default 0.
		/// </summary>
		private Decimal? _mm_pmqtadis;
		public Decimal? mm_pmqtadis
		{
			get { return _mm_pmqtadis; }
			set { _mm_pmqtadis = value; }
		}

		/// <summary>
		/// Decimal bound as SqlDbType.Decimal, default 0.
		/// </summary>
		private Decimal? _mm_pmvaldis;
		public Decimal? mm_pmvaldis
		{
			get { return _mm_pmvaldis; }
			set { _mm_pmvaldis = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica caps it at 18 characters.
		/// </summary>
		private string _mm_ubicaz;
		public string mm_ubicaz
		{
			get { return _mm_ubicaz; }
			set { _mm_ubicaz = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt.
		/// </summary>
		private Int16? _mm_codtpro;
		public Int16? mm_codtpro
		{
			get { return _mm_codtpro; }
			set { _mm_codtpro = value; }
		}

		/// <summary>
		/// Starts as a single space; Verifica caps it at 5 characters.
		/// </summary>
		private string _mm_tctaglia;
		public string mm_tctaglia
		{
			get { return _mm_tctaglia; }
			set { _mm_tctaglia = value; }
		}

		/// <summary>
		/// Defaults to 0 and is bound as SmallInt; last column in every column list of the class.
		/// </summary>
		private Int16? _mm_tcindtagl;
		public Int16? mm_tcindtagl
		{
			get { return _mm_tcindtagl; }
			set { _mm_tcindtagl = value; }
		}


		/// <summary>
		/// This constructor initializes all of the member variables.
		/// </summary>
		public movmag()
		{	
			// Marks the object as new, so the first Save inserts. Only some fields get defaults:
			// numbers mostly 0, mm_perqta 1, flags "N", "C" or "S", some codes a single space, and
			// the three dates 1 January 1900. The six key parts and several strings (mm_descr,
			// mm_note and the tipo/serie fields of the or, pr, cl, np, ac and cc groups) stay null
			// and go to the database as NULL unless set.
			_IsNew = true;
			_mm_magaz = 0;
			_mm_magaz2 = 0;
			_mm_causale = 0;
			_mm_causale2 = 0;
			_mm_codart = " ";
			_mm_unmis = " ";
			_mm_colli = 0;
			_mm_quant = 0;
			_mm_prezzo = 0;
			_mm_scont1 = 0;
			_mm_scont2 = 0;
			_mm_scont3 = 0;
			_mm_codiva = 0;
			_mm_preziva = 0;
			_mm_prezvalc = 0;
			_mm_controp = 0;
			_mm_provv = 0;
			_mm_commen = 0;
			_mm_flelab = "N";
			_mm_flcom = "N";
			_mm_flstat = "N";
			_mm_oranno = 0;
			_mm_ornum = 0;
			_mm_orriga = 0;
			_mm_salcon = "C";
			_mm_stasino = "S";
			_mm_prelist = 0;
			_mm_massakg = 0;
			_mm_massaum2 = 0;
			_mm_valstat = 0;
			_mm_provv2 = 0;
			_mm_percvst = 0;
			_mm_codcfam = " ";
			_mm_commeca = 0;
			_mm_subcommeca = " ";
			_mm_valore = 0;
			_mm_qtadisimp = 0;
			_mm_coldisimp = 0;
			_mm_valdisimp = 0;
			_mm_lotto = 0;
			_mm_qtafatt = 0;
			_mm_contocontr = 0;
			_mm_codcena = 0;
			_mm_codvuo = 0;
			_mm_vprovv = 0;
			_mm_vprovv2 = 0;
			_mm_ump = " ";
			_mm_numpac = 0;
			_mm_codclie = 0;
			_mm_pranno = 0;
			_mm_prnum = 0;
			_mm_prriga = 0;
			_mm_clanno = 0;
			_mm_clnum = 0;
			_mm_clriga = 0;
			_mm_npanno = 0;
			_mm_npnum = 0;
			_mm_npriga = 0;
			_mm_npqtadis = 0;
			_mm_npcoldis = 0;
			_mm_npvaldis = 0;
			_mm_npsalcon = "C";
			_mm_nprcoleva = 0;
			_mm_nprquaeva = 0;
			_mm_nprflevas = "C";
			_mm_nprvalore = 0;
			_mm_misura1 = 0;
			_mm_misura2 = 0;
			_mm_misura3 = 0;
			// The string is read with the it-IT culture (day/month/year); since day and month are
			// both 01 here, the result is 1 January 1900 either way.
			_mm_ultagg = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT",false));
			_mm_perqta = 1;
			_mm_flkit = " ";
			_mm_ktriga = 0;
			_mm_prezivav = 0;
			_mm_valorev = 0;
			_mm_valdisimpv = 0;
			_mm_numpacv = 0;
			_mm_npvaldisv = 0;
			_mm_nprvalorev = 0;
			_mm_costorel = 0;
			_mm_datini = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT",false));
			_mm_datfin = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT",false));
			_mm_acanno = 0;
			_mm_acnum = 0;
			_mm_scont4 = 0;
			_mm_scont5 = 0;
			_mm_scont6 = 0;
			_mm_ccanno = 0;
			_mm_ccnum = 0;
			_mm_ccriga = 0;
			_mm_numpex = 0;
			_mm_flprznet = "N";
			_mm_flforf = "N";
			_mm_verdb = 0;
			_mm_umprz = " ";
			_mm_qtap = 0;
			_mm_przp = 0;
			_mm_przpval = 0;
			_mm_przpiva = 0;
			_mm_qtapdis = 0;
			_mm_npqtapdis = 0;
			_mm_nprqtapeva = 0;
			_mm_fase = 0;
			_mm_codlavo = 0;
			_mm_pmtaskid = 0;
			_mm_pmsalcon = "C";
			_mm_pmqtadis = 0;
			_mm_pmvaldis = 0;
			_mm_ubicaz = " ";
			_mm_codtpro = 0;
			_mm_tctaglia = " ";
			_mm_tcindtagl = 0;
		}

		/// <summary>
		/// Builds one movmag from the reader's current row. It starts from the constructor, so
		/// defaults survive for DBNull columns: a NULL mm_quant reads back as 0 and a NULL
		/// mm_flelab as "N", while fields without a default, such as the key parts, stay null. Each
		/// column is looked up by name, so the query must return every column; a missing one makes
		/// the reader indexer throw IndexOutOfRangeException.
		/// </summary>
		private static movmag GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			movmag newMovmag = new movmag();
			// Each column is tested against DBNull.Value before conversion, because
			// Convert.ToString turns DBNull into an empty string and the numeric Convert methods
			// throw InvalidCastException on it.
			if (rd["codditt"] != System.DBNull.Value)
				newMovmag.codditt = Convert.ToString(rd["codditt"]);
			if (rd["mm_tipork"] != System.DBNull.Value)
				newMovmag.mm_tipork = Convert.ToString(rd["mm_tipork"]);
			if (rd["mm_anno"] != System.DBNull.Value)
				newMovmag.mm_anno = Convert.ToInt16(rd["mm_anno"]);
			if (rd["mm_serie"] != System.DBNull.Value)
				newMovmag.mm_serie = Convert.ToString(rd["mm_serie"]);
			if (rd["mm_numdoc"] != System.DBNull.Value)
				newMovmag.mm_numdoc = Convert.ToInt32(rd["mm_numdoc"]);
			if (rd["mm_riga"] != System.DBNull.Value)
				newMovmag.mm_riga = Convert.ToInt32(rd["mm_riga"]);
			// Convert.ToInt16 throws OverflowException when the stored number does not fit Int16,
			// for example 40000; GetByDataReader wraps it in a plain Exception.
			if (rd["mm_magaz"] != System.DBNull.Value)
				newMovmag.mm_magaz = Convert.ToInt16(rd["mm_magaz"]);
			if (rd["mm_magaz2"] != System.DBNull.Value)
				newMovmag.mm_magaz2 = Convert.ToInt16(rd["mm_magaz2"]);
			if (rd["mm_causale"] != System.DBNull.Value)
				newMovmag.mm_causale = Convert.ToInt16(rd["mm_causale"]);
			if (rd["mm_causale2"] != System.DBNull.Value)
				newMovmag.mm_causale2 = Convert.ToInt16(rd["mm_causale2"]);
			if (rd["mm_codart"] != System.DBNull.Value)
				newMovmag.mm_codart = Convert.ToString(rd["mm_codart"]);
			if (rd["mm_unmis"] != System.DBNull.Value)
				newMovmag.mm_unmis = Convert.ToString(rd["mm_unmis"]);
			if (rd["mm_descr"] != System.DBNull.Value)
				newMovmag.mm_descr = Convert.ToString(rd["mm_descr"]);
			// If the column comes back as a double, Convert.ToDecimal keeps at most 15 significant
			// digits of it.
			if (rd["mm_colli"] != System.DBNull.Value)
				newMovmag.mm_colli = Convert.ToDecimal(rd["mm_colli"]);
			if (rd["mm_quant"] != System.DBNull.Value)
				newMovmag.mm_quant = Convert.ToDecimal(rd["mm_quant"]);
			if (rd["mm_prezzo"] != System.DBNull.Value)
				newMovmag.mm_prezzo = Convert.ToDecimal(rd["mm_prezzo"]);
			if (rd["mm_scont1"] != System.DBNull.Value)
				newMovmag.mm_scont1 = Convert.ToDecimal(rd["mm_scont1"]);
			if (rd["mm_scont2"] != System.DBNull.Value)
				newMovmag.mm_scont2 = Convert.ToDecimal(rd["mm_scont2"]);
			if (rd["mm_scont3"] != System.DBNull.Value)
				newMovmag.mm_scont3 = Convert.ToDecimal(rd["mm_scont3"]);
			if (rd["mm_codiva"] != System.DBNull.Value)
				newMovmag.mm_codiva = Convert.ToInt16(rd["mm_codiva"]);
			if (rd["mm_preziva"] != System.DBNull.Value)
				newMovmag.mm_preziva = Convert.ToDecimal(rd["mm_preziva"]);
			if (rd["mm_prezvalc"] != System.DBNull.Value)
				newMovmag.mm_prezvalc = Convert.ToDecimal(rd["mm_prezvalc"]);
			if (rd["mm_controp"] != System.DBNull.Value)
				newMovmag.mm_controp = Convert.ToInt16(rd["mm_controp"]);
			if (rd["mm_provv"] != System.DBNull.Value)
				newMovmag.mm_provv = Convert.ToDecimal(rd["mm_provv"]);
			if (rd["mm_commen"] != System.DBNull.Value)
				newMovmag.mm_commen = Convert.ToInt32(rd["mm_commen"]);
			if (rd["mm_flelab"] != System.DBNull.Value)
				newMovmag.mm_flelab = Convert.ToString(rd["mm_flelab"]);
			if (rd["mm_flcom"] != System.DBNull.Value)
				newMovmag.mm_flcom = Convert.ToString(rd["mm_flcom"]);
			if (rd["mm_flstat"] != System.DBNull.Value)
				newMovmag.mm_flstat = Convert.ToString(rd["mm_flstat"]);
			if (rd["mm_ortipo"] != System.DBNull.Value)
				newMovmag.mm_ortipo = Convert.ToString(rd["mm_ortipo"]);
			if (rd["mm_oranno"] != System.DBNull.Value)
				newMovmag.mm_oranno = Convert.ToInt16(rd["mm_oranno"]);
			if (rd["mm_orserie"] != System.DBNull.Value)
				newMovmag.mm_orserie = Convert.ToString(rd["mm_orserie"]);
			if (rd["mm_ornum"] != System.DBNull.Value)
				newMovmag.mm_ornum = Convert.ToInt32(rd["mm_ornum"]);
			if (rd["mm_orriga"] != System.DBNull.Value)
				newMovmag.mm_orriga = Convert.ToInt32(rd["mm_orriga"]);
			if (rd["mm_salcon"] != System.DBNull.Value)
				newMovmag.mm_salcon = Convert.ToString(rd["mm_salcon"]);
			if (rd["mm_matric"] != System.DBNull.Value)
				newMovmag.mm_matric = Convert.ToString(rd["mm_matric"]);
			if (rd["mm_stasino"] != System.DBNull.Value)
				newMovmag.mm_stasino = Convert.ToString(rd["mm_stasino"]);
			if (rd["mm_prelist"] != System.DBNull.Value)
				newMovmag.mm_prelist = Convert.ToDecimal(rd["mm_prelist"]);
			if (rd["mm_codnomc"] != System.DBNull.Value)
				newMovmag.mm_codnomc = Convert.ToString(rd["mm_codnomc"]);
			if (rd["mm_massakg"] != System.DBNull.Value)
				newMovmag.mm_massakg = Convert.ToDecimal(rd["mm_massakg"]);
			if (rd["mm_massaum2"] != System.DBNull.Value)
				newMovmag.mm_massaum2 = Convert.ToDecimal(rd["mm_massaum2"]);
			if (rd["mm_valstat"] != System.DBNull.Value)
				newMovmag.mm_valstat = Convert.ToDecimal(rd["mm_valstat"]);
			if (rd["mm_proorig"] != System.DBNull.Value)
				newMovmag.mm_proorig = Convert.ToString(rd["mm_proorig"]);
			if (rd["mm_provv2"] != System.DBNull.Value)
				newMovmag.mm_provv2 = Convert.ToDecimal(rd["mm_provv2"]);
			if (rd["mm_percvst"] != System.DBNull.Value)
				newMovmag.mm_percvst = Convert.ToDecimal(rd["mm_percvst"]);
			if (rd["mm_codcfam"] != System.DBNull.Value)
				newMovmag.mm_codcfam = Convert.ToString(rd["mm_codcfam"]);
			if (rd["mm_commeca"] != System.DBNull.Value)
				newMovmag.mm_commeca = Convert.ToInt32(rd["mm_commeca"]);
			if (rd["mm_subcommeca"] != System.DBNull.Value)
				newMovmag.mm_subcommeca = Convert.ToString(rd["mm_subcommeca"]);
			if (rd["mm_valore"] != System.DBNull.Value)
				newMovmag.mm_valore = Convert.ToDecimal(rd["mm_valore"]);
			if (rd["mm_qtadisimp"] != System.DBNull.Value)
				newMovmag.mm_qtadisimp = Convert.ToDecimal(rd["mm_qtadisimp"]);
			if (rd["mm_coldisimp"] != System.DBNull.Value)
				newMovmag.mm_coldisimp = Convert.ToDecimal(rd["mm_coldisimp"]);
			if (rd["mm_valdisimp"] != System.DBNull.Value)
				newMovmag.mm_valdisimp = Convert.ToDecimal(rd["mm_valdisimp"]);
			if (rd["mm_lotto"] != System.DBNull.Value)
				newMovmag.mm_lotto = Convert.ToInt32(rd["mm_lotto"]);
			if (rd["mm_qtafatt"] != System.DBNull.Value)
				newMovmag.mm_qtafatt = Convert.ToDecimal(rd["mm_qtafatt"]);
			if (rd["mm_contocontr"] != System.DBNull.Value)
				newMovmag.mm_contocontr = Convert.ToDecimal(rd["mm_contocontr"]);
			if (rd["mm_codcena"] != System.DBNull.Value)
				newMovmag.mm_codcena = Convert.ToInt32(rd["mm_codcena"]);
			if (rd["mm_desint"] != System.DBNull.Value)
				newMovmag.mm_desint = Convert.ToString(rd["mm_desint"]);
			if (rd["mm_codvuo"] != System.DBNull.Value)
				newMovmag.mm_codvuo = Convert.ToInt16(rd["mm_codvuo"]);
			if (rd["mm_vprovv"] != System.DBNull.Value)
				newMovmag.mm_vprovv = Convert.ToDecimal(rd["mm_vprovv"]);
			if (rd["mm_vprovv2"] != System.DBNull.Value)
				newMovmag.mm_vprovv2 = Convert.ToDecimal(rd["mm_vprovv2"]);
			if (rd["mm_ump"] != System.DBNull.Value)
				newMovmag.mm_ump = Convert.ToString(rd["mm_ump"]);
			if (rd["mm_note"] != System.DBNull.Value)
				newMovmag.mm_note = Convert.ToString(rd["mm_note"]);
			if (rd["mm_numpac"] != System.DBNull.Value)
				newMovmag.mm_numpac = Convert.ToDecimal(rd["mm_numpac"]);
			if (rd["mm_codclie"] != System.DBNull.Value)
				newMovmag.mm_codclie = Convert.ToInt32(rd["mm_codclie"]);
			if (rd["mm_prtipo"] != System.DBNull.Value)
				newMovmag.mm_prtipo = Convert.ToString(rd["mm_prtipo"]);
			if (rd["mm_pranno"] != System.DBNull.Value)
				newMovmag.mm_pranno = Convert.ToInt16(rd["mm_pranno"]);
			if (rd["mm_prserie"] != System.DBNull.Value)
				newMovmag.mm_prserie = Convert.ToString(rd["mm_prserie"]);
			if (rd["mm_prnum"] != System.DBNull.Value)
				newMovmag.mm_prnum = Convert.ToInt32(rd["mm_prnum"]);
			if (rd["mm_prriga"] != System.DBNull.Value)
				newMovmag.mm_prriga = Convert.ToInt32(rd["mm_prriga"]);
			if (rd["mm_cltipo"] != System.DBNull.Value)
				newMovmag.mm_cltipo = Convert.ToString(rd["mm_cltipo"]);
			if (rd["mm_clanno"] != System.DBNull.Value)
				newMovmag.mm_clanno = Convert.ToInt16(rd["mm_clanno"]);
			if (rd["mm_clserie"] != System.DBNull.Value)
				newMovmag.mm_clserie = Convert.ToString(rd["mm_clserie"]);
			if (rd["mm_clnum"] != System.DBNull.Value)
				newMovmag.mm_clnum = Convert.ToInt32(rd["mm_clnum"]);
			if (rd["mm_clriga"] != System.DBNull.Value)
				newMovmag.mm_clriga = Convert.ToInt32(rd["mm_clriga"]);
			if (rd["mm_nptipo"] != System.DBNull.Value)
				newMovmag.mm_nptipo = Convert.ToString(rd["mm_nptipo"]);
			if (rd["mm_npanno"] != System.DBNull.Value)
				newMovmag.mm_npanno = Convert.ToInt16(rd["mm_npanno"]);
			if (rd["mm_npserie"] != System.DBNull.Value)
				newMovmag.mm_npserie = Convert.ToString(rd["mm_npserie"]);
			if (rd["mm_npnum"] != System.DBNull.Value)
				newMovmag.mm_npnum = Convert.ToInt32(rd["mm_npnum"]);
			if (rd["mm_npriga"] != System.DBNull.Value)
				newMovmag.mm_npriga = Convert.ToInt32(rd["mm_npriga"]);
			if (rd["mm_npqtadis"] != System.DBNull.Value)
				newMovmag.mm_npqtadis = Convert.ToDecimal(rd["mm_npqtadis"]);
			if (rd["mm_npcoldis"] != System.DBNull.Value)
				newMovmag.mm_npcoldis = Convert.ToDecimal(rd["mm_npcoldis"]);
			if (rd["mm_npvaldis"] != System.DBNull.Value)
				newMovmag.mm_npvaldis = Convert.ToDecimal(rd["mm_npvaldis"]);
			if (rd["mm_npsalcon"] != System.DBNull.Value)
				newMovmag.mm_npsalcon = Convert.ToString(rd["mm_npsalcon"]);
			if (rd["mm_nprcoleva"] != System.DBNull.Value)
				newMovmag.mm_nprcoleva = Convert.ToDecimal(rd["mm_nprcoleva"]);
			if (rd["mm_nprquaeva"] != System.DBNull.Value)
				newMovmag.mm_nprquaeva = Convert.ToDecimal(rd["mm_nprquaeva"]);
			if (rd["mm_nprflevas"] != System.DBNull.Value)
				newMovmag.mm_nprflevas = Convert.ToString(rd["mm_nprflevas"]);
			if (rd["mm_nprvalore"] != System.DBNull.Value)
				newMovmag.mm_nprvalore = Convert.ToDecimal(rd["mm_nprvalore"]);
			if (rd["mm_misura1"] != System.DBNull.Value)
				newMovmag.mm_misura1 = Convert.ToDecimal(rd["mm_misura1"]);
			if (rd["mm_misura2"] != System.DBNull.Value)
				newMovmag.mm_misura2 = Convert.ToDecimal(rd["mm_misura2"]);
			if (rd["mm_misura3"] != System.DBNull.Value)
				newMovmag.mm_misura3 = Convert.ToDecimal(rd["mm_misura3"]);
			// A NULL date leaves the constructor value of 1 January 1900 rather than null.
			if (rd["mm_ultagg"] != System.DBNull.Value)
				newMovmag.mm_ultagg = Convert.ToDateTime(rd["mm_ultagg"]);
			if (rd["mm_perqta"] != System.DBNull.Value)
				newMovmag.mm_perqta = Convert.ToDecimal(rd["mm_perqta"]);
			if (rd["mm_flkit"] != System.DBNull.Value)
				newMovmag.mm_flkit = Convert.ToString(rd["mm_flkit"]);
			if (rd["mm_ktriga"] != System.DBNull.Value)
				newMovmag.mm_ktriga = Convert.ToInt32(rd["mm_ktriga"]);
			if (rd["mm_prezivav"] != System.DBNull.Value)
				newMovmag.mm_prezivav = Convert.ToDecimal(rd["mm_prezivav"]);
			if (rd["mm_valorev"] != System.DBNull.Value)
				newMovmag.mm_valorev = Convert.ToDecimal(rd["mm_valorev"]);
			if (rd["mm_valdisimpv"] != System.DBNull.Value)
				newMovmag.mm_valdisimpv = Convert.ToDecimal(rd["mm_valdisimpv"]);
			if (rd["mm_numpacv"] != System.DBNull.Value)
				newMovmag.mm_numpacv = Convert.ToDecimal(rd["mm_numpacv"]);
			if (rd["mm_npvaldisv"] != System.DBNull.Value)
				newMovmag.mm_npvaldisv = Convert.ToDecimal(rd["mm_npvaldisv"]);
			if (rd["mm_nprvalorev"] != System.DBNull.Value)
				newMovmag.mm_nprvalorev = Convert.ToDecimal(rd["mm_nprvalorev"]);
			if (rd["mm_costorel"] != System.DBNull.Value)
				newMovmag.mm_costorel = Convert.ToDecimal(rd["mm_costorel"]);
			if (rd["mm_datini"] != System.DBNull.Value)
				newMovmag.mm_datini = Convert.ToDateTime(rd["mm_datini"]);
			if (rd["mm_datfin"] != System.DBNull.Value)
				newMovmag.mm_datfin = Convert.ToDateTime(rd["mm_datfin"]);
			if (rd["mm_actipo"] != System.DBNull.Value)
				newMovmag.mm_actipo = Convert.ToString(rd["mm_actipo"]);
			if (rd["mm_acanno"] != System.DBNull.Value)
				newMovmag.mm_acanno = Convert.ToInt16(rd["mm_acanno"]);
			if (rd["mm_acserie"] != System.DBNull.Value)
				newMovmag.mm_acserie = Convert.ToString(rd["mm_acserie"]);
			if (rd["mm_acnum"] != System.DBNull.Value)
				newMovmag.mm_acnum = Convert.ToInt32(rd["mm_acnum"]);
			if (rd["mm_scont4"] != System.DBNull.Value)
				newMovmag.mm_scont4 = Convert.ToDecimal(rd["mm_scont4"]);
			if (rd["mm_scont5"] != System.DBNull.Value)
				newMovmag.mm_scont5 = Convert.ToDecimal(rd["mm_scont5"]);
			if (rd["mm_scont6"] != System.DBNull.Value)
				newMovmag.mm_scont6 = Convert.ToDecimal(rd["mm_scont6"]);
			if (rd["mm_cctipo"] != System.DBNull.Value)
				newMovmag.mm_cctipo = Convert.ToString(rd["mm_cctipo"]);
			if (rd["mm_ccanno"] != System.DBNull.Value)
				newMovmag.mm_ccanno = Convert.ToInt16(rd["mm_ccanno"]);
			if (rd["mm_ccserie"] != System.DBNull.Value)
				newMovmag.mm_ccserie = Convert.ToString(rd["mm_ccserie"]);
			if (rd["mm_ccnum"] != System.DBNull.Value)
				newMovmag.mm_ccnum = Convert.ToInt32(rd["mm_ccnum"]);
			if (rd["mm_ccriga"] != System.DBNull.Value)
				newMovmag.mm_ccriga = Convert.ToInt32(rd["mm_ccriga"]);
			if (rd["mm_numpex"] != System.DBNull.Value)
				newMovmag.mm_numpex = Convert.ToDecimal(rd["mm_numpex"]);
			if (rd["mm_flprznet"] != System.DBNull.Value)
				newMovmag.mm_flprznet = Convert.ToString(rd["mm_flprznet"]);
			if (rd["mm_flforf"] != System.DBNull.Value)
				newMovmag.mm_flforf = Convert.ToString(rd["mm_flforf"]);
			if (rd["mm_verdb"] != System.DBNull.Value)
				newMovmag.mm_verdb = Convert.ToInt16(rd["mm_verdb"]);
			if (rd["mm_umprz"] != System.DBNull.Value)
				newMovmag.mm_umprz = Convert.ToString(rd["mm_umprz"]);
			if (rd["mm_qtap"] != System.DBNull.Value)
				newMovmag.mm_qtap = Convert.ToDecimal(rd["mm_qtap"]);
			if (rd["mm_przp"] != System.DBNull.Value)
				newMovmag.mm_przp = Convert.ToDecimal(rd["mm_przp"]);
			if (rd["mm_przpval"] != System.DBNull.Value)
				newMovmag.mm_przpval = Convert.ToDecimal(rd["mm_przpval"]);
			if (rd["mm_przpiva"] != System.DBNull.Value)
				newMovmag.mm_przpiva = Convert.ToDecimal(rd["mm_przpiva"]);
			if (rd["mm_qtapdis"] != System.DBNull.Value)
				newMovmag.mm_qtapdis = Convert.ToDecimal(rd["mm_qtapdis"]);
			if (rd["mm_npqtapdis"] != System.DBNull.Value)
				newMovmag.mm_npqtapdis = Convert.ToDecimal(rd["mm_npqtapdis"]);
			if (rd["mm_nprqtapeva"] != System.DBNull.Value)
				newMovmag.mm_nprqtapeva = Convert.ToDecimal(rd["mm_nprqtapeva"]);
			if (rd["mm_fase"] != System.DBNull.Value)
				newMovmag.mm_fase = Convert.ToInt16(rd["mm_fase"]);
			if (rd["mm_codlavo"] != System.DBNull.Value)
				newMovmag.mm_codlavo = Convert.ToInt16(rd["mm_codlavo"]);
			if (rd["mm_pmtaskid"] != System.DBNull.Value)
				newMovmag.mm_pmtaskid = Convert.ToInt32(rd["mm_pmtaskid"]);
			if (rd["mm_pmsalcon"] != System.DBNull.Value)
				newMovmag.mm_pmsalcon = Convert.ToString(rd["mm_pmsalcon"]);
			if (rd["mm_pmqtadis"] != System.DBNull.Value)
				newMovmag.mm_pmqtadis = Convert.ToDecimal(rd["mm_pmqtadis"]);
			if (rd["mm_pmvaldis"] != System.DBNull.Value)
				newMovmag.mm_pmvaldis = Convert.ToDecimal(rd["mm_pmvaldis"]);
			if (rd["mm_ubicaz"] != System.DBNull.Value)
				newMovmag.mm_ubicaz = Convert.ToString(rd["mm_ubicaz"]);
			if (rd["mm_codtpro"] != System.DBNull.Value)
				newMovmag.mm_codtpro = Convert.ToInt16(rd["mm_codtpro"]);
			if (rd["mm_tctaglia"] != System.DBNull.Value)
				newMovmag.mm_tctaglia = Convert.ToString(rd["mm_tctaglia"]);
			if (rd["mm_tcindtagl"] != System.DBNull.Value)
				newMovmag.mm_tcindtagl = Convert.ToInt16(rd["mm_tcindtagl"]);
			// Set last so a row loaded from the database is treated as existing: Save on it runs
			// UPDATE, not INSERT.
			newMovmag.IsNew = false;
			return newMovmag;
		}

		/// <summary>
		/// Reads the whole table with no filter and materializes each row through GetByDataReader
		/// on the default connection string; an empty table gives an empty collection.
		/// </summary>
		public static movmag_Collection GetAllCollection()
		{
			return GetByDataReader(new System.Data.SqlClient.SqlCommand(@"SELECT * FROM movmag "));
		}

		public static movmag_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is concatenated into the SQL, so it must pass VerificaOrdinamento first;
			// an accepted "mm_anno, mm_numdoc" yields SELECT * FROM movmag ORDER BY mm_anno,
			// mm_numdoc.
			return GetByDataReader(new System.Data.SqlClient.SqlCommand(@"SELECT * FROM movmag ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			// Returns raw rows as a DataTable from TnetSql.ExecuteReader, so no constructor
			// defaults apply and NULL columns stay DBNull.
			return TnetSql.ExecuteReader("SELECT * FROM movmag");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Same ordering check as GetAllCollection_Ord, but the result is a DataTable rather
			// than movmag objects.
			return TnetSql.ExecuteReader("SELECT * FROM movmag ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Ammette nell'ordinamento solo nomi di colonna, virgole, spazi, punti e parentesi quadre.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null ColsOrder skips the regex and is returned unchanged. Any other value must
			// match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException
			// naming ColsOrder is thrown before any SQL runs.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			// Validation only: the accepted text is returned exactly as given, without trimming or
			// quoting.
			return ColsOrder;
		}

		/// <summary>
		/// Load a Collection of movmag objects based on the specified SQL command object.
		/// </summary>
		/// <param name="cmd">A SqlCommand object with a specified SQL statement and any required parameters.</param>
		public static movmag_Collection GetByDataReader(SqlCommand cmd)
		{
			// The caller's command gets its Connection replaced with a new connection on
			// TnetSql.ConnectionString, which is disposed before return. Rows are added in reader
			// order, one movmag per row; a query that matches nothing returns an empty collection.
			movmag_Collection movmagColl = new movmag_Collection();
			SqlConnection _conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rdr = null;
			cmd.Connection = _conn;
			// The connection is opened before the try block, so an error while opening reaches the
			// caller as SqlClient throws it, without the wrapping applied below.
			_conn.Open();
			// True only until the first row, so the paging total is read at most once per call.
			bool prima=true;
			try
			{	
				rdr = cmd.ExecuteReader();
				while (rdr.Read())
				{
					if(prima)
					{
						prima=false;
						try
						{
							// Reads the optional paging total from the first row. If the query has
							// no totaleRigheQuery column the indexer throws, and if the value is
							// not a boxed int the cast throws; either way the empty catch leaves
							// TotaleRighePerPaginazione as the collection set it.
							movmagColl.TotaleRighePerPaginazione = (int)rdr["totaleRigheQuery"];
						}
						catch
						{
							//non ce anche per retrocompatibilita
						}
					}
					
					// Converts the current row; an exception here, such as OverflowException from
					// GetByReaderRow, stops the loop and goes to the handlers below, so no partial
					// collection is returned.
					movmagColl.Add(GetByReaderRow(rdr));
				}
			}
			catch(System.Data.SqlClient.SqlException SqlDBExc)
			{
				// A SqlException is rethrown as a plain Exception with the same message and the
				// original as InnerException, so callers catching SqlException must inspect
				// InnerException.
				throw new Exception(SqlDBExc.Message, SqlDBExc);
			}
			catch(Exception Exc)
			{
				// Any other failure is wrapped the same way, keeping the original as
				// InnerException.
				throw new Exception(Exc.Message, Exc);
			}
			finally 
			{
				// Runs on success and on failure; the reader is closed before the connection, and
				// only if ExecuteReader got as far as creating it.
				if (rdr != null && !rdr.IsClosed) rdr.Close();
				_conn.Close();
				_conn.Dispose();
			}
			return movmagColl;
		}

		/// <summary>
		/// Load an object from the database based on its primary key.
		/// </summary>
		/// <param name="par_codditt">codditt</param>
		/// <param name="par_mm_tipork">mm_tipork</param>
		/// <param name="par_mm_anno">mm_anno</param>
		/// <param name="par_mm_serie">mm_serie</param>
		/// <param name="par_mm_numdoc">mm_numdoc</param>
		/// <param name="par_mm_riga">mm_riga</param>
		/// <returns>movmag</returns>
		public static movmag GetByPk(object par_codditt, object par_mm_tipork, object par_mm_anno, object par_mm_serie, object par_mm_numdoc, object par_mm_riga)
		{
			// Filters on all six key parts through movmag_Query.AddWhereUguale and runs on the
			// default connection; returns the first row found, or null when nothing matches.
			movmag_Query TmpQryObj = new movmag_Query();
			TmpQryObj.AddWhereUguale("codditt", par_codditt);
			TmpQryObj.AddWhereUguale("mm_tipork", par_mm_tipork);
			TmpQryObj.AddWhereUguale("mm_anno", par_mm_anno);
			TmpQryObj.AddWhereUguale("mm_serie", par_mm_serie);
			TmpQryObj.AddWhereUguale("mm_numdoc", par_mm_numdoc);
			TmpQryObj.AddWhereUguale("mm_riga", par_mm_riga);
			movmag_Collection movmagCollection = TmpQryObj.GetCollection();
			// Only element 0 is used; the caller gets null rather than an exception when no row
			// matches.
			if (movmagCollection.Count > 0)
				return movmagCollection[0];
			else
				return null;
		}

		/// <summary>
		/// Adds one named parameter per column, always reading the backing fields. A null field is
		/// sent as DBNull.Value, which SqlClient sends as SQL NULL, whereas a parameter whose Value
		/// is null counts as not supplied. INSERT and UPDATE both use this full set, and parameters
		/// bind by name, so their order does not matter.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			if(_codditt == null)
				param = new SqlParameter("@codditt", System.DBNull.Value);
			else
				param = new SqlParameter("@codditt", _codditt);
			// SqlDbType is set after construction, overriding the type SqlClient would infer from
			// the value, so even a DBNull parameter carries a declared type.
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_tipork == null)
				param = new SqlParameter("@mm_tipork", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_tipork", _mm_tipork);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_anno == null)
				param = new SqlParameter("@mm_anno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_anno", _mm_anno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_serie == null)
				param = new SqlParameter("@mm_serie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_serie", _mm_serie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_numdoc == null)
				param = new SqlParameter("@mm_numdoc", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_numdoc", _mm_numdoc);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_riga == null)
				param = new SqlParameter("@mm_riga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_riga", _mm_riga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_magaz == null)
				param = new SqlParameter("@mm_magaz", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_magaz", _mm_magaz);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_magaz2 == null)
				param = new SqlParameter("@mm_magaz2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_magaz2", _mm_magaz2);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_causale == null)
				param = new SqlParameter("@mm_causale", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_causale", _mm_causale);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_causale2 == null)
				param = new SqlParameter("@mm_causale2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_causale2", _mm_causale2);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_codart == null)
				param = new SqlParameter("@mm_codart", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codart", _mm_codart);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_unmis == null)
				param = new SqlParameter("@mm_unmis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_unmis", _mm_unmis);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_descr == null)
				param = new SqlParameter("@mm_descr", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_descr", _mm_descr);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_colli == null)
				param = new SqlParameter("@mm_colli", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_colli", _mm_colli);
			// Decimal fields are bound with per-column types: mm_colli, quantities, discounts and
			// measures as Float; prices and values as Decimal.
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_quant == null)
				param = new SqlParameter("@mm_quant", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_quant", _mm_quant);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_prezzo == null)
				param = new SqlParameter("@mm_prezzo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prezzo", _mm_prezzo);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_scont1 == null)
				param = new SqlParameter("@mm_scont1", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_scont1", _mm_scont1);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_scont2 == null)
				param = new SqlParameter("@mm_scont2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_scont2", _mm_scont2);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_scont3 == null)
				param = new SqlParameter("@mm_scont3", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_scont3", _mm_scont3);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_codiva == null)
				param = new SqlParameter("@mm_codiva", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codiva", _mm_codiva);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_preziva == null)
				param = new SqlParameter("@mm_preziva", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_preziva", _mm_preziva);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_prezvalc == null)
				param = new SqlParameter("@mm_prezvalc", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prezvalc", _mm_prezvalc);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_controp == null)
				param = new SqlParameter("@mm_controp", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_controp", _mm_controp);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_provv == null)
				param = new SqlParameter("@mm_provv", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_provv", _mm_provv);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_commen == null)
				param = new SqlParameter("@mm_commen", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_commen", _mm_commen);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_flelab == null)
				param = new SqlParameter("@mm_flelab", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_flelab", _mm_flelab);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_flcom == null)
				param = new SqlParameter("@mm_flcom", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_flcom", _mm_flcom);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_flstat == null)
				param = new SqlParameter("@mm_flstat", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_flstat", _mm_flstat);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_ortipo == null)
				param = new SqlParameter("@mm_ortipo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ortipo", _mm_ortipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_oranno == null)
				param = new SqlParameter("@mm_oranno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_oranno", _mm_oranno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_orserie == null)
				param = new SqlParameter("@mm_orserie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_orserie", _mm_orserie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_ornum == null)
				param = new SqlParameter("@mm_ornum", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ornum", _mm_ornum);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_orriga == null)
				param = new SqlParameter("@mm_orriga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_orriga", _mm_orriga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_salcon == null)
				param = new SqlParameter("@mm_salcon", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_salcon", _mm_salcon);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_matric == null)
				param = new SqlParameter("@mm_matric", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_matric", _mm_matric);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_stasino == null)
				param = new SqlParameter("@mm_stasino", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_stasino", _mm_stasino);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_prelist == null)
				param = new SqlParameter("@mm_prelist", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prelist", _mm_prelist);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_codnomc == null)
				param = new SqlParameter("@mm_codnomc", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codnomc", _mm_codnomc);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_massakg == null)
				param = new SqlParameter("@mm_massakg", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_massakg", _mm_massakg);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_massaum2 == null)
				param = new SqlParameter("@mm_massaum2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_massaum2", _mm_massaum2);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_valstat == null)
				param = new SqlParameter("@mm_valstat", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_valstat", _mm_valstat);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_proorig == null)
				param = new SqlParameter("@mm_proorig", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_proorig", _mm_proorig);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_provv2 == null)
				param = new SqlParameter("@mm_provv2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_provv2", _mm_provv2);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_percvst == null)
				param = new SqlParameter("@mm_percvst", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_percvst", _mm_percvst);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_codcfam == null)
				param = new SqlParameter("@mm_codcfam", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codcfam", _mm_codcfam);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_commeca == null)
				param = new SqlParameter("@mm_commeca", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_commeca", _mm_commeca);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_subcommeca == null)
				param = new SqlParameter("@mm_subcommeca", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_subcommeca", _mm_subcommeca);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_valore == null)
				param = new SqlParameter("@mm_valore", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_valore", _mm_valore);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_qtadisimp == null)
				param = new SqlParameter("@mm_qtadisimp", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_qtadisimp", _mm_qtadisimp);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_coldisimp == null)
				param = new SqlParameter("@mm_coldisimp", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_coldisimp", _mm_coldisimp);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_valdisimp == null)
				param = new SqlParameter("@mm_valdisimp", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_valdisimp", _mm_valdisimp);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_lotto == null)
				param = new SqlParameter("@mm_lotto", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_lotto", _mm_lotto);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_qtafatt == null)
				param = new SqlParameter("@mm_qtafatt", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_qtafatt", _mm_qtafatt);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_contocontr == null)
				param = new SqlParameter("@mm_contocontr", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_contocontr", _mm_contocontr);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_codcena == null)
				param = new SqlParameter("@mm_codcena", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codcena", _mm_codcena);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_desint == null)
				param = new SqlParameter("@mm_desint", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_desint", _mm_desint);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_codvuo == null)
				param = new SqlParameter("@mm_codvuo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codvuo", _mm_codvuo);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_vprovv == null)
				param = new SqlParameter("@mm_vprovv", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_vprovv", _mm_vprovv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_vprovv2 == null)
				param = new SqlParameter("@mm_vprovv2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_vprovv2", _mm_vprovv2);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_ump == null)
				param = new SqlParameter("@mm_ump", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ump", _mm_ump);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_note == null)
				param = new SqlParameter("@mm_note", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_note", _mm_note);
			// Bound as Text, the only such column; Verifica has no length limit for it.
			param.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(param);

			if(_mm_numpac == null)
				param = new SqlParameter("@mm_numpac", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_numpac", _mm_numpac);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_codclie == null)
				param = new SqlParameter("@mm_codclie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codclie", _mm_codclie);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_prtipo == null)
				param = new SqlParameter("@mm_prtipo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prtipo", _mm_prtipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_pranno == null)
				param = new SqlParameter("@mm_pranno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_pranno", _mm_pranno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_prserie == null)
				param = new SqlParameter("@mm_prserie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prserie", _mm_prserie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_prnum == null)
				param = new SqlParameter("@mm_prnum", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prnum", _mm_prnum);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_prriga == null)
				param = new SqlParameter("@mm_prriga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prriga", _mm_prriga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_cltipo == null)
				param = new SqlParameter("@mm_cltipo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_cltipo", _mm_cltipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_clanno == null)
				param = new SqlParameter("@mm_clanno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_clanno", _mm_clanno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_clserie == null)
				param = new SqlParameter("@mm_clserie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_clserie", _mm_clserie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_clnum == null)
				param = new SqlParameter("@mm_clnum", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_clnum", _mm_clnum);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_clriga == null)
				param = new SqlParameter("@mm_clriga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_clriga", _mm_clriga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_nptipo == null)
				param = new SqlParameter("@mm_nptipo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nptipo", _mm_nptipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_npanno == null)
				param = new SqlParameter("@mm_npanno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npanno", _mm_npanno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_npserie == null)
				param = new SqlParameter("@mm_npserie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npserie", _mm_npserie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_npnum == null)
				param = new SqlParameter("@mm_npnum", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npnum", _mm_npnum);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_npriga == null)
				param = new SqlParameter("@mm_npriga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npriga", _mm_npriga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_npqtadis == null)
				param = new SqlParameter("@mm_npqtadis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npqtadis", _mm_npqtadis);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_npcoldis == null)
				param = new SqlParameter("@mm_npcoldis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npcoldis", _mm_npcoldis);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_npvaldis == null)
				param = new SqlParameter("@mm_npvaldis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npvaldis", _mm_npvaldis);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_npsalcon == null)
				param = new SqlParameter("@mm_npsalcon", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npsalcon", _mm_npsalcon);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_nprcoleva == null)
				param = new SqlParameter("@mm_nprcoleva", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nprcoleva", _mm_nprcoleva);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_nprquaeva == null)
				param = new SqlParameter("@mm_nprquaeva", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nprquaeva", _mm_nprquaeva);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_nprflevas == null)
				param = new SqlParameter("@mm_nprflevas", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nprflevas", _mm_nprflevas);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_nprvalore == null)
				param = new SqlParameter("@mm_nprvalore", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nprvalore", _mm_nprvalore);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_misura1 == null)
				param = new SqlParameter("@mm_misura1", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_misura1", _mm_misura1);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_misura2 == null)
				param = new SqlParameter("@mm_misura2", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_misura2", _mm_misura2);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_misura3 == null)
				param = new SqlParameter("@mm_misura3", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_misura3", _mm_misura3);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			// Unless changed, this sends the constructor date 1 January 1900 rather than NULL.
			if(_mm_ultagg == null)
				param = new SqlParameter("@mm_ultagg", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ultagg", _mm_ultagg);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);

			if(_mm_perqta == null)
				param = new SqlParameter("@mm_perqta", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_perqta", _mm_perqta);
			// A new object sends 1 here, the constructor default for mm_perqta.
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_flkit == null)
				param = new SqlParameter("@mm_flkit", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_flkit", _mm_flkit);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_ktriga == null)
				param = new SqlParameter("@mm_ktriga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ktriga", _mm_ktriga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_prezivav == null)
				param = new SqlParameter("@mm_prezivav", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_prezivav", _mm_prezivav);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_valorev == null)
				param = new SqlParameter("@mm_valorev", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_valorev", _mm_valorev);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_valdisimpv == null)
				param = new SqlParameter("@mm_valdisimpv", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_valdisimpv", _mm_valdisimpv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_numpacv == null)
				param = new SqlParameter("@mm_numpacv", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_numpacv", _mm_numpacv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_npvaldisv == null)
				param = new SqlParameter("@mm_npvaldisv", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npvaldisv", _mm_npvaldisv);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_nprvalorev == null)
				param = new SqlParameter("@mm_nprvalorev", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nprvalorev", _mm_nprvalorev);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_costorel == null)
				param = new SqlParameter("@mm_costorel", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_costorel", _mm_costorel);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_datini == null)
				param = new SqlParameter("@mm_datini", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_datini", _mm_datini);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);

			if(_mm_datfin == null)
				param = new SqlParameter("@mm_datfin", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_datfin", _mm_datfin);
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);

			if(_mm_actipo == null)
				param = new SqlParameter("@mm_actipo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_actipo", _mm_actipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_acanno == null)
				param = new SqlParameter("@mm_acanno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_acanno", _mm_acanno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_acserie == null)
				param = new SqlParameter("@mm_acserie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_acserie", _mm_acserie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_acnum == null)
				param = new SqlParameter("@mm_acnum", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_acnum", _mm_acnum);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_scont4 == null)
				param = new SqlParameter("@mm_scont4", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_scont4", _mm_scont4);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_scont5 == null)
				param = new SqlParameter("@mm_scont5", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_scont5", _mm_scont5);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_scont6 == null)
				param = new SqlParameter("@mm_scont6", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_scont6", _mm_scont6);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_cctipo == null)
				param = new SqlParameter("@mm_cctipo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_cctipo", _mm_cctipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_ccanno == null)
				param = new SqlParameter("@mm_ccanno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ccanno", _mm_ccanno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_ccserie == null)
				param = new SqlParameter("@mm_ccserie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ccserie", _mm_ccserie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_ccnum == null)
				param = new SqlParameter("@mm_ccnum", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ccnum", _mm_ccnum);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_ccriga == null)
				param = new SqlParameter("@mm_ccriga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ccriga", _mm_ccriga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_numpex == null)
				param = new SqlParameter("@mm_numpex", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_numpex", _mm_numpex);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_flprznet == null)
				param = new SqlParameter("@mm_flprznet", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_flprznet", _mm_flprznet);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_flforf == null)
				param = new SqlParameter("@mm_flforf", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_flforf", _mm_flforf);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_verdb == null)
				param = new SqlParameter("@mm_verdb", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_verdb", _mm_verdb);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_umprz == null)
				param = new SqlParameter("@mm_umprz", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_umprz", _mm_umprz);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_qtap == null)
				param = new SqlParameter("@mm_qtap", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_qtap", _mm_qtap);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_przp == null)
				param = new SqlParameter("@mm_przp", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_przp", _mm_przp);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_przpval == null)
				param = new SqlParameter("@mm_przpval", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_przpval", _mm_przpval);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_przpiva == null)
				param = new SqlParameter("@mm_przpiva", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_przpiva", _mm_przpiva);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_qtapdis == null)
				param = new SqlParameter("@mm_qtapdis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_qtapdis", _mm_qtapdis);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_npqtapdis == null)
				param = new SqlParameter("@mm_npqtapdis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_npqtapdis", _mm_npqtapdis);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_nprqtapeva == null)
				param = new SqlParameter("@mm_nprqtapeva", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_nprqtapeva", _mm_nprqtapeva);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_fase == null)
				param = new SqlParameter("@mm_fase", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_fase", _mm_fase);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_codlavo == null)
				param = new SqlParameter("@mm_codlavo", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codlavo", _mm_codlavo);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_pmtaskid == null)
				param = new SqlParameter("@mm_pmtaskid", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_pmtaskid", _mm_pmtaskid);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_pmsalcon == null)
				param = new SqlParameter("@mm_pmsalcon", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_pmsalcon", _mm_pmsalcon);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_pmqtadis == null)
				param = new SqlParameter("@mm_pmqtadis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_pmqtadis", _mm_pmqtadis);
			param.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(param);

			if(_mm_pmvaldis == null)
				param = new SqlParameter("@mm_pmvaldis", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_pmvaldis", _mm_pmvaldis);
			param.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(param);

			if(_mm_ubicaz == null)
				param = new SqlParameter("@mm_ubicaz", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_ubicaz", _mm_ubicaz);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_codtpro == null)
				param = new SqlParameter("@mm_codtpro", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_codtpro", _mm_codtpro);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_tctaglia == null)
				param = new SqlParameter("@mm_tctaglia", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_tctaglia", _mm_tctaglia);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_tcindtagl == null)
				param = new SqlParameter("@mm_tcindtagl", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_tcindtagl", _mm_tcindtagl);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

		}
		/// <summary>
		/// Verifica runs first, so an over-long string throws before any parameter or SQL exists.
		/// The command has no connection; Insert hands it to TnetSql.ExecuteNonQuery, and other
		/// callers must attach one themselves.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
		
			AddParameters(cmd);
			// The column list and the VALUES list follow the same order, and each @name matches a
			// parameter from AddParameters. Adding a column means touching the field,
			// GetByReaderRow, AddParameters, both lists here, the UPDATE SET list, Verifica and
			// GetLength for strings, and Columns.
			cmd.CommandText = "INSERT INTO movmag(" +
				"codditt, " +
				"mm_tipork, " +
				"mm_anno, " +
				"mm_serie, " +
				"mm_numdoc, " +
				"mm_riga, " +
				"mm_magaz, " +
				"mm_magaz2, " +
				"mm_causale, " +
				"mm_causale2, " +
				"mm_codart, " +
				"mm_unmis, " +
				"mm_descr, " +
				"mm_colli, " +
				"mm_quant, " +
				"mm_prezzo, " +
				"mm_scont1, " +
				"mm_scont2, " +
				"mm_scont3, " +
				"mm_codiva, " +
				"mm_preziva, " +
				"mm_prezvalc, " +
				"mm_controp, " +
				"mm_provv, " +
				"mm_commen, " +
				"mm_flelab, " +
				"mm_flcom, " +
				"mm_flstat, " +
				"mm_ortipo, " +
				"mm_oranno, " +
				"mm_orserie, " +
				"mm_ornum, " +
				"mm_orriga, " +
				"mm_salcon, " +
				"mm_matric, " +
				"mm_stasino, " +
				"mm_prelist, " +
				"mm_codnomc, " +
				"mm_massakg, " +
				"mm_massaum2, " +
				"mm_valstat, " +
				"mm_proorig, " +
				"mm_provv2, " +
				"mm_percvst, " +
				"mm_codcfam, " +
				"mm_commeca, " +
				"mm_subcommeca, " +
				"mm_valore, " +
				"mm_qtadisimp, " +
				"mm_coldisimp, " +
				"mm_valdisimp, " +
				"mm_lotto, " +
				"mm_qtafatt, " +
				"mm_contocontr, " +
				"mm_codcena, " +
				"mm_desint, " +
				"mm_codvuo, " +
				"mm_vprovv, " +
				"mm_vprovv2, " +
				"mm_ump, " +
				"mm_note, " +
				"mm_numpac, " +
				"mm_codclie, " +
				"mm_prtipo, " +
				"mm_pranno, " +
				"mm_prserie, " +
				"mm_prnum, " +
				"mm_prriga, " +
				"mm_cltipo, " +
				"mm_clanno, " +
				"mm_clserie, " +
				"mm_clnum, " +
				"mm_clriga, " +
				"mm_nptipo, " +
				"mm_npanno, " +
				"mm_npserie, " +
				"mm_npnum, " +
				"mm_npriga, " +
				"mm_npqtadis, " +
				"mm_npcoldis, " +
				"mm_npvaldis, " +
				"mm_npsalcon, " +
				"mm_nprcoleva, " +
				"mm_nprquaeva, " +
				"mm_nprflevas, " +
				"mm_nprvalore, " +
				"mm_misura1, " +
				"mm_misura2, " +
				"mm_misura3, " +
				"mm_ultagg, " +
				"mm_perqta, " +
				"mm_flkit, " +
				"mm_ktriga, " +
				"mm_prezivav, " +
				"mm_valorev, " +
				"mm_valdisimpv, " +
				"mm_numpacv, " +
				"mm_npvaldisv, " +
				"mm_nprvalorev, " +
				"mm_costorel, " +
				"mm_datini, " +
				"mm_datfin, " +
				"mm_actipo, " +
				"mm_acanno, " +
				"mm_acserie, " +
				"mm_acnum, " +
				"mm_scont4, " +
				"mm_scont5, " +
				"mm_scont6, " +
				"mm_cctipo, " +
				"mm_ccanno, " +
				"mm_ccserie, " +
				"mm_ccnum, " +
				"mm_ccriga, " +
				"mm_numpex, " +
				"mm_flprznet, " +
				"mm_flforf, " +
				"mm_verdb, " +
				"mm_umprz, " +
				"mm_qtap, " +
				"mm_przp, " +
				"mm_przpval, " +
				"mm_przpiva, " +
				"mm_qtapdis, " +
				"mm_npqtapdis, " +
				"mm_nprqtapeva, " +
				"mm_fase, " +
				"mm_codlavo, " +
				"mm_pmtaskid, " +
				"mm_pmsalcon, " +
				"mm_pmqtadis, " +
				"mm_pmvaldis, " +
				"mm_ubicaz, " +
				"mm_codtpro, " +
				"mm_tctaglia, " +
				"mm_tcindtagl" +
				") VALUES (" +
				"@codditt, " + 
				"@mm_tipork, " + 
				"@mm_anno, " + 
				"@mm_serie, " + 
				"@mm_numdoc, " + 
				"@mm_riga, " + 
				"@mm_magaz, " + 
				"@mm_magaz2, " + 
				"@mm_causale, " + 
				"@mm_causale2, " + 
				"@mm_codart, " + 
				"@mm_unmis, " + 
				"@mm_descr, " + 
				"@mm_colli, " + 
				"@mm_quant, " + 
				"@mm_prezzo, " + 
				"@mm_scont1, " + 
				"@mm_scont2, " + 
				"@mm_scont3, " + 
				"@mm_codiva, " + 
				"@mm_preziva, " + 
				"@mm_prezvalc, " + 
				"@mm_controp, " + 
				"@mm_provv, " + 
				"@mm_commen, " + 
				"@mm_flelab, " + 
				"@mm_flcom, " + 
				"@mm_flstat, " + 
				"@mm_ortipo, " + 
				"@mm_oranno, " + 
				"@mm_orserie, " + 
				"@mm_ornum, " + 
				"@mm_orriga, " + 
				"@mm_salcon, " + 
				"@mm_matric, " + 
				"@mm_stasino, " + 
				"@mm_prelist, " + 
				"@mm_codnomc, " + 
				"@mm_massakg, " + 
				"@mm_massaum2, " + 
				"@mm_valstat, " + 
				"@mm_proorig, " + 
				"@mm_provv2, " + 
				"@mm_percvst, " + 
				"@mm_codcfam, " + 
				"@mm_commeca, " + 
				"@mm_subcommeca, " + 
				"@mm_valore, " + 
				"@mm_qtadisimp, " + 
				"@mm_coldisimp, " + 
				"@mm_valdisimp, " + 
				"@mm_lotto, " + 
				"@mm_qtafatt, " + 
				"@mm_contocontr, " + 
				"@mm_codcena, " + 
				"@mm_desint, " + 
				"@mm_codvuo, " + 
				"@mm_vprovv, " + 
				"@mm_vprovv2, " + 
				"@mm_ump, " + 
				"@mm_note, " + 
				"@mm_numpac, " + 
				"@mm_codclie, " + 
				"@mm_prtipo, " + 
				"@mm_pranno, " + 
				"@mm_prserie, " + 
				"@mm_prnum, " + 
				"@mm_prriga, " + 
				"@mm_cltipo, " + 
				"@mm_clanno, " + 
				"@mm_clserie, " + 
				"@mm_clnum, " + 
				"@mm_clriga, " + 
				"@mm_nptipo, " + 
				"@mm_npanno, " + 
				"@mm_npserie, " + 
				"@mm_npnum, " + 
				"@mm_npriga, " + 
				"@mm_npqtadis, " + 
				"@mm_npcoldis, " + 
				"@mm_npvaldis, " + 
				"@mm_npsalcon, " + 
				"@mm_nprcoleva, " + 
				"@mm_nprquaeva, " + 
				"@mm_nprflevas, " + 
				"@mm_nprvalore, " + 
				"@mm_misura1, " + 
				"@mm_misura2, " + 
				"@mm_misura3, " + 
				"@mm_ultagg, " + 
				"@mm_perqta, " + 
				"@mm_flkit, " + 
				"@mm_ktriga, " + 
				"@mm_prezivav, " + 
				"@mm_valorev, " + 
				"@mm_valdisimpv, " + 
				"@mm_numpacv, " + 
				"@mm_npvaldisv, " + 
				"@mm_nprvalorev, " + 
				"@mm_costorel, " + 
				"@mm_datini, " + 
				"@mm_datfin, " + 
				"@mm_actipo, " + 
				"@mm_acanno, " + 
				"@mm_acserie, " + 
				"@mm_acnum, " + 
				"@mm_scont4, " + 
				"@mm_scont5, " + 
				"@mm_scont6, " + 
				"@mm_cctipo, " + 
				"@mm_ccanno, " + 
				"@mm_ccserie, " + 
				"@mm_ccnum, " + 
				"@mm_ccriga, " + 
				"@mm_numpex, " + 
				"@mm_flprznet, " + 
				"@mm_flforf, " + 
				"@mm_verdb, " + 
				"@mm_umprz, " + 
				"@mm_qtap, " + 
				"@mm_przp, " + 
				"@mm_przpval, " + 
				"@mm_przpiva, " + 
				"@mm_qtapdis, " + 
				"@mm_npqtapdis, " + 
				"@mm_nprqtapeva, " + 
				"@mm_fase, " + 
				"@mm_codlavo, " + 
				"@mm_pmtaskid, " + 
				"@mm_pmsalcon, " + 
				"@mm_pmqtadis, " + 
				"@mm_pmvaldis, " + 
				"@mm_ubicaz, " + 
				"@mm_codtpro, " + 
				"@mm_tctaglia, " + 
				"@mm_tcindtagl" + 
				")";
			// The returned command can be run inside a caller's transaction, which is how
			// GetSaveCommand is meant to be used.
			return cmd;
		}
		
		/// <summary>
		/// Executes the INSERT and returns the result of TnetSql.ExecuteNonQuery; it leaves IsNew
		/// unchanged, and only Save sets it to false after inserting.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}
		
		/// <summary>
		/// Verifica runs first, then the full parameter set from AddParameters is attached,
		/// including the key parameters the WHERE clause needs.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);
			// SET lists every column except the six key parts, so a key cannot be changed through
			// Update. Editing a key field in memory makes the WHERE clause target another row; a
			// null key part compares with NULL, which is never true under default ANSI_NULLS, so
			// no row is updated.
			cmd.CommandText = "UPDATE movmag SET " +
				"mm_magaz = @mm_magaz, "  +
				"mm_magaz2 = @mm_magaz2, "  +
				"mm_causale = @mm_causale, "  +
				"mm_causale2 = @mm_causale2, "  +
				"mm_codart = @mm_codart, "  +
				"mm_unmis = @mm_unmis, "  +
				"mm_descr = @mm_descr, "  +
				"mm_colli = @mm_colli, "  +
				"mm_quant = @mm_quant, "  +
				"mm_prezzo = @mm_prezzo, "  +
				"mm_scont1 = @mm_scont1, "  +
				"mm_scont2 = @mm_scont2, "  +
				"mm_scont3 = @mm_scont3, "  +
				"mm_codiva = @mm_codiva, "  +
				"mm_preziva = @mm_preziva, "  +
				"mm_prezvalc = @mm_prezvalc, "  +
				"mm_controp = @mm_controp, "  +
				"mm_provv = @mm_provv, "  +
				"mm_commen = @mm_commen, "  +
				"mm_flelab = @mm_flelab, "  +
				"mm_flcom = @mm_flcom, "  +
				"mm_flstat = @mm_flstat, "  +
				"mm_ortipo = @mm_ortipo, "  +
				"mm_oranno = @mm_oranno, "  +
				"mm_orserie = @mm_orserie, "  +
				"mm_ornum = @mm_ornum, "  +
				"mm_orriga = @mm_orriga, "  +
				"mm_salcon = @mm_salcon, "  +
				"mm_matric = @mm_matric, "  +
				"mm_stasino = @mm_stasino, "  +
				"mm_prelist = @mm_prelist, "  +
				"mm_codnomc = @mm_codnomc, "  +
				"mm_massakg = @mm_massakg, "  +
				"mm_massaum2 = @mm_massaum2, "  +
				"mm_valstat = @mm_valstat, "  +
				"mm_proorig = @mm_proorig, "  +
				"mm_provv2 = @mm_provv2, "  +
				"mm_percvst = @mm_percvst, "  +
				"mm_codcfam = @mm_codcfam, "  +
				"mm_commeca = @mm_commeca, "  +
				"mm_subcommeca = @mm_subcommeca, "  +
				"mm_valore = @mm_valore, "  +
				"mm_qtadisimp = @mm_qtadisimp, "  +
				"mm_coldisimp = @mm_coldisimp, "  +
				"mm_valdisimp = @mm_valdisimp, "  +
				"mm_lotto = @mm_lotto, "  +
				"mm_qtafatt = @mm_qtafatt, "  +
				"mm_contocontr = @mm_contocontr, "  +
				"mm_codcena = @mm_codcena, "  +
				"mm_desint = @mm_desint, "  +
				"mm_codvuo = @mm_codvuo, "  +
				"mm_vprovv = @mm_vprovv, "  +
				"mm_vprovv2 = @mm_vprovv2, "  +
				"mm_ump = @mm_ump, "  +
				"mm_note = @mm_note, "  +
				"mm_numpac = @mm_numpac, "  +
				"mm_codclie = @mm_codclie, "  +
				"mm_prtipo = @mm_prtipo, "  +
				"mm_pranno = @mm_pranno, "  +
				"mm_prserie = @mm_prserie, "  +
				"mm_prnum = @mm_prnum, "  +
				"mm_prriga = @mm_prriga, "  +
				"mm_cltipo = @mm_cltipo, "  +
				"mm_clanno = @mm_clanno, "  +
				"mm_clserie = @mm_clserie, "  +
				"mm_clnum = @mm_clnum, "  +
				"mm_clriga = @mm_clriga, "  +
				"mm_nptipo = @mm_nptipo, "  +
				"mm_npanno = @mm_npanno, "  +
				"mm_npserie = @mm_npserie, "  +
				"mm_npnum = @mm_npnum, "  +
				"mm_npriga = @mm_npriga, "  +
				"mm_npqtadis = @mm_npqtadis, "  +
				"mm_npcoldis = @mm_npcoldis, "  +
				"mm_npvaldis = @mm_npvaldis, "  +
				"mm_npsalcon = @mm_npsalcon, "  +
				"mm_nprcoleva = @mm_nprcoleva, "  +
				"mm_nprquaeva = @mm_nprquaeva, "  +
				"mm_nprflevas = @mm_nprflevas, "  +
				"mm_nprvalore = @mm_nprvalore, "  +
				"mm_misura1 = @mm_misura1, "  +
				"mm_misura2 = @mm_misura2, "  +
				"mm_misura3 = @mm_misura3, "  +
				"mm_ultagg = @mm_ultagg, "  +
				"mm_perqta = @mm_perqta, "  +
				"mm_flkit = @mm_flkit, "  +
				"mm_ktriga = @mm_ktriga, "  +
				"mm_prezivav = @mm_prezivav, "  +
				"mm_valorev = @mm_valorev, "  +
				"mm_valdisimpv = @mm_valdisimpv, "  +
				"mm_numpacv = @mm_numpacv, "  +
				"mm_npvaldisv = @mm_npvaldisv, "  +
				"mm_nprvalorev = @mm_nprvalorev, "  +
				"mm_costorel = @mm_costorel, "  +
				"mm_datini = @mm_datini, "  +
				"mm_datfin = @mm_datfin, "  +
				"mm_actipo = @mm_actipo, "  +
				"mm_acanno = @mm_acanno, "  +
				"mm_acserie = @mm_acserie, "  +
				"mm_acnum = @mm_acnum, "  +
				"mm_scont4 = @mm_scont4, "  +
				"mm_scont5 = @mm_scont5, "  +
				"mm_scont6 = @mm_scont6, "  +
				"mm_cctipo = @mm_cctipo, "  +
				"mm_ccanno = @mm_ccanno, "  +
				"mm_ccserie = @mm_ccserie, "  +
				"mm_ccnum = @mm_ccnum, "  +
				"mm_ccriga = @mm_ccriga, "  +
				"mm_numpex = @mm_numpex, "  +
				"mm_flprznet = @mm_flprznet, "  +
				"mm_flforf = @mm_flforf, "  +
				"mm_verdb = @mm_verdb, "  +
				"mm_umprz = @mm_umprz, "  +
				"mm_qtap = @mm_qtap, "  +
				"mm_przp = @mm_przp, "  +
				"mm_przpval = @mm_przpval, "  +
				"mm_przpiva = @mm_przpiva, "  +
				"mm_qtapdis = @mm_qtapdis, "  +
				"mm_npqtapdis = @mm_npqtapdis, "  +
				"mm_nprqtapeva = @mm_nprqtapeva, "  +
				"mm_fase = @mm_fase, "  +
				"mm_codlavo = @mm_codlavo, "  +
				"mm_pmtaskid = @mm_pmtaskid, "  +
				"mm_pmsalcon = @mm_pmsalcon, "  +
				"mm_pmqtadis = @mm_pmqtadis, "  +
				"mm_pmvaldis = @mm_pmvaldis, "  +
				"mm_ubicaz = @mm_ubicaz, "  +
				"mm_codtpro = @mm_codtpro, "  +
				"mm_tctaglia = @mm_tctaglia, "  +
				"mm_tcindtagl = @mm_tcindtagl" +
				" WHERE " + 
					"codditt = @codditt" + " AND " + 
					"mm_tipork = @mm_tipork" + " AND " + 
					"mm_anno = @mm_anno" + " AND " + 
					"mm_serie = @mm_serie" + " AND " + 
					"mm_numdoc = @mm_numdoc" + " AND " + 
					"mm_riga = @mm_riga";		return cmd;
		}

		/// <summary>
		/// Executes the UPDATE and returns the result of TnetSql.ExecuteNonQuery; a key that
		/// matches no row raises no error here.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}
		/// <summary>
		/// Unlike the insert and update commands, this binds only the six key parameters and does
		/// not call Verifica, since no other column appears in the statement.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter param;
			// The key parameters are built with the same names and SqlDbTypes as in AddParameters,
			// so the WHERE text matches the UPDATE command.
			if(_codditt == null)
				param = new SqlParameter("@codditt", System.DBNull.Value);
			else
				param = new SqlParameter("@codditt", _codditt);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_tipork == null)
				param = new SqlParameter("@mm_tipork", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_tipork", _mm_tipork);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_anno == null)
				param = new SqlParameter("@mm_anno", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_anno", _mm_anno);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if(_mm_serie == null)
				param = new SqlParameter("@mm_serie", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_serie", _mm_serie);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if(_mm_numdoc == null)
				param = new SqlParameter("@mm_numdoc", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_numdoc", _mm_numdoc);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if(_mm_riga == null)
				param = new SqlParameter("@mm_riga", System.DBNull.Value);
			else
				param = new SqlParameter("@mm_riga", _mm_riga);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			// DELETE without FROM is valid T-SQL. All six key parts must match, so a null part
			// (sent as DBNull) matches nothing and no row is removed.
			cmd.CommandText = "DELETE movmag" + 
				" WHERE " +
					"codditt = @codditt" + " AND "  + 
					"mm_tipork = @mm_tipork" + " AND "  + 
					"mm_anno = @mm_anno" + " AND "  + 
					"mm_serie = @mm_serie" + " AND "  + 
					"mm_numdoc = @mm_numdoc" + " AND "  + 
					"mm_riga = @mm_riga";
			return cmd;
		}

		/// <summary>
		/// Executes the DELETE and returns the result of TnetSql.ExecuteNonQuery; IsNew is left as
		/// it was.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		public void Save()
		{
			// New object: insert, then mark it existing so the next Save updates. If Insert
			// throws, IsNew stays true and a retry inserts again; the row counts from Insert and
			// Update are discarded.
			if(this.IsNew)
			{
				this.Insert();
				this.IsNew = false;
				return;
			}
			this.Update();
		}		public SqlCommand GetSaveCommand()
		{
			// Only chooses the command and does not execute it or touch IsNew; a caller that runs
			// the returned INSERT must set IsNew to false itself, or the next Save will insert
			// again.
			if(this.IsNew)
			{
				return this.GetInsertCommand();
			}
			return this.GetUpdateCommand();
		}
		
		/// <summary>
		/// Checks only string fields against maximum lengths; null strings pass and numeric and
		/// date fields are not checked. The first violation throws a plain Exception naming the
		/// field and limit: a 19-character mm_codart fails with the 18-character message. The
		/// limits are the same ones GetLength returns.
		/// </summary>
		private void Verifica()
		{
			// The null test comes first so that an unset key part such as codditt is left for the
			// database to accept or reject instead of throwing here.
			if((_codditt!= null && _codditt.Length > 12))
				throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			if((_mm_tipork!= null && _mm_tipork.Length > 1))
				throw new Exception("Campo mm_tipork: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_serie!= null && _mm_serie.Length > 1))
				throw new Exception("Campo mm_serie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_codart!= null && _mm_codart.Length > 18))
				throw new Exception("Campo mm_codart: la lunghezza eccede i 18 caratteri consentiti");
			if((_mm_unmis!= null && _mm_unmis.Length > 3))
				throw new Exception("Campo mm_unmis: la lunghezza eccede i 3 caratteri consentiti");
			if((_mm_descr!= null && _mm_descr.Length > 40))
				throw new Exception("Campo mm_descr: la lunghezza eccede i 40 caratteri consentiti");
			if((_mm_flelab!= null && _mm_flelab.Length > 1))
				throw new Exception("Campo mm_flelab: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_flcom!= null && _mm_flcom.Length > 1))
				throw new Exception("Campo mm_flcom: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_flstat!= null && _mm_flstat.Length > 1))
				throw new Exception("Campo mm_flstat: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_ortipo!= null && _mm_ortipo.Length > 1))
				throw new Exception("Campo mm_ortipo: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_orserie!= null && _mm_orserie.Length > 1))
				throw new Exception("Campo mm_orserie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_salcon!= null && _mm_salcon.Length > 1))
				throw new Exception("Campo mm_salcon: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_matric!= null && _mm_matric.Length > 18))
				throw new Exception("Campo mm_matric: la lunghezza eccede i 18 caratteri consentiti");
			if((_mm_stasino!= null && _mm_stasino.Length > 1))
				throw new Exception("Campo mm_stasino: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_codnomc!= null && _mm_codnomc.Length > 10))
				throw new Exception("Campo mm_codnomc: la lunghezza eccede i 10 caratteri consentiti");
			if((_mm_proorig!= null && _mm_proorig.Length > 2))
				throw new Exception("Campo mm_proorig: la lunghezza eccede i 2 caratteri consentiti");
			if((_mm_codcfam!= null && _mm_codcfam.Length > 4))
				throw new Exception("Campo mm_codcfam: la lunghezza eccede i 4 caratteri consentiti");
			if((_mm_subcommeca!= null && _mm_subcommeca.Length > 2))
				throw new Exception("Campo mm_subcommeca: la lunghezza eccede i 2 caratteri consentiti");
			if((_mm_desint!= null && _mm_desint.Length > 40))
				throw new Exception("Campo mm_desint: la lunghezza eccede i 40 caratteri consentiti");
			if((_mm_ump!= null && _mm_ump.Length > 3))
				throw new Exception("Campo mm_ump: la lunghezza eccede i 3 caratteri consentiti");
			if((_mm_prtipo!= null && _mm_prtipo.Length > 1))
				throw new Exception("Campo mm_prtipo: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_prserie!= null && _mm_prserie.Length > 1))
				throw new Exception("Campo mm_prserie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_cltipo!= null && _mm_cltipo.Length > 1))
				throw new Exception("Campo mm_cltipo: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_clserie!= null && _mm_clserie.Length > 1))
				throw new Exception("Campo mm_clserie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_nptipo!= null && _mm_nptipo.Length > 1))
				throw new Exception("Campo mm_nptipo: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_npserie!= null && _mm_npserie.Length > 1))
				throw new Exception("Campo mm_npserie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_npsalcon!= null && _mm_npsalcon.Length > 1))
				throw new Exception("Campo mm_npsalcon: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_nprflevas!= null && _mm_nprflevas.Length > 1))
				throw new Exception("Campo mm_nprflevas: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_flkit!= null && _mm_flkit.Length > 1))
				throw new Exception("Campo mm_flkit: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_actipo!= null && _mm_actipo.Length > 1))
				throw new Exception("Campo mm_actipo: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_acserie!= null && _mm_acserie.Length > 1))
				throw new Exception("Campo mm_acserie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_cctipo!= null && _mm_cctipo.Length > 1))
				throw new Exception("Campo mm_cctipo: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_ccserie!= null && _mm_ccserie.Length > 1))
				throw new Exception("Campo mm_ccserie: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_flprznet!= null && _mm_flprznet.Length > 1))
				throw new Exception("Campo mm_flprznet: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_flforf!= null && _mm_flforf.Length > 1))
				throw new Exception("Campo mm_flforf: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_umprz!= null && _mm_umprz.Length > 3))
				throw new Exception("Campo mm_umprz: la lunghezza eccede i 3 caratteri consentiti");
			if((_mm_pmsalcon!= null && _mm_pmsalcon.Length > 1))
				throw new Exception("Campo mm_pmsalcon: la lunghezza eccede i 1 caratteri consentiti");
			if((_mm_ubicaz!= null && _mm_ubicaz.Length > 18))
				throw new Exception("Campo mm_ubicaz: la lunghezza eccede i 18 caratteri consentiti");
			if((_mm_tctaglia!= null && _mm_tctaglia.Length > 5))
				throw new Exception("Campo mm_tctaglia: la lunghezza eccede i 5 caratteri consentiti");
		}

		/// <summary>
		/// Returns the maximum length that Verifica enforces for a string column, compared with
		/// exact case-sensitive equality. Worked cases: "mm_descr" gives 40, "mm_tipork" gives 1,
		/// while "MM_DESCR", numeric columns such as "mm_quant" and the unchecked "mm_note" all
		/// fall through to -1.
		/// </summary>
		public static int GetLength(string campo )
		{
			if (campo == "codditt")
				return 12;
			if (campo == "mm_tipork")
				return 1;
			if (campo == "mm_serie")
				return 1;
			if (campo == "mm_codart")
				return 18;
			if (campo == "mm_unmis")
				return 3;
			if (campo == "mm_descr")
				return 40;
			if (campo == "mm_flelab")
				return 1;
			if (campo == "mm_flcom")
				return 1;
			if (campo == "mm_flstat")
				return 1;
			if (campo == "mm_ortipo")
				return 1;
			if (campo == "mm_orserie")
				return 1;
			if (campo == "mm_salcon")
				return 1;
			if (campo == "mm_matric")
				return 18;
			if (campo == "mm_stasino")
				return 1;
			if (campo == "mm_codnomc")
				return 10;
			if (campo == "mm_proorig")
				return 2;
			if (campo == "mm_codcfam")
				return 4;
			if (campo == "mm_subcommeca")
				return 2;
			if (campo == "mm_desint")
				return 40;
			if (campo == "mm_ump")
				return 3;
			if (campo == "mm_prtipo")
				return 1;
			if (campo == "mm_prserie")
				return 1;
			if (campo == "mm_cltipo")
				return 1;
			if (campo == "mm_clserie")
				return 1;
			if (campo == "mm_nptipo")
				return 1;
			if (campo == "mm_npserie")
				return 1;
			if (campo == "mm_npsalcon")
				return 1;
			if (campo == "mm_nprflevas")
				return 1;
			if (campo == "mm_flkit")
				return 1;
			if (campo == "mm_actipo")
				return 1;
			if (campo == "mm_acserie")
				return 1;
			if (campo == "mm_cctipo")
				return 1;
			if (campo == "mm_ccserie")
				return 1;
			if (campo == "mm_flprznet")
				return 1;
			if (campo == "mm_flforf")
				return 1;
			if (campo == "mm_umprz")
				return 3;
			if (campo == "mm_pmsalcon")
				return 1;
			if (campo == "mm_ubicaz")
				return 18;
			if (campo == "mm_tctaglia")
				return 5;
			// -1 means no length limit is defined here for that name.
			return -1;
		}

		/// <summary>
		/// Finds testmag rows aliased DDT whose tm_alffat, tm_numfat, tm_annfat and tm_tiporkfat
		/// point at the testmag row aliased FAT named by the parameters, then joins each DDT to its
		/// movmag lines. It returns each distinct pair of codditt and mm_commeca, as ec_commeca,
		/// including 0 values, and runs on the database chosen by idDb through
		/// TnetSql.ExecuteReaderBus.
		/// </summary>
		public static DataTable GetDistinctCommesse(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
		{
			string SQL = "SELECT DISTINCT RIGHE_DDT.codditt, RIGHE_DDT.mm_commeca AS ec_commeca \r\n" +
				"                    FROM testmag AS DDT JOIN testmag AS FAT\r\n" +
				"                            ON DDT.codditt = FAT.codditt AND DDT.tm_alffat = FAT.tm_serie AND DDT.tm_numfat = FAT.tm_numdoc AND DDT.tm_annfat = FAT.tm_anno AND DDT.tm_tiporkfat = FAT.tm_tipork\r\n" +
				"                        JOIN movmag AS RIGHE_DDT\r\n" +
				"                            ON DDT.tm_numdoc = RIGHE_DDT.mm_numdoc AND DDT.tm_anno = RIGHE_DDT.mm_anno AND DDT.tm_serie = RIGHE_DDT.mm_serie AND DDT.codditt = RIGHE_DDT.codditt AND DDT.tm_tipork = RIGHE_DDT.mm_tipork\r\n" +
				"                    WHERE FAT.codditt=@codditt\r\n" +
				"                        AND FAT.tm_tipork=@tm_tipork\r\n" +
				"                        AND FAT.tm_anno=@tm_anno\r\n" +
				"                        AND FAT.tm_serie=@tm_serie\r\n" +
				"                        AND FAT.tm_numdoc=@tm_numdoc";
			// The command is built without a connection; ExecuteReaderBus supplies one for idDb.
			SqlCommand cmd = new SqlCommand(){CommandText = SQL};

			// Values are passed through as given; tm_anno is bound as Int even though mm_anno is
			// held as Int16 in this class.
			cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
			cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
			cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
			cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
			cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;

			return TnetSql.ExecuteReaderBus(cmd, idDb);
		}

		/// <summary>
		/// Same output shape as GetDistinctCommesse but reads the lines of the given document
		/// directly from movmag, without the testmag join, and drops lines whose mm_commeca is 0.
		/// Its parameters keep the tm_ names while matching mm_ columns.
		/// </summary>
		public static DataTable GetDistinctCommesse_movmag(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
		{
			string SQL = "SELECT DISTINCT RIGHE_DDT.codditt, RIGHE_DDT.mm_commeca AS ec_commeca \r\n" +
				"                    FROM  movmag RIGHE_DDT\r\n" +
				"                    WHERE codditt=@codditt\r\n" +
				"                        AND mm_tipork=@tm_tipork\r\n" +
				"                        AND mm_anno=@tm_anno\r\n" +
				"                        AND mm_serie=@tm_serie\r\n" +
				"                        AND mm_numdoc=@tm_numdoc \r\n" +
				"                        AND mm_commeca <> 0 ";
			SqlCommand cmd = new SqlCommand(){CommandText = SQL};

			// The parameter names match the SQL text above, so they must be renamed together.
			cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
			cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
			cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
			cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
			cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;

			return TnetSql.ExecuteReaderBus(cmd, idDb);
		}

		/// <summary>
		/// Same DDT-to-FAT join as GetDistinctCommesse, returning distinct codditt with mm_codcena
		/// as ec_codcena; 0 values are kept.
		/// </summary>
		public static DataTable GetDistinctCentri(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
		{
			string SQL = "SELECT DISTINCT RIGHE_DDT.codditt, RIGHE_DDT.mm_codcena AS ec_codcena\r\n" +
				"                    FROM testmag AS DDT JOIN testmag AS FAT\r\n" +
				"                            ON DDT.codditt = FAT.codditt AND DDT.tm_alffat = FAT.tm_serie AND DDT.tm_numfat = FAT.tm_numdoc AND DDT.tm_annfat = FAT.tm_anno AND DDT.tm_tiporkfat = FAT.tm_tipork\r\n" +
				"                        JOIN movmag AS RIGHE_DDT\r\n" +
				"                            ON DDT.tm_numdoc = RIGHE_DDT.mm_numdoc AND DDT.tm_anno = RIGHE_DDT.mm_anno AND DDT.tm_serie = RIGHE_DDT.mm_serie AND DDT.codditt = RIGHE_DDT.codditt AND DDT.tm_tipork = RIGHE_DDT.mm_tipork\r\n" +
				"                    WHERE FAT.codditt=@codditt\r\n" +
				"                        AND FAT.tm_tipork=@tm_tipork\r\n" +
				"                        AND FAT.tm_anno=@tm_anno\r\n" +
				"                        AND FAT.tm_serie=@tm_serie\r\n" +
				"                        AND FAT.tm_numdoc=@tm_numdoc";
			SqlCommand cmd = new SqlCommand(){CommandText = SQL};

			// Bound exactly as in GetDistinctCommesse: codditt, tipork and serie as VarChar; anno
			// and numdoc as Int.
			cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
			cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
			cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
			cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
			cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;

			return TnetSql.ExecuteReaderBus(cmd, idDb);
		}

		/// <summary>
		/// Reads the given document's own lines from movmag and returns distinct mm_codcena values
		/// as ec_codcena, skipping 0.
		/// </summary>
		public static DataTable GetDistinctCentri_movmag(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
		{
			string SQL = "SELECT DISTINCT codditt, mm_codcena AS ec_codcena\r\n" +
				"                    FROM movmag\r\n" +
				"                    WHERE codditt=@codditt\r\n" +
				"                        AND mm_tipork=@tm_tipork\r\n" +
				"                        AND mm_anno=@tm_anno\r\n" +
				"                        AND mm_serie=@tm_serie\r\n" +
				"                        AND mm_numdoc=@tm_numdoc \r\n" +
				"                        AND mm_codcena <> 0 ";
			SqlCommand cmd = new SqlCommand(){CommandText = SQL};

			cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
			cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
			cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
			cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
			cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;

			return TnetSql.ExecuteReaderBus(cmd, idDb);
		}

		/// <summary>
		/// Same join as GetDistinctCommesse, returning distinct codditt with mm_codart as ec_codart
		/// for the lines of every DDT attached to the FAT document.
		/// </summary>
		public static DataTable GetDistinctArticoli(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
		{
			string SQL = "SELECT DISTINCT RIGHE_DDT.codditt, RIGHE_DDT.mm_codart AS ec_codart \r\n" +
				"                        FROM testmag AS DDT JOIN testmag AS FAT\r\n" +
				"                                ON DDT.codditt = FAT.codditt AND DDT.tm_alffat = FAT.tm_serie AND DDT.tm_numfat = FAT.tm_numdoc AND DDT.tm_annfat = FAT.tm_anno AND DDT.tm_tiporkfat = FAT.tm_tipork\r\n" +
				"                            JOIN movmag AS RIGHE_DDT\r\n" +
				"                                ON DDT.tm_numdoc = RIGHE_DDT.mm_numdoc AND DDT.tm_anno = RIGHE_DDT.mm_anno AND DDT.tm_serie = RIGHE_DDT.mm_serie AND DDT.codditt = RIGHE_DDT.codditt AND DDT.tm_tipork = RIGHE_DDT.mm_tipork\r\n" +
				"                        WHERE FAT.codditt=@codditt\r\n" +
				"                            AND FAT.tm_tipork=@tm_tipork\r\n" +
				"                            AND FAT.tm_anno=@tm_anno\r\n" +
				"                            AND FAT.tm_serie=@tm_serie\r\n" +
				"                            AND FAT.tm_numdoc=@tm_numdoc";
			SqlCommand cmd = new SqlCommand(){CommandText = SQL};

			cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
			cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
			cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
			cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
			cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;

			return TnetSql.ExecuteReaderBus(cmd, idDb);
		}

		/// <summary>
		/// Reads the given document's own lines and returns distinct mm_codart as ec_codart. There
		/// is no exclusion filter here, so lines still holding the default single-space code appear
		/// as one more value.
		/// </summary>
		public static DataTable GetDistinctArticoli_movmag(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
		{
			string SQL = "SELECT DISTINCT RIGHE_DDT.codditt, RIGHE_DDT.mm_codart AS ec_codart \r\n" +
				"                        FROM movmag AS RIGHE_DDT                                \r\n" +
				"                        WHERE codditt=@codditt\r\n" +
				"                            AND mm_tipork=@tm_tipork\r\n" +
				"                            AND mm_anno=@tm_anno\r\n" +
				"                            AND mm_serie=@tm_serie\r\n" +
				"                            AND mm_numdoc=@tm_numdoc";
			SqlCommand cmd = new SqlCommand(){CommandText = SQL};

			cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
			cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
			cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
			cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
			cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;

			return TnetSql.ExecuteReaderBus(cmd, idDb);
		}

		/// <summary>
		/// Filters on five key parts without mm_riga, so the DataTable holds every line of one
		/// document, read from the database identified by idD through movmag_Query.GetDatatable.
		/// </summary>
		public static DataTable GetAllDatatable(object par_codditt, object par_mm_tipork, object par_mm_anno, object par_mm_serie, object par_mm_numdoc, string idD)
		{
			movmag_Query tmpQuery= new movmag_Query();
			tmpQuery.AddWhereUguale("codditt" , par_codditt);
			tmpQuery.AddWhereUguale("mm_tipork" , par_mm_tipork);
			tmpQuery.AddWhereUguale("mm_anno" , par_mm_anno);
			tmpQuery.AddWhereUguale("mm_serie" , par_mm_serie);
			tmpQuery.AddWhereUguale("mm_numdoc" , par_mm_numdoc);
			return tmpQuery.GetDatatable(idD);
		}

		/// <summary>
		/// Load an object from the database based on its primary key.
		/// </summary>
		/// <param name="par_codditt">codditt</param>
		/// <param name="par_mm_tipork">mm_tipork</param>
		/// <param name="par_mm_anno">mm_anno</param>
		/// <param name="par_mm_serie">mm_serie</param>
		/// <param name="par_mm_numdoc">mm_numdoc</param>
		/// <param name="par_mm_riga">mm_riga</param>
		/// <param name="idDb">codice host stringa di conenssione</param>
		/// <returns>movmag</returns>
		public static DB.movmag GetByPk(object par_codditt, object par_mm_tipork, object par_mm_anno, object par_mm_serie, object par_mm_numdoc, object par_mm_riga, string idDb)
		{
			// Same lookup as the single-database GetByPk, but the query runs against the database
			// chosen by idDb; returns the first match or null.
			DB.movmag_Query tmpQuery= new DB.movmag_Query();
			tmpQuery.AddWhereUguale("codditt" , par_codditt);
			tmpQuery.AddWhereUguale("mm_tipork" , par_mm_tipork);
			tmpQuery.AddWhereUguale("mm_anno" , par_mm_anno);
			tmpQuery.AddWhereUguale("mm_serie" , par_mm_serie);
			tmpQuery.AddWhereUguale("mm_numdoc" , par_mm_numdoc);
			tmpQuery.AddWhereUguale("mm_riga" , par_mm_riga);
			DB.movmag_Collection movmagCollection = tmpQuery.GetCollection(idDb);
			if (movmagCollection.Count>0)
				return movmagCollection[0];
			else
				return null;
		}

		/// <summary>
		/// Same loop, paging read and error wrapping as the other GetByDataReader; the only change
		/// is the connection string, taken from TnetSql.GetScringaconnessioneDbAlternativo(idDb).
		/// </summary>
		public static movmag_Collection GetByDataReader(SqlCommand cmd, string idDb)
		{
			movmag_Collection movmagColl = new movmag_Collection();
			// A new connection is opened for each call and disposed in the finally block below.
			SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));

			SqlDataReader rdr = null;

			cmd.Connection = conn;
			conn.Open();
			bool prima=true;
			try
			{
				rdr = cmd.ExecuteReader();
				while (rdr.Read())
				{
					if(prima)
					{
						prima=false;
						try
						{
							// As in the other overload, a missing or non-int totaleRigheQuery
							// column is swallowed and paging stays unset.
							movmagColl.TotaleRighePerPaginazione = (int)rdr["totaleRigheQuery"];
						}
						catch
						{
							//non ce anche per retrocompatibilita
						}
					}

					movmagColl.Add(GetByReaderRow(rdr));
				}
			}
			catch(System.Data.SqlClient.SqlException sqlDBException)
			{
				throw new Exception(sqlDBException.Message, sqlDBException);
			}
			catch (Exception Exc)
			{
				throw new Exception(Exc.Message, Exc);
			}
			finally 
			{
				if (rdr != null && !rdr.IsClosed) rdr.Close();
				conn.Close();
				conn.Dispose();
			}
			return movmagColl;
		}
		
		/// <summary>
		/// Strutturea che rappresentano le colonne della tabella movmag 
		/// </summary>
		public struct Columns
		{
			/// <summary>
			/// Constants equal to the table's column names, for passing to AddWhereUguale,
			/// GetLength or an ordering string instead of hand-typed literals; they must stay in
			/// step with the SQL text above.
			/// </summary>
			public const String codditt="codditt";
			public const String mm_tipork="mm_tipork";
			public const String mm_anno="mm_anno";
			public const String mm_serie="mm_serie";
			public const String mm_numdoc="mm_numdoc";
			public const String mm_riga="mm_riga";
			public const String mm_magaz="mm_magaz";
			public const String mm_magaz2="mm_magaz2";
			public const String mm_causale="mm_causale";
			public const String mm_causale2="mm_causale2";
			public const String mm_codart="mm_codart";
			public const String mm_unmis="mm_unmis";
			public const String mm_descr="mm_descr";
			public const String mm_colli="mm_colli";
			public const String mm_quant="mm_quant";
			public const String mm_prezzo="mm_prezzo";
			public const String mm_scont1="mm_scont1";
			public const String mm_scont2="mm_scont2";
			public const String mm_scont3="mm_scont3";
			public const String mm_codiva="mm_codiva";
			public const String mm_preziva="mm_preziva";
			public const String mm_prezvalc="mm_prezvalc";
			public const String mm_controp="mm_controp";
			public const String mm_provv="mm_provv";
			public const String mm_commen="mm_commen";
			public const String mm_flelab="mm_flelab";
			public const String mm_flcom="mm_flcom";
			public const String mm_flstat="mm_flstat";
			public const String mm_ortipo="mm_ortipo";
			public const String mm_oranno="mm_oranno";
			public const String mm_orserie="mm_orserie";
			public const String mm_ornum="mm_ornum";
			public const String mm_orriga="mm_orriga";
			public const String mm_salcon="mm_salcon";
			public const String mm_matric="mm_matric";
			public const String mm_stasino="mm_stasino";
			public const String mm_prelist="mm_prelist";
			public const String mm_codnomc="mm_codnomc";
			public const String mm_massakg="mm_massakg";
			public const String mm_massaum2="mm_massaum2";
			public const String mm_valstat="mm_valstat";
			public const String mm_proorig="mm_proorig";
			public const String mm_provv2="mm_provv2";
			public const String mm_percvst="mm_percvst";
			public const String mm_codcfam="mm_codcfam";
			public const String mm_commeca="mm_commeca";
			public const String mm_subcommeca="mm_subcommeca";
			public const String mm_valore="mm_valore";
			public const String mm_qtadisimp="mm_qtadisimp";
			public const String mm_coldisimp="mm_coldisimp";
			public const String mm_valdisimp="mm_valdisimp";
			public const String mm_lotto="mm_lotto";
			public const String mm_qtafatt="mm_qtafatt";
			public const String mm_contocontr="mm_contocontr";
			public const String mm_codcena="mm_codcena";
			public const String mm_desint="mm_desint";
			public const String mm_codvuo="mm_codvuo";
			public const String mm_vprovv="mm_vprovv";
			public const String mm_vprovv2="mm_vprovv2";
			public const String mm_ump="mm_ump";
			public const String mm_note="mm_note";
			public const String mm_numpac="mm_numpac";
			public const String mm_codclie="mm_codclie";
			public const String mm_prtipo="mm_prtipo";
			public const String mm_pranno="mm_pranno";
			public const String mm_prserie="mm_prserie";
			public const String mm_prnum="mm_prnum";
			public const String mm_prriga="mm_prriga";
			public const String mm_cltipo="mm_cltipo";
			public const String mm_clanno="mm_clanno";
			public const String mm_clserie="mm_clserie";
			public const String mm_clnum="mm_clnum";
			public const String mm_clriga="mm_clriga";
			public const String mm_nptipo="mm_nptipo";
			public const String mm_npanno="mm_npanno";
			public const String mm_npserie="mm_npserie";
			public const String mm_npnum="mm_npnum";
			public const String mm_npriga="mm_npriga";
			public const String mm_npqtadis="mm_npqtadis";
			public const String mm_npcoldis="mm_npcoldis";
			public const String mm_npvaldis="mm_npvaldis";
			public const String mm_npsalcon="mm_npsalcon";
			public const String mm_nprcoleva="mm_nprcoleva";
			public const String mm_nprquaeva="mm_nprquaeva";
			public const String mm_nprflevas="mm_nprflevas";
			public const String mm_nprvalore="mm_nprvalore";
			public const String mm_misura1="mm_misura1";
			public const String mm_misura2="mm_misura2";
			public const String mm_misura3="mm_misura3";
			public const String mm_ultagg="mm_ultagg";
			public const String mm_perqta="mm_perqta";
			public const String mm_flkit="mm_flkit";
			public const String mm_ktriga="mm_ktriga";
			public const String mm_prezivav="mm_prezivav";
			public const String mm_valorev="mm_valorev";
			public const String mm_valdisimpv="mm_valdisimpv";
			public const String mm_numpacv="mm_numpacv";
			public const String mm_npvaldisv="mm_npvaldisv";
			public const String mm_nprvalorev="mm_nprvalorev";
			public const String mm_costorel="mm_costorel";
			public const String mm_datini="mm_datini";
			public const String mm_datfin="mm_datfin";
			public const String mm_actipo="mm_actipo";
			public const String mm_acanno="mm_acanno";
			public const String mm_acserie="mm_acserie";
			public const String mm_acnum="mm_acnum";
			public const String mm_scont4="mm_scont4";
			public const String mm_scont5="mm_scont5";
			public const String mm_scont6="mm_scont6";
			public const String mm_cctipo="mm_cctipo";
			public const String mm_ccanno="mm_ccanno";
			public const String mm_ccserie="mm_ccserie";
			public const String mm_ccnum="mm_ccnum";
			public const String mm_ccriga="mm_ccriga";
			public const String mm_numpex="mm_numpex";
			public const String mm_flprznet="mm_flprznet";
			public const String mm_flforf="mm_flforf";
			public const String mm_verdb="mm_verdb";
			public const String mm_umprz="mm_umprz";
			public const String mm_qtap="mm_qtap";
			public const String mm_przp="mm_przp";
			public const String mm_przpval="mm_przpval";
			public const String mm_przpiva="mm_przpiva";
			public const String mm_qtapdis="mm_qtapdis";
			public const String mm_npqtapdis="mm_npqtapdis";
			public const String mm_nprqtapeva="mm_nprqtapeva";
			public const String mm_fase="mm_fase";
			public const String mm_codlavo="mm_codlavo";
			public const String mm_pmtaskid="mm_pmtaskid";
			public const String mm_pmsalcon="mm_pmsalcon";
			public const String mm_pmqtadis="mm_pmqtadis";
			public const String mm_pmvaldis="mm_pmvaldis";
			public const String mm_ubicaz="mm_ubicaz";
			public const String mm_codtpro="mm_codtpro";
			public const String mm_tctaglia="mm_tctaglia";
			public const String mm_tcindtagl="mm_tcindtagl";
		}
		#region c# extra
		/// <summary>
		/// Strutture che rappresentano le colonne fittizie della tabella movmag 
		/// </summary>
		public struct ColumnsFix
		{
			/// <summary>
			/// Names of the _Str text properties; these are not table columns, so they cannot be
			/// used in SQL.
			/// </summary>
			public const String	mm_ultagg_Str = "mm_ultagg_Str";
			public const String	mm_datini_Str = "mm_datini_Str";
			public const String	mm_datfin_Str = "mm_datfin_Str";
		}

		public short NN_mm_anno
		{
			get 
			{  
				// _mm_anno is boxed for Convert.ToInt16(object), which returns 0 for null, so a
				// null year reads as 0 without reaching the catch.
				try { return Convert.ToInt16(_mm_anno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_numdoc
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_numdoc); }
				catch{ return 0; }
			}
		}
		public int NN_mm_riga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_riga); }
				catch{ return 0; }
			}
		}
		public short NN_mm_magaz
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_magaz); }
				catch{ return 0; }
			}
		}
		public short NN_mm_magaz2
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_magaz2); }
				catch{ return 0; }
			}
		}
		public short NN_mm_causale
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_causale); }
				catch{ return 0; }
			}
		}
		public short NN_mm_causale2
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_causale2); }
				catch{ return 0; }
			}
		}
		/// <summary>
		/// Convert.ToDecimal(object) returns 0 for a null field, so NN_mm_colli is 0 both when
		/// unset and when zero.
		/// </summary>
		public decimal NN_mm_colli
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_colli); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_quant
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_quant); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_prezzo
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_prezzo); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_scont1
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_scont1); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_scont2
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_scont2); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_scont3
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_scont3); }
				catch{ return 0; }
			}
		}
		public short NN_mm_codiva
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_codiva); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_preziva
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_preziva); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_prezvalc
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_prezvalc); }
				catch{ return 0; }
			}
		}
		public short NN_mm_controp
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_controp); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_provv
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_provv); }
				catch{ return 0; }
			}
		}
		public int NN_mm_commen
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_commen); }
				catch{ return 0; }
			}
		}
		public short NN_mm_oranno
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_oranno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_ornum
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_ornum); }
				catch{ return 0; }
			}
		}
		public int NN_mm_orriga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_orriga); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_prelist
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_prelist); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_massakg
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_massakg); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_massaum2
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_massaum2); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_valstat
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_valstat); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_provv2
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_provv2); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_percvst
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_percvst); }
				catch{ return 0; }
			}
		}
		public int NN_mm_commeca
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_commeca); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_valore
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_valore); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_qtadisimp
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_qtadisimp); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_coldisimp
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_coldisimp); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_valdisimp
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_valdisimp); }
				catch{ return 0; }
			}
		}
		public int NN_mm_lotto
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_lotto); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_qtafatt
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_qtafatt); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_contocontr
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_contocontr); }
				catch{ return 0; }
			}
		}
		public int NN_mm_codcena
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_codcena); }
				catch{ return 0; }
			}
		}
		public short NN_mm_codvuo
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_codvuo); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_vprovv
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_vprovv); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_vprovv2
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_vprovv2); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_numpac
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_numpac); }
				catch{ return 0; }
			}
		}
		public int NN_mm_codclie
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_codclie); }
				catch{ return 0; }
			}
		}
		public short NN_mm_pranno
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_pranno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_prnum
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_prnum); }
				catch{ return 0; }
			}
		}
		public int NN_mm_prriga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_prriga); }
				catch{ return 0; }
			}
		}
		public short NN_mm_clanno
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_clanno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_clnum
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_clnum); }
				catch{ return 0; }
			}
		}
		public int NN_mm_clriga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_clriga); }
				catch{ return 0; }
			}
		}
		public short NN_mm_npanno
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_npanno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_npnum
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_npnum); }
				catch{ return 0; }
			}
		}
		public int NN_mm_npriga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_npriga); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_npqtadis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_npqtadis); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_npcoldis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_npcoldis); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_npvaldis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_npvaldis); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_nprcoleva
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_nprcoleva); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_nprquaeva
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_nprquaeva); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_nprvalore
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_nprvalore); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_misura1
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_misura1); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_misura2
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_misura2); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_misura3
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_misura3); }
				catch{ return 0; }
			}
		}
		public DateTime NN_mm_ultagg
		{
			get 
			{  
				// Convert.ToDateTime on a boxed null returns DateTime.MinValue, not 1900; the 1900
				// value comes only from the catch. A field left at its constructor default reads
				// as 1 January 1900.
				try { return Convert.ToDateTime(_mm_ultagg); }
				catch{ return new DateTime(1900,1,1); }
			}
		}
		public decimal NN_mm_perqta
		{
			get 
			{  
				// A null mm_perqta reads as 0 here, even though the constructor default for the
				// field is 1.
				try { return Convert.ToDecimal(_mm_perqta); }
				catch{ return 0; }
			}
		}
		public int NN_mm_ktriga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_ktriga); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_prezivav
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_prezivav); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_valorev
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_valorev); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_valdisimpv
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_valdisimpv); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_numpacv
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_numpacv); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_npvaldisv
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_npvaldisv); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_nprvalorev
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_nprvalorev); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_costorel
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_costorel); }
				catch{ return 0; }
			}
		}
		public DateTime NN_mm_datini
		{
			get 
			{  
				// Same null rule as NN_mm_ultagg: null gives DateTime.MinValue, and the
				// constructor default gives 1 January 1900.
				try { return Convert.ToDateTime(_mm_datini); }
				catch{ return new DateTime(1900,1,1); }
			}
		}
		public DateTime NN_mm_datfin
		{
			get 
			{  
				try { return Convert.ToDateTime(_mm_datfin); }
				catch{ return new DateTime(1900,1,1); }
			}
		}
		public short NN_mm_acanno
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_acanno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_acnum
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_acnum); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_scont4
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_scont4); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_scont5
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_scont5); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_scont6
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_scont6); }
				catch{ return 0; }
			}
		}
		public short NN_mm_ccanno
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_ccanno); }
				catch{ return 0; }
			}
		}
		public int NN_mm_ccnum
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_ccnum); }
				catch{ return 0; }
			}
		}
		public int NN_mm_ccriga
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_ccriga); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_numpex
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_numpex); }
				catch{ return 0; }
			}
		}
		public short NN_mm_verdb
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_verdb); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_qtap
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_qtap); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_przp
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_przp); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_przpval
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_przpval); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_przpiva
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_przpiva); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_qtapdis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_qtapdis); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_npqtapdis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_npqtapdis); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_nprqtapeva
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_nprqtapeva); }
				catch{ return 0; }
			}
		}
		public short NN_mm_fase
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_fase); }
				catch{ return 0; }
			}
		}
		public short NN_mm_codlavo
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_codlavo); }
				catch{ return 0; }
			}
		}
		public int NN_mm_pmtaskid
		{
			get 
			{  
				try { return Convert.ToInt32(_mm_pmtaskid); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_pmqtadis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_pmqtadis); }
				catch{ return 0; }
			}
		}
		public decimal NN_mm_pmvaldis
		{
			get 
			{  
				try { return Convert.ToDecimal(_mm_pmvaldis); }
				catch{ return 0; }
			}
		}
		public short NN_mm_codtpro
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_codtpro); }
				catch{ return 0; }
			}
		}
		public short NN_mm_tcindtagl
		{
			get 
			{  
				try { return Convert.ToInt16(_mm_tcindtagl); }
				catch{ return 0; }
			}
		}

		/// <summary>
		/// The constructor sets it true, GetByReaderRow sets it false, and Save sets it false after
		/// a successful Insert; it decides INSERT versus UPDATE in Save and GetSaveCommand.
		/// </summary>
		private bool _IsNew;

		public bool IsNew
		{
			// The public setter lets callers mark an object as existing or new, for example after
			// executing a command from GetSaveCommand themselves.
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		#endregion

	}
}
