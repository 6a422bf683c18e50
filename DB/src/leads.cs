/*
 * Maps rows of the SQL Server leads table to leads objects and back. Each column has a private
 * field and a property. Reads build a new object column by column through GetByReaderRow, and
 * writes build parameterised INSERT, UPDATE or DELETE commands from the same fields. The IsNew
 * flag decides whether Save and GetSaveCommand insert or update: the constructor sets it to true,
 * and it becomes false once a row is read or inserted. Insert and update commands first run
 * Verifica, which rejects strings longer than the limits GetLength also reports. Ordered listings
 * pass the caller's ORDER BY text through ValidaOrdinamento, which accepts only names declared in
 * Columns, and a few static lookups return lead codes through TnetSql.ExecuteReaderBus for a given
 * database identifier.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Data;
using System.Linq;
namespace DB
{
	/// <summary>
	/// Inherits from EntityGeneric. Everything shown here works on its own fields and static
	/// helpers, and the only shared state between calls is the instance's field values plus the
	/// IsNew flag.
	/// </summary>
	public class leads : EntityGeneric
	{
		/// <summary>
		/// Together with _le_codlead this is the row key. The UPDATE and DELETE commands match on
		/// both columns in their WHERE clauses, and GetByPk filters on both, so both must be set
		/// before those commands are built.
		/// </summary>
		private string _codditt;
		/// <summary>
		/// Second half of the key. The constructor leaves it null, so a new object sends NULL for
		/// le_codlead unless the caller assigns a value before Insert.
		/// </summary>
		private System.Nullable<int> _le_codlead;
		private string _le_descr1;
		private string _le_descr2;
		private string _le_indir;
		private string _le_cap;
		private string _le_citta;
		private string _le_prov;
		private string _le_codfis;
		private string _le_pariva;
		private string _le_telef;
		private string _le_faxtlx;
		private string _le_contatt;
		private System.Nullable<DateTime> _le_ultagg;
		private System.Nullable<short> _le_zona;
		private System.Nullable<short> _le_categ;
		private System.Nullable<short> _le_agente;
		private string _le_banc1;
		private string _le_banc2;
		private System.Nullable<int> _le_abi;
		private System.Nullable<int> _le_cab;
		private string _le_note;
		private string _le_stato;
		private System.Nullable<short> _le_agente2;
		private string _le_note2;
		private string _le_email;
		private string _le_website;
		private string _le_usaem;
		private System.Nullable<short> _le_codling;
		private string _le_status;
		private System.Nullable<short> _le_codcana;
		private string _le_opnome;
		private string _le_webuid;
		private string _le_webpwd;
		private System.Nullable<int> _le_conto;
		private string _le_siglaric;
		private string _le_cell;
		private string _le_titolo;
		private string _le_libstr1;
		private System.Nullable<short> _le_libint1;
		private System.Nullable<short> _le_codcptr;
		private System.Nullable<int> _le_codpartn;
		private System.Nullable<int> _le_opinc;
		private System.Nullable<short> _le_codperv;
		private System.Nullable<int> _le_coddest;
		private System.Nullable<short> _le_clascon;
		private System.Nullable<short> _le_listino;
		private System.Nullable<DateTime> _le_servdtua;
		private string _le_servdeleted;
		private System.Nullable<int> _le_clircodlprov;
		private string _le_clirdeleted;
		private string _le_clirupdated;
		private System.Nullable<DateTime> _le_clirdtua;
		private System.Nullable<int> _le_idoutlo;
		private string _le_privacy;
		private string _le_contattato;
		private string _le_nonint;
		/// <summary>
		/// Chooses between insert and update in Save and GetSaveCommand. The constructor sets it to
		/// true, GetByReaderRow sets it to false, and Save sets it to false after a successful
		/// Insert.
		/// </summary>
		private bool _IsNew;
		
		
		public string codditt
		{
			set{ _codditt=value;}
			get{return _codditt;}
		}
		
		public System.Nullable<int> le_codlead
		{
			set{ _le_codlead=value;}
			get{return _le_codlead;}
		}
		
		public string le_descr1
		{
			set{ _le_descr1=value;}
			get{return _le_descr1;}
		}
		
		public string le_descr2
		{
			set{ _le_descr2=value;}
			get{return _le_descr2;}
		}
		
		public string le_indir
		{
			set{ _le_indir=value;}
			get{return _le_indir;}
		}
		
		public string le_cap
		{
			set{ _le_cap=value;}
			get{return _le_cap;}
		}
		
		public string le_citta
		{
			set{ _le_citta=value;}
			get{return _le_citta;}
		}
		
		public string le_prov
		{
			set{ _le_prov=value;}
			get{return _le_prov;}
		}
		
		public string le_codfis
		{
			set{ _le_codfis=value;}
			get{return _le_codfis;}
		}
		
		public string le_pariva
		{
			set{ _le_pariva=value;}
			get{return _le_pariva;}
		}
		
		public string le_telef
		{
			set{ _le_telef=value;}
			get{return _le_telef;}
		}
		
		public string le_faxtlx
		{
			set{ _le_faxtlx=value;}
			get{return _le_faxtlx;}
		}
		
		public string le_contatt
		{
			set{ _le_contatt=value;}
			get{return _le_contatt;}
		}
		
		public System.Nullable<DateTime> le_ultagg
		{
			set{ _le_ultagg=value;}
			get{return _le_ultagg;}
		}
		/// <summary>
		/// A string view of the same _le_ultagg field, so writing either property changes what both
		/// return. Parsing and formatting are left to TnetConvert.
		/// </summary>
		public string le_ultagg_Str
		{
			set{ _le_ultagg=TnetConvert.ToDatetimeOrNull(value);}
			get{return TnetConvert.ToDataString(_le_ultagg);}
		}
		
		public System.Nullable<short> le_zona
		{
			set{ _le_zona=value;}
			get{return _le_zona;}
		}
		
		public System.Nullable<short> le_categ
		{
			set{ _le_categ=value;}
			get{return _le_categ;}
		}
		
		public System.Nullable<short> le_agente
		{
			set{ _le_agente=value;}
			get{return _le_agente;}
		}
		
		public string le_banc1
		{
			set{ _le_banc1=value;}
			get{return _le_banc1;}
		}
		
		public string le_banc2
		{
			set{ _le_banc2=value;}
			get{return _le_banc2;}
		}
		
		public System.Nullable<int> le_abi
		{
			set{ _le_abi=value;}
			get{return _le_abi;}
		}
		
		public System.Nullable<int> le_cab
		{
			set{ _le_cab=value;}
			get{return _le_cab;}
		}
		
		public string le_note
		{
			set{ _le_note=value;}
			get{return _le_note;}
		}
		
		public string le_stato
		{
			set{ _le_stato=value;}
			get{return _le_stato;}
		}
		
		public System.Nullable<short> le_agente2
		{
			set{ _le_agente2=value;}
			get{return _le_agente2;}
		}
		
		public string le_note2
		{
			set{ _le_note2=value;}
			get{return _le_note2;}
		}
		
		public string le_email
		{
			set{ _le_email=value;}
			get{return _le_email;}
		}
		
		public string le_website
		{
			set{ _le_website=value;}
			get{return _le_website;}
		}
		
		public string le_usaem
		{
			set{ _le_usaem=value;}
			get{return _le_usaem;}
		}
		
		public System.Nullable<short> le_codling
		{
			set{ _le_codling=value;}
			get{return _le_codling;}
		}
		
		public string le_status
		{
			set{ _le_status=value;}
			get{return _le_status;}
		}
		
		public System.Nullable<short> le_codcana
		{
			set{ _le_codcana=value;}
			get{return _le_codcana;}
		}
		
		public string le_opnome
		{
			set{ _le_opnome=value;}
			get{return _le_opnome;}
		}
		
		public string le_webuid
		{
			set{ _le_webuid=value;}
			get{return _le_webuid;}
		}
		
		public string le_webpwd
		{
			set{ _le_webpwd=value;}
			get{return _le_webpwd;}
		}
		
		public System.Nullable<int> le_conto
		{
			set{ _le_conto=value;}
			get{return _le_conto;}
		}
		
		public string le_siglaric
		{
			set{ _le_siglaric=value;}
			get{return _le_siglaric;}
		}
		
		public string le_cell
		{
			set{ _le_cell=value;}
			get{return _le_cell;}
		}
		
		public string le_titolo
		{
			set{ _le_titolo=value;}
			get{return _le_titolo;}
		}
		
		public string le_libstr1
		{
			set{ _le_libstr1=value;}
			get{return _le_libstr1;}
		}
		
		public System.Nullable<short> le_libint1
		{
			set{ _le_libint1=value;}
			get{return _le_libint1;}
		}
		
		public System.Nullable<short> le_codcptr
		{
			set{ _le_codcptr=value;}
			get{return _le_codcptr;}
		}
		
		public System.Nullable<int> le_codpartn
		{
			set{ _le_codpartn=value;}
			get{return _le_codpartn;}
		}
		
		public System.Nullable<int> le_opinc
		{
			set{ _le_opinc=value;}
			get{return _le_opinc;}
		}
		
		public System.Nullable<short> le_codperv
		{
			set{ _le_codperv=value;}
			get{return _le_codperv;}
		}
		
		public System.Nullable<int> le_coddest
		{
			set{ _le_coddest=value;}
			get{return _le_coddest;}
		}
		
		public System.Nullable<short> le_clascon
		{
			set{ _le_clascon=value;}
			get{return _le_clascon;}
		}
		
		public System.Nullable<short> le_listino
		{
			set{ _le_listino=value;}
			get{return _le_listino;}
		}
		
		public System.Nullable<DateTime> le_servdtua
		{
			set{ _le_servdtua=value;}
			get{return _le_servdtua;}
		}
		/// <summary>
		/// A string view of _le_servdtua that converts through TnetConvert in both directions. It
		/// shares storage with le_servdtua, so the two properties never disagree.
		/// </summary>
		public string le_servdtua_Str
		{
			set{ _le_servdtua=TnetConvert.ToDatetimeOrNull(value);}
			get{return TnetConvert.ToDataString(_le_servdtua);}
		}
		
		public string le_servdeleted
		{
			set{ _le_servdeleted=value;}
			get{return _le_servdeleted;}
		}
		
		public System.Nullable<int> le_clircodlprov
		{
			set{ _le_clircodlprov=value;}
			get{return _le_clircodlprov;}
		}
		
		public string le_clirdeleted
		{
			set{ _le_clirdeleted=value;}
			get{return _le_clirdeleted;}
		}
		
		public string le_clirupdated
		{
			set{ _le_clirupdated=value;}
			get{return _le_clirupdated;}
		}
		
		public System.Nullable<DateTime> le_clirdtua
		{
			set{ _le_clirdtua=value;}
			get{return _le_clirdtua;}
		}
		/// <summary>
		/// A string view of _le_clirdtua that converts through TnetConvert in both directions. Its
		/// name is listed in ColumnsFix together with the other two _Str properties.
		/// </summary>
		public string le_clirdtua_Str
		{
			set{ _le_clirdtua=TnetConvert.ToDatetimeOrNull(value);}
			get{return TnetConvert.ToDataString(_le_clirdtua);}
		}
		
		public System.Nullable<int> le_idoutlo
		{
			set{ _le_idoutlo=value;}
			get{return _le_idoutlo;}
		}
		
		public string le_privacy
		{
			set{ _le_privacy=value;}
			get{return _le_privacy;}
		}
		
		public string le_contattato
		{
			set{ _le_contattato=value;}
			get{return _le_contattato;}
		}
		
		public string le_nonint
		{
			set{ _le_nonint=value;}
			get{return _le_nonint;}
		}
		

		/// <summary>
		/// Gives a non-nullable view of the nullable key: a null value yields 0 instead of a null.
		/// The catch also turns any conversion exception into 0, so this getter never throws. The
		/// other integer NN_ properties below follow the same pattern for their own fields.
		/// </summary>
		public int NN_le_codlead {
			get {
				try
				{
                    if (le_codlead == null){return 0;}
					return Convert.ToInt32(le_codlead);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		/// <summary>
		/// There is no explicit null check here. Boxing a null Nullable&lt;DateTime&gt; gives a
		/// null object, and Convert.ToDateTime(object) returns DateTime.MinValue for null, so a
		/// null le_ultagg yields MinValue. The 1900 value is used only when the conversion throws.
		/// </summary>
		public DateTime NN_le_ultagg {
			get {
				try
				{
					return Convert.ToDateTime(le_ultagg);
				}
				catch {
					// The fallback is parsed with the current culture, but because day and month
					// are both 1 the result is the same under day-first and month-first formats.
					return DateTime.Parse("01/01/1900");
				}
			}
		} //fine property

		/// <summary>
		/// Returns 0 for a null le_zona. Note that objects from the constructor or from
		/// GetByReaderRow with a NULL column already hold 0 rather than null, so 0 here cannot tell
		/// the two cases apart.
		/// </summary>
		public short NN_le_zona {
			get {
				try
				{
                    if (le_zona == null){return 0;}
					return Convert.ToInt16(le_zona);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_categ {
			get {
				try
				{
                    if (le_categ == null){return 0;}
					return Convert.ToInt16(le_categ);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_agente {
			get {
				try
				{
                    if (le_agente == null){return 0;}
					return Convert.ToInt16(le_agente);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public int NN_le_abi {
			get {
				try
				{
                    if (le_abi == null){return 0;}
					return Convert.ToInt32(le_abi);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public int NN_le_cab {
			get {
				try
				{
                    if (le_cab == null){return 0;}
					return Convert.ToInt32(le_cab);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_agente2 {
			get {
				try
				{
                    if (le_agente2 == null){return 0;}
					return Convert.ToInt16(le_agente2);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_codling {
			get {
				try
				{
                    if (le_codling == null){return 0;}
					return Convert.ToInt16(le_codling);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_codcana {
			get {
				try
				{
                    if (le_codcana == null){return 0;}
					return Convert.ToInt16(le_codcana);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public int NN_le_conto {
			get {
				try
				{
                    if (le_conto == null){return 0;}
					return Convert.ToInt32(le_conto);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_libint1 {
			get {
				try
				{
                    if (le_libint1 == null){return 0;}
					return Convert.ToInt16(le_libint1);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_codcptr {
			get {
				try
				{
                    if (le_codcptr == null){return 0;}
					return Convert.ToInt16(le_codcptr);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public int NN_le_codpartn {
			get {
				try
				{
                    if (le_codpartn == null){return 0;}
					return Convert.ToInt32(le_codpartn);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public int NN_le_opinc {
			get {
				try
				{
                    if (le_opinc == null){return 0;}
					return Convert.ToInt32(le_opinc);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_codperv {
			get {
				try
				{
                    if (le_codperv == null){return 0;}
					return Convert.ToInt16(le_codperv);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public int NN_le_coddest {
			get {
				try
				{
                    if (le_coddest == null){return 0;}
					return Convert.ToInt32(le_coddest);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_clascon {
			get {
				try
				{
                    if (le_clascon == null){return 0;}
					return Convert.ToInt16(le_clascon);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		public short NN_le_listino {
			get {
				try
				{
                    if (le_listino == null){return 0;}
					return Convert.ToInt16(le_listino);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		/// <summary>
		/// Follows the same rules as NN_le_ultagg: a null field gives DateTime.MinValue through
		/// Convert, and only a failed conversion falls back to the parsed 1900 date.
		/// </summary>
		public DateTime NN_le_servdtua {
			get {
				try
				{
					return Convert.ToDateTime(le_servdtua);
				}
				catch {
					return DateTime.Parse("01/01/1900");
				}
			}
		} //fine property

		public int NN_le_clircodlprov {
			get {
				try
				{
                    if (le_clircodlprov == null){return 0;}
					return Convert.ToInt32(le_clircodlprov);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		/// <summary>
		/// Follows the same rules as NN_le_ultagg for the le_clirdtua column: MinValue for null,
		/// and the 1900 date only if the conversion throws.
		/// </summary>
		public DateTime NN_le_clirdtua {
			get {
				try
				{
					return Convert.ToDateTime(le_clirdtua);
				}
				catch {
					return DateTime.Parse("01/01/1900");
				}
			}
		} //fine property

		public int NN_le_idoutlo {
			get {
				try
				{
                    if (le_idoutlo == null){return 0;}
					return Convert.ToInt32(le_idoutlo);
				}
				catch {
					return 0;
				}
			}
		} //fine property

		/// <summary>
		/// Callers may set this by hand. Setting it to false on an object that was never stored
		/// makes Save issue an UPDATE, which matches no row and reports no error here.
		/// </summary>
		public bool IsNew {
			get {
				return _IsNew;
			}
			set {
				_IsNew = value;
			}
		}//fine property
		

		/// <summary>
		/// Starts a record that has never been stored. Defaults are given so that Insert sends
		/// concrete values for most columns instead of NULL. codditt, le_codlead and the remaining
		/// strings and dates stay null and are sent as NULL unless assigned.
		/// </summary>
		public leads ()
		{
			_IsNew=true;
       
			// Set to a single space rather than left null, so an insert made without a description
			// sends a one-character value. That value passes the 50-character check in Verifica.
			_le_descr1=" ";
			_le_zona=0;
			_le_categ=0;
			_le_agente=0;
			_le_abi=0;
			_le_cab=0;
			_le_agente2=0;
			// Several one-character flag columns default to letters here: N for this one and for
			// the two deleted/updated flags and le_nonint, P for le_status, and S for
			// le_contattato. Each value fits the length 1 that Verifica enforces.
			_le_usaem="N";
			_le_codling=0;
			_le_status="P";
			_le_codcana=0;
			_le_conto=0;
			_le_libint1=0;
			_le_codcptr=0;
			_le_codpartn=0;
			_le_opinc=0;
			_le_codperv=0;
			_le_coddest=0;
			_le_clascon=0;
			_le_listino=0;
			_le_servdeleted="N";
			_le_clircodlprov=0;
			_le_clirdeleted="N";
			_le_clirupdated="N";
			_le_idoutlo=0;
			// Defaults to a single space, which matches the length 1 limit in Verifica and
			// GetLength.
			_le_privacy=" ";
			_le_contattato="S";
			_le_nonint="N";
		}// fine Sub New

		/// <summary>
		/// Builds one object from the reader's current row. Every column is read by name, so the
		/// query must return all of them: an unknown name makes the reader indexer throw
		/// IndexOutOfRangeException. A NULL column is skipped, so the field keeps its constructor
		/// default. For example, NULL in le_zona leaves 0, and NULL in le_usaem leaves N.
		/// </summary>
		private static leads GetByReaderRow(SqlDataReader rd) {
			leads c = new leads();
			// The comparison against DBNull.Value comes before each conversion, because
			// Convert.ToString and the numeric converters would otherwise run on a DBNull value.
			if (rd["codditt"] != System.DBNull.Value) {
				c.codditt = Convert.ToString(rd["codditt"]);
			}
			if (rd["le_codlead"] != System.DBNull.Value) {
				c.le_codlead = Convert.ToInt32(rd["le_codlead"]);
			}
			if (rd["le_descr1"] != System.DBNull.Value) {
				c.le_descr1 = Convert.ToString(rd["le_descr1"]);
			}
			if (rd["le_descr2"] != System.DBNull.Value) {
				c.le_descr2 = Convert.ToString(rd["le_descr2"]);
			}
			if (rd["le_indir"] != System.DBNull.Value) {
				c.le_indir = Convert.ToString(rd["le_indir"]);
			}
			if (rd["le_cap"] != System.DBNull.Value) {
				c.le_cap = Convert.ToString(rd["le_cap"]);
			}
			if (rd["le_citta"] != System.DBNull.Value) {
				c.le_citta = Convert.ToString(rd["le_citta"]);
			}
			if (rd["le_prov"] != System.DBNull.Value) {
				c.le_prov = Convert.ToString(rd["le_prov"]);
			}
			if (rd["le_codfis"] != System.DBNull.Value) {
				c.le_codfis = Convert.ToString(rd["le_codfis"]);
			}
			if (rd["le_pariva"] != System.DBNull.Value) {
				c.le_pariva = Convert.ToString(rd["le_pariva"]);
			}
			if (rd["le_telef"] != System.DBNull.Value) {
				c.le_telef = Convert.ToString(rd["le_telef"]);
			}
			if (rd["le_faxtlx"] != System.DBNull.Value) {
				c.le_faxtlx = Convert.ToString(rd["le_faxtlx"]);
			}
			if (rd["le_contatt"] != System.DBNull.Value) {
				c.le_contatt = Convert.ToString(rd["le_contatt"]);
			}
			if (rd["le_ultagg"] != System.DBNull.Value) {
				c.le_ultagg = Convert.ToDateTime(rd["le_ultagg"]);
			}
			if (rd["le_zona"] != System.DBNull.Value) {
				// Convert.ToInt16 throws OverflowException if the stored value falls outside the
				// short range. That exception escapes to GetByDataReader, which wraps and rethrows
				// it.
				c.le_zona = Convert.ToInt16(rd["le_zona"]);
			}
			if (rd["le_categ"] != System.DBNull.Value) {
				c.le_categ = Convert.ToInt16(rd["le_categ"]);
			}
			if (rd["le_agente"] != System.DBNull.Value) {
				c.le_agente = Convert.ToInt16(rd["le_agente"]);
			}
			if (rd["le_banc1"] != System.DBNull.Value) {
				c.le_banc1 = Convert.ToString(rd["le_banc1"]);
			}
			if (rd["le_banc2"] != System.DBNull.Value) {
				c.le_banc2 = Convert.ToString(rd["le_banc2"]);
			}
			if (rd["le_abi"] != System.DBNull.Value) {
				c.le_abi = Convert.ToInt32(rd["le_abi"]);
			}
			if (rd["le_cab"] != System.DBNull.Value) {
				c.le_cab = Convert.ToInt32(rd["le_cab"]);
			}
			if (rd["le_note"] != System.DBNull.Value) {
				c.le_note = Convert.ToString(rd["le_note"]);
			}
			if (rd["le_stato"] != System.DBNull.Value) {
				c.le_stato = Convert.ToString(rd["le_stato"]);
			}
			if (rd["le_agente2"] != System.DBNull.Value) {
				c.le_agente2 = Convert.ToInt16(rd["le_agente2"]);
			}
			if (rd["le_note2"] != System.DBNull.Value) {
				c.le_note2 = Convert.ToString(rd["le_note2"]);
			}
			if (rd["le_email"] != System.DBNull.Value) {
				c.le_email = Convert.ToString(rd["le_email"]);
			}
			if (rd["le_website"] != System.DBNull.Value) {
				c.le_website = Convert.ToString(rd["le_website"]);
			}
			if (rd["le_usaem"] != System.DBNull.Value) {
				c.le_usaem = Convert.ToString(rd["le_usaem"]);
			}
			if (rd["le_codling"] != System.DBNull.Value) {
				c.le_codling = Convert.ToInt16(rd["le_codling"]);
			}
			if (rd["le_status"] != System.DBNull.Value) {
				c.le_status = Convert.ToString(rd["le_status"]);
			}
			if (rd["le_codcana"] != System.DBNull.Value) {
				c.le_codcana = Convert.ToInt16(rd["le_codcana"]);
			}
			if (rd["le_opnome"] != System.DBNull.Value) {
				c.le_opnome = Convert.ToString(rd["le_opnome"]);
			}
			if (rd["le_webuid"] != System.DBNull.Value) {
				c.le_webuid = Convert.ToString(rd["le_webuid"]);
			}
			if (rd["le_webpwd"] != System.DBNull.Value) {
				c.le_webpwd = Convert.ToString(rd["le_webpwd"]);
			}
			if (rd["le_conto"] != System.DBNull.Value) {
				c.le_conto = Convert.ToInt32(rd["le_conto"]);
			}
			if (rd["le_siglaric"] != System.DBNull.Value) {
				c.le_siglaric = Convert.ToString(rd["le_siglaric"]);
			}
			if (rd["le_cell"] != System.DBNull.Value) {
				c.le_cell = Convert.ToString(rd["le_cell"]);
			}
			if (rd["le_titolo"] != System.DBNull.Value) {
				c.le_titolo = Convert.ToString(rd["le_titolo"]);
			}
			if (rd["le_libstr1"] != System.DBNull.Value) {
				c.le_libstr1 = Convert.ToString(rd["le_libstr1"]);
			}
			if (rd["le_libint1"] != System.DBNull.Value) {
				c.le_libint1 = Convert.ToInt16(rd["le_libint1"]);
			}
			if (rd["le_codcptr"] != System.DBNull.Value) {
				c.le_codcptr = Convert.ToInt16(rd["le_codcptr"]);
			}
			if (rd["le_codpartn"] != System.DBNull.Value) {
				c.le_codpartn = Convert.ToInt32(rd["le_codpartn"]);
			}
			if (rd["le_opinc"] != System.DBNull.Value) {
				c.le_opinc = Convert.ToInt32(rd["le_opinc"]);
			}
			if (rd["le_codperv"] != System.DBNull.Value) {
				c.le_codperv = Convert.ToInt16(rd["le_codperv"]);
			}
			if (rd["le_coddest"] != System.DBNull.Value) {
				c.le_coddest = Convert.ToInt32(rd["le_coddest"]);
			}
			if (rd["le_clascon"] != System.DBNull.Value) {
				c.le_clascon = Convert.ToInt16(rd["le_clascon"]);
			}
			if (rd["le_listino"] != System.DBNull.Value) {
				c.le_listino = Convert.ToInt16(rd["le_listino"]);
			}
			if (rd["le_servdtua"] != System.DBNull.Value) {
				c.le_servdtua = Convert.ToDateTime(rd["le_servdtua"]);
			}
			if (rd["le_servdeleted"] != System.DBNull.Value) {
				c.le_servdeleted = Convert.ToString(rd["le_servdeleted"]);
			}
			if (rd["le_clircodlprov"] != System.DBNull.Value) {
				c.le_clircodlprov = Convert.ToInt32(rd["le_clircodlprov"]);
			}
			if (rd["le_clirdeleted"] != System.DBNull.Value) {
				c.le_clirdeleted = Convert.ToString(rd["le_clirdeleted"]);
			}
			if (rd["le_clirupdated"] != System.DBNull.Value) {
				c.le_clirupdated = Convert.ToString(rd["le_clirupdated"]);
			}
			if (rd["le_clirdtua"] != System.DBNull.Value) {
				c.le_clirdtua = Convert.ToDateTime(rd["le_clirdtua"]);
			}
			if (rd["le_idoutlo"] != System.DBNull.Value) {
				c.le_idoutlo = Convert.ToInt32(rd["le_idoutlo"]);
			}
			if (rd["le_privacy"] != System.DBNull.Value) {
				c.le_privacy = Convert.ToString(rd["le_privacy"]);
			}
			if (rd["le_contattato"] != System.DBNull.Value) {
				c.le_contattato = Convert.ToString(rd["le_contattato"]);
			}
			if (rd["le_nonint"] != System.DBNull.Value) {
				c.le_nonint = Convert.ToString(rd["le_nonint"]);
			}
			
			// Marks the object as already stored, so a later Save on it runs Update keyed on the
			// codditt and le_codlead just read.
			c.IsNew=false;
			return c;
		}//fine sub
		/// <summary>
		/// Loads every row with no filter or order into a collection, going through
		/// GetByDataReader. SELECT * is what lets GetByReaderRow find every column it asks for by
		/// name.
		/// </summary>
		public static leads_Collection GetAllCollection(){
			
			
			string SQL;
			SQL = "SELECT * FROM leads " ;

			SqlCommand cmd;
			cmd = new SqlCommand(SQL);
			
			leads_Collection c=GetByDataReader(cmd);
			
			return c;
		}
		
		
		/// <summary>
		/// Like GetAllCollection, but appends an ORDER BY clause. ColsOrder must be a
		/// comma-separated list of Columns names, each optionally followed by ASC or DESC. Anything
		/// else throws ArgumentException before any query runs.
		/// </summary>
		public static leads_Collection GetAllCollection_Ord(string ColsOrder){

            string SQL;
            SQL = "SELECT * FROM leads " ;
            // Only the text rebuilt by ValidaOrdinamento reaches the SQL. For example, le_citta
            // desc becomes le_citta DESC, and a null or blank argument throws instead of producing
            // an empty ORDER BY.
            SQL = SQL + " ORDER BY " + ValidaOrdinamento(ColsOrder) + " ";

			SqlCommand cmd;
			cmd = new SqlCommand(SQL);
			
			leads_Collection c=GetByDataReader(cmd);
			
			return c;
		}
		
		/// <summary>
		/// Returns the same rows as GetAllCollection, but as a DataTable produced by
		/// TnetSql.ExecuteReader, without building leads objects or setting IsNew.
		/// </summary>
		public static DataTable GetAllDatatable(){
			
			string SQL;
			SQL = "SELECT * FROM leads";

			return TnetSql.ExecuteReader(SQL);
			
		}
		/// <summary>
		/// Returns a DataTable version of GetAllCollection_Ord. The same ordering rules and
		/// exceptions apply because ValidaOrdinamento checks the argument first.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder){
			string SQL ;
            SQL = "SELECT * FROM leads";
            SQL = SQL + " ORDER BY " + ValidaOrdinamento(ColsOrder) + " ";
			return TnetSql.ExecuteReader(SQL);
		}

		/// <summary>
		/// Rebuilds an ORDER BY list from caller text, accepting only names declared in Columns and
		/// the words ASC or DESC. Worked example: "le_citta desc, [le_cap]" is split into two
		/// entries, the first giving tokens le_citta and desc and the second giving le_cap once its
		/// brackets are stripped. The result is "le_citta DESC, le_cap". Any failing entry throws
		/// ArgumentException naming ColsOrder.
		/// </summary>
		private static string ValidaOrdinamento(string colsOrder)
		{
			if (String.IsNullOrWhiteSpace(colsOrder)) {
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			// The set of allowed names is read by reflection from every constant in the Columns
			// struct, so adding a constant there makes that name sortable. The comparer ignores
			// case, so LE_CITTA is accepted and is emitted in the caller's casing.
			HashSet<string> colonne = new HashSet<string>(typeof(Columns).GetFields().Select(f => Convert.ToString(f.GetRawConstantValue())), StringComparer.OrdinalIgnoreCase);
			List<string> parti = new List<string>();
			// Splitting on commas keeps empty entries. A trailing comma, as in "le_cap,",
			// therefore produces a blank entry that fails the token count check below.
			foreach (string voce in colsOrder.Split(','))
			{
				// Spaces and tabs separate the column from the direction, and runs of them
				// collapse because empty entries are removed. "le_cap   asc" therefore gives
				// exactly two tokens.
				string[] token = voce.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				// Zero tokens means a blank entry. More than two tokens, as in "le_cap asc extra",
				// is also rejected, because only a name and an optional direction are allowed.
				if (token.Length == 0 || token.Length > 2) {
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}
				// Square brackets around the name are removed before the lookup, so [le_cap] and
				// le_cap are treated alike. The unbracketed form is what goes into the output.
				string col = token[0].Trim('[', ']');
				if (!colonne.Contains(col)) {
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}
				if (token.Length == 2 && !token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)) {
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}
				// The direction is upper-cased, so desc is written as DESC. An entry without a
				// direction keeps the bare column name and takes SQL Server's default ascending
				// order.
				parti.Add(token.Length == 2 ? col + " " + token[1].ToUpperInvariant() : col);
			}
			return String.Join(", ", parti.ToArray());
		}
		/// <summary>
		/// Runs the given command on a new connection built from TnetSql.ConnectionString and turns
		/// each row into a leads object through GetByReaderRow. The command must therefore select
		/// every column of the table. The connection is assigned here, and any connection already
		/// on cmd is replaced.
		/// </summary>
		public static leads_Collection GetByDataReader(SqlCommand cmd){
			leads_Collection c=new leads_Collection();
			
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;

			cmd.Connection = conn;
			conn.Open();
			// Makes sure the paging total is read only once, from the first row. The query is
			// expected to repeat that value on every row when it supplies it.
			bool p_PrimaVolta=true;
			try {
				rd = cmd.ExecuteReader();
				while (rd.Read()) {
					//gestione paginazione colonna totale
					if (p_PrimaVolta){
						p_PrimaVolta=false;
						try
						{
							// Reads an optional totaleRigheQuery column. If the column is missing
							// or the value is not a boxed int, the empty catch swallows the error
							// and TotaleRighePerPaginazione keeps whatever value the collection
							// already had.
							c.TotaleRighePerPaginazione =(int)rd["totaleRigheQuery"];
						}
						catch {}
					}

					// Each row becomes a separate object with IsNew set to false. An exception
					// from any row ends the loop, and the rows read so far are not returned.
					c.Add(GetByReaderRow(rd));
				}
			}			
			catch (System.Data.SqlClient.SqlException ex ) {
				// Both catch blocks rethrow as a plain Exception with the same message and the
				// original as InnerException. Callers that need the SqlException must therefore
				// look in InnerException.
				throw new Exception(ex.Message,ex);
			}
			
			catch (Exception ex ) {
				throw new Exception(ex.Message,ex);
			}
			finally
			{
				// The reader is closed before the connection, and the connection is closed and
				// disposed whether the read succeeded or threw. The command object itself is not
				// disposed here.
				if (rd != null && !rd.IsClosed) {
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			
			return c;
		}// fine Function
		
		#region Chiave Primaria
		
		// caricamento chiave primaria tramite una select
		public  static leads GetByPk(object par_codditt,object par_le_codlead)
		{
			
			// Looks up one row by its two-column key through leads_Query. The first match is
			// returned, and null means no row matched. The arguments are objects and are passed on
			// unchanged to AddWhereUguale.
			leads_Query query=new leads_Query();
			query.AddWhereUguale("codditt" ,par_codditt);
			query.AddWhereUguale("le_codlead" ,par_le_codlead);
			leads_Collection c = query.GetCollection();
			if (c.Count > 0) {
				return c[0];
			}
			return null;
		}
	
		#endregion

		/// <summary>
		/// Adds one typed parameter for each column field to cmd, sending DBNull.Value for a null
		/// string or a Nullable without a value. Both the insert and update commands call this, so
		/// the parameter names must match the placeholders in both SQL texts. The types set here
		/// decide how SQL Server receives each value.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{

			
			SqlParameter param;
			// A null reference becomes SQL NULL, but an empty string is sent as an empty string.
			// Empty and null therefore produce different stored values.
			if (_codditt == null) {
				param = new SqlParameter("@codditt",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@codditt",_codditt);
			}
			// SqlDbType is set after the value is assigned, so the declared type comes from this
			// line and not from the type inferred from the .NET value.
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_codlead.HasValue) {
				param = new SqlParameter("@le_codlead",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codlead",_le_codlead);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (_le_descr1 == null) {
				param = new SqlParameter("@le_descr1",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_descr1",_le_descr1);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_descr2 == null) {
				param = new SqlParameter("@le_descr2",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_descr2",_le_descr2);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_indir == null) {
				param = new SqlParameter("@le_indir",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_indir",_le_indir);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_cap == null) {
				param = new SqlParameter("@le_cap",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_cap",_le_cap);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_citta == null) {
				param = new SqlParameter("@le_citta",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_citta",_le_citta);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_prov == null) {
				param = new SqlParameter("@le_prov",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_prov",_le_prov);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_codfis == null) {
				param = new SqlParameter("@le_codfis",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codfis",_le_codfis);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_pariva == null) {
				param = new SqlParameter("@le_pariva",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_pariva",_le_pariva);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_telef == null) {
				param = new SqlParameter("@le_telef",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_telef",_le_telef);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_faxtlx == null) {
				param = new SqlParameter("@le_faxtlx",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_faxtlx",_le_faxtlx);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_contatt == null) {
				param = new SqlParameter("@le_contatt",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_contatt",_le_contatt);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_ultagg.HasValue) {
				param = new SqlParameter("@le_ultagg",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_ultagg",_le_ultagg);
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
            
			
			if (!_le_zona.HasValue) {
				param = new SqlParameter("@le_zona",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_zona",_le_zona);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_categ.HasValue) {
				param = new SqlParameter("@le_categ",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_categ",_le_categ);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_agente.HasValue) {
				param = new SqlParameter("@le_agente",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_agente",_le_agente);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (_le_banc1 == null) {
				param = new SqlParameter("@le_banc1",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_banc1",_le_banc1);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_banc2 == null) {
				param = new SqlParameter("@le_banc2",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_banc2",_le_banc2);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_abi.HasValue) {
				param = new SqlParameter("@le_abi",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_abi",_le_abi);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (!_le_cab.HasValue) {
				param = new SqlParameter("@le_cab",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_cab",_le_cab);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (_le_note == null) {
				param = new SqlParameter("@le_note",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_note",_le_note);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_stato == null) {
				param = new SqlParameter("@le_stato",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_stato",_le_stato);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_agente2.HasValue) {
				param = new SqlParameter("@le_agente2",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_agente2",_le_agente2);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (_le_note2 == null) {
				param = new SqlParameter("@le_note2",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_note2",_le_note2);
			}
			// le_note2 is the only column sent as SqlDbType.Text. It is also absent from Verifica
			// and GetLength, so no length limit is enforced on it here.
			param.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(param);
            
			
			if (_le_email == null) {
				param = new SqlParameter("@le_email",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_email",_le_email);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_website == null) {
				param = new SqlParameter("@le_website",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_website",_le_website);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_usaem == null) {
				param = new SqlParameter("@le_usaem",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_usaem",_le_usaem);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_codling.HasValue) {
				param = new SqlParameter("@le_codling",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codling",_le_codling);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (_le_status == null) {
				param = new SqlParameter("@le_status",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_status",_le_status);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_codcana.HasValue) {
				param = new SqlParameter("@le_codcana",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codcana",_le_codcana);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (_le_opnome == null) {
				param = new SqlParameter("@le_opnome",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_opnome",_le_opnome);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_webuid == null) {
				param = new SqlParameter("@le_webuid",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_webuid",_le_webuid);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_webpwd == null) {
				param = new SqlParameter("@le_webpwd",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_webpwd",_le_webpwd);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_conto.HasValue) {
				param = new SqlParameter("@le_conto",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_conto",_le_conto);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (_le_siglaric == null) {
				param = new SqlParameter("@le_siglaric",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_siglaric",_le_siglaric);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_cell == null) {
				param = new SqlParameter("@le_cell",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_cell",_le_cell);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_titolo == null) {
				param = new SqlParameter("@le_titolo",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_titolo",_le_titolo);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_libstr1 == null) {
				param = new SqlParameter("@le_libstr1",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_libstr1",_le_libstr1);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_libint1.HasValue) {
				param = new SqlParameter("@le_libint1",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_libint1",_le_libint1);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_codcptr.HasValue) {
				param = new SqlParameter("@le_codcptr",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codcptr",_le_codcptr);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_codpartn.HasValue) {
				param = new SqlParameter("@le_codpartn",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codpartn",_le_codpartn);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (!_le_opinc.HasValue) {
				param = new SqlParameter("@le_opinc",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_opinc",_le_opinc);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (!_le_codperv.HasValue) {
				param = new SqlParameter("@le_codperv",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codperv",_le_codperv);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_coddest.HasValue) {
				param = new SqlParameter("@le_coddest",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_coddest",_le_coddest);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (!_le_clascon.HasValue) {
				param = new SqlParameter("@le_clascon",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_clascon",_le_clascon);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_listino.HasValue) {
				param = new SqlParameter("@le_listino",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_listino",_le_listino);
			}
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
            
			
			if (!_le_servdtua.HasValue) {
				param = new SqlParameter("@le_servdtua",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_servdtua",_le_servdtua);
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
            
			
			if (_le_servdeleted == null) {
				param = new SqlParameter("@le_servdeleted",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_servdeleted",_le_servdeleted);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_clircodlprov.HasValue) {
				param = new SqlParameter("@le_clircodlprov",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_clircodlprov",_le_clircodlprov);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (_le_clirdeleted == null) {
				param = new SqlParameter("@le_clirdeleted",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_clirdeleted",_le_clirdeleted);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_clirupdated == null) {
				param = new SqlParameter("@le_clirupdated",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_clirupdated",_le_clirupdated);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (!_le_clirdtua.HasValue) {
				param = new SqlParameter("@le_clirdtua",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_clirdtua",_le_clirdtua);
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
            
			
			if (!_le_idoutlo.HasValue) {
				param = new SqlParameter("@le_idoutlo",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_idoutlo",_le_idoutlo);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
            
			
			if (_le_privacy == null) {
				param = new SqlParameter("@le_privacy",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_privacy",_le_privacy);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_contattato == null) {
				param = new SqlParameter("@le_contattato",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_contattato",_le_contattato);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
			
			if (_le_nonint == null) {
				param = new SqlParameter("@le_nonint",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_nonint",_le_nonint);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
            
		}
		
		/// <summary>
		/// Validates lengths first, so an oversized string throws before any command exists. The
		/// command is then built with every column and has no connection; Insert passes it to
		/// TnetSql.ExecuteNonQuery, while callers using it directly must supply a connection.
		/// </summary>
		public SqlCommand GetInsertCommand(){
			Verifica();
			SqlCommand cmd = new SqlCommand();
			
			AddParameters(cmd);
			
			// The column list and the VALUES list must stay in the same order, and every
			// placeholder needs a parameter added by AddParameters. When a column is added, the
			// field, the parameter block, both lists, GetByReaderRow and Columns all need the same
			// change.
			cmd.CommandText = "INSERT INTO leads(codditt, le_codlead, le_descr1, le_descr2, le_indir, le_cap, le_citta, le_prov, le_codfis, le_pariva, le_telef, le_faxtlx, le_contatt, le_ultagg, le_zona, le_categ, le_agente, le_banc1, le_banc2, le_abi, le_cab, le_note, le_stato, le_agente2, le_note2, le_email, le_website, le_usaem, le_codling, le_status, le_codcana, le_opnome, le_webuid, le_webpwd, le_conto, le_siglaric, le_cell, le_titolo, le_libstr1, le_libint1, le_codcptr, le_codpartn, le_opinc, le_codperv, le_coddest, le_clascon, le_listino, le_servdtua, le_servdeleted, le_clircodlprov, le_clirdeleted, le_clirupdated, le_clirdtua, le_idoutlo, le_privacy, le_contattato, le_nonint)"
			+ " VALUES (@codditt, @le_codlead, @le_descr1, @le_descr2, @le_indir, @le_cap, @le_citta, @le_prov, @le_codfis, @le_pariva, @le_telef, @le_faxtlx, @le_contatt, @le_ultagg, @le_zona, @le_categ, @le_agente, @le_banc1, @le_banc2, @le_abi, @le_cab, @le_note, @le_stato, @le_agente2, @le_note2, @le_email, @le_website, @le_usaem, @le_codling, @le_status, @le_codcana, @le_opnome, @le_webuid, @le_webpwd, @le_conto, @le_siglaric, @le_cell, @le_titolo, @le_libstr1, @le_libint1, @le_codcptr, @le_codpartn, @le_opinc, @le_codperv, @le_coddest, @le_clascon, @le_listino, @le_servdtua, @le_servdeleted, @le_clircodlprov, @le_clirdeleted, @le_clirupdated, @le_clirdtua, @le_idoutlo, @le_privacy, @le_contattato, @le_nonint)" ;
			return cmd;
		}// fine function
		
		/// <summary>
		/// Returns the affected row count reported by TnetSql.ExecuteNonQuery. IsNew is not changed
		/// here; only Save updates it after inserting.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}// fine function
		
		/// <summary>
		/// Builds an UPDATE that writes every non-key column and uses codditt and le_codlead only
		/// in the WHERE clause. AddParameters still adds all parameters, including the two key
		/// parameters the WHERE clause needs.
		/// </summary>
		public SqlCommand GetUpdateCommand(){
			Verifica();
			SqlCommand cmd = new SqlCommand();
			
			AddParameters(cmd);

			// The key columns are not in the SET list, so this command cannot change a row's key.
			// Changing codditt or le_codlead on the object and then updating targets whichever row
			// has the new key values.
			cmd.CommandText = "UPDATE leads SET le_descr1 = @le_descr1, le_descr2 = @le_descr2, le_indir = @le_indir, le_cap = @le_cap, le_citta = @le_citta, le_prov = @le_prov, le_codfis = @le_codfis, le_pariva = @le_pariva, le_telef = @le_telef, le_faxtlx = @le_faxtlx, le_contatt = @le_contatt, le_ultagg = @le_ultagg, le_zona = @le_zona, le_categ = @le_categ, le_agente = @le_agente, le_banc1 = @le_banc1, le_banc2 = @le_banc2, le_abi = @le_abi, le_cab = @le_cab, le_note = @le_note, le_stato = @le_stato, le_agente2 = @le_agente2, le_note2 = @le_note2, le_email = @le_email, le_website = @le_website, le_usaem = @le_usaem, le_codling = @le_codling, le_status = @le_status, le_codcana = @le_codcana, le_opnome = @le_opnome, le_webuid = @le_webuid, le_webpwd = @le_webpwd, le_conto = @le_conto, le_siglaric = @le_siglaric, le_cell = @le_cell, le_titolo = @le_titolo, le_libstr1 = @le_libstr1, le_libint1 = @le_libint1, le_codcptr = @le_codcptr, le_codpartn = @le_codpartn, le_opinc = @le_opinc, le_codperv = @le_codperv, le_coddest = @le_coddest, le_clascon = @le_clascon, le_listino = @le_listino, le_servdtua = @le_servdtua, le_servdeleted = @le_servdeleted, le_clircodlprov = @le_clircodlprov, le_clirdeleted = @le_clirdeleted, le_clirupdated = @le_clirupdated, le_clirdtua = @le_clirdtua, le_idoutlo = @le_idoutlo, le_privacy = @le_privacy, le_contattato = @le_contattato, le_nonint = @le_nonint" + " WHERE codditt = @codditt AND le_codlead = @le_codlead" ;
			return cmd;
		}// fine function
		
		/// <summary>
		/// Returns the affected row count from TnetSql.ExecuteNonQuery. A count of 0 means no row
		/// had this key, and that case is not treated as an error here.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}// fine function
		
		/// <summary>
		/// Builds a DELETE that needs only the two key fields, so it skips Verifica and
		/// AddParameters. A null key field becomes NULL, which the equality test in the WHERE
		/// clause never matches, so such a delete removes nothing.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter param;
			if (_codditt == null) {
				param = new SqlParameter("@codditt",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@codditt",_codditt);
			}
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if (!_le_codlead.HasValue) {
				param = new SqlParameter("@le_codlead",System.DBNull.Value);
			}
			else
			{
				param = new SqlParameter("@le_codlead",_le_codlead);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			cmd.CommandText = "DELETE leads WHERE codditt = @codditt AND le_codlead = @le_codlead";
			return cmd;
		}// fine function
		
		
		/// <summary>
		/// Returns the number of deleted rows. The object's fields and IsNew are left unchanged, so
		/// a later Save would try an Update against a row that is gone.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}// fine function
		
	
		/// <summary>
		/// The return values of Insert and Update are discarded. If Insert throws, IsNew stays
		/// true, so calling Save again attempts another insert.
		/// </summary>
		public void Save()
		{
			if (IsNew) {
				Insert();
				// Set only after Insert returns. The next Save on the same object therefore issues
				// an UPDATE keyed on the values just inserted.
				IsNew = false;
			}
			else
			{
				// Runs for objects loaded through GetByReaderRow, or for any object whose IsNew
				// was set to false by hand.
				Update();
			}
		}
		
		#region Save for datasource
		/// <summary>
		/// Returns the insert or update command matching IsNew without running it. IsNew is not
		/// changed here, so the caller must set it to false after executing an insert.
		/// </summary>
		public SqlCommand GetSaveCommand(){
			// sostituzione della save per datasource
			if (IsNew) {
				return GetInsertCommand();
			}
			return GetUpdateCommand();
		}
		#endregion
		
		/// <summary>
		/// Throws a plain Exception naming the first string field whose length is over its limit.
		/// Null and empty strings are skipped, and numeric and date fields are not checked. For
		/// example, le_prov set to ABC has length 3, which is over 2, so it throws before any SQL
		/// is built.
		/// </summary>
		private void Verifica()
		{
			// Lengths are counted in .NET characters. The limits here repeat the values returned
			// by GetLength, so changing one requires changing the other.
			if (!String.IsNullOrEmpty(_codditt)) {
				if (_codditt.Length > 12) {
					throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_descr1)) {
				if (_le_descr1.Length > 50) {
					throw new Exception("Campo le_descr1: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_descr2)) {
				if (_le_descr2.Length > 50) {
					throw new Exception("Campo le_descr2: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_indir)) {
				if (_le_indir.Length > 70) {
					throw new Exception("Campo le_indir: la lunghezza eccede i 70 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_cap)) {
				if (_le_cap.Length > 9) {
					throw new Exception("Campo le_cap: la lunghezza eccede i 9 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_citta)) {
				if (_le_citta.Length > 50) {
					throw new Exception("Campo le_citta: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_prov)) {
				if (_le_prov.Length > 2) {
					throw new Exception("Campo le_prov: la lunghezza eccede i 2 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_codfis)) {
				if (_le_codfis.Length > 16) {
					throw new Exception("Campo le_codfis: la lunghezza eccede i 16 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_pariva)) {
				if (_le_pariva.Length > 11) {
					throw new Exception("Campo le_pariva: la lunghezza eccede i 11 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_telef)) {
				if (_le_telef.Length > 18) {
					throw new Exception("Campo le_telef: la lunghezza eccede i 18 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_faxtlx)) {
				if (_le_faxtlx.Length > 18) {
					throw new Exception("Campo le_faxtlx: la lunghezza eccede i 18 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_contatt)) {
				if (_le_contatt.Length > 30) {
					throw new Exception("Campo le_contatt: la lunghezza eccede i 30 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_banc1)) {
				if (_le_banc1.Length > 35) {
					throw new Exception("Campo le_banc1: la lunghezza eccede i 35 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_banc2)) {
				if (_le_banc2.Length > 35) {
					throw new Exception("Campo le_banc2: la lunghezza eccede i 35 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_note)) {
				if (_le_note.Length > 30) {
					throw new Exception("Campo le_note: la lunghezza eccede i 30 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_stato)) {
				if (_le_stato.Length > 3) {
					throw new Exception("Campo le_stato: la lunghezza eccede i 3 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_email)) {
				if (_le_email.Length > 50) {
					throw new Exception("Campo le_email: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_website)) {
				if (_le_website.Length > 50) {
					throw new Exception("Campo le_website: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_usaem)) {
				if (_le_usaem.Length > 1) {
					throw new Exception("Campo le_usaem: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_status)) {
				if (_le_status.Length > 1) {
					throw new Exception("Campo le_status: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_opnome)) {
				if (_le_opnome.Length > 20) {
					throw new Exception("Campo le_opnome: la lunghezza eccede i 20 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_webuid)) {
				if (_le_webuid.Length > 20) {
					throw new Exception("Campo le_webuid: la lunghezza eccede i 20 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_webpwd)) {
				if (_le_webpwd.Length > 20) {
					throw new Exception("Campo le_webpwd: la lunghezza eccede i 20 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_siglaric)) {
				if (_le_siglaric.Length > 20) {
					throw new Exception("Campo le_siglaric: la lunghezza eccede i 20 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_cell)) {
				if (_le_cell.Length > 18) {
					throw new Exception("Campo le_cell: la lunghezza eccede i 18 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_titolo)) {
				if (_le_titolo.Length > 8) {
					throw new Exception("Campo le_titolo: la lunghezza eccede i 8 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_libstr1)) {
				if (_le_libstr1.Length > 20) {
					throw new Exception("Campo le_libstr1: la lunghezza eccede i 20 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_servdeleted)) {
				if (_le_servdeleted.Length > 1) {
					throw new Exception("Campo le_servdeleted: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_clirdeleted)) {
				if (_le_clirdeleted.Length > 1) {
					throw new Exception("Campo le_clirdeleted: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_clirupdated)) {
				if (_le_clirupdated.Length > 1) {
					throw new Exception("Campo le_clirupdated: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_privacy)) {
				if (_le_privacy.Length > 1) {
					throw new Exception("Campo le_privacy: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_contattato)) {
				if (_le_contattato.Length > 1) {
					throw new Exception("Campo le_contattato: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!String.IsNullOrEmpty(_le_nonint)) {
				if (_le_nonint.Length > 1) {
					throw new Exception("Campo le_nonint: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
		}// fine function
		
		/// <summary>
		/// Returns the maximum length enforced by Verifica for the named string column. The match
		/// is exact and case-sensitive, so le_CAP gives -1 while le_cap gives 9.
		/// </summary>
		public static int GetLength(string campo){
			if (campo == "codditt") {
				return 12;
			}
			if (campo == "le_descr1") {
				return 50;
			}
			if (campo == "le_descr2") {
				return 50;
			}
			if (campo == "le_indir") {
				return 70;
			}
			if (campo == "le_cap") {
				return 9;
			}
			if (campo == "le_citta") {
				return 50;
			}
			if (campo == "le_prov") {
				return 2;
			}
			if (campo == "le_codfis") {
				return 16;
			}
			if (campo == "le_pariva") {
				return 11;
			}
			if (campo == "le_telef") {
				return 18;
			}
			if (campo == "le_faxtlx") {
				return 18;
			}
			if (campo == "le_contatt") {
				return 30;
			}
			if (campo == "le_banc1") {
				return 35;
			}
			if (campo == "le_banc2") {
				return 35;
			}
			if (campo == "le_note") {
				return 30;
			}
			if (campo == "le_stato") {
				return 3;
			}
			if (campo == "le_email") {
				return 50;
			}
			if (campo == "le_website") {
				return 50;
			}
			if (campo == "le_usaem") {
				return 1;
			}
			if (campo == "le_status") {
				return 1;
			}
			if (campo == "le_opnome") {
				return 20;
			}
			if (campo == "le_webuid") {
				return 20;
			}
			if (campo == "le_webpwd") {
				return 20;
			}
			if (campo == "le_siglaric") {
				return 20;
			}
			if (campo == "le_cell") {
				return 18;
			}
			if (campo == "le_titolo") {
				return 8;
			}
			if (campo == "le_libstr1") {
				return 20;
			}
			if (campo == "le_servdeleted") {
				return 1;
			}
			if (campo == "le_clirdeleted") {
				return 1;
			}
			if (campo == "le_clirupdated") {
				return 1;
			}
			if (campo == "le_privacy") {
				return 1;
			}
			if (campo == "le_contattato") {
				return 1;
			}
			if (campo == "le_nonint") {
				return 1;
			}
			// Numeric and date columns, le_note2 and any unknown name all fall through to -1, so
			// callers must treat -1 as "no limit known here".
			return -1;
		}// fine function
		
        /// <summary>
        /// Returns a table of lead codes whose le_conto and le_coddest equal the given values for
        /// the given codditt. The query runs against the database chosen by idDb. Because the match
        /// uses equality, a DBNull argument matches no rows.
        /// </summary>
        public static DataTable GetLeadsFromClieForn(object par_codditt, object par_le_conto, object par_le_coddest, string idDb)
        {
            // dichiarazioni corpo select
            string cmdText = "SELECT le_codlead FROM leads WHERE codditt=@codiceDitta AND le_conto=@le_conto AND le_coddest=@le_coddest";
            SqlCommand cmd = new SqlCommand { CommandText = cmdText };
            // Each value is assigned as an object to a typed parameter, so an argument that cannot
            // be converted to VarChar or Int fails when the command runs, not here.
            cmd.Parameters.Add("@codiceDitta", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@le_conto", SqlDbType.Int).Value = par_le_conto;
            cmd.Parameters.Add("@le_coddest", SqlDbType.Int).Value = par_le_coddest;

            // esecuzione query
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }

        /// <summary>
        /// Puts in codCliForn the le_conto of the first row matching the codditt and lead code, or
        /// leaves it at 0 when no row matches. The method returns true in both cases, so a stored 0
        /// and a missing row look the same to the caller.
        /// </summary>
        public static bool GetClienteAssociatoALead(object par_codditt, object codLead, string idDb, ref int codCliForn)
        {
            // inizializzazione
            codCliForn = 0;

            // dichiarazioni corpo select
            string cmdText = "SELECT le_conto FROM leads WHERE codditt=@codiceDitta AND le_codlead=@le_codlead";
            SqlCommand cmd = new SqlCommand { CommandText = cmdText };
            cmd.Parameters.Add("@codiceDitta", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@le_codlead", SqlDbType.Int).Value = codLead;

            // esecuzione query
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, idDb);
            // Only the first row is used. A NULL le_conto would make Convert.ToInt32 receive
            // DBNull and throw, because only the row count is checked.
            if (dt.Rows.Count > 0) codCliForn = Convert.ToInt32(dt.Rows[0]["le_conto"]);

            // restituzione valori
            return true;
        }

        /// <summary>
        /// Returns, as strings, the distinct lead codes whose e-mail matches any address in the
        /// list. It checks both leads.le_email and organig.og_email, where og_codlead must be above
        /// 0. A null list, or one whose entries are all blank after trimming, returns an empty list
        /// without querying.
        /// </summary>
        public static List<string> GetLeadsByIndirizzoEmail(List<string> lstEmail, string idDb)
        {
            // parametro non valido
            if (lstEmail == null) return new List<string>();

            // elenco email senza valori vuoti
            List<string> lstDim = lstEmail.Select(x => x.Trim()).ToList();
            // Entries are trimmed before blanks are removed, so "  " is dropped and " a@x " is
            // searched as "a@x". A null entry in lstEmail throws in the Trim call above before
            // this point.
            lstDim.RemoveAll(x => x == "");
            // An empty IN list would not be valid SQL, so the method returns early here instead of
            // building the query.
            if (lstDim.Count == 0) return new List<string>();

            // parametri della select
            SqlCommand cmd = new SqlCommand();
            List<string> lstParam = new List<string>();
            // Gives each address its own numbered parameter so the values never enter the SQL
            // text. For example, two addresses produce @email0 and @email1, and the list text
            // becomes "@email0, @email1". Duplicate addresses get separate parameters, and
            // DISTINCT in the query removes repeated codes.
            for (int i = 0; i < lstDim.Count; i++)
            {
                string nomeParam = "@email" + i;
                lstParam.Add(nomeParam);
                cmd.Parameters.Add(nomeParam, SqlDbType.VarChar).Value = lstDim[i];
            }
            string strListaEmail = String.Join(", ", lstParam.ToArray());

            // dichiarazioni select
            string cmdText = "select distinct codice from (" +
                             "  SELECT distinct le_codlead  as codice " +
                             "  FROM [leads] " +
                             "    where le_email in (" + strListaEmail + ") and le_email<>'' " +
                             "  union " +
                             "  SELECT og_codlead as codice " +
                             "  FROM [organig] " +
                             "   where  og_email in (" + strListaEmail + ") and og_codlead>0 " +
                             "  and og_email<>'' " +
                             ") as a  ";
            // The same parameter list appears in both IN clauses, so each @emailN parameter is
            // sent once and used by both halves of the UNION.
            cmd.CommandText = cmdText;

            // esecuzione select
            DataTable dt = TnetSql.ExecuteReaderBus(cmd, idDb);

            // creazione elenco
            List<string> lstCodLead = new List<string>();
            // Field<int> needs the codice column to come back as a non-null int. Codes are
            // converted to strings in the order the server returns them, and that order is not
            // fixed because the query has no ORDER BY.
            if (dt != null && dt.Rows.Count > 0) lstCodLead = dt.AsEnumerable().Select(r => r.Field<int>("codice").ToString()).ToList();

            // return
            return lstCodLead;
        }

        /// <summary>
        /// Returns the distinct lead codes linked, through anagra, to accounts used by prinot rows
        /// with the given codditt, date and number. Only anagra rows with an_tipo C or F count, and
        /// only leads with a nonzero code and le_coddest equal to 0. The query runs on the database
        /// chosen by idDb.
        /// </summary>
        public static DataTable GetLeadsFromPriNot(object par_codditt, object par_pn_datreg, object par_pn_numreg, string idDb)
        {
            // dichiarazioni corpo select
            string cmdText = "SELECT DISTINCT L.le_codlead " +
                             "FROM prinot P " +
                             "JOIN anagra A   ON P.pn_conto   = A.an_conto AND P.codditt = A.codditt " +
                             "JOIN leads L    ON A.codditt    = L.codditt AND A.an_conto   = L.le_conto " +
                             "WHERE P.codditt=@codiceDitta " +
                               "AND P.pn_datreg=@pn_datreg " +
                               "AND P.pn_numreg=@pn_numreg " +
                               "AND (A.an_tipo='C' OR A.an_tipo='F') " +
                               "AND L.le_codlead<>0 " +
                               "AND L.le_coddest=0";
            SqlCommand cmd = new SqlCommand { CommandText = cmdText };
            cmd.Parameters.Add("@codiceDitta", SqlDbType.VarChar).Value = par_codditt;
            // The date is sent as SqlDbType.DateTime and compared with equality, so a value
            // carrying a time part matches only rows stored with that exact time.
            cmd.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_pn_datreg;
            cmd.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = par_pn_numreg;

            // esecuzione query
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }

		/// <summary>
		/// Each constant holds one column name from the table. ValidaOrdinamento reads these
		/// constants by reflection to decide which ORDER BY names are allowed, so a name missing
		/// from this struct cannot be sorted on.
		/// </summary>
		public struct Columns{
			public const string codditt="codditt";
			public const string le_codlead="le_codlead";
			public const string le_descr1="le_descr1";
			public const string le_descr2="le_descr2";
			public const string le_indir="le_indir";
			public const string le_cap="le_cap";
			public const string le_citta="le_citta";
			public const string le_prov="le_prov";
			public const string le_codfis="le_codfis";
			public const string le_pariva="le_pariva";
			public const string le_telef="le_telef";
			public const string le_faxtlx="le_faxtlx";
			public const string le_contatt="le_contatt";
			public const string le_ultagg="le_ultagg";
			public const string le_zona="le_zona";
			public const string le_categ="le_categ";
			public const string le_agente="le_agente";
			public const string le_banc1="le_banc1";
			public const string le_banc2="le_banc2";
			public const string le_abi="le_abi";
			public const string le_cab="le_cab";
			public const string le_note="le_note";
			public const string le_stato="le_stato";
			public const string le_agente2="le_agente2";
			public const string le_note2="le_note2";
			public const string le_email="le_email";
			public const string le_website="le_website";
			public const string le_usaem="le_usaem";
			public const string le_codling="le_codling";
			public const string le_status="le_status";
			public const string le_codcana="le_codcana";
			public const string le_opnome="le_opnome";
			public const string le_webuid="le_webuid";
			public const string le_webpwd="le_webpwd";
			public const string le_conto="le_conto";
			public const string le_siglaric="le_siglaric";
			public const string le_cell="le_cell";
			public const string le_titolo="le_titolo";
			public const string le_libstr1="le_libstr1";
			public const string le_libint1="le_libint1";
			public const string le_codcptr="le_codcptr";
			public const string le_codpartn="le_codpartn";
			public const string le_opinc="le_opinc";
			public const string le_codperv="le_codperv";
			public const string le_coddest="le_coddest";
			public const string le_clascon="le_clascon";
			public const string le_listino="le_listino";
			public const string le_servdtua="le_servdtua";
			public const string le_servdeleted="le_servdeleted";
			public const string le_clircodlprov="le_clircodlprov";
			public const string le_clirdeleted="le_clirdeleted";
			public const string le_clirupdated="le_clirupdated";
			public const string le_clirdtua="le_clirdtua";
			public const string le_idoutlo="le_idoutlo";
			public const string le_privacy="le_privacy";
			public const string le_contattato="le_contattato";
			public const string le_nonint="le_nonint";


		} // Fine Struttura delle colonne
		
		/// <summary>
		/// Holds the names of the three _Str string properties that share storage with the date
		/// fields. These are property names only; they are not in Columns and so cannot be used in
		/// ValidaOrdinamento.
		/// </summary>
		public struct ColumnsFix{
			public const string le_ultagg_Str="le_ultagg_Str";
			public const string le_servdtua_Str="le_servdtua_Str";
			public const string le_clirdtua_Str="le_clirdtua_Str";
		}//Fine Struttura dei campi fix
		
    }// Fine classe Leads

}// fine NameSpace
