/*
 * Maps one row of the artico table to an object with one nullable field per column, and builds and
 * runs that row's SQL. Reads go from GetAllCollection, GetAllCollection_Ord or GetByPk into
 * GetByDataReader, which turns each reader row into an entity through GetByReaderRow.
 * GetByReaderRow starts from the constructor defaults, overwrites every column that is not DBNull,
 * then clears IsNew. Writes go through Save or GetSaveCommand, which pick INSERT or UPDATE from
 * IsNew; both commands first call Verifica to check string lengths, then AddParameters to bind
 * every column. The Columns constants decide which names VerificaOrdinamento accepts in an ORDER
 * BY, and GetLength repeats the limits Verifica enforces.
 */
using System;
using System.Data;
using System.Data.SqlClient;




namespace DB
{
	/// <summary>
	/// Sealed entity for one artico row, identified by the pair codditt plus ar_codart: GetByPk
	/// filters on both, and the UPDATE and DELETE commands match on both in their WHERE clauses. An
	/// instance is either new or loaded. A constructor makes it new, with IsNew true;
	/// GetByReaderRow makes it loaded, with IsNew false. That flag alone decides whether Save and
	/// GetSaveCommand produce an INSERT or an UPDATE. Static members read rows; instance members
	/// build and run write commands from the values the instance holds.
	/// </summary>
	public sealed class artico : EntityGeneric
	{
		#region Campi

		/// <summary>
		/// First half of the key. Verifica rejects more than 12 characters and GetLength reports
		/// 12. The constructor leaves it null, so an Insert binds DBNull for it unless a caller
		/// sets it. In the UPDATE it appears only in the WHERE clause, so changing it on a loaded
		/// entity makes Update target a different row rather than change this one.
		/// </summary>
		private string _codditt;
		/// <summary>
		/// Second half of the key, at most 18 characters per Verifica and GetLength. It has no
		/// constructor default and never appears in the UPDATE's SET list. Moving a row to a new
		/// article code therefore takes an INSERT carrying the new value plus a DELETE keyed on the
		/// old one; an Update after changing this field only looks for a row with the new code.
		/// </summary>
		private string _ar_codart;
		/// <summary>
		/// At most 18 characters. No constructor default, so a new entity sends NULL here unless
		/// set, and a row holding NULL loads as null.
		/// </summary>
		private string _ar_codalt;
		/// <summary>
		/// At most 40 characters. It starts as a single space, so a fresh entity never inserts NULL
		/// here. A NULL read from the table also leaves that space in place, because GetByReaderRow
		/// skips DBNull columns.
		/// </summary>
		private string _ar_descr;
		/// <summary>
		/// At most 40 characters and no constructor default, so unlike the neighbouring description
		/// field it stays null on a new entity and is inserted as NULL.
		/// </summary>
		private string _ar_desint;
		/// <summary>
		/// Limited to one character by Verifica; it has no default, so null is sent as DBNull.
		/// </summary>
		private string _ar_tipo;
		/// <summary>
		/// At most 3 characters. It starts as a single space, which is one character and passes
		/// Verifica.
		/// </summary>
		private string _ar_unmis;
		/// <summary>
		/// At most 3 characters and no default, so it is null on a new entity. The same 3-character
		/// limit applies to the packaging field below and to ar_um4.
		/// </summary>
		private string _ar_unmis2;
		/// <summary>
		/// Held as decimal? but bound by AddParameters as SqlDbType.Float, so the written value
		/// passes through double precision. It starts at 0, and NN_ar_conver also returns 0 when
		/// the field is null.
		/// </summary>
		private decimal? _ar_conver;
		private string _ar_confez2;
		/// <summary>
		/// Starts at 1, not 0. It is one of five numeric fields with a default of 1, with
		/// ar_pesoca, ar_perqta, ar_codtipa and ar_ggragg. A NULL in the table keeps that 1 after a
		/// load.
		/// </summary>
		private decimal? _ar_qtacon2;
		/// <summary>
		/// Int32? bound as SqlDbType.Int and read with Convert.ToInt32; it starts at 0, as does the
		/// field on the next line.
		/// </summary>
		private Int32? _ar_forn;
		private Int32? _ar_forn2;
		/// <summary>
		/// Like every Int16? field here, it is bound as SmallInt and read with Convert.ToInt16, so
		/// a stored value outside -32768..32767 would make Convert throw OverflowException during
		/// the load. It starts at 0.
		/// </summary>
		private Int16? _ar_codiva;
		private Int16? _ar_gruppo;
		private Int16? _ar_sotgru;
		private Int16? _ar_controp;
		private Int16? _ar_catlifo;
		private Int16? _ar_claprov;
		private Int16? _ar_clascon;
		/// <summary>
		/// At most 18 characters and no constructor default. The four later location fields have
		/// the same limit but start as a single space.
		/// </summary>
		private string _ar_ubicaz;
		private decimal? _ar_scomin;
		private decimal? _ar_scomax;
		private decimal? _ar_minord;
		private Int16? _ar_ggrior;
		/// <summary>
		/// At most 18 characters and no default. ar_sostituito further down has the same limit.
		/// </summary>
		private string _ar_sostit;
		private Int16? _ar_controa;
		private Int16? _ar_reparto;
		/// <summary>
		/// One-character flag, starting as "S". Verifica allows at most one character.
		/// </summary>
		private string _ar_stalist;
		/// <summary>
		/// No constructor default and nothing in this class fills it on Save, so an entity inserts
		/// NULL here unless a caller sets this field or ar_ultagg_Str. It is bound as
		/// SqlDbType.DateTime and read with Convert.ToDateTime.
		/// </summary>
		private DateTime? _ar_ultagg;
		/// <summary>
		/// At most 3 characters, no default.
		/// </summary>
		private string _ar_contriva;
		/// <summary>
		/// Int32? starting at 0, bound as Int; like ar_orins it is written only with whatever value
		/// the caller has put in it.
		/// </summary>
		private Int32? _ar_oragg;
		/// <summary>
		/// Same handling as _ar_ultagg: it starts null and is not filled in by Insert, so an entity
		/// built in code inserts NULL unless the caller supplies a date.
		/// </summary>
		private DateTime? _ar_datins;
		private Int32? _ar_orins;
		private Int16? _ar_tipprom;
		/// <summary>
		/// At most 4 characters, starting as a single space.
		/// </summary>
		private string _ar_famprod;
		private Int16? _ar_numecr;
		/// <summary>
		/// Int32? rather than Int16?, so it is bound as Int and read with Convert.ToInt32; it
		/// starts at 0.
		/// </summary>
		private Int32? _ar_areacm3;
		private Int16? _ar_codvuo;
		/// <summary>
		/// One-character flag starting as "R"; Verifica allows one character.
		/// </summary>
		private string _ar_flricmar;
		private Int16? _ar_codpdon;
		private decimal? _ar_ricar1;
		private decimal? _ar_ricar2;
		private Int16? _ar_garacq;
		private Int16? _ar_garven;
		private string _ar_gesvar;
		private string _ar_prevar;
		/// <summary>
		/// At most 2 characters, the only 2-character limit in Verifica; no default.
		/// </summary>
		private string _ar_prorig;
		private decimal? _ar_percvst;
		/// <summary>
		/// At most 10 characters, no default.
		/// </summary>
		private string _ar_codnomc;
		private decimal? _ar_pesolor;
		private decimal? _ar_pesonet;
		/// <summary>
		/// At most 3 characters, no default.
		/// </summary>
		private string _ar_paeorig;
		private Int16? _ar_livmindb;
		/// <summary>
		/// At most 18 characters, no default.
		/// </summary>
		private string _ar_coddb;
		private string _ar_stainv;
		private string _ar_stasche;
		private string _ar_geslotti;
		private string _ar_inesaur;
		/// <summary>
		/// Bound as SqlDbType.Text, one of two such fields with _ar_formula. Neither appears in
		/// Verifica, and GetLength returns -1 for both, so no length is checked on the client side.
		/// No default.
		/// </summary>
		private string _ar_note;
		private string _ar_tipoopz;
		private string _ar_polriord;
		private string _ar_gescomm;
		private Int16? _ar_fpfence;
		private Int16? _ar_rrfence;
		/// <summary>
		/// At most 18 characters, no default.
		/// </summary>
		private string _ar_sostituito;
		private string _ar_critico;
		/// <summary>
		/// At most 12 characters, no default.
		/// </summary>
		private string _ar_codroot;
		/// <summary>
		/// This and the next two variant fields are limited to 8 characters each and have no
		/// default.
		/// </summary>
		private string _ar_codvar1;
		private string _ar_codvar2;
		private string _ar_codvar3;
		/// <summary>
		/// Bound as SqlDbType.Text like _ar_note, with no length check in Verifica and no default.
		/// </summary>
		private string _ar_formula;
		private Int16? _ar_nummisure;
		private Int16? _ar_contros;
		/// <summary>
		/// Starts at 1 and is bound as Float.
		/// </summary>
		private decimal? _ar_pesoca;
		private string _ar_gestmatr;
		private string _ar_umdapr;
		private Int16? _ar_magstock;
		private Int16? _ar_magprod;
		private Int16? _ar_magvend;
		private string _ar_umintra2;
		private Int16? _ar_codappr;
		private Int16? _ar_codmarc;
		private string _ar_tipokit;
		/// <summary>
		/// Starts at 1, bound as Float; the field after it starts at 0.
		/// </summary>
		private decimal? _ar_perqta;
		private decimal? _ar_fcorrlt;
		private Int16? _ar_magnoconf;
		/// <summary>
		/// Starts at 1, unlike the other Int16? fields near it, which start at 0.
		/// </summary>
		private Int16? _ar_codtipa;
		private Int16? _ar_verdb;
		private string _ar_blocco;
		/// <summary>
		/// At most 3 characters, no default, unlike the three one-character fields after it, which
		/// start as "P".
		/// </summary>
		private string _ar_um4;
		private string _ar_umdapra;
		private string _ar_umpdapr;
		private string _ar_umpdapra;
		/// <summary>
		/// At most 20 characters, no default.
		/// </summary>
		private string _ar_opnome;
		/// <summary>
		/// This and the next field allow 50 characters, the largest limit in Verifica; neither has
		/// a default.
		/// </summary>
		private string _ar_gif1;
		private string _ar_gif2;
		private Int16? _ar_ggant;
		private Int16? _ar_ggpost;
		private string _ar_gescon;
		/// <summary>
		/// At most 20 characters, unlike the one-character flags around it; no default.
		/// </summary>
		private string _ar_flmod;
		private Int16? _ar_codimba;
		private decimal? _ar_misura1;
		private decimal? _ar_misura2;
		private decimal? _ar_misura3;
		private string _ar_gesubic;
		private string _ar_gesfasi;
		private Int16? _ar_ultfase;
		private decimal? _ar_volume;
		private string _ar_makebuy;
		private decimal? _ar_sublotto;
		private decimal? _ar_maxlotto;
		/// <summary>
		/// Starts at 1, one of the few Int16? fields that do not start at 0.
		/// </summary>
		private Int16? _ar_ggragg;
		private string _ar_ripriord;
		private string _ar_perragg;
		private string _ar_gestser;
		/// <summary>
		/// One-character flag starting as "R".
		/// </summary>
		private string _ar_tipitemcp3;
		private Int16? _ar_codtagl;
		private Int16? _ar_anno;
		private Int16? _ar_codstag;
		/// <summary>
		/// These three fields each allow 18 characters and have no default.
		/// </summary>
		private string _ar_cartric;
		private string _ar_cartcanas;
		private string _ar_cartcanol;
		private decimal? _ar_scosic;
		/// <summary>
		/// These four fields each allow 18 characters and start as a single space.
		/// </summary>
		private string _ar_ubicst;
		private string _ar_ubicpr;
		private string _ar_ubicri;
		private string _ar_ubicus;
		private string _ar_staeti;
		private Int32? _ar_codgrlo;
		private decimal? _ar_indrot;
		private decimal? _ar_scominpk;
		private decimal? _ar_converp;
		private string _ar_staetip;
		/// <summary>
		/// This and the next field allow 12 characters each and start as a single space.
		/// </summary>
		private string _ar_coddica;
		private string _ar_coddicv;
		private Int16? _ar_codtcdc;
		/// <summary>
		/// The four classification fields allow 5 characters each and start as a single space.
		/// </summary>
		private string _ar_codcla1;
		private string _ar_codcla2;
		private string _ar_codcla3;
		private string _ar_codcla4;
		private Int16? _ar_codtlox;
		/// <summary>
		/// One-character field starting as "M"; this is the last column in every column list of the
		/// class.
		/// </summary>
		private string _ar_tipscarlotx;
		/// <summary>
		/// Chooses between INSERT and UPDATE in Save and GetSaveCommand. It is set true by the
		/// constructor and false by GetByReaderRow; apart from the public IsNew setter, nothing in
		/// this class changes it.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// This field and the next are readonly and are set only by the two-argument constructor.
		/// The parameterless constructor, which GetByReaderRow also uses, leaves both null.
		/// </summary>
		private readonly string _connectionString;
		private readonly string _codiceDitta;
		#endregion

		#region Proprietà
		public string codditt
		{ 
			get { return this._codditt; }
			set { this._codditt = value; }
		}

		public string ar_codart
		{ 
			get { return this._ar_codart; }
			set { this._ar_codart = value; }
		}

		public string ar_codalt
		{ 
			get { return this._ar_codalt; }
			set { this._ar_codalt = value; }
		}

		public string ar_descr
		{ 
			get { return this._ar_descr; }
			set { this._ar_descr = value; }
		}

		public string ar_desint
		{ 
			get { return this._ar_desint; }
			set { this._ar_desint = value; }
		}

		public string ar_tipo
		{ 
			get { return this._ar_tipo; }
			set { this._ar_tipo = value; }
		}

		public string ar_unmis
		{ 
			get { return this._ar_unmis; }
			set { this._ar_unmis = value; }
		}

		/// <summary>
		/// Unita di misura magazzino. Usata per articoli che hanno due quantità associate..
		/// </summary>
		public string ar_unmis2
		{ 
			get { return this._ar_unmis2; }
			set { this._ar_unmis2 = value; }
		}

		public decimal? ar_conver
		{ 
			get { return this._ar_conver; }
			set { this._ar_conver = value; }
		}

		public string ar_confez2
		{ 
			get { return this._ar_confez2; }
			set { this._ar_confez2 = value; }
		}

		public decimal? ar_qtacon2
		{ 
			get { return this._ar_qtacon2; }
			set { this._ar_qtacon2 = value; }
		}

		public Int32? ar_forn
		{ 
			get { return this._ar_forn; }
			set { this._ar_forn = value; }
		}

		public Int32? ar_forn2
		{ 
			get { return this._ar_forn2; }
			set { this._ar_forn2 = value; }
		}

		/// <summary>
		/// Aliquota Iva.
		/// </summary>
		public Int16? ar_codiva
		{ 
			get { return this._ar_codiva; }
			set { this._ar_codiva = value; }
		}

		public Int16? ar_gruppo
		{ 
			get { return this._ar_gruppo; }
			set { this._ar_gruppo = value; }
		}

		public Int16? ar_sotgru
		{ 
			get { return this._ar_sotgru; }
			set { this._ar_sotgru = value; }
		}

		public Int16? ar_controp
		{ 
			get { return this._ar_controp; }
			set { this._ar_controp = value; }
		}

		public Int16? ar_catlifo
		{ 
			get { return this._ar_catlifo; }
			set { this._ar_catlifo = value; }
		}

		public Int16? ar_claprov
		{ 
			get { return this._ar_claprov; }
			set { this._ar_claprov = value; }
		}

		public Int16? ar_clascon
		{ 
			get { return this._ar_clascon; }
			set { this._ar_clascon = value; }
		}

		public string ar_ubicaz
		{ 
			get { return this._ar_ubicaz; }
			set { this._ar_ubicaz = value; }
		}

		public decimal? ar_scomin
		{ 
			get { return this._ar_scomin; }
			set { this._ar_scomin = value; }
		}

		public decimal? ar_scomax
		{ 
			get { return this._ar_scomax; }
			set { this._ar_scomax = value; }
		}

		/// <summary>
		/// Lotto di ordine per dimensione minima.
		/// </summary>
		public decimal? ar_minord
		{ 
			get { return this._ar_minord; }
			set { this._ar_minord = value; }
		}

		public Int16? ar_ggrior
		{ 
			get { return this._ar_ggrior; }
			set { this._ar_ggrior = value; }
		}

		/// <summary>
		/// Codice articolo intercambiabile.
		/// </summary>
		public string ar_sostit
		{ 
			get { return this._ar_sostit; }
			set { this._ar_sostit = value; }
		}

		/// <summary>
		/// Articolo di controllo (lo usa la scheda produzione).
		/// </summary>
		public Int16? ar_controa
		{ 
			get { return this._ar_controa; }
			set { this._ar_controa = value; }
		}

		/// <summary>
		/// Comportamento dopo il collaudo.
		/// </summary>
		public Int16? ar_reparto
		{ 
			get { return this._ar_reparto; }
			set { this._ar_reparto = value; }
		}

		public string ar_stalist
		{ 
			get { return this._ar_stalist; }
			set { this._ar_stalist = value; }
		}

		/// <summary>
		/// Ultima modifica dell'articolo
		/// </summary>
		public DateTime? ar_ultagg
		{ 
			get { return this._ar_ultagg; }
			set { this._ar_ultagg = value; }
		}
		/// <summary>
		/// String view over the same _ar_ultagg field, so reading or writing either property
		/// changes both. The setter stores whatever TnetConvert.ToDatetimeOrNull returns for the
		/// text. The name is listed in ColumnsFix, not Columns, so it is not a table column and
		/// VerificaOrdinamento rejects it.
		/// </summary>
		public string ar_ultagg_Str
		{ 
			get { return TnetConvert.ToDataString(this._ar_ultagg); }
			set { this._ar_ultagg = TnetConvert.ToDatetimeOrNull(value); }
		}

		/// <summary>
		/// Codice iva per bene in contratto.
		/// </summary>
		public string ar_contriva
		{ 
			get { return this._ar_contriva; }
			set { this._ar_contriva = value; }
		}

		public Int32? ar_oragg
		{ 
			get { return this._ar_oragg; }
			set { this._ar_oragg = value; }
		}

		public DateTime? ar_datins
		{ 
			get { return this._ar_datins; }
			set { this._ar_datins = value; }
		}
		/// <summary>
		/// String view over _ar_datins, with the same shared backing field and conversion through
		/// TnetConvert as ar_ultagg_Str; it is listed in ColumnsFix.
		/// </summary>
		public string ar_datins_Str
		{ 
			get { return TnetConvert.ToDataString(this._ar_datins); }
			set { this._ar_datins = TnetConvert.ToDatetimeOrNull(value); }
		}

		public Int32? ar_orins
		{ 
			get { return this._ar_orins; }
			set { this._ar_orins = value; }
		}

		/// <summary>
		/// 1=DDT, 2=FATTURA, 3=BOLLA ENTR/USC, 4=PRELIEVO, 5=RIENTRO)
		/// </summary>
		public Int16? ar_tipprom
		{ 
			get { return this._ar_tipprom; }
			set { this._ar_tipprom = value; }
		}

		public string ar_famprod
		{ 
			get { return this._ar_famprod; }
			set { this._ar_famprod = value; }
		}

		/// <summary>
		/// Optional non utilizzato
		/// </summary>
		public Int16? ar_numecr
		{ 
			get { return this._ar_numecr; }
			set { this._ar_numecr = value; }
		}

		/// <summary>
		/// Superficie +1, piano +2, contenuto +4 (+8,...)
		/// </summary>
		public Int32? ar_areacm3
		{ 
			get { return this._ar_areacm3; }
			set { this._ar_areacm3 = value; }
		}

		public Int16? ar_codvuo
		{ 
			get { return this._ar_codvuo; }
			set { this._ar_codvuo = value; }
		}

		/// <summary>
		/// R=ricavo,S=servizio,M=materia prima, X=lav.ester.
		/// </summary>
		public string ar_flricmar
		{ 
			get { return this._ar_flricmar; }
			set { this._ar_flricmar = value; }
		}

		/// <summary>
		/// Codice tabella dazi ed oneri.
		/// </summary>
		public Int16? ar_codpdon
		{ 
			get { return this._ar_codpdon; }
			set { this._ar_codpdon = value; }
		}

		/// <summary>
		/// Percentuale ricarico sul prezzo di acquisto.
		/// </summary>
		public decimal? ar_ricar1
		{ 
			get { return this._ar_ricar1; }
			set { this._ar_ricar1 = value; }
		}

		/// <summary>
		/// Percentuale ricarico sul prezzo di vendita.
		/// </summary>
		public decimal? ar_ricar2
		{ 
			get { return this._ar_ricar2; }
			set { this._ar_ricar2 = value; }
		}

		public Int16? ar_garacq
		{ 
			get { return this._ar_garacq; }
			set { this._ar_garacq = value; }
		}

		public Int16? ar_garven
		{ 
			get { return this._ar_garven; }
			set { this._ar_garven = value; }
		}

		/// <summary>
		/// Variante di un codice costante.
		/// </summary>
		public string ar_gesvar
		{ 
			get { return this._ar_gesvar; }
			set { this._ar_gesvar = value; }
		}

		/// <summary>
		/// Per bene prezioso o di avoro.
		/// </summary>
		public string ar_prevar
		{ 
			get { return this._ar_prevar; }
			set { this._ar_prevar = value; }
		}

		/// <summary>
		/// 'RM'=Romania, 'PO'=Polonia, 'AL'=Albania, 'BU'/'BG'=Bulgaria,......
		/// </summary>
		public string ar_prorig
		{ 
			get { return this._ar_prorig; }
			set { this._ar_prorig = value; }
		}

		public decimal? ar_percvst
		{ 
			get { return this._ar_percvst; }
			set { this._ar_percvst = value; }
		}

		/// <summary>
		/// Codice nomenclatura combinata riportata sulla fattur.
		/// </summary>
		public string ar_codnomc
		{ 
			get { return this._ar_codnomc; }
			set { this._ar_codnomc = value; }
		}

		public decimal? ar_pesolor
		{ 
			get { return this._ar_pesolor; }
			set { this._ar_pesolor = value; }
		}

		public decimal? ar_pesonet
		{ 
			get { return this._ar_pesonet; }
			set { this._ar_pesonet = value; }
		}

		/// <summary>
		/// Paese d'origine secondo la codifica Istat.
		/// </summary>
		public string ar_paeorig
		{ 
			get { return this._ar_paeorig; }
			set { this._ar_paeorig = value; }
		}

		public Int16? ar_livmindb
		{ 
			get { return this._ar_livmindb; }
			set { this._ar_livmindb = value; }
		}

		public string ar_coddb
		{ 
			get { return this._ar_coddb; }
			set { this._ar_coddb = value; }
		}

		/// <summary>
		/// Considerato per l'inventario se: Attivo fisso, Inventariabile intero, Servizio, non Inventariabile.
		/// Default='S'
		/// </summary>
		public string ar_stainv
		{ 
			get { return this._ar_stainv; }
			set { this._ar_stainv = value; }
		}

		public string ar_stasche
		{ 
			get { return this._ar_stasche; }
			set { this._ar_stasche = value; }
		}

		public string ar_geslotti
		{ 
			get { return this._ar_geslotti; }
			set { this._ar_geslotti = value; }
		}

		/// <summary>
		/// Lo saura non prende il codice fiscale per peso netto, default = 'N'
		/// </summary>
		public string ar_inesaur
		{ 
			get { return this._ar_inesaur; }
			set { this._ar_inesaur = value; }
		}

		public string ar_note
		{ 
			get { return this._ar_note; }
			set { this._ar_note = value; }
		}

		/// <summary>
		/// B=componente base,N=N.Commercializzabile,E=Esterno c.t.
		/// N=componente Non variante,A=Componente alternativa
		/// </summary>
		public string ar_tipoopz
		{ 
			get { return this._ar_tipoopz; }
			set { this._ar_tipoopz = value; }
		}

		/// <summary>
		/// Politica di riordino. (X=puntuale, ...)
		/// </summary>
		public string ar_polriord
		{ 
			get { return this._ar_polriord; }
			set { this._ar_polriord = value; }
		}

		/// <summary>
		/// Gestione di consumi medi del codice:S/N
		/// </summary>
		public string ar_gescomm
		{ 
			get { return this._ar_gescomm; }
			set { this._ar_gescomm = value; }
		}

		public Int16? ar_fpfence
		{ 
			get { return this._ar_fpfence; }
			set { this._ar_fpfence = value; }
		}

		public Int16? ar_rrfence
		{ 
			get { return this._ar_rrfence; }
			set { this._ar_rrfence = value; }
		}

		/// <summary>
		/// Sostituto in caso di esaurimento.
		/// </summary>
		public string ar_sostituito
		{ 
			get { return this._ar_sostituito; }
			set { this._ar_sostituito = value; }
		}

		public string ar_critico
		{ 
			get { return this._ar_critico; }
			set { this._ar_critico = value; }
		}

		public string ar_codroot
		{ 
			get { return this._ar_codroot; }
			set { this._ar_codroot = value; }
		}

		public string ar_codvar1
		{ 
			get { return this._ar_codvar1; }
			set { this._ar_codvar1 = value; }
		}

		public string ar_codvar2
		{ 
			get { return this._ar_codvar2; }
			set { this._ar_codvar2 = value; }
		}

		public string ar_codvar3
		{ 
			get { return this._ar_codvar3; }
			set { this._ar_codvar3 = value; }
		}

		public string ar_formula
		{ 
			get { return this._ar_formula; }
			set { this._ar_formula = value; }
		}

		public Int16? ar_nummisure
		{ 
			get { return this._ar_nummisure; }
			set { this._ar_nummisure = value; }
		}

		public Int16? ar_contros
		{ 
			get { return this._ar_contros; }
			set { this._ar_contros = value; }
		}

		public decimal? ar_pesoca
		{ 
			get { return this._ar_pesoca; }
			set { this._ar_pesoca = value; }
		}

		public string ar_gestmatr
		{ 
			get { return this._ar_gestmatr; }
			set { this._ar_gestmatr = value; }
		}

		/// <summary>
		/// default='P'
		/// </summary>
		public string ar_umdapr
		{ 
			get { return this._ar_umdapr; }
			set { this._ar_umdapr = value; }
		}

		/// <summary>
		/// Codice di magazzino per stock
		/// </summary>
		public Int16? ar_magstock
		{ 
			get { return this._ar_magstock; }
			set { this._ar_magstock = value; }
		}

		public Int16? ar_magprod
		{ 
			get { return this._ar_magprod; }
			set { this._ar_magprod = value; }
		}

		public Int16? ar_magvend
		{ 
			get { return this._ar_magvend; }
			set { this._ar_magvend = value; }
		}

		/// <summary>
		/// Flag se si usa la seconda unita di misura per gli INTRA
		/// </summary>
		public string ar_umintra2
		{ 
			get { return this._ar_umintra2; }
			set { this._ar_umintra2 = value; }
		}

		public Int16? ar_codappr
		{ 
			get { return this._ar_codappr; }
			set { this._ar_codappr = value; }
		}

		public Int16? ar_codmarc
		{ 
			get { return this._ar_codmarc; }
			set { this._ar_codmarc = value; }
		}

		public string ar_tipokit
		{ 
			get { return this._ar_tipokit; }
			set { this._ar_tipokit = value; }
		}

		public decimal? ar_perqta
		{ 
			get { return this._ar_perqta; }
			set { this._ar_perqta = value; }
		}

		public decimal? ar_fcorrlt
		{ 
			get { return this._ar_fcorrlt; }
			set { this._ar_fcorrlt = value; }
		}

		/// <summary>
		/// Codice magazzino di stoccaggio articolo non conforme
		/// </summary>
		public Int16? ar_magnoconf
		{ 
			get { return this._ar_magnoconf; }
			set { this._ar_magnoconf = value; }
		}

		/// <summary>
		/// Tipo cliente/fornitore 1=ITA;2=U.E. ;3=EXTRA U.E.
		/// </summary>
		public Int16? ar_codtipa
		{ 
			get { return this._ar_codtipa; }
			set { this._ar_codtipa = value; }
		}

		/// <summary>
		/// Versione della distinta base per tutti i documenti di produzione.
		/// </summary>
		public Int16? ar_verdb
		{ 
			get { return this._ar_verdb; }
			set { this._ar_verdb = value; }
		}

		public string ar_blocco
		{ 
			get { return this._ar_blocco; }
			set { this._ar_blocco = value; }
		}

		public string ar_um4
		{ 
			get { return this._ar_um4; }
			set { this._ar_um4 = value; }
		}

		/// <summary>
		/// default = 'P'.
		/// </summary>
		public string ar_umdapra
		{ 
			get { return this._ar_umdapra; }
			set { this._ar_umdapra = value; }
		}

		/// <summary>
		/// default = 'P'.
		/// </summary>
		public string ar_umpdapr
		{ 
			get { return this._ar_umpdapr; }
			set { this._ar_umpdapr = value; }
		}

		public string ar_umpdapra
		{ 
			get { return this._ar_umpdapra; }
			set { this._ar_umpdapra = value; }
		}

		public string ar_opnome
		{ 
			get { return this._ar_opnome; }
			set { this._ar_opnome = value; }
		}

		public string ar_gif1
		{ 
			get { return this._ar_gif1; }
			set { this._ar_gif1 = value; }
		}

		public string ar_gif2
		{ 
			get { return this._ar_gif2; }
			set { this._ar_gif2 = value; }
		}

		public Int16? ar_ggant
		{ 
			get { return this._ar_ggant; }
			set { this._ar_ggant = value; }
		}

		public Int16? ar_ggpost
		{ 
			get { return this._ar_ggpost; }
			set { this._ar_ggpost = value; }
		}

		public string ar_gescon
		{ 
			get { return this._ar_gescon; }
			set { this._ar_gescon = value; }
		}

		/// <summary>
		/// Per il momento S/N
		/// </summary>
		public string ar_flmod
		{ 
			get { return this._ar_flmod; }
			set { this._ar_flmod = value; }
		}

		public Int16? ar_codimba
		{ 
			get { return this._ar_codimba; }
			set { this._ar_codimba = value; }
		}

		/// <summary>
		/// Sferici default = 0 cm/num.
		/// </summary>
		public decimal? ar_misura1
		{ 
			get { return this._ar_misura1; }
			set { this._ar_misura1 = value; }
		}

		/// <summary>
		/// cilindrici default = 0 cm/num.
		/// </summary>
		public decimal? ar_misura2
		{ 
			get { return this._ar_misura2; }
			set { this._ar_misura2 = value; }
		}

		/// <summary>
		/// asse default = 0 cm/num
		/// </summary>
		public decimal? ar_misura3
		{ 
			get { return this._ar_misura3; }
			set { this._ar_misura3 = value; }
		}

		/// <summary>
		/// Dato aggiuntivo per gestione ubicazioni N/S. default = 'N'.
		/// </summary>
		public string ar_gesubic
		{ 
			get { return this._ar_gesubic; }
			set { this._ar_gesubic = value; }
		}

		/// <summary>
		/// Dato aggiuntivo per gestione fasi N/S. default = 'N'
		/// </summary>
		public string ar_gesfasi
		{ 
			get { return this._ar_gesfasi; }
			set { this._ar_gesfasi = value; }
		}

		/// <summary>
		/// Dato aggiuntivo per gestione ultima fase N/S.
		/// </summary>
		public Int16? ar_ultfase
		{ 
			get { return this._ar_ultfase; }
			set { this._ar_ultfase = value; }
		}

		/// <summary>
		/// Coefficiente di conversione nell'unita di misura della distinta base.
		/// </summary>
		/// <value>The ar_volume.</value>
		public decimal? ar_volume
		{ 
			get { return this._ar_volume; }
			set { this._ar_volume = value; }
		}

		/// <summary>
		/// Stabilisce che la produzione deve essere fatta in automatico con generazione di lanci pf e comp
		/// </summary>
		/// <value>The ar_makebuy.</value>
		public string ar_makebuy
		{ 
			get { return this._ar_makebuy; }
			set { this._ar_makebuy = value; }
		}

		public decimal? ar_sublotto
		{ 
			get { return this._ar_sublotto; }
			set { this._ar_sublotto = value; }
		}

		public decimal? ar_maxlotto
		{ 
			get { return this._ar_maxlotto; }
			set { this._ar_maxlotto = value; }
		}

		public Int16? ar_ggragg
		{ 
			get { return this._ar_ggragg; }
			set { this._ar_ggragg = value; }
		}

		public string ar_ripriord
		{ 
			get { return this._ar_ripriord; }
			set { this._ar_ripriord = value; }
		}

		/// <summary>
		/// 'A'=arrotondamento, 'R'=recupero
		/// </summary>
		public string ar_perragg
		{ 
			get { return this._ar_perragg; }
			set { this._ar_perragg = value; }
		}

		public string ar_gestser
		{ 
			get { return this._ar_gestser; }
			set { this._ar_gestser = value; }
		}

		/// <summary>
		/// R=ricavo, S=spesa, C=componente, M=materie o produzioni propie
		/// </summary>
		public string ar_tipitemcp3
		{ 
			get { return this._ar_tipitemcp3; }
			set { this._ar_tipitemcp3 = value; }
		}

		public Int16? ar_codtagl
		{ 
			get { return this._ar_codtagl; }
			set { this._ar_codtagl = value; }
		}

		public Int16? ar_anno
		{ 
			get { return this._ar_anno; }
			set { this._ar_anno = value; }
		}

		public Int16? ar_codstag
		{ 
			get { return this._ar_codstag; }
			set { this._ar_codstag = value; }
		}

		public string ar_cartric
		{ 
			get { return this._ar_cartric; }
			set { this._ar_cartric = value; }
		}

		public string ar_cartcanas
		{ 
			get { return this._ar_cartcanas; }
			set { this._ar_cartcanas = value; }
		}

		public string ar_cartcanol
		{ 
			get { return this._ar_cartcanol; }
			set { this._ar_cartcanol = value; }
		}

		/// <summary>
		/// Sconto percentuale per clienti in categoria sconto
		/// </summary>
		public decimal? ar_scosic
		{ 
			get { return this._ar_scosic; }
			set { this._ar_scosic = value; }
		}

		public string ar_ubicst
		{ 
			get { return this._ar_ubicst; }
			set { this._ar_ubicst = value; }
		}

		public string ar_ubicpr
		{ 
			get { return this._ar_ubicpr; }
			set { this._ar_ubicpr = value; }
		}

		public string ar_ubicri
		{ 
			get { return this._ar_ubicri; }
			set { this._ar_ubicri = value; }
		}

		public string ar_ubicus
		{ 
			get { return this._ar_ubicus; }
			set { this._ar_ubicus = value; }
		}

		public string ar_staeti
		{ 
			get { return this._ar_staeti; }
			set { this._ar_staeti = value; }
		}

		public Int32? ar_codgrlo
		{ 
			get { return this._ar_codgrlo; }
			set { this._ar_codgrlo = value; }
		}

		/// <summary>
		/// RICARICO
		/// </summary>
		public decimal? ar_indrot
		{ 
			get { return this._ar_indrot; }
			set { this._ar_indrot = value; }
		}

		public decimal? ar_scominpk
		{ 
			get { return this._ar_scominpk; }
			set { this._ar_scominpk = value; }
		}

		public decimal? ar_converp
		{ 
			get { return this._ar_converp; }
			set { this._ar_converp = value; }
		}

		public string ar_staetip
		{ 
			get { return this._ar_staetip; }
			set { this._ar_staetip = value; }
		}

		/// <summary>
		/// codice nomenclatura combinata
		/// </summary>
		public string ar_coddica
		{ 
			get { return this._ar_coddica; }
			set { this._ar_coddica = value; }
		}

		/// <summary>
		/// codice nomenclatura combinata x consumi
		/// </summary>
		public string ar_coddicv
		{ 
			get { return this._ar_coddicv; }
			set { this._ar_coddicv = value; }
		}

		public Int16? ar_codtcdc
		{ 
			get { return this._ar_codtcdc; }
			set { this._ar_codtcdc = value; }
		}

		/// <summary>
		/// classificazione
		/// </summary>
		public string ar_codcla1
		{ 
			get { return this._ar_codcla1; }
			set { this._ar_codcla1 = value; }
		}
        public string ar_codcla2
		{ 
			get { return this._ar_codcla2; }
			set { this._ar_codcla2 = value; }
		}
        public string ar_codcla3
		{ 
			get { return this._ar_codcla3; }
			set { this._ar_codcla3 = value; }
		}
        public string ar_codcla4
		{ 
			get { return this._ar_codcla4; }
			set { this._ar_codcla4 = value; }
		}


		public Int16? ar_codtlox
		{ 
			get { return this._ar_codtlox; }
			set { this._ar_codtlox = value; }
		}

		public string ar_tipscarlotx
		{ 
			get { return this._ar_tipscarlotx; }
			set { this._ar_tipscarlotx = value; }
		}
		#endregion

		#region Metodi public

		/// <summary>
		/// Each NN_ property returns its nullable field as a plain value. The field is boxed to
		/// object, and Convert.ToDecimal, ToInt16 and ToInt32 turn a null object into 0. So a null
		/// _ar_conver reads as 0, while 2.5 reads as 2.5. The catch also returns 0, so these
		/// getters do not throw. Only numeric and date fields have one.
		/// </summary>
		public decimal NN_ar_conver { get { try { return Convert.ToDecimal(_ar_conver); } catch { return 0; } } }
		public decimal NN_ar_qtacon2 { get { try { return Convert.ToDecimal(_ar_qtacon2); } catch { return 0; } } }
		/// <summary>
		/// Int32 fields use Convert.ToInt32. A null _ar_forn gives 0, so callers cannot tell a
		/// missing supplier value from a stored 0 through this property.
		/// </summary>
		public Int32 NN_ar_forn { get { try { return Convert.ToInt32(_ar_forn); } catch { return 0; } } }
		public Int32 NN_ar_forn2 { get { try { return Convert.ToInt32(_ar_forn2); } catch { return 0; } } }
		/// <summary>
		/// Int16 fields use Convert.ToInt16 on the boxed value. The value already fits the type, so
		/// the conversion returns it unchanged, and null returns 0.
		/// </summary>
		public Int16 NN_ar_codiva { get { try { return Convert.ToInt16(_ar_codiva); } catch { return 0; } } }
		public Int16 NN_ar_gruppo { get { try { return Convert.ToInt16(_ar_gruppo); } catch { return 0; } } }
		public Int16 NN_ar_sotgru { get { try { return Convert.ToInt16(_ar_sotgru); } catch { return 0; } } }
		public Int16 NN_ar_controp { get { try { return Convert.ToInt16(_ar_controp); } catch { return 0; } } }
		public Int16 NN_ar_catlifo { get { try { return Convert.ToInt16(_ar_catlifo); } catch { return 0; } } }
		public Int16 NN_ar_claprov { get { try { return Convert.ToInt16(_ar_claprov); } catch { return 0; } } }
		public Int16 NN_ar_clascon { get { try { return Convert.ToInt16(_ar_clascon); } catch { return 0; } } }
		public decimal NN_ar_scomin { get { try { return Convert.ToDecimal(_ar_scomin); } catch { return 0; } } }
		public decimal NN_ar_scomax { get { try { return Convert.ToDecimal(_ar_scomax); } catch { return 0; } } }
		public decimal NN_ar_minord { get { try { return Convert.ToDecimal(_ar_minord); } catch { return 0; } } }
		public Int16 NN_ar_ggrior { get { try { return Convert.ToInt16(_ar_ggrior); } catch { return 0; } } }
		public Int16 NN_ar_controa { get { try { return Convert.ToInt16(_ar_controa); } catch { return 0; } } }
		public Int16 NN_ar_reparto { get { try { return Convert.ToInt16(_ar_reparto); } catch { return 0; } } }
		/// <summary>
		/// Convert.ToDateTime on a null object returns DateTime.MinValue, so a null _ar_ultagg
		/// yields that value. The 1900-01-01 date is returned only if the conversion throws.
		/// Callers comparing with 1900-01-01 to detect a missing date will not see a match for
		/// null.
		/// </summary>
		public DateTime NN_ar_ultagg { get { try { return Convert.ToDateTime(_ar_ultagg); } catch { return new DateTime(1900, 1, 1); } } }
		public Int32 NN_ar_oragg { get { try { return Convert.ToInt32(_ar_oragg); } catch { return 0; } } }
		/// <summary>
		/// Same behaviour as NN_ar_ultagg: null gives DateTime.MinValue, and 1900-01-01 comes back
		/// only from the catch.
		/// </summary>
		public DateTime NN_ar_datins { get { try { return Convert.ToDateTime(_ar_datins); } catch { return new DateTime(1900, 1, 1); } } }
		public Int32 NN_ar_orins { get { try { return Convert.ToInt32(_ar_orins); } catch { return 0; } } }
		public Int16 NN_ar_tipprom { get { try { return Convert.ToInt16(_ar_tipprom); } catch { return 0; } } }
		public Int16 NN_ar_numecr { get { try { return Convert.ToInt16(_ar_numecr); } catch { return 0; } } }
		public Int32 NN_ar_areacm3 { get { try { return Convert.ToInt32(_ar_areacm3); } catch { return 0; } } }
		public Int16 NN_ar_codvuo { get { try { return Convert.ToInt16(_ar_codvuo); } catch { return 0; } } }
		public Int16 NN_ar_codpdon { get { try { return Convert.ToInt16(_ar_codpdon); } catch { return 0; } } }
		public decimal NN_ar_ricar1 { get { try { return Convert.ToDecimal(_ar_ricar1); } catch { return 0; } } }
		public decimal NN_ar_ricar2 { get { try { return Convert.ToDecimal(_ar_ricar2); } catch { return 0; } } }
		public Int16 NN_ar_garacq { get { try { return Convert.ToInt16(_ar_garacq); } catch { return 0; } } }
		public Int16 NN_ar_garven { get { try { return Convert.ToInt16(_ar_garven); } catch { return 0; } } }
		public decimal NN_ar_percvst { get { try { return Convert.ToDecimal(_ar_percvst); } catch { return 0; } } }
		public decimal NN_ar_pesolor { get { try { return Convert.ToDecimal(_ar_pesolor); } catch { return 0; } } }
		public decimal NN_ar_pesonet { get { try { return Convert.ToDecimal(_ar_pesonet); } catch { return 0; } } }
		public Int16 NN_ar_livmindb { get { try { return Convert.ToInt16(_ar_livmindb); } catch { return 0; } } }
		public Int16 NN_ar_fpfence { get { try { return Convert.ToInt16(_ar_fpfence); } catch { return 0; } } }
		public Int16 NN_ar_rrfence { get { try { return Convert.ToInt16(_ar_rrfence); } catch { return 0; } } }
		public Int16 NN_ar_nummisure { get { try { return Convert.ToInt16(_ar_nummisure); } catch { return 0; } } }
		public Int16 NN_ar_contros { get { try { return Convert.ToInt16(_ar_contros); } catch { return 0; } } }
		public decimal NN_ar_pesoca { get { try { return Convert.ToDecimal(_ar_pesoca); } catch { return 0; } } }
		public Int16 NN_ar_magstock { get { try { return Convert.ToInt16(_ar_magstock); } catch { return 0; } } }
		public Int16 NN_ar_magprod { get { try { return Convert.ToInt16(_ar_magprod); } catch { return 0; } } }
		public Int16 NN_ar_magvend { get { try { return Convert.ToInt16(_ar_magvend); } catch { return 0; } } }
		public Int16 NN_ar_codappr { get { try { return Convert.ToInt16(_ar_codappr); } catch { return 0; } } }
		public Int16 NN_ar_codmarc { get { try { return Convert.ToInt16(_ar_codmarc); } catch { return 0; } } }
		public decimal NN_ar_perqta { get { try { return Convert.ToDecimal(_ar_perqta); } catch { return 0; } } }
		public decimal NN_ar_fcorrlt { get { try { return Convert.ToDecimal(_ar_fcorrlt); } catch { return 0; } } }
		public Int16 NN_ar_magnoconf { get { try { return Convert.ToInt16(_ar_magnoconf); } catch { return 0; } } }
		public Int16 NN_ar_codtipa { get { try { return Convert.ToInt16(_ar_codtipa); } catch { return 0; } } }
		public Int16 NN_ar_verdb { get { try { return Convert.ToInt16(_ar_verdb); } catch { return 0; } } }
		public Int16 NN_ar_ggant { get { try { return Convert.ToInt16(_ar_ggant); } catch { return 0; } } }
		public Int16 NN_ar_ggpost { get { try { return Convert.ToInt16(_ar_ggpost); } catch { return 0; } } }
		public Int16 NN_ar_codimba { get { try { return Convert.ToInt16(_ar_codimba); } catch { return 0; } } }
		public decimal NN_ar_misura1 { get { try { return Convert.ToDecimal(_ar_misura1); } catch { return 0; } } }
		public decimal NN_ar_misura2 { get { try { return Convert.ToDecimal(_ar_misura2); } catch { return 0; } } }
		public decimal NN_ar_misura3 { get { try { return Convert.ToDecimal(_ar_misura3); } catch { return 0; } } }
		public Int16 NN_ar_ultfase { get { try { return Convert.ToInt16(_ar_ultfase); } catch { return 0; } } }
		public decimal NN_ar_volume { get { try { return Convert.ToDecimal(_ar_volume); } catch { return 0; } } }
		public decimal NN_ar_sublotto { get { try { return Convert.ToDecimal(_ar_sublotto); } catch { return 0; } } }
		public decimal NN_ar_maxlotto { get { try { return Convert.ToDecimal(_ar_maxlotto); } catch { return 0; } } }
		public Int16 NN_ar_ggragg { get { try { return Convert.ToInt16(_ar_ggragg); } catch { return 0; } } }
		public Int16 NN_ar_codtagl { get { try { return Convert.ToInt16(_ar_codtagl); } catch { return 0; } } }
		public Int16 NN_ar_anno { get { try { return Convert.ToInt16(_ar_anno); } catch { return 0; } } }
		public Int16 NN_ar_codstag { get { try { return Convert.ToInt16(_ar_codstag); } catch { return 0; } } }
		public decimal NN_ar_scosic { get { try { return Convert.ToDecimal(_ar_scosic); } catch { return 0; } } }
		public Int32 NN_ar_codgrlo { get { try { return Convert.ToInt32(_ar_codgrlo); } catch { return 0; } } }
		public decimal NN_ar_indrot { get { try { return Convert.ToDecimal(_ar_indrot); } catch { return 0; } } }
		public decimal NN_ar_scominpk { get { try { return Convert.ToDecimal(_ar_scominpk); } catch { return 0; } } }
		public decimal NN_ar_converp { get { try { return Convert.ToDecimal(_ar_converp); } catch { return 0; } } }
		public Int16 NN_ar_codtcdc { get { try { return Convert.ToInt16(_ar_codtcdc); } catch { return 0; } } }
		public Int16 NN_ar_codtlox { get { try { return Convert.ToInt16(_ar_codtlox); } catch { return 0; } } }
		/// <summary>
		/// The setter lets a caller override the flag. For example, setting it false on an entity
		/// built with new makes Save issue an UPDATE keyed on codditt and ar_codart instead of an
		/// INSERT.
		/// </summary>
		public bool IsNew
		{ 
			get { return this._IsNew; }
			set { this._IsNew = value; }
		}

		/// <summary>
		/// Setta valori di default per i campi 
		/// </summary>
		public artico()
		{
			// A fresh entity counts as new, so Save and GetSaveCommand will INSERT it.
			this._IsNew = true;
			// String defaults are a single space, which has length 1 and so passes even the
			// one-character limits in Verifica. GetByReaderRow also starts from these values, so
			// they survive any column the table returns as DBNull.
			this._ar_descr = " ";
			this._ar_unmis = " ";
			// Numeric defaults are mostly 0. Because they are non-null, a fresh entity sends
			// numbers, not NULL, for these columns, and the NN_ getters return the same 0.
			this._ar_conver = 0;
			this._ar_qtacon2 = 1;		// default 1;
			this._ar_forn = 0;
			this._ar_forn2 = 0;
			this._ar_codiva = 0;
			this._ar_gruppo = 0;
			this._ar_sotgru = 0;
			this._ar_controp = 0;
			this._ar_catlifo = 0;
			this._ar_claprov = 0;
			this._ar_clascon = 0;
			this._ar_scomin = 0;
			this._ar_scomax = 0;
			this._ar_minord = 0;
			this._ar_ggrior = 0;
			this._ar_controa = 0;
			this._ar_reparto = 0;
			// The one-character flags are set to "S" or "N" here. A later load overwrites them
			// only when the column is not NULL.
			this._ar_stalist = "S";		// default='S'
			this._ar_oragg = 0;
			this._ar_orins = 0;
			this._ar_tipprom = 0;		// 1=DDT,2=FATTURA,3=BOLLA ENTR/USC,4=PRELIEVO,5=RIENTRO,
			this._ar_famprod = " ";
			this._ar_numecr = 0;
			this._ar_areacm3 = 0;		// Superficie +1, piano +2, contenuto +4 (+8,...)
			this._ar_codvuo = 0;
			this._ar_flricmar = "R";		// 'R'=ricavo,'S'=servizio,'M'=materia prima, 'X'=lav.ester.
			this._ar_codpdon = 0;
			this._ar_ricar1 = 0;
			this._ar_ricar2 = 0;
			this._ar_garacq = 0;
			this._ar_garven = 0;
			// Flags in this group start as "N"; length 1 matches the limit checked in Verifica.
			this._ar_gesvar = "N";
			this._ar_prevar = "N";
			this._ar_percvst = 0;
			this._ar_pesolor = 0;
			this._ar_pesonet = 0;
			this._ar_livmindb = 0;
			this._ar_stainv = "S";		// Considerato per l'inventario se: 'Attivo fisso','Inventariabile intero','Servizio',non Inventariabile.Default='S'
			this._ar_stasche = "S";
			this._ar_geslotti = "N";
			this._ar_inesaur = "N";
			this._ar_tipoopz = " ";		// B=componente base,N=N.Commercializzabile,E=Esterno c.t.,'N'=componente Non variante,'A'=Componente alternativa
			this._ar_polriord = "G";	// default='G'
			this._ar_gescomm = "N";
			this._ar_fpfence = 0;
			this._ar_rrfence = 0;
			this._ar_critico = "N";
			this._ar_nummisure = 0;
			this._ar_contros = 0;
			this._ar_pesoca = 1;  // default=1;
			this._ar_gestmatr = "N";
			this._ar_umdapr = "P"; // default=P
			this._ar_magstock = 0;
			this._ar_magprod = 0;
			this._ar_magvend = 0;
			this._ar_umintra2 = "N";
			this._ar_codappr = 0;
			this._ar_codmarc = 0;
			this._ar_tipokit = " ";
			this._ar_perqta = 1; // default=1
			this._ar_fcorrlt = 0; // default=0
			this._ar_magnoconf = 0;
			// ar_codtipa and, further down, ar_ggragg start at 1 rather than the 0 used for the
			// other small-integer fields.
			this._ar_codtipa = 1;
			this._ar_verdb = 0;
			this._ar_blocco = "N";
			this._ar_umdapra = "P"; // default=P
			this._ar_umpdapr = "P"; // default=P
			this._ar_umpdapra = "P"; // default=P
			this._ar_ggant = 0;
			this._ar_ggpost = 0;
			this._ar_gescon = "N";
			this._ar_codimba = 0;
			this._ar_misura1 = 0;
			this._ar_misura2 = 0;
			this._ar_misura3 = 0;
			this._ar_gesubic = "N";
			this._ar_gesfasi = "N";
			this._ar_ultfase = 0;
			this._ar_volume = 0;
			this._ar_makebuy = " ";
			this._ar_sublotto = 0;
			this._ar_maxlotto = 0;
			// ar_ggragg starts at 1; ar_ripriord and ar_gestser below start as "N".
			this._ar_ggragg = 1;
			this._ar_ripriord = "N";
			this._ar_perragg = "G"; // default=G
			this._ar_gestser = "N";
			this._ar_tipitemcp3 = "R"; // default=R
			this._ar_codtagl = 0;
			this._ar_anno = 0;
			this._ar_codstag = 0;
			this._ar_scosic = 0;
			// The four 18-character location fields start as a single space rather than null,
			// unlike ar_ubicaz, which the constructor leaves null.
			this._ar_ubicst = " ";
			this._ar_ubicpr = " ";
			this._ar_ubicri = " ";
			this._ar_ubicus = " ";
			this._ar_staeti = "S";
			this._ar_codgrlo = 0;
			this._ar_indrot = 0;
			this._ar_scominpk = 0;
			this._ar_converp = 0;
			this._ar_staetip = "S";
			this._ar_coddica = " ";
			this._ar_coddicv = " ";
			this._ar_codtcdc = 0;
			// The four classification codes start as a single space, within their 5-character
			// limit.
			this._ar_codcla1 = " ";
			this._ar_codcla2 = " ";
			this._ar_codcla3 = " ";
			this._ar_codcla4 = " ";
			this._ar_codtlox = 0;
			this._ar_tipscarlotx = "M";  //default=M  'M' = Peso netto + tara (default), 'L' = Peso lordo, 'N' = Peso netto
		}

		/// <summary>
		/// Restituisce dati da un reader
		/// </summary>
		private static artico GetByReaderRow(SqlDataReader rd)
		{
			// Starting from new artico() means a column returned as DBNull keeps the constructor
			// value instead of becoming null. A NULL ar_stalist reads back as "S" and a NULL
			// ar_conver as 0, while a NULL ar_codalt stays null because the constructor never sets
			// it. Saving such an entity writes the default, not NULL, back to the table.
			artico currentEntity = new artico();
			// Every column is read by name through the reader indexer, so the result set must
			// contain each name used below. A missing name makes SqlDataReader throw
			// IndexOutOfRangeException, which GetByDataReader rethrows wrapped.
			if(rd["codditt"] != DBNull.Value)
				currentEntity.codditt = Convert.ToString(rd["codditt"]);
			if(rd["ar_codart"] != DBNull.Value)
				currentEntity.ar_codart = Convert.ToString(rd["ar_codart"]);
			if(rd["ar_codalt"] != DBNull.Value)
				currentEntity.ar_codalt = Convert.ToString(rd["ar_codalt"]);
			if(rd["ar_descr"] != DBNull.Value)
				currentEntity.ar_descr = Convert.ToString(rd["ar_descr"]);
			if(rd["ar_desint"] != DBNull.Value)
				currentEntity.ar_desint = Convert.ToString(rd["ar_desint"]);
			if(rd["ar_tipo"] != DBNull.Value)
				currentEntity.ar_tipo = Convert.ToString(rd["ar_tipo"]);
			if(rd["ar_unmis"] != DBNull.Value)
				currentEntity.ar_unmis = Convert.ToString(rd["ar_unmis"]);
			if(rd["ar_unmis2"] != DBNull.Value)
				currentEntity.ar_unmis2 = Convert.ToString(rd["ar_unmis2"]);
			// Numeric columns are converted with Convert.ToDecimal, ToInt32 or ToInt16 on the
			// boxed value. A value outside the target type's range, such as 40000 for an Int16
			// field, throws OverflowException and stops the whole read, not just this row.
			if(rd["ar_conver"] != DBNull.Value)
				currentEntity.ar_conver = Convert.ToDecimal(rd["ar_conver"]);
			if(rd["ar_confez2"] != DBNull.Value)
				currentEntity.ar_confez2 = Convert.ToString(rd["ar_confez2"]);
			if(rd["ar_qtacon2"] != DBNull.Value)
				currentEntity.ar_qtacon2 = Convert.ToDecimal(rd["ar_qtacon2"]);
			if(rd["ar_forn"] != DBNull.Value)
				currentEntity.ar_forn = Convert.ToInt32(rd["ar_forn"]);
			if(rd["ar_forn2"] != DBNull.Value)
				currentEntity.ar_forn2 = Convert.ToInt32(rd["ar_forn2"]);
			if(rd["ar_codiva"] != DBNull.Value)
				currentEntity.ar_codiva = Convert.ToInt16(rd["ar_codiva"]);
			if(rd["ar_gruppo"] != DBNull.Value)
				currentEntity.ar_gruppo = Convert.ToInt16(rd["ar_gruppo"]);
			if(rd["ar_sotgru"] != DBNull.Value)
				currentEntity.ar_sotgru = Convert.ToInt16(rd["ar_sotgru"]);
			if(rd["ar_controp"] != DBNull.Value)
				currentEntity.ar_controp = Convert.ToInt16(rd["ar_controp"]);
			if(rd["ar_catlifo"] != DBNull.Value)
				currentEntity.ar_catlifo = Convert.ToInt16(rd["ar_catlifo"]);
			if(rd["ar_claprov"] != DBNull.Value)
				currentEntity.ar_claprov = Convert.ToInt16(rd["ar_claprov"]);
			if(rd["ar_clascon"] != DBNull.Value)
				currentEntity.ar_clascon = Convert.ToInt16(rd["ar_clascon"]);
			if(rd["ar_ubicaz"] != DBNull.Value)
				currentEntity.ar_ubicaz = Convert.ToString(rd["ar_ubicaz"]);
			if(rd["ar_scomin"] != DBNull.Value)
				currentEntity.ar_scomin = Convert.ToDecimal(rd["ar_scomin"]);
			if(rd["ar_scomax"] != DBNull.Value)
				currentEntity.ar_scomax = Convert.ToDecimal(rd["ar_scomax"]);
			if(rd["ar_minord"] != DBNull.Value)
				currentEntity.ar_minord = Convert.ToDecimal(rd["ar_minord"]);
			if(rd["ar_ggrior"] != DBNull.Value)
				currentEntity.ar_ggrior = Convert.ToInt16(rd["ar_ggrior"]);
			if(rd["ar_sostit"] != DBNull.Value)
				currentEntity.ar_sostit = Convert.ToString(rd["ar_sostit"]);
			if(rd["ar_controa"] != DBNull.Value)
				currentEntity.ar_controa = Convert.ToInt16(rd["ar_controa"]);
			if(rd["ar_reparto"] != DBNull.Value)
				currentEntity.ar_reparto = Convert.ToInt16(rd["ar_reparto"]);
			if(rd["ar_stalist"] != DBNull.Value)
				currentEntity.ar_stalist = Convert.ToString(rd["ar_stalist"]);
			// Date columns go through Convert.ToDateTime; the _Str views read the same fields
			// afterwards.
			if(rd["ar_ultagg"] != DBNull.Value)
				currentEntity.ar_ultagg = Convert.ToDateTime(rd["ar_ultagg"]);
			if(rd["ar_contriva"] != DBNull.Value)
				currentEntity.ar_contriva = Convert.ToString(rd["ar_contriva"]);
			if(rd["ar_oragg"] != DBNull.Value)
				currentEntity.ar_oragg = Convert.ToInt32(rd["ar_oragg"]);
			if(rd["ar_datins"] != DBNull.Value)
				currentEntity.ar_datins = Convert.ToDateTime(rd["ar_datins"]);
			if(rd["ar_orins"] != DBNull.Value)
				currentEntity.ar_orins = Convert.ToInt32(rd["ar_orins"]);
			if(rd["ar_tipprom"] != DBNull.Value)
				currentEntity.ar_tipprom = Convert.ToInt16(rd["ar_tipprom"]);
			if(rd["ar_famprod"] != DBNull.Value)
				currentEntity.ar_famprod = Convert.ToString(rd["ar_famprod"]);
			if(rd["ar_numecr"] != DBNull.Value)
				currentEntity.ar_numecr = Convert.ToInt16(rd["ar_numecr"]);
			if(rd["ar_areacm3"] != DBNull.Value)
				currentEntity.ar_areacm3 = Convert.ToInt32(rd["ar_areacm3"]);
			if(rd["ar_codvuo"] != DBNull.Value)
				currentEntity.ar_codvuo = Convert.ToInt16(rd["ar_codvuo"]);
			if(rd["ar_flricmar"] != DBNull.Value)
				currentEntity.ar_flricmar = Convert.ToString(rd["ar_flricmar"]);
			if(rd["ar_codpdon"] != DBNull.Value)
				currentEntity.ar_codpdon = Convert.ToInt16(rd["ar_codpdon"]);
			if(rd["ar_ricar1"] != DBNull.Value)
				currentEntity.ar_ricar1 = Convert.ToDecimal(rd["ar_ricar1"]);
			if(rd["ar_ricar2"] != DBNull.Value)
				currentEntity.ar_ricar2 = Convert.ToDecimal(rd["ar_ricar2"]);
			if(rd["ar_garacq"] != DBNull.Value)
				currentEntity.ar_garacq = Convert.ToInt16(rd["ar_garacq"]);
			if(rd["ar_garven"] != DBNull.Value)
				currentEntity.ar_garven = Convert.ToInt16(rd["ar_garven"]);
			if(rd["ar_gesvar"] != DBNull.Value)
				currentEntity.ar_gesvar = Convert.ToString(rd["ar_gesvar"]);
			if(rd["ar_prevar"] != DBNull.Value)
				currentEntity.ar_prevar = Convert.ToString(rd["ar_prevar"]);
			if(rd["ar_prorig"] != DBNull.Value)
				currentEntity.ar_prorig = Convert.ToString(rd["ar_prorig"]);
			if(rd["ar_percvst"] != DBNull.Value)
				currentEntity.ar_percvst = Convert.ToDecimal(rd["ar_percvst"]);
			if(rd["ar_codnomc"] != DBNull.Value)
				currentEntity.ar_codnomc = Convert.ToString(rd["ar_codnomc"]);
			if(rd["ar_pesolor"] != DBNull.Value)
				currentEntity.ar_pesolor = Convert.ToDecimal(rd["ar_pesolor"]);
			if(rd["ar_pesonet"] != DBNull.Value)
				currentEntity.ar_pesonet = Convert.ToDecimal(rd["ar_pesonet"]);
			if(rd["ar_paeorig"] != DBNull.Value)
				currentEntity.ar_paeorig = Convert.ToString(rd["ar_paeorig"]);
			if(rd["ar_livmindb"] != DBNull.Value)
				currentEntity.ar_livmindb = Convert.ToInt16(rd["ar_livmindb"]);
			if(rd["ar_coddb"] != DBNull.Value)
				currentEntity.ar_coddb = Convert.ToString(rd["ar_coddb"]);
			if(rd["ar_stainv"] != DBNull.Value)
				currentEntity.ar_stainv = Convert.ToString(rd["ar_stainv"]);
			if(rd["ar_stasche"] != DBNull.Value)
				currentEntity.ar_stasche = Convert.ToString(rd["ar_stasche"]);
			if(rd["ar_geslotti"] != DBNull.Value)
				currentEntity.ar_geslotti = Convert.ToString(rd["ar_geslotti"]);
			if(rd["ar_inesaur"] != DBNull.Value)
				currentEntity.ar_inesaur = Convert.ToString(rd["ar_inesaur"]);
			// Text-typed columns such as ar_note are read with Convert.ToString like any other
			// string, with no length limit applied on load.
			if(rd["ar_note"] != DBNull.Value)
				currentEntity.ar_note = Convert.ToString(rd["ar_note"]);
			if(rd["ar_tipoopz"] != DBNull.Value)
				currentEntity.ar_tipoopz = Convert.ToString(rd["ar_tipoopz"]);
			if(rd["ar_polriord"] != DBNull.Value)
				currentEntity.ar_polriord = Convert.ToString(rd["ar_polriord"]);
			if(rd["ar_gescomm"] != DBNull.Value)
				currentEntity.ar_gescomm = Convert.ToString(rd["ar_gescomm"]);
			if(rd["ar_fpfence"] != DBNull.Value)
				currentEntity.ar_fpfence = Convert.ToInt16(rd["ar_fpfence"]);
			if(rd["ar_rrfence"] != DBNull.Value)
				currentEntity.ar_rrfence = Convert.ToInt16(rd["ar_rrfence"]);
			if(rd["ar_sostituito"] != DBNull.Value)
				currentEntity.ar_sostituito = Convert.ToString(rd["ar_sostituito"]);
			if(rd["ar_critico"] != DBNull.Value)
				currentEntity.ar_critico = Convert.ToString(rd["ar_critico"]);
			if(rd["ar_codroot"] != DBNull.Value)
				currentEntity.ar_codroot = Convert.ToString(rd["ar_codroot"]);
			if(rd["ar_codvar1"] != DBNull.Value)
				currentEntity.ar_codvar1 = Convert.ToString(rd["ar_codvar1"]);
			if(rd["ar_codvar2"] != DBNull.Value)
				currentEntity.ar_codvar2 = Convert.ToString(rd["ar_codvar2"]);
			if(rd["ar_codvar3"] != DBNull.Value)
				currentEntity.ar_codvar3 = Convert.ToString(rd["ar_codvar3"]);
			if(rd["ar_formula"] != DBNull.Value)
				currentEntity.ar_formula = Convert.ToString(rd["ar_formula"]);
			if(rd["ar_nummisure"] != DBNull.Value)
				currentEntity.ar_nummisure = Convert.ToInt16(rd["ar_nummisure"]);
			if(rd["ar_contros"] != DBNull.Value)
				currentEntity.ar_contros = Convert.ToInt16(rd["ar_contros"]);
			if(rd["ar_pesoca"] != DBNull.Value)
				currentEntity.ar_pesoca = Convert.ToDecimal(rd["ar_pesoca"]);
			if(rd["ar_gestmatr"] != DBNull.Value)
				currentEntity.ar_gestmatr = Convert.ToString(rd["ar_gestmatr"]);
			if(rd["ar_umdapr"] != DBNull.Value)
				currentEntity.ar_umdapr = Convert.ToString(rd["ar_umdapr"]);
			if(rd["ar_magstock"] != DBNull.Value)
				currentEntity.ar_magstock = Convert.ToInt16(rd["ar_magstock"]);
			if(rd["ar_magprod"] != DBNull.Value)
				currentEntity.ar_magprod = Convert.ToInt16(rd["ar_magprod"]);
			if(rd["ar_magvend"] != DBNull.Value)
				currentEntity.ar_magvend = Convert.ToInt16(rd["ar_magvend"]);
			if(rd["ar_umintra2"] != DBNull.Value)
				currentEntity.ar_umintra2 = Convert.ToString(rd["ar_umintra2"]);
			if(rd["ar_codappr"] != DBNull.Value)
				currentEntity.ar_codappr = Convert.ToInt16(rd["ar_codappr"]);
			if(rd["ar_codmarc"] != DBNull.Value)
				currentEntity.ar_codmarc = Convert.ToInt16(rd["ar_codmarc"]);
			if(rd["ar_tipokit"] != DBNull.Value)
				currentEntity.ar_tipokit = Convert.ToString(rd["ar_tipokit"]);
			if(rd["ar_perqta"] != DBNull.Value)
				currentEntity.ar_perqta = Convert.ToDecimal(rd["ar_perqta"]);
			if(rd["ar_fcorrlt"] != DBNull.Value)
				currentEntity.ar_fcorrlt = Convert.ToDecimal(rd["ar_fcorrlt"]);
			if(rd["ar_magnoconf"] != DBNull.Value)
				currentEntity.ar_magnoconf = Convert.ToInt16(rd["ar_magnoconf"]);
			if(rd["ar_codtipa"] != DBNull.Value)
				currentEntity.ar_codtipa = Convert.ToInt16(rd["ar_codtipa"]);
			if(rd["ar_verdb"] != DBNull.Value)
				currentEntity.ar_verdb = Convert.ToInt16(rd["ar_verdb"]);
			if(rd["ar_blocco"] != DBNull.Value)
				currentEntity.ar_blocco = Convert.ToString(rd["ar_blocco"]);
			if(rd["ar_um4"] != DBNull.Value)
				currentEntity.ar_um4 = Convert.ToString(rd["ar_um4"]);
			if(rd["ar_umdapra"] != DBNull.Value)
				currentEntity.ar_umdapra = Convert.ToString(rd["ar_umdapra"]);
			if(rd["ar_umpdapr"] != DBNull.Value)
				currentEntity.ar_umpdapr = Convert.ToString(rd["ar_umpdapr"]);
			if(rd["ar_umpdapra"] != DBNull.Value)
				currentEntity.ar_umpdapra = Convert.ToString(rd["ar_umpdapra"]);
			if(rd["ar_opnome"] != DBNull.Value)
				currentEntity.ar_opnome = Convert.ToString(rd["ar_opnome"]);
			if(rd["ar_gif1"] != DBNull.Value)
				currentEntity.ar_gif1 = Convert.ToString(rd["ar_gif1"]);
			if(rd["ar_gif2"] != DBNull.Value)
				currentEntity.ar_gif2 = Convert.ToString(rd["ar_gif2"]);
			if(rd["ar_ggant"] != DBNull.Value)
				currentEntity.ar_ggant = Convert.ToInt16(rd["ar_ggant"]);
			if(rd["ar_ggpost"] != DBNull.Value)
				currentEntity.ar_ggpost = Convert.ToInt16(rd["ar_ggpost"]);
			if(rd["ar_gescon"] != DBNull.Value)
				currentEntity.ar_gescon = Convert.ToString(rd["ar_gescon"]);
			if(rd["ar_flmod"] != DBNull.Value)
				currentEntity.ar_flmod = Convert.ToString(rd["ar_flmod"]);
			if(rd["ar_codimba"] != DBNull.Value)
				currentEntity.ar_codimba = Convert.ToInt16(rd["ar_codimba"]);
			if(rd["ar_misura1"] != DBNull.Value)
				currentEntity.ar_misura1 = Convert.ToDecimal(rd["ar_misura1"]);
			if(rd["ar_misura2"] != DBNull.Value)
				currentEntity.ar_misura2 = Convert.ToDecimal(rd["ar_misura2"]);
			if(rd["ar_misura3"] != DBNull.Value)
				currentEntity.ar_misura3 = Convert.ToDecimal(rd["ar_misura3"]);
			if(rd["ar_gesubic"] != DBNull.Value)
				currentEntity.ar_gesubic = Convert.ToString(rd["ar_gesubic"]);
			if(rd["ar_gesfasi"] != DBNull.Value)
				currentEntity.ar_gesfasi = Convert.ToString(rd["ar_gesfasi"]);
			if(rd["ar_ultfase"] != DBNull.Value)
				currentEntity.ar_ultfase = Convert.ToInt16(rd["ar_ultfase"]);
			if(rd["ar_volume"] != DBNull.Value)
				currentEntity.ar_volume = Convert.ToDecimal(rd["ar_volume"]);
			if(rd["ar_makebuy"] != DBNull.Value)
				currentEntity.ar_makebuy = Convert.ToString(rd["ar_makebuy"]);
			if(rd["ar_sublotto"] != DBNull.Value)
				currentEntity.ar_sublotto = Convert.ToDecimal(rd["ar_sublotto"]);
			if(rd["ar_maxlotto"] != DBNull.Value)
				currentEntity.ar_maxlotto = Convert.ToDecimal(rd["ar_maxlotto"]);
			if(rd["ar_ggragg"] != DBNull.Value)
				currentEntity.ar_ggragg = Convert.ToInt16(rd["ar_ggragg"]);
			if(rd["ar_ripriord"] != DBNull.Value)
				currentEntity.ar_ripriord = Convert.ToString(rd["ar_ripriord"]);
			if(rd["ar_perragg"] != DBNull.Value)
				currentEntity.ar_perragg = Convert.ToString(rd["ar_perragg"]);
			if(rd["ar_gestser"] != DBNull.Value)
				currentEntity.ar_gestser = Convert.ToString(rd["ar_gestser"]);
			if(rd["ar_tipitemcp3"] != DBNull.Value)
				currentEntity.ar_tipitemcp3 = Convert.ToString(rd["ar_tipitemcp3"]);
			if(rd["ar_codtagl"] != DBNull.Value)
				currentEntity.ar_codtagl = Convert.ToInt16(rd["ar_codtagl"]);
			if(rd["ar_anno"] != DBNull.Value)
				currentEntity.ar_anno = Convert.ToInt16(rd["ar_anno"]);
			if(rd["ar_codstag"] != DBNull.Value)
				currentEntity.ar_codstag = Convert.ToInt16(rd["ar_codstag"]);
			if(rd["ar_cartric"] != DBNull.Value)
				currentEntity.ar_cartric = Convert.ToString(rd["ar_cartric"]);
			if(rd["ar_cartcanas"] != DBNull.Value)
				currentEntity.ar_cartcanas = Convert.ToString(rd["ar_cartcanas"]);
			if(rd["ar_cartcanol"] != DBNull.Value)
				currentEntity.ar_cartcanol = Convert.ToString(rd["ar_cartcanol"]);
			if(rd["ar_scosic"] != DBNull.Value)
				currentEntity.ar_scosic = Convert.ToDecimal(rd["ar_scosic"]);
			if(rd["ar_ubicst"] != DBNull.Value)
				currentEntity.ar_ubicst = Convert.ToString(rd["ar_ubicst"]);
			if(rd["ar_ubicpr"] != DBNull.Value)
				currentEntity.ar_ubicpr = Convert.ToString(rd["ar_ubicpr"]);
			if(rd["ar_ubicri"] != DBNull.Value)
				currentEntity.ar_ubicri = Convert.ToString(rd["ar_ubicri"]);
			if(rd["ar_ubicus"] != DBNull.Value)
				currentEntity.ar_ubicus = Convert.ToString(rd["ar_ubicus"]);
			if(rd["ar_staeti"] != DBNull.Value)
				currentEntity.ar_staeti = Convert.ToString(rd["ar_staeti"]);
			if(rd["ar_codgrlo"] != DBNull.Value)
				currentEntity.ar_codgrlo = Convert.ToInt32(rd["ar_codgrlo"]);
			if(rd["ar_indrot"] != DBNull.Value)
				currentEntity.ar_indrot = Convert.ToDecimal(rd["ar_indrot"]);
			if(rd["ar_scominpk"] != DBNull.Value)
				currentEntity.ar_scominpk = Convert.ToDecimal(rd["ar_scominpk"]);
			if(rd["ar_converp"] != DBNull.Value)
				currentEntity.ar_converp = Convert.ToDecimal(rd["ar_converp"]);
			if(rd["ar_staetip"] != DBNull.Value)
				currentEntity.ar_staetip = Convert.ToString(rd["ar_staetip"]);
			if(rd["ar_coddica"] != DBNull.Value)
				currentEntity.ar_coddica = Convert.ToString(rd["ar_coddica"]);
			if(rd["ar_coddicv"] != DBNull.Value)
				currentEntity.ar_coddicv = Convert.ToString(rd["ar_coddicv"]);
			if(rd["ar_codtcdc"] != DBNull.Value)
				currentEntity.ar_codtcdc = Convert.ToInt16(rd["ar_codtcdc"]);
			if(rd["ar_codcla1"] != DBNull.Value)
				currentEntity.ar_codcla1 = Convert.ToString(rd["ar_codcla1"]);
			if(rd["ar_codcla2"] != DBNull.Value)
				currentEntity.ar_codcla2 = Convert.ToString(rd["ar_codcla2"]);
			if(rd["ar_codcla3"] != DBNull.Value)
				currentEntity.ar_codcla3 = Convert.ToString(rd["ar_codcla3"]);
			if(rd["ar_codcla4"] != DBNull.Value)
				currentEntity.ar_codcla4 = Convert.ToString(rd["ar_codcla4"]);
			if(rd["ar_codtlox"] != DBNull.Value)
				currentEntity.ar_codtlox = Convert.ToInt16(rd["ar_codtlox"]);
			if(rd["ar_tipscarlotx"] != DBNull.Value)
				currentEntity.ar_tipscarlotx = Convert.ToString(rd["ar_tipscarlotx"]);

			// Cleared only after every column has been copied. A row loaded here therefore goes to
			// Update on Save, keyed by the codditt and ar_codart just read.
			currentEntity.IsNew = false;
			return currentEntity;
		}

		/// <summary>
		/// Constants whose values are the column names. VerificaOrdinamento enumerates them by
		/// reflection to decide which ORDER BY names it accepts, so adding a constant here also
		/// makes that column sortable. GetByPk uses the two key constants.
		/// </summary>
		public struct Columns
		{
			public const string codditt = "codditt";
			public const string ar_codart = "ar_codart";
			public const string ar_codalt = "ar_codalt";
			public const string ar_descr = "ar_descr";
			public const string ar_desint = "ar_desint";
			public const string ar_tipo = "ar_tipo";
			public const string ar_unmis = "ar_unmis";
			public const string ar_unmis2 = "ar_unmis2";
			public const string ar_conver = "ar_conver";
			public const string ar_confez2 = "ar_confez2";
			public const string ar_qtacon2 = "ar_qtacon2";
			public const string ar_forn = "ar_forn";
			public const string ar_forn2 = "ar_forn2";
			public const string ar_codiva = "ar_codiva";
			public const string ar_gruppo = "ar_gruppo";
			public const string ar_sotgru = "ar_sotgru";
			public const string ar_controp = "ar_controp";
			public const string ar_catlifo = "ar_catlifo";
			public const string ar_claprov = "ar_claprov";
			public const string ar_clascon = "ar_clascon";
			public const string ar_ubicaz = "ar_ubicaz";
			public const string ar_scomin = "ar_scomin";
			public const string ar_scomax = "ar_scomax";
			public const string ar_minord = "ar_minord";
			public const string ar_ggrior = "ar_ggrior";
			public const string ar_sostit = "ar_sostit";
			public const string ar_controa = "ar_controa";
			public const string ar_reparto = "ar_reparto";
			public const string ar_stalist = "ar_stalist";
			public const string ar_ultagg = "ar_ultagg";
			public const string ar_contriva = "ar_contriva";
			public const string ar_oragg = "ar_oragg";
			public const string ar_datins = "ar_datins";
			public const string ar_orins = "ar_orins";
			public const string ar_tipprom = "ar_tipprom";
			public const string ar_famprod = "ar_famprod";
			public const string ar_numecr = "ar_numecr";
			public const string ar_areacm3 = "ar_areacm3";
			public const string ar_codvuo = "ar_codvuo";
			public const string ar_flricmar = "ar_flricmar";
			public const string ar_codpdon = "ar_codpdon";
			public const string ar_ricar1 = "ar_ricar1";
			public const string ar_ricar2 = "ar_ricar2";
			public const string ar_garacq = "ar_garacq";
			public const string ar_garven = "ar_garven";
			public const string ar_gesvar = "ar_gesvar";
			public const string ar_prevar = "ar_prevar";
			public const string ar_prorig = "ar_prorig";
			public const string ar_percvst = "ar_percvst";
			public const string ar_codnomc = "ar_codnomc";
			public const string ar_pesolor = "ar_pesolor";
			public const string ar_pesonet = "ar_pesonet";
			public const string ar_paeorig = "ar_paeorig";
			public const string ar_livmindb = "ar_livmindb";
			public const string ar_coddb = "ar_coddb";
			public const string ar_stainv = "ar_stainv";
			public const string ar_stasche = "ar_stasche";
			public const string ar_geslotti = "ar_geslotti";
			public const string ar_inesaur = "ar_inesaur";
			public const string ar_note = "ar_note";
			public const string ar_tipoopz = "ar_tipoopz";
			public const string ar_polriord = "ar_polriord";
			public const string ar_gescomm = "ar_gescomm";
			public const string ar_fpfence = "ar_fpfence";
			public const string ar_rrfence = "ar_rrfence";
			public const string ar_sostituito = "ar_sostituito";
			public const string ar_critico = "ar_critico";
			public const string ar_codroot = "ar_codroot";
			public const string ar_codvar1 = "ar_codvar1";
			public const string ar_codvar2 = "ar_codvar2";
			public const string ar_codvar3 = "ar_codvar3";
			public const string ar_formula = "ar_formula";
			public const string ar_nummisure = "ar_nummisure";
			public const string ar_contros = "ar_contros";
			public const string ar_pesoca = "ar_pesoca";
			public const string ar_gestmatr = "ar_gestmatr";
			public const string ar_umdapr = "ar_umdapr";
			public const string ar_magstock = "ar_magstock";
			public const string ar_magprod = "ar_magprod";
			public const string ar_magvend = "ar_magvend";
			public const string ar_umintra2 = "ar_umintra2";
			public const string ar_codappr = "ar_codappr";
			public const string ar_codmarc = "ar_codmarc";
			public const string ar_tipokit = "ar_tipokit";
			public const string ar_perqta = "ar_perqta";
			public const string ar_fcorrlt = "ar_fcorrlt";
			public const string ar_magnoconf = "ar_magnoconf";
			public const string ar_codtipa = "ar_codtipa";
			public const string ar_verdb = "ar_verdb";
			public const string ar_blocco = "ar_blocco";
			public const string ar_um4 = "ar_um4";
			public const string ar_umdapra = "ar_umdapra";
			public const string ar_umpdapr = "ar_umpdapr";
			public const string ar_umpdapra = "ar_umpdapra";
			public const string ar_opnome = "ar_opnome";
			public const string ar_gif1 = "ar_gif1";
			public const string ar_gif2 = "ar_gif2";
			public const string ar_ggant = "ar_ggant";
			public const string ar_ggpost = "ar_ggpost";
			public const string ar_gescon = "ar_gescon";
			public const string ar_flmod = "ar_flmod";
			public const string ar_codimba = "ar_codimba";
			public const string ar_misura1 = "ar_misura1";
			public const string ar_misura2 = "ar_misura2";
			public const string ar_misura3 = "ar_misura3";
			public const string ar_gesubic = "ar_gesubic";
			public const string ar_gesfasi = "ar_gesfasi";
			public const string ar_ultfase = "ar_ultfase";
			public const string ar_volume = "ar_volume";
			public const string ar_makebuy = "ar_makebuy";
			public const string ar_sublotto = "ar_sublotto";
			public const string ar_maxlotto = "ar_maxlotto";
			public const string ar_ggragg = "ar_ggragg";
			public const string ar_ripriord = "ar_ripriord";
			public const string ar_perragg = "ar_perragg";
			public const string ar_gestser = "ar_gestser";
			public const string ar_tipitemcp3 = "ar_tipitemcp3";
			public const string ar_codtagl = "ar_codtagl";
			public const string ar_anno = "ar_anno";
			public const string ar_codstag = "ar_codstag";
			public const string ar_cartric = "ar_cartric";
			public const string ar_cartcanas = "ar_cartcanas";
			public const string ar_cartcanol = "ar_cartcanol";
			public const string ar_scosic = "ar_scosic";
			public const string ar_ubicst = "ar_ubicst";
			public const string ar_ubicpr = "ar_ubicpr";
			public const string ar_ubicri = "ar_ubicri";
			public const string ar_ubicus = "ar_ubicus";
			public const string ar_staeti = "ar_staeti";
			public const string ar_codgrlo = "ar_codgrlo";
			public const string ar_indrot = "ar_indrot";
			public const string ar_scominpk = "ar_scominpk";
			public const string ar_converp = "ar_converp";
			public const string ar_staetip = "ar_staetip";
			public const string ar_coddica = "ar_coddica";
			public const string ar_coddicv = "ar_coddicv";
			public const string ar_codtcdc = "ar_codtcdc";
			public const string ar_codcla1 = "ar_codcla1";
			public const string ar_codcla2 = "ar_codcla2";
			public const string ar_codcla3 = "ar_codcla3";
			public const string ar_codcla4 = "ar_codcla4";
			public const string ar_codtlox = "ar_codtlox";
			public const string ar_tipscarlotx = "ar_tipscarlotx";
		}
		/// <summary>
		/// Names of the two string-view properties. They are kept apart from Columns, so
		/// VerificaOrdinamento does not treat them as sortable table columns.
		/// </summary>
		public struct ColumnsFix
		{
			public const string ar_ultagg_Str = "ar_ultagg_Str";			public const string ar_datins_Str = "ar_datins_Str";		}


		#region GetAllCollection, GetAllDatatable, GetAllDatatable_Ord

		/// <summary>
		/// Loads every row with no WHERE clause, through GetByDataReader. The result holds one
		/// entity per row, or is empty for an empty table, and rows for all codditt values are
		/// included.
		/// </summary>
		public static artico_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM artico "));
		}
		/// <summary>
		/// ColsOrder is checked by VerificaOrdinamento before it is appended, and an invalid string
		/// throws ArgumentException before any command is built. For example, "ar_descr DESC,
		/// ar_codart" gives SELECT * FROM artico ORDER BY ar_descr DESC, ar_codart.
		/// </summary>
		public static artico_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM artico ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns the raw table from TnetSql.ExecuteReader. The rows are not mapped through
		/// GetByReaderRow, so no constructor defaults are applied to them.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM artico");
		}
		/// <summary>
		/// Same ORDER BY check as GetAllCollection_Ord, but the result is the DataTable form with
		/// no entity mapping.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM artico ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Controlla che l'ordinamento contenga solo colonne della tabella, con ASC/DESC facoltativo
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null, empty or whitespace-only string is rejected at once, so an ORDER BY is never
			// left without a column.
			if(ColsOrder == null || ColsOrder.Trim().Length == 0)
				throw new ArgumentException("Ordinamento non valido");
			// Each comma-separated part is checked on its own. A trailing comma, as in
			// "ar_descr,", yields an empty part that fails the token-count test below.
			foreach(string parte in ColsOrder.Split(','))
			{
				// Splitting on space, tab, CR and LF with empty entries removed means "ar_descr
				// DESC" and "ar_descr\tDESC" both give two tokens.
				string[] tok = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				// A part must be one name or a name plus one direction. "ar_descr DESC NULLS"
				// gives three tokens and is rejected.
				if(tok.Length < 1 || tok.Length > 2)
					throw new ArgumentException("Ordinamento non valido");
				// The second token, if present, must be ASC or DESC in any letter case; "ar_descr
				// down" is rejected.
				if(tok.Length == 2 && !string.Equals(tok[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(tok[1], "DESC", StringComparison.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido");
				bool trovata = false;
				// GetFields on the Columns struct returns its public const fields, and
				// GetValue(null) reads a const's value without an instance. The first token must
				// equal one of those values, ignoring case, so "AR_DESCR" is accepted but
				// "ar_ultagg_Str" is not.
				foreach(var f in typeof(Columns).GetFields())
				{
					if(string.Equals(f.GetValue(null) as string, tok[0], StringComparison.OrdinalIgnoreCase))
					{
						trovata = true;
						break;
					}
				}
				// Any part whose name is not among the constants rejects the whole string, even if
				// the other parts are valid.
				if(!trovata)
					throw new ArgumentException("Ordinamento non valido");
			}
			// The original text is returned unchanged after every part has passed, so the SQL
			// keeps the caller's spacing and letter case.
			return ColsOrder;
		}
		#endregion

		/// <summary>
		/// Restituisce dati da un comando senza tutti i campi (vedi Coperture.CopecostComponenti_Next)
		/// </summary>
		public static artico_Collection GetByDataReader(SqlCommand cmd)
		{
			// The collection is created before the query runs, so a query with no rows returns an
			// empty collection, not null.
			artico_Collection coll = new artico_Collection();
			// The connection string comes from TnetSql.ConnectionString and replaces any
			// Connection already set on cmd; the instance fields set by the two-argument
			// constructor are not consulted.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			// Open sits before the try, so a connection failure reaches the caller as the original
			// exception, not wrapped, and the finally block below does not run for it.
			conn.Open();
			// The total-row probe below runs only once, on the first row.
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if(first)
					{
						first = false;
						// Only the first row is probed for a totaleRigheQuery column. If that
						// column is absent, NULL or not an Int32, the exception is swallowed and
						// TotaleRighePerPaginazione keeps its previous value. The (Int32) cast is
						// an unboxing, so a bigint or smallint value also lands in the catch.
						try { coll.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"]; }catch { }
					}
					// Each row becomes a separate entity through GetByReaderRow, in the order the
					// reader returns them.
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException ex)
			{
				// A SqlException is rethrown as a plain Exception with the same message and the
				// original as InnerException. Callers catching SqlException directly will not see
				// it and must inspect InnerException instead.
				throw new Exception(ex.Message, ex);
			}
			catch(Exception ex)
			{
				// Any other failure, including a missing column in GetByReaderRow or an overflow
				// in a Convert call, is wrapped the same way.
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// The reader is closed only if it was created and is still open. The connection is
				// closed and disposed whether the read succeeded or failed.
				if(rd != null && !rd.IsClosed)
					rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return coll;
		}
		public static artico GetByPk(object par_codditt, object par_ar_codart)
		{
			// Two equality conditions on the key columns, built through artico_Query. The key
			// values are passed as object and go through its AddWhereUguale unchanged.
			artico_Query qy = new artico_Query();
			qy.AddWhereUguale(Columns.codditt, par_codditt);
			qy.AddWhereUguale(Columns.ar_codart, par_ar_codart);
			artico_Collection coll = qy.GetCollection();
			// Only the first match is returned. With no match the result is null, so callers must
			// test for null before using it.
			if(coll.Count > 0)
				return coll[0];
			else
				return null;
		}
		/// <summary>
		/// Adds one parameter for every column, the key included, so both INSERT and UPDATE can use
		/// the same set. Each parameter carries DBNull when its field is null, and its SqlDbType is
		/// set explicitly after it is created.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			// Key parameter: a null codditt becomes DBNull. In the UPDATE and DELETE that makes
			// the WHERE compare with NULL, which matches no row under the default ANSI_NULLS
			// setting.
			SqlParameter sqlpar_codditt;
			if(this._codditt == null)
				sqlpar_codditt = new SqlParameter("@codditt", DBNull.Value);
			else
				sqlpar_codditt = new SqlParameter("@codditt", this._codditt);
			// The SqlDbType is set after construction, so the type is VarChar regardless of the
			// type the constructor inferred from the value.
			sqlpar_codditt.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_codditt);

			SqlParameter sqlpar_ar_codart;
			if(this._ar_codart == null)
				sqlpar_ar_codart = new SqlParameter("@ar_codart", DBNull.Value);
			else
				sqlpar_ar_codart = new SqlParameter("@ar_codart", this._ar_codart);
			sqlpar_ar_codart.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codart);

			SqlParameter sqlpar_ar_codalt;
			if(this._ar_codalt == null)
				sqlpar_ar_codalt = new SqlParameter("@ar_codalt", DBNull.Value);
			else
				sqlpar_ar_codalt = new SqlParameter("@ar_codalt", this._ar_codalt);
			sqlpar_ar_codalt.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codalt);

			SqlParameter sqlpar_ar_descr;
			if(this._ar_descr == null)
				sqlpar_ar_descr = new SqlParameter("@ar_descr", DBNull.Value);
			else
				sqlpar_ar_descr = new SqlParameter("@ar_descr", this._ar_descr);
			sqlpar_ar_descr.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_descr);

			SqlParameter sqlpar_ar_desint;
			if(this._ar_desint == null)
				sqlpar_ar_desint = new SqlParameter("@ar_desint", DBNull.Value);
			else
				sqlpar_ar_desint = new SqlParameter("@ar_desint", this._ar_desint);
			sqlpar_ar_desint.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_desint);

			SqlParameter sqlpar_ar_tipo;
			if(this._ar_tipo == null)
				sqlpar_ar_tipo = new SqlParameter("@ar_tipo", DBNull.Value);
			else
				sqlpar_ar_tipo = new SqlParameter("@ar_tipo", this._ar_tipo);
			sqlpar_ar_tipo.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_tipo);

			SqlParameter sqlpar_ar_unmis;
			if(this._ar_unmis == null)
				sqlpar_ar_unmis = new SqlParameter("@ar_unmis", DBNull.Value);
			else
				sqlpar_ar_unmis = new SqlParameter("@ar_unmis", this._ar_unmis);
			sqlpar_ar_unmis.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_unmis);

			SqlParameter sqlpar_ar_unmis2;
			if(this._ar_unmis2 == null)
				sqlpar_ar_unmis2 = new SqlParameter("@ar_unmis2", DBNull.Value);
			else
				sqlpar_ar_unmis2 = new SqlParameter("@ar_unmis2", this._ar_unmis2);
			sqlpar_ar_unmis2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_unmis2);

			SqlParameter sqlpar_ar_conver;
			if(this._ar_conver == null)
				sqlpar_ar_conver = new SqlParameter("@ar_conver", DBNull.Value);
			else
				sqlpar_ar_conver = new SqlParameter("@ar_conver", this._ar_conver);
			// Decimal fields are bound as SqlDbType.Float, so a value such as 0.1 is sent as the
			// nearest double, not as an exact decimal.
			sqlpar_ar_conver.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_conver);

			SqlParameter sqlpar_ar_confez2;
			if(this._ar_confez2 == null)
				sqlpar_ar_confez2 = new SqlParameter("@ar_confez2", DBNull.Value);
			else
				sqlpar_ar_confez2 = new SqlParameter("@ar_confez2", this._ar_confez2);
			sqlpar_ar_confez2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_confez2);

			SqlParameter sqlpar_ar_qtacon2;
			if(this._ar_qtacon2 == null)
				sqlpar_ar_qtacon2 = new SqlParameter("@ar_qtacon2", DBNull.Value);
			else
				sqlpar_ar_qtacon2 = new SqlParameter("@ar_qtacon2", this._ar_qtacon2);
			sqlpar_ar_qtacon2.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_qtacon2);

			SqlParameter sqlpar_ar_forn;
			if(this._ar_forn == null)
				sqlpar_ar_forn = new SqlParameter("@ar_forn", DBNull.Value);
			else
				sqlpar_ar_forn = new SqlParameter("@ar_forn", this._ar_forn);
			// Int32? fields are bound as SqlDbType.Int.
			sqlpar_ar_forn.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlpar_ar_forn);

			SqlParameter sqlpar_ar_forn2;
			if(this._ar_forn2 == null)
				sqlpar_ar_forn2 = new SqlParameter("@ar_forn2", DBNull.Value);
			else
				sqlpar_ar_forn2 = new SqlParameter("@ar_forn2", this._ar_forn2);
			sqlpar_ar_forn2.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlpar_ar_forn2);

			SqlParameter sqlpar_ar_codiva;
			if(this._ar_codiva == null)
				sqlpar_ar_codiva = new SqlParameter("@ar_codiva", DBNull.Value);
			else
				sqlpar_ar_codiva = new SqlParameter("@ar_codiva", this._ar_codiva);
			// Int16? fields are bound as SqlDbType.SmallInt, which holds the same range as Int16.
			sqlpar_ar_codiva.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codiva);

			SqlParameter sqlpar_ar_gruppo;
			if(this._ar_gruppo == null)
				sqlpar_ar_gruppo = new SqlParameter("@ar_gruppo", DBNull.Value);
			else
				sqlpar_ar_gruppo = new SqlParameter("@ar_gruppo", this._ar_gruppo);
			sqlpar_ar_gruppo.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_gruppo);

			SqlParameter sqlpar_ar_sotgru;
			if(this._ar_sotgru == null)
				sqlpar_ar_sotgru = new SqlParameter("@ar_sotgru", DBNull.Value);
			else
				sqlpar_ar_sotgru = new SqlParameter("@ar_sotgru", this._ar_sotgru);
			sqlpar_ar_sotgru.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_sotgru);

			SqlParameter sqlpar_ar_controp;
			if(this._ar_controp == null)
				sqlpar_ar_controp = new SqlParameter("@ar_controp", DBNull.Value);
			else
				sqlpar_ar_controp = new SqlParameter("@ar_controp", this._ar_controp);
			sqlpar_ar_controp.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_controp);

			SqlParameter sqlpar_ar_catlifo;
			if(this._ar_catlifo == null)
				sqlpar_ar_catlifo = new SqlParameter("@ar_catlifo", DBNull.Value);
			else
				sqlpar_ar_catlifo = new SqlParameter("@ar_catlifo", this._ar_catlifo);
			sqlpar_ar_catlifo.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_catlifo);

			SqlParameter sqlpar_ar_claprov;
			if(this._ar_claprov == null)
				sqlpar_ar_claprov = new SqlParameter("@ar_claprov", DBNull.Value);
			else
				sqlpar_ar_claprov = new SqlParameter("@ar_claprov", this._ar_claprov);
			sqlpar_ar_claprov.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_claprov);

			SqlParameter sqlpar_ar_clascon;
			if(this._ar_clascon == null)
				sqlpar_ar_clascon = new SqlParameter("@ar_clascon", DBNull.Value);
			else
				sqlpar_ar_clascon = new SqlParameter("@ar_clascon", this._ar_clascon);
			sqlpar_ar_clascon.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_clascon);

			SqlParameter sqlpar_ar_ubicaz;
			if(this._ar_ubicaz == null)
				sqlpar_ar_ubicaz = new SqlParameter("@ar_ubicaz", DBNull.Value);
			else
				sqlpar_ar_ubicaz = new SqlParameter("@ar_ubicaz", this._ar_ubicaz);
			sqlpar_ar_ubicaz.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_ubicaz);

			SqlParameter sqlpar_ar_scomin;
			if(this._ar_scomin == null)
				sqlpar_ar_scomin = new SqlParameter("@ar_scomin", DBNull.Value);
			else
				sqlpar_ar_scomin = new SqlParameter("@ar_scomin", this._ar_scomin);
			sqlpar_ar_scomin.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_scomin);

			SqlParameter sqlpar_ar_scomax;
			if(this._ar_scomax == null)
				sqlpar_ar_scomax = new SqlParameter("@ar_scomax", DBNull.Value);
			else
				sqlpar_ar_scomax = new SqlParameter("@ar_scomax", this._ar_scomax);
			sqlpar_ar_scomax.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_scomax);

			SqlParameter sqlpar_ar_minord;
			if(this._ar_minord == null)
				sqlpar_ar_minord = new SqlParameter("@ar_minord", DBNull.Value);
			else
				sqlpar_ar_minord = new SqlParameter("@ar_minord", this._ar_minord);
			sqlpar_ar_minord.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_minord);

			SqlParameter sqlpar_ar_ggrior;
			if(this._ar_ggrior == null)
				sqlpar_ar_ggrior = new SqlParameter("@ar_ggrior", DBNull.Value);
			else
				sqlpar_ar_ggrior = new SqlParameter("@ar_ggrior", this._ar_ggrior);
			sqlpar_ar_ggrior.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_ggrior);

			SqlParameter sqlpar_ar_sostit;
			if(this._ar_sostit == null)
				sqlpar_ar_sostit = new SqlParameter("@ar_sostit", DBNull.Value);
			else
				sqlpar_ar_sostit = new SqlParameter("@ar_sostit", this._ar_sostit);
			sqlpar_ar_sostit.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_sostit);

			SqlParameter sqlpar_ar_controa;
			if(this._ar_controa == null)
				sqlpar_ar_controa = new SqlParameter("@ar_controa", DBNull.Value);
			else
				sqlpar_ar_controa = new SqlParameter("@ar_controa", this._ar_controa);
			sqlpar_ar_controa.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_controa);

			SqlParameter sqlpar_ar_reparto;
			if(this._ar_reparto == null)
				sqlpar_ar_reparto = new SqlParameter("@ar_reparto", DBNull.Value);
			else
				sqlpar_ar_reparto = new SqlParameter("@ar_reparto", this._ar_reparto);
			sqlpar_ar_reparto.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_reparto);

			SqlParameter sqlpar_ar_stalist;
			if(this._ar_stalist == null)
				sqlpar_ar_stalist = new SqlParameter("@ar_stalist", DBNull.Value);
			else
				sqlpar_ar_stalist = new SqlParameter("@ar_stalist", this._ar_stalist);
			sqlpar_ar_stalist.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_stalist);

			SqlParameter sqlpar_ar_ultagg;
			if(this._ar_ultagg == null)
				sqlpar_ar_ultagg = new SqlParameter("@ar_ultagg", DBNull.Value);
			else
				sqlpar_ar_ultagg = new SqlParameter("@ar_ultagg", this._ar_ultagg);
			// DateTime fields use SqlDbType.DateTime, which accepts only dates from 1753-01-01
			// onward. DateTime.MinValue, for instance, would be rejected if it were ever stored in
			// the field.
			sqlpar_ar_ultagg.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(sqlpar_ar_ultagg);

			SqlParameter sqlpar_ar_contriva;
			if(this._ar_contriva == null)
				sqlpar_ar_contriva = new SqlParameter("@ar_contriva", DBNull.Value);
			else
				sqlpar_ar_contriva = new SqlParameter("@ar_contriva", this._ar_contriva);
			sqlpar_ar_contriva.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_contriva);

			SqlParameter sqlpar_ar_oragg;
			if(this._ar_oragg == null)
				sqlpar_ar_oragg = new SqlParameter("@ar_oragg", DBNull.Value);
			else
				sqlpar_ar_oragg = new SqlParameter("@ar_oragg", this._ar_oragg);
			sqlpar_ar_oragg.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlpar_ar_oragg);

			SqlParameter sqlpar_ar_datins;
			if(this._ar_datins == null)
				sqlpar_ar_datins = new SqlParameter("@ar_datins", DBNull.Value);
			else
				sqlpar_ar_datins = new SqlParameter("@ar_datins", this._ar_datins);
			sqlpar_ar_datins.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(sqlpar_ar_datins);

			SqlParameter sqlpar_ar_orins;
			if(this._ar_orins == null)
				sqlpar_ar_orins = new SqlParameter("@ar_orins", DBNull.Value);
			else
				sqlpar_ar_orins = new SqlParameter("@ar_orins", this._ar_orins);
			sqlpar_ar_orins.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlpar_ar_orins);

			SqlParameter sqlpar_ar_tipprom;
			if(this._ar_tipprom == null)
				sqlpar_ar_tipprom = new SqlParameter("@ar_tipprom", DBNull.Value);
			else
				sqlpar_ar_tipprom = new SqlParameter("@ar_tipprom", this._ar_tipprom);
			sqlpar_ar_tipprom.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_tipprom);

			SqlParameter sqlpar_ar_famprod;
			if(this._ar_famprod == null)
				sqlpar_ar_famprod = new SqlParameter("@ar_famprod", DBNull.Value);
			else
				sqlpar_ar_famprod = new SqlParameter("@ar_famprod", this._ar_famprod);
			sqlpar_ar_famprod.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_famprod);

			SqlParameter sqlpar_ar_numecr;
			if(this._ar_numecr == null)
				sqlpar_ar_numecr = new SqlParameter("@ar_numecr", DBNull.Value);
			else
				sqlpar_ar_numecr = new SqlParameter("@ar_numecr", this._ar_numecr);
			sqlpar_ar_numecr.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_numecr);

			SqlParameter sqlpar_ar_areacm3;
			if(this._ar_areacm3 == null)
				sqlpar_ar_areacm3 = new SqlParameter("@ar_areacm3", DBNull.Value);
			else
				sqlpar_ar_areacm3 = new SqlParameter("@ar_areacm3", this._ar_areacm3);
			sqlpar_ar_areacm3.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlpar_ar_areacm3);

			SqlParameter sqlpar_ar_codvuo;
			if(this._ar_codvuo == null)
				sqlpar_ar_codvuo = new SqlParameter("@ar_codvuo", DBNull.Value);
			else
				sqlpar_ar_codvuo = new SqlParameter("@ar_codvuo", this._ar_codvuo);
			sqlpar_ar_codvuo.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codvuo);

			SqlParameter sqlpar_ar_flricmar;
			if(this._ar_flricmar == null)
				sqlpar_ar_flricmar = new SqlParameter("@ar_flricmar", DBNull.Value);
			else
				sqlpar_ar_flricmar = new SqlParameter("@ar_flricmar", this._ar_flricmar);
			sqlpar_ar_flricmar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_flricmar);

			SqlParameter sqlpar_ar_codpdon;
			if(this._ar_codpdon == null)
				sqlpar_ar_codpdon = new SqlParameter("@ar_codpdon", DBNull.Value);
			else
				sqlpar_ar_codpdon = new SqlParameter("@ar_codpdon", this._ar_codpdon);
			sqlpar_ar_codpdon.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codpdon);

			SqlParameter sqlpar_ar_ricar1;
			if(this._ar_ricar1 == null)
				sqlpar_ar_ricar1 = new SqlParameter("@ar_ricar1", DBNull.Value);
			else
				sqlpar_ar_ricar1 = new SqlParameter("@ar_ricar1", this._ar_ricar1);
			sqlpar_ar_ricar1.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_ricar1);

			SqlParameter sqlpar_ar_ricar2;
			if(this._ar_ricar2 == null)
				sqlpar_ar_ricar2 = new SqlParameter("@ar_ricar2", DBNull.Value);
			else
				sqlpar_ar_ricar2 = new SqlParameter("@ar_ricar2", this._ar_ricar2);
			sqlpar_ar_ricar2.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_ricar2);

			SqlParameter sqlpar_ar_garacq;
			if(this._ar_garacq == null)
				sqlpar_ar_garacq = new SqlParameter("@ar_garacq", DBNull.Value);
			else
				sqlpar_ar_garacq = new SqlParameter("@ar_garacq", this._ar_garacq);
			sqlpar_ar_garacq.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_garacq);

			SqlParameter sqlpar_ar_garven;
			if(this._ar_garven == null)
				sqlpar_ar_garven = new SqlParameter("@ar_garven", DBNull.Value);
			else
				sqlpar_ar_garven = new SqlParameter("@ar_garven", this._ar_garven);
			sqlpar_ar_garven.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_garven);

			SqlParameter sqlpar_ar_gesvar;
			if(this._ar_gesvar == null)
				sqlpar_ar_gesvar = new SqlParameter("@ar_gesvar", DBNull.Value);
			else
				sqlpar_ar_gesvar = new SqlParameter("@ar_gesvar", this._ar_gesvar);
			sqlpar_ar_gesvar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gesvar);

			SqlParameter sqlpar_ar_prevar;
			if(this._ar_prevar == null)
				sqlpar_ar_prevar = new SqlParameter("@ar_prevar", DBNull.Value);
			else
				sqlpar_ar_prevar = new SqlParameter("@ar_prevar", this._ar_prevar);
			sqlpar_ar_prevar.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_prevar);

			SqlParameter sqlpar_ar_prorig;
			if(this._ar_prorig == null)
				sqlpar_ar_prorig = new SqlParameter("@ar_prorig", DBNull.Value);
			else
				sqlpar_ar_prorig = new SqlParameter("@ar_prorig", this._ar_prorig);
			sqlpar_ar_prorig.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_prorig);

			SqlParameter sqlpar_ar_percvst;
			if(this._ar_percvst == null)
				sqlpar_ar_percvst = new SqlParameter("@ar_percvst", DBNull.Value);
			else
				sqlpar_ar_percvst = new SqlParameter("@ar_percvst", this._ar_percvst);
			sqlpar_ar_percvst.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_percvst);

			SqlParameter sqlpar_ar_codnomc;
			if(this._ar_codnomc == null)
				sqlpar_ar_codnomc = new SqlParameter("@ar_codnomc", DBNull.Value);
			else
				sqlpar_ar_codnomc = new SqlParameter("@ar_codnomc", this._ar_codnomc);
			sqlpar_ar_codnomc.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codnomc);

			SqlParameter sqlpar_ar_pesolor;
			if(this._ar_pesolor == null)
				sqlpar_ar_pesolor = new SqlParameter("@ar_pesolor", DBNull.Value);
			else
				sqlpar_ar_pesolor = new SqlParameter("@ar_pesolor", this._ar_pesolor);
			sqlpar_ar_pesolor.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_pesolor);

			SqlParameter sqlpar_ar_pesonet;
			if(this._ar_pesonet == null)
				sqlpar_ar_pesonet = new SqlParameter("@ar_pesonet", DBNull.Value);
			else
				sqlpar_ar_pesonet = new SqlParameter("@ar_pesonet", this._ar_pesonet);
			sqlpar_ar_pesonet.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_pesonet);

			SqlParameter sqlpar_ar_paeorig;
			if(this._ar_paeorig == null)
				sqlpar_ar_paeorig = new SqlParameter("@ar_paeorig", DBNull.Value);
			else
				sqlpar_ar_paeorig = new SqlParameter("@ar_paeorig", this._ar_paeorig);
			sqlpar_ar_paeorig.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_paeorig);

			SqlParameter sqlpar_ar_livmindb;
			if(this._ar_livmindb == null)
				sqlpar_ar_livmindb = new SqlParameter("@ar_livmindb", DBNull.Value);
			else
				sqlpar_ar_livmindb = new SqlParameter("@ar_livmindb", this._ar_livmindb);
			sqlpar_ar_livmindb.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_livmindb);

			SqlParameter sqlpar_ar_coddb;
			if(this._ar_coddb == null)
				sqlpar_ar_coddb = new SqlParameter("@ar_coddb", DBNull.Value);
			else
				sqlpar_ar_coddb = new SqlParameter("@ar_coddb", this._ar_coddb);
			sqlpar_ar_coddb.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_coddb);

			SqlParameter sqlpar_ar_stainv;
			if(this._ar_stainv == null)
				sqlpar_ar_stainv = new SqlParameter("@ar_stainv", DBNull.Value);
			else
				sqlpar_ar_stainv = new SqlParameter("@ar_stainv", this._ar_stainv);
			sqlpar_ar_stainv.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_stainv);

			SqlParameter sqlpar_ar_stasche;
			if(this._ar_stasche == null)
				sqlpar_ar_stasche = new SqlParameter("@ar_stasche", DBNull.Value);
			else
				sqlpar_ar_stasche = new SqlParameter("@ar_stasche", this._ar_stasche);
			sqlpar_ar_stasche.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_stasche);

			SqlParameter sqlpar_ar_geslotti;
			if(this._ar_geslotti == null)
				sqlpar_ar_geslotti = new SqlParameter("@ar_geslotti", DBNull.Value);
			else
				sqlpar_ar_geslotti = new SqlParameter("@ar_geslotti", this._ar_geslotti);
			sqlpar_ar_geslotti.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_geslotti);

			SqlParameter sqlpar_ar_inesaur;
			if(this._ar_inesaur == null)
				sqlpar_ar_inesaur = new SqlParameter("@ar_inesaur", DBNull.Value);
			else
				sqlpar_ar_inesaur = new SqlParameter("@ar_inesaur", this._ar_inesaur);
			sqlpar_ar_inesaur.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_inesaur);

			SqlParameter sqlpar_ar_note;
			if(this._ar_note == null)
				sqlpar_ar_note = new SqlParameter("@ar_note", DBNull.Value);
			else
				sqlpar_ar_note = new SqlParameter("@ar_note", this._ar_note);
			// ar_note is bound as SqlDbType.Text rather than VarChar, matching the fact that
			// Verifica puts no limit on it.
			sqlpar_ar_note.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(sqlpar_ar_note);

			SqlParameter sqlpar_ar_tipoopz;
			if(this._ar_tipoopz == null)
				sqlpar_ar_tipoopz = new SqlParameter("@ar_tipoopz", DBNull.Value);
			else
				sqlpar_ar_tipoopz = new SqlParameter("@ar_tipoopz", this._ar_tipoopz);
			sqlpar_ar_tipoopz.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_tipoopz);

			SqlParameter sqlpar_ar_polriord;
			if(this._ar_polriord == null)
				sqlpar_ar_polriord = new SqlParameter("@ar_polriord", DBNull.Value);
			else
				sqlpar_ar_polriord = new SqlParameter("@ar_polriord", this._ar_polriord);
			sqlpar_ar_polriord.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_polriord);

			SqlParameter sqlpar_ar_gescomm;
			if(this._ar_gescomm == null)
				sqlpar_ar_gescomm = new SqlParameter("@ar_gescomm", DBNull.Value);
			else
				sqlpar_ar_gescomm = new SqlParameter("@ar_gescomm", this._ar_gescomm);
			sqlpar_ar_gescomm.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gescomm);

			SqlParameter sqlpar_ar_fpfence;
			if(this._ar_fpfence == null)
				sqlpar_ar_fpfence = new SqlParameter("@ar_fpfence", DBNull.Value);
			else
				sqlpar_ar_fpfence = new SqlParameter("@ar_fpfence", this._ar_fpfence);
			sqlpar_ar_fpfence.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_fpfence);

			SqlParameter sqlpar_ar_rrfence;
			if(this._ar_rrfence == null)
				sqlpar_ar_rrfence = new SqlParameter("@ar_rrfence", DBNull.Value);
			else
				sqlpar_ar_rrfence = new SqlParameter("@ar_rrfence", this._ar_rrfence);
			sqlpar_ar_rrfence.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_rrfence);

			SqlParameter sqlpar_ar_sostituito;
			if(this._ar_sostituito == null)
				sqlpar_ar_sostituito = new SqlParameter("@ar_sostituito", DBNull.Value);
			else
				sqlpar_ar_sostituito = new SqlParameter("@ar_sostituito", this._ar_sostituito);
			sqlpar_ar_sostituito.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_sostituito);

			SqlParameter sqlpar_ar_critico;
			if(this._ar_critico == null)
				sqlpar_ar_critico = new SqlParameter("@ar_critico", DBNull.Value);
			else
				sqlpar_ar_critico = new SqlParameter("@ar_critico", this._ar_critico);
			sqlpar_ar_critico.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_critico);

			SqlParameter sqlpar_ar_codroot;
			if(this._ar_codroot == null)
				sqlpar_ar_codroot = new SqlParameter("@ar_codroot", DBNull.Value);
			else
				sqlpar_ar_codroot = new SqlParameter("@ar_codroot", this._ar_codroot);
			sqlpar_ar_codroot.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codroot);

			SqlParameter sqlpar_ar_codvar1;
			if(this._ar_codvar1 == null)
				sqlpar_ar_codvar1 = new SqlParameter("@ar_codvar1", DBNull.Value);
			else
				sqlpar_ar_codvar1 = new SqlParameter("@ar_codvar1", this._ar_codvar1);
			sqlpar_ar_codvar1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codvar1);

			SqlParameter sqlpar_ar_codvar2;
			if(this._ar_codvar2 == null)
				sqlpar_ar_codvar2 = new SqlParameter("@ar_codvar2", DBNull.Value);
			else
				sqlpar_ar_codvar2 = new SqlParameter("@ar_codvar2", this._ar_codvar2);
			sqlpar_ar_codvar2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codvar2);

			SqlParameter sqlpar_ar_codvar3;
			if(this._ar_codvar3 == null)
				sqlpar_ar_codvar3 = new SqlParameter("@ar_codvar3", DBNull.Value);
			else
				sqlpar_ar_codvar3 = new SqlParameter("@ar_codvar3", this._ar_codvar3);
			sqlpar_ar_codvar3.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codvar3);

			SqlParameter sqlpar_ar_formula;
			if(this._ar_formula == null)
				sqlpar_ar_formula = new SqlParameter("@ar_formula", DBNull.Value);
			else
				sqlpar_ar_formula = new SqlParameter("@ar_formula", this._ar_formula);
			// ar_formula is the other Text-typed parameter and is likewise unchecked by Verifica.
			sqlpar_ar_formula.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(sqlpar_ar_formula);

			SqlParameter sqlpar_ar_nummisure;
			if(this._ar_nummisure == null)
				sqlpar_ar_nummisure = new SqlParameter("@ar_nummisure", DBNull.Value);
			else
				sqlpar_ar_nummisure = new SqlParameter("@ar_nummisure", this._ar_nummisure);
			sqlpar_ar_nummisure.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_nummisure);

			SqlParameter sqlpar_ar_contros;
			if(this._ar_contros == null)
				sqlpar_ar_contros = new SqlParameter("@ar_contros", DBNull.Value);
			else
				sqlpar_ar_contros = new SqlParameter("@ar_contros", this._ar_contros);
			sqlpar_ar_contros.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_contros);

			SqlParameter sqlpar_ar_pesoca;
			if(this._ar_pesoca == null)
				sqlpar_ar_pesoca = new SqlParameter("@ar_pesoca", DBNull.Value);
			else
				sqlpar_ar_pesoca = new SqlParameter("@ar_pesoca", this._ar_pesoca);
			sqlpar_ar_pesoca.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_pesoca);

			SqlParameter sqlpar_ar_gestmatr;
			if(this._ar_gestmatr == null)
				sqlpar_ar_gestmatr = new SqlParameter("@ar_gestmatr", DBNull.Value);
			else
				sqlpar_ar_gestmatr = new SqlParameter("@ar_gestmatr", this._ar_gestmatr);
			sqlpar_ar_gestmatr.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gestmatr);

			SqlParameter sqlpar_ar_umdapr;
			if(this._ar_umdapr == null)
				sqlpar_ar_umdapr = new SqlParameter("@ar_umdapr", DBNull.Value);
			else
				sqlpar_ar_umdapr = new SqlParameter("@ar_umdapr", this._ar_umdapr);
			sqlpar_ar_umdapr.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_umdapr);

			SqlParameter sqlpar_ar_magstock;
			if(this._ar_magstock == null)
				sqlpar_ar_magstock = new SqlParameter("@ar_magstock", DBNull.Value);
			else
				sqlpar_ar_magstock = new SqlParameter("@ar_magstock", this._ar_magstock);
			sqlpar_ar_magstock.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_magstock);

			SqlParameter sqlpar_ar_magprod;
			if(this._ar_magprod == null)
				sqlpar_ar_magprod = new SqlParameter("@ar_magprod", DBNull.Value);
			else
				sqlpar_ar_magprod = new SqlParameter("@ar_magprod", this._ar_magprod);
			sqlpar_ar_magprod.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_magprod);

			SqlParameter sqlpar_ar_magvend;
			if(this._ar_magvend == null)
				sqlpar_ar_magvend = new SqlParameter("@ar_magvend", DBNull.Value);
			else
				sqlpar_ar_magvend = new SqlParameter("@ar_magvend", this._ar_magvend);
			sqlpar_ar_magvend.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_magvend);

			SqlParameter sqlpar_ar_umintra2;
			if(this._ar_umintra2 == null)
				sqlpar_ar_umintra2 = new SqlParameter("@ar_umintra2", DBNull.Value);
			else
				sqlpar_ar_umintra2 = new SqlParameter("@ar_umintra2", this._ar_umintra2);
			sqlpar_ar_umintra2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_umintra2);

			SqlParameter sqlpar_ar_codappr;
			if(this._ar_codappr == null)
				sqlpar_ar_codappr = new SqlParameter("@ar_codappr", DBNull.Value);
			else
				sqlpar_ar_codappr = new SqlParameter("@ar_codappr", this._ar_codappr);
			sqlpar_ar_codappr.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codappr);

			SqlParameter sqlpar_ar_codmarc;
			if(this._ar_codmarc == null)
				sqlpar_ar_codmarc = new SqlParameter("@ar_codmarc", DBNull.Value);
			else
				sqlpar_ar_codmarc = new SqlParameter("@ar_codmarc", this._ar_codmarc);
			sqlpar_ar_codmarc.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codmarc);

			SqlParameter sqlpar_ar_tipokit;
			if(this._ar_tipokit == null)
				sqlpar_ar_tipokit = new SqlParameter("@ar_tipokit", DBNull.Value);
			else
				sqlpar_ar_tipokit = new SqlParameter("@ar_tipokit", this._ar_tipokit);
			sqlpar_ar_tipokit.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_tipokit);

			SqlParameter sqlpar_ar_perqta;
			if(this._ar_perqta == null)
				sqlpar_ar_perqta = new SqlParameter("@ar_perqta", DBNull.Value);
			else
				sqlpar_ar_perqta = new SqlParameter("@ar_perqta", this._ar_perqta);
			sqlpar_ar_perqta.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_perqta);

			SqlParameter sqlpar_ar_fcorrlt;
			if(this._ar_fcorrlt == null)
				sqlpar_ar_fcorrlt = new SqlParameter("@ar_fcorrlt", DBNull.Value);
			else
				sqlpar_ar_fcorrlt = new SqlParameter("@ar_fcorrlt", this._ar_fcorrlt);
			sqlpar_ar_fcorrlt.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_fcorrlt);

			SqlParameter sqlpar_ar_magnoconf;
			if(this._ar_magnoconf == null)
				sqlpar_ar_magnoconf = new SqlParameter("@ar_magnoconf", DBNull.Value);
			else
				sqlpar_ar_magnoconf = new SqlParameter("@ar_magnoconf", this._ar_magnoconf);
			sqlpar_ar_magnoconf.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_magnoconf);

			SqlParameter sqlpar_ar_codtipa;
			if(this._ar_codtipa == null)
				sqlpar_ar_codtipa = new SqlParameter("@ar_codtipa", DBNull.Value);
			else
				sqlpar_ar_codtipa = new SqlParameter("@ar_codtipa", this._ar_codtipa);
			sqlpar_ar_codtipa.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codtipa);

			SqlParameter sqlpar_ar_verdb;
			if(this._ar_verdb == null)
				sqlpar_ar_verdb = new SqlParameter("@ar_verdb", DBNull.Value);
			else
				sqlpar_ar_verdb = new SqlParameter("@ar_verdb", this._ar_verdb);
			sqlpar_ar_verdb.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_verdb);

			SqlParameter sqlpar_ar_blocco;
			if(this._ar_blocco == null)
				sqlpar_ar_blocco = new SqlParameter("@ar_blocco", DBNull.Value);
			else
				sqlpar_ar_blocco = new SqlParameter("@ar_blocco", this._ar_blocco);
			sqlpar_ar_blocco.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_blocco);

			SqlParameter sqlpar_ar_um4;
			if(this._ar_um4 == null)
				sqlpar_ar_um4 = new SqlParameter("@ar_um4", DBNull.Value);
			else
				sqlpar_ar_um4 = new SqlParameter("@ar_um4", this._ar_um4);
			sqlpar_ar_um4.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_um4);

			SqlParameter sqlpar_ar_umdapra;
			if(this._ar_umdapra == null)
				sqlpar_ar_umdapra = new SqlParameter("@ar_umdapra", DBNull.Value);
			else
				sqlpar_ar_umdapra = new SqlParameter("@ar_umdapra", this._ar_umdapra);
			sqlpar_ar_umdapra.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_umdapra);

			SqlParameter sqlpar_ar_umpdapr;
			if(this._ar_umpdapr == null)
				sqlpar_ar_umpdapr = new SqlParameter("@ar_umpdapr", DBNull.Value);
			else
				sqlpar_ar_umpdapr = new SqlParameter("@ar_umpdapr", this._ar_umpdapr);
			sqlpar_ar_umpdapr.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_umpdapr);

			SqlParameter sqlpar_ar_umpdapra;
			if(this._ar_umpdapra == null)
				sqlpar_ar_umpdapra = new SqlParameter("@ar_umpdapra", DBNull.Value);
			else
				sqlpar_ar_umpdapra = new SqlParameter("@ar_umpdapra", this._ar_umpdapra);
			sqlpar_ar_umpdapra.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_umpdapra);

			SqlParameter sqlpar_ar_opnome;
			if(this._ar_opnome == null)
				sqlpar_ar_opnome = new SqlParameter("@ar_opnome", DBNull.Value);
			else
				sqlpar_ar_opnome = new SqlParameter("@ar_opnome", this._ar_opnome);
			sqlpar_ar_opnome.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_opnome);

			SqlParameter sqlpar_ar_gif1;
			if(this._ar_gif1 == null)
				sqlpar_ar_gif1 = new SqlParameter("@ar_gif1", DBNull.Value);
			else
				sqlpar_ar_gif1 = new SqlParameter("@ar_gif1", this._ar_gif1);
			sqlpar_ar_gif1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gif1);

			SqlParameter sqlpar_ar_gif2;
			if(this._ar_gif2 == null)
				sqlpar_ar_gif2 = new SqlParameter("@ar_gif2", DBNull.Value);
			else
				sqlpar_ar_gif2 = new SqlParameter("@ar_gif2", this._ar_gif2);
			sqlpar_ar_gif2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gif2);

			SqlParameter sqlpar_ar_ggant;
			if(this._ar_ggant == null)
				sqlpar_ar_ggant = new SqlParameter("@ar_ggant", DBNull.Value);
			else
				sqlpar_ar_ggant = new SqlParameter("@ar_ggant", this._ar_ggant);
			sqlpar_ar_ggant.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_ggant);

			SqlParameter sqlpar_ar_ggpost;
			if(this._ar_ggpost == null)
				sqlpar_ar_ggpost = new SqlParameter("@ar_ggpost", DBNull.Value);
			else
				sqlpar_ar_ggpost = new SqlParameter("@ar_ggpost", this._ar_ggpost);
			sqlpar_ar_ggpost.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_ggpost);

			SqlParameter sqlpar_ar_gescon;
			if(this._ar_gescon == null)
				sqlpar_ar_gescon = new SqlParameter("@ar_gescon", DBNull.Value);
			else
				sqlpar_ar_gescon = new SqlParameter("@ar_gescon", this._ar_gescon);
			sqlpar_ar_gescon.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gescon);

			SqlParameter sqlpar_ar_flmod;
			if(this._ar_flmod == null)
				sqlpar_ar_flmod = new SqlParameter("@ar_flmod", DBNull.Value);
			else
				sqlpar_ar_flmod = new SqlParameter("@ar_flmod", this._ar_flmod);
			sqlpar_ar_flmod.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_flmod);

			SqlParameter sqlpar_ar_codimba;
			if(this._ar_codimba == null)
				sqlpar_ar_codimba = new SqlParameter("@ar_codimba", DBNull.Value);
			else
				sqlpar_ar_codimba = new SqlParameter("@ar_codimba", this._ar_codimba);
			sqlpar_ar_codimba.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codimba);

			SqlParameter sqlpar_ar_misura1;
			if(this._ar_misura1 == null)
				sqlpar_ar_misura1 = new SqlParameter("@ar_misura1", DBNull.Value);
			else
				sqlpar_ar_misura1 = new SqlParameter("@ar_misura1", this._ar_misura1);
			sqlpar_ar_misura1.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_misura1);

			SqlParameter sqlpar_ar_misura2;
			if(this._ar_misura2 == null)
				sqlpar_ar_misura2 = new SqlParameter("@ar_misura2", DBNull.Value);
			else
				sqlpar_ar_misura2 = new SqlParameter("@ar_misura2", this._ar_misura2);
			sqlpar_ar_misura2.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_misura2);

			SqlParameter sqlpar_ar_misura3;
			if(this._ar_misura3 == null)
				sqlpar_ar_misura3 = new SqlParameter("@ar_misura3", DBNull.Value);
			else
				sqlpar_ar_misura3 = new SqlParameter("@ar_misura3", this._ar_misura3);
			sqlpar_ar_misura3.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_misura3);

			SqlParameter sqlpar_ar_gesubic;
			if(this._ar_gesubic == null)
				sqlpar_ar_gesubic = new SqlParameter("@ar_gesubic", DBNull.Value);
			else
				sqlpar_ar_gesubic = new SqlParameter("@ar_gesubic", this._ar_gesubic);
			sqlpar_ar_gesubic.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gesubic);

			SqlParameter sqlpar_ar_gesfasi;
			if(this._ar_gesfasi == null)
				sqlpar_ar_gesfasi = new SqlParameter("@ar_gesfasi", DBNull.Value);
			else
				sqlpar_ar_gesfasi = new SqlParameter("@ar_gesfasi", this._ar_gesfasi);
			sqlpar_ar_gesfasi.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gesfasi);

			SqlParameter sqlpar_ar_ultfase;
			if(this._ar_ultfase == null)
				sqlpar_ar_ultfase = new SqlParameter("@ar_ultfase", DBNull.Value);
			else
				sqlpar_ar_ultfase = new SqlParameter("@ar_ultfase", this._ar_ultfase);
			sqlpar_ar_ultfase.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_ultfase);

			SqlParameter sqlpar_ar_volume;
			if(this._ar_volume == null)
				sqlpar_ar_volume = new SqlParameter("@ar_volume", DBNull.Value);
			else
				sqlpar_ar_volume = new SqlParameter("@ar_volume", this._ar_volume);
			sqlpar_ar_volume.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_volume);

			SqlParameter sqlpar_ar_makebuy;
			if(this._ar_makebuy == null)
				sqlpar_ar_makebuy = new SqlParameter("@ar_makebuy", DBNull.Value);
			else
				sqlpar_ar_makebuy = new SqlParameter("@ar_makebuy", this._ar_makebuy);
			sqlpar_ar_makebuy.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_makebuy);

			SqlParameter sqlpar_ar_sublotto;
			if(this._ar_sublotto == null)
				sqlpar_ar_sublotto = new SqlParameter("@ar_sublotto", DBNull.Value);
			else
				sqlpar_ar_sublotto = new SqlParameter("@ar_sublotto", this._ar_sublotto);
			sqlpar_ar_sublotto.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_sublotto);

			SqlParameter sqlpar_ar_maxlotto;
			if(this._ar_maxlotto == null)
				sqlpar_ar_maxlotto = new SqlParameter("@ar_maxlotto", DBNull.Value);
			else
				sqlpar_ar_maxlotto = new SqlParameter("@ar_maxlotto", this._ar_maxlotto);
			sqlpar_ar_maxlotto.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_maxlotto);

			SqlParameter sqlpar_ar_ggragg;
			if(this._ar_ggragg == null)
				sqlpar_ar_ggragg = new SqlParameter("@ar_ggragg", DBNull.Value);
			else
				sqlpar_ar_ggragg = new SqlParameter("@ar_ggragg", this._ar_ggragg);
			sqlpar_ar_ggragg.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_ggragg);

			SqlParameter sqlpar_ar_ripriord;
			if(this._ar_ripriord == null)
				sqlpar_ar_ripriord = new SqlParameter("@ar_ripriord", DBNull.Value);
			else
				sqlpar_ar_ripriord = new SqlParameter("@ar_ripriord", this._ar_ripriord);
			sqlpar_ar_ripriord.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_ripriord);

			SqlParameter sqlpar_ar_perragg;
			if(this._ar_perragg == null)
				sqlpar_ar_perragg = new SqlParameter("@ar_perragg", DBNull.Value);
			else
				sqlpar_ar_perragg = new SqlParameter("@ar_perragg", this._ar_perragg);
			sqlpar_ar_perragg.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_perragg);

			SqlParameter sqlpar_ar_gestser;
			if(this._ar_gestser == null)
				sqlpar_ar_gestser = new SqlParameter("@ar_gestser", DBNull.Value);
			else
				sqlpar_ar_gestser = new SqlParameter("@ar_gestser", this._ar_gestser);
			sqlpar_ar_gestser.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_gestser);

			SqlParameter sqlpar_ar_tipitemcp3;
			if(this._ar_tipitemcp3 == null)
				sqlpar_ar_tipitemcp3 = new SqlParameter("@ar_tipitemcp3", DBNull.Value);
			else
				sqlpar_ar_tipitemcp3 = new SqlParameter("@ar_tipitemcp3", this._ar_tipitemcp3);
			sqlpar_ar_tipitemcp3.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_tipitemcp3);

			SqlParameter sqlpar_ar_codtagl;
			if(this._ar_codtagl == null)
				sqlpar_ar_codtagl = new SqlParameter("@ar_codtagl", DBNull.Value);
			else
				sqlpar_ar_codtagl = new SqlParameter("@ar_codtagl", this._ar_codtagl);
			sqlpar_ar_codtagl.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codtagl);

			SqlParameter sqlpar_ar_anno;
			if(this._ar_anno == null)
				sqlpar_ar_anno = new SqlParameter("@ar_anno", DBNull.Value);
			else
				sqlpar_ar_anno = new SqlParameter("@ar_anno", this._ar_anno);
			sqlpar_ar_anno.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_anno);

			SqlParameter sqlpar_ar_codstag;
			if(this._ar_codstag == null)
				sqlpar_ar_codstag = new SqlParameter("@ar_codstag", DBNull.Value);
			else
				sqlpar_ar_codstag = new SqlParameter("@ar_codstag", this._ar_codstag);
			sqlpar_ar_codstag.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codstag);

			SqlParameter sqlpar_ar_cartric;
			if(this._ar_cartric == null)
				sqlpar_ar_cartric = new SqlParameter("@ar_cartric", DBNull.Value);
			else
				sqlpar_ar_cartric = new SqlParameter("@ar_cartric", this._ar_cartric);
			sqlpar_ar_cartric.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_cartric);

			SqlParameter sqlpar_ar_cartcanas;
			if(this._ar_cartcanas == null)
				sqlpar_ar_cartcanas = new SqlParameter("@ar_cartcanas", DBNull.Value);
			else
				sqlpar_ar_cartcanas = new SqlParameter("@ar_cartcanas", this._ar_cartcanas);
			sqlpar_ar_cartcanas.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_cartcanas);

			SqlParameter sqlpar_ar_cartcanol;
			if(this._ar_cartcanol == null)
				sqlpar_ar_cartcanol = new SqlParameter("@ar_cartcanol", DBNull.Value);
			else
				sqlpar_ar_cartcanol = new SqlParameter("@ar_cartcanol", this._ar_cartcanol);
			sqlpar_ar_cartcanol.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_cartcanol);

			SqlParameter sqlpar_ar_scosic;
			if(this._ar_scosic == null)
				sqlpar_ar_scosic = new SqlParameter("@ar_scosic", DBNull.Value);
			else
				sqlpar_ar_scosic = new SqlParameter("@ar_scosic", this._ar_scosic);
			sqlpar_ar_scosic.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_scosic);

			SqlParameter sqlpar_ar_ubicst;
			if(this._ar_ubicst == null)
				sqlpar_ar_ubicst = new SqlParameter("@ar_ubicst", DBNull.Value);
			else
				sqlpar_ar_ubicst = new SqlParameter("@ar_ubicst", this._ar_ubicst);
			sqlpar_ar_ubicst.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_ubicst);

			SqlParameter sqlpar_ar_ubicpr;
			if(this._ar_ubicpr == null)
				sqlpar_ar_ubicpr = new SqlParameter("@ar_ubicpr", DBNull.Value);
			else
				sqlpar_ar_ubicpr = new SqlParameter("@ar_ubicpr", this._ar_ubicpr);
			sqlpar_ar_ubicpr.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_ubicpr);

			SqlParameter sqlpar_ar_ubicri;
			if(this._ar_ubicri == null)
				sqlpar_ar_ubicri = new SqlParameter("@ar_ubicri", DBNull.Value);
			else
				sqlpar_ar_ubicri = new SqlParameter("@ar_ubicri", this._ar_ubicri);
			sqlpar_ar_ubicri.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_ubicri);

			SqlParameter sqlpar_ar_ubicus;
			if(this._ar_ubicus == null)
				sqlpar_ar_ubicus = new SqlParameter("@ar_ubicus", DBNull.Value);
			else
				sqlpar_ar_ubicus = new SqlParameter("@ar_ubicus", this._ar_ubicus);
			sqlpar_ar_ubicus.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_ubicus);

			SqlParameter sqlpar_ar_staeti;
			if(this._ar_staeti == null)
				sqlpar_ar_staeti = new SqlParameter("@ar_staeti", DBNull.Value);
			else
				sqlpar_ar_staeti = new SqlParameter("@ar_staeti", this._ar_staeti);
			sqlpar_ar_staeti.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_staeti);

			SqlParameter sqlpar_ar_codgrlo;
			if(this._ar_codgrlo == null)
				sqlpar_ar_codgrlo = new SqlParameter("@ar_codgrlo", DBNull.Value);
			else
				sqlpar_ar_codgrlo = new SqlParameter("@ar_codgrlo", this._ar_codgrlo);
			sqlpar_ar_codgrlo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(sqlpar_ar_codgrlo);

			SqlParameter sqlpar_ar_indrot;
			if(this._ar_indrot == null)
				sqlpar_ar_indrot = new SqlParameter("@ar_indrot", DBNull.Value);
			else
				sqlpar_ar_indrot = new SqlParameter("@ar_indrot", this._ar_indrot);
			sqlpar_ar_indrot.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_indrot);

			SqlParameter sqlpar_ar_scominpk;
			if(this._ar_scominpk == null)
				sqlpar_ar_scominpk = new SqlParameter("@ar_scominpk", DBNull.Value);
			else
				sqlpar_ar_scominpk = new SqlParameter("@ar_scominpk", this._ar_scominpk);
			sqlpar_ar_scominpk.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_scominpk);

			SqlParameter sqlpar_ar_converp;
			if(this._ar_converp == null)
				sqlpar_ar_converp = new SqlParameter("@ar_converp", DBNull.Value);
			else
				sqlpar_ar_converp = new SqlParameter("@ar_converp", this._ar_converp);
			sqlpar_ar_converp.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(sqlpar_ar_converp);

			SqlParameter sqlpar_ar_staetip;
			if(this._ar_staetip == null)
				sqlpar_ar_staetip = new SqlParameter("@ar_staetip", DBNull.Value);
			else
				sqlpar_ar_staetip = new SqlParameter("@ar_staetip", this._ar_staetip);
			sqlpar_ar_staetip.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_staetip);

			SqlParameter sqlpar_ar_coddica;
			if(this._ar_coddica == null)
				sqlpar_ar_coddica = new SqlParameter("@ar_coddica", DBNull.Value);
			else
				sqlpar_ar_coddica = new SqlParameter("@ar_coddica", this._ar_coddica);
			sqlpar_ar_coddica.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_coddica);

			SqlParameter sqlpar_ar_coddicv;
			if(this._ar_coddicv == null)
				sqlpar_ar_coddicv = new SqlParameter("@ar_coddicv", DBNull.Value);
			else
				sqlpar_ar_coddicv = new SqlParameter("@ar_coddicv", this._ar_coddicv);
			sqlpar_ar_coddicv.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_coddicv);

			SqlParameter sqlpar_ar_codtcdc;
			if(this._ar_codtcdc == null)
				sqlpar_ar_codtcdc = new SqlParameter("@ar_codtcdc", DBNull.Value);
			else
				sqlpar_ar_codtcdc = new SqlParameter("@ar_codtcdc", this._ar_codtcdc);
			sqlpar_ar_codtcdc.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codtcdc);

			SqlParameter sqlpar_ar_codcla1;
			if(this._ar_codcla1 == null)
				sqlpar_ar_codcla1 = new SqlParameter("@ar_codcla1", DBNull.Value);
			else
				sqlpar_ar_codcla1 = new SqlParameter("@ar_codcla1", this._ar_codcla1);
			sqlpar_ar_codcla1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codcla1);

			SqlParameter sqlpar_ar_codcla2;
			if(this._ar_codcla2 == null)
				sqlpar_ar_codcla2 = new SqlParameter("@ar_codcla2", DBNull.Value);
			else
				sqlpar_ar_codcla2 = new SqlParameter("@ar_codcla2", this._ar_codcla2);
			sqlpar_ar_codcla2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codcla2);

			SqlParameter sqlpar_ar_codcla3;
			if(this._ar_codcla3 == null)
				sqlpar_ar_codcla3 = new SqlParameter("@ar_codcla3", DBNull.Value);
			else
				sqlpar_ar_codcla3 = new SqlParameter("@ar_codcla3", this._ar_codcla3);
			sqlpar_ar_codcla3.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codcla3);

			SqlParameter sqlpar_ar_codcla4;
			if(this._ar_codcla4 == null)
				sqlpar_ar_codcla4 = new SqlParameter("@ar_codcla4", DBNull.Value);
			else
				sqlpar_ar_codcla4 = new SqlParameter("@ar_codcla4", this._ar_codcla4);
			sqlpar_ar_codcla4.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codcla4);

			SqlParameter sqlpar_ar_codtlox;
			if(this._ar_codtlox == null)
				sqlpar_ar_codtlox = new SqlParameter("@ar_codtlox", DBNull.Value);
			else
				sqlpar_ar_codtlox = new SqlParameter("@ar_codtlox", this._ar_codtlox);
			sqlpar_ar_codtlox.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(sqlpar_ar_codtlox);

			// Last parameter added. SqlClient binds parameters by name, so this order does not
			// need to match the column list in the INSERT text.
			SqlParameter sqlpar_ar_tipscarlotx;
			if(this._ar_tipscarlotx == null)
				sqlpar_ar_tipscarlotx = new SqlParameter("@ar_tipscarlotx", DBNull.Value);
			else
				sqlpar_ar_tipscarlotx = new SqlParameter("@ar_tipscarlotx", this._ar_tipscarlotx);
			sqlpar_ar_tipscarlotx.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_tipscarlotx);
		}
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before any parameter is built, so an overlong string throws here and
			// no command is returned.
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			// Every column gets a parameter, including any whose field the caller never set; those
			// are inserted as NULL.
			this.AddParameters(cmd);
			// Column list and VALUES list follow the same field order, and the table's key columns
			// are included because a new row needs them. The command has no Connection set.
			cmd.CommandText = "INSERT INTO artico(codditt, ar_codart, ar_codalt, ar_descr, ar_desint, ar_tipo, ar_unmis, ar_unmis2, ar_conver, ar_confez2, ar_qtacon2, ar_forn, ar_forn2, ar_codiva, ar_gruppo, ar_sotgru, ar_controp, ar_catlifo, ar_claprov, ar_clascon, ar_ubicaz, ar_scomin, ar_scomax, ar_minord, ar_ggrior, ar_sostit, ar_controa, ar_reparto, ar_stalist, ar_ultagg, ar_contriva, ar_oragg, ar_datins, ar_orins, ar_tipprom, ar_famprod, ar_numecr, ar_areacm3, ar_codvuo, ar_flricmar, ar_codpdon, ar_ricar1, ar_ricar2, ar_garacq, ar_garven, ar_gesvar, ar_prevar, ar_prorig, ar_percvst, ar_codnomc, ar_pesolor, ar_pesonet, ar_paeorig, ar_livmindb, ar_coddb, ar_stainv, ar_stasche, ar_geslotti, ar_inesaur, ar_note, ar_tipoopz, ar_polriord, ar_gescomm, ar_fpfence, ar_rrfence, ar_sostituito, ar_critico, ar_codroot, ar_codvar1, ar_codvar2, ar_codvar3, ar_formula, ar_nummisure, ar_contros, ar_pesoca, ar_gestmatr, ar_umdapr, ar_magstock, ar_magprod, ar_magvend, ar_umintra2, ar_codappr, ar_codmarc, ar_tipokit, ar_perqta, ar_fcorrlt, ar_magnoconf, ar_codtipa, ar_verdb, ar_blocco, ar_um4, ar_umdapra, ar_umpdapr, ar_umpdapra, ar_opnome, ar_gif1, ar_gif2, ar_ggant, ar_ggpost, ar_gescon, ar_flmod, ar_codimba, ar_misura1, ar_misura2, ar_misura3, ar_gesubic, ar_gesfasi, ar_ultfase, ar_volume, ar_makebuy, ar_sublotto, ar_maxlotto, ar_ggragg, ar_ripriord, ar_perragg, ar_gestser, ar_tipitemcp3, ar_codtagl, ar_anno, ar_codstag, ar_cartric, ar_cartcanas, ar_cartcanol, ar_scosic, ar_ubicst, ar_ubicpr, ar_ubicri, ar_ubicus, ar_staeti, ar_codgrlo, ar_indrot, ar_scominpk, ar_converp, ar_staetip, ar_coddica, ar_coddicv, ar_codtcdc, ar_codcla1, ar_codcla2, ar_codcla3, ar_codcla4, ar_codtlox, ar_tipscarlotx) VALUES (@codditt, @ar_codart, @ar_codalt, @ar_descr, @ar_desint, @ar_tipo, @ar_unmis, @ar_unmis2, @ar_conver, @ar_confez2, @ar_qtacon2, @ar_forn, @ar_forn2, @ar_codiva, @ar_gruppo, @ar_sotgru, @ar_controp, @ar_catlifo, @ar_claprov, @ar_clascon, @ar_ubicaz, @ar_scomin, @ar_scomax, @ar_minord, @ar_ggrior, @ar_sostit, @ar_controa, @ar_reparto, @ar_stalist, @ar_ultagg, @ar_contriva, @ar_oragg, @ar_datins, @ar_orins, @ar_tipprom, @ar_famprod, @ar_numecr, @ar_areacm3, @ar_codvuo, @ar_flricmar, @ar_codpdon, @ar_ricar1, @ar_ricar2, @ar_garacq, @ar_garven, @ar_gesvar, @ar_prevar, @ar_prorig, @ar_percvst, @ar_codnomc, @ar_pesolor, @ar_pesonet, @ar_paeorig, @ar_livmindb, @ar_coddb, @ar_stainv, @ar_stasche, @ar_geslotti, @ar_inesaur, @ar_note, @ar_tipoopz, @ar_polriord, @ar_gescomm, @ar_fpfence, @ar_rrfence, @ar_sostituito, @ar_critico, @ar_codroot, @ar_codvar1, @ar_codvar2, @ar_codvar3, @ar_formula, @ar_nummisure, @ar_contros, @ar_pesoca, @ar_gestmatr, @ar_umdapr, @ar_magstock, @ar_magprod, @ar_magvend, @ar_umintra2, @ar_codappr, @ar_codmarc, @ar_tipokit, @ar_perqta, @ar_fcorrlt, @ar_magnoconf, @ar_codtipa, @ar_verdb, @ar_blocco, @ar_um4, @ar_umdapra, @ar_umpdapr, @ar_umpdapra, @ar_opnome, @ar_gif1, @ar_gif2, @ar_ggant, @ar_ggpost, @ar_gescon, @ar_flmod, @ar_codimba, @ar_misura1, @ar_misura2, @ar_misura3, @ar_gesubic, @ar_gesfasi, @ar_ultfase, @ar_volume, @ar_makebuy, @ar_sublotto, @ar_maxlotto, @ar_ggragg, @ar_ripriord, @ar_perragg, @ar_gestser, @ar_tipitemcp3, @ar_codtagl, @ar_anno, @ar_codstag, @ar_cartric, @ar_cartcanas, @ar_cartcanol, @ar_scosic, @ar_ubicst, @ar_ubicpr, @ar_ubicri, @ar_ubicus, @ar_staeti, @ar_codgrlo, @ar_indrot, @ar_scominpk, @ar_converp, @ar_staetip, @ar_coddica, @ar_coddicv, @ar_codtcdc, @ar_codcla1, @ar_codcla2, @ar_codcla3, @ar_codcla4, @ar_codtlox, @ar_tipscarlotx)";
			return cmd;
		}
		/// <summary>
		/// Runs the insert command through TnetSql.ExecuteNonQuery and returns its int. A length
		/// error from Verifica is thrown before that call, and IsNew is left true afterwards.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}
		/// <summary>
		/// Same checks and parameters as the insert, but the SET list leaves out the two key
		/// columns, which appear only in the WHERE clause.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			// The update writes every non-key column at once, so a field the caller never loaded
			// or set overwrites the stored value with its current content, or NULL.
			cmd.CommandText = "UPDATE artico SET ar_codalt = @ar_codalt,ar_descr = @ar_descr,ar_desint = @ar_desint,ar_tipo = @ar_tipo,ar_unmis = @ar_unmis,ar_unmis2 = @ar_unmis2,ar_conver = @ar_conver,ar_confez2 = @ar_confez2,ar_qtacon2 = @ar_qtacon2,ar_forn = @ar_forn,ar_forn2 = @ar_forn2,ar_codiva = @ar_codiva,ar_gruppo = @ar_gruppo,ar_sotgru = @ar_sotgru,ar_controp = @ar_controp,ar_catlifo = @ar_catlifo,ar_claprov = @ar_claprov,ar_clascon = @ar_clascon,ar_ubicaz = @ar_ubicaz,ar_scomin = @ar_scomin,ar_scomax = @ar_scomax,ar_minord = @ar_minord,ar_ggrior = @ar_ggrior,ar_sostit = @ar_sostit,ar_controa = @ar_controa,ar_reparto = @ar_reparto,ar_stalist = @ar_stalist,ar_ultagg = @ar_ultagg,ar_contriva = @ar_contriva,ar_oragg = @ar_oragg,ar_datins = @ar_datins,ar_orins = @ar_orins,ar_tipprom = @ar_tipprom,ar_famprod = @ar_famprod,ar_numecr = @ar_numecr,ar_areacm3 = @ar_areacm3,ar_codvuo = @ar_codvuo,ar_flricmar = @ar_flricmar,ar_codpdon = @ar_codpdon,ar_ricar1 = @ar_ricar1,ar_ricar2 = @ar_ricar2,ar_garacq = @ar_garacq,ar_garven = @ar_garven,ar_gesvar = @ar_gesvar,ar_prevar = @ar_prevar,ar_prorig = @ar_prorig,ar_percvst = @ar_percvst,ar_codnomc = @ar_codnomc,ar_pesolor = @ar_pesolor,ar_pesonet = @ar_pesonet,ar_paeorig = @ar_paeorig,ar_livmindb = @ar_livmindb,ar_coddb = @ar_coddb,ar_stainv = @ar_stainv,ar_stasche = @ar_stasche,ar_geslotti = @ar_geslotti,ar_inesaur = @ar_inesaur,ar_note = @ar_note,ar_tipoopz = @ar_tipoopz,ar_polriord = @ar_polriord,ar_gescomm = @ar_gescomm,ar_fpfence = @ar_fpfence,ar_rrfence = @ar_rrfence,ar_sostituito = @ar_sostituito,ar_critico = @ar_critico,ar_codroot = @ar_codroot,ar_codvar1 = @ar_codvar1,ar_codvar2 = @ar_codvar2,ar_codvar3 = @ar_codvar3,ar_formula = @ar_formula,ar_nummisure = @ar_nummisure,ar_contros = @ar_contros,ar_pesoca = @ar_pesoca,ar_gestmatr = @ar_gestmatr,ar_umdapr = @ar_umdapr,ar_magstock = @ar_magstock,ar_magprod = @ar_magprod,ar_magvend = @ar_magvend,ar_umintra2 = @ar_umintra2,ar_codappr = @ar_codappr,ar_codmarc = @ar_codmarc,ar_tipokit = @ar_tipokit,ar_perqta = @ar_perqta,ar_fcorrlt = @ar_fcorrlt,ar_magnoconf = @ar_magnoconf,ar_codtipa = @ar_codtipa,ar_verdb = @ar_verdb,ar_blocco = @ar_blocco,ar_um4 = @ar_um4,ar_umdapra = @ar_umdapra,ar_umpdapr = @ar_umpdapr,ar_umpdapra = @ar_umpdapra,ar_opnome = @ar_opnome,ar_gif1 = @ar_gif1,ar_gif2 = @ar_gif2,ar_ggant = @ar_ggant,ar_ggpost = @ar_ggpost,ar_gescon = @ar_gescon,ar_flmod = @ar_flmod,ar_codimba = @ar_codimba,ar_misura1 = @ar_misura1,ar_misura2 = @ar_misura2,ar_misura3 = @ar_misura3,ar_gesubic = @ar_gesubic,ar_gesfasi = @ar_gesfasi,ar_ultfase = @ar_ultfase,ar_volume = @ar_volume,ar_makebuy = @ar_makebuy,ar_sublotto = @ar_sublotto,ar_maxlotto = @ar_maxlotto,ar_ggragg = @ar_ggragg,ar_ripriord = @ar_ripriord,ar_perragg = @ar_perragg,ar_gestser = @ar_gestser,ar_tipitemcp3 = @ar_tipitemcp3,ar_codtagl = @ar_codtagl,ar_anno = @ar_anno,ar_codstag = @ar_codstag,ar_cartric = @ar_cartric,ar_cartcanas = @ar_cartcanas,ar_cartcanol = @ar_cartcanol,ar_scosic = @ar_scosic,ar_ubicst = @ar_ubicst,ar_ubicpr = @ar_ubicpr,ar_ubicri = @ar_ubicri,ar_ubicus = @ar_ubicus,ar_staeti = @ar_staeti,ar_codgrlo = @ar_codgrlo,ar_indrot = @ar_indrot,ar_scominpk = @ar_scominpk,ar_converp = @ar_converp,ar_staetip = @ar_staetip,ar_coddica = @ar_coddica,ar_coddicv = @ar_coddicv,ar_codtcdc = @ar_codtcdc,ar_codcla1 = @ar_codcla1,ar_codcla2 = @ar_codcla2,ar_codcla3 = @ar_codcla3,ar_codcla4 = @ar_codcla4,ar_codtlox = @ar_codtlox,ar_tipscarlotx = @ar_tipscarlotx WHERE codditt = @codditt AND ar_codart = @ar_codart";
			return cmd;
		}
		/// <summary>
		/// Runs the update through TnetSql.ExecuteNonQuery and returns its int. The UPDATE does not
		/// fail when no row has the key; it simply changes nothing.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}
		/// <summary>
		/// Binds only the two key parameters, as VarChar, with null becoming DBNull. Verifica is
		/// not called, so key length is not checked before a delete.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter sqlpar_codditt;
			if(this._codditt == null)
				sqlpar_codditt = new SqlParameter("@codditt", DBNull.Value);
			else
				sqlpar_codditt = new SqlParameter("@codditt", this._codditt);
			sqlpar_codditt.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_codditt);

			SqlParameter sqlpar_ar_codart;
			if(this._ar_codart == null)
				sqlpar_ar_codart = new SqlParameter("@ar_codart", DBNull.Value);
			else
				sqlpar_ar_codart = new SqlParameter("@ar_codart", this._ar_codart);
			sqlpar_ar_codart.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpar_ar_codart);
			// DELETE without FROM is valid T-SQL. Every row matching both key values is removed,
			// and a null key matches none.
			cmd.CommandText = "DELETE artico WHERE codditt = @codditt AND ar_codart = @ar_codart";
			return cmd;
		}
		/// <summary>
		/// Runs the delete through TnetSql.ExecuteNonQuery and returns its int. IsNew and the field
		/// values are left as they are.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}
		/// <summary>
		/// Discards the int from Insert or Update and leaves IsNew unchanged. After a new entity is
		/// saved once, IsNew is still true, so a second Save issues another INSERT with the same
		/// key unless the caller sets IsNew to false first.
		/// </summary>
		public void Save()
		{
			if(this.IsNew)
				this.Insert();
			else
				this.Update();
		}
		/// <summary>
		/// Makes the same choice as Save but returns the command unexecuted and without a
		/// Connection, so the caller runs it on its own connection or transaction. Verifica still
		/// runs while it is built.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			SqlCommand cmd;
			if(this.IsNew)
				cmd = this.GetInsertCommand();
			else
				cmd = this.GetUpdateCommand();
			return cmd;
		}
		/// <summary>
		/// Checks only string lengths, in field order, and throws a plain Exception naming the
		/// first field that is too long. A 19-character ar_codart fails with the ar_codart message
		/// even if later fields are also too long. Null strings pass, and numbers, dates, ar_note
		/// and ar_formula are not checked.
		/// </summary>
		private void Verifica()
		{
			// Each check is skipped for null, so a missing key value passes here and reaches the
			// database as NULL.
			if(this._codditt != null && this._codditt.Length > 12)
				throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			if(this._ar_codart != null && this._ar_codart.Length > 18)
				throw new Exception("Campo ar_codart: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_codalt != null && this._ar_codalt.Length > 18)
				throw new Exception("Campo ar_codalt: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_descr != null && this._ar_descr.Length > 40)
				throw new Exception("Campo ar_descr: la lunghezza eccede i 40 caratteri consentiti");
			if(this._ar_desint != null && this._ar_desint.Length > 40)
				throw new Exception("Campo ar_desint: la lunghezza eccede i 40 caratteri consentiti");
			// A one-character limit rejects "SN" but accepts the single space and the "S" or "N"
			// defaults set by the constructor.
			if(this._ar_tipo != null && this._ar_tipo.Length > 1)
				throw new Exception("Campo ar_tipo: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_unmis != null && this._ar_unmis.Length > 3)
				throw new Exception("Campo ar_unmis: la lunghezza eccede i 3 caratteri consentiti");
			if(this._ar_unmis2 != null && this._ar_unmis2.Length > 3)
				throw new Exception("Campo ar_unmis2: la lunghezza eccede i 3 caratteri consentiti");
			if(this._ar_confez2 != null && this._ar_confez2.Length > 3)
				throw new Exception("Campo ar_confez2: la lunghezza eccede i 3 caratteri consentiti");
			if(this._ar_ubicaz != null && this._ar_ubicaz.Length > 18)
				throw new Exception("Campo ar_ubicaz: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_sostit != null && this._ar_sostit.Length > 18)
				throw new Exception("Campo ar_sostit: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_stalist != null && this._ar_stalist.Length > 1)
				throw new Exception("Campo ar_stalist: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_contriva != null && this._ar_contriva.Length > 3)
				throw new Exception("Campo ar_contriva: la lunghezza eccede i 3 caratteri consentiti");
			if(this._ar_famprod != null && this._ar_famprod.Length > 4)
				throw new Exception("Campo ar_famprod: la lunghezza eccede i 4 caratteri consentiti");
			if(this._ar_flricmar != null && this._ar_flricmar.Length > 1)
				throw new Exception("Campo ar_flricmar: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_gesvar != null && this._ar_gesvar.Length > 1)
				throw new Exception("Campo ar_gesvar: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_prevar != null && this._ar_prevar.Length > 1)
				throw new Exception("Campo ar_prevar: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_prorig != null && this._ar_prorig.Length > 2)
				throw new Exception("Campo ar_prorig: la lunghezza eccede i 2 caratteri consentiti");
			if(this._ar_codnomc != null && this._ar_codnomc.Length > 10)
				throw new Exception("Campo ar_codnomc: la lunghezza eccede i 10 caratteri consentiti");
			if(this._ar_paeorig != null && this._ar_paeorig.Length > 3)
				throw new Exception("Campo ar_paeorig: la lunghezza eccede i 3 caratteri consentiti");
			if(this._ar_coddb != null && this._ar_coddb.Length > 18)
				throw new Exception("Campo ar_coddb: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_stainv != null && this._ar_stainv.Length > 1)
				throw new Exception("Campo ar_stainv: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_stasche != null && this._ar_stasche.Length > 1)
				throw new Exception("Campo ar_stasche: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_geslotti != null && this._ar_geslotti.Length > 1)
				throw new Exception("Campo ar_geslotti: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_inesaur != null && this._ar_inesaur.Length > 1)
				throw new Exception("Campo ar_inesaur: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_tipoopz != null && this._ar_tipoopz.Length > 1)
				throw new Exception("Campo ar_tipoopz: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_polriord != null && this._ar_polriord.Length > 1)
				throw new Exception("Campo ar_polriord: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_gescomm != null && this._ar_gescomm.Length > 1)
				throw new Exception("Campo ar_gescomm: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_sostituito != null && this._ar_sostituito.Length > 18)
				throw new Exception("Campo ar_sostituito: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_critico != null && this._ar_critico.Length > 1)
				throw new Exception("Campo ar_critico: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_codroot != null && this._ar_codroot.Length > 12)
				throw new Exception("Campo ar_codroot: la lunghezza eccede i 12 caratteri consentiti");
			if(this._ar_codvar1 != null && this._ar_codvar1.Length > 8)
				throw new Exception("Campo ar_codvar1: la lunghezza eccede i 8 caratteri consentiti");
			if(this._ar_codvar2 != null && this._ar_codvar2.Length > 8)
				throw new Exception("Campo ar_codvar2: la lunghezza eccede i 8 caratteri consentiti");
			if(this._ar_codvar3 != null && this._ar_codvar3.Length > 8)
				throw new Exception("Campo ar_codvar3: la lunghezza eccede i 8 caratteri consentiti");
			if(this._ar_gestmatr != null && this._ar_gestmatr.Length > 1)
				throw new Exception("Campo ar_gestmatr: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_umdapr != null && this._ar_umdapr.Length > 1)
				throw new Exception("Campo ar_umdapr: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_umintra2 != null && this._ar_umintra2.Length > 1)
				throw new Exception("Campo ar_umintra2: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_tipokit != null && this._ar_tipokit.Length > 1)
				throw new Exception("Campo ar_tipokit: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_blocco != null && this._ar_blocco.Length > 1)
				throw new Exception("Campo ar_blocco: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_um4 != null && this._ar_um4.Length > 3)
				throw new Exception("Campo ar_um4: la lunghezza eccede i 3 caratteri consentiti");
			if(this._ar_umdapra != null && this._ar_umdapra.Length > 1)
				throw new Exception("Campo ar_umdapra: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_umpdapr != null && this._ar_umpdapr.Length > 1)
				throw new Exception("Campo ar_umpdapr: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_umpdapra != null && this._ar_umpdapra.Length > 1)
				throw new Exception("Campo ar_umpdapra: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_opnome != null && this._ar_opnome.Length > 20)
				throw new Exception("Campo ar_opnome: la lunghezza eccede i 20 caratteri consentiti");
			if(this._ar_gif1 != null && this._ar_gif1.Length > 50)
				throw new Exception("Campo ar_gif1: la lunghezza eccede i 50 caratteri consentiti");
			if(this._ar_gif2 != null && this._ar_gif2.Length > 50)
				throw new Exception("Campo ar_gif2: la lunghezza eccede i 50 caratteri consentiti");
			if(this._ar_gescon != null && this._ar_gescon.Length > 1)
				throw new Exception("Campo ar_gescon: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_flmod != null && this._ar_flmod.Length > 20)
				throw new Exception("Campo ar_flmod: la lunghezza eccede i 20 caratteri consentiti");
			if(this._ar_gesubic != null && this._ar_gesubic.Length > 1)
				throw new Exception("Campo ar_gesubic: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_gesfasi != null && this._ar_gesfasi.Length > 1)
				throw new Exception("Campo ar_gesfasi: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_makebuy != null && this._ar_makebuy.Length > 1)
				throw new Exception("Campo ar_makebuy: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_ripriord != null && this._ar_ripriord.Length > 1)
				throw new Exception("Campo ar_ripriord: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_perragg != null && this._ar_perragg.Length > 1)
				throw new Exception("Campo ar_perragg: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_gestser != null && this._ar_gestser.Length > 1)
				throw new Exception("Campo ar_gestser: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_tipitemcp3 != null && this._ar_tipitemcp3.Length > 1)
				throw new Exception("Campo ar_tipitemcp3: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_cartric != null && this._ar_cartric.Length > 18)
				throw new Exception("Campo ar_cartric: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_cartcanas != null && this._ar_cartcanas.Length > 18)
				throw new Exception("Campo ar_cartcanas: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_cartcanol != null && this._ar_cartcanol.Length > 18)
				throw new Exception("Campo ar_cartcanol: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_ubicst != null && this._ar_ubicst.Length > 18)
				throw new Exception("Campo ar_ubicst: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_ubicpr != null && this._ar_ubicpr.Length > 18)
				throw new Exception("Campo ar_ubicpr: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_ubicri != null && this._ar_ubicri.Length > 18)
				throw new Exception("Campo ar_ubicri: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_ubicus != null && this._ar_ubicus.Length > 18)
				throw new Exception("Campo ar_ubicus: la lunghezza eccede i 18 caratteri consentiti");
			if(this._ar_staeti != null && this._ar_staeti.Length > 1)
				throw new Exception("Campo ar_staeti: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_staetip != null && this._ar_staetip.Length > 1)
				throw new Exception("Campo ar_staetip: la lunghezza eccede i 1 caratteri consentiti");
			if(this._ar_coddica != null && this._ar_coddica.Length > 12)
				throw new Exception("Campo ar_coddica: la lunghezza eccede i 12 caratteri consentiti");
			if(this._ar_coddicv != null && this._ar_coddicv.Length > 12)
				throw new Exception("Campo ar_coddicv: la lunghezza eccede i 12 caratteri consentiti");
			// The four classification codes are each limited to 5 characters, matching GetLength.
			if(this._ar_codcla1 != null && this._ar_codcla1.Length > 5)
                throw new Exception("Campo ar_codcla1: la lunghezza eccede i 5 caratteri consentiti");
            if(this._ar_codcla2 != null && this._ar_codcla2.Length > 5)
                throw new Exception("Campo ar_codcla2: la lunghezza eccede i 5 caratteri consentiti");
            if(this._ar_codcla3 != null && this._ar_codcla3.Length > 5)
                throw new Exception("Campo ar_codcla3: la lunghezza eccede i 5 caratteri consentiti");
            if(this._ar_codcla4 != null && this._ar_codcla4.Length > 5)
                throw new Exception("Campo ar_codcla4: la lunghezza eccede i 5 caratteri consentiti");
			if(this._ar_tipscarlotx != null && this._ar_tipscarlotx.Length > 1)
				throw new Exception("Campo ar_tipscarlotx: la lunghezza eccede i 1 caratteri consentiti");
		}
		/// <summary>
		/// Returns the maximum lengths Verifica enforces, looked up by exact, case-sensitive name:
		/// "ar_descr" gives 40. "AR_DESCR", numeric and date columns, and ar_note and ar_formula
		/// all give -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			// The checks run in sequence and stop at the first match. These limits are written
			// separately from Verifica, so a limit changed in one list has to be changed in the
			// other to stay consistent.
			if(campo == "codditt")
				return 12;
			if(campo == "ar_codart")
				return 18;
			if(campo == "ar_codalt")
				return 18;
			if(campo == "ar_descr")
				return 40;
			if(campo == "ar_desint")
				return 40;
			if(campo == "ar_tipo")
				return 1;
			if(campo == "ar_unmis")
				return 3;
			if(campo == "ar_unmis2")
				return 3;
			if(campo == "ar_confez2")
				return 3;
			if(campo == "ar_ubicaz")
				return 18;
			if(campo == "ar_sostit")
				return 18;
			if(campo == "ar_stalist")
				return 1;
			if(campo == "ar_contriva")
				return 3;
			if(campo == "ar_famprod")
				return 4;
			if(campo == "ar_flricmar")
				return 1;
			if(campo == "ar_gesvar")
				return 1;
			if(campo == "ar_prevar")
				return 1;
			if(campo == "ar_prorig")
				return 2;
			if(campo == "ar_codnomc")
				return 10;
			if(campo == "ar_paeorig")
				return 3;
			if(campo == "ar_coddb")
				return 18;
			if(campo == "ar_stainv")
				return 1;
			if(campo == "ar_stasche")
				return 1;
			if(campo == "ar_geslotti")
				return 1;
			if(campo == "ar_inesaur")
				return 1;
			if(campo == "ar_tipoopz")
				return 1;
			if(campo == "ar_polriord")
				return 1;
			if(campo == "ar_gescomm")
				return 1;
			if(campo == "ar_sostituito")
				return 18;
			if(campo == "ar_critico")
				return 1;
			if(campo == "ar_codroot")
				return 12;
			if(campo == "ar_codvar1")
				return 8;
			if(campo == "ar_codvar2")
				return 8;
			if(campo == "ar_codvar3")
				return 8;
			if(campo == "ar_gestmatr")
				return 1;
			if(campo == "ar_umdapr")
				return 1;
			if(campo == "ar_umintra2")
				return 1;
			if(campo == "ar_tipokit")
				return 1;
			if(campo == "ar_blocco")
				return 1;
			if(campo == "ar_um4")
				return 3;
			if(campo == "ar_umdapra")
				return 1;
			if(campo == "ar_umpdapr")
				return 1;
			if(campo == "ar_umpdapra")
				return 1;
			if(campo == "ar_opnome")
				return 20;
			if(campo == "ar_gif1")
				return 50;
			if(campo == "ar_gif2")
				return 50;
			if(campo == "ar_gescon")
				return 1;
			if(campo == "ar_flmod")
				return 20;
			if(campo == "ar_gesubic")
				return 1;
			if(campo == "ar_gesfasi")
				return 1;
			if(campo == "ar_makebuy")
				return 1;
			if(campo == "ar_ripriord")
				return 1;
			if(campo == "ar_perragg")
				return 1;
			if(campo == "ar_gestser")
				return 1;
			if(campo == "ar_tipitemcp3")
				return 1;
			if(campo == "ar_cartric")
				return 18;
			if(campo == "ar_cartcanas")
				return 18;
			if(campo == "ar_cartcanol")
				return 18;
			if(campo == "ar_ubicst")
				return 18;
			if(campo == "ar_ubicpr")
				return 18;
			if(campo == "ar_ubicri")
				return 18;
			if(campo == "ar_ubicus")
				return 18;
			if(campo == "ar_staeti")
				return 1;
			if(campo == "ar_staetip")
				return 1;
			if(campo == "ar_coddica")
				return 12;
			if(campo == "ar_coddicv")
				return 12;
			if(campo == "ar_codcla1")
				return 5;
			if(campo == "ar_codcla2")
				return 5;
			if(campo == "ar_codcla3")
				return 5;
			if(campo == "ar_codcla4")
				return 5;
			if(campo == "ar_tipscarlotx")
				return 1;
			// -1 covers every name not listed above, so callers must treat it as "no limit known"
			// rather than as a length.
			return -1;
		}
		#endregion

		#region Costruttori

		/// <summary>
		/// Calls the parameterless constructor first through this(), so all defaults and IsNew =
		/// true are set before the two readonly fields are assigned. Readonly fields can be set
		/// only in a constructor, which is why they are assigned here.
		/// </summary>
		public artico(string connectionString, string codiceDitta) : this()
		{
			// Both values are stored as given, with no null or format check.
			this._connectionString = connectionString;
			this._codiceDitta = codiceDitta;
		}
		#endregion

        #region Costante per quantita confezione predefinita

        /// <summary>
        /// Valore della quantità predefinita nel caso occorra usarla
        /// </summary>
        private static readonly decimal DEFAULT_QUANTITA_CONFEZIONE = 1M;

        #endregion

        /// <summary>
        /// Restituisce una tabella
        /// </summary>
        public static DataTable GetArticoloByar_hhschesic(string codditt, string hhschesic, string idDb)
        {
            new artico_Collection();
            // Selects every column of the rows that match both values, which are bound as
            // parameters, not pasted into the text. The filter column used here is not among the
            // Columns constants, so it cannot be used with the ORDER BY methods above.
            SqlCommand cmd = new SqlCommand(@"SELECT *
                    FROM artico 
                    WHERE (ar_hhschesic = @hhschesic)  AND (codditt = @codditt) ");
            // AddWithValue infers the type from a string, here NVarChar. A parameter whose Value
            // is null is not sent with a value, so null inputs are replaced by an empty string to
            // keep both parameters populated.
            cmd.Parameters.AddWithValue("@hhschesic", hhschesic ?? "");
            cmd.Parameters.AddWithValue("@codditt", codditt ?? "");
            // The DataTable comes from TnetSql.ExecuteReaderBus, with idDb passed through
            // unchanged. Rows are not mapped through GetByReaderRow, so no constructor defaults
            // apply to them.
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }
    }
}
